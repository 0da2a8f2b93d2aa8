' Module-level constants shared across the customer library, covering table name strings, a
' sentinel key, date and number format patterns, a tree root key, a minimum date and a title.
Option Strict Off
Option Explicit On 
Module mConts
	Public Const TABLE_KhachHang As String = "DMUC_CHKhachHang"
	Public Const TABLE_KhoHang As String = "DMUC_KHKhoHang"
    Public Const TABLE_DiaChi As String = ""
    Public Const TABLE_VatTu As String = "DMUC_CHVatTu"
    Public Const TABLE_NhomHang As String = "DMUC_CHNhomHang"
    Public Const TABLE_LyDo As String = "DMUC_KHLyDo"
	Public Const ADD_NEW_ITEM As String = "ZENLETEC_ADDNEW"
	''' <summary>
	''' Month comes first, so 5 March 2024 formats as 03/05/2024.
	''' </summary>
	Public Const FORMAT_DATE As String = "MM/dd/yyyy"
	Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy hh:mm"
	Public Const FORMAT_NUMBER As String = "###,###"
	''' <summary>
	''' Always shows two decimals, so 1234.5 formats as 1,234.50.
	''' </summary>
	Public Const FORMAT_CURRENCY As String = "###,###.00"
	Public Const ZENLETEC_ROOT_TREEVIEW As String = "BNHROOTTREE"
	Public Const ZENLETEC_MIN_DATE As Date = #1/1/1900#
    Public sTitle As String = "Contoso ERP library class for customer"

End Module
