''' <summary>
''' One row of the action log: who (Parent) did which action (ActionID) on which object
''' (ObjectID of table TableID) and when (NgayThang).
''' </summary>
Public Class BSTheoDoiHanhDong
    Inherits BLData60.ZENLETECBaseDataClass

    Private mvarID As Integer
    ''' <summary>
    ''' The user who acted starts as a new BSNguoiDung. Save sends only its ID.
    ''' </summary>
    Private mvarParent As ZENLETEC_SECURYTY05.BSNguoiDung = New ZENLETEC_SECURYTY05.BSNguoiDung
    Private mvarObjectID As Integer
    Private mvarActionID As Integer
    Private mvarTableID As Integer
    ''' <summary>
    ''' Nothing in this class fills the date, so whatever is set here before Save is what gets
    ''' stored.
    ''' </summary>
    Private mvarNgayThang As Date

    Public Sub New()
        ' Every log row uses the table SYS_TheoDoiHanhDong. Its procedures are
        ' SYS_TheoDoiHanhDong_Insert and SYS_TheoDoiHanhDong_Update.
        TableName = "SYS_TheoDoiHanhDong"
    End Sub

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Parent() As ZENLETEC_SECURYTY05.BSNguoiDung
        Get
            Return mvarParent
        End Get
        Set(ByVal Value As ZENLETEC_SECURYTY05.BSNguoiDung)
            mvarParent = Value
        End Set
    End Property

    Public Property ObjectID() As Integer
        Get
            Return mvarObjectID
        End Get
        Set(ByVal Value As Integer)
            mvarObjectID = Value
        End Set
    End Property

    Public Property ActionID() As Integer
        Get
            Return mvarActionID
        End Get
        Set(ByVal Value As Integer)
            mvarActionID = Value
        End Set
    End Property

    Public Property TableID() As Integer
        Get
            Return mvarTableID
        End Get
        Set(ByVal Value As Integer)
            mvarTableID = Value
        End Set
    End Property

    Public Property NgayThang() As Date
        Get
            Return mvarNgayThang
        End Get
        Set(ByVal Value As Date)
            mvarNgayThang = Value
        End Set
    End Property

    ''' <summary>
    ''' Inserts the row (TableName_Insert, ID read back) or updates it (TableName_Update).
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand
        ' @mvarID is added first with the current value. For an insert it becomes Output, so the
        ' new ID can come back.
        cmdTmp.Parameters.Add("@mvarID", mvarID)
        ' Only an ID of exactly 0 inserts a new log row. Any other ID updates that row.
        If mvarID = 0 Then
            cmdTmp.CommandText = TableName & "_Insert"
            cmdTmp.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmdTmp.CommandText = TableName & "_Update"
        End If
        ' DBWork must already be open when ExecuteNonQuery runs.
        cmdTmp.Connection = DBWork
        cmdTmp.CommandType = CommandType.StoredProcedure
        ' Only the user's ID is sent.
        cmdTmp.Parameters.Add("@mvarParent", mvarParent.ID)
        cmdTmp.Parameters.Add("@mvarObjectID", mvarObjectID)
        cmdTmp.Parameters.Add("@mvarActionID", mvarActionID)
        cmdTmp.Parameters.Add("@mvarTableID", mvarTableID)
        ' The date goes to the procedure exactly as set.
        cmdTmp.Parameters.Add("@mvarNgayThang", mvarNgayThang)
        Try
            cmdTmp.ExecuteNonQuery()
            ' The ID is read back only after an insert. For example, if 812 comes back, a second
            ' Save on this object updates row 812 instead of adding a row.
            If mvarID = 0 Then mvarID = cmdTmp.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            ' On an error the message is shown and False is returned. A failed insert leaves ID at
            ' 0, so a retry inserts again.
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function
End Class
