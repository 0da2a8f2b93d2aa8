' Represents one row of a 41-column table as an object that tracks which columns were edited and
' builds SQL text for them. Each column has a private value field and a public change flag. The
' property setter raises the flag when the value changes. SetDataChange clears or raises every
' flag at once and records the current ID. sqlInsert and sqlSelect always cover all 41 columns,
' while sqlUpdate writes only the flagged ones and finds the row by that recorded ID. Table and
' column names come from a DeclareTableList built in the constructor, and Copy carries both the
' values and the flags to a new instance.
Option Strict Off
Option Explicit On
Imports PublicDefine
''' <summary>
''' Data object for one table row, built on CObjectEx; the base type's overridable members are
''' implemented here as value storage plus SQL string builders.
''' </summary>
Public Class clsDATA_FOKhach
    Inherits CObjectEx
    ''' <summary>
    ''' Each column follows one pattern: a private value field, a public m_..._Change flag next to
    ''' it, a property whose setter raises that flag, a bulk reset in SetDataChange, and a
    ''' conditional SET clause in sqlUpdate. A new column needs all of these plus matching entries
    ''' in Copy, sqlInsert and sqlSelect.
    ''' </summary>
    Private m_ID As Integer
    ' The stored row's ID, taken at each SetDataChange, so an update still finds that row.
    Private m_ID_Old As Integer
    ''' <summary>
    ''' The change flags are public fields, so code outside the class can raise or clear them
    ''' directly without going through the setters.
    ''' </summary>
    Public m_ID_Change As Boolean
    Private m_Parent As Integer
    Public m_Parent_Change As Boolean
    Private m_TenKhach As String
    Public m_TenKhach_Change As Boolean
    Private m_NgaySinh As Date
    Public m_NgaySinh_Change As Boolean
    Private m_GioiTInh As Integer
    Public m_GioiTInh_Change As Boolean
    Private m_QuocTich As String
    Public m_QuocTich_Change As Boolean
    Private m_SoHoChieu As String
    Public m_SoHoChieu_Change As Boolean
    Private m_NgayCap As Date
    Public m_NgayCap_Change As Boolean
    Private m_SoVISA As String
    Public m_SoVISA_Change As Boolean
    Private m_NgayHetHanVS As Date
    Public m_NgayHetHanVS_Change As Boolean
    Private m_THeTamTru As String
    Public m_THeTamTru_Change As Boolean
    Private m_SoNhapCanh As String
    Public m_SoNhapCanh_Change As Boolean
    Private m_NGayNhapCanh As Date
    Public m_NGayNhapCanh_Change As Boolean
    Private m_NgayXuatCanh As Date
    Public m_NgayXuatCanh_Change As Boolean
    Private m_CuaKHauVao As String
    Public m_CuaKHauVao_Change As Boolean
    Private m_MaSoChuyenBay As String
    Public m_MaSoChuyenBay_Change As Boolean
    Private m_MucDich As String
    Public m_MucDich_Change As Boolean
    Private m_CoQuan As String
    Public m_CoQuan_Change As Boolean
    Private m_DienThoai As String
    Public m_DienThoai_Change As Boolean
    Private m_DiaChiCQ As String
    Public m_DiaChiCQ_Change As Boolean
    Private m_SoPhong As Integer
    Public m_SoPhong_Change As Boolean
    Private m_LoaiPhong As Integer
    Public m_LoaiPhong_Change As Boolean
    Private m_LoaiTien As Integer
    Public m_LoaiTien_Change As Boolean
    Private m_GiaPhong As Double
    Public m_GiaPhong_Change As Boolean
    Private m_TyGia As Double
    Public m_TyGia_Change As Boolean
    Private m_DatCoc As Double
    Public m_DatCoc_Change As Boolean
    Private m_GiamGia As Double
    Public m_GiamGia_Change As Boolean
    Private m_GhiChu As String
    Public m_GhiChu_Change As Boolean
    Private m_NgayVao As Date
    Public m_NgayVao_Change As Boolean
    Private m_NgayRa As Date
    Public m_NgayRa_Change As Boolean
    Private m_Status As Integer
    Public m_Status_Change As Boolean
    Private m_FlagType As Integer
    Public m_FlagType_Change As Boolean
    Private m_ParentMe As Integer
    Public m_ParentMe_Change As Boolean
    Private m_TongChiPhi As Double
    Public m_TongChiPhi_Change As Boolean
    Private m_DaTra As Double
    Public m_DaTra_Change As Boolean
    Private m_ConNo As Double
    Public m_ConNo_Change As Boolean
    Private m_KhacS As String
    Public m_KhacS_Change As Boolean
    Private m_KhacD As Double
    Public m_KhacD_Change As Boolean
    Private m_NguoiDung As Integer
    Public m_NguoiDung_Change As Boolean
    Private m_CapDo As Integer
    Public m_CapDo_Change As Boolean
    Private m_TGTN As Date
    Public m_TGTN_Change As Boolean
    ''' <summary>
    ''' Key is stored here without a change flag and appears in none of the generated SQL.
    ''' </summary>
    Dim m_Key As String
    ''' <summary>
    ''' Backing store for StyleSave. FlagLive is derived from it.
    ''' </summary>
    Dim m_styleSave As enumStyleSave
