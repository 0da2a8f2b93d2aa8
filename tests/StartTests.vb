''' <summary>
''' Checks that starting the programme leaves its MDI main window shown, its database connection
''' open and the admin user logged in.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub ProgramStartOpensMainWindowWithConnectionAndUser()
        Dim main As Form = UI.Main
        ' The window's properties are read through OnUI because the window belongs to the
        ' programme's own UI thread.
        Assert.True(UI.OnUI(Function() main.IsMdiContainer AndAlso main.Visible))
        Assert.Equal(ConnectionState.Open, FBManagement.modMain.DBWork.State)
        Assert.Equal("admin", FBManagement.modMain.UserLogin.UserName)
    End Sub
End Class
