-- Database of the suite (T-SQL): the tables and the stored procedures the parts call.

-- Customers (KhachHang1)
CREATE TABLE DMUC_CHKhachHang (
    ID int IDENTITY(1,1) PRIMARY KEY,
    GeoCode int,
    Ma nvarchar(50),
    Ten nvarchar(255),
    DiaChi int,
    DiaChiText nvarchar(255),
    GiamDoc nvarchar(100),
    DienThoai nvarchar(50),
    Fax nvarchar(50),
    TaiKhoan nvarchar(100),
    MaSoThue nvarchar(50),
    KeToanTruong nvarchar(100),
    NguoiGiaoDich nvarchar(100),
    WebSite nvarchar(100),
    Email nvarchar(100),
    GhiChu nvarchar(255),
    Store1 nvarchar(255),
    Store2 nvarchar(255),
    Store3 int,
    Store4 float,
    FlagType int,
    NguoiDung int,
    CapDo int,
    TGTN datetime
)
GO

CREATE PROCEDURE DMUC_CHKhachHang_Load @mvarID int AS
SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4, FlagType, NguoiDung, CapDo, TGTN FROM DMUC_CHKhachHang WHERE ID = @mvarID;
GO

CREATE PROCEDURE DMUC_CHKhachHang_Load_All AS
SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4, FlagType, NguoiDung, CapDo, TGTN FROM DMUC_CHKhachHang ORDER BY Ma;
GO

CREATE PROCEDURE DMUC_CHKhachHang_Load_ByMa @mvarMa nvarchar(50) AS
SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4, FlagType, NguoiDung, CapDo, TGTN FROM DMUC_CHKhachHang WHERE Ma = @mvarMa;
GO

CREATE PROCEDURE DMUC_CHKhachHang_Load_LikeMa @mvarMa nvarchar(50) AS
SELECT ID, GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4, FlagType, NguoiDung, CapDo, TGTN FROM DMUC_CHKhachHang WHERE Ma LIKE @mvarMa ORDER BY Ma;
GO

CREATE PROCEDURE DMUC_CHKhachHang_Insert @mvarID int OUTPUT,
    @mvarGeoCode int,
    @mvarMa nvarchar(50),
    @mvarTen nvarchar(255),
    @mvarDiaChi int,
    @mvarDiaChiText nvarchar(255),
    @mvarGiamDoc nvarchar(100),
    @mvarDienThoai nvarchar(50),
    @mvarFax nvarchar(50),
    @mvarTaiKhoan nvarchar(100),
    @mvarMaSoThue nvarchar(50),
    @mvarKeToanTruong nvarchar(100),
    @mvarNguoiGiaoDich nvarchar(100),
    @mvarWebSite nvarchar(100),
    @mvarEmail nvarchar(100),
    @mvarGhiChu nvarchar(255),
    @mvarStore1 nvarchar(255),
    @mvarStore2 nvarchar(255),
    @mvarStore3 int,
    @mvarStore4 float,
    @mvarFlagType int,
    @mvarNguoiDung int,
    @mvarCapDo int,
    @mvarTGTN datetime AS
INSERT INTO DMUC_CHKhachHang (GeoCode, Ma, Ten, DiaChi, DiaChiText, GiamDoc, DienThoai, Fax, TaiKhoan, MaSoThue, KeToanTruong, NguoiGiaoDich, WebSite, Email, GhiChu, Store1, Store2, Store3, Store4, FlagType, NguoiDung, CapDo, TGTN)
VALUES (@mvarGeoCode, @mvarMa, @mvarTen, @mvarDiaChi, @mvarDiaChiText, @mvarGiamDoc, @mvarDienThoai, @mvarFax, @mvarTaiKhoan, @mvarMaSoThue, @mvarKeToanTruong, @mvarNguoiGiaoDich, @mvarWebSite, @mvarEmail, @mvarGhiChu, @mvarStore1, @mvarStore2, @mvarStore3, @mvarStore4, @mvarFlagType, @mvarNguoiDung, @mvarCapDo, @mvarTGTN);
SET @mvarID = @@IDENTITY;
GO

