''' <summary>
''' A user of the programme (ID, UserName) and the rights the user holds.
''' </summary>
Public Class BSNguoiDung
    Inherits BLData60.ZENLETECBaseDataClass

    Private Const STR_NO_RIGHT As String = "Bạn không có quyền sử dụng chức năng này!"
    Private mvarID As Integer
    Private mvarUserName As String = ""

    Public Sub New()
        ' TableName supplies the stored procedure names, so Load calls SYS_NguoiDung_Load and
        ' CheckRight calls SYS_NguoiDung_CheckRight.
        TableName = "SYS_NguoiDung"
    End Sub

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return mvarUserName
        End Get
        Set(ByVal Value As String)
            mvarUserName = Value
        End Set
    End Property

    Public Overrides Function Load() As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand(TableName & "_Load", DBWork)
        Try
            cmdTmp.CommandType = CommandType.StoredProcedure
            ' The ID set beforehand is the only input. When no row comes back, the fields keep
            ' their values and Load still returns True.
            cmdTmp.Parameters.Add("@mvarID", mvarID)
            Dim drTmp As SqlClient.SqlDataReader = cmdTmp.ExecuteReader
            If drTmp.Read() Then
                ' Column 0 is taken as the ID and column 1 as the user name. Null columns become 0
                ' and an empty string.
                mvarID = IIf(drTmp.IsDBNull(0), 0, drTmp.GetValue(0))
                mvarUserName = IIf(drTmp.IsDBNull(1), "", drTmp.GetValue(1))
            End If
            drTmp.Close()
            Return True
        Catch ex As Exception
            ' Errors are shown to the user and reported as False rather than thrown.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True when the user holds the right (TableName_CheckRight); otherwise, when bShowMessage,
    ''' the no-right message is shown first.
    ''' </summary>
    Public Function CheckRight(ByVal RightID As Integer, ByVal bShowMessage As Boolean) As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand(TableName & "_CheckRight", DBWork)
        Dim bHeld As Boolean
        Try
            cmdTmp.CommandType = CommandType.StoredProcedure
            cmdTmp.Parameters.Add("@mvarID", mvarID)
            cmdTmp.Parameters.Add("@mvarQuyen", RightID)
            Dim drTmp As SqlClient.SqlDataReader = cmdTmp.ExecuteReader
            ' The right counts as held when the procedure returns at least one row. The row's
            ' values are never read.
            bHeld = drTmp.Read()
            drTmp.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On an error the no-right warning is not shown, even when bShowMessage is set.
            Return False
        End Try
        If Not bHeld And bShowMessage Then MessageBox.Show(STR_NO_RIGHT, Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Return bHeld
    End Function
End Class
