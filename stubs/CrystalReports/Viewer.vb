' Stand-in for Crystal Reports, namespace CrystalDecisions.Windows.Forms: the viewer shows the report's content as text.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.Windows.Forms
    Public Enum ToolPanelViewType
        None = 0
    End Enum

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly _text As New System.Windows.Forms.TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = System.Windows.Forms.ScrollBars.Both, .Dock = System.Windows.Forms.DockStyle.Fill}
        Private _source As Object

        Public Sub New()
            Controls.Add(_text)
        End Sub

        Public Property ActiveViewIndex As Integer
        Public Property ToolPanelWidth As Integer
        Public Property ToolPanelView As ToolPanelViewType
        Public Property ParameterFieldInfo As ParameterFields

        ' Setting the source shows the report; values in ParameterFieldInfo are handed to it first.
        Public Property ReportSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                _source = value
                Dim doc = TryCast(value, ReportDocument)
                If doc IsNot Nothing AndAlso ParameterFieldInfo IsNot Nothing Then
                    For Each f In ParameterFieldInfo
                        If f.CurrentValues.Count > 0 Then doc.SetParameterValue(f.ParameterFieldName, DirectCast(f.CurrentValues(0), ParameterDiscreteValue).Value)
                    Next
                End If
                RefreshReport()
            End Set
        End Property

        Public Sub RefreshReport()
            Dim doc = TryCast(_source, ReportDocument)
            _text.Text = If(doc Is Nothing, "", String.Join(Environment.NewLine, doc.ContentLines()))
        End Sub
    End Class
End Namespace
