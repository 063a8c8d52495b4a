' Stand-in for Microsoft SQL Server: the TDS 7.4 server side that SqlClient talks to (PRELOGIN without encryption,
' LOGIN7 without password check, SQL batches, RPC sp_executesql, results, errors, database ENVCHANGE).

''' <summary>Response tokens of one request.</summary>
Public Class Tokens
    Public ReadOnly B As New MemoryStream, Errors As New List(Of String)
    Public InProc As Boolean, Sel As Boolean
    ReadOnly W As BinaryWriter
    Shared ReadOnly Coll As Byte() = {9, 4, &HD0, 0, &H34}

    Sub New()
        W = New BinaryWriter(B)
    End Sub

    Sub BVar(s As String)
        W.Write(CByte(s.Length)) : W.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Sub Env(type As Byte, nv As String, ov As String)
        W.Write(CByte(&HE3)) : W.Write(CUShort(3 + 2 * (nv.Length + ov.Length))) : W.Write(type) : BVar(nv) : BVar(ov)
    End Sub

    Sub Login(db As String)
        Env(1, db, "master")
        W.Write(CByte(&HE3)) : W.Write(CUShort(8)) : W.Write(CByte(7)) : W.Write(CByte(5)) : W.Write(Coll) : W.Write(CByte(0))
        Dim pn = "Microsoft SQL Server"
        W.Write(CByte(&HAD)) : W.Write(CUShort(10 + pn.Length * 2)) : W.Write(CByte(1)) : W.Write(New Byte() {&H74, 0, 0, 4}) : BVar(pn) : W.Write(New Byte() {11, 0, 0, 0})
        Env(4, "4096", "4096")
        Done(0, 0)
    End Sub

    Sub Err(num As Integer, msg As String, Optional cls As Byte = 16)
        Errors.Add(num & ": " & msg)
        If msg.Length > 4000 Then msg = msg.Substring(0, 4000)
        Dim sv = "SqlServerStub"
        W.Write(CByte(&HAA)) : W.Write(CUShort(14 + 2 * (msg.Length + sv.Length))) : W.Write(num) : W.Write(CByte(1)) : W.Write(cls)
        W.Write(CUShort(msg.Length)) : W.Write(Encoding.Unicode.GetBytes(msg)) : BVar(sv) : BVar("") : W.Write(1)
    End Sub

    ''' <summary>DONE (or DONEINPROC in an RPC): status 1 more, 2 error, &amp;H10 count valid, &amp;H20 attention.</summary>
    Sub Done(status As Integer, count As Long, Optional tok As Byte = 0)
        W.Write(If(tok <> 0, tok, If(InProc, CByte(&HFF), CByte(&HFD)))) : W.Write(CUShort(status)) : W.Write(CUShort(If(Sel, &HC1, &HC3))) : W.Write(count) : Sel = False
    End Sub

    Sub EndProc(ok As Boolean)
        W.Write(CByte(&H79)) : W.Write(0) : Done(If(ok, 0, 2), 0, &HFE)
    End Sub

    Sub Result(names As String(), ts As ColT(), rows As List(Of Object()))
        W.Write(CByte(&H81)) : W.Write(CUShort(names.Length)) : Sel = True
        For k = 0 To names.Length - 1
            Dim c = k
            ' A string column is switched to a max-length column for this result as soon as any
            ' row holds more than 4000 characters, whereas SQL Server takes the column type from
            ' the declared column and not from the data.
            If ts(k).Kind = "S"c AndAlso rows.Any(Function(r) Convert.ToString(r(c)).Length > 4000) Then ts(k) = New ColT("S"c, -1)
            W.Write(0) : W.Write(CUShort(1))
            Select Case ts(k).Kind
                Case "S"c : W.Write(CByte(&HE7)) : W.Write(CUShort(If(ts(k).Len < 0, &HFFFF, 8000))) : W.Write(Coll)
                Case "I"c : W.Write(CByte(&H26)) : W.Write(CByte(4))
                Case "D"c : W.Write(CByte(&H6C)) : W.Write(CByte(17)) : W.Write(ts(k).P) : W.Write(ts(k).Sc)
                Case "T"c : W.Write(CByte(&H6F)) : W.Write(CByte(8))
                Case Else : W.Write(CByte(&H6D)) : W.Write(CByte(8))
            End Select
            BVar(names(k))
        Next
        For Each r In rows
            W.Write(CByte(&HD1))
            For k = 0 To names.Length - 1
                Value(ts(k), r(k))
            Next
        Next
    End Sub

    Sub Value(t As ColT, v As Object)
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Try
            If v Is Nothing OrElse v Is DBNull.Value Then Throw New InvalidCastException
            Select Case t.Kind
                Case "S"c
                    Dim s = If(TypeOf v Is Byte(), Encoding.Latin1.GetString(CType(v, Byte())), Convert.ToString(v, inv))
                    If t.Pad AndAlso t.Len > 0 Then s = s.PadRight(t.Len)
                    If t.Len < 0 Then W.Write(CLng(s.Length * 2)) : W.Write(s.Length * 2)
                    W.Write(If(t.Len < 0, New Byte() {}, BitConverter.GetBytes(CUShort(s.Length * 2)))) : W.Write(Encoding.Unicode.GetBytes(s))
                    If t.Len < 0 Then W.Write(0)
                Case "I"c
                    Dim n = If(TypeOf v Is String, CInt(Decimal.Parse(CStr(v), inv)), CInt(Math.Truncate(Convert.ToDouble(v, inv))))
                    W.Write(CByte(4)) : W.Write(n)
                Case "D"c
                    Dim d = If(TypeOf v Is String, Decimal.Parse(CStr(v).Trim.Replace(","c, "."c), Globalization.NumberStyles.Float, inv), Convert.ToDecimal(v, inv))
                    d = Math.Round(d, Math.Min(CInt(t.Sc), 28), MidpointRounding.AwayFromZero)
                    Dim b = Decimal.GetBits(Decimal.Truncate(Math.Abs(d) * CDec(10 ^ Math.Min(CInt(t.Sc), 18))))
                    W.Write(CByte(17)) : W.Write(CByte(If(d < 0, 0, 1))) : W.Write(b(0)) : W.Write(b(1)) : W.Write(b(2)) : W.Write(0)
                Case "T"c
                    Dim d = Engine.ToDate(v).Value
                    W.Write(CByte(8)) : W.Write((d.Date - #1/1/1900#).Days) : W.Write(CInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
                Case Else
                    W.Write(CByte(8)) : W.Write(Convert.ToDouble(v, inv))
            End Select
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
            ' A value that cannot be converted to the column type is sent as NULL here, whereas
            ' SQL Server fails the statement with a conversion or arithmetic overflow error.
            If t.Kind <> "S"c Then W.Write(CByte(0)) Else If t.Len < 0 Then W.Write(-1L) Else W.Write(CUShort(&HFFFF))
        End Try
    End Sub
End Class

''' <summary>One client connection.</summary>
Public Class Session
    ReadOnly tc As TcpClient, ns As NetworkStream, eng As New Engine
    Dim pid As Byte

    Sub New(c As TcpClient)
        tc = c : tc.NoDelay = True : ns = c.GetStream
    End Sub

    Sub Run()
        Try
            Do
                Dim t As Byte, d = Receive(t)
                If d Is Nothing Then Exit Do
                Dim w As New Tokens
                Select Case t
                    Case &H12
                        Send(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF, 11, 0, 0, 0, 0, 0, 2, 0, 0})
                        Continue Do
                    Case &H10
                        If Not Login(d, w) Then Send(w.B.ToArray) : Exit Do
                    Case 1
                        Dim h = AllHeaders(d)
                        eng.Run(Encoding.Unicode.GetString(d, h, d.Length - h), Nothing, w)
                    Case 3 : Rpc(d, w)
                    Case 6 : w.Done(&H20, 0)
                    Case Else : Exit Do
                End Select
                Send(w.B.ToArray)
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Console.Error.WriteLine(ex.ToString)
        End Try
        eng.Close() : tc.Close()
    End Sub

    Function Receive(ByRef t As Byte) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte
        Do
            If Not Fill(h) Then Return Nothing
            t = h(0)
            Dim p((h(2) * 256 + h(3)) - 9) As Byte
            If Not Fill(p) Then Return Nothing
            ms.Write(p, 0, p.Length)
        Loop Until (h(1) And 1) = 1
        Return ms.ToArray
    End Function

    Function Fill(b As Byte()) As Boolean
        Dim n = 0
        While n < b.Length
            Dim k = ns.Read(b, n, b.Length - n)
            If k <= 0 Then Return False
            n += k
        End While
        Return True
    End Function

    Sub Send(d As Byte())
        Dim o = 0
        Do
            Dim n = Math.Min(4088, d.Length - o), h = New Byte() {4, CByte(If(o + n >= d.Length, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, pid, 0}
            pid = CByte((pid + 1) And 255)
            Dim pk(n + 7) As Byte
            h.CopyTo(pk, 0) : Array.Copy(d, o, pk, 8, n) : ns.Write(pk, 0, pk.Length)
            o += n
        Loop While o < d.Length
    End Sub

    Shared Function U16(d As Byte(), p As Integer) As Integer
        Return BitConverter.ToUInt16(d, p)
    End Function

    Shared Function AllHeaders(d As Byte()) As Integer
        Dim n = If(d.Length >= 4, BitConverter.ToInt32(d, 0), 0)
        Return If(n >= 4 AndAlso n <= d.Length AndAlso n < 1000, n, 0)
    End Function

    Function Login(d As Byte(), w As Tokens) As Boolean
        Dim db = Encoding.Unicode.GetString(d, U16(d, 68), U16(d, 70) * 2), user = Encoding.Unicode.GetString(d, U16(d, 40), U16(d, 42) * 2)
        If db = "" Then db = "master"
        If Not eng.Open(db) Then
            w.Err(4060, $"Cannot open database ""{db}"" requested by the login. The login failed.", 11)
            w.Err(18456, $"Login failed for user '{user}'.", 14)
            w.Done(2, 0)
            Return False
        End If
        w.Login(eng.Catalog)
        Return True
    End Function

    Sub Rpc(d As Byte(), w As Tokens)
        Dim p = AllHeaders(d), nl = U16(d, p), name As String, vals As New List(Of KeyValuePair(Of String, Object))
        p += 2
        If nl = &HFFFF Then
            ' Only procedure id 10 is taken as sp_executesql, and any other id becomes a name such
            ' as #11 that is run through EXEC, whereas SQL Server also serves its other numbered
            ' system procedures such as sp_prepare.
            name = If(U16(d, p) = 10, "sp_executesql", "#" & U16(d, p)) : p += 2
        Else
            name = Encoding.Unicode.GetString(d, p, nl * 2) : p += nl * 2
        End If
        p += 2
        While p < d.Length AndAlso d(p) <> &H80 AndAlso d(p) <> &HFF
            Dim pn = Encoding.Unicode.GetString(d, p + 1, d(p) * 2)
            p += 2 + d(p) * 2
            vals.Add(New KeyValuePair(Of String, Object)(pn.ToLowerInvariant, ReadValue(d, p)))
        End While
        w.InProc = True
        Dim ok As Boolean
        If name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            Dim prms = vals.Skip(2).ToDictionary(Function(x) x.Key, Function(x) x.Value)
            ok = eng.Run(CStr(vals(0).Value), prms, w)
        Else
            ok = eng.Run("EXEC " & name & " " & String.Join(", ", vals.Select(Function(x) "'" & Convert.ToString(x.Value).Replace("'", "''") & "'")), Nothing, w)
        End If
        w.EndProc(ok)
    End Sub

    ''' <summary>TYPE_INFO and value of an RPC parameter.</summary>
    Shared Function ReadValue(d As Byte(), ByRef p As Integer) As Object
        Dim t = d(p), n As Integer, plp = False, big = False
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6F : p += 1 : n = d(p) : p += 1
                If n = 0 Then Return Nothing
                p += n
                Select Case t
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(d, p - n)), BitConverter.ToDouble(d, p - n))
                    Case &H6F : Return If(n = 4, #1/1/1900#.AddDays(U16(d, p - 4)).AddMinutes(U16(d, p - 2)), #1/1/1900#.AddDays(BitConverter.ToInt32(d, p - 8)).AddMilliseconds(BitConverter.ToUInt32(d, p - 4) / 0.3))
                    Case Else : Return If(n = 1, CLng(d(p - 1)), If(n = 2, BitConverter.ToInt16(d, p - 2), If(n = 4, BitConverter.ToInt32(d, p - 4), BitConverter.ToInt64(d, p - 8))))
                End Select
            Case &H30, &H32 : p += 1 : Return CLng(d(p - 1))
            Case &H34 : p += 2 : Return CLng(BitConverter.ToInt16(d, p - 2))
            Case &H38 : p += 4 : Return CLng(BitConverter.ToInt32(d, p - 4))
            Case &H7F : p += 8 : Return BitConverter.ToInt64(d, p - 8)
            Case &H3E : p += 8 : Return BitConverter.ToDouble(d, p - 8)
            Case &H3D : p += 8 : Return #1/1/1900#.AddDays(BitConverter.ToInt32(d, p - 8)).AddMilliseconds(BitConverter.ToUInt32(d, p - 4) / 0.3)
            Case &H6A, &H6C
                Dim sc = d(p + 2) : p += 3 : n = d(p) : p += 1
                If n = 0 Then Return Nothing
                Dim m(3) As Integer
                For k = 0 To Math.Min(3, (n - 1) \ 4 - 1)
                    m(k) = BitConverter.ToInt32(d, p + 1 + 4 * k)
                Next
                p += n
                Return New Decimal(m(0), m(1), m(2), d(p - n) = 0, sc)
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                plp = U16(d, p) = &HFFFF : p += 2 + If(t = &HA5 OrElse t = &HAD, 0, 5)
            Case &H63, &H23, &H22
                p += 4 + If(t = &H22, 0, 5) : big = True
            Case Else
                Throw New SqlErr(8016, "The incoming RPC request has an unsupported parameter type " & t & ".")
        End Select
        Dim ms As New MemoryStream
        If plp Then
            If BitConverter.ToInt64(d, p) = -1 Then p += 8 : Return Nothing
            p += 8
            Do
                n = BitConverter.ToInt32(d, p) : p += 4
                ms.Write(d, p, n) : p += n
            Loop While n > 0
        Else
            n = If(big, BitConverter.ToInt32(d, p), U16(d, p)) : p += If(big, 4, 2)
            If n = If(big, -1, &HFFFF) Then Return Nothing
            ms.Write(d, p, n) : p += n
        End If
        Dim b = ms.ToArray
        If t = &HA5 OrElse t = &HAD OrElse t = &H22 Then Return b
        Return If(t = &HE7 OrElse t = &HEF OrElse t = &H63, Encoding.Unicode.GetString(b), Encoding.Latin1.GetString(b))
    End Function
End Class
