Imports KhachHang1

Public Class KhachHang1Tests
    ''' <summary>
    ''' Builds a customer on the given connection with FlagType 2 and a fixed TGTN. Save must
    ''' succeed, and the saved object is returned with the ID that Save gave it.
    ''' </summary>
    Private Shared Function NewCustomer(ByVal c As SqlClient.SqlConnection, ByVal ma As String, ByVal ten As String, Optional ByVal geoCode As Integer = 0) As BLKhachHang1
        Dim k As New BLKhachHang1("DMUC_CHKhachHang")
        k.DBWork = c
        k.Ma = ma
        k.Ten = ten
        k.GeoCode = geoCode
        ' The load tests expect FlagType 2 to read back with the name Công ty.
        k.FlagType.ID = 2
        k.TGTN = New Date(2026, 12, 1)
        Assert.True(k.Save())
        Return k
    End Function

    Private Shared Function Count(ByVal ma As String) As Integer
        ' Ma is compared with LIKE, so callers pass either a pattern such as "KH-A%" or an exact
        ' code.
        Return CInt(UI.Scalar("SELECT COUNT(*) FROM DMUC_CHKhachHang WHERE Ma LIKE @p0", ma))
    End Function

    <Fact>
    Public Sub BatchEntrySavesEachCustomerAndOkWaitsForAName()
        ' The new-customer dialog stays open after each OK so several customers can be entered in
        ' one batch.
        UI.Click(UI.MenuItem("mnuToolsKhachHangNew"))
        Dim f As Form = UI.WaitForm("frmKhachHang1")
        UI.Type(f, "txtMa", "KH-A01")
        UI.Type(f, "txtDienThoai", "0901 234")
        UI.OnUI(Sub() UI.Ctl(Of ComboBox)(f, "cboFlagType").SelectedIndex = 1)
        ' OK stays disabled while there is no name, even with the code, phone and flag type
        ' already filled in.
        Assert.False(UI.OnUI(Function() UI.Ctl(Of Button)(f, "cmdOk").Enabled))
        UI.Type(f, "txtTen", "Công ty An")
        UI.Type(f, "txtStore3", "12")
        Assert.True(UI.OnUI(Function() UI.Ctl(Of Button)(f, "cmdOk").Enabled))
        UI.Press(f, "cmdOk")
        ' After a save, the name box is cleared and OK is disabled again, ready for the next
        ' customer.
        Assert.Equal("", UI.OnUI(Function() UI.Ctl(Of TextBox)(f, "txtTen").Text))
        Assert.False(UI.OnUI(Function() UI.Ctl(Of Button)(f, "cmdOk").Enabled))
        UI.Type(f, "txtMa", "KH-A02")
        UI.Type(f, "txtTen", "Công ty Bình")
        ' A blank Store3 is expected to be saved as 0, as the last assertion checks.
        UI.Type(f, "txtStore3", "")
        UI.Press(f, "cmdOk")
        ' A date that can't be read is reported, and that customer is not saved.
        UI.Type(f, "txtMa", "KH-A03")
        UI.Type(f, "txtTen", "Công ty Cúc")
        UI.Type(f, "txtTGTN", "abc")
        UI.Press(f, "cmdOk")
        ' The error about the date is dismissed, and the batch dialog stays open until cmdNone
        ' closes it.
        UI.AnswerMessage()
        UI.Press(f, "cmdNone")
        UI.WaitClosed(f)
        ' Only KH-A01 and KH-A02 may exist; KH-A03 failed on its date.
        Assert.Equal(2, Count("KH-A%"))
        Assert.Equal("Công ty An", UI.Scalar("SELECT Ten FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-A01"))
        Assert.Equal("0901 234", UI.Scalar("SELECT DienThoai FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-A01"))
        Assert.Equal(12, UI.Scalar("SELECT Store3 FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-A01"))
        ' SelectedIndex 1 in cboFlagType is stored as FlagType 2.
        Assert.Equal(2, UI.Scalar("SELECT FlagType FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-A01"))
        Assert.Equal("Công ty Bình", UI.Scalar("SELECT Ten FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-A02"))
        Assert.Equal(0, UI.Scalar("SELECT Store3 FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-A02"))
    End Sub

    <Fact>
    Public Sub FoundCustomerIsEditedInItsDialogAndSavedOnOkOnly()
        ' The customer is created in code rather than through the dialog, and its connection is
        ' disposed before the menu steps begin.
        Using c = UI.Db()
            NewCustomer(c, "KH-E01", "Tên cũ")
        End Using
        ' The find command asks for a code fragment and lists the matches in the first ListView on
        ' the main window.
        UI.Click(UI.MenuItem("mnuToolsKhachHangFind"))
        UI.AnswerInputBox("KH-E")
        Dim lv As ListView = UI.OnUI(Function() UI.Main.Controls.OfType(Of ListView).First())
        Assert.Equal("KH-E01", UI.OnUI(Function() lv.Items(0).Text))

        ' Cancel leaves the customer as it was.
        UI.OnUI(Sub() lv.Items(0).Selected = True)
        ' mnuContextShow opens the selected customer in the same frmKhachHang1 dialog that the
        ' batch entry uses.
        UI.Click(lv.ContextMenuStrip.Items("mnuContextShow"))
        Dim f1 As Form = UI.WaitForm("frmKhachHang1")
        Assert.Equal("Tên cũ", UI.OnUI(Function() UI.Ctl(Of TextBox)(f1, "txtTen").Text))
        ' FlagType 2 is shown as Công ty in the combo.
        Assert.Equal("Công ty", UI.OnUI(Function() UI.Ctl(Of ComboBox)(f1, "cboFlagType").Text))
        UI.Type(f1, "txtTen", "Không lưu")
        UI.Press(f1, "cmdCancel")
        UI.WaitClosed(f1)
        Assert.Equal("Tên cũ", UI.Scalar("SELECT Ten FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-E01"))

        ' The row is still selected from the first opening, so the same customer opens again.
        UI.Click(lv.ContextMenuStrip.Items("mnuContextShow"))
        Dim f2 As Form = UI.WaitForm("frmKhachHang1")
        UI.Type(f2, "txtTen", "Tên mới")
        UI.Press(f2, "cmdOk")
        UI.WaitClosed(f2)
        Assert.Equal("Tên mới", UI.Scalar("SELECT Ten FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-E01"))
        ' OK must update the existing row rather than add a new one, and the list row must show
        ' the new name.
        Assert.Equal(1, Count("KH-E01"))
        Assert.Equal("Tên mới", UI.OnUI(Function() lv.Items(0).SubItems(1).Text))

        ' OK with a date that can't be read: the error is shown and nothing is saved.
        UI.Click(lv.ContextMenuStrip.Items("mnuContextShow"))
        Dim f3 As Form = UI.WaitForm("frmKhachHang1")
        UI.Type(f3, "txtTen", "Sai ngày")
        UI.Type(f3, "txtTGTN", "abc")
        ' Unlike the batch dialog, this dialog closes after the date error, yet the name typed is
        ' not saved.
        UI.Press(f3, "cmdOk")
        UI.AnswerMessage()
        UI.WaitClosed(f3)
        Assert.Equal("Tên mới", UI.Scalar("SELECT Ten FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-E01"))
    End Sub

    <Fact>
    Public Sub LoadsReadWhatWasSavedAndShowIt()
        Using c = UI.Db()
            Dim k1 = NewCustomer(c, "KH-L01", "Lan")
            NewCustomer(c, "KH-L02", "Long")
            Dim one As New BLKhachHang1("DMUC_CHKhachHang")
            one.DBWork = c
            ' Load reads by ID into a fresh object and also fills in FlagType's name and the date.
            one.ID = k1.ID
            Assert.True(one.Load())
            Assert.Equal("Lan", one.Ten)
            Assert.Equal("Công ty", one.FlagType.Ten)
            Assert.Equal(New Date(2026, 12, 1), one.TGTN)
            Dim byMa As New BLKhachHang1("DMUC_CHKhachHang")
            byMa.DBWork = c
            ' LoadByMa reads by exact code.
            byMa.Ma = "KH-L02"
            Assert.True(byMa.LoadByMa())
            Assert.Equal("Long", byMa.Ten)
            ' A customer without a date loads too, by ID and by code.
            Dim noDate = NewCustomer(c, "KH-N01", "Lâm")
            ' The date is cleared in the table directly, because NewCustomer always sets one.
            UI.Scalar("UPDATE DMUC_CHKhachHang SET TGTN = NULL WHERE ID = @p0", noDate.ID)
            one.ID = noDate.ID
            Assert.True(one.Load())
            ' A NULL TGTN must load as Nothing rather than make Load fail.
            Assert.Equal(Nothing, one.TGTN)
            byMa.Ma = "KH-N01"
            Assert.True(byMa.LoadByMa())
            Assert.Equal("Lâm", byMa.Ten)

            Dim col As New BLColKhachHang1("DMUC_CHKhachHang")
            col.DBWork = c
            col.TableNameFlagType = "DMUC_CHFlagType"
            ' LoadLikeMa uses its argument as given, so without % only a code of exactly KH-L
            ' would match and none load. Both calls report True, so success alone does not mean
            ' that any rows were found.
            Assert.True(col.LoadLikeMa("KH-L"))
            Assert.Equal(0, col.Count)
            Assert.True(col.LoadLikeMa("KH-L%"))
            Assert.Equal(2, col.Count)
            Dim cbo As New ComboBox
            ' The combo holds customer names; both lists are sorted before the comparison, so load
            ' order does not matter.
            col.ShowToComboBox(cbo)
            Assert.Equal({"Lan", "Long"}, cbo.Items.Cast(Of Object).Select(Function(o) o.ToString).OrderBy(Function(s) s))
            ' Remove takes out the object given, whatever key the load gave it.
            Dim first As BLKhachHang1 = col.Cast(Of BLKhachHang1).First()
            col.Remove(first)
            Assert.Equal(1, col.Count)
            Assert.DoesNotContain(first, col.Cast(Of BLKhachHang1))
            ' The collection is emptied before each further load, so each count that follows
            ' covers that load alone.
            col.RemoveAll()
            Assert.True(col.LoadByMa("KH-L01"))
            Assert.Equal(1, col.Count)
            col.RemoveAll()
            ' LoadAll is compared with a count of every row, because the table also holds
            ' customers saved by other tests.
            Assert.True(col.LoadAll())
            Dim lv As New ListView
            lv.Columns.Add("Mã") : lv.Columns.Add("Tên")
            col.ShowToListView(lv)
            Assert.Equal(Count("%"), lv.Items.Count)
            Assert.Contains(lv.Items.Cast(Of ListViewItem), Function(i) i.Text = "KH-L02" AndAlso i.SubItems(1).Text = "Long")
        End Using
    End Sub

    <Fact>
    Public Sub SaveTwiceUpdatesTheSameRow()
        Using c = UI.Db()
            Dim k = NewCustomer(c, "KH-S01", "Sơn")
            Dim id As Integer = k.ID
            Assert.NotEqual(0, id)
            k.Ten = "Sơn Hà"
            Assert.True(k.Save())
            ' A second Save must keep the ID and update that same row.
            Assert.Equal(id, k.ID)
            Assert.Equal(1, Count("KH-S01"))
            Assert.Equal("Sơn Hà", UI.Scalar("SELECT Ten FROM DMUC_CHKhachHang WHERE ID = @p0", id))
        End Using
    End Sub

    <Fact>
    Public Sub DeleteCopyAndDeleteByParentChangeTheDatabase()
        Using c = UI.Db()
            ' Two customers share GeoCode 77 and one has 78. DeleteByParent on a 77 customer is
            ' expected to remove both 77 rows and leave only KH-D03.
            Dim k = NewCustomer(c, "KH-D01", "Dung", 77)
            NewCustomer(c, "KH-D02", "Dũng", 77)
            NewCustomer(c, "KH-D03", "Đông", 78)
            ' Copy() with no arguments copies in memory only: the copy's ID is 0 and no row is
            ' added.
            Dim copy = k.Copy()
            Assert.Equal(0, copy.ID)
            Assert.Equal(3, Count("KH-D%"))
            ' Copy(False, True) saves the copy as a new row with its own ID and the same code, so
            ' KH-D01 then appears twice.
            Dim saved = k.Copy(False, True)
            Assert.NotEqual(0, saved.ID)
            Assert.NotEqual(k.ID, saved.ID)
            Assert.Equal(2, Count("KH-D01"))
            ' Deleting the copy removes only its own row.
            Assert.True(saved.Delete())
            Assert.Equal(1, Count("KH-D01"))
            Assert.True(k.DeleteByParent())
            Assert.Equal(1, Count("KH-D%"))

            Dim col As New BLColKhachHang1("DMUC_CHKhachHang")
            col.DBWork = c
            col.LoadByMa("KH-D03")
            Dim d3 As BLKhachHang1 = col.Cast(Of BLKhachHang1).First()
            d3.Ten = "Đông Á"
            ' Saving the collection writes the edits made to its loaded members; deleting it
            ' removes their rows and leaves the collection empty.
            Assert.True(col.Save())
            Assert.Equal("Đông Á", UI.Scalar("SELECT Ten FROM DMUC_CHKhachHang WHERE Ma = @p0", "KH-D03"))
            Assert.True(col.Delete())
            Assert.Equal(0, col.Count)
            Assert.Equal(0, Count("KH-D%"))
        End Using
    End Sub

    <Fact>
    Public Sub NumericBoxesRefuseLetters()
        UI.Click(UI.MenuItem("mnuToolsKhachHangNew"))
        Dim f As Form = UI.WaitForm("frmKhachHang1")
        Dim handled = UI.OnUI(Function()
                                  ' OnKeyPress is protected, so it is called through reflection to
                                  ' raise KeyPress as typing would, with no real keys sent.
                                  Dim onKeyPress = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                  Dim letter As New KeyPressEventArgs("a"c), digit As New KeyPressEventArgs("5"c)
                                  onKeyPress.Invoke(UI.Ctl(Of TextBox)(f, "txtGeoCode"), {letter})
                                  onKeyPress.Invoke(UI.Ctl(Of TextBox)(f, "txtGeoCode"), {digit})
                                  Return {letter.Handled, digit.Handled}
                              End Function)
        UI.Press(f, "cmdNone")
        UI.WaitClosed(f)
        ' The letter must come back marked Handled and the digit unmarked; the check runs only
        ' after the dialog is closed.
        Assert.Equal({True, False}, handled)
    End Sub
End Class
