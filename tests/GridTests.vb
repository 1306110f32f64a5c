Imports WindowsApplication

Public Class GridTests
    Inherits ProgramTest

    <Fact>
    Public Sub TypedEntriesAreCorrectedColouredAndFollowedByTheViewer()
        ' Row 4's time editor is opened and left unchanged, so its time stays empty.
        TypeRows(("70000", "abc"), ("100", "1.23456"), ("-40000", "2"), ("50", Nothing))

        ' The DAC entries are expected to be clamped into range: 70000 comes down to 65535 and
        ' -40000 comes up to -32000, while 100 and 50 are kept.
        Assert.Equal({"65535", "100", "-32000", "50"}, ControlWindow.SeqDataCol0.Take(4))
        ' Times are expected to be normalised: abc becomes 0.001, 1.23456 rounds to three places
        ' as 1.235, and 2 gains a decimal as 2.0.
        Assert.Equal({"0.001", "1.235", "2.0", Nothing}, ControlWindow.SeqDataCol1.Take(4))
        Assert.True(ControlWindow.mblnSeqEdit)
        Assert.Equal("65535", Grid(0, 0).Value)
        ' 65535 is coloured red as out of range for the current mode, while 100 stays white.
        Assert.Equal(Color.Red, Grid(0, 0).Style.BackColor)
        Assert.Equal("100", Grid(0, 1).Value)
        Assert.Equal(Color.White, Grid(0, 1).Style.BackColor)
        ' 65535 is out of the 16bit Polar range, so the viewer shows no sequence.
        Assert.Single(Viewer.ChartProgView.Series(2).Points)

        ' Typing 500 over row 0 brings every DAC value back in range, so the viewer draws the
        ' whole sequence again.
        Type(0, 0, "500")
        Dim steps = Viewer.ChartProgView.Series(2).Points.Select(Function(p) (Math.Round(p.XValue, 3), p.YValues(0)))
        ' Each row is a level held for its time, traced as follows. 500 runs from 0 to 0.001. 100
        ' lasts 1.235, up to 1.236. -32000 lasts 2.0, up to 3.236. Then the line drops to 0,
        ' because row 4 has no time and so ends the sequence. X is rounded to hide floating-point
        ' sums.
        Assert.Equal({(0, 500), (0.001, 500), (0.001, 100), (1.236, 100), (1.236, -32000), (3.236, -32000), (3.236, 0)}, steps)
    End Sub

    <Theory>
    <InlineData(0, "12a", Nothing)>
    <InlineData(0, "1.5", Nothing)>
    <InlineData(1, "10000", "9999.999")>
    <InlineData(1, "0.0001", "0.001")>
    Public Sub EntriesThatAreNotWholeDacValuesAreClearedAndTimesAreKeptInRange(column As Integer, entry As String, stored As String)
        ' Row 0 is checked directly. A DAC entry that is not a whole number is expected to be
        ' cleared to Nothing, and a time is expected to be held within 0.001 to 9999.999.
        ControlWindow.CellDataCheck(column, 0, entry)
        Assert.Equal(stored, If(column = 0, ControlWindow.SeqDataCol0(0), ControlWindow.SeqDataCol1(0)))
    End Sub

    <Fact>
    Public Sub BitmodeAndPolarRecolourTheDacCellsAndRecheckTheSequence()
        TypeRows(("3000", "1"), ("100", "1"), ("50", Nothing))
        ' Two timed rows give five points: (0,3000), (1,3000), (1,100), (2,100) and the closing
        ' drop to (2,0).
        Assert.Equal(5, Viewer.ChartProgView.Series(2).Points.Count)

        ' This bitmode puts 3000 out of range, so its cell turns red and the viewer falls back to
        ' a single point.
        ControlWindow.cmbBitmode.SelectedIndex = 1
        Assert.Equal(Color.Red, Grid(0, 0).Style.BackColor)
        Assert.Equal(Color.White, Grid(0, 1).Style.BackColor)
        Assert.Single(Viewer.ChartProgView.Series(2).Points)

        ' Polar index 0 makes 3000 valid again, so its cell clears to white and all five points
        ' return.
        ControlWindow.cmbPolar.SelectedIndex = 0
        Assert.Equal(Color.White, Grid(0, 0).Style.BackColor)
        Assert.Equal(5, Viewer.ChartProgView.Series(2).Points.Count)
    End Sub

    <Fact>
    Public Sub LoopsBoxTakesDigitsOnlyAndIsClampedWhenLeft()
        Dim box As TextBox = ControlWindow.txtLoopNum
        Dim letter As New KeyPressEventArgs("a"c)
        ' A letter is swallowed by setting Handled, while a digit is passed on to the box.
        Raise(box, "OnKeyPress", letter)
        Assert.True(letter.Handled)
        Dim digit As New KeyPressEventArgs("7"c)
        Raise(box, "OnKeyPress", digit)
        Assert.False(digit.Handled)

        ' Losing focus clamps the box: 99999 comes down to 65535 and an empty box becomes 0, while
        ' 120 stays.
        For Each entry In {("99999", "65535"), ("", "0"), ("120", "120")}
            box.Text = entry.Item1
            Raise(box, "OnLostFocus", EventArgs.Empty)
            Assert.Equal(entry.Item2, box.Text)
        Next
    End Sub

    <Fact>
    Public Sub DeleteClearsTheSelectedCellsAndCtrlVPastesTabAndLineSeparatedText()
        TypeRows(("100", "1"), ("200", "2"))
        Grid.ClearSelection()
        Grid(0, 1).Selected = True
        ' Delete is expected to clear only the selected DAC cell of row 1 and leave that row's
        ' time.
        Raise(Grid, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Null(ControlWindow.SeqDataCol0(1))
        Assert.Equal("2.0", ControlWindow.SeqDataCol1(1))

        ' As after Open or Save, so that only the paste can mark the sequence edited.
        ControlWindow.mblnSeqEdit = False
        Clipboard.SetText("300" & vbTab & "3" & vbNewLine & "400" & vbTab & "4" & vbNewLine)
        Grid.CurrentCell = Grid(0, 1)
        ' The paste starts at the current cell, row 1 column 0, and overwrites rows 1 and 2.
        ' Pasted times keep their text 3 and 4 rather than being reformatted like row 0's 1.0.
        ' intSeqEnd becomes 2, the index of the last filled row.
        Raise(Grid, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
        Assert.Equal({"100", "300", "400"}, ControlWindow.SeqDataCol0.Take(3))
        Assert.Equal({"1.0", "3", "4"}, ControlWindow.SeqDataCol1.Take(3))
        Assert.Equal(2, ControlWindow.intSeqEnd)
        Assert.True(ControlWindow.mblnSeqEdit)
    End Sub

    <Fact>
    Public Sub CtrlCCopiesAndCtrlVPastesTwoWholeRowsAndCtrlXCutsThem()
        TypeRows(("100", "1"), ("200", "2"))
        Grid.ClearSelection()
        Grid.Rows(0).Selected = True
        Grid.Rows(1).Selected = True
        Raise(Grid, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.C))
        Raise(Grid, "OnKeyUp", New KeyEventArgs(Keys.Control Or Keys.C))
        ' The copied rows lose their empty row headers, e.g. the tab in front of 100.
        Dim rows As String = "100" & vbTab & "1.0" & vbNewLine & "200" & vbTab & "2.0" & vbNewLine
        Assert.Equal(rows, Clipboard.GetText())

        ' Pasting at row 2 places the copied pair after the originals.
        Grid.CurrentCell = Grid(0, 2)
        Raise(Grid, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.V))
        Assert.Equal({"100", "200", "100", "200"}, ControlWindow.SeqDataCol0.Take(4))
        Assert.Equal({"1.0", "2.0", "1.0", "2.0"}, ControlWindow.SeqDataCol1.Take(4))

        Grid.ClearSelection()
        Grid.Rows(2).Selected = True
        Grid.Rows(3).Selected = True
        ' Cutting rows 2 and 3 puts the same text on the clipboard, empties both rows and moves
        ' intSeqEnd back to 1.
        Raise(Grid, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.X))
        Assert.Equal(rows, Clipboard.GetText())
        Assert.Equal({"100", "200", Nothing, Nothing}, ControlWindow.SeqDataCol0.Take(4))
        Assert.Equal(1, ControlWindow.intSeqEnd)
    End Sub
End Class
