' Stand-in for the framework's Chart control (System.Windows.Forms.DataVisualization.Charting), with
' the members 006 calls (uctMaintenance's luminance chart): chart areas with their axes, grids and
' strip lines, line series bound to a DataSet (XValueMember / YValueMembers) or given points,
' legends docked above their area, and the GetToolTipText event for the point under the mouse.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum AxisEnabled
        Auto
        [True]
        [False]
    End Enum
    Public Enum SeriesChartType
        Point
        FastPoint
        Bubble
        Line
    End Enum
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
    Public Enum TextOrientation
        Auto
        Horizontal
        Rotated90
        Rotated270
        Stacked
    End Enum
    Public Enum ChartDashStyle
        NotSet
        Dash
        DashDot
        DashDotDot
        Dot
        Solid
    End Enum
    Public Enum ChartColorPalette
        None
        Bright
    End Enum
    Public Enum ChartElementType
        [Nothing]
        DataPoint = 16
    End Enum

    ''' <summary>Elements kept by name; the default item is found by name or by index.</summary>
    Public Class ChartNamedElementCollection(Of T As ChartNamedElement)
        Inherits ObjectModel.Collection(Of T)
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As T
            Get
                Dim found As T = Me.FirstOrDefault(Function(e) e.Name = name)
                If found Is Nothing Then Throw New ArgumentException("A chart element with the name '" & name & "' could not be found in the '" & GetType(T).Name & "Collection'.")
                Return found
            End Get
        End Property
        Public Function IsUniqueName(ByVal name As String) As Boolean
            Return Not Me.Any(Function(e) e.Name = name)
        End Function
    End Class

    Public MustInherit Class ChartNamedElement
        Public Property Name As String = ""
    End Class

    Public Class ChartAreaCollection
        Inherits ChartNamedElementCollection(Of ChartArea)
    End Class
    Public Class LegendCollection
        Inherits ChartNamedElementCollection(Of Legend)
    End Class
    Public Class SeriesCollection
        Inherits ChartNamedElementCollection(Of Series)
        Friend chart As Chart
        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series With {.Name = name}
            If chart.ChartAreas.Count > 0 Then s.ChartArea = chart.ChartAreas(0).Name
            If chart.Legends.Count > 0 Then s.Legend = chart.Legends(0).Name
            Add(s)
            Return s
        End Function
    End Class

    Public Class ChartArea
        Inherits ChartNamedElement
        Public Property Visible As Boolean = True
        Public Property BackColor As Color = Color.Empty
        Public Property BackGradientStyle As GradientStyle
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineColor As Color = Color.Black
    End Class

    Public Class LabelStyle
        Public Property Interval As Double
        Public Property IntervalOffset As Double
    End Class

    Public Class StripLine
        Public Property StripWidth As Double
        Public Property Interval As Double
        Public Property IntervalOffset As Double
        Public Property BackColor As Color = Color.Empty
        Public Property BackSecondaryColor As Color = Color.Empty
        Public Property BackGradientStyle As GradientStyle
    End Class

    Public Class Axis
        Public Property Enabled As AxisEnabled = AxisEnabled.Auto
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property IntervalOffset As Double
        Public Property IsLabelAutoFit As Boolean = True
        Public Property LineColor As Color = Color.Black
        Public Property Title As String = ""
        Public Property TextOrientation As TextOrientation
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MinorGrid As New Grid With {.Enabled = False}
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property StripLines As New List(Of StripLine)
    End Class

    Public Class Legend
        Inherits ChartNamedElement
        Public Property BackColor As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property DockedToChartArea As String = ""
        Public Property Docking As Docking = Docking.Right
        Public Property Font As Font = New Font(FontFamily.GenericSansSerif, 8.0!)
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
        Inherits ObjectModel.Collection(Of DataPoint)
    End Class

    Public Class Series
        Inherits ChartNamedElement
        Public Property ChartType As SeriesChartType = SeriesChartType.Line
        Public Property XValueMember As String = ""
        Public Property YValueMembers As String = ""
        Public Property Color As Color = Color.Empty
        Public Property BorderWidth As Integer = 1
        Public Property BorderDashStyle As ChartDashStyle = ChartDashStyle.Solid
        Public Property ChartArea As String = ""
        Public Property Legend As String = ""
        Public Property LegendText As String = ""
        Public Property IsVisibleInLegend As Boolean = True
        Public ReadOnly Property Points As New DataPointCollection
        Friend bound As Boolean
    End Class

    Public Class HitTestResult
        Public Property ChartElementType As ChartElementType
        Public Property PointIndex As Integer = -1
        Public Property Series As Series
    End Class

    Public Class ToolTipEventArgs
        Inherits EventArgs
        Public Property HitTestResult As HitTestResult
        Public Property Text As String = ""
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New ChartAreaCollection
        Public ReadOnly Property Legends As New LegendCollection
        Public ReadOnly Property Series As New SeriesCollection With {.chart = Me}
        Public Property Palette As ChartColorPalette = ChartColorPalette.Bright
        Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)

        Private _dataSource As Object
        Private ReadOnly tip As New ToolTip
        Private tipText As String = ""
        ' Where each series was drawn, for the tool tip.
        Private ReadOnly drawn As New List(Of Tuple(Of Series, Integer, PointF))

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        ''' <summary>The bound data; series with XValueMember / YValueMembers take their points from its first table when drawn.</summary>
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(ByVal value As Object)
                _dataSource = value
                For Each s As Series In Series
                    s.bound = False
                Next
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout()
            Invalidate()
        End Sub

        Private Sub bind(ByVal s As Series)
            Dim table As DataTable = If(TypeOf _dataSource Is DataSet, If(CType(_dataSource, DataSet).Tables.Count > 0, CType(_dataSource, DataSet).Tables(0), Nothing), TryCast(_dataSource, DataTable))
            If s.bound OrElse table Is Nothing OrElse s.YValueMembers = "" Then Return
            s.Points.Clear()
            For i As Integer = 0 To table.Rows.Count - 1
                Dim row As DataRow = table.Rows(i)
                Dim p As New DataPoint
                p.SetValueXY(If(s.XValueMember = "", CObj(i + 1), row(s.XValueMember)), s.YValueMembers.Split(","c).Select(Function(m) row(m.Trim())).ToArray())
                s.Points.Add(p)
            Next
            s.bound = True
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            drawn.Clear()
            Dim areas As List(Of ChartArea) = ChartAreas.Where(Function(a) a.Visible).ToList()
            If areas.Count = 0 Then Return
            For Each s As Series In Series
                bind(s)
            Next
            Dim g As Graphics = e.Graphics
            Dim h As Single = CSng(ClientSize.Height / areas.Count)
            For i As Integer = 0 To areas.Count - 1
                drawArea(g, areas(i), New RectangleF(0, i * h, ClientSize.Width, h))
            Next
        End Sub

        Private Sub drawArea(ByVal g As Graphics, ByVal area As ChartArea, ByVal bounds As RectangleF)
            Dim series As List(Of Series) = Me.Series.Where(Function(s) s.ChartArea = area.Name).ToList()
            ' Legends docked to this area, in a row above it.
            Dim top As Single = bounds.Top + 4
            For Each lg As Legend In Legends.Where(Function(l) l.DockedToChartArea = area.Name OrElse (l.DockedToChartArea = "" AndAlso area Is ChartAreas.FirstOrDefault(Function(a) a.Visible)))
                Dim items As List(Of Series) = series.Where(Function(s) s.IsVisibleInLegend AndAlso If(s.Legend, "") = lg.Name).ToList()
                If items.Count = 0 Then Continue For
                Dim x As Single = bounds.Left + 60
                For Each s As Series In items
                    Using pen As New Pen(colorOf(s), 2)
                        g.DrawLine(pen, x, top + lg.Font.Height / 2.0F, x + 20, top + lg.Font.Height / 2.0F)
                    End Using
                    Dim text As String = If(s.LegendText = "", s.Name, s.LegendText)
                    g.DrawString(text, lg.Font, Brushes.Black, x + 24, top)
                    x += 34 + g.MeasureString(text, lg.Font).Width
                Next
                top += lg.Font.Height + 4
            Next
            Dim plot As New RectangleF(bounds.Left + 60, top + 4, Math.Max(bounds.Width - 80, 10), Math.Max(bounds.Bottom - top - 50, 10))
            Dim pts As IEnumerable(Of DataPoint) = series.SelectMany(Function(s) s.Points)
            Dim xr As Double() = range(area.AxisX, pts.Select(Function(p) p.XValue))
            Dim yr As Double() = range(area.AxisY, pts.SelectMany(Function(p) p.YValues))
            Dim toX = Function(v As Double) CSng(plot.Left + (v - xr(0)) / (xr(1) - xr(0)) * plot.Width)
            Dim toY = Function(v As Double) CSng(plot.Bottom - (v - yr(0)) / (yr(1) - yr(0)) * plot.Height)

            If area.BackColor <> Color.Empty Then
                Using b As Brush = backBrush(plot, area.BackColor, Color.White, area.BackGradientStyle)
                    g.FillRectangle(b, plot)
                End Using
            End If
            ' Strip lines: one band at IntervalOffset (Interval 0) or one every Interval.
            For Each axis As Axis In {area.AxisX, area.AxisY}
                Dim r As Double() = If(axis Is area.AxisX, xr, yr)
                For Each sl As StripLine In axis.StripLines
                    Dim v As Double = sl.IntervalOffset
                    If sl.Interval > 0 Then v = r(0) + ((sl.IntervalOffset - r(0)) Mod sl.Interval + sl.Interval) Mod sl.Interval
                    Do While v <= r(1)
                        Dim band As RectangleF = If(axis Is area.AxisX,
                            RectangleF.FromLTRB(toX(v), plot.Top, Math.Max(toX(v + sl.StripWidth), toX(v) + 1), plot.Bottom),
                            RectangleF.FromLTRB(plot.Left, Math.Min(toY(v + sl.StripWidth), toY(v) - 1), plot.Right, toY(v)))
                        band.Intersect(plot)
                        If band.Width > 0 AndAlso band.Height > 0 Then
                            Using b As Brush = backBrush(band, sl.BackColor, sl.BackSecondaryColor, sl.BackGradientStyle)
                                g.FillRectangle(b, band)
                            End Using
                        End If
                        If sl.Interval <= 0 Then Exit Do
                        v += sl.Interval
                    Loop
                Next
            Next
            ' Grid, labels and titles of the axes that are not switched off.
            Using font As New Font(Font.FontFamily, 8.0!)
                If area.AxisX.Enabled <> AxisEnabled.False Then
                    For Each v As Double In ticks(area.AxisX, xr)
                        If area.AxisX.MajorGrid.Enabled Then g.DrawLine(New Pen(area.AxisX.MajorGrid.LineColor), toX(v), plot.Top, toX(v), plot.Bottom)
                        g.DrawString(v.ToString(), font, Brushes.Black, toX(v) - g.MeasureString(v.ToString(), font).Width / 2, plot.Bottom + 2)
                    Next
                    g.DrawString(area.AxisX.Title, font, Brushes.Black, plot.Left + (plot.Width - g.MeasureString(area.AxisX.Title, font).Width) / 2, plot.Bottom + 18)
                End If
                If area.AxisY.Enabled <> AxisEnabled.False Then
                    For Each v As Double In ticks(area.AxisY, yr)
                        If area.AxisY.MajorGrid.Enabled Then g.DrawLine(New Pen(area.AxisY.MajorGrid.LineColor), plot.Left, toY(v), plot.Right, toY(v))
                        g.DrawString(v.ToString(), font, Brushes.Black, plot.Left - 4 - g.MeasureString(v.ToString(), font).Width, toY(v) - font.Height / 2.0F)
                    Next
                    Using fmt As New StringFormat(StringFormatFlags.DirectionVertical)
                        g.DrawString(area.AxisY.Title, font, Brushes.Black, bounds.Left + 2, plot.Top + (plot.Height - g.MeasureString(area.AxisY.Title, font).Width) / 2, fmt)
                    End Using
                End If
                g.DrawLine(New Pen(area.AxisX.LineColor), plot.Left, plot.Bottom, plot.Right, plot.Bottom)
                g.DrawLine(New Pen(area.AxisY.LineColor), plot.Left, plot.Top, plot.Left, plot.Bottom)
            End Using
            ' The series, clipped to the plot.
            Dim clip As Region = g.Clip
            g.SetClip(plot)
            For Each s As Series In series
                Dim line As PointF() = s.Points.Select(Function(p) New PointF(toX(p.XValue), toY(p.YValues(0)))).ToArray()
                For i As Integer = 0 To line.Length - 1
                    drawn.Add(Tuple.Create(s, i, line(i)))
                Next
                Using pen As New Pen(colorOf(s), s.BorderWidth)
                    If s.BorderDashStyle = ChartDashStyle.Dash Then pen.DashStyle = DashStyle.Dash
                    If s.BorderDashStyle = ChartDashStyle.Dot Then pen.DashStyle = DashStyle.Dot
                    If s.ChartType = SeriesChartType.Line AndAlso line.Length > 1 Then
                        g.DrawLines(pen, line)
                    Else
                        For Each p As PointF In line
                            g.FillEllipse(New SolidBrush(pen.Color), p.X - 2, p.Y - 2, 4, 4)
                        Next
                    End If
                End Using
            Next
            g.Clip = clip
        End Sub

        Private Function colorOf(ByVal s As Series) As Color
            Return If(s.Color = Color.Empty, {Color.SteelBlue, Color.OrangeRed, Color.SeaGreen, Color.Goldenrod}(Math.Max(Series.IndexOf(s), 0) Mod 4), s.Color)
        End Function

        ' Minimum and maximum of an axis: its own, else those of the data.
        Private Shared Function range(ByVal axis As Axis, ByVal values As IEnumerable(Of Double)) As Double()
            Dim lo As Double = If(Double.IsNaN(axis.Minimum), If(values.Any(), values.Min(), 0), axis.Minimum)
            Dim hi As Double = If(Double.IsNaN(axis.Maximum), If(values.Any(), values.Max(), 1), axis.Maximum)
            If hi <= lo Then hi = lo + 1
            Return {lo, hi}
        End Function

        Private Shared Function ticks(ByVal axis As Axis, ByVal r As Double()) As List(Of Double)
            Dim interval As Double = If(axis.LabelStyle.Interval > 0, axis.LabelStyle.Interval, If(axis.Interval > 0, axis.Interval, (r(1) - r(0)) / 5))
            Dim offset As Double = If(axis.LabelStyle.Interval > 0, axis.LabelStyle.IntervalOffset, axis.IntervalOffset)
            Dim list As New List(Of Double)
            Dim v As Double = r(0) + offset
            Do While v <= r(1) + 0.000001 AndAlso list.Count < 200
                list.Add(Math.Round(v, 6))
                v += interval
            Loop
            Return list
        End Function

        Private Shared Function backBrush(ByVal r As RectangleF, ByVal c1 As Color, ByVal c2 As Color, ByVal style As GradientStyle) As Brush
            If style = GradientStyle.None OrElse c2 = Color.Empty Then Return New SolidBrush(c1)
            Return New LinearGradientBrush(r, c1, c2, If(style = GradientStyle.LeftRight, LinearGradientMode.Horizontal, LinearGradientMode.Vertical))
        End Function

        ' The data point within 5 pixels of the mouse gets the tool tip the handler of GetToolTipText gives.
        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hit As New HitTestResult
            Dim near = drawn.Where(Function(d) Math.Abs(d.Item3.X - e.X) <= 5 AndAlso Math.Abs(d.Item3.Y - e.Y) <= 5).
                OrderBy(Function(d) Math.Abs(d.Item3.X - e.X) + Math.Abs(d.Item3.Y - e.Y)).FirstOrDefault()
            If near IsNot Nothing Then
                hit.ChartElementType = ChartElementType.DataPoint
                hit.Series = near.Item1
                hit.PointIndex = near.Item2
            End If
            Dim args As New ToolTipEventArgs With {.HitTestResult = hit}
            RaiseEvent GetToolTipText(Me, args)
            If args.Text <> tipText Then
                tipText = args.Text
                tip.SetToolTip(Me, tipText)
            End If
        End Sub
    End Class

End Namespace
