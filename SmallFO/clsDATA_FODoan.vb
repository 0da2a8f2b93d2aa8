' Holds one row of the table described by TableDATA_FODoan as an object that tracks which fields
' have changed, and builds the SQL text to select, insert, update or delete that row. Each
' property setter raises its own change flag when the new value differs, and the flag stays raised
' until SetDataChange resets every flag and records the current ID. sqlUpdate then writes only the
' flagged columns and matches the row by that recorded ID. The object owns a collection of child
' clsDATA_FOKhach objects, which Copy deep-copies and GetListPhong reads. The expected cycle is:
' load the values, call SetDataChange, edit, then call sqlUpdate.
Option Strict Off
Option Explicit On

Public Class clsDATA_FODoan
    Inherits PublicDefine.CObjectEx
#Region " Private variables declare "
    ''' <summary>
    ''' Row key. sqlDelete always matches on it, and sqlUpdate matches on it only when its change
    ''' flag is down.
    ''' </summary>
    Private m_ID As Integer
    ' The stored row's ID, taken at each SetDataChange, so an update still finds that row.
    Private m_ID_Old As Integer
    ''' <summary>
    ''' Change flags are public fields, so Copy and other callers can write them directly without
    ''' going through the setters.
    ''' </summary>
    Public m_ID_Change As Boolean
    Private m_Parent As Integer
    Public m_Parent_Change As Boolean
    Private m_TenDoan As String
    Public m_TenDoan_Change As Boolean
    Private m_SoGPDuLich As String
    Public m_SoGPDuLich_Change As Boolean
    Private m_SoLUongKhach As Integer
    Public m_SoLUongKhach_Change As Boolean
    Private m_SoLuongPhong As Integer
    Public m_SoLuongPhong_Change As Boolean
    Private m_DenTu As String
    Public m_DenTu_Change As Boolean
    Private m_NgayVao As Date
    Public m_NgayVao_Change As Boolean
    Private m_NgayRa As Date
    Public m_NgayRa_Change As Boolean
    Private m_LoaiKhach As Integer
    Public m_LoaiKhach_Change As Boolean
    Private m_TruongDoan As String
    Public m_TruongDoan_Change As Boolean
    Private m_SoDT As String
    Public m_SoDT_Change As Boolean
    Private m_NguoiDung As Integer
    Public m_NguoiDung_Change As Boolean
    Private m_CapDo As Integer
    Public m_CapDo_Change As Boolean
    Private m_TGTN As Date
    Public m_TGTN_Change As Boolean
    Private m_Status As Integer
    Public m_Status_Change As Boolean
    Private m_FlagType As Integer
    Public m_FlagType_Change As Boolean
    Private m_GhiChu As String
    Public m_GhiChu_Change As Boolean
#End Region

#Region " Public variables declare "
    ''' <summary>
    ''' Key under which this object is stored in its collection; Copy gives the copy the same Key.
    ''' </summary>
    Private m_Key As String
    ''' <summary>
    ''' Pending save action, read and written only through StyleSave and FlagLive.
    ''' </summary>
    Private m_styleSave As PublicDefine.enumStyleSave
    ''' <summary>
    ''' Each instance gets its own table description, and the constructor calls DeclareTable on it;
    ''' every SQL builder reads the table and column names from here.
    ''' </summary>
    Public TableDATA_FODoan As New DeclareTableList
#End Region

