Public Class StartTests
    <Fact>
    Public Sub ProgramStartOpensMainWindow()
        Dim t As New Threading.Thread(Sub() FBManagement.modMain.Main({}))
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        Dim main As Form = Nothing
        For i = 1 To 100
            main = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) TypeOf f Is FBManagement.frmMDIMain)
            If main IsNot Nothing Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.NotNull(main)
        Assert.True(main.IsMdiContainer)
        Assert.Equal(ConnectionState.Open, FBManagement.modMain.DBWork.State)
        Assert.Equal("admin", FBManagement.modMain.UserLogin.UserName)
        main.Invoke(Sub() main.Close())
        Assert.True(t.Join(5000))
    End Sub
End Class
