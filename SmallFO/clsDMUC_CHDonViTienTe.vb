' Holds one record with an integer ID and a name, and builds the INSERT, UPDATE, DELETE and SELECT
' text for its table. Each setter raises a change flag when it receives a different value.
' sqlUpdate writes only the flagged columns and finds the row by the ID held at the last
' SetDataChange. StyleSave records whether the record is new, updated or deleted, and the save
' routine uses it to pick a statement. The collection class stores these records by key.
Imports System.Data.SqlClient
Imports BLData60
Imports PublicDefine
#Region " Defination Const "

Public Class clsDMUC_CHDonViTienTe
    Inherits CObjectEx

    Private m_ID As Integer
    ' The stored row's ID, taken at each SetDataChange, so an update still finds that row.
    Private m_ID_Old As Integer
    ''' <summary>
    ''' Set only by the ID setter, Copy and SetDataChange. Once true, it stays true until
    ''' SetDataChange resets it.
    ''' </summary>
    Public m_ID_Change As Boolean
    Private m_Ten As String
    Public m_Ten_Change As Boolean

    Private m_Key As String

    ''' <summary>
    ''' Selects which statement SaveDetail builds. It is also read by FlagLive.
    ''' </summary>
    Private m_styleSave As enumStyleSave

    ''' <summary>
    ''' Supplies the table and column names used in every SQL string. It is filled in the
    ''' constructor.
    ''' </summary>
    Public TableDMUC_CHDonViTienTe As DeclareTableList
    ' Properties
    Public Property ID() As Integer
        Get
            Return (m_ID)
        End Get
        Set(ByVal Value As Integer)
            ' For example, with ID 5, setting 5 leaves the flag false. Setting 6 raises it, and
            ' setting 5 again keeps it raised, because only SetDataChange lowers it.
            If Not m_ID_Change Then m_ID_Change = (m_ID <> Value)
            m_ID = Value
        End Set
    End Property
    Public Property Ten() As String
        Get
            Return (m_Ten)
        End Get
        Set(ByVal Value As String)
            ' The same sticky rule applies as for ID. Comparing with Nothing treats it as an empty
            ' string, so setting "" on a fresh record raises no flag.
            If Not m_Ten_Change Then m_Ten_Change = (m_Ten <> Value)
            m_Ten = Value
        End Set
    End Property

    Public Overrides Property Key() As String
        Get
            Return (m_Key)
        End Get
        Set(ByVal Value As String)
            m_Key = Value
        End Set
    End Property

    ''' <summary>
    ''' The values go through the setters first, which may raise flags. The flags and old ID are
    ''' then overwritten directly, so the copy matches this object's tracking state exactly.
    ''' </summary>
    Public Overrides Function Copy() As CObjectEx
        Dim aObject As New clsDMUC_CHDonViTienTe
        With aObject
            .ID = m_ID
            .Ten = m_Ten
            .m_ID_Change = m_ID_Change
            .m_ID_Old = m_ID_Old
            .m_Ten_Change = m_Ten_Change
            .m_styleSave = m_styleSave
            .Key = m_Key
        End With
        Return aObject
    End Function
    Public Overrides Function CreateObject() As CObjectEx
        Return (New clsDMUC_CHDonViTienTe)
    End Function
    ''' <summary>
    ''' False for records marked deleted, including ones deleted before they were ever stored. The
    ''' setter ignores assignments.
    ''' </summary>
    Public Overrides Property FlagLive() As Boolean
        Get
            Return (m_styleSave <> enumStyleSave.enStyleSave_NewDel And m_styleSave <> enumStyleSave.enStyleSave_Delete)
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
    Public Overrides Sub Paste(ByVal oPaste As CObjectEx)
    End Sub

    Public Overrides Sub SetDataChange()
        SetDataChange(True)
    End Sub
    ''' <summary>
    ''' Records the current ID as the stored row's ID, then sets both flags. True marks every column
    ''' for rewriting, as Load does. False, used after a successful save, means an update produces
    ''' nothing until a setter changes a value.
    ''' </summary>
    Public Overrides Sub SetDataChange(ByVal Value As Boolean)
        m_ID_Old = m_ID
        m_ID_Change = Value
        m_Ten_Change = Value
    End Sub
    Public Overrides Function sqlDelete() As String
        Dim sResult As String
        With TableDMUC_CHDonViTienTe
            sResult = "DELETE FROM " & .TableDMUC_CHDonViTienTe.szNameTable & _
                    " WHERE " & .TableDMUC_CHDonViTienTe.szID & _
                    " = " & m_ID
        End With
        Return (sResult)
    End Function
    ''' <summary>
    ''' The ID is written as a bare number and the name goes through cvtSQL_String. An empty name is
    ''' therefore stored as NULL.
    ''' </summary>
    Public Overrides Function sqlInsert() As String
        Dim sResult As String
        With TableDMUC_CHDonViTienTe
            sResult = " INSERT INTO " & .TableDMUC_CHDonViTienTe.szNameTable & _
                    " (" & .TableDMUC_CHDonViTienTe.szID & _
                    "," & .TableDMUC_CHDonViTienTe.szTen & _
                    ") VALUES (" & CStr(m_ID) & _
                    "," & cvtSQL_String(m_Ten) & _
                    ")"
        End With
        Return (sResult)
    End Function
    ''' <summary>
    ''' Returns Nothing when neither flag is set, and SaveDetail then runs nothing.
    ''' </summary>
    Public Overrides Function sqlUpdate() As String
        Dim sResult As String
        Dim sUpdate As String
        If m_ID_Change Or m_Ten_Change Then
            With TableDMUC_CHDonViTienTe
                sUpdate = "UPDATE " & .TableDMUC_CHDonViTienTe.szNameTable & " SET "
                If m_ID_Change Then sUpdate = sUpdate & .TableDMUC_CHDonViTienTe.szID & " = " & CStr(m_ID) & ","
                If m_Ten_Change Then sUpdate = sUpdate & .TableDMUC_CHDonViTienTe.szTen & " = " & cvtSQL_String(m_Ten) & ","
                ' Removes the trailing comma. For example, with both flags set, ID changed 4 to 9
                ' and name x, the result is "UPDATE t SET ID = 9,Ten = 'x' WHERE ID = 4".
                If Len(sUpdate) > 0 Then sUpdate = Left(sUpdate, Len(sUpdate) - 1)
                ' The row is located by the ID it was stored under.
                sResult = sUpdate & " WHERE " & .TableDMUC_CHDonViTienTe.szID & " = " & CStr(IIf(m_ID_Change, m_ID_Old, m_ID))
            End With
        End If
        Return (sResult)
    End Function
    ''' <summary>
    ''' Every selected column name must be a writable property here, because ReadFromRS2Obj assigns
    ''' columns to members by name.
    ''' </summary>
    Public Function sqlSelect() As String
        Dim sResult As String
        With TableDMUC_CHDonViTienTe
            sResult = " SELECT " & .TableDMUC_CHDonViTienTe.szID & _
                    "," & .TableDMUC_CHDonViTienTe.szTen & _
                    " FROM  " & .TableDMUC_CHDonViTienTe.szNameTable
        End With
        Return (sResult)
    End Function
    Public Overrides Property StyleSave() As enumStyleSave
        Get
            Return (m_styleSave)
        End Get
        Set(ByVal Value As enumStyleSave)
            ' A record marked new and then deleted becomes NewDel. SaveDetail runs no statement
            ' for NewDel, since the row was never stored.
            If (m_styleSave = enumStyleSave.enStyleSave_New) And (Value = enumStyleSave.enStyleSave_Delete) Then
                m_styleSave = enumStyleSave.enStyleSave_NewDel
            Else
                m_styleSave = Value
            End If
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return m_Ten
    End Function

    ''' <summary>
    ''' The table declaration must be filled before any sql method runs, because they all read names
    ''' from it.
    ''' </summary>
    Public Sub New()
        TableDMUC_CHDonViTienTe = New DeclareTableList
        TableDMUC_CHDonViTienTe.DeclareTable()

    End Sub
End Class
''' <summary>
''' A typed wrapper over CollectionEX that casts to and from the record class on add and lookup.
''' </summary>
Public Class clsDMUC_CHDonViTienTes
    Inherits CollectionEX
    ''' <summary>
    ''' The record is stored under sKey, which Load sets to the ID as text. The same object is
    ''' returned.
    ''' </summary>
    Public Shadows Function Add(ByRef oSU As clsDMUC_CHDonViTienTe, ByRef sKey As Object) As clsDMUC_CHDonViTienTe
        MyBase.Add(CType(oSU, CObjectEx), sKey)
        Add = oSU
    End Function
    Public Shadows Function GetItem(ByVal Index As Integer) As clsDMUC_CHDonViTienTe
        Return (CType(MyBase.GetItem(Index), clsDMUC_CHDonViTienTe))
    End Function
    Public Shadows Function GetItem(ByVal Key As String) As clsDMUC_CHDonViTienTe
        Return (CType(MyBase.GetItem(Key), clsDMUC_CHDonViTienTe))
    End Function
    Public Shadows Function GetItem(ByVal oObject As clsDMUC_CHDonViTienTe) As clsDMUC_CHDonViTienTe
        Return (CType(MyBase.GetItem(CObj(oObject)), clsDMUC_CHDonViTienTe))
    End Function
#Region "override method"
    Public Overrides Function CreateObjectCollection() As CollectionEX
        Return (New clsDMUC_CHDonViTienTes)
    End Function
#End Region
    Public Function CreateObject() As clsDMUC_CHDonViTienTe
        Return (New clsDMUC_CHDonViTienTe)
    End Function
End Class

#End Region
