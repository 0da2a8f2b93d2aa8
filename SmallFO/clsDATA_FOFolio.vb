' Holds one row of the folio table together with a change flag for each column, and builds the SQL
' text that inserts, updates, deletes or selects that row. Each setter raises its column's flag
' only when the value differs, and the flag stays raised until SetDataChange resets all flags and
' records the current ID as the old ID. sqlUpdate then writes only the flagged columns and, when
' the ID itself changed, finds the row by that old ID. StyleSave tracks whether the row is new or
' deleted, FlagLive reads it, and Copy carries values, flags and state to a fresh object.
' clsDATA_FOFolios keeps these rows in a CollectionEX and casts each item back to clsDATA_FOFolio.
Imports PublicDefine
Public Class clsDATA_FOFolio
    Inherits CObjectEx

    Private m_ID As Integer
    ' The stored row's ID, taken at each SetDataChange, so an update still finds that row.
    Private m_ID_Old As Integer
    ''' <summary>
    ''' The change flags are public so that Copy and callers can set them directly. Each flag is
    ''' sticky: if ID goes from 5 to 7 the flag turns True, and setting it back to 5 leaves the flag
    ''' True until SetDataChange resets it.
    ''' </summary>
    Public m_ID_Change As Boolean
    Private m_Parent As Integer
    Public m_Parent_Change As Boolean
    Private m_IDKhach As Integer
    Public m_IDKhach_Change As Boolean
    Private m_SoPhong As String
    Public m_SoPhong_Change As Boolean
    Private m_DienGiai As String
    Public m_DienGiai_Change As Boolean
    Private m_IDKhach1 As Integer
    Public m_IDKhach1_Change As Boolean
    Private m_SoLuong As Double
    Public m_SoLuong_Change As Boolean
    Private m_DonGia As Double
    Public m_DonGia_Change As Boolean
    Private m_ThanhTien As Double
    Public m_ThanhTien_Change As Boolean
    Private m_Status As Integer
    Public m_Status_Change As Boolean
    Private m_FlagType As Integer
    Public m_FlagType_Change As Boolean
    Private m_ParentMe As Integer
    Public m_ParentMe_Change As Boolean
    Private m_NguoiDung As Integer
    Public m_NguoiDung_Change As Boolean
    Private m_CapDo As Integer
    Public m_CapDo_Change As Boolean
    Private m_TGTN As Date
    Public m_TGTN_Change As Boolean
    Private m_NGayVao As Date
    Public m_NGayVao_Change As Boolean
    Private m_NgayRa As Date
    Public m_NgayRa_Change As Boolean
    Private m_Key As String

    ''' <summary>
    ''' Supplies the table and column names that every SQL builder reads through
    ''' TableDATA_FOFolio.TableDATA_FOFolio, so it must be declared, as New does, before any sqlXxx
    ''' call.
    ''' </summary>
    Public TableDATA_FOFolio As DeclareTableList
    '####################################################################
    ' Property Get, Let forTable: DATA_FOFolio
    '####################################################################
    Public Property ID() As Integer
        Get
            ID = m_ID
        End Get
        Set(ByVal Value As Integer)
            ' The test on the flag comes first so that a raised flag is never lowered by a later
            ' equal value; only the first real difference turns it on.
            If Not m_ID_Change Then m_ID_Change = (m_ID <> Value)
            m_ID = Value
        End Set
    End Property

    Public Property Parent() As Integer
        Get
            Parent = m_Parent
        End Get
        Set(ByVal Value As Integer)
            If Not m_Parent_Change Then m_Parent_Change = (m_Parent <> Value)
            m_Parent = Value
        End Set
    End Property

    Public Property IDKhach() As Integer
        Get
            IDKhach = m_IDKhach
        End Get
        Set(ByVal Value As Integer)
            If Not m_IDKhach_Change Then m_IDKhach_Change = (m_IDKhach <> Value)
            m_IDKhach = Value
        End Set
    End Property

    Public Property SoPhong() As String
        Get
            SoPhong = m_SoPhong
        End Get
        Set(ByVal Value As String)
            ' The string comparison of Visual Basic treats Nothing and "" as equal, so setting ""
            ' on a field still holding Nothing leaves the flag down.
            If Not m_SoPhong_Change Then m_SoPhong_Change = (m_SoPhong <> Value)
            m_SoPhong = Value
        End Set
    End Property

    Public Property DienGiai() As String
        Get
            DienGiai = m_DienGiai
        End Get
        Set(ByVal Value As String)
            If Not m_DienGiai_Change Then m_DienGiai_Change = (m_DienGiai <> Value)
            m_DienGiai = Value
        End Set
    End Property

    Public Property IDKhach1() As Integer
        Get
            IDKhach1 = m_IDKhach1
        End Get
        Set(ByVal Value As Integer)
            If Not m_IDKhach1_Change Then m_IDKhach1_Change = (m_IDKhach1 <> Value)
            m_IDKhach1 = Value
        End Set
    End Property

    Public Property SoLuong() As Double
        Get
            SoLuong = m_SoLuong
        End Get
        Set(ByVal Value As Double)
            ' The doubles are compared exactly, so any difference at all, even one from rounding,
            ' raises the flag and puts the column into the next update.
            If Not m_SoLuong_Change Then m_SoLuong_Change = (m_SoLuong <> Value)
            m_SoLuong = Value
        End Set
    End Property

    Public Property DonGia() As Double
        Get
            DonGia = m_DonGia
        End Get
        Set(ByVal Value As Double)
            If Not m_DonGia_Change Then m_DonGia_Change = (m_DonGia <> Value)
            m_DonGia = Value
        End Set
    End Property

    Public Property ThanhTien() As Double
        Get
            ThanhTien = m_ThanhTien
        End Get
        Set(ByVal Value As Double)
            If Not m_ThanhTien_Change Then m_ThanhTien_Change = (m_ThanhTien <> Value)
            m_ThanhTien = Value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Status = m_Status
        End Get
        Set(ByVal Value As Integer)
            If Not m_Status_Change Then m_Status_Change = (m_Status <> Value)
            m_Status = Value
        End Set
    End Property

    Public Property FlagType() As Integer
        Get
            FlagType = m_FlagType
        End Get
        Set(ByVal Value As Integer)
            If Not m_FlagType_Change Then m_FlagType_Change = (m_FlagType <> Value)
            m_FlagType = Value
        End Set
    End Property

    Public Property ParentMe() As Integer
        Get
            ParentMe = m_ParentMe
        End Get
        Set(ByVal Value As Integer)
            If Not m_ParentMe_Change Then m_ParentMe_Change = (m_ParentMe <> Value)
            m_ParentMe = Value
        End Set
    End Property

    Public Property NguoiDung() As Integer
        Get
            NguoiDung = m_NguoiDung
        End Get
        Set(ByVal Value As Integer)
            If Not m_NguoiDung_Change Then m_NguoiDung_Change = (m_NguoiDung <> Value)
            m_NguoiDung = Value
        End Set
    End Property

    Public Property CapDo() As Integer
        Get
            CapDo = m_CapDo
        End Get
        Set(ByVal Value As Integer)
            If Not m_CapDo_Change Then m_CapDo_Change = (m_CapDo <> Value)
            m_CapDo = Value
        End Set
    End Property

    Public Property TGTN() As Date
        Get
            TGTN = m_TGTN
        End Get
        Set(ByVal Value As Date)
            ' An unset date field holds Date.MinValue, so the first assignment of any other date
            ' raises the flag.
            If Not m_TGTN_Change Then m_TGTN_Change = (m_TGTN <> Value)
            m_TGTN = Value
        End Set
    End Property

    Public Property NGayVao() As Date
        Get
            NGayVao = m_NGayVao
        End Get
        Set(ByVal Value As Date)
            If Not m_NGayVao_Change Then m_NGayVao_Change = (m_NGayVao <> Value)
            m_NGayVao = Value
        End Set
    End Property

    Public Property NgayRa() As Date
        Get
            NgayRa = m_NgayRa
        End Get
        Set(ByVal Value As Date)
            If Not m_NgayRa_Change Then m_NgayRa_Change = (m_NgayRa <> Value)
            m_NgayRa = Value
        End Set
    End Property


    ''' <summary>
    ''' Key has no change flag and appears in none of the SQL builders; it is only copied.
    ''' </summary>
    Public Overrides Property Key() As String
        Get
            Key = m_Key
        End Get
        Set(ByVal Value As String)
            m_Key = Value
        End Set
    End Property


    ''' <summary>
    ''' Values are assigned through the setters on a fresh object, which raises flags for whatever
    ''' differs from the defaults. The flag lines that follow then overwrite those flags, so the
    ''' copy ends with exactly the source's flags; copying the flags first would let the setters
    ''' change them.
    ''' </summary>
    Public Overrides Function Copy() As CObjectEx
        Dim objCopy As New clsDATA_FOFolio
        With objCopy
            .ID = m_ID
            .Parent = m_Parent
            .IDKhach = m_IDKhach
            .SoPhong = m_SoPhong
            .DienGiai = m_DienGiai
            .IDKhach1 = m_IDKhach1
            .SoLuong = m_SoLuong
            .DonGia = m_DonGia
            .ThanhTien = m_ThanhTien
            .Status = m_Status
            .FlagType = m_FlagType
            .ParentMe = m_ParentMe
            .NguoiDung = m_NguoiDung
            .CapDo = m_CapDo
            .TGTN = m_TGTN
            .NGayVao = m_NGayVao
            .NgayRa = m_NgayRa
            .m_ID_Change = m_ID_Change
            ' Carrying the old ID lets the copy's sqlUpdate still target the row as it is stored
            ' when the ID was changed.
            .m_ID_Old = m_ID_Old
            .m_Parent_Change = m_Parent_Change
            .m_IDKhach_Change = m_IDKhach_Change
            .m_SoPhong_Change = m_SoPhong_Change
            .m_DienGiai_Change = m_DienGiai_Change
            .m_IDKhach1_Change = m_IDKhach1_Change
            .m_SoLuong_Change = m_SoLuong_Change
            .m_DonGia_Change = m_DonGia_Change
            .m_ThanhTien_Change = m_ThanhTien_Change
            .m_Status_Change = m_Status_Change
            .m_FlagType_Change = m_FlagType_Change
            .m_ParentMe_Change = m_ParentMe_Change
            .m_NguoiDung_Change = m_NguoiDung_Change
            .m_CapDo_Change = m_CapDo_Change
            .m_TGTN_Change = m_TGTN_Change
            .m_NGayVao_Change = m_NGayVao_Change
            .m_NgayRa_Change = m_NgayRa_Change
            ' The state is copied to the field, not through the setter, so a stored row marked
            ' deleted stays deleted instead of becoming new-deleted.
            .m_styleSave = m_styleSave
            .Key = m_Key
        End With
        Copy = objCopy
        ' Clearing the local variable does not affect the value already assigned to Copy, so the
        ' caller still gets the new object.
        objCopy = Nothing
    End Function

    Public Overrides Function CreateObject() As CObjectEx
        CreateObject = New clsDATA_FOFolio
    End Function

    Public Overrides Property FlagLive() As Boolean
        Get
            ' A row counts as live unless its state is NewDel or Delete; the setter ignores the
            ' value it is given, so this can only change through StyleSave.
            FlagLive = m_styleSave <> enumStyleSave.enStyleSave_NewDel And m_styleSave <> enumStyleSave.enStyleSave_Delete
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Overrides Sub Paste(ByVal oPaste As CObjectEx)
    End Sub

    ''' <summary>
    ''' The form without an argument clears every flag, so the next sqlUpdate sees no change until a
    ''' setter raises one.
    ''' </summary>
    Public Overrides Sub SetDataChange()
        Call SetDataChange(False)
    End Sub

    Public Overrides Sub SetDataChange(ByVal Value As Boolean)
        ' The old ID is taken before the flags are reset. For example, a row loaded with ID 5 gets
        ' m_ID_Old 5; if ID is then set to 7, sqlUpdate writes "ID = 7" with "WHERE ID = 5".
        m_ID_Old = m_ID
        ' Passing True raises every flag instead, so the next sqlUpdate writes every column.
        m_ID_Change = Value
        m_Parent_Change = Value
        m_IDKhach_Change = Value
        m_SoPhong_Change = Value
        m_DienGiai_Change = Value
        m_IDKhach1_Change = Value
        m_SoLuong_Change = Value
        m_DonGia_Change = Value
        m_ThanhTien_Change = Value
        m_Status_Change = Value
        m_FlagType_Change = Value
        m_ParentMe_Change = Value
        m_NguoiDung_Change = Value
        m_CapDo_Change = Value
        m_TGTN_Change = Value
        m_NGayVao_Change = Value
        m_NgayRa_Change = Value
    End Sub

    Public Overrides Function sqlDelete() As String
        ' The row is chosen by the current m_ID, which is concatenated into the text as a number.
        sqlDelete = "DELETE FROM " & TableDATA_FOFolio.TableDATA_FOFolio.szNameTable & " WHERE " & TableDATA_FOFolio.TableDATA_FOFolio.szID & " = " & m_ID
    End Function

    Public Overrides Function sqlInsert() As String
        ' The column order here must match the value order on the next line; a new column needs
        ' both lines, sqlSelect and a flag in sqlUpdate.
        sqlInsert = " INSERT INTO " & TableDATA_FOFolio.TableDATA_FOFolio.szNameTable & " (" & TableDATA_FOFolio.TableDATA_FOFolio.szID & "," & TableDATA_FOFolio.TableDATA_FOFolio.szParent & "," & TableDATA_FOFolio.TableDATA_FOFolio.szIDKhach & "," & TableDATA_FOFolio.TableDATA_FOFolio.szSoPhong & "," & TableDATA_FOFolio.TableDATA_FOFolio.szDienGiai & "," & TableDATA_FOFolio.TableDATA_FOFolio.szIDKhach1 & "," & TableDATA_FOFolio.TableDATA_FOFolio.szSoLuong & "," & TableDATA_FOFolio.TableDATA_FOFolio.szDonGia & "," & TableDATA_FOFolio.TableDATA_FOFolio.szThanhTien & "," & TableDATA_FOFolio.TableDATA_FOFolio.szStatus & "," & TableDATA_FOFolio.TableDATA_FOFolio.szFlagType & "," & TableDATA_FOFolio.TableDATA_FOFolio.szParentMe & "," & TableDATA_FOFolio.TableDATA_FOFolio.szNguoiDung & "," & TableDATA_FOFolio.TableDATA_FOFolio.szCapDo & "," & TableDATA_FOFolio.TableDATA_FOFolio.szTGTN & "," & TableDATA_FOFolio.TableDATA_FOFolio.szNGayVao & "," & TableDATA_FOFolio.TableDATA_FOFolio.szNgayRa & ") VALUES ("
        ' Every column is written whatever its flag. Strings go through cvtSQL_String, doubles
        ' through cvtStdNumber and dates through cvt_Datetime, while integers are concatenated as
        ' they are.
        sqlInsert = sqlInsert & m_ID & "," & m_Parent & "," & m_IDKhach & "," & cvtSQL_String(m_SoPhong) & "," & cvtSQL_String(m_DienGiai) & "," & m_IDKhach1 & "," & cvtStdNumber(m_SoLuong) & "," & cvtStdNumber(m_DonGia) & "," & cvtStdNumber(m_ThanhTien) & "," & m_Status & "," & m_FlagType & "," & m_ParentMe & "," & m_NguoiDung & "," & m_CapDo & "," & cvt_Datetime(m_TGTN) & "," & cvt_Datetime(m_NGayVao) & "," & cvt_Datetime(m_NgayRa) & ")"
    End Function

    Public Overrides Function sqlUpdate() As String
        ' When no flag is raised the function assigns nothing and returns Nothing, which callers
        ' must read as meaning there is nothing to update.
        If m_ID_Change Or m_Parent_Change Or m_IDKhach_Change Or m_SoPhong_Change Or m_DienGiai_Change Or m_IDKhach1_Change Or m_SoLuong_Change Or m_DonGia_Change Or m_ThanhTien_Change Or m_Status_Change Or m_FlagType_Change Or m_ParentMe_Change Or m_NguoiDung_Change Or m_CapDo_Change Or m_TGTN_Change Or m_NGayVao_Change Or m_NgayRa_Change Then
            sqlUpdate = "UPDATE " & TableDATA_FOFolio.TableDATA_FOFolio.szNameTable & " SET "
            If m_ID_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szID & " = " & m_ID & ","
            End If
            If m_Parent_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szParent & " = " & m_Parent & ","
            End If
            If m_IDKhach_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szIDKhach & " = " & m_IDKhach & ","
            End If
            If m_SoPhong_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szSoPhong & " = " & cvtSQL_String(m_SoPhong) & ","
            End If
            If m_DienGiai_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szDienGiai & " = " & cvtSQL_String(m_DienGiai) & ","
            End If
            If m_IDKhach1_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szIDKhach1 & " = " & m_IDKhach1 & ","
            End If
            If m_SoLuong_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szSoLuong & " = " & cvtStdNumber(m_SoLuong) & ","
            End If
            If m_DonGia_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szDonGia & " = " & cvtStdNumber(m_DonGia) & ","
            End If
            If m_ThanhTien_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szThanhTien & " = " & cvtStdNumber(m_ThanhTien) & ","
            End If
            If m_Status_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szStatus & " = " & m_Status & ","
            End If
            If m_FlagType_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szFlagType & " = " & m_FlagType & ","
            End If
            If m_ParentMe_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szParentMe & " = " & m_ParentMe & ","
            End If
            If m_NguoiDung_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szNguoiDung & " = " & m_NguoiDung & ","
            End If
            If m_CapDo_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szCapDo & " = " & m_CapDo & ","
            End If
            If m_TGTN_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szTGTN & " = " & cvt_Datetime(m_TGTN) & ","
            End If
            If m_NGayVao_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szNGayVao & " = " & cvt_Datetime(m_NGayVao) & ","
            End If
            If m_NgayRa_Change Then
                sqlUpdate = sqlUpdate & TableDATA_FOFolio.TableDATA_FOFolio.szNgayRa & " = " & cvt_Datetime(m_NgayRa) & ","
            End If
            ' Each SET clause ends with a comma, and this removes only the last one. The length
            ' check always passes here because the UPDATE prefix is already present.
            If Len(sqlUpdate) > 0 Then sqlUpdate = Left$(sqlUpdate, Len(sqlUpdate) - 1)
            ' The WHERE clause uses the old ID only when the ID changed; otherwise the current ID
            ' is still the stored one.
            sqlUpdate = sqlUpdate & " WHERE " & TableDATA_FOFolio.TableDATA_FOFolio.szID & " = " & IIf(m_ID_Change, m_ID_Old, m_ID)

        End If
    End Function

    Public Function sqlSelect() As String
        ' The select has no WHERE clause, so as built it selects every row of the table, and its
        ' columns come in the same order as those of sqlInsert.
        sqlSelect = " SELECT " & TableDATA_FOFolio.TableDATA_FOFolio.szID & "," & TableDATA_FOFolio.TableDATA_FOFolio.szParent & "," & TableDATA_FOFolio.TableDATA_FOFolio.szIDKhach & "," & TableDATA_FOFolio.TableDATA_FOFolio.szSoPhong & "," & TableDATA_FOFolio.TableDATA_FOFolio.szDienGiai & "," & TableDATA_FOFolio.TableDATA_FOFolio.szIDKhach1 & "," & TableDATA_FOFolio.TableDATA_FOFolio.szSoLuong & "," & TableDATA_FOFolio.TableDATA_FOFolio.szDonGia & "," & TableDATA_FOFolio.TableDATA_FOFolio.szThanhTien & "," & TableDATA_FOFolio.TableDATA_FOFolio.szStatus & "," & TableDATA_FOFolio.TableDATA_FOFolio.szFlagType & "," & TableDATA_FOFolio.TableDATA_FOFolio.szParentMe & "," & TableDATA_FOFolio.TableDATA_FOFolio.szNguoiDung & "," & TableDATA_FOFolio.TableDATA_FOFolio.szCapDo & "," & TableDATA_FOFolio.TableDATA_FOFolio.szTGTN & "," & TableDATA_FOFolio.TableDATA_FOFolio.szNGayVao & "," & TableDATA_FOFolio.TableDATA_FOFolio.szNgayRa & " FROM  " & TableDATA_FOFolio.TableDATA_FOFolio.szNameTable
    End Function

    Private m_styleSave As PublicDefine.enumStyleSave  '  eNone = 0, eDDeleted = 2, eNewDeleted = 3

    Public Overrides Property StyleSave() As PublicDefine.enumStyleSave
        Get
            StyleSave = m_styleSave
        End Get
        Set(ByVal Value As enumStyleSave)
            '####################################################################################################
            ' Xu ly doi tuong xoa cua doi tuong chua cap nhat vao DB
            ' Neu trang thai la eNone ma trang thai moi la xoa (2) thi chuyen thanh trang thai 3

            If m_styleSave = enumStyleSave.enStyleSave_New And Value = enumStyleSave.enStyleSave_Delete Then
                m_styleSave = enumStyleSave.enStyleSave_NewDel
            Else
                ' Any other change is stored as given, so a stored row set to Delete stays Delete,
                ' and a New row set to anything other than Delete is stored unchanged.
                m_styleSave = Value
            End If
            '####################################################################################################
        End Set
    End Property

''' <summary>
''' Every instance, including those made by Copy and CreateObject, builds and declares its own table
''' list here, which the SQL builders need.
''' </summary>
Public Sub New()
    MyBase.New()
    TableDATA_FOFolio = New DeclareTableList
    Call TableDATA_FOFolio.DeclareTable()
End Sub

End Class
''' <summary>
''' A typed wrapper over CollectionEX that hands clsDATA_FOFolio rows in and out.
''' </summary>
Public Class clsDATA_FOFolios
    Inherits CollectionEX

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns a new, empty collection of this type, not a copy of this one's items.
    ''' </summary>
    Public Overrides Function CreateObjectCollection() As CollectionEX
        CreateObjectCollection = New clsDATA_FOFolios
    End Function

    ''' <summary>
    ''' The row passes through a CObjectEx variable, and oSU is reassigned from that variable after
    ''' the base Add, so if the base call replaces the object it receives by reference, both the
    ''' caller's variable and the return value follow it.
    ''' </summary>
    Public Function Add(ByRef oSU As clsDATA_FOFolio, ByRef sKey As Object) As clsDATA_FOFolio
        Dim oCol As CObjectEx = oSU
        MyBase.Add(oCol, sKey)
        ' The cast throws an InvalidCastException if the base leaves an object of another type in
        ' oCol.
        oSU = CType(oCol, clsDATA_FOFolio)
        Add = oSU
    End Function

    ''' <summary>
    ''' Looks up by position in the base collection; the cast fails if that item is not a folio.
    ''' </summary>
    Public Function GetItem(ByVal Index As Integer) As clsDATA_FOFolio
        GetItem = CType(MyBase.GetItem(Index), clsDATA_FOFolio)
    End Function

    ''' <summary>
    ''' Looks up by key in the base collection, with the same cast as the lookup by position.
    ''' </summary>
    Public Function GetItem(ByVal Key As String) As clsDATA_FOFolio
        GetItem = CType(MyBase.GetItem(Key), clsDATA_FOFolio)
    End Function

    ''' <summary>
    ''' Returns a new folio that is not added to this collection; the caller must pass it to Add.
    ''' </summary>
    Public Function CreateObject() As clsDATA_FOFolio
        CreateObject = New clsDATA_FOFolio
    End Function
End Class
