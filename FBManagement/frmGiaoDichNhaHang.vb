' Holds the state of a Windows Forms form: collections and current-item references typed from the
' imported business libraries, a few Boolean and Integer flags, and Friend WithEvents references
' to menus, buttons, combo boxes, text boxes, labels, list views, radio buttons and Xceed toolbar
' tools. Only declarations appear here, with no initializers, so every field starts at its type's
' default (Nothing for objects, False for Boolean, 0 for Integer) until the class's own code
' assigns it. The class is declared Partial, so its declarations may be spread across several
' places that all share these fields.
Imports BLFOPhong05
Imports BLData60
Imports ZENLETEC_SECURYTY05
Imports BFOInHouseRoom05
Imports BLKVatTu60
Imports PRINT_Reports
Imports GiaoDichNhaHang
Imports ZENLETECHotelSystemOptions05
Imports BLKhachHang1
Imports System.Windows.Forms
Imports Folio05

Partial Public Class frmGiaoDichNhaHang
    Inherits System.Windows.Forms.Form

	'cac bien can thiet
    Private mvarCol As BFOColGiaoDichNhaHang
    ''' <summary>
    ''' Shared and Public, so a single value is used by every instance of the form and can be
    ''' changed by code outside it. It starts at 0 and is not reset when another instance of the
    ''' form is created.
    ''' </summary>
    Public Shared mCount As Integer
    ''' <summary>
    ''' Starts as Nothing if type_PaymentDefault is a class, or as a zeroed value if it is a
    ''' structure; code that reads it must allow for that initial state.
    ''' </summary>
    Private nIDPaymentNgamDinh As type_PaymentDefault
    ''' <summary>
    ''' A Boolean flag that starts False on each new instance, until the class's own code sets it.
    ''' </summary>
    Private bIsTimDuocInHouse As Boolean
    ''' <summary>
    ''' Also starts False; this flag is separate from mvarIsSaveInput further down, and the two are
    ''' not tied together by any shown code.
    ''' </summary>
    Private mvarInputData As Boolean
    Private mvarColHangHoa As BLColVatTu1

    ''' <summary>
    ''' Holds a single object rather than a collection and starts as Nothing, so code that reads it
    ''' must check for Nothing before use.
    ''' </summary>
    Private mObjCurrentOnGrid As BFOChiTietGiaoDichNhaHang
    Private mvarColPhong As BFOColPhong
    Private mvarObjectParent As BFOInHouseMini


    ''' <summary>
    ''' These four BLColIndex fields, together with mvarColDisReason, share one type but are
    ''' independent references, so filling one does not fill the others.
    ''' </summary>
    Private mvarColDonViTienTe As BLColIndex
    Private mvarColPaymentMethod As BLColIndex
    Private mvarColCCMadeBy As BLColIndex
    ''' <summary>
    ''' Has the same type as mvarCol declared above. The two are separate references that may point
    ''' to the same collection or to different ones, depending on what the class assigns.
    ''' </summary>
    Private mvarColGiaoDichNhaHang As BFOColGiaoDichNhaHang
    Private mvarColDisReason As BLColIndex
    Private mvarUserLogin As BSNguoiDung
    Private mvarIsFromFO As Boolean
    ''' <summary>
    ''' Declared As Object, so any member called on it is late-bound. A member that does not exist
    ''' on the assigned object fails only at run time, not at compile time.
    ''' </summary>
    Private mvarMDIForm As Object
    Private mvarIsCorrection As Boolean
    Private mvarNhaHangNgamDinh As BFONhaHang
	''' <summary>
	''' Because WithEvents fields are used, handlers declared with Handles stay attached to whatever
	''' object the field currently holds. Assigning a new control to the field moves the handlers to
	''' it, and assigning Nothing detaches them.
	''' </summary>
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuApplyVAT As System.Windows.Forms.MenuItem
	Friend WithEvents mnuApplySC As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' An Integer that starts at 0 until the class assigns it.
    ''' </summary>
    Private mvarDonViTienTeSuDung As Integer
	Friend WithEvents mnuApplyAll As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuPlus As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMinus As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuContextSetTimeIn As System.Windows.Forms.MenuItem
	Friend WithEvents mnuContextSetTimeOut As System.Windows.Forms.MenuItem
    Friend WithEvents lblDonViTienTe As System.Windows.Forms.Label
    ''' <summary>
    ''' Xceed SmartUI toolbar tools. Their events reach handlers through the WithEvents binding in
    ''' the same way as the standard WinForms controls.
    ''' </summary>
    Friend WithEvents tblTransfer As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tblSettle As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tblCaptainOrder As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents lvOrder As System.Windows.Forms.ListView
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmdSearchCompany As System.Windows.Forms.Button
	Friend WithEvents cmdNewCompany As System.Windows.Forms.Button
	Friend WithEvents cmdVND As System.Windows.Forms.Button
	Friend WithEvents cmdENT As System.Windows.Forms.Button
	Friend WithEvents cmdCL As System.Windows.Forms.Button
	Friend WithEvents cmdGuestLedger As System.Windows.Forms.Button
	Friend WithEvents mnuExcludeVAT As System.Windows.Forms.MenuItem
	Friend WithEvents mnuExcludeSC As System.Windows.Forms.MenuItem
	Friend WithEvents mnuExcludeVAT_SC As System.Windows.Forms.MenuItem
    Friend WithEvents tblSplit As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tblPrintCaptainOrder As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextPrintCaptainOrder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuContextDiscount As System.Windows.Forms.MenuItem
    Friend WithEvents cmdApplyAllDiscount As System.Windows.Forms.Button
    Friend WithEvents cmdTienThuaVND As System.Windows.Forms.Button
    Friend WithEvents cmdUSD As System.Windows.Forms.Button
    Friend WithEvents cboPaymentBy1 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPaymentBy2 As System.Windows.Forms.ComboBox
    Friend WithEvents cboPaymentBy3 As System.Windows.Forms.ComboBox
    Friend WithEvents txtPaid As System.Windows.Forms.TextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    ''' <summary>
    ''' These three fields use DotNetUI.NumTextBox rather than the standard TextBox, unlike txtPaid
    ''' just above them.
    ''' </summary>
    Friend WithEvents txtPaid1 As DotNetUI.NumTextBox
    Friend WithEvents txtPaid2 As DotNetUI.NumTextBox
    Friend WithEvents txtPaid3 As DotNetUI.NumTextBox
    Friend WithEvents cboPaymentMethod1 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRePrint As System.Windows.Forms.Button
    Friend WithEvents lblID As System.Windows.Forms.Label
    Friend WithEvents mnuContextCal As System.Windows.Forms.MenuItem
    Friend WithEvents cmdGetDeposite As System.Windows.Forms.Button
    Friend WithEvents lblIDDeposite As System.Windows.Forms.Label
    Friend WithEvents txtPrepaid As System.Windows.Forms.TextBox
    Friend WithEvents cmdHSU As System.Windows.Forms.Button
    ''' <summary>
    ''' If these three radio buttons share one parent container, WinForms keeps at most one of them
    ''' checked at a time.
    ''' </summary>
    Friend WithEvents opt2 As System.Windows.Forms.RadioButton
    Friend WithEvents opt3 As System.Windows.Forms.RadioButton
    Friend WithEvents opt1 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdSelectCompany As System.Windows.Forms.Button
    Friend WithEvents cmdDelCompany As System.Windows.Forms.Button
    Friend WithEvents cmdStaftCode As System.Windows.Forms.Button
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPGStaftCode As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents txtTyLeSC As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared between the WithEvents controls. Like the other collection fields, it is Nothing
    ''' until assigned.
    ''' </summary>
    Private mvarColSystemOption As BLColHotelOptions
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblNgayThang As System.Windows.Forms.Label
    Friend WithEvents txtNgayThang As System.Windows.Forms.TextBox
    Friend WithEvents lblNhaHang As System.Windows.Forms.Label
    Friend WithEvents cboNhaHang As System.Windows.Forms.ComboBox
    Friend WithEvents lblThanhTien As System.Windows.Forms.Label
    Friend WithEvents txtThanhTien As System.Windows.Forms.TextBox
    Friend WithEvents lblTyLeGiamTru As System.Windows.Forms.Label
    Friend WithEvents txtTyLeGiamTru As System.Windows.Forms.TextBox
    Friend WithEvents lblSoTienGiamTru As System.Windows.Forms.Label
    Friend WithEvents txtSoTienGiamTru As System.Windows.Forms.TextBox
    Friend WithEvents lblTongSoTien As System.Windows.Forms.Label
    Friend WithEvents txtTongSoTien As System.Windows.Forms.TextBox
    Friend WithEvents lblGhiChu As System.Windows.Forms.Label
    Friend WithEvents txtCompanyAddress As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiDung As System.Windows.Forms.Label
    Friend WithEvents cboNguoiDung As System.Windows.Forms.ComboBox
    Friend WithEvents lblCapDo As System.Windows.Forms.Label
    Friend WithEvents txtCapDo As System.Windows.Forms.TextBox
    Friend WithEvents lblTGTN As System.Windows.Forms.Label
    Friend WithEvents txtTGTN As System.Windows.Forms.TextBox
    Friend WithEvents txtBanSo As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtRoomNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' One of two ListView controls on the form, alongside lvOrder. Any rows they show exist only
    ''' while the form is alive, unless the class copies them elsewhere.
    ''' </summary>
    Friend WithEvents lvChiTiet As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKhachHang As System.Windows.Forms.TextBox
    Friend WithEvents SmartToolBar1 As Xceed.SmartUI.Controls.ToolBar.SmartToolBar
    Friend WithEvents tblOK As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tblCancel As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tblPrint As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents SeparatorTool1 As Xceed.SmartUI.Controls.ToolBar.SeparatorTool
    Friend WithEvents SeparatorTool2 As Xceed.SmartUI.Controls.ToolBar.SeparatorTool
    Friend WithEvents tblRouting As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents SeparatorTool3 As Xceed.SmartUI.Controls.ToolBar.SeparatorTool
    Friend WithEvents cboLyDoGiam As System.Windows.Forms.ComboBox
    Friend WithEvents cboKieuThanhToan As System.Windows.Forms.ComboBox
    Friend WithEvents cboDonViTienTe As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cboCCMadeBy As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtServicesCharge As System.Windows.Forms.TextBox
    Friend WithEvents txtVATCharge As System.Windows.Forms.TextBox
    Friend WithEvents txtTongSoThucThu As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtSo As System.Windows.Forms.TextBox
    Friend WithEvents lblNguoiPhucVu As System.Windows.Forms.Label
    Friend WithEvents txtNguoiPhucVu As System.Windows.Forms.TextBox
    Friend WithEvents cboLoaiTienThanhToan As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtSoDauNgay As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtCompanyName As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtTips As System.Windows.Forms.TextBox
    Friend WithEvents txtMaSoThueKhach As System.Windows.Forms.TextBox
    Friend WithEvents txtSoNguoi As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtTyGia As System.Windows.Forms.TextBox
    Friend WithEvents tblPrintDraft As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents tbSave As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents txtTongSoThucThuVND As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents tblCorrection As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tblDestroy As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents tblPrintAlias As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents SeparatorTool4 As Xceed.SmartUI.Controls.ToolBar.SeparatorTool
    Friend WithEvents lblSoLanIn As System.Windows.Forms.Label
    Friend WithEvents tblCancellation As Xceed.SmartUI.Controls.ToolBar.Tool
    Friend WithEvents lblTotalOrder As System.Windows.Forms.Label
    ''' <summary>
    ''' Uses the older System.Windows.Forms.ContextMenu API, whose entries are the MenuItem fields
    ''' declared in this class rather than ToolStrip items.
    ''' </summary>
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuFreeCharge As System.Windows.Forms.MenuItem
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtSpecialsTaxValue As System.Windows.Forms.TextBox
    Friend WithEvents txtOtherRate As System.Windows.Forms.TextBox
    Friend WithEvents txtOtherRateValue As System.Windows.Forms.TextBox
    Friend WithEvents txtSpecialsTaxRate As System.Windows.Forms.TextBox
    Friend WithEvents txtSoBan As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' A single current object of type BFOGiaoDichNhaHang. It starts as Nothing, so it must be
    ''' checked before any member on it is read.
    ''' </summary>
    Private mvarObjCurrent As BFOGiaoDichNhaHang
    Private mvarIsSaveInput As Boolean
    Private mvarColNhaHang As BFOColNhaHang
    ''' <summary>
    ''' Private Boolean flag, False on each new instance.
    ''' </summary>
    Private bIsChangeRoomNo As Boolean
    ''' <summary>
    ''' Public, unlike the other flags here, so code outside the form can read or set it on a given
    ''' instance. It is per instance, not Shared like mCount, and starts False.
    ''' </summary>
    Public bIsPreparingData As Boolean

End Class
