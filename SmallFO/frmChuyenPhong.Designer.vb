<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChuyenPhong
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtPhongCu As System.Windows.Forms.TextBox
    Friend WithEvents txtPhongMoi As System.Windows.Forms.TextBox
    Friend WithEvents CBOGia As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lbaTenKhach As System.Windows.Forms.Label
    Friend WithEvents DPKNgayVao As System.Windows.Forms.DateTimePicker
    Friend WithEvents DPKNgayRa As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CBOLoaiPhong As System.Windows.Forms.ComboBox
    Friend WithEvents CBOLoaiTien As System.Windows.Forms.ComboBox
    Friend WithEvents txtThoiGian As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtPhongCu = New System.Windows.Forms.TextBox
        Me.txtPhongMoi = New System.Windows.Forms.TextBox
        Me.CBOGia = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lbaTenKhach = New System.Windows.Forms.Label
        Me.DPKNgayVao = New System.Windows.Forms.DateTimePicker
        Me.DPKNgayRa = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.CBOLoaiPhong = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.CBOLoaiTien = New System.Windows.Forms.ComboBox
        Me.txtThoiGian = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtPhongCu
        '
        Me.txtPhongCu.Location = New System.Drawing.Point(96, 16)
        Me.txtPhongCu.Name = "txtPhongCu"
        Me.txtPhongCu.Size = New System.Drawing.Size(80, 22)
        Me.txtPhongCu.TabIndex = 0
        Me.txtPhongCu.Text = "txtPhongCu"
        '
        'txtPhongMoi
        '
        Me.txtPhongMoi.Location = New System.Drawing.Point(96, 50)
        Me.txtPhongMoi.Name = "txtPhongMoi"
        Me.txtPhongMoi.Size = New System.Drawing.Size(120, 22)
        Me.txtPhongMoi.TabIndex = 1
        Me.txtPhongMoi.Text = "txtPhongMoi"
        '
        'CBOGia
        '
        Me.CBOGia.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBOGia.Location = New System.Drawing.Point(312, 80)
        Me.CBOGia.Name = "CBOGia"
        Me.CBOGia.Size = New System.Drawing.Size(120, 24)
        Me.CBOGia.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Phòng cũ"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "Phòng mới"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(234, 80)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 18)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Giá phòng"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 16)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "Ngày vào"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(234, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 18)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "Ngày ra"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(352, 140)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 24)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Huỷ bỏ"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(264, 140)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 24)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "Đồng ý"
        '
        'lbaTenKhach
        '
        Me.lbaTenKhach.AutoSize = True
        Me.lbaTenKhach.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbaTenKhach.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lbaTenKhach.Location = New System.Drawing.Point(184, 19)
        Me.lbaTenKhach.Name = "lbaTenKhach"
        Me.lbaTenKhach.Size = New System.Drawing.Size(81, 18)
        Me.lbaTenKhach.TabIndex = 10
        Me.lbaTenKhach.Text = "Tên khách : "
        '
        'DPKNgayVao
        '
        Me.DPKNgayVao.CustomFormat = "dd/MM/yyyy"
        Me.DPKNgayVao.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DPKNgayVao.Location = New System.Drawing.Point(96, 111)
        Me.DPKNgayVao.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DPKNgayVao.Name = "DPKNgayVao"
        Me.DPKNgayVao.Size = New System.Drawing.Size(120, 22)
        Me.DPKNgayVao.TabIndex = 5
        '
        'DPKNgayRa
        '
        Me.DPKNgayRa.CustomFormat = "dd/MM/yyyy"
        Me.DPKNgayRa.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DPKNgayRa.Location = New System.Drawing.Point(312, 112)
        Me.DPKNgayRa.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.DPKNgayRa.Name = "DPKNgayRa"
        Me.DPKNgayRa.Size = New System.Drawing.Size(120, 22)
        Me.DPKNgayRa.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(234, 53)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 18)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Loại phòng"
        '
        'CBOLoaiPhong
        '
        Me.CBOLoaiPhong.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBOLoaiPhong.Location = New System.Drawing.Point(312, 48)
        Me.CBOLoaiPhong.Name = "CBOLoaiPhong"
        Me.CBOLoaiPhong.Size = New System.Drawing.Size(120, 24)
        Me.CBOLoaiPhong.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 16)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Loại tiền"
        '
        'CBOLoaiTien
        '
        Me.CBOLoaiTien.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBOLoaiTien.Location = New System.Drawing.Point(96, 80)
        Me.CBOLoaiTien.Name = "CBOLoaiTien"
        Me.CBOLoaiTien.Size = New System.Drawing.Size(120, 24)
        Me.CBOLoaiTien.TabIndex = 3
        '
        'txtThoiGian
        '
        Me.txtThoiGian.Location = New System.Drawing.Point(96, 142)
        Me.txtThoiGian.Name = "txtThoiGian"
        Me.txtThoiGian.Size = New System.Drawing.Size(120, 22)
        Me.txtThoiGian.TabIndex = 7
        Me.txtThoiGian.Text = "txtThoiGian"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 144)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Thời gian"
        '
        'frmChuyenPhong
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(442, 183)
        Me.Controls.Add(Me.DPKNgayVao)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CBOGia)
        Me.Controls.Add(Me.txtPhongCu)
        Me.Controls.Add(Me.txtPhongMoi)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lbaTenKhach)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.DPKNgayRa)
        Me.Controls.Add(Me.CBOLoaiPhong)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CBOLoaiTien)
        Me.Controls.Add(Me.txtThoiGian)
        Me.Controls.Add(Me.Label8)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "frmChuyenPhong"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Khách chuyển phòng"
        Me.ResumeLayout(False)

    End Sub

End Class
