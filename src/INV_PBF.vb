' Ties a Crystal Reports report class to the embedded report file INV_PBF.rpt and gives typed
' access to its first five sections. The three overridden properties return fixed values, and
' their setters ignore whatever is assigned, so callers cannot repoint the report. Each SectionN
' property reads the loaded ReportDefinition's section at index N-1 and is hidden from the
' property grid and from designer serialization.
Imports System.ComponentModel

Public Class INV_PBF
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Public Overrides Property ResourceName() As String
        Get
            ' The setter below discards the value, so this name stays fixed for the life of the
            ' object.
            Return "INV_PBF.rpt"
        End Get
        Set(ByVal value As String)
            '機能停止
        End Set
    End Property


    Public Overrides Property NewGenerator() As Boolean
        Get
            ' Always reports true, since the setter below ignores assignment.
            Return True
        End Get
        Set
            '機能停止
        End Set
    End Property


    Public Overrides Property FullResourceName() As String
        Get
            ' The report's resource name qualified with the TelroTro prefix; it is fixed in the
            ' same way as ResourceName.
            Return "TelroTro.INV_PBF.rpt"
        End Get
        Set(ByVal value As String)
            '機能停止
        End Set
    End Property

    <Browsable(False) _
     , DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            ' Section indexes are zero-based, so Section1 maps to index 0 and Section5 to index 4;
            ' a report with fewer sections makes the higher properties throw.
            Return Me.ReportDefinition.Sections(0)
        End Get
    End Property

    <Browsable(False) _
     , DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(1)
        End Get
    End Property

    <Browsable(False) _
     , DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(2)
        End Get
    End Property

    <Browsable(False) _
     , DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(3)
        End Get
    End Property

    <Browsable(False) _
     , DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
        Get
            Return Me.ReportDefinition.Sections(4)
        End Get
    End Property

End Class
