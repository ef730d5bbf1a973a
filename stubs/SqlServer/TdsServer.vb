' Stand-in for SQL Server. A TDS 7.4 server on 127.0.0.1 for System.Data.SqlClient (Mono's, which
' is the managed client of .NET Core): PRELOGIN (encryption not supported), LOGIN7, SQL batches, RPC
' calls (sp_executesql with parameters; a stored procedure by name runs as CALL name(param => value)),
' transactions (begin, commit, rollback), several result sets, row counts, and PostgreSQL's errors as
' ERROR tokens so that SqlException carries the message. Each statement goes through TSql.Rewrite and
' runs on the local PostgreSQL that start.sh starts, as the login's user on the login's database.
' SET FMTONLY and SET NO_BROWSETABLE (SchemaOnly and KeyInfo, which SqlCommandBuilder asks for) give
' the result's columns with their tables, keys and identities from PostgreSQL's catalog (TABNAME, COLINFO).
' Result columns go back as int, bigint, smallint, bit, float, decimal, nvarchar, datetime, varbinary
' or uniqueidentifier.
' Start: dotnet SqlServer.dll <settings file> <folder of .sql files to apply first>
Imports System.Globalization
Imports System.Net
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Threading
Imports Npgsql
Imports NpgsqlTypes

Public Module Program

    Public Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Function PgConnectionString(user As String, password As String, database As String) As String
        Return New NpgsqlConnectionStringBuilder With {.Host = "127.0.0.1", .Port = CInt(Settings("PgPort")),
            .Username = user, .Password = password, .Database = database.ToLowerInvariant()}.ToString()
    End Function

    Public Function Main(args As String()) As Integer
        For Each line In File.ReadAllLines(args(0))
            Dim eq As Integer = line.IndexOf("="c)
            If Not line.StartsWith("#") AndAlso eq > 0 Then Settings(line.Substring(0, eq).Trim()) = line.Substring(eq + 1).Trim()
        Next
        ' A new database: compat.sql, then each file of the folder (batches split at GO lines) as T-SQL.
        Dim db As String = Settings("Database")
        Using admin As New NpgsqlConnection(PgConnectionString(Settings("User"), Settings("Password"), "postgres"))
            admin.Open()
            Using cmd As New NpgsqlCommand("CREATE DATABASE " & db.ToLowerInvariant(), admin) : cmd.ExecuteNonQuery() : End Using
        End Using
        Using conn As New NpgsqlConnection(PgConnectionString(Settings("User"), Settings("Password"), db))
            conn.Open()
            Using cmd As New NpgsqlCommand(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "compat.sql")), conn) : cmd.ExecuteNonQuery() : End Using
            For Each sqlFile In Directory.GetFiles(args(1), "*.sql").OrderBy(Function(f) f, StringComparer.Ordinal)
                For Each batch In RegularExpressions.Regex.Split(File.ReadAllText(sqlFile), "^\s*GO\s*$", RegularExpressions.RegexOptions.Multiline Or RegularExpressions.RegexOptions.IgnoreCase)
                    If batch.Trim() = "" Then Continue For
                    Using cmd As New NpgsqlCommand(TSql.Rewrite(batch, New Dictionary(Of String, String), New List(Of NpgsqlParameter)), conn) : cmd.ExecuteNonQuery() : End Using
                Next
            Next
        End Using
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(Settings("TdsPort")))
        listener.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & Settings("TdsPort"))
        Do
            Dim session As New Session(listener.AcceptTcpClient())
            Dim worker As New Thread(AddressOf session.Run) With {.IsBackground = True}
            worker.Start()
        Loop
    End Function

End Module

