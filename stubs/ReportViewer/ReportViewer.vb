' Stand-in for the RDLC ReportViewer (Microsoft.Reporting.WinForms): a plain renderer. LocalReport remembers the
' report path, data sources and parameters; Render("PDF") returns a simple PDF naming the report, its parameter
' values and the rows of each data source; the viewer control shows the same content as text.
Namespace Microsoft.Reporting.WinForms
    Public Class ReportDataSource
        Public Sub New(name As String, dataSourceValue As Object)
            Me.Name = name
            Value = dataSourceValue
        End Sub
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class ReportParameter
        Public Sub New(name As String, value As String)
            Me.Name = name
            Values.Add(value)
        End Sub
        Public Property Name As String
        Public ReadOnly Property Values As New Specialized.StringCollection
    End Class

    Public Class Warning
        Public Property Message As String
    End Class

    Public Class LocalReport
        Private ReadOnly _params As New List(Of ReportParameter)
        Public Property ReportPath As String
        Public ReadOnly Property DataSources As New Collections.ObjectModel.Collection(Of ReportDataSource)

        Public Sub SetParameters(parameters As IEnumerable(Of ReportParameter))
            For Each p In parameters
                _params.RemoveAll(Function(q) q.Name = p.Name)
                _params.Add(p)
            Next
        End Sub

        Public Function Render(format As String, deviceInfo As String, ByRef mimeType As String, ByRef encoding As String,
                               ByRef fileNameExtension As String, ByRef streams As String(), ByRef warnings As Warning()) As Byte()
            If Not String.Equals(format, "PDF", StringComparison.OrdinalIgnoreCase) Then Throw New NotSupportedException("This stand-in renders only PDF.")
            Dim bytes = PdfText.Build(ContentLines())
            mimeType = "application/pdf" : encoding = "" : fileNameExtension = "pdf"
            streams = New String() {} : warnings = New Warning() {}
            Return bytes
        End Function

        ' The report's content: its file, parameter values and the rows of each data source.
        Friend Function ContentLines() As List(Of String)
            If String.IsNullOrEmpty(ReportPath) Then Throw New InvalidOperationException("The report definition for report 'Report' has not been specified.")
            If Not IO.File.Exists(ReportPath) Then Throw New IO.FileNotFoundException("The report definition file was not found.", ReportPath)
            Dim res As New List(Of String) From {"Report: " & IO.Path.GetFileName(ReportPath), "File: " & ReportPath, "Parameters:"}
            For Each p In _params
                res.Add("  " & p.Name & " = " & String.Join(", ", p.Values.Cast(Of String)()))
            Next
            For Each ds In DataSources
                Dim t = TryCast(ds.Value, Data.DataTable)
                res.Add("Data source " & ds.Name & ": " & If(t Is Nothing, "no table", t.Rows.Count & " rows"))
                If t IsNot Nothing Then res.AddRange(PdfText.TableLines(t))
            Next
            Return res
        End Function
    End Class

    Public Class ReportViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly _text As New System.Windows.Forms.TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = System.Windows.Forms.ScrollBars.Both, .Dock = System.Windows.Forms.DockStyle.Fill}

        Public Sub New()
            Controls.Add(_text)
        End Sub

        Public ReadOnly Property LocalReport As New LocalReport

        ' Shows the report as text; with no report set it stays empty, a failing one shows its error.
        Public Sub RefreshReport()
            If String.IsNullOrEmpty(LocalReport.ReportPath) Then _text.Text = "" : Return
            Try
                _text.Text = String.Join(Environment.NewLine, LocalReport.ContentLines())
            Catch ex As Exception
                _text.Text = "An error occurred during local report processing." & Environment.NewLine & ex.Message
            End Try
        End Sub
    End Class
End Namespace
