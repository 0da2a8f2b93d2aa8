''' <summary>
''' Keyed, enumerable container for CObjectEx items built on a VB Collection, so indexes start at 1.
''' Subclasses add items through Add, which also writes the key onto the item, and read them through
''' the GetItem overloads. Setting StyleSave pushes one save style onto every stored item.
''' </summary>
Public MustInherit Class CollectionEX
    Implements IEnumerable

#Region "VARIABLE"
    Private mCol As Collection
#End Region

    MustOverride Function CreateObjectCollection() As CollectionEX

    ''' <summary>
    ''' A non-empty key becomes the Collection key, so adding a key already present throws. An empty
    ''' key stores the item unkeyed, reachable only by index or enumeration.
    ''' </summary>
    Protected Function Add(ByRef oWi As CObjectEx, ByRef sKey As Object) As CObjectEx
        oWi.Key = Convert.ToString(sKey)
        If Convert.ToString(sKey) <> "" Then
            mCol.Add(oWi, Convert.ToString(sKey))
        Else
            mCol.Add(oWi)
        End If
        Return oWi
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        Return mCol.GetEnumerator
    End Function

    Protected Function GetItem(ByVal Index As Integer) As CObjectEx
        Return mCol.Item(Index)
    End Function

    Protected Function GetItem(ByVal Key As String) As CObjectEx
        Return mCol.Item(Key)
    End Function

    Protected Function GetItem(ByVal oObject As Object) As CObjectEx
        Return GetItem(CStr(oObject.Key))
    End Function

    Public Function Count() As Long
        Return mCol.Count
    End Function

    Public Function Exists(ByVal Index As Long) As Boolean
        Return (Index > 0) And (Index <= mCol.Count)
    End Function

    Public Function Exists(ByVal sKey As String) As Boolean
        Dim Item As CObjectEx = Nothing
        If Count() > 0 Then
            ' A missing key makes GetItem raise an error, which is swallowed so Item stays Nothing
            ' and False is returned.
            On Error Resume Next
            Item = GetItem(sKey)
            On Error GoTo 0
        End If
        Return Not Item Is Nothing
    End Function

    Public Sub SetRemove(ByVal Index As Integer)
        mCol.Remove(Index)
    End Sub

    Public Sub SetRemove(ByVal sKey As String)
        mCol.Remove(sKey)
    End Sub

    Public Overridable WriteOnly Property StyleSave() As enumStyleSave
        Set(ByVal Value As enumStyleSave)
            For Each child As CObjectEx In mCol
                child.StyleSave = Value
            Next
        End Set
    End Property

    Public Sub New()
        mCol = New Collection
    End Sub

End Class
