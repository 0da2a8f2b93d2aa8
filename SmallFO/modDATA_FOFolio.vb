' Loads folio records from the database into a keyed collection and writes their changes back.
' Load builds its query from the record's own select text, LoadByQuery runs SQL given by the
' caller, and both mark each row as an existing record keyed by its ID. Save walks a collection
' and hands each record to SaveDetail, which picks insert, update or delete SQL from the record's
' StyleSave state. A new record gets the table's current highest ID plus one.
Imports BLData60
Imports PublicDefine

Public Module modDATA_FOFolio

    Function Load(ByRef mSQLConnect As SqlClient.SqlConnection, Optional ByRef sFieldWhere As String = "", Optional ByRef szValue As Integer = 0) As clsDATA_FOFolios
        Dim rs As SqlClient.SqlDataReader
        Dim A_clsDATA_FOFolio As New clsDATA_FOFolio
        Dim szSQL As String

        ' The filter is used only when a field name is given and the value is above zero, so a
        ' value of 0 or less loads every row.
        If Trim(sFieldWhere) <> "" And szValue > 0 Then
            szSQL = A_clsDATA_FOFolio.sqlSelect & " WHERE " & sFieldWhere & " = " & szValue
        Else
            szSQL = A_clsDATA_FOFolio.sqlSelect
        End If
        Dim B_clsDATA_FOFolios As New clsDATA_FOFolios

        rs = ExcuteQuery(szSQL, mSQLConnect)

        ' If ExcuteQuery returns Nothing, the loop is skipped and an empty collection is returned.
        While Not rs Is Nothing AndAlso rs.Read
            A_clsDATA_FOFolio = New clsDATA_FOFolio
            ReadFromRS2Obj(rs, A_clsDATA_FOFolio)
            A_clsDATA_FOFolio.SetDataChange()
            A_clsDATA_FOFolio.Key = A_clsDATA_FOFolio.ID
            ' Loaded rows already exist in the table, so marking them Update makes a later save
            ' issue an update rather than an insert.
            A_clsDATA_FOFolio.StyleSave = enumStyleSave.enStyleSave_Update
            B_clsDATA_FOFolios.Add(A_clsDATA_FOFolio, A_clsDATA_FOFolio.Key)
            A_clsDATA_FOFolio = Nothing
        End While
        A_clsDATA_FOFolio = Nothing
        ' The reader is closed so that the same connection can run the next command.
        If Not rs Is Nothing AndAlso rs.IsClosed = False Then
            rs.Close()
        End If
        Load = B_clsDATA_FOFolios
    End Function

    Function LoadByQuery(ByRef mSQLConnect As SqlClient.SqlConnection, ByRef szSQL As String) As clsDATA_FOFolios
        Dim rs As SqlClient.SqlDataReader = Nothing
        Dim A_clsDATA_FOFolio As New clsDATA_FOFolio
        Dim B_clsDATA_FOFolios As clsDATA_FOFolios = Nothing
        ' Blank SQL returns Nothing, not an empty collection, so callers must check for Nothing.
        If Len(Trim(szSQL)) > 0 Then
            B_clsDATA_FOFolios = New clsDATA_FOFolios

            rs = ExcuteQuery(szSQL, mSQLConnect)

            While Not rs Is Nothing AndAlso rs.Read
                A_clsDATA_FOFolio = New clsDATA_FOFolio
                ReadFromRS2Obj(rs, A_clsDATA_FOFolio)
                A_clsDATA_FOFolio.SetDataChange()
                A_clsDATA_FOFolio.Key = A_clsDATA_FOFolio.ID
                A_clsDATA_FOFolio.StyleSave = enumStyleSave.enStyleSave_Update
                B_clsDATA_FOFolios.Add(A_clsDATA_FOFolio, A_clsDATA_FOFolio.Key)
                A_clsDATA_FOFolio = Nothing
            End While
        End If
        A_clsDATA_FOFolio = Nothing
        If Not rs Is Nothing AndAlso rs.IsClosed = False Then
            rs.Close()
        End If
        rs = Nothing
        LoadByQuery = B_clsDATA_FOFolios
    End Function

    Sub Save(ByRef oDATA_FOFolios As clsDATA_FOFolios, _
                                ByRef mSQLConnect As SqlClient.SqlConnection)
        Dim oDATA_FOFolio As clsDATA_FOFolio
        Dim FTemp As New clsDATA_FOFolios
        ' Every record that is not SS_STATIC is saved. The caller's collection is then replaced
        ' with copies of records that are SS_UPDATE after saving, which includes new inserts, and
        ' of new records whose insert failed. Deleted and static records are dropped.
        For Each oDATA_FOFolio In oDATA_FOFolios

            ' NewDel records are never sent to the database.
            If oDATA_FOFolio.StyleSave <> enumStyleSave.enStyleSave_NewDel Then
                SaveDetail(oDATA_FOFolio, mSQLConnect, 0, True)
            End If
            If oDATA_FOFolio.StyleSave = enumStyleSave.enStyleSave_Update Or oDATA_FOFolio.StyleSave = enumStyleSave.enStyleSave_New Then
                Dim oTemp As clsDATA_FOFolio
                oTemp = CType(oDATA_FOFolio.Copy, clsDATA_FOFolio)
                FTemp.Add(oTemp, oDATA_FOFolio.Key)
            End If
        Next
        oDATA_FOFolios = Nothing
        oDATA_FOFolios = FTemp
        FTemp = Nothing
        oDATA_FOFolio = Nothing
    End Sub

    ''' <summary>
    ''' IDNew is passed ByRef so a caller can chain inserts. With 0, the table maximum is read, for
    ''' example 41, and the record gets 42, which is handed back. Passing 42 on the next call gives
    ''' 43 without another query. Save passes 0 each time.
    ''' </summary>
    Sub SaveDetail(ByRef oDATA_FOFolio As clsDATA_FOFolio, _
                                        ByRef mSQLConnect As SqlClient.SqlConnection, _
                                        ByRef IDNew As Integer, _
                                        Optional ByVal isSaveChild As Boolean = True)


        Dim szTable As String = oDATA_FOFolio.TableDATA_FOFolio.TableDATA_FOFolio.szNameTable
        Dim szID As String = oDATA_FOFolio.TableDATA_FOFolio.TableDATA_FOFolio.szID

        Dim szSQL As String = Nothing
        ' The state is captured before the New case switches it to Update, so that a failed insert
        ' can be restored to New.
        Dim iStyleSave As enumStyleSave = oDATA_FOFolio.StyleSave
        Select Case oDATA_FOFolio.StyleSave
            Case enumStyleSave.enStyleSave_New

                If IDNew = 0 Then
                    IDNew = getMax_ID(szTable, szID, mSQLConnect)
                End If
                IDNew = IDNew + 1
                oDATA_FOFolio.ID = IDNew
                oDATA_FOFolio.Key = oDATA_FOFolio.ID
                oDATA_FOFolio.StyleSave = enumStyleSave.enStyleSave_Update
                szSQL = oDATA_FOFolio.sqlInsert

            Case enumStyleSave.enStyleSave_Update
                szSQL = oDATA_FOFolio.sqlUpdate

            Case enumStyleSave.enStyleSave_Delete
                szSQL = oDATA_FOFolio.sqlDelete
        End Select
        ' States other than New, Update and Delete leave szSQL as Nothing, which Trim turns into
        ' "", so no statement runs.
        If Trim(szSQL) <> "" And oDATA_FOFolio.StyleSave <> enumStyleSave.enStyleSave_NewDel Then
            If ExcuteNoQuery(szSQL, mSQLConnect) Then
                ' After a successful write, SetDataChange is called just as it is after a load.
                oDATA_FOFolio.SetDataChange()
            Else
                ' A failed statement leaves the record as it was, so a failed insert stays new.
                oDATA_FOFolio.StyleSave = iStyleSave
            End If
        End If

        If Not isSaveChild Then
            Exit Sub
        End If

    End Sub

End Module
