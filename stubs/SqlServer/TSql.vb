' Stand-in for Microsoft SQL Server: the T-SQL side. A tokenizer, a small statement parser (IF / ELSE,
' BEGIN ... END, RETURN, SET options, transactions) and one rewriter that turns the T-SQL the program
' sends into SQLite SQL. Only what the program's SQL uses is rewritten; it is not a full T-SQL parser.

Public Enum TK
    Word
    Quoted
    Str
    Num
    Param
    Op
End Enum

Public Class Tok
    Public Kind As TK
    Public Text As String
    Public Pos As Integer
    Public Sub New(k As TK, s As String, Optional p As Integer = 0)
        Kind = k : Text = s : Pos = p
    End Sub
    Public Function [Is](w As String) As Boolean
        Return Kind = TK.Word AndAlso String.Equals(Text, w, StringComparison.OrdinalIgnoreCase)
    End Function
    Public Function IsOp(s As String) As Boolean
        Return Kind = TK.Op AndAlso Text = s
    End Function
    Public ReadOnly Property Up As String
        Get
            Return If(Kind = TK.Word, Text.ToUpperInvariant(), "")
        End Get
    End Property
    Public Overrides Function ToString() As String
        Select Case Kind
            Case TK.Quoted : Return """" & Text.Replace("""", """""") & """"
            Case TK.Str : Return "'" & Text.Replace("'", "''") & "'"
            Case Else : Return Text
        End Select
    End Function
End Class

