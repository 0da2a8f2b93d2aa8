' Typed wrapper over CollectionEx that stores clsDMUC_CHGiaPhong objects and returns them as that
' type, relying on Option Strict Off for the implicit casts.
Option Strict Off
Option Explicit On
Public Class clsDMUC_CHGiaPhongs
	Inherits PublicDefine.CollectionEx
    Public Sub New()
        MyBase.New()
    End Sub
    Public Overrides Function CreateObjectCollection() As PublicDefine.CollectionEx
        CreateObjectCollection = New clsDMUC_CHGiaPhongs
    End Function
    Public Function Add(ByRef oSU As clsDMUC_CHGiaPhong, ByRef sKey As Object) As clsDMUC_CHGiaPhong
        Dim objBase As PublicDefine.CObjectEx
        objBase = oSU
        MyBase.Add(objBase, sKey)
        oSU = objBase
        Add = oSU
    End Function
    Public Function GetItem(ByVal Index As Integer) As clsDMUC_CHGiaPhong
        GetItem = MyBase.GetItem(Index)
    End Function
    ''' <summary>
    ''' An Integer argument binds to the Index overload above, so finding a record by ID means
    ''' passing the ID as a String, such as "7".
    ''' </summary>
    Public Function GetItem(ByVal Key As String) As clsDMUC_CHGiaPhong
        GetItem = MyBase.GetItem(Key)
    End Function
    Public Function CreateObject() As clsDMUC_CHGiaPhong
        CreateObject = New clsDMUC_CHGiaPhong
    End Function
End Class