Public Class Session

    Private Enum Col
        Int
        BigInt
        SmallInt
        Bit
        Float
        Dec
        NVarChar
        DateTime
        VarBinary
        Guid
    End Enum

    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Private Shared ReadOnly Epoch As New DateTime(1900, 1, 1)
    Private Shared ReadOnly Invariant As CultureInfo = CultureInfo.InvariantCulture

    Private ReadOnly Client As TcpClient
    Private ReadOnly Net As NetworkStream
    Private ReadOnly Out As New MemoryStream
    Private PacketSize As Integer = 4096
    Private PacketId As Byte
    Private Db As NpgsqlConnection
    Private Tx As NpgsqlTransaction
    Private TxId As Long
    ' SET FMTONLY ON: result columns only (CommandBehavior.SchemaOnly); SET NO_BROWSETABLE ON: with their
    ' tables, keys and identities (CommandBehavior.KeyInfo, which SqlCommandBuilder asks for).
    Private FmtOnly As Boolean
    Private Browse As Boolean
    Private Shared ReadOnly SetOption As New RegularExpressions.Regex("^\s*SET\s+(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)\s*;?", RegularExpressions.RegexOptions.IgnoreCase)
    Private Shared ReadOnly SetOptionsAtEnd As New RegularExpressions.Regex("(\s*SET\s+(FMTONLY|NO_BROWSETABLE)\s+(ON|OFF)\s*;?)+\s*$", RegularExpressions.RegexOptions.IgnoreCase)

    Public Sub New(client As TcpClient)
        Me.Client = client
        Net = client.GetStream()
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim msg As Byte() = ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                ' Either reset flag rolls back an open transaction, even &H10, which asks to keep
                ' it. Nothing else in the session is reset: not FmtOnly, Browse or the database.
                ' SQL Server resets the session state on both flags and keeps the transaction on
                ' &H10.
                If (status And &H18) <> 0 AndAlso Tx IsNot Nothing Then Tx.Rollback() : Tx = Nothing
                ' Bulk load and every other message type not listed get no reply here, whereas SQL
                ' Server serves bulk loads.
                Select Case type
                    Case &H12 : Prelogin()
                    Case &H10 : If Not Login(msg) Then Exit Do
                    Case &H1 : Execute(Encoding.Unicode.GetString(msg, Headers(msg), msg.Length - Headers(msg)), New List(Of NpgsqlParameter), False)
                    Case &H3 : Rpc(msg)
                    Case &HE : Transaction(msg)
                    ' An attention is acknowledged without cancelling anything, since each request
                    ' has already run to its end before the next message is read.
                    Case &H6 : Done(&HFD, &H20, 0, 0) : Flush()
                End Select
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Finally
            If Db IsNot Nothing Then Db.Dispose()
            Client.Close()
        End Try
    End Sub

