Public Class BLColIndex
End Class
