' Stand-in for System.Windows.Forms.DataVisualization.Charting.Chart: a control that draws its
' visible chart areas stacked top to bottom, each with its legend row, axes (grid, labels, title),
' strip lines and its series as plain lines; series bound by XValueMember/YValueMembers take their
' points from the first table of DataSource when drawn; hovering a point raises GetToolTipText.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Public Class Chart
    Inherits Control
    Implements ISupportInitialize

    Private Const MARGIN_LEFT As Integer = 56
    Private Const MARGIN_RIGHT As Integer = 16
    Private Const MARGIN_TOP As Integer = 8
    Private Const MARGIN_BOTTOM As Integer = 40
    Private Const HIT_DISTANCE As Integer = 5

    Public ReadOnly Property ChartAreas As New ChartAreaCollection
    Public ReadOnly Property Legends As New LegendCollection
    Public ReadOnly Property Series As New SeriesCollection
    Public Property Palette As ChartColorPalette = ChartColorPalette.None

    Private dataSourceValue As Object
    Private initializing As Boolean
    Private ReadOnly toolTip As New ToolTip
    Private lastToolTip As String = ""
    ' Plot rectangle and axis ranges of each area as last drawn, for hit testing.
    Private ReadOnly plotted As New List(Of PlotInfo)

    Private Class PlotInfo
        Public Area As ChartArea
        Public Rect As Rectangle
        Public XMin, XMax, YMin, YMax As Double

        Public Function ToPoint(ByVal x As Double, ByVal y As Double) As PointF
            Return New PointF(CSng(Rect.Left + (x - XMin) / (XMax - XMin) * Rect.Width),
                              CSng(Rect.Bottom - (y - YMin) / (YMax - YMin) * Rect.Height))
        End Function
    End Class

    Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        BackColor = Color.White
    End Sub

    Public Property DataSource As Object
        Get
            Return dataSourceValue
        End Get
        Set(ByVal value As Object)
            dataSourceValue = value
            Invalidate()
        End Set
    End Property

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        initializing = True
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        initializing = False
        Invalidate()
    End Sub

    ''' <summary>Fills each bound series's points from the first table of DataSource.</summary>
    Public Sub DataBind()
        Dim table As DataTable = TryCast(dataSourceValue, DataTable)
        Dim ds As DataSet = TryCast(dataSourceValue, DataSet)
        If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then table = ds.Tables(0)
        If table Is Nothing Then Return
        For Each s As Series In Series
            If s.YValueMembers = "" Then Continue For
            s.Points.Clear()
            For i As Integer = 0 To table.Rows.Count - 1
                Dim row As DataRow = table.Rows(i)
                Dim y As Object = row(s.YValueMembers)
                Dim x As Object = If(s.XValueMember = "", CObj(i), row(s.XValueMember))
                If IsDBNull(y) OrElse IsDBNull(x) Then Continue For
                Dim p As New DataPoint
                p.SetValueXY(x, y)
                s.Points.Add(p)
            Next
        Next
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        plotted.Clear()
        If initializing Then Return
        DataBind()
        Dim areas As List(Of ChartArea) = ChartAreas.Where(Function(a) a.Visible).ToList()
        If areas.Count = 0 Then Return
        Dim g As Graphics = e.Graphics
        Dim h As Integer = ClientSize.Height \ areas.Count
        For i As Integer = 0 To areas.Count - 1
            drawArea(g, areas(i), New Rectangle(0, i * h, ClientSize.Width, h))
        Next
    End Sub

    Private Sub drawArea(ByVal g As Graphics, ByVal area As ChartArea, ByVal bounds As Rectangle)
        Dim inArea As List(Of Series) = Series.Where(Function(s) s.ChartArea = area.Name AndAlso s.ChartArea <> "").ToList()
        Dim top As Integer = bounds.Top + MARGIN_TOP
        For Each lg As Legend In Legends.Where(Function(l) l.DockedToChartArea = area.Name)
            top += drawLegend(g, lg, New Rectangle(bounds.Left + MARGIN_LEFT, top, bounds.Width - MARGIN_LEFT - MARGIN_RIGHT, 0))
        Next
        Dim rect As New Rectangle(bounds.Left + MARGIN_LEFT, top, bounds.Width - MARGIN_LEFT - MARGIN_RIGHT, bounds.Bottom - MARGIN_BOTTOM - top)
        If rect.Width < 10 OrElse rect.Height < 10 Then Return

        Dim info As New PlotInfo With {.Area = area, .Rect = rect}
        Dim xs As IEnumerable(Of Double) = inArea.SelectMany(Function(s) s.Points.Select(Function(p) p.XValue))
        Dim ys As IEnumerable(Of Double) = inArea.SelectMany(Function(s) s.Points.Select(Function(p) p.YValues(0)))
        rangeOf(area.AxisX, xs, info.XMin, info.XMax)
        rangeOf(area.AxisY, ys, info.YMin, info.YMax)
        plotted.Add(info)

        If Not area.BackColor.IsEmpty Then
            Using b As New SolidBrush(area.BackColor)
                g.FillRectangle(b, rect)
            End Using
        End If
        Dim oldClip As Region = g.Clip
        g.SetClip(rect)
        drawGrid(g, info, area.AxisX, True)
        drawGrid(g, info, area.AxisY, False)
        drawStrips(g, info, area.AxisX, True)
        drawStrips(g, info, area.AxisY, False)
        For Each s As Series In inArea
            If s.Points.Count < 2 Then Continue For
            Using pen As New Pen(If(s.Color.IsEmpty, Color.Black, s.Color), s.BorderWidth)
                If s.BorderDashStyle = ChartDashStyle.Dash Then pen.DashStyle = DashStyle.Dash
                g.DrawLines(pen, s.Points.Select(Function(p) info.ToPoint(p.XValue, p.YValues(0))).ToArray())
            End Using
        Next
        g.Clip = oldClip
        drawAxis(g, info, area.AxisX, True)
        drawAxis(g, info, area.AxisY, False)
    End Sub

    ''' <summary>Draws the legend's entries in one row; returns the height used.</summary>
    Private Function drawLegend(ByVal g As Graphics, ByVal lg As Legend, ByVal row As Rectangle) As Integer
        Dim entries As List(Of Series) = Series.Where(Function(s) s.Legend = lg.Name AndAlso s.IsVisibleInLegend).ToList()
        If entries.Count = 0 Then Return 0
        Dim f As Font = If(lg.Font, Font)
        Dim height As Integer = f.Height + 4
        Dim x As Integer = row.Left + 4
        For Each s As Series In entries
            Using pen As New Pen(If(s.Color.IsEmpty, Color.Black, s.Color), 2)
                g.DrawLine(pen, x, row.Top + height \ 2, x + 16, row.Top + height \ 2)
            End Using
            g.DrawString(s.LegendText, f, Brushes.Black, x + 20, row.Top + 2)
            x += 28 + CInt(g.MeasureString(s.LegendText, f).Width)
        Next
        If Not lg.BorderColor.IsEmpty Then
            Using pen As New Pen(lg.BorderColor)
                g.DrawRectangle(pen, row.Left, row.Top, x - row.Left, height)
            End Using
        End If
        Return height + 4
    End Function

    Private Shared Sub rangeOf(ByVal axis As Axis, ByVal values As IEnumerable(Of Double), ByRef min As Double, ByRef max As Double)
        min = If(Double.IsNaN(axis.Minimum), If(values.Any(), values.Min(), 0), axis.Minimum)
        max = If(Double.IsNaN(axis.Maximum), If(values.Any(), values.Max(), 1), axis.Maximum)
        If max <= min Then max = min + 1
    End Sub

    Private Shared Function intervalOf(ByVal axis As Axis, ByVal min As Double, ByVal max As Double) As Double
        Return If(axis.Interval > 0, axis.Interval, (max - min) / 5)
    End Function

    Private Sub drawStrips(ByVal g As Graphics, ByVal info As PlotInfo, ByVal axis As Axis, ByVal isX As Boolean)
        Dim max As Double = If(isX, info.XMax, info.YMax)
        For Each sl As StripLine In axis.StripLines
            Dim color As Color = If(sl.BackColor.IsEmpty, Color.Gray, sl.BackColor)
            Dim v As Double = sl.IntervalOffset
            Do While v <= max
                Dim a As PointF = If(isX, info.ToPoint(v, info.YMax), info.ToPoint(info.XMin, v + sl.StripWidth))
                Dim b As PointF = If(isX, info.ToPoint(v + sl.StripWidth, info.YMin), info.ToPoint(info.XMax, v))
                Using br As New SolidBrush(color)
                    g.FillRectangle(br, a.X, a.Y, Math.Max(1.0F, b.X - a.X), Math.Max(1.0F, b.Y - a.Y))
                End Using
                If sl.Interval <= 0 Then Exit Do
                v += sl.Interval
            Loop
        Next
    End Sub

    Private Sub drawGrid(ByVal g As Graphics, ByVal info As PlotInfo, ByVal axis As Axis, ByVal isX As Boolean)
        If axis.Enabled = AxisEnabled.False OrElse Not axis.MajorGrid.Enabled Then Return
        Dim min As Double = If(isX, info.XMin, info.YMin)
        Dim max As Double = If(isX, info.XMax, info.YMax)
        Using pen As New Pen(axis.MajorGrid.LineColor)
            For Each v As Double In ticks(min, max, intervalOf(axis, min, max), axis.IntervalOffset)
                Dim p As PointF = If(isX, info.ToPoint(v, info.YMin), info.ToPoint(info.XMin, v))
                If isX Then g.DrawLine(pen, p.X, info.Rect.Top, p.X, info.Rect.Bottom) Else g.DrawLine(pen, info.Rect.Left, p.Y, info.Rect.Right, p.Y)
            Next
        End Using
    End Sub

    Private Sub drawAxis(ByVal g As Graphics, ByVal info As PlotInfo, ByVal axis As Axis, ByVal isX As Boolean)
        If axis.Enabled = AxisEnabled.False Then Return
        Dim rect As Rectangle = info.Rect
        Dim min As Double = If(isX, info.XMin, info.YMin)
        Dim max As Double = If(isX, info.XMax, info.YMax)
        Using pen As New Pen(axis.LineColor)
            If isX Then g.DrawLine(pen, rect.Left, rect.Bottom, rect.Right, rect.Bottom) Else g.DrawLine(pen, rect.Left, rect.Top, rect.Left, rect.Bottom)
        End Using
        Dim interval As Double = If(axis.LabelStyle.Interval > 0, axis.LabelStyle.Interval, intervalOf(axis, min, max))
        For Each v As Double In ticks(min, max, interval, axis.LabelStyle.IntervalOffset)
            Dim text As String = v.ToString()
            Dim size As SizeF = g.MeasureString(text, Font)
            Dim p As PointF = If(isX, info.ToPoint(v, info.YMin), info.ToPoint(info.XMin, v))
            If isX Then
                g.DrawString(text, Font, Brushes.Black, p.X - size.Width / 2, rect.Bottom + 2)
            Else
                g.DrawString(text, Font, Brushes.Black, rect.Left - size.Width - 2, p.Y - size.Height / 2)
            End If
        Next
        If axis.Title = "" Then Return
        Dim titleSize As SizeF = g.MeasureString(axis.Title, Font)
        If isX Then
            g.DrawString(axis.Title, Font, Brushes.Black, rect.Left + (rect.Width - titleSize.Width) / 2, rect.Bottom + Font.Height + 4)
        ElseIf axis.TextOrientation = TextOrientation.Stacked Then
            Dim stacked As String = String.Join(vbLf, axis.Title.ToCharArray())
            g.DrawString(stacked, Font, Brushes.Black, 2, rect.Top + (rect.Height - g.MeasureString(stacked, Font).Height) / 2)
        Else
            Dim state As GraphicsState = g.Save()
            g.TranslateTransform(2, rect.Top + (rect.Height + titleSize.Width) / 2)
            g.RotateTransform(-90)
            g.DrawString(axis.Title, Font, Brushes.Black, 0, 0)
            g.Restore(state)
        End If
    End Sub

    ''' <summary>Values from min + offset to max every interval.</summary>
    Private Shared Iterator Function ticks(ByVal min As Double, ByVal max As Double, ByVal interval As Double, ByVal offset As Double) As IEnumerable(Of Double)
        If interval <= 0 Then Return
        Dim v As Double = min + offset
        Do While v <= max + interval / 1000
            Yield v
            v += interval
        Loop
    End Function

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        Dim result As HitTestResult = HitTest(e.X, e.Y)
        Dim args As New ToolTipEventArgs(e.X, e.Y, "", result)
        RaiseEvent GetToolTipText(Me, args)
        If args.Text = lastToolTip Then Return
        lastToolTip = args.Text
        If args.Text = "" Then toolTip.Hide(Me) Else toolTip.Show(args.Text, Me, e.X + 12, e.Y + 12)
    End Sub

    ''' <summary>The data point drawn within a few pixels of (x, y), else a result of type Nothing.</summary>
    Public Function HitTest(ByVal x As Integer, ByVal y As Integer) As HitTestResult
        For Each info As PlotInfo In plotted
            If Not info.Rect.Contains(x, y) Then Continue For
            For Each s As Series In Series.Where(Function(sr) sr.ChartArea = info.Area.Name)
                For i As Integer = 0 To s.Points.Count - 1
                    Dim p As PointF = info.ToPoint(s.Points(i).XValue, s.Points(i).YValues(0))
                    If Math.Abs(p.X - x) <= HIT_DISTANCE AndAlso Math.Abs(p.Y - y) <= HIT_DISTANCE Then
                        Return New HitTestResult With {.ChartElementType = ChartElementType.DataPoint, .Series = s, .PointIndex = i}
                    End If
                Next
            Next
        Next
        Return New HitTestResult
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then toolTip.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
