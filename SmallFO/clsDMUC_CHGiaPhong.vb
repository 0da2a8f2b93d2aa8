' Holds one row of four fields (ID, LoaiPhong, GiaVND and GiaUSD) and builds the SQL text that
' selects, inserts, updates or deletes it. Each property setter records whether its value changed,
' sqlUpdate writes only the flagged columns, and SetDataChange sets or clears all four flags at
' once. StyleSave records whether the row is new, existing or deleted; the module's SaveDetail
' picks which statement to build from it. Table and column names come from the
' TableDMUC_CHGiaPhong list declared in the constructor.
Option Strict Off
Option Explicit On
Imports PublicDefine
Imports System.Data.SqlClient
Public Class clsDMUC_CHGiaPhong
	Inherits PublicDefine.CObjectEx
	'local variable(s) to hold property value(s)
	Private m_ID As Integer 'local copy
	''' <summary>
	''' The change flags are public so Copy and callers can read or set them directly; once True
	''' they stay True until SetDataChange resets them.
	''' </summary>
	Public m_ID_Change As Boolean
	Private m_LoaiPhong As Integer 'local copy
    Public m_LoaiPhong_Change As Boolean
    Private m_GiaVND As Double 'local copy
    Public m_GiaVND_Change As Boolean
    Private m_GiaUSD As Double 'local copy
    Public m_GiaUSD_Change As Boolean
    Private m_Key As String
	Private m_styleSave As PublicDefine.enumStyleSave

    '=========================================
    Public TableDMUC_CHGiaPhong As New DeclareTableList
    ''' <summary>
    ''' Chooses which price toString returns.
    ''' </summary>
    Private mFlagToString As enumStyleMoney
    Property FlagToString() As enumStyleMoney
        Get
            FlagToString = mFlagToString
        End Get
        Set(ByVal Value As enumStyleMoney)
            mFlagToString = Value
        End Set
    End Property
    '=========================================
    Public Property ID() As Integer
        Get
            ID = m_ID
        End Get
        Set(ByVal Value As Integer)
            ' The flag is sticky, and the three setters below work the same way. With ID 5,
            ' setting 5 leaves it False and setting 6 turns it on. Setting 5 again keeps it True,
            ' so sqlUpdate still writes the column.
            If Not m_ID_Change Then m_ID_Change = (m_ID <> Value)
            m_ID = Value
        End Set
    End Property
    Public Property LoaiPhong() As Integer
        Get
            LoaiPhong = m_LoaiPhong
        End Get
        Set(ByVal Value As Integer)
            If Not m_LoaiPhong_Change Then m_LoaiPhong_Change = (m_LoaiPhong <> Value)
            m_LoaiPhong = Value
        End Set
    End Property
    Public Property GiaVND() As Double
        Get
            GiaVND = m_GiaVND
        End Get
        Set(ByVal Value As Double)
            If Not m_GiaVND_Change Then m_GiaVND_Change = (m_GiaVND <> Value)
            m_GiaVND = Value
        End Set
    End Property
    Public Property GiaUSD() As Double
        Get
            GiaUSD = m_GiaUSD
        End Get
        Set(ByVal Value As Double)
            If Not m_GiaUSD_Change Then m_GiaUSD_Change = (m_GiaUSD <> Value)
            m_GiaUSD = Value
        End Set
    End Property
    Public Overrides Property Key() As String
        Get
            Key = m_Key
        End Get
        Set(ByVal Value As String)
            m_Key = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds a new instance through its property setters, then overwrites the change flags. The
    ''' order matters: on the fresh object every field starts at 0 and every flag at False, so the
    ''' setters turn a flag on for any nonzero value. Copying the flags afterwards restores the
    ''' source's exact flags.
    ''' </summary>
    Public Overrides Function Copy() As PublicDefine.CObjectEx
        Dim zSU As New clsDMUC_CHGiaPhong
        With zSU
            .ID = ID
            .LoaiPhong = LoaiPhong
            .GiaVND = GiaVND
            .GiaUSD = GiaUSD
            .m_ID_Change = m_ID_Change
            .m_LoaiPhong_Change = m_LoaiPhong_Change
            .m_GiaVND_Change = m_GiaVND_Change
            .m_GiaUSD_Change = m_GiaUSD_Change
            ' Copied straight into the field, bypassing the StyleSave setter and its New-to-NewDel
            ' rule.
            .m_styleSave = m_styleSave
            .Key = m_Key
        End With
        Copy = zSU
        zSU = Nothing
    End Function
    ''' <summary>
    ''' Returns a blank instance for base-class code that needs a new object of this type.
    ''' </summary>
    Public Overrides Function CreateObject() As PublicDefine.CObjectEx
		CreateObject = New clsDMUC_CHGiaPhong
	End Function
	Public Overrides Property FlagLive() As Boolean
		Get
			' A record is live unless marked deleted, whether it was saved before (Delete) or
			' never saved (NewDel); the setter ignores any value.
			FlagLive = (m_styleSave <> enumStyleSave.enStyleSave_NewDel) And (m_styleSave <> enumStyleSave.enStyleSave_Delete)
		End Get
        Set(ByVal Value As Boolean)
            'do nothing
        End Set
	End Property
	Public Overrides Sub Paste(ByVal oPaste As PublicDefine.CObjectEx)
	End Sub
    ''' <summary>
    ''' VB names are not case-sensitive, so this calls SetDataChange(Boolean) below and marks all
    ''' four fields changed.
    ''' </summary>
    Public Overrides Sub setDataChange()
        setDataChange(True)
    End Sub
    '==========================================
    'Thay doi trang thai thay doi
    Public Overrides Sub SetDataChange(ByVal Value As Boolean)
		m_ID_Change = Value
		m_LoaiPhong_Change = Value
		m_GiaVND_Change = Value
		m_GiaUSD_Change = Value
	End Sub
	Public Overrides Function sqlDelete() As String
		Dim sKey As String
        With TableDMUC_CHGiaPhong
            ' Deletes by the current m_ID only; the number is concatenated as is, so ID 7 gives
            ' "... WHERE <ID column> = 7".
            sKey = "DELETE FROM " & .TableDMUC_CHGiaPhong.szNameTable & " WHERE " & .TableDMUC_CHGiaPhong.szID & " = " & m_ID
        End With
        sqlDelete = sKey
	End Function
    Public Overrides Function sqlInsert() As String
        Dim sKey As String
        With TableDMUC_CHGiaPhong
            sKey = " INSERT INTO " & .TableDMUC_CHGiaPhong.szNameTable & " (" & .TableDMUC_CHGiaPhong.szID & "," & .TableDMUC_CHGiaPhong.szLoaiPhong & "," & .TableDMUC_CHGiaPhong.szGiaVND & "," & .TableDMUC_CHGiaPhong.szGiaUSD & ") VALUES ("
            ' Integer fields are concatenated directly while both prices pass through cvtStdNumber
            ' first. The ID written is whatever m_ID holds, which SaveDetail sets before calling
            ' this.
            sKey = sKey & m_ID & "," & m_LoaiPhong & "," & cvtStdNumber(m_GiaVND) & "," & cvtStdNumber(m_GiaUSD) & ")"
        End With
        sqlInsert = sKey
    End Function
    Public Overrides Function sqlUpdate() As String
        Dim sKey As String
        ' When no flag is set, sKey is never assigned and the function returns Nothing; SaveDetail
        ' trims that to an empty string and sends nothing.
        If m_ID_Change Or m_LoaiPhong_Change Or m_GiaVND_Change Or m_GiaUSD_Change Then
            With TableDMUC_CHGiaPhong
                sKey = "UPDATE " & .TableDMUC_CHGiaPhong.szNameTable & " SET "
                If m_ID_Change Then
                    sKey = sKey & .TableDMUC_CHGiaPhong.szID & " = " & m_ID & ","
                End If
                If m_LoaiPhong_Change Then
                    sKey = sKey & .TableDMUC_CHGiaPhong.szLoaiPhong & " = " & m_LoaiPhong & ","
                End If
                If m_GiaVND_Change Then
                    sKey = sKey & .TableDMUC_CHGiaPhong.szGiaVND & " = " & cvtStdNumber(m_GiaVND) & ","
                End If
                If m_GiaUSD_Change Then
                    sKey = sKey & .TableDMUC_CHGiaPhong.szGiaUSD & " = " & cvtStdNumber(m_GiaUSD) & ","
                End If
                ' Always true here since the text starts with "UPDATE"; it drops the comma after
                ' the last SET item. Example: only GiaUSD changed with ID 5 gives "UPDATE t SET
                ' <GiaUSD> = x" followed by " WHERE <ID> = 5".
                If Len(sKey) > 0 Then
                    sKey = Left(sKey, Len(sKey) - 1)
                End If
                sKey = sKey & " WHERE " & .TableDMUC_CHGiaPhong.szID & " = " & m_ID
            End With
        End If
        sqlUpdate = sKey
    End Function
    ''' <summary>
    ''' Not an override; lists the four columns with no WHERE, which the module's Load extends with
    ''' its own filter.
    ''' </summary>
    Public Function sqlSelect() As String
        Dim sKey As String
        With TableDMUC_CHGiaPhong
            sKey = " SELECT " & .TableDMUC_CHGiaPhong.szID & "," & .TableDMUC_CHGiaPhong.szLoaiPhong & "," & .TableDMUC_CHGiaPhong.szGiaVND & "," & .TableDMUC_CHGiaPhong.szGiaUSD & " FROM  " & .TableDMUC_CHGiaPhong.szNameTable
        End With
        sqlSelect = sKey
    End Function
    Public Overrides Property StyleSave() As PublicDefine.enumStyleSave
        Get
            StyleSave = m_styleSave
        End Get
        Set(ByVal Value As PublicDefine.enumStyleSave)
            ' Marking a never-saved record as deleted makes it NewDel, so Save skips it rather
            ' than sending a DELETE. Any other value is stored as given; for example, Update
            ' followed by Delete stays Delete.
            If m_styleSave = enumStyleSave.enStyleSave_New And Value = enumStyleSave.enStyleSave_Delete Then
                m_styleSave = enumStyleSave.enStyleSave_NewDel
            Else
                m_styleSave = Value
            End If
        End Set
    End Property
    Public Sub New()
        ' Runs for every instance, including those made by Copy and CreateObject, so each object
        ' reads names from its own declared list.
        TableDMUC_CHGiaPhong.DeclareTable()
    End Sub
    '==========================================
    'Hien thi dang tai du lieu
    Public Overrides Function toString() As String
        ' Under Option Strict Off the Double price converts implicitly to its string form; EURO
        ' and any other value give an empty string.
        Select Case mFlagToString
            Case enumStyleMoney.enStyleVND
                toString = GiaVND
            Case enumStyleMoney.enStyleUSD
                toString = GiaUSD
            Case enumStyleMoney.enStyleEURO
                toString = ""
            Case Else
                toString = ""
        End Select
    End Function
End Class
