' Stand-in for Microsoft SQL Server: runs the parsed T-SQL of one session on SQLite and writes the
' results as TDS tokens (result sets typed from the declared column types or from their values).

Public Class Engine
    Implements IDisposable

    Public Shared Verbose As Boolean
    Public ReadOnly Conn As SqliteConnection
    Public NoCount, FmtOnly, Browse As Boolean
    Public Errors As Integer
    Public LastError As String
    Private inTran As Boolean
    Private txId As Long

    ' schema facts shared by all sessions, rebuilt after DDL
    Private Shared ReadOnly InfoLock As New Object()
    Private Shared version As Integer = 1, infoVersion As Integer = 0
    Private Shared ReadOnly Decls As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly TextCols As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly NumCols As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly DecScale As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly AnyDecl As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly DateText As New Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}(\.\d{1,3})?$")

    Public Sub New(path As String)
        Conn = New SqliteConnection("Data Source=" & path & ";Default Timeout=30;Pooling=False")
        Conn.Open()
        Functions.Register(Conn)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ResetSession()
        Conn.Dispose()
    End Sub

    Public Sub Exec(sql As String)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Rows(sql As String, Optional p As String = Nothing) As List(Of Object())
        Dim L As New List(Of Object())
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            If p IsNot Nothing Then cmd.Parameters.AddWithValue("@p", p)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim v(r.FieldCount - 1) As Object
                    r.GetValues(v) : L.Add(v)
                End While
            End Using
        End Using
        Return L
    End Function

    Private Function UserTables() As List(Of String)
        Return Rows("SELECT name FROM sqlite_master WHERE type='table' AND name NOT LIKE 'sqlite_%' AND name NOT LIKE 'sys_%'").Select(Function(r) CStr(r(0))).ToList()
    End Function

    ' ------------------------------------------------------------------ schema facts
    Private Sub EnsureInfo()
        If infoVersion = version Then Return
        Decls.Clear() : AnyDecl.Clear() : TextCols.Clear() : NumCols.Clear() : DecScale.Clear()
        For Each t In UserTables()
            Dim cols As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each c In Rows("SELECT name, type FROM pragma_table_info(@p)", t)
                Dim name = CStr(c(0)), type = CStr(c(1)).ToUpperInvariant()
                cols(name) = type
                If Not AnyDecl.ContainsKey(name) Then AnyDecl(name) = type
                If type.Contains("CHAR") OrElse type.Contains("TEXT") Then
                    TextCols.Add(name)
                ElseIf type.Contains("INT") OrElse type.Contains("FLOA") OrElse type.Contains("REAL") OrElse type.Contains("DEC") OrElse type.Contains("NUMERIC") OrElse type.Contains("MONEY") OrElse type.StartsWith("BIT") Then
                    NumCols.Add(name)
                End If
                If type.StartsWith("DEC") OrElse type.StartsWith("NUMERIC") OrElse type.Contains("MONEY") Then
                    Dim m = Regex.Match(type, ",\s*(\d+)\)")
                    DecScale(name) = Math.Max(If(DecScale.ContainsKey(name), DecScale(name), 0), If(m.Success, CInt(m.Groups(1).Value), 2))
                End If
            Next
            Decls(t) = cols
        Next
        For Each name In NumCols.Where(Function(c) Not DecScale.ContainsKey(c)).ToList() : DecScale.Remove(name) : Next
        infoVersion = version
    End Sub

    Private Shared Sub Invalidate()
        SyncLock InfoLock : version += 1 : End SyncLock
    End Sub

    Private Function DeclOf(table As String, col As String) As String
        SyncLock InfoLock
            EnsureInfo()
            Dim d As Dictionary(Of String, String) = Nothing, s As String = Nothing
            If table IsNot Nothing AndAlso Decls.TryGetValue(table, d) AndAlso d.TryGetValue(col, s) Then Return s
            If table Is Nothing AndAlso AnyDecl.TryGetValue(col, s) Then Return s
            Return Nothing
        End SyncLock
    End Function

    ''' <summary>"S" when the name is only ever a text column, "N" when only numeric, else "".</summary>
    Public Function ColumnKind(name As String) As String
        SyncLock InfoLock
            EnsureInfo()
            Dim s = TextCols.Contains(name), n = NumCols.Contains(name)
            Return If(s AndAlso Not n, "S", If(n AndAlso Not s, "N", ""))
        End SyncLock
    End Function

    Private Function DecimalHint(name As String) As Integer
        SyncLock InfoLock
            EnsureInfo()
            Dim s As Integer
            Return If(DecScale.TryGetValue(name, s) AndAlso Not TextCols.Contains(name), s, -1)
        End SyncLock
    End Function

    Private Shared Function Bare(name As String) As String
        name = name.Replace("[", "").Replace("]", "")
        Return name.Substring(name.LastIndexOf("."c) + 1)
    End Function

    Public Function ObjectId(name As String) As Integer?
        Dim r = Rows("SELECT rowid FROM sqlite_master WHERE name = @p COLLATE NOCASE UNION ALL SELECT rowid + 100000 FROM sys_procedures WHERE name = @p", Bare(name))
        Return If(r.Count > 0, CInt(r(0)(0)), CType(Nothing, Integer?))
    End Function

    Public Function ColLength(table As String, col As String) As Integer?
        Dim d = DeclOf(Bare(table), col)
        If d Is Nothing Then Return Nothing
        Dim m = Regex.Match(d, "\((\d+)")
        Return If(m.Success, CInt(m.Groups(1).Value) * If(d.StartsWith("N"), 2, 1), 8)
    End Function

    ' ------------------------------------------------------------------ schema loading
    Public Sub LoadSchema(text As String)
        Dim v = Verbose
        Verbose = False
        Exec("PRAGMA journal_mode=WAL")
        Exec("CREATE TABLE IF NOT EXISTS sys_procedures (name TEXT PRIMARY KEY COLLATE NOCASE, params TEXT, body TEXT)")
        For Each chunk In Regex.Split(text, "^\s*GO\s*$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
            Dim t = Tokenize(chunk)
            If t.Count = 0 Then Continue For
            If t(0).Is("CREATE") AndAlso (t(1).Is("PROCEDURE") OrElse t(1).Is("PROC")) Then
                Dim j = 2
                While j + 2 < t.Count AndAlso t(j + 1).IsOp(".") : j += 2 : End While
                Dim asAt = t.FindIndex(j, Function(k) k.Is("AS"))
                Dim ps As New List(Of String)
                If asAt > j + 1 Then
                    For Each part In SplitAt(t, j + 1, asAt - 1)
                        If part.Item2 > part.Item1 Then ps.Add(t(part.Item1).Text & " " & t(part.Item1 + 1).Text)
                    Next
                End If
                Using cmd = Conn.CreateCommand()
                    cmd.CommandText = "INSERT OR REPLACE INTO sys_procedures VALUES (@n, @p, @b)"
                    cmd.Parameters.AddWithValue("@n", t(j).Text)
                    cmd.Parameters.AddWithValue("@p", String.Join(vbLf, ps))
                    cmd.Parameters.AddWithValue("@b", chunk.Substring(t(asAt + 1).Pos))
                    cmd.ExecuteNonQuery()
                End Using
            ElseIf t(0).Is("CREATE") AndAlso t(1).Is("TRIGGER") Then ' CREATE TRIGGER n ON t AFTER INSERT AS <plain statement>
                Dim m = Regex.Match(chunk, "CREATE\s+TRIGGER\s+(\w+)\s+ON\s+(\w+)\s+AFTER\s+(\w+)\s+AS\s+(.+)", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                Exec($"CREATE TRIGGER {m.Groups(1)} AFTER {m.Groups(3)} ON {m.Groups(2)} BEGIN {m.Groups(4).Value.Trim().TrimEnd(";"c)}; END")
            Else
                Errors = 0
                RunBatch(chunk, New TdsWriter())
                If Errors > 0 Then Throw New InvalidOperationException("schema: " & LastError)
            End If
        Next
        ' dates are kept in one sortable text form whatever form the client wrote them in
        For Each tb In UserTables()
            Dim cols = Rows("SELECT name FROM pragma_table_info(@p) WHERE upper(type) LIKE '%DATE%' OR upper(type) LIKE '%TIME%'", tb).Select(Function(r) """" & CStr(r(0)) & """").ToList()
            If cols.Count = 0 Then Continue For
            Dim setList = String.Join(", ", cols.Select(Function(c) c & " = tsql_dtnorm(" & c & ")"))
            Dim body = " ON """ & tb & """ BEGIN UPDATE """ & tb & """ SET " & setList & " WHERE rowid = NEW.rowid; END"
            Exec("CREATE TRIGGER ""trdt_i_" & tb & """ AFTER INSERT" & body)
            Exec("CREATE TRIGGER ""trdt_u_" & tb & """ AFTER UPDATE OF " & String.Join(", ", cols) & body)
        Next
        Invalidate()
        Verbose = v
    End Sub

    ' ------------------------------------------------------------------ requests
    Public Sub ResetSession()
        If inTran Then
            Try : Exec("ROLLBACK") : Catch : End Try
            inTran = False
        End If
        NoCount = False : FmtOnly = False : Browse = False
    End Sub

    Public Sub BeginTran(w As TdsWriter)
        Exec("BEGIN IMMEDIATE") : inTran = True : txId += 1
        w.EnvChangeBytes(8, BitConverter.GetBytes(txId), {})
    End Sub

    Public Sub EndTran(commit As Boolean, w As TdsWriter)
        Try
            Exec(If(commit, "COMMIT", "ROLLBACK"))
        Catch ex As SqliteException When Not commit
        End Try
        inTran = False
        w.EnvChangeBytes(If(commit, 9, 10), {}, BitConverter.GetBytes(txId))
    End Sub

    Public Sub RunBatch(text As String, w As TdsWriter)
        Log("batch: " & text)
        Dim failed = Errors
        Try
            ExecNodes(Parse(Tokenize(text)), Nothing, w, False)
        Catch ex As Exception
            WriteError(ex, w, False)
        End Try
        w.Done(&HFD, If(Errors > failed, 2, 0), 0)
    End Sub

    Public Sub RunRpcBatch(stmt As String, pars As Dictionary(Of String, Object), w As TdsWriter)
        Log("rpc: " & stmt & " | " & String.Join(", ", pars.Select(Function(p) p.Key & "=" & System.Convert.ToString(p.Value, Inv))))
        Dim failed = Errors, saved = (NoCount, FmtOnly, Browse)
        Try
            ExecNodes(Parse(Tokenize(stmt)), pars, w, True)
        Catch ex As Exception
            WriteError(ex, w, True)
        End Try
        ' SET options made inside sp_executesql or a procedure end with it
        NoCount = saved.Item1 : FmtOnly = saved.Item2 : Browse = saved.Item3
        w.B(&H79) : w.I32(0)
        w.Done(&HFE, If(Errors > failed, 2, 0), 0)
    End Sub

    Public Sub RunProcedure(name As String, args As List(Of KeyValuePair(Of String, Object)), w As TdsWriter)
        Log("proc: " & name)
        Dim failed = Errors, status As Integer? = 0, saved = (NoCount, FmtOnly, Browse)
        Try
            Dim r = Rows("SELECT params, body FROM sys_procedures WHERE name = @p", Bare(name))
            If r.Count = 0 Then Throw New ProcError(2812, "Could not find stored procedure '" & name & "'.")
            Dim pars As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
            Dim decl = CStr(r(0)(0)).Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            For i = 0 To decl.Length - 1
                Dim pn = decl(i).Split(" "c)(0).TrimStart("@"c), pt = decl(i).Split(" "c)(1)
                Dim a = args.FirstOrDefault(Function(x) x.Key.TrimStart("@"c).Equals(pn, StringComparison.OrdinalIgnoreCase))
                If a.Key Is Nothing AndAlso i < args.Count AndAlso args(i).Key = "" Then a = args(i)
                Dim v = If(a.Key Is Nothing, DBNull.Value, a.Value)
                If Not IsDBNull(v) AndAlso Not pt.ToUpperInvariant().Contains("CHAR") Then v = Functions.Convert(pt, ToSqlite(v), Nothing)
                pars(pn) = v
            Next
            status = ExecNodes(Parse(Tokenize(CStr(r(0)(1)))), pars, w, True)
        Catch ex As Exception
            WriteError(ex, w, True)
        End Try
        NoCount = saved.Item1 : FmtOnly = saved.Item2 : Browse = saved.Item3
        w.B(&H79) : w.I32(If(status, 0))
        w.Done(&HFE, If(Errors > failed, 2, 0), 0)
    End Sub

    Private Class ProcError
        Inherits Exception
        Public ReadOnly Number As Integer
        Public Sub New(n As Integer, msg As String)
            MyBase.New(msg) : Number = n
        End Sub
    End Class

    Private Sub Log(s As String)
        If Verbose Then Console.Error.WriteLine(s)
    End Sub

    ' ------------------------------------------------------------------ interpreter
    Private Function ExecNodes(nodes As List(Of Node), pars As IDictionary(Of String, Object), w As TdsWriter, inProc As Boolean) As Integer?
        For Each n In nodes
            Dim r = ExecNode(n, pars, w, inProc)
            If r.HasValue Then Return r
        Next
        Return Nothing
    End Function

    Private Function ExecNode(n As Node, pars As IDictionary(Of String, Object), w As TdsWriter, inProc As Boolean) As Integer?
        If n Is Nothing Then Return Nothing
        Select Case n.Kind
            Case "BLOCK" : Return ExecNodes(n.Items, pars, w, inProc)
            Case "IF"
                Dim cond = Scalar("SELECT CASE WHEN " & New Rewriter(Me, pars).Expr(n.Toks) & " THEN 1 ELSE 0 END", pars)
                Return ExecNode(If(System.Convert.ToInt64(cond) = 1, n.A, n.B), pars, w, inProc)
            Case "RETURN"
                If n.Toks.Count = 0 Then Return 0
                Return CInt(Scalar("SELECT " & New Rewriter(Me, pars).Expr(n.Toks), pars))
            Case "TRAN"
                If n.Word = "BEGIN" Then BeginTran(w) Else EndTran(n.Word = "COMMIT", w)
            Case "SET"
                Dim opt = n.Toks(1).Up, onOff = n.Toks.Last().Up = "ON"
                Select Case opt
                    Case "NOCOUNT" : NoCount = onOff
                    Case "FMTONLY" : FmtOnly = onOff
                    Case "NO_BROWSETABLE" : Browse = onOff
                End Select
            Case Else
                Try
                    For Each s In New Rewriter(Me, pars).Statement(n.Toks)
                        RunSqlite(s, pars, w, inProc)
                    Next
                Catch ex As Exception
                    WriteError(ex, w, inProc)
                End Try
        End Select
        Return Nothing
    End Function

    Private Function Scalar(sql As String, pars As IDictionary(Of String, Object)) As Object
        Using cmd = Command(sql, pars)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Function Command(sql As String, pars As IDictionary(Of String, Object)) As SqliteCommand
        Dim cmd = Conn.CreateCommand()
        cmd.CommandText = sql
        If pars IsNot Nothing Then
            For Each m As Match In Regex.Matches(sql, "@\w+")
                Dim v As Object = Nothing
                If pars.TryGetValue(m.Value.Substring(1), v) AndAlso Not cmd.Parameters.Contains(m.Value) Then cmd.Parameters.AddWithValue(m.Value, ToSqlite(v))
            Next
        End If
        Return cmd
    End Function

    Public Shared Function ToSqlite(v As Object) As Object
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
        If TypeOf v Is DateTime Then Return Fmt(CDate(v))
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Decimal Then Return CDbl(v)
        If TypeOf v Is Guid Then Return v.ToString().ToUpperInvariant()
        If TypeOf v Is String Then Return NormDate(CStr(v))
        If TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte Then Return CLng(v)
        Return v
    End Function

    Private Sub WriteError(ex As Exception, w As TdsWriter, inProc As Boolean)
        Dim msg = ex.Message, num = 50000
        If TypeOf ex Is ProcError Then num = DirectCast(ex, ProcError).Number
        Dim m = Regex.Match(msg, "no such table: (?:\w+\.)?(\w+)")
        If m.Success Then num = 208 : msg = "Invalid object name '" & m.Groups(1).Value & "'."
        m = Regex.Match(msg, "no such column: ([\w.]+)")
        If m.Success Then num = 207 : msg = "Invalid column name '" & m.Groups(1).Value & "'."
        m = Regex.Match(msg, "table (\S+) already exists")
        If m.Success Then num = 2714 : msg = "There is already an object named '" & m.Groups(1).Value.Trim(""""c) & "' in the database."
        If msg.Contains("UNIQUE constraint failed") Then num = 2627 : msg = "Violation of PRIMARY KEY constraint. Cannot insert duplicate key (" & msg & ")."
        If msg.Contains("Must add values for the following parameters") Then num = 137 : msg = "Must declare the scalar variable " & msg.Substring(msg.IndexOf("parameters:") + 11).Trim() & "."
        Errors += 1 : LastError = msg
        Log("error: " & msg)
        w.Error(num, msg)
        w.Done(If(inProc, &HFF, &HFD), 3, 0)
    End Sub

    ' ------------------------------------------------------------------ results
    Private Sub RunSqlite(sql As String, pars As IDictionary(Of String, Object), w As TdsWriter, inProc As Boolean)
        Log("  sqlite: " & sql)
        Dim first = Regex.Match(sql, "^\s*(\w+)").Groups(1).Value.ToUpperInvariant()
        Dim doneTok = If(inProc, &HFF, &HFD)
        If FmtOnly AndAlso first <> "SELECT" Then w.Done(doneTok, 1, 0) : Return
        If sql.Contains("sys_tables") Then RefreshSys()
        Using cmd = Command(sql, pars)
            Using r = cmd.ExecuteReader()
                If r.FieldCount > 0 Then
                    WriteResult(r, sql, w, doneTok)
                Else
                    Dim dml = first = "INSERT" OrElse first = "UPDATE" OrElse first = "DELETE"
                    If first = "CREATE" OrElse first = "ALTER" OrElse first = "DROP" Then Invalidate()
                    Dim cmdCode = If(first = "INSERT", &HC3, If(first = "DELETE", &HC4, If(first = "UPDATE", &HC5, 0)))
                    w.Done(doneTok, 1 Or If(dml AndAlso Not NoCount, &H10, 0), If(dml, Math.Max(0, r.RecordsAffected), 0), cmdCode)
                End If
            End Using
        End Using
    End Sub

    Private Class Col
        Public Name, Table, Base As String
        Public Kind As Char ' I int, L bigint, B bit, F float, D decimal, S nvarchar, M nvarchar(max), T datetime, X varbinary(max), G guid
        Public Scale As Integer
        Public IsKey, Identity, IsExpr As Boolean
    End Class

    ''' <summary>The select-list items of a SELECT, aligned to the result columns (Nothing where unknown).</summary>
    Private Shared Function SelectItems(sql As String, n As Integer) As String()
        Dim res(n - 1) As String
        Dim t = Tokenize(sql)
        Dim s = t.FindIndex(Function(k) k.Is("SELECT"))
        If s < 0 Then Return res
        s += 1
        If s < t.Count AndAlso t(s).Is("DISTINCT") Then s += 1
        Dim e = s, d = 0
        While e < t.Count
            If t(e).IsOp("(") Then d += 1
            If t(e).IsOp(")") Then d -= 1
            If d = 0 AndAlso (t(e).Is("FROM") OrElse t(e).Is("ORDER") OrElse t(e).Is("LIMIT") OrElse t(e).Is("UNION") OrElse t(e).Is("WHERE") OrElse t(e).IsOp(";")) Then Exit While
            e += 1
        End While
        If e = s Then Return res
        Dim items = SplitAt(t, s, e - 1).Select(Function(p) Join(t, p.Item1, p.Item2)).ToList()
        If items.Count = n Then Return items.ToArray()
        Dim star = items.FindLastIndex(Function(x) x.EndsWith("*"))
        If star >= 0 Then
            Dim tail = items.Count - star - 1
            For i = 0 To tail - 1 : res(n - tail + i) = items(star + 1 + i) : Next
        End If
        Return res
    End Function

    Private Sub Classify(c As Col, decl As String, rows As List(Of Object()), i As Integer, item As String)
        Dim hint = -1, floatHint = False
        If item IsNot Nothing Then
            Dim m = Regex.Match(item, "'(DECIMAL|NUMERIC|MONEY)[^']*'", RegexOptions.IgnoreCase)
            If m.Success Then
                Dim sm = Regex.Match(m.Value, ",(\d+)\)")
                hint = If(sm.Success, CInt(sm.Groups(1).Value), If(m.Value.ToUpperInvariant().Contains("MONEY"), 4, 0))
            ElseIf Regex.IsMatch(item, "'(FLOAT|REAL)'", RegexOptions.IgnoreCase) Then
                floatHint = True
            ElseIf item.StartsWith("last_insert_rowid") Then
                hint = 0 ' SCOPE_IDENTITY() is numeric(38,0)
            ElseIf Not Regex.IsMatch(item, "^\s*COUNT\b", RegexOptions.IgnoreCase) Then
                For Each id As Match In Regex.Matches(Regex.Replace(item, "'[^']*'", ""), "[A-Za-z_]\w*")
                    hint = Math.Max(hint, DecimalHint(id.Value))
                Next
            End If
        End If
        If decl Is Nothing AndAlso item IsNot Nothing Then ' ISNULL(bitcolumn, 0) stays bit, ISNULL(decimalcolumn, 0) decimal
            Dim m = Regex.Match(item, "^IFNULL \( (?:""?\w+""? \. )?""?(\w+)""? ,", RegexOptions.IgnoreCase)
            Dim cd = If(m.Success, DeclOf(Nothing, m.Groups(1).Value), Nothing)
            If cd IsNot Nothing AndAlso (cd.StartsWith("BIT") OrElse cd.StartsWith("DEC") OrElse cd.Contains("DATE")) Then decl = cd
        End If
        Dim u = If(decl, "").ToUpperInvariant()
        Dim sc = Regex.Match(u, ",\s*(\d+)\)")
        If u.Contains("BIGINT") Then
            c.Kind = "L"c
        ElseIf u.Contains("INT") Then
            c.Kind = "I"c
        ElseIf u.StartsWith("BIT") Then
            c.Kind = "B"c
        ElseIf u.Contains("FLOA") OrElse u.Contains("REAL") OrElse u.Contains("DOUB") Then
            c.Kind = "F"c
        ElseIf u.StartsWith("DEC") OrElse u.StartsWith("NUMERIC") OrElse u.Contains("MONEY") Then
            c.Kind = "D"c : c.Scale = If(sc.Success, CInt(sc.Groups(1).Value), If(u.Contains("MONEY"), 4, 0))
        ElseIf u.Contains("DATE") OrElse u.Contains("TIME") Then
            c.Kind = "T"c
        ElseIf u.Contains("CHAR") OrElse u.Contains("CLOB") OrElse u = "NTEXT" OrElse u = "XML" Then
            c.Kind = "S"c
        ElseIf u.Contains("BINARY") OrElse u.Contains("IMAGE") OrElse u.Contains("BLOB") Then
            c.Kind = "X"c
        ElseIf u.Contains("UNIQUEIDENTIFIER") Then
            c.Kind = "G"c
        Else ' no usable declared type: the values decide
            Dim hasL = False, hasD = False, hasS = False, hasX = False, allDates = True, big = False
            For Each r In rows
                Dim v = r(i)
                If TypeOf v Is Long Then
                    hasL = True : If CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue Then big = True
                ElseIf TypeOf v Is Double Then
                    hasD = True
                ElseIf TypeOf v Is String Then
                    hasS = True : If Not DateText.IsMatch(CStr(v)) Then allDates = False
                ElseIf TypeOf v Is Byte() Then
                    hasX = True
                End If
            Next
            If hint >= 0 AndAlso Not hasS AndAlso Not hasX Then
                c.Kind = "D"c : c.Scale = hint
            ElseIf hasX Then
                c.Kind = "X"c
            ElseIf hasS Then
                c.Kind = If(allDates AndAlso Not hasL AndAlso Not hasD, "T"c, "S"c)
            ElseIf hasD OrElse floatHint Then
                c.Kind = "F"c
            ElseIf hasL Then
                c.Kind = If(big, "L"c, "I"c)
            ElseIf item IsNot Nothing AndAlso Regex.IsMatch(item, "^[( ]*(SUM|AVG|COUNT)\b", RegexOptions.IgnoreCase) Then
                c.Kind = "F"c ' all NULL: an aggregate over no rows
            Else
                c.Kind = "S"c
            End If
        End If
        If c.Kind = "S"c AndAlso rows.Any(Function(r) TypeOf r(i) Is String AndAlso CStr(r(i)).Length > 4000 OrElse TypeOf r(i) Is Byte()) Then c.Kind = "M"c
    End Sub

    Private Sub WriteResult(r As SqliteDataReader, sql As String, w As TdsWriter, doneTok As Integer)
        Dim n = r.FieldCount
        Dim sch = r.GetSchemaTable()
        Dim data As New List(Of Object())
        If Not FmtOnly Then
            While r.Read()
                Dim v(n - 1) As Object
                r.GetValues(v) : data.Add(v)
            End While
        End If
        Dim items = SelectItems(sql, n)
        Dim cols(n - 1) As Col
        For i = 0 To n - 1
            Dim sr = sch.Rows(i)
            Dim c As New Col With {.Name = r.GetName(i), .IsExpr = sr("IsExpression") Is Nothing OrElse Equals(sr("IsExpression"), True) OrElse IsDBNull(sr("BaseTableName"))}
            Dim decl As String = Nothing
            If Not c.IsExpr Then
                c.Table = CStr(sr("BaseTableName")) : c.Base = CStr(sr("BaseColumnName"))
                c.IsKey = Equals(sr("IsKey"), True) : c.Identity = Equals(sr("IsAutoIncrement"), True)
                decl = DeclOf(c.Table, c.Base)
            ElseIf items(i) IsNot Nothing AndAlso c.Name = items(i) Then
                c.Name = ""
            End If
            Classify(c, decl, data, i, items(i))
            cols(i) = c
        Next
        ' COLMETADATA
        w.B(&H81) : w.U16(n)
        For Each c In cols
            w.I32(0)
            w.U16(1 Or If(c.IsExpr OrElse c.Identity, 0, 8) Or If(c.Identity, &H10, 0))
            Select Case c.Kind
                Case "I"c : w.B(&H26) : w.B(4)
                Case "L"c : w.B(&H26) : w.B(8)
                Case "B"c : w.B(&H68) : w.B(1)
                Case "F"c : w.B(&H6D) : w.B(8)
                Case "D"c : w.B(&H6A) : w.B(17) : w.B(38) : w.B(c.Scale)
                Case "S"c : w.B(&HE7) : w.U16(8000) : w.Bytes(TdsSession.Collation)
                Case "M"c : w.B(&HE7) : w.U16(&HFFFF) : w.Bytes(TdsSession.Collation)
                Case "T"c : w.B(&H6F) : w.B(8)
                Case "X"c : w.B(&HA5) : w.U16(&HFFFF)
                Case "G"c : w.B(&H24) : w.B(16)
            End Select
            w.BVarchar(c.Name)
        Next
        If Browse Then WriteBrowseInfo(cols, w)
        For Each row In data
            w.B(&HD1)
            For i = 0 To n - 1 : WriteValue(w, cols(i), row(i)) : Next
        Next
        w.Done(doneTok, &H11, data.Count, &HC1)
    End Sub

    ''' <summary>TABNAME + COLINFO (browse mode, asked for by CommandBehavior.KeyInfo).</summary>
    Private Sub WriteBrowseInfo(cols As Col(), w As TdsWriter)
        Dim tables = cols.Where(Function(c) Not c.IsExpr).Select(Function(c) c.Table).Distinct(StringComparer.OrdinalIgnoreCase).ToList()
        Dim tn As New TdsWriter()
        For Each t In tables : tn.B(1) : tn.UsVarchar(t) : Next
        w.B(&HA4) : w.U16(CInt(tn.Buf.Length)) : w.Bytes(tn.Buf.ToArray())
        Dim ci As New TdsWriter()
        For i = 0 To cols.Length - 1
            Dim c = cols(i)
            ci.B(i + 1)
            If c.IsExpr Then
                ci.B(0) : ci.B(4)
            Else
                Dim diff = Not String.Equals(c.Name, c.Base, StringComparison.Ordinal)
                ci.B(tables.FindIndex(Function(t) t.Equals(c.Table, StringComparison.OrdinalIgnoreCase)) + 1)
                ci.B(If(c.IsKey, 8, 0) Or If(diff, &H20, 0))
                If diff Then ci.BVarchar(c.Base)
            End If
        Next
        w.B(&HA5) : w.U16(CInt(ci.Buf.Length)) : w.Bytes(ci.Buf.ToArray())
    End Sub

    Private Shared Sub WriteValue(w As TdsWriter, c As Col, v As Object)
        Dim isNull = v Is Nothing OrElse TypeOf v Is DBNull
        Try
            Select Case c.Kind
                Case "I"c, "L"c, "B"c, "F"c, "T"c, "G"c, "D"c
                    If Not isNull Then
                        Select Case c.Kind
                            Case "I"c : Dim x = CInt(ToNum(v)) : w.B(4) : w.I32(x)
                            Case "L"c : Dim x = CLng(ToNum(v)) : w.B(8) : w.I64(x)
                            Case "B"c : Dim x = ToNum(v) <> 0 : w.B(1) : w.B(If(x, 1, 0))
                            Case "F"c : Dim x = ToNum(v) : w.B(8) : w.Bytes(BitConverter.GetBytes(x))
                            Case "G"c : Dim x = Guid.Parse(v.ToString()) : w.B(16) : w.Bytes(x.ToByteArray())
                            Case "T"c
                                Dim d = ParseDate(v)
                                If Not d.HasValue OrElse d.Value.Year < 1753 Then w.B(0) : Return
                                Dim days = (d.Value.Date - New DateTime(1900, 1, 1)).Days
                                Dim ticks = CLng(Math.Round(d.Value.TimeOfDay.TotalMilliseconds * 0.3))
                                If ticks >= 25920000 Then ticks = 25919999
                                w.B(8) : w.I32(days) : w.I32(CInt(ticks))
                            Case "D"c
                                Dim x = Math.Round(CDec(If(TypeOf v Is Double, CDec(CDbl(v)), CDec(ToNum(v)))), c.Scale, MidpointRounding.AwayFromZero)
                                Dim mag = New System.Numerics.BigInteger(Math.Abs(x) * CDec(Math.Pow(10, c.Scale)))
                                Dim b = mag.ToByteArray()
                                Dim buf(15) As Byte
                                Array.Copy(b, buf, Math.Min(16, b.Length))
                                w.B(17) : w.B(If(x < 0, 0, 1)) : w.Bytes(buf)
                        End Select
                        Return
                    End If
                    w.B(0)
                Case "S"c
                    If isNull Then w.U16(&HFFFF) : Return
                    Dim b = Encoding.Unicode.GetBytes(AsText(v))
                    w.U16(b.Length) : w.Bytes(b)
                Case "M"c, "X"c
                    If isNull Then w.I64(-1) : Return
                    Dim b = If(TypeOf v Is Byte(), DirectCast(v, Byte()), If(c.Kind = "X"c, Encoding.UTF8.GetBytes(AsText(v)), Encoding.Unicode.GetBytes(AsText(v))))
                    w.I64(b.Length)
                    If b.Length > 0 Then w.I32(b.Length) : w.Bytes(b)
                    w.I32(0)
            End Select
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is InvalidCastException
            w.B(0) ' value that does not fit its column type reads as NULL
        End Try
    End Sub

    Private Shared Function AsText(v As Object) As String
        If TypeOf v Is Double Then Return CDbl(v).ToString("0.##############", Inv)
        If TypeOf v Is Byte() Then Return BitConverter.ToString(DirectCast(v, Byte())).Replace("-", "")
        Return System.Convert.ToString(v, Inv)
    End Function

    Private Shared Function ToNum(v As Object) As Double
        If TypeOf v Is Long OrElse TypeOf v Is Double Then Return CDbl(v)
        Dim s = v.ToString().Trim()
        If s.Equals("True", StringComparison.OrdinalIgnoreCase) Then Return 1
        If s.Equals("False", StringComparison.OrdinalIgnoreCase) Then Return 0
        Return Double.Parse(s, NumberStyles.Float, Inv)
    End Function

    ''' <summary>sys.tables / indexes / partitions / allocation_units / schemas as temp tables with row counts.</summary>
    Private Sub RefreshSys()
        Exec("DROP TABLE IF EXISTS temp.sys_tables; DROP TABLE IF EXISTS temp.sys_indexes; DROP TABLE IF EXISTS temp.sys_partitions; DROP TABLE IF EXISTS temp.sys_allocation_units; DROP TABLE IF EXISTS temp.sys_schemas;" &
             "CREATE TEMP TABLE sys_tables(name TEXT, object_id INT, schema_id INT, is_ms_shipped INT); CREATE TEMP TABLE sys_indexes(object_id INT, index_id INT);" &
             "CREATE TEMP TABLE sys_partitions(object_id INT, index_id INT, partition_id INT, rows INT); CREATE TEMP TABLE sys_allocation_units(container_id INT, total_pages INT);" &
             "CREATE TEMP TABLE sys_schemas(schema_id INT, name TEXT); INSERT INTO sys_schemas VALUES (1, 'dbo');")
        Dim id = 1000
        For Each t In UserTables()
            id += 1
            Dim cnt = CLng(Rows("SELECT COUNT(*) FROM """ & t & """")(0)(0))
            Using cmd = Conn.CreateCommand()
                cmd.CommandText = "INSERT INTO sys_tables VALUES (@t, @id, 1, 0); INSERT INTO sys_indexes VALUES (@id, 1); INSERT INTO sys_partitions VALUES (@id, 1, @id, @n); INSERT INTO sys_allocation_units VALUES (@id, @p)"
                cmd.Parameters.AddWithValue("@t", t) : cmd.Parameters.AddWithValue("@id", id)
                cmd.Parameters.AddWithValue("@n", cnt) : cmd.Parameters.AddWithValue("@p", 1 + cnt \ 40)
                cmd.ExecuteNonQuery()
            End Using
        Next
    End Sub
End Class