''' <summary>A parsed T-SQL statement: SQL, IF, BLOCK, RETURN, SET or TRAN.</summary>
Public Class Node
    Public Kind As String
    Public Toks As List(Of Tok)
    Public A, B As Node
    Public Items As New List(Of Node)
    Public Word As String
End Class

Public Module TSql
    Public Function Tokenize(sql As String) As List(Of Tok)
        Dim L As New List(Of Tok), i = 0, n = sql.Length
        While i < n
            Dim c = sql(i), st = i
            If Char.IsWhiteSpace(c) Then
                i += 1
            ElseIf c = "-"c AndAlso i + 1 < n AndAlso sql(i + 1) = "-"c Then
                While i < n AndAlso sql(i) <> vbLf : i += 1 : End While
            ElseIf c = "/"c AndAlso i + 1 < n AndAlso sql(i + 1) = "*"c Then
                Dim e = sql.IndexOf("*/", i + 2)
                i = If(e < 0, n, e + 2)
            ElseIf c = "'"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso i + 1 < n AndAlso sql(i + 1) = "'"c) Then
                If c <> "'"c Then i += 1
                Dim sb As New StringBuilder()
                i += 1
                While i < n
                    If sql(i) = "'"c Then
                        If i + 1 < n AndAlso sql(i + 1) = "'"c Then sb.Append("'"c) : i += 2 : Continue While
                        Exit While
                    End If
                    sb.Append(sql(i)) : i += 1
                End While
                i += 1
                L.Add(New Tok(TK.Str, sb.ToString(), st))
            ElseIf c = "["c OrElse c = """"c Then
                Dim close = If(c = "["c, "]"c, """"c)
                Dim e = sql.IndexOf(close, i + 1)
                If e < 0 Then e = n
                L.Add(New Tok(TK.Quoted, sql.Substring(i + 1, e - i - 1), st))
                i = e + 1
            ElseIf c = "@"c Then
                i += 1
                If i < n AndAlso sql(i) = "@"c Then i += 1
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c) : i += 1 : End While
                L.Add(New Tok(TK.Param, sql.Substring(st, i - st), st))
            ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(sql(i + 1))) Then
                If c = "0"c AndAlso i + 1 < n AndAlso (sql(i + 1) = "x"c OrElse sql(i + 1) = "X"c) Then
                    i += 2
                    While i < n AndAlso Uri.IsHexDigit(sql(i)) : i += 1 : End While
                Else
                    While i < n AndAlso (Char.IsDigit(sql(i)) OrElse sql(i) = "."c) : i += 1 : End While
                    If i < n AndAlso (sql(i) = "e"c OrElse sql(i) = "E"c) AndAlso i + 1 < n AndAlso (Char.IsDigit(sql(i + 1)) OrElse sql(i + 1) = "-"c OrElse sql(i + 1) = "+"c) Then
                        i += 2
                        While i < n AndAlso Char.IsDigit(sql(i)) : i += 1 : End While
                    End If
                End If
                L.Add(New Tok(TK.Num, sql.Substring(st, i - st), st))
            ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "#"c Then
                While i < n AndAlso (Char.IsLetterOrDigit(sql(i)) OrElse sql(i) = "_"c OrElse sql(i) = "#"c OrElse sql(i) = "$"c) : i += 1 : End While
                L.Add(New Tok(TK.Word, sql.Substring(st, i - st), st))
            Else
                Dim two = If(i + 1 < n, sql.Substring(i, 2), "")
                If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "||" OrElse two = "!<" OrElse two = "!>" Then
                    L.Add(New Tok(TK.Op, two, st)) : i += 2
                Else
                    L.Add(New Tok(TK.Op, c.ToString(), st)) : i += 1
                End If
            End If
        End While
        Return L
    End Function

    Public Function Join(t As List(Of Tok), Optional a As Integer = 0, Optional b As Integer = -1) As String
        If b < 0 Then b = t.Count - 1
        Dim sb As New StringBuilder()
        For i = a To b
            If i > a Then sb.Append(" "c)
            sb.Append(t(i).ToString())
        Next
        Return sb.ToString()
    End Function

    Public Function FindClose(t As List(Of Tok), open As Integer) As Integer
        Dim d = 0
        For i = open To t.Count - 1
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1 : If d = 0 Then Return i
        Next
        Return t.Count - 1
    End Function

    Public Function FindOpen(t As List(Of Tok), close As Integer) As Integer
        Dim d = 0
        For i = close To 0 Step -1
            If t(i).IsOp(")") Then d += 1
            If t(i).IsOp("(") Then d -= 1 : If d = 0 Then Return i
        Next
        Return 0
    End Function

    ''' <summary>Indexes of the top-level commas between a and b (exclusive).</summary>
    Public Function SplitAt(t As List(Of Tok), a As Integer, b As Integer) As List(Of (Integer, Integer))
        Dim parts As New List(Of (Integer, Integer)), d = 0, st = a
        For i = a To b
            If t(i).IsOp("(") Then d += 1
            If t(i).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(i).IsOp(",") Then parts.Add((st, i - 1)) : st = i + 1
        Next
        parts.Add((st, b))
        Return parts
    End Function

    ' ------------------------------------------------------------------ parser
    Private ReadOnly StmtStarts As New HashSet(Of String)({"SELECT", "INSERT", "UPDATE", "DELETE", "ALTER", "DROP", "CREATE", "BEGIN", "RETURN", "SET", "PRINT", "TRUNCATE", "EXEC", "EXECUTE", "DECLARE", "IF", "COMMIT", "ROLLBACK"})

    Public Function Parse(t As List(Of Tok)) As List(Of Node)
        Dim p = 0, L As New List(Of Node)
        While p < t.Count
            Dim n = ParseOne(t, p)
            If n IsNot Nothing Then L.Add(n)
        End While
        Return L
    End Function

    Private Sub SkipSemis(t As List(Of Tok), ByRef p As Integer)
        While p < t.Count AndAlso t(p).IsOp(";") : p += 1 : End While
    End Sub

    Private Function ParseOne(t As List(Of Tok), ByRef p As Integer) As Node
        SkipSemis(t, p)
        If p >= t.Count Then Return Nothing
        Dim k = t(p)
        Dim nx = If(p + 1 < t.Count, t(p + 1), New Tok(TK.Op, ""))
        If k.Is("IF") Then
            p += 1
            Dim st = p, d = 0
            While p < t.Count
                If t(p).IsOp("(") Then d += 1
                If t(p).IsOp(")") Then d -= 1
                If d = 0 AndAlso p > st AndAlso StmtStarts.Contains(t(p).Up) Then Exit While
                p += 1
            End While
            Dim n As New Node With {.Kind = "IF", .Toks = t.GetRange(st, p - st)}
            n.A = ParseOne(t, p)
            SkipSemis(t, p)
            If p < t.Count AndAlso t(p).Is("ELSE") Then p += 1 : n.B = ParseOne(t, p)
            Return n
        End If
        If k.Is("BEGIN") AndAlso (nx.Is("TRAN") OrElse nx.Is("TRANSACTION")) Then
            p += 2
            If p < t.Count AndAlso t(p).Kind = TK.Word AndAlso Not StmtStarts.Contains(t(p).Up) Then p += 1
            Return New Node With {.Kind = "TRAN", .Word = "BEGIN"}
        End If
        If k.Is("BEGIN") Then
            p += 1
            Dim n As New Node With {.Kind = "BLOCK"}
            Do
                SkipSemis(t, p)
                If p >= t.Count Then Exit Do
                If t(p).Is("END") Then p += 1 : Exit Do
                n.Items.Add(ParseOne(t, p))
            Loop
            Return n
        End If
        If k.Is("COMMIT") OrElse k.Is("ROLLBACK") Then
            p += 1
            If p < t.Count AndAlso (t(p).Is("TRAN") OrElse t(p).Is("TRANSACTION") OrElse t(p).Is("WORK")) Then p += 1
            Return New Node With {.Kind = "TRAN", .Word = k.Up}
        End If
        Dim kind = If(k.Is("RETURN"), "RETURN", If(k.Is("SET") AndAlso p + 1 < t.Count AndAlso t(p + 1).Kind = TK.Word, "SET", "SQL"))
        Dim s = p
        p += 1
        CollectStatement(t, p, k.Up)
        Return New Node With {.Kind = kind, .Toks = t.GetRange(s + If(kind = "RETURN", 1, 0), p - s - If(kind = "RETURN", 1, 0))}
    End Function

    Private Sub CollectStatement(t As List(Of Tok), ByRef p As Integer, first As String)
        Dim d = 0, caseDepth = 0, sawRows = False
        While p < t.Count
            Dim k = t(p)
            If k.IsOp("(") Then
                d += 1
            ElseIf k.IsOp(")") Then
                d -= 1
            ElseIf d = 0 Then
                If k.IsOp(";") Then Exit Sub
                Dim u = k.Up
                If u = "CASE" Then
                    caseDepth += 1
                ElseIf u = "END" Then
                    If caseDepth = 0 Then Exit Sub
                    caseDepth -= 1
                ElseIf caseDepth = 0 AndAlso u <> "" Then
                    Dim prev = t(p - 1)
                    Select Case u
                        Case "ELSE", "IF", "BEGIN", "RETURN", "DECLARE", "TRUNCATE", "PRINT", "EXEC", "EXECUTE", "CREATE", "COMMIT", "ROLLBACK", "ALTER", "INSERT", "DELETE"
                            Exit Sub
                        Case "DROP"
                            If first <> "ALTER" Then Exit Sub
                        Case "UPDATE"
                            If Not prev.Is("FOR") AndAlso Not prev.Is("ON") Then Exit Sub
                        Case "SET"
                            If first <> "UPDATE" Then Exit Sub
                        Case "VALUES"
                            sawRows = True
                        Case "SELECT"
                            Dim joined = prev.IsOp("(") OrElse prev.Is("UNION") OrElse prev.Is("ALL") OrElse prev.Is("EXCEPT") OrElse prev.Is("INTERSECT")
                            If Not joined Then
                                If first = "INSERT" Then
                                    If sawRows Then Exit Sub
                                ElseIf first <> "CREATE" AndAlso first <> "WITH" Then
                                    Exit Sub
                                End If
                            End If
                            sawRows = True
                    End Select
                End If
            End If
            p += 1
        End While
    End Sub