#Region " Packets "
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim body As New MemoryStream
        Dim header(7) As Byte
        Dim first As Boolean = True
        Do
            Try
                Net.ReadExactly(header, 0, 8)
            Catch ex As EndOfStreamException
                Return Nothing
            End Try
            If first Then type = header(0) : status = header(1) : first = False
            Dim data(((CInt(header(2)) << 8) Or header(3)) - 9) As Byte
            Net.ReadExactly(data, 0, data.Length)
            body.Write(data, 0, data.Length)
        Loop While (header(1) And 1) = 0
        Return body.ToArray()
    End Function

    Private Sub Flush()
        Dim data As Byte() = Out.ToArray()
        Out.SetLength(0)
        Dim offset As Integer = 0
        Do
            Dim size As Integer = Math.Min(PacketSize - 8, data.Length - offset)
            Dim last As Boolean = offset + size >= data.Length
            PacketId = CByte((PacketId + 1) Mod 256)
            ' The SPID in every packet header is 1 for each session, unlike SQL Server, which
            ' gives each session its own.
            Net.Write({&H4, CByte(If(last, 1, 0)), CByte((size + 8) >> 8), CByte((size + 8) And &HFF), 0, 1, PacketId, 0}, 0, 8)
            Net.Write(data, offset, size)
            offset += size
        Loop While offset < data.Length
    End Sub

    ''' <summary>The length of ALL_HEADERS at the start of a batch, RPC or transaction request.</summary>
    Private Shared Function Headers(msg As Byte()) As Integer
        Return BitConverter.ToInt32(msg, 0)
    End Function

    Private Sub W(ParamArray bytes As Byte())
        Out.Write(bytes, 0, bytes.Length)
    End Sub

    Private Sub U16(v As Integer)
        W(CByte(v And &HFF), CByte((v >> 8) And &HFF))
    End Sub

    Private Sub BVarChar(s As String)
        W(CByte(s.Length)) : W(Encoding.Unicode.GetBytes(s))
    End Sub

    Private Sub UsVarChar(s As String)
        U16(s.Length) : W(Encoding.Unicode.GetBytes(s))
    End Sub
#End Region

#Region " Tokens "
    Private Sub EnvChange(kind As Byte, newValue As Byte(), oldValue As Byte())
        W(&HE3) : U16(3 + newValue.Length + oldValue.Length)
        W(kind, CByte(newValue.Length)) : W(newValue) : W(CByte(oldValue.Length)) : W(oldValue)
    End Sub

    Private Sub EnvChange(kind As Byte, newValue As String, oldValue As String)
        W(&HE3) : U16(3 + 2 * (newValue.Length + oldValue.Length))
        W(kind) : BVarChar(newValue) : BVarChar(oldValue)
    End Sub

    Private Sub Done(token As Byte, status As Integer, command As Integer, count As Long)
        W(token) : U16(status) : U16(command) : W(BitConverter.GetBytes(count))
    End Sub

    Private Sub ErrorToken(number As Integer, severity As Byte, message As String)
        W(&HAA) : U16(4 + 1 + 1 + 2 + 2 * message.Length + 1 + 1 + 4)
        W(BitConverter.GetBytes(number)) : W(1, severity) : UsVarChar(message) : W(0, 0) : W(BitConverter.GetBytes(1))
    End Sub
#End Region

#Region " Login "
    Private Sub Prelogin()
        ' VERSION, ENCRYPTION (2: not supported), INSTOPT, MARS.
        W(0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF)
        ' Version 15.0 is fixed, and MARS is always answered as off, whatever the client asks,
        ' where SQL Server can grant it.
        W(15, 0, 0, 0, 0, 0, 2, 0, 0)
        Flush()
    End Sub

    Private Function Login(msg As Byte()) As Boolean
        PacketSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(msg, 8)))
        Dim field = Function(at As Integer) Encoding.Unicode.GetString(msg, BitConverter.ToUInt16(msg, at), 2 * BitConverter.ToUInt16(msg, at + 2))
        Dim user As String = field(40)
        Dim pw(2 * BitConverter.ToUInt16(msg, 46) - 1) As Byte
        Array.Copy(msg, BitConverter.ToUInt16(msg, 44), pw, 0, pw.Length)
        For i As Integer = 0 To pw.Length - 1
            Dim b As Integer = pw(i) Xor &HA5
            pw(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
        Next
        Dim database As String = field(68)
        If database = "" Then database = Settings("Database")
        Try
            Db = New NpgsqlConnection(PgConnectionString(user, Encoding.Unicode.GetString(pw), database))
            Db.Open()
        Catch ex As Exception
            ErrorToken(18456, 14, String.Format("Login failed for user '{0}'. {1}", user, ex.Message))
            Done(&HFD, 2, 0, 0) : Flush()
            Return False
        End Try
        EnvChange(1, database, "")
        ' One fixed collation is sent for the database and, in COLMETADATA, for every text column,
        ' whereas SQL Server reports each database's and column's own collation.
        EnvChange(7, Collation, New Byte() {})
        ' LOGINACK: SQL_TSQL, TDS 7.4, program name, version 15.0.
        Dim prog As String = "Microsoft SQL Server"
        W(&HAD) : U16(1 + 4 + 1 + 2 * prog.Length + 4)
        W(1, &H74, 0, 0, 4) : BVarChar(prog) : W(15, 0, 0, 0)
        EnvChange(4, PacketSize.ToString(Invariant), PacketSize.ToString(Invariant))
        Done(&HFD, 0, 0, 0)
        Flush()
        Return True
    End Function
#End Region

#Region " Requests "
    Private Sub Transaction(msg As Byte())
        Dim at As Integer = Headers(msg)
        Dim request As Integer = BitConverter.ToUInt16(msg, at)
        Dim id As Byte() = BitConverter.GetBytes(TxId)
        Select Case request
            Case 5
                ' The isolation level and name that the request carries are ignored, unlike SQL
                ' Server, which applies the requested level.
                Begin()
            Case 7, 8
                ' A rollback that names a save point still rolls back the whole transaction. Save
                ' point requests (9) and any other request fall through to a bare DONE. SQL Server
                ' honours both.
                If request = 7 Then Tx.Commit() Else Tx.Rollback()
                Tx = Nothing
                EnvChange(CByte(If(request = 7, 9, 10)), New Byte() {}, id)
                ' The flag after the transaction's name asks for a new one at once.
                Dim flags As Integer = at + 3 + 2 * msg(at + 2)
                If flags < msg.Length AndAlso (msg(flags) And 1) <> 0 Then
                    Begin()
                End If
        End Select
        Done(&HFD, 0, 0, 0)
        Flush()
    End Sub

    ''' <summary>A new transaction, announced to the client under the next id.</summary>
    Private Sub Begin()
        Tx = Db.BeginTransaction()
        TxId += 1
        EnvChange(8, BitConverter.GetBytes(TxId), New Byte() {})
    End Sub

    Private Sub Rpc(msg As Byte())
        Dim at As Integer = Headers(msg)
        Dim nameLength As Integer = BitConverter.ToUInt16(msg, at)
        Dim proc As String = Nothing
        If nameLength = &HFFFF Then
            at += 4
        Else
            proc = Encoding.Unicode.GetString(msg, at + 2, 2 * nameLength)
            at += 2 + 2 * nameLength
        End If
        at += 2
        Dim values As New List(Of NpgsqlParameter)
        While at < msg.Length
            values.Add(ReadParameter(msg, at))
        End While
        Dim sql As String
        If proc Is Nothing Then
            ' sp_executesql: the statement, the declaration of its parameters, then their values.
            sql = CStr(values(0).Value)
            values.RemoveRange(0, Math.Min(2, values.Count))
        Else
            sql = "CALL " & proc & "(" & String.Join(", ", values.Select(Function(p) p.ParameterName.TrimStart("@"c) & " => " & p.ParameterName)) & ")"
        End If
        Execute(sql, values, True)
    End Sub

    Private Function ReadParameter(msg As Byte(), ByRef at As Integer) As NpgsqlParameter
        Dim name As String = Encoding.Unicode.GetString(msg, at + 1, 2 * msg(at))
        at += 1 + 2 * msg(at) + 1
        Dim type As Byte = msg(at)
        at += 1
        Dim p As New NpgsqlParameter With {.ParameterName = name}
        Dim value As Object = DBNull.Value
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim maxLength As Integer = BitConverter.ToUInt16(msg, at)
                at += 2
                Dim text As Boolean = type <> &HA5 AndAlso type <> &HAD
                If text Then at += 5
                Dim data As Byte() = If(maxLength = &HFFFF, ReadPlp(msg, at), ReadShortData(msg, at))
                If data IsNot Nothing Then value = If(Not text, CObj(data), If(type = &HE7 OrElse type = &HEF, Encoding.Unicode.GetString(data), Encoding.Latin1.GetString(data)))
                ' Text goes as unknown, so PostgreSQL converts it to the type the statement needs.
                p.NpgsqlDbType = If(text, NpgsqlDbType.Unknown, NpgsqlDbType.Bytea)
            Case &H26, &H68, &H6D, &H6F, &H24, &H6E, &H6A, &H6C
                Dim scale As Integer = 0
                If type = &H6A OrElse type = &H6C Then scale = msg(at + 2) : at += 2
                at += 1
                Dim length As Integer = msg(at)
                Dim data(length - 1) As Byte
                Array.Copy(msg, at + 1, data, 0, length)
                at += 1 + length
                Select Case type
                    Case &H26
                        p.NpgsqlDbType = If(length = 8, NpgsqlDbType.Bigint, If(length = 4, NpgsqlDbType.Integer, NpgsqlDbType.Smallint))
                        If length = 8 Then value = BitConverter.ToInt64(data) Else If length = 4 Then value = BitConverter.ToInt32(data) Else If length = 2 Then value = BitConverter.ToInt16(data) Else If length = 1 Then value = CShort(data(0))
                    Case &H68
                        p.NpgsqlDbType = NpgsqlDbType.Boolean
                        If length > 0 Then value = data(0) <> 0
                    Case &H6D
                        p.NpgsqlDbType = NpgsqlDbType.Double
                        If length = 8 Then value = BitConverter.ToDouble(data) Else If length = 4 Then value = CDbl(BitConverter.ToSingle(data))
                    Case &H6F
                        p.NpgsqlDbType = NpgsqlDbType.Timestamp
                        ' In whole milliseconds, as datetime columns hold them, so that a value read back compares equal.
                        If length = 8 Then value = Epoch.AddDays(BitConverter.ToInt32(data, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(data, 4) * 10.0 / 3))
                        If length = 4 Then value = Epoch.AddDays(BitConverter.ToUInt16(data, 0)).AddMinutes(BitConverter.ToUInt16(data, 2))
                    Case &H24
                        p.NpgsqlDbType = NpgsqlDbType.Uuid
                        If length = 16 Then value = New Guid(data)
                    Case &H6E
                        p.NpgsqlDbType = NpgsqlDbType.Numeric
                        If length = 8 Then value = ((CLng(BitConverter.ToInt32(data, 0)) << 32) Or BitConverter.ToUInt32(data, 4)) / 10000D
                        If length = 4 Then value = BitConverter.ToInt32(data, 0) / 10000D
                    Case Else
                        p.NpgsqlDbType = NpgsqlDbType.Numeric
                        If length > 0 Then
                            Dim magnitude(15) As Byte
                            Array.Copy(data, 1, magnitude, 0, Math.Min(12, length - 1))
                            value = New Decimal(BitConverter.ToInt32(magnitude, 0), BitConverter.ToInt32(magnitude, 4), BitConverter.ToInt32(magnitude, 8), data(0) = 0, CByte(scale))
                        End If
                End Select
            Case Else
                ' Other parameter types, such as date, time, datetime2, datetimeoffset or
                ' table-valued ones, are refused here, though SQL Server takes them.
                Throw New NotSupportedException("Parameter type 0x" & type.ToString("X2"))
        End Select
        p.Value = value
        Return p
    End Function

    Private Shared Function ReadShortData(msg As Byte(), ByRef at As Integer) As Byte()
        Dim length As Integer = BitConverter.ToUInt16(msg, at)
        at += 2
        If length = &HFFFF Then Return Nothing
        Dim data(length - 1) As Byte
        Array.Copy(msg, at, data, 0, length)
        at += length
        Return data
    End Function

    Private Shared Function ReadPlp(msg As Byte(), ByRef at As Integer) As Byte()
        Dim total As ULong = BitConverter.ToUInt64(msg, at)
        at += 8
        If total = ULong.MaxValue Then Return Nothing
        Dim data As New MemoryStream
        Do
            Dim chunk As Integer = BitConverter.ToInt32(msg, at)
            at += 4
            If chunk = 0 Then Exit Do
            data.Write(msg, at, chunk)
            at += chunk
        Loop
        Return data.ToArray()
    End Function
