Public Class BSNguoiDung
End Class
