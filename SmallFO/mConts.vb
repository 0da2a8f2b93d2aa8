''' <summary>
''' Module-wide constants shared by the forms: captions, database table names, display formats,
''' message texts, ini key names and grid headers. It also holds three public fields whose values
''' can be reassigned at run time.
''' </summary>
Module mConts
    ''' <summary>
    ''' The Vietnamese and English names are paired, with the English variant carrying the E suffix.
    ''' The title constants below follow the same pairing with an _E suffix.
    ''' </summary>
    Public Const sCompany As String = "Khu nghỉ dưỡng Mẫu"
    Public Const sCompanyE As String = "Example Resort"

    Public Const sDiaChi As String = "Số 1 Đường Mẫu, Thành phố Mẫu"
    Public Const sMaSoThueBan As String = "0123456789"
    ''' <summary>
    ''' The title pairs are captions for the lookup lists, in Vietnamese and English.
    ''' </summary>
    Public Const sTitleDonViTienTe As String = "Đơn vị tiền tệ"
    Public Const sTitleDonViTienTe_E As String = "Currency Unit"
    Public Const sTitleLoaiPhong As String = "Loại phòng"
    Public Const sTitleLoaiPhong_E As String = "Room Type"
    Public Const sTitleNgonNgu As String = "Ngôn ngữ"
    Public Const sTitleNgonNgu_E As String = "Languagues"
    Public Const sTitleTheTinDung As String = "Thẻ tín dụng"
    Public Const sTitleTheTinDung_E As String = "Credit card"
    '-----------------------------------------
    Public Const TABLE_GuestType As String = "DMUC_FOGuestType"
    ''' <summary>
    ''' These table names are used as literal text in SQL, so each must match the database table
    ''' exactly.
    ''' </summary>
    Public Const TABLE_GuestLanguages As String = "DMUC_CHGuestLanguages"
    Public Const TABLE_GuestTitle As String = "DMUC_FOGuestTitle"
    Public Const TABLE_CCMadeBy As String = "DMUC_CHCreditCardMadeBy"
    Public Const TABLE_GuestSource As String = "DMUC_FOGuestSource"
    Public Const TABLE_CHQuocGia As String = "DMUC_CHQuocGia"
    Public Const TABLE_KhachHang As String = "DMUC_CHKhachHang"
    Public Const TABLE_Reservation As String = "DATA_FOReservation"
    Public Const TABLE_ReserMarket As String = "DMUC_FOReservationMarket"
    Public Const TABLE_ReservType As String = "DMUC_FOReservationType"
    Public Const TABLE_ReservSource As String = "DMUC_FOReservationSource"
    Public Const TABLE_DiscountReason As String = "DMUC_FODiscountReason"
    Public Const TABLE_DiscountAuthority As String = "DMUC_FODiscountAuthority"
    Public Const TABLE_PaymentMethod As String = "DMUC_CHPaymentMethod"
    Public Const TABLE_Packages As String = "DMUC_FOPackages"
    Public Const TABLE_Special As String = "DMUC_FOSpecial"
    '-----------------------------------------

    Public Const TABLE_DonViTienTe As String = "DMUC_CHDonViTienTe"
    Public Const TABLE_DiaChi As String = ""
    Public Const TABLE_TinhTrang As String = "DMUC_CHTinhTrang"
    Public Const TABLE_TrangThaiPhong As String = "DMUC_FOTrangThaiPhong"
    Public Const TABLE_LoaiPhong As String = "DMUC_FOLoaiPhong"
    Public Const TABLE_PhanLoaiGiayTo As String = "DMUC_CHPhanLoaiGiayTo"
    Public Const TABLE_PhanLoaiKhachHang As String = "DMUC_CHPhanLoaiKhachHang"
    '-----------------------------------------
    Public Const TABLE_GiaoDichGiatLa As String = "DATA_GiaoDichQuanAoGiatLa"
    ''' <summary>
    ''' Each transaction table listed here has a matching detail table further down.
    ''' </summary>
    Public Const TABLE_GiaoDichMiniBar As String = "DATA_FOGiaoDichHangHoaMiniBar"
    Public Const TABLE_GiaoDichHangHoaDichVuKhac As String = "DATA_GiaoDichHangHoaDichVuKhac"
    Public Const TABLE_ChiTietGiaoDichMiniBar As String = "DATA_FOChiTietGiaoDichMiniBar"
    Public Const TABLE_ChiTietGiaoDichGiatLa As String = "DATA_FOChiTietGiaoDichLaundry"
    Public Const TABLE_ChiTietGiaoDichHangHoaDichVuKhac As String = "DATA_FOChiTietGiaoDichHangHoaDichVuKhac"
    '-----------------------------------------
    Public Const TABLE_HangHoaDichVu As String = "DMUC_CHHangHoaDichVu"
    Public Const TABLE_NhomHang As String = "DMUC_CHNhomHang"
    Public Const TABLE_DoDung As String = "DMUC_CHDoDung"
    Public Const TABLE_Phong As String = "DMUC_FOPhong"
    ''' <summary>
    ''' These are marker strings, compared as text against tree-node and list values.
    ''' </summary>
    Public Const BNH_ROOT_TREEVIEW As String = "BNHROOTTREE"
    Public Const ADD_NEW_ITEM As String = "BNH_ADDNEW"
    '-----------define using in data grid view, combobox----
    Public Const FORMAT_DATE As String = "MM/dd/yyyy"
    ''' <summary>
    ''' In .NET formats, hh is a 12-hour clock and no AM/PM marker is added, so a morning and an
    ''' evening time print the same hour.
    ''' </summary>
    Public Const FORMAT_DATE_TIME As String = "ddMMMyyyy hh:mm"
    ''' <summary>
    ''' # drops leading zeros and .00 forces two decimals. For example, 1234.5 gives 1,234.50 and
    ''' 0.5 gives .50. The separator characters follow the current culture.
    ''' </summary>
    Public Const FORMAT_NUMBER As String = "###,###,###,###.00"
    Public Const FORMAT_CURRENCY As String = "###,###.00"
    ''' <summary>
    ''' Shown when a user lacks the right to use a function.
    ''' </summary>
    Public Const STR_NO_RIGHT As String = "Bạn không có quyền sử dụng chức năng này!"
    Public Const STR_NO_DIST As String = "This Document Don't Distribution To You"
    Public Const CST_DIRECTORY_CODE As String = "BOD"
    ' system
    Public Const CONFIG_FILENAME As String = "DOCMAN.INI"

    Public Const TREENODE_BNH_TAG As String = "ROOT"
    ''' <summary>
    ''' Khai bao gia tri Key, Value trong File Ini
    ''' </summary>
    ''' <remarks></remarks>
    Public Const STR_KEY_SERVER_NAME As String = "SERVER_NAME"
    Public Const STR_KEY_DATABASE_NAME As String = "DATABASE_NAME"
    Public Const STR_KEY_DEF_USERNAME As String = "DEF_USERNAME"
    Public Const STR_KEY_DEF_PASSWORD As String = "DEF_PASSWORD"
    Public Const STR_KEY_PATHBMP As String = "PATHBMP"
    Public Const STR_KEY_PATH_REPORTS As String = "PATH_REPORTS"

    ''' <summary>
    ''' These are the column header texts for the guest grids.
    ''' </summary>
    Public Const GRID_COL_FIRST_NAME As String = "First Name"
    Public Const GRID_COL_LAST_NAME As String = "Last Name"
    Public Const GRID_COL_ROOM_NO As String = "Room"
    Public Const GRID_COL_ROOM_TYPE As String = "Room Type"
    Public Const GRID_COL_ARRIVAL As String = "Arrival"
    Public Const GRID_COL_DEPARTURE As String = "Departure"
    Public Const GRID_COL_STATUS As String = "Status"
    Public Const GRID_COL_AGENT_COMPANY As String = "Agent/Company"
    Public Const BNH_MIN_DATE As Date = #1/1/1900#
    ''' <summary>
    ''' These are the validation messages for an incomplete group or an incomplete guest.
    ''' </summary>
    Public Const MSG_CHECK_VALIDATE As String = "Bạn chưa nhập đủ các thông tin của đoàn"
    Public Const MSG_CHECK_VALIDATE_KHACH As String = "Bạn chưa nhập đủ các thông tin của khách hàng"
    ''' <summary>
    ''' Unlike the constants around it, this is a field, so any code can change it at run time.
    ''' </summary>
    Public TABLE_Guest As String = "DATA_FOGuest"
    ''' <summary>
    ''' Both are plain fields, and any code may reassign them.
    ''' </summary>
    Public mIDCash As Integer = 1
    Public mIDCreditCard As Integer = 2
End Module
