' Working replacement for the framework's chart control, whose Chart.BeginInit throws under Mono.
' Only the members that Form1 and its designer use: line series drawn against the Y axis with
' its value labels, title, tick marks and grid lines.
Namespace System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
    End Enum

    Public Enum ChartDashStyle
        Solid
        Dot
    End Enum

    Public Class LabelStyle
        Public Property Enabled As Boolean = True
    End Class

    Public Class Grid
        Public Property Enabled As Boolean = True
        Public Property LineDashStyle As ChartDashStyle = ChartDashStyle.Solid
    End Class

    Public Class TickMark
        Public Property Enabled As Boolean = True
    End Class

    Public Class Axis
        Public ReadOnly Property LabelStyle As New LabelStyle
        Public ReadOnly Property MajorGrid As New Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        ''' <summary>
        ''' Unless they are set, the axis runs from 0 to 1. The library's Minimum and Maximum
        ''' instead default to automatic scaling from the data.
        ''' </summary>
        Public Property Minimum As Double
        Public Property Maximum As Double = 1
        Public Property Title As String = ""
    End Class

    Public Class ChartArea
        Public Property Name As String
        Public Property BackColor As Color
        Public ReadOnly Property AxisX As New Axis
        Public ReadOnly Property AxisY As New Axis
    End Class

    Public Class Legend
        Public Property Name As String
        Public Property Enabled As Boolean = True
    End Class

    Public Class DataPointCollection
        Inherits ObjectModel.Collection(Of Double)
        Friend Chart As Control

        ''' <summary>
        ''' Points are bare Y values here. The library's AddY builds a DataPoint and returns its
        ''' index; this one returns nothing.
        ''' </summary>
        Public Sub AddY(y As Double)
            Add(y)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Double)
            MyBase.InsertItem(index, item)
            Chart?.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Chart?.Invalidate()
        End Sub
    End Class

    Public Class Series
        Public Property Name As String
        Public Property ChartArea As String
        Public Property ChartType As SeriesChartType
        Public Property Color As Color
        Public Property Legend As String
        Public ReadOnly Property Points As New DataPointCollection
    End Class

    Public Class SeriesCollection
        Inherits ObjectModel.Collection(Of Series)
        Private ReadOnly chart As Chart

        Friend Sub New(chart As Chart)
            Me.chart = chart
        End Sub

        Default Public Overloads ReadOnly Property Item(name As String) As Series
            Get
                Return Me.First(Function(s) s.Name = name)
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As Series)
            item.Points.Chart = chart
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        Public ReadOnly Property ChartAreas As New List(Of ChartArea)
        Public ReadOnly Property Legends As New List(Of Legend)
        Public ReadOnly Property Series As SeriesCollection

        Public Sub New()
            Series = New SeriesCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or
                     ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' The first chart area, with its Y axis split into five major intervals; x is the point's
        ' number, stretched over the plot's width.
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            ' Only ChartAreas(0) is painted, whatever area a series names. Legends, each series'
            ' ChartType and every X axis setting are never drawn.
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            Dim area = ChartAreas(0)
            Dim axis = area.AxisY
            Dim plot As New Rectangle(50, 8, Width - 60, Height - 16)
            Dim toY = Function(v As Double) CSng(plot.Bottom - (v - axis.Minimum) / (axis.Maximum - axis.Minimum) * plot.Height)
            Using back As New SolidBrush(area.BackColor)
                g.FillRectangle(back, plot)
            End Using
            Using gridPen As New Pen(Color.Gray)
                If axis.MajorGrid.LineDashStyle = ChartDashStyle.Dot Then gridPen.DashStyle = DashStyle.Dot
                For k = 0 To 5
                    Dim value = axis.Minimum + k * (axis.Maximum - axis.Minimum) / 5
                    Dim y = toY(value)
                    If axis.MajorGrid.Enabled Then g.DrawLine(gridPen, plot.Left, y, plot.Right, y)
                    If axis.MajorTickMark.Enabled Then g.DrawLine(Pens.Black, plot.Left - 4, y, plot.Left, y)
                    If axis.LabelStyle.Enabled Then
                        Dim label = value.ToString("0.0#")
                        Dim size = g.MeasureString(label, Font)
                        g.DrawString(label, Font, Brushes.Black, plot.Left - 5 - size.Width, y - size.Height / 2)
                    End If
                Next
            End Using
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            If axis.Title <> "" Then
                Dim titleSize = g.MeasureString(axis.Title, Font)
                g.TranslateTransform(0, plot.Top + (plot.Height + titleSize.Width) / 2)
                g.RotateTransform(-90)
                g.DrawString(axis.Title, Font, Brushes.Black, 0, 0)
                g.ResetTransform()
            End If
            Dim count = Series.Max(Function(s) s.Points.Count)
            g.SetClip(plot)
            For Each line In Series.Where(Function(s) s.Points.Count > 1)
                Dim points = line.Points.Select(Function(v, x) New PointF(plot.Left + CSng(x * plot.Width / (count - 1)), toY(v)))
                Using linePen As New Pen(line.Color, 2)
                    g.DrawLines(linePen, points.ToArray())
                End Using
            Next
        End Sub
    End Class

End Namespace
