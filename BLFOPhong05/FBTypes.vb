' Types of the F&B programme that frmGiaoDichNhaHang only declares; their members come with the
' parts that call them.
Public Class BFOGiaoDichNhaHang
End Class
Public Class BFOColGiaoDichNhaHang
End Class
Public Class BFOChiTietGiaoDichNhaHang
End Class
Public Class BFONhaHang
End Class
Public Class BFOColNhaHang
End Class
Public Class BFOInHouseMini
End Class
Public Class BLColHotelOptions
End Class
Public Class type_PaymentDefault
End Class
