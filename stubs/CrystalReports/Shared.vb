' Stand-in for Crystal Reports, namespaces CrystalDecisions.Shared and CrystalDecisions.ReportSource: the types TelroTro uses.
Namespace CrystalDecisions.Shared
    Public Enum ExportFormatType
        NoFormat = 0
        PortableDocFormat = 5
    End Enum

    Public Enum ExportDestinationType
        NoDestination = 0
        DiskFile = 1
    End Enum

    Public Enum PrinterDuplex
        [Default] = 0
        Simplex = 1
    End Enum

    Public Class ExportOptions
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
        Public Property DestinationOptions As Object
        Public Property FormatOptions As Object
    End Class

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class PdfRtfWordFormatOptions
    End Class

    Public Class ConnectionInfo
        Public Property ServerName As String
        Public Property DatabaseName As String
        Public Property UserID As String
        Public Property Password As String
    End Class

    Public Class TableLogOnInfo
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Interface IParameterField
        ReadOnly Property Name As String
    End Interface

    Public Class ParameterValue
    End Class

    Public Class ParameterDiscreteValue
        Inherits ParameterValue
        Public Property Value As Object
        Public Overrides Function ToString() As String
            Return Convert.ToString(Value)
        End Function
    End Class

    Public Class ParameterValues
        Inherits List(Of ParameterValue)
    End Class

    Public Class ParameterField
        Implements IParameterField
        Public Property ParameterFieldName As String
        Public Property CurrentValues As New ParameterValues
        Public ReadOnly Property Name As String Implements IParameterField.Name
            Get
                Return ParameterFieldName
            End Get
        End Property
    End Class

    Public Class ParameterFields
        Inherits List(Of ParameterField)
        ''' <summary>The field of that name (case-insensitive), or Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(name As String) As ParameterField
            Get
                Return Me.FirstOrDefault(Function(f) String.Equals(f.ParameterFieldName, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
    End Class

    Public Class RequestContext
    End Class
End Namespace

Namespace CrystalDecisions.ReportSource
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public NotInheritable Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class
End Namespace
