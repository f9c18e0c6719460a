' Stand-in for Microsoft SQL Server: listens on 127.0.0.1 and speaks TDS 7.4 (PRELOGIN, LOGIN7, SQL batch, RPC,
' ATTENTION) to System.Data.SqlClient; every batch is logged to standard output and run by Engine on a SQLite file;
' the database a client logs into exists from then on.
Module Program
    Public Eng As Engine

    Sub Main(args As String())
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: mono SqlServer.exe <dbfile> [port]")
            Environment.Exit(2)
        End If
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 1433)
        Eng = New Engine(args(0))
        Dim lis As New TcpListener(IPAddress.Loopback, port)
        lis.Start()
        Console.WriteLine("SQL Server stand-in on 127.0.0.1:" & port & ", database file " & args(0))
        Dim n As Integer = 0
        Do
            Dim c As TcpClient = lis.AcceptTcpClient()
            n += 1
            Dim s As New Session(c, n)
            Dim t As New Thread(AddressOf s.Run)
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Public Sub Log(text As String)
        SyncLock Console.Out
            Console.WriteLine(text)
            Console.Out.Flush()
        End SyncLock
    End Sub
End Module

' Reads the little-endian fields of a client message.
Class Rd
    Public Buf As Byte(), Pos As Integer
    Sub New(b As Byte(), p As Integer)
        Buf = b : Pos = p
    End Sub
    Function U8() As Integer
        Pos += 1 : Return Buf(Pos - 1)
    End Function
    Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(Buf, Pos - 2)
    End Function
    Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(Buf, Pos - 4)
    End Function
    Function U64() As ULong
        Pos += 8 : Return BitConverter.ToUInt64(Buf, Pos - 8)
    End Function
    Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(Buf, Pos, b, 0, n) : Pos += n : Return b
    End Function
    Function Str(nChars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(nChars * 2))
    End Function
    Function Plp() As Byte()
        If U64() = ULong.MaxValue Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n As Integer = I32()
            If n = 0 Then Exit Do
            ms.Write(Buf, Pos, n) : Pos += n
        Loop
        Return ms.ToArray()
    End Function
End Class

' Writes TDS tokens.
Class Tok
    Public Ms As New MemoryStream()
    Public W As BinaryWriter
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' Latin1_General CI_AS, code page 1252
    Sub New()
        W = New BinaryWriter(Ms)
    End Sub
    Sub BVar(s As String)
        W.Write(CByte(s.Length)) : W.Write(Encoding.Unicode.GetBytes(s))
    End Sub
    Sub Token(t As Integer, body As Tok)
        W.Write(CByte(t)) : W.Write(CUShort(body.Ms.Length)) : W.Write(body.Ms.ToArray())
    End Sub
    Sub EnvStr(type As Integer, nv As String, ov As String)
        Dim b As New Tok() : b.W.Write(CByte(type)) : b.BVar(nv) : b.BVar(ov) : Token(&HE3, b)
    End Sub
    Sub EnvBin(type As Integer, nv As Byte())
        Dim b As New Tok() : b.W.Write(CByte(type)) : b.W.Write(CByte(nv.Length)) : b.W.Write(nv) : b.W.Write(CByte(0))
        Token(&HE3, b)
    End Sub
    Sub Done(t As Integer, status As Integer, cmd As Integer, count As Long)
        W.Write(CByte(t)) : W.Write(CUShort(status)) : W.Write(CUShort(cmd)) : W.Write(count)
    End Sub
    Sub Err(number As Integer, msg As String)
        Dim b As New Tok()
        b.W.Write(number) : b.W.Write(CByte(1)) : b.W.Write(CByte(16))
        b.W.Write(CUShort(msg.Length)) : b.W.Write(Encoding.Unicode.GetBytes(msg))
        b.BVar("SQLSTANDIN") : b.BVar("") : b.W.Write(1)
        Token(&HAA, b)
    End Sub
    Sub Plp(b As Byte())
        If b Is Nothing Then W.Write(ULong.MaxValue) : Return
        W.Write(CULng(b.Length))
        If b.Length > 0 Then W.Write(b.Length) : W.Write(b)
        W.Write(0)
    End Sub

    ' COLMETADATA and ROW tokens of one result set (kinds from Engine).
    Sub ResultSet(r As Result)
        W.Write(CByte(&H81)) : W.Write(CUShort(r.Cols.Length))
        For i As Integer = 0 To r.Cols.Length - 1
            W.Write(0) : W.Write(CUShort(1))
            Select Case r.Kinds(i)
                Case Engine.KInt : W.Write(CByte(&H26)) : W.Write(CByte(4))
                Case Engine.KBig : W.Write(CByte(&H26)) : W.Write(CByte(8))
                Case Engine.KFloat : W.Write(CByte(&H6D)) : W.Write(CByte(8))
                Case Engine.KDate : W.Write(CByte(&H6F)) : W.Write(CByte(8))
                Case Engine.KBin : W.Write(CByte(&HA5)) : W.Write(CUShort(&HFFFF))
                Case Engine.KStr : W.Write(CByte(&HE7)) : W.Write(CUShort(8000)) : W.Write(Collation)
                Case Else : W.Write(CByte(&HE7)) : W.Write(CUShort(&HFFFF)) : W.Write(Collation)
            End Select
            BVar(r.Cols(i))
        Next
        For Each row As Object() In r.Rows
            W.Write(CByte(&HD1))
            For i As Integer = 0 To row.Length - 1
                Dim v As Object = row(i), isNull As Boolean = v Is Nothing OrElse TypeOf v Is DBNull
                Select Case r.Kinds(i)
                    Case Engine.KInt : If isNull Then W.Write(CByte(0)) Else W.Write(CByte(4)) : W.Write(CInt(v))
                    Case Engine.KBig : If isNull Then W.Write(CByte(0)) Else W.Write(CByte(8)) : W.Write(CLng(v))
                    Case Engine.KFloat : If isNull Then W.Write(CByte(0)) Else W.Write(CByte(8)) : W.Write(CDbl(v))
                    Case Engine.KDate
                        If isNull Then
                            W.Write(CByte(0))
                        Else
                            Dim d As DateTime = v
                            W.Write(CByte(8)) : W.Write(CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays))
                            W.Write(CUInt(Math.Min(25919999, Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))))
                        End If
                    Case Engine.KBin : Plp(If(isNull, Nothing, CType(v, Byte())))
                    Case Engine.KStr
                        If isNull Then
                            W.Write(CUShort(&HFFFF))
                        Else
                            Dim b As Byte() = Encoding.Unicode.GetBytes(CStr(v)) : W.Write(CUShort(b.Length)) : W.Write(b)
                        End If
                    Case Else : Plp(If(isNull, Nothing, Encoding.Unicode.GetBytes(CStr(v))))
                End Select
            Next
        Next
    End Sub
