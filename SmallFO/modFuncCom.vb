' Shared helpers for building SQL text and running it on a SqlClient connection. They cover
' quoting strings, copying reader rows into objects by column name, reading a column's maximum
' value, and running queries with errors shown in message boxes. A few input checks and a
' timestamp string builder are also included.
Imports System.Data.SqlClient
Module modFuncCom
    Public Function cvtSQL_String(ByRef szString As String) As String
        ' Single quotes are doubled and the result is wrapped in quotes. For example, A'B becomes
        ' 'A''B'. An empty string or Nothing becomes an unquoted NULL.
        cvtSQL_String = IIf(Len(szString) > 0, "'" & Replace(szString, "'", "''") & "'", "NULL")
    End Function

    Public Function cvtStdNumber(ByRef vNumber As Object) As String
        ' Every comma becomes a dot. For example, 1,5 from a comma-decimal culture becomes 1.5.
        cvtStdNumber = Replace(CStr(vNumber), ",", ".")
    End Function

    Public Function cvt_Datetime(ByRef sDate As Date) As String
        ' The date is concatenated as VB's default string form. SQL Server style 103 reads the
        ' text as dd/mm/yyyy.
        cvt_Datetime = "Convert(Datetime,'" & sDate & "',103)"
    End Function

    Public Sub ReadFromRS2Obj(ByRef rsData As SqlClient.SqlDataReader, ByRef oMemoryObject As Object)
        Dim idx As Integer 'index to scan field in table
        Dim strName As String 'store field name

        ' Each non-null column is assigned to the object member of the same name through late
        ' binding. Null columns are skipped, so those members keep their current values. A column
        ' with no matching writable member raises an error.
        For idx = 0 To rsData.FieldCount - 1
            If (Not IsDBNull(rsData.GetValue(idx))) Then
                strName = rsData.GetName(idx)
                CallByName(oMemoryObject, strName, CallType.Set, rsData.GetValue(idx))
            End If
        Next
    End Sub
    ' Get Max Code item to Set New Code 
    Public Function getMax_ID(ByRef szNameTable As String, ByRef szFieldName As String, ByRef oSQLConnect As SqlClient.SqlConnection) As Integer
        Dim sSQL As String
        Dim oSQLCommand As SqlClient.SqlCommand
        Dim rsData As SqlClient.SqlDataReader

        ' The alias is not used, because the value is read by index 0.
        sSQL = "SELECT Max(" & szFieldName & ") as CodeMax FROM " & szNameTable
        If Not oSQLConnect Is Nothing Then
            oSQLCommand = oSQLConnect.CreateCommand
            oSQLCommand.CommandText = sSQL
            oSQLCommand.CommandType = CommandType.Text

            rsData = oSQLCommand.ExecuteReader(CommandBehavior.Default)
        End If
        If Not rsData Is Nothing Then
            If rsData.Read() Then
                ' MAX over an empty table returns NULL, which gives 0. With no connection, no
                ' reader is opened and the function also returns 0.
                getMax_ID = CInt(IIf(IsDBNull(rsData.GetValue(0)), 0, rsData.GetValue(0)))
            End If
            If Not rsData.IsClosed Then rsData.Close()
        End If
    End Function

    ''' <summary>
    ''' The reader is returned open, and the caller must close it. SqlClient allows only one open
    ''' reader per connection unless MARS is enabled. On error the message is shown and Nothing is
    ''' returned, which the callers read as no rows.
    ''' </summary>
    Public Function ExcuteQuery(ByVal szSQL As String, ByVal mSQLConnect As SqlClient.SqlConnection) As SqlDataReader
        Try
            Dim mCommand As SqlCommand = mSQLConnect.CreateCommand
            mCommand.CommandText = szSQL
            mCommand.CommandType = CommandType.Text
            Dim rsQuery As SqlDataReader = mCommand.ExecuteReader(CommandBehavior.Default)
            ' The reader returned here stays open for the caller.
            mCommand.Dispose()
            Return rsQuery
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Errors are shown in a message box and are not rethrown to the caller; the result is False.
    ''' </summary>
    Public Function ExcuteNoQuery(ByVal szSQL As String, ByVal mSQLConnect As SqlClient.SqlConnection) As Boolean
        Try
            Dim mSQLComd As SqlClient.SqlCommand = mSQLConnect.CreateCommand
            mSQLComd.CommandText = szSQL
            mSQLComd.CommandType = CommandType.Text
            mSQLComd.ExecuteNonQuery()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Thông báo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Public Function CheckIsnumeric(ByVal sText As String) As Boolean
        Dim sTextTemp As String = ""
        ' All commas and dots are removed before the test. For example, 1,234.5 passes as 12345,
        ' and so does 1.2.3. An empty string is not numeric.
        sTextTemp = sText.Replace(",", "")
        sTextTemp = sTextTemp.Replace(".", "")
        Return IsNumeric(sTextTemp)
    End Function
    Public Function CheckIsDate(ByVal sText As String) As Boolean
        Try
            ' Blank text counts as valid and returns True. Nothing throws on Trim, and the Catch
            ' turns that into False.
            If sText.Trim <> "" Then
                Dim sDate As Date = CDate(sText)
                Dim sDate1 As Date = Date.Parse(sDate)
            End If

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetDefaultDoan() As String
        Dim M As String
        Dim D As String
        Dim Y As String
        Dim DayArrival As String

        Dim dateToday As Date = Now
        ' Day and month are padded to two digits and the year has four. The hour and minute are
        ' not padded, so day 5 of month 3 at 9:05 gives 0503, then the year, then a space and 95.
        If dateToday.Day.ToString.Length = 1 Then D = "0" & dateToday.Day.ToString Else D = dateToday.Day.ToString
        If dateToday.Month.ToString.Length = 1 Then M = "0" & dateToday.Month.ToString Else M = dateToday.Month.ToString
        Y = dateToday.Year.ToString
        DayArrival = D & M & Y & " " & dateToday.Hour.ToString & dateToday.Minute.ToString
        Return (DayArrival)
    End Function
End Module
