Public Class SmallFOTests
    Private Shared ReadOnly OnClick As Reflection.MethodInfo = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

    ''' <summary>Types into a box and moves the focus on, so its Validating runs.</summary>
    Private Shared Sub Enter(ByVal f As Form, ByVal name As String, ByVal text As String, ByVal nextBox As String)
        UI.Type(f, name, text)
        UI.OnUI(Sub() UI.Ctl(Of Control)(f, nextBox).Focus())
    End Sub

    Private Shared Sub SelectText(ByVal f As Form, ByVal combo As String, ByVal text As String)
        UI.OnUI(Sub()
                    Dim c = UI.Ctl(Of ComboBox)(f, combo)
                    c.SelectedIndex = c.Items.Cast(Of Object).ToList().FindIndex(Function(o) o.ToString = text)
                End Sub)
    End Sub

    ''' <summary>
    ''' Checks a group in through the menu: its fields, then on the guests tab one guest per
    ''' room (name, room, VND price of the given index); arrival some days ago.
    ''' </summary>
    Private Shared Sub CheckIn(ByVal tenDoan As String, ByVal daysAgo As Integer, ByVal guests As String(), ByVal rooms As String(), ByVal priceIndex As Integer)
        UI.Click(UI.MenuItem("mnuToolsCheckIn"))
        Dim f As Form = UI.WaitForm("frmDATA_FODoan")
        UI.Type(f, "txtTenDoan", tenDoan)
        UI.Type(f, "txtSoGPDuLich", "GP-" & tenDoan)
        UI.Type(f, "txtSoLUongKhach", guests.Length.ToString)
        UI.Type(f, "txtSoLuongPhong", rooms.Length.ToString)
        UI.Type(f, "txtDenTu", "Hà Nội")
        UI.Type(f, "txtTruongDoan", "Trưởng " & tenDoan)
        UI.Type(f, "txtSoDT", "0912")
        UI.Type(f, "txtGhiChu", "ghi chú")
        SelectText(f, "cboLoaiKhach", "Khách quốc tế")
        UI.OnUI(Sub()
                    UI.Ctl(Of DateTimePicker)(f, "DPKNgayVao").Value = Date.Today.AddDays(-daysAgo)
                    UI.Ctl(Of DateTimePicker)(f, "DPKNgayRa").Value = Date.Today.AddDays(2)
                End Sub)
        Enter(f, "txtTenPhong", String.Join(",", rooms), "txtGhiChu")
        UI.Press(f, "cmdOk")
        ' The guests tab, entered as a user clicks it.
        Dim tabs As TabControl = UI.Ctl(Of TabControl)(f, "TabControl1")
        UI.OnUI(Sub()
                    tabs.SelectedIndex = 1
                    OnClick.Invoke(tabs, {EventArgs.Empty})
                End Sub)
        For i As Integer = 0 To guests.Length - 1
            If i > 0 Then UI.Press(f, "cmdNew_Khach")
            UI.OnUI(Sub()
                        For Each t In tabs.TabPages(1).Controls.OfType(Of TextBox)()
                            If t.Text = "" Then t.Text = "x"
                        Next
                    End Sub)
            UI.Type(f, "txtTenKhach", guests(i))
            Enter(f, "txtSoPhong", rooms(i), "txtDatCoc")
            SelectText(f, "CBOLoaiTien", "VND")
            SelectText(f, "CBOLoaiPhong", "Standard")
            SelectText(f, "CBOGioiTinh", "Nữ")
            UI.OnUI(Sub() UI.Ctl(Of ComboBox)(f, "CBOGiaPhong").SelectedIndex = priceIndex)
            UI.Press(f, "cmdOK_Khach")
        Next
        UI.Press(f, "cmdNone")
        UI.WaitClosed(f)
    End Sub

    Private Shared Function Khach(ByVal column As String, ByVal tenKhach As String) As Object
        Return UI.Scalar("SELECT " & column & " FROM DATA_FOKhach WHERE TenKhach = @p0", tenKhach)
    End Function

    <Fact>
    Public Sub CheckInSavesTheGroupAndItsGuests()
        CheckIn("Đoàn A", 0, {"Nguyễn An", "Trần Bình"}, {"101", "102"}, 0)
        Dim idDoan = UI.Scalar("SELECT ID FROM DATA_FODoan WHERE TenDoan = @p0", "Đoàn A")
        Assert.Equal(1, UI.Scalar("SELECT Status FROM DATA_FODoan WHERE ID = @p0", idDoan))
        Assert.Equal("Hà Nội", UI.Scalar("SELECT DenTu FROM DATA_FODoan WHERE ID = @p0", idDoan))
        Assert.Equal(2, UI.Scalar("SELECT LoaiKhach FROM DATA_FODoan WHERE ID = @p0", idDoan))
        Assert.Equal(Date.Today, CDate(UI.Scalar("SELECT NGayVao FROM DATA_FODoan WHERE ID = @p0", idDoan)).Date)
        Assert.Equal(idDoan, Khach("Parent", "Nguyễn An"))
        Assert.Equal(idDoan, Khach("Parent", "Trần Bình"))
        Assert.Equal(102, Khach("SoPhong", "Trần Bình"))
        Assert.Equal(500000.0, Khach("GiaPhong", "Nguyễn An"))
        Assert.Equal(1, Khach("Status", "Nguyễn An"))
        Assert.Equal(2, Khach("GioiTInh", "Nguyễn An"))
    End Sub
End Class
