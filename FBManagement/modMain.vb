Imports System.Configuration

Public Module modMain
    ''' <summary>
    ''' The programme's connection to its database, opened at start from the settings and handed
    ''' to the parts.
    ''' </summary>
    Public DBWork As SqlClient.SqlConnection
    ''' <summary>
    ''' The programme's user, loaded at start (its ID from the command line, else 1), for the
    ''' parts that check rights.
    ''' </summary>
    Public UserLogin As New ZENLETEC_SECURYTY05.BSNguoiDung

    ''' <summary>
    ''' The programme's start: opens the connection, loads the user, then opens the main window.
    ''' </summary>
    Public Sub Main(ByVal args As String())
        Application.EnableVisualStyles()
        Try
            DBWork = New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("FBManagement").ConnectionString)
            DBWork.Open()
            UserLogin.DBWork = DBWork
            UserLogin.ID = If(args.Length > 0, CInt(args(0)), 1)
            UserLogin.Load()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FBManagement", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Application.Run(New frmMDIMain)
    End Sub
End Module
