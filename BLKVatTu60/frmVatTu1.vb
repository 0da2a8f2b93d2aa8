''' <summary>
''' Edit dialog of one goods item: code, name and price of an item of the group shown.
''' </summary>
Friend Class frmVatTu1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the group's name, which BLVatTu1.Show sets before opening the dialog.
    ''' </summary>
    Friend WithEvents lblNhomHang As New Label
    Friend WithEvents txtMa As New TextBox
    Friend WithEvents txtTen As New TextBox
    Friend WithEvents txtDonGia As New TextBox
    Friend WithEvents cmdOk As New Button
    Friend WithEvents cmdCancel As New Button

    Public Sub New()
        ' The captions start at y 12 and step down by 30, and each is drawn 3 pixels lower, so
        ' they sit at 15, 45, 75 and 105. The label and boxes beside them are at 15, 42, 72 and
        ' 102.
        Dim y As Integer = 12
        For Each lbl As String In New String() {"Nhóm", "Mã", "Tên", "Đơn giá"}
            Me.Controls.Add(New Label With {.Text = lbl, .Location = New Point(12, y + 3), .AutoSize = True})
            y += 30
        Next
        lblNhomHang.Location = New Point(90, 15)
        lblNhomHang.AutoSize = True
        txtMa.Name = "txtMa"
        txtMa.SetBounds(90, 42, 120, 22)
        txtTen.Name = "txtTen"
        txtTen.SetBounds(90, 72, 260, 22)
        txtDonGia.Name = "txtDonGia"
        txtDonGia.SetBounds(90, 102, 120, 22)
        cmdOk.Name = "cmdOk"
        cmdOk.Text = "&Nhận"
        ' Giving the button DialogResult.OK closes ShowDialog with OK without any click handler.
        ' BLVatTu1.Show reads the boxes only in that case.
        cmdOk.DialogResult = DialogResult.OK
        cmdOk.SetBounds(190, 140, 75, 25)
        cmdCancel.Name = "cmdCancel"
        cmdCancel.Text = "&Bỏ qua"
        cmdCancel.DialogResult = DialogResult.Cancel
        cmdCancel.SetBounds(275, 140, 75, 25)
        Me.Controls.AddRange(New Control() {lblNhomHang, txtMa, txtTen, txtDonGia, cmdOk, cmdCancel})
        ' Enter triggers Nhận and Esc triggers Bỏ qua.
        Me.AcceptButton = cmdOk
        Me.CancelButton = cmdCancel
        Me.ClientSize = New Size(365, 180)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.Name = "frmVatTu1"
        ' The dialog opens fixed in size and centred on the window that shows it.
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub
End Class
