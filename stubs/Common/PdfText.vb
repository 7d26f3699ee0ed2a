' Stand-in helper shared by the Crystal Reports and RDLC stand-ins: writes a plain PDF (Helvetica text lines, A4 pages).
Friend Module PdfText
    Friend Function Build(lines As IEnumerable(Of String)) As Byte()
        Const PerPage As Integer = 60
        ' Long lines are wrapped at 100 characters; characters outside Latin-1 become "?".
        Dim all As New List(Of String)
        For Each l In lines
            Dim s = New String((If(l, "")).Select(Function(ch) If(AscW(ch) < 32 OrElse AscW(ch) > 255, "?"c, ch)).ToArray())
            Do
                all.Add(s.Substring(0, Math.Min(100, s.Length)))
                s = s.Substring(Math.Min(100, s.Length))
            Loop While s.Length > 0
        Next
        Dim pages = Math.Max(1, (all.Count + PerPage - 1) \ PerPage)
        Dim objs As New List(Of String) From {
            "<< /Type /Catalog /Pages 2 0 R >>",
            "<< /Type /Pages /Kids [" & String.Join(" ", Enumerable.Range(0, pages).Select(Function(p) (4 + 2 * p) & " 0 R")) & "] /Count " & pages & " >>",
            "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"}
        For p = 0 To pages - 1
            Dim sb As New Text.StringBuilder("BT /F1 10 Tf 12 TL 40 800 Td" & vbLf)
            For Each l In all.Skip(p * PerPage).Take(PerPage)
                sb.Append("(" & l.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)") & ") Tj T*" & vbLf)
            Next
            sb.Append("ET")
            objs.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 3 0 R >> >> /Contents " & (5 + 2 * p) & " 0 R >>")
            objs.Add("<< /Length " & sb.Length & " >>" & vbLf & "stream" & vbLf & sb.ToString() & vbLf & "endstream")
        Next
        Dim doc As New Text.StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i = 0 To objs.Count - 1
            offsets.Add(doc.Length)
            doc.Append((i + 1) & " 0 obj" & vbLf & objs(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref = doc.Length
        doc.Append("xref" & vbLf & "0 " & (objs.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
        For Each o In offsets
            doc.Append(o.ToString("D10") & " 00000 n " & vbLf)
        Next
        doc.Append("trailer" & vbLf & "<< /Size " & (objs.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        Return Text.Encoding.GetEncoding("ISO-8859-1").GetBytes(doc.ToString())
    End Function

    ' The rows of a data table as text lines: the column names, then each row's first columns.
    Friend Function TableLines(t As Data.DataTable, Optional maxCols As Integer = 8) As IEnumerable(Of String)
        Dim cols = t.Columns.Cast(Of Data.DataColumn)().Take(maxCols).ToList()
        Dim res As New List(Of String) From {"  " & String.Join(" | ", cols.Select(Function(c) c.ColumnName))}
        For Each r As Data.DataRow In t.Rows
            res.Add("  " & String.Join(" | ", cols.Select(Function(c) Convert.ToString(r(c)))))
        Next
        Return res
    End Function
End Module
