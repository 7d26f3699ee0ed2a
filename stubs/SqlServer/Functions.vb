' Stand-in for Microsoft SQL Server: T-SQL built-in functions registered with SQLite
' (dates are kept as text 'yyyy-MM-dd HH:mm:ss.fff').

Public Module Functions
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public ReadOnly US As New CultureInfo("en-US")
    Private ReadOnly Formats As String() = {"yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "yyyy/MM/dd HH:mm:ss", "yyyy/MM/dd", "yyyy-M-d H:mm:ss", "yyyy-M-d", "yyyy/M/d H:mm:ss", "yyyy/M/d", "yyyyMMdd"}

    Public Function Fmt(d As DateTime) As String
        Return d.ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
    End Function

    Public Function ParseDate(v As Object, Optional style As Integer = 0) As DateTime?
        If v Is Nothing OrElse v Is DBNull.Value Then Return Nothing
        If TypeOf v Is DateTime Then Return CDate(v)
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return New DateTime(1900, 1, 1).AddDays(CDbl(v))
        Dim s = v.ToString().Trim(), d As DateTime
        If DateTime.TryParseExact(s, Formats, Inv, DateTimeStyles.None, d) Then Return d
        If style = 103 AndAlso DateTime.TryParseExact(s, {"dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss", "d/M/yyyy"}, Inv, DateTimeStyles.None, d) Then Return d
        If Regex.IsMatch(s, "[A-Za-z]{3}|\d{1,2}/\d{1,2}/\d{4}") AndAlso DateTime.TryParse(s, US, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
        Return Nothing
    End Function

    Public ReadOnly DateLit As New Regex("^\d{4}[-/]\d{1,2}[-/]\d{1,2}([ T]\d{1,2}:\d{2}(:\d{2}(\.\d{1,7})?)?)?$|^\d{1,2}/\d{1,2}/\d{4}( \d{1,2}:\d{2}(:\d{2})?( [AP]M)?)?$")

    ''' <summary>A date text (yyyy-MM-dd[ HH:mm[:ss[.fff]]], also with /, or US M/d/yyyy) in the stored form.</summary>
    Public Function NormDate(s As String) As String
        If Not DateLit.IsMatch(s) Then Return s
        Dim d = ParseDate(s)
        Return If(d.HasValue, Fmt(d.Value), s)
    End Function

    Private Function IsNul(v As Object) As Boolean
        Return v Is Nothing OrElse v Is DBNull.Value
    End Function

    Private Function Dt(v As Object) As DateTime
        Dim d = ParseDate(v)
        If Not d.HasValue Then Throw New InvalidOperationException("Conversion failed when converting date and/or time from character string.")
        Return d.Value
    End Function

    Private Function Part(p As Object) As String
        Select Case p.ToString().ToLowerInvariant()
            Case "year", "yy", "yyyy" : Return "y"
            Case "quarter", "qq", "q" : Return "q"
            Case "month", "mm", "m" : Return "m"
            Case "dayofyear", "dy", "y" : Return "dy"
            Case "day", "dd", "d" : Return "d"
            Case "week", "wk", "ww" : Return "wk"
            Case "weekday", "dw", "w" : Return "dw"
            Case "hour", "hh" : Return "h"
            Case "minute", "mi", "n" : Return "mi"
            Case "second", "ss", "s" : Return "s"
            Case "millisecond", "ms" : Return "ms"
        End Select
        Throw New InvalidOperationException("'" & p.ToString() & "' is not a recognized datepart option.")
    End Function

    Public Function DateAdd(p As Object, n As Object, d As Object) As Object
        If IsNul(n) OrElse IsNul(d) Then Return DBNull.Value
        Dim x = Dt(d), k = CDbl(n), i = CInt(Math.Truncate(k))
        Select Case Part(p)
            Case "y" : x = x.AddYears(i)
            Case "q" : x = x.AddMonths(3 * i)
            Case "m" : x = x.AddMonths(i)
            Case "d", "dy", "dw" : x = x.AddDays(i)
            Case "wk" : x = x.AddDays(7 * i)
            Case "h" : x = x.AddHours(i)
            Case "mi" : x = x.AddMinutes(i)
            Case "s" : x = x.AddSeconds(i)
            Case "ms" : x = x.AddMilliseconds(i)
        End Select
        Return Fmt(x)
    End Function

    Public Function DateDiff(p As Object, a As Object, b As Object) As Object
        If IsNul(a) OrElse IsNul(b) Then Return DBNull.Value
        Dim x = Dt(a), y = Dt(b)
        Select Case Part(p)
            Case "y" : Return CLng(y.Year - x.Year)
            Case "q" : Return CLng((y.Year - x.Year) * 4 + (y.Month - 1) \ 3 - (x.Month - 1) \ 3)
            Case "m" : Return CLng((y.Year - x.Year) * 12 + y.Month - x.Month)
            Case "d", "dy", "dw" : Return CLng((y.Date - x.Date).TotalDays)
            Case "wk" : Return CLng((y.Date.AddDays(-y.DayOfWeek) - x.Date.AddDays(-x.DayOfWeek)).TotalDays / 7)
            Case "h" : Return CLng((Trunc(y, TimeSpan.TicksPerHour) - Trunc(x, TimeSpan.TicksPerHour)) \ TimeSpan.TicksPerHour)
            Case "mi" : Return CLng((Trunc(y, TimeSpan.TicksPerMinute) - Trunc(x, TimeSpan.TicksPerMinute)) \ TimeSpan.TicksPerMinute)
            Case "s" : Return CLng((Trunc(y, TimeSpan.TicksPerSecond) - Trunc(x, TimeSpan.TicksPerSecond)) \ TimeSpan.TicksPerSecond)
            Case Else : Return CLng((y - x).TotalMilliseconds)
        End Select
    End Function

    Private Function Trunc(d As DateTime, unit As Long) As Long
        Return d.Ticks - d.Ticks Mod unit
    End Function

    Public Function DatePart(p As Object, d As Object) As Object
        If IsNul(d) Then Return DBNull.Value
        Dim x = Dt(d)
        Select Case Part(p)
            Case "y" : Return CLng(x.Year)
            Case "q" : Return CLng((x.Month - 1) \ 3 + 1)
            Case "m" : Return CLng(x.Month)
            Case "dy" : Return CLng(x.DayOfYear)
            Case "d" : Return CLng(x.Day)
            Case "wk" : Return CLng((x.DayOfYear + CInt(New DateTime(x.Year, 1, 1).DayOfWeek) - 1) \ 7 + 1)
            Case "dw" : Return CLng(x.DayOfWeek) + 1
            Case "h" : Return CLng(x.Hour)
            Case "mi" : Return CLng(x.Minute)
            Case "s" : Return CLng(x.Second)
            Case Else : Return CLng(x.Millisecond)
        End Select
    End Function

    ''' <summary>CAST / CONVERT: the target type name as text, the value, an optional style.</summary>
    Public Function Convert(type As String, v As Object, style As Object) As Object
        If IsNul(v) Then Return DBNull.Value
        Dim u = type.ToUpperInvariant()
        Dim bt = Regex.Match(u, "^[A-Z0-9_]+").Value
        Dim st = If(IsNul(style), 0, CInt(style))
        Select Case bt
            Case "INT", "INTEGER", "BIGINT", "SMALLINT", "TINYINT"
                If TypeOf v Is Long Then Return v
                If TypeOf v Is Double Then Return CLng(Math.Truncate(CDbl(v)))
                Dim l As Long, dd As Double, s = v.ToString().Trim()
                If Long.TryParse(s, NumberStyles.Integer, Inv, l) Then Return l
                If Double.TryParse(s, NumberStyles.Float, Inv, dd) Then Return CLng(Math.Truncate(dd))
                Throw New InvalidOperationException("Conversion failed when converting the varchar value '" & s & "' to data type int.")
            Case "BIT" : Return If(ToDbl(v) <> 0, 1L, 0L)
            Case "FLOAT", "REAL" : Return ToDbl(v)
            Case "DECIMAL", "NUMERIC", "MONEY", "SMALLMONEY"
                Dim m = Regex.Match(u, ",(\d+)\)")
                Return Math.Round(ToDbl(v), If(m.Success, CInt(m.Groups(1).Value), If(bt.EndsWith("MONEY"), 4, 0)), MidpointRounding.AwayFromZero)
            Case "DATE" : Return Fmt(Dt(v).Date)
            Case "DATETIME", "SMALLDATETIME", "DATETIME2", "DATETIMEOFFSET" : Return Fmt(If(ParseDate(v, st), Dt(v)))
            Case "TIME" : Return Dt(v).ToString("HH:mm:ss", Inv)
            Case "VARCHAR", "NVARCHAR", "CHAR", "NCHAR", "TEXT", "NTEXT"
                Dim s As String
                If TypeOf v Is Double Then
                    s = CDbl(v).ToString("0.##############", Inv)
                ElseIf TypeOf v Is String AndAlso st > 0 AndAlso ParseDate(v).HasValue Then
                    Dim d = ParseDate(v).Value
                    Select Case st
                        Case 101 : s = d.ToString("MM/dd/yyyy", Inv)
                        Case 103 : s = d.ToString("dd/MM/yyyy", Inv)
                        Case 112 : s = d.ToString("yyyyMMdd", Inv)
                        Case 108 : s = d.ToString("HH:mm:ss", Inv)
                        Case 23 : s = d.ToString("yyyy-MM-dd", Inv)
                        Case 120 : s = d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
                        Case Else : s = Fmt(d)
                    End Select
                Else
                    s = System.Convert.ToString(v, Inv)
                End If
                Dim ln = Regex.Match(u, "\((\d+)\)")
                If ln.Success AndAlso s.Length > CInt(ln.Groups(1).Value) Then s = s.Substring(0, CInt(ln.Groups(1).Value))
                Return s
        End Select
        Return v
    End Function

    Private Function ToDbl(v As Object) As Double
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return CDbl(v)
        Dim d As Double
        If Double.TryParse(v.ToString().Trim(), NumberStyles.Float, Inv, d) Then Return d
        Throw New InvalidOperationException("Error converting data type varchar to numeric.")
    End Function

    Private ReadOnly LikeCache As New System.Collections.Concurrent.ConcurrentDictionary(Of String, Regex)

    ''' <summary>T-SQL LIKE: % _ [abc] [a-z] [^x], case-insensitive.</summary>
    Public Function [Like](pattern As Object, value As Object) As Object
        If IsNul(pattern) OrElse IsNul(value) Then Return DBNull.Value
        Dim rx = LikeCache.GetOrAdd(pattern.ToString(), Function(p)
                                                             Dim sb As New StringBuilder("^")
                                                             Dim i = 0
                                                             While i < p.Length
                                                                 Dim c = p(i)
                                                                 If c = "%"c Then
                                                                     sb.Append(".*")
                                                                 ElseIf c = "_"c Then
                                                                     sb.Append("."c)
                                                                 ElseIf c = "["c AndAlso p.IndexOf("]"c, i + 1) > i Then
                                                                     Dim e = p.IndexOf("]"c, i + 1)
                                                                     Dim body = p.Substring(i + 1, e - i - 1)
                                                                     Dim neg = body.StartsWith("^")
                                                                     If neg Then body = body.Substring(1)
                                                                     sb.Append("[" & If(neg, "^", "") & body.Replace("\", "\\").Replace("[", "\[") & "]")
                                                                     i = e
                                                                 Else
                                                                     sb.Append(Regex.Escape(c.ToString()))
                                                                 End If
                                                                 i += 1
                                                             End While
                                                             Return New Regex(sb.Append("$").ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                                                         End Function)
        Return If(rx.IsMatch(System.Convert.ToString(value, Inv)), 1L, 0L)
    End Function

    Private Function Str(v As Object) As String
        Return If(TypeOf v Is Double, CDbl(v).ToString("0.##############", Inv), System.Convert.ToString(v, Inv))
    End Function

    Public Sub Register(c As SqliteConnection)
        c.CreateFunction(Of Object, Object, Object)("tsql_left", Function(s, n) If(IsNul(s) OrElse IsNul(n), DBNull.Value, CObj(Left(Str(s), Math.Max(0, CInt(n))))), True)
        c.CreateFunction(Of Object, Object, Object)("tsql_right", Function(s, n) If(IsNul(s) OrElse IsNul(n), DBNull.Value, CObj(Right(Str(s), Math.Max(0, CInt(n))))), True)
        c.CreateFunction(Of Object, Object)("len", Function(s) If(IsNul(s), DBNull.Value, CObj(CLng(Str(s).TrimEnd(" "c).Length))), True)
        c.CreateFunction(Of Object, Object)("day", Function(d) DatePart("day", d), True)
        c.CreateFunction(Of Object, Object)("month", Function(d) DatePart("month", d), True)
        c.CreateFunction(Of Object, Object)("year", Function(d) DatePart("year", d), True)
        c.CreateFunction(Of Object, Object, Object, Object)("dateadd", AddressOf DateAdd, True)
        c.CreateFunction(Of Object, Object, Object, Object)("datediff", AddressOf DateDiff, True)
        c.CreateFunction(Of Object, Object, Object)("datepart", AddressOf DatePart, True)
        c.CreateFunction(Of Object)("getdate", Function() Fmt(DateTime.Now), False)
        c.CreateFunction(Of Object)("newid", Function() Guid.NewGuid().ToString().ToUpperInvariant(), False)
        c.CreateFunction(Of Object, Object)("isnumeric", Function(v)
                                                             If IsNul(v) Then Return 0L
                                                             If TypeOf v Is Long OrElse TypeOf v Is Double Then Return 1L
                                                             Dim d As Double
                                                             Return If(Double.TryParse(v.ToString(), NumberStyles.Any, Inv, d), 1L, 0L)
                                                         End Function, True)
        c.CreateFunction(Of Object, Object)("tsql_dtnorm", Function(v) If(TypeOf v Is String AndAlso ParseDate(v).HasValue, Fmt(ParseDate(v).Value), v), True)
        c.CreateFunction(Of Object, Object)("floor", Function(v) If(IsNul(v), DBNull.Value, If(TypeOf v Is Long, v, CObj(Math.Floor(ToDbl(v))))), True)
        c.CreateFunction(Of Object, Object)("ceiling", Function(v) If(IsNul(v), DBNull.Value, If(TypeOf v Is Long, v, CObj(Math.Ceiling(ToDbl(v))))), True)
        c.CreateFunction(Of Object, Object)("space", Function(n) If(IsNul(n), DBNull.Value, CObj(New String(" "c, Math.Max(0, CInt(n))))), True)
        c.CreateFunction(Of Object, Object, Object)("replicate", Function(s, n) If(IsNul(s) OrElse IsNul(n), DBNull.Value, CObj(String.Concat(Enumerable.Repeat(Str(s), Math.Max(0, CInt(n)))))), True)
        c.CreateFunction(Of Object, Object, Object)("like", AddressOf [Like], True)
        c.CreateFunction(Of Object, Object, Object, Object, Object)("stuff", Function(s, st, ln, ins)
                                                                                  If IsNul(s) OrElse IsNul(st) OrElse IsNul(ln) Then Return DBNull.Value
                                                                                  Dim x = Str(s), a = CInt(st) - 1, l = CInt(ln)
                                                                                  If a < 0 OrElse a > x.Length OrElse l < 0 Then Return DBNull.Value
                                                                                  Return x.Substring(0, a) & If(IsNul(ins), "", Str(ins)) & x.Substring(Math.Min(x.Length, a + l))
                                                                              End Function, True)
        c.CreateFunction(Of Object)("charindex", Function(a As Object())
                                                     If IsNul(a(0)) OrElse IsNul(a(1)) Then Return DBNull.Value
                                                     Dim start = If(a.Length > 2 AndAlso Not IsNul(a(2)), Math.Max(1, CInt(a(2))), 1)
                                                     Dim s = Str(a(1))
                                                     If start > s.Length Then Return 0L
                                                     Return CLng(s.IndexOf(Str(a(0)), start - 1, StringComparison.OrdinalIgnoreCase) + 1)
                                                 End Function, True)
        c.CreateFunction(Of Object)("tsql_convert", Function(a As Object()) Convert(CStr(a(0)), a(1), If(a.Length > 2, a(2), Nothing)), True)
        c.CreateFunction(Of Object)("format", Function(a As Object())
                                                  If IsNul(a(0)) OrElse IsNul(a(1)) Then Return DBNull.Value
                                                  Dim ci = If(a.Length > 2 AndAlso Not IsNul(a(2)), New CultureInfo(a(2).ToString()), US)
                                                  Dim f = a(1).ToString()
                                                  If TypeOf a(0) Is Long Then Return CLng(a(0)).ToString(f, ci)
                                                  If TypeOf a(0) Is Double Then Return CDbl(a(0)).ToString(f, ci)
                                                  Dim d = ParseDate(a(0))
                                                  Return If(d.HasValue, d.Value.ToString(f, ci), a(0).ToString())
                                              End Function, True)
    End Sub
End Module
