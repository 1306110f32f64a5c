' Edits a table of up to 100 DAC/time steps in a two-column virtual-mode grid and passes the
' result to a sequence viewer form. Two string arrays are the grid's only data store.
' CellValueNeeded reads them, while typing (CellValidating then CellDataCheck), paste, cut and
' delete write them. Check_Seq_End finds the leading run of filled rows, and Check_Seq turns that
' run into integer DAC values and cumulative times and then drives the viewer, clearing everything
' if any row fails. The polarity and bit-mode combo boxes pick the allowed DAC range through
' GetDacScale, and changing either one recolours column 0 and rebuilds the sequence.
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.ComponentModel

Public Class frmControl

    ''' <summary>
    ''' Seq Data (Col0) <Dim>
    ''' </summary>
    ''' <remarks>シーケンスデータの保持を行う配列（ｘデータ (dac)）</remarks>
    Public SeqDataCol0(99) As String
    ''' <summary>
    ''' Seq Data (Col1) <Dim>
    ''' </summary>
    ''' <remarks>シーケンスデータの保持を行う配列（ｙデータ (s)）</remarks>
    Public SeqDataCol1(99) As String
    '入力可能なデータの最大・最小(dac)
    Public SEQ_NPOL_16_DAC_MIN As Integer = &H0
    ''' <summary>
    ''' Allowed DAC ranges per polarity and bit mode, read by GetDacScale. The non-polar ranges
    ''' start at zero, and the polar 12- and 16-bit ranges are symmetric, for example −32000 to
    ''' 32000 for 16 bits.
    ''' </summary>
    Public SEQ_NPOL_16_DAC_MAX As Integer = &HFFFF
    Public SEQ_NPOL_12_DAC_MIN As Integer = &H0
    Public SEQ_NPOL_12_DAC_MAX As Integer = &HFFF
    Public SEQ_POL_16_DAC_MIN As Integer = -32000
    Public SEQ_POL_16_DAC_MAX As Integer = 32000
    Public SEQ_POL_12_DAC_MIN As Integer = -2000
    Public SEQ_POL_12_DAC_MAX As Integer = 2000
    Public SEQ_POL_8_DAC_MIN As Integer = &H0
    Public SEQ_POL_8_DAC_MAX As Integer = &HFF

    ''' <summary>
    ''' ∑(Seq Data Col0)
    ''' </summary>
    ''' <remarks>Check_Seqで作成</remarks>
    Public arraySeqDGDac(99) As Double
    ''' <summary>
    ''' ∑(Seq Data Col1)
    ''' </summary>
    ''' <remarks>Check_Seqで作成</remarks>
    Public arraySeqDGTime(99) As Double

    ''' <summary>
    ''' シーケンス有効行の最終行
    ''' </summary>
    ''' <remarks>最終有効行のINDEXを保持〔０〜〕{-1：無効行}</remarks>
    Public intSeqEnd As Integer = -1

    ''' <summary>
    ''' データグリッドの変更があったかフラグ
    ''' </summary>
    ''' <remarks>シーケンス編集時に変更があったかを保持（セーブ時に使用）
    ''' </remarks>
    Public mblnSeqEdit As Boolean = False
    'セルチェックフラグ
    Public blnSeqCheckCell As Boolean = True
    ''' <summary>
    ''' True only while the Ctrl+V handler copies clipboard text into the arrays, and CellValidating
    ''' skips CellDataCheck while it is set. When blnSeqCheckCell above is False, CellDataCheck does
    ''' not write a valid DAC value, so the array keeps its previous text.
    ''' </summary>
    Public blnSeqDownCtrV As Boolean = False
    '時間の入力書式正規表現
    Private seq_time As New Regex("^[0-9.]+$")

    'MseecとSEQ時間の許容差　1msec ~ 9999.999sec
    Private SEQ_MSECOND_MIN As Double = 1
    ''' <summary>
    ''' The bounds are in milliseconds while cells hold seconds, so every check multiplies or
    ''' divides by 1000: 1 ms to 9999999 ms is 0.001 s to 9999.999 s.
    ''' </summary>
    Private SEQ_MSECOND_MAX As Double = 9999999
    'DACの入力書式正規表現(小数点付き、符号対応)
    Public number As New Regex("^[+-]?[0-9.]+$")
    Public intProgEnd As Integer = 0
    ''' <summary>
    ''' Custom format that keeps one to three decimals and rounds beyond that: 2 becomes "2.0" and
    ''' 1.23456 becomes "1.235".
    ''' </summary>
    Public dbl_TIME_FORMAT As String = "0.0##"


    ''' <summary>
    ''' Adding the CS_NOCLOSE class style disables Close on the window menu and the title-bar close
    ''' button, so the user cannot close this form directly.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Const CS_NOCLOSE As Integer = &H200
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ClassStyle = cp.ClassStyle Or CS_NOCLOSE
            Return cp
        End Get
    End Property

