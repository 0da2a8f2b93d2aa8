Public Class BLColVatTu1
End Class
