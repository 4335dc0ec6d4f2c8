' Stand-in for Microsoft SQL Server: one TDS client connection: packets, PRELOGIN (no encryption),
' LOGIN7 (SQL logins; integrated security refused), SQL batches, RPC sp_executesql with typed
' parameters, transaction-manager requests, the reset-connection flag and attention.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class TdsConnection
    Private ReadOnly _server As Server
    Private ReadOnly _client As TcpClient
    Private ReadOnly _stream As NetworkStream
    Private _packetSize As Integer = 4096
    Private _session As Session
    Private _tdsVersion As UInteger = &H74000004UI
    Private _packetId As Byte

    Private Const PktBatch As Byte = 1
    Private Const PktRpc As Byte = 3
    Private Const PktAttention As Byte = 6
    Private Const PktTransaction As Byte = 14
    Private Const PktLogin7 As Byte = 16
    Private Const PktPrelogin As Byte = 18

    Public Sub New(server As Server, client As TcpClient)
        _server = server
        _client = client
        _client.NoDelay = True
        _stream = client.GetStream()
    End Sub

    Private Sub Trace(msg As String)
        If _server.Trace Then Console.Error.WriteLine("[" & If(_session Is Nothing, "-", _session.Spid.ToString()) & "] " & msg)
    End Sub

    ' ---------------- packets ----------------
    Private Function ReadExact(buf As Byte(), offset As Integer, count As Integer) As Boolean
        While count > 0
            Dim n = _stream.Read(buf, offset, count)
            If n <= 0 Then Return False
            offset += n
            count -= n
        End While
        Return True
    End Function

    ''' <summary>Reads one whole message (all packets up to end-of-message). Nothing when the client has gone.</summary>
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream()
        Dim first = True
        Do
            Dim hdr(7) As Byte
            If Not ReadExact(hdr, 0, 8) Then Return Nothing
            Dim len = (CInt(hdr(2)) << 8) Or hdr(3)
            If len < 8 Then Return Nothing
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadExact(body, 0, len - 8) Then Return Nothing
            If first Then
                type = hdr(0)
                status = hdr(1)
                first = False
            End If
            ms.Write(body, 0, body.Length)
            If (hdr(1) And 1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Sub Send(w As TdsWriter)
        Dim data = w.Buffer.ToArray()
        If _server.Trace Then Console.Error.WriteLine("  -> " & Convert.ToHexString(data, 0, Math.Min(data.Length, 400)))
        Dim max = _packetSize - 8
        Dim offset = 0
        Dim spid = If(_session Is Nothing, 0, _session.Spid)
        Do
            Dim n = Math.Min(max, data.Length - offset)
            Dim last = offset + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = 4
            pkt(1) = If(last, CByte(1), CByte(0))
            pkt(2) = CByte(((n + 8) >> 8) And &HFF)
            pkt(3) = CByte((n + 8) And &HFF)
            pkt(4) = CByte((spid >> 8) And &HFF)
            pkt(5) = CByte(spid And &HFF)
            _packetId = CByte((_packetId + 1) And &HFF)
            pkt(6) = _packetId
            pkt(7) = 0
            Array.Copy(data, offset, pkt, 8, n)
            _stream.Write(pkt, 0, pkt.Length)
            offset += n
        Loop While offset < data.Length
        _stream.Flush()
    End Sub

    ' ---------------- main loop ----------------
    Public Sub Run()
        Try
            If Not Handshake() Then Return
            Do
                Dim type As Byte, status As Byte
                Dim msg = ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                Dim w As New TdsWriter()
                Dim sink As New TdsSink(w, _session, _server)
                If type = PktAttention Then
                    Trace("attention")
                    w.Done(TdsWriter.TokenDone, TdsWriter.DoneAttn, 0, 0)
                    Send(w)
                    Continue Do
                End If
                If (status And &H8) <> 0 OrElse (status And &H10) <> 0 Then
                    Trace("reset connection")
                    _session.ResetConnection(sink, (status And &H10) <> 0)
                    w.EnvChangeBytes(18, New Byte() {}, New Byte() {})
                End If
                Dim watcher = WatchForAttention()
                Select Case type
                    Case PktBatch
                        Dim p = SkipAllHeaders(msg)
                        Dim sql = Encoding.Unicode.GetString(msg, p, msg.Length - p)
                        Trace("batch: " & sql)
                        _session.Variables.Clear()
                        _session.ExecuteBatch(sql, sink)
                        _session.Variables.Clear()
                        sink.Finish()
                    Case PktRpc
                        HandleRpc(msg, sink)
                    Case PktTransaction
                        HandleTransaction(msg, sink)
                    Case Else
                        sink.Error(New TsqlException(40000, "Unsupported TDS message type " & type & "."))
                        sink.Finish()
                End Select
                Dim cancelled = watcher.Finish()
                If watcher.ClientClosed Then Exit Do
                If cancelled Then
                    ' cancelled: the partial results are dropped and the attention is acknowledged
                    Trace("attention during the request")
                    ReadMessage(type, status)
                    _session.NoteInterrupted()
                    Dim ack As New TdsWriter()
                    ack.Done(TdsWriter.TokenDone, TdsWriter.DoneAttn, 0, 0)
                    Send(ack)
                    Continue Do
                End If
                Send(w)
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("connection error: " & ex.ToString())
        Finally
            If _session IsNot Nothing Then _session.Dispose()
            _client.Close()
        End Try
    End Sub

    ''' <summary>Watches the socket while a request runs: an attention packet from the client interrupts
    ''' the statement SQLite is running.</summary>
    Private Function WatchForAttention() As AttentionWatcher
        Dim aw As New AttentionWatcher(_client.Client, Sub()
                                                           Dim cn = _session.Connection
                                                           If cn IsNot Nothing Then SQLitePCL.raw.sqlite3_interrupt(cn.Handle)
                                                       End Sub)
        aw.Start()
        Return aw
    End Function

    Private Function SkipAllHeaders(msg As Byte()) As Integer
        If _tdsVersion < &H72000000UI OrElse msg.Length < 4 Then Return 0
        Dim total = BitConverter.ToInt32(msg, 0)
        If total < 4 OrElse total > msg.Length Then Return 0
        Return total
    End Function

    ' ---------------- PRELOGIN / LOGIN7 ----------------
    Private Function Handshake() As Boolean
        Dim type As Byte, status As Byte
        Dim msg = ReadMessage(type, status)
        If msg Is Nothing Then Return False
        If type = PktPrelogin Then
            Trace("prelogin")
            Dim w As New TdsWriter()
            ' VERSION, ENCRYPTION (not supported), INSTOPT (ok), THREADID, MARS (off)
            Dim opts As New List(Of Tuple(Of Byte, Byte()))
            opts.Add(Tuple.Create(CByte(0), New Byte() {15, 0, &H7, &HD0, 0, 0}))
            opts.Add(Tuple.Create(CByte(1), New Byte() {2}))
            opts.Add(Tuple.Create(CByte(2), New Byte() {0}))
            opts.Add(Tuple.Create(CByte(3), New Byte() {}))
            opts.Add(Tuple.Create(CByte(4), New Byte() {0}))
            Dim offset = opts.Count * 5 + 1
            Dim body As New MemoryStream()
            For Each o In opts
                w.WriteByte(o.Item1)
                w.WriteByte(CByte((offset + body.Length) >> 8)) : w.WriteByte(CByte((offset + body.Length) And &HFF))
                w.WriteByte(CByte(o.Item2.Length >> 8)) : w.WriteByte(CByte(o.Item2.Length And &HFF))
                body.Write(o.Item2, 0, o.Item2.Length)
            Next
            w.WriteByte(&HFF)
            w.WriteBytes(body.ToArray())
            Send(w)
            msg = ReadMessage(type, status)
            If msg Is Nothing Then Return False
        End If
        If type <> PktLogin7 Then Return False
        Return Login(msg)
    End Function

    Private Shared Function LoginString(msg As Byte(), at As Integer, Optional password As Boolean = False) As String
        Dim off = BitConverter.ToUInt16(msg, at)
        Dim len = BitConverter.ToUInt16(msg, at + 2)
        If len = 0 OrElse off + len * 2 > msg.Length Then Return ""
        Dim bytes(len * 2 - 1) As Byte
        Array.Copy(msg, off, bytes, 0, len * 2)
        If password Then
            For i = 0 To bytes.Length - 1
                Dim b = bytes(i) Xor &HA5
                bytes(i) = CByte(((b And &HF) << 4) Or (b >> 4))
            Next
        End If
        Return Encoding.Unicode.GetString(bytes)
    End Function

    Private Function Login(msg As Byte()) As Boolean
        Dim clientVersion = BitConverter.ToUInt32(msg, 4)
        ' clientVersion arrives little-endian, e.g. 0x74000004 for TDS 7.4
        _tdsVersion = If(clientVersion >= &H74000004UI, &H74000004UI, If(clientVersion >= &H730B0003UI, &H730B0003UI, If(clientVersion >= &H730A0003UI, &H730A0003UI, If(clientVersion >= &H72090002UI, &H72090002UI, &H71000001UI))))
        Dim requestedPacket = BitConverter.ToInt32(msg, 8)
        Dim flags2 = msg(25)
        Dim flags3 = msg(27)
        Dim host = LoginString(msg, 36)
        Dim user = LoginString(msg, 40)
        ' The password is decoded and discarded, so any non-empty login name with any password is
        ' accepted, whereas SQL Server checks that the login exists and the password matches.
        LoginString(msg, 44, True)
        Dim app = LoginString(msg, 48)
        Dim database = LoginString(msg, 68)
        _session = New Session(_server) With {.HostName = host, .AppName = app, .Login = user}
        Trace("login user=" & user & " db=" & database & " app=" & app & " tds=" & Hex(clientVersion))
        Dim w As New TdsWriter()
        Dim serverName = _server.MachineName
        If (flags2 And &H80) <> 0 Then
            w.Message(True, 18452, 1, 14, "Login failed. The login is from an untrusted domain and cannot be used with Integrated authentication.", serverName, 1)
            w.Done(TdsWriter.TokenDone, TdsWriter.DoneError, 0, 0)
            Send(w)
            Return False
        End If
        If String.IsNullOrEmpty(user) Then
            w.Message(True, 18456, 1, 14, "Login failed for user ''.", serverName, 1)
            w.Done(TdsWriter.TokenDone, TdsWriter.DoneError, 0, 0)
            Send(w)
            Return False
        End If
        If String.IsNullOrEmpty(database) Then database = "master"
        If Not _session.OpenDatabase(database) Then
            w.Message(True, 4060, 1, 11, "Cannot open database """ & database & """ requested by the login. The login failed.", serverName, 1)
            w.Message(True, 18456, 1, 14, "Login failed for user '" & user & "'.", serverName, 1)
            w.Done(TdsWriter.TokenDone, TdsWriter.DoneError, 0, 0)
            Send(w)
            Return False
        End If
        _session.LoginDatabase = _session.Database
        If requestedPacket >= 512 AndAlso requestedPacket <= 32767 Then _packetSize = requestedPacket Else requestedPacket = _packetSize
        w.EnvChangeString(1, _session.Database, "master")
        w.Message(False, 5701, 2, 0, "Changed database context to '" & _session.Database & "'.", serverName, 1)
        w.EnvChangeBytes(7, TdsWriter.Collation, New Byte() {})
        w.EnvChangeString(2, "us_english", "")
        w.Message(False, 5703, 1, 0, "Changed language setting to us_english.", serverName, 1)
        w.LoginAck(_tdsVersion, "Microsoft SQL Server")
        w.EnvChangeString(4, requestedPacket.ToString(), "4096")
        If (flags3 And &H10) <> 0 AndAlso _tdsVersion >= &H74000004UI Then w.FeatureExtAckEmpty()
        w.Done(TdsWriter.TokenDone, 0, 0, 0)
        _packetSize = 4096
        Send(w)
        _packetSize = requestedPacket
        Return True
    End Function

    ' ---------------- RPC ----------------
    Private Sub HandleRpc(msg As Byte(), sink As TdsSink)
        Dim r As New TdsReader(msg, SkipAllHeaders(msg))
        sink.InProc = True
        Do While r.Remaining > 0
            Dim nameLen = r.ReadUShort()
            Dim procName As String
            If nameLen = &HFFFF Then
                Dim id = r.ReadUShort()
                ' Only procedure id 10 (sp_executesql) gets a name; other well-known ids such as
                ' sp_prepare or sp_execute become names like #11 and end in error 2812, where SQL
                ' Server runs them.
                procName = If(id = 10, "sp_executesql", "#" & id)
            Else
                procName = r.UnicodeChars(nameLen)
            End If
            ' The RPC option flags are skipped, so requests such as WITH RECOMPILE or no-metadata
            ' are not honoured as SQL Server would honour them.
            r.ReadUShort() ' option flags
            Dim args As New List(Of Tuple(Of String, TsqlType, Object))
            While r.Remaining > 0
                Dim b = r.PeekByte()
                If b = &H80 OrElse b = &HFF OrElse b = &HFE Then Exit While
                Dim pname = r.BVarChar()
                ' The parameter status flags are skipped, so output parameters are treated as
                ' inputs and no RETURNVALUE tokens are sent back, whereas SQL Server returns their
                ' values.
                r.Byte() ' status flags
                Dim t As TsqlType = Nothing
                Dim v = r.TypedValue(t)
                args.Add(Tuple.Create(pname, t, v))
            End While
            Trace("rpc " & procName & " " & String.Join(", ", args.Select(Function(a) a.Item1 & " " & If(a.Item2 Is Nothing, "?", a.Item2.ToSql()) & "=" & FormatArg(a.Item3))))
            If procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse procName.Equals("sys.sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                ExecuteSql(args, sink)
            Else
                sink.Error(New TsqlException(2812, "Could not find stored procedure '" & procName & "'.", 16))
            End If
            sink.FinishProc()
            If r.Remaining > 0 Then r.Byte() ' batch separator
        Loop
    End Sub

    Private Shared Function FormatArg(v As Object) As String
        If v Is Nothing Then Return "NULL"
        If TypeOf v Is Byte() Then Return "0x(" & CType(v, Byte()).Length & " bytes)"
        Dim s = TsqlType.ValueToString(v)
        If TypeOf v Is Date Then s = TsqlType.FormatDate(CDate(v))
        Return If(s.Length > 200, s.Substring(0, 200) & "...", s)
    End Function

    Private Sub ExecuteSql(args As List(Of Tuple(Of String, TsqlType, Object)), sink As TdsSink)
        If args.Count = 0 OrElse args(0).Item3 Is Nothing Then
            sink.Error(New TsqlException(8144, "Procedure or function sp_executesql has too many arguments specified.", 16))
            Return
        End If
        Dim sql = CStr(args(0).Item3)
        _session.Variables.Clear()
        Try
            ' Starts at 2 because argument 0 is the statement and argument 1 is the parameter
            ' declaration string, which this stub never reads; types come only from each value's
            ' TYPE_INFO, while SQL Server checks the passed values against that declaration.
            For i = 2 To args.Count - 1
                Dim a = args(i)
                Dim name = If(String.IsNullOrEmpty(a.Item1), "@P" & (i - 1), a.Item1)
                _session.Variables(name) = New Variable With {.Type = a.Item2, .Value = a.Item2.ToStorage(a.Item3)}
            Next
            _session.ExecuteBatch(sql, sink)
        Catch ex As TsqlException
            sink.Error(ex)
        Finally
            _session.Variables.Clear()
        End Try
    End Sub

    ' ---------------- transaction manager ----------------
    Private Sub HandleTransaction(msg As Byte(), sink As TdsSink)
        Dim r As New TdsReader(msg, SkipAllHeaders(msg))
        Dim request = r.ReadUShort()
        Try
            Select Case request
                Case 5 ' begin
                    ' The isolation level sent with a begin request is read and ignored here,
                    ' while SQL Server applies it to the new transaction.
                    r.Byte() ' isolation level
                    Dim name = If(r.Remaining > 0, r.TmName(), "")
                    Trace("TM begin " & name)
                    _session.BeginTransaction(If(name = "", Nothing, name), sink)
                Case 7, 8 ' commit / rollback
                    Dim name = If(r.Remaining > 0, r.TmName(), "")
                    Dim flags = If(r.Remaining > 0, r.Byte(), CByte(0))
                    Trace(If(request = 7, "TM commit ", "TM rollback ") & name)
                    If request = 7 Then
                        _session.CommitTransaction(sink)
                    Else
                        _session.RollbackTransaction(If(name = "", Nothing, name), sink)
                    End If
                    If (flags And 1) <> 0 Then
                        r.Byte()
                        Dim newName = If(r.Remaining > 0, r.TmName(), "")
                        _session.BeginTransaction(If(newName = "", Nothing, newName), sink)
                    End If
                Case 9 ' save
                    Dim name = r.TmName()
                    _session.SaveTransaction(name)
                Case Else
                    Throw New TsqlException(40000, "Distributed transactions are not supported by this server.")
            End Select
            sink.Done(0, 0, False)
        Catch ex As TsqlException
            sink.Error(ex)
        Catch ex As Microsoft.Data.Sqlite.SqliteException
            sink.Error(_session.MapSqliteError(ex, Nothing))
        End Try
        sink.Finish()
    End Sub
End Class

Public Class AttentionWatcher
    Private ReadOnly _socket As Socket
    Private ReadOnly _onAttention As Action
    Private _stop As Boolean
    Private _seen As Boolean
    Private _closed As Boolean
    Private _thread As Threading.Thread

    Public Sub New(socket As Socket, onAttention As Action)
        _socket = socket
        _onAttention = onAttention
    End Sub

    Public Sub Start()
        _thread = New Threading.Thread(AddressOf Run) With {.IsBackground = True}
        _thread.Start()
    End Sub

    Private Sub Run()
        Dim hdr(0) As Byte
        Try
            While Not Volatile.Read(_stop)
                If Not _socket.Poll(20000, SelectMode.SelectRead) Then Continue While
                If _socket.Receive(hdr, 0, 1, SocketFlags.Peek) <> 1 Then
                    ' the client has gone: nobody will read the results
                    Volatile.Write(_closed, True)
                    _onAttention()
                    Return
                End If
                If hdr(0) = 6 Then
                    Volatile.Write(_seen, True)
                    _onAttention()
                End If
                Return
            End While
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
    End Sub

    Public ReadOnly Property ClientClosed As Boolean
        Get
            Return Volatile.Read(_closed)
        End Get
    End Property

    ''' <summary>Stops watching; True when an attention came while the request ran.</summary>
    Public Function Finish() As Boolean
        Volatile.Write(_stop, True)
        _thread.Join()
        Return Volatile.Read(_seen)
    End Function
