' Main MDI window of the sequence-setting tool. On load it names the UI thread, checks that the
' runtime string contains "v4", and only then enables the menus and shows the sequence view and
' control panel as child forms. The Open and Save menu items move data between the control panel's
' grid and a file through CSequenceFile. The path of the current file, held in sbSequenceFileName,
' is written into the title bar. Unsaved edits are tracked by frmControl.mblnSeqEdit. On closing,
' the child-window positions are stored in My.Settings and restored on the next start.
Imports System.Text
Imports System.Runtime.InteropServices

''-----------------------------------------------------------------------
''メイン処理クラス
''-----------------------------------------------------------------------
Public Class frmMain
    Public Const APP_NAME As String = "シーケンス動作設定ソフトウェア"          ''アプリケーション名

    ''変数定義
    Public Const SEQ_ROW_MAX As Integer = 99                                        ''シーケンス最大行数(=行番号の上限)
    ''' <summary>
    ''' With SEQ_ROW_MAX at 99, this evaluates to 100 rows.
    ''' </summary>
    Public Const SEQ_ROW_SHOW_MAX = SEQ_ROW_MAX + 1                                 ''実行シーケンスの表示行数(最終行に実行終了シーケンスサマリー表示)
    ''' <summary>
    ''' Holds the full path of the last file that was opened or saved successfully. It is cleared
    ''' and refilled only after a successful Open or Save, so a failed operation keeps the previous
    ''' name.
    ''' </summary>
    Public sbSequenceFileName As System.Text.StringBuilder = New StringBuilder(1024)   ''シーケンスデータファイル名

    ''-------------------------------------------------------------------------------
    '' MainWindowが初期化されるときに発生するイベント
    ''-------------------------------------------------------------------------------
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ''特に必要なもの
        Me.FormRename("\untitled")                                     ''タイトルバーに表示するデータファイル名の初期化
        ' Thread.Name can be assigned only once and throws if set again, so it is named only when
        ' no earlier code has done so.
        If System.Threading.Thread.CurrentThread.Name Is Nothing Then
            System.Threading.Thread.CurrentThread.Name = "MainThread"  ''スレッド名がない時はスレッドの命名
        End If

        ''まずは無効にしておく
        tsmiFile.Enabled = False
        tsmiHelp.Enabled = False
        tsmiAbout.Enabled = False

        ''Framework4以外ならば動作させない
        Dim Ver As String = ""
        ' ImageRuntimeVersion is a string such as "v4.0.30319"; a "v2.0.50727" image has no "v4"
        ' substring, so IndexOf returns -1. In that case the method exits with the File, Help and
        ' About menus still disabled, and InitializeSequence never runs.
        Ver = System.Reflection.Assembly.GetExecutingAssembly().ImageRuntimeVersion
        If (-1 = Ver.IndexOf("v4")) Then
            MessageBox.Show("In order to run this software, more than " & Chr(34) & ".NET Framework 4" & Chr(34) & " is required.",
                                                Me.GetType.Assembly.GetName.Name,
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Runs only after the runtime check passes; it re-enables the menus disabled above and
        ' opens the child forms.
        InitializeSequence()
    End Sub


    ''-------------------------------------------------------------------------------
    '' シーケンス動作設定機能の初期化
    ''-------------------------------------------------------------------------------
    Public Sub InitializeSequence()
        ''使用可能にする
        tsmiFile.Enabled = True
        tsmiHelp.Enabled = True
        tsmiAbout.Enabled = True

        ''シーケンスコントロールの表示
        frmSeqView.Location = CType(My.Settings("frmSeqLocation"), Point)              ''フォーム位置を設定ファイルより読み込む
        ' MdiParent is assigned before Show so that each form opens inside this container rather
        ' than as a top-level window.
        frmSeqView.MdiParent = Me
        frmSeqView.Show()

        ''操作パネルの表示
        frmControl.MdiParent = Me                                                       ''MdiParentをフォームに設定し、フォーム内からイベントを受け取る
        frmControl.Show()

        frmControl.intSeqEnd = -1                                                       ''Statusはパケットから取得するのでf値がどこの値にきてもStatusは有効(得る)
    End Sub


    ''-------------------------------------------------------------------------------
    '' データファイル名(タイトル)を指定された文字列に変更する処理
    ''-------------------------------------------------------------------------------
    Public Sub FormRename(ByVal str As String)
        ''フォームのタイトルを再設定する
        Dim Idx As Integer = str.LastIndexOfAny({"\"c, "/"c})
        ' The version shown in the title is read from the file version resource of this
        ' executable, not from the assembly version.
        Dim FileVerInfo As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
        If (0 <= Idx) Then
            Me.Text = APP_NAME & " ver. " & FileVerInfo.FileVersion & " - " & str.Remove(0, Idx + 1)
        Else
            Me.Text = APP_NAME & " ver. " & FileVerInfo.FileVersion & " - " & "( )"
        End If
    End Sub


    ''-------------------------------------------------------------------------------
    '' 終了要求を認識すると発生するイベント
    ''-------------------------------------------------------------------------------
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' A minimized window reports an off-screen Location, so neither position is stored in that
        ' state. The state of frmControl alone decides for both forms. Settings are saved whatever
        ' the window state.
        If (frmControl.WindowState <> FormWindowState.Minimized) Then
            ''シーケンスコントロールの終了処理
            My.Settings("frmControlLocation") = frmControl.Location

            ''フォーム位置を設定ファイルへ保存する
            My.Settings("frmSeqLocation") = frmSeqView.Location
        End If

        ''設定ファイルへ保存
        My.Settings.Save()
    End Sub


    ''-------------------------------------------------------------------------------
    '' フォームがアンロードされるときに発生するイベント
    ''-------------------------------------------------------------------------------
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''-------------------------------------------------------------------------------
    '' ウィンドウの表示再開 VB .Net版
    ''-------------------------------------------------------------------------------
    Public Shared Function SendMessage(ByVal hWnd As HandleRef, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr

    End Function
    ''' <summary>
    ''' Win32 message ID for the redraw switch. In the standard usage, a wParam of 0 turns redrawing
    ''' off and 1 turns it back on.
    ''' </summary>
    Public Const WM_SETREDRAW As Integer = &HB
    ''' <summary>
    ''' Must be paired with EndControlUpdate around a bulk grid rewrite, as in tsmiSeqOpen_Click.
    ''' HandleRef keeps the control referenced for the duration of the call.
    ''' </summary>
    Public Shared Sub BeginControlUpdate(ByVal control As Control)
        Dim wparam As New HandleRef(control, control.Handle)
        SendMessage(wparam, WM_SETREDRAW, IntPtr.Zero, IntPtr.Zero)
    End Sub
    Public Shared Sub EndControlUpdate(ByVal control As Control)

        Dim wparam As New HandleRef(control, control.Handle)

        SendMessage(wparam, WM_SETREDRAW, New IntPtr(1), IntPtr.Zero)
        ' Invalidate queues a repaint of the whole control, so rows changed while redraw was off
        ' are drawn again.
        control.Invalidate()

    End Sub

    ''-------------------------------------------------------------------------------
    '' バージョン表示メニューがクリックされたときに発生するイベント
    ''-------------------------------------------------------------------------------
    Private Sub tsmiAbout_Click(sender As System.Object, e As System.EventArgs) Handles tsmiAbout.Click
        ' バージョン表示フォーム表示
        frmAbout.StartPosition = FormStartPosition.CenterScreen
        ' Shown as a child of this form through the default instance, so repeated clicks reuse the
        ' same About form.
        frmAbout.MdiParent = Me 'Mdiフォームを表示するには、Mdiプロパティを設定する（MainFormIsMdiContainerプロパティをTrueにする）
        frmAbout.Show()
    End Sub

    ''----------------------------------------------------------------------------------------------------------
    '' ソフトウェア終了メニューがクリックされたときに発生するイベント
    ''----------------------------------------------------------------------------------------------------------
    Private Sub tsmiQuit_Click(sender As Object, e As EventArgs) Handles tsmiQuit.Click
        ' Closing the form raises Form1_Closing, which writes the window positions and saves the
        ' settings.
        Me.Close()
    End Sub


    ''----------------------------------------------------------------------------------------------------------
    '' シーケンスデータを読み込むメニューがクリックされたときに発生するイベント
    ''----------------------------------------------------------------------------------------------------------
    Private Sub tsmiSeqOpen_Click(sender As Object, e As EventArgs) Handles tsmiSeqOpen.Click
        Dim FileName As String
        Dim cSeqFile As New CSequenceFile

        ' If the grid holds unsaved edits, the user may save first through the Save handler.
        ' Answering No discards the edits, and loading continues either way.
        If frmControl.mblnSeqEdit Then
            Dim Ret As DialogResult = MessageBox.Show("Are you sure you want to save the edited Sequence Data?",
                                                Me.GetType.Assembly.GetName.Name,
                                                MessageBoxButtons.YesNo,
                                                MessageBoxIcon.Question)
            If (Ret = Windows.Forms.DialogResult.Yes) Then
                Me.tsmiSeqSave_Click(sender, e)
            End If
        End If

        ''シーケンスファイル名を取得
        FileName = cSeqFile.OpenDialog(My.Settings.FilePath)

        ''ファイル名が取得できていたらファイルの内容を読み込んで Sequence Data を参照できるようにする
        If FileName <> "" Then
            ' Cell checks are suppressed while the grid is filled from the file. They are switched
            ' back on after the load, whether it succeeds or fails.
            frmControl.blnSeqCheckCell = False      '警告表示をしないようにする

            ''データグリッド書き込み処理に入る前にBeginControlUpdate
            BeginControlUpdate(frmControl.DataGridView2)        'データグリッドの表示をオフにする(再描画停止)

            ''まずは Sequence Data を空にしておく
            frmControl.SequenceEditNew()                                ''Sequence Data のグリッド表示初期化

            ' Open runs only after SequenceEditNew has emptied the grid. On failure, the title and
            ' sbSequenceFileName still name the previous file while the grid no longer holds its
            ' data.
            If cSeqFile.Open(FileName) Then                             ''Sequence Data ファイルの読み込み開始
                sbSequenceFileName.Clear()
                sbSequenceFileName.Append(FileName)                     ''データファイル名(タイトル)を更新
                Me.FormRename(sbSequenceFileName.ToString)
                frmControl.mblnSeqEdit = False
            Else
                MessageBox.Show("Loading of the Sequence Data is failed" & vbCr & vbLf & "The Sequence Data may be damaged.",
                                Me.GetType.Assembly.GetName.Name,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
            End If

            frmControl.blnSeqCheckCell = True       '警告表示をするようにする
            EndControlUpdate(frmControl.DataGridView2)      'データグリッドの表示を有効にする(全行が更新される)
            ' Called after redraw is restored, so the viewer reflects the grid in its final loaded
            ' state.
            frmControl.UpdateSequenceViewer()               ''Sequence Viewer を更新する

        End If
    End Sub

    ''----------------------------------------------------------------------------------------------------------
    '' シーケンスデータをファイルへ書き込むメニューがクリックされたときに発生するイベント
    ''----------------------------------------------------------------------------------------------------------
    Private Sub tsmiSeqSave_Click(sender As Object, e As EventArgs) Handles tsmiSeqSave.Click
        Dim FileName As String
        Dim cSeqFile As New CSequenceFile

        ''8bit/Non-Polar... の時はファイル管理処理(新規、開く、保存、名前を付けて保存等)ができないようにする
        If (frmControl.cmbBitmode.SelectedIndex = 0) AndAlso (frmControl.cmbPolar.SelectedIndex = 0) Then
            MessageBox.Show("8bit/Non-Polarではファイルの保存はできません。",
                                    Me.GetType.Assembly.GetName.Name,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
            Exit Sub
        End If

        ''シーケンスが正しく入力されているかチェックする
        Select Case frmControl.IsValidDataGridValue()
            Case -1
                MessageBox.Show("有効なデータが入力されていません。",
                                Me.GetType.Assembly.GetName.Name,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                Exit Sub
            Case -2
                MessageBox.Show("無効な値が入ったセルがあるため、ファイルを保存できません。",
                                Me.GetType.Assembly.GetName.Name,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                Exit Sub
            Case -3
                MessageBox.Show("入力値範囲を超えているセルがあるため、ファイルを保存できません。",
                                Me.GetType.Assembly.GetName.Name,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error)
                Exit Sub
            Case Else
        End Select

        ''シーケンスファイル名を取得
        FileName = cSeqFile.SaveDialog(My.Settings.FilePath)
        ' An empty name means no file was chosen in the dialog, so nothing is written and the edit
        ' flag stays set.
        If FileName = "" Then
            Exit Sub
        End If

        ''ファイル名を取得できたらファイルに書き込み保存開始
        If Not cSeqFile.Save(FileName) Then Exit Sub     ''シーケンス動作設定をファイルに保存する

        ' A failed Save, whose message is already shown, leaves the title and edit flag.
        sbSequenceFileName.Clear()
        sbSequenceFileName.Append(FileName)     ''データファイル名(タイトル)を更新
        Me.FormRename(sbSequenceFileName.ToString)
        ' Clearing the flag means a later Open proceeds without the prompt to save.
        frmControl.mblnSeqEdit = False
    End Sub

End Class
