' Moves guest rows between the database and clsDATA_FOKhachs collections. Load and LoadByQuery
' turn each reader row into a guest object keyed by its ID and marked for update. Save walks a
' collection and has SaveDetail run the insert, update or delete that each guest's StyleSave calls
' for. It then replaces the caller's collection with a new one holding copies of the rows that
' remain.
Option Explicit On 

Imports PublicDefine
Imports System.Data.SqlClient
Module modDATA_FOKhach

	' Purpose	: Load Data--DATA_FOKhach
	Public Function Load(ByRef mSQLConnect As SqlConnection, Optional ByRef sFieldWhere As String = "", Optional ByRef szValue As Integer = 0) As clsDATA_FOKhachs
        Dim rs As SqlDataReader
        Dim oTemp1 As New clsDATA_FOKhach
        Dim oTemp3 As clsDATA_FOKhachs
        Dim sSQL As String

        If Trim(sFieldWhere) <> "" And szValue > 0 Then
            sSQL = oTemp1.sqlSelect & " WHERE " & sFieldWhere & " = " & szValue
        Else
            sSQL = oTemp1.sqlSelect()
        End If

        oTemp3 = New clsDATA_FOKhachs
        rs = ExcuteQuery(sSQL, mSQLConnect)

        Do While Not rs Is Nothing AndAlso rs.Read
            oTemp1 = New clsDATA_FOKhach
            ReadFromRS2Obj(rs, oTemp1)
            ' Marking the loaded object with StyleSave Update makes a later Save issue an UPDATE
            ' for this row rather than an INSERT.
            oTemp1.SetDataChange()
            oTemp1.Key = CStr(oTemp1.ID)
            oTemp1.StyleSave = enumStyleSave.enStyleSave_Update
            oTemp3.Add(oTemp1, oTemp1.Key)
            oTemp1 = Nothing
        Loop

        If Not rs Is Nothing AndAlso Not rs.IsClosed Then rs.Close()

        Load = oTemp3

    End Function

    ' Purpose	: Load Data by Query SQL --DATA_FOKhach
    Public Function LoadByQuery(ByRef mSQLConnect As SqlConnection, ByRef szSQL As String) As clsDATA_FOKhachs
        Dim rs As SqlDataReader
        Dim oTemp1 As New clsDATA_FOKhach
        Dim oTemp3 As clsDATA_FOKhachs

        If Len(Trim(szSQL)) > 0 Then
            oTemp3 = New clsDATA_FOKhachs
            rs = ExcuteQuery(szSQL, mSQLConnect)

            Do While Not rs Is Nothing AndAlso rs.Read
                oTemp1 = New clsDATA_FOKhach
                ReadFromRS2Obj(rs, oTemp1)
                oTemp1.SetDataChange()
                oTemp1.Key = CStr(oTemp1.ID)
                oTemp1.StyleSave = enumStyleSave.enStyleSave_Update
                oTemp3.Add(oTemp1, oTemp1.Key)
                oTemp1 = Nothing
            Loop
        End If

        If Not rs Is Nothing AndAlso Not rs.IsClosed Then rs.Close()

        LoadByQuery = oTemp3

    End Function

    ' Purpose	: Save Data--DATA_FOKhach
    Public Sub Save(ByRef oDATA_FOKhachs As clsDATA_FOKhachs, ByRef mSQLConnect As SqlConnection)
        Dim oTemp As clsDATA_FOKhach
        Dim oTemp2 As clsDATA_FOKhachs
        Dim oTempNew As clsDATA_FOKhach

        ' Rows are checked after SaveDetail, so the StyleSave a row has after saving decides
        ' whether a copy is kept: stored rows, and new rows whose insert failed. Every other row
        ' is dropped from the result.
        oTemp2 = New clsDATA_FOKhachs
        For Each oTemp In oDATA_FOKhachs
            If oTemp.StyleSave <> enumStyleSave.enStyleSave_NewDel Then
                SaveDetail(oTemp, mSQLConnect, 0)
            End If
            If oTemp.StyleSave = enumStyleSave.enStyleSave_Update Or oTemp.StyleSave = enumStyleSave.enStyleSave_New Then
                oTempNew = CType(oTemp.Copy, clsDATA_FOKhach)
                oTemp2.Add(oTempNew, oTemp.Key)
            End If
        Next

        oDATA_FOKhachs = Nothing
        oDATA_FOKhachs = oTemp2
        oTemp2 = Nothing
        oTemp = Nothing

    End Sub


    ' Purpose	: Save Data Detail--DATA_FOKhach
    Public Sub SaveDetail(ByRef oDATA_FOKhach As clsDATA_FOKhach, ByRef mSQLConnect As SqlConnection, ByRef IDNew As Integer, Optional ByVal isSaveChild As Boolean = True)
        Dim sSQL As String
        Dim szNameTable As String
        Dim szKey As String

		szNameTable = oDATA_FOKhach.TableDATA_FOKhach.TableDATA_FOKhach.szNameTable
		szKey = oDATA_FOKhach.TableDATA_FOKhach.TableDATA_FOKhach.szID
        ' Kept so a failed statement can restore the original StyleSave, because the New branch
        ' switches it to Update before the SQL runs.
        Dim iStyleSave As enumStyleSave = oDATA_FOKhach.StyleSave
        Select Case oDATA_FOKhach.StyleSave
            Case enumStyleSave.enStyleSave_New
                If IDNew = 0 Then
                    IDNew = getMax_ID(szNameTable, szKey, mSQLConnect)
                End If
                IDNew = IDNew + 1
                oDATA_FOKhach.ID = IDNew
                oDATA_FOKhach.Key = CStr(oDATA_FOKhach.ID)
                oDATA_FOKhach.StyleSave = enumStyleSave.enStyleSave_Update
                sSQL = oDATA_FOKhach.sqlInsert()
            Case enumStyleSave.enStyleSave_Update
                sSQL = oDATA_FOKhach.sqlUpdate
            Case enumStyleSave.enStyleSave_Delete
                sSQL = oDATA_FOKhach.sqlDelete
        End Select

        ' No statement is built for a StyleSave other than New, Update or Delete, so such rows are
        ' left untouched.
        If Trim(sSQL) <> "" And oDATA_FOKhach.StyleSave <> enumStyleSave.enStyleSave_NewDel Then
            If ExcuteNoQuery(sSQL, mSQLConnect) Then
                ' After a successful delete StyleSave stays Delete, which is why Save leaves that
                ' row out of its result.
                oDATA_FOKhach.SetDataChange()
            Else
                ' A failed statement leaves the record as it was, so a failed insert stays new.
                oDATA_FOKhach.StyleSave = iStyleSave
            End If
        End If

        If isSaveChild Then
        End If

    End Sub

End Module
