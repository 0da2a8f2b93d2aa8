' Loads rows of the four-column table into clsDMUC_CHGiaPhongs collections and writes changes back
' through SQL text built by each record. Load and LoadByQuery mark every row as existing with all
' change flags set. SaveDetail picks insert, update or delete from the record's StyleSave, gives a
' new record an ID one above getMax_ID's result, and restores the state if the statement fails.
' Save runs SaveDetail over a collection and replaces it with copies of the records it keeps.
Option Strict Off
Option Explicit On
Imports PublicDefine
Imports System.Data.SqlClient
Module modDMUC_CHGiaPhong
	Function Load(ByRef mADOSQL As SqlConnection, Optional ByRef sFieldWhere As String = "", Optional ByRef szValue As Integer = 0) As clsDMUC_CHGiaPhongs
        Dim oRSReader As SqlDataReader
		Dim oDMUC_CHGiaPhong As New clsDMUC_CHGiaPhong
		Dim sSQL As String
		' The filter is added only when both a column name and a positive value are given, so
		' szValue 0 returns every row; sFieldWhere is inserted as the column name.
		If Trim(sFieldWhere) <> "" And szValue > 0 Then
			sSQL = oDMUC_CHGiaPhong.sqlSelect & " WHERE " & sFieldWhere & " = " & szValue
		Else
			sSQL = oDMUC_CHGiaPhong.sqlSelect
		End If
		' Created before the query, so an empty result or a Nothing reader still yields an empty
		' collection rather than Nothing.
		Load = New clsDMUC_CHGiaPhongs
		oRSReader = ExcuteQuery(sSQL, mADOSQL)
		Do While Not oRSReader Is Nothing AndAlso oRSReader.Read
            oDMUC_CHGiaPhong = New clsDMUC_CHGiaPhong
            ReadFromRS2Obj(oRSReader, oDMUC_CHGiaPhong)
            ' All four change flags become True, so an unedited loaded record still writes every
            ' column if sqlUpdate is called.
            oDMUC_CHGiaPhong.setDataChange()
			' The Integer ID becomes the string key; ID 12 gives key "12".
			oDMUC_CHGiaPhong.Key = oDMUC_CHGiaPhong.ID
			' Marks the row as existing so SaveDetail sends an UPDATE rather than an INSERT.
			oDMUC_CHGiaPhong.StyleSave = enumStyleSave.enStyleSave_Update
			Load.Add(oDMUC_CHGiaPhong, oDMUC_CHGiaPhong.Key)
			oDMUC_CHGiaPhong = Nothing
		Loop 
		oDMUC_CHGiaPhong = Nothing
        ' An open SqlDataReader keeps its connection busy, so it is closed before returning.
        If Not oRSReader Is Nothing AndAlso Not oRSReader.IsClosed Then
            oRSReader.Close()
        End If
        oRSReader = Nothing
    End Function
    Function LoadByQuery(ByRef mADOSQL As SqlConnection, ByRef szSQL As String) As clsDMUC_CHGiaPhongs
        Dim oRSReader As SqlDataReader
        Dim oDMUC_CHGiaPhong As New clsDMUC_CHGiaPhong
        Dim zDMUC_CHGiaPhongs As clsDMUC_CHGiaPhongs
        ' With blank SQL the collection is never created and the function returns Nothing.
        If Len(Trim(szSQL)) > 0 Then
            zDMUC_CHGiaPhongs = New clsDMUC_CHGiaPhongs
            oRSReader = ExcuteQuery(szSQL, mADOSQL)
            Do While Not oRSReader Is Nothing AndAlso oRSReader.Read
                oDMUC_CHGiaPhong = New clsDMUC_CHGiaPhong
                ReadFromRS2Obj(oRSReader, oDMUC_CHGiaPhong)
                oDMUC_CHGiaPhong.setDataChange()
                oDMUC_CHGiaPhong.Key = oDMUC_CHGiaPhong.ID
                oDMUC_CHGiaPhong.StyleSave = enumStyleSave.enStyleSave_Update
                zDMUC_CHGiaPhongs.Add(oDMUC_CHGiaPhong, oDMUC_CHGiaPhong.Key)
                oDMUC_CHGiaPhong = Nothing
            Loop
        End If
        oDMUC_CHGiaPhong = Nothing
        If Not oRSReader Is Nothing AndAlso Not oRSReader.IsClosed Then
            oRSReader.Close()
        End If
        oRSReader = Nothing
        LoadByQuery = zDMUC_CHGiaPhongs
    End Function
	''' <summary>
	''' Private, so only this module can call it. Records not left in enStyleLoad after saving, other
	''' than new ones whose insert failed, are dropped from the rebuilt collection, and that
	''' collection replaces the caller's.
	''' </summary>
	Private Sub Save(ByRef oDMUC_CHGiaPhongs As clsDMUC_CHGiaPhongs, ByRef mADOSQL As SqlConnection)
		Dim oDMUC_CHGiaPhong As clsDMUC_CHGiaPhong
		Dim BAgent As New clsDMUC_CHGiaPhongs
		Dim sKey
		For	Each oDMUC_CHGiaPhong In oDMUC_CHGiaPhongs
			' NewDel records are skipped. Each call passes a fresh 0, so every new record calls
			' getMax_ID again.
			If oDMUC_CHGiaPhong.StyleSave <> enumStyleSave.enStyleSave_NewDel Then SaveDetail(oDMUC_CHGiaPhong, mADOSQL, 0, True)
			' Kept states are Update (loaded, updated or newly inserted) and New (insert failed);
			' records in any other state are not carried over.
			If oDMUC_CHGiaPhong.StyleSave = enumStyleSave.enStyleSave_Update Or oDMUC_CHGiaPhong.StyleSave = enumStyleSave.enStyleSave_New Then
				sKey = oDMUC_CHGiaPhong.Key
				' A copy goes into the new collection, carrying the saved record's change flags
				' and state.
				BAgent.Add(oDMUC_CHGiaPhong.Copy, sKey)
				oDMUC_CHGiaPhong.Key = sKey
			End If
		Next 
		oDMUC_CHGiaPhongs = Nothing
		' Because the parameter is ByRef, the caller's variable now points to the rebuilt
		' collection.
		oDMUC_CHGiaPhongs = BAgent
		BAgent = Nothing
		oDMUC_CHGiaPhong = Nothing
    End Sub
    ''' <summary>
    ''' IDNew is ByRef so a caller can pass one variable across several new records. If getMax_ID
    ''' returns 41, the first record gets 42 and IDNew becomes 42, so the next gets 43.
    ''' </summary>
    Sub SaveDetail(ByRef oDMUC_CHGiaPhong As clsDMUC_CHGiaPhong, ByRef mADOSQL As SqlConnection, ByRef IDNew As Integer, Optional ByVal isSaveChild As Boolean = True)
        Dim szSQL As String
        Dim sPrimarykey As String
        Dim table As String
        table = oDMUC_CHGiaPhong.TableDMUC_CHGiaPhong.TableDMUC_CHGiaPhong.szNameTable
        sPrimarykey = oDMUC_CHGiaPhong.TableDMUC_CHGiaPhong.TableDMUC_CHGiaPhong.szID
        ' Captured before the New case switches the state, so a failed insert can go back to New.
        Dim iStyleSave As enumStyleSave = oDMUC_CHGiaPhong.StyleSave
        Select Case oDMUC_CHGiaPhong.StyleSave
            Case enumStyleSave.enStyleSave_New
                If IDNew = 0 Then IDNew = getMax_ID(table, sPrimarykey, mADOSQL)
                IDNew = IDNew + 1
                oDMUC_CHGiaPhong.ID = IDNew
                oDMUC_CHGiaPhong.Key = oDMUC_CHGiaPhong.ID
                ' Switched before the insert runs so that a successful insert leaves the record as
                ' an existing row.
                oDMUC_CHGiaPhong.StyleSave = enumStyleSave.enStyleSave_Update
                szSQL = oDMUC_CHGiaPhong.sqlInsert
            Case enumStyleSave.enStyleSave_Update
                szSQL = oDMUC_CHGiaPhong.sqlUpdate
            Case enumStyleSave.enStyleSave_Delete
                szSQL = oDMUC_CHGiaPhong.sqlDelete
        End Select
        ' Handles the cases with no statement: NewDel has no branch above, and sqlUpdate returns
        ' Nothing when nothing changed.
        If Trim(szSQL) <> "" And oDMUC_CHGiaPhong.StyleSave <> enumStyleSave.enStyleSave_NewDel Then
            If ExcuteNoQuery(szSQL, mADOSQL) Then
                ' Clears every change flag so the next sqlUpdate writes only later edits.
                oDMUC_CHGiaPhong.setDataChange(False)
            Else
                ' A failed statement leaves the record as it was, so a failed insert stays new.
                oDMUC_CHGiaPhong.StyleSave = iStyleSave
            End If
        End If
    End Sub

End Module