CREATE PROCEDURE DMUC_CHKhachHang_Update @mvarID int,
    @mvarGeoCode int,
    @mvarMa nvarchar(50),
    @mvarTen nvarchar(255),
    @mvarDiaChi int,
    @mvarDiaChiText nvarchar(255),
    @mvarGiamDoc nvarchar(100),
    @mvarDienThoai nvarchar(50),
    @mvarFax nvarchar(50),
    @mvarTaiKhoan nvarchar(100),
    @mvarMaSoThue nvarchar(50),
    @mvarKeToanTruong nvarchar(100),
    @mvarNguoiGiaoDich nvarchar(100),
    @mvarWebSite nvarchar(100),
    @mvarEmail nvarchar(100),
    @mvarGhiChu nvarchar(255),
    @mvarStore1 nvarchar(255),
    @mvarStore2 nvarchar(255),
    @mvarStore3 int,
    @mvarStore4 float,
    @mvarFlagType int,
    @mvarNguoiDung int,
    @mvarCapDo int,
    @mvarTGTN datetime AS
UPDATE DMUC_CHKhachHang SET GeoCode = @mvarGeoCode, Ma = @mvarMa, Ten = @mvarTen, DiaChi = @mvarDiaChi, DiaChiText = @mvarDiaChiText, GiamDoc = @mvarGiamDoc, DienThoai = @mvarDienThoai, Fax = @mvarFax, TaiKhoan = @mvarTaiKhoan, MaSoThue = @mvarMaSoThue, KeToanTruong = @mvarKeToanTruong, NguoiGiaoDich = @mvarNguoiGiaoDich, WebSite = @mvarWebSite, Email = @mvarEmail, GhiChu = @mvarGhiChu, Store1 = @mvarStore1, Store2 = @mvarStore2, Store3 = @mvarStore3, Store4 = @mvarStore4, FlagType = @mvarFlagType, NguoiDung = @mvarNguoiDung, CapDo = @mvarCapDo, TGTN = @mvarTGTN
WHERE ID = @mvarID;
GO

CREATE PROCEDURE DMUC_CHKhachHang_Delete @mvarID int AS
DELETE FROM DMUC_CHKhachHang WHERE ID = @mvarID;
GO

CREATE PROCEDURE DMUC_CHKhachHang_Delete_ByParent @mvarGeoCode int AS
DELETE FROM DMUC_CHKhachHang WHERE GeoCode = @mvarGeoCode;
GO

-- Small front office (SmallFO)
CREATE TABLE DATA_FODoan (
    ID int PRIMARY KEY,
    Parent int,
    TenDoan nvarchar(100),
    SoGPDuLich nvarchar(50),
    SoLUongKhach int,
    SoLuongPhong int,
    DenTu nvarchar(100),
    NGayVao datetime,
    NGayRa datetime,
    LoaiKhach int,
    TruongDoan nvarchar(100),
    SoDT nvarchar(50),
    NguoiDung int,
    CapDo int,
    TGTN datetime,
    Status int,
    FlagType int,
    GhiChu nvarchar(255),
    SoPhong nvarchar(255)
)
GO

CREATE TABLE DATA_FOKhach (
    ID int PRIMARY KEY,
    Parent int REFERENCES DATA_FODoan (ID) ON DELETE CASCADE,
    TenKhach nvarchar(100),
    NgaySinh datetime,
    GioiTInh int,
    QuocTich nvarchar(50),
    SoHoChieu nvarchar(50),
    NgayCap datetime,
    SoVISA nvarchar(50),
    NgayHetHanVS datetime,
    THeTamTru nvarchar(50),
    SoNhapCanh nvarchar(50),
    NGayNhapCanh datetime,
    NgayXuatCanh datetime,
    CuaKHauVao nvarchar(50),
    MaSoChuyenBay nvarchar(50),
    MucDich nvarchar(100),
    CoQuan nvarchar(100),
    DienThoai nvarchar(50),
    DiaChiCQ nvarchar(255),
    SoPhong int,
    LoaiPhong int,
    LoaiTien int,
    GiaPhong float,
    TyGia float,
    DatCoc float,
    GiamGia float,
    GhiChu nvarchar(255),
    NgayVao datetime,
    NgayRa datetime,
    Status int,
    FlagType int,
    ParentMe int,
    TongChiPhi float,
    DaTra float,
    ConNo float,
    KhacS nvarchar(255),
    KhacD float,
    NguoiDung int,
    CapDo int,
    TGTN datetime
)
GO