#Region "Methods"
#Region "Propertys"
    ''' <summary>
    ''' ID is change-tracked like any other column, so sqlUpdate can write a new ID value. The row
    ''' itself is still located through m_ID_Old.
    ''' </summary>
    Public Property ID() As Integer
        Get
            ID = m_ID
        End Get
        Set(ByVal Value As Integer)
            ' The flag is sticky: once True it stays True until SetDataChange resets it. For
            ' example, setting ID from 5 to 6 raises the flag, and setting it back to 5 leaves the
            ' flag True, so sqlUpdate still emits the ID column (5) and matches the row on
            ' m_ID_Old.
            If m_ID_Change = False Then m_ID_Change = (m_ID <> Value)
            m_ID = Value
        End Set
    End Property
    Public Property Parent() As Integer
        Get
            Parent = m_Parent
        End Get
        Set(ByVal Value As Integer)
            If m_Parent_Change = False Then m_Parent_Change = (m_Parent <> Value)
            m_Parent = Value
        End Set
    End Property
    Public Property TenKhach() As String
        Get
            TenKhach = m_TenKhach
        End Get
        Set(ByVal Value As String)
            ' VB string comparison treats Nothing and "" as equal, so assigning "" to a field that
            ' is still Nothing does not raise the flag, and neither does assigning an identical
            ' string.
            If m_TenKhach_Change = False Then m_TenKhach_Change = (m_TenKhach <> Value)
            m_TenKhach = Value
        End Set
    End Property
    Public Property NgaySinh() As Date
        Get
            NgaySinh = m_NgaySinh
        End Get
        Set(ByVal Value As Date)
            ' Date values are compared including the time part, so changing only the time of day
            ' raises the flag. An unset field holds the Date default value, and that default is
            ' what sqlInsert writes.
            If m_NgaySinh_Change = False Then m_NgaySinh_Change = (m_NgaySinh <> Value)
            m_NgaySinh = Value
        End Set
    End Property
    Public Property GioiTInh() As Integer
        Get
            GioiTInh = m_GioiTInh
        End Get
        Set(ByVal Value As Integer)
            If m_GioiTInh_Change = False Then m_GioiTInh_Change = (m_GioiTInh <> Value)
            m_GioiTInh = Value
        End Set
    End Property
    Public Property QuocTich() As String
        Get
            QuocTich = m_QuocTich
        End Get
        Set(ByVal Value As String)
            If m_QuocTich_Change = False Then m_QuocTich_Change = (m_QuocTich <> Value)
            m_QuocTich = Value
        End Set
    End Property
    Public Property SoHoChieu() As String
        Get
            SoHoChieu = m_SoHoChieu
        End Get
        Set(ByVal Value As String)
            If m_SoHoChieu_Change = False Then m_SoHoChieu_Change = (m_SoHoChieu <> Value)
            m_SoHoChieu = Value
        End Set
    End Property
    Public Property NgayCap() As Date
        Get
            NgayCap = m_NgayCap
        End Get
        Set(ByVal Value As Date)
            If m_NgayCap_Change = False Then m_NgayCap_Change = (m_NgayCap <> Value)
            m_NgayCap = Value
        End Set
    End Property
    Public Property SoVISA() As String
        Get
            SoVISA = m_SoVISA
        End Get
        Set(ByVal Value As String)
            If m_SoVISA_Change = False Then m_SoVISA_Change = (m_SoVISA <> Value)
            m_SoVISA = Value
        End Set
    End Property
    Public Property NgayHetHanVS() As Date
        Get
            NgayHetHanVS = m_NgayHetHanVS
        End Get
        Set(ByVal Value As Date)
            If m_NgayHetHanVS_Change = False Then m_NgayHetHanVS_Change = (m_NgayHetHanVS <> Value)
            m_NgayHetHanVS = Value
        End Set
    End Property
    Public Property THeTamTru() As String
        Get
            THeTamTru = m_THeTamTru
        End Get
        Set(ByVal Value As String)
            If m_THeTamTru_Change = False Then m_THeTamTru_Change = (m_THeTamTru <> Value)
            m_THeTamTru = Value
        End Set
    End Property
    Public Property SoNhapCanh() As String
        Get
            SoNhapCanh = m_SoNhapCanh
        End Get
        Set(ByVal Value As String)
            If m_SoNhapCanh_Change = False Then m_SoNhapCanh_Change = (m_SoNhapCanh <> Value)
            m_SoNhapCanh = Value
        End Set
    End Property
    Public Property NGayNhapCanh() As Date
        Get
            NGayNhapCanh = m_NGayNhapCanh
        End Get
        Set(ByVal Value As Date)
            If m_NGayNhapCanh_Change = False Then m_NGayNhapCanh_Change = (m_NGayNhapCanh <> Value)
            m_NGayNhapCanh = Value
        End Set
    End Property
    Public Property NgayXuatCanh() As Date
        Get
            NgayXuatCanh = m_NgayXuatCanh
        End Get
        Set(ByVal Value As Date)
            If m_NgayXuatCanh_Change = False Then m_NgayXuatCanh_Change = (m_NgayXuatCanh <> Value)
            m_NgayXuatCanh = Value
        End Set
    End Property
    Public Property CuaKHauVao() As String
        Get
            CuaKHauVao = m_CuaKHauVao
        End Get
        Set(ByVal Value As String)
            If m_CuaKHauVao_Change = False Then m_CuaKHauVao_Change = (m_CuaKHauVao <> Value)
            m_CuaKHauVao = Value
        End Set
    End Property
    Public Property MaSoChuyenBay() As String
        Get
            MaSoChuyenBay = m_MaSoChuyenBay
        End Get
        Set(ByVal Value As String)
            If m_MaSoChuyenBay_Change = False Then m_MaSoChuyenBay_Change = (m_MaSoChuyenBay <> Value)
            m_MaSoChuyenBay = Value
        End Set
    End Property
    Public Property MucDich() As String
        Get
            MucDich = m_MucDich
        End Get
        Set(ByVal Value As String)
            If m_MucDich_Change = False Then m_MucDich_Change = (m_MucDich <> Value)
            m_MucDich = Value
        End Set
    End Property
    Public Property CoQuan() As String
        Get
            CoQuan = m_CoQuan
        End Get
        Set(ByVal Value As String)
            If m_CoQuan_Change = False Then m_CoQuan_Change = (m_CoQuan <> Value)
            m_CoQuan = Value
        End Set
    End Property
    Public Property DienThoai() As String
        Get
            DienThoai = m_DienThoai
        End Get
        Set(ByVal Value As String)
            If m_DienThoai_Change = False Then m_DienThoai_Change = (m_DienThoai <> Value)
            m_DienThoai = Value
        End Set
    End Property
    Public Property DiaChiCQ() As String
        Get
            DiaChiCQ = m_DiaChiCQ
        End Get
        Set(ByVal Value As String)
            If m_DiaChiCQ_Change = False Then m_DiaChiCQ_Change = (m_DiaChiCQ <> Value)
            m_DiaChiCQ = Value
        End Set
    End Property
    Public Property SoPhong() As Integer
        Get
            SoPhong = m_SoPhong
        End Get
        Set(ByVal Value As Integer)
            If m_SoPhong_Change = False Then m_SoPhong_Change = (m_SoPhong <> Value)
            m_SoPhong = Value
        End Set
    End Property
    Public Property LoaiPhong() As Integer
        Get
            LoaiPhong = m_LoaiPhong
        End Get
        Set(ByVal Value As Integer)
            If m_LoaiPhong_Change = False Then m_LoaiPhong_Change = (m_LoaiPhong <> Value)
            m_LoaiPhong = Value
        End Set
    End Property
    Public Property LoaiTien() As Integer
        Get
            LoaiTien = m_LoaiTien
        End Get
        Set(ByVal Value As Integer)
            If m_LoaiTien_Change = False Then m_LoaiTien_Change = (m_LoaiTien <> Value)
            m_LoaiTien = Value
        End Set
    End Property
    Public Property GiaPhong() As Double
        Get
            GiaPhong = m_GiaPhong
        End Get
        Set(ByVal Value As Double)
            ' Doubles are compared exactly. A value computed by a different route can differ in
            ' the last bits and raise the flag even when it prints the same; for example, 0.1 +
            ' 0.2 <> 0.3 is True.
            If m_GiaPhong_Change = False Then m_GiaPhong_Change = (m_GiaPhong <> Value)
            m_GiaPhong = Value
        End Set
    End Property
    Public Property TyGia() As Double
        Get
            TyGia = m_TyGia
        End Get
        Set(ByVal Value As Double)
            If m_TyGia_Change = False Then m_TyGia_Change = (m_TyGia <> Value)
            m_TyGia = Value
        End Set
    End Property
    Public Property DatCoc() As Double
        Get
            DatCoc = m_DatCoc
        End Get
        Set(ByVal Value As Double)
            If m_DatCoc_Change = False Then m_DatCoc_Change = (m_DatCoc <> Value)
            m_DatCoc = Value
        End Set
    End Property
    Public Property GiamGia() As Double
        Get
            GiamGia = m_GiamGia
        End Get
        Set(ByVal Value As Double)
            If m_GiamGia_Change = False Then m_GiamGia_Change = (m_GiamGia <> Value)
            m_GiamGia = Value
        End Set
    End Property
    Public Property GhiChu() As String
        Get
            GhiChu = m_GhiChu
        End Get
        Set(ByVal Value As String)
            If m_GhiChu_Change = False Then m_GhiChu_Change = (m_GhiChu <> Value)
            m_GhiChu = Value
        End Set
    End Property
    Public Property NgayVao() As Date
        Get
            NgayVao = m_NgayVao
        End Get
        Set(ByVal Value As Date)
            If m_NgayVao_Change = False Then m_NgayVao_Change = (m_NgayVao <> Value)
            m_NgayVao = Value
        End Set
    End Property
    Public Property NgayRa() As Date
        Get
            NgayRa = m_NgayRa
        End Get
        Set(ByVal Value As Date)
            If m_NgayRa_Change = False Then m_NgayRa_Change = (m_NgayRa <> Value)
            m_NgayRa = Value
        End Set
    End Property
    Public Property Status() As Integer
        Get
            Status = m_Status
        End Get
        Set(ByVal Value As Integer)
            If m_Status_Change = False Then m_Status_Change = (m_Status <> Value)
            m_Status = Value
        End Set
    End Property
    Public Property FlagType() As Integer
        Get
            FlagType = m_FlagType
        End Get
        Set(ByVal Value As Integer)
            If m_FlagType_Change = False Then m_FlagType_Change = (m_FlagType <> Value)
            m_FlagType = Value
        End Set
    End Property
    Public Property ParentMe() As Integer
        Get
            ParentMe = m_ParentMe
        End Get
        Set(ByVal Value As Integer)
            If m_ParentMe_Change = False Then m_ParentMe_Change = (m_ParentMe <> Value)
            m_ParentMe = Value
        End Set
    End Property
    Public Property TongChiPhi() As Double
        Get
            TongChiPhi = m_TongChiPhi
        End Get
        Set(ByVal Value As Double)
            If m_TongChiPhi_Change = False Then m_TongChiPhi_Change = (m_TongChiPhi <> Value)
            m_TongChiPhi = Value
        End Set
    End Property
    Public Property DaTra() As Double
        Get
            DaTra = m_DaTra
        End Get
        Set(ByVal Value As Double)
            If m_DaTra_Change = False Then m_DaTra_Change = (m_DaTra <> Value)
            m_DaTra = Value
        End Set
    End Property
    Public Property ConNo() As Double
        Get
            ConNo = m_ConNo
        End Get
        Set(ByVal Value As Double)
            If m_ConNo_Change = False Then m_ConNo_Change = (m_ConNo <> Value)
            m_ConNo = Value
        End Set
    End Property
    Public Property KhacS() As String
        Get
            KhacS = m_KhacS
        End Get
        Set(ByVal Value As String)
            If m_KhacS_Change = False Then m_KhacS_Change = (m_KhacS <> Value)
            m_KhacS = Value
        End Set
    End Property
    Public Property KhacD() As Double
        Get
            KhacD = m_KhacD
        End Get
        Set(ByVal Value As Double)
            If m_KhacD_Change = False Then m_KhacD_Change = (m_KhacD <> Value)
            m_KhacD = Value
        End Set
    End Property
    Public Property NguoiDung() As Integer
        Get
            NguoiDung = m_NguoiDung
        End Get
        Set(ByVal Value As Integer)
            If m_NguoiDung_Change = False Then m_NguoiDung_Change = (m_NguoiDung <> Value)
            m_NguoiDung = Value
        End Set
    End Property
    Public Property CapDo() As Integer
        Get
            CapDo = m_CapDo
        End Get
        Set(ByVal Value As Integer)
            If m_CapDo_Change = False Then m_CapDo_Change = (m_CapDo <> Value)
            m_CapDo = Value
        End Set
    End Property
    Public Property TGTN() As Date
        Get
            TGTN = m_TGTN
        End Get
        Set(ByVal Value As Date)
            If m_TGTN_Change = False Then m_TGTN_Change = (m_TGTN <> Value)
            m_TGTN = Value
        End Set
    End Property
    ''' <summary>
    ''' Key is plain storage with no flag and no SQL role. Copy passes it through unchanged.
    ''' </summary>
    Public Overrides Property Key() As String
        Get
            Key = m_Key
        End Get

        Set(ByVal Value As String)
            m_Key = Value
        End Set
    End Property
    ''' <summary>
    ''' StyleSave has no change flag of its own. Copy assigns it through this setter, so a copied
    ''' value passes through the same branch below.
    ''' </summary>
    Public Overrides Property StyleSave() As enumStyleSave
        Get
            StyleSave = m_styleSave
        End Get
        Set(ByVal Value As enumStyleSave)
            ' Khi Insert hoac Update thi xem nhu la action Insert
            If m_styleSave = enumStyleSave.enStyleSave_New And Value = enumStyleSave.enStyleSave_Update Then
                m_styleSave = enumStyleSave.enStyleSave_Update
            Else
                ' Any combination other than the one tested above stores Value as given.
                m_styleSave = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Copy returns a new instance holding the same 41 values, the same change flags, the same
    ''' recorded old ID, the same StyleSave and the same Key. The new instance's constructor builds
    ''' its own table name list.
    ''' </summary>
    Public Overrides Function Copy() As PublicDefine.CObjectEx
        Dim clsTmp As New clsDATA_FOKhach
        With clsTmp
            ' These assignments go through the property setters, so on the fresh object they raise
            ' change flags wherever a value differs from the field default. The flag copies
            ' further down must come after them to overwrite those side effects.
            .ID = m_ID
            .Parent = m_Parent
            .TenKhach = m_TenKhach
            .NgaySinh = m_NgaySinh
            .GioiTInh = m_GioiTInh
            .QuocTich = m_QuocTich
            .SoHoChieu = m_SoHoChieu
            .NgayCap = m_NgayCap
            .SoVISA = m_SoVISA
            .NgayHetHanVS = m_NgayHetHanVS
            .THeTamTru = m_THeTamTru
            .SoNhapCanh = m_SoNhapCanh
            .NGayNhapCanh = m_NGayNhapCanh
            .NgayXuatCanh = m_NgayXuatCanh
            .CuaKHauVao = m_CuaKHauVao
            .MaSoChuyenBay = m_MaSoChuyenBay
            .MucDich = m_MucDich
            .CoQuan = m_CoQuan
            .DienThoai = m_DienThoai
            .DiaChiCQ = m_DiaChiCQ
            .SoPhong = m_SoPhong
            .LoaiPhong = m_LoaiPhong
            .LoaiTien = m_LoaiTien
            .GiaPhong = m_GiaPhong
            .TyGia = m_TyGia
            .DatCoc = m_DatCoc
            .GiamGia = m_GiamGia
            .GhiChu = m_GhiChu
            .NgayVao = m_NgayVao
            .NgayRa = m_NgayRa
            .Status = m_Status
            .FlagType = m_FlagType
            .ParentMe = m_ParentMe
            .TongChiPhi = m_TongChiPhi
            .DaTra = m_DaTra
            .ConNo = m_ConNo
            .KhacS = m_KhacS
            .KhacD = m_KhacD
            .NguoiDung = m_NguoiDung
            .CapDo = m_CapDo
            .TGTN = m_TGTN
            ' Copying the flags after the values makes the copy's sqlUpdate produce the same SET
            ' list as the original's. Moving these lines above the value assignments would let the
            ' setters turn extra flags on.
            .m_ID_Change = m_ID_Change
            ' m_ID_Old is private, but VB allows access to it on another instance of the same
            ' class. Copying it keeps the copy's UPDATE WHERE clause pointing at the same stored
            ' row.
            .m_ID_Old = m_ID_Old
            .m_Parent_Change = m_Parent_Change
            .m_TenKhach_Change = m_TenKhach_Change
            .m_NgaySinh_Change = m_NgaySinh_Change
            .m_GioiTInh_Change = m_GioiTInh_Change
            .m_QuocTich_Change = m_QuocTich_Change
            .m_SoHoChieu_Change = m_SoHoChieu_Change
            .m_NgayCap_Change = m_NgayCap_Change
            .m_SoVISA_Change = m_SoVISA_Change
            .m_NgayHetHanVS_Change = m_NgayHetHanVS_Change
            .m_THeTamTru_Change = m_THeTamTru_Change
            .m_SoNhapCanh_Change = m_SoNhapCanh_Change
            .m_NGayNhapCanh_Change = m_NGayNhapCanh_Change
            .m_NgayXuatCanh_Change = m_NgayXuatCanh_Change
            .m_CuaKHauVao_Change = m_CuaKHauVao_Change
            .m_MaSoChuyenBay_Change = m_MaSoChuyenBay_Change
            .m_MucDich_Change = m_MucDich_Change
            .m_CoQuan_Change = m_CoQuan_Change
            .m_DienThoai_Change = m_DienThoai_Change
            .m_DiaChiCQ_Change = m_DiaChiCQ_Change
            .m_SoPhong_Change = m_SoPhong_Change
            .m_LoaiPhong_Change = m_LoaiPhong_Change
            .m_LoaiTien_Change = m_LoaiTien_Change
            .m_GiaPhong_Change = m_GiaPhong_Change
            .m_TyGia_Change = m_TyGia_Change
            .m_DatCoc_Change = m_DatCoc_Change
            .m_GiamGia_Change = m_GiamGia_Change
            .m_GhiChu_Change = m_GhiChu_Change
            .m_NgayVao_Change = m_NgayVao_Change
            .m_NgayRa_Change = m_NgayRa_Change
            .m_Status_Change = m_Status_Change
            .m_FlagType_Change = m_FlagType_Change
            .m_ParentMe_Change = m_ParentMe_Change
            .m_TongChiPhi_Change = m_TongChiPhi_Change
            .m_DaTra_Change = m_DaTra_Change
            .m_ConNo_Change = m_ConNo_Change
            .m_KhacS_Change = m_KhacS_Change
            .m_KhacD_Change = m_KhacD_Change
            .m_NguoiDung_Change = m_NguoiDung_Change
            .m_CapDo_Change = m_CapDo_Change
            .m_TGTN_Change = m_TGTN_Change
            .StyleSave = m_styleSave
            .Key = m_Key
        End With
        ' The function result already holds the reference, so clearing clsTmp afterwards does not
        ' affect the returned object.
        Copy = clsTmp
        clsTmp = Nothing
    End Function

    ''' <summary>
    ''' Unlike Copy, this returns a blank instance: default values, all flags False and no old ID
    ''' recorded.
    ''' </summary>
    Public Overrides Function CreateObject() As PublicDefine.CObjectEx


        CreateObject = New clsDATA_FOKhach


    End Function

    Public Overrides Sub Paste(ByVal oPaste As PublicDefine.CObjectEx)

    End Sub

    ''' <summary>
    ''' Shorthand for SetDataChange(True). It marks every column changed, so the next sqlUpdate
    ''' writes all 41 columns.
    ''' </summary>
    Public Overrides Sub SetDataChange()
        SetDataChange(True)
    End Sub

    ''' <summary>
    ''' Resets the tracking baseline. It records the current ID in m_ID_Old and sets every flag to
    ''' Value. With False, only setter changes made afterwards reach sqlUpdate. With True, every
    ''' column is written.
    ''' </summary>
    Public Overrides Sub SetDataChange(ByVal Value As Boolean)
        ' The ID is recorded before the flags change. sqlUpdate later uses this recorded value in
        ' its WHERE clause whenever m_ID_Change is True.
        m_ID_Old = m_ID
        m_ID_Change = Value
        m_Parent_Change = Value
        m_TenKhach_Change = Value
        m_NgaySinh_Change = Value
        m_GioiTInh_Change = Value
        m_QuocTich_Change = Value
        m_SoHoChieu_Change = Value
        m_NgayCap_Change = Value
        m_SoVISA_Change = Value
        m_NgayHetHanVS_Change = Value
        m_THeTamTru_Change = Value
        m_SoNhapCanh_Change = Value
        m_NGayNhapCanh_Change = Value
        m_NgayXuatCanh_Change = Value
        m_CuaKHauVao_Change = Value
        m_MaSoChuyenBay_Change = Value
        m_MucDich_Change = Value
        m_CoQuan_Change = Value
        m_DienThoai_Change = Value
        m_DiaChiCQ_Change = Value
        m_SoPhong_Change = Value
        m_LoaiPhong_Change = Value
        m_LoaiTien_Change = Value
        m_GiaPhong_Change = Value
        m_TyGia_Change = Value
        m_DatCoc_Change = Value
        m_GiamGia_Change = Value
        m_GhiChu_Change = Value
        m_NgayVao_Change = Value
        m_NgayRa_Change = Value
        m_Status_Change = Value
        m_FlagType_Change = Value
        m_ParentMe_Change = Value
        m_TongChiPhi_Change = Value
        m_DaTra_Change = Value
        m_ConNo_Change = Value
        m_KhacS_Change = Value
        m_KhacD_Change = Value
        m_NguoiDung_Change = Value
        m_CapDo_Change = Value
        m_TGTN_Change = Value
    End Sub

    ''' <summary>
    ''' Builds a DELETE for the row whose ID equals the current m_ID. m_ID_Old is not consulted
    ''' here, so the current ID is what selects the row.
    ''' </summary>
    Public Overrides Function sqlDelete() As String
        Dim sql As String
        ' The With target is the DeclareTableList built in New. Its TableDATA_FOKhach member
        ' supplies the table name and the column names used in the SQL text.
        With TableDATA_FOKhach
            sql = "DELETE FROM " & .TableDATA_FOKhach.szNameTable & " WHERE " & .TableDATA_FOKhach.szID & " = " & m_ID
        End With
        sqlDelete = sql
    End Function

    ''' <summary>
    ''' Builds a full INSERT of all 41 columns regardless of change flags. Integers are concatenated
    ''' as-is. Strings go through cvtSQL_String, dates through cvt_Datetime and doubles through
    ''' cvtStdNumber before they are placed in the text.
    ''' </summary>
    Public Overrides Function sqlInsert() As String
        Dim sql As String
        With TableDATA_FOKhach
            ' The column list and the VALUES list are matched by position. A column added, removed
            ' or reordered in one list must be changed the same way in the other, or values land
            ' in the wrong columns.
            sql = " INSERT INTO " & .TableDATA_FOKhach.szNameTable & " (" & _
                    .TableDATA_FOKhach.szID & "," & .TableDATA_FOKhach.szParent & "," & .TableDATA_FOKhach.szTenKhach & "," & .TableDATA_FOKhach.szNgaySinh & "," & .TableDATA_FOKhach.szGioiTInh & "," & .TableDATA_FOKhach.szQuocTich & "," & .TableDATA_FOKhach.szSoHoChieu & "," & .TableDATA_FOKhach.szNgayCap & "," & .TableDATA_FOKhach.szSoVISA & "," & .TableDATA_FOKhach.szNgayHetHanVS & "," & .TableDATA_FOKhach.szTHeTamTru & "," & .TableDATA_FOKhach.szSoNhapCanh & "," & .TableDATA_FOKhach.szNGayNhapCanh & "," & .TableDATA_FOKhach.szNgayXuatCanh & "," & .TableDATA_FOKhach.szCuaKHauVao & "," & .TableDATA_FOKhach.szMaSoChuyenBay & "," & .TableDATA_FOKhach.szMucDich & "," & .TableDATA_FOKhach.szCoQuan & "," & .TableDATA_FOKhach.szDienThoai & "," & .TableDATA_FOKhach.szDiaChiCQ & "," & .TableDATA_FOKhach.szSoPhong & "," & .TableDATA_FOKhach.szLoaiPhong & "," & .TableDATA_FOKhach.szLoaiTien & "," & .TableDATA_FOKhach.szGiaPhong & "," & .TableDATA_FOKhach.szTyGia & "," & .TableDATA_FOKhach.szDatCoc & "," & .TableDATA_FOKhach.szGiamGia & "," & .TableDATA_FOKhach.szGhiChu & "," & .TableDATA_FOKhach.szNgayVao & "," & .TableDATA_FOKhach.szNgayRa & "," & .TableDATA_FOKhach.szStatus & "," & .TableDATA_FOKhach.szFlagType & "," & .TableDATA_FOKhach.szParentMe & "," & .TableDATA_FOKhach.szTongChiPhi & "," & .TableDATA_FOKhach.szDaTra & "," & .TableDATA_FOKhach.szConNo & "," & .TableDATA_FOKhach.szKhacS & "," & .TableDATA_FOKhach.szKhacD & "," & .TableDATA_FOKhach.szNguoiDung & "," & .TableDATA_FOKhach.szCapDo & "," & .TableDATA_FOKhach.szTGTN & ") VALUES (" & _
                    m_ID & "," & m_Parent & "," & cvtSQL_String(m_TenKhach) & "," & cvt_Datetime(m_NgaySinh) & "," & m_GioiTInh & "," & cvtSQL_String(m_QuocTich) & "," & cvtSQL_String(m_SoHoChieu) & "," & cvt_Datetime(m_NgayCap) & "," & cvtSQL_String(m_SoVISA) & "," & cvt_Datetime(m_NgayHetHanVS) & "," & cvtSQL_String(m_THeTamTru) & "," & cvtSQL_String(m_SoNhapCanh) & "," & cvt_Datetime(m_NGayNhapCanh) & "," & cvt_Datetime(m_NgayXuatCanh) & "," & cvtSQL_String(m_CuaKHauVao) & "," & cvtSQL_String(m_MaSoChuyenBay) & "," & cvtSQL_String(m_MucDich) & "," & cvtSQL_String(m_CoQuan) & "," & cvtSQL_String(m_DienThoai) & "," & cvtSQL_String(m_DiaChiCQ) & "," & m_SoPhong & "," & m_LoaiPhong & "," & m_LoaiTien & "," & cvtStdNumber(m_GiaPhong) & "," & cvtStdNumber(m_TyGia) & "," & cvtStdNumber(m_DatCoc) & "," & cvtStdNumber(m_GiamGia) & "," & cvtSQL_String(m_GhiChu) & "," & cvt_Datetime(m_NgayVao) & "," & cvt_Datetime(m_NgayRa) & "," & m_Status & "," & m_FlagType & "," & m_ParentMe & "," & cvtStdNumber(m_TongChiPhi) & "," & cvtStdNumber(m_DaTra) & "," & cvtStdNumber(m_ConNo) & "," & cvtSQL_String(m_KhacS) & "," & cvtStdNumber(m_KhacD) & "," & m_NguoiDung & "," & m_CapDo & "," & cvt_Datetime(m_TGTN) & ")"
        End With
        sqlInsert = sql
    End Function

    ''' <summary>
    ''' Builds an UPDATE that sets only the columns whose flags are True. If no flag is set, sql is
    ''' never assigned and the function returns Nothing, which VB string comparison treats as equal
    ''' to "".
    ''' </summary>
    Public Overrides Function sqlUpdate() As String
        Dim sql As String
        ' This guard is what keeps an unchanged object from producing an UPDATE with an empty SET
        ' list.
        If m_ID_Change Or m_Parent_Change Or m_TenKhach_Change Or m_NgaySinh_Change Or m_GioiTInh_Change Or m_QuocTich_Change Or m_SoHoChieu_Change Or m_NgayCap_Change Or m_SoVISA_Change Or m_NgayHetHanVS_Change Or m_THeTamTru_Change Or m_SoNhapCanh_Change Or m_NGayNhapCanh_Change Or m_NgayXuatCanh_Change Or m_CuaKHauVao_Change Or m_MaSoChuyenBay_Change Or m_MucDich_Change Or m_CoQuan_Change Or m_DienThoai_Change Or m_DiaChiCQ_Change Or m_SoPhong_Change Or m_LoaiPhong_Change Or m_LoaiTien_Change Or m_GiaPhong_Change Or m_TyGia_Change Or m_DatCoc_Change Or m_GiamGia_Change Or m_GhiChu_Change Or m_NgayVao_Change Or m_NgayRa_Change Or m_Status_Change Or m_FlagType_Change Or m_ParentMe_Change Or m_TongChiPhi_Change Or m_DaTra_Change Or m_ConNo_Change Or m_KhacS_Change Or m_KhacD_Change Or m_NguoiDung_Change Or m_CapDo_Change Or m_TGTN_Change Then
            sql = "UPDATE " & TableDATA_FOKhach.TableDATA_FOKhach.szNameTable & " SET "
            With TableDATA_FOKhach
                ' Each flagged column adds "name = value," in declaration order, with values
                ' converted the same way as in sqlInsert. For example, if only TenKhach changed on
                ' row 7, the result is "UPDATE <table> SET <TenKhach column> = <converted name>
                ' WHERE <ID column> = 7".
                If m_ID_Change = True Then sql = sql & .TableDATA_FOKhach.szID & " = " & m_ID & ","
                If m_Parent_Change = True Then sql = sql & .TableDATA_FOKhach.szParent & " = " & m_Parent & ","
                If m_TenKhach_Change = True Then sql = sql & .TableDATA_FOKhach.szTenKhach & " = " & cvtSQL_String(m_TenKhach) & ","
                If m_NgaySinh_Change = True Then sql = sql & .TableDATA_FOKhach.szNgaySinh & " = " & cvt_Datetime(m_NgaySinh) & ","
                If m_GioiTInh_Change = True Then sql = sql & .TableDATA_FOKhach.szGioiTInh & " = " & m_GioiTInh & ","
                If m_QuocTich_Change = True Then sql = sql & .TableDATA_FOKhach.szQuocTich & " = " & cvtSQL_String(m_QuocTich) & ","
                If m_SoHoChieu_Change = True Then sql = sql & .TableDATA_FOKhach.szSoHoChieu & " = " & cvtSQL_String(m_SoHoChieu) & ","
                If m_NgayCap_Change = True Then sql = sql & .TableDATA_FOKhach.szNgayCap & " = " & cvt_Datetime(m_NgayCap) & ","
                If m_SoVISA_Change = True Then sql = sql & .TableDATA_FOKhach.szSoVISA & " = " & cvtSQL_String(m_SoVISA) & ","
                If m_NgayHetHanVS_Change = True Then sql = sql & .TableDATA_FOKhach.szNgayHetHanVS & " = " & cvt_Datetime(m_NgayHetHanVS) & ","
                If m_THeTamTru_Change = True Then sql = sql & .TableDATA_FOKhach.szTHeTamTru & " = " & cvtSQL_String(m_THeTamTru) & ","
                If m_SoNhapCanh_Change = True Then sql = sql & .TableDATA_FOKhach.szSoNhapCanh & " = " & cvtSQL_String(m_SoNhapCanh) & ","
                If m_NGayNhapCanh_Change = True Then sql = sql & .TableDATA_FOKhach.szNGayNhapCanh & " = " & cvt_Datetime(m_NGayNhapCanh) & ","
                If m_NgayXuatCanh_Change = True Then sql = sql & .TableDATA_FOKhach.szNgayXuatCanh & " = " & cvt_Datetime(m_NgayXuatCanh) & ","
                If m_CuaKHauVao_Change = True Then sql = sql & .TableDATA_FOKhach.szCuaKHauVao & " = " & cvtSQL_String(m_CuaKHauVao) & ","
                If m_MaSoChuyenBay_Change = True Then sql = sql & .TableDATA_FOKhach.szMaSoChuyenBay & " = " & cvtSQL_String(m_MaSoChuyenBay) & ","
                If m_MucDich_Change = True Then sql = sql & .TableDATA_FOKhach.szMucDich & " = " & cvtSQL_String(m_MucDich) & ","
                If m_CoQuan_Change = True Then sql = sql & .TableDATA_FOKhach.szCoQuan & " = " & cvtSQL_String(m_CoQuan) & ","
                If m_DienThoai_Change = True Then sql = sql & .TableDATA_FOKhach.szDienThoai & " = " & cvtSQL_String(m_DienThoai) & ","
                If m_DiaChiCQ_Change = True Then sql = sql & .TableDATA_FOKhach.szDiaChiCQ & " = " & cvtSQL_String(m_DiaChiCQ) & ","
                If m_SoPhong_Change = True Then sql = sql & .TableDATA_FOKhach.szSoPhong & " = " & m_SoPhong & ","
                If m_LoaiPhong_Change = True Then sql = sql & .TableDATA_FOKhach.szLoaiPhong & " = " & m_LoaiPhong & ","
                If m_LoaiTien_Change = True Then sql = sql & .TableDATA_FOKhach.szLoaiTien & " = " & m_LoaiTien & ","
                If m_GiaPhong_Change = True Then sql = sql & .TableDATA_FOKhach.szGiaPhong & " = " & cvtStdNumber(m_GiaPhong) & ","
                If m_TyGia_Change = True Then sql = sql & .TableDATA_FOKhach.szTyGia & " = " & cvtStdNumber(m_TyGia) & ","
                If m_DatCoc_Change = True Then sql = sql & .TableDATA_FOKhach.szDatCoc & " = " & cvtStdNumber(m_DatCoc) & ","
                If m_GiamGia_Change = True Then sql = sql & .TableDATA_FOKhach.szGiamGia & " = " & cvtStdNumber(m_GiamGia) & ","
                If m_GhiChu_Change = True Then sql = sql & .TableDATA_FOKhach.szGhiChu & " = " & cvtSQL_String(m_GhiChu) & ","
                If m_NgayVao_Change = True Then sql = sql & .TableDATA_FOKhach.szNgayVao & " = " & cvt_Datetime(m_NgayVao) & ","
                If m_NgayRa_Change = True Then sql = sql & .TableDATA_FOKhach.szNgayRa & " = " & cvt_Datetime(m_NgayRa) & ","
                If m_Status_Change = True Then sql = sql & .TableDATA_FOKhach.szStatus & " = " & m_Status & ","
                If m_FlagType_Change = True Then sql = sql & .TableDATA_FOKhach.szFlagType & " = " & m_FlagType & ","
                If m_ParentMe_Change = True Then sql = sql & .TableDATA_FOKhach.szParentMe & " = " & m_ParentMe & ","
                If m_TongChiPhi_Change = True Then sql = sql & .TableDATA_FOKhach.szTongChiPhi & " = " & cvtStdNumber(m_TongChiPhi) & ","
                If m_DaTra_Change = True Then sql = sql & .TableDATA_FOKhach.szDaTra & " = " & cvtStdNumber(m_DaTra) & ","
                If m_ConNo_Change = True Then sql = sql & .TableDATA_FOKhach.szConNo & " = " & cvtStdNumber(m_ConNo) & ","
                If m_KhacS_Change = True Then sql = sql & .TableDATA_FOKhach.szKhacS & " = " & cvtSQL_String(m_KhacS) & ","
                If m_KhacD_Change = True Then sql = sql & .TableDATA_FOKhach.szKhacD & " = " & cvtStdNumber(m_KhacD) & ","
                If m_NguoiDung_Change = True Then sql = sql & .TableDATA_FOKhach.szNguoiDung & " = " & m_NguoiDung & ","
                If m_CapDo_Change = True Then sql = sql & .TableDATA_FOKhach.szCapDo & " = " & m_CapDo & ","
                If m_TGTN_Change = True Then sql = sql & .TableDATA_FOKhach.szTGTN & " = " & cvt_Datetime(m_TGTN) & ","
                ' Inside the guard at least one clause was added, so sql always ends with a comma
                ' here. Removing this step would leave a comma before WHERE.
                If Len(sql) > 0 Then sql = Left(sql, Len(sql) - 1)
                ' The row is matched by the ID it was stored under, even when m_ID was changed.
                sql = sql & " WHERE " & .TableDATA_FOKhach.szID & " = " & IIf(m_ID_Change, m_ID_Old, m_ID)
            End With
        End If
        ' The result is either a complete UPDATE statement or Nothing, as described above.
        sqlUpdate = sql
    End Function

    ''' <summary>
    ''' Returns a SELECT of all 41 columns with no WHERE clause, so it reads every row of the table.
    ''' The column order matches sqlInsert. Unlike the other sql methods, it does not override a
    ''' base member.
    ''' </summary>
    Function sqlSelect() As String
        Dim sql As String
        With TableDATA_FOKhach
            sql = " SELECT " & _
                    .TableDATA_FOKhach.szID & "," & .TableDATA_FOKhach.szParent & "," & .TableDATA_FOKhach.szTenKhach & "," & .TableDATA_FOKhach.szNgaySinh & "," & .TableDATA_FOKhach.szGioiTInh & "," & .TableDATA_FOKhach.szQuocTich & "," & .TableDATA_FOKhach.szSoHoChieu & "," & .TableDATA_FOKhach.szNgayCap & "," & .TableDATA_FOKhach.szSoVISA & "," & .TableDATA_FOKhach.szNgayHetHanVS & "," & .TableDATA_FOKhach.szTHeTamTru & "," & .TableDATA_FOKhach.szSoNhapCanh & "," & .TableDATA_FOKhach.szNGayNhapCanh & "," & .TableDATA_FOKhach.szNgayXuatCanh & "," & .TableDATA_FOKhach.szCuaKHauVao & "," & .TableDATA_FOKhach.szMaSoChuyenBay & "," & .TableDATA_FOKhach.szMucDich & "," & .TableDATA_FOKhach.szCoQuan & "," & .TableDATA_FOKhach.szDienThoai & "," & .TableDATA_FOKhach.szDiaChiCQ & "," & .TableDATA_FOKhach.szSoPhong & "," & .TableDATA_FOKhach.szLoaiPhong & "," & .TableDATA_FOKhach.szLoaiTien & "," & .TableDATA_FOKhach.szGiaPhong & "," & .TableDATA_FOKhach.szTyGia & "," & .TableDATA_FOKhach.szDatCoc & "," & .TableDATA_FOKhach.szGiamGia & "," & .TableDATA_FOKhach.szGhiChu & "," & .TableDATA_FOKhach.szNgayVao & "," & .TableDATA_FOKhach.szNgayRa & "," & .TableDATA_FOKhach.szStatus & "," & .TableDATA_FOKhach.szFlagType & "," & .TableDATA_FOKhach.szParentMe & "," & .TableDATA_FOKhach.szTongChiPhi & "," & .TableDATA_FOKhach.szDaTra & "," & .TableDATA_FOKhach.szConNo & "," & .TableDATA_FOKhach.szKhacS & "," & .TableDATA_FOKhach.szKhacD & "," & .TableDATA_FOKhach.szNguoiDung & "," & .TableDATA_FOKhach.szCapDo & "," & .TableDATA_FOKhach.szTGTN & " FROM  " & .TableDATA_FOKhach.szNameTable
        End With
        sqlSelect = sql
    End Function

#End Region
#End Region
    ''' <summary>
    ''' Every sql method reads the table and column names through TableDATA_FOKhach, so that object
    ''' is created and its names declared here, before any SQL can be built.
    ''' </summary>
    Public Sub New()
        TableDATA_FOKhach = New DeclareTableList

        ' The DeclareTable call must follow creation of the list; the names read by the sql
        ' methods come from this object after the call.
        TableDATA_FOKhach.DeclareTable()
    End Sub
    ''' <summary>
    ''' A public field holding the name list. It is not copied by Copy, and each instance builds its
    ''' own in New.
    ''' </summary>
    Public TableDATA_FOKhach As DeclareTableList
    ''' <summary>
    ''' FlagLive is derived from StyleSave. Assigning it has no effect because the setter is empty.
    ''' </summary>
    Public Overrides Property FlagLive() As Boolean
        Get
            ' Returns True for every StyleSave value except enStyleSave_Update.
            FlagLive = ((m_styleSave <> enumStyleSave.enStyleSave_Update) And (m_styleSave <> enumStyleSave.enStyleSave_Update))
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

End Class
