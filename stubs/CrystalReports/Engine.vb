' Stand-in for Crystal Reports, namespace CrystalDecisions.CrystalReports.Engine: a plain renderer.
' Load remembers the report file, parameter values and logons are stored, and an export (PDF to disk) or a
' print writes a simple PDF naming the report and its parameter values. It opens no database connection.
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class Section
        Public Property Name As String
    End Class

    Public Class ReportDefinition
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class DataDefinition
        ' The parameters the report knows: those given values so far (a placeholder .rpt declares none).
        Public ReadOnly Property ParameterFields As New ParameterFields
    End Class

    Public Class Table
        Public Property Name As String
        Public Property LogOnInfo As New TableLogOnInfo
        Public Sub ApplyLogOnInfo(logOnInfo As TableLogOnInfo)
            Me.LogOnInfo = logOnInfo
        End Sub
    End Class

    Public Class Tables
        Inherits List(Of Table)
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class PrintOptions
        Public Property PrinterDuplex As PrinterDuplex
    End Class

    Public Class ReportDocument
        Inherits ComponentModel.Component

        Private _path As String
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property DataDefinition As New DataDefinition
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property ExportOptions As New ExportOptions
        Public ReadOnly Property PrintOptions As New PrintOptions

        Public Sub Load(filename As String)
            filename = filename.Replace("\"c, IO.Path.DirectorySeparatorChar) ' the callers write Windows paths
            If Not IO.File.Exists(filename) Then Throw New IO.FileNotFoundException("Invalid report file path.", filename)
            _path = filename
        End Sub

        Public Sub SetParameterValue(name As String, val As Object)
            Dim f = DataDefinition.ParameterFields(name)
            If f Is Nothing Then
                f = New ParameterField With {.ParameterFieldName = name}
                DataDefinition.ParameterFields.Add(f)
            End If
            f.CurrentValues.Clear()
            f.CurrentValues.Add(New ParameterDiscreteValue With {.Value = val})
        End Sub

        Public Sub SetParameterValue(index As Integer, val As Object)
            If index < 0 OrElse index >= DataDefinition.ParameterFields.Count Then Throw New ArgumentOutOfRangeException(NameOf(index), "The report has no parameter at index " & index & ".")
            SetParameterValue(DataDefinition.ParameterFields(index).ParameterFieldName, val)
        End Sub

        Public Sub Export()
            If ExportOptions.ExportFormatType <> ExportFormatType.PortableDocFormat OrElse ExportOptions.ExportDestinationType <> ExportDestinationType.DiskFile Then
                Throw New NotSupportedException("This stand-in exports only PortableDocFormat to DiskFile.")
            End If
            Dim dest = TryCast(ExportOptions.DestinationOptions, DiskFileDestinationOptions)
            If dest Is Nothing OrElse String.IsNullOrEmpty(dest.DiskFileName) Then Throw New ArgumentException("No DiskFileName given for the export.")
            IO.File.WriteAllBytes(dest.DiskFileName, PdfText.Build(ContentLines()))
        End Sub

        ' There is no printer here: the pages that would print go to a PDF in the temp folder.
        Public Sub PrintToPrinter(nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            Dim file = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetFileNameWithoutExtension(If(_path, "report")) & "_print_" & Date.Now.ToString("yyyyMMddHHmmss") & ".pdf")
            Dim lines = ContentLines()
            lines.Add("Printed: " & nCopies & " copies, duplex " & PrintOptions.PrinterDuplex.ToString())
            IO.File.WriteAllBytes(file, PdfText.Build(lines))
        End Sub

        Public Function Clone() As Object
            Dim c = DirectCast(MemberwiseClone(), ReportDocument)
            Return c
        End Function

        Public Sub Close()
            _path = Nothing
        End Sub

        ' What the report shows: its file, parameter values and table logons.
        Friend Function ContentLines() As List(Of String)
            Dim res As New List(Of String) From {
                "Report: " & If(IO.Path.GetFileName(_path), Me.GetType().Name),
                "File: " & If(_path, "(none loaded)"),
                "Parameters:"}
            For Each f In DataDefinition.ParameterFields
                res.Add("  " & f.ParameterFieldName & " = " & String.Join(", ", f.CurrentValues.Select(Function(v) v.ToString())))
            Next
            For Each t In Database.Tables
                res.Add("Table " & t.Name & ": " & t.LogOnInfo.ConnectionInfo.ServerName & "/" & t.LogOnInfo.ConnectionInfo.DatabaseName)
            Next
            res.Add("Rows: none handed to the report (the stand-in reads no database).")
            Return res
        End Function
    End Class

    Public Class ReportClass
        Inherits ReportDocument
        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
    End Class
End Namespace
