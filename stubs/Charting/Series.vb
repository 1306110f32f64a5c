' Stand-in for the series, points and legends of System.Windows.Forms.DataVisualization.Charting,
' whose Mono build does not run: only what frmSeqView sets or reads.
Imports System.Collections.ObjectModel

Namespace System.Windows.Forms.DataVisualization.Charting

    Public Class Series
        Inherits ChartElement
        Implements IDisposable
        ''' <summary>
        ''' With no type set, a series is Line here, the enum's first value, where the library
        ''' defaults to Column.
        ''' </summary>
        Private _chartType As SeriesChartType
        Private _color As Color = Color.Empty
        Private _borderWidth As Integer = 1

        Public Sub New()
            Points = New DataPointCollection(Me)
        End Sub

        Public Sub New(name As String)
            Me.New()
            Me.Name = name
        End Sub

        Public Property Name As String
        ''' <summary>
        ''' Never read: the chart draws every series in its first area, whatever name is set here,
        ''' unlike the library.
        ''' </summary>
        Public Property ChartArea As String
        Public Property Legend As String
        Public Property IsVisibleInLegend As Boolean = True
        Public ReadOnly Property Points As DataPointCollection

        Public Property ChartType As SeriesChartType
            Get
                Return _chartType
            End Get
            Set(value As SeriesChartType)
                _chartType = value
                Changed()
            End Set
        End Property

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                Changed()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return _borderWidth
            End Get
            Set(value As Integer)
                _borderWidth = value
                Changed()
            End Set
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            Points.Clear()
        End Sub
    End Class

    Public Class DataPoint
        Public Sub New(x As Double, y As Double)
            XValue = x
            YValues = New Double() {y}
        End Sub

        Public ReadOnly Property XValue As Double
        Public ReadOnly Property YValues As Double()
    End Class

    ''' <summary>
    ''' A point whose Y is NaN is empty: it breaks the line or area it stands in.
    ''' </summary>
    Public Class DataPointCollection
        Inherits Collection(Of DataPoint)
        Private ReadOnly _series As Series
        Private _suspended As Integer

        Friend Sub New(series As Series)
            _series = series
        End Sub

        Public Sub AddXY(x As Double, y As Double)
            Add(New DataPoint(x, y))
        End Sub

        Public Sub SuspendUpdates()
            _suspended += 1
        End Sub

        Public Sub ResumeUpdates()
            If _suspended > 0 Then _suspended -= 1
            Repaint()
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As DataPoint)
            MyBase.InsertItem(index, item)
            Repaint()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Repaint()
        End Sub

        Private Sub Repaint()
            If _suspended = 0 Then _series.Changed()
        End Sub
    End Class

    Public Class Legend
        Public Property Name As String
        Public Property Enabled As Boolean = True
        Public Property Alignment As StringAlignment
        Public Property BackColor As Color
        Public Property DockedToChartArea As String
        Public Property Docking As Docking
        Public Property IsDockedInsideChartArea As Boolean
        Public Property IsTextAutoFit As Boolean
        Public Property TitleFont As Font
    End Class

    Public Enum SeriesChartType
        Line
        FastLine
        Area
    End Enum

    Public Enum Docking
        Top
    End Enum

End Namespace
