''' <summary>
''' An address (ID, Ten) of the table TableName.
''' </summary>
Public Class BLDiaChi
    Inherits BLIndex

    Public Sub New()
        MyBase.New("DMUC_CHDiaChi")
    End Sub
End Class
