' Stand-in for System.Windows.Forms.DataVisualization off Windows, where Mono's cannot add a chart area
' or a series: it keeps what is set, draws each series as a line scaled to the control and saves a PNG.
Namespace Global.System.Windows.Forms.DataVisualization.Charting

    Public Enum SeriesChartType
        Line
        Area
    End Enum

    Public Enum ChartImageFormat
        Png
    End Enum

    Public Class Chart
        Inherits Control
        Public ReadOnly ChartAreas As New List(Of ChartArea)
        Public ReadOnly Legends As New List(Of Legend)
        Public ReadOnly Series As New SeriesCollection

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim top As Double = Math.Max(1, Me.Series.SelectMany(Function(s) s.Points).Select(Function(p) p.YValues(0)).DefaultIfEmpty().Max())
            For Each s In Me.Series.Where(Function(x) x.Points.Count > 1)
                ' Every series with at least two points is drawn as a plain polyline, scaled so
                ' the largest Y value across all series reaches the top. ChartType,
                ' IsValueShownAsLabel, legends and axes are ignored here, unlike the library
                ' Chart, which draws areas, value labels, legends and axes.
                e.Graphics.DrawLines(New Pen(s.Color), s.Points.Select(Function(p, i) New PointF(i * Width \ (s.Points.Count - 1), CSng(Height - p.YValues(0) * Height / top))).ToArray())
            Next
        End Sub

        ''' <summary>
        ''' The format argument is ignored and a PNG is always written, unlike the library Chart,
        ''' which writes the requested format.
        ''' </summary>
        Public Sub SaveImage(ByVal fileName As String, ByVal format As ChartImageFormat)
            Using image As New Bitmap(Width, Height)
                Call Me.DrawToBitmap(image, ClientRectangle)
                image.Save(fileName, Imaging.ImageFormat.Png)
            End Using
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits List(Of Series)

        Public Overloads Function Add(ByVal name As String) As Series
            Add = New Series With {.Name = name}
            Me.Add(Add)
        End Function
    End Class

    Public Class Series
        Public Name As String
        Public Color As Color
        Public ChartType As SeriesChartType
        Public IsValueShownAsLabel As Boolean
        Public ReadOnly Points As New DataPointCollection
    End Class

    Public Class DataPointCollection
        Inherits List(Of DataPoint)

        Public Sub AddXY(ByVal xValue As Object, ByVal yValue As Double)
            Me.Add(New DataPoint With {.AxisLabel = xValue, .YValues = {yValue}})
        End Sub
    End Class

    Public Class DataPoint
        Public AxisLabel As String
        Public YValues As Double()
    End Class

    Public Class ChartArea
        Public ReadOnly AxisX, AxisY As New Axis
        Public ReadOnly CursorX, CursorY As New Cursor
    End Class

    Public Class Axis
        Public Minimum, Interval As Double
        Public ReadOnly LabelStyle As New LabelStyle
    End Class

    Public Class LabelStyle
        Public IsEndLabelVisible As Boolean
    End Class

    Public Class Cursor
        Public IsUserEnabled As Boolean
    End Class

    Public Class Legend
        Public Enabled As Boolean = True
    End Class

End Namespace