#Region "シーケンス編集中(オリジナル追加関数)"
    ''' <summary>
    ''' 文字列中の文字数をカウントする関数
    ''' </summary>
    ''' <param name="s">文字列</param>
    ''' <param name="c">カウントする文字</param>
    ''' <returns>文字数</returns>
    ''' <remarks></remarks>
    Public Shared Function CountChar(s As String, c As Char) As Integer
        ' Counts by removing every c and measuring how much the string shrinks: "1-2-3" with '-'
        ' gives 5 − 3 = 2. Callers use it to reject input with more than one minus sign or decimal
        ' point.
        Return s.Length - s.Replace(c, "").Length
    End Function

    ''' <summary>
    ''' 設定できる最大・最小のDACを取得
    ''' </summary>
    ''' <param name="polar"></param>
    ''' <param name="bitmode"></param>
    ''' <param name="min"></param>
    ''' <param name="max"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetDacScale(ByVal polar As Integer, ByVal bitmode As Integer, ByRef min As Integer, ByRef max As Integer) As Boolean
        'polar, bitmodeを利用した分岐
        If polar = 0 Then  '非極性の場合
            ' Fills min and max and returns True only for a known pair. Any unsupported pair
            ' (non-polar with mode 0, an index outside 0–2, or polar not 0 or 1) sets min 0 and
            ' max −1, an empty range that makes every "min <= v <= max" test fail. Example: polar
            ' 1 with bit mode 2 gives −32000..32000, and polar 0 with bit mode 1 gives 0..4095.
            ' Callers in this form ignore the return value and rely on that empty range.
            If bitmode = 0 Then
                '範囲外
                min = &H0
                max = -1
                Return False
            ElseIf bitmode = 1 Then
                '12bit
                min = SEQ_NPOL_12_DAC_MIN
                max = SEQ_NPOL_12_DAC_MAX
            ElseIf bitmode = 2 Then
                '16bit
                min = SEQ_NPOL_16_DAC_MIN
                max = SEQ_NPOL_16_DAC_MAX
            Else
                min = &H0
                max = -1
                Return False
            End If
        ElseIf polar = 1 Then '極性の場合
            If bitmode = 0 Then
                '8bit
                min = SEQ_POL_8_DAC_MIN
                max = SEQ_POL_8_DAC_MAX
            ElseIf bitmode = 1 Then
                '12bit
                min = SEQ_POL_12_DAC_MIN
                max = SEQ_POL_12_DAC_MAX
            ElseIf bitmode = 2 Then
                '16bit
                min = SEQ_POL_16_DAC_MIN
                max = SEQ_POL_16_DAC_MAX
            Else
                min = &H0
                max = -1
                Return False
            End If
        Else    'エラー
            min = &H0
            max = -1
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' 時間入力のチェックを行い、問題なければdoubleへ変換する
    ''' </summary>
    ''' <param name="strValue">時間の文字列[seq]</param>
    ''' <param name="outDouble">元に返すdouble値[seq]</param>
    ''' <returns>✔正常 ☓異常</returns>
    ''' <remarks>数字と小数点のみの入力なら✔を返す</remarks>
    Public Function CheckTimeFormatToDouble(ByVal strValue As String, ByRef outDouble As Double) As Boolean
        ' Nothing or empty text is reported as valid with 0, so callers that need a real duration
        ' must reject empty cells themselves, as Check_Seq_End does.
        Dim value As Double = 0
        If strValue Is Nothing OrElse strValue = "" Then
            '何も無い場合は0を返す(問題なし)
            outDouble = 0
            Return True
        End If
        ' The regex admits only digits and dots, so signs, exponents and spaces are refused. Text
        ' such as "1..2" passes the regex but fails TryParse below.
        If 0 <= strValue.IndexOf(vbTab) _
     OrElse False = seq_time.IsMatch(strValue) Then
            outDouble = 0
            Return False
        End If
        If False = Double.TryParse(strValue, value) Then
            outDouble = 0
            Return False
        End If

        'ミリ秒書式へ
        If (value * 1000) < SEQ_MSECOND_MIN OrElse SEQ_MSECOND_MAX < (value * 1000) Then
            outDouble = 0
            Return False
        End If
        outDouble = value
        Return True
    End Function

    ''' <summary>
    ''' シーケンスビューの背景色の更新
    ''' </summary>
    ''' <remarks>選択されているシーケンスの部分の背景色を変更する(backColorである)</remarks>
    Public Sub ChangeBackColorSequenceViewer()
        ' Walks all 100 grid rows and calls BackColor_Change on the viewer form with each selected
        ' row index. This relies on the grid having exactly 100 rows, as set in
        ' SetSeqDataGridViewStyle.
        For i As Integer = 0 To 99
            If DataGridView2.Rows(i).Selected Then
                Call frmSeqView.BackColor_Change(i)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' 新規シーケンス編集
    ''' </summary>
    ''' <remarks>シーケンス配列を初期化する</remarks>
    Public Sub SequenceEditNew()
        Dim i As Integer

        ' Clears both arrays, which the grid reads on demand through CellValueNeeded, then moves
        ' focus to the first cell.
        For i = 0 To 99
            SeqDataCol0(i) = Nothing
            SeqDataCol1(i) = Nothing
        Next
        DataGridView2.Focus()
        DataGridView2.CurrentCell = DataGridView2(0, 0)
    End Sub

    ''' <summary>
    ''' シーケンスビュー × コントロール
    ''' 連絡事項を更新
    ''' </summary>
    ''' <remarks>シーケンスビューの更新、主に色の処理を行う</remarks>
    Public Sub UpdateSequenceViewer()
        ' Does nothing while the viewer is hidden. Otherwise it rebuilds through Check_Seq and,
        ' when no valid row exists, also calls the viewer's Clear_All_Plot and NothingProg.
        If frmSeqView.Visible Then
            Call Check_Seq()
            If intSeqEnd = -1 Then
                'All Clear
                Call frmSeqView.Clear_All_Plot()
                Call frmSeqView.NothingProg()
            End If
        End If
    End Sub
    ''' <summary>
    ''' SeqDataCol0, SeqDataCol1の内容をチェックし異常なデータをクリアする関数
    ''' SeqDataCol0, SeqDataCol1を順にチェックし、有効なデータを配列に格納
    ''' 変換が不可能な場合は配列をクリアする
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Check_Seq()
        Dim unDacMin As Integer
        Dim unDacMax As Integer
        Dim i As Integer
        Dim unDac As Integer
        Dim dblTimeCumSum As Double = 0
        Dim dblTime As Double
        ' The return value is ignored. An unsupported combo pair yields min 0 and max −1, so the
        ' first row fails the range test and all sequence arrays are reset.
        GetDacScale(Me.cmbPolar.SelectedIndex, Me.cmbBitmode.SelectedIndex, unDacMin, unDacMax)
        '∑TIMEに反映
        intSeqEnd = Check_Seq_End()
        If intSeqEnd = -1 Then
            'シーケンスは空
            frmSeqView.MdiParent = frmMain
            Call frmSeqView.Show()
        Else
            ' Each row must pass the DAC test and then the time test. Otherwise
            ' Dispose_AllArrSeqData runs and the loop ends, which also discards values already
            ' stored for earlier rows.
            For i = 0 To intSeqEnd
                '範囲チェック  不適切な行があれば全て消去
                If Integer.TryParse(SeqDataCol0(i), unDac) AndAlso unDacMin <= unDac AndAlso unDac <= unDacMax Then
                    '問題なし
                    '配列へ
                    arraySeqDGDac(i) = unDac
                Else
                    Call Dispose_AllArrSeqData()
                    Exit Sub
                End If

                '時間を秒単位で累積
                If CheckTimeFormatToDouble(SeqDataCol1(i), dblTime) Then
                    dblTimeCumSum += dblTime
                    '★シーケンス
                    arraySeqDGTime(i) = dblTimeCumSum
                Else
                    Call Dispose_AllArrSeqData()
                    Exit Sub
                End If
            Next i

            ' The X-axis maximum is set to the cumulative time of the last valid row, 3.75 in the
            ' example above.
            If frmSeqView.Visible Then
                Call frmSeqView.Clear_All_Plot()
                Call frmSeqView.Draw_Graph()
                Call frmSeqView.Set_Interval()
                frmSeqView.ChartProgView.ChartAreas(0).AxisX.Maximum = arraySeqDGTime(intSeqEnd)
            Else
                '非表示である場合
                frmSeqView.MdiParent = frmMain
                Call frmSeqView.Show()
            End If
            Call ChangeBackColorSequenceViewer()
        End If

    End Sub
    ''' <summary>
    ''' 全てのSEQデータ配列を消去
    ''' </summary>
    Private Sub Dispose_AllArrSeqData()
        ' Both arrays are replaced with separate zero-filled 100-element clones of one template.
        ' Any code still holding a reference to the previous arrays keeps their old contents.
        Dim arr As Double() = New Double(99) {}

        arraySeqDGDac = DirectCast(arr.Clone(), Double())
        arraySeqDGTime = DirectCast(arr.Clone(), Double())
        Call frmSeqView.Clear_All_Plot()
        Call ChangeBackColorSequenceViewer()
        Call frmSeqView.NothingProg()
    End Sub
    ''' <summary>
    ''' データグリッドビュー(clntrlView.SeqDataCol0, clntrlView.SeqDataCol1)になにか入力されている行から、有効な行の一番大きいインデックスを探す。
    ''' </summary>
    ''' <returns>データグリッドビューになにか入力されている行から、有効な行の一番大きいインデックス。有効な行がない場合は-1が返る</returns>
    ''' <remarks></remarks>
    Public Function Check_Seq_End() As Integer
        ' Scans from row 0 and stops at the first row whose DAC or time cell is Nothing or empty
        ' (the = Nothing comparison matches both), or whose time fails CheckTimeFormatToDouble or
        ' equals 0. It returns the index before the stop. If rows 0 and 1 are filled and row 2
        ' lacks its DAC, it returns 1; all 100 rows filled gives 99, and an empty first row gives
        ' −1. DAC text is tested only for presence here, not for range or format.
        Dim i As Integer = 0
        Dim blnErrNulCol0 As Integer = 0
        Dim blnErrNulCol1 As Integer = 0
        Dim value As Double
        Do
            If SeqDataCol0(i) = Nothing Then
                blnErrNulCol0 = 1
            End If
            If SeqDataCol1(i) = Nothing Then
                blnErrNulCol1 = 1
            Else
                If False = CheckTimeFormatToDouble(SeqDataCol1(i), value) Then
                    blnErrNulCol1 = 1
                Else
                    If value = 0.0 Then
                        blnErrNulCol1 = 1
                    End If
                End If
            End If
            If blnErrNulCol0 = 1 OrElse blnErrNulCol1 = 1 Then

                Exit Do
            End If
            i += 1
            If i = 100 Then Exit Do
        Loop
        Return i - 1
    End Function
    ''' <summary>
    ''' DataGridView2のスタイル設定
    ''' </summary>
    ''' <remarks>スタイル設定</remarks>
    Private Sub SetSeqDataGridViewStyle()
        ''<DataGridView2 Setting>
        With DataGridView2
            ' In virtual mode the grid stores no values; CellValueNeeded supplies them from
            ' SeqDataCol0 and SeqDataCol1. RowCount must therefore stay at 100 to match those
            ' arrays' indexes 0–99.
            .VirtualMode = True
            .ColumnCount = 2
            .RowCount = 100
            .RowHeadersWidth = 76
            Dim j As Integer
            For j = 0 To 1
                .Columns(j).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(j).Width = 120
            Next j
            .Select()
        End With
    End Sub
    ''' <summary>
    ''' CellValidating内またはコピペした時にデータをチェックする。[シーケンス]
    ''' </summary>
    ''' <param name="col">列番号(0:dac, 1:time)</param>
    ''' <param name="row">行番号</param>
    ''' <param name="strValue">入力されている値　時間は秒単位</param>
    ''' <remarks>CellValidating内またはコピペした時にデータをチェック後、修正を行う。</remarks>
    Sub CellDataCheck(ByVal col As Integer, ByVal row As Integer, ByVal strValue As String)
        Dim dblVal As Double
        Dim intVal As Integer
        Dim strDacFormat As String = "0"

        ' Marks the sequence as edited on every call, even when the input is then rejected.
        mblnSeqEdit = True

        Select Case col
            ' Column 0 accepts an optional sign followed by digits, with at most one minus and one
            ' dot, and the text must parse as an Integer; anything else clears the cell to
            ' Nothing. For example, "+5" is stored as "5", "1.0" fails Integer.TryParse and is
            ' cleared, and "-" alone fails the regex.
            Case 0
                '整数のみ
                ''' <remarks>正規表現で処理</remarks>
                If strValue Is Nothing OrElse -1 < strValue.IndexOf(vbTab) OrElse False = number.IsMatch(strValue) OrElse 1 < CountChar(strValue, "-"c) OrElse 1 < CountChar(strValue, "."c) OrElse strValue = "." Then
                    SeqDataCol0(row) = Nothing
                    Return
                End If
                If False = Integer.TryParse(strValue, intVal) Then
                    SeqDataCol0(row) = Nothing
                    Return
                End If

                ' The clamp uses the widest bounds across all modes, −32000 to 65535, not the
                ' selected mode's range: "70000" becomes "65535" and "-40000" becomes "-32000".
                ' Values outside the selected mode's range are shown later as red cells and make
                ' Check_Seq reset the arrays.
                If blnSeqCheckCell = True Then
                    '符号や大きさがおかしい場合は変換する
                    If intVal < SEQ_POL_16_DAC_MIN Then
                        SeqDataCol0(row) = Format(SEQ_POL_16_DAC_MIN, strDacFormat)
                    ElseIf SEQ_NPOL_16_DAC_MAX < intVal Then
                        SeqDataCol0(row) = Format(SEQ_NPOL_16_DAC_MAX, strDacFormat)
                    Else
                        SeqDataCol0(row) = Format(intVal, strDacFormat)
                    End If
                End If
            ' Unlike column 0, invalid time text is replaced with the minimum rather than cleared,
            ' and out-of-range values are clamped. For example, "abc" gives "0.001", "0.0004"
            ' gives "0.001", "20000" gives "9999.999", and "1.23456" is stored as "1.235".
            Case 1
                '時間 0.001秒～9999.999秒まで
                ''' <remarks>正規表現で処理</remarks>
                If strValue Is Nothing OrElse -1 < strValue.IndexOf(vbTab) OrElse False = seq_time.IsMatch(strValue) OrElse 1 < CountChar(strValue, "."c) Then
                    SeqDataCol1(row) = (SEQ_MSECOND_MIN / 1000).ToString(dbl_TIME_FORMAT)
                    Return
                End If
                If False = Double.TryParse(strValue, dblVal) Then
                    SeqDataCol1(row) = (SEQ_MSECOND_MIN / 1000).ToString(dbl_TIME_FORMAT)
                    Return
                End If
                If dblVal < SEQ_MSECOND_MIN / 1000 Then
                    SeqDataCol1(row) = (SEQ_MSECOND_MIN / 1000).ToString(dbl_TIME_FORMAT)
                ElseIf SEQ_MSECOND_MAX / 1000 < dblVal Then
                    SeqDataCol1(row) = (SEQ_MSECOND_MAX / 1000).ToString(dbl_TIME_FORMAT)
                Else
                    SeqDataCol1(row) = dblVal.ToString(dbl_TIME_FORMAT)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' シーケンスに不正な値が入っていないかチェック
    ''' </summary>
    ''' <returns>０（正常時）</returns>
    ''' <returns>-1（シーケンス無し）</returns>
    ''' <returns>-2（クラッシュ）</returns>
    ''' <returns>-3（範囲外）</returns>
    Public Function IsValidDataGridValue() As Integer
        ' Tests only the leading run found by Check_Seq_End, so rows after the first gap are
        ' ignored. With polar 1 and bit mode 2, a DAC of "12.5" fails Integer.TryParse and returns
        ' −2, while "40000" is out of range and returns −3. The time bounds match those in
        ' CheckTimeFormatToDouble.
        Dim intSeqEndTmp As Integer
        Dim arrayValue As Integer = 0
        Dim arrayTime As Double = 0.0R
        Dim dac_min As Integer
        Dim dac_max As Integer
        Dim i As Integer

        intSeqEndTmp = Check_Seq_End()

        If intSeqEndTmp = -1 Then
            Return -1   'シーケンス無し（有効行無し
        End If

        '不正な値が無いかチェック
        GetDacScale(Me.cmbPolar.SelectedIndex, Me.cmbBitmode.SelectedIndex, dac_min, dac_max)
        For i = 0 To intSeqEndTmp
            If SeqDataCol0(i) = Nothing OrElse SeqDataCol1(i) = Nothing Then
                Return -2              'シーケンスにクラッシュがあった
            End If
            If Integer.TryParse(SeqDataCol0(i), arrayValue) AndAlso Double.TryParse(SeqDataCol1(i), arrayTime) Then
                If arrayValue < dac_min OrElse dac_max < arrayValue Then
                    Return -3        'シーケンスが範囲外であった
                End If
                If arrayTime < (SEQ_MSECOND_MIN / 1000) OrElse (SEQ_MSECOND_MAX / 1000) < arrayTime Then
                    Return -3
                End If
            Else
                Return -2
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' 不正な行から最後の行までを読み取り、そこから空行であると仮定して、DataGridView1, DataGridView2の文字列を消去する(intSeqEnd=0に対応する)
    ''' </summary>
    ''' <returns>消去した行数</returns>
    ''' <remarks></remarks>
    Private Function InvalidLineToBlankLine() As Integer
        ' Finds the first row with a missing DAC or time cell, an unparsable time or a zero time,
        ' then sets that row and every later row to Nothing. Is Nothing is used here, so an empty
        ' DAC string still counts as present, while an empty time parses as 0 and stops the scan.
        ' It returns 100 minus the stop index even when those rows were already empty: three valid
        ' rows give 97, and 100 valid rows give 0.
        Dim i As Integer
        Dim intLine As Integer = 0
        i = 0
        Dim value As Double
        Do
            '異常データが見つかった時点で
            '最後までクリア
            '"SeqDataCol0　>|<　SeqDataCol1"
            If SeqDataCol0(i) Is Nothing Then
                Exit Do
            End If
            If SeqDataCol1(i) Is Nothing Then
                Exit Do
            End If
            If False = CheckTimeFormatToDouble(SeqDataCol1(i), value) Then
                Exit Do
            End If
            If value = 0.0 Then
                Exit Do
            End If
            i += 1
            If i = 100 Then Exit Do  'データシートの行数の上限を越えた場合
        Loop


        If i <= 99 Then
            intLine = 100 - i  '消去した行の行数
            Do Until i = 100
                'フォームに表示された配列を消去
                SeqDataCol0(i) = Nothing
                SeqDataCol1(i) = Nothing
                i += 1
            Loop
        End If
        Return intLine
    End Function
    ''' <summary>
    ''' Sequenceの有効行が、先頭行から始まっているかチェックする
    ''' </summary>
    ''' <returns>True[先頭行から始まっている] / False[途中行からの記述はある]</returns>
    ''' <remarks>先頭行から始まっていない場合、ファイルから行を読み取る際に不正なデータが混入する恐れがあるため</remarks>
    Private Function IsValidFirstLine() As Boolean
        ' Is Nothing is used, so empty strings in row 0 count as present, unlike the = Nothing
        ' tests in Check_Seq_End. And evaluates both sides here, which has no side effects.
        If Not SeqDataCol0(0) Is Nothing And Not SeqDataCol1(0) Is Nothing Then
            Return True
        End If
        Return False
    End Function
