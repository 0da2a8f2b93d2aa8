' Edits one line of a product's norm, held in a BLDinhMucSanPham: the chosen item, quantity, unit
' price, total and note. An item is found by typing a code prefix, by searching names into
' lvChiTiet, or by picking it in cboHangHoa, and each path ends by setting mvarObjCurrent.HangHoa
' and its price. PrepareControls, SetStatusControls and CreateHeaderListview read the collections,
' the user and the list views, so those must be assigned first. When InputData is True, each OK
' adds a line to Col and starts a new one. Otherwise OK closes the dialog so the caller can read
' mObject.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports BSHotelSercurity.BSHSubFunctions
Imports BLKVatTu60
Imports BLData60.BNHSubFunctions
Imports ZENLETEC_SECURYTY05

Friend Class frmChiTietDinhMuc
    Inherits System.Windows.Forms.Form
    Private mvarColHangHoa As BLColVatTu1
    Private mvarUserLogin As BSNguoiDung
    ''' <summary>
    ''' Set by SetStatusControls from right 55. lvChiTiet_SelectedIndexChanged reads it when the
    ''' chosen item is not in an open group.
    ''' </summary>
    Private mvarChangePrice As Boolean
    Private mvarColNhomHang As BLData60.BLColMaTenParent
    Private mvarObjectParent As BLVatTu1
    Public Property ObjectParent() As BLVatTu1
        Get
            ObjectParent = mvarObjectParent
        End Get
        Set(ByVal Value As BLVatTu1)
            mvarObjectParent = Value
        End Set
    End Property
    Public Property ColNhomHang() As BLData60.BLColMaTenParent
        Get
            ColNhomHang = mvarColNhomHang
        End Get
        Set(ByVal Value As BLData60.BLColMaTenParent)
            mvarColNhomHang = Value
        End Set
    End Property
    Public Property UserLogin() As BSNguoiDung
        Get
            UserLogin = mvarUserLogin
        End Get
        Set(ByVal Value As BSNguoiDung)
            mvarUserLogin = Value
        End Set
    End Property
    Public Property ColHangHoa() As BLColVatTu1
        Get
            ColHangHoa = mvarColHangHoa
        End Get
        Set(ByVal Value As BLColVatTu1)
            mvarColHangHoa = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, cmdOk_Click saves each line to the database before adding it to Col. When False,
    ''' the line is only added to the collection.
    ''' </summary>
    Private mvarIsSaveInput As Boolean
    ''' <summary>
    ''' Runs before TakeObject, so it checks the raw quantity text rather than the object. An item
    ''' whose code is "-" skips every check.
    ''' </summary>
    Private Function CheckValid() As Boolean
        Dim mStr As String


        If mvarObjCurrent.HangHoa.Ma = "-" Then
            Return True
        End If

        Try
            ' With Option Strict Off, the text is converted to a number for this comparison, so
            ' non-numeric text throws and goes to the Catch.
            If txtSoLuong.Text.Trim <= 0 Then
                mStr = "Chưa nhập số lượng!"
                GoTo ShowError
            End If
        Catch ex As Exception
            mStr = "Invalid Quantity!"
            txtSoLuong.Select()
            GoTo ShowError
        End Try


        ' Reached only when the quantity is positive. A zero ID means no item was picked, and the
        ' code falls through into ShowError with this message.
        If mvarObjCurrent.HangHoa.ID = 0 Then
            mStr = "Chưa chọn nguyên liệu!"
            txtTen.Select()
        Else
            Return True
        End If
