' Stand-in for DotNetUI.NumTextBox (third-party, not served): a plain TextBox.
Namespace DotNetUI
    Public Class NumTextBox
        Inherits TextBox
    End Class
End Namespace