End Class

''' <summary>Reads RPC parameter values (TYPE_INFO + value) from a request.</summary>
Public Class TdsReader
    Private ReadOnly _b As Byte()
    Private _p As Integer

    Public Sub New(b As Byte(), start As Integer)
        _b = b
        _p = start
    End Sub

    Public ReadOnly Property Remaining As Integer
        Get
            Return _b.Length - _p
        End Get
    End Property

    Public Function PeekByte() As Byte
        Return _b(_p)
    End Function

    Public Function [Byte]() As Byte
        _p += 1
        Return _b(_p - 1)
    End Function

    Public Function ReadUShort() As Integer
        Dim v = BitConverter.ToUInt16(_b, _p)
        _p += 2
        Return v
    End Function

    Public Function Int() As Integer
        Dim v = BitConverter.ToInt32(_b, _p)
        _p += 4
        Return v
    End Function

    Public Function Bytes(n As Integer) As Byte()
        Dim r(n - 1) As Byte
        Array.Copy(_b, _p, r, 0, n)
        _p += n
        Return r
    End Function

    Public Function UnicodeChars(n As Integer) As String
        Dim s = Encoding.Unicode.GetString(_b, _p, n * 2)
        _p += n * 2
        Return s
    End Function

    ''' <summary>Transaction names in transaction-manager requests: a byte count, then UCS-2.</summary>
    Public Function TmName() As String
        Dim n = [Byte]()
        Return UnicodeChars(n \ 2)
    End Function

    Public Function BVarChar() As String
        Dim n = [Byte]()
        Return UnicodeChars(n)
    End Function

    Private Function ReadPlp() As Byte()
        Dim total = BitConverter.ToUInt64(_b, _p)
        _p += 8
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim chunk = Int()
            If chunk = 0 Then Exit Do
            ms.Write(_b, _p, chunk)
            _p += chunk
        Loop
        Return ms.ToArray()
    End Function

    Private Shared ReadOnly BaseDate As New Date(1900, 1, 1)

    ''' <summary>Reads TYPE_INFO and the value; returns the value as a .NET value (Nothing for NULL).</summary>
    Public Function TypedValue(ByRef t As TsqlType) As Object
        Dim code = [Byte]()
        Select Case code
            Case &H1F : t = TsqlType.Int : Return Nothing
            Case &H30 : t = New TsqlType("tinyint") : Return CLng([Byte]())
            Case &H32 : t = TsqlType.Bit : Return [Byte]() <> 0
            Case &H34 : t = New TsqlType("smallint") : Return CLng(BitConverter.ToInt16(Bytes(2), 0))
            Case &H38 : t = TsqlType.Int : Return CLng(Int())
            Case &H7F : t = TsqlType.BigInt : Return BitConverter.ToInt64(Bytes(8), 0)
            Case &H3E : t = TsqlType.Float : Return BitConverter.ToDouble(Bytes(8), 0)
            Case &H3B : t = New TsqlType("real") : Return CDbl(BitConverter.ToSingle(Bytes(4), 0))
            Case &H3C : t = New TsqlType("money", 0, 19, 4) : Return Money(Bytes(8))
            Case &H7A : t = New TsqlType("smallmoney", 0, 10, 4) : Return CDec(Int()) / 10000D
            Case &H3D : t = TsqlType.DateTime : Return DateTimeValue(Bytes(8))
            Case &H3A : t = New TsqlType("smalldatetime") : Return SmallDateTimeValue(Bytes(4))
            Case &H26 ' INTN
                Dim len = [Byte]()
                t = If(len = 1, New TsqlType("tinyint"), If(len = 2, New TsqlType("smallint"), If(len = 4, TsqlType.Int, TsqlType.BigInt)))
                Dim n = [Byte]()
                If n = 0 Then Return Nothing
                Dim b = Bytes(n)
                Select Case n
                    Case 1 : Return CLng(b(0))
                    Case 2 : Return CLng(BitConverter.ToInt16(b, 0))
                    Case 4 : Return CLng(BitConverter.ToInt32(b, 0))
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case &H68 ' BITN
                [Byte]()
                t = TsqlType.Bit
                Dim n = [Byte]()
                If n = 0 Then Return Nothing
                Return Bytes(n)(0) <> 0
            Case &H6D ' FLTN
                Dim len = [Byte]()
                t = If(len = 4, New TsqlType("real"), TsqlType.Float)
                Dim n = [Byte]()
                If n = 0 Then Return Nothing
                Dim b = Bytes(n)
                Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H6E ' MONEYN
                Dim len = [Byte]()
                t = If(len = 4, New TsqlType("smallmoney", 0, 10, 4), New TsqlType("money", 0, 19, 4))
                Dim n = [Byte]()
                If n = 0 Then Return Nothing
                Dim b = Bytes(n)
                Return If(n = 4, CDec(BitConverter.ToInt32(b, 0)) / 10000D, Money(b))
            Case &H6F ' DATETIMN
                Dim len = [Byte]()
                t = If(len = 4, New TsqlType("smalldatetime"), TsqlType.DateTime)
                Dim n = [Byte]()
                If n = 0 Then Return Nothing
                Dim b = Bytes(n)
                Return If(n = 4, SmallDateTimeValue(b), DateTimeValue(b))
            Case &H6A, &H6C, &H37, &H3F ' DECIMALN / NUMERICN
                [Byte]()
                Dim prec = [Byte]()
                Dim scale = [Byte]()
                t = New TsqlType(If(code = &H6A OrElse code = &H37, "decimal", "numeric"), 0, prec, scale)
                Dim n = [Byte]()
                If n = 0 Then Return Nothing
                Dim b = Bytes(n)
                Dim mag = New Numerics.BigInteger(b.Skip(1).Concat({CByte(0)}).ToArray())
                Dim d = CDec(mag) / CDec(Math.Pow(10, scale))
                Return If(b(0) = 0, -d, d)
            Case &H24 ' GUID
                [Byte]()
                t = New TsqlType("uniqueidentifier")
                Dim n = [Byte]()
                If n = 0 Then Return Nothing
                Return New Guid(Bytes(n))
            Case &H28 ' DATEN
                t = New TsqlType("date", 0, 10, 0)
                Dim n = [Byte]()
                If n = 0 Then Return Nothing
                Return Days(Bytes(3))
            Case &H29, &H2A, &H2B ' TIMEN / DATETIME2N / DATETIMEOFFSETN
                Dim scale = [Byte]()
                t = TsqlType.Create(If(code = &H29, "time", If(code = &H2A, "datetime2", "datetimeoffset")), New List(Of Integer) From {scale})
                Dim n = [Byte]()
                If n = 0 Then Return Nothing
                Dim b = Bytes(n)
                Dim tl = TsqlType.TimeBytes(scale)
                Dim units As Long = 0
                For i = tl - 1 To 0 Step -1
                    units = (units << 8) Or b(i)
                Next
                Dim tod = New TimeSpan(units * CLng(Math.Pow(10, 7 - scale)))
                If code = &H29 Then Return New Date(1900, 1, 1) + tod
                Dim d = Days(b.Skip(tl).Take(3).ToArray()) + tod
                If code = &H2B Then
                    ' The offset is added to the UTC date and time to give local wall-clock time
                    ' as a plain Date, so the offset itself is lost, unlike SQL Server's
                    ' datetimeoffset, which keeps it.
                    Dim offsetMin = BitConverter.ToInt16(b, tl + 3)
                    d = d.AddMinutes(offsetMin)
                End If
                Return d
            Case &HA7, &HAF, &HE7, &HEF ' varchar, char, nvarchar, nchar
                Dim maxLen = ReadUShort()
                ' The collation sent with the type is skipped and non-Unicode text is always
                ' decoded with TdsWriter.Ansi, whereas SQL Server uses the code page of that
                ' collation.
                Bytes(5) ' collation
                Dim unicode = code = &HE7 OrElse code = &HEF
                Dim name = If(code = &HA7, "varchar", If(code = &HAF, "char", If(code = &HE7, "nvarchar", "nchar")))
                Dim raw As Byte()
                If maxLen = &HFFFF Then
                    t = New TsqlType(name, -1)
                    raw = ReadPlp()
                Else
                    t = New TsqlType(name, If(unicode, maxLen \ 2, maxLen))
                    Dim n = ReadUShort()
                    raw = If(n = &HFFFF, Nothing, Bytes(n))
                End If
                If raw Is Nothing Then Return Nothing
                Return If(unicode, Encoding.Unicode.GetString(raw), TdsWriter.Ansi.GetString(raw))
            Case &HA5, &HAD ' varbinary, binary
                Dim maxLen = ReadUShort()
                Dim name = If(code = &HA5, "varbinary", "binary")
                If maxLen = &HFFFF Then
                    t = New TsqlType(name, -1)
                    Return ReadPlp()
                End If
                t = New TsqlType(name, maxLen)
                Dim n = ReadUShort()
                Return If(n = &HFFFF, Nothing, Bytes(n))
            Case &H23, &H63, &H22 ' text, ntext, image
                Int() ' max length
                If code <> &H22 Then Bytes(5)
                t = New TsqlType(If(code = &H23, "text", If(code = &H63, "ntext", "image")))
                Dim n = Int()
                If n = -1 Then Return Nothing
                Dim raw = Bytes(n)
                If code = &H22 Then Return raw
                Return If(code = &H63, Encoding.Unicode.GetString(raw), TdsWriter.Ansi.GetString(raw))
        End Select
        Throw New TsqlException(8009, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Type 0x" & Hex(code) & " is unknown.")
    End Function

    Private Shared Function Money(b As Byte()) As Decimal
        Dim hi = BitConverter.ToInt32(b, 0)
        Dim lo = BitConverter.ToUInt32(b, 4)
        Dim v = (CLng(hi) << 32) Or lo
        Return CDec(v) / 10000D
    End Function

    Private Shared Function DateTimeValue(b As Byte()) As Date
        Dim days = BitConverter.ToInt32(b, 0)
        Dim ticks = BitConverter.ToUInt32(b, 4)
        Return BaseDate.AddDays(days).AddMilliseconds(Math.Round(ticks / 0.3))
    End Function

    Private Shared Function SmallDateTimeValue(b As Byte()) As Date
        Return BaseDate.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
    End Function

    Private Shared Function Days(b As Byte()) As Date
        Dim d = CInt(b(0)) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16)
        Return Date.MinValue.AddDays(d)
    End Function
End Class

''' <summary>Turns the session's results into TDS tokens: DONE for batches, DONEINPROC/DONEPROC for RPCs.</summary>
Public Class TdsSink
    Implements IResultSink

    Private ReadOnly _w As TdsWriter
    Private ReadOnly _session As Session
    Private ReadOnly _server As Server
    Public InProc As Boolean
    Private _pending As Boolean
    Private _pendingStatus As UShort
    Private _pendingCmd As UShort
    Private _pendingCount As Long
    Private _hadError As Boolean

    Public Sub New(w As TdsWriter, session As Session, server As Server)
        _w = w
        _session = session
        _server = server
    End Sub

    Private Sub FlushPending(more As Boolean)
        If Not _pending Then Return
        Dim status = _pendingStatus Or If(more, TdsWriter.DoneMore, CUShort(0))
        If _session IsNot Nothing AndAlso _session.TranCount > 0 Then status = status Or TdsWriter.DoneInXact
        _w.Done(If(InProc, TdsWriter.TokenDoneInProc, TdsWriter.TokenDone), status, _pendingCmd, _pendingCount)
        _pending = False
    End Sub

    Private Sub Queue(status As UShort, curCmd As UShort, count As Long)
        FlushPending(True)
        _pending = True
        _pendingStatus = status
        _pendingCmd = curCmd
        _pendingCount = count
    End Sub

    Public Sub ResultSet(cols As List(Of BoundColumn), rows As List(Of Object())) Implements IResultSink.ResultSet
        FlushPending(True)
        For i = 0 To cols.Count - 1
            Dim k = i
            If Not cols(k).Nullable AndAlso rows.Any(Function(r) r(k) Is Nothing) Then cols(k).Nullable = True
        Next
        _w.ColMetadata(cols)
        For Each r In rows
            _w.Row(cols, r)
        Next
    End Sub

    Public Sub Done(curCmd As UShort, count As Long, hasCount As Boolean) Implements IResultSink.Done
        Queue(If(hasCount, TdsWriter.DoneCount, CUShort(0)), curCmd, If(hasCount, count, 0))
    End Sub

    Public Sub [Error](ex As TsqlException) Implements IResultSink.Error
        If ex.Number = 0 Then Return
        FlushPending(True)
        _hadError = True
        If _server.Trace Then Console.Error.WriteLine("  error " & ex.Number & ": " & ex.Message)
        _w.Message(True, ex.Number, ex.State, ex.Class, ex.Message, _server.MachineName, ex.LineNo)
        Queue(TdsWriter.DoneError, 0, 0)
    End Sub

    Public Sub Info(number As Integer, message As String) Implements IResultSink.Info
        FlushPending(True)
        _w.Message(False, number, 1, 0, message, _server.MachineName, 1)
    End Sub

    Public Sub DatabaseChanged(oldDb As String, newDb As String) Implements IResultSink.DatabaseChanged
        FlushPending(True)
        _w.EnvChangeString(1, newDb, oldDb)
    End Sub

    Public Sub TransactionChanged(kind As Integer, newDescriptor As Long, oldDescriptor As Long) Implements IResultSink.TransactionChanged
        FlushPending(True)
        Dim n = If(kind = 8, BitConverter.GetBytes(newDescriptor), New Byte() {})
        Dim o = If(kind = 8, New Byte() {}, BitConverter.GetBytes(oldDescriptor))
        _w.EnvChangeBytes(CByte(kind), n, o)
    End Sub

    ''' <summary>Ends a batch: the last DONE goes without the MORE flag.</summary>
    Public Sub Finish()
        If Not _pending Then
            _pending = True
            _pendingStatus = 0
            _pendingCmd = 0
            _pendingCount = 0
        End If
        FlushPending(False)
    End Sub

    ''' <summary>Ends one RPC: DONEINPROC for its statements, RETURNSTATUS, then DONEPROC.</summary>
    Public Sub FinishProc()
        FlushPending(True)
        _w.ReturnStatus(0)
        Dim status = If(_hadError, TdsWriter.DoneError, CUShort(0))
        _w.Done(TdsWriter.TokenDoneProc, status, 0, 0)
        _hadError = False
    End Sub
End Class
