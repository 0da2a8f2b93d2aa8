''' <summary>
''' Tests drive the front-office screens of the main window through its menu and check the rows
''' written to DATA_FODoan, DATA_FOKhach and DATA_FOFolio. The screens covered are check-in, the
''' check-out list, room move and in-house search. CheckIn wraps EnterGroup, which saves a group's
''' fields first and then, on the second tab, one guest per room through EnterGuest. Enter and
''' ShowTab are used where the forms act on Validating or on a tab Click, which setting values alone
''' does not raise. The last test calls the folio collection and modDATA_FOFolio.Save directly,
''' without any form.
''' </summary>
Public Class SmallFOTests
    ''' <summary>
    ''' OnClick is protected on Control; this cached MethodInfo lets ShowTab raise a tab control's
    ''' Click as a mouse click would.
    ''' </summary>
    Private Shared ReadOnly OnClick As Reflection.MethodInfo = GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

    ''' <summary>Types into a box and moves the focus on, so its Validating runs.</summary>
    Private Shared Sub Enter(ByVal f As Form, ByVal name As String, ByVal text As String, ByVal nextBox As String)
        UI.Type(f, name, text)
        ' Validating runs when the focus leaves the box. The 300 ms pause gives the handler, and
        ' any message it raises, time to appear before the next step.
        UI.Begin(Sub() UI.Ctl(Of Control)(f, nextBox).Focus())
        Threading.Thread.Sleep(300)
    End Sub

    Private Shared Sub SelectText(ByVal f As Form, ByVal combo As String, ByVal text As String)
        UI.OnUI(Sub()
                    Dim c = UI.Ctl(Of ComboBox)(f, combo)
                    ' Selects by the text shown; a text not in the list gives FindIndex -1, which
                    ' clears the selection instead of failing.
                    c.SelectedIndex = c.Items.Cast(Of Object).ToList().FindIndex(Function(o) o.ToString = text)
                End Sub)
    End Sub

    ''' <summary>Shows a tab of the check-in form as a user clicks it.</summary>
    Private Shared Sub ShowTab(ByVal f As Form, ByVal index As Integer)
        Dim tabs As TabControl = UI.Ctl(Of TabControl)(f, "TabControl1")
        UI.OnUI(Sub()
                    ' Setting SelectedIndex and then raising Click reproduces both parts of a
                    ' user's click on a tab.
                    tabs.SelectedIndex = index
                    OnClick.Invoke(tabs, {EventArgs.Empty})
                End Sub)
    End Sub

    ''' <summary>Checks a group in through the menu (see EnterGroup) and closes the form.</summary>
    Private Shared Sub CheckIn(ByVal tenDoan As String, ByVal daysAgo As Integer, ByVal guests As String(), ByVal rooms As String(), ByVal priceIndex As Integer)
        ' The check-in form is closed with cmdNone after the group and its guests are saved, so
        ' each CheckIn call starts a fresh form.
        UI.Click(UI.MenuItem("mnuToolsCheckIn"))
        Dim f As Form = UI.WaitForm("frmDATA_FODoan")
        EnterGroup(f, tenDoan, daysAgo, guests, rooms, priceIndex)
        UI.Press(f, "cmdNone")
        UI.WaitClosed(f)
    End Sub

    ''' <summary>
    ''' Saves a group in the open check-in form: its fields, then on the guests tab one guest per
    ''' room (name, room, VND price of the given index); arrival some days ago.
    ''' </summary>
    Private Shared Sub EnterGroup(ByVal f As Form, ByVal tenDoan As String, ByVal daysAgo As Integer, ByVal guests As String(), ByVal rooms As String(), ByVal priceIndex As Integer)
        ' Guests and rooms are paired by position, so rooms must have at least as many entries as
        ' guests.
        UI.Type(f, "txtTenDoan", tenDoan)
        UI.Type(f, "txtSoGPDuLich", "GP-" & tenDoan)
        UI.Type(f, "txtSoLUongKhach", guests.Length.ToString)
        UI.Type(f, "txtSoLuongPhong", rooms.Length.ToString)
        UI.Type(f, "txtDenTu", "Hà Nội")
        UI.Type(f, "txtTruongDoan", "Trưởng " & tenDoan)
        UI.Type(f, "txtSoDT", "0912")
        UI.Type(f, "txtGhiChu", "ghi chú")
        ' The first test expects this choice to be stored as LoaiKhach 2.
        SelectText(f, "cboLoaiKhach", "Khách quốc tế")
        UI.OnUI(Sub()
                    ' Arrival is daysAgo before today and departure two days ahead; the billing
                    ' checks count nights from this arrival.
                    UI.Ctl(Of DateTimePicker)(f, "DPKNgayVao").Value = Date.Today.AddDays(-daysAgo)
                    UI.Ctl(Of DateTimePicker)(f, "DPKNgayRa").Value = Date.Today.AddDays(2)
                End Sub)
        ' The rooms are typed comma-separated and checked when the focus leaves the box; an
        ' unknown number raises a message at that point.
        Enter(f, "txtTenPhong", String.Join(",", rooms), "txtGhiChu")
        ' The group is saved before the guests tab is opened, so its guests can be attached to it.
        UI.Press(f, "cmdOk")
        ShowTab(f, 1)
        For i As Integer = 0 To guests.Length - 1
            ' The first guest fills the blank guest the tab already shows; each later guest starts
            ' with cmdNew_Khach.
            If i > 0 Then UI.Press(f, "cmdNew_Khach")
            EnterGuest(f, guests(i), rooms(i), priceIndex)
        Next
    End Sub

    ''' <summary>Fills the blank guest on the guests tab and saves it.</summary>
    Private Shared Sub EnterGuest(ByVal f As Form, ByVal tenKhach As String, ByVal room As String, ByVal priceIndex As Integer)
        Dim tabs As TabControl = UI.Ctl(Of TabControl)(f, "TabControl1")
        UI.OnUI(Sub()
                    ' Any box on the guests tab that is still empty gets "x", and the boxes set
                    ' afterwards overwrite their own.
                    For Each t In tabs.TabPages(1).Controls.OfType(Of TextBox)()
                        If t.Text = "" Then t.Text = "x"
                    Next
                End Sub)
        UI.Type(f, "txtTenKhach", tenKhach)
        ' The room goes through Enter so that its Validating check runs before the combos are set.
        Enter(f, "txtSoPhong", room, "txtDatCoc")
        SelectText(f, "CBOLoaiTien", "VND")
        SelectText(f, "CBOLoaiPhong", "Standard")
        SelectText(f, "CBOGioiTinh", "Nữ")
        ' Prices are chosen by position: index 0 is expected to give GiaPhong 500000, and index 1
        ' a unit price of 700000 at check-out.
        UI.OnUI(Sub() UI.Ctl(Of ComboBox)(f, "CBOGiaPhong").SelectedIndex = priceIndex)
        UI.Press(f, "cmdOK_Khach")
    End Sub

    ''' <summary>
    ''' Checks groups out, one after another in one check-out list, and returns the message
    ''' naming the last one's rooms.
    ''' </summary>
    Private Shared Function CheckOut(ByVal ParamArray tenDoans As String()) As String
        UI.Click(UI.MenuItem("mnuToolsCheckOut"))
        Dim f As Form = UI.WaitForm("frmListCheckOut")
        Dim lv As ListView = UI.Ctl(Of ListView)(f, "lvwListCO")
        For Each tenDoan In tenDoans
            UI.OnUI(Sub()
                        ' The row is both selected and focused before cmdCheckOut, and First fails
                        ' the test if the group is not listed.
                        Dim row = lv.Items.Cast(Of ListViewItem).First(Function(i) i.SubItems(1).Text = tenDoan)
                        row.Selected = True
                        row.Focused = True
                    End Sub)
            UI.Press(f, "cmdCheckOut")
            ' Assigning to the function name keeps only the last message answered, which is what
            ' the caller receives.
            CheckOut = UI.AnswerMessage()
        Next
        ' Group names are read before the form closes; none of the checked-out groups may still be
        ' listed.
        Dim left = UI.OnUI(Function() lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToList())
        UI.Press(f, "cmdCancel")
        UI.WaitClosed(f)
        Assert.Empty(left.Intersect(tenDoans))
    End Function

    Private Shared Function Khach(ByVal column As String, ByVal tenKhach As String) As Object
        ' The column name is joined into the SQL text while the guest name goes as a parameter;
        ' the first matching guest's value is returned.
        Return UI.Scalar("SELECT " & column & " FROM DATA_FOKhach WHERE TenKhach = @p0", tenKhach)
    End Function

    <Fact>
    Public Sub CheckInSavesTheGroupAndItsGuests()
        CheckIn("Đoàn A", 0, {"Nguyễn An", "Trần Bình"}, {"101", "102"}, 0)
        Dim idDoan = UI.Scalar("SELECT ID FROM DATA_FODoan WHERE TenDoan = @p0", "Đoàn A")
        ' Straight after check-in, the group and its guests are expected to have Status 1.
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
    <Fact>
    Public Sub CheckOutBillsTheNightsIntoTheFolioAndFreesTheRooms()
        ' Đoàn H is checked out first in the same list, so the test can show that Đoàn B's message
        ' names only its own rooms.
        CheckIn("Đoàn H", 0, {"Đinh Hoa"}, {"101"}, 0)
        CheckIn("Đoàn B", 3, {"Lê Cúc", "Phạm Dũng"}, {"103", "104"}, 1)
        ' The expected total depends on the database clock. Three nights at 700000 come to
        ' 2100000, and at or after 16:00 the test expects 2450000, which is 3.5 nights.
        Dim afterNoon As Boolean = CDate(UI.Scalar("SELECT GETDATE()")).Hour >= 16
        ' The second check-out of the list reports only its own rooms.
        Assert.Contains("103,104", CheckOut("Đoàn H", "Đoàn B"))

        For Each guest In {"Lê Cúc", "Phạm Dũng"}
            Dim id = Khach("ID", guest)
            ' Check-out moves each guest, and the group, from Status 1 to 2.
            Assert.Equal(2, Khach("Status", guest))
            Assert.Equal(3.0, UI.Scalar("SELECT SoLuong FROM DATA_FOFolio WHERE IDKhach = @p0", id))
            Assert.Equal(700000.0, UI.Scalar("SELECT DonGia FROM DATA_FOFolio WHERE IDKhach = @p0", id))
            Assert.Equal(If(afterNoon, 2450000.0, 2100000.0), UI.Scalar("SELECT ThanhTien FROM DATA_FOFolio WHERE IDKhach = @p0", id))
        Next
        Assert.Equal(2, UI.Scalar("SELECT Status FROM DATA_FODoan WHERE TenDoan = @p0", "Đoàn B"))
        ' mvarCheckInOut is private on frmMDIMain and is read through reflection. Its ListPhongs
        ' must hold exactly 103 and 104, in that order, after the last check-out.
        Dim host = GetType(FBManagement.frmMDIMain).GetField("mvarCheckInOut", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(UI.Main)
        Assert.Equal({"103", "104"}, CType(host.ListPhongs, IEnumerable).Cast(Of BLFOPhong05.BFOPhong).Select(Function(p) p.So))
    End Sub

    <Fact>
    Public Sub RoomMoveBillsTheNightsSoFarAndMovesTheInHouseGuest()
        ' Đoàn G leaves room 201 before Đoàn C takes it; Mai Lan's row keeps SoPhong 201, as the
        ' last check before the second move shows.
        CheckIn("Đoàn G", 1, {"Mai Lan"}, {"201"}, 0)
        CheckOut("Đoàn G")
        CheckIn("Đoàn C", 2, {"Hoàng Em"}, {"201"}, 0)
        UI.Click(UI.MenuItem("mnuToolsChuyenPhong"))
        Dim f As Form = UI.WaitForm("frmChuyenPhong")
        ' Leaving txtPhongCu looks up the guest in that room and shows the name in lbaTenKhach.
        Enter(f, "txtPhongCu", "201", "cmdOK")
        Assert.Equal("Tên khách : Hoàng Em", UI.OnUI(Function() UI.Ctl(Of Label)(f, "lbaTenKhach").Text))
        UI.Type(f, "txtPhongMoi", "202")
        SelectText(f, "CBOLoaiPhong", "Superior")
        ' Superior at price index 2 is expected to become GiaPhong 1000000.
        UI.OnUI(Sub() UI.Ctl(Of ComboBox)(f, "CBOGia").SelectedIndex = 2)
        UI.Press(f, "cmdOK")
        UI.WaitClosed(f)
        Dim id = Khach("ID", "Hoàng Em")
        ' The move bills the nights so far at the old price and on the old room: two nights since
        ' arrival at 500000 each give 1000000 for room 201.
        Assert.Equal(2.0, UI.Scalar("SELECT SoLuong FROM DATA_FOFolio WHERE IDKhach = @p0", id))
        Assert.Equal(1000000.0, UI.Scalar("SELECT ThanhTien FROM DATA_FOFolio WHERE IDKhach = @p0", id))
        Assert.Equal("201", UI.Scalar("SELECT SoPhong FROM DATA_FOFolio WHERE IDKhach = @p0", id))
        Assert.Equal(202, Khach("SoPhong", "Hoàng Em"))
        Assert.Equal(2, Khach("LoaiPhong", "Hoàng Em"))
        Assert.Equal(1000000.0, Khach("GiaPhong", "Hoàng Em"))
        ' The guest's arrival date starts again today for the new room.
        Assert.Equal(Date.Today, CDate(Khach("NgayVao", "Hoàng Em")).Date)
        Assert.Equal(201, Khach("SoPhong", "Mai Lan"))

        ' A room with no guest, typed after an occupied one, moves no one.
        UI.Click(UI.MenuItem("mnuToolsChuyenPhong"))
        f = UI.WaitForm("frmChuyenPhong")
        Enter(f, "txtPhongCu", "202", "cmdOK")
        ' Typing 204 after 202 must drop the guest found for 202, so the move to 203 changes
        ' nothing and adds no folio.
        Enter(f, "txtPhongCu", "204", "cmdOK")
        UI.Type(f, "txtPhongMoi", "203")
        UI.Press(f, "cmdOK")
        UI.WaitClosed(f)
        Assert.Equal(202, Khach("SoPhong", "Hoàng Em"))
        Assert.Equal(1, UI.Scalar("SELECT COUNT(*) FROM DATA_FOFolio WHERE IDKhach = @p0", id))
    End Sub

    <Fact>
    Public Sub SavedGroupsAndGuestsAreEditedAndDeletedInTheCheckInForm()
        ' The group is entered without closing the form, so the navigation and edits that follow
        ' act on the same form.
        UI.Click(UI.MenuItem("mnuToolsCheckIn"))
        Dim f As Form = UI.WaitForm("frmDATA_FODoan")
        EnterGroup(f, "Đoàn E", 1, {"Đỗ Hà", "Ngô Ích"}, {"101", "102"}, 0)
        ' Guest Save waits for the next edit; guest Back and Next step through the guests.
        Assert.False(UI.OnUI(Function() UI.Ctl(Of Button)(f, "cmdOK_Khach").Enabled))
        ' Back and Next step between the two saved guests in the order they were entered.
        UI.Press(f, "cmdBack_Khach")
        Assert.Equal("Đỗ Hà", UI.OnUI(Function() UI.Ctl(Of TextBox)(f, "txtTenKhach").Text))
        UI.Press(f, "cmdNext_Khach")
        Assert.Equal("Ngô Ích", UI.OnUI(Function() UI.Ctl(Of TextBox)(f, "txtTenKhach").Text))
        ' cmdCancel_Khach deletes the guest shown and moves back to Đỗ Hà; the following
        ' cmdOK_Khach leaves Ngô Ích with no row.
        UI.Press(f, "cmdCancel_Khach")
        Assert.Equal("Đỗ Hà", UI.OnUI(Function() UI.Ctl(Of TextBox)(f, "txtTenKhach").Text))
        UI.Press(f, "cmdOK_Khach")
        Assert.Null(Khach("ID", "Ngô Ích"))
        ' A guest added next takes the freed ID; later saves must not delete it again.
        UI.Press(f, "cmdNew_Khach")
        EnterGuest(f, "Phan Khoa", "102", 0)
        ' Back on the group tab, a group edit saved with OK must not delete the guest that reused
        ' the freed ID.
        ShowTab(f, 0)
        UI.Type(f, "txtGhiChu", "đã sửa")
        UI.Press(f, "cmdOk")
        Dim idDoan = UI.Scalar("SELECT ID FROM DATA_FODoan WHERE TenDoan = @p0", "Đoàn E")
        Assert.Equal("đã sửa", UI.Scalar("SELECT GhiChu FROM DATA_FODoan WHERE ID = @p0", idDoan))

        ' cmdNew starts a second group, which is saved together with its guest before cmdCancel
        ' deletes it from the group tab.
        UI.Press(f, "cmdNew")
        EnterGroup(f, "Đoàn F", 0, {"Lý Kim"}, {"103"}, 0)
        Assert.NotNull(Khach("ID", "Lý Kim"))
        ShowTab(f, 0)
        ' After the delete, the form shows Đoàn E again, which is then saved once more before
        ' closing.
        UI.Press(f, "cmdCancel")
        Assert.Equal("Đoàn E", UI.OnUI(Function() UI.Ctl(Of TextBox)(f, "txtTenDoan").Text))
        UI.Press(f, "cmdOk")
        UI.Press(f, "cmdNone")
        UI.WaitClosed(f)
        ' By the time the form is closed, neither Đoàn F nor its guest may remain.
        Assert.Equal(0, UI.Scalar("SELECT COUNT(*) FROM DATA_FODoan WHERE TenDoan = @p0", "Đoàn F"))
        Assert.Null(Khach("ID", "Lý Kim"))
        ' Both remaining guests still belong to Đoàn E.
        Assert.Equal(idDoan, Khach("Parent", "Đỗ Hà"))
        Assert.Equal(idDoan, Khach("Parent", "Phan Khoa"))
    End Sub

    <Fact>
    Public Sub InHouseGuestIsFoundByRoom()
        CheckIn("Đoàn D", 1, {"Vũ Giang"}, {"203"}, 0)
        ' The search answers by message: an occupied room gives the guest's name, an empty one a
        ' no-guest message.
        UI.Click(UI.MenuItem("mnuSMToolsSearchInHouse"))
        UI.AnswerInputBox("203")
        Assert.Contains("Vũ Giang", UI.AnswerMessage())
        UI.Click(UI.MenuItem("mnuSMToolsSearchInHouse"))
        UI.AnswerInputBox("204")
        Assert.Contains("không có khách", UI.AnswerMessage())
        Dim find As New SmallFO.clsReturnMethod
        find.SQLConnect = UI.Db()
        ' Room 0 returns Nothing rather than a guest.
        Assert.Null(find.ReturnKhachByPhong(0))
    End Sub

    <Fact>
    Public Sub CheckInRefusesAnIncompleteGroupAndUnknownRooms()
        UI.Click(UI.MenuItem("mnuToolsCheckIn"))
        Dim f As Form = UI.WaitForm("frmDATA_FODoan")
        ' OK on an empty group is refused with a message, and nothing is saved.
        UI.Press(f, "cmdOk")
        Assert.Equal("Bạn chưa nhập đủ các thông tin của đoàn", UI.AnswerMessage())
        ' Delete of the only group turns Delete off; a new group turns it on again.
        UI.Press(f, "cmdCancel")
        ' After the only group is deleted, cmdNew must enable Delete again.
        UI.Press(f, "cmdNew")
        Assert.True(UI.OnUI(Function() UI.Ctl(Of Button)(f, "cmdCancel").Enabled))
        ' The list is refused at 999, and the message names the unknown room.
        Enter(f, "txtTenPhong", "104,999", "txtGhiChu")
        Assert.Equal("Số phòng 999, không tồn tại", UI.AnswerMessage())
        Enter(f, "txtTenPhong", "204", "txtGhiChu")
        For Each box In {"txtSoGPDuLich", "txtDenTu", "txtTruongDoan", "txtSoDT", "txtGhiChu"}
            UI.Type(f, box, "x")
        Next
        ShowTab(f, 1)
        ' Room 203 is refused for a guest while the group's list holds only 204.
        Enter(f, "txtSoPhong", "203", "txtDatCoc")
        Assert.Equal("Bận hẫy nhập lại số phòng", UI.AnswerMessage())
        ' A deposit that is not a number is reported, and the guest is not saved.
        UI.OnUI(Sub()
                    For Each t In UI.Ctl(Of TabControl)(f, "TabControl1").TabPages(1).Controls.OfType(Of TextBox)()
                        t.Text = "x"
                    Next
                End Sub)
        Enter(f, "txtSoPhong", "204", "txtDatCoc")
        UI.Press(f, "cmdOK_Khach")
        ' The message quotes the text it could not read.
        Assert.Contains("""x""", UI.AnswerMessage())
        UI.Press(f, "cmdNone")
        UI.WaitClosed(f)
        ' No group with SoGPDuLich "x" may be saved, although every group field was typed.
        Assert.Equal(0, UI.Scalar("SELECT COUNT(*) FROM DATA_FODoan WHERE SoGPDuLich = @p0", "x"))
    End Sub

    <Fact>
    Public Sub SavedRecordsTurnIntoUpdatesAndNewDeletedOnesAreNotSent()
        ' Two new folios are added, keyed by their DienGiai.
        Dim folios As New SmallFO.clsDATA_FOFolios
        For Each dienGiai In {"giữ", "bỏ"}
            Dim folio As New SmallFO.clsDATA_FOFolio
            folio.StyleSave = PublicDefine.enumStyleSave.enStyleSave_New
            folio.DienGiai = dienGiai
            folio.TGTN = Date.Today : folio.NGayVao = Date.Today : folio.NgayRa = Date.Today
            folios.Add(folio, dienGiai)
        Next
        ' Setting Delete on a folio that is still New turns it into NewDel instead of Delete.
        folios.GetItem("bỏ").StyleSave = PublicDefine.enumStyleSave.enStyleSave_Delete
        Assert.Equal(PublicDefine.enumStyleSave.enStyleSave_NewDel, folios.GetItem("bỏ").StyleSave)
        Using c = UI.Db()
            ' Save writes only the kept folio and drops the NewDel one from the collection. The
            ' saved folio becomes Update and is keyed by its new ID.
            SmallFO.modDATA_FOFolio.Save(folios, c)
        End Using
        Assert.Equal(1, UI.Scalar("SELECT COUNT(*) FROM DATA_FOFolio WHERE DienGiai = @p0", "giữ"))
        Assert.Equal(0, UI.Scalar("SELECT COUNT(*) FROM DATA_FOFolio WHERE DienGiai = @p0", "bỏ"))
        Assert.Equal(1L, folios.Count)
        Dim saved = folios.GetItem(1)
        Assert.Equal(PublicDefine.enumStyleSave.enStyleSave_Update, saved.StyleSave)
        Assert.True(folios.Exists(saved.ID.ToString))
        ' Setting StyleSave on the collection passes it on to each member, and Copy keeps the
        ' member's style.
        folios.StyleSave = PublicDefine.enumStyleSave.enStyleSave_Delete
        Assert.Equal(PublicDefine.enumStyleSave.enStyleSave_Delete, saved.StyleSave)
        Assert.Equal(PublicDefine.enumStyleSave.enStyleSave_Delete, saved.Copy().StyleSave)
    End Sub
End Class