CREATE TABLE DATA_FOFolio (
    ID int PRIMARY KEY,
    Parent int,
    IDKhach int,
    SoPhong nvarchar(20),
    DienGiai nvarchar(255),
    IDKhach1 int,
    SoLuong float,
    DonGia float,
    ThanhTien float,
    Status int,
    FlagType int,
    ParentMe int,
    NguoiDung int,
    CapDo int,
    TGTN datetime,
    NGayVao datetime,
    NgayRa datetime
)
GO

CREATE TABLE DMUC_CHDonViTienTe (
    ID int PRIMARY KEY,
    Ten nvarchar(50)
)
GO

CREATE TABLE DMUC_CHGiaPhong (
    ID int PRIMARY KEY,
    LoaiPhong int,
    GiaVND float,
    GiaUSD float
)
GO

-- Catalogs of the maker's data library (BLData60): rows read as BLIndex (ID, Ten) or
-- BLMaTenParent (ID, Ma, Ten)
CREATE TABLE DMUC_CHFlagType (ID int IDENTITY(1,1) PRIMARY KEY, Ten nvarchar(100))
GO
CREATE PROCEDURE DMUC_CHFlagType_Load @mvarID int AS
SELECT ID, Ten FROM DMUC_CHFlagType WHERE ID = @mvarID;
GO
CREATE PROCEDURE DMUC_CHFlagType_Load_All AS
SELECT ID, Ten FROM DMUC_CHFlagType ORDER BY ID;
GO

CREATE TABLE DMUC_CHDiaChi (ID int IDENTITY(1,1) PRIMARY KEY, Ten nvarchar(255))
GO
CREATE PROCEDURE DMUC_CHDiaChi_Load @mvarID int AS
SELECT ID, Ten FROM DMUC_CHDiaChi WHERE ID = @mvarID;
GO

CREATE TABLE DMUC_FOGuestType (ID int IDENTITY(1,1) PRIMARY KEY, Ten nvarchar(100))
GO
CREATE PROCEDURE DMUC_FOGuestType_Load @mvarID int AS
SELECT ID, Ten FROM DMUC_FOGuestType WHERE ID = @mvarID;
GO
CREATE PROCEDURE DMUC_FOGuestType_Load_All AS
SELECT ID, Ten FROM DMUC_FOGuestType ORDER BY ID;
GO

CREATE TABLE DMUC_CHGioiTinh (ID int IDENTITY(1,1) PRIMARY KEY, Ten nvarchar(50))
GO
CREATE PROCEDURE DMUC_CHGioiTinh_Load_All AS
SELECT ID, Ten FROM DMUC_CHGioiTinh ORDER BY ID;
GO

CREATE TABLE DMUC_FOLoaiPhong (ID int IDENTITY(1,1) PRIMARY KEY, Ma nvarchar(20), Ten nvarchar(100))
GO
CREATE PROCEDURE DMUC_FOLoaiPhong_Load_All AS
SELECT ID, Ma, Ten FROM DMUC_FOLoaiPhong ORDER BY ID;
GO

CREATE TABLE DMUC_CHNhomHang (ID int IDENTITY(1,1) PRIMARY KEY, Ma nvarchar(20), Ten nvarchar(100))
GO
CREATE PROCEDURE DMUC_CHNhomHang_Load_All AS
SELECT ID, Ma, Ten FROM DMUC_CHNhomHang ORDER BY Ma;
GO
CREATE PROCEDURE DMUC_CHNhomHang_Load_ByMa @mvarMa nvarchar(20) AS
SELECT ID, Ma, Ten FROM DMUC_CHNhomHang WHERE Ma = @mvarMa;
GO

-- Users, their rights and the action log (ZENLETEC_SECURYTY05, BSHotelSercurity)
CREATE TABLE SYS_NguoiDung (ID int IDENTITY(1,1) PRIMARY KEY, UserName nvarchar(50))
GO
CREATE TABLE SYS_NguoiDungQuyen (NguoiDung int, Quyen int)
GO
CREATE PROCEDURE SYS_NguoiDung_Load @mvarID int AS
SELECT ID, UserName FROM SYS_NguoiDung WHERE ID = @mvarID;
GO
CREATE PROCEDURE SYS_NguoiDung_CheckRight @mvarID int, @mvarQuyen int AS
SELECT Quyen FROM SYS_NguoiDungQuyen WHERE NguoiDung = @mvarID AND Quyen = @mvarQuyen;
GO