#Region " Custom variables declare "

    ''' <summary>
    ''' No SQL builder writes this, and Copy does not carry it over.
    ''' </summary>
    Private mObjectLoaiKhach As BLData60.BLIndex

#End Region

#Region " Custom Object Property "
    ''' <summary>
    ''' Created in New. Copy and GetListPhong iterate it with For Each, so setting Childrents to
    ''' Nothing makes both of them throw.
    ''' </summary>
    Private m_Childrents As clsDATA_FOKhachs
    Public Property Childrents() As clsDATA_FOKhachs
        Get
            Return m_Childrents
        End Get
        Set(ByVal Value As clsDATA_FOKhachs)
            m_Childrents = Value
        End Set
    End Property

    ''' <summary>
    ''' Copy carries the value; its flag is outside SetDataChange. No column for it appears in
    ''' sqlInsert or sqlUpdate, so a change to it alone makes no update.
    ''' </summary>
    Private m_SoPhong As String = ""
    Public mSoPhongChange As Boolean
    Public Property SoPhong() As String
        Get
            Return m_SoPhong
        End Get
        Set(ByVal Value As String)
            If Not mSoPhongChange Then mSoPhongChange = (m_SoPhong <> Value)
            m_SoPhong = Value
        End Set
    End Property


#End Region

#Region " Property Change "

    Public Property ObjLoaiKhach() As BLData60.BLIndex
        Get
            Return mObjectLoaiKhach
        End Get
        Set(ByVal Value As BLData60.BLIndex)
            mObjectLoaiKhach = Value
        End Set
    End Property


    Public Property ID() As Integer
        Get
            Return m_ID
        End Get
        Set(ByVal Value As Integer)
            ' A flag only moves from False to True here; once raised it stays raised until
            ' SetDataChange, even if the old value is set back. Example: setting ID from 5 to 7
            ' and then back to 5 leaves m_ID_Change True, so sqlUpdate still writes ID = 5.
            If Not m_ID_Change Then m_ID_Change = (m_ID <> Value)
            m_ID = Value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Return m_Parent
        End Get
        Set(ByVal Value As Integer)
            If Not m_Parent_Change Then m_Parent_Change = (m_Parent <> Value)
            m_Parent = Value
        End Set
    End Property

    Public Property TenDoan() As String
        Get
            Return m_TenDoan
        End Get
        Set(ByVal Value As String)
            If Not m_TenDoan_Change Then m_TenDoan_Change = (m_TenDoan <> Value)
            m_TenDoan = Value
        End Set
    End Property

    Public Property SoGPDuLich() As String
        Get
            Return m_SoGPDuLich
        End Get
        Set(ByVal Value As String)
            If Not m_SoGPDuLich_Change Then m_SoGPDuLich_Change = (m_SoGPDuLich <> Value)
            m_SoGPDuLich = Value
        End Set
    End Property

    Public Property SoLUongKhach() As Integer
        Get
            Return m_SoLUongKhach
        End Get
        Set(ByVal Value As Integer)
            If Not m_SoLUongKhach_Change Then m_SoLUongKhach_Change = (m_SoLUongKhach <> Value)
            m_SoLUongKhach = Value
        End Set
    End Property

    Public Property SoLuongPhong() As Integer
        Get
            Return m_SoLuongPhong
        End Get
        Set(ByVal Value As Integer)
            If Not m_SoLuongPhong_Change Then m_SoLuongPhong_Change = (m_SoLuongPhong <> Value)
            m_SoLuongPhong = Value
        End Set
    End Property

    Public Property DenTu() As String
        Get
            Return m_DenTu
        End Get
        Set(ByVal Value As String)
            If Not m_DenTu_Change Then m_DenTu_Change = (m_DenTu <> Value)
            m_DenTu = Value
        End Set
    End Property

    Public Property NgayVao() As Date
        Get
            Return m_NgayVao
        End Get
        Set(ByVal Value As Date)
            ' The Date comparison includes the time part, so a value that differs only in its time
            ' still raises the flag.
            If Not m_NgayVao_Change Then m_NgayVao_Change = (m_NgayVao <> Value)
            m_NgayVao = Value
        End Set
    End Property

    Public Property NgayRa() As Date
        Get
            Return m_NgayRa
        End Get
        Set(ByVal Value As Date)
            If Not m_NgayRa_Change Then m_NgayRa_Change = (m_NgayRa <> Value)
            m_NgayRa = Value
        End Set
    End Property

    Public Property LoaiKhach() As Integer
        Get
            Return m_LoaiKhach
        End Get
        Set(ByVal Value As Integer)
            If Not m_LoaiKhach_Change Then m_LoaiKhach_Change = (m_LoaiKhach <> Value)
            m_LoaiKhach = Value
        End Set
    End Property

    Public Property TruongDoan() As String
        Get
            Return m_TruongDoan
        End Get
        Set(ByVal Value As String)
            If Not m_TruongDoan_Change Then m_TruongDoan_Change = (m_TruongDoan <> Value)
            m_TruongDoan = Value
        End Set
    End Property

    Public Property SoDT() As String
        Get
            Return m_SoDT
        End Get
        Set(ByVal Value As String)
            If Not m_SoDT_Change Then m_SoDT_Change = (m_SoDT <> Value)
            m_SoDT = Value
        End Set
    End Property

    Public Property NguoiDung() As Integer
        Get
            Return m_NguoiDung
        End Get
        Set(ByVal Value As Integer)
            If Not m_NguoiDung_Change Then m_NguoiDung_Change = (m_NguoiDung <> Value)
            m_NguoiDung = Value
        End Set
    End Property

    Public Property CapDo() As Integer
        Get
            Return m_CapDo
        End Get
        Set(ByVal Value As Integer)
            If Not m_CapDo_Change Then m_CapDo_Change = (m_CapDo <> Value)
            m_CapDo = Value
        End Set
    End Property

    Public Property TGTN() As Date
        Get
            Return m_TGTN
        End Get
        Set(ByVal Value As Date)
            If Not m_TGTN_Change Then m_TGTN_Change = (m_TGTN <> Value)
            m_TGTN = Value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return m_Status
        End Get
        Set(ByVal Value As Integer)
            If Not m_Status_Change Then m_Status_Change = (m_Status <> Value)
            m_Status = Value
        End Set
    End Property

    Public Property FlagType() As Integer
        Get
            Return m_FlagType
        End Get
        Set(ByVal Value As Integer)
            If Not m_FlagType_Change Then m_FlagType_Change = (m_FlagType <> Value)
            m_FlagType = Value
        End Set
    End Property

    Public Property GhiChu() As String
        Get
            Return m_GhiChu
        End Get
        Set(ByVal Value As String)
            If Not m_GhiChu_Change Then m_GhiChu_Change = (m_GhiChu <> Value)
            m_GhiChu = Value
        End Set
    End Property
#End Region

#Region " Property Standard "
    Public Overrides Property Key() As String
        Get
            Return m_Key
        End Get
        Set(ByVal Value As String)
            m_Key = Value
        End Set
    End Property

    Public Overrides Property StyleSave() As PublicDefine.enumStyleSave
        Get
            Return m_styleSave
        End Get
        Set(ByVal Value As PublicDefine.enumStyleSave)
            ' Both branches store the incoming value, so after any set StyleSave equals Value,
            ' including an Update object that is set to Delete.
            If m_styleSave = PublicDefine.enumStyleSave.enStyleSave_Update And Value = PublicDefine.enumStyleSave.enStyleSave_Delete Then
                m_styleSave = PublicDefine.enumStyleSave.enStyleSave_Delete
            Else
                m_styleSave = Value
            End If
        End Set
    End Property

#End Region

#Region " Function Standard "

    Public Overrides Function Copy() As PublicDefine.CObjectEx
        ' New runs the constructor, so the copy gets its own table description and an empty child
        ' collection.
        Dim objTG As New clsDATA_FODoan
        With objTG
            ' Values go through the setters, which raise a flag wherever a value differs from the
            ' fresh object's defaults. The flag copies below then overwrite those flags, so the
            ' copy ends up with exactly the source's flags.
            .ID = m_ID
            .Parent = m_Parent
            .TenDoan = m_TenDoan
            .SoGPDuLich = m_SoGPDuLich
            .SoLUongKhach = m_SoLUongKhach
            .SoLuongPhong = m_SoLuongPhong
            .DenTu = m_DenTu
            .NgayVao = m_NgayVao
            .NgayRa = m_NgayRa
            .LoaiKhach = m_LoaiKhach
            .TruongDoan = m_TruongDoan
            .SoDT = m_SoDT
            .NguoiDung = m_NguoiDung
            .CapDo = m_CapDo
            .TGTN = m_TGTN
            .Status = m_Status
            .FlagType = m_FlagType
            .GhiChu = m_GhiChu
            .SoPhong = m_SoPhong
            .m_ID_Change = m_ID_Change
            ' Copying the recorded ID makes the copy's sqlUpdate match the same row as the
            ' source's.
            .m_ID_Old = m_ID_Old
            .m_Parent_Change = m_Parent_Change
            .m_TenDoan_Change = m_TenDoan_Change
            .m_SoGPDuLich_Change = m_SoGPDuLich_Change
            .m_SoLUongKhach_Change = m_SoLUongKhach_Change
            .m_SoLuongPhong_Change = m_SoLuongPhong_Change
            .m_DenTu_Change = m_DenTu_Change
            .m_NgayVao_Change = m_NgayVao_Change
            .m_NgayRa_Change = m_NgayRa_Change
            .m_LoaiKhach_Change = m_LoaiKhach_Change
            .m_TruongDoan_Change = m_TruongDoan_Change
            .m_SoDT_Change = m_SoDT_Change
            .m_NguoiDung_Change = m_NguoiDung_Change
            .m_CapDo_Change = m_CapDo_Change
            .m_TGTN_Change = m_TGTN_Change
            .m_Status_Change = m_Status_Change
            .m_FlagType_Change = m_FlagType_Change
            .m_GhiChu_Change = m_GhiChu_Change
            .StyleSave = m_styleSave
            .Key = m_Key

            Dim objSU As clsDATA_FOKhach
            ' Each child is duplicated by its own Copy and added under its original key, so
            ' editing the copy's children leaves the source's children untouched.
            For Each objSU In m_Childrents
                .Childrents.Add(CType(objSU.Copy, clsDATA_FOKhach), objSU.Key())
            Next
        End With
        Copy = objTG
    End Function

    Public Overrides Function CreateObject() As PublicDefine.CObjectEx
        CreateObject = New clsDATA_FODoan
    End Function

    Public Overrides Sub Paste(ByVal oPaste As PublicDefine.CObjectEx)

    End Sub
    Public Overrides Sub SetDataChange()
        ' Clears every flag and records the current ID as the one sqlUpdate will match on.
        SetDataChange(False)
    End Sub
    Public Overrides Sub SetDataChange(ByVal Value As Boolean)
        ' The ID is captured before the flags change. Passing True raises every flag, so the next
        ' sqlUpdate writes all eighteen columns.
        m_ID_Old = m_ID
        m_ID_Change = Value
        m_Parent_Change = Value
        m_TenDoan_Change = Value
        m_SoGPDuLich_Change = Value
        m_SoLUongKhach_Change = Value
        m_SoLuongPhong_Change = Value
        m_DenTu_Change = Value
        m_NgayVao_Change = Value
        m_NgayRa_Change = Value
        m_LoaiKhach_Change = Value
        m_TruongDoan_Change = Value
        m_SoDT_Change = Value
        m_NguoiDung_Change = Value
        m_CapDo_Change = Value
        m_TGTN_Change = Value
        m_Status_Change = Value
        m_FlagType_Change = Value
        m_GhiChu_Change = Value
    End Sub

#Region " Table "
    Public Overrides Function sqlDelete() As String
        ' Matches on the current m_ID, not the recorded one, so if the ID changed after
        ' SetDataChange, the delete uses the new value.
        sqlDelete = "DELETE FROM " & TableDATA_FODoan.TableDATA_FODoan.szNameTable _
                    & " WHERE " & TableDATA_FODoan.TableDATA_FODoan.szID _
                    & " = " & m_ID
    End Function

    Public Overrides Function sqlInsert() As String
        ' Writes all 18 columns whatever the change flags say, and the values follow the column
        ' list in the same order. Numbers are concatenated as they are and strings pass through
        ' cvtSQL_String. Dates become text through VB's Date-to-String conversion, which follows
        ' the current culture, and SQL Server's convert with style 103 then reads that text as
        ' day/month/year.
        sqlInsert = " INSERT INTO " & TableDATA_FODoan.TableDATA_FODoan.szNameTable & " (" & TableDATA_FODoan.TableDATA_FODoan.szID & "," & TableDATA_FODoan.TableDATA_FODoan.szParent & "," & TableDATA_FODoan.TableDATA_FODoan.szTenDoan & "," & TableDATA_FODoan.TableDATA_FODoan.szSoGPDuLich & "," & TableDATA_FODoan.TableDATA_FODoan.szSoLUongKhach & "," & TableDATA_FODoan.TableDATA_FODoan.szSoLuongPhong & "," & TableDATA_FODoan.TableDATA_FODoan.szDenTu & "," & TableDATA_FODoan.TableDATA_FODoan.szNgayVao & "," & TableDATA_FODoan.TableDATA_FODoan.szNgayRa & "," & TableDATA_FODoan.TableDATA_FODoan.szLoaiKhach & "," & TableDATA_FODoan.TableDATA_FODoan.szTruongDoan & "," & TableDATA_FODoan.TableDATA_FODoan.szSoDT & "," & TableDATA_FODoan.TableDATA_FODoan.szNguoiDung & "," & TableDATA_FODoan.TableDATA_FODoan.szCapDo & "," & TableDATA_FODoan.TableDATA_FODoan.szTGTN & "," & TableDATA_FODoan.TableDATA_FODoan.szStatus & "," & TableDATA_FODoan.TableDATA_FODoan.szFlagType & "," & TableDATA_FODoan.TableDATA_FODoan.szGhiChu & ") VALUES (" & m_ID & "," & m_Parent & "," & cvtSQL_String(m_TenDoan) & "," & cvtSQL_String(m_SoGPDuLich) & "," & m_SoLUongKhach & "," & m_SoLuongPhong & "," & cvtSQL_String(m_DenTu) & ",convert(Datetime,'" & m_NgayVao & "',103),convert(Datetime,'" & m_NgayRa & "',103)," & m_LoaiKhach & "," & cvtSQL_String(m_TruongDoan) & "," & cvtSQL_String(m_SoDT) & "," & m_NguoiDung & "," & m_CapDo & ",convert(Datetime,'" & m_TGTN & "',103)," & m_Status & "," & m_FlagType & "," & cvtSQL_String(m_GhiChu) & ")"
    End Function

    Public Overrides Function sqlUpdate() As String
        ' When no flag is raised, the function exits before any assignment and returns Nothing
        ' instead of an UPDATE. Callers must treat an empty result as nothing to save.
        If m_ID_Change = False AndAlso m_Parent_Change = False AndAlso m_TenDoan_Change = False AndAlso m_SoGPDuLich_Change = False AndAlso m_SoLUongKhach_Change = False AndAlso m_SoLuongPhong_Change = False AndAlso m_DenTu_Change = False AndAlso m_NgayVao_Change = False AndAlso m_NgayRa_Change = False AndAlso m_LoaiKhach_Change = False AndAlso m_TruongDoan_Change = False AndAlso m_SoDT_Change = False AndAlso m_NguoiDung_Change = False AndAlso m_CapDo_Change = False AndAlso m_TGTN_Change = False AndAlso m_Status_Change = False AndAlso m_FlagType_Change = False AndAlso m_GhiChu_Change = False Then Exit Function
        sqlUpdate = "UPDATE " & TableDATA_FODoan.TableDATA_FODoan.szNameTable & " SET "
        ' Each raised flag appends one "column = value," pair, in a fixed column order.
        If m_ID_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szID & " = " & m_ID & ","
        If m_Parent_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szParent & " = " & m_Parent & ","
        If m_TenDoan_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szTenDoan & " = " & cvtSQL_String(m_TenDoan) & ","
        If m_SoGPDuLich_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szSoGPDuLich & " = " & cvtSQL_String(m_SoGPDuLich) & ","
        If m_SoLUongKhach_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szSoLUongKhach & " = " & m_SoLUongKhach & ","
        If m_SoLuongPhong_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szSoLuongPhong & " = " & m_SoLuongPhong & ","
        If m_DenTu_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szDenTu & " = " & cvtSQL_String(m_DenTu) & ","
        If m_NgayVao_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szNgayVao & " = convert(datetime,'" & m_NgayVao & "',103),"
        If m_NgayRa_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szNgayRa & " = convert(datetime,'" & m_NgayRa & "',103),"
        If m_LoaiKhach_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szLoaiKhach & " = " & m_LoaiKhach & ","
        If m_TruongDoan_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szTruongDoan & " = " & cvtSQL_String(m_TruongDoan) & ","
        If m_SoDT_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szSoDT & " = " & cvtSQL_String(m_SoDT) & ","
        If m_NguoiDung_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szNguoiDung & " = " & m_NguoiDung & ","
        If m_CapDo_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szCapDo & " = " & m_CapDo & ","
        If m_TGTN_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szTGTN & " = convert(datetime,'" & m_TGTN & "',103),"
        If m_Status_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szStatus & " = " & m_Status & ","
        If m_FlagType_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szFlagType & " = " & m_FlagType & ","
        If m_GhiChu_Change Then sqlUpdate = sqlUpdate & TableDATA_FODoan.TableDATA_FODoan.szGhiChu & " = " & cvtSQL_String(m_GhiChu) & ","
        ' Drops the trailing comma after the last pair; the guard above ensures at least one pair
        ' exists. Example: if ID changed from 5 to 7 after SetDataChange and TenDoan also changed,
        ' the result is SET ID = 7, TenDoan = ... WHERE ID = 5.
        If Len(sqlUpdate) > 0 Then sqlUpdate = Left(sqlUpdate, Len(sqlUpdate) - 1)
        ' The row is matched on the ID it was stored under, even when m_ID was changed.
        sqlUpdate = sqlUpdate & " WHERE " & TableDATA_FODoan.TableDATA_FODoan.szID & " = " & IIf(m_ID_Change, m_ID_Old, m_ID)
    End Function
    Public Function sqlSelect() As String
        ' Uses the same column order as sqlInsert but has no WHERE, so it reads every row of the
        ' table. Unlike the other builders, it is not an override.
        sqlSelect = " SELECT " & TableDATA_FODoan.TableDATA_FODoan.szID & "," & TableDATA_FODoan.TableDATA_FODoan.szParent & "," & TableDATA_FODoan.TableDATA_FODoan.szTenDoan & "," & TableDATA_FODoan.TableDATA_FODoan.szSoGPDuLich & "," & TableDATA_FODoan.TableDATA_FODoan.szSoLUongKhach & "," & TableDATA_FODoan.TableDATA_FODoan.szSoLuongPhong & "," & TableDATA_FODoan.TableDATA_FODoan.szDenTu & "," & TableDATA_FODoan.TableDATA_FODoan.szNgayVao & "," & TableDATA_FODoan.TableDATA_FODoan.szNgayRa & "," & TableDATA_FODoan.TableDATA_FODoan.szLoaiKhach & "," & TableDATA_FODoan.TableDATA_FODoan.szTruongDoan & "," & TableDATA_FODoan.TableDATA_FODoan.szSoDT & "," & TableDATA_FODoan.TableDATA_FODoan.szNguoiDung & "," & TableDATA_FODoan.TableDATA_FODoan.szCapDo & "," & TableDATA_FODoan.TableDATA_FODoan.szTGTN & "," & TableDATA_FODoan.TableDATA_FODoan.szStatus & "," & TableDATA_FODoan.TableDATA_FODoan.szFlagType & "," & TableDATA_FODoan.TableDATA_FODoan.szGhiChu & " FROM  " & TableDATA_FODoan.TableDATA_FODoan.szNameTable
    End Function
#End Region

#End Region

#Region " Constructor - Destructor "

    Public Sub New()
        ' Called on this instance's own DeclareTableList, so each object builds its SQL from its
        ' own table description.
        TableDATA_FODoan.DeclareTable()
        ' The child collection exists from construction onward, so Copy and GetListPhong can
        ' iterate it straight away.
        m_Childrents = New clsDATA_FOKhachs
    End Sub

#End Region
    Public Overrides Property FlagLive() As Boolean
        Get
            ' True for every StyleSave except Delete. The setter ignores its value, so this
            ' depends on StyleSave alone.
            Return m_styleSave <> PublicDefine.enumStyleSave.enStyleSave_Delete And _
            m_styleSave <> PublicDefine.enumStyleSave.enStyleSave_Delete
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property


    ''' <summary>
    ''' Joins the children's SoPhong values in collection order, putting a comma after each, then
    ''' drops the final comma.
    ''' </summary>
    Function GetListPhong() As String
        Dim m As clsDATA_FOKhach
        Dim r As String = ""
        For Each m In m_Childrents
            r &= m.SoPhong & ","
        Next
        ' The trim test fails only when there are no children, and the result is then an empty
        ' string; with any child, the commas keep the text non-blank. Example: rooms 101 and 102
        ' give "101,102", and two children with empty rooms give ",".
        If r.Trim.Length > 0 Then r = Left(r, r.Length - 1)
        Return r
    End Function
End Class
