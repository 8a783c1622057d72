' Stand-in for SQL Server, for this program's own use only.
' Tds.vb: one client connection in TDS 7.4 as the program's SqlClient speaks it: pre-login without
' encryption, LOGIN7 with Windows sign-in (SPNEGO/NTLM, whoever signs in gets in), then SQL batches,
' sp_executesql calls and attentions. The tokens that go back are written by Tokens.
Class TdsSession
    Private ReadOnly net As Stream
    Private packetSize As Integer = 4096
    Private packetId As Integer
    Private resetAsked As Boolean
    Private db As Engine

    Sub New(s As Stream)
        net = s
    End Sub

    Sub Run()
        Try
            Dim type As Integer
            Dim msg = ReadMessage(type)
            If msg IsNot Nothing AndAlso type = &H12 Then
                ' The reply always declines encryption (option value 2), so no TLS handshake ever
                ' follows, unlike SQL Server, which can offer or require encryption at this step.
                SendMessage(PreloginReply())
                msg = ReadMessage(type)
            End If
            If msg Is Nothing OrElse type <> &H10 OrElse Not Login(msg) Then Return
            Do
                resetAsked = False
                msg = ReadMessage(type)
                If msg Is Nothing Then Return
                ' A reset request clears only these two settings in this stub, whereas SQL
                ' Server's connection reset restores the whole session state, such as temporary
                ' tables and SET options.
                If resetAsked Then db.FmtOnly = False : db.NoBrowse = False
                Dim w As New Tokens()
                Try
                    Select Case type
                        Case 1 ' SQL batch: ALL_HEADERS, then the text
                            Dim skip = BitConverter.ToInt32(msg, 0)
                            Dim sql = Encoding.Unicode.GetString(msg, skip, msg.Length - skip)
                            Log("batch: " & sql)
                            db.RunBatch(sql, w)
                        Case 3 : RunRpc(msg, w)
                        Case 6 : w.Done(&HFD, &H20, 0, 0) ' attention: everything already answered
                        Case Else : Throw New NotSupportedException("TDS message type " & type)
                    End Select
                Catch ex As Exception When TypeOf ex Is NotSupportedException OrElse TypeOf ex Is ArgumentException
                    Log("unsupported: " & ex.Message)
                    w = New Tokens()
                    w.ErrorToken(40000, 16, "Not supported by this stand-in: " & ex.Message)
                    w.Done(&HFD, 2, 0, 0)
                End Try
                SendMessage(w.ToArray())
            Loop
        Finally
            If db IsNot Nothing Then db.Close()
        End Try
    End Sub

    ' ---- packets ----
    Private Function ReadMessage(ByRef type As Integer) As Byte()
        Dim ms As New MemoryStream()
        Dim hdr(7) As Byte
        Do
            If Not ReadFull(hdr) Then Return Nothing
            type = hdr(0)
            If (hdr(1) And &H18) <> 0 Then resetAsked = True
            Dim body(hdr(2) * 256 + hdr(3) - 9) As Byte
            If Not ReadFull(body) Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (hdr(1) And 1) = 1 Then Return ms.ToArray()
        Loop
    End Function

    Private Function ReadFull(buf As Byte()) As Boolean
        Dim got = 0
        While got < buf.Length
            Dim n = net.Read(buf, got, buf.Length - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    Private Sub SendMessage(data As Byte())
        Dim pos = 0
        Do
            Dim n = Math.Min(packetSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = 4 : pkt(1) = If(last, 1, 0)
            pkt(2) = CByte((n + 8) >> 8) : pkt(3) = CByte((n + 8) And 255)
            packetId = (packetId + 1) And 255
            ' Header bytes 4 and 5 stay zero here, where SQL Server puts the session's SPID in
            ' every packet it sends.
            pkt(6) = CByte(packetId)
            Array.Copy(data, pos, pkt, 8, n)
            net.Write(pkt, 0, pkt.Length)
            pos += n
            If last Then Exit Do
        Loop
        net.Flush()
    End Sub

    ' ---- pre-login and login ----
    Private Shared Function PreloginReply() As Byte()
        ' VERSION 11.0.2100, ENCRYPTION = not supported, INSTOPT = ok, MARS = off
        Dim opts = {New Byte() {11, 0, 8, 52, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0}}
        Dim ids = {0, 1, 2, 4}
        Dim w As New Tokens()
        Dim offset = opts.Length * 5 + 1
        For i = 0 To opts.Length - 1
            w.B(ids(i)) : w.B(offset >> 8) : w.B(offset And 255) : w.B(0) : w.B(opts(i).Length)
            offset += opts(i).Length
        Next
        w.B(&HFF)
        For Each o In opts : w.Bytes(o) : Next
        Return w.ToArray()
    End Function

    Private Function Login(msg As Byte()) As Boolean
        Dim at = Function(i As Integer) BitConverter.ToUInt16(msg, i)
        Dim str = Function(i As Integer) Encoding.Unicode.GetString(msg, at(i), at(i + 2) * 2)
        Dim requested = BitConverter.ToInt32(msg, 8)
        Dim dbName = str(68)
        Dim cbSspi As Integer = at(80)
        If cbSspi = &HFFFF Then cbSspi = BitConverter.ToInt32(msg, 90)
        ' For a SQL login the user name is taken as it stands, and the password in the LOGIN7
        ' record is never read, whereas SQL Server checks it and refuses a wrong one.
        Dim user As String = str(40)
        If cbSspi > 0 Then
            Dim token(cbSspi - 1) As Byte
            Array.Copy(msg, at(78), token, 0, cbSspi)
            Dim challenge = Ntlm.ChallengeFor(token)
            Dim sw As New Tokens()
            sw.B(&HED) : sw.U16(challenge.Length) : sw.Bytes(challenge)
            SendMessage(sw.ToArray())
            Dim type As Integer
            Dim answer = ReadMessage(type)
            If answer Is Nothing Then Return False
            user = Ntlm.UserOf(answer)
        End If
        If dbName = "" Then dbName = "master"
        Log("login: " & user & " to " & dbName)
        Dim w As New Tokens()
        Dim file = Engine.FileOf(dbName)
        If file Is Nothing Then
            w.ErrorToken(4060, 11, "Cannot open database """ & dbName & """ requested by the login. The login failed.")
            w.ErrorToken(18456, 14, "Login failed for user '" & user & "'.")
            w.Done(&HFD, 2, 0, 0)
            SendMessage(w.ToArray())
            Return False
        End If
        db = New Engine(file)
        Dim ack As New Tokens()
        ack.B(1) : ack.Bytes({&H74, 0, 0, 4}) : ack.BVarChar("Microsoft SQL Server") : ack.Bytes({11, 0, 8, 52})
        w.Token(&HAD, ack)
        w.EnvChange(1, dbName, "master")
        Dim coll As New Tokens()
        coll.B(7) : coll.B(5) : coll.Bytes(Tokens.Collation) : coll.B(0)
        w.Token(&HE3, coll)
        w.EnvChange(2, "us_english", "")
        Dim size = If(requested <= 0, 4096, Math.Max(512, Math.Min(32767, requested)))
        w.EnvChange(4, size.ToString(), packetSize.ToString())
        w.Done(&HFD, 0, 0, 0)
        SendMessage(w.ToArray())
        packetSize = size
        Return True
    End Function

    ' ---- RPC: sp_executesql with its typed parameters ----
    Private Sub RunRpc(msg As Byte(), w As Tokens)
        Dim p = BitConverter.ToInt32(msg, 0)
        While p < msg.Length
            Dim nameLen As Integer = BitConverter.ToUInt16(msg, p) : p += 2
            Dim proc As String
            If nameLen = &HFFFF Then
                Dim id As Integer = BitConverter.ToUInt16(msg, p) : p += 2
                proc = If(id = 10, "sp_executesql", "procedure #" & id)
            Else
                proc = Encoding.Unicode.GetString(msg, p, nameLen * 2) : p += nameLen * 2
            End If
            p += 2 ' option flags
            Dim args As New List(Of KeyValuePair(Of String, Object))
            While p < msg.Length AndAlso msg(p) <> &HFF AndAlso msg(p) <> &H80
                Dim n As Integer = msg(p)
                Dim name = Encoding.Unicode.GetString(msg, p + 1, n * 2)
                p += 2 + n * 2 ' name, status flags
                args.Add(New KeyValuePair(Of String, Object)(name, ReadValue(msg, p)))
            End While
            p += 1
            Log("rpc: " & proc & " " & String.Join(", ", args.Select(Function(a) a.Key & "=" & Strings.Left(Convert.ToString(a.Value), 200))))
            db.RunProc(proc, args, w)
        End While
    End Sub

    Private Shared Function ReadValue(m As Byte(), ByRef p As Integer) As Object
        Dim type As Integer = m(p) : p += 1
        ' Only these parameter types are decoded. Any other type, such as uniqueidentifier,
        ' datetime2 or money, throws NotSupportedException, which Run turns into error 40000,
        ' where SQL Server accepts them.
        Select Case type
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' n/var/char and var/binary
                Dim max As Integer = BitConverter.ToUInt16(m, p) : p += 2
                If type <> &HA5 AndAlso type <> &HAD Then p += 5 ' collation
                Dim data As Byte()
                If max = &HFFFF Then ' PLP, as for nvarchar(max)
                    Dim total = BitConverter.ToUInt64(m, p) : p += 8
                    If total = UInt64.MaxValue Then Return DBNull.Value
                    Dim ms As New MemoryStream()
                    Do
                        Dim chunk = BitConverter.ToInt32(m, p) : p += 4
                        If chunk = 0 Then Exit Do
                        ms.Write(m, p, chunk) : p += chunk
                    Loop
                    data = ms.ToArray()
                Else
                    Dim len As Integer = BitConverter.ToUInt16(m, p) : p += 2
                    If len = &HFFFF Then Return DBNull.Value
                    data = New Byte(len - 1) {}
                    Array.Copy(m, p, data, 0, len) : p += len
                End If
                If type = &HE7 OrElse type = &HEF Then Return Encoding.Unicode.GetString(data)
                ' Varchar text is decoded with the process's default encoding, not the parameter's
                ' collation, because the collation bytes are skipped above. SQL Server uses the
                ' code page of that collation.
                If type = &HA7 OrElse type = &HAF Then Return Encoding.Default.GetString(data)
                Return data
            Case &H26, &H68, &H6F, &H6D ' intn, bitn, datetimen, floatn
                p += 1
                Dim len As Integer = m(p) : p += 1
                p += len
                If len = 0 Then Return DBNull.Value
                Dim q = p - len
                Select Case type
                    Case &H68 : Return m(q) <> 0
                    Case &H6F : Return Tokens.FromSqlDateTime(BitConverter.ToInt32(m, q), BitConverter.ToUInt32(m, q + 4))
                    Case &H6D : Return If(len = 8, BitConverter.ToDouble(m, q), CDbl(BitConverter.ToSingle(m, q)))
                    Case Else
                        Select Case len
                            Case 1 : Return CInt(m(q))
                            Case 2 : Return CInt(BitConverter.ToInt16(m, q))
                            Case 4 : Return BitConverter.ToInt32(m, q)
                            Case Else : Return BitConverter.ToInt64(m, q)
                        End Select
                End Select
            Case &H6A, &H6C ' decimal, numeric
                Dim scale As Integer = m(p + 2) : p += 3
                Dim len As Integer = m(p) : p += 1
                If len = 0 Then Return DBNull.Value
                Dim v As Decimal = 0
                For i = len - 1 To 1 Step -1 : v = v * 256 + m(p + i) : Next
                For i = 1 To scale : v /= 10 : Next
                If m(p) = 0 Then v = -v
                p += len
                Return v
        End Select
        Throw New NotSupportedException("parameter type 0x" & type.ToString("X2"))
    End Function
End Class

' The token stream of one answer, little-endian, strings in UTF-16.
Class Tokens
    Private ReadOnly buf As New MemoryStream()
    ' Japanese_CI_AS
    Public Shared ReadOnly Collation As Byte() = {&H11, &H4, &HD0, 0, 0}

    Function ToArray() As Byte()
        Return buf.ToArray()
    End Function
    Sub B(v As Integer)
        buf.WriteByte(CByte(v And 255))
    End Sub
    Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub
    Sub U32(v As Long)
        U16(CInt(v And &HFFFF)) : U16(CInt((v >> 16) And &HFFFF))
    End Sub
    Sub U64(v As Long)
        U32(v And &HFFFFFFFFL) : U32(v >> 32)
    End Sub
    Sub Bytes(b As Byte())
        buf.Write(b, 0, b.Length)
    End Sub
    Sub BVarChar(s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Sub UsVarChar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Sub Token(id As Integer, body As Tokens)
        Dim data = body.ToArray()
        B(id) : U16(data.Length) : Bytes(data)
    End Sub
    Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        Dim t As New Tokens()
        t.B(type) : t.BVarChar(newValue) : t.BVarChar(oldValue)
        Token(&HE3, t)
    End Sub
    ' DONE (0xFD), DONEPROC (0xFE), DONEINPROC (0xFF); status 1 more, 2 error, &H10 count, &H20 attention
    Sub Done(id As Integer, status As Integer, curCmd As Integer, count As Long)
        B(id) : U16(status) : U16(curCmd) : U64(count)
    End Sub
    Sub ErrorToken(number As Integer, severity As Integer, message As String)
        Dim t As New Tokens()
        t.U32(number) : t.B(1) : t.B(severity) : t.UsVarChar(message)
        t.BVarChar(Environment.MachineName.ToUpperInvariant() & "\" & Program.Instance) : t.BVarChar("") : t.U32(1)
        Token(&HAA, t)
    End Sub

    Shared Function FromSqlDateTime(days As Integer, time As UInteger) As DateTime
        Return New DateTime(1900, 1, 1).AddDays(days).AddTicks(CLng(Math.Floor(time / 0.3 + 0.5)) * 10000L)
    End Function
    Sub SqlDateTime(d As DateTime)
        Dim days = (d.Date - New DateTime(1900, 1, 1)).Days
        Dim time = CLng(Math.Floor(d.TimeOfDay.Ticks / 10000.0 * 0.3 + 0.5))
        If time >= 25920000 Then days += 1 : time = 0
        U32(days) : U32(time)
    End Sub
End Class