CREATE TABLE SYS_TheoDoiHanhDong (ID int IDENTITY(1,1) PRIMARY KEY, Parent int, ObjectID int, ActionID int, TableID int, NgayThang datetime)
GO
CREATE PROCEDURE SYS_TheoDoiHanhDong_Insert @mvarID int OUTPUT, @mvarParent int, @mvarObjectID int, @mvarActionID int, @mvarTableID int, @mvarNgayThang datetime AS
INSERT INTO SYS_TheoDoiHanhDong (Parent, ObjectID, ActionID, TableID, NgayThang) VALUES (@mvarParent, @mvarObjectID, @mvarActionID, @mvarTableID, @mvarNgayThang);
SET @mvarID = @@IDENTITY;
GO

-- Goods and services (BLKVatTu60) and the norm lines of dishes (BLDinhMucMonAn)
CREATE TABLE DMUC_CHHangHoaDichVu (ID int IDENTITY(1,1) PRIMARY KEY, Ma nvarchar(20), Ten nvarchar(100), DonGia float, NhomHang int)
GO
CREATE PROCEDURE DMUC_CHHangHoaDichVu_Load_All AS
SELECT h.ID, h.Ma, h.Ten, h.DonGia, n.ID, n.Ma, n.Ten FROM DMUC_CHHangHoaDichVu h LEFT JOIN DMUC_CHNhomHang n ON n.ID = h.NhomHang ORDER BY h.Ma;
GO
CREATE PROCEDURE DMUC_CHHangHoaDichVu_Insert @mvarID int OUTPUT, @mvarMa nvarchar(20), @mvarTen nvarchar(100), @mvarDonGia float, @mvarNhomHang int AS
INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia, NhomHang) VALUES (@mvarMa, @mvarTen, @mvarDonGia, @mvarNhomHang);
SET @mvarID = @@IDENTITY;
GO
CREATE PROCEDURE DMUC_CHHangHoaDichVu_Update @mvarID int, @mvarMa nvarchar(20), @mvarTen nvarchar(100), @mvarDonGia float, @mvarNhomHang int AS
UPDATE DMUC_CHHangHoaDichVu SET Ma = @mvarMa, Ten = @mvarTen, DonGia = @mvarDonGia, NhomHang = @mvarNhomHang WHERE ID = @mvarID;
GO

CREATE TABLE DMUC_CHDinhMucSanPham (ID int IDENTITY(1,1) PRIMARY KEY, Parent int, HangHoa int, SoLuong float, DonGia float, ThanhTien float, GhiChu nvarchar(255), NguoiDung int, NguoiDung2 int)
GO
CREATE PROCEDURE DMUC_CHDinhMucSanPham_Insert @mvarID int OUTPUT, @mvarParent int, @mvarHangHoa int, @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarNguoiDung2 int AS
INSERT INTO DMUC_CHDinhMucSanPham (Parent, HangHoa, SoLuong, DonGia, ThanhTien, GhiChu, NguoiDung, NguoiDung2) VALUES (@mvarParent, @mvarHangHoa, @mvarSoLuong, @mvarDonGia, @mvarThanhTien, @mvarGhiChu, @mvarNguoiDung, @mvarNguoiDung2);
SET @mvarID = @@IDENTITY;
GO
CREATE PROCEDURE DMUC_CHDinhMucSanPham_Update @mvarID int, @mvarParent int, @mvarHangHoa int, @mvarSoLuong float, @mvarDonGia float, @mvarThanhTien float, @mvarGhiChu nvarchar(255), @mvarNguoiDung int, @mvarNguoiDung2 int AS
UPDATE DMUC_CHDinhMucSanPham SET Parent = @mvarParent, HangHoa = @mvarHangHoa, SoLuong = @mvarSoLuong, DonGia = @mvarDonGia, ThanhTien = @mvarThanhTien, GhiChu = @mvarGhiChu, NguoiDung = @mvarNguoiDung, NguoiDung2 = @mvarNguoiDung2 WHERE ID = @mvarID;
GO

-- The hotel's rooms (BLFOPhong05)
CREATE TABLE DMUC_FOPhong (ID int IDENTITY(1,1) PRIMARY KEY, So nvarchar(10))
GO
CREATE PROCEDURE DMUC_FOPhong_Load_All AS
SELECT So FROM DMUC_FOPhong ORDER BY So;
GO
