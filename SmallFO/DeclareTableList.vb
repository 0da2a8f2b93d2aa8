' Holds the physical table and column names for five database tables (room prices, currencies,
' groups, guests and folio lines) in public record fields, and DeclareTable fills them in. Query
' builders such as the guest collection's sqlSelects and the SaveDetail routine read their SQL
' names from here. DeclareTable therefore has to run on a new instance before any SQL is built
' from it, and the consumers shown call it right after construction. Renaming a column in the
' database means changing only the string assigned here, since the field names used by the rest of
' the code stay the same.
Option Strict On
Option Explicit On 
Imports BLData60
Imports BLKVT60
Imports BLFOPhong05
Public Class DeclareTableList

    ''' <summary>
    ''' Each field is a record of name strings, one per column plus szNameTable for the table
    ''' itself, and holds no names until DeclareTable assigns them.
    ''' </summary>
    Public TableDATA_FODoan As typeTableDATA_FODoan
    Public TableDATA_FOKhach As typeTableDATA_FOKhach
    Public TableDMUC_CHDonViTienTe As typeTableDMUC_CHDonViTienTe
    Public TableDMUC_CHGiaPhong As typeTableDMUC_CHGiaPhong
    Public TableDATA_FOFolio As typeTableDATA_FOFolio
    ''' <summary>
    ''' Assigns every name string with fixed literals, so calling it again just rewrites the same
    ''' values.
    ''' </summary>
    Public Sub DeclareTable()
        '----DMUC_CHGiaPhong
        TableDMUC_CHGiaPhong.szNameTable = "DMUC_CHGiaPhong"
        TableDMUC_CHGiaPhong.szID = "ID"
        TableDMUC_CHGiaPhong.szLoaiPhong = "LoaiPhong"
        TableDMUC_CHGiaPhong.szGiaVND = "GiaVND"
        TableDMUC_CHGiaPhong.szGiaUSD = "GiaUSD"

        '----DMUC_CHDonViTienTe
        TableDMUC_CHDonViTienTe.szNameTable = "DMUC_CHDonViTienTe"
        TableDMUC_CHDonViTienTe.szID = "ID"
        TableDMUC_CHDonViTienTe.szTen = "Ten"

        '----DATA_FODoan
        TableDATA_FODoan.szNameTable = "DATA_FODoan"

		' Group columns. The group ID and the guest table's Parent column link the two tables:
		' LoadCheckIn loads the guests whose Parent equals a group's ID.
		TableDATA_FODoan.szID = "ID"
		TableDATA_FODoan.szParent = "Parent"
		TableDATA_FODoan.szTenDoan = "TenDoan"
		TableDATA_FODoan.szSoGPDuLich = "SoGPDuLich"
		TableDATA_FODoan.szSoLUongKhach = "SoLUongKhach"
		TableDATA_FODoan.szSoLuongPhong = "SoLuongPhong"
		TableDATA_FODoan.szDenTu = "DenTu"
		TableDATA_FODoan.szNgayVao = "NGayVao"
		TableDATA_FODoan.szNgayRa = "NGayRa"
		TableDATA_FODoan.szLoaiKhach = "LoaiKhach"
		TableDATA_FODoan.szTruongDoan = "TruongDoan"
		TableDATA_FODoan.szSoDT = "SoDT"
		TableDATA_FODoan.szNguoiDung = "NguoiDung"
		TableDATA_FODoan.szCapDo = "CapDo"
		TableDATA_FODoan.szTGTN = "TGTN"
		TableDATA_FODoan.szStatus = "Status"
		TableDATA_FODoan.szFlagType = "FlagType"
		TableDATA_FODoan.szGhiChu = "GhiChu"
		TableDATA_FODoan.szSoPhong = "SoPhong"

		TableDATA_FOKhach.szNameTable = "DATA_FOKhach"

		' Guest columns, assigned in the same order in which sqlSelects in the guest collection
		' lists them in its SELECT.
		TableDATA_FOKhach.szID = "ID"
		TableDATA_FOKhach.szParent = "Parent"
		TableDATA_FOKhach.szTenKhach = "TenKhach"
		TableDATA_FOKhach.szNgaySinh = "NgaySinh"
		TableDATA_FOKhach.szGioiTInh = "GioiTInh"
		TableDATA_FOKhach.szQuocTich = "QuocTich"
		TableDATA_FOKhach.szSoHoChieu = "SoHoChieu"
		TableDATA_FOKhach.szNgayCap = "NgayCap"
		TableDATA_FOKhach.szSoVISA = "SoVISA"
		TableDATA_FOKhach.szNgayHetHanVS = "NgayHetHanVS"
		TableDATA_FOKhach.szTHeTamTru = "THeTamTru"
		TableDATA_FOKhach.szSoNhapCanh = "SoNhapCanh"
		TableDATA_FOKhach.szNGayNhapCanh = "NGayNhapCanh"
		TableDATA_FOKhach.szNgayXuatCanh = "NgayXuatCanh"
		TableDATA_FOKhach.szCuaKHauVao = "CuaKHauVao"
		TableDATA_FOKhach.szMaSoChuyenBay = "MaSoChuyenBay"
		TableDATA_FOKhach.szMucDich = "MucDich"
		TableDATA_FOKhach.szCoQuan = "CoQuan"
		TableDATA_FOKhach.szDienThoai = "DienThoai"
		TableDATA_FOKhach.szDiaChiCQ = "DiaChiCQ"
		TableDATA_FOKhach.szSoPhong = "SoPhong"
		TableDATA_FOKhach.szLoaiPhong = "LoaiPhong"
		TableDATA_FOKhach.szLoaiTien = "LoaiTien"
		TableDATA_FOKhach.szGiaPhong = "GiaPhong"
		TableDATA_FOKhach.szTyGia = "TyGia"
		TableDATA_FOKhach.szDatCoc = "DatCoc"
		TableDATA_FOKhach.szGiamGia = "GiamGia"
		TableDATA_FOKhach.szGhiChu = "GhiChu"
		TableDATA_FOKhach.szNgayVao = "NgayVao"
		TableDATA_FOKhach.szNgayRa = "NgayRa"
		TableDATA_FOKhach.szStatus = "Status"
		TableDATA_FOKhach.szFlagType = "FlagType"
		TableDATA_FOKhach.szParentMe = "ParentMe"
		TableDATA_FOKhach.szTongChiPhi = "TongChiPhi"
		TableDATA_FOKhach.szDaTra = "DaTra"
		TableDATA_FOKhach.szConNo = "ConNo"
		TableDATA_FOKhach.szKhacS = "KhacS"
		TableDATA_FOKhach.szKhacD = "KhacD"
		TableDATA_FOKhach.szNguoiDung = "NguoiDung"
		TableDATA_FOKhach.szCapDo = "CapDo"
		TableDATA_FOKhach.szTGTN = "TGTN"

        ' Folio line columns, which record the room and guest references of each line; this class
        ' only stores the names and relates no tables itself.
        TableDATA_FOFolio.szNameTable = "DATA_FOFolio"
        TableDATA_FOFolio.szID = "ID"
        TableDATA_FOFolio.szParent = "Parent"
        TableDATA_FOFolio.szIDKhach = "IDKhach"
        TableDATA_FOFolio.szSoPhong = "SoPhong"
        TableDATA_FOFolio.szDienGiai = "DienGiai"
        TableDATA_FOFolio.szIDKhach1 = "IDKhach1"
        TableDATA_FOFolio.szSoLuong = "SoLuong"
        TableDATA_FOFolio.szDonGia = "DonGia"
        TableDATA_FOFolio.szThanhTien = "ThanhTien"
        TableDATA_FOFolio.szStatus = "Status"
        TableDATA_FOFolio.szFlagType = "FlagType"
        TableDATA_FOFolio.szParentMe = "ParentMe"
        TableDATA_FOFolio.szNguoiDung = "NguoiDung"
        TableDATA_FOFolio.szCapDo = "CapDo"
        TableDATA_FOFolio.szTGTN = "TGTN"
        TableDATA_FOFolio.szNGayVao = "NGayVao"
        TableDATA_FOFolio.szNgayRa = "NgayRa"

    End Sub
End Class
