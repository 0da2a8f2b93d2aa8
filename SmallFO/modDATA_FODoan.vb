Option Strict Off
Option Explicit On
Imports PublicDefine
Imports System.Data.SqlClient
Module modDATA_FODoan

    Function Load(ByRef mSQLConnect As SqlConnection, Optional ByRef sFieldWhere As String = "", Optional ByRef szValue As Integer = 0) As clsDATA_FODoans
        Dim IndexGuest As New BLData60.BLIndex("DMUC_FOGuestType")


        Dim oRSReader As SqlDataReader
        Dim oDATA_FODoan As New clsDATA_FODoan
        Dim sSQL As String

        ' The filter is applied only when a field name is given and the value is above zero;
        ' otherwise every group is read.
        If Trim(sFieldWhere) <> "" And szValue > 0 Then
            sSQL = oDATA_FODoan.sqlSelect & " WHERE " & sFieldWhere & " = " & szValue
        Else
            sSQL = oDATA_FODoan.sqlSelect
        End If
        Load = New clsDATA_FODoans
        oRSReader = ExcuteQuery(sSQL, mSQLConnect)
        Do While Not oRSReader Is Nothing AndAlso oRSReader.Read
            oDATA_FODoan = New clsDATA_FODoan
            ReadFromRS2Obj(oRSReader, oDATA_FODoan)
            ' Only groups with a guest type above zero get ObjLoaiKhach set.
            If oDATA_FODoan.LoaiKhach > 0 Then
                ' Each group gets a guest type object of its own.
                IndexGuest = New BLData60.BLIndex("DMUC_FOGuestType")
                IndexGuest.ID = oDATA_FODoan.LoaiKhach
                IndexGuest.Load()
                oDATA_FODoan.ObjLoaiKhach = IndexGuest
            End If

            oDATA_FODoan.SetDataChange()
            oDATA_FODoan.Key = oDATA_FODoan.ID
            ' Loaded rows are marked enStyleSave_Update, so a later Save sends an update rather than an
            ' insert.
            oDATA_FODoan.StyleSave = enumStyleSave.enStyleSave_Update
            Load.Add(oDATA_FODoan, oDATA_FODoan.Key)
            oDATA_FODoan = Nothing
        Loop
        oDATA_FODoan = Nothing
        If Not oRSReader Is Nothing AndAlso Not oRSReader.IsClosed Then oRSReader.Close()
        oRSReader = Nothing
    End Function

    Function LoadByQuery(ByRef mSQLConnect As SqlConnection, ByRef szSQL As String) As clsDATA_FODoans
        Dim oRSReader As SqlDataReader
        Dim oDATA_FODoan As New clsDATA_FODoan

        Dim zDATA_FODoans As clsDATA_FODoans

        ' A blank query returns Nothing rather than an empty collection, and no reader is opened.
        If Len(Trim(szSQL)) > 0 Then
            zDATA_FODoans = New clsDATA_FODoans
            oRSReader = ExcuteQuery(szSQL, mSQLConnect)
            Do While Not oRSReader Is Nothing AndAlso oRSReader.Read
                oDATA_FODoan = New clsDATA_FODoan
                ReadFromRS2Obj(oRSReader, oDATA_FODoan)
                oDATA_FODoan.SetDataChange()
                oDATA_FODoan.Key = oDATA_FODoan.ID
                oDATA_FODoan.StyleSave = enumStyleSave.enStyleSave_Update
                zDATA_FODoans.Add(oDATA_FODoan, oDATA_FODoan.Key)
                oDATA_FODoan = Nothing
            Loop
        End If
        oDATA_FODoan = Nothing
        If Not oRSReader Is Nothing AndAlso Not oRSReader.IsClosed Then oRSReader.Close()
        oRSReader = Nothing
        LoadByQuery = zDATA_FODoans
    End Function

    Sub Save(ByRef oDATA_FODoans As clsDATA_FODoans, ByRef mSQLConnect As SqlConnection)
        Dim oDATA_FODoan As clsDATA_FODoan
        Dim BAgent As New clsDATA_FODoans
        Dim sKey As Object
        For Each oDATA_FODoan In oDATA_FODoans
            ' IDNew is passed as 0 for each record, so every insert reads the current maximum ID
            ' again.
            If oDATA_FODoan.StyleSave <> enumStyleSave.enStyleSave_NewDel Then
                SaveDetail(oDATA_FODoan, mSQLConnect, 0, True)
            End If
            ' Only records left in enStyleLoad after saving go into the new collection, with
            ' those whose insert failed. Deleted records are dropped. Inserted ones stay because
            ' SaveDetail switches them to enStyleLoad.
            If oDATA_FODoan.StyleSave = enumStyleSave.enStyleSave_Update Or oDATA_FODoan.StyleSave = enumStyleSave.enStyleSave_New Then
                sKey = oDATA_FODoan.Key
                BAgent.Add(oDATA_FODoan.Copy, sKey)
                oDATA_FODoan.Key = sKey
            End If
        Next 'Delete or Insert or update each allocated object
        oDATA_FODoans = Nothing
        ' The caller's collection is replaced by the rebuilt one through the ByRef parameter.
        oDATA_FODoans = BAgent
        BAgent = Nothing
        oDATA_FODoan = Nothing
    End Sub

    Sub SaveDetail(ByRef oDATA_FODoan As clsDATA_FODoan, ByRef mSQLConnect As SqlConnection, ByRef IDNew As Integer, Optional ByVal isSaveChild As Boolean = True)
        Dim objDATA_FOKhachs As clsDATA_FOKhachs
        Dim szSQL As String
        Dim sPrimarykey As String
        Dim table As String
        table = oDATA_FODoan.TableDATA_FODoan.TableDATA_FODoan.szNameTable
        sPrimarykey = oDATA_FODoan.TableDATA_FODoan.TableDATA_FODoan.szID
        Dim iStyleSave As enumStyleSave = oDATA_FODoan.StyleSave
        Select Case oDATA_FODoan.StyleSave
            Case enumStyleSave.enStyleSave_New
                ' A nonzero IDNew is taken as the last number used, so a caller passing one
                ' variable can number several inserts in a row. Example: a stored maximum of 41
                ' gives new ID 42.
                If IDNew = 0 Then IDNew = getMax_ID(table, sPrimarykey, mSQLConnect)

                IDNew = IDNew + 1
                oDATA_FODoan.ID = IDNew
                oDATA_FODoan.Key = oDATA_FODoan.ID.ToString
                ' The ID and state are set before sqlInsert is built, so the inserted row carries
                ' the new number.
                oDATA_FODoan.StyleSave = enumStyleSave.enStyleSave_Update
                szSQL = oDATA_FODoan.sqlInsert
                ' Day du lieu vao cac object co quan he cha-con
                Dim objDATA_FOKhach As clsDATA_FOKhach
                ' Guests take the group's new ID before they are saved below.
                For Each objDATA_FOKhach In oDATA_FODoan.Childrents
                    objDATA_FOKhach.Parent = oDATA_FODoan.ID
                Next
            Case enumStyleSave.enStyleSave_Update
                szSQL = oDATA_FODoan.sqlUpdate

                ' Day du lieu vao cac object co quan he cha-con
                Dim objDATA_FOKhach As clsDATA_FOKhach
                For Each objDATA_FOKhach In oDATA_FODoan.Childrents
                    objDATA_FOKhach.Parent = oDATA_FODoan.ID
                Next
            Case enumStyleSave.enStyleSave_Delete
                szSQL = oDATA_FODoan.sqlDelete
        End Select
        ' A state with no case above leaves szSQL empty, and then nothing is executed.
        If Trim(szSQL) <> "" And oDATA_FODoan.StyleSave <> enumStyleSave.enStyleSave_NewDel Then
            If ExcuteNoQuery(szSQL, mSQLConnect) Then
                oDATA_FODoan.SetDataChange()
            Else
                ' A failed statement leaves the record as it was, so a failed insert stays new.
                oDATA_FODoan.StyleSave = iStyleSave
            End If
        End If
        If isSaveChild Then
            ' Guests are saved after the group row, and only while the group is live.
            If oDATA_FODoan.FlagLive Then
                'Delete or Insert or update each allocated object
                objDATA_FOKhachs = oDATA_FODoan.Childrents
                modDATA_FOKhach.Save(objDATA_FOKhachs, mSQLConnect)
                ' The group keeps the saved guests; deleted ones leave it and are not sent again.
                oDATA_FODoan.Childrents = objDATA_FOKhachs
                objDATA_FOKhachs = Nothing
            End If
        End If

    End Sub

End Module
