' Declares record layouts for the front-office tables: groups, folios and guests, plus currency
' and room-price lookup lists. Each structure pairs the table name in szNameTable with one String
' per column value. Dates, counts, prices and flags are therefore all held as text. The folio
' layout is reached from the check-out code as oDataFolio.TableDATA_FOFolio. Its szNameTable and
' szID are passed with the connection to getMax_ID, which gives the highest existing folio ID
' before new folio rows are numbered.
Option Strict Off
Option Explicit On 

Imports System.Data.SqlClient
''' <summary>
''' Group record: szNgayVao and szNgayRa bound the group's stay, and szSoPhong and szSoLuongPhong
''' describe its rooms, all as strings.
''' </summary>
Public Structure typeTableDATA_FODoan
    Dim szNameTable As String
    Dim szID As String
    Dim szParent As String
    Dim szTenDoan As String
    Dim szSoGPDuLich As String
    Dim szSoLUongKhach As String
    Dim szSoLuongPhong As String
    Dim szDenTu As String
    Dim szNgayVao As String
    Dim szNgayRa As String
    Dim szLoaiKhach As String
    Dim szTruongDoan As String
    Dim szSoDT As String
    Dim szNguoiDung As String
    Dim szCapDo As String
    Dim szTGTN As String
    Dim szStatus As String
    Dim szFlagType As String
    Dim szGhiChu As String
    Dim szSoPhong As String
End Structure

''' <summary>
''' Folio line layout: szSoLuong times szDonGia gives szThanhTien for each charge, all kept as text.
''' </summary>
Public Structure typeTableDATA_FOFolio
    Dim szNameTable As String
    Dim szID As String
    Dim szParent As String
    Dim szIDKhach As String
    Dim szSoPhong As String
    Dim szDienGiai As String
    Dim szIDKhach1 As String
    Dim szSoLuong As String
    Dim szDonGia As String
    Dim szThanhTien As String
    Dim szStatus As String
    Dim szFlagType As String
    Dim szParentMe As String
    Dim szNguoiDung As String
    Dim szCapDo As String
    Dim szTGTN As String
    Dim szNGayVao As String
    Dim szNgayRa As String
End Structure

''' <summary>
''' Guest record, the largest layout, combining identity and travel papers, room and price, and
''' running balance fields (szTongChiPhi, szDaTra, szConNo).
''' </summary>
Public Structure typeTableDATA_FOKhach
    Dim szNameTable As String   ' ten bảng dữ liệu
    Dim szID As String          ' ID 
    Dim szParent As String      ' ID để gắn quan hệ cha con
    Dim szTenKhach As String
    Dim szNgaySinh As String
    Dim szGioiTInh As String
    Dim szQuocTich As String
    Dim szSoHoChieu As String
    Dim szNgayCap As String
    Dim szSoVISA As String
    Dim szNgayHetHanVS As String
    Dim szTHeTamTru As String
    Dim szSoNhapCanh As String
    Dim szNGayNhapCanh As String
    Dim szNgayXuatCanh As String
    Dim szCuaKHauVao As String
    Dim szMaSoChuyenBay As String
    Dim szMucDich As String
    Dim szCoQuan As String
    Dim szDienThoai As String
    Dim szDiaChiCQ As String
    Dim szSoPhong As String
    Dim szLoaiPhong As String
    Dim szLoaiTien As String
    Dim szGiaPhong As String
    Dim szTyGia As String
    Dim szDatCoc As String
    Dim szGiamGia As String
    Dim szGhiChu As String
    Dim szNgayVao As String
    Dim szNgayRa As String
    Dim szStatus As String
    Dim szFlagType As String
    Dim szParentMe As String
    Dim szTongChiPhi As String
    Dim szDaTra As String
    Dim szConNo As String
    Dim szKhacS As String
    Dim szKhacD As String
    Dim szNguoiDung As String
    Dim szCapDo As String
    Dim szTGTN As String
End Structure

Public Structure typeTableDMUC_CHDonViTienTe
    Dim szNameTable As String
    Dim szID As String
    Dim szTen As String
End Structure

''' <summary>
''' Each room type keeps two separate price strings, one in VND and one in USD, rather than one
''' price plus a rate.
''' </summary>
Public Structure typeTableDMUC_CHGiaPhong
    Dim szNameTable As String
    Dim szID As String
    Dim szLoaiPhong As String
    Dim szGiaVND As String
    Dim szGiaUSD As String
End Structure
