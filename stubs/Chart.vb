' Stand-in for System.Windows.Forms.DataVisualization.Charting, whose Mono build throws
' NotImplementedException on ChartAreas.Add and draws nothing. Compiled in where the OS is not
' Windows; only the members that ChartMode.vb and Form1's designer use. The Chart draws its first
' area's axes, grid and labels and each series' bound points as a line in the series' colour.
Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum ChartDashStyle
        NotSet
        Dot
    End Enum

    Public Enum SeriesChartType
        FastLine
    End Enum

    Public Class Grid
        Public Property LineColor As Color = Color.Black
        Public Property LineDashStyle As ChartDashStyle
    End Class

    Public Class LabelStyle
        Public Property Interval As Double
    End Class

    Public Class Axis
        ' NaN: the range follows the bound points
        Public Property Minimum As Double = Double.NaN
        Public Property Maximum As Double = Double.NaN
        Public Property Interval As Double
        Public Property LineWidth As Integer = 1
        Public Property MajorGrid As New Grid
        Public Property LabelStyle As New LabelStyle
    End Class

    Public Class ChartArea3DStyle
        Public Property IsRightAngleAxes As Boolean
    End Class

    Public Class ChartArea
        Public Property AxisX As New Axis
        Public Property AxisY As New Axis
        Public Property Area3DStyle As New ChartArea3DStyle
    End Class

    Public Class DataPoint
        Public Property XValue As Double
        Public Property YValues As Double()
    End Class

    Public Class DataPointCollection
        Inherits ObjectModel.Collection(Of DataPoint)
        Friend Event Changed()

        ''' <summary>
        ''' Only the first y enumerable is bound, giving one y value per point, and any further ones
        ''' are ignored. The library's DataBindXY gives each point a y value from each of them.
        ''' </summary>
        Public Sub DataBindXY(ByVal xValue As IEnumerable, ByVal ParamArray yValues As IEnumerable())
            Clear()
            Dim y As IEnumerator = yValues(0).GetEnumerator()
            For Each x As Object In xValue
                y.MoveNext()
                Add(New DataPoint With {.XValue = CDbl(x), .YValues = {CDbl(y.Current)}})
            Next
            RaiseEvent Changed()
        End Sub
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartType As SeriesChartType
        Public Property BorderWidth As Integer = 1
        ''' <summary>
        ''' An unset colour draws black here, while the library leaves Series.Color empty and takes
        ''' the colour from the chart's palette.
        ''' </summary>
        Public Property Color As Color = Color.Black
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class SeriesCollection
        Inherits ObjectModel.Collection(Of Series)
        Private ReadOnly chart As Chart

        Friend Sub New(ByVal owner As Chart)
            chart = owner
        End Sub

        Default Public Overloads ReadOnly Property Item(ByVal name As String) As Series
            Get
                Return Me.First(Function(s) s.Name = name)
            End Get
        End Property

        Public Overloads Function Add(ByVal name As String) As Series
            Dim s As New Series With {.Name = name}
            Add(s)
            Return s
        End Function

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As Series)
            MyBase.InsertItem(index, item)
            AddHandler item.Points.Changed, AddressOf chart.Refresh
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Public ReadOnly Property ChartAreas As New ObjectModel.Collection(Of ChartArea)
        Public ReadOnly Property Series As SeriesCollection

        Public Sub New()
            Series = New SeriesCollection(Me)
            DoubleBuffered = True
            BackColor = Color.White
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ChartAreas.Count = 0 Then Return
            Dim points As DataPoint() = Series.SelectMany(Function(s) s.Points).ToArray()
            Dim plot As New Rectangle(40, 10, Width - 70, Height - 35)
            Dim x As Double() = Range(ChartAreas(0).AxisX, points.Select(Function(p) p.XValue))
            Dim y As Double() = Range(ChartAreas(0).AxisY, points.Select(Function(p) p.YValues(0)))
            Dim toX As Func(Of Double, Single) = Function(v) CSng(plot.Left + (v - x(0)) / (x(1) - x(0)) * plot.Width)
            Dim toY As Func(Of Double, Single) = Function(v) CSng(plot.Bottom - (v - y(0)) / (y(1) - y(0)) * plot.Height)

            With ChartAreas(0)
                Using grid As Pen = GridPen(.AxisX.MajorGrid)
                    For Each v As Double In Steps(.AxisX.Interval, x)
                        e.Graphics.DrawLine(grid, toX(v), plot.Top, toX(v), plot.Bottom)
                    Next
                End Using
                Using grid As Pen = GridPen(.AxisY.MajorGrid)
                    For Each v As Double In Steps(.AxisY.Interval, y)
                        e.Graphics.DrawLine(grid, plot.Left, toY(v), plot.Right, toY(v))
                    Next
                End Using
                Dim labelEnd As Single = 0  ' a label that would overlap the one before is left out
                For Each v As Double In Steps(.AxisX.LabelStyle.Interval, x)
                    Dim size As SizeF = e.Graphics.MeasureString(v.ToString(), Font)
                    If toX(v) - size.Width / 2 < labelEnd Then Continue For
                    e.Graphics.DrawString(v.ToString(), Font, Brushes.Black, toX(v) - size.Width / 2, plot.Bottom + 4)
                    labelEnd = toX(v) + size.Width / 2
                Next
                For Each v As Double In Steps(.AxisY.LabelStyle.Interval, y)
                    e.Graphics.DrawString(v.ToString(), Font, Brushes.Black, 2, toY(v) - 6)
                Next
                e.Graphics.DrawLine(New Pen(Color.Black, .AxisX.LineWidth), plot.Left, plot.Bottom, plot.Right, plot.Bottom)
                e.Graphics.DrawLine(New Pen(Color.Black, .AxisY.LineWidth), plot.Left, plot.Top, plot.Left, plot.Bottom)
            End With

            For Each s As Series In Series.Where(Function(line) line.Points.Count > 1)
                e.Graphics.DrawLines(New Pen(s.Color, s.BorderWidth),
                    s.Points.Select(Function(p) New PointF(toX(p.XValue), toY(p.YValues(0)))).ToArray())
            Next
        End Sub

        ' The axis' Minimum..Maximum; where unset, from 0 to the next interval past the bound values
        Private Shared Function Range(ByVal axis As Axis, ByVal values As IEnumerable(Of Double)) As Double()
            Dim low As Double = If(Double.IsNaN(axis.Minimum), Math.Min(0, values.DefaultIfEmpty(0).Min()), axis.Minimum)
            Dim high As Double = axis.Maximum
            If Double.IsNaN(high) Then
                high = values.DefaultIfEmpty(0).Max()
                If axis.Interval > 0 Then high = (Math.Floor(high / axis.Interval) + 1) * axis.Interval
            End If
            Return {low, If(high > low, high, low + 1)}
        End Function

        Private Shared Iterator Function Steps(ByVal interval As Double, ByVal range As Double()) As IEnumerable(Of Double)
            If interval <= 0 Then Return
            For v As Double = Math.Ceiling(range(0) / interval) * interval To range(1) Step interval
                Yield v
            Next
        End Function

        Private Shared Function GridPen(ByVal grid As Grid) As Pen
            Return New Pen(grid.LineColor) With {.DashStyle = If(grid.LineDashStyle = ChartDashStyle.Dot, Drawing2D.DashStyle.Dot, Drawing2D.DashStyle.Solid)}
        End Function
    End Class
End Namespace
