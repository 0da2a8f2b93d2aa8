-- Rows a first run needs.
INSERT INTO DMUC_CHDonViTienTe (ID, Ten) VALUES (1, N'VND');
INSERT INTO DMUC_CHDonViTienTe (ID, Ten) VALUES (2, N'USD');
INSERT INTO DMUC_CHDonViTienTe (ID, Ten) VALUES (3, N'EURO');
INSERT INTO DMUC_CHGiaPhong (ID, LoaiPhong, GiaVND, GiaUSD) VALUES (1, 1, 500000, 25);
INSERT INTO DMUC_CHGiaPhong (ID, LoaiPhong, GiaVND, GiaUSD) VALUES (2, 1, 700000, 35);
INSERT INTO DMUC_CHGiaPhong (ID, LoaiPhong, GiaVND, GiaUSD) VALUES (3, 2, 1000000, 50);
GO

INSERT INTO DMUC_CHFlagType (Ten) VALUES (N'Khách lẻ');
INSERT INTO DMUC_CHFlagType (Ten) VALUES (N'Công ty');
INSERT INTO DMUC_CHFlagType (Ten) VALUES (N'Đại lý');
INSERT INTO DMUC_FOGuestType (Ten) VALUES (N'Khách nội địa');
INSERT INTO DMUC_FOGuestType (Ten) VALUES (N'Khách quốc tế');
INSERT INTO DMUC_CHGioiTinh (Ten) VALUES (N'Nam');
INSERT INTO DMUC_CHGioiTinh (Ten) VALUES (N'Nữ');
INSERT INTO DMUC_FOLoaiPhong (Ma, Ten) VALUES (N'STD', N'Standard');
INSERT INTO DMUC_FOLoaiPhong (Ma, Ten) VALUES (N'SUP', N'Superior');
INSERT INTO SYS_NguoiDung (UserName) VALUES (N'admin');
INSERT INTO SYS_NguoiDung (UserName) VALUES (N'user');
INSERT INTO SYS_NguoiDungQuyen (NguoiDung, Quyen) VALUES (1, 55);
INSERT INTO SYS_NguoiDungQuyen (NguoiDung, Quyen) VALUES (1, 96);
GO

INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES (N'M', N'Món ăn');
INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES (N'NL', N'Nguyên liệu');
INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES (N'OF', N'Open Food');
INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES (N'OB', N'Open Beverage');
INSERT INTO DMUC_CHNhomHang (Ma, Ten) VALUES (N'OM', N'Open Miscellaneous');
INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia, NhomHang) VALUES (N'PHO', N'Phở bò', 50000, 1);
INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia, NhomHang) VALUES (N'COM', N'Cơm rang', 45000, 1);
INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia, NhomHang) VALUES (N'NL-BANH', N'Bánh phở', 20000, 2);
INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia, NhomHang) VALUES (N'NL-BO', N'Thịt bò', 250000, 2);
INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia, NhomHang) VALUES (N'NL-HANH', N'Hành lá', 30000, 2);
INSERT INTO DMUC_CHHangHoaDichVu (Ma, Ten, DonGia, NhomHang) VALUES (N'OF-1', N'Open food', 0, 3);
GO

INSERT INTO DMUC_FOPhong (So) VALUES (N'101');
INSERT INTO DMUC_FOPhong (So) VALUES (N'102');
INSERT INTO DMUC_FOPhong (So) VALUES (N'103');
INSERT INTO DMUC_FOPhong (So) VALUES (N'104');
INSERT INTO DMUC_FOPhong (So) VALUES (N'201');
INSERT INTO DMUC_FOPhong (So) VALUES (N'202');
INSERT INTO DMUC_FOPhong (So) VALUES (N'203');
INSERT INTO DMUC_FOPhong (So) VALUES (N'204');
GO
