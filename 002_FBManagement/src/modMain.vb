Public Module modMain
    ''' <summary>
    ''' The programme's start: opens the main window.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New frmMDIMain)
    End Sub
End Module
