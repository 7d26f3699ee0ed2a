Imports Microsoft.Reporting.WinForms
Imports System.IO

''' <summary>
''' Shows and exports InvoiceReport.rdlc from the application folder, bound to the InvoiceHeader and
''' InvoiceDetails tables of an InvoiceDataSet.
''' </summary>
Public Class frmRDLCViewer

    ''' <summary>
    ''' Loads and displays a report
    ''' </summary>
    ''' <param name="ds">The invoice dataset</param>
    ''' <param name="parameters">Optional report parameters</param>
    Public Sub LoadReport(ds As InvoiceDataSet, Optional parameters As Dictionary(Of String, String) = Nothing)
        Try
            ' Set the report file path
            ReportViewer1.LocalReport.ReportPath = IO.Path.Combine(Application.StartupPath, "InvoiceReport.rdlc")

            ' Clear previous data sources
            ReportViewer1.LocalReport.DataSources.Clear()

            ' Add data sources
            Dim headerDataSource As New ReportDataSource("InvoiceHeader", ds.Tables("InvoiceHeader"))
            ' These names must match the dataset names declared in InvoiceReport.rdlc, or
            ' rendering fails for want of a data source.
            Dim detailsDataSource As New ReportDataSource("InvoiceDetails", ds.Tables("InvoiceDetails"))

            ReportViewer1.LocalReport.DataSources.Add(headerDataSource)
            ReportViewer1.LocalReport.DataSources.Add(detailsDataSource)

            ' Set parameters if provided
            If parameters IsNot Nothing Then
                ' Every key must name a parameter defined in the report, or SetParameters raises
                ' an error that the Catch below reports.
                Dim paramList As New List(Of ReportParameter)
                For Each param In parameters
                    paramList.Add(New ReportParameter(param.Key, param.Value))
                Next
                ReportViewer1.LocalReport.SetParameters(paramList)
            End If

            ' Refresh the viewer
            ReportViewer1.RefreshReport()
        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so the caller gets no sign that
            ' loading failed.
            MsgBox("Error loading report: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the form load event
    ''' </summary>
    Private Sub frmRDLCViewer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The report will be loaded via LoadReport method
        ReportViewer1.RefreshReport()
    End Sub

    ''' <summary>
    ''' Exports the report to PDF
    ''' </summary>
    Public Sub ExportToPDF(ds As InvoiceDataSet, parameters As Dictionary(Of String, String), filePath As String)
        ' All report setup is repeated here, so export does not depend on an earlier LoadReport
        ' call.
        Try
            ' Set the report file path
            ReportViewer1.LocalReport.ReportPath = IO.Path.Combine(Application.StartupPath, "InvoiceReport.rdlc")

            ' Clear previous data sources
            ReportViewer1.LocalReport.DataSources.Clear()

            ' Add data sources
            Dim headerDataSource As New ReportDataSource("InvoiceHeader", ds.Tables("InvoiceHeader"))
            Dim detailsDataSource As New ReportDataSource("InvoiceDetails", ds.Tables("InvoiceDetails"))

            ReportViewer1.LocalReport.DataSources.Add(headerDataSource)
            ReportViewer1.LocalReport.DataSources.Add(detailsDataSource)

            ' Set parameters if provided
            If parameters IsNot Nothing Then
                Dim paramList As New List(Of ReportParameter)
                For Each param In parameters
                    paramList.Add(New ReportParameter(param.Key, param.Value))
                Next
                ReportViewer1.LocalReport.SetParameters(paramList)
            End If

            ' Refresh the viewer
            ReportViewer1.RefreshReport()

            ' Export to PDF
            Dim mimeType As String = ""
            Dim encoding As String = ""
            Dim extension As String = ""
            Dim streamIds() As String = Nothing
            Dim warnings() As Warning = Nothing

            ' Render works on the LocalReport itself; the out arguments receive the MIME type,
            ' encoding, extension, stream ids and warnings, none of which are used.
            Dim pdfBytes As Byte() = ReportViewer1.LocalReport.Render(
                       "PDF", Nothing, mimeType, encoding, extension, streamIds, warnings)

            ' WriteAllBytes creates the file or overwrites an existing one.
            File.WriteAllBytes(filePath, pdfBytes)
        Catch ex As Exception
            MsgBox("Error exporting PDF: " & ex.Message)
        End Try
    End Sub
End Class
