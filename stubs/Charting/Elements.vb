' Stand-in for System.Windows.Forms.DataVisualization.Charting (Mono's is a stub whose ChartAreas.Add throws):
' the chart elements TelroTro sets. The Chart control in Chart.vb draws them simply.
Imports System.Drawing

Namespace System.Windows.Forms.DataVisualization.Charting
    Public Enum SeriesChartType
        Line = 3
        Bar = 7
        Column = 10
        Pie = 17
    End Enum
    Public Enum MarkerStyle
        None = 0
        Square = 1
        Circle = 2
    End Enum
    Public Enum ChartColorPalette
        None = 0
        BrightPastel = 2
        Pastel = 5
    End Enum
    Public Enum Docking
        Top = 0
        Right = 1
        Bottom = 2
        Left = 3
    End Enum
    Public Enum IntervalAutoMode
        FixedCount = 0
        VariableCount = 1
    End Enum
    Public Enum ChartDashStyle
        NotSet = 0
        Dash = 1
        Solid = 5
    End Enum
    Public Enum GradientStyle
        None = 0
        LeftRight = 1
    End Enum

    ' A collection whose changes repaint the owning chart; elements can be found by name.
    Public Class ChartNamedElement
        Public Property Name As String = ""
        Friend Chart As Chart
    End Class

    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits Collections.ObjectModel.Collection(Of T)
        Friend Owner As Chart
        Default Public Overloads ReadOnly Property Item(name As String) As T
            Get
                Dim found = Me.FirstOrDefault(Function(e) e.Name = name)
                If found Is Nothing Then Throw New ArgumentException("A chart element with the name '" & name & "' could not be found.")
                Return found
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            item.Chart = Owner
            Changed()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Changed()
        End Sub
        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
    End Class
    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
    End Class
    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
    End Class
    Public Class TitleCollection
        Inherits ChartNamedElementCollection(Of Title)
        Public Overloads Function Add(text As String) As Title
            Dim t As New Title(text)
            Add(t)
            Return t
        End Function
    End Class

    Public Class LabelStyle
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Black
    End Class
    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class
    Public Class TickMark
        Public Property LineColor As Color = Color.Black
    End Class
    Public Class ChartArea3DStyle
        Public Property Enable3D As Boolean
    End Class

    Public Class Axis
        Public Property Title As String = ""
        Public Property TitleFont As Font
        Public Property TitleForeColor As Color = Color.Black
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public Property LineColor As Color = Color.Black
        Public Property Interval As Double
        Public Property IntervalAutoMode As IntervalAutoMode
        Public Property IsReversed As Boolean
        Public Property Maximum As Double = Double.NaN
        Public Property Minimum As Double = Double.NaN
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Sub New()
        End Sub
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
        Public Property BackColor As Color = Color.Empty
        Public Property ShadowColor As Color
        Public ReadOnly Property Area3DStyle As New ChartArea3DStyle
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Sub New()
        End Sub
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public Property Docking As Docking = Docking.Right
        Public Property Font As Font
        Public Property Enabled As Boolean = True
    End Class

    Public Class Title
        Inherits ChartNamedElement
        Public Sub New()
        End Sub
        Public Sub New(text As String)
            Me.Text = text
        End Sub
        Public Property Text As String = ""
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Black
        Public Property Alignment As ContentAlignment = ContentAlignment.MiddleCenter
    End Class

    Public Class SmartLabelStyle
        Public Property Enabled As Boolean = True
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double() = {0}
        Public Property AxisLabel As String = ""
        Public Property Color As Color = Color.Empty
        Public Property BackSecondaryColor As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property BorderColor As Color
        Public Property BorderWidth As Integer = 1
        Public Property Label As String = ""
        Public Property LegendText As String = ""
        Public Property LabelForeColor As Color = Color.Empty
    End Class

    Public Class DataPointCollection
        Inherits Collections.ObjectModel.Collection(Of DataPoint)
        Friend Series As Series

        Public Overloads Function Add(ParamArray y As Double()) As DataPoint
            Dim p As New DataPoint With {.XValue = Count + 1, .YValues = y}
            Add(p)
            Return p
        End Function

        ' A text x value becomes the point's axis label; the points are then placed in order.
        Public Function AddXY(xValue As Object, ParamArray yValue As Object()) As Integer
            Dim p As New DataPoint With {.YValues = yValue.Select(Function(v) Convert.ToDouble(v)).ToArray()}
            If TypeOf xValue Is String Then
                p.AxisLabel = CStr(xValue) : p.XValue = Count + 1
            Else
                p.XValue = Convert.ToDouble(xValue)
            End If
            Add(p)
            Return Count - 1
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            If Series?.Chart IsNot Nothing Then Series.Chart.Invalidate()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Series?.Chart IsNot Nothing Then Series.Chart.Invalidate()
        End Sub
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Private ReadOnly _custom As New Dictionary(Of String, String)
        Public Sub New()
            Points.Series = Me
        End Sub
        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property ChartType As SeriesChartType = SeriesChartType.Column
        Public ReadOnly Property Points As New DataPointCollection
        Public Property IsValueShownAsLabel As Boolean
        Public Property XValueMember As String = ""
        Public Property YValueMembers As String = ""
        Public Property BorderWidth As Integer = 1
        Public Property BorderColor As Color = Color.Empty
        Public Property MarkerStyle As MarkerStyle
        Public Property MarkerSize As Integer = 5
        Public Property Palette As ChartColorPalette
        Public Property Label As String = ""
        Public Property LabelFormat As String = ""
        Public Property Font As Font
        Public Property LabelForeColor As Color = Color.Black
        Public ReadOnly Property SmartLabelStyle As New SmartLabelStyle
        Public Property ToolTip As String = ""

        ' Custom properties such as "PointWidth" or "BarLabelStyle".
        Default Public Property Item(name As String) As String
            Get
                Dim v As String = Nothing
                _custom.TryGetValue(name, v)
                Return v
            End Get
            Set(value As String)
                _custom(name) = value
            End Set
        End Property
    End Class
End Namespace
