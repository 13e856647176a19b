' Stand-in for the element types of System.Windows.Forms.DataVisualization.Charting (chart areas,
' axes, strip lines, legends, series, data points, their collections and enums), holding only the
' members 006's uctMaintenance sets and reads. Chart.vb draws them.
Imports System.Collections.ObjectModel

Public Enum GradientStyle
    None
    LeftRight
    TopBottom
End Enum

Public Enum Docking
    Top
    Right
    Bottom
    Left
End Enum

Public Enum ChartColorPalette
    None
End Enum

Public Enum AxisEnabled
    Auto
    [True]
    [False]
End Enum

Public Enum TextOrientation
    Auto
    Stacked
End Enum

Public Enum SeriesChartType
    Line
End Enum

Public Enum ChartDashStyle
    NotSet
    Dash
    Solid
End Enum

Public Enum ChartElementType
    [Nothing]
    DataPoint
End Enum

''' <summary>Base of the elements a collection finds by name.</summary>
Public MustInherit Class ChartNamedElement
    Public Property Name As String = ""
End Class

''' <summary>Elements found by index or by name, as the chart's collections are.</summary>
Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
    Inherits Collection(Of T)

    Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
        Get
            For Each element As T In Me
                If element.Name = name Then Return element
            Next
            Throw New ArgumentException(String.Format("A chart element with the name '{0}' could not be found in the '{1}'.", name, Me.GetType().Name))
        End Get
    End Property

    ''' <summary>True when no element of the collection has this name.</summary>
    Public Function IsUniqueName(ByVal name As String) As Boolean
        Return Not Me.Any(Function(element) element.Name = name)
    End Function
End Class

Public Class ChartAreaCollection
    Inherits ChartNamedElementCollection(Of ChartArea)
End Class

Public Class LegendCollection
    Inherits ChartNamedElementCollection(Of Legend)
End Class

Public Class SeriesCollection
    Inherits ChartNamedElementCollection(Of Series)

    Public Overloads Function Add(ByVal name As String) As Series
        If Not IsUniqueName(name) Then
            Throw New ArgumentException(String.Format("A chart element with the name '{0}' already exists in the 'SeriesCollection'.", name))
        End If
        Dim s As New Series With {.Name = name}
        Add(s)
        Return s
    End Function
End Class

Public Class ChartArea
    Inherits ChartNamedElement

    Public ReadOnly Property AxisX As New Axis
    Public ReadOnly Property AxisY As New Axis
    Public Property BackColor As Color = Color.Empty
    Public Property BackGradientStyle As GradientStyle = GradientStyle.None
    Public Property Visible As Boolean = True
End Class

Public Class Grid
    Public Property Enabled As Boolean = True
    Public Property LineColor As Color = Color.Black
End Class

Public Class LabelStyle
    ''' <summary>0 means the axis's own interval.</summary>
    Public Property Interval As Double
    Public Property IntervalOffset As Double
End Class

Public Class Axis
    ''' <summary>NaN: taken from the data.</summary>
    Public Property Minimum As Double = Double.NaN
    Public Property Maximum As Double = Double.NaN
    ''' <summary>0: a fifth of the range.</summary>
    Public Property Interval As Double
    Public Property IntervalOffset As Double
    Public Property IsLabelAutoFit As Boolean = True
    Public Property LineColor As Color = Color.Black
    Public Property Title As String = ""
    Public Property Enabled As AxisEnabled = AxisEnabled.Auto
    Public Property TextOrientation As TextOrientation = TextOrientation.Auto
    Public ReadOnly Property MajorGrid As New Grid
    Public ReadOnly Property MinorGrid As New Grid With {.Enabled = False}
    Public ReadOnly Property LabelStyle As New LabelStyle
    Public ReadOnly Property StripLines As New Collection(Of StripLine)
End Class

''' <summary>A band across the plot: StripWidth wide from IntervalOffset, repeated every Interval (0: once).</summary>
Public Class StripLine
    Public Property StripWidth As Double
    Public Property Interval As Double
    Public Property IntervalOffset As Double
    Public Property BackColor As Color = Color.Empty
    Public Property BackSecondaryColor As Color = Color.Empty
    Public Property BackGradientStyle As GradientStyle = GradientStyle.None
End Class

Public Class Legend
    Inherits ChartNamedElement

    Public Property BackColor As Color = Color.Empty
    Public Property BorderColor As Color = Color.Empty
    Public Property DockedToChartArea As String = ""
    Public Property Docking As Docking = Docking.Right
    Public Property Font As Font
    Public Property IsDockedInsideChartArea As Boolean = True
    Public Property IsTextAutoFit As Boolean = True
End Class

Public Class DataPoint
    Public Property XValue As Double
    Public Property YValues As Double() = {0.0}

    Public Sub SetValueXY(ByVal xValue As Object, ByVal ParamArray yValue As Object())
        Me.XValue = Convert.ToDouble(xValue)
        Me.YValues = yValue.Select(Function(v) Convert.ToDouble(v)).ToArray()
    End Sub
End Class

Public Class DataPointCollection
    Inherits Collection(Of DataPoint)
End Class

Public Class Series
    Inherits ChartNamedElement

    Public Property ChartType As SeriesChartType = SeriesChartType.Line
    ''' <summary>Column of the chart's DataSource giving X; empty: the row index.</summary>
    Public Property XValueMember As String = ""
    ''' <summary>Column of the chart's DataSource giving Y; empty: the series is not bound.</summary>
    Public Property YValueMembers As String = ""
    Public Property Color As Color = Color.Empty
    Public Property BorderWidth As Integer = 1
    Public Property BorderDashStyle As ChartDashStyle = ChartDashStyle.Solid
    ''' <summary>Name of the area it is drawn in; empty: not drawn.</summary>
    Public Property ChartArea As String = ""
    Public Property Legend As String = ""
    Public Property LegendText As String = ""
    Public Property IsVisibleInLegend As Boolean = True
    Public ReadOnly Property Points As New DataPointCollection
End Class

Public Class HitTestResult
    Public Property ChartElementType As ChartElementType = ChartElementType.Nothing
    Public Property Series As Series
    Public Property PointIndex As Integer = -1
End Class

Public Class ToolTipEventArgs
    Inherits EventArgs

    Public ReadOnly Property X As Integer
    Public ReadOnly Property Y As Integer
    Public ReadOnly Property HitTestResult As HitTestResult
    Public Property Text As String = ""

    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal text As String, ByVal result As HitTestResult)
        Me.X = x
        Me.Y = y
        Me.Text = text
        Me.HitTestResult = result
    End Sub
End Class
