' Stand-in for the Chart control of System.Windows.Forms.DataVisualization.Charting, whose Mono
' build throws in BeginInit and paints nothing. It paints the back colours, the minor grids, the X
' labels and the Line, FastLine and Area series of its first area, and raises GetToolTipText while
' the mouse is over a plotted point. No scrolling, zoom, 3D, legends or serialising.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Chart
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>How near, in pixels, the mouse must come to a point to hit it.</summary>
        Private Const HitRadius As Integer = 4

        Public Event GetToolTipText As EventHandler(Of ToolTipEventArgs)

        Public Sub New()
            ChartAreas = New ChartElementCollection(Of ChartArea)(Me)
            Series = New ChartElementCollection(Of Series)(Me)
            DoubleBuffered = True
            ResizeRedraw = True
        End Sub

        Public ReadOnly Property ChartAreas As ChartElementCollection(Of ChartArea)
        Public ReadOnly Property Series As ChartElementCollection(Of Series)
        Public ReadOnly Property Legends As New Collection(Of Legend)
        Public Property BorderlineColor As Color
        ''' <summary>
        ''' This stub stores the palette but never reads it. The library gives a series whose Color
        ''' stays Empty a palette colour; here such a series is drawn in that empty colour.
        ''' </summary>
        Public Property Palette As ChartColorPalette

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ''' <summary>
        ''' With both positions on Auto, the plot fills the whole client area, so the X labels drawn
        ''' just below it fall outside the control.
        ''' </summary>
        Private Function PlotRectangle(area As ChartArea) As RectangleF
            Return area.InnerPlotPosition.Within(area.Position.Within(ClientRectangle))
        End Function

        ''' <summary>
        ''' Maps a value to pixels, kept near the plot so that far points still draw as edges.
        ''' </summary>
        Private Shared Function ToPixel(value As Double, first As Double, last As Double, start As Single, length As Single) As Single
            Dim pixel As Double = start + (value - first) / (last - first) * length
            Return CSng(Math.Max(start - 10000, Math.Min(start + length + 10000, pixel)))
        End Function

        Private Function ToPoint(area As ChartArea, plot As RectangleF, x As Double, y As Double) As PointF
            Dim xFirst, xLast As Double
            area.AxisX.GetView(xFirst, xLast)
            Return New PointF(ToPixel(x, xFirst, xLast, plot.Left, plot.Width),
                              ToPixel(y, area.AxisY.Maximum, area.AxisY.Minimum, plot.Top, plot.Height))
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ChartAreas.Count = 0 Then Return
            Dim area As ChartArea = ChartAreas(0)
            Dim plot As RectangleF = PlotRectangle(area)
            Dim xFirst, xLast As Double
            area.AxisX.GetView(xFirst, xLast)
            If Not (xLast > xFirst) OrElse Not (area.AxisY.Maximum > area.AxisY.Minimum) OrElse plot.Width <= 0 OrElse plot.Height <= 0 Then Return
            Dim g As Graphics = e.Graphics

            Using back As New SolidBrush(area.BackColor)
                g.FillRectangle(back, plot)
            End Using
            DrawXLabels(g, area, plot, xFirst, xLast)

            g.SetClip(plot)
            DrawMinorGrids(g, area, plot, xFirst, xLast)
            For Each s As Series In Series
                Dim runs As List(Of List(Of PointF)) = PointRuns(area, plot, s)
                If s.ChartType = SeriesChartType.Area Then
                    FillArea(g, area, plot, s, runs)
                Else
                    Using pen As New Pen(s.Color, s.BorderWidth)
                        For Each run As List(Of PointF) In runs
                            If run.Count > 1 Then g.DrawLines(pen, run.ToArray())
                        Next
                    End Using
                End If
            Next
            g.ResetClip()
        End Sub

        Private Sub DrawMinorGrids(g As Graphics, area As ChartArea, plot As RectangleF, xFirst As Double, xLast As Double)
            Dim x As Axis = area.AxisX
            Dim y As Axis = area.AxisY
            If x.MinorGrid.Enabled Then
                Using pen As New Pen(x.MinorGrid.LineColor) With {.DashStyle = DashStyle.Dot}
                    For Each value As Double In x.Steps(x.MinorGrid.Interval, xFirst, xLast)
                        Dim px As Single = ToPoint(area, plot, value, 0).X
                        g.DrawLine(pen, px, plot.Top, px, plot.Bottom)
                    Next
                End Using
            End If
            If y.MinorGrid.Enabled Then
                Using pen As New Pen(y.MinorGrid.LineColor) With {.DashStyle = DashStyle.Dot}
                    For Each value As Double In y.Steps(y.MinorGrid.Interval, y.Minimum, y.Maximum)
                        Dim py As Single = ToPoint(area, plot, 0, value).Y
                        g.DrawLine(pen, plot.Left, py, plot.Right, py)
                    Next
                End Using
            End If
        End Sub

        Private Sub DrawXLabels(g As Graphics, area As ChartArea, plot As RectangleF, xFirst As Double, xLast As Double)
            Dim style As LabelStyle = area.AxisX.LabelStyle
            If Not style.Enabled Then Return
            Dim font As Font = If(style.Font, Me.Font)
            Using brush As New SolidBrush(style.ForeColor)
                For Each value As Double In area.AxisX.Steps(style.Interval, xFirst, xLast)
                    ' Each label is the value rounded to six places with default formatting. This
                    ' LabelStyle has no Format property, which the library's has.
                    Dim text As String = Math.Round(value, 6).ToString()
                    Dim size As SizeF = g.MeasureString(text, font)
                    Dim px As Single = ToPoint(area, plot, value, 0).X
                    g.DrawString(text, font, brush, px - size.Width / 2, plot.Bottom + 2)
                Next
            End Using
        End Sub

        ''' <summary>
        ''' The series' points in pixels, split at each empty (NaN) point.
        ''' </summary>
        Private Function PointRuns(area As ChartArea, plot As RectangleF, s As Series) As List(Of List(Of PointF))
            Dim runs As New List(Of List(Of PointF)) From {New List(Of PointF)}
            For Each p As DataPoint In s.Points
                If Double.IsNaN(p.YValues(0)) Then
                    runs.Add(New List(Of PointF))
                Else
                    runs(runs.Count - 1).Add(ToPoint(area, plot, p.XValue, p.YValues(0)))
                End If
            Next
            Return runs
        End Function

        ''' <summary>
        ''' Fills between the Y axis' zero, or the edge nearest it, and each run of points.
        ''' </summary>
        Private Sub FillArea(g As Graphics, area As ChartArea, plot As RectangleF, s As Series, runs As List(Of List(Of PointF)))
            Dim zero As Double = Math.Max(area.AxisY.Minimum, Math.Min(area.AxisY.Maximum, 0))
            Dim baseY As Single = ToPoint(area, plot, 0, zero).Y
            Using brush As New SolidBrush(s.Color)
                For Each run As List(Of PointF) In runs
                    If run.Count < 2 Then Continue For
                    Dim outline As New List(Of PointF)(run)
                    outline.Add(New PointF(run(run.Count - 1).X, baseY))
                    outline.Add(New PointF(run(0).X, baseY))
                    g.FillPolygon(brush, outline.ToArray())
                Next
            End Using
        End Sub

        ''' <summary>
        ''' This stub hit-tests on every mouse move and only against data points. The library raises
        ''' GetToolTipText for whatever chart element lies under the mouse.
        ''' </summary>
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If ChartAreas.Count = 0 Then Return
            Dim area As ChartArea = ChartAreas(0)
            Dim plot As RectangleF = PlotRectangle(area)
            If Not plot.Contains(e.X, e.Y) Then Return
            ' The series drawn last lies on top, so it is hit first.
            For i As Integer = Series.Count - 1 To 0 Step -1
                Dim s As Series = Series(i)
                For index As Integer = 0 To s.Points.Count - 1
                    Dim p As DataPoint = s.Points(index)
                    If Double.IsNaN(p.YValues(0)) Then Continue For
                    Dim pixel As PointF = ToPoint(area, plot, p.XValue, p.YValues(0))
                    If Math.Abs(pixel.X - e.X) <= HitRadius AndAlso Math.Abs(pixel.Y - e.Y) <= HitRadius Then
                        RaiseEvent GetToolTipText(Me, New ToolTipEventArgs(New HitTestResult(ChartElementType.DataPoint, s, index)))
                        Return
                    End If
                Next
            Next
        End Sub
    End Class

    ''' <summary>
    ''' These arguments carry no Text, unlike the library's ToolTipEventArgs, so a handler cannot
    ''' hand a tip back for the chart to show.
    ''' </summary>
    Public Class ToolTipEventArgs
        Inherits EventArgs

        Friend Sub New(hit As HitTestResult)
            HitTestResult = hit
        End Sub

        Public ReadOnly Property HitTestResult As HitTestResult
    End Class

    Public Class HitTestResult
        Friend Sub New(type As ChartElementType, series As Series, pointIndex As Integer)
            ChartElementType = type
            Me.Series = series
            Me.PointIndex = pointIndex
        End Sub

        Public ReadOnly Property ChartElementType As ChartElementType
        Public ReadOnly Property Series As Series
        Public ReadOnly Property PointIndex As Integer
    End Class

    Public Enum ChartElementType
        DataPoint
    End Enum

    Public Enum ChartColorPalette
        SemiTransparent
    End Enum

End Namespace
