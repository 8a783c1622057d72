' Stand-in for SQL Server, for this program's own use only.
' Ntlm.vb: the Windows sign-in as a plain stand-in. The client's first token (SPNEGO NegTokenInit with
' an NTLM NEGOTIATE, or bare NTLM) is answered with an NTLM CHALLENGE, wrapped in SPNEGO NegTokenResp
' when the client used SPNEGO; the client's AUTHENTICATE is read only for the user's name. Nothing
' is checked: whoever signs in gets in.
Module Ntlm
    Private ReadOnly Signature As Byte() = Encoding.ASCII.GetBytes("NTLMSSP" & ChrW(0))
    Private ReadOnly NtlmOid As Byte() = {&H2B, 6, 1, 4, 1, &H82, &H37, 2, 2, &HA}

    Private Function Find(tok As Byte()) As Integer
        For i = 0 To tok.Length - Signature.Length
            Dim j = 0
            While j < Signature.Length AndAlso tok(i + j) = Signature(j) : j += 1 : End While
            If j = Signature.Length Then Return i
        Next
        Return -1
    End Function

    Function ChallengeFor(tok As Byte()) As Byte()
        Dim at = Find(tok)
        Dim asked As UInteger = If(at >= 0 AndAlso tok.Length >= at + 16, BitConverter.ToUInt32(tok, at + 12), 0UI)
        ' unicode, request target, NTLM, target type domain, target info; the rest as the client asked
        Dim flags As UInteger = (asked And &HE2088030UI) Or &H810205UI
        Dim target = Encoding.Unicode.GetBytes("WORKGROUP")
        Dim host = Encoding.Unicode.GetBytes(Environment.MachineName.ToUpperInvariant())
        Dim info As New Tokens()
        For Each pair In {New Object() {2, target}, New Object() {1, host}, New Object() {4, New Byte() {}}, New Object() {3, host}}
            info.U16(pair(0)) : info.U16(CType(pair(1), Byte()).Length) : info.Bytes(pair(1))
        Next
        info.U16(7) : info.U16(8) : info.U64(DateTime.UtcNow.ToFileTimeUtc())
        info.U32(0)
        Dim infoBytes = info.ToArray()
        Dim c As New Tokens()
        c.Bytes(Signature) : c.U32(2)
        c.U16(target.Length) : c.U16(target.Length) : c.U32(56)
        c.U32(flags)
        Dim nonce(7) As Byte
        Call New Random().NextBytes(nonce)
        c.Bytes(nonce) : c.U64(0)
        c.U16(infoBytes.Length) : c.U16(infoBytes.Length) : c.U32(56 + target.Length)
        c.Bytes({6, 1, &HB1, &H1D, 0, 0, 0, 15})
        c.Bytes(target) : c.Bytes(infoBytes)
        Dim challenge = c.ToArray()
        If at = 0 Then Return challenge
        ' SPNEGO NegTokenResp: negState accept-incomplete, supportedMech NTLM, responseToken
        Return Der(&HA1, Der(&H30, Der(&HA0, Der(&HA, New Byte() {1})), Der(&HA1, Der(6, NtlmOid)), Der(&HA2, Der(4, challenge))))
    End Function

    Private Function Der(tag As Integer, ParamArray parts As Byte()()) As Byte()
        Dim body = parts.SelectMany(Function(x) x).ToArray()
        Dim w As New Tokens()
        w.B(tag)
        If body.Length < 128 Then
            w.B(body.Length)
        ElseIf body.Length < 256 Then
            w.B(&H81) : w.B(body.Length)
        Else
            w.B(&H82) : w.B(body.Length >> 8) : w.B(body.Length And 255)
        End If
        w.Bytes(body)
        Return w.ToArray()
    End Function

    ' DOMAIN\user from an NTLM AUTHENTICATE (bare or inside SPNEGO); "" when there is none.
    Function UserOf(tok As Byte()) As String
        Dim at = Find(tok)
        If at < 0 OrElse tok.Length < at + 48 Then Return ""
        Dim field = Function(o As Integer) Encoding.Unicode.GetString(tok, at + BitConverter.ToInt32(tok, at + o + 4), BitConverter.ToUInt16(tok, at + o))
        Try
            Return field(28) & "\" & field(36)
        Catch ex As ArgumentException
            Return ""
        End Try
    End Function
End Module
