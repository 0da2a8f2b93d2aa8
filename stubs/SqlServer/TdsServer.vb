' Stand-in for SQL Server: speaks enough TDS 7.4 for Mono's System.Data.SqlClient (no encryption,
' login, SQL batches, RPC calls of stored procedures with output parameters and return status, errors
' as ERROR tokens) and hands the SQL on to SQLite through SqlEngine.
' Settings (command line): port, database file, then the .sql files to run at start.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Public Module TdsServer
    Private mEngine As SqlEngine

    Public Sub Main(ByVal args As String())
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: SqlServer.exe port database-file [file.sql ...]")
            Environment.Exit(2)
        End If
        mEngine = New SqlEngine(args(1))
        For i As Integer = 2 To args.Length - 1
            mEngine.RunFile(args(i))
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("SQL Server stand-in listening on 127.0.0.1," & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Threading.Thread(Sub() Serve(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Using client
            Dim s As NetworkStream = client.GetStream()
            Try
                Do
                    Dim type As Integer
                    Dim data As Byte() = ReadMessage(s, type)
                    If data Is Nothing Then Exit Do
                    Dim w As New TokenWriter
                    Select Case type
                        Case &H12 : PreLogin(w)
                        ' The login record is not read, so any user name and password are accepted
                        ' and the database is always reported as master. SQL Server checks the
                        ' login and switches to the database the client asks for.
                        Case &H10 : Login(w)
                        Case &H1 : Batch(data, w)
                        Case &H3 : Rpc(data, w)
                        Case &H6 : w.Done(&HFD, &H20, 0)
                        ' Other message kinds, such as transaction manager requests (type 14), get
                        ' a bare DONE and nothing is done for them, where SQL Server acts on them.
                        Case Else : w.Done(&HFD, 0, 0)
                    End Select
                    w.Send(s)
                Loop
            Catch ex As IOException
            End Try
        End Using
    End Sub

    ''' <summary>Reads one message (all its packets); Nothing when the client has gone.</summary>
    Private Function ReadMessage(ByVal s As Stream, ByRef type As Integer) As Byte()
        Dim ms As New MemoryStream
        Do
            Dim head(7) As Byte
            If Not ReadFully(s, head, 8) Then Return Nothing
            type = head(0)
            Dim len As Integer = head(2) * 256 + head(3) - 8
            Dim body(len - 1) As Byte
            If Not ReadFully(s, body, len) Then Return Nothing
            ms.Write(body, 0, len)
            If (head(1) And 1) = 1 Then Return ms.ToArray()
        Loop
    End Function

    Private Function ReadFully(ByVal s As Stream, ByVal buf As Byte(), ByVal count As Integer) As Boolean
        Dim got As Integer = 0
        While got < count
            Dim n As Integer = s.Read(buf, got, count - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Private Sub PreLogin(ByVal w As TokenWriter)
        ' VERSION, ENCRYPTION (not supported), INSTOPT, MARS; then their data.
        Dim opts As Byte()() = {New Byte() {15, 0, 7, 208, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim tokens As Byte() = {0, 1, 2, 4}
        Dim offset As Integer = tokens.Length * 5 + 1
        For i As Integer = 0 To tokens.Length - 1
            w.B(tokens(i)) : w.B(offset >> 8) : w.B(offset And 255) : w.B(0) : w.B(opts(i).Length)
            offset += opts(i).Length
        Next
        w.B(&HFF)
        For Each o In opts
            w.Bytes(o)
        Next
    End Sub

    Private Sub Login(ByVal w As TokenWriter)
        w.EnvChange(1, "master")
        w.EnvChange(2, "us_english")
        w.EnvChange(4, "4096")
        ' SQL collation: Latin1_General, code page 1252.
        w.B(&HE3) : w.U16(8) : w.B(7) : w.B(5) : w.Bytes(New Byte() {9, 4, 208, 0, 52}) : w.B(0)
        Dim prog As String = "Microsoft SQL Server"
        w.B(&HAD) : w.U16(1 + 4 + 1 + prog.Length * 2 + 4)
        w.B(1) : w.Bytes(New Byte() {&H74, 0, 0, 4})
        w.BVarChar(prog)
        w.Bytes(New Byte() {15, 0, 7, 208})
        w.Done(&HFD, 0, 0)
    End Sub

    Private Sub Batch(ByVal data As Byte(), ByVal w As TokenWriter)
        Dim headers As Integer = BitConverter.ToInt32(data, 0)
        Dim sql As String = Encoding.Unicode.GetString(data, headers, data.Length - headers)
        Try
            Dim results = mEngine.RunBatch(sql)
            For i As Integer = 0 To results.Count - 1
                w.Result(results(i), &HFD, If(i < results.Count - 1, 1, 0))
            Next
            If results.Count = 0 Then w.Done(&HFD, 0, 0)
        Catch ex As Exception
            w.ErrorToken(ex.Message)
            w.Done(&HFD, 2, 0)
        End Try
    End Sub

    Private Sub Rpc(ByVal data As Byte(), ByVal w As TokenWriter)
        Dim r As New TokenReader(data, BitConverter.ToInt32(data, 0))
        Dim nameLen As Integer = r.U16()
        Dim name As String = If(nameLen = &HFFFF, "#" & r.U16(), r.Chars(nameLen))
        r.U16() ' option flags
        Dim args As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim stmt As Object = Nothing
        While Not r.AtEnd
            Dim pname As String = r.Chars(r.U8())
            r.U8() ' status flags
            Dim value As Object = r.TypedValue()
            ' sp_executesql (ID 10) first sends the statement and the parameters' declaration.
            If name = "#10" AndAlso (stmt Is Nothing OrElse pname = "" OrElse pname = "@params") Then
                If stmt Is Nothing Then stmt = value
            Else
                args(pname) = value
            End If
        End While
        Try
            Dim outputs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim results As List(Of StatementResult)
            ' Output parameters of sp_executesql are never returned, because outputs stays empty
            ' on this path. SQL Server returns the ones declared OUTPUT.
            If stmt IsNot Nothing Then
                results = mEngine.RunBatch(CStr(stmt), args)
            Else
                results = mEngine.RunProcedure(name, args, outputs)
            End If
            For Each res In results
                w.Result(res, &HFF, 1)
            Next
            ' The return status is always 0, while SQL Server sends the value the procedure's
            ' RETURN gives.
            w.B(&H79) : w.I32(0)
            Dim ordinal As Integer = 0
            For Each k In outputs.Keys
                w.B(&HAC) : w.U16(ordinal) : w.BVarChar(k) : w.B(1) : w.I32(0) : w.U16(0)
                w.TypeInfo(outputs(k))
                w.Value(outputs(k), args(k))
                ordinal += 1
            Next
            w.Done(&HFE, 0, 0)
        Catch ex As Exception
            w.ErrorToken(ex.Message)
            w.Done(&HFE, 2, 0)
        End Try
    End Sub
End Module

''' <summary>Reads the typed parameter values of an RPC request.</summary>
Public Class TokenReader
    Private ReadOnly d As Byte()
    Private p As Integer

    Public Sub New(ByVal data As Byte(), ByVal start As Integer)
        d = data : p = start
    End Sub

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return p >= d.Length
        End Get
    End Property

    Public Function U8() As Integer
        p += 1
        Return d(p - 1)
    End Function

    Public Function U16() As Integer
        p += 2
        Return BitConverter.ToUInt16(d, p - 2)
    End Function

    Public Function Chars(ByVal n As Integer) As String
        p += n * 2
        Return Encoding.Unicode.GetString(d, p - n * 2, n * 2)
    End Function

    Private Function Take(ByVal n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(d, p, b, 0, n)
        p += n
        Return b
    End Function

    Public Function TypedValue() As Object
        Dim type As Integer = U8()
        Select Case type
            Case &H26, &H6D, &H68, &H6F, &H6E ' INTN, FLTN, BITN, DATETIMN, MONEYN
                U8()
                Dim n As Integer = U8()
                If n = 0 Then Return DBNull.Value
                Dim b As Byte() = Take(n)
                Select Case type
                    Case &H26 : Return If(n = 8, BitConverter.ToInt64(b, 0), If(n = 4, CLng(BitConverter.ToInt32(b, 0)), If(n = 2, CLng(BitConverter.ToInt16(b, 0)), CLng(b(0)))))
                    Case &H6D : Return If(n = 8, BitConverter.ToDouble(b, 0), CDbl(BitConverter.ToSingle(b, 0)))
                    Case &H68 : Return b(0) <> 0
                    Case &H6F : Return New Date(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
                    Case Else
                        If n = 4 Then Return BitConverter.ToInt32(b, 0) / 10000.0
                        Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000.0
                End Select
            Case &H6A, &H6C ' DECIMALN, NUMERICN
                U8() : U8()
                Dim scale As Integer = U8()
                Dim n As Integer = U8()
                If n = 0 Then Return DBNull.Value
                Dim sign As Integer = U8()
                Dim v As Double = 0
                Dim b As Byte() = Take(n - 1)
                For i As Integer = b.Length - 1 To 0 Step -1
                    v = v * 256 + b(i)
                Next
                Return If(sign = 1, 1, -1) * v / Math.Pow(10, scale)
            Case &HE7, &HA7, &HEF, &HAF ' NVARCHAR, VARCHAR, NCHAR, CHAR
                Dim maxLen As Integer = U16()
                Take(5)
                Dim bytes As Byte()
                If maxLen = &HFFFF Then
                    Dim total As Long = BitConverter.ToInt64(Take(8), 0)
                    If total = -1 Then Return DBNull.Value
                    Dim ms As New MemoryStream
                    Do
                        Dim chunk As Integer = BitConverter.ToInt32(Take(4), 0)
                        If chunk = 0 Then Exit Do
                        ms.Write(Take(chunk), 0, chunk)
                    Loop
                    bytes = ms.ToArray()
                Else
                    Dim n As Integer = U16()
                    If n = &HFFFF Then Return DBNull.Value
                    bytes = Take(n)
                End If
                Return If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(bytes), Encoding.GetEncoding(1252).GetString(bytes))
            Case Else
                ' Parameter types not listed here, such as binary, uniqueidentifier or datetime2,
                ' raise NotSupportedException, while SQL Server accepts them.
                Throw New NotSupportedException("TDS type " & type)
        End Select
    End Function
End Class

''' <summary>Builds a tabular response and sends it in packets of 4096 bytes.</summary>
Public Class TokenWriter
    Private ReadOnly ms As New MemoryStream

    Public Sub B(ByVal v As Integer)
        ms.WriteByte(CByte(v And 255))
    End Sub

    Public Sub Bytes(ByVal v As Byte())
        ms.Write(v, 0, v.Length)
    End Sub

    Public Sub U16(ByVal v As Integer)
        Bytes(BitConverter.GetBytes(CUShort(v)))
    End Sub

    Public Sub I32(ByVal v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub

    Public Sub BVarChar(ByVal s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub EnvChange(ByVal type As Integer, ByVal value As String)
        B(&HE3) : U16(3 + value.Length * 2) : B(type) : BVarChar(value) : B(0)
    End Sub

    Public Sub Done(ByVal token As Integer, ByVal status As Integer, ByVal count As Long)
        B(token) : U16(status) : U16(0) : Bytes(BitConverter.GetBytes(count))
    End Sub

    Public Sub ErrorToken(ByVal message As String)
        Dim server As String = "SqlServerStandIn"
        B(&HAA) : U16(4 + 1 + 1 + 2 + message.Length * 2 + 1 + server.Length * 2 + 1 + 4)
        ' Every error goes out as number 50000, state 1, class 16 with the engine's message, not
        ' the error number SQL Server would give.
        I32(50000) : B(1) : B(16)
        U16(message.Length) : Bytes(Encoding.Unicode.GetBytes(message))
        BVarChar(server) : B(0) : I32(1)
    End Sub

    Public Sub TypeInfo(ByVal kind As String)
        Select Case kind
            Case "int" : B(&H26) : B(4)
            Case "bigint" : B(&H26) : B(8)
            Case "float" : B(&H6D) : B(8)
            Case "bit" : B(&H68) : B(1)
            Case "datetime" : B(&H6F) : B(8)
            Case Else : B(&HE7) : U16(8000) : Bytes(New Byte() {9, 4, 208, 0, 52})
        End Select
    End Sub

    Public Sub Value(ByVal kind As String, ByVal v As Object)
        Dim isNull As Boolean = v Is Nothing OrElse IsDBNull(v)
        Select Case kind
            Case "int" : If isNull Then B(0) Else B(4) : I32(CInt(v))
            Case "bigint" : If isNull Then B(0) Else B(8) : Bytes(BitConverter.GetBytes(CLng(v)))
            Case "float" : If isNull Then B(0) Else B(8) : Bytes(BitConverter.GetBytes(CDbl(v)))
            Case "bit" : If isNull Then B(0) Else B(1) : B(If(CBool(v), 1, 0))
            Case "datetime"
                If isNull Then
                    B(0)
                Else
                    Dim d As Date = If(TypeOf v Is Date, CDate(v), Date.Parse(CStr(v), Globalization.CultureInfo.InvariantCulture))
                    B(8) : I32((d.Date - New Date(1900, 1, 1)).Days) : I32(CInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
                End If
            Case Else
                If isNull Then
                    U16(&HFFFF)
                Else
                    Dim s As String = Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)
                    ' Text is cut to 4000 characters to fit the nvarchar type of 8000 bytes
                    ' announced for it. SQL Server sends nvarchar(max) values whole.
                    If s.Length > 4000 Then s = s.Substring(0, 4000)
                    U16(s.Length * 2) : Bytes(Encoding.Unicode.GetBytes(s))
                End If
        End Select
    End Sub

    ''' <summary>COLMETADATA and ROW tokens of a result set (if any), then its DONE-kind token.</summary>
    Public Sub Result(ByVal r As StatementResult, ByVal doneToken As Integer, ByVal more As Integer)
        If r.Columns IsNot Nothing Then
            B(&H81) : U16(r.Columns.Count)
            For Each c In r.Columns
                I32(0) : U16(1) : TypeInfo(c.Kind) : BVarChar(c.Name)
            Next
            For Each row In r.Rows
                B(&HD1)
                For i As Integer = 0 To r.Columns.Count - 1
                    Value(r.Columns(i).Kind, row(i))
                Next
            Next
        End If
        Done(doneToken, more Or &H10, r.Count)
    End Sub

    Public Sub Send(ByVal s As Stream)
        Dim data As Byte() = ms.ToArray()
        Dim pos As Integer = 0
        Dim id As Integer = 1
        Do
            Dim n As Integer = Math.Min(4088, data.Length - pos)
            Dim last As Boolean = pos + n >= data.Length
            Dim head As Byte() = {4, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(id And 255), 0}
            s.Write(head, 0, 8)
            s.Write(data, pos, n)
            pos += n : id += 1
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub
End Class