End Module

''' <summary>Turns one T-SQL statement (tokens) into SQLite statements.</summary>
Public Class Rewriter
    Private ReadOnly eng As Engine
    Private ReadOnly pars As IDictionary(Of String, Object)

    Public Sub New(e As Engine, p As IDictionary(Of String, Object))
        eng = e : pars = p
    End Sub

    Private Shared Function W(s As String) As Tok
        Return New Tok(TK.Word, s)
    End Function
    Private Shared Function O(s As String) As Tok
        Return New Tok(TK.Op, s)
    End Function

    Public Function Expr(toks As List(Of Tok)) As String
        Dim t = New List(Of Tok)(toks)
        Common(t)
        Return Join(t)
    End Function

    Public Function Statement(toks As List(Of Tok)) As List(Of String)
        Dim t = New List(Of Tok)(toks)
        Common(t)
        Dim first = If(t.Count > 0, t(0).Up, "")
        If first = "SELECT" Then
            Dim d = 0
            For i = 1 To t.Count - 2
                If t(i).IsOp("(") Then d += 1
                If t(i).IsOp(")") Then d -= 1
                If d = 0 AndAlso t(i).Is("FROM") Then Exit For
                If d = 0 AndAlso t(i).Is("INTO") Then
                    Dim name = t(i + 1)
                    t.RemoveRange(i, 2)
                    t.InsertRange(0, {W("CREATE"), W("TABLE"), name, W("AS")})
                    Exit For
                End If
            Next
        ElseIf first = "DELETE" AndAlso t.Count > 1 AndAlso Not t(1).Is("FROM") Then
            t.Insert(1, W("FROM"))
        ElseIf first = "TRUNCATE" AndAlso t.Count > 2 Then
            Return New List(Of String) From {"DELETE FROM " & t(2).ToString()}
        ElseIf first = "ALTER" AndAlso t.Count > 4 AndAlso t(1).Is("TABLE") AndAlso t(3).Is("ADD") Then
            Dim L As New List(Of String)
            For Each part In SplitAt(t, 4, t.Count - 1)
                L.Add("ALTER TABLE " & t(2).ToString() & " ADD COLUMN " & ColumnDef(t.GetRange(part.Item1, part.Item2 - part.Item1 + 1)))
            Next
            Return L
        ElseIf first = "CREATE" AndAlso t.Count > 3 AndAlso t(1).Is("TABLE") AndAlso t(3).IsOp("(") Then
            Dim close = FindClose(t, 3)
            Dim defs = SplitAt(t, 4, close - 1).Select(Function(part) ColumnDef(t.GetRange(part.Item1, part.Item2 - part.Item1 + 1)))
            Return New List(Of String) From {"CREATE TABLE " & t(2).ToString() & " (" & String.Join(", ", defs) & ")"}
        ElseIf first = "CREATE" Then
            t.RemoveAll(Function(k) k.Is("CLUSTERED") OrElse k.Is("NONCLUSTERED"))
        End If
        Return New List(Of String) From {Join(t)}
    End Function

    ''' <summary>A column definition of CREATE TABLE / ALTER TABLE ADD in SQLite form.</summary>
    Private Function ColumnDef(d As List(Of Tok)) As String
        d.RemoveAll(Function(k) k.Is("CLUSTERED") OrElse k.Is("NONCLUSTERED"))
        If d.Count < 2 OrElse {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Contains(d(0).Up) Then Return Join(d)
        Dim typeEnd = 1
        If d.Count > 2 AndAlso d(2).IsOp("(") Then typeEnd = FindClose(d, 2)
        Dim type = Join(d, 1, typeEnd).Replace(" ", "")
        type = Regex.Replace(type, "\(MAX\)", "", RegexOptions.IgnoreCase)
        Dim rest = d.GetRange(typeEnd + 1, d.Count - typeEnd - 1)
        Dim idx = rest.FindIndex(Function(k) k.Is("IDENTITY"))
        Dim tail = ""
        If idx >= 0 Then
            Dim n = 1
            If idx + 1 < rest.Count AndAlso rest(idx + 1).IsOp("(") Then n = FindClose(rest, idx + 1) - idx + 1
            rest.RemoveRange(idx, n)
            Dim pk = rest.FindIndex(Function(k) k.Is("PRIMARY"))
            If pk >= 0 Then rest.RemoveRange(pk, 2)
            type = "INTEGER" : tail = " PRIMARY KEY AUTOINCREMENT"
        End If
        Dim df = rest.FindIndex(Function(k) k.Is("DEFAULT"))
        If df >= 0 AndAlso df + 1 < rest.Count Then
            Dim j = df + 1
            If rest(j).IsOp("(") Then j += 1
            If j < rest.Count AndAlso (rest(j).Is("GETDATE") OrElse rest(j).Is("CURRENT_TIMESTAMP")) Then
                Dim e = If(rest(df + 1).IsOp("("), FindClose(rest, df + 1), If(rest(j).Is("GETDATE"), j + 2, j))
                rest.RemoveRange(df + 1, e - df)
                rest.Insert(df + 1, W("(strftime('%Y-%m-%d %H:%M:%f','now','localtime'))"))
            End If
        End If
        Dim u = type.ToUpperInvariant()
        If (u.Contains("CHAR") OrElse u.Contains("TEXT")) AndAlso Not rest.Any(Function(k) k.Is("COLLATE")) Then tail &= " COLLATE NOCASE"
        Return d(0).ToString() & " " & type & If(rest.Count > 0, " " & Join(rest), "") & tail
    End Function

    ''' <summary>Rewrites valid anywhere: names, functions, literals, TOP/OFFSET, FOR XML, + on strings.</summary>
    Private Sub Common(t As List(Of Tok))
        Dim i = 0
        While i < t.Count
            Dim k = t(i)
            Dim nx = If(i + 1 < t.Count, t(i + 1), New Tok(TK.Op, ""))
            ' db.dbo.name, dbo.name, db..name -> name; sys.tables -> sys_tables
            If (k.Kind = TK.Word OrElse k.Kind = TK.Quoted) AndAlso nx.IsOp(".") AndAlso i + 2 < t.Count Then
                Dim n2 = t(i + 2)
                If (n2.Kind = TK.Word OrElse n2.Kind = TK.Quoted) AndAlso n2.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso i + 3 < t.Count AndAlso t(i + 3).IsOp(".") Then
                    t.RemoveRange(i, 4) : Continue While
                End If
                If n2.IsOp(".") Then t.RemoveRange(i, 3) : Continue While
                If k.Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) Then t.RemoveRange(i, 2) : Continue While
                If k.Is("sys") Then t(i) = W("sys_" & n2.Text) : t.RemoveRange(i + 1, 2) : Continue While
            End If
            If k.Kind = TK.Word Then
                Dim isCall = nx.IsOp("(")
                Select Case k.Up
                    Case "CURRENT_TIMESTAMP" : t(i) = W("GETDATE") : t.InsertRange(i + 1, {O("("), O(")")})
                    Case "ISNULL" : If isCall Then t(i) = W("IFNULL")
                    Case "LEFT", "RIGHT" : If isCall Then t(i) = W("tsql_" & k.Text.ToLowerInvariant())
                    Case "SUBSTRING" : If isCall Then t(i) = W("substr")
                    Case "SCOPE_IDENTITY" : If isCall Then t(i) = W("last_insert_rowid")
                    Case "DATEADD", "DATEDIFF", "DATEPART", "DATENAME"
                        If isCall AndAlso i + 2 < t.Count AndAlso t(i + 2).Kind = TK.Word Then t(i + 2) = New Tok(TK.Str, t(i + 2).Text.ToLowerInvariant())
                    Case "CAST"
                        If isCall Then
                            Dim close = FindClose(t, i + 1), d = 0, asAt = -1
                            For j = i + 1 To close
                                If t(j).IsOp("(") Then d += 1
                                If t(j).IsOp(")") Then d -= 1
                                If d = 1 AndAlso t(j).Is("AS") Then asAt = j
                            Next
                            If asAt > 0 Then
                                Dim type = Join(t, asAt + 1, close - 1).Replace(" ", "")
                                t.RemoveRange(asAt, close - asAt)
                                t.InsertRange(i + 2, {New Tok(TK.Str, type), O(",")})
                                t(i) = W("tsql_convert")
                            End If
                        End If
                    Case "CONVERT"
                        If isCall Then
                            Dim comma = SplitAt(t, i + 2, FindClose(t, i + 1) - 1)(0).Item2 + 1
                            Dim type = Join(t, i + 2, comma - 1).Replace(" ", "")
                            t.RemoveRange(i + 2, comma - i - 2)
                            t.Insert(i + 2, New Tok(TK.Str, type))
                            t(i) = W("tsql_convert")
                        End If
                    Case "OBJECT_ID", "COL_LENGTH"
                        If isCall Then
                            Dim close = FindClose(t, i + 1)
                            Dim args = t.GetRange(i + 2, close - i - 2).Where(Function(a) a.Kind = TK.Str).Select(Function(a) a.Text).ToList()
                            Dim v = If(k.Up = "OBJECT_ID", eng.ObjectId(args(0)), eng.ColLength(args(0), args(1)))
                            t.RemoveRange(i, close - i + 1)
                            t.Insert(i, If(v.HasValue, New Tok(TK.Num, v.Value.ToString()), W("NULL")))
                        End If
                    Case "SELECT" : Top(t, i)
                    Case "OFFSET" : Offset(t, i)
                    Case "FOR" : If nx.Is("XML") Then ForXml(t, i) : Continue While
                End Select
            ElseIf k.Kind = TK.Param Then
                If k.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                    t(i) = W("last_insert_rowid") : t.InsertRange(i + 1, {O("("), O(")")})
                Else
                    Dim key = pars?.Keys.FirstOrDefault(Function(x) x.Equals(k.Text.Substring(1), StringComparison.OrdinalIgnoreCase))
                    If key IsNot Nothing Then t(i) = New Tok(TK.Param, "@" & key)
                End If
            ElseIf k.Kind = TK.Str Then
                t(i) = New Tok(TK.Str, Functions.NormDate(k.Text))
            End If
            i += 1
        End While
        For j = 1 To t.Count - 2
            If t(j).IsOp("+") AndAlso IsConcat(t, j) Then t(j) = O("||")
        Next
    End Sub

    Private Function Operand(t As List(Of Tok), openIdx As Integer) As List(Of Tok)
        If t(openIdx).IsOp("(") Then Return t.GetRange(openIdx, FindClose(t, openIdx) - openIdx + 1)
        Return New List(Of Tok) From {t(openIdx)}
    End Function

    ''' <summary>SELECT [DISTINCT] TOP n / TOP (n) -> LIMIT n at the end of that SELECT.</summary>
    Private Sub Top(t As List(Of Tok), sel As Integer)
        Dim j = sel + 1
        If j < t.Count AndAlso (t(j).Is("DISTINCT") OrElse t(j).Is("ALL")) Then j += 1
        If j + 1 >= t.Count OrElse Not t(j).Is("TOP") Then Return
        Dim v = Operand(t, j + 1)
        t.RemoveRange(j, 1 + v.Count)
        If j < t.Count AndAlso t(j).Is("PERCENT") Then t.RemoveAt(j)
        Dim d = 0, k = j
        While k < t.Count
            If t(k).IsOp("(") Then d += 1
            If t(k).IsOp(")") Then
                If d = 0 Then Exit While
                d -= 1
            End If
            If d = 0 AndAlso t(k).IsOp(";") Then Exit While
            k += 1
        End While
        t.InsertRange(k, {W("LIMIT")}.Concat(v))
    End Sub

    ''' <summary>OFFSET x ROWS FETCH NEXT y ROWS ONLY -> LIMIT y OFFSET x.</summary>
    Private Sub Offset(t As List(Of Tok), i As Integer)
        Dim x = Operand(t, i + 1)
        Dim j = i + 1 + x.Count
        If j >= t.Count OrElse Not (t(j).Is("ROWS") OrElse t(j).Is("ROW")) Then Return
        Dim e = j + 1
        Dim y As List(Of Tok) = Nothing
        If e + 1 < t.Count AndAlso t(e).Is("FETCH") Then
            y = Operand(t, e + 2)
            e = e + 2 + y.Count + 2
        End If
        t.RemoveRange(i, e - i)
        Dim repl As New List(Of Tok) From {W("LIMIT")}
        If y IsNot Nothing Then repl.AddRange(y) Else repl.Add(New Tok(TK.Num, "-1"))
        repl.Add(W("OFFSET")) : repl.AddRange(x)
        t.InsertRange(i, repl)
    End Sub

    ''' <summary>(SELECT expr FROM ... FOR XML PATH('')) -> (SELECT group_concat(expr, '') FROM ...).</summary>
    Private Sub ForXml(t As List(Of Tok), i As Integer)
        Dim e = i + 2
        If e < t.Count AndAlso t(e).Is("PATH") Then e = FindClose(t, e + 1)
        t.RemoveRange(i, e - i + 1)
        Dim d = 0, sel = -1
        For j = i - 1 To 0 Step -1
            If t(j).IsOp(")") Then d += 1
            If t(j).IsOp("(") Then
                If d = 0 Then Exit For
                d -= 1
            End If
            If d = 0 AndAlso t(j).Is("SELECT") Then sel = j : Exit For
        Next
        If sel < 0 Then Return
        d = 0
        For j = sel + 1 To i - 1
            If t(j).IsOp("(") Then d += 1
            If t(j).IsOp(")") Then d -= 1
            If d = 0 AndAlso t(j).Is("FROM") Then
                t.InsertRange(j, {O(","), New Tok(TK.Str, ""), O(")")})
                t.InsertRange(sel + 1, {W("group_concat"), O("(")})
                Exit For
            End If
        Next
    End Sub

    ' ---------------------------------------------- string + : decide from the operands' kinds
    Private Shared ReadOnly StrFuncs As New HashSet(Of String)({"TSQL_LEFT", "TSQL_RIGHT", "SUBSTR", "UPPER", "LOWER", "LTRIM", "RTRIM", "TRIM", "REPLACE", "FORMAT", "STUFF", "GROUP_CONCAT", "CONCAT", "SPACE", "REPLICATE", "CHAR", "NCHAR", "NEWID"})
    Private Shared ReadOnly NumFuncs As New HashSet(Of String)({"SUM", "COUNT", "AVG", "LEN", "LENGTH", "CHARINDEX", "ROUND", "ABS", "FLOOR", "CEILING", "DAY", "MONTH", "YEAR", "DATEDIFF", "DATEPART", "ISNUMERIC", "LAST_INSERT_ROWID"})

    Private Function IsConcat(t As List(Of Tok), i As Integer) As Boolean
        Dim l = ""
        Dim p = t(i - 1)
        If p.IsOp(")") Then
            Dim o = FindOpen(t, i - 1)
            l = If(o > 0 AndAlso t(o - 1).Kind = TK.Word AndAlso Not StmtKeyword(t(o - 1)), ExprKind(t, o - 1, i - 1), ExprKind(t, o, i - 1))
        ElseIf p.Is("END") Then
            Dim d = 0
            For j = i - 1 To 0 Step -1
                If t(j).Is("END") Then d += 1
                If t(j).Is("CASE") Then d -= 1 : If d = 0 Then l = ExprKind(t, j, i - 1) : Exit For
            Next
        Else
            l = ExprKind(t, i - 1, i - 1)
        End If
        Dim r = ""
        Dim nx = t(i + 1)
        If nx.IsOp("(") Then
            r = ExprKind(t, i + 1, FindClose(t, i + 1))
        ElseIf nx.Is("CASE") Then
            r = ExprKind(t, i + 1, CaseEnd(t, i + 1))
        ElseIf nx.Kind = TK.Word AndAlso i + 2 < t.Count AndAlso t(i + 2).IsOp("(") Then
            r = ExprKind(t, i + 1, FindClose(t, i + 2))
        ElseIf nx.Kind = TK.Word AndAlso i + 3 < t.Count AndAlso t(i + 2).IsOp(".") Then
            r = ExprKind(t, i + 3, i + 3)
        Else
            r = ExprKind(t, i + 1, i + 1)
        End If
        Return (l = "S" OrElse r = "S") AndAlso l <> "N" AndAlso r <> "N"
    End Function

    Private Shared Function StmtKeyword(k As Tok) As Boolean
        Return {"IN", "EXISTS", "AS", "ON", "AND", "OR", "NOT", "WHERE", "THEN", "ELSE", "WHEN", "SELECT", "VALUES", "FROM", "JOIN", "INTO"}.Contains(k.Up)
    End Function

    Private Shared Function CaseEnd(t As List(Of Tok), c As Integer) As Integer
        Dim d = 0
        For j = c To t.Count - 1
            If t(j).Is("CASE") Then d += 1
            If t(j).Is("END") Then d -= 1 : If d = 0 Then Return j
        Next
        Return t.Count - 1
    End Function

    ''' <summary>"S" (text), "N" (number) or "" (unknown) for the expression t(a..b).</summary>
    Private Function ExprKind(t As List(Of Tok), a As Integer, b As Integer) As String
        If a > b OrElse a < 0 Then Return ""
        Dim k = t(a)
        If a = b Then
            Select Case k.Kind
                Case TK.Str : Return "S"
                Case TK.Num : Return "N"
                Case TK.Param
                    Dim v As Object = Nothing
                    If pars IsNot Nothing AndAlso pars.TryGetValue(k.Text.Substring(1), v) Then
                        If TypeOf v Is String Then Return "S"
                        If TypeOf v Is Long OrElse TypeOf v Is Double OrElse TypeOf v Is Decimal OrElse TypeOf v Is Boolean Then Return "N"
                    End If
                    Return ""
                Case TK.Word, TK.Quoted : Return eng.ColumnKind(k.Text)
            End Select
            Return ""
        End If
        If k.IsOp("(") AndAlso FindClose(t, a) = b Then
            If t(a + 1).Is("SELECT") Then
                Dim items = SplitAt(t, a + 2, b - 1)(0)
                Dim e = items.Item2, d = 0
                For j = a + 2 To items.Item2
                    If t(j).IsOp("(") Then d += 1
                    If t(j).IsOp(")") Then d -= 1
                    If d = 0 AndAlso t(j).Is("FROM") Then e = j - 1 : Exit For
                Next
                Return ExprKind(t, a + 2, e)
            End If
            Return ExprKind(t, a + 1, b - 1)
        End If
        If k.Kind = TK.Word AndAlso a + 1 <= b AndAlso t(a + 1).IsOp("(") AndAlso FindClose(t, a + 1) = b Then
            Dim fn = k.Up
            If StrFuncs.Contains(fn) Then Return "S"
            If NumFuncs.Contains(fn) Then Return "N"
            If fn = "TSQL_CONVERT" Then
                Dim ty = t(a + 2).Text.ToUpperInvariant()
                Return If(ty.Contains("CHAR") OrElse ty.Contains("TEXT"), "S", If(ty.Contains("DATE") OrElse ty.Contains("TIME"), "", "N"))
            End If
            Dim kinds = SplitAt(t, a + 2, b - 1).Select(Function(x) ExprKind(t, x.Item1, x.Item2)).ToList()
            Return If(kinds.Contains("S"), "S", If(kinds.Contains("N"), "N", ""))
        End If
        If k.Is("CASE") Then
            Dim d = 0, res As New List(Of String), st = -1
            For j = a To b
                Dim x = t(j)
                If x.IsOp("(") Then d += 1
                If x.IsOp(")") Then d -= 1
                If x.Is("CASE") Then d += 1
                If x.Is("END") Then d -= 1
                If d = 1 AndAlso (x.Is("WHEN") OrElse x.Is("ELSE") OrElse x.Is("END") OrElse j = b) AndAlso st >= 0 Then res.Add(ExprKind(t, st, j - 1)) : st = -1
                If d = 1 AndAlso (x.Is("THEN") OrElse x.Is("ELSE")) Then st = j + 1
            Next
            If st >= 0 Then res.Add(ExprKind(t, st, b - 1))
            Return If(res.Contains("S"), "S", If(res.Contains("N"), "N", ""))
        End If
        If b = a + 2 AndAlso t(a + 1).IsOp(".") Then Return ExprKind(t, b, b)
        Dim dd = 0
        For j = a To b
            If t(j).IsOp("(") Then dd += 1
            If t(j).IsOp(")") Then dd -= 1
            If dd = 0 AndAlso (t(j).IsOp("||") OrElse t(j).Kind = TK.Str) Then Return "S"
            If dd = 0 AndAlso (t(j).IsOp("-") OrElse t(j).IsOp("*") OrElse t(j).IsOp("/")) Then Return "N"
        Next
        Return ""
    End Function
End Class
