' A Windows Forms form for editing a collection of Doan records (m_CurrDoans) and, on a second
' tab, the Khach records each Doan holds in its Childrents collection. Load builds an empty
' collection, reads the highest stored IDs, and starts one new Doan. ReadValue* copies screen text
' into the current objects, and Write* copies the objects back onto the screen. The 1-based
' IndexDoan and IndexKhach mark the current items; New, Next, Back and Cancel move them and switch
' buttons on and off. Both OK buttons validate the input, copy it, and pass the whole collection
' to oControl.SaveDoans.
Option Strict Off
Option Explicit On
Imports PublicDefine
Public Class frmDATA_FODoan
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'Add any initialization after the InitializeComponent() call
	End Sub
	''' <summary>
	''' The Doan on screen, normally the item at IndexDoan in m_CurrDoans; several handlers refresh
	''' it through GetCurrDoan before use.
	''' </summary>
	Dim m_CurrDoan As clsDATA_FODoan
	''' <summary>
	''' The Khach on screen, taken from m_CurrDoan.Childrents at IndexKhach.
	''' </summary>
	Private mCurrKhach As clsDATA_FOKhach
	Dim m_CurrDoans As clsDATA_FODoans
	''' <summary>
	''' The catalog collections (m_LoaiKhachs through m_LoaiTiens) feed the combo boxes in ShowCBO,
	''' which skips any that are Nothing; the first three come from the caller through properties,
	''' and the last two are loaded in InitCatalog.
	''' </summary>
	Dim m_LoaiKhachs As BLData60.BLColIndex
	Dim m_GioiTinhs As BLData60.BLColIndex
	Dim m_LoaiPhongs As BLData60.BLColMaTenParent
	Dim m_GiaPhongs As clsDMUC_CHGiaPhongs
	Dim m_LoaiTiens As clsDMUC_CHDonViTienTes
	''' <summary>
	''' Set by the caller as the room list to check against; Load moves it into mcolListPhongs and
	''' replaces it with an empty collection that cmdOK_Khach_Click fills.
	''' </summary>
	Dim m_ListPhongs As BLFOPhong05.BFOColPhong
    ''' <summary>
    ''' Read this after the form has been used to get the rooms entered on saved Khach records; set
    ''' it before the form loads, because CheckInListPhong looks rooms up in the list taken from
    ''' here.
    ''' </summary>
    Public Property ListPhongs() As BLFOPhong05.BFOColPhong
        Get
            ListPhongs = m_ListPhongs
        End Get
        Set(ByVal Value As BLFOPhong05.BFOColPhong)
            m_ListPhongs = Value
        End Set
    End Property

    Public Property LoaiPhongs() As BLData60.BLColMaTenParent
        Get
            LoaiPhongs = m_LoaiPhongs
        End Get
        Set(ByVal Value As BLData60.BLColMaTenParent)
            m_LoaiPhongs = Value
        End Set
    End Property
    Public Property LoaiKhachs() As BLData60.BLColIndex
        Get
            LoaiKhachs = m_LoaiKhachs
        End Get
        Set(ByVal Value As BLData60.BLColIndex)
            m_LoaiKhachs = Value
        End Set
    End Property
    Public Property GioiTinhs() As BLData60.BLColIndex
        Get
            GioiTinhs = m_GioiTinhs
        End Get
        Set(ByVal Value As BLData60.BLColIndex)
            m_GioiTinhs = Value
        End Set
    End Property

    Dim m_SqlConnect As SqlClient.SqlConnection
    ''' <summary>
    ''' Must be set before the form loads, because Load hands this connection to oControl and to
    ''' getMax_ID.
    ''' </summary>
    Public Property SqlConnect() As SqlClient.SqlConnection
        Get
            SqlConnect = m_SqlConnect
        End Get
        Set(ByVal Value As SqlClient.SqlConnection)
            m_SqlConnect = Value
        End Set
    End Property

    Dim oControl As clsControl
    ''' <summary>
    ''' 1-based positions in m_CurrDoans and in the current Doan's Childrents; 0 means no current
    ''' item.
    ''' </summary>
    Dim IndexDoan As Integer, IndexKhach As Integer
    ''' <summary>
    ''' Highest IDs read from the database at load; each new record takes the next number, so IDs
    ''' stay above stored rows for this session.
    ''' </summary>
    Dim MaxIDDoan As Integer, MaxIDKhach As Integer
    Private mDeclare As New DeclareTableList

    ''' <summary>
    ''' True once the matching tab's input controls have been enabled; TabControl1_Click reads or
    ''' validates a tab only when its flag is set.
    ''' </summary>
    Dim flagInitControl As Boolean, flagInitControlKhach As Boolean
    Dim flagChangeDoan As Boolean = True

    Dim sFormatNumber As PublicDefine.FormatNumber
    Dim sListPhong As String
    ''' <summary>
    ''' The room list supplied by the caller, kept here for CheckInListPhong after Load empties
    ''' m_ListPhongs.
    ''' </summary>
    Dim mcolListPhongs As BLFOPhong05.BFOColPhong

    ''' <summary>
    ''' True while the matching OK button is enabled; an edit sets it and a save clears it.
    ''' </summary>
    Dim bSaveDoan As Boolean, bSaveKhach As Boolean
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' Only the ten text boxes in CheckValidate are required; combo boxes and date pickers are
        ' not checked.
        If CheckValidate() Then
            If Not ReadValueDoanCI() Then Exit Sub
            oControl.SaveDoans(m_CurrDoans)
            ' SaveDoans hands back a new collection of copies, so the form goes on with its items.
            m_CurrDoan = GetCurrDoan
            If Not m_CurrDoan Is Nothing AndAlso m_CurrDoan.Childrents.Exists(IndexKhach) Then mCurrKhach = m_CurrDoan.Childrents.GetItem(IndexKhach)
            ' OK stays disabled until txt_TextChanged sees another edit.
            bSaveDoan = False
            cmdOk.Enabled = bSaveDoan
        Else
            MessageBox.Show("Bạn chưa nhập đủ các thông tin của đoàn", "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub
    ''' <summary>
    ''' Puts default values into the Doan fields and returns False if anything throws, such as a
    ''' failed server time lookup; it does not touch m_CurrDoan.
    ''' </summary>
    Private Function ResetControls() As Boolean
        'This function will reset all control and bind default value on screen
        Try
            txtTenDoan.Text = GetDefaultDoan()
            txtSoGPDuLich.Text = ""
            txtSoLUongKhach.Text = "0"
            txtSoLuongPhong.Text = "0"
            txtDenTu.Text = ""
            ' Built without zero padding in day/month/year order, regardless of culture.
            txtNGayVao.Text = Now.Day & "/" & Now.Month & "/" & Now.Year
            txtNGayRa.Text = ""
            cboLoaiKhach.Text = ""
            txtTruongDoan.Text = ""
            txtSoDT.Text = ""
            cboNguoiDung.Text = ""
            ' Both time boxes take the server's time, so they match the clock used later for
            ' NgayVao and TGTN.
            txtThoigian.Text = oControl.GetServerTime
            txtTGTN.Text = oControl.GetServerTime
            txtStatus.Text = "0"
            txtTenPhong.Text = ""
            txtGhiChu.Text = ""
            ResetControls = True
        Catch ErrEx As System.Exception
            MessageBox.Show(ErrEx.Message.ToString, "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControls = False
        End Try
    End Function
    ''' <summary>
    ''' Copies the Doan fields into m_CurrDoan and returns True; any conversion error is shown and
    ''' returns the default False.
    ''' </summary>
    Private Function ReadValueDoanCI() As Boolean
        Dim c As BLData60.BLIndex
        Try
            With m_CurrDoan
                .TenDoan = txtTenDoan.Text.Trim
                .SoGPDuLich = txtSoGPDuLich.Text.Trim
                ' Callers run CheckValidate first, so the text is not blank on those paths. IIf
                ' evaluates both branches, so a non-numeric entry makes CInt throw. The Catch
                ' below then reports it and returns False, so the caller saves nothing.
                .SoLUongKhach = IIf(txtSoLUongKhach.Text.Trim <> "", CInt(txtSoLUongKhach.Text.Trim), 0)
                .SoLuongPhong = IIf(txtSoLuongPhong.Text.Trim <> "", CInt(txtSoLuongPhong.Text.Trim), 0)
                .DenTu = txtDenTu.Text.Trim
                ' The date comes from the picker and the time from the server, joined as text and
                ' parsed again with the current culture, so both parts must use formats that
                ' culture accepts.
                .NgayVao = Convert.ToDateTime(DPKNgayVao.Value.ToShortDateString & " " & oControl.GetServerTime)
                .NgayRa = Convert.ToDateTime(DPKNgayRa.Value)
                .TruongDoan = txtTruongDoan.Text.Trim
                .TGTN = CDate(oControl.GetServerTime)
                ' Every Doan read here is marked as checked in, whatever its earlier status.
                .Status = enumStyleCheckIO.enStyleCheckIn
                .GhiChu = txtGhiChu.Text.Trim
                .SoDT = txtSoDT.Text.Trim
                .SoPhong = txtTenPhong.Text.Trim
                ' With no selection, LoaiKhach keeps its previous value.
                If Not cboLoaiKhach.SelectedItem Is Nothing Then
                    c = CType(cboLoaiKhach.SelectedItem, BLData60.BLIndex)
                    .LoaiKhach = c.ID
                End If
                sListPhong = txtTenPhong.Text.Trim
            End With
            Return True
        Catch ErrEx As System.Exception
            MessageBox.Show(ErrEx.Message.ToString, "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Function
    ''' <summary>
    ''' Fills the Doan fields from m_CurrDoan; it does nothing when m_CurrDoan is Nothing, and the
    ''' assignments raise TextChanged, which enables OK again.
    ''' </summary>
    Private Sub WriteValueDoanCI()
        If Not m_CurrDoan Is Nothing Then
            Dim arrArray() As String
            Dim obj As clsDATA_FODoan = m_CurrDoan
            txtTenDoan.Text = obj.TenDoan
            txtSoGPDuLich.Text = obj.SoGPDuLich
            txtSoLUongKhach.Text = obj.SoLUongKhach
            txtSoLuongPhong.Text = obj.SoLuongPhong
            txtDenTu.Text = obj.DenTu
            ' Option Strict Off lets the DateTime turn into text here; the first space-separated
            ' piece is the date part.
            arrArray = Split(obj.NgayVao, " ")
            ' An unset arrival (BNH_MIN_DATE) leaves the arrival picker and the time box
            ' unchanged.
            If Convert.ToDateTime(arrArray.GetValue(0)) <> BNH_MIN_DATE Then
                DPKNgayVao.Value = Convert.ToDateTime(arrArray.GetValue(0))
                txtThoigian.Text = obj.NgayVao.ToLongTimeString
            End If
            If obj.NgayRa <> BNH_MIN_DATE Then
                DPKNgayRa.Value = obj.NgayRa
            Else
                DPKNgayRa.Value = BNH_MIN_DATE
            End If
            txtTruongDoan.Text = obj.TruongDoan
            txtSoDT.Text = obj.SoDT
            txtGhiChu.Text = obj.GhiChu
            txtTenPhong.Text = obj.SoPhong
            obj = Nothing
        End If
    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click
        If CheckValidate() Then
            ' Next moves only when a Doan exists at the following position; with 3 Doans at
            ' position 2, Next goes to 3, which equals Count, so Next is disabled.
            If m_CurrDoans.Exists(IndexDoan + 1) Then
                IndexDoan = IndexDoan + 1
                If IndexDoan = m_CurrDoans.Count Then cmdNext.Enabled = False
                If IndexDoan > 1 Then cmdBack.Enabled = True
                m_CurrDoan = m_CurrDoans.GetItem(IndexDoan)
                WriteValueDoanCI()
                ' The Khach position starts over for the new Doan, so the next Khach Next goes to
                ' position 1.
                IndexKhach = 0
                flagChangeDoan = True
            End If
        Else
            MessageBox.Show("Bạn chưa nhập đủ các thông tin của đoàn" & vbCrLf & "Muốn chuyển bạn cần xoá khách hiện thòi", "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click
        If CheckValidate() Then
            ' With 3 Doans at position 2, Back goes to 1, which disables Back and enables Next
            ' because 1 is below 3.
            If m_CurrDoans.Exists(IndexDoan - 1) Then
                IndexDoan = IndexDoan - 1
                If IndexDoan = 1 Then cmdBack.Enabled = False
                If IndexDoan < m_CurrDoans.Count Then cmdNext.Enabled = True
                m_CurrDoan = m_CurrDoans.GetItem(IndexDoan)
                WriteValueDoanCI()
                IndexKhach = 0
                flagChangeDoan = True
            End If
        Else
            MessageBox.Show("Bạn chưa nhập đủ các thông tin của đoàn" & vbCrLf & "Muốn chuyển bạn cần xoá khách hiện thòi", "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        zNewDoan__()
    End Sub
    ''' <summary>
    ''' Creates a Doan, numbers it from MaxIDDoan, adds it to m_CurrDoans, makes it current and
    ''' clears the fields; Load calls it only after MaxIDDoan has been read, so it depends on that
    ''' order.
    ''' </summary>
    Private Sub zNewDoan__()
        m_CurrDoan = m_CurrDoans.CreateObject
        ' The Doan tab's controls are enabled the first time a Doan is created and are left
        ' enabled afterwards.
        If flagInitControl = False Then
            InitControl(True, tabThongTinDoan)
            flagInitControl = True
        End If
        m_CurrDoan.StyleSave = enumStyleSave.enStyleSave_New
        MaxIDDoan = MaxIDDoan + 1
        m_CurrDoan.ID = MaxIDDoan
        ' The key is the ID as text; if the stored maximum is 41, the new Doan gets ID 42 and key
        ' "42".
        m_CurrDoan.Key = m_CurrDoan.ID.ToString

        m_CurrDoans.Add(m_CurrDoan, m_CurrDoan.Key)
        ' The new group can be deleted, even after Delete was turned off at position 0.
        cmdCancel.Enabled = True
        If m_CurrDoans.Count > 1 Then
            cmdNext.Enabled = True
            cmdBack.Enabled = True
        End If

        ' The new Doan is always last, so its position is the collection count.
        IndexDoan = m_CurrDoans.Count()
        ResetControls()
    End Sub
    Private Function CheckValidate() As Boolean
        ' And does not short-circuit, so every box is checked; all ten trimmed texts must be
        ' non-empty, including the note box.
        CheckValidate = Not (txtTenDoan.Text.Trim().Length = 0) And Not (txtSoGPDuLich.Text.Trim.Length = 0) And Not (txtSoLUongKhach.Text.Trim.Length = 0) And Not (txtSoLuongPhong.Text.Trim.Length = 0) And Not (txtDenTu.Text.Trim.Length = 0) And Not (txtTruongDoan.Text.Trim.Length = 0) And Not (txtSoDT.Text.Trim.Length = 0) And Not (txtThoigian.Text.Trim.Length = 0) And Not (txtGhiChu.Text.Trim.Length = 0) And Not (txtTenPhong.Text.Trim.Length = 0)
    End Function

    ''' <summary>
    ''' Programmatic assignments from ResetControls and WriteValueDoanCI also raise this event and
    ''' so enable OK.
    ''' </summary>
    Private Sub txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTenDoan.TextChanged, txtSoGPDuLich.TextChanged, txtSoLUongKhach.TextChanged, txtSoLuongPhong.TextChanged, txtDenTu.TextChanged, txtTruongDoan.TextChanged, txtSoDT.TextChanged, txtGhiChu.TextChanged, txtNGayVao.TextChanged, txtNGayRa.TextChanged, txtTenPhong.TextChanged
        If bSaveDoan = False Then
            bSaveDoan = True
            cmdOk.Enabled = bSaveDoan
        End If
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
    End Sub

    ''' <summary>
    ''' Clears every TextBox placed directly on TabDSDoan (nested containers are not walked), then
    ''' restores the three numeric defaults so they pass CheckValidateKhach.
    ''' </summary>
    Private Function ResetControlsKhach() As Boolean
        'This function will reset all control and bind default value on screen
        Try
            Dim ctl As Control
            For Each ctl In TabDSDoan.Controls
                If TypeOf (ctl) Is TextBox Then
                    ctl.Text = ""
                End If
            Next
            txtDatCoc.Text = "0"
            txtGiamGia.Text = "0"
            txtSoPhong.Text = "000"
            ResetControlsKhach = True
        Catch ErrEx As System.Exception
            MessageBox.Show(ErrEx.Message.ToString, "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ResetControlsKhach = False
        End Try
    End Function
    ''' <summary>
    ''' Load order matters: oControl needs m_SqlConnect, the IDs need mDeclare.DeclareTable, and
    ''' zNewDoan__ needs MaxIDDoan.
    ''' </summary>
    Private Sub frmDATA_FODoan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_CurrDoans = New clsDATA_FODoans
        m_CurrDoan = m_CurrDoans.CreateObject
        oControl = New clsControl
        oControl.SqlConnect = m_SqlConnect
        ResetControls()
        ResetControlsKhach()
        IndexDoan = 0
        IndexKhach = 0
        'neu tai du lieu ve ko co doan nao thi khong cho nhan nut next thi back
        If m_CurrDoans.count() = 0 Then
            cmdNext.Enabled = False
            cmdBack.Enabled = False
            InitControl(False, tabThongTinDoan)
            InitControl(False, TabDSDoan)
        Else
            InitControl(True, tabThongTinDoan)
            IndexDoan = m_CurrDoans.count
            m_CurrDoan = GetCurrDoan
            WriteValueDoanCI()
            flagInitControl = True
            If m_CurrDoan.Childrents.count > 0 Then
                InitControl(True, TabDSDoan)
                IndexKhach = m_CurrDoan.Childrents.count
                ' The last Khach of the last Doan is shown first.
                mCurrKhach = m_CurrDoan.Childrents.GetItem(IndexKhach)
                WriteValueKhachCI()
                flagInitControlKhach = True
            End If
        End If
        'end
        InitCatalog()
        mDeclare.DeclareTable()
        MaxIDDoan = getMax_ID(mDeclare.TableDATA_FODoan.szNameTable, mDeclare.TableDATA_FODoan.szID, m_SqlConnect)
        MaxIDKhach = getMax_ID(mDeclare.TableDATA_FOKhach.szNameTable, mDeclare.TableDATA_FOKhach.szID, m_SqlConnect)
        sFormatNumber = New FormatNumber
        ' Sets the separators used when WriteValueKhachCI formats the deposit and discount.
        sFormatNumber.SetStringFormat(",", ".")
        zNewDoan__()

        ' Load ends with both OK buttons enabled, whatever the assignments above did to them.
        bSaveDoan = True
        bSaveKhach = True
        cmdOk.Enabled = bSaveDoan
        cmdOK_Khach.Enabled = bSaveKhach
        ' Keeps the caller's room list for lookups; m_ListPhongs then starts empty and collects
        ' the rooms from saved Khach records.
        mcolListPhongs = m_ListPhongs
        m_ListPhongs = New BLFOPhong05.BFOColPhong
    End Sub
    Private Sub ShowCBO()
        With oControl  'show cbo giaphong
            If Not m_GiaPhongs Is Nothing Then
                .ShowCBO(m_GiaPhongs, CBOGiaPhong)
            End If
            If Not m_LoaiPhongs Is Nothing Then
                .ShowCBO(m_LoaiPhongs, CBOLoaiPhong)
            End If
            If Not m_LoaiKhachs Is Nothing Then
                .ShowCBO(m_LoaiKhachs, cboLoaiKhach)
            End If
            If Not m_GioiTinhs Is Nothing Then
                .ShowCBO(m_GioiTinhs, CBOGioiTinh)
            End If
            If Not m_LoaiTiens Is Nothing Then
                .ShowCBO(m_LoaiTiens, CBOLoaiTien)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Copies the Khach fields into mCurrKhach and returns True; it also returns True with nothing
    ''' copied when mCurrKhach is Nothing, and it shows the error and returns the default False on
    ''' any conversion failure.
    ''' </summary>
    Private Function ReadValueDoanKhachCI() As Boolean
        Try
            If Not mCurrKhach Is Nothing Then
                Dim objName As Object
                With mCurrKhach
                    .TenKhach = txtTenKhach.Text.Trim
                    ' Going through ToShortDateString and parsing again drops the time of day, so
                    ' only the date is stored.
                    .NgaySinh = Convert.ToDateTime(Me.DPKNgaySinh.Value.ToShortDateString)
                    .QuocTich = txtQuocTich.Text
                    .SoHoChieu = txtSoHoChieu.Text
                    .NgayCap = Convert.ToDateTime(Me.DPKNgayCap.Value.ToShortDateString)
                    .SoVISA = txtSoVisa.Text
                    .NgayHetHanVS = Convert.ToDateTime(Me.DPKNgayHetHan.Value.ToShortDateString)
                    .THeTamTru = txtTheTamTru.Text
                    .SoNhapCanh = txtSoNhapCanh.Text
                    .NGayNhapCanh = Convert.ToDateTime(Me.DPKNgayNhapCanh.Value.ToShortDateString)
                    .NgayXuatCanh = Convert.ToDateTime(Me.DPKNgayXuatCanh.Value.ToShortDateString)
                    .CuaKHauVao = txtCuaKhau.Text
                    .MaSoChuyenBay = txtMSChuyenBay.Text
                    .MucDich = txtMucDich.Text
                    .CoQuan = txtCoQuan.Text
                    .DienThoai = txtDienThoai.Text
                    .DiaChiCQ = txtDiaChi.Text
                    ' A non-numeric room number, deposit or discount throws; the Catch below reports it
                    ' and returns False. The reset value "000" converts to 0.
                    .SoPhong = CInt(txtSoPhong.Text)
                    .DatCoc = CDbl(txtDatCoc.Text)
                    .GiamGia = CDbl(txtGiamGia.Text)
                    .Status = enumStyleCheckIO.enStyleCheckIn
                    ' Today's date on this machine combined with the time from the server.
                    .TGTN = CDate(Now.ToShortDateString & " " & oControl.GetServerTime)
                    ' Arrival and departure are taken from the Doan tab's pickers, so each Khach
                    ' inherits its Doan's dates.
                    .NgayVao = CDate(Me.DPKNgayVao.Value)
                    .NgayRa = CDate(Me.DPKNgayRa.Value)
                    If Not CBOGioiTinh.SelectedItem Is Nothing Then
                        ' The selected items are used late-bound through Object, so any item with
                        ' the accessed members (ID, FlagToString, giaVND, giaUSD) works.
                        objName = CType(CBOGioiTinh.SelectedItem, Object)
                        .GioiTInh = objName.ID
                    End If
                    If Not CBOLoaiPhong.SelectedItem Is Nothing Then
                        objName = CType(CBOLoaiPhong.SelectedItem, Object)
                        .LoaiPhong = objName.ID
                    End If

                    If Not CBOGiaPhong.SelectedItem Is Nothing Then
                        objName = CType(CBOGiaPhong.SelectedItem, Object)
                        ' The price follows the flag on the chosen price item: VND items give
                        ' giaVND, and all others give giaUSD.
                        If objName.FlagToString = enumStyleMoney.enStyleVND Then
                            .GiaPhong = Convert.ToDouble(objName.giaVND)
                        Else
                            .GiaPhong = Convert.ToDouble(objName.giaUSD)
                        End If
                    End If
                    If Not CBOLoaiTien.SelectedItem Is Nothing Then
                        objName = CType(CBOLoaiTien.SelectedItem, Object)
                        .LoaiTien = objName.ID
                    End If

                End With
            End If
            Return True
        Catch ErrEx As System.Exception
            MessageBox.Show(ErrEx.Message.ToString, "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Fills the Khach fields from mCurrKhach; it does nothing when mCurrKhach is Nothing, and it
    ''' does not change the combo boxes.
    ''' </summary>
    Private Sub WriteValueKhachCI()
        If Not mCurrKhach Is Nothing Then
            Dim obj As clsDATA_FOKhach = mCurrKhach
            txtTenKhach.Text = obj.TenKhach
            ' Only the date part is shown, whatever the culture's day and month order.
            DPKNgaySinh.Value = obj.NgaySinh.Date
            txtQuocTich.Text = obj.QuocTich
            txtSoHoChieu.Text = obj.SoHoChieu
            DPKNgayCap.Value = obj.NgayCap.Date
            txtSoVisa.Text = obj.SoVISA
            DPKNgayHetHan.Value = obj.NgayHetHanVS.Date
            txtTheTamTru.Text = obj.THeTamTru
            txtSoNhapCanh.Text = obj.SoNhapCanh
            DPKNgayNhapCanh.Value = obj.NGayNhapCanh.Date
            DPKNgayXuatCanh.Value = obj.NgayXuatCanh.Date
            txtCuaKhau.Text = obj.CuaKHauVao
            txtMSChuyenBay.Text = obj.MaSoChuyenBay
            txtMucDich.Text = obj.MucDich
            txtCoQuan.Text = obj.CoQuan
            txtDienThoai.Text = obj.DienThoai
            txtDiaChi.Text = obj.DiaChiCQ
            txtSoPhong.Text = obj.SoPhong.ToString
            ' Formatted with the separators set in Load through sFormatNumber.
            txtDatCoc.Text = sFormatNumber.ConvertNumber2String(obj.DatCoc)
            txtGiamGia.Text = sFormatNumber.ConvertNumber2String(obj.GiamGia)
            obj = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Loads the price and currency lists, fills every combo, selects the first currency, and then
    ''' limits the price combo to that currency.
    ''' </summary>
    Private Sub InitCatalog()
        m_GiaPhongs = oControl.LoadAllGiaPhong()
        m_LoaiTiens = oControl.LoadAllTienTe()
        ShowCBO()
        oControl.ShowTT(m_LoaiTiens, CBOLoaiTien)
        ' Changing SelectedIndex also raises CBOLoaiTien_SelectedIndexChanged, which runs ShowGP
        ' as well.
        If Me.CBOLoaiTien.Items.Count > 0 Then CBOLoaiTien.SelectedIndex = 0
        oControl.ShowGP(m_GiaPhongs, Me.CBOGiaPhong, CheckLoaiTien())
    End Sub
    ''' <summary>
    ''' Maps the trimmed name of the selected currency to enumStyleMoney; the match is exact and
    ''' case-sensitive, and an unknown name or no selection returns 0.
    ''' </summary>
    Private Function CheckLoaiTien() As Integer
        If Not Me.CBOLoaiTien.SelectedItem Is Nothing Then
            Dim obj As clsDMUC_CHDonViTienTe = CType(CBOLoaiTien.SelectedItem, clsDMUC_CHDonViTienTe)
            Dim strValue As String = obj.Ten.Trim
            If strValue = "VND" Then
                CheckLoaiTien = enumStyleMoney.enStyleVND
            Else
                If strValue = "USD" Then
                    CheckLoaiTien = enumStyleMoney.enStyleUSD
                Else
                    If strValue = "EURO" Then
                        CheckLoaiTien = enumStyleMoney.enStyleEuro
                    Else
                        CheckLoaiTien = 0
                    End If
                End If
            End If
        Else

        End If

    End Function

    ''' <summary>
    ''' Returns False as soon as any TextBox placed directly on TabDSDoan is blank after trimming;
    ''' combo boxes and pickers are not checked.
    ''' </summary>
    Private Function CheckValidateKhach() As Boolean
        Dim ctl As Control
        For Each ctl In TabDSDoan.Controls
            If TypeOf (ctl) Is TextBox Then
                If ctl.Text.Trim().Length = 0 Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    Private Sub txt_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSoLUongKhach.LostFocus, txtSoLuongPhong.LostFocus
        ' sender is late-bound under Option Strict Off, so this handler works for either box.
        If CheckIsnumeric(sender.text.trim()) = False Then
            MessageBox.Show("", "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Focus goes back to the box and its text is selected, so the user stays on the bad
            ' entry.
            sender.Focus()
            sender.SelectAll()
        End If
    End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        'xoa doan va xoa tat ca ca khach cua doan
        If Not m_CurrDoan Is Nothing Then
            ' The Doan and its Khach records are only marked for deletion with StyleSave; they
            ' stay in m_CurrDoans.
            m_CurrDoan.StyleSave = enumStyleSave.enStyleSave_Delete
            Dim mDMChild As clsDATA_FOKhach
            For Each mDMChild In m_CurrDoan.Childrents
                mDMChild.StyleSave = enumStyleSave.enStyleSave_Delete
            Next mDMChild
            ' Moves to the previous position; at position 1 this gives 0, turns off Cancel and
            ' shows nothing, because no Doan exists at 0.
            IndexDoan = IndexDoan - 1
            If IndexDoan = 0 Then
                cmdCancel.Enabled = False
            Else
                cmdCancel.Enabled = True
            End If

            If m_CurrDoans.Exists(IndexDoan) Then
                m_CurrDoan = m_CurrDoans.GetItem(IndexDoan)
                WriteValueDoanCI()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enables or disables every control placed directly on the page except buttons, so navigation
    ''' stays usable.
    ''' </summary>
    Private Sub InitControl(ByVal bInit As Boolean, ByVal SetTabPage As TabPage)
        Dim ctl As Control
        For Each ctl In SetTabPage.Controls
            If TypeOf (ctl) IsNot Button Then
                ctl.Enabled = bInit
            End If
        Next
    End Sub

    ''' <summary>
    ''' Programmatic assignments in ResetControlsKhach and WriteValueKhachCI also raise this and
    ''' enable the Khach OK button.
    ''' </summary>
    Private Sub txt_KhachChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTenKhach.TextChanged, txtQuocTich.TextChanged, txtSoHoChieu.TextChanged, txtSoVisa.TextChanged, txtTheTamTru.TextChanged, txtSoNhapCanh.TextChanged, txtCuaKhau.TextChanged, txtMSChuyenBay.TextChanged, txtMucDich.TextChanged, txtCoQuan.TextChanged, txtDienThoai.TextChanged, txtDiaChi.TextChanged, txtSoPhong.TextChanged, txtDatCoc.TextChanged, txtGiamGia.TextChanged
        If bSaveKhach = False Then
            bSaveKhach = True
            cmdOK_Khach.Enabled = bSaveKhach
        End If
    End Sub
    Private Sub cmdBack_Khach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack_Khach.Click
        If flagChangeDoan = True Then
            ' The Doan is fetched again so the Khach list belongs to the Doan at IndexDoan.
            m_CurrDoan = GetCurrDoan
            If Not m_CurrDoan Is Nothing Then
                If m_CurrDoan.Childrents.Exists(IndexKhach - 1) Then
                    IndexKhach = IndexKhach - 1
                    ' With 3 Khach at position 2, Back goes to 1 and disables Back; Next is
                    ' enabled because 1 is below 3.
                    If IndexKhach = 1 Then cmdBack_Khach.Enabled = False
                    If IndexKhach < m_CurrDoan.Childrents.Count Then cmdNext_Khach.Enabled = True
                    mCurrKhach = m_CurrDoan.Childrents.GetItem(IndexKhach)
                    WriteValueKhachCI()
                End If
            End If
        End If
    End Sub

    Private Sub cmdNext_Khach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext_Khach.Click
        If flagChangeDoan = True Then
            m_CurrDoan = GetCurrDoan
            If Not m_CurrDoan Is Nothing Then
                If m_CurrDoan.Childrents.Exists(IndexKhach + 1) Then
                    IndexKhach = IndexKhach + 1
                    ' Reaching the last Khach disables Next, and moving past the first enables
                    ' Back.
                    If IndexKhach = m_CurrDoan.Childrents.Count Then cmdNext_Khach.Enabled = False
                    If IndexKhach > 1 Then cmdBack_Khach.Enabled = True
                    mCurrKhach = m_CurrDoan.Childrents.GetItem(IndexKhach)
                    WriteValueKhachCI()
                End If
            End If
        End If
    End Sub

    Private Sub cmdNew_Khach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew_Khach.Click
        zNewKhach__()
    End Sub
    ''' <summary>
    ''' Adds a new Khach to the Doan at IndexDoan and makes it current; it does nothing when there
    ''' is no such Doan.
    ''' </summary>
    Private Sub zNewKhach__()
        m_CurrDoan = GetCurrDoan
        If Not m_CurrDoan Is Nothing Then
            mCurrKhach = m_CurrDoan.Childrents.CreateObject
            If flagInitControlKhach = False Then
                InitControl(True, TabDSDoan)
                flagInitControlKhach = True

            End If
            With mCurrKhach
                .StyleSave = enumStyleSave.enStyleSave_New
                ' IDs continue from MaxIDKhach across all Doans, not per Doan; the key is the ID
                ' as text.
                MaxIDKhach = MaxIDKhach + 1
                .ID = MaxIDKhach
                .Key = (.ID).ToString
                m_CurrDoan.Childrents.Add(mCurrKhach, .Key)
                cmdCancel_Khach.Enabled = True
                ' On a single-line If, both statements after Then, including the one after the
                ' colon, depend on the condition.
                If m_CurrDoan.Childrents.Count > 1 Then cmdNext_Khach.Enabled = True : cmdBack_Khach.Enabled = True
            End With
            ' The new Khach is last, so its position equals the count.
            IndexKhach = m_CurrDoan.Childrents.Count()
            ResetControlsKhach()
        End If
    End Sub

    Private Sub cmdOK_Khach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK_Khach.Click
        If CheckValidateKhach() Then
            If Not ReadValueDoanKhachCI() Then Exit Sub
            ' Each successful save appends one room entry with the text of txtSoPhong, so saving
            ' again adds another entry.
            If m_ListPhongs Is Nothing Then
                m_ListPhongs = New BLFOPhong05.BFOColPhong
            End If
            Dim objPhonghieuchinh As New BLFOPhong05.BFOPhong
            objPhonghieuchinh.So = txtSoPhong.Text.Trim
            m_ListPhongs.Add(objPhonghieuchinh)
            objPhonghieuchinh = Nothing
            ' The whole collection is saved, including every Doan and Khach change or deletion
            ' mark made so far.
            oControl.SaveDoans(m_CurrDoans)
            m_CurrDoan = GetCurrDoan
            If Not m_CurrDoan Is Nothing AndAlso m_CurrDoan.Childrents.Exists(IndexKhach) Then mCurrKhach = m_CurrDoan.Childrents.GetItem(IndexKhach)
            ' Guest Save stays disabled until txt_KhachChanged sees another edit.
            bSaveKhach = False
            cmdOK_Khach.Enabled = bSaveKhach
        Else
            MessageBox.Show("Bạn chưa nhập đủ các thông tin của khách hàng", "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Returns the Doan at IndexDoan, or Nothing when that position does not exist, for example at
    ''' 0.
    ''' </summary>
    Private ReadOnly Property GetCurrDoan() As clsDATA_FODoan
        Get
            If m_CurrDoans.Exists(IndexDoan) Then
                GetCurrDoan = m_CurrDoans.GetItem(IndexDoan)
            Else

            End If
        End Get
    End Property

    ''' <summary>
    ''' Runs when the Khach tab's window is first created and turns both Khach navigation buttons on
    ''' or off depending on whether the current Doan has any Khach.
    ''' </summary>
    Private Sub TabDSDoan_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabDSDoan.HandleCreated
        If Not GetCurrDoan Is Nothing Then
            If GetCurrDoan.Childrents.Count > 0 Then
                Me.cmdBack_Khach.Enabled = True
                Me.cmdNext_Khach.Enabled = True
            Else
                cmdBack_Khach.Enabled = False
                Me.cmdNext_Khach.Enabled = False
            End If
        Else
            cmdBack_Khach.Enabled = False
            Me.cmdNext_Khach.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The Khach stays in Childrents and is only marked for deletion; the previous one is shown if
    ''' it exists.
    ''' </summary>
    Private Sub cmdCancel_Khach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel_Khach.Click
        'xoa khach hien tai; lan luu sau se xoa khach nay
        If Not m_CurrDoan Is Nothing AndAlso Not mCurrKhach Is Nothing Then
            mCurrKhach.StyleSave = enumStyleSave.enStyleSave_Delete
            IndexKhach = IndexKhach - 1
            ' Cancel stays usable only while a position above 0 remains.
            cmdCancel_Khach.Enabled = (IndexKhach <> 0)
            If m_CurrDoan.Childrents.Exists(IndexKhach) Then
                mCurrKhach = m_CurrDoan.Childrents.GetItem(IndexKhach)
                WriteValueKhachCI()
            End If
        End If
    End Sub

    Private Sub TabControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.Click
        ' Because bIsAddNew is True, each comparison below is true just when that tab is selected.
        Dim bIsAddNew As Boolean = True
        If bIsAddNew = (TabControl1.SelectedTab Is Me.TabDSDoan) Then
            If flagInitControl Then
                If CheckValidate() Then
                    ' Entering the Khach tab commits the Doan fields and then starts a new Khach,
                    ' so each successful entry adds one Khach record.
                    If ReadValueDoanCI() Then zNewKhach__() Else TabControl1.SelectedTab = tabThongTinDoan
                Else
                    TabControl1.SelectedTab = tabThongTinDoan
                    MessageBox.Show("Bạn chưa nhập đủ các thông tin của đoàn", "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        ElseIf bIsAddNew = (TabControl1.SelectedTab Is Me.tabThongTinDoan) Then
            If flagInitControlKhach Then
                If CheckValidateKhach() Then
                    ' Returning to the Doan tab copies the Khach fields; if the copy fails, the
                    ' Khach tab is selected again.
                    If Not ReadValueDoanKhachCI() Then TabControl1.SelectedTab = TabDSDoan
                Else
                    TabControl1.SelectedTab = TabDSDoan
                    MessageBox.Show("Bạn chưa nhập đủ các thông tin của khách hàng", "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the Khach room number against the comma-separated room list kept in lbaDSPhong by
    ''' txtTenPhong_Validating.
    ''' </summary>
    Private Function CheckSelectRoom() As Boolean
        If txtSoPhong.Text.Trim.Length > 0 Then
            ' The entry must be one of the rooms in the list shown in lbaDSPhong. With a list of
            ' "101,102", an entry of "10" or "1" does not pass. A blank entry leaves the function
            ' at its default of False.
            dim idx as integer=Array.IndexOf(Split(lbaDSPhong.Text.Trim, ","), txtSoPhong.Text.Trim) + 1
            If idx > 0 Then
                CheckSelectRoom = True
            Else
                CheckSelectRoom = False
            End If
        Else

        End If
    End Function
    Private Sub txtTenPhong_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTenPhong.TextChanged

    End Sub

    Private Sub txtSoPhong_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoPhong.LostFocus
    End Sub

    Private Sub txtNgaySinh_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Checks the typed date text in the two date boxes; on failure, focus returns to the box and
    ''' its text is selected.
    ''' </summary>
    Private Sub txtCheckNgay_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNGayVao.LostFocus, txtNGayRa.LostFocus
        If CheckIsDate(sender.Text) = False Then
            MessageBox.Show("Bạn nhập ngày tháng sai", "Thông tin", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            sender.Focus()
            sender.selectAll()
        End If
    End Sub

    Private Sub txtMoney_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDatCoc.LostFocus, txtGiamGia.LostFocus
    End Sub
    ''' <summary>
    ''' Limits the price combo to prices for the newly chosen currency.
    ''' </summary>
    Private Sub CBOLoaiTien_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CBOLoaiTien.SelectedIndexChanged
        oControl.ShowGP(m_GiaPhongs, Me.CBOGiaPhong, CheckLoaiTien())
    End Sub
    ''' <summary>
    ''' When every room is in the caller's list, the room list is copied to lbaDSPhong for later
    ''' Khach room checks; otherwise e.Cancel keeps focus in the box.
    ''' </summary>
    Private Sub txtTenPhong_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTenPhong.Validating
        Dim sValueErr As String
        If CheckInListPhong(sValueErr) Then
            lbaDSPhong.Text = txtTenPhong.Text.Trim
        Else
            ' sValueErr collects the unknown rooms, each followed by a comma; for "101,999" with
            ' 999 missing, the message names "999,".
            MessageBox.Show("Số phòng " & sValueErr & " không tồn tại", "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
            txtTenPhong.Focus()
            txtTenPhong.SelectAll()
        End If
    End Sub

    Private Sub txtSoPhong_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoPhong.TextChanged

    End Sub
    Private Sub txtSoPhong_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSoPhong.Validating
        If CheckSelectRoom() = False Then
            MessageBox.Show("Bận hẫy nhập lại số phòng", "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            e.Cancel = True
            txtSoPhong.Focus()
            txtSoPhong.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Returns True for a blank entry or when every comma-separated room is found in
    ''' mcolListPhongs, and adds each room that is not found to sValueReturn.
    ''' </summary>
    Private Function CheckInListPhong(ByRef sValueReturn As String) As Boolean
        'Phai nhap tat ca cac phong nay thi moi dc phep ho ok hay chon ho ghe
        Dim bCheck As Boolean = True
        If txtTenPhong.Text.Trim.Length > 0 Then

            Dim ii As Integer
            ' The pieces are not trimmed, so a space after a comma goes to FindBySo as part of the
            ' room number.
            Dim arrPhong() As String = Split(txtTenPhong.Text.Trim, ",", -1, CompareMethod.Text)
            Dim objPhong As BLFOPhong05.BFOPhong
            For ii = arrPhong.GetLowerBound(0) To arrPhong.GetUpperBound(0)
                objPhong = mcolListPhongs.FindBySo(arrPhong(ii))
                If objPhong Is Nothing Then
                    bCheck = False
                    sValueReturn = sValueReturn & arrPhong(ii) & ","
                End If
            Next
        End If
        Return bCheck
    End Function
    Private Sub tabThongTinDoan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabThongTinDoan.Click

    End Sub
End Class
