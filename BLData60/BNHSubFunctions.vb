Public Module BNHSubFunctions
    ''' <summary>
    ''' The database server's date and time.
    ''' </summary>
    Public Sub GetServeDate(ByRef NgayThang As Date, ByVal DBWork As SqlClient.SqlConnection)
        Dim cmd As New SqlClient.SqlCommand("SELECT GETDATE()", DBWork)
        NgayThang = cmd.ExecuteScalar()
    End Sub
End Module

Public Class ZENLETECDataLibrary
    ''' <summary>
    ''' True for a digit or a control key (such as Backspace), so numeric boxes refuse the rest.
    ''' </summary>
    Public Shared Function IsNumber(ByVal e As KeyPressEventArgs) As Boolean
        Return Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)
    End Function
End Class