#End Region

#Region "シーケンス編集中(オリジナル･イベント)"

    ''' <summary>
    ''' Setting the combo indexes raises their SelectedIndexChanged handlers. On first load the
    ''' arrays are still empty, so those handlers return before touching the grid, whose rows are
    ''' created afterwards by SetSeqDataGridViewStyle.
    ''' </summary>
    Private Sub frmControl_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'コンボボックスの初期値を設定する
        Me.cmbBitmode.SelectedIndex = 2
        Me.cmbPolar.SelectedIndex = 1
        Me.Location = My.Settings.frmControlLocation
        Call SetSeqDataGridViewStyle()
    End Sub
    ''' <summary>
    ''' 行ヘッダーに行番号をつける
    ''' </summary>
    Private Sub DataGridView_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridView2.CellPainting
        '列ヘッダー以外の行ヘッダーの時
        If e.ColumnIndex < 0 And 0 <= e.RowIndex Then
            '背景などを描画してからRowIndexを描画
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            '行番号を描画する範囲を決定する
            Dim indexRect As Rectangle = _
               e.CellBounds
            ' Shrinking the bounds by 2 pixels on each side keeps the number off the header
            ' border. The number is the 1-based row index, so index 0 shows "1". Setting Handled
            ' stops the default header painting from drawing over it.
            indexRect.Inflate(-2, -2)
            '行番号を描画する
            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), _
                e.CellStyle.Font, indexRect, e.CellStyle.ForeColor, _
                TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles the clipboard and deletion here because virtual mode keeps the data in the arrays.
    ''' Cut, delete and paste write SeqDataCol0 and SeqDataCol1, then refresh the grid through
    ''' frmMain.EndControlUpdate and the viewer through UpdateSequenceViewer. The current cell
    ''' address, read once here, is the top-left target for a paste.
    ''' </summary>
    Private Sub DataGridView2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView2.KeyDown
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        Dim ColIndex As Integer = dgv.CurrentCellAddress.X
        Dim RowIndex As Integer = dgv.CurrentCellAddress.Y

        'セルが読み取り専用かを見る
        If dgv.ReadOnly Then
            Exit Sub
        End If
        'コントロール + Cが押された時の処理
        If (e.Modifiers And Keys.Control) = Keys.Control AndAlso e.KeyCode = Keys.C Then
            ' With every cell selected, Ctrl+C is swallowed and nothing is copied.
            If dgv.AreAllCellsSelected(True) Then
                e.Handled = True
                Exit Sub
            End If
            ' Mono's grid has no copy of its own, so the selected cells are copied here; Mono ends its lines with vbLf alone.
            If dgv.SelectedCells.Count > 0 Then Clipboard.SetText(Regex.Replace(dgv.GetClipboardContent().GetText(), "\r?\n", vbNewLine))
        End If
        '[Del]キー、[Back]キー、[Ctrl] + [X]キー、[Ctrl] + [V]キーが押された時の処理
        If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Or (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.X Then
            '[Delete]キーが押された時
            '選択されているセルをクリアする
            Try
                ' Cut first copies the selection with line endings normalized, then rewrites the
                ' clipboard text. When the number of tab-separated pieces minus 3 is zero, or is
                ' twice the last line index, the first character of every line is dropped. For
                ' example, two lines with five pieces give (5 − 3) / 1 = 2. One trailing line
                ' break is always appended. With every cell selected, the cut is swallowed and
                ' nothing is cleared.
                If e.KeyCode = Keys.X Then
                    If dgv.AreAllCellsSelected(True) Then
                        e.Handled = True
                        Exit Sub
                    End If
                    ' Mono's GetClipboardContent ends lines with vbLf alone, where Windows writes vbNewLine.
                    Clipboard.SetText(Regex.Replace(dgv.GetClipboardContent().GetText(), "\r?\n", vbNewLine))
                    With Clipboard.GetDataObject()
                        'クリップボードからデータを取得
                        Dim stringTmp As String = CStr(.GetData(DataFormats.UnicodeText))

                        '改行やタブで分割されているのを配列に取り込む
                        Dim ArrayY As String() = Split(stringTmp, vbNewLine)
                        Dim ArrayX As String() = Split(stringTmp, vbTab)

                        Dim yRange As Integer = UBound(ArrayY)
                        Dim xRange As Integer = UBound(ArrayX)
                        xRange += 1

                        If xRange - 3 = 0 Or (xRange - 3) / yRange = 2 Then
                            Dim i As Integer
                            For i = 0 To UBound(ArrayY)
                                ArrayY(i) = Mid(ArrayY(i), 2)
                            Next
                            stringTmp = String.Join(vbNewLine, ArrayY)
                        End If
                        'クリップボードへコピー（改行一つ付き）
                        Clipboard.SetText(stringTmp & vbNewLine)

                    End With
                End If

                ' Only the arrays are cleared; a full selection clears all 100 rows with
                ' Array.Clear. An exception from the clipboard calls above skips the clearing and
                ' is swallowed by the empty Catch.
                If dgv.AreAllCellsSelected(True) Then
                    Array.Clear(SeqDataCol0, 0, 100)
                    Array.Clear(SeqDataCol1, 0, 100)
                Else
                    For Each cell As DataGridViewCell In dgv.SelectedCells
                        If cell.ColumnIndex = 0 Then
                            SeqDataCol0(cell.RowIndex) = Nothing
                        ElseIf cell.ColumnIndex = 1 Then
                            SeqDataCol1(cell.RowIndex) = Nothing
                        End If
                    Next
                End If

                Call frmMain.EndControlUpdate(dgv)
                mblnSeqEdit = True
                Call Me.UpdateSequenceViewer()

            Catch ex As Exception
            End Try
        ElseIf (e.Modifiers And Keys.Control) = Keys.Control And e.KeyCode = Keys.V Then
            ' The text is split into lines on CRLF and into cells on tabs. Values land at the
            ' current cell and spread right and down, and each written cell is selected.
            With Clipboard.GetDataObject()
                'クリップボードからデータを取得
                Dim stringTmp As String = CStr(.GetData(DataFormats.UnicodeText))

                ' Both flags stay changed until the paste is done, so pasted text goes into the arrays
                ' raw. Invalid values show up only as red cells.
                blnSeqCheckCell = False
                blnSeqDownCtrV = True
                '改行やタブで分割されているのを配列に取り込む
                Dim ArrayY As String() = Split(stringTmp, vbNewLine)
                Dim yRange As Integer = UBound(ArrayY)
                '最終行が空白かどうかで範囲を決定
                If Not System.Text.RegularExpressions.Regex.IsMatch(ArrayY(ArrayY.Length - 1), ".*[0-9].*") Then
                    yRange -= 1
                End If

                Dim y As Integer
                For y = 0 To yRange
                    Dim ArrayX As String() = Split(ArrayY(y), vbTab)
                    Dim x As Integer
                    For x = 0 To UBound(ArrayX)
                        ' Pieces that would fall beyond column 1 or row 99 are skipped, so a wide
                        ' or long paste is cut off at the table edges.
                        If ColIndex + x < 2 And RowIndex + y < 100 Then
                            Select Case ColIndex + x
                                Case 0
                                    Me.SeqDataCol0(RowIndex + y) = ArrayX(x)
                                Case 1
                                    Me.SeqDataCol1(RowIndex + y) = ArrayX(x)
                            End Select
                            dgv(ColIndex + x, RowIndex + y).Selected = True
                        End If
                    Next
                Next

                blnSeqDownCtrV = False
                blnSeqCheckCell = True
                Call frmMain.EndControlUpdate(dgv)
                mblnSeqEdit = True
                Call Me.UpdateSequenceViewer()
            End With
        End If
    End Sub

    ''' <summary>
    ''' On release of C, whatever the modifiers, the clipboard text left by the copy is reshaped as
    ''' in cut: lines lose their first character when the tab count matches, and one line break is
    ''' appended. Clipboard.SetText rejects empty text, hence the Nothing test. It is skipped when
    ''' all cells are selected, and exceptions are swallowed.
    ''' </summary>
    Private Sub DataGridView2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView2.KeyUp
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        Try
            Select Case e.KeyCode
                Case Keys.C
                    'コントロール + Cが押された時の処理
                    If dgv.AreAllCellsSelected(True) Then
                        Exit Sub
                    End If

                    With Clipboard.GetDataObject()
                        'クリップボードからデータを取得
                        Dim str As String = CStr(.GetData(DataFormats.UnicodeText))

                        '改行やタブで分割されているのを配列に取り込む
                        Dim StrY As String() = Split(str, vbNewLine)
                        Dim StrX As String() = Split(str, vbTab)
                        Dim yRange As Integer = UBound(StrY)
                        Dim xRange As Integer = UBound(StrX)

                        xRange += 1
                        If xRange - 3 = 0 Or (xRange - 3) / yRange = 2 Then  '2列のみの縦選択をした場合　or 2x2の選択をした場合
                            str = str.Trim
                            Dim i As Integer
                            For i = 0 To UBound(StrY)
                                StrY(i) = Mid(StrY(i), 2)
                            Next

                            str = String.Join(vbNewLine, StrY)
                        End If
                        'クリップボードへコピー（改行一つ付き）
                        'エラーメッセージを回避
                        If str <> Nothing Then
                            Clipboard.SetText(str & vbNewLine)
                        End If

                    End With
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ' Mono raises CellMouseUp over cells only; MouseUp also catches a click on a row header.
    Private Sub DataGridView2_CellMouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles DataGridView2.CellMouseUp, DataGridView2.MouseUp
        '○シーケンスビューアの表示
        If frmSeqView.Visible Then
            ' After a click while the viewer is shown, calls its Clear_Plot and then re-applies
            ' the highlight for every selected row.
            frmSeqView.Clear_Plot()
            Call ChangeBackColorSequenceViewer
        End If
    End Sub

    ''' <summary>
    ''' In virtual mode the editor must be filled from the arrays. The stored text of the current
    ''' cell is appended to the text box, so editing starts from the array value. Exceptions are
    ''' ignored.
    ''' </summary>
    Private Sub DataGridView2_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView2.EditingControlShowing

        Dim dgv As DataGridView = DirectCast(sender, DataGridView)


        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then

            Dim dtb As DataGridViewTextBoxEditingControl _
                    = DirectCast(e.Control, DataGridViewTextBoxEditingControl)
            Dim ColIndex As Integer = dgv.CurrentCellAddress.X
            Dim RowIndex As Integer = dgv.CurrentCellAddress.Y

            Try
                Select Case ColIndex
                    Case 0
                        If SeqDataCol0(RowIndex) IsNot Nothing Then
                            dtb.AppendText(SeqDataCol0(RowIndex))
                        End If
                    Case 1
                        If SeqDataCol1(RowIndex) IsNot Nothing Then
                            dtb.AppendText(SeqDataCol1(RowIndex))
                        End If
                End Select
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs CellDataCheck only for an edit that is open and changed, and not during a paste; the
    ''' cleaned value goes into the array, not into e. For time cells, whose text may have been
    ''' rewritten (for example "2" to "2.0"), frmMain.EndControlUpdate is called afterwards.
    ''' UpdateSequenceViewer runs whenever the guard passes, and any exception cancels the edit.
    ''' </summary>
    Private Sub DataGridView2_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles DataGridView2.CellValidating
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        Try
            'データがコミットされていないときはデータのチェックを行わない
            ' Mono never sets IsCurrentCellDirty, so an open editor whose value changed stands for an uncommitted edit.
            If (e.RowIndex = dgv.NewRowIndex) OrElse (dgv.IsCurrentCellInEditMode = False) OrElse Not DirectCast(dgv.EditingControl, IDataGridViewEditingControl).EditingControlValueChanged Then
                Exit Sub
            End If

            Dim ColIndex As Integer = dgv.CurrentCellAddress.X
            Dim RowIndex As Integer = dgv.CurrentCellAddress.Y

            '貼り付け中はデータのチェックを行わない
            If blnSeqDownCtrV = False Then
                If ColIndex = -1 Or RowIndex = -1 Then Exit Sub
                Call Me.CellDataCheck(ColIndex, RowIndex, e.FormattedValue.ToString)
                If ColIndex = 1 Then
                    '強制的にテキストを書き換え
                    Call frmMain.EndControlUpdate(Me.DataGridView2)
                End If
            End If
            Call Me.UpdateSequenceViewer()
        Catch ex As Exception
            dgv.CancelEdit()
        End Try
    End Sub

    ''' <summary>
    ''' Cancels editing while Ctrl is held. Otherwise it resets the cell to black on white, so the
    ''' red error colouring set in CellValueNeeded does not show while typing.
    ''' </summary>
    Private Sub DataGridView2_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridView2.CellBeginEdit
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        Dim ColIndex As Integer = dgv.CurrentCellAddress.X
        Dim RowIndex As Integer = dgv.CurrentCellAddress.Y
        ' Mono begins editing on a letter or digit held with Ctrl, which Windows never does.
        If (ModifierKeys And Keys.Control) = Keys.Control Then e.Cancel = True : Exit Sub

        dgv(ColIndex, RowIndex).Style.ForeColor() = Color.Black
        dgv(ColIndex, RowIndex).Style.BackColor() = Color.White

    End Sub

    ' Windows repaints a cell whose style changes; Mono only raises CellStyleChanged.
    Private Sub DataGridView2_CellStyleChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellStyleChanged
        DataGridView2.InvalidateCell(e.ColumnIndex, e.RowIndex)
    End Sub

    ''' <summary>
    ''' Supplies each cell's text from the arrays and colours the cell as a side effect. Column 0 is
    ''' checked against the currently selected DAC range: with polar 0 and bit mode 1 (0–4095),
    ''' "5000" shows red. Column 1 uses CheckTimeFormatToDouble, so an empty time counts as valid
    ''' and stays white. Cells in edit mode are skipped so the editor text is not replaced, and any
    ''' exception shows the cell blank.
    ''' </summary>
    Private Sub DataGridView2_CellValueNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValueEventArgs) Handles DataGridView2.CellValueNeeded
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        Dim blnTimeCellValue As Boolean
        Dim unDacMax As Integer
        Dim unDacMin As Integer
        Dim dblRunTime As Double

        '仮想モードでセルの値が要求されているときに、既に編集中の場合は、
        'e.Valueに値を設定する必要はありません

        Try
            If dgv(e.ColumnIndex, e.RowIndex).IsInEditMode Then
                Exit Sub
            End If

            '時間セルの値の中身を確かめる
            blnTimeCellValue = CheckTimeFormatToDouble(SeqDataCol1(e.RowIndex), dblRunTime)

            'e.ColumnIndexとe.RowIndexによって返す値を設定する
            Select Case e.ColumnIndex
                Case 0
                    '空白行であるならば、色を変えない
                    If SeqDataCol0(e.RowIndex) = Nothing Then
                        e.Value = Nothing
                        dgv(e.ColumnIndex, e.RowIndex).Style.BackColor() = Color.White
                        Exit Sub
                    End If

                    Call GetDacScale(Me.cmbPolar.SelectedIndex, Me.cmbBitmode.SelectedIndex, unDacMin, unDacMax)
                    e.Value = SeqDataCol0(e.RowIndex)
                    Dim unDac As Integer
                    If Not Integer.TryParse(SeqDataCol0(e.RowIndex), unDac) Then
                        dgv(e.ColumnIndex, e.RowIndex).Style.BackColor() = Color.Red
                    Else
                        If unDacMin <= unDac AndAlso unDac <= unDacMax Then
                            dgv(e.ColumnIndex, e.RowIndex).Style.BackColor() = Color.White
                        Else
                            dgv(e.ColumnIndex, e.RowIndex).Style.BackColor() = Color.Red
                        End If
                    End If

                Case 1
                    If blnTimeCellValue Then
                        dgv(e.ColumnIndex, e.RowIndex).Style.BackColor() = Color.White
                    Else
                        dgv(e.ColumnIndex, e.RowIndex).Style.BackColor() = Color.Red
                    End If
                    e.Value = SeqDataCol1(e.RowIndex)

            End Select
        Catch
            e.Value = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Truncates the table at its first invalid row, repaints the grid if anything was cleared,
    ''' rebuilds the sequence and brings the viewer to the front. InvalidLineToBlankLine also counts
    ''' rows that were already empty, so the repaint happens whenever fewer than 100 rows are valid.
    ''' </summary>
    Private Sub btnSeqView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSeqView.Click

        '不正な行以降を空行にしてデータグリッドを整理
        If 0 <> InvalidLineToBlankLine() Then
            Me.DataGridView2.Invalidate()
        End If

        '整理後のデータグリッドでシーケンスを作成
        Call Me.Check_Seq()

        frmSeqView.Activate()
    End Sub
    ''' <summary>
    ''' Only digits and Backspace reach the text box through typing. Text entered another way is
    ''' left for LostFocus to normalize.
    ''' </summary>
    Private Sub txtLoopNum_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtLoopNum.KeyPress
        If e.KeyChar < "0"c OrElse "9"c < e.KeyChar Then
            If e.KeyChar <> ControlChars.Back Then e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Normalizes the loop count to 0–65535: "70000" becomes "65535", and empty text or a number
    ''' too large for Integer becomes "0".
    ''' </summary>
    Private Sub txtLoopNum_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLoopNum.LostFocus
        Dim tgtVal As Integer
        Dim RetVal As Integer
        If Not Integer.TryParse(Me.txtLoopNum.Text, tgtVal) Then
            RetVal = 0
        Else
            If tgtVal < 0 Then
                RetVal = 0
            ElseIf 65535 < tgtVal Then
                RetVal = 65535
            Else
                RetVal = tgtVal
            End If
        End If
        Me.txtLoopNum.Text = (RetVal).ToString("0")
    End Sub

    ' A DropDownList raises no TextChanged under Mono, so the handlers follow SelectedIndexChanged.
    Private Sub cmbPolar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPolar.SelectedIndexChanged
        'データがなければ
        If String.IsNullOrEmpty(SeqDataCol0(0)) Then
            Exit Sub
        End If
        ' Recolours all 100 DAC cells against the new range (white when empty or in range, red
        ' otherwise), then rebuilds the sequence through Check_Seq. The early exit when row 0's
        ' DAC is empty skips both steps, even if later rows hold data.
        Dim unDacMax As Integer
        Dim unDacMin As Integer
        Dim dgv As DataGridView = Me.DataGridView2
        Call GetDacScale(Me.cmbPolar.SelectedIndex, Me.cmbBitmode.SelectedIndex, unDacMin, unDacMax)
        Dim i As Integer = 0
        For i = 0 To SeqDataCol0.Length - 1
            If SeqDataCol0(i) = Nothing Then
                dgv(0, i).Style.BackColor() = Color.White
            Else
                Dim unDac As Integer
                If Not Integer.TryParse(SeqDataCol0(i), unDac) Then
                    dgv(0, i).Style.BackColor() = Color.Red
                ElseIf unDacMin <= unDac AndAlso unDac <= unDacMax Then
                    dgv(0, i).Style.BackColor() = Color.White
                Else
                    dgv(0, i).Style.BackColor() = Color.Red
                End If
            End If
        Next i
        Call Check_Seq()

    End Sub

    ''' <summary>
    ''' Follows the same steps as the polarity handler, including the early exit on an empty first
    ''' DAC cell, when the bit mode changes.
    ''' </summary>
    Private Sub cmbBitmode_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbBitmode.SelectedIndexChanged
        If String.IsNullOrEmpty(SeqDataCol0(0)) Then
            Exit Sub
        End If
        Dim unDacMax As Integer
        Dim unDacMin As Integer
        Dim dgv As DataGridView = Me.DataGridView2
        Call GetDacScale(Me.cmbPolar.SelectedIndex, Me.cmbBitmode.SelectedIndex, unDacMin, unDacMax)
        Dim i As Integer = 0
        For i = 0 To SeqDataCol0.Length - 1
            If SeqDataCol0(i) = Nothing Then
                dgv(0, i).Style.BackColor() = Color.White
            Else
                Dim unDac As Integer
                If Not Integer.TryParse(SeqDataCol0(i), unDac) Then
                    dgv(0, i).Style.BackColor() = Color.Red
                ElseIf unDacMin <= unDac AndAlso unDac <= unDacMax Then
                    dgv(0, i).Style.BackColor() = Color.White
                Else
                    dgv(0, i).Style.BackColor() = Color.Red
                End If
            End If
        Next i
        Call Check_Seq()

    End Sub

#End Region

End Class
