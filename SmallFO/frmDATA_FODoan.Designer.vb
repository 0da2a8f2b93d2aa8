Partial Public Class frmDATA_FODoan
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents cmdOk As System.Windows.Forms.Button
	Public WithEvents cmdNone As System.Windows.Forms.Button
	Public WithEvents cmdPrint As System.Windows.Forms.Button
	Public WithEvents txtTenDoan As System.Windows.Forms.TextBox
	Public WithEvents txtSoGPDuLich As System.Windows.Forms.TextBox
	Public WithEvents txtSoLUongKhach As System.Windows.Forms.TextBox
	Public WithEvents txtSoLuongPhong As System.Windows.Forms.TextBox
	Public WithEvents txtDenTu As System.Windows.Forms.TextBox
	Public WithEvents txtNGayVao As System.Windows.Forms.TextBox
	Public WithEvents txtNGayRa As System.Windows.Forms.TextBox
	Public WithEvents cboLoaiKhach As System.Windows.Forms.ComboBox
	Public WithEvents txtTruongDoan As System.Windows.Forms.TextBox
	Public WithEvents txtSoDT As System.Windows.Forms.TextBox
	Public WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
	Public WithEvents txtTGTN As System.Windows.Forms.TextBox
	Public WithEvents txtStatus As System.Windows.Forms.TextBox
	Public WithEvents txtGhiChu As System.Windows.Forms.TextBox
	Friend WithEvents tabThongTinDoan As System.Windows.Forms.TabPage
	Friend WithEvents TabDSDoan As System.Windows.Forms.TabPage
	Public WithEvents txtTenPhong As System.Windows.Forms.TextBox
	Public WithEvents txtThoigian As System.Windows.Forms.TextBox
	Public WithEvents cmdNext As System.Windows.Forms.Button
	Public WithEvents cmdBack As System.Windows.Forms.Button
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents cmdNew As System.Windows.Forms.Button
	Friend WithEvents txtTenKhach As System.Windows.Forms.TextBox
	Friend WithEvents CBOGioiTinh As System.Windows.Forms.ComboBox
	Friend WithEvents txtQuocTich As System.Windows.Forms.TextBox
	Friend WithEvents txtSoHoChieu As System.Windows.Forms.TextBox
	Friend WithEvents txtSoVisa As System.Windows.Forms.TextBox
	Friend WithEvents txtTheTamTru As System.Windows.Forms.TextBox
	Friend WithEvents txtSoNhapCanh As System.Windows.Forms.TextBox
	Friend WithEvents txtCuaKhau As System.Windows.Forms.TextBox
	Friend WithEvents txtMSChuyenBay As System.Windows.Forms.TextBox
	Friend WithEvents txtMucDich As System.Windows.Forms.TextBox
	Friend WithEvents txtCoQuan As System.Windows.Forms.TextBox
	Friend WithEvents txtDienThoai As System.Windows.Forms.TextBox
	Friend WithEvents txtDiaChi As System.Windows.Forms.TextBox
	Friend WithEvents txtSoPhong As System.Windows.Forms.TextBox
	Friend WithEvents CBOLoaiPhong As System.Windows.Forms.ComboBox
	Friend WithEvents CBOGiaPhong As System.Windows.Forms.ComboBox
	Friend WithEvents CBOLoaiTien As System.Windows.Forms.ComboBox
	Friend WithEvents txtDatCoc As System.Windows.Forms.TextBox
	Friend WithEvents txtGiamGia As System.Windows.Forms.TextBox
	Public WithEvents cmdOK_Khach As System.Windows.Forms.Button
	Public WithEvents cmdCancel_Khach As System.Windows.Forms.Button
	Public WithEvents cmdNew_Khach As System.Windows.Forms.Button
	Public WithEvents cmdNext_Khach As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label21 As System.Windows.Forms.Label
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents Label23 As System.Windows.Forms.Label
	Friend WithEvents Label24 As System.Windows.Forms.Label
	Friend WithEvents Label25 As System.Windows.Forms.Label
	Friend WithEvents Label26 As System.Windows.Forms.Label
	Friend WithEvents Label27 As System.Windows.Forms.Label
	Friend WithEvents Label28 As System.Windows.Forms.Label
	Public WithEvents cmdBack_Khach As System.Windows.Forms.Button
	Friend WithEvents Label29 As System.Windows.Forms.Label
	Friend WithEvents Label30 As System.Windows.Forms.Label
	Friend WithEvents Label31 As System.Windows.Forms.Label
	Friend WithEvents DPKNgayVao As System.Windows.Forms.DateTimePicker
	Friend WithEvents DPKNgayRa As System.Windows.Forms.DateTimePicker
	Friend WithEvents DPKNgayHetHan As System.Windows.Forms.DateTimePicker
	Friend WithEvents DPKNgayNhapCanh As System.Windows.Forms.DateTimePicker
	Friend WithEvents DPKNgaySinh As System.Windows.Forms.DateTimePicker
	Friend WithEvents DPKNgayCap As System.Windows.Forms.DateTimePicker
	Friend WithEvents DPKNgayXuatCanh As System.Windows.Forms.DateTimePicker
	Friend WithEvents lbaDSPhong As System.Windows.Forms.Label
	Friend WithEvents Label37 As System.Windows.Forms.Label
	Friend WithEvents Label36 As System.Windows.Forms.Label
	Friend WithEvents Label35 As System.Windows.Forms.Label
	Friend WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents Label33 As System.Windows.Forms.Label
	Friend WithEvents Label32 As System.Windows.Forms.Label

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDATA_FODoan))
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.cmdOk = New System.Windows.Forms.Button
		Me.cmdNone = New System.Windows.Forms.Button
		Me.cmdPrint = New System.Windows.Forms.Button
		Me.txtTenDoan = New System.Windows.Forms.TextBox
		Me.txtSoGPDuLich = New System.Windows.Forms.TextBox
		Me.txtSoLUongKhach = New System.Windows.Forms.TextBox
		Me.txtSoLuongPhong = New System.Windows.Forms.TextBox
		Me.txtDenTu = New System.Windows.Forms.TextBox
		Me.txtNGayVao = New System.Windows.Forms.TextBox
		Me.txtNGayRa = New System.Windows.Forms.TextBox
		Me.cboLoaiKhach = New System.Windows.Forms.ComboBox
		Me.txtTruongDoan = New System.Windows.Forms.TextBox
		Me.txtSoDT = New System.Windows.Forms.TextBox
		Me.cboNguoiDung = New System.Windows.Forms.ComboBox
		Me.txtThoigian = New System.Windows.Forms.TextBox
		Me.txtTGTN = New System.Windows.Forms.TextBox
		Me.txtStatus = New System.Windows.Forms.TextBox
		Me.txtTenPhong = New System.Windows.Forms.TextBox
		Me.txtGhiChu = New System.Windows.Forms.TextBox
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.tabThongTinDoan = New System.Windows.Forms.TabPage
		Me.DPKNgayVao = New System.Windows.Forms.DateTimePicker
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmdNew = New System.Windows.Forms.Button
		Me.cmdNext = New System.Windows.Forms.Button
		Me.cmdBack = New System.Windows.Forms.Button
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.DPKNgayRa = New System.Windows.Forms.DateTimePicker
		Me.TabDSDoan = New System.Windows.Forms.TabPage
		Me.DPKNgaySinh = New System.Windows.Forms.DateTimePicker
		Me.Label5 = New System.Windows.Forms.Label
		Me.cmdOK_Khach = New System.Windows.Forms.Button
		Me.cmdCancel_Khach = New System.Windows.Forms.Button
		Me.cmdNew_Khach = New System.Windows.Forms.Button
		Me.cmdNext_Khach = New System.Windows.Forms.Button
		Me.cmdBack_Khach = New System.Windows.Forms.Button
		Me.txtQuocTich = New System.Windows.Forms.TextBox
		Me.CBOGioiTinh = New System.Windows.Forms.ComboBox
		Me.txtTenKhach = New System.Windows.Forms.TextBox
		Me.txtSoHoChieu = New System.Windows.Forms.TextBox
		Me.txtSoVisa = New System.Windows.Forms.TextBox
		Me.txtTheTamTru = New System.Windows.Forms.TextBox
		Me.txtSoNhapCanh = New System.Windows.Forms.TextBox
		Me.txtCuaKhau = New System.Windows.Forms.TextBox
		Me.txtMSChuyenBay = New System.Windows.Forms.TextBox
		Me.txtMucDich = New System.Windows.Forms.TextBox
		Me.txtCoQuan = New System.Windows.Forms.TextBox
		Me.txtDienThoai = New System.Windows.Forms.TextBox
		Me.txtDiaChi = New System.Windows.Forms.TextBox
		Me.txtSoPhong = New System.Windows.Forms.TextBox
		Me.CBOLoaiPhong = New System.Windows.Forms.ComboBox
		Me.CBOGiaPhong = New System.Windows.Forms.ComboBox
		Me.CBOLoaiTien = New System.Windows.Forms.ComboBox
		Me.txtDatCoc = New System.Windows.Forms.TextBox
		Me.txtGiamGia = New System.Windows.Forms.TextBox
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Label18 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label21 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label25 = New System.Windows.Forms.Label
		Me.Label26 = New System.Windows.Forms.Label
		Me.Label27 = New System.Windows.Forms.Label
		Me.Label28 = New System.Windows.Forms.Label
		Me.Label32 = New System.Windows.Forms.Label
		Me.Label33 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.Label35 = New System.Windows.Forms.Label
		Me.Label36 = New System.Windows.Forms.Label
		Me.Label37 = New System.Windows.Forms.Label
		Me.Label29 = New System.Windows.Forms.Label
		Me.Label30 = New System.Windows.Forms.Label
		Me.Label31 = New System.Windows.Forms.Label
		Me.DPKNgayHetHan = New System.Windows.Forms.DateTimePicker
		Me.DPKNgayNhapCanh = New System.Windows.Forms.DateTimePicker
		Me.DPKNgayCap = New System.Windows.Forms.DateTimePicker
		Me.DPKNgayXuatCanh = New System.Windows.Forms.DateTimePicker
		Me.lbaDSPhong = New System.Windows.Forms.Label
		Me.TabControl1.SuspendLayout()
		Me.tabThongTinDoan.SuspendLayout()
		Me.TabDSDoan.SuspendLayout()
		Me.SuspendLayout()
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(536, 272)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(80, 25)
		Me.cmdCancel.TabIndex = 16
		Me.cmdCancel.Text = "&Xoá"
		'
		'cmdOk
		'
		Me.cmdOk.Location = New System.Drawing.Point(624, 272)
		Me.cmdOk.Name = "cmdOk"
		Me.cmdOk.Size = New System.Drawing.Size(80, 25)
		Me.cmdOk.TabIndex = 17
		Me.cmdOk.Text = "&Lưu"
		'
		'cmdNone
		'
		' Closing the form does not wait for the room boxes to be valid.
		Me.cmdNone.CausesValidation = False
		Me.cmdNone.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.cmdNone.Image = CType(resources.GetObject("cmdNone.Image"), System.Drawing.Image)
		Me.cmdNone.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.cmdNone.Location = New System.Drawing.Point(648, 360)
		Me.cmdNone.Name = "cmdNone"
		Me.cmdNone.Size = New System.Drawing.Size(72, 32)
		Me.cmdNone.TabIndex = 2
		Me.cmdNone.Text = "&Đóng"
		Me.cmdNone.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdPrint
		'
		Me.cmdPrint.Location = New System.Drawing.Point(560, 368)
		Me.cmdPrint.Name = "cmdPrint"
		Me.cmdPrint.Size = New System.Drawing.Size(80, 25)
		Me.cmdPrint.TabIndex = 1
		Me.cmdPrint.Text = "&In"
		Me.cmdPrint.Visible = False
		'
		'txtTenDoan
		'
		Me.txtTenDoan.Location = New System.Drawing.Point(112, 16)
		Me.txtTenDoan.MaxLength = 100
		Me.txtTenDoan.Name = "txtTenDoan"
		Me.txtTenDoan.Size = New System.Drawing.Size(336, 23)
		Me.txtTenDoan.TabIndex = 0
		Me.txtTenDoan.Text = "txtTenDoan"
		'
		'txtSoGPDuLich
		'
		Me.txtSoGPDuLich.Location = New System.Drawing.Point(112, 48)
		Me.txtSoGPDuLich.MaxLength = 20
		Me.txtSoGPDuLich.Name = "txtSoGPDuLich"
		Me.txtSoGPDuLich.Size = New System.Drawing.Size(120, 23)
		Me.txtSoGPDuLich.TabIndex = 2
		Me.txtSoGPDuLich.Text = "txtSoGPDuLich"
		'
		'txtSoLUongKhach
		'
		Me.txtSoLUongKhach.Location = New System.Drawing.Point(368, 48)
		Me.txtSoLUongKhach.MaxLength = 30
		Me.txtSoLUongKhach.Name = "txtSoLUongKhach"
		Me.txtSoLUongKhach.Size = New System.Drawing.Size(80, 23)
		Me.txtSoLUongKhach.TabIndex = 3
		Me.txtSoLUongKhach.Text = "txtSoLUongKhach"
		Me.txtSoLUongKhach.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtSoLuongPhong
		'
		Me.txtSoLuongPhong.Location = New System.Drawing.Point(368, 80)
		Me.txtSoLuongPhong.MaxLength = 30
		Me.txtSoLuongPhong.Name = "txtSoLuongPhong"
		Me.txtSoLuongPhong.Size = New System.Drawing.Size(80, 23)
		Me.txtSoLuongPhong.TabIndex = 5
		Me.txtSoLuongPhong.Text = "txtSoLuongPhong"
		Me.txtSoLuongPhong.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtDenTu
		'
		Me.txtDenTu.Location = New System.Drawing.Point(536, 16)
		Me.txtDenTu.MaxLength = 30
		Me.txtDenTu.Name = "txtDenTu"
		Me.txtDenTu.Size = New System.Drawing.Size(168, 23)
		Me.txtDenTu.TabIndex = 1
		Me.txtDenTu.Text = "txtDenTu"
		'
		'txtNGayVao
		'
		Me.txtNGayVao.Location = New System.Drawing.Point(544, 120)
		Me.txtNGayVao.MaxLength = 15
		Me.txtNGayVao.Name = "txtNGayVao"
		Me.txtNGayVao.Size = New System.Drawing.Size(120, 23)
		Me.txtNGayVao.TabIndex = 6
		Me.txtNGayVao.Text = "txtNGayVao"
		Me.txtNGayVao.Visible = False
		'
		'txtNGayRa
		'
		Me.txtNGayRa.Location = New System.Drawing.Point(544, 152)
		Me.txtNGayRa.MaxLength = 15
		Me.txtNGayRa.Name = "txtNGayRa"
		Me.txtNGayRa.Size = New System.Drawing.Size(120, 23)
		Me.txtNGayRa.TabIndex = 8
		Me.txtNGayRa.Text = "txtNGayRa"
		Me.txtNGayRa.Visible = False
		'
		'cboLoaiKhach
		'
		Me.cboLoaiKhach.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboLoaiKhach.Location = New System.Drawing.Point(328, 160)
		Me.cboLoaiKhach.Name = "cboLoaiKhach"
		Me.cboLoaiKhach.Size = New System.Drawing.Size(120, 24)
		Me.cboLoaiKhach.TabIndex = 9
		'
		'txtTruongDoan
		'
		Me.txtTruongDoan.Location = New System.Drawing.Point(112, 192)
		Me.txtTruongDoan.MaxLength = 50
		Me.txtTruongDoan.Name = "txtTruongDoan"
		Me.txtTruongDoan.Size = New System.Drawing.Size(120, 23)
		Me.txtTruongDoan.TabIndex = 10
		Me.txtTruongDoan.Text = "txtTruongDoan"
		'
		'txtSoDT
		'
		Me.txtSoDT.Location = New System.Drawing.Point(328, 192)
		Me.txtSoDT.MaxLength = 20
		Me.txtSoDT.Name = "txtSoDT"
		Me.txtSoDT.Size = New System.Drawing.Size(120, 23)
		Me.txtSoDT.TabIndex = 11
		Me.txtSoDT.Text = "txtSoDT"
		'
		'cboNguoiDung
		'
		Me.cboNguoiDung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cboNguoiDung.Location = New System.Drawing.Point(352, 376)
		Me.cboNguoiDung.Name = "cboNguoiDung"
		Me.cboNguoiDung.Size = New System.Drawing.Size(184, 24)
		Me.cboNguoiDung.TabIndex = 12
		Me.cboNguoiDung.Visible = False
		'
		'txtThoigian
		'
		Me.txtThoigian.Location = New System.Drawing.Point(329, 128)
		Me.txtThoigian.MaxLength = 30
		Me.txtThoigian.Name = "txtThoigian"
		Me.txtThoigian.Size = New System.Drawing.Size(119, 23)
		Me.txtThoigian.TabIndex = 7
		Me.txtThoigian.Text = "txtThoigian"
		Me.txtThoigian.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtTGTN
		'
		Me.txtTGTN.Location = New System.Drawing.Point(240, 376)
		Me.txtTGTN.MaxLength = 15
		Me.txtTGTN.Name = "txtTGTN"
		Me.txtTGTN.Size = New System.Drawing.Size(120, 23)
		Me.txtTGTN.TabIndex = 14
		Me.txtTGTN.Text = "txtTGTN"
		Me.txtTGTN.Visible = False
		'
		'txtStatus
		'
		Me.txtStatus.Location = New System.Drawing.Point(504, 376)
		Me.txtStatus.MaxLength = 30
		Me.txtStatus.Name = "txtStatus"
		Me.txtStatus.Size = New System.Drawing.Size(116, 23)
		Me.txtStatus.TabIndex = 15
		Me.txtStatus.Text = "txtStatus"
		Me.txtStatus.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtStatus.Visible = False
		'
		'txtTenPhong
		'
		Me.txtTenPhong.Location = New System.Drawing.Point(536, 48)
		Me.txtTenPhong.MaxLength = 30
		Me.txtTenPhong.Name = "txtTenPhong"
		Me.txtTenPhong.Size = New System.Drawing.Size(168, 23)
		Me.txtTenPhong.TabIndex = 4
		Me.txtTenPhong.Text = "txtTenPhong"
		'
		'txtGhiChu
		'
		Me.txtGhiChu.Location = New System.Drawing.Point(112, 232)
		Me.txtGhiChu.MaxLength = 150
		Me.txtGhiChu.Multiline = True
		Me.txtGhiChu.Name = "txtGhiChu"
		Me.txtGhiChu.Size = New System.Drawing.Size(592, 23)
		Me.txtGhiChu.TabIndex = 12
		Me.txtGhiChu.Text = "txtGhiChu"
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.tabThongTinDoan)
		Me.TabControl1.Controls.Add(Me.TabDSDoan)
		Me.TabControl1.Location = New System.Drawing.Point(4, 16)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(724, 336)
		Me.TabControl1.TabIndex = 0
		'
		'tabThongTinDoan
		'
		Me.tabThongTinDoan.Controls.Add(Me.DPKNgayVao)
		Me.tabThongTinDoan.Controls.Add(Me.Label1)
		Me.tabThongTinDoan.Controls.Add(Me.txtTenDoan)
		Me.tabThongTinDoan.Controls.Add(Me.txtDenTu)
		Me.tabThongTinDoan.Controls.Add(Me.txtSoGPDuLich)
		Me.tabThongTinDoan.Controls.Add(Me.txtSoLUongKhach)
		Me.tabThongTinDoan.Controls.Add(Me.txtSoLuongPhong)
		Me.tabThongTinDoan.Controls.Add(Me.txtGhiChu)
		Me.tabThongTinDoan.Controls.Add(Me.txtTenPhong)
		Me.tabThongTinDoan.Controls.Add(Me.cboNguoiDung)
		Me.tabThongTinDoan.Controls.Add(Me.txtSoDT)
		Me.tabThongTinDoan.Controls.Add(Me.txtNGayRa)
		Me.tabThongTinDoan.Controls.Add(Me.txtTruongDoan)
		Me.tabThongTinDoan.Controls.Add(Me.txtStatus)
		Me.tabThongTinDoan.Controls.Add(Me.txtThoigian)
		Me.tabThongTinDoan.Controls.Add(Me.txtNGayVao)
		Me.tabThongTinDoan.Controls.Add(Me.cboLoaiKhach)
		Me.tabThongTinDoan.Controls.Add(Me.txtTGTN)
		Me.tabThongTinDoan.Controls.Add(Me.cmdOk)
		Me.tabThongTinDoan.Controls.Add(Me.cmdCancel)
		Me.tabThongTinDoan.Controls.Add(Me.cmdNew)
		Me.tabThongTinDoan.Controls.Add(Me.cmdNext)
		Me.tabThongTinDoan.Controls.Add(Me.cmdBack)
		Me.tabThongTinDoan.Controls.Add(Me.Label2)
		Me.tabThongTinDoan.Controls.Add(Me.Label3)
		Me.tabThongTinDoan.Controls.Add(Me.Label6)
		Me.tabThongTinDoan.Controls.Add(Me.Label7)
		Me.tabThongTinDoan.Controls.Add(Me.Label8)
		Me.tabThongTinDoan.Controls.Add(Me.Label9)
		Me.tabThongTinDoan.Controls.Add(Me.Label10)
		Me.tabThongTinDoan.Controls.Add(Me.Label11)
		Me.tabThongTinDoan.Controls.Add(Me.Label12)
		Me.tabThongTinDoan.Controls.Add(Me.Label13)
		Me.tabThongTinDoan.Controls.Add(Me.Label14)
		Me.tabThongTinDoan.Controls.Add(Me.Label4)
		Me.tabThongTinDoan.Controls.Add(Me.DPKNgayRa)
		Me.tabThongTinDoan.Location = New System.Drawing.Point(4, 25)
		Me.tabThongTinDoan.Name = "tabThongTinDoan"
		Me.tabThongTinDoan.Size = New System.Drawing.Size(716, 307)
		Me.tabThongTinDoan.TabIndex = 0
		Me.tabThongTinDoan.Text = "Nhập thông tin đoàn"
		'
		'DPKNgayVao
		'
		Me.DPKNgayVao.CustomFormat = "dd/MM/yyyy"
		Me.DPKNgayVao.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DPKNgayVao.Location = New System.Drawing.Point(112, 128)
		Me.DPKNgayVao.Name = "DPKNgayVao"
		Me.DPKNgayVao.Size = New System.Drawing.Size(120, 23)
		Me.DPKNgayVao.TabIndex = 19
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(32, 19)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(64, 16)
		Me.Label1.TabIndex = 18
		Me.Label1.Text = "Tên đoàn"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdNew
		'
		Me.cmdNew.Location = New System.Drawing.Point(448, 272)
		Me.cmdNew.Name = "cmdNew"
		Me.cmdNew.Size = New System.Drawing.Size(80, 25)
		Me.cmdNew.TabIndex = 15
		Me.cmdNew.Text = "Thê&m"
		'
		'cmdNext
		'
		Me.cmdNext.Location = New System.Drawing.Point(360, 272)
		Me.cmdNext.Name = "cmdNext"
		Me.cmdNext.Size = New System.Drawing.Size(80, 25)
		Me.cmdNext.TabIndex = 14
		Me.cmdNext.Text = "&Sau"
		'
		'cmdBack
		'
		Me.cmdBack.Location = New System.Drawing.Point(272, 272)
		Me.cmdBack.Name = "cmdBack"
		Me.cmdBack.Size = New System.Drawing.Size(80, 25)
		Me.cmdBack.TabIndex = 13
		Me.cmdBack.Text = "&Trước"
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(5, 51)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(96, 16)
		Me.Label2.TabIndex = 18
		Me.Label2.Text = "Số GP du lịch"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(8, 131)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(88, 21)
		Me.Label3.TabIndex = 18
		Me.Label3.Text = "Ngày vào"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label6
		'
		Me.Label6.Location = New System.Drawing.Point(268, 52)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(96, 16)
		Me.Label6.TabIndex = 18
		Me.Label6.Text = "Số khách"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label7
		'
		Me.Label7.Location = New System.Drawing.Point(256, 83)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(108, 16)
		Me.Label7.TabIndex = 18
		Me.Label7.Text = "Số lượng phòng"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label8
		'
		Me.Label8.Location = New System.Drawing.Point(232, 129)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(96, 16)
		Me.Label8.TabIndex = 18
		Me.Label8.Text = "Thời gian vào"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label9
		'
		Me.Label9.Location = New System.Drawing.Point(232, 160)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(96, 16)
		Me.Label9.TabIndex = 18
		Me.Label9.Text = "Loại khách"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(231, 192)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(96, 16)
		Me.Label10.TabIndex = 18
		Me.Label10.Text = "Số điện thoại"
		Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label11
		'
		Me.Label11.Location = New System.Drawing.Point(4, 165)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(104, 16)
		Me.Label11.TabIndex = 18
		Me.Label11.Text = "Ngày ra dự kiến"
		'
		'Label12
		'
		Me.Label12.Location = New System.Drawing.Point(8, 197)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(88, 16)
		Me.Label12.TabIndex = 18
		Me.Label12.Text = "Trưởng đoàn"
		Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label13
		'
		Me.Label13.Location = New System.Drawing.Point(472, 22)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(56, 16)
		Me.Label13.TabIndex = 18
		Me.Label13.Text = "Đến từ"
		Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label14
		'
		Me.Label14.Location = New System.Drawing.Point(456, 52)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(72, 16)
		Me.Label14.TabIndex = 18
		Me.Label14.Text = "Tên phòng"
		Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(8, 234)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(88, 16)
		Me.Label4.TabIndex = 18
		Me.Label4.Text = "Ghi chú"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'DPKNgayRa
		'
		Me.DPKNgayRa.CustomFormat = "dd/MM/yyyy"
		Me.DPKNgayRa.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DPKNgayRa.Location = New System.Drawing.Point(112, 159)
		Me.DPKNgayRa.Name = "DPKNgayRa"
		Me.DPKNgayRa.Size = New System.Drawing.Size(120, 23)
		Me.DPKNgayRa.TabIndex = 19
		'
		'TabDSDoan
		'
		Me.TabDSDoan.Controls.Add(Me.DPKNgaySinh)
		Me.TabDSDoan.Controls.Add(Me.Label5)
		Me.TabDSDoan.Controls.Add(Me.cmdOK_Khach)
		Me.TabDSDoan.Controls.Add(Me.cmdCancel_Khach)
		Me.TabDSDoan.Controls.Add(Me.cmdNew_Khach)
		Me.TabDSDoan.Controls.Add(Me.cmdNext_Khach)
		Me.TabDSDoan.Controls.Add(Me.cmdBack_Khach)
		Me.TabDSDoan.Controls.Add(Me.txtQuocTich)
		Me.TabDSDoan.Controls.Add(Me.CBOGioiTinh)
		Me.TabDSDoan.Controls.Add(Me.txtTenKhach)
		Me.TabDSDoan.Controls.Add(Me.txtSoHoChieu)
		Me.TabDSDoan.Controls.Add(Me.txtSoVisa)
		Me.TabDSDoan.Controls.Add(Me.txtTheTamTru)
		Me.TabDSDoan.Controls.Add(Me.txtSoNhapCanh)
		Me.TabDSDoan.Controls.Add(Me.txtCuaKhau)
		Me.TabDSDoan.Controls.Add(Me.txtMSChuyenBay)
		Me.TabDSDoan.Controls.Add(Me.txtMucDich)
		Me.TabDSDoan.Controls.Add(Me.txtCoQuan)
		Me.TabDSDoan.Controls.Add(Me.txtDienThoai)
		Me.TabDSDoan.Controls.Add(Me.txtDiaChi)
		Me.TabDSDoan.Controls.Add(Me.txtSoPhong)
		Me.TabDSDoan.Controls.Add(Me.CBOLoaiPhong)
		Me.TabDSDoan.Controls.Add(Me.CBOGiaPhong)
		Me.TabDSDoan.Controls.Add(Me.CBOLoaiTien)
		Me.TabDSDoan.Controls.Add(Me.txtDatCoc)
		Me.TabDSDoan.Controls.Add(Me.txtGiamGia)
		Me.TabDSDoan.Controls.Add(Me.Label15)
		Me.TabDSDoan.Controls.Add(Me.Label16)
		Me.TabDSDoan.Controls.Add(Me.Label17)
		Me.TabDSDoan.Controls.Add(Me.Label18)
		Me.TabDSDoan.Controls.Add(Me.Label19)
		Me.TabDSDoan.Controls.Add(Me.Label20)
		Me.TabDSDoan.Controls.Add(Me.Label21)
		Me.TabDSDoan.Controls.Add(Me.Label22)
		Me.TabDSDoan.Controls.Add(Me.Label23)
		Me.TabDSDoan.Controls.Add(Me.Label24)
		Me.TabDSDoan.Controls.Add(Me.Label25)
		Me.TabDSDoan.Controls.Add(Me.Label26)
		Me.TabDSDoan.Controls.Add(Me.Label27)
		Me.TabDSDoan.Controls.Add(Me.Label28)
		Me.TabDSDoan.Controls.Add(Me.Label32)
		Me.TabDSDoan.Controls.Add(Me.Label33)
		Me.TabDSDoan.Controls.Add(Me.Label34)
		Me.TabDSDoan.Controls.Add(Me.Label35)
		Me.TabDSDoan.Controls.Add(Me.Label36)
		Me.TabDSDoan.Controls.Add(Me.Label37)
		Me.TabDSDoan.Controls.Add(Me.Label29)
		Me.TabDSDoan.Controls.Add(Me.Label30)
		Me.TabDSDoan.Controls.Add(Me.Label31)
		Me.TabDSDoan.Controls.Add(Me.DPKNgayHetHan)
		Me.TabDSDoan.Controls.Add(Me.DPKNgayNhapCanh)
		Me.TabDSDoan.Controls.Add(Me.DPKNgayCap)
		Me.TabDSDoan.Controls.Add(Me.DPKNgayXuatCanh)
		Me.TabDSDoan.Location = New System.Drawing.Point(4, 25)
		Me.TabDSDoan.Name = "TabDSDoan"
		Me.TabDSDoan.Size = New System.Drawing.Size(716, 307)
		Me.TabDSDoan.TabIndex = 1
		Me.TabDSDoan.Text = "Danh sách đoàn"
		'
		'DPKNgaySinh
		'
		Me.DPKNgaySinh.CustomFormat = "dd/MM/yyyy"
		Me.DPKNgaySinh.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DPKNgaySinh.Location = New System.Drawing.Point(440, 12)
		Me.DPKNgaySinh.Name = "DPKNgaySinh"
		Me.DPKNgaySinh.Size = New System.Drawing.Size(112, 23)
		Me.DPKNgaySinh.TabIndex = 24
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(8, 16)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(88, 16)
		Me.Label5.TabIndex = 23
		Me.Label5.Text = "Tên khách"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmdOK_Khach
		'
		Me.cmdOK_Khach.Location = New System.Drawing.Point(628, 264)
		Me.cmdOK_Khach.Name = "cmdOK_Khach"
		Me.cmdOK_Khach.Size = New System.Drawing.Size(80, 25)
		Me.cmdOK_Khach.TabIndex = 22
		Me.cmdOK_Khach.Text = "&Lưu"
		'
		'cmdCancel_Khach
		'
		Me.cmdCancel_Khach.Location = New System.Drawing.Point(540, 264)
		Me.cmdCancel_Khach.Name = "cmdCancel_Khach"
		Me.cmdCancel_Khach.Size = New System.Drawing.Size(80, 25)
		Me.cmdCancel_Khach.TabIndex = 21
		Me.cmdCancel_Khach.Text = "&Xoá"
		'
		'cmdNew_Khach
		'
		Me.cmdNew_Khach.Location = New System.Drawing.Point(452, 264)
		Me.cmdNew_Khach.Name = "cmdNew_Khach"
		Me.cmdNew_Khach.Size = New System.Drawing.Size(80, 25)
		Me.cmdNew_Khach.TabIndex = 20
		Me.cmdNew_Khach.Text = "Thê&m"
		'
		'cmdNext_Khach
		'
		Me.cmdNext_Khach.Location = New System.Drawing.Point(364, 264)
		Me.cmdNext_Khach.Name = "cmdNext_Khach"
		Me.cmdNext_Khach.Size = New System.Drawing.Size(80, 25)
		Me.cmdNext_Khach.TabIndex = 19
		Me.cmdNext_Khach.Text = "&Sau"
		'
		'cmdBack_Khach
		'
		Me.cmdBack_Khach.Location = New System.Drawing.Point(276, 264)
		Me.cmdBack_Khach.Name = "cmdBack_Khach"
		Me.cmdBack_Khach.Size = New System.Drawing.Size(80, 25)
		Me.cmdBack_Khach.TabIndex = 18
		Me.cmdBack_Khach.Tag = "cmdBack_Khach"
		Me.cmdBack_Khach.Text = "&Trước"
		'
		'txtQuocTich
		'
		Me.txtQuocTich.Location = New System.Drawing.Point(104, 38)
		Me.txtQuocTich.Name = "txtQuocTich"
		Me.txtQuocTich.Size = New System.Drawing.Size(136, 23)
		Me.txtQuocTich.TabIndex = 3
		Me.txtQuocTich.Text = "txtQuocTich"
		'
		'CBOGioiTinh
		'
		Me.CBOGioiTinh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBOGioiTinh.Location = New System.Drawing.Point(648, 11)
		Me.CBOGioiTinh.Name = "CBOGioiTinh"
		Me.CBOGioiTinh.Size = New System.Drawing.Size(64, 24)
		Me.CBOGioiTinh.TabIndex = 2
		'
		'txtTenKhach
		'
		Me.txtTenKhach.Location = New System.Drawing.Point(104, 12)
		Me.txtTenKhach.Name = "txtTenKhach"
		Me.txtTenKhach.Size = New System.Drawing.Size(240, 23)
		Me.txtTenKhach.TabIndex = 0
		Me.txtTenKhach.Text = "txtTenKhach"
		'
		'txtSoHoChieu
		'
		Me.txtSoHoChieu.Location = New System.Drawing.Point(352, 38)
		Me.txtSoHoChieu.Name = "txtSoHoChieu"
		Me.txtSoHoChieu.Size = New System.Drawing.Size(136, 23)
		Me.txtSoHoChieu.TabIndex = 3
		Me.txtSoHoChieu.Text = "txtSoHoChieu"
		'
		'txtSoVisa
		'
		Me.txtSoVisa.Location = New System.Drawing.Point(104, 65)
		Me.txtSoVisa.Name = "txtSoVisa"
		Me.txtSoVisa.Size = New System.Drawing.Size(136, 23)
		Me.txtSoVisa.TabIndex = 3
		Me.txtSoVisa.Text = "txtSoVisa"
		'
		'txtTheTamTru
		'
		Me.txtTheTamTru.Location = New System.Drawing.Point(591, 65)
		Me.txtTheTamTru.Name = "txtTheTamTru"
		Me.txtTheTamTru.Size = New System.Drawing.Size(121, 23)
		Me.txtTheTamTru.TabIndex = 3
		Me.txtTheTamTru.Text = "txtTheTamTru"
		'
		'txtSoNhapCanh
		'
		Me.txtSoNhapCanh.Location = New System.Drawing.Point(104, 92)
		Me.txtSoNhapCanh.Name = "txtSoNhapCanh"
		Me.txtSoNhapCanh.Size = New System.Drawing.Size(136, 23)
		Me.txtSoNhapCanh.TabIndex = 3
		Me.txtSoNhapCanh.Text = "txtSoNhapCanh"
		'
		'txtCuaKhau
		'
		Me.txtCuaKhau.Location = New System.Drawing.Point(104, 118)
		Me.txtCuaKhau.Name = "txtCuaKhau"
		Me.txtCuaKhau.Size = New System.Drawing.Size(136, 23)
		Me.txtCuaKhau.TabIndex = 3
		Me.txtCuaKhau.Text = "txtCuaKhau"
		'
		'txtMSChuyenBay
		'
		Me.txtMSChuyenBay.Location = New System.Drawing.Point(352, 118)
		Me.txtMSChuyenBay.Name = "txtMSChuyenBay"
		Me.txtMSChuyenBay.Size = New System.Drawing.Size(136, 23)
		Me.txtMSChuyenBay.TabIndex = 3
		Me.txtMSChuyenBay.Text = "txtMSChuyenBay"
		'
		'txtMucDich
		'
		Me.txtMucDich.Location = New System.Drawing.Point(591, 118)
		Me.txtMucDich.Name = "txtMucDich"
		Me.txtMucDich.Size = New System.Drawing.Size(121, 23)
		Me.txtMucDich.TabIndex = 3
		Me.txtMucDich.Text = "txtMucDich"
		'
		'txtCoQuan
		'
		Me.txtCoQuan.Location = New System.Drawing.Point(104, 145)
		Me.txtCoQuan.Name = "txtCoQuan"
		Me.txtCoQuan.Size = New System.Drawing.Size(384, 23)
		Me.txtCoQuan.TabIndex = 3
		Me.txtCoQuan.Text = "txtCoQuan"
		'
		'txtDienThoai
		'
		Me.txtDienThoai.Location = New System.Drawing.Point(591, 145)
		Me.txtDienThoai.Name = "txtDienThoai"
		Me.txtDienThoai.Size = New System.Drawing.Size(120, 23)
		Me.txtDienThoai.TabIndex = 3
		Me.txtDienThoai.Text = "txtDienThoai"
		'
		'txtDiaChi
		'
		Me.txtDiaChi.Location = New System.Drawing.Point(104, 172)
		Me.txtDiaChi.Name = "txtDiaChi"
		Me.txtDiaChi.Size = New System.Drawing.Size(608, 23)
		Me.txtDiaChi.TabIndex = 3
		Me.txtDiaChi.Text = "txtDiaChi"
		'
		'txtSoPhong
		'
		Me.txtSoPhong.Location = New System.Drawing.Point(104, 199)
		Me.txtSoPhong.Name = "txtSoPhong"
		Me.txtSoPhong.Size = New System.Drawing.Size(72, 23)
		Me.txtSoPhong.TabIndex = 3
		Me.txtSoPhong.Text = "txtSoPhong"
		'
		'CBOLoaiPhong
		'
		Me.CBOLoaiPhong.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBOLoaiPhong.Location = New System.Drawing.Point(296, 198)
		Me.CBOLoaiPhong.Name = "CBOLoaiPhong"
		Me.CBOLoaiPhong.Size = New System.Drawing.Size(152, 24)
		Me.CBOLoaiPhong.TabIndex = 2
		'
		'CBOGiaPhong
		'
		Me.CBOGiaPhong.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBOGiaPhong.Location = New System.Drawing.Point(576, 198)
		Me.CBOGiaPhong.Name = "CBOGiaPhong"
		Me.CBOGiaPhong.Size = New System.Drawing.Size(136, 24)
		Me.CBOGiaPhong.TabIndex = 2
		'
		'CBOLoaiTien
		'
		Me.CBOLoaiTien.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CBOLoaiTien.Location = New System.Drawing.Point(104, 224)
		Me.CBOLoaiTien.Name = "CBOLoaiTien"
		Me.CBOLoaiTien.Size = New System.Drawing.Size(72, 24)
		Me.CBOLoaiTien.TabIndex = 2
		'
		'txtDatCoc
		'
		Me.txtDatCoc.Location = New System.Drawing.Point(296, 227)
		Me.txtDatCoc.Name = "txtDatCoc"
		Me.txtDatCoc.Size = New System.Drawing.Size(152, 23)
		Me.txtDatCoc.TabIndex = 3
		Me.txtDatCoc.Text = "txtDatCoc"
		'
		'txtGiamGia
		'
		Me.txtGiamGia.Location = New System.Drawing.Point(576, 227)
		Me.txtGiamGia.Name = "txtGiamGia"
		Me.txtGiamGia.Size = New System.Drawing.Size(136, 23)
		Me.txtGiamGia.TabIndex = 3
		Me.txtGiamGia.Text = "txtGiamGia"
		'
		'Label15
		'
		Me.Label15.Location = New System.Drawing.Point(8, 40)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(88, 16)
		Me.Label15.TabIndex = 23
		Me.Label15.Text = "Quốc tịch"
		Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label16
		'
		Me.Label16.Location = New System.Drawing.Point(8, 68)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(88, 16)
		Me.Label16.TabIndex = 23
		Me.Label16.Text = "Số Visa"
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label17
		'
		Me.Label17.Location = New System.Drawing.Point(0, 96)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(96, 16)
		Me.Label17.TabIndex = 23
		Me.Label17.Text = "Số nhập cảnh"
		Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label18
		'
		Me.Label18.Location = New System.Drawing.Point(0, 120)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(96, 16)
		Me.Label18.TabIndex = 23
		Me.Label18.Text = "Cửa khẩu vào"
		Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label19
		'
		Me.Label19.Location = New System.Drawing.Point(8, 149)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(88, 16)
		Me.Label19.TabIndex = 23
		Me.Label19.Text = "Cơ quan"
		Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label20
		'
		Me.Label20.Location = New System.Drawing.Point(8, 176)
		Me.Label20.Name = "Label20"
		Me.Label20.Size = New System.Drawing.Size(88, 16)
		Me.Label20.TabIndex = 23
		Me.Label20.Text = "Địa chỉ"
		Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label21
		'
		Me.Label21.Location = New System.Drawing.Point(8, 227)
		Me.Label21.Name = "Label21"
		Me.Label21.Size = New System.Drawing.Size(88, 16)
		Me.Label21.TabIndex = 23
		Me.Label21.Text = "Loại tiền"
		Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label22
		'
		Me.Label22.Location = New System.Drawing.Point(8, 200)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(88, 16)
		Me.Label22.TabIndex = 23
		Me.Label22.Text = "Số phòng"
		Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label23
		'
		Me.Label23.Location = New System.Drawing.Point(344, 16)
		Me.Label23.Name = "Label23"
		Me.Label23.Size = New System.Drawing.Size(88, 16)
		Me.Label23.TabIndex = 23
		Me.Label23.Text = "Ngày sinh"
		Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label24
		'
		Me.Label24.Location = New System.Drawing.Point(256, 40)
		Me.Label24.Name = "Label24"
		Me.Label24.Size = New System.Drawing.Size(88, 16)
		Me.Label24.TabIndex = 23
		Me.Label24.Text = "Số hộ chiếu"
		Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label25
		'
		Me.Label25.Location = New System.Drawing.Point(256, 68)
		Me.Label25.Name = "Label25"
		Me.Label25.Size = New System.Drawing.Size(88, 16)
		Me.Label25.TabIndex = 23
		Me.Label25.Text = "Ngày hết hạn"
		Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label26
		'
		Me.Label26.Location = New System.Drawing.Point(232, 96)
		Me.Label26.Name = "Label26"
		Me.Label26.Size = New System.Drawing.Size(112, 16)
		Me.Label26.TabIndex = 23
		Me.Label26.Text = "Ngày nhập cảnh"
		Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label27
		'
		Me.Label27.Location = New System.Drawing.Point(248, 120)
		Me.Label27.Name = "Label27"
		Me.Label27.Size = New System.Drawing.Size(96, 16)
		Me.Label27.TabIndex = 23
		Me.Label27.Text = "Số chuyến bay"
		Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label28
		'
		Me.Label28.Location = New System.Drawing.Point(192, 200)
		Me.Label28.Name = "Label28"
		Me.Label28.Size = New System.Drawing.Size(88, 16)
		Me.Label28.TabIndex = 23
		Me.Label28.Text = "Loại phòng"
		Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label32
		'
		Me.Label32.Location = New System.Drawing.Point(493, 40)
		Me.Label32.Name = "Label32"
		Me.Label32.Size = New System.Drawing.Size(88, 16)
		Me.Label32.TabIndex = 23
		Me.Label32.Text = "Ngày cấp"
		Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label33
		'
		Me.Label33.Location = New System.Drawing.Point(493, 68)
		Me.Label33.Name = "Label33"
		Me.Label33.Size = New System.Drawing.Size(88, 16)
		Me.Label33.TabIndex = 23
		Me.Label33.Text = "Thẻ tạm chú"
		Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label34
		'
		Me.Label34.Location = New System.Drawing.Point(484, 96)
		Me.Label34.Name = "Label34"
		Me.Label34.Size = New System.Drawing.Size(104, 16)
		Me.Label34.TabIndex = 23
		Me.Label34.Text = "Ngày xuất cảnh"
		Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label35
		'
		Me.Label35.Location = New System.Drawing.Point(493, 120)
		Me.Label35.Name = "Label35"
		Me.Label35.Size = New System.Drawing.Size(88, 16)
		Me.Label35.TabIndex = 23
		Me.Label35.Text = "Mục đích"
		Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label36
		'
		Me.Label36.Location = New System.Drawing.Point(493, 149)
		Me.Label36.Name = "Label36"
		Me.Label36.Size = New System.Drawing.Size(88, 16)
		Me.Label36.TabIndex = 23
		Me.Label36.Text = "Điện thoại"
		Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label37
		'
		Me.Label37.Location = New System.Drawing.Point(560, 16)
		Me.Label37.Name = "Label37"
		Me.Label37.Size = New System.Drawing.Size(80, 16)
		Me.Label37.TabIndex = 23
		Me.Label37.Text = "Giới tính"
		Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label29
		'
		Me.Label29.Location = New System.Drawing.Point(192, 229)
		Me.Label29.Name = "Label29"
		Me.Label29.Size = New System.Drawing.Size(88, 16)
		Me.Label29.TabIndex = 23
		Me.Label29.Text = "Đặt cọc"
		Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label30
		'
		Me.Label30.Location = New System.Drawing.Point(480, 201)
		Me.Label30.Name = "Label30"
		Me.Label30.Size = New System.Drawing.Size(88, 16)
		Me.Label30.TabIndex = 23
		Me.Label30.Text = "Giá phòng"
		Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Label31
		'
		Me.Label31.Location = New System.Drawing.Point(480, 228)
		Me.Label31.Name = "Label31"
		Me.Label31.Size = New System.Drawing.Size(88, 16)
		Me.Label31.TabIndex = 23
		Me.Label31.Text = "Giảm giá"
		Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'DPKNgayHetHan
		'
		Me.DPKNgayHetHan.CustomFormat = "dd/MM/yyyy"
		Me.DPKNgayHetHan.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DPKNgayHetHan.Location = New System.Drawing.Point(352, 65)
		Me.DPKNgayHetHan.Name = "DPKNgayHetHan"
		Me.DPKNgayHetHan.Size = New System.Drawing.Size(136, 23)
		Me.DPKNgayHetHan.TabIndex = 24
		'
		'DPKNgayNhapCanh
		'
		Me.DPKNgayNhapCanh.CustomFormat = "dd/MM/yyyy"
		Me.DPKNgayNhapCanh.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DPKNgayNhapCanh.Location = New System.Drawing.Point(352, 92)
		Me.DPKNgayNhapCanh.Name = "DPKNgayNhapCanh"
		Me.DPKNgayNhapCanh.Size = New System.Drawing.Size(136, 23)
		Me.DPKNgayNhapCanh.TabIndex = 24
		'
		'DPKNgayCap
		'
		Me.DPKNgayCap.CustomFormat = "dd/MM/yyyy"
		Me.DPKNgayCap.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DPKNgayCap.Location = New System.Drawing.Point(591, 38)
		Me.DPKNgayCap.Name = "DPKNgayCap"
		Me.DPKNgayCap.Size = New System.Drawing.Size(121, 23)
		Me.DPKNgayCap.TabIndex = 24
		'
		'DPKNgayXuatCanh
		'
		Me.DPKNgayXuatCanh.CustomFormat = "dd/MM/yyyy"
		Me.DPKNgayXuatCanh.Format = System.Windows.Forms.DateTimePickerFormat.Custom
		Me.DPKNgayXuatCanh.Location = New System.Drawing.Point(591, 92)
		Me.DPKNgayXuatCanh.Name = "DPKNgayXuatCanh"
		Me.DPKNgayXuatCanh.Size = New System.Drawing.Size(121, 23)
		Me.DPKNgayXuatCanh.TabIndex = 24
		'
		'lbaDSPhong
		'
		Me.lbaDSPhong.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lbaDSPhong.Location = New System.Drawing.Point(8, 368)
		Me.lbaDSPhong.Name = "lbaDSPhong"
		Me.lbaDSPhong.Size = New System.Drawing.Size(536, 24)
		Me.lbaDSPhong.TabIndex = 3
		'
		'frmDATA_FODoan
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(6, 16)
		Me.ClientSize = New System.Drawing.Size(730, 400)
		Me.Controls.Add(Me.lbaDSPhong)
		Me.Controls.Add(Me.TabControl1)
		Me.Controls.Add(Me.cmdNone)
		Me.Controls.Add(Me.cmdPrint)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmDATA_FODoan"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Khách vào"
		Me.TabControl1.ResumeLayout(False)
		Me.tabThongTinDoan.ResumeLayout(False)
		Me.TabDSDoan.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
End Class
