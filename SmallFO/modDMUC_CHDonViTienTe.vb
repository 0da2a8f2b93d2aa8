' Reads records of the currency-unit table into a keyed collection and writes single records back.
' Load and LoadByQuery share one path: run the query, copy each row into a new record by column
' name, flag every field changed, key the record by its ID, and add it. SaveDetail picks INSERT,
' UPDATE or DELETE from the record's StyleSave, assigning the next ID to new records, and runs the
' statement through ExcuteNoQuery.
Imports System.Data.SqlClient
Imports BLData60
Imports PublicDefine
Module modDMUC_CHDonViTienTe
    ''' <summary>
    ''' The filter applies only when the field name is non-blank and the value is above 0. For
    ''' example, a field name with value 0 returns all rows.
    ''' </summary>
    Public Function Load(ByRef mSQLConnect As SqlClient.SqlConnection, Optional ByRef sFieldWhere As String = "", Optional ByRef szValue As Integer = 0) As clsDMUC_CHDonViTienTes
        Dim rsData As SqlDataReader
        ' This first instance exists only to build the SELECT text. Each row gets a fresh record
        ' below.
        Dim oDMUC_CHDonViTienTe As New clsDMUC_CHDonViTienTe
        Dim iStyleSave
        Dim sSQL As String

        If Not Trim(sFieldWhere) = "" And szValue > 0 Then
            sSQL = oDMUC_CHDonViTienTe.sqlSelect & " WHERE " & sFieldWhere & " = " & CStr(szValue)
        Else
            sSQL = oDMUC_CHDonViTienTe.sqlSelect
        End If

        Dim oDMUC_CHDonViTienTes As New clsDMUC_CHDonViTienTes

        rsData = ExcuteQuery(sSQL, mSQLConnect)
        ' ExcuteQuery returns Nothing on error, and this test turns that into an empty collection.
        While Not rsData Is Nothing AndAlso rsData.Read
            oDMUC_CHDonViTienTe = New clsDMUC_CHDonViTienTe

            ReadFromRS2Obj(rsData, oDMUC_CHDonViTienTe)

            ' After loading, both columns are flagged, and the stored ID is taken as the row's old
            ' ID.
            oDMUC_CHDonViTienTe.SetDataChange()
            oDMUC_CHDonViTienTe.Key = CStr(oDMUC_CHDonViTienTe.ID)
            ' The record's StyleSave is set from the local iStyleSave.
            oDMUC_CHDonViTienTe.StyleSave = iStyleSave
            oDMUC_CHDonViTienTes.Add(oDMUC_CHDonViTienTe, oDMUC_CHDonViTienTe.Key)

            oDMUC_CHDonViTienTe = Nothing
        End While
        oDMUC_CHDonViTienTe = Nothing
        ' The reader must be closed before the connection runs another command, because only one
        ' open reader is allowed on it.
        If Not rsData Is Nothing AndAlso Not rsData.IsClosed Then rsData.Close()
        rsData = Nothing

        Load = oDMUC_CHDonViTienTes
    End Function

    Public Function LoadByQuery(ByRef mSQLConnect As SqlClient.SqlConnection, ByRef szSQL As String) As clsDMUC_CHDonViTienTes
        Dim rsData As SqlDataReader
        Dim oDMUC_CHDonViTienTe As New clsDMUC_CHDonViTienTe
        Dim iStyleSave
        Dim oDMUC_CHDonViTienTes As clsDMUC_CHDonViTienTes

        ' For a blank query, nothing is created and the function returns Nothing rather than an
        ' empty collection.
        If Len(Trim(szSQL)) > 0 Then
            oDMUC_CHDonViTienTes = New clsDMUC_CHDonViTienTes

            rsData = ExcuteQuery(szSQL, mSQLConnect)
            While Not rsData Is Nothing AndAlso rsData.Read
                oDMUC_CHDonViTienTe = New clsDMUC_CHDonViTienTe

                ReadFromRS2Obj(rsData, oDMUC_CHDonViTienTe)

                oDMUC_CHDonViTienTe.SetDataChange()
                oDMUC_CHDonViTienTe.Key = CStr(oDMUC_CHDonViTienTe.ID)
                oDMUC_CHDonViTienTe.StyleSave = iStyleSave
                oDMUC_CHDonViTienTes.Add(oDMUC_CHDonViTienTe, oDMUC_CHDonViTienTe.Key)

                oDMUC_CHDonViTienTe = Nothing
            End While
        End If

        oDMUC_CHDonViTienTe = Nothing
        If Not rsData Is Nothing Then
            If Not rsData.IsClosed Then rsData.Close()
        End If
        rsData = Nothing

        LoadByQuery = oDMUC_CHDonViTienTes
    End Function

    ''' <summary>
    ''' Each record whose StyleSave equals iStyleSave is written through SaveDetail. Records that
    ''' differ are copied into a new collection that replaces the caller's, because the parameter is
    ''' ByRef.
    ''' </summary>
    Private Sub Save(ByRef oDMUC_CHDonViTienTes As clsDMUC_CHDonViTienTes, ByRef mSQLConnect As SqlClient.SqlConnection)
        Dim oDMUC_CHDonViTienTe As clsDMUC_CHDonViTienTe
        Dim iStyleSave

        'Remove các nhóm hàng với cờ Del
        Dim oTmp As New clsDMUC_CHDonViTienTes

        For Each oDMUC_CHDonViTienTe In oDMUC_CHDonViTienTes
            If iStyleSave = oDMUC_CHDonViTienTe.StyleSave Then
                SaveDetail(oDMUC_CHDonViTienTe, mSQLConnect, 0)
            End If
            'add vao tap tin, cung chinh la item
            If iStyleSave <> oDMUC_CHDonViTienTe.StyleSave Then
                oTmp.Add(CType(oDMUC_CHDonViTienTe.Copy, clsDMUC_CHDonViTienTe), oDMUC_CHDonViTienTe.Key)
            End If
        Next

        oDMUC_CHDonViTienTes = Nothing
        oDMUC_CHDonViTienTes = oTmp

        oTmp = Nothing
        oDMUC_CHDonViTienTe = Nothing
    End Sub

    ''' <summary>
    ''' IDNew is ByRef, so a caller saving several new records with one variable gets consecutive
    ''' IDs from a single max query. For example, with a stored max of 7, the first record gets 8
    ''' and the next gets 9.
    ''' </summary>
    Public Sub SaveDetail(ByRef oDMUC_CHDonViTienTe As clsDMUC_CHDonViTienTe, ByRef mSQLConnect As SqlClient.SqlConnection, ByRef IDNew As Integer, Optional ByVal isSaveChild As Boolean = True)
        Dim sNameTable As String
        Dim sFieldName As String
        Dim iStyleSave As Integer
        Dim sSQL As String

        sNameTable = oDMUC_CHDonViTienTe.TableDMUC_CHDonViTienTe.TableDMUC_CHDonViTienTe.szNameTable
        sFieldName = oDMUC_CHDonViTienTe.TableDMUC_CHDonViTienTe.TableDMUC_CHDonViTienTe.szID
        iStyleSave = oDMUC_CHDonViTienTe.StyleSave

        Select Case iStyleSave
            Case enumStyleSave.enStyleSave_New
                ' Only the first new record queries the table. An empty table gives 0, so that
                ' first record gets ID 1.
                If IDNew = 0 Then IDNew = getMax_ID(sNameTable, sFieldName, mSQLConnect)
                IDNew += 1
                oDMUC_CHDonViTienTe.ID = IDNew
                oDMUC_CHDonViTienTe.Key = CStr(oDMUC_CHDonViTienTe.ID)

                ' The state is switched before the insert so that later saves issue updates. The
                ' block below restores it if the insert fails.
                oDMUC_CHDonViTienTe.StyleSave = enumStyleSave.enStyleSave_Update

                sSQL = oDMUC_CHDonViTienTe.sqlInsert()
            Case enumStyleSave.enStyleSave_Update
                sSQL = oDMUC_CHDonViTienTe.sqlUpdate()
            Case enumStyleSave.enStyleSave_Delete
                sSQL = oDMUC_CHDonViTienTe.sqlDelete()
        End Select

        If Not Trim(sSQL) = "" And Not oDMUC_CHDonViTienTe.StyleSave = enumStyleSave.enStyleSave_NewDel Then
            If ExcuteNoQuery(sSQL, mSQLConnect) Then
                ' Success lowers the change flags and takes the new ID as the stored row's ID.
                oDMUC_CHDonViTienTe.SetDataChange(False)
            Else
                ' A failed statement leaves the record as it was, so a failed insert stays new.
                oDMUC_CHDonViTienTe.StyleSave = iStyleSave
            End If
        End If
    End Sub
End Module
