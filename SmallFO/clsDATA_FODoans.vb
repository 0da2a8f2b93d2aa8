''' <summary>
''' Typed collection of clsDATA_FODoan objects built on CollectionEX. Add stores an item under a key
''' and returns the same reference, GetItem casts a lookup by index or key back to the item type,
''' and CreateObjectCollection and CreateObject each return a fresh instance of their type.
''' </summary>
Public Class clsDATA_FODoans
    Inherits PublicDefine.CollectionEX
    Public Sub New()
        MyBase.New()
    End Sub
#Region " Function Standard "
    Public Overrides Function CreateObjectCollection() As PublicDefine.CollectionEX
        CreateObjectCollection = New clsDATA_FODoans
    End Function

    Public Overloads Function Add(ByRef oSU As clsDATA_FODoan, ByRef sKey As Object) As clsDATA_FODoan
        MyBase.Add(CType(oSU, PublicDefine.CObjectEx), sKey)
        Return oSU
    End Function

    Public Overloads Function GetItem(ByVal Index As Integer) As clsDATA_FODoan
        Return CType(MyBase.GetItem(Index), clsDATA_FODoan)
    End Function

    Public Overloads Function GetItem(ByVal Key As String) As clsDATA_FODoan
        Return CType(MyBase.GetItem(Key), clsDATA_FODoan)
    End Function

    Public Function CreateObject() As clsDATA_FODoan
        Return New clsDATA_FODoan
    End Function
#End Region
End Class
