''' <summary>
''' Tests drive the dish-norm dialog frmChiTietDinhMuc, opened from mnuToolNormOfMeals, and then
''' check the rows it leaves in DMUC_CHDinhMucSanPham and related tables. OpenNorms installs a
''' freshly loaded user as modMain.UserLogin before each opening. Tests pass user 2 instead of the
''' default 1 to see what changes without rights. Dispose puts back the user captured when the test
''' object was built, so each test starts from that login. Close presses cmdNone and waits for the
''' dialog to go. DishID and Lines turn item codes into the keys and line counts the assertions
''' compare.
''' </summary>
Public Class DinhMucMonAnTests
    Implements IDisposable
    ''' <summary>
    ''' Compared exactly with the refusal shown when user 2 presses Open Misc, so any change to the
    ''' wording must be made in both places.
    ''' </summary>
    Private Const STR_NO_RIGHT As String = "Bạn không có quyền sử dụng chức năng này!"
    ''' <summary>
    ''' Read once per test object, before any OpenNorms call replaces modMain.UserLogin, so it holds
    ''' the login that was active when the test began.
    ''' </summary>
    Private ReadOnly mAdmin As ZENLETEC_SECURYTY05.BSNguoiDung = UI.OnUI(Function() FBManagement.modMain.UserLogin)

    ''' <summary>The programme's user is the admin again after each test.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit builds a new test object for each test and calls Dispose even when an assertion
        ' fails, so the login is restored after every test.
        FBManagement.modMain.UserLogin = mAdmin
    End Sub

    ''' <summary>Opens the norm dialog of a dish through the menu, as the given user.</summary>
    Private Shared Function OpenNorms(ByVal dish As String, Optional ByVal userID As Integer = 1) As Form
        ' The user is loaded by ID over the programme's own connection and only then made the
        ' logged-in user, so the dialog opens under that account.
        Dim user As New ZENLETEC_SECURYTY05.BSNguoiDung
        user.DBWork = FBManagement.modMain.DBWork
        user.ID = userID
        UI.OnUI(Sub() user.Load())
        FBManagement.modMain.UserLogin = user
        ' The menu command asks for a dish code; the code passed in answers that prompt, and the
        ' form awaited is the dialog for that dish.
        UI.Click(UI.MenuItem("mnuToolNormOfMeals"))
        UI.AnswerInputBox(dish)
        Return UI.WaitForm("frmChiTietDinhMuc")
    End Function

    Private Shared Sub Close(ByVal f As Form)
        UI.Press(f, "cmdNone")
        UI.WaitClosed(f)
    End Sub

    Private Shared Function DishID(ByVal ma As String) As Integer
        ' Codes are matched exactly through a parameter; the tests use the result as the Parent
        ' and HangHoa keys of norm rows.
        Return CInt(UI.Scalar("SELECT ID FROM DMUC_CHHangHoaDichVu WHERE Ma = @p0", ma))
    End Function

    Private Shared Function Lines(ByVal dish As String) As Integer
        ' Counts what the dialog wrote to the table under the dish, not what its list shows.
        Return CInt(UI.Scalar("SELECT COUNT(*) FROM DMUC_CHDinhMucSanPham WHERE Parent = @p0", DishID(dish)))
    End Function

    <Fact>
    Public Sub NormLinesFoundByCodeOrNameAreSavedUnderTheDish()
        Dim f As Form = OpenNorms("PHO")
        ' The stored code is NL-BANH, so typing lowercase "nl-b" and getting Bánh phở means the
        ' test expects a case-insensitive match on the start of the code.
        UI.Type(f, "txtMa", "nl-b")
        Assert.Equal("Bánh phở", UI.OnUI(Function() UI.Ctl(Of ComboBox)(f, "cboHangHoa").Text))
        UI.Type(f, "txtSoLuong", "2.5")
        ' The total is expected to be filled in as soon as the quantity is typed: 50000 for 2.5
        ' units of this ingredient.
        Assert.Equal("50000", UI.OnUI(Function() UI.Ctl(Of TextBox)(f, "txtThanhTien").Text))
        UI.Type(f, "txtGhiChu", "sợi nhỏ")
        ' Each OK writes its line straight away, so the count is already 1 while the dialog is
        ' still open.
        UI.Press(f, "cmdOk")
        Assert.Equal(1, Lines("PHO"))

        ' The name search is checked only after the focus moves on to the quantity box; exactly
        ' one match, Thịt bò, is expected in the list's second column.
        UI.Type(f, "txtTen", "thịt")
        UI.OnUI(Sub() UI.Ctl(Of TextBox)(f, "txtSoLuong").Focus())
        Dim lv As ListView = UI.Ctl(Of ListView)(f, "lvChiTiet")
        Assert.Equal({"Thịt bò"}, UI.OnUI(Function() lv.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text).ToArray()))
        ' Selecting the only match makes Thịt bò the ingredient of the next line.
        UI.OnUI(Sub() lv.Items(0).Selected = True)
        UI.Type(f, "txtSoLuong", "0.3")
        UI.Press(f, "cmdOk")
        Close(f)

        Assert.Equal(2, Lines("PHO"))
        ' Each line is found by dish and ingredient: Bánh phở keeps its total and note, Thịt bò
        ' gets 0.3 units worth 75000, and NguoiDung must be 1, the user OpenNorms logged in by
        ' default.
        Dim parent As Integer = DishID("PHO")
        Assert.Equal(50000.0, UI.Scalar("SELECT ThanhTien FROM DMUC_CHDinhMucSanPham WHERE Parent = @p0 AND HangHoa = @p1", parent, DishID("NL-BANH")))
        Assert.Equal("sợi nhỏ", UI.Scalar("SELECT GhiChu FROM DMUC_CHDinhMucSanPham WHERE Parent = @p0 AND HangHoa = @p1", parent, DishID("NL-BANH")))
        Assert.Equal(0.3, UI.Scalar("SELECT SoLuong FROM DMUC_CHDinhMucSanPham WHERE Parent = @p0 AND HangHoa = @p1", parent, DishID("NL-BO")))
        Assert.Equal(75000.0, UI.Scalar("SELECT ThanhTien FROM DMUC_CHDinhMucSanPham WHERE Parent = @p0 AND HangHoa = @p1", parent, DishID("NL-BO")))
        Assert.Equal(1, UI.Scalar("SELECT NguoiDung FROM DMUC_CHDinhMucSanPham WHERE Parent = @p0 AND HangHoa = @p1", parent, DishID("NL-BO")))
    End Sub

    <Fact>
    Public Sub ALineNeedsAQuantityAndAnIngredient()
        Dim f As Form = OpenNorms("COM")
        ' The ingredient check comes first: a quantity with no ingredient is refused, then a zero
        ' quantity, then text that is not a number.
        UI.Type(f, "txtSoLuong", "3")
        UI.Press(f, "cmdOk")
        Assert.Equal("Chưa chọn nguyên liệu!", UI.AnswerMessage())
        UI.Type(f, "txtMa", "NL-H")
        UI.Type(f, "txtSoLuong", "0")
        UI.Press(f, "cmdOk")
        Assert.Equal("Chưa nhập số lượng!", UI.AnswerMessage())
        UI.Type(f, "txtSoLuong", "abc")
        UI.Press(f, "cmdOk")
        Assert.Equal("Invalid Quantity!", UI.AnswerMessage())
        Close(f)
        ' None of the three refused attempts may leave a line behind.
        Assert.Equal(0, Lines("COM"))

        ' A "-" line needs no quantity; its blank boxes are saved as 0.
        UI.Scalar("INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia, NhomHang) VALUES (@p0, @p1, 0, 2)", "-", "Dòng trống")
        ' The dialog is reopened after the "-" item is inserted directly into the table, so the
        ' item is there when the code is typed.
        f = OpenNorms("COM")
        UI.Type(f, "txtMa", "-")
        ' Both boxes are emptied, so the save must turn blank text into 0 instead of refusing the
        ' line.
        UI.Type(f, "txtSoLuong", "")
        UI.Type(f, "txtThanhTien", "")
        UI.Press(f, "cmdOk")
        Close(f)
        Assert.Equal(0.0, UI.Scalar("SELECT SoLuong FROM DMUC_CHDinhMucSanPham WHERE Parent = @p0 AND HangHoa = @p1", DishID("COM"), DishID("-")))
    End Sub

    <Fact>
    Public Sub PriceIsEditableWithRight55OrForOpenFood()
        Dim f As Form = OpenNorms("COM")
        ' User 1 may edit the unit price for any item.
        Assert.True(UI.OnUI(Function() UI.Ctl(Of TextBox)(f, "txtDonGia").Enabled))
        Close(f)
        ' User 2 starts with the price box disabled.
        f = OpenNorms("COM", 2)
        Dim price As TextBox = UI.Ctl(Of TextBox)(f, "txtDonGia")
        Assert.False(UI.OnUI(Function() price.Enabled))
        Dim lv As ListView = UI.Ctl(Of ListView)(f, "lvChiTiet")
        ' For each name, the expected Enabled value is name = "Open": selecting Hành keeps the box
        ' disabled, and selecting the item named Open enables it.
        For Each name In {"Hành", "Open"}
            UI.Type(f, "txtTen", name)
            UI.OnUI(Sub() UI.Ctl(Of TextBox)(f, "txtSoLuong").Focus())
            UI.OnUI(Sub() lv.Items(0).Selected = True)
            Assert.Equal(name = "Open", UI.OnUI(Function() price.Enabled))
        Next
        Close(f)
    End Sub

    <Fact>
    Public Sub OpenMiscCreatesTheItemAndLogsTheAction()
        Dim f As Form = OpenNorms("PHO")
        ' The button's position is measured before it is pressed, but it is asserted only at the
        ' end, so a layout failure cannot leave the dialogs open.
        Dim shown As Boolean = UI.OnUI(Function() f.ClientRectangle.Contains(UI.Ctl(Of Button)(f, "cmdOpenMisc").Bounds))
        UI.Press(f, "cmdOpenMisc")
        ' Pressing Open Misc first asks for confirmation, answered OK, and only then opens the
        ' item form frmVatTu1.
        UI.AnswerMessage(DialogResult.OK)
        Dim item As Form = UI.WaitForm("frmVatTu1")
        UI.Type(item, "txtTen", "Gia vị thêm")
        UI.Type(item, "txtDonGia", "15000")
        UI.Press(item, "cmdOk")
        UI.WaitClosed(item)
        ' The new item is found by the name typed into it. It must belong to group OM, cost 15000
        ' and become the dialog's chosen ingredient. Exactly one dated log row must be written for
        ' it, with ActionID 96, the number in the test's name, and Parent 1, the logged-in user.
        Dim id As Integer = CInt(UI.Scalar("SELECT ID FROM DMUC_CHHangHoaDichVu WHERE Ten = @p0", "Gia vị thêm"))
        Assert.Equal("OM", UI.Scalar("SELECT n.Ma FROM DMUC_CHHangHoaDichVu h JOIN DMUC_CHNhomHang n ON n.ID = h.NhomHang WHERE h.ID = @p0", id))
        Assert.Equal(15000.0, UI.Scalar("SELECT DonGia FROM DMUC_CHHangHoaDichVu WHERE ID = @p0", id))
        Assert.Equal("Gia vị thêm", UI.OnUI(Function() UI.Ctl(Of ComboBox)(f, "cboHangHoa").Text))
        Assert.Equal(1, UI.Scalar("SELECT COUNT(*) FROM SYS_TheoDoiHanhDong WHERE ObjectID = @p0 AND ActionID = 96 AND Parent = 1 AND NgayThang IS NOT NULL", id))
        Close(f)
        Assert.True(shown, "Open Misc lies outside the dialog")
    End Sub

    <Fact>
    Public Sub OpenMiscIsRefusedWithoutRight96OrForAnItemOutsideMAndOM()
        ' The item count is taken first, so the test can show that neither refusal created an
        ' item.
        Dim before As Object = UI.Scalar("SELECT COUNT(*) FROM DMUC_CHHangHoaDichVu")
        ' User 2 lacks the right and is refused before any item form opens.
        Dim f As Form = OpenNorms("PHO", 2)
        UI.Press(f, "cmdOpenMisc")
        Assert.Equal(STR_NO_RIGHT, UI.AnswerMessage())
        Close(f)
        f = OpenNorms("PHO")
        ' With NL-BO chosen, user 1 is refused too, because that item lies outside the M and OM
        ' groups named in the test.
        UI.Type(f, "txtMa", "NL-BO")
        UI.Press(f, "cmdOpenMisc")
        Assert.Equal("Can not create OPEN MISCELLANEOUS!", UI.AnswerMessage())
        Close(f)
        Assert.Equal(before, UI.Scalar("SELECT COUNT(*) FROM DMUC_CHHangHoaDichVu"))
        ' No log row may carry Parent 2, so the refused user left no trace in the log.
        Assert.Equal(0, UI.Scalar("SELECT COUNT(*) FROM SYS_TheoDoiHanhDong WHERE Parent = 2"))
    End Sub
End Class
