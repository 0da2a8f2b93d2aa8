Public Class BFOColPhong
End Class
