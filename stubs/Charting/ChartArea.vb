' Stand-in for the chart areas and axes of System.Windows.Forms.DataVisualization.Charting, whose
' Mono build does not run: only what frmSeqView and frmControl set or read. A change to what is
' painted repaints the chart that holds it.
Imports System.Collections.ObjectModel

Namespace System.Windows.Forms.DataVisualization.Charting

    Public MustInherit Class ChartElement
        Friend Chart As Chart
        Friend Parent As ChartElement

        Friend Sub Changed()
            Dim element As ChartElement = Me
            While element.Parent IsNot Nothing
                element = element.Parent
            End While
            If element.Chart IsNot Nothing Then element.Chart.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' Ties each added area or series to its chart.
    ''' </summary>
    Public Class ChartElementCollection(Of T As ChartElement)
        Inherits Collection(Of T)
        Private ReadOnly _chart As Chart

        Friend Sub New(chart As Chart)
            _chart = chart
        End Sub

        ''' <summary>
        ''' Only insertion and clearing repaint here; removing or replacing a single item leaves the
        ''' chart as it was drawn, unlike the library's collections.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            item.Chart = _chart
            MyBase.InsertItem(index, item)
            _chart.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _chart.Invalidate()
        End Sub
    End Class

    Public Class ChartArea
        Inherits ChartElement
        Private _backColor As Color = Color.Empty

        Public Sub New()
            AxisX = New Axis(Me)
            AxisX2 = New Axis(Me)
            AxisY = New Axis(Me)
            AxisY2 = New Axis(Me)
        End Sub

        Public Property Name As String
        Public ReadOnly Property AxisX As Axis
        Public ReadOnly Property AxisX2 As Axis
        Public ReadOnly Property AxisY As Axis
        Public ReadOnly Property AxisY2 As Axis
        Public ReadOnly Property CursorY As New ChartCursor
        ''' <summary>In percent of the chart.</summary>
        Public ReadOnly Property Position As New ElementPosition
        ''' <summary>In percent of the area.</summary>
        Public ReadOnly Property InnerPlotPosition As New ElementPosition

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                Changed()
            End Set
        End Property
    End Class

    Public Class ElementPosition
        Public Property Auto As Boolean = True
        Public Property X As Single
        Public Property Y As Single
        Public Property Width As Single = 100
        Public Property Height As Single = 100

        ''' <summary>
        ''' The part of outer that this position takes, or all of it when Auto.
        ''' </summary>
        Friend Function Within(outer As RectangleF) As RectangleF
            ' Auto returns the whole outer rectangle, where the library lays the element out
            ' itself and leaves room for labels and titles.
            If Auto Then Return outer
            Return New RectangleF(outer.X + outer.Width * X / 100, outer.Y + outer.Height * Y / 100,
                                  outer.Width * Width / 100, outer.Height * Height / 100)
        End Function
    End Class

    Public Class ChartCursor
        Public Property AxisType As AxisType
    End Class

    Public Class Axis
        Inherits ChartElement
        ''' <summary>
        ''' Minimum and Maximum start at 0 and are never worked out from the data. The library's
        ''' start as NaN and scale automatically. Until Maximum is set above Minimum, OnPaint draws
        ''' nothing.
        ''' </summary>
        Private _minimum As Double
        Private _maximum As Double

        Friend Sub New(area As ChartArea)
            Parent = area
            LabelStyle = New LabelStyle With {.Parent = Me}
            MajorGrid = New Grid With {.Parent = Me}
            MinorGrid = New Grid With {.Parent = Me}
            ScaleView = New AxisScaleView With {.Parent = Me}
        End Sub

        Public Property IsLabelAutoFit As Boolean
        Public Property IsMarginVisible As Boolean
        Public Property TitleForeColor As Color
        Public Property Interval As Double
        Public ReadOnly Property LabelStyle As LabelStyle
        Public ReadOnly Property MajorGrid As Grid
        Public ReadOnly Property MinorGrid As Grid
        Public ReadOnly Property MajorTickMark As New TickMark
        Public ReadOnly Property ScrollBar As New AxisScrollBar
        Public ReadOnly Property ScaleView As AxisScaleView

        Public Property Minimum As Double
            Get
                Return _minimum
            End Get
            Set(value As Double)
                _minimum = value
                Changed()
            End Set
        End Property

        Public Property Maximum As Double
            Get
                Return _maximum
            End Get
            Set(value As Double)
                _maximum = value
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' The shown range: the scale view where its size is set, else Minimum to Maximum.
        ''' </summary>
        Friend Sub GetView(ByRef first As Double, ByRef last As Double)
            If Double.IsNaN(ScaleView.Size) Then
                first = Minimum
                last = Maximum
            Else
                first = ScaleView.Position
                last = ScaleView.Position + ScaleView.Size
            End If
        End Sub

        ''' <summary>
        ''' The values from Minimum on, one interval apart, that fall inside first to last.
        ''' </summary>
        Friend Function Steps(interval As Double, first As Double, last As Double) As List(Of Double)
            Dim values As New List(Of Double)
            ' A zero, negative or NaN interval gives no values here, so no grid lines or labels
            ' are drawn, whereas the library picks an interval itself.
            If Not (interval > 0) OrElse (last - first) / interval > 10000 Then Return values
            For k As Double = Math.Ceiling((first - Minimum) / interval) To Math.Floor((last - Minimum) / interval)
                values.Add(Minimum + k * interval)
            Next
            Return values
        End Function
    End Class

    Public Class Grid
        Inherits ChartElement
        Private _interval As Double
        Private _lineColor As Color = Color.Black

        Public Property Enabled As Boolean
        Public Property IntervalOffset As Double
        Public Property LineDashStyle As ChartDashStyle

        Public Property Interval As Double
            Get
                Return _interval
            End Get
            Set(value As Double)
                _interval = value
                Changed()
            End Set
        End Property

        Public Property LineColor As Color
            Get
                Return _lineColor
            End Get
            Set(value As Color)
                _lineColor = value
                Changed()
            End Set
        End Property
    End Class

    Public Class LabelStyle
        Inherits ChartElement
        Private _interval As Double

        Public Property Enabled As Boolean = True
        Public Property Font As Font
        Public Property ForeColor As Color = Color.Black
        Public Property TruncatedLabels As Boolean

        Public Property Interval As Double
            Get
                Return _interval
            End Get
            Set(value As Double)
                _interval = value
                Changed()
            End Set
        End Property
    End Class

    Public Class TickMark
        Public Property Enabled As Boolean = True
    End Class

    Public Class AxisScrollBar
        Public Property BackColor As Color
        Public Property ButtonColor As Color
        Public Property ButtonStyle As ScrollBarButtonStyles
        Public Property Size As Double
    End Class

    Public Class AxisScaleView
        Inherits ChartElement
        Private _position As Double
        Private _size As Double = Double.NaN

        Public Property SmallScrollSize As Double

        Public Property Position As Double
            Get
                Return _position
            End Get
            Set(value As Double)
                _position = value
                Changed()
            End Set
        End Property

        Public Property Size As Double
            Get
                Return _size
            End Get
            Set(value As Double)
                _size = value
                Changed()
            End Set
        End Property
    End Class

    Public Enum AxisType
        Secondary
    End Enum

    Public Enum ChartDashStyle
        Dot
    End Enum

    Public Enum ScrollBarButtonStyles
        SmallScroll
    End Enum

End Namespace
