' Stand-in for SQL Server (part of stubs/SqlServer): runs the T-SQL the project sends on SQLite,
' translating only what the project's SQL uses, and keeps CREATE PROCEDURE texts to run them on RPC.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

''' <summary>One column of a result set: its name and the TDS kind it is sent as.</summary>
Public Class ResultColumn
    Public Name As String
    Public Kind As String   ' int, bigint, float, bit, datetime, nvarchar
End Class

''' <summary>What one statement gave: a result set (Columns not Nothing) and/or a row count.</summary>
Public Class StatementResult
    Public Columns As List(Of ResultColumn)
    Public Rows As New List(Of Object())
    Public Count As Long
End Class

Public Class SqlEngine
    Private ReadOnly mConn As SqliteConnection
    Private ReadOnly mLock As New Object

    Public Sub New(ByVal dbFile As String)
        mConn = New SqliteConnection("Data Source=" & dbFile)
        mConn.Open()
        Using cmd As New SqliteCommand("PRAGMA foreign_keys = ON; CREATE TABLE IF NOT EXISTS sys_procedures (name TEXT PRIMARY KEY, text TEXT)", mConn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>Runs a .sql file: batches separated by GO lines.</summary>
    Public Sub RunFile(ByVal path As String)
        For Each batch As String In Regex.Split(IO.File.ReadAllText(path), "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            If batch.Trim <> "" Then RunBatch(batch)
        Next
    End Sub

    ''' <summary>Runs a SQL batch; a CREATE PROCEDURE is kept for RPC calls.</summary>
    Public Function RunBatch(ByVal sql As String, Optional ByVal params As Dictionary(Of String, Object) = Nothing) As List(Of StatementResult)
        SyncLock mLock
            Dim m As Match = Regex.Match(sql, "^\s*CREATE\s+PROC(EDURE)?\s+([\w\.\[\]]+)", RegexOptions.IgnoreCase)
            If m.Success Then
                ' A CREATE PROCEDURE for a name already kept replaces the old text, and the body
                ' is stored without being parsed. SQL Server parses the body and refuses to create
                ' a procedure that already exists.
                Using cmd As New SqliteCommand("INSERT OR REPLACE INTO sys_procedures (name, text) VALUES (@n, @t)", mConn)
                    cmd.Parameters.AddWithValue("@n", ProcKey(m.Groups(2).Value))
                    cmd.Parameters.AddWithValue("@t", sql)
                    cmd.ExecuteNonQuery()
                End Using
                Return New List(Of StatementResult)
            End If
            Dim results As New List(Of StatementResult)
            For Each stmt As String In SplitStatements(sql)
                results.Add(RunStatement(stmt, If(params, New Dictionary(Of String, Object))))
            Next
            Return results
        End SyncLock
    End Function

    ''' <summary>
    ''' Runs a kept procedure with its parameters bound by name (the @ included). Output parameters
    ''' come back in outputs, with their declared kinds.
    ''' </summary>
    Public Function RunProcedure(ByVal name As String, ByVal args As Dictionary(Of String, Object), ByVal outputs As Dictionary(Of String, String)) As List(Of StatementResult)
        SyncLock mLock
            Dim text As Object
            Using cmd As New SqliteCommand("SELECT text FROM sys_procedures WHERE name = @n", mConn)
                cmd.Parameters.AddWithValue("@n", ProcKey(name))
                text = cmd.ExecuteScalar()
            End Using
            If text Is Nothing Then Throw New ApplicationException("Could not find stored procedure '" & name & "'.")
            Dim m As Match = Regex.Match(CStr(text), "^\s*CREATE\s+PROC(EDURE)?\s+[\w\.\[\]]+(.*?)\bAS\b(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            Dim params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            For Each p As Match In Regex.Matches(m.Groups(2).Value, "(@\w+)\s+(\w+(\s*\([^)]*\))?)(\s*=\s*[^,\s]+)?(\s+OUT(PUT)?)?", RegexOptions.IgnoreCase)
                params(p.Groups(1).Value) = DBNull.Value
                If p.Groups(5).Success Then outputs(p.Groups(1).Value) = KindOf(p.Groups(2).Value, Nothing)
            Next
            For Each kv In args
                params(kv.Key) = kv.Value
            Next
            Dim results As New List(Of StatementResult)
            For Each stmt As String In SplitStatements(m.Groups(3).Value)
                ' Only SET @name = expression assigns a variable. SELECT @name = ..., DECLARE, IF
                ' and RETURN go to SQLite as they stand, whereas SQL Server runs them as T-SQL.
                Dim s As Match = Regex.Match(stmt, "^\s*SET\s+(@\w+)\s*=(.*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If s.Success Then
                    Dim r As StatementResult = RunStatement("SELECT " & s.Groups(2).Value, params)
                    params(s.Groups(1).Value) = If(r.Rows.Count > 0, r.Rows(0)(0), DBNull.Value)
                Else
                    results.Add(RunStatement(stmt, params))
                End If
            Next
            For Each k As String In New List(Of String)(outputs.Keys)
                args(k) = params(k)
            Next
            Return results
        End SyncLock
    End Function

    Private Shared Function ProcKey(ByVal name As String) As String
        name = name.Replace("[", "").Replace("]", "")
        If name.ToLower.StartsWith("dbo.") Then name = name.Substring(4)
        Return name.ToLower
    End Function

    ''' <summary>Splits at semicolons outside quoted text.</summary>
    Private Shared Function SplitStatements(ByVal sql As String) As List(Of String)
        Dim list As New List(Of String)
        Dim start As Integer = 0
        Dim quoted As Boolean = False
        For i As Integer = 0 To sql.Length - 1
            If sql(i) = "'"c Then quoted = Not quoted
            If sql(i) = ";"c AndAlso Not quoted Then
                list.Add(sql.Substring(start, i - start))
                start = i + 1
            End If
        Next
        list.Add(sql.Substring(start))
        list.RemoveAll(Function(s) s.Trim = "")
        Return list
    End Function

    ''' <summary>Translates the T-SQL the project uses into SQLite's dialect.</summary>
    Private Shared Function Translate(ByVal sql As String) As String
        ' Only CONVERT to datetime with style 103 is rewritten. Other CONVERT styles reach SQLite
        ' unchanged, although SQL Server accepts them.
        sql = Regex.Replace(sql, "CONVERT\s*\(\s*datetime\s*,\s*'([^']*)'\s*,\s*103\s*\)", AddressOf DateLiteral, RegexOptions.IgnoreCase)
        ' GETDATE gives local time as text to the second, unlike SQL Server, whose datetime value
        ' also holds fractions of a second.
        sql = Regex.Replace(sql, "GETDATE\s*\(\s*\)", "strftime('%Y-%m-%d %H:%M:%S','now','localtime')", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "(?<![\w'])N'", "'")
        sql = Regex.Replace(sql, "@@IDENTITY|SCOPE_IDENTITY\s*\(\s*\)", "last_insert_rowid()", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\bint\s+IDENTITY(\s*\(\s*\d+\s*,\s*\d+\s*\))?(\s+NOT\s+NULL)?(\s+PRIMARY\s+KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
        Return sql
    End Function

    Private Shared ReadOnly DateFormats As String() = {"d/M/yyyy h:mm:ss tt", "d/M/yyyy H:mm:ss", "d/M/yyyy h:mm tt", "d/M/yyyy H:mm", "d/M/yyyy", "h:mm:ss tt", "H:mm:ss"}

    ''' <summary>
    ''' CONVERT(datetime, '[d/M/yyyy] [time]', 103) as the stored text form; a time alone falls on
    ''' 1 January 1900, as on SQL Server.
    ''' </summary>
    Private Shared Function DateLiteral(ByVal m As Match) As String
        Dim d As Date = Date.ParseExact(m.Groups(1).Value.Trim, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces Or DateTimeStyles.NoCurrentDateDefault)
        If d.Year = 1 Then d = d.AddYears(1899)
        Return "'" & d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
    End Function

    Private Function RunStatement(ByVal stmt As String, ByVal params As Dictionary(Of String, Object)) As StatementResult
        Dim result As New StatementResult
        Using cmd As New SqliteCommand(Translate(stmt), mConn)
            For Each kv In params
                cmd.Parameters.AddWithValue(kv.Key, kv.Value)
            Next
            Using dr As SqliteDataReader = cmd.ExecuteReader()
                If dr.FieldCount > 0 Then
                    result.Columns = New List(Of ResultColumn)
                    While dr.Read()
                        Dim row(dr.FieldCount - 1) As Object
                        For i As Integer = 0 To dr.FieldCount - 1
                            Try
                                row(i) = dr.GetValue(i)
                            Catch ex As FormatException
                                row(i) = dr.GetString(i)
                            End Try
                        Next
                        result.Rows.Add(row)
                    End While
                    For i As Integer = 0 To dr.FieldCount - 1
                        Dim sample As Object = Nothing
                        For Each row In result.Rows
                            If Not IsDBNull(row(i)) Then sample = row(i) : Exit For
                        Next
                        result.Columns.Add(New ResultColumn With {.Name = dr.GetName(i), .Kind = KindOf(dr.GetDataTypeName(i), sample)})
                    Next
                    result.Count = result.Rows.Count
                Else
                    result.Count = Math.Max(dr.RecordsAffected, 0)
                End If
            End Using
        End Using
        Return result
    End Function

    ''' <summary>The TDS kind of a column: from its declared type, else from a value.</summary>
    Private Shared Function KindOf(ByVal declared As String, ByVal sample As Object) As String
        Dim t As String = If(declared, "").ToLower
        If t.Contains("bigint") Then Return "bigint"
        If t.Contains("int") Then Return "int"
        ' Decimal, numeric and money columns are sent as float, so the client gets Double values,
        ' not the decimal or money types SQL Server sends.
        If t.Contains("float") OrElse t.Contains("real") OrElse t.Contains("money") OrElse t.Contains("dec") OrElse t.Contains("numeric") OrElse t.Contains("double") Then Return "float"
        If t.Contains("date") OrElse t.Contains("time") Then Return "datetime"
        If t.Contains("bit") OrElse t.Contains("bool") Then Return "bit"
        If t.Contains("char") OrElse t.Contains("text") Then Return "nvarchar"
        If TypeOf sample Is Long OrElse TypeOf sample Is Integer Then Return If(CLng(sample) > Integer.MaxValue OrElse CLng(sample) < Integer.MinValue, "bigint", "int")
        If TypeOf sample Is Double OrElse TypeOf sample Is Decimal OrElse TypeOf sample Is Single Then Return "float"
        If TypeOf sample Is Date Then Return "datetime"
        If TypeOf sample Is String AndAlso Regex.IsMatch(CStr(sample), "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d") Then Return "datetime"
        Return "nvarchar"
    End Function
End Class