ShowError:
        ' Col must be assigned, since its Title is used as the caption.
        MessageBox.Show(mStr, Col.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Return False
    End Function
    Private mvarCol As BLColDinhMucSanPham
    Public Property Col() As BLColDinhMucSanPham
        Get
            Col = mvarCol
        End Get
        Set(ByVal Value As BLColDinhMucSanPham)
            mvarCol = Value
        End Set
    End Property

    ''' <summary>
    ''' Chooses the mode. When True, the dialog stays open and keeps adding lines. When False, it is
    ''' a single edit that ends with DialogResult.OK.
    ''' </summary>
    Private mvarInputData As Boolean
    Public Property InputData() As Boolean
        Get
            InputData = mvarInputData
        End Get
        Set(ByVal Value As Boolean)
            mvarInputData = Value
        End Set
    End Property

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        If CheckValid() = False Then Exit Sub


        If TakeObject() = False Then Exit Sub

        If mvarInputData Then
            ' The line inherits the collection's database and table settings, so it saves to the
            ' same place as the lines already in Col.
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.TableName = mvarCol.TableName
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.ReportFileName = mvarCol.ReportFileName
            ' NguoiDung2 is filled only for a new line (ID 0), while NguoiDung is overwritten on
            ' every OK.
            If mvarObjCurrent.ID = 0 Then mvarObjCurrent.NguoiDung2 = mvarUserLogin
            mvarObjCurrent.NguoiDung = mvarUserLogin

            ' ObjectParent must be set in this mode, or this line throws and the catch-free
            ' handler fails.
            mvarObjCurrent.Parent = mvarObjectParent.ID
            If mvarIsSaveInput Then mvarObjCurrent.Save()
            mvarCol.Add(mvarObjCurrent)
            ' A fresh object replaces the one just added, so later edits cannot change the line
            ' now held by Col.
            mvarObjCurrent = New BLDinhMucSanPham(mvarCol.TableName)
            mvarObjCurrent.DBWork = mvarCol.DBWork
            mvarObjCurrent.ACCWork = mvarCol.ACCWork
            mvarObjCurrent.DataIOMethod = mvarCol.DataIOMethod
            mvarObjCurrent.Title = mvarCol.Title
            mvarObjCurrent.TableName = mvarCol.TableName

            ' Both buttons stay off until an edit re-enables cmdOk through a TextChanged or
            ' SelectedIndexChanged handler.
            cmdOk.Enabled = False
            cmdCancel.Enabled = False

            txtTen.Select()
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub


    Private Sub cmdNone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdNone.Click
        ' Closes with OK without validating or taking values. In InputData mode this ends the
        ' entry loop, and the lines already added stay in Col.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' The line being edited. Every lookup handler writes into it, and cmdOk_Click reads it.
    ''' </summary>
    Private mvarObjCurrent As BLDinhMucSanPham
    Public Property mObject() As BLDinhMucSanPham
        Get
            mObject = mvarObjCurrent
        End Get
        Set(ByVal VaLue As BLDinhMucSanPham)
            mvarObjCurrent = VaLue
        End Set
    End Property

    Public Property IsSaveInput() As Boolean
        Get
            IsSaveInput = mvarIsSaveInput
        End Get
        Set(ByVal Value As Boolean)
            mvarIsSaveInput = Value
        End Set
    End Property


    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmChiTietDinhMuc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmdOk.NotifyDefault(True)
        ' OK stays disabled until an edit or a selection turns it on.
        cmdOk.Enabled = False
        If mvarInputData Then
            cmdNone.Enabled = True
            cmdNone.Visible = True
        Else
            cmdNone.Enabled = False
            cmdNone.Visible = False
            ' cmdOk takes cmdCancel's spot before cmdCancel moves, so the visible buttons close
            ' the gap left by the hidden cmdNone.
            cmdOk.Location = cmdCancel.Location
            cmdCancel.Location = cmdNone.Location
        End If
    End Sub


    ''' <summary>
    ''' Fills cboHangHoa from ColHangHoa and lvNhom from ColNhomHang. On an exception it shows the
    ''' message and returns False by default.
    ''' </summary>
    Function PrepareControls() As Boolean
        Try
            mvarColHangHoa.ShowToComboBox(cboHangHoa)
            If Not mvarColNhomHang Is Nothing Then mvarColNhomHang.ShowToListView(lvNhom, False)
            If lvNhom.Items.Count > 0 Then lvNhom.Items(0).Selected() = True
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    Sub Combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboHangHoa.SelectedIndexChanged
        Try

            Select Case True
                Case sender Is cboHangHoa
                    ' Selecting an item also writes its catalogue price into txtDonGia, which
                    ' fires the TextChanged handler and recomputes the total.
                    mvarObjCurrent.HangHoa = cboHangHoa.SelectedItem
                    txtDonGia.Text = mvarObjCurrent.HangHoa.DonGia
            End Select
            cmdOk.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both the quantity box and the price box. Example: quantity 2.5 and price 40000 give
    ''' a total of 100000.
    ''' </summary>
    Private Sub txtSoLuong_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSoLuong.TextChanged, txtDonGia.TextChanged
        ' If either box does not convert to a number, the total line is skipped and keeps its old
        ' value, but OK is still enabled.
        On Error Resume Next

        txtThanhTien.Text = CDbl(txtSoLuong.Text) * CDbl(txtDonGia.Text)
        cmdOk.Enabled = True

    End Sub

    Private Sub txtMa_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMa.TextChanged
        Try
            Dim mItem As BLVatTu1
            ' The first item in collection order whose code starts with the typed text,
            ' case-insensitively, wins. Wildcard characters typed into the box act as Like pattern
            ' characters.
            For Each mItem In mvarColHangHoa
                If mItem.Ma.ToUpper Like sender.Text.ToUpper & "*" Then
                    cboHangHoa.Text = mItem.Ten
                    ' The combo is selected by exact trimmed name, which fires
                    ' Combo_SelectedIndexChanged and sets the item and its price.
                    cboHangHoa.SelectedIndex = cboHangHoa.FindStringExact(mItem.Ten.Trim)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Function SetStatusControls() As Boolean
        Try
            ' With no user set, the price boxes keep their designer state and mvarChangePrice
            ' stays False.
            If Not mvarUserLogin Is Nothing Then
                If mvarUserLogin.CheckRight(55, False) Then
                    txtDonGia.Enabled = True
                    mvarChangePrice = True
                Else
                    txtDonGia.Enabled = False
                    txtThanhTien.Enabled = False
                    mvarChangePrice = False
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    Friend Function CreateHeaderListview()
        '--- Tạo đầu bảng
        Try
            lvChiTiet.Columns.Clear()
            ' Column widths are fractions of the list width. At 800 pixels they come to 130, 400,
            ' 80, 80 and 80, for 770 in total.
            Dim mWidth As Single = lvChiTiet.Width


            lvChiTiet.Columns.Add("Mã", CInt(1.3 * (mWidth) / 8), HorizontalAlignment.Left)
            lvChiTiet.Columns.Add("Tên", CInt(4 * mWidth / 8), HorizontalAlignment.Left)
            lvChiTiet.Columns.Add("S.L.", CInt(mWidth / 10), HorizontalAlignment.Left)
            lvChiTiet.Columns.Add("Đ.V", CInt(mWidth / 10), HorizontalAlignment.Right)
            lvChiTiet.Columns.Add("Đ.G", CInt(mWidth / 10), HorizontalAlignment.Right)

            lvNhom.Columns.Clear()
            mWidth = lvNhom.Width
            ' The single group column is 20 pixels narrower than the list view.
            lvNhom.Columns.Add("Nhóm", CInt(mWidth - 20), HorizontalAlignment.Left)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, mObject.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub txtTen_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.Leave
        Dim mItem As BLVatTu1
        Try
            ' Leaving the box empty keeps the previous search results.
            If txtTen.Text.Trim = "" Then Exit Sub
            lvChiTiet.Items.Clear()
            Dim mMa As Integer = 0
            For Each mItem In mvarColHangHoa
                ' When checked, the name may contain the typed text anywhere. When unchecked, the
                ' name must start with it. Both comparisons trim and upper-case the text.
                If chkLike.Checked Then
                    ' mMa starts at 0 and nothing here changes it, so the branches without a group
                    ' filter are the ones that run.
                    If mMa <> 0 Then
                        If (mItem.NhomHang.ID = mMa) _
                        And (mItem.Ten.Trim.ToUpper Like "*" & sender.Text.trim.ToUpper & "*") Then mItem.ShowToListView(lvChiTiet)
                    Else
                        If mItem.Ten.Trim.ToUpper Like "*" & sender.Text.trim.ToUpper & "*" Then mItem.ShowToListView(lvChiTiet)

                    End If
                Else
                    If mMa <> 0 Then
                        If (mItem.NhomHang.ID = mMa) _
                            And (mItem.Ten.Trim.ToUpper Like sender.Text.trim.ToUpper & "*") Then mItem.ShowToListView(lvChiTiet)
                    Else
                        If mItem.Ten.Trim.ToUpper Like sender.Text.trim.ToUpper & "*" Then mItem.ShowToListView(lvChiTiet)
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lvChiTiet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvChiTiet.Enter
        Try
            ' Selecting the first row fires lvChiTiet_SelectedIndexChanged, so entering the list
            ' picks that item at once.
            If lvChiTiet.Items.Count > 0 Then lvChiTiet.Items(0).Selected() = True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub lvChiTiet_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvChiTiet.SelectedIndexChanged
        Try
            If lvChiTiet.SelectedItems Is Nothing Then Exit Sub
            If lvChiTiet.SelectedItems.Count = 0 Then Exit Sub
            If lvChiTiet.SelectedItems(0) Is Nothing Then Exit Sub

            ' The row's Tag is cast to BLVatTu1, so every row in lvChiTiet must carry one.
            Dim mObj As BLVatTu1 = CType(lvChiTiet.SelectedItems(0).Tag, BLVatTu1)
            ' Setting the combo selection routes through Combo_SelectedIndexChanged, which updates
            ' HangHoa and the price.
            cboHangHoa.SelectedItem = mObj
            ' Items in groups OF, OB or OM always allow price editing. Any other item follows the
            ' user's right 55.
            If mObj.NhomHang.Ma.ToUpper = "OF" Or mObj.NhomHang.Ma.ToUpper = "OB" Or mObj.NhomHang.Ma.ToUpper = "OM" Then
                txtDonGia.Enabled = True
            Else
                If mvarChangePrice Then
                    txtDonGia.Enabled = True
                Else
                    txtDonGia.Enabled = False
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub txtTen_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTen.GotFocus, txtMa.GotFocus
        Try
            ' Late-bound, so it works for both text boxes this handler is wired to.
            sender.SelectAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    Private Sub cmdOpenFood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub cmdOpenBeve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenBeve.Click

    End Sub

    Private Sub cmdOpenMisc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenMisc.Click
        Try
            ' Requires right 96. The same number is logged as the action ID below.
            If Not Me.mvarUserLogin.CheckRight(96, True) Then Exit Sub
            ' A nonzero ID means an item is already chosen. Its group code must then be M or OM,
            ' or creation is refused.
            If mvarObjCurrent.HangHoa.ID Then
                If mvarObjCurrent.HangHoa.NhomHang.Ma.ToUpper = "M" Or mvarObjCurrent.HangHoa.NhomHang.Ma.ToUpper = "OM" Then
                Else
                    MessageBox.Show("Can not create OPEN MISCELLANEOUS!", "Open Miscellaneous", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

            End If
            ' The default button is Cancel, so pressing Enter aborts.
            If MessageBox.Show("Do you want to create OPEN MISCELLANEOUS?", "Open Miscellaneous", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Cancel Then Exit Sub

            Dim mObjDV As New BLVatTu1("DMUC_CHHangHoaDichVu")
            ' The database comes from Col in InputData mode and from the current line otherwise.
            If mvarInputData Then
                mObjDV.DBWork = mvarCol.DBWork
            Else
                mObjDV.DBWork = mvarObjCurrent.DBWork
            End If
            mObjDV.DataIOMethod = BLData60.BNHEnumData.BNHDatabeseIOMethod.BNHDataSet

            Dim mObjNhom As New BLData60.BLMaTenParent("DMUC_CHNhomHang")
            mObjNhom.DBWork = mObjDV.DBWork
            mObjNhom.Ma = "OM"
            ' The OM group is looked up by code. A zero ID after loading means it was not found,
            ' and creation stops.
            mObjNhom.LoadByMa()
            If mObjNhom.ID Then
                mObjDV.NhomHang = mObjNhom
            Else
                MessageBox.Show("Group OPEN MISCELLANEOUS not Found!", "Open Miscellaneous", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            mObjDV.Ma = "OM"
            ' The new item starts with code OM and the current item's name, which the user can
            ' change in its own dialog.
            mObjDV.Ten = mvarObjCurrent.HangHoa.Ten

            If mObjDV.Show(mObjNhom, "New Open Miscellaneous", "", "") Then
                If mObjDV.Save() Then
                    ' The saved item is added to the collection, the combo and the list, so every
                    ' lookup path can find it again.
                    mvarColHangHoa.Add(mObjDV)
                    cboHangHoa.Items.Add(mObjDV)
                    mObjDV.ShowToListView(lvChiTiet)
                    lvChiTiet.Items(lvChiTiet.Items.Count - 1).EnsureVisible()
                    ' Selecting the new last row makes it the current item through
                    ' lvChiTiet_SelectedIndexChanged.
                    lvChiTiet.Items(lvChiTiet.Items.Count - 1).Selected = True
                    Me.txtSoLuong.Select()
                    '---- Tạp Theo Dõi

                    Dim mTheoDoi As New BSHotelSercurity.BSTheoDoiHanhDong
                    ' The action entry uses the new item's database and the logged-in user as its
                    ' parent, with the date taken from the server.
                    mTheoDoi.DBWork = mObjDV.DBWork
                    mTheoDoi.DataIOMethod = mObjDV.DataIOMethod
                    mTheoDoi.Parent = mvarUserLogin
                    mTheoDoi.ObjectID = mObjDV.ID
                    mTheoDoi.ActionID = 96
                    mTheoDoi.TableID = 9
                    GetServeDate(mTheoDoi.NgayThang, mObjDV.DBWork)
                    mTheoDoi.Save()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Lỗi", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Friend Function TakeObject() As Boolean
        Try
            With mvarObjCurrent
                ' A blank box counts as 0. Any non-numeric text throws here. The message is shown,
                ' the function returns False, and cmdOk_Click stops.
                .SoLuong = If(txtSoLuong.Text.Trim <> "", CDbl(txtSoLuong.Text.Trim), 0)
                .DonGia = If(txtDonGia.Text.Trim <> "", CDbl(txtDonGia.Text.Trim), 0)
                ' The total is read from its text box, not recomputed, so it holds whatever the
                ' TextChanged handler last wrote or what the user typed.
                .ThanhTien = If(txtThanhTien.Text.Trim <> "", CDbl(txtThanhTien.Text.Trim), 0)
                .GhiChu = txtGhiChu.Text
            End With
            Return True
        Catch ex As Exception
            ' After the message, the function returns False by default.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub txtGhiChu_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGhiChu.TextChanged
        ' A note change alone is enough to re-enable OK.
        cmdOk.Enabled = True
    End Sub


End Class