#End Region

#Region " Execution and results "
    Private Sub Execute(sql As String, parameters As List(Of NpgsqlParameter), rpc As Boolean)
        Dim names As New Dictionary(Of String, String)
        Dim endToken As Byte = CByte(If(rpc, &HFE, &HFD))
        ' The options before the statements hold for them, those after them for the next requests; in an
        ' RPC's statement they hold for that call only, as in a procedure.
        Dim fmtOnlyBefore As Boolean = FmtOnly, browseBefore As Boolean = Browse
        sql = SetOptions(sql)
        Dim after As String = SetOptionsAtEnd.Match(sql).Value
        sql = sql.Substring(0, sql.Length - after.Length)
        If sql.Trim() = "" Then Done(endToken, 0, 0, 0) : Flush() : Return
        Try
            Using cmd As New NpgsqlCommand(TSql.Rewrite(sql, names, parameters), Db, Tx)
                cmd.Parameters.AddRange(parameters.ToArray())
                Using reader As NpgsqlDataReader = cmd.ExecuteReader(If(FmtOnly, Data.CommandBehavior.SchemaOnly, Data.CommandBehavior.Default) Or
                                                                     If(Browse, Data.CommandBehavior.KeyInfo, Data.CommandBehavior.Default))
                    Do
                        If reader.FieldCount > 0 Then SendResult(reader, names, rpc)
                    Loop While reader.NextResult()
                    ' The return status is always 0, and no output parameter values are sent back,
                    ' unlike SQL Server, which returns the procedure's RETURN value and each
                    ' output parameter.
                    If rpc Then W(&H79) : W(BitConverter.GetBytes(0))
                    Done(endToken, If(reader.RecordsAffected >= 0, &H10, 0), 0, Math.Max(0, reader.RecordsAffected))
                End Using
            End Using
        Catch ex As Exception When TypeOf ex Is NpgsqlException OrElse TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is NotSupportedException
            Dim message As String = If(TypeOf ex Is PostgresException, DirectCast(ex, PostgresException).MessageText, ex.Message)
            ErrorToken(50000, 16, message)
            Done(endToken, 2, 0, 0)
        End Try
        SetOptions(after)
        If rpc Then FmtOnly = fmtOnlyBefore : Browse = browseBefore
        Flush()
    End Sub

    ''' <summary>Takes the SET FMTONLY and SET NO_BROWSETABLE options at the start of a batch; returns the rest.</summary>
    Private Function SetOptions(sql As String) As String
        Dim m As RegularExpressions.Match = SetOption.Match(sql)
        While m.Success
            Dim isOn As Boolean = m.Groups(2).Value.Equals("ON", StringComparison.OrdinalIgnoreCase)
            If m.Groups(1).Value.Equals("FMTONLY", StringComparison.OrdinalIgnoreCase) Then FmtOnly = isOn Else Browse = isOn
            sql = sql.Substring(m.Length)
            m = SetOption.Match(sql)
        End While
        Return sql
    End Function

    Private Sub SendResult(reader As NpgsqlDataReader, names As Dictionary(Of String, String), rpc As Boolean)
        Dim count As Integer = reader.FieldCount
        Dim rows As New List(Of Object())
        While reader.Read()
            Dim row(count - 1) As Object
            reader.GetValues(row)
            rows.Add(row)
        End While
        Dim kinds(count - 1) As Col, scales(count - 1) As Integer, long_(count - 1) As Boolean
        ' In browse mode PostgreSQL's catalog tells each column's table, key, identity, scale and length.
        Dim schema As ObjectModel.ReadOnlyCollection(Of Schema.NpgsqlDbColumn) = If(Browse, reader.GetColumnSchema(), Nothing)
        Dim spell = Function(name As String) If(names.ContainsKey(name), names(name), name)
        For c As Integer = 0 To count - 1
            Dim t As Type = reader.GetFieldType(c)
            kinds(c) = If(t Is GetType(Integer), Col.Int, If(t Is GetType(Long), Col.BigInt, If(t Is GetType(Short), Col.SmallInt,
                       If(t Is GetType(Boolean), Col.Bit, If(t Is GetType(Double) OrElse t Is GetType(Single), Col.Float,
                       If(t Is GetType(Decimal), Col.Dec, If(t Is GetType(DateTime), Col.DateTime, If(t Is GetType(Byte()), Col.VarBinary,
                       If(t Is GetType(System.Guid), Col.Guid, Col.NVarChar)))))))))
            For Each row In rows
                If IsDBNull(row(c)) Then Continue For
                If kinds(c) = Col.NVarChar Then
                    row(c) = Convert.ToString(row(c), Invariant)
                    long_(c) = long_(c) OrElse CStr(row(c)).Length > 4000
                ElseIf kinds(c) = Col.VarBinary Then
                    long_(c) = long_(c) OrElse CType(row(c), Byte()).Length > 8000
                ElseIf kinds(c) = Col.Dec Then
                    scales(c) = Math.Max(scales(c), (Decimal.GetBits(CDec(row(c)))(3) >> 16) And &HFF)
                End If
            Next
            If schema IsNot Nothing Then
                If schema(c).NumericScale.HasValue Then scales(c) = schema(c).NumericScale.Value
                long_(c) = long_(c) OrElse Not schema(c).ColumnSize.HasValue
            End If
        Next
        ' COLMETADATA; in browse mode the flags: 1 nullable, 8 updatable, &H10 identity.
        W(&H81) : U16(count)
        For c As Integer = 0 To count - 1
            W(0, 0, 0, 0)
            If schema Is Nothing Then
                U16(1)
            Else
                U16(If(schema(c).AllowDBNull.GetValueOrDefault(True), 1, 0) Or
                    If(schema(c).IsAutoIncrement.GetValueOrDefault(), &H10, If(schema(c).BaseTableName Is Nothing, 0, 8)))
            End If
            Select Case kinds(c)
                Case Col.Int : W(&H26, 4)
                Case Col.BigInt : W(&H26, 8)
                Case Col.SmallInt : W(&H26, 2)
                Case Col.Bit : W(&H68, 1)
                Case Col.Float : W(&H6D, 8)
                ' Precision is always 38, and scale comes from the data or the catalog. Text and
                ' binary columns are sized 8000 bytes or max. SQL Server reports each column's
                ' declared precision and length instead.
                Case Col.Dec : W(&H6A, 17, 38, CByte(scales(c)))
                Case Col.DateTime : W(&H6F, 8)
                Case Col.Guid : W(&H24, 16)
                Case Col.VarBinary : W(&HA5) : U16(If(long_(c), &HFFFF, 8000))
                Case Else : W(&HE7) : U16(If(long_(c), &HFFFF, 8000)) : W(Collation)
            End Select
            Dim name As String = reader.GetName(c)
            Dim spelled As String = Nothing
            If names.TryGetValue(name, spelled) Then name = spelled
            BVarChar(If(name = "?column?", "", name))
        Next
        If schema IsNot Nothing Then
            ' TABNAME: each table as a name of one part; COLINFO: each column's number, table (0 for
            ' an expression) and status (4 expression, 8 key, &H20 with the base column's own name).
            Dim tables As List(Of String) = schema.Where(Function(s) s.BaseTableName IsNot Nothing).Select(Function(s) spell(s.BaseTableName)).Distinct().ToList()
            W(&HA4) : U16(tables.Sum(Function(t) 3 + 2 * t.Length))
            For Each t In tables : W(1) : UsVarChar(t) : Next
            W(&HA5) : U16(schema.Sum(Function(s) 3 + If(s.BaseColumnName Is Nothing OrElse s.BaseColumnName = s.ColumnName, 0, 1 + 2 * s.BaseColumnName.Length)))
            For c As Integer = 0 To count - 1
                Dim s As Schema.NpgsqlDbColumn = schema(c)
                Dim table As Integer = If(s.BaseTableName Is Nothing, 0, tables.IndexOf(spell(s.BaseTableName)) + 1)
                Dim renamed As Boolean = s.BaseColumnName IsNot Nothing AndAlso s.BaseColumnName <> s.ColumnName
                W(CByte(c + 1), CByte(table), CByte(If(table = 0, 4, 0) Or If(s.IsKey.GetValueOrDefault(), 8, 0) Or If(renamed, &H20, 0)))
                If renamed Then BVarChar(spell(s.BaseColumnName))
            Next
        End If
        For Each row In rows
            W(&HD1)
            For c As Integer = 0 To count - 1
                WriteValue(kinds(c), scales(c), long_(c), row(c))
            Next
        Next
        Done(CByte(If(rpc, &HFF, &HFD)), &H11, &HC1, rows.Count)
    End Sub

    Private Sub WriteValue(kind As Col, scale As Integer, isLong As Boolean, value As Object)
        Dim isNull As Boolean = IsDBNull(value)
        Select Case kind
            Case Col.Int : If isNull Then W(0) Else W(4) : W(BitConverter.GetBytes(CInt(value)))
            Case Col.BigInt : If isNull Then W(0) Else W(8) : W(BitConverter.GetBytes(CLng(value)))
            Case Col.SmallInt : If isNull Then W(0) Else W(2) : W(BitConverter.GetBytes(CShort(value)))
            Case Col.Bit : If isNull Then W(0) Else W(1, CByte(If(CBool(value), 1, 0)))
            Case Col.Float : If isNull Then W(0) Else W(8) : W(BitConverter.GetBytes(Convert.ToDouble(value)))
            Case Col.Guid : If isNull Then W(0) Else W(16) : W(DirectCast(value, Guid).ToByteArray())
            Case Col.Dec
                If isNull Then W(0) : Return
                Dim d As Decimal = Decimal.Round(CDec(value), scale)
                Dim magnitude As BigInteger = BigInteger.Parse(Math.Abs(d).ToString("F" & scale, Invariant).Replace(".", ""), Invariant)
                Dim bytes(15) As Byte
                Dim raw As Byte() = magnitude.ToByteArray()
                Array.Copy(raw, bytes, Math.Min(16, raw.Length))
                W(17, CByte(If(d < 0, 0, 1))) : W(bytes)
            Case Col.DateTime
                If isNull Then W(0) : Return
                Dim d As DateTime = CDate(value)
                Dim days As Integer = (d.Date - Epoch).Days
                Dim ticks As Long = CLng(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                If ticks >= 25920000 Then days += 1 : ticks = 0
                W(8) : W(BitConverter.GetBytes(days)) : W(BitConverter.GetBytes(CUInt(ticks)))
            Case Else
                Dim data As Byte() = If(isNull, Nothing, If(kind = Col.VarBinary, DirectCast(value, Byte()), Encoding.Unicode.GetBytes(CStr(value))))
                If isLong Then
                    If data Is Nothing Then W(BitConverter.GetBytes(ULong.MaxValue)) : Return
                    W(BitConverter.GetBytes(CULng(data.Length)))
                    If data.Length > 0 Then W(BitConverter.GetBytes(data.Length)) : W(data)
                    W(0, 0, 0, 0)
                ElseIf data Is Nothing Then
                    U16(&HFFFF)
                Else
                    U16(data.Length) : W(data)
                End If
        End Select
    End Sub
#End Region

End Class
