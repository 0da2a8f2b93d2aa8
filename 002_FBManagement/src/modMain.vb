Imports System.Configuration

Public Module modMain
    ''' <summary>
    ''' The programme's connection to its database, opened at start from the settings and handed
    ''' to the parts.
    ''' </summary>
    Public DBWork As SqlClient.SqlConnection

    ''' <summary>
    ''' The programme's start: opens the connection, then the main window.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        Try
            DBWork = New SqlClient.SqlConnection(ConfigurationManager.ConnectionStrings("FBManagement").ConnectionString)
            DBWork.Open()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FBManagement", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Application.Run(New frmMDIMain)
    End Sub
End Module
