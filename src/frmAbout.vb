''-----------------------------------------------------------------------
''バージョン表示クラス
''-----------------------------------------------------------------------
Public Class frmAbout

    Private Sub frmAbout_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' FileVersion is read from the version resource of the file the executing assembly was
        ' loaded from, so it shows the file version, not the assembly version.
        Dim FileVerInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
        lblAppName.Text = frmMain.APP_NAME
        lblVersion.Text = "ver. " & FileVerInfo.FileVersion
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
