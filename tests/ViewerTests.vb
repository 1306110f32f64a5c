Imports WindowsApplication
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Tests of the sequence viewer window; each test starts from a fresh main window through
''' ProgramTest and drives the viewer's boxes, chart and menus as a user would.
''' </summary>
Public Class ViewerTests
    Inherits ProgramTest

    ''' <summary>
    ''' Series 0 and 1 hold the shading for selected rows, and series 2 holds the plotted DAC line,
    ''' as the tests below check.
    ''' </summary>
    Private ReadOnly Chart As Chart = Viewer.ChartProgView

    ''' <summary>
    ''' Sets the text before raising the Enter key press, so the box's handler sees the new text
    ''' when it reacts to Enter.
    ''' </summary>
    Private Shared Sub Enter(box As TextBox, text As String)
        box.Text = text
        Raise(box, "OnKeyPress", New KeyPressEventArgs(ChrW(Keys.Enter)))
    End Sub

    <Fact>
    Public Sub ViewerButtonBlanksRowsFromTheFirstInvalidOneAndSelectedRowsAreShaded()
        ' The third row has no DAC value, so it is the first invalid row, and the valid fourth row
        ' is blanked along with it.
        TypeRows(("100", "1.5"), ("2000", "2"), ("", "1"), ("300", "0.5"))
        Click("btnSeqView")

        Assert.All(ControlWindow.SeqDataCol0.Skip(2).Concat(ControlWindow.SeqDataCol1.Skip(2)), Sub(cell) Assert.Null(cell))
        ' The step line starts at (0, 100) and holds 100 until 1.5 s. It then jumps to 2000 and
        ' holds for 2 s, to 3.5 s, where it drops to 0.
        Assert.Equal({(0, 100), (1.5, 100), (1.5, 2000), (3.5, 2000), (3.5, 0)}, Chart.Series(2).Points.Select(Function(p) (p.XValue, p.YValues(0))))

        Grid.ClearSelection()
        Grid.Rows(1).Selected = True
        ' The shading follows the selection only after a mouse-up on the grid, so one is raised
        ' after selecting row 1.
        Raise(Grid, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0))
        For Each shade As Series In {Chart.Series(0), Chart.Series(1)}
            ' Row 1 spans 1.5 s to 3.5 s, so each shade series has real values only at those two x
            ' positions.
            Assert.Equal({1.5, 3.5}, shade.Points.Where(Function(p) Not Double.IsNaN(p.YValues(0))).Select(Function(p) p.XValue))
        Next
    End Sub

    <Fact>
    Public Sub ScaleBoxesApplyOnEnterAndRestoreTheAppliedValueWhenLeft()
        TypeRows(("100", "1.5"), ("2000", "2"))
        Enter(Viewer.txtsecDiv, "2")
        Enter(Viewer.txtMaxDac, "5000")
        Enter(Viewer.txtMinDac, "-100")

        ' Two seconds per division gives a visible span of 20 s.
        Assert.Equal(20, Chart.ChartAreas(0).AxisX.ScaleView.Size)
        Assert.Equal(2, Chart.ChartAreas(0).AxisX.MinorGrid.Interval)
        Assert.Equal(5000, Chart.ChartAreas(0).AxisY.Maximum)
        Assert.Equal(-100, Chart.ChartAreas(0).AxisY.Minimum)
        ' The middle label is the mean of the maximum and minimum: (5000 + -100) / 2 = 2450.
        Assert.Equal({"5000", "2450", "-100"}, {Viewer.LblDacMax.Text, Viewer.LblDacMiddle.Text, Viewer.LblDacMin.Text})

        For Each box In {(Viewer.txtsecDiv, "2.0"), (Viewer.txtMaxDac, "5000"), (Viewer.txtMinDac, "-100")}
            box.Item1.Text = "7"
            ' Leaving the box without Enter discards the typed 7 and shows the last applied value
            ' again, with the seconds value written as "2.0".
            Raise(box.Item1, "OnLostFocus", EventArgs.Empty)
            Assert.Equal(box.Item2, box.Item1.Text)
        Next
    End Sub

    <Theory>
    <InlineData("txtsecDiv", "0", "0.001")>
    <InlineData("txtsecDiv", "123456", "99999.0")>
    <InlineData("txtsecDiv", "1.2.3", "0.4")>
    <InlineData("txtMaxDac", "40000", "32000")>
    <InlineData("txtMaxDac", "0", "1")>
    <InlineData("txtMinDac", "-40000", "-32000")>
    <InlineData("txtMinDac", "20000", "9999")>
    Public Sub ScaleBoxesCorrectEntriesOutOfTheirRange(box As String, text As String, shown As String)
        TypeRows(("100", "1.5"), ("2000", "2"))
        ' The box is looked up by name in Panel1, so each case's name must match a control there.
        Enter(DirectCast(Viewer.Panel1.Controls(box), TextBox), text)
        Assert.Equal(shown, Viewer.Panel1.Controls(box).Text)
    End Sub

    <Fact>
    Public Sub HoveringAPlottedPointShowsItsTimeAndValue()
        TypeRows(("100", "1.5"), ("2000", "2"))
        ' The designer places the plot at 3%, 5%, 94% and 93% x 95% of the chart; the view is 0 to
        ' 4 s and 0 to 10000.
        Dim size As Size = Chart.ClientSize
        ' Moves 1.5 s of the 4 s span across the plot width from the plot's left edge.
        Dim x As Integer = CInt(size.Width * 0.03 + 1.5 / 4 * size.Width * 0.94)
        ' 2000 of 10000 lies 80% of the way down the plot height, measured from the plot's top.
        Dim y As Integer = CInt(size.Height * 0.05 + (1 - 2000 / 10000) * size.Height * 0.93 * 0.95)
        Raise(Chart, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, x, y, 0))
        Assert.Equal("経過時間:1.5,DAC:2000", Viewer.ToolTip1.GetToolTip(Chart))
    End Sub

    <Fact>
    Public Sub ColourMenuSetsEachColourAndKeepsItInSettings()
        ' The reply sets the colour dialog's colour before pressing OK, so the menu handler
        ' receives that colour.
        Dim choose = Function(colour As Color) Sub(dialog As Form)
                                                   Viewer.ColorDialog1.Color = colour
                                                   Press("OK")(dialog)
                                               End Sub
        Answer(AddressOf Viewer.ViewerBackgroundColor.PerformClick, choose(Color.Orange))
        Answer(AddressOf Viewer.GraphBackgroundColor.PerformClick, choose(Color.Yellow))
        Answer(AddressOf Viewer.AdditionalLineColor.PerformClick, choose(Color.Gray))
        Answer(AddressOf Viewer.DacLineColor.PerformClick, choose(Color.Purple))

        ' Viewer background sets both the window and the chart, the line colour sets both grids,
        ' and the DAC colour sets both the line and its label.
        Assert.Equal({Color.Orange, Color.Orange, Color.Yellow, Color.Gray, Color.Gray, Color.Purple, Color.Purple},
                     {Viewer.BackColor, Chart.BackColor, Chart.ChartAreas(0).BackColor, Chart.ChartAreas(0).AxisX.MinorGrid.LineColor,
                      Chart.ChartAreas(0).AxisY.MinorGrid.LineColor, Chart.Series(2).Color, Viewer.LblDac.ForeColor})
        Dim settings = Global.WindowsApplication.My.Settings
        Assert.Equal({Color.Orange, Color.Yellow, Color.Gray, Color.Purple}, {settings.ProgFrmCol, settings.ProgBackCol, settings.ProgGridCol, settings.ProgDacCol})
    End Sub
End Class
