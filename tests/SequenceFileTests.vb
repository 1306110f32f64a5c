Imports System.IO
Imports WindowsApplication

Public Class SequenceFileTests
    Inherits ProgramTest

    ''' <summary>
    ''' Each test instance writes into its own randomly named temporary folder, so files from
    ''' different tests cannot clash.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    <Fact>
    Public Sub OpenLoadsTheGridLoopsBitmodeAndPolarAndShowsTheFileName()
        Dim file As String = Path.Combine(Folder, "open.csv")
        ' The file lists a header, the loop count, two mode lines, the row count, then rows of DAC
        ' and time in milliseconds, and a closing checksum line. 12.50 is expected to load as 12,
        ' and the empty time of 300 as Nothing.
        IO.File.WriteAllLines(file, {"AP_SQDATA,", "3,", "1,", "1,", "3,", "100,1500,", "12.50,250,", "300,,", "5f0,"})

        Answer(AddressOf Main.tsmiSeqOpen.PerformClick, Press("Open", file))

        Assert.EndsWith(" - open.csv", Main.Text)
        Assert.Equal("3", ControlWindow.txtLoopNum.Text)
        Assert.Equal({1, 1}, {ControlWindow.cmbBitmode.SelectedIndex, ControlWindow.cmbPolar.SelectedIndex})
        Assert.Equal({"100", "12", "300"}, ControlWindow.SeqDataCol0.Take(3))
        Assert.Equal({"1.5", "0.25", Nothing}, ControlWindow.SeqDataCol1.Take(3))
        ' Five points: (0,100), (1.5,100), (1.5,12), (1.75,12), and the drop to 0 at 1.75, where
        ' the untimed row 300 ends the sequence.
        Assert.Equal(5, Viewer.ChartProgView.Series(2).Points.Count)
    End Sub

    <Theory>
    <InlineData("SQDATA", 1)>
    <InlineData("AP_SQDATA", 102)>
    Public Sub OpeningAFileThatIsNotASequenceFileShowsTheErrorAndKeepsTheTitle(header As String, rows As Integer)
        Dim file As String = Path.Combine(Folder, "other.csv")
        ' The fifth line always matches the number of rows that follow, so only a wrong header or
        ' a count of 102 can cause the refusal.
        IO.File.WriteAllLines(file, {header & ",", "1,", "2,", "1,", rows & ","}.Concat(Enumerable.Repeat("100,1000,", rows)))

        Dim said = Answer(AddressOf Main.tsmiSeqOpen.PerformClick, Press("Open", file), Press("OK"))

        Assert.Equal("Loading of the Sequence Data is failed" & vbCrLf & "The Sequence Data may be damaged.", said(1))
        Assert.EndsWith(" - untitled", Main.Text)
    End Sub

    <Fact>
    Public Sub SaveWritesTheSequenceWithItsChecksumAndShowsTheFileName()
        TypeRows(("100", "1.5"), ("2000", "2"), ("-500", "0.5"))
        ControlWindow.txtLoopNum.Text = "3"
        Dim file As String = Path.Combine(Folder, "saved.csv")

        Answer(AddressOf Main.tsmiSeqSave.PerformClick, Press("Save", file))

        ' Times are written in milliseconds, so 1.5 becomes 1500 and 0.5 becomes 500, and the line
        ' after the rows holds the checksum.
        Assert.Equal({"AP_SQDATA,", "3,", "2,", "1,", "3,", "100,1500,", "2000,2000,", "-500,500,", "9294b6d1,"}, IO.File.ReadAllLines(file))
        Assert.EndsWith(" - saved.csv", Main.Text)
        Assert.False(ControlWindow.mblnSeqEdit)

        ' An empty loops box fails the save before an earlier file is touched.
        ControlWindow.txtLoopNum.Text = ""
        Dim kept As String = Path.Combine(Folder, "kept.csv")
        IO.File.WriteAllText(kept, "kept")
        ' Two OK presses answer two messages, and only the last, ending in SaveEditFile:Exception,
        ' is checked.
        Dim said = Answer(AddressOf Main.tsmiSeqSave.PerformClick, Press("Save", kept), Press("OK"), Press("OK"))
        Assert.EndsWith(" SaveEditFile:Exception", said.Last())
        Assert.Equal("kept", IO.File.ReadAllText(kept))
        Assert.EndsWith(" - saved.csv", Main.Text)
    End Sub

    <Theory>
    <InlineData(0, 0, "100", "8bit/Non-Polarではファイルの保存はできません。")>
    <InlineData(2, 1, "", "有効なデータが入力されていません。")>
    <InlineData(2, 1, "abc", "無効な値が入ったセルがあるため、ファイルを保存できません。")>
    <InlineData(2, 1, "40000", "入力値範囲を超えているセルがあるため、ファイルを保存できません。")>
    Public Sub SaveIsRefusedWithItsMessage(bitmode As Integer, polar As Integer, dac As String, message As String)
        ControlWindow.cmbBitmode.SelectedIndex = bitmode
        ControlWindow.cmbPolar.SelectedIndex = polar
        ControlWindow.SeqDataCol0(0) = dac
        ControlWindow.SeqDataCol1(0) = "1"

        ' Each refusal must show exactly one message and leave the title untitled, so no file
        ' counts as saved.
        Assert.Equal({message}, Answer(AddressOf Main.tsmiSeqSave.PerformClick, Press("OK")))
        Assert.EndsWith(" - untitled", Main.Text)
    End Sub
End Class
