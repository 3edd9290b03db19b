' Stand-in for SQL Server: the TDS 7.4 wire protocol (packets, login, tokens) as Mono's System.Data.SqlClient speaks it.
Imports System.IO
Imports System.Net.Sockets
Imports System.Numerics
Imports System.Text

' A result column (or an output parameter) in SQL Server's wire types.
Public Class Col
    Public Name As String = ""
    Public Type As Byte          ' &H26 INTN, &H68 BITN, &H6D FLTN, &H6E MONEYN, &H6F DATETIMN, &H6A DECIMALN, &HE7 NVARCHAR, &HA5 VARBINARY, &H24 GUID, &H29 TIMEN
    Public Size As Integer       ' byte length; -1 for (max)
    Public Prec As Byte = 38
    Public Scale As Byte
End Class

' Tokens of one response, written into a buffer that TdsConn sends as packets.
Public Class TdsOut
    Public ReadOnly Buf As New MemoryStream()
    Public ReadOnly W As New BinaryWriter(Buf, Encoding.Unicode)
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub BVarchar(s As String)
        W.Write(CByte(s.Length)) : W.Write(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub UsVarchar(s As String)
        W.Write(CUShort(s.Length)) : W.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    Public Sub Done(token As Byte, status As Integer, curCmd As Integer, count As Long)
        W.Write(token) : W.Write(CUShort(status)) : W.Write(CUShort(curCmd)) : W.Write(count)
    End Sub

    Public Sub [Error](number As Integer, cls As Integer, msg As String, Optional token As Byte = &HAA)
        If msg.Length > 4000 Then msg = msg.Substring(0, 4000)
        Dim b As New TdsOut()
        ' The line number written here is always 1, unlike SQL Server, which reports the line of
        ' the batch or procedure where the error was raised.
        b.W.Write(number) : b.W.Write(CByte(1)) : b.W.Write(CByte(cls)) : b.UsVarchar(msg) : b.BVarchar("STOCK") : b.BVarchar("") : b.W.Write(1)
        W.Write(token) : W.Write(CUShort(b.Buf.Length)) : W.Write(b.Buf.ToArray())
    End Sub

    Public Sub EnvString(type As Byte, newV As String, oldV As String)
        Dim b As New TdsOut()
        b.W.Write(type) : b.BVarchar(newV) : b.BVarchar(oldV)
        W.Write(CByte(&HE3)) : W.Write(CUShort(b.Buf.Length)) : W.Write(b.Buf.ToArray())
    End Sub

    Public Sub EnvBytes(type As Byte, newV As Byte(), oldV As Byte())
        W.Write(CByte(&HE3)) : W.Write(CUShort(3 + newV.Length + oldV.Length)) : W.Write(type)
        W.Write(CByte(newV.Length)) : W.Write(newV) : W.Write(CByte(oldV.Length)) : W.Write(oldV)
    End Sub

    Public Sub TypeInfo(c As Col)
        W.Write(c.Type)
        Select Case c.Type
            Case &HE7 : W.Write(CUShort(If(c.Size < 0, &HFFFF, c.Size))) : W.Write(Collation)
            Case &HA5 : W.Write(CUShort(If(c.Size < 0, &HFFFF, c.Size)))
            Case &H6A : W.Write(CByte(17)) : W.Write(c.Prec) : W.Write(c.Scale)
            Case &H29 : W.Write(CByte(7))
            Case Else : W.Write(CByte(c.Size))
        End Select
    End Sub

    Public Sub ColMetadata(cols As List(Of Col))
        W.Write(CByte(&H81)) : W.Write(CUShort(cols.Count))
        For Each c In cols
            W.Write(0UI) : W.Write(CUShort(&H9)) : TypeInfo(c) : BVarchar(c.Name)
        Next
    End Sub

    Public Sub Row(cols As List(Of Col), vals As Object())
        W.Write(CByte(&HD1))
        For k = 0 To cols.Count - 1
            Value(cols(k), vals(k))
        Next
    End Sub

    Public Sub Value(c As Col, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Select Case c.Type
            Case &HE7, &HA5
                Dim data As Byte() = Nothing
                If Not isNull Then data = If(c.Type = &HA5, CType(v, Byte()), Encoding.Unicode.GetBytes(Session.AsText(v)))
                If c.Size >= 0 Then
                    If isNull Then W.Write(&HFFFFUS) Else W.Write(CUShort(data.Length)) : W.Write(data)
                ElseIf isNull Then
                    W.Write(&HFFFFFFFFFFFFFFFFUL)
                Else
                    W.Write(CULng(data.Length))
                    If data.Length > 0 Then W.Write(CUInt(data.Length)) : W.Write(data)
                    W.Write(0UI)
                End If
                Return
        End Select
        If isNull Then W.Write(CByte(0)) : Return
        Select Case c.Type
            Case &H26
                Dim l = Convert.ToInt64(v)
                W.Write(CByte(c.Size))
                Select Case c.Size
                    Case 1 : W.Write(CByte(l And &HFF))
                    Case 2 : W.Write(CShort(l))
                    Case 4 : W.Write(CInt(l))
                    Case Else : W.Write(l)
                End Select
            Case &H68 : W.Write(CByte(1)) : W.Write(CByte(If(Convert.ToDecimal(v) <> 0, 1, 0)))
            Case &H6D
                W.Write(CByte(c.Size))
                If c.Size = 4 Then W.Write(Convert.ToSingle(v)) Else W.Write(Convert.ToDouble(v))
            Case &H6E
                Dim m = CLng(Math.Round(Convert.ToDecimal(v) * 10000D))
                W.Write(CByte(8)) : W.Write(CInt(m >> 32)) : W.Write(CUInt(m And &HFFFFFFFFL))
            Case &H6F
                Dim d As DateTime = ToDate(v)
                Dim days = CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)
                Dim ticks = CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                W.Write(CByte(8)) : W.Write(days) : W.Write(ticks)
            Case &H6A
                Dim dv = Math.Round(Convert.ToDecimal(v), c.Scale, MidpointRounding.AwayFromZero)
                Dim bi = BigInteger.Parse(Math.Abs(dv).ToString("F" & c.Scale, Globalization.CultureInfo.InvariantCulture).Replace(".", ""))
                Dim mag = bi.ToByteArray()
                W.Write(CByte(17)) : W.Write(CByte(If(dv < 0, 0, 1)))
                For k = 0 To 15
                    W.Write(If(k < mag.Length, mag(k), CByte(0)))
                Next
            Case &H24 : W.Write(CByte(16)) : W.Write(CType(v, Guid).ToByteArray())
            Case &H29
                Dim ts = If(TypeOf v Is TimeOnly, CType(v, TimeOnly).ToTimeSpan(), CType(v, TimeSpan))
                Dim b = BitConverter.GetBytes(ts.Ticks)
                W.Write(CByte(5)) : W.Write(b, 0, 5)
        End Select
    End Sub

    Public Shared Function ToDate(v As Object) As DateTime
        Dim d As DateTime
        If TypeOf v Is DateOnly Then
            d = CType(v, DateOnly).ToDateTime(TimeOnly.MinValue)
        ElseIf TypeOf v Is DateTimeOffset Then
            d = CType(v, DateTimeOffset).LocalDateTime
        Else
            d = CDate(v)
        End If
        If d < New DateTime(1753, 1, 1) Then d = New DateTime(1753, 1, 1)
        Return d
    End Function
End Class

' Reads request payloads.
Public Class TdsIn
    Public Data As Byte()
    Public Pos As Integer
    Public Sub New(d As Byte(), Optional p As Integer = 0)
        Data = d : Pos = p
    End Sub
    Public Function U8() As Byte
        Pos += 1 : Return Data(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(Data, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(Data, Pos - 4)
    End Function
    Public Function I64() As Long
        Pos += 8 : Return BitConverter.ToInt64(Data, Pos - 8)
    End Function
    Public Function Bytes(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(Data, Pos, b, 0, n) : Pos += n
        Return b
    End Function
    Public Function UStr(chars As Integer) As String
        Pos += chars * 2 : Return Encoding.Unicode.GetString(Data, Pos - chars * 2, chars * 2)
    End Function
    Public Function BVarchar() As String
        Return UStr(U8())
    End Function
    Public Sub SkipAllHeaders()
        Dim total = BitConverter.ToInt32(Data, Pos)
        Pos += total
    End Sub
    Public Function Plp() As Byte()
        Dim total = I64()
        If total = -1 Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(Data, Pos, n) : Pos += n
        Loop
        Return ms.ToArray()
    End Function

    ' One RPC parameter: its value in .NET form, with the wire column it was sent as.
    Public Function Param(ByRef name As String, ByRef output As Boolean, ByRef col As Col, ByRef tsType As String) As Object
        name = BVarchar()
        output = (U8() And 1) <> 0
        Dim t = U8()
        col = New Col With {.Name = name, .Type = t, .Size = 0}
        Select Case t
            Case &H30, &H32, &H34, &H38, &H7F, &H3B, &H3E, &H3C, &H7A, &H3D, &H3A
                Dim fixedLen = New Dictionary(Of Byte, Integer) From {{&H30, 1}, {&H32, 1}, {&H34, 2}, {&H38, 4}, {&H7F, 8}, {&H3B, 4}, {&H3E, 8}, {&H3C, 8}, {&H7A, 4}, {&H3D, 8}, {&H3A, 4}}(t)
                Dim kind = New Dictionary(Of Byte, Byte) From {{&H30, &H26}, {&H32, &H68}, {&H34, &H26}, {&H38, &H26}, {&H7F, &H26}, {&H3B, &H6D}, {&H3E, &H6D}, {&H3C, &H6E}, {&H7A, &H6E}, {&H3D, &H6F}, {&H3A, &H6F}}(t)
                Return Fixed(kind, fixedLen, fixedLen, col, tsType)
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                Dim max = U8()
                Dim n = U8()
                Return Fixed(t, max, n, col, tsType)
            Case &H6A, &H6C
                U8() : col.Prec = U8() : col.Scale = U8() : col.Type = &H6A : tsType = "decimal"
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Dim sign = U8()
                Dim mag = New BigInteger(Bytes(n - 1).Concat({CByte(0)}).ToArray())
                Dim s = mag.ToString().PadLeft(col.Scale + 1, "0"c)
                If col.Scale > 0 Then s = s.Insert(s.Length - col.Scale, ".")
                Return Decimal.Parse(If(sign = 0, "-", "") & s, Globalization.CultureInfo.InvariantCulture)
            Case &H28, &H29, &H2A, &H2B
                Dim scale = If(t = &H28, 0, U8())
                Dim n = U8()
                col.Type = If(t = &H29, &H29, &H6F) : col.Size = 8 : tsType = If(t = &H29, "time", "datetime")
                If n = 0 Then Return DBNull.Value
                Dim b = Bytes(n)
                Dim tl = If(t = &H28, 0, If(scale <= 2, 3, If(scale <= 4, 4, 5)))
                Dim tm As Long = 0
                For k = tl - 1 To 0 Step -1 : tm = tm * 256 + b(k) : Next
                Dim ticks = tm * CLng(Math.Pow(10, 7 - scale))
                If t = &H29 Then Return New TimeSpan(ticks)
                Dim days = b(tl) + b(tl + 1) * 256 + b(tl + 2) * 65536
                Dim d = New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks)
                If t = &H2B Then d = d.AddMinutes(BitConverter.ToInt16(b, tl + 3))
                Return d
            Case &HA5, &HAD, &HA7, &HAF, &HE7, &HEF
                Dim max = U16()
                Dim isText = t <> &HA5 AndAlso t <> &HAD
                If isText Then Pos += 5
                col.Type = If(isText, CByte(&HE7), CByte(&HA5)) : col.Size = If(max = &HFFFF, -1, 8000)
                tsType = If(isText, If(t = &HE7 OrElse t = &HEF, "nvarchar", "varchar"), "varbinary")
                Dim raw As Byte()
                If max = &HFFFF Then
                    raw = Plp()
                Else
                    Dim n = U16()
                    raw = If(n = &HFFFF, Nothing, Bytes(n))
                End If
                Return Decode(raw, t)
            Case &H23, &H63, &H22
                I32()
                If t <> &H22 Then Pos += 5
                col.Type = If(t = &H22, CByte(&HA5), CByte(&HE7)) : col.Size = -1
                tsType = If(t = &H22, "varbinary", "nvarchar")
                Dim n = I32()
                Return Decode(If(n = -1, Nothing, Bytes(n)), t)
            Case &HF1
                If U8() <> 0 Then BVarchar() : BVarchar() : UStr(U16())
                col.Type = &HE7 : col.Size = -1 : tsType = "nvarchar"
                Return Decode(Plp(), &HE7)
            Case Else
                Throw New TsqlException(8009, $"The parameter type 0x{t:X2} of '{name}' is not supported by this server.")
        End Select
    End Function

    Private Function Decode(raw As Byte(), t As Byte) As Object
        If raw Is Nothing Then Return DBNull.Value
        Select Case t
            Case &HA5, &HAD, &H22 : Return raw
            Case &HE7, &HEF, &H63 : Return Encoding.Unicode.GetString(raw)
            Case Else : Return Encoding.GetEncoding(1252).GetString(raw)
        End Select
    End Function

    Private Function Fixed(kind As Byte, max As Integer, n As Integer, col As Col, ByRef tsType As String) As Object
        col.Type = kind : col.Size = max
        Select Case kind
            Case &H26 : tsType = If(max = 8, "bigint", "int")
            Case &H68 : tsType = "bit"
            Case &H6D : tsType = "float"
            Case &H6E : tsType = "money" : col.Size = 8
            Case &H6F : tsType = "datetime" : col.Size = 8
            Case &H24 : tsType = "uniqueidentifier"
        End Select
        If n = 0 Then Return DBNull.Value
        Dim b = Bytes(n)
        Select Case kind
            Case &H26
                Select Case n
                    Case 1 : Return CInt(b(0))
                    Case 2 : Return CInt(BitConverter.ToInt16(b, 0))
                    Case 4 : Return BitConverter.ToInt32(b, 0)
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case &H68 : Return b(0) <> 0
            Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H6E
                Dim m As Long = If(n = 4, BitConverter.ToInt32(b, 0), (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4))
                Return m / 10000D
            Case &H6F
                If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) / 0.3))
            Case Else : Return New Guid(b)
        End Select
    End Function
