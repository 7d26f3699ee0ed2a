' Stand-in for System.Windows.Forms.DataVisualization.Charting.Chart: binds series to a data source and draws
' them simply in OnPaint (bars, columns, lines, a pie) with titles, a legend and axis labels.
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting
    Public Class Chart
        Inherits Control
        Implements Global.System.ComponentModel.ISupportInitialize

        Private _dataSource As Object
        Private _needBind As Boolean
        Private Shared ReadOnly BrightPastel As Color() = {Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10), Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105), Color.FromArgb(255, 227, 130), Color.FromArgb(18, 156, 221)}
        Private Shared ReadOnly Pastel As Color() = {Color.SkyBlue, Color.LimeGreen, Color.MediumOrchid, Color.LightCoral, Color.SteelBlue, Color.YellowGreen, Color.Turquoise, Color.HotPink, Color.Khaki, Color.Tan}

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            ChartAreas.Owner = Me : Legends.Owner = Me : Series.Owner = Me : Titles.Owner = Me
            BackColor = Color.White
        End Sub

        Public ReadOnly Property ChartAreas As New ChartAreaCollection
        Public ReadOnly Property Legends As New LegendCollection
        Public ReadOnly Property Series As New SeriesCollection
        Public ReadOnly Property Titles As New TitleCollection
        Public Property Palette As ChartColorPalette = ChartColorPalette.BrightPastel
        Public Property BorderlineColor As Color

        ' Like the real chart, a data source not bound by DataBind is bound before the next paint.
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value : _needBind = True : Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements Global.System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements Global.System.ComponentModel.ISupportInitialize.EndInit
            Invalidate()
        End Sub

        ' Each series with XValueMember/YValueMembers gets one point per row of the data source.
        Public Sub DataBind()
            _needBind = False
            Dim rows As IEnumerable = Nothing
            If TypeOf _dataSource Is DataSet Then rows = DirectCast(_dataSource, DataSet).Tables(0).DefaultView
            If TypeOf _dataSource Is DataTable Then rows = DirectCast(_dataSource, DataTable).DefaultView
            If rows Is Nothing Then rows = TryCast(_dataSource, IEnumerable)
            If rows Is Nothing Then Return
            For Each s In Series.Where(Function(x) x.YValueMembers <> "")
                s.Points.Clear()
                For Each item In rows
                    Dim ys = s.YValueMembers.Split(","c).Select(Function(m) Field(item, m.Trim())).Select(Function(v) CObj(If(IsDBNull(v) OrElse v Is Nothing, 0.0, Convert.ToDouble(v)))).ToArray()
                    Dim x = If(s.XValueMember = "", Nothing, Field(item, s.XValueMember))
                    If x Is Nothing OrElse IsDBNull(x) Then s.Points.Add(ys.Cast(Of Double).ToArray()) Else s.Points.AddXY(If(TypeOf x Is String OrElse TypeOf x Is Date, x.ToString(), x), ys)
                Next
            Next
        End Sub

        Private Shared Function Field(item As Object, name As String) As Object
            Dim prop = Global.System.ComponentModel.TypeDescriptor.GetProperties(item).Find(name, True)
            If prop Is Nothing Then Throw New ArgumentException("Column '" & name & "' was not found in the data source.")
            Return prop.GetValue(item)
        End Function

        Private Function PaletteColor(i As Integer) As Color
            Dim pal = If(Palette = ChartColorPalette.Pastel, Pastel, BrightPastel)
            Return pal(i Mod pal.Length)
        End Function

        Private Shared Function PointLabel(s As Series, p As DataPoint) As String
            Dim y = p.YValues(0)
            Dim txt = If(p.Label <> "", p.Label, If(s.Label <> "", s.Label, If(s.IsValueShownAsLabel, If(s.LabelFormat <> "", String.Format(s.LabelFormat, y), y.ToString()), Nothing)))
            Return txt?.Replace("#VALY", y.ToString()).Replace("#VALX", If(p.AxisLabel <> "", p.AxisLabel, p.XValue.ToString()))
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If _needBind Then DataBind()
            Dim g = e.Graphics
            g.Clear(BackColor)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Dim center As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            Dim r As New RectangleF(5, 5, Width - 10, Height - 10)
            For Each t In Titles
                Dim f = If(t.Font, Font)
                Dim h = g.MeasureString(t.Text, f, CInt(r.Width)).Height + 2
                g.DrawString(t.Text, f, New SolidBrush(t.ForeColor), New RectangleF(r.X, r.Y, r.Width, h), center)
                r.Y += h : r.Height -= h
            Next
            If ChartAreas.Count = 0 Then Return
            Dim area = ChartAreas(0)
            Dim shown = Series.Where(Function(s) s.Points.Count > 0).ToList()
            If shown.Count = 0 Then Return
            Dim isPie = shown(0).ChartType = SeriesChartType.Pie

            ' Legend: the pie's points, or else the series, in a column at the right.
            Dim leg = Legends.FirstOrDefault(Function(l) l.Enabled)
            If leg IsNot Nothing Then
                Dim items = If(isPie, shown(0).Points.Select(Function(p, i) Tuple.Create(If(p.LegendText <> "", p.LegendText, p.AxisLabel), If(p.Color.IsEmpty, PaletteColor(i), p.Color))).ToList(),
                                      shown.Select(Function(s, i) Tuple.Create(s.Name, PaletteColor(i))).ToList())
                Dim lf = If(leg.Font, Font)
                Dim w = items.Max(Function(it) g.MeasureString(it.Item1, lf).Width) + 24
                Dim y = r.Y + 10
                For Each it In items
                    g.FillRectangle(New SolidBrush(it.Item2), r.Right - w, y + 2, 12, 10)
                    g.DrawString(it.Item1, lf, Brushes.Black, r.Right - w + 16, y)
                    y += lf.Height + 2
                Next
                r.Width -= w + 5
            End If
            If area.BackColor <> Color.Empty Then g.FillRectangle(New SolidBrush(area.BackColor), r)

            If isPie Then
                Dim s = shown(0)
                Dim total = s.Points.Sum(Function(p) Math.Max(0, p.YValues(0)))
                Dim d = Math.Min(r.Width, r.Height) - 20
                If d < 10 OrElse total <= 0 Then Return
                Dim pie As New RectangleF(r.X + (r.Width - d) / 2, r.Y + (r.Height - d) / 2, d, d)
                Dim start = -90.0F
                For i = 0 To s.Points.Count - 1
                    Dim p = s.Points(i)
                    Dim sweep = CSng(360 * Math.Max(0, p.YValues(0)) / total)
                    g.FillPie(New SolidBrush(If(p.Color.IsEmpty, PaletteColor(i), p.Color)), pie.X, pie.Y, pie.Width, pie.Height, start, sweep)
                    Dim lbl = PointLabel(s, p)
                    If lbl IsNot Nothing Then
                        Dim a = (start + sweep / 2) * Math.PI / 180
                        g.DrawString(lbl, If(s.Font, Font), Brushes.Black, New PointF(CSng(pie.X + d / 2 + Math.Cos(a) * d / 3), CSng(pie.Y + d / 2 + Math.Sin(a) * d / 3)), center)
                    End If
                    start += sweep
                Next
                Return
            End If

            ' Bars (horizontal), columns and lines: categories along the X axis, values along Y.
            Dim horiz = shown(0).ChartType = SeriesChartType.Bar
            Dim n = shown.Max(Function(s) s.Points.Count)
            Dim cats = Enumerable.Range(0, n).Select(Function(i) shown.Where(Function(s) s.Points.Count > i).Select(Function(s) If(s.Points(i).AxisLabel <> "", s.Points(i).AxisLabel, s.Points(i).XValue.ToString())).First()).ToList()
            Dim vals = shown.SelectMany(Function(s) s.Points.Select(Function(p) p.YValues(0))).ToList()
            Dim lo = If(Double.IsNaN(area.AxisY.Minimum), Math.Min(0, vals.Min()), area.AxisY.Minimum)
            Dim hi = If(Double.IsNaN(area.AxisY.Maximum), Math.Max(vals.Max() * 1.1, lo + 1), area.AxisY.Maximum)
            Dim xf = If(area.AxisX.LabelStyle.Font, Font), yf = If(area.AxisY.LabelStyle.Font, Font)
            Dim catW = cats.Max(Function(c) g.MeasureString(c, xf).Width)
            Dim titleH = If(area.AxisY.Title <> "", yf.Height + 4, 0)
            Dim pr = If(horiz, New RectangleF(r.X + catW + 8, r.Y + titleH, r.Width - catW - 16, r.Height - titleH - 2 * xf.Height - 10),
                               New RectangleF(r.X + 50, r.Y + titleH, r.Width - 60, r.Height - titleH - 2 * xf.Height - 10))
            If pr.Width < 10 OrElse pr.Height < 10 Then Return
            Dim vpos = Function(v As Double) CSng(If(horiz, pr.Left + (v - lo) / (hi - lo) * pr.Width, pr.Bottom - (v - lo) / (hi - lo) * pr.Height))
            Dim band = If(horiz, pr.Height, pr.Width) / n
            Dim cpos = Function(i As Integer) If(horiz, pr.Top, pr.Left) + If(horiz Xor area.AxisX.IsReversed, n - 1 - i, i) * band

            If area.AxisY.Title <> "" Then g.DrawString(area.AxisY.Title, If(area.AxisY.TitleFont, Font), New SolidBrush(area.AxisY.TitleForeColor), r.X, r.Y)
            If area.AxisX.Title <> "" Then g.DrawString(area.AxisX.Title, If(area.AxisX.TitleFont, Font), New SolidBrush(area.AxisX.TitleForeColor), New RectangleF(r.X, r.Bottom - xf.Height - 4, r.Width, xf.Height + 4), center)
            For j = 0 To 5
                Dim v = lo + (hi - lo) * j / 5, q = vpos(v)
                If area.AxisY.MajorGrid.Enabled Then
                    Dim pen As New Pen(area.AxisY.MajorGrid.LineColor) With {.DashStyle = If(area.AxisY.MajorGrid.LineDashStyle = ChartDashStyle.Dash, Drawing2D.DashStyle.Dash, Drawing2D.DashStyle.Solid)}
                    If horiz Then g.DrawLine(pen, q, pr.Top, q, pr.Bottom) Else g.DrawLine(pen, pr.Left, q, pr.Right, q)
                End If
                Dim txt = v.ToString("0.##")
                If horiz Then g.DrawString(txt, yf, Brushes.Black, New PointF(q, pr.Bottom + yf.Height / 2 + 2), center) Else g.DrawString(txt, yf, Brushes.Black, New RectangleF(r.X, q - yf.Height, 46, 2 * yf.Height), New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center})
            Next
            For i = 0 To n - 1
                Dim c = cpos(i) + band / 2
                If horiz Then g.DrawString(cats(i), xf, New SolidBrush(area.AxisX.LabelStyle.ForeColor), New RectangleF(r.X, c - xf.Height, catW + 4, 2 * xf.Height), New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}) _
                Else g.DrawString(cats(i), xf, New SolidBrush(area.AxisX.LabelStyle.ForeColor), New RectangleF(c - band / 2, pr.Bottom + 2, band, xf.Height * 2), center)
            Next
            g.DrawLine(New Pen(area.AxisX.LineColor), pr.Left, pr.Bottom, pr.Right, pr.Bottom)
            g.DrawLine(New Pen(area.AxisY.LineColor), pr.Left, pr.Top, pr.Left, pr.Bottom)

            Dim barSeries = shown.Where(Function(s) s.ChartType <> SeriesChartType.Line).ToList()
            Dim base = vpos(Math.Max(lo, Math.Min(0, hi)))
            For Each si In Enumerable.Range(0, shown.Count).OrderBy(Function(i) shown(i).ChartType = SeriesChartType.Line)
                Dim s = shown(si)
                Dim color = PaletteColor(si)
                Dim lf = If(s.Font, Font)
                Dim lb As New SolidBrush(s.LabelForeColor)
                If s.ChartType = SeriesChartType.Line Then
                    Dim pts = s.Points.Select(Function(p, i) If(horiz, New PointF(vpos(p.YValues(0)), cpos(i) + band / 2), New PointF(cpos(i) + band / 2, vpos(p.YValues(0))))).ToArray()
                    If pts.Length > 1 Then g.DrawLines(New Pen(color, s.BorderWidth), pts)
                    For i = 0 To pts.Length - 1
                        If s.MarkerStyle <> MarkerStyle.None Then g.FillEllipse(New SolidBrush(color), CSng(pts(i).X - s.MarkerSize / 2), CSng(pts(i).Y - s.MarkerSize / 2), CSng(s.MarkerSize), CSng(s.MarkerSize))
                        Dim lbl = PointLabel(s, s.Points(i))
                        If lbl IsNot Nothing Then g.DrawString(lbl, lf, lb, New PointF(pts(i).X, pts(i).Y - lf.Height), center)
                    Next
                    Continue For
                End If
                Dim pw As Double = 0.8
                If s("PointWidth") IsNot Nothing Then Double.TryParse(s("PointWidth"), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, pw)
                Dim k = barSeries.IndexOf(s), m = barSeries.Count
                Dim thick = CSng(band * pw / m)
                For i = 0 To s.Points.Count - 1
                    Dim p = s.Points(i)
                    Dim a = cpos(i) + CSng(band * (1 - pw) / 2) + k * thick, v = vpos(p.YValues(0))
                    Dim rect = If(horiz, New RectangleF(Math.Min(base, v), a, Math.Abs(v - base), thick), New RectangleF(a, Math.Min(base, v), thick, Math.Abs(v - base)))
                    g.FillRectangle(New SolidBrush(If(p.Color.IsEmpty, color, p.Color)), rect)
                    Dim lbl = PointLabel(s, p)
                    If lbl Is Nothing Then Continue For
                    Dim pb = If(p.LabelForeColor.IsEmpty, lb, New SolidBrush(p.LabelForeColor))
                    If horiz Then g.DrawString(lbl, lf, pb, rect.Right + 2, rect.Top + (thick - lf.Height) / 2) Else g.DrawString(lbl, lf, pb, New PointF(rect.Left + thick / 2, rect.Top - lf.Height / 2 - 2), center)
                Next
            Next
        End Sub
    End Class
End Namespace
