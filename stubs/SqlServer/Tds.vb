' Stand-in for Microsoft SQL Server: the TDS side (packets, PRELOGIN, LOGIN7, SQL batches, RPC,
' transaction-manager requests, attention) of the small server that runs T-SQL on SQLite.
Imports System.Net.Sockets

''' <summary>Builds a TDS token stream (little-endian).</summary>
Public Class TdsWriter
    Public ReadOnly Buf As New MemoryStream()
    Public Sub B(v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub
    Public Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub
    Public Sub I32(v As Integer)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub I64(v As Long)
        Bytes(BitConverter.GetBytes(v))
    End Sub
    Public Sub Bytes(b() As Byte)
        Buf.Write(b, 0, b.Length)
    End Sub
    Public Sub BVarchar(s As String)
        B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub UsVarchar(s As String)
        U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    Public Sub Done(token As Integer, status As Integer, count As Long, Optional cmd As Integer = 0)
        B(token) : U16(status) : U16(cmd) : I64(count)
    End Sub
    Public Sub [Error](number As Integer, msg As String, Optional cls As Integer = 16)
        If msg.Length > 2000 Then msg = msg.Substring(0, 2000)
        Dim body As New TdsWriter()
        body.I32(number) : body.B(1) : body.B(cls) : body.UsVarchar(msg)
        body.BVarchar("SQLSTANDIN") : body.BVarchar("") : body.I32(1)
        B(&HAA) : U16(CInt(body.Buf.Length)) : Bytes(body.Buf.ToArray())
    End Sub
    Public Sub EnvChange(type As Integer, newV As String, oldV As String)
        Dim body As New TdsWriter()
        body.B(type) : body.BVarchar(newV) : body.BVarchar(oldV)
        B(&HE3) : U16(CInt(body.Buf.Length)) : Bytes(body.Buf.ToArray())
    End Sub
    Public Sub EnvChangeBytes(type As Integer, newV() As Byte, oldV() As Byte)
        B(&HE3) : U16(3 + newV.Length + oldV.Length) : B(type)
        B(newV.Length) : Bytes(newV) : B(oldV.Length) : Bytes(oldV)
    End Sub
End Class

''' <summary>One client connection: reads TDS messages and answers them.</summary>
Public Class TdsSession
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' SQL_Latin1_General_CP1_CI_AS
    Private ReadOnly client As TcpClient
    Private ReadOnly net As NetworkStream
    Private packetSize As Integer = 4096
    Private ReadOnly eng As Engine

    Public Sub New(c As TcpClient, dbPath As String)
        client = c : net = c.GetStream() : eng = New Engine(dbPath)
    End Sub

    Public Sub Run()
        Try
            Do
                Dim type As Integer, status As Integer
                Dim msg = ReadMessage(type, status)
                If msg Is Nothing Then Exit Do
                If (status And &H18) <> 0 Then eng.ResetSession()
                Dim w As New TdsWriter()
                Select Case type
                    Case &H12 : PreLogin(w)
                    Case &H10 : Login(msg, w)
                    Case &H1 : eng.RunBatch(Encoding.Unicode.GetString(msg, SkipHeaders(msg), msg.Length - SkipHeaders(msg)), w)
                    Case &H3 : Rpc(msg, w)
                    Case &HE : TransactionManager(msg, w)
                    Case &H6 : w.Done(&HFD, &H20, 0)
                    Case Else : w.Error(50000, "Unsupported TDS message type " & type) : w.Done(&HFD, 2, 0)
                End Select
                Send(&H4, w.Buf.ToArray())
            Loop
        Catch ex As IOException
        Catch ex As SocketException
        Catch ex As Exception
            Console.Error.WriteLine("session error: " & ex.ToString())
        Finally
            eng.Dispose()
            client.Close()
        End Try
    End Sub

    Private Function ReadExact(n As Integer) As Byte()
        Dim b(n - 1) As Byte, got = 0
        While got < n
            Dim k = net.Read(b, got, n - got)
            If k <= 0 Then Return Nothing
            got += k
        End While
        Return b
    End Function

    Private Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim all As New MemoryStream()
        status = 0
        Do
            Dim h = ReadExact(8)
            If h Is Nothing Then Return Nothing
            type = h(0)
            status = status Or h(1)
            Dim len = (CInt(h(2)) << 8) Or h(3)
            If len > 8 Then
                Dim body = ReadExact(len - 8)
                If body Is Nothing Then Return Nothing
                all.Write(body, 0, body.Length)
            End If
            If (h(1) And 1) <> 0 Then Exit Do
        Loop
        Return all.ToArray()
    End Function

    Private Sub Send(type As Integer, data() As Byte)
        Dim max = packetSize - 8, pos = 0, id = 1
        Do
            Dim n = Math.Min(max, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim p(n + 7) As Byte
            p(0) = CByte(type) : p(1) = If(last, 1, 0)
            p(2) = CByte((n + 8) >> 8) : p(3) = CByte((n + 8) And &HFF)
            p(6) = CByte(id And &HFF)
            Array.Copy(data, pos, p, 8, n)
            net.Write(p, 0, p.Length)
            pos += n : id += 1
            If last Then Exit Do
        Loop
    End Sub

    Private Shared Function SkipHeaders(msg() As Byte) As Integer
        If msg.Length < 4 Then Return 0
        Dim total = BitConverter.ToInt32(msg, 0)
        Return If(total >= 4 AndAlso total <= msg.Length, total, 0)
    End Function

    Private Sub PreLogin(w As TdsWriter)
        ' options: VERSION, ENCRYPTION (2 = not supported), INSTOPT, THREADID, MARS, terminator
        Dim opts = {(0, New Byte() {16, 0, 0, 0, 0, 0}), (1, New Byte() {2}), (2, New Byte() {0}), (3, New Byte() {}), (4, New Byte() {0})}
        Dim offset = opts.Length * 5 + 1
        For Each o In opts
            w.B(o.Item1) : w.B(offset >> 8) : w.B(offset) : w.B(o.Item2.Length >> 8) : w.B(o.Item2.Length)
            offset += o.Item2.Length
        Next
        w.B(&HFF)
        For Each o In opts : w.Bytes(o.Item2) : Next
    End Sub

    Private Sub Login(msg() As Byte, w As TdsWriter)
        Dim ps = BitConverter.ToInt32(msg, 8)
        If ps >= 512 AndAlso ps <= 32767 Then packetSize = ps
        Dim dbOff = BitConverter.ToUInt16(msg, 68), dbLen = BitConverter.ToUInt16(msg, 70)
        Dim db = If(dbLen > 0, Encoding.Unicode.GetString(msg, dbOff, dbLen * 2), "TORTEVAN")
        Dim ack As New TdsWriter()
        ack.B(1) : ack.Bytes({&H74, 0, 0, 4}) : ack.BVarchar("Microsoft SQL Server") : ack.Bytes({16, 0, 0, 0})
        w.B(&HAD) : w.U16(CInt(ack.Buf.Length)) : w.Bytes(ack.Buf.ToArray())
        w.EnvChange(1, db, "master")
        w.EnvChangeBytes(7, Collation, {})
        w.EnvChange(2, "us_english", "")
        w.EnvChange(4, packetSize.ToString(), "4096")
        w.Done(&HFD, 0, 0)
    End Sub

    Private Sub TransactionManager(msg() As Byte, w As TdsWriter)
        Dim req = BitConverter.ToUInt16(msg, SkipHeaders(msg))
        Try
            Select Case req
                Case 5 : eng.BeginTran(w)      ' TM_BEGIN_XACT
                Case 7 : eng.EndTran(True, w)  ' TM_COMMIT_XACT
                Case 8 : eng.EndTran(False, w) ' TM_ROLLBACK_XACT
                Case 9 : eng.Exec("SAVEPOINT sp")
            End Select
            w.Done(&HFD, 0, 0)
        Catch ex As Exception
            w.Error(3902, ex.Message) : w.Done(&HFD, 2, 0)
        End Try
    End Sub

    ' ---------------------------------------------------------------- RPC
    Private Sub Rpc(msg() As Byte, w As TdsWriter)
        Dim r As New TdsReader(msg, SkipHeaders(msg))
        While r.Pos < msg.Length
            Dim nameLen = r.U16()
            Dim procName As String
            If nameLen = &HFFFF Then
                Dim id = r.U16()
                procName = If(id = 10, "sp_executesql", "#" & id)
            Else
                procName = r.Str(nameLen)
            End If
            r.U16() ' option flags
            Dim pars As New List(Of KeyValuePair(Of String, Object))
            While r.Pos < msg.Length AndAlso msg(r.Pos) <> &HFF AndAlso msg(r.Pos) <> &H80
                Dim pname = r.Str(r.U8())
                r.U8() ' status flags
                pars.Add(New KeyValuePair(Of String, Object)(pname, r.TypedValue()))
            End While
            If r.Pos < msg.Length Then r.Pos += 1
            If procName = "sp_executesql" Then
                Dim stmt = CStr(pars(0).Value)
                Dim named As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For i = 2 To pars.Count - 1 : named(pars(i).Key.TrimStart("@"c)) = pars(i).Value : Next
                eng.RunRpcBatch(stmt, named, w)
            Else
                eng.RunProcedure(procName, pars, w)
            End If
        End While
    End Sub
End Class

''' <summary>Reads typed RPC parameter values.</summary>
Public Class TdsReader
    Private ReadOnly d() As Byte
    Public Pos As Integer
    Public Sub New(data() As Byte, start As Integer)
        d = data : Pos = start
    End Sub
    Public Function U8() As Integer
        Pos += 1 : Return d(Pos - 1)
    End Function
    Public Function U16() As Integer
        Pos += 2 : Return BitConverter.ToUInt16(d, Pos - 2)
    End Function
    Public Function I32() As Integer
        Pos += 4 : Return BitConverter.ToInt32(d, Pos - 4)
    End Function
    Public Function Raw(n As Integer) As Byte()
        Dim b(n - 1) As Byte
        Array.Copy(d, Pos, b, 0, n) : Pos += n : Return b
    End Function
    Public Function Str(chars As Integer) As String
        Dim s = Encoding.Unicode.GetString(d, Pos, chars * 2)
        Pos += chars * 2 : Return s
    End Function

    Private Function Plp() As Byte()
        Dim total = BitConverter.ToUInt64(d, Pos) : Pos += 8
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = I32()
            If n = 0 Then Exit Do
            ms.Write(d, Pos, n) : Pos += n
        Loop
        Return ms.ToArray()
    End Function

    Public Function TypedValue() As Object
        Dim t = U8()
        Select Case t
            Case &H1F : Return DBNull.Value
            Case &H30 : Return CLng(U8())
            Case &H32 : Return U8() <> 0
            Case &H34 : Pos += 2 : Return CLng(BitConverter.ToInt16(d, Pos - 2))
            Case &H38 : Return CLng(I32())
            Case &H7F : Pos += 8 : Return BitConverter.ToInt64(d, Pos - 8)
            Case &H3B : Pos += 4 : Return CDbl(BitConverter.ToSingle(d, Pos - 4))
            Case &H3E : Pos += 8 : Return BitConverter.ToDouble(d, Pos - 8)
            Case &H3D : Return DateTimeValue(8)
            Case &H3A : Return DateTimeValue(4)
            Case &H3C : Return Money(8)
            Case &H7A : Return Money(4)
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 ' byte-length types
                U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Select Case t
                    Case &H26 : Return If(n = 1, CLng(U8()), If(n = 2, CLng(BitConverter.ToInt16(Raw(2), 0)), If(n = 4, CLng(I32()), BitConverter.ToInt64(Raw(8), 0))))
                    Case &H68 : Return U8() <> 0
                    Case &H6D : Return If(n = 4, CDbl(BitConverter.ToSingle(Raw(4), 0)), BitConverter.ToDouble(Raw(8), 0))
                    Case &H6E : Return Money(n)
                    Case &H6F : Return DateTimeValue(n)
                    Case Else : Return New Guid(Raw(16))
                End Select
            Case &H6A, &H6C ' decimal / numeric
                U8() : U8()
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Dim sign = U8()
                Dim mag = New System.Numerics.BigInteger(Raw(n - 1).Concat({CByte(0)}).ToArray())
                Dim v = CDec(mag) / CDec(Math.Pow(10, scale))
                Return If(sign = 0, -v, v)
            Case &H28 ' date
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Dim b = Raw(3)
                Return New DateTime(1, 1, 1).AddDays(b(0) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16))
            Case &H29, &H2A, &H2B ' time, datetime2, datetimeoffset
                Dim scale = U8()
                Dim n = U8()
                If n = 0 Then Return DBNull.Value
                Dim b = Raw(n)
                Dim tlen = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim ticks As Long = 0
                For i = tlen - 1 To 0 Step -1 : ticks = (ticks << 8) Or b(i) : Next
                ticks *= CLng(Math.Pow(10, 7 - scale))
                If t = &H29 Then Return New DateTime(ticks)
                Dim days = b(tlen) Or (CInt(b(tlen + 1)) << 8) Or (CInt(b(tlen + 2)) << 16)
                Return New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks)
            Case &HA5, &HA7, &HAD, &HAF, &HE7, &HEF ' ushort-length types
                Dim maxLen = U16()
                Dim isChar = t = &HA7 OrElse t = &HAF OrElse t = &HE7 OrElse t = &HEF
                If isChar Then Pos += 5
                Dim b() As Byte
                If maxLen = &HFFFF Then
                    b = Plp()
                Else
                    Dim n = U16()
                    b = If(n = &HFFFF, Nothing, Raw(n))
                End If
                If b Is Nothing Then Return DBNull.Value
                If t = &HE7 OrElse t = &HEF Then Return Encoding.Unicode.GetString(b)
                If isChar Then Return Encoding.Latin1.GetString(b)
                Return b
            Case &H22, &H23, &H63 ' image, text, ntext
                I32()
                If t <> &H22 Then Pos += 5
                Dim n = I32()
                If n = -1 Then Return DBNull.Value
                Dim b = Raw(n)
                Return If(t = &H63, CObj(Encoding.Unicode.GetString(b)), If(t = &H23, CObj(Encoding.Latin1.GetString(b)), b))
            Case &HF1 ' xml
                If U8() <> 0 Then Throw New NotSupportedException("typed xml")
                Dim b = Plp()
                Return If(b Is Nothing, DBNull.Value, CObj(Encoding.Unicode.GetString(b)))
            Case Else
                Throw New NotSupportedException("TDS parameter type 0x" & t.ToString("X2"))
        End Select
    End Function

    Private Function DateTimeValue(n As Integer) As DateTime
        If n = 4 Then
            Dim days = U16(), mins = U16()
            Return New DateTime(1900, 1, 1).AddDays(days).AddMinutes(mins)
        End If
        Dim dd = I32(), ticks = CUInt(I32())
        Return New DateTime(1900, 1, 1).AddDays(dd).AddMilliseconds(Math.Round(ticks * 10 / 3.0))
    End Function

    Private Function Money(n As Integer) As Decimal
        If n = 4 Then Return CDec(I32()) / 10000D
        Dim hi = CLng(I32()), lo = CLng(CUInt(I32()))
        Return CDec((hi << 32) Or lo) / 10000D
    End Function
End Class
