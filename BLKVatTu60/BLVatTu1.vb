Imports BLData60

''' <summary>
''' A goods or service item (ID, Ma, Ten, DonGia, NhomHang) of the table TableName.
''' </summary>
Public Class BLVatTu1
    Inherits ZENLETECBaseDataClass

    Private mvarID As Integer
    Private mvarMa As String = ""
    Private mvarTen As String = ""
    Private mvarDonGia As Double
    ''' <summary>
    ''' Each item starts with its own empty group object for DMUC_CHNhomHang. Show replaces it with
    ''' the group passed in.
    ''' </summary>
    Private mvarNhomHang As BLMaTenParent = New BLMaTenParent("DMUC_CHNhomHang")

    Public Sub New(ByVal Table As String)
        TableName = Table
    End Sub

    Public Property ID() As Integer
        Get
            Return mvarID
        End Get
        Set(ByVal Value As Integer)
            mvarID = Value
        End Set
    End Property

    Public Property Ma() As String
        Get
            Return mvarMa
        End Get
        Set(ByVal Value As String)
            mvarMa = Value
        End Set
    End Property

    Public Property Ten() As String
        Get
            Return mvarTen
        End Get
        Set(ByVal Value As String)
            mvarTen = Value
        End Set
    End Property

    Public Property DonGia() As Double
        Get
            Return mvarDonGia
        End Get
        Set(ByVal Value As Double)
            mvarDonGia = Value
        End Set
    End Property

    Public Property NhomHang() As BLMaTenParent
        Get
            Return mvarNhomHang
        End Get
        Set(ByVal Value As BLMaTenParent)
            mvarNhomHang = Value
        End Set
    End Property

    ''' <summary>
    ''' Inserts the item (TableName_Insert, ID read back) or updates it (TableName_Update).
    ''' </summary>
    Public Overrides Function Save() As Boolean
        Dim cmdTmp As New SqlClient.SqlCommand
        ' @mvarID is added first. For an insert it becomes Output so that the new ID can come back
        ' through it.
        cmdTmp.Parameters.Add("@mvarID", mvarID)
        ' Only an ID of exactly 0 selects the insert. Any other ID selects the update of that row.
        If mvarID = 0 Then
            cmdTmp.CommandText = TableName & "_Insert"
            cmdTmp.Parameters("@mvarID").Direction = ParameterDirection.Output
        Else
            cmdTmp.CommandText = TableName & "_Update"
        End If
        ' DBWork must be open before ExecuteNonQuery runs.
        cmdTmp.Connection = DBWork
        cmdTmp.CommandType = CommandType.StoredProcedure
        cmdTmp.Parameters.Add("@mvarMa", mvarMa)
        cmdTmp.Parameters.Add("@mvarTen", mvarTen)
        cmdTmp.Parameters.Add("@mvarDonGia", mvarDonGia)
        ' Only the group's ID is saved, not its code or name.
        cmdTmp.Parameters.Add("@mvarNhomHang", mvarNhomHang.ID)
        Try
            cmdTmp.ExecuteNonQuery()
            ' The new ID is read back only after an insert. If the insert fails, ID stays 0, so a
            ' retry inserts again.
            If mvarID = 0 Then mvarID = cmdTmp.Parameters("@mvarID").Value
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends a row (code, name, two blank columns, price) tagged with this item.
    ''' </summary>
    Public Function ShowToListView(ByRef Lv As ListView) As Boolean
        Dim item As ListViewItem = Lv.Items.Add(mvarMa)
        item.SubItems.Add(mvarTen)
        item.SubItems.Add("")
        item.SubItems.Add("")
        ' "###,###" groups the thousands and prints no zero. For example, 1234567 shows as
        ' "1,234,567" (separator by culture), 1500.6 as "1,501", and 0 as an empty cell.
        item.SubItems.Add(mvarDonGia.ToString("###,###"))
        ' The row's Tag holds the item itself, so a selected row leads straight back to its
        ' object.
        item.Tag = Me
        ' Returns True in every case.
        Return True
    End Function

    ''' <summary>
    ''' Opens the item's edit dialog (code, name, price) for an item of the group NhomHang; on OK
    ''' the fields are taken back and True is returned.
    ''' </summary>
    Public Function Show(ByVal NhomHang As BLMaTenParent, Optional ByVal frmCaption As String = "", Optional ByVal ReportFileName As String = "", Optional ByVal HelpFileName As String = "") As Boolean
        Dim frmTmp As New frmVatTu1
        Try
            ' The group is assigned before the dialog opens, so it stays changed even when the
            ' dialog is cancelled.
            mvarNhomHang = NhomHang
            ' When no caption is given, the dialog title falls back to Title.
            frmTmp.Text = IIf(frmCaption.Trim <> "", frmCaption, Title)
            frmTmp.lblNhomHang.Text = NhomHang.Ten
            frmTmp.txtMa.Text = mvarMa
            frmTmp.txtTen.Text = mvarTen
            frmTmp.txtDonGia.Text = mvarDonGia
            ' The fields are taken back only on OK. On Cancel the result keeps its default, False.
            If frmTmp.ShowDialog() = DialogResult.OK Then
                mvarMa = frmTmp.txtMa.Text.Trim
                mvarTen = frmTmp.txtTen.Text.Trim
                ' Text CDbl cannot convert, such as "abc", throws here. The Catch then shows the
                ' message and returns False, with Ma and Ten already taken from the form.
                mvarDonGia = IIf(frmTmp.txtDonGia.Text.Trim <> "", CDbl(frmTmp.txtDonGia.Text.Trim), 0)
                Show = True
            End If
            ' Disposed only on the normal path. The Catch returns before it is reached.
            frmTmp.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists and combos show the trimmed name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mvarTen.Trim
    End Function
End Class
