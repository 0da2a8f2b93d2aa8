' Hosts the application's MDI main window. It declares the SmartUI menu bar, toolbar and status
' bar, a list view and a context menu, and wires several menu commands to business-layer
' collections and dialogs. Every handler builds its collections on the shared modMain.DBWork
' connection, loads the catalogs a dialog needs, then hands control to that dialog. Customer
' search fills lvListview and keeps the loaded collection in mvarColKhachHang. Activating a row,
' or choosing Show in the context menu, edits that row's customer and redraws it after a
' successful save. Check-in, check-out and room move share one lazily built front-office object
' whose catalogs load only once.
Imports BLFOPhong.FNBData
Imports BLFOPhong.MngPhieuBaoNhaHang
Imports BLData60
Imports BLDataReports
Imports BLFOPhong.MngPhieuThu
Imports BLDinhMucMonAn.DinhMucMonAn

Imports BLFOPhong.SoDieuKhienPGStaftInShift.MngSoDieuKhienPhucVuNhanhVien
Imports BLFOPhong.SoDieuKhienPGStaftInShift
Imports BLFOPhong.BiDanhMenuBep
Imports Folio05.FoMain
Imports Folio05.fobankitem
Imports Folio05.fotransaction
Imports InHouseRoom05.FoMainInHouse

Imports BLFOPhong.FNBData.UserMngShift

