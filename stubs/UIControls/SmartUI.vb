' Stand-in for the Xceed SmartUI controls (third-party, not served): each class is a thin class over
' the Windows Forms control it stands for, with no members of its own.
Namespace Xceed.SmartUI.Controls.MenuBar
    Public Class SmartMenuBar
        Inherits MenuStrip
    End Class
    Public Class MainMenuItem
        Inherits ToolStripMenuItem
    End Class
    Public Class MenuItem
        Inherits ToolStripMenuItem
    End Class
    Public Class SeparatorMenuItem
        Inherits ToolStripSeparator
    End Class
End Namespace

Namespace Xceed.SmartUI.Controls.ToolBar
    Public Class SmartToolBar
        Inherits ToolStrip
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
    Public Class Tool
        Inherits ToolStripButton
    End Class
    Public Class MixedTool
        Inherits ToolStripSplitButton
    End Class
    Public Class SeparatorTool
        Inherits ToolStripSeparator
    End Class
End Namespace

Namespace Xceed.SmartUI.Controls.StatusBar
    Public Class SmartStatusBar
        Inherits StatusStrip
    End Class
    Public Class Panel
        Inherits ToolStripStatusLabel
    End Class
    Public Class NumStatePanel
        Inherits ToolStripStatusLabel
    End Class
    Public Class CapsStatePanel
        Inherits ToolStripStatusLabel
    End Class
    Public Class InsStatePanel
        Inherits ToolStripStatusLabel
    End Class
    Public Class ProgressPanel
        Inherits ToolStripProgressBar
    End Class
    Public Class DateTimePanel
        Inherits ToolStripStatusLabel
    End Class
End Namespace
