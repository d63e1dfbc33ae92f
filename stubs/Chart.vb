' Stand-in for System.Windows.Forms.DataVisualization.Charting, compiled off Windows only: Mono's own
' throws NotImplementedException when a chart area or a series is added. It keeps what is set on it,
' paints each series as a polyline in its colour scaled to the control, and saves that as a PNG.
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
            Call Me.Draw(e.Graphics)
        End Sub

        Private Sub Draw(ByVal graphics As Graphics)
            Dim top As Double = Math.Max(1, Me.Series.SelectMany(Function(s) s.Points).Select(Function(p) p.YValues(0)).DefaultIfEmpty().Max())
            For Each s In Me.Series
                Dim points = s.Points.Select(Function(p, i) New PointF(CSng(i * Width / Math.Max(1, s.Points.Count - 1)), CSng(Height - p.YValues(0) * Height / top))).ToArray()
                If points.Length > 1 Then graphics.DrawLines(New Pen(s.Color), points)
            Next
        End Sub

        Public Sub SaveImage(ByVal fileName As String, ByVal format As ChartImageFormat)
            Using image As New Bitmap(Width, Height)
                Call Me.Draw(Graphics.FromImage(image))
                image.Save(fileName, Imaging.ImageFormat.Png)
            End Using
        End Sub
    End Class

    Public Class SeriesCollection
        Inherits List(Of Series)

        Public Overloads Function Add(ByVal name As String) As Series
            Dim added As New Series With {.Name = name}
            Me.Add(added)
            Return added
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
            Me.Add(New DataPoint With {.AxisLabel = CStr(xValue), .YValues = {yValue}})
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