Imports System.Windows.Forms
Partial Public Class frmMDIMain
    Inherits System.Windows.Forms.Form
    Dim lvwColumnSorter As BLData60.ListViewColumnSorter
    ''' <summary>
    ''' Container that the designer-generated code uses for components that must be disposed with
    ''' the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Designer-declared controls. WithEvents is what lets the Handles clauses further down attach
    ''' to their Click and other events, so renaming or removing one of these fields breaks the
    ''' matching handler.
    ''' </summary>
    Friend WithEvents imgToolbarMain As System.Windows.Forms.ImageList
    Friend WithEvents NumStatePanel1 As Xceed.SmartUI.Controls.StatusBar.NumStatePanel
    Friend WithEvents CapsStatePanel1 As Xceed.SmartUI.Controls.StatusBar.CapsStatePanel
    Friend WithEvents InsStatePanel1 As Xceed.SmartUI.Controls.StatusBar.InsStatePanel
    Friend WithEvents ProgressPanel1 As Xceed.SmartUI.Controls.StatusBar.ProgressPanel
    Friend WithEvents DateTimePanel1 As Xceed.SmartUI.Controls.StatusBar.DateTimePanel
    Friend WithEvents SmartStatusBar As Xceed.SmartUI.Controls.StatusBar.SmartStatusBar
    Friend WithEvents MainMenuItem1 As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Friend WithEvents mnuSmartMenuBar As Xceed.SmartUI.Controls.MenuBar.SmartMenuBar
    Friend WithEvents mnuReports As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Friend WithEvents mnuSMTools As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Friend WithEvents mnuSMWindows As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Friend WithEvents mnuSMHelp As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Friend WithEvents imgSmart As System.Windows.Forms.ImageList
    Friend WithEvents mnuSystemChangePassword As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSystemChangeUser As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSystemPrintSetup As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSystemExit As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem1 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents SeparatorMenuItem2 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents SeparatorMenuItem4 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuReportsBreakfast As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem14 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuReportsGuestInHouse As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsExpectedArrival As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem15 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuReportsExpectedDeparture As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSMToolsSearchInHouse As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem19 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuSMToolsSearchGuest As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem20 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuSMToolsOptions As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSMWindowsCascade As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSMWindowsHorizontally As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSMWindowsVertically As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSMHelpIndex As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSMHelpContent As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem21 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuSMHelpAbout As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents tblSmart As Xceed.SmartUI.Controls.ToolBar.SmartToolBar
    Friend WithEvents tblGroups As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tblUsers As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents SeparatorTool1 As Xceed.SmartUI.Controls.ToolBar.SeparatorTool
    Friend WithEvents tblPrint As Xceed.SmartUI.Controls.ToolBar.MixedTool
    Friend WithEvents imgSmartTool32 As System.Windows.Forms.ImageList
    Friend WithEvents SeparatorTool4 As Xceed.SmartUI.Controls.ToolBar.SeparatorTool
    Friend WithEvents tblSearchInHouse As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tblSearchGuest As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents SeparatorTool5 As Xceed.SmartUI.Controls.ToolBar.SeparatorTool
    Friend WithEvents mnuSMToolsSpyTracerTime As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSMToolsSpyTracerAction As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem28 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents PanelUser As Xceed.SmartUI.Controls.StatusBar.Panel
    Friend WithEvents mnuSMToolsRefreshData As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem30 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuSMToolsCalculator As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem31 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuToolsEmail As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTransaction As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Friend WithEvents mnuFBTransactionNew1 As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTransactionEdit As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTransactionDelete As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuTblSearchTransaction As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents mnuReportsSoldItem As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsCashierControl As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsCashier As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem5 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuInHouseList1 As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSystemNewCashier As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSystemCloseCashier As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem3 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuFBTransactionList1 As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem7 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuToolsSearchTransaction As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    ''' <summary>
    ''' Shared result list. The customer search clears and refills it, and the activate handler
    ''' reads a customer object back from the selected row's Tag.
    ''' </summary>
    Friend WithEvents lvListview As System.Windows.Forms.ListView
    Friend WithEvents mnuReportSalesRevenue As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem8 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuFBTranSearchByID21 As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTranSearchByVoucherNo As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTranSearchByMethodPayment As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTranSearchByAmount As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTranSearchByNotSette As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTranSearchByTable As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem6 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuFBTranSearchLost As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTranSearchAllInShift As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuAdminSoldItem As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuAdminSalesAndRevenue As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem9 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents SeparatorMenuItem10 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuToolsOptions As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuTicket As Xceed.SmartUI.Controls.MenuBar.MainMenuItem
    Friend WithEvents mnuTicketNew As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem11 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuTicketSearchSeri As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuTicketSearchByDate As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuContext As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Its Click is also routed to lvListview_ItemActivate, so Show from the context menu and
    ''' activating a row perform the same edit.
    ''' </summary>
    Friend WithEvents mnuContextShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuContextRemove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuContextRemoveAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeparatorMenuItem12 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuToolNormOfMeals As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsItemsCancelled As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportByPaymentMethod As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolMonitoring As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSystemChangeUIVietnam As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuSystemChangeUIEnglish As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem13 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents SeparatorMenuItem17 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuReportsNormOfMealsISS As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem16 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents SeparatorMenuItem18 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuReportSoldItemDetails As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolSetupMenu As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolsPhieuThu As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolCloseDay As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem22 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuToolPGStaft As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolNhapKhoFindSo As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem23 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuToolTraceUnResolved As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolsTraceResolved As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsCashierControl2 As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolsRefreshDataListItems As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsCashierControl3 As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsSoldItemType3 As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuDoanhThuTheoCongTy As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuDoanhThuTheoCongTy_All As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem24 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents SeparatorMenuItem25 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents SeparatorMenuItem26 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents SeparatorMenuItem27 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents Panel1 As Xceed.SmartUI.Controls.StatusBar.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents SeparatorMenuItem29 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuFBTranEventsToday As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsTraceUnResolved As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsTraceResolved As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportsAllTraces As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolsAllTracesOfDepartment As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuFBTranEvents As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents MenuItem1 As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents MenuItem2 As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem32 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuReportCaptainOrderInShift As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents SeparatorMenuItem33 As Xceed.SmartUI.Controls.MenuBar.SeparatorMenuItem
    Friend WithEvents mnuFBTranDeposite As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuToolRevenueByPGStaft As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents pnlBizDate As Xceed.SmartUI.Controls.StatusBar.Panel
    Friend WithEvents mnuReportCaptainOrderDetailsInShift As Xceed.SmartUI.Controls.MenuBar.MenuItem
    Friend WithEvents mnuReportInvoiceOfShiftReport As Xceed.SmartUI.Controls.MenuBar.MenuItem

#End Region