End Class

' One client connection, served on its own thread.
Class Session
    Private ReadOnly Cli As TcpClient, Ns As NetworkStream, Id As Integer
    Private PacketSize As Integer = 4096, Db As String = "master", PacketId As Integer

    Sub New(c As TcpClient, n As Integer)
        Cli = c : Ns = c.GetStream() : Id = n
    End Sub

    Sub Run()
        Try
            Do
                Dim typ As Integer, status As Integer
                Dim msg As Byte() = ReadMessage(typ, status)
                If msg Is Nothing Then Exit Do
                Dim w As New Tok()
                If (status And &H18) <> 0 Then w.EnvBin(18, New Byte() {}) : Log("--- conn " & Id & ": sp_reset_connection")
                Select Case typ
                    Case &H12 : Send(PreLogin()) : Continue Do
                    Case &H10 : Login(msg, w)
                    Case &H1
                        Dim r As New Rd(msg, 0) : r.Pos = r.I32()
                        Execute(r.Str((msg.Length - r.Pos) \ 2), New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase), w, False, "batch")
                    Case &H3 : Rpc(msg, w)
                    Case &H6 : w.Done(&HFD, &H20, 0, 0)
                    Case Else : w.Err(50000, "Unsupported TDS message type " & typ) : w.Done(&HFD, 2, 0, 0)
                End Select
                Send(w.Ms.ToArray())
            Loop
        Catch ex As IOException
        Catch ex As Exception
            Log("--- conn " & Id & " failed: " & ex.ToString())
        Finally
            Cli.Close()
        End Try
    End Sub

    Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte, got As Integer = 0
        While got < n
            Dim k As Integer = Ns.Read(b, got, n - got)
            If k <= 0 Then Return Nothing
            got += k
        End While
        Return b
    End Function

    Function ReadMessage(ByRef typ As Integer, ByRef status As Integer) As Byte()
        Dim ms As New MemoryStream(), first As Boolean = True
        Do
            Dim h As Byte() = ReadExact(8)
            If h Is Nothing Then Return Nothing
            If first Then typ = h(0) : status = h(1) : first = False
            Dim body As Byte() = ReadExact(h(2) * 256 + h(3) - 8)
            If body Is Nothing Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (h(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    Sub Send(data As Byte())
        Dim off As Integer = 0
        Do
            Dim n As Integer = Math.Min(PacketSize - 8, data.Length - off), last As Boolean = off + n >= data.Length
            PacketId = (PacketId + 1) Mod 256
            Dim h As Byte() = {4, CByte(If(last, 1, 0)), CByte((n + 8) \ 256), CByte((n + 8) Mod 256), 0, CByte(Id Mod 256), CByte(PacketId), 0}
            Ns.Write(h, 0, 8) : Ns.Write(data, off, n)
            off += n
            If last Then Exit Do
        Loop
    End Sub

    Function PreLogin() As Byte()
        ' VERSION 16.0, ENCRYPTION NOT_SUP, INSTOPT ok, THREADID empty, MARS off
        Return New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
                           16, 0, 7, &HD0, 0, 0, 2, 0, 0}
    End Function

    Sub Login(msg As Byte(), w As Tok)
        Dim r As New Rd(msg, 8)
        Dim ps As Integer = r.I32()
        If ps >= 512 AndAlso ps <= 32767 Then PacketSize = ps
        Dim user As String = New Rd(msg, BitConverter.ToUInt16(msg, 40)).Str(BitConverter.ToUInt16(msg, 42))
        Dim dbName As String = New Rd(msg, BitConverter.ToUInt16(msg, 68)).Str(BitConverter.ToUInt16(msg, 70))
        If dbName <> "" Then Db = dbName
        Eng.Register(Db)
        Log("--- conn " & Id & ": login user " & user & ", database " & Db)
        w.EnvStr(1, Db, "master")
        w.EnvBin(7, Tok.Collation)
        Dim b As New Tok()
        b.W.Write(CByte(1)) : b.W.Write(New Byte() {&H74, 0, 0, 4}) : b.BVar("Microsoft SQL Server") : b.W.Write(New Byte() {16, 0, 7, &HD0})
        w.Token(&HAD, b)
        w.EnvStr(4, PacketSize.ToString(), PacketSize.ToString())
        w.Done(&HFD, 0, 0, 0)
    End Sub

    Sub Rpc(msg As Byte(), w As Tok)
        Dim r As New Rd(msg, 0) : r.Pos = r.I32()
        Dim nl As Integer = r.U16(), proc As String
        If nl = &HFFFF Then
            Dim pid As Integer = r.U16() : proc = If(pid = 10, "sp_executesql", "procid " & pid)
        Else
            proc = r.Str(nl)
        End If
        r.U16()
        Dim names As New List(Of String), vals As New List(Of Object), omitted As String = Nothing
        While r.Pos < msg.Length AndAlso msg(r.Pos) <> &HFF AndAlso msg(r.Pos) <> &H80
            names.Add(r.Str(r.U8()).TrimStart("@"c))
            ' A parameter sent with no value (fDefaultValue, a .NET parameter whose Value is Nothing).
            If (r.U8() And 2) <> 0 AndAlso omitted Is Nothing Then omitted = names.Last()
            vals.Add(ReadValue(r))
        End While
        Dim prms As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Dim text As String, refused As Result = Nothing
        If proc.ToLowerInvariant() = "sp_executesql" Then
            text = CStr(vals(0))
            For i As Integer = 2 To names.Count - 1 : prms(names(i)) = vals(i) : Next
            ' sp_executesql's parameters have no defaults: SQL Server refuses the call and runs nothing of the batch.
            If omitted IsNot Nothing Then refused = New Result With {.ErrNum = 8178, .ErrMsg = "The parameterized query expects the parameter '@" & omitted & "', which was not supplied."}
        Else
            Dim args As New List(Of String)
            For i As Integer = 0 To names.Count - 1
                prms(names(i)) = vals(i) : args.Add("@" & names(i) & "=@" & names(i))
            Next
            text = "EXEC " & proc & " " & String.Join(",", args)
        End If
        Execute(text, prms, w, True, "rpc " & proc, refused)
    End Sub

    Sub Execute(text As String, prms As Dictionary(Of String, Object), w As Tok, rpc As Boolean, what As String, Optional refused As Result = Nothing)
        Dim sb As New StringBuilder("--- conn " & Id & " (" & Db & ") " & what & ":" & vbLf & text)
        For Each kv In prms
            sb.Append(vbLf & "    @" & kv.Key & " = " & If(kv.Value Is DBNull.Value, "NULL", If(TypeOf kv.Value Is Byte(), "0x(" & CType(kv.Value, Byte()).Length & " bytes)", "'" & Shorten(If(TypeOf kv.Value Is DateTime, CDate(kv.Value).ToString("yyyy-MM-dd HH:mm:ss"), Convert.ToString(kv.Value, CultureInfo.InvariantCulture))) & "'")) & " (" & kv.Value.GetType().Name & ")")
        Next
        Log(sb.ToString())
        Dim results As List(Of Result) = If(refused Is Nothing, Eng.Run(text, prms), New List(Of Result) From {refused})
        Dim failed As Boolean = False
        For Each res As Result In results
            Dim st As Integer = 1 ' DONE_MORE
            If res.ErrMsg IsNot Nothing Then
                Log("    error " & res.ErrNum & ": " & res.ErrMsg)
                w.Err(res.ErrNum, res.ErrMsg) : failed = True : st = st Or 2
            Else
                If res.Cols IsNot Nothing Then w.ResultSet(res)
                If res.Cmd <> 0 Then st = st Or &H10
            End If
            w.Done(If(rpc, &HFF, &HFD), st, res.Cmd, res.Count)
        Next
        If rpc Then
            w.W.Write(CByte(&H79)) : w.W.Write(If(failed, -6, 0))
            w.Done(&HFE, If(failed, 2, 0), 0, 0)
        Else
            w.Done(&HFD, If(failed, 2, 0), 0, 0)
        End If
    End Sub

    Shared Function Shorten(s As String) As String
        Return If(s.Length > 200, s.Substring(0, 200) & "...(" & s.Length & " chars)", s)
    End Function

    ' One RPC parameter value (TYPE_INFO followed by the value), as a .NET value.
    Function ReadValue(r As Rd) As Object
        Dim t As Integer = r.U8(), n As Integer
        Select Case t
            Case &H30, &H32, &H34, &H38, &H3A, &H3B, &H3C, &H3D, &H3E, &H7A, &H7F
                n = If(t = &H30 OrElse t = &H32, 1, If(t = &H34, 2, If(t = &H3D OrElse t = &H3E OrElse t = &H3C OrElse t = &H7F, 8, 4)))
                Return Decode(t, r.Bytes(n))
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                r.U8() : n = r.U8()
                Return If(n = 0, DBNull.Value, Decode(t, r.Bytes(n)))
            Case &H6A, &H6C
                r.U8() : r.U8() : Dim sc As Integer = r.U8() : n = r.U8()
                If n = 0 Then Return DBNull.Value
                Dim b As Byte() = r.Bytes(n), m(11) As Byte
                Array.Copy(b, 1, m, 0, Math.Min(12, n - 1))
                Return New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), b(0) = 0, CByte(sc))
            Case &H28, &H29, &H2A, &H2B
                Dim sc As Integer = If(t = &H28, 0, r.U8()) : n = r.U8()
                If n = 0 Then Return DBNull.Value
                Dim b As Byte() = r.Bytes(n), tl As Integer = If(t = &H28, 0, If(t = &H29, n, If(t = &H2A, n - 3, n - 5)))
                Dim ticks As Long = 0
                For i As Integer = tl - 1 To 0 Step -1 : ticks = ticks * 256 + b(i) : Next
                Dim d As New DateTime(1, 1, 1)
                If t <> &H29 Then d = d.AddDays(b(tl) + b(tl + 1) * 256 + b(tl + 2) * 65536)
                d = d.AddTicks(ticks * CLng(10 ^ (7 - sc)))
                If t = &H2B Then d = d.AddMinutes(BitConverter.ToInt16(b, n - 2))
                Return d
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
                Dim max As Integer = r.U16()
                If t <> &HA5 AndAlso t <> &HAD Then r.Bytes(5)
                Dim b As Byte()
                If max = &HFFFF Then
                    b = r.Plp()
                Else
                    n = r.U16() : b = If(n = &HFFFF, Nothing, r.Bytes(n))
                End If
                If b Is Nothing Then Return DBNull.Value
                If t = &HE7 OrElse t = &HEF Then Return Encoding.Unicode.GetString(b)
                If t = &HA7 OrElse t = &HAF Then Return Encoding.GetEncoding(1252).GetString(b)
                Return b
            Case &H22, &H23, &H63
                r.I32() : If t <> &H22 Then r.Bytes(5)
                n = r.I32()
                If n = -1 Then Return DBNull.Value
                Dim b As Byte() = r.Bytes(n)
                Return If(t = &H63, Encoding.Unicode.GetString(b), If(t = &H23, Encoding.GetEncoding(1252).GetString(b), CObj(b)))
        End Select
        Throw New NotSupportedException("RPC parameter type 0x" & Hex(t) & " is not supported by the stand-in")
    End Function

    Shared Function Decode(t As Integer, b As Byte()) As Object
        Select Case t
            Case &H24 : Return New Guid(b)
            Case &H32, &H68 : Return b(0) <> 0
            Case &H3B, &H3E, &H6D : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H3C, &H7A, &H6E
                If b.Length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                Return (CLng(BitConverter.ToInt32(b, 0)) * 4294967296L + BitConverter.ToUInt32(b, 4)) / 10000D
            Case &H3A, &H3D, &H6F
                If b.Length = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
        End Select
        Select Case b.Length
            Case 1 : Return CLng(b(0))
            Case 2 : Return CLng(BitConverter.ToInt16(b, 0))
            Case 4 : Return CLng(BitConverter.ToInt32(b, 0))
        End Select
        Return BitConverter.ToInt64(b, 0)
    End Function
End Class
