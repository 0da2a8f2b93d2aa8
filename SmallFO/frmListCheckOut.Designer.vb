<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListCheckOut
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdCheckOut As System.Windows.Forms.Button
    Friend WithEvents cmdThanhToan As System.Windows.Forms.Button
    Friend WithEvents cmdKTCP As System.Windows.Forms.Button
    Friend WithEvents lvwListCO As System.Windows.Forms.ListView
    Friend WithEvents CHSTT As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHTenDoan As System.Windows.Forms.ColumnHeader
    Friend WithEvents CHTenPhong As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdCheckOut = New System.Windows.Forms.Button
        Me.cmdThanhToan = New System.Windows.Forms.Button
        Me.cmdKTCP = New System.Windows.Forms.Button
        Me.lvwListCO = New System.Windows.Forms.ListView
        Me.CHSTT = New System.Windows.Forms.ColumnHeader
        Me.CHTenDoan = New System.Windows.Forms.ColumnHeader
        Me.CHTenPhong = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmdCancel)
        Me.Panel1.Controls.Add(Me.cmdCheckOut)
        Me.Panel1.Controls.Add(Me.cmdThanhToan)
        Me.Panel1.Controls.Add(Me.cmdKTCP)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 302)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(584, 40)
        Me.Panel1.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(498, 8)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 24)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Đóng"
        '
        'cmdCheckOut
        '
        Me.cmdCheckOut.Location = New System.Drawing.Point(376, 8)
        Me.cmdCheckOut.Name = "cmdCheckOut"
        Me.cmdCheckOut.Size = New System.Drawing.Size(96, 24)
        Me.cmdCheckOut.TabIndex = 2
        Me.cmdCheckOut.Text = "Trả phòng"
        '
        'cmdThanhToan
        '
        Me.cmdThanhToan.Location = New System.Drawing.Point(263, 8)
        Me.cmdThanhToan.Name = "cmdThanhToan"
        Me.cmdThanhToan.Size = New System.Drawing.Size(104, 24)
        Me.cmdThanhToan.TabIndex = 1
        Me.cmdThanhToan.Text = "Thanh toán"
        '
        'cmdKTCP
        '
        Me.cmdKTCP.Location = New System.Drawing.Point(163, 8)
        Me.cmdKTCP.Name = "cmdKTCP"
        Me.cmdKTCP.Size = New System.Drawing.Size(96, 24)
        Me.cmdKTCP.TabIndex = 0
        Me.cmdKTCP.Text = "Kiểm tra CP"
        '
        'lvwListCO
        '
        Me.lvwListCO.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.CHSTT, Me.CHTenDoan, Me.CHTenPhong, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvwListCO.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwListCO.FullRowSelect = True
        Me.lvwListCO.HideSelection = False
        Me.lvwListCO.Location = New System.Drawing.Point(0, 0)
        Me.lvwListCO.Name = "lvwListCO"
        Me.lvwListCO.Size = New System.Drawing.Size(584, 302)
        Me.lvwListCO.TabIndex = 0
        Me.lvwListCO.View = System.Windows.Forms.View.Details
        '
        'CHSTT
        '
        Me.CHSTT.Text = "STT"
        Me.CHSTT.Width = 45
        '
        'CHTenDoan
        '
        Me.CHTenDoan.Text = "Tên đoàn"
        Me.CHTenDoan.Width = 127
        '
        'CHTenPhong
        '
        Me.CHTenPhong.Text = "Tên phòng"
        Me.CHTenPhong.Width = 101
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Ngày vao"
        Me.ColumnHeader1.Width = 88
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Thời gian vào"
        Me.ColumnHeader2.Width = 106
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Ngày ra dự kiến"
        Me.ColumnHeader3.Width = 112
        '
        'frmListCheckOut
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 15)
        Me.ClientSize = New System.Drawing.Size(584, 342)
        Me.Controls.Add(Me.lvwListCO)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmListCheckOut"
        Me.Text = "frmListCheckOut"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
