Imports WindowsApplication

Public Class MainWindowTests
    Inherits ProgramTest

    <Fact>
    Public Sub StartOpensBothWindowsInsideAnUntitledMainWindow()
        Dim version As String = FileVersionInfo.GetVersionInfo(GetType(frmMain).Assembly.Location).FileVersion
        ' The title joins the application name, ver. and the file version, and ends in - untitled
        ' while no file is open.
        Assert.Equal("シーケンス動作設定ソフトウェア ver. " & version & " - untitled", Main.Text)
        Assert.Same(Main, ControlWindow.MdiParent)
        Assert.Same(Main, Viewer.MdiParent)
        Assert.True(ControlWindow.Visible AndAlso Viewer.Visible)
        Assert.True(Main.tsmiFile.Enabled AndAlso Main.tsmiHelp.Enabled AndAlso Main.tsmiAbout.Enabled)
    End Sub

    <Fact>
    Public Sub EndSavesPositionsSizeAndColourAndTheNextStartRestoresThem()
        ' Reset comes first, so that values saved by an earlier test cannot make the restore pass
        ' by chance.
        Global.WindowsApplication.My.Settings.Reset()
        ControlWindow.Location = New Point(40, 30)
        Viewer.Location = New Point(60, 200)
        Viewer.Size = New Size(900, 500)
        Global.WindowsApplication.My.Settings.ProgDacCol = Color.Green

        ' Quitting must dispose the main window and save the settings. Reload then reads back what
        ' was written, before a fresh start.
        Main.tsmiQuit.PerformClick()
        Assert.True(Main.IsDisposed)
        Global.WindowsApplication.My.Settings.Reload()
        StartMain()

        Assert.Equal(New Point(40, 30), Forms.frmControl.Location)
        Assert.Equal(New Point(60, 200), Forms.frmSeqView.Location)
        Assert.Equal(New Size(900, 500), Forms.frmSeqView.Size)
        Assert.Equal(Color.Green, Forms.frmSeqView.ChartProgView.Series(2).Color)
    End Sub

    <Fact>
    Public Sub VersionOpensInsideTheMainWindowAndOpensAgainAfterClosing()
        ' The check runs twice: after OK disposes the form, Forms.frmAbout must hand back a new
        ' instance that opens again.
        For Each time As Integer In {1, 2}
            Main.tsmiAbout.PerformClick()
            Dim about As frmAbout = Forms.frmAbout
            Assert.Same(Main, about.MdiParent)
            Assert.True(about.Visible)
            Assert.Equal(frmMain.APP_NAME, about.lblAppName.Text)
            Assert.EndsWith(FileVersionInfo.GetVersionInfo(GetType(frmMain).Assembly.Location).FileVersion, about.lblVersion.Text)
            about.btnOK.PerformClick()
            Assert.True(about.IsDisposed)
        Next
    End Sub
End Class
