''' <summary>
''' Abstract base for data objects whose behaviour subclasses supply. Each object can copy and paste
''' its state, mark itself changed, create a new instance of its type, and return SQL text to
''' insert, update or delete itself. A save style says which of those applies. The base holds only a
''' string key and a stored integer id maximum.
''' </summary>
Public MustInherit Class CObjectEx

#Region "Var"
    Protected mKey As String
    Protected iIdMax As Integer = 0

#End Region

    Public MustOverride Function Copy() As CObjectEx
    Public MustOverride Sub Paste(ByVal oPaste As CObjectEx)
    Public MustOverride Sub SetDataChange()
    Public MustOverride Sub SetDataChange(ByVal Value As Boolean)
    Public MustOverride Function sqlInsert() As String
    Public MustOverride Function sqlUpdate() As String
    Public MustOverride Function sqlDelete() As String
    Public MustOverride Function CreateObject() As CObjectEx

    Public MustOverride Property StyleSave() As enumStyleSave
    Public MustOverride Property FlagLive() As Boolean

    Sub a()
    End Sub

    Friend Overridable Property StoreIdMax() As Integer
        Get
            Return Me.iIdMax
        End Get
        Set(ByVal Value As Integer)
            Me.iIdMax = Value
        End Set
    End Property

    Public Overridable Property Key() As String
        Get
            Return mKey
        End Get
        Set(ByVal Value As String)
            mKey = Value
        End Set
    End Property
End Class

Public Enum enumStyleSave
    enStyleSave_New = 0
    enStyleSave_Update = 1
    enStyleSave_Delete = 2
    enStyleSave_NewDel = 3
End Enum