End Class

' One client connection.
Public Class TdsConn
    ReadOnly Net As NetworkStream
    ReadOnly Client As TcpClient
    Dim PacketSize As Integer = 4096
    Dim S As Session

    Public Sub New(c As TcpClient)
        Client = c : Net = c.GetStream()
    End Sub

    Private Function ReadFull(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Dim got = 0
        While got < n
            Dim k = Net.Read(b, got, n - got)
            If k <= 0 Then Return Nothing
            got += k
        End While
        Return b
    End Function

    ' A whole message: its packet type and the status of its first packet.
    Private Function ReadMessage(ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream()
        Dim first = True
        Do
            Dim h = ReadFull(8)
            If h Is Nothing Then Return Nothing
            If first Then type = h(0) : status = h(1) : first = False
            Dim len = h(2) * 256 + h(3)
            Dim body = ReadFull(len - 8)
            If body Is Nothing Then Return Nothing
            ms.Write(body, 0, body.Length)
            If (h(1) And 1) <> 0 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Sub Send(type As Byte, data As Byte())
        Dim max = PacketSize - 8, off = 0, id As Byte = 1
        Do
            Dim n = Math.Min(max, data.Length - off)
            Dim last = off + n >= data.Length
            Dim p(n + 7) As Byte
            p(0) = type : p(1) = If(last, CByte(1), CByte(0)) : p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And 255)
            p(6) = id : id = CByte((id + 1) Mod 256)
            Array.Copy(data, off, p, 8, n)
            Net.Write(p, 0, p.Length)
            off += n
            If last Then Exit Do
        Loop
    End Sub

    Public Sub Run()
        Try
            Serve()
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine("connection: " & ex.ToString())
        Finally
            If S IsNot Nothing Then S.Close()
            Client.Close()
        End Try
    End Sub

    ' Messages read by a thread of their own, so that an attention can cancel the request that is running.
    ReadOnly Inbox As New Concurrent.BlockingCollection(Of Tuple(Of Byte, Byte, Byte()))
    Dim Busy, Attn As Boolean
    Dim AttnAnswered As Integer

    Private Sub ReadLoop()
        Try
            Do
                Dim type As Byte, status As Byte
                Dim m = ReadMessage(type, status)
                If m Is Nothing Then Exit Do
                If type = 6 Then
                    SyncLock Inbox
                        If Busy Then Attn = True : S?.Cancel()
                    End SyncLock
                End If
                Inbox.Add(Tuple.Create(type, status, m))
            Loop
        Catch ex As Exception
        End Try
        Inbox.CompleteAdding()
    End Sub

    Private Sub Serve()
        Dim type As Byte, status As Byte
        Dim msg = ReadMessage(type, status)
        If msg Is Nothing Then Return
        If type = 18 Then
            Dim pre As New TdsOut()
            Dim opts = New List(Of Byte()) From {New Byte() {12, 0, 7, &HD0, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {0, 0, 0, 0}, New Byte() {0}}
            Dim off = opts.Count * 5 + 1
            For k = 0 To opts.Count - 1
                pre.W.Write(CByte(k)) : pre.W.Write(CByte(off >> 8)) : pre.W.Write(CByte(off And 255)) : pre.W.Write(CByte(0)) : pre.W.Write(CByte(opts(k).Length))
                off += opts(k).Length
            Next
            pre.W.Write(CByte(&HFF))
            For Each b In opts : pre.W.Write(b) : Next
            Send(4, pre.Buf.ToArray())
            msg = ReadMessage(type, status)
            If msg Is Nothing Then Return
        End If
        If type <> 16 Then Return
        Login(msg)
        If S Is Nothing Then Return
        Dim reader As New Threading.Thread(AddressOf ReadLoop) With {.IsBackground = True}
        reader.Start()
        For Each m In Inbox.GetConsumingEnumerable()
            type = m.Item1 : status = m.Item2 : msg = m.Item3
            Dim o As New TdsOut()
            If type = 6 Then
                If AttnAnswered > 0 Then AttnAnswered -= 1 Else o.Done(&HFD, &H20, 0, 0) : Send(4, o.Buf.ToArray())
                Continue For
            End If
            SyncLock Inbox
                Busy = True : Attn = False
            End SyncLock
            S.Out = o
            Try
                If (status And &H18) <> 0 Then S.Reset()
                Select Case type
                    Case 1
                        Dim r As New TdsIn(msg)
                        r.SkipAllHeaders()
                        Dim ok = S.Batch(r.UStr((msg.Length - r.Pos) \ 2), Nothing, False)
                        o.Done(&HFD, If(ok, 0, 2), 0, 0)
                    Case 3 : Rpc(msg, o)
                    Case 14 : Tm(msg, o)
                    ' Bulk load data lands here and is refused with error 4002, unlike SQL Server,
                    ' which accepts bulk load messages. So does any packet type other than a SQL
                    ' batch, an RPC, a transaction manager request or an attention.
                    Case Else : o.Error(4002, 16, "The incoming stream is not understood.") : o.Done(&HFD, 2, 0, 0)
                End Select
            Catch ex As Exception When Not TypeOf ex Is IOException
                Console.Error.WriteLine("request: " & ex.ToString())
                o.Error(50000, 16, ex.Message) : o.Done(&HFD, 2, 0, 0)
            End Try
            Dim cancelled As Boolean
            SyncLock Inbox
                Busy = False : cancelled = Attn
            End SyncLock
            If cancelled Then
                AttnAnswered += 1
                o = New TdsOut() : o.Done(&HFD, &H20, 0, 0)
            End If
            Send(4, o.Buf.ToArray())
        Next
    End Sub

    ''' <summary>
    ''' The user name and password are never read, so any credentials log in, unlike SQL Server,
    ''' which checks them and refuses a bad login with error 18456.
    ''' </summary>
    Private Sub Login(msg As Byte())
        Dim r As New TdsIn(msg)
        Dim field = Function(at As Integer) As String
                        Dim p = BitConverter.ToUInt16(msg, at), n = BitConverter.ToUInt16(msg, at + 2)
                        Return Encoding.Unicode.GetString(msg, p, n * 2)
                    End Function
        Dim want = BitConverter.ToInt32(msg, 8)
        PacketSize = Math.Max(512, Math.Min(32767, If(want <= 0, 4096, want)))
        Dim db = field(68)
        Dim o As New TdsOut()
        Try
            S = New Session(If(db = "", "master", db))
        Catch ex As Exception
            S = Nothing
            o.Error(4060, 11, $"Cannot open database ""{db}"" requested by the login. The login failed. ({ex.Message})")
            o.Done(&HFD, 2, 0, 0)
            Send(4, o.Buf.ToArray())
            Return
        End Try
        o.EnvString(1, S.Db, "master")
        o.EnvBytes(7, TdsOut.Collation, {})
        o.EnvString(2, "us_english", "")
        Dim ack As New TdsOut()
        ack.W.Write(CByte(1)) : ack.W.Write(New Byte() {&H74, 0, 0, 4}) : ack.BVarchar("Microsoft SQL Server") : ack.W.Write(New Byte() {12, 0, 7, &HD0})
        o.W.Write(CByte(&HAD)) : o.W.Write(CUShort(ack.Buf.Length)) : o.W.Write(ack.Buf.ToArray())
        o.EnvString(4, PacketSize.ToString(), "4096")
        o.Done(&HFD, 0, 0, 0)
        Send(4, o.Buf.ToArray())
    End Sub

    Private Sub Rpc(msg As Byte(), o As TdsOut)
        Dim r As New TdsIn(msg)
        r.SkipAllHeaders()
        While r.Pos < msg.Length
            Dim n = r.U16()
            Dim proc As String
            If n = &HFFFF Then
                Dim id = r.U16()
                ' Only the procedure ID that stands for sp_executesql is served. Every other ID
                ' fails below with error 2812, unlike SQL Server, which also accepts IDs for
                ' procedures such as sp_prepare and sp_execute.
                proc = If(id = 10, "sp_executesql", "#" & id)
            Else
                proc = r.UStr(n)
            End If
            r.U16()
            Dim vars As New List(Of Var)
            While r.Pos < msg.Length AndAlso msg(r.Pos) <> &H80 AndAlso msg(r.Pos) <> &HFF AndAlso msg(r.Pos) <> &HFE
                Dim name As String = Nothing, output As Boolean, col As Col = Nothing, ts As String = Nothing
                Dim v = r.Param(name, output, col, ts)
                vars.Add(New Var With {.Name = name, .Value = v, .TsType = ts, .Output = output, .Wire = col})
            End While
            Dim more = r.Pos < msg.Length
            If more Then r.Pos += 1
            Dim ok As Boolean
            If proc.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) AndAlso vars.Count > 0 Then
                ok = S.Batch(Session.AsText(vars(0).Value), vars.Skip(If(vars.Count > 1, 2, 1)).ToList(), True)
            ElseIf proc.StartsWith("#") Then
                o.Error(2812, 16, $"The procedure {proc} is not supported by this server.") : ok = False
            Else
                ok = S.CallProc(proc, vars)
            End If
            o.W.Write(CByte(&H79)) : o.W.Write(If(ok, 0, -6))
            Dim ordinal = 0
            For Each v In vars
                If v.Output Then
                    o.W.Write(CByte(&HAC)) : o.W.Write(CUShort(ordinal)) : o.BVarchar(v.Name) : o.W.Write(CByte(1))
                    o.W.Write(0UI) : o.W.Write(CUShort(9)) : o.TypeInfo(v.Wire) : o.Value(v.Wire, Session.ForWire(v.Wire, v.Value))
                End If
                ordinal += 1
            Next
            o.Done(&HFE, If(more, 1, 0) Or If(ok, 0, 2), 0, 0)
        End While
    End Sub

    Private Sub Tm(msg As Byte(), o As TdsOut)
        Dim r As New TdsIn(msg)
        r.SkipAllHeaders()
        Dim req = r.U16()
        Try
            Select Case req
                Case 5 : r.U8() : S.BeginTran()
                Case 7 : S.Commit()
                Case 8
                    Dim name = r.BVarchar()
                    If name <> "" AndAlso S.TranCount > 0 AndAlso S.HasSavepoint(name) Then S.RollbackTo(name) Else S.Rollback()
                Case 9 : S.Save(r.BVarchar())
                ' Other transaction manager requests fail with error 8501, unlike SQL Server,
                ' which can enlist a session in a distributed transaction.
                Case Else : Throw New TsqlException(8501, "Distributed transactions are not supported by this server.")
            End Select
            o.Done(&HFD, 0, 0, 0)
        Catch ex As TsqlException
            o.Error(ex.Number, 16, ex.Message) : o.Done(&HFD, 2, 0, 0)
        End Try
    End Sub
End Class
