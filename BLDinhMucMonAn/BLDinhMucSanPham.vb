Imports BLKVatTu60
Imports ZENLETEC_SECURYTY05

Namespace DinhMucMonAn
    ''' <summary>
    ''' One norm line of a dish (Parent = the dish's ID): an ingredient (HangHoa), its quantity,
    ''' price and total, a note and the users who entered and last changed it.
    ''' </summary>
    Public Class BLDinhMucSanPham
        Inherits BLData60.ZENLETECBaseDataClass

        ''' <summary>
        ''' An ID of 0 means the line has not been saved yet. Save inserts it and stores the ID
        ''' returned by the procedure.
        ''' </summary>
        Private mvarID As Integer
        Private mvarParent As Integer
        ''' <summary>
        ''' The ingredient is created up front for DMUC_CHHangHoaDichVu, so Save can read HangHoa.ID
        ''' even if no item was ever chosen. In that case it sends that object's default ID.
        ''' </summary>
        Private mvarHangHoa As BLVatTu1 = New BLVatTu1("DMUC_CHHangHoaDichVu")
        ''' <summary>
        ''' SoLuong, DonGia and ThanhTien are kept and saved separately, and nothing in this class
        ''' works out the total. The caller keeps them consistent, for example 2.5 × 40000 = 100000.
        ''' </summary>
        Private mvarSoLuong As Double
        Private mvarDonGia As Double
        Private mvarThanhTien As Double
        Private mvarGhiChu As String = ""
        ''' <summary>
        ''' NguoiDung holds the user who entered the line and NguoiDung2 the one who last changed
        ''' it. Save sends only each user's ID.
        ''' </summary>
        Private mvarNguoiDung As BSNguoiDung = New BSNguoiDung
        Private mvarNguoiDung2 As BSNguoiDung = New BSNguoiDung
        Private mvarReportFileName As String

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

        Public Property Parent() As Integer
            Get
                Return mvarParent
            End Get
            Set(ByVal Value As Integer)
                mvarParent = Value
            End Set
        End Property

        Public Property HangHoa() As BLVatTu1
            Get
                Return mvarHangHoa
            End Get
            Set(ByVal Value As BLVatTu1)
                mvarHangHoa = Value
            End Set
        End Property

        Public Property SoLuong() As Double
            Get
                Return mvarSoLuong
            End Get
            Set(ByVal Value As Double)
                mvarSoLuong = Value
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

        Public Property ThanhTien() As Double
            Get
                Return mvarThanhTien
            End Get
            Set(ByVal Value As Double)
                mvarThanhTien = Value
            End Set
        End Property

        Public Property GhiChu() As String
            Get
                Return mvarGhiChu
            End Get
            Set(ByVal Value As String)
                mvarGhiChu = Value
            End Set
        End Property

        Public Property NguoiDung() As BSNguoiDung
            Get
                Return mvarNguoiDung
            End Get
            Set(ByVal Value As BSNguoiDung)
                mvarNguoiDung = Value
            End Set
        End Property

        Public Property NguoiDung2() As BSNguoiDung
            Get
                Return mvarNguoiDung2
            End Get
            Set(ByVal Value As BSNguoiDung)
                mvarNguoiDung2 = Value
            End Set
        End Property

        Public Property ReportFileName() As String
            Get
                Return mvarReportFileName
            End Get
            Set(ByVal Value As String)
                mvarReportFileName = Value
            End Set
        End Property

        ''' <summary>
        ''' Inserts the line (TableName_Insert, ID read back) or updates it (TableName_Update).
        ''' </summary>
        Public Overrides Function Save() As Boolean
            Dim cmdTmp As New SqlClient.SqlCommand
            ' @mvarID is added first with the current value. For an insert it becomes an Output
            ' parameter, so the procedure can return the new ID through it.
            cmdTmp.Parameters.Add("@mvarID", mvarID)
            ' Only an ID of exactly 0 selects the insert. Any other value selects the update of
            ' that row.
            If mvarID = 0 Then
                cmdTmp.CommandText = TableName & "_Insert"
                cmdTmp.Parameters("@mvarID").Direction = ParameterDirection.Output
            Else
                cmdTmp.CommandText = TableName & "_Update"
            End If
            ' The connection is attached after the name is chosen. DBWork must be open when
            ' ExecuteNonQuery runs.
            cmdTmp.Connection = DBWork
            cmdTmp.CommandType = CommandType.StoredProcedure
            cmdTmp.Parameters.Add("@mvarParent", mvarParent)
            ' Only the ingredient's ID is sent, so HangHoa must carry the chosen item's ID, not
            ' just its name.
            cmdTmp.Parameters.Add("@mvarHangHoa", mvarHangHoa.ID)
            cmdTmp.Parameters.Add("@mvarSoLuong", mvarSoLuong)
            cmdTmp.Parameters.Add("@mvarDonGia", mvarDonGia)
            cmdTmp.Parameters.Add("@mvarThanhTien", mvarThanhTien)
            cmdTmp.Parameters.Add("@mvarGhiChu", mvarGhiChu)
            cmdTmp.Parameters.Add("@mvarNguoiDung", mvarNguoiDung.ID)
            cmdTmp.Parameters.Add("@mvarNguoiDung2", mvarNguoiDung2.ID)
            Try
                cmdTmp.ExecuteNonQuery()
                ' The new ID is read back only after the insert has run. For example, if the
                ' procedure returns 57, the next Save on this object takes the update path.
                If mvarID = 0 Then mvarID = cmdTmp.Parameters("@mvarID").Value
                Return True
            Catch ex As Exception
                ' If an insert fails, ID stays 0, so calling Save again tries the insert again.
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Opens this line in the norm dialog; on OK the fields are taken back and True is returned.
        ''' </summary>
        Public Function Show(ByRef ColHangHoa As BLColVatTu1, ByRef ColNhomHang As BLData60.BLColMaTenParent, ByRef UserLogin As BSNguoiDung, Optional ByVal frmCaption As String = "") As Boolean
            Dim frmTmp As New frmChiTietDinhMuc
            Try
                With frmTmp
                    If frmCaption.Trim <> "" Then .Text = frmCaption
                    ' The dialog is given this very object, not a copy. It is this line's fields
                    ' that the dialog works on.
                    .mObject = Me
                    .ColHangHoa = ColHangHoa
                    .ColNhomHang = ColNhomHang
                    .UserLogin = UserLogin
                    .CreateHeaderListview()
                    .SetStatusControls()
                    .PrepareControls()
                    ' Finds the item in ColHangHoa with the same ID as HangHoa. FirstOrDefault
                    ' gives Nothing when no item matches. The combo selects the item only if that
                    ' same object is among its items.
                    .cboHangHoa.SelectedItem = ColHangHoa.Cast(Of BLVatTu1).FirstOrDefault(Function(h) h.ID = mvarHangHoa.ID)
                    ' The Double values become text through the current culture's default
                    ' formatting, so 2.5 shows as "2.5" or "2,5".
                    .txtSoLuong.Text = mvarSoLuong
                    .txtDonGia.Text = mvarDonGia
                    .txtThanhTien.Text = mvarThanhTien
                    .txtGhiChu.Text = mvarGhiChu
                    ' The result is True only when the dialog closes with OK.
                    Show = (.ShowDialog() = DialogResult.OK)
                End With
                ' Disposed only on the normal path. An exception shows the message and returns
                ' False.
                frmTmp.Dispose()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString, Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Function
    End Class
End Namespace