#Region " Parts of the programme "
    ' Each handler does only a host's part: the programme's connection and user, the catalogs a
    ' dialog needs, the dialog opened, and what it leaves to its caller saved.
    Private mvarColKhachHang As KhachHang1.BLColKhachHang1

    ''' <summary>
    ''' Builds a fresh flag-type catalog from DMUC_CHFlagType on each call, so every dialog that
    ''' receives it sees the rows as they stand at that moment. Nothing is cached between calls.
    ''' </summary>
    Private Function LoadFlagTypes() As BLColIndex
        LoadFlagTypes = New BLColIndex("DMUC_CHFlagType")
        ' The connection is assigned before LoadAll, which reads through it.
        LoadFlagTypes.DBWork = modMain.DBWork
        LoadFlagTypes.LoadAll()
    End Function

    ''' <summary>
    ''' Creates an empty customer collection bound to DMUC_CHKhachHang. It is not loaded here, so
    ''' each caller decides what to load: nothing for a new entry, a code prefix for a search.
    ''' </summary>
    Private Function NewColKhachHang() As KhachHang1.BLColKhachHang1
        NewColKhachHang = New KhachHang1.BLColKhachHang1("DMUC_CHKhachHang")
        NewColKhachHang.DBWork = modMain.DBWork
        ' Names the same flag-type table that LoadFlagTypes reads.
        NewColKhachHang.TableNameFlagType = "DMUC_CHFlagType"
        ' The caption is read each time a collection is made, so Title follows the window text at
        ' that moment.
        NewColKhachHang.Title = Me.Text
    End Function

    Private Sub mnuToolsKhachHangNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsKhachHangNew.Click
        ' A throwaway collection is enough here. The entry dialog gets the freshly loaded flag
        ' types and the title string, and nothing is kept on the form afterwards.
        NewColKhachHang().InputData(LoadFlagTypes(), "Khách hàng mới")
    End Sub

    ''' <summary>
    ''' Prefix search on customer code. The result replaces whatever lvListview showed before.
    ''' </summary>
    Private Sub mnuToolsKhachHangFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsKhachHangFind.Click
        Dim sMa As String = InputBox("Mã khách hàng (bắt đầu bằng):", Me.Text)
        ' InputBox returns an empty string when cancelled, and a blank or all-space entry is
        ' handled the same way, so nothing is loaded and the list is not cleared.
        If sMa.Trim = "" Then Exit Sub
        ' Kept in a field rather than a local, so the loaded customers outlive the handler while
        ' their rows are on screen.
        mvarColKhachHang = NewColKhachHang()
        ' The trimmed text gets a trailing % wildcard, making it a prefix pattern. Typing " KH0 "
        ' sends "KH0%", which matches codes such as KH001 and KH0. A % or _ typed by the user
        ' stays in the pattern as typed.
        mvarColKhachHang.LoadLikeMa(sMa.Trim & "%")
        ' Cleared first so rows from an earlier search don't mix with the new ones.
        lvListview.Items.Clear()
        mvarColKhachHang.ShowToListView(lvListview)
    End Sub

    ''' <summary>
    ''' Runs both for row activation and for the context menu's Show item.
    ''' </summary>
    Private Sub lvListview_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvListview.ItemActivate, mnuContextShow.Click
        ' The context menu can be opened with no row selected, and then there is nothing to edit.
        If lvListview.SelectedItems.Count = 0 Then Exit Sub
        ' TryCast yields Nothing instead of throwing when a row's Tag holds something other than a
        ' customer, or is empty, so such rows are ignored.
        Dim mObj As KhachHang1.BLKhachHang1 = TryCast(lvListview.SelectedItems(0).Tag, KhachHang1.BLKhachHang1)
        If mObj Is Nothing Then Exit Sub
        ' AndAlso orders the steps. Save runs only if the dialog returns True, and the row is
        ' redrawn only if Save also returns True, so a cancelled edit or a failed save leaves the
        ' list showing the old values. Only the first selected row is handled, even when several
        ' are selected.
        If mObj.Show(LoadFlagTypes(), "Khách hàng") AndAlso mObj.Save() Then mObj.ShowToListView(lvListview.SelectedItems(0))
    End Sub

    ''' <summary>
    ''' Opens the norm editor for one dish chosen by its code. The whole goods-and-services catalog
    ''' is loaded and searched in memory, not queried by code.
    ''' </summary>
    Private Sub mnuToolNormOfMeals_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolNormOfMeals.Click
        Dim sMa As String = InputBox("Mã món ăn:", Me.Text)
        If sMa.Trim = "" Then Exit Sub
        Dim mColHangHoa As New BLKVatTu60.BLColVatTu1("DMUC_CHHangHoaDichVu")
        mColHangHoa.DBWork = modMain.DBWork
        mColHangHoa.LoadAll()
        ' FirstOrDefault takes the first item whose Ma equals the trimmed input and gives Nothing
        ' when none does. With duplicate codes, the earlier one in the collection wins. Cast(Of
        ' ...) throws if the collection holds an item of another type.
        Dim mMonAn As BLKVatTu60.BLVatTu1 = mColHangHoa.Cast(Of BLKVatTu60.BLVatTu1).FirstOrDefault(Function(h) h.Ma = sMa.Trim)
        ' An unknown code stops here with an error box, before the group and norm tables are read.
        If mMonAn Is Nothing Then
            MessageBox.Show("Món ăn " & sMa.Trim & " không tồn tại", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Dim mColNhomHang As New BLColMaTenParent("DMUC_CHNhomHang")
        mColNhomHang.DBWork = modMain.DBWork
        mColNhomHang.LoadAll()
        Dim mColDinhMuc As New BLColDinhMucSanPham("DMUC_CHDinhMucSanPham")
        mColDinhMuc.DBWork = modMain.DBWork
        mColDinhMuc.Title = Me.Text
        ' The goods catalog already loaded above is reused here rather than loaded again, and is
        ' passed together with the found dish, the groups and the logged-in user. The title is the
        ' dish name after the prefix.
        mColDinhMuc.InputData(mColHangHoa, mColNhomHang, modMain.UserLogin, mMonAn, "Định mức: " & mMonAn.Ten)
    End Sub

    ''' <summary>
    ''' Built lazily by CheckInOut and kept for the form's lifetime; nothing here resets it.
    ''' </summary>
    Private mvarCheckInOut As SmallFO.ShowCheckInOut

    ''' <summary>
    ''' The front office's check-in, check-out and room move, set up once with the connection and
    ''' catalogs; the rooms each call returns stay in it.
    ''' </summary>
    Private Function CheckInOut() As SmallFO.ShowCheckInOut
        ' Built on first use only. Guest types, genders and room types are read once, so later
        ' edits to those tables are not seen again while this form lives.
        If mvarCheckInOut Is Nothing Then
            mvarCheckInOut = New SmallFO.ShowCheckInOut
            mvarCheckInOut.SqlConnect = modMain.DBWork
            mvarCheckInOut.IsShowDialog = True
            mvarCheckInOut.LoaiKhachs = New BLColIndex("DMUC_FOGuestType")
            mvarCheckInOut.LoaiKhachs.DBWork = modMain.DBWork
            mvarCheckInOut.LoaiKhachs.LoadAll()
            mvarCheckInOut.GioiTinhs = New BLColIndex("DMUC_CHGioiTinh")
            mvarCheckInOut.GioiTinhs.DBWork = modMain.DBWork
            mvarCheckInOut.GioiTinhs.LoadAll()
            mvarCheckInOut.LoaiPhongs = New BLColMaTenParent("DMUC_FOLoaiPhong")
            mvarCheckInOut.LoaiPhongs.DBWork = modMain.DBWork
            mvarCheckInOut.LoaiPhongs.LoadAll()
        End If
        Return mvarCheckInOut
    End Function

    ''' <summary>
    ''' Unlike the cached catalogs, the room list is reloaded on every check-in click and assigned
    ''' before ShowCheckIn, so the dialog starts from the rooms as they currently stand in the
    ''' database.
    ''' </summary>
    Private Sub mnuToolsCheckIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsCheckIn.Click
        Dim mColPhong As New BLFOPhong05.BFOColPhong
        mColPhong.DBWork = modMain.DBWork
        mColPhong.LoadAll()
        ' CheckInOut() returns the same object both times, so the assignment and the Show call act
        ' on one instance.
        CheckInOut().ListPhongs = mColPhong
        CheckInOut().ShowCheckIn()
    End Sub

    Private Sub mnuToolsCheckOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsCheckOut.Click
        ' Check-out and room move don't refresh ListPhongs. The shared object keeps whatever the
        ' last check-in assigned, or its initial value if check-in hasn't run yet.
        CheckInOut().ShowCheckOut()
    End Sub

    Private Sub mnuToolsChuyenPhong_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolsChuyenPhong.Click
        CheckInOut().ShowChuyenPhong()
    End Sub

    ''' <summary>
    ''' Shows who occupies a room by number in a message box; nothing is kept or listed.
    ''' </summary>
    Private Sub mnuSMToolsSearchInHouse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSMToolsSearchInHouse.Click
        Dim sPhong As String = InputBox("Số phòng:", Me.Text)
        If sPhong.Trim = "" Then Exit Sub
        Dim oFind As New SmallFO.clsReturnMethod
        oFind.SQLConnect = modMain.DBWork
        ' Val reads the leading number and stops at the first non-numeric character, so "12A"
        ' looks up room 12 and "abc" looks up room 0. CInt rounds half to even, so "3.5" becomes
        ' 4, and a value beyond the Integer range raises an OverflowException.
        Dim oKhach As SmallFO.clsDATA_FOKhach = oFind.ReturnKhachByPhong(CInt(Val(sPhong)))
        ' A Nothing result means no guest came back for that room. The message echoes the typed
        ' text, not the parsed number.
        If oKhach Is Nothing Then
            MessageBox.Show("Phòng " & sPhong.Trim & " không có khách", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            ' Room number and name come from the returned record, so they show stored values even
            ' when the input was something like "12A".
            MessageBox.Show("Phòng " & oKhach.SoPhong & ": " & oKhach.TenKhach, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
#End Region

End Class
