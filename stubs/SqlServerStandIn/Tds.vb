' SqlServerStandIn: a stand-in for Microsoft SQL Server used on machines that have none. It speaks the part of
' TDS that Mono's SqlClient uses and runs the statements on SQLite.
' This file: the TDS 7.4 protocol for one client connection. Packet framing, PRELOGIN (no encryption), LOGIN7,
' SQL batches, RPC sp_executesql with typed parameters, transaction-manager requests, attention, and the tokens
' sent back (LOGINACK, ENVCHANGE, COLMETADATA, ROW, DONE, ERROR, RETURNSTATUS).

' Little-endian token writer.
Public Class TokenWriter
    Public ReadOnly Buf As New MemoryStream()
    Private ReadOnly w As New BinaryWriter(Buf)

    Public Sub B(v As Integer)
        w.Write(CByte(v And &HFF))
    End Sub
    Public Sub U16(v As Integer)
        w.Write(CUShort(v And &HFFFF))
    End Sub
    Public Sub I32(v As Integer)
        w.Write(v)
    End Sub
    Public Sub I64(v As Long)
        w.Write(v)
    End Sub
    Public Sub Dbl(v As Double)
        w.Write(v)
    End Sub
    Public Sub Bytes(v As Byte())
        w.Write(v)
    End Sub
    Public Sub BVarChar(s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub USVarChar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub Plp(data As Byte())
        I64(data.Length)
        If data.Length > 0 Then I32(data.Length) : Bytes(data)
        I32(0)
    End Sub
    Public Sub EnvChange(type As Integer, newValue As Byte(), oldValue As Byte())
        B(&HE3) : U16(1 + newValue.Length + oldValue.Length) : B(type) : Bytes(newValue) : Bytes(oldValue)
    End Sub
    Public Shared Function BVar(s As String) As Byte()
        Return {CByte(s.Length)}.Concat(Encoding.Unicode.GetBytes(s)).ToArray()
    End Function
    Public Sub Done(token As Integer, status As Integer, curCmd As Integer, count As Long)
        B(token) : U16(status) : U16(curCmd) : I64(count)
    End Sub
    Public Sub ErrorToken(number As Integer, message As String)
        Dim body As New TokenWriter()
        ' Every error goes out with state 1, severity 16 and line number 1, whatever the
        ' statement, whereas SQL Server sends the real severity and the failing line of the batch.
        body.I32(number) : body.B(1) : body.B(16)
        body.USVarChar(If(message.Length > 4000, message.Substring(0, 4000), message))
        body.BVarChar("SqlServerStandIn") : body.BVarChar("") : body.I32(1)
        B(&HAA) : U16(CInt(body.Buf.Length)) : Bytes(body.Buf.ToArray())
    End Sub
End Class

Public Class TdsSession
    Implements IDisposable
    Private ReadOnly net As Stream
    Private ReadOnly store As DatabaseStore
    Private engine As SqlEngine
    Private packetSize As Integer = 4096
    Private txDescriptor As Long
    ' zh-TW (LCID 0x0404), case-insensitive, sort id 0
    Private Shared ReadOnly Collation As Byte() = {&H4, &H4, &HD0, &H0, &H0}

    Public Sub New(net As Stream, store As DatabaseStore)
        Me.net = net
        Me.store = store
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If engine IsNot Nothing Then engine.Dispose()
    End Sub

    Public Sub Run()
        Do
            Dim type As Byte, status As Byte
            Dim data = ReadMessage(type, status)
            If data Is Nothing Then Return
            Try
                If (status And &H8) <> 0 AndAlso engine IsNot Nothing Then engine.Reset()
                Select Case type
                    Case &H12 : Prelogin()
                    Case &H10 : Login(data)
                    Case &H1 : Send(Results(engine.Execute(Encoding.Unicode.GetString(data, HeadersLength(data), data.Length - HeadersLength(data)), Nothing), False))
                    Case &H3 : Rpc(data)
                    Case &HE : TransactionRequest(data)
                    Case &H6
                        Dim w As New TokenWriter()
                        w.Done(&HFD, &H20, 0, 0)
                        Send(w)
                    Case Else : Throw New TSqlException("TDS packet type " & type & " is not supported by the SQL Server stand-in.", 50000)
                End Select
            Catch ex As Exception
                Console.Error.WriteLine("request failed: " & ex.ToString())
                Dim w As New TokenWriter()
                w.ErrorToken(If(TypeOf ex Is TSqlException, CType(ex, TSqlException).Number, 50000), "SQL Server stand-in: " & ex.Message)
                w.Done(&HFD, &H2, 0, 0)
                Send(w)
            End Try
        Loop
    End Sub

    ' ---- framing
    Private Function ReadExact(n As Integer) As Byte()
        Dim buf(n - 1) As Byte, got = 0
        While got < n
            Dim r = net.Read(buf, got, n - got)
            If r <= 0 Then Return Nothing
            got += r
        End While
        Return buf
    End Function

    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim msg As New MemoryStream()
        Dim first = True
        Do
            Dim hdr = ReadExact(8)
            If hdr Is Nothing Then Return Nothing
            If first Then type = hdr(0) : status = hdr(1) : first = False
            Dim body = ReadExact(hdr(2) * 256 + hdr(3) - 8)
            If body Is Nothing Then Return Nothing
            msg.Write(body, 0, body.Length)
            If (hdr(1) And &H1) <> 0 Then Return msg.ToArray()
        Loop
    End Function

    Private Sub Send(w As TokenWriter, Optional type As Byte = &H4)
        Dim payload = w.Buf.ToArray()
        Dim max = packetSize - 8, pos = 0, id = 1
        Do
            Dim n = Math.Min(max, payload.Length - pos)
            Dim last = pos + n >= payload.Length
            Dim hdr As Byte() = {type, CByte(If(last, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And &HFF), 0, 0, CByte(id And &HFF), 0}
            net.Write(hdr, 0, 8)
            net.Write(payload, pos, n)
            pos += n : id += 1
            If last Then Exit Do
        Loop
        net.Flush()
    End Sub

    Private Shared Function HeadersLength(d As Byte()) As Integer
        Return BitConverter.ToInt32(d, 0)
    End Function

    ' ---- login
    Private Sub Prelogin()
        Dim opts = {New Byte() {15, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim head As New List(Of Byte), body As New List(Of Byte)
        For i = 0 To opts.Length - 1
            Dim off = opts.Length * 5 + 1 + body.Count
            head.AddRange({CByte(i), CByte(off >> 8), CByte(off And &HFF), 0, CByte(opts(i).Length)})
            body.AddRange(opts(i))
        Next
        Dim w As New TokenWriter()
        w.Bytes(head.ToArray()) : w.B(&HFF) : w.Bytes(body.ToArray())
        Send(w)
    End Sub

    Private Sub Login(d As Byte())
        ' The login name and password in the LOGIN7 record are never read, so any login is
        ' accepted, unlike SQL Server, which checks them and refuses a bad login with error 18456.
        Dim requested = BitConverter.ToInt32(d, 8)
        Dim dbOffset = BitConverter.ToUInt16(d, 68), dbLength = BitConverter.ToUInt16(d, 70)
        Dim db = Encoding.Unicode.GetString(d, dbOffset, dbLength * 2)
        ' An empty database name falls back to master here, whereas SQL Server uses the login's
        ' default database.
        If db = "" Then db = "master"
        engine = New SqlEngine(store, db)
        Dim w As New TokenWriter()
        w.EnvChange(1, TokenWriter.BVar(db), TokenWriter.BVar("master"))
        w.EnvChange(7, {CByte(5)}.Concat(Collation).ToArray(), {0})
        ' The language is always reported as us_english, ignoring any language the client asked
        ' for, unlike SQL Server.
        w.EnvChange(2, TokenWriter.BVar("us_english"), TokenWriter.BVar(""))
        Dim ack As New TokenWriter()
        ' The LOGINACK always names the same fixed product version rather than the build of a real
        ' server.
        ack.B(1) : ack.Bytes({&H74, 0, 0, &H4}) : ack.BVarChar("Microsoft SQL Server") : ack.Bytes({11, 0, &HB, &HB8})
        w.B(&HAD) : w.U16(CInt(ack.Buf.Length)) : w.Bytes(ack.Buf.ToArray())
        Dim size = If(requested >= 512 AndAlso requested <= 32767, requested, 4096)
        w.EnvChange(4, TokenWriter.BVar(size.ToString()), TokenWriter.BVar("4096"))
        w.Done(&HFD, 0, 0, 0)
        Send(w)
        packetSize = size
    End Sub

    ' ---- RPC: sp_executesql only
    Private Sub Rpc(d As Byte())
        Dim p = HeadersLength(d)
        Dim nameLen = BitConverter.ToUInt16(d, p) : p += 2
        Dim proc As String
        If nameLen = &HFFFF Then
            Dim id = BitConverter.ToUInt16(d, p) : p += 2
            proc = If(id = 10, "sp_executesql", "procid " & id)
        Else
            proc = Encoding.Unicode.GetString(d, p, nameLen * 2) : p += nameLen * 2
        End If
        p += 2
        Dim params As New List(Of SqlParam)
        While p < d.Length AndAlso d(p) <> &H80 AndAlso d(p) <> &HFF AndAlso d(p) <> &HFE
            Dim nl = d(p)
            Dim name = Encoding.Unicode.GetString(d, p + 1, nl * 2)
            ' The status byte of each parameter is skipped, so output parameters are never sent
            ' back, unlike SQL Server, which returns their values after the call.
            p += 1 + nl * 2 + 1
            params.Add(New SqlParam With {.Name = name, .Value = ReadValue(d, p)})
        End While
        If Not proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse params.Count = 0 Then
            Throw New TSqlException("Could not find stored procedure '" & proc & "' (the SQL Server stand-in only runs sp_executesql).", 2812)
        End If
        ' The parameter declaration string in the second argument is skipped and never checked
        ' against the values, whereas SQL Server parses it to type and validate each parameter.
        Send(Results(engine.Execute(Fn.ToText(params(0).Value), params.Skip(2).ToList()), True))
    End Sub

    ' Reads TYPE_INFO and value of an RPC parameter (NVARCHAR/VARCHAR, INT family, BIT, DECIMAL/NUMERIC, FLOAT, DATETIME,
    ' DATETIME2, VARBINARY, NULL); returns what SQLite gets bound: String, Long, Double, Byte() or DBNull.
    Private Shared Function ReadValue(d As Byte(), ByRef p As Integer) As Object
        Dim type = d(p), len As Integer, scale As Integer = 0
        p += 1
        Select Case type
            Case &H1F : Return DBNull.Value
            Case &H30, &H32 : len = 1
            Case &H34 : len = 2
            Case &H38 : len = 4
            Case &H3D, &H3E, &H7F : len = 8
            Case &H26, &H68, &H6D, &H6F : len = d(p + 1) : p += 2
            Case &H6A, &H6C : scale = d(p + 2) : len = d(p + 3) : p += 4
            Case &H2A : scale = d(p) : len = d(p + 1) : p += 2
            Case &HE7, &HA7, &HEF, &HAF, &HA5, &HAD
                Dim maxLen = BitConverter.ToUInt16(d, p)
                p += If(type = &HA5 OrElse type = &HAD, 2, 7)
                Dim ms As New MemoryStream()
                If maxLen = &HFFFF Then ' PLP: total length, then chunks up to a zero-length one
                    If BitConverter.ToUInt64(d, p) = &HFFFFFFFFFFFFFFFFUL Then p += 8 : Return DBNull.Value
                    p += 8
                    Do
                        Dim chunk = BitConverter.ToInt32(d, p)
                        ms.Write(d, p + 4, chunk) : p += 4 + chunk
                        If chunk = 0 Then Exit Do
                    Loop
                Else
                    Dim n = BitConverter.ToUInt16(d, p)
                    p += 2
                    If n = &HFFFF Then Return DBNull.Value
                    ms.Write(d, p, n) : p += n
                End If
                If type = &HE7 OrElse type = &HEF Then Return Encoding.Unicode.GetString(ms.ToArray())
                If type = &HA7 OrElse type = &HAF Then Return Encoding.UTF8.GetString(ms.ToArray())
                Return ms.ToArray()
            Case Else
                ' Types outside the list above, such as uniqueidentifier or money, are refused
                ' here, although SQL Server accepts them as parameters.
                Throw New TSqlException("Parameter type 0x" & type.ToString("X2") & " is not supported by the SQL Server stand-in.", 50000)
        End Select
        Dim v = d.Skip(p).Take(len).ToArray()
        p += len
        If len = 0 Then Return DBNull.Value
        Select Case type
            Case &H6D, &H3E : Return If(len = 4, CDbl(BitConverter.ToSingle(v, 0)), BitConverter.ToDouble(v, 0))
            Case &H6F, &H3D
                Return Fn.DateText(New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(v, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(v, 4) * 10 / 3.0)))
            Case &H6A, &H6C
                Dim ints = Enumerable.Range(0, 3).Select(Function(k) If(5 + k * 4 <= len, BitConverter.ToInt32(v, 1 + k * 4), 0)).ToArray()
                Dim m = New Decimal(ints(0), ints(1), ints(2), v(0) = 0, CByte(scale))
                Return If(m = Decimal.Truncate(m), CObj(CLng(m)), CDbl(m))
            Case &H2A ' time in 10^-scale seconds (len-3 bytes), then days since 0001-01-01 (3 bytes)
                Dim units As Long = 0
                For k = len - 4 To 0 Step -1 : units = units * 256 + v(k) : Next
                Dim day = New DateTime(1, 1, 1).AddDays(v(len - 3) + v(len - 2) * 256 + v(len - 1) * 65536)
                Return Fn.DateText(day.AddTicks(units * CLng(Math.Pow(10, 7 - scale))))
            Case Else ' integers and bits, little-endian, tinyint unsigned
                Return If(len = 1, CLng(v(0)), If(len = 2, CLng(BitConverter.ToInt16(v, 0)), If(len = 4, CLng(BitConverter.ToInt32(v, 0)), BitConverter.ToInt64(v, 0))))
        End Select
    End Function

    ' ---- transaction manager: begin (5), commit (7), rollback (8)
    Private Sub TransactionRequest(d As Byte())
        Dim p = HeadersLength(d)
        Dim req = BitConverter.ToUInt16(d, p) : p += 2
        Dim w As New TokenWriter()
        Select Case req
            Case 5
                engine.BeginTran()
                BeginEnv(w)
            Case 7, 8
                Dim nl = d(p)
                Dim beginAgain = p + 1 + nl * 2 < d.Length AndAlso (d(p + 1 + nl * 2) And 1) <> 0
                Dim old = {CByte(8)}.Concat(BitConverter.GetBytes(txDescriptor)).ToArray()
                If req = 7 Then
                    engine.CommitTran()
                Else
                    engine.RollbackTran()
                End If
                w.EnvChange(If(req = 7, 9, 10), {0}, old)
                If beginAgain Then
                    engine.BeginTran()
                    BeginEnv(w)
                End If
            Case Else
                Throw New TSqlException("Transaction manager request " & req & " is not supported by the SQL Server stand-in.", 50000)
        End Select
        w.Done(&HFD, 0, 0, 0)
        Send(w)
    End Sub

    Private Sub BeginEnv(w As TokenWriter)
        txDescriptor += 1
        w.EnvChange(8, {CByte(8)}.Concat(BitConverter.GetBytes(txDescriptor)).ToArray(), {0})
    End Sub

    ' ---- results
    Private Function Results(list As List(Of StmtResult), rpc As Boolean) As TokenWriter
        Dim w As New TokenWriter()
        Dim doneToken = If(rpc, &HFF, &HFD), failed = False
        Dim lastDone = list.FindLastIndex(Function(r) r.Kind = ResultKind.Rows OrElse r.Kind = ResultKind.Count OrElse r.Kind = ResultKind.Done OrElse r.Kind = ResultKind.Failure)
        For i = 0 To list.Count - 1
            Dim r = list(i)
            Dim more = If(rpc OrElse i < lastDone, 1, 0)
            Select Case r.Kind
                Case ResultKind.Rows
                    ColMetadata(w, r.Columns)
                    For Each row In r.Rows
                        w.B(&HD1)
                        For c = 0 To r.Columns.Count - 1
                            WriteValue(w, r.Columns(c), row(c))
                        Next
                    Next
                    w.Done(doneToken, more Or &H10, &HC1, r.Rows.Count)
                Case ResultKind.Count : w.Done(doneToken, more Or &H10, r.CurCmd, r.Count)
                Case ResultKind.Done : w.Done(doneToken, more, r.CurCmd, 0)
                Case ResultKind.TranBegin : BeginEnv(w)
                Case ResultKind.TranCommit, ResultKind.TranRollback
                    w.EnvChange(If(r.Kind = ResultKind.TranCommit, 9, 10), {0}, {CByte(8)}.Concat(BitConverter.GetBytes(txDescriptor)).ToArray())
                Case ResultKind.Failure
                    w.ErrorToken(r.ErrorNumber, r.Message)
                    w.Done(doneToken, more Or &H2, 0, 0)
                    failed = True
            End Select
        Next
        If rpc Then
            w.B(&H79) : w.I32(If(failed, 1, 0))
            w.Done(&HFE, If(failed, 2, 0), 0, 0)
        ElseIf lastDone < 0 Then
            w.Done(&HFD, 0, 0, 0)
        End If
        Return w
    End Function

    Private Sub ColMetadata(w As TokenWriter, cols As List(Of OutCol))
        w.B(&H81) : w.U16(cols.Count)
        For Each c In cols
            w.I32(0) : w.U16(&H9)
            Select Case c.Kind
                Case ColKind.Int : w.B(&H26) : w.B(c.Size)
                Case ColKind.Bit : w.B(&H68) : w.B(1)
                Case ColKind.Dec : w.B(&H6A) : w.B(17) : w.B(c.Prec) : w.B(c.Scale)
                Case ColKind.Flt : w.B(&H6D) : w.B(8)
                Case ColKind.DT : w.B(&H6F) : w.B(8)
                Case ColKind.NVar : w.B(&HE7) : w.U16(If(c.Size < 0, &HFFFF, c.Size * 2)) : w.Bytes(Collation)
                Case ColKind.Bin : w.B(&HA5) : w.U16(If(c.Size < 0, &HFFFF, c.Size))
            End Select
            w.BVarChar(If(c.Name.Length > 128, c.Name.Substring(0, 128), c.Name))
        Next
    End Sub

    Private Shared Sub WriteNull(w As TokenWriter, c As OutCol)
        If c.Kind <> ColKind.NVar AndAlso c.Kind <> ColKind.Bin Then
            w.B(0)
        ElseIf c.Size < 0 Then
            w.I64(-1)
        Else
            w.U16(&HFFFF)
        End If
    End Sub

    ' Writes one value in the column's wire type; a value that does not convert is sent as NULL.
    Private Shared Sub WriteValue(w As TokenWriter, c As OutCol, v As Object)
        Dim x As Double, m As Decimal, dt As DateTime
        If Fn.IsNull(v) Then WriteNull(w, c) : Return
        Select Case c.Kind
            Case ColKind.Int, ColKind.Bit
                If Not Fn.ToDbl(v, x) Then WriteNull(w, c) : Return
                Dim n = CLng(Math.Truncate(x))
                If c.Kind = ColKind.Bit Then n = If(n <> 0, 1, 0)
                Dim size = If(c.Kind = ColKind.Bit, 1, c.Size)
                ' A number too large for the column's size is sent as NULL, where SQL Server would
                ' fail the statement with an arithmetic overflow error.
                If size < 8 AndAlso (n >= (1L << (size * 8 - If(size = 1, 0, 1))) OrElse n < If(size = 1, 0, -(1L << (size * 8 - 1)))) Then WriteNull(w, c) : Return
                w.B(size)
                w.Bytes(BitConverter.GetBytes(n).Take(size).ToArray())
            Case ColKind.Flt
                If Not Fn.ToDbl(v, x) Then WriteNull(w, c) : Return
                w.B(8) : w.Dbl(x)
            Case ColKind.Dec
                If Not Fn.ToDec(v, m) Then WriteNull(w, c) : Return
                Try
                    Dim scaled = Decimal.Truncate(Math.Round(m, c.Scale, MidpointRounding.AwayFromZero) * CDec(Math.Pow(10, c.Scale)))
                    Dim bits = Decimal.GetBits(scaled)
                    w.B(17) : w.B(If(scaled < 0, 0, 1)) : w.I32(bits(0)) : w.I32(bits(1)) : w.I32(bits(2)) : w.I32(0)
                Catch ex As OverflowException
                    WriteNull(w, c)
                End Try
            Case ColKind.DT
                ' Dates before 1753 likewise become NULL instead of the out-of-range error SQL
                ' Server gives for datetime.
                If Not Fn.ParseDate(v, dt) OrElse dt.Year < 1753 Then WriteNull(w, c) : Return
                Dim days = (dt.Date - New DateTime(1900, 1, 1)).Days
                Dim ticks = CLng(Math.Round(dt.TimeOfDay.Ticks * 300.0 / TimeSpan.TicksPerSecond))
                If ticks >= 25920000 Then days += 1 : ticks = 0
                w.B(8) : w.I32(days) : w.I32(CInt(ticks))
            Case ColKind.NVar, ColKind.Bin
                Dim data = If(c.Kind = ColKind.NVar, Encoding.Unicode.GetBytes(Fn.ToText(v)), Fn.ToBytes(v))
                If c.Size < 0 Then
                    w.Plp(data)
                Else
                    w.U16(data.Length) : w.Bytes(data)
                End If
        End Select
    End Sub
End Class
