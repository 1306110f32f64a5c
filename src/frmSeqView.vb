''' <summary>
''' Shows a stored DAC sequence as a step chart. On load the form copies step values and end times
''' from frmControl into its own arrays. Set_Interval fits the X axis to the last end time and the Y
''' axis to rounded DAC bounds. Chart_Initialize attaches the three series, and Draw_Graph plots the
''' steps. BackColor_Change shades the time span of one step. The text boxes let the user change the
''' time division and the DAC bounds, which Change_DacScl applies to the Y axis. Colours, size and
''' location are kept in My.Settings.
''' </summary>
Public Class frmSeqView

#Region "宣言部"

    ' 最大・最小ＤＡＣ値
    '
    Protected dblMaxDac As Double = dblDefTimDiv
    ''' <summary>
    ''' Until a sequence is measured, the Y range defaults to 0 to dblDefTimDiv (100).
    ''' </summary>
    Private dblMinDac As Double = 0

    ' ラベルフォーマット
    '
    Protected strDacFormat As String = "0"  ' ＤＡＣラベルフォーマット
    ''' <summary>
    ''' Time values of 1 or more use this format; smaller ones use "0.0##" so that values such as
    ''' 0.005 still show.
    ''' </summary>
    Protected strTimeFormat As String = "0.0" ' 時間ラベルフォーマット

    ' プロット用シリーズ
    '
    Protected seriesDac As New DataVisualization.Charting.Series("DAC")

    ' 背景色のオンオフ用
    '
    Protected seriesArea As New DataVisualization.Charting.Series("背景色")
    ''' <summary>
    ''' Both area series are semi-transparent red bands that BackColor_Change fills, one at
    ''' SEQ_POL_16_DAC_MIN and one at SEQ_NPOL_16_DAC_MAX.
    ''' </summary>
    Protected seriesArea2 As New DataVisualization.Charting.Series("背景色２")

    ' プログラム実行用Dacデータ配列
    '
    Protected arrayDGDac() As Double
    Protected arrayDGTime() As Double
    ''' <summary>
    ''' intProgEnd is the index of the last sequence step; -1 means there is no sequence.
    ''' </summary>
    Protected intProgEnd As Integer

    ' 初期値関連
    '
    Protected Const dblDefTimDiv As Double = 100.0

#End Region

#Region "初期化"

    ' コンストラクタ
    '
    Sub New()
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Counts c by the drop in length once every c is removed; for example "1.2.3" with '.' gives 5
    ''' - 3 = 2.
    ''' </summary>
    Public Shared Function CountChar(ByVal s As String, ByVal c As Char) As Integer
        Return s.Length - s.Replace(c.ToString(), "").Length
    End Function

    ' フォームロード
    '
    Protected Sub frmSeqView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' ReDim(100) gives indices 0 to 100, so Draw_Graph can write index intProgEnd + 1 for any
        ' intProgEnd up to 99.
        ReDim arrayDGDac(100)
        ReDim arrayDGTime(100)

        ' フォームの初期設定

        Me.Size = My.Settings.frmSeqSize
        ' Restores the bounds that frmSeqView_closed saved.
        Me.Location = My.Settings.frmSeqLocation

        LblDacMax.BackColor = Color.Transparent
        ' Parenting the labels to the transparent Panel2 lets the background behind them show
        ' through.
        LblDacMax.Parent = Panel2
        LblDacMiddle.BackColor = Color.Transparent
        LblDacMiddle.Parent = Panel2
        LblDacMin.BackColor = Color.Transparent
        LblDacMin.Parent = Panel2
        Panel2.BackColor = Color.Transparent

        LblDac.BackColor = Color.Transparent
        LblDac.Parent = Panel2

        ' シーケンス時の情報をセットする

        For ii As Integer = 0 To 99
            arrayDGDac(ii) = frmControl.arraySeqDGDac(ii)
            arrayDGTime(ii) = frmControl.arraySeqDGTime(ii)
        Next

        ' A value of -1 selects the NothingProg branch below.
        intProgEnd = frmControl.intSeqEnd

        ' 初期表示

        ChartProgView.ChartAreas(0).AxisX.ScaleView.Size = 1000            ' グラフ表示 x 軸初期範囲
        ColorDialog1.FullOpen = True

        ' シーケンス実行が無い場合

        If intProgEnd = -1 Then

            NothingProg()

            Chart_Initialize()

            ' シーケンス実行がある場合

        Else

            ' Set_Interval needs the arrays and intProgEnd filled above, and it sets dblMaxDac and
            ' dblMinDac before they are displayed.
            Set_Interval()

            Chart_Initialize()

            ' 最大・最小ＤＡＣ値

            txtMaxDac.Text = Format(dblMaxDac, strDacFormat)

            ' プロット

            Draw_Graph()

        End If

    End Sub

    ' フォームシェイプス
    '
    Private Sub frmSeqView_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    ' フォームクローズ
    '
    Protected Sub frmSeqView_closed() Handles Me.FormClosed

        ' The bounds of a minimized window are not its normal bounds, so the last saved ones are
        ' kept.
        If Me.WindowState = FormWindowState.Minimized Then Exit Sub

        My.Settings.Item("frmSeqLocation") = Me.Location
        My.Settings.Item("frmSeqSize") = Me.Size

        My.Settings.Save()


    End Sub

    ' チャート初期化
    '
    Protected Sub Chart_Initialize()

        ' The series are re-added in a fixed order: index 0 is seriesArea2, 1 is seriesArea and 2
        ' is seriesDac. Color_Set, BackColor_Change and DacLineColor_Click address them by these
        ' indices, and the DAC line, added last, is drawn over the bands.
        ChartProgView.Series.Clear()                         ' 全シリーズクリア

        ChartProgView.Series.Add(seriesArea2)
        ChartProgView.Series.Add(seriesArea)
        ChartProgView.Series.Add(seriesDac)

        seriesDac.ChartType = DataVisualization.Charting.SeriesChartType.FastLine
        seriesArea.ChartType = DataVisualization.Charting.SeriesChartType.Area
        seriesArea2.ChartType = DataVisualization.Charting.SeriesChartType.Area

        seriesDac.BorderWidth = 1
        seriesArea.BorderWidth = 1
        seriesArea2.BorderWidth = 1


        Color_Set()                                             ' 色初期化
        ChartProgView.Series(0).IsVisibleInLegend = False       ' 凡例の設定
        ChartProgView.Series(1).IsVisibleInLegend = False       ' 凡例の設定

    End Sub

    ''' <summary>
    ''' Reads every colour from My.Settings; it uses series indices, so it must run after the three
    ''' series are added.
    ''' </summary>
    Sub Color_Set()

        Me.BackColor = My.Settings.Item("ProgFrmCol")
        ChartProgView.BackColor = My.Settings.Item("ProgFrmCol")
        ChartProgView.Series(2).Color = My.Settings.Item("ProgDacCol")
        ChartProgView.Series(1).Color = Color.FromArgb(50, Color.Red)
        ChartProgView.Series(0).Color = Color.FromArgb(50, Color.Red)

        ChartProgView.ChartAreas(0).BackColor = My.Settings.Item("ProgBackCol")
        ChartProgView.ChartAreas(0).AxisX.MinorGrid.LineColor = My.Settings.Item("ProgGridCol")
        ChartProgView.ChartAreas(0).AxisY.MinorGrid.LineColor = My.Settings.Item("ProgGridCol")

        ' Label DAC

        LblDac.ForeColor = My.Settings.Item("ProgDacCol")
        LblDacMax.ForeColor = My.Settings.Item("ProgDacCol")
        LblDacMiddle.ForeColor = My.Settings.Item("ProgDacCol")
        LblDacMin.ForeColor = My.Settings.Item("ProgDacCol")


    End Sub

    ' グラフ描画
    '
    Public Sub Draw_Graph()

        ' Re-reads the end index from frmControl, so the plot follows its current sequence rather
        ' than the copy made at load. Points are appended; nothing here clears earlier ones.
        intProgEnd = frmControl.intSeqEnd ' 実行シーケンスの最後を取得
        Dim intSetDacTime As Integer = 1

        ' アップデートをストップ

        seriesDac.Points.SuspendUpdates()

        ' With intProgEnd = -1 no steps are copied, index 0 is set to 0 below, and the single
        ' point (0,0) is plotted.
        For i As Integer = 0 To intProgEnd
            arrayDGDac(i) = frmControl.arraySeqDGDac(i)
            arrayDGTime(i) = frmControl.arraySeqDGTime(i)
        Next
        ' After the last step the line drops to 0, not to a value left from a longer sequence.
        arrayDGDac(intProgEnd + 1) = 0

        seriesDac.Points.AddXY(0, arrayDGDac(0))

        ' シーケンスのＤＡＣセットの数だけ足す

        For i As Integer = 0 To intProgEnd Step intSetDacTime
            ' Each step adds two points at the same time, first its own value and then the next
            ' one, so the line jumps vertically and draws a step. With times 1, 3 and values 5, 8
            ' the points are (0,5), (1,5), (1,8), (3,8), (3, value after the last step). The last
            ' pass reads element intProgEnd + 1, set to 0 above, so the arrays must hold one entry
            ' beyond the last step.
            seriesDac.Points.AddXY(arrayDGTime(i), arrayDGDac(i))
            seriesDac.Points.AddXY(arrayDGTime(i), arrayDGDac(i + intSetDacTime))
        Next

        ' アップデートスタート

        seriesDac.Points.ResumeUpdates()

    End Sub


    '　ｘ軸間隔設定
    '
    Public Sub Set_Interval()

        Dim intMin As Integer
        Dim intMax As Integer
        Dim dblMax As Double
        Dim dblMin As Double
        Dim dblSize As Double
        Dim inti As Integer, intj As Integer

        With ChartProgView.ChartAreas(0).AxisX.ScaleView


            ' 上限値

            ChartProgView.ChartAreas(0).AxisX.Maximum = arrayDGTime(intProgEnd)
            ' The axis ends at the last step's end time, which also sets the visible width.
            dblSize = arrayDGTime(intProgEnd)

            ' Only widths above 1 are rounded up, for example 37.2 becomes 38. Sub-second
            ' sequences keep their exact width.
            If dblSize > 1 Then
                dblSize = Math.Ceiling(dblSize)
            End If

            .SmallScrollSize = 1 ' ｸﾘｯｸした時の移動量、ズーム翌元点
            .Position = 0         ' 表示開始点
            .Size = dblSize      ' ｽｸﾛｰﾙ範囲全体から表示点数

            ' 区画幅設定

            If dblSize > 1 Then

                ' Ten divisions fill the view, so a width of 38 gives a division of 3.8.
                txtsecDiv.Text = Format(dblSize / 10, "0.0")  ' 区画幅

            ElseIf dblSize < 0.01 Then

                ' Widths below 0.01 are widened to 0.01, giving a division of 0.001.
                dblSize = 0.01
                ChartProgView.ChartAreas(0).AxisX.Maximum = 0.01
                .Size = 0.01
                txtsecDiv.Text = Format(dblSize / 10, "0.0##")  ' 区画幅

            Else

                txtsecDiv.Text = Format(dblSize / 10, "0.0##")  ' 区画幅

            End If

            ChartProgView.ChartAreas(0).AxisX.MinorGrid.Interval = dblSize / 10
            ChartProgView.ChartAreas(0).AxisX.Interval = dblSize / 10
            ChartProgView.ChartAreas(0).AxisX.LabelStyle.Interval = dblSize / 10

        End With

        ' x 軸表示 min, max dac データ取得

        For inti = 0 To intProgEnd

            ' Both accumulators start at 0, so the range always includes 0: dblMax is never
            ' negative and dblMin never positive.
            dblMax = Math.Max(dblMax, arrayDGDac(inti))
            dblMin = Math.Min(dblMin, arrayDGDac(inti))

        Next inti

        ' dac データ　bit mode 取得

        frmControl.GetDacScale(frmControl.cmbPolar.SelectedIndex, frmControl.cmbBitmode.SelectedIndex, intMin, intMax)


        ' maxDAC値計算
        Dim strDacDisp As String = Format(dblMax, "0.00")
        ' Counts integer digits minus one; for example 37 formats as "37.00", which gives 2, so
        ' the bound becomes "100". Any value below 10 gives 1 and a bound of 10. Five such digits
        ' use intMax itself.
        Dim intTmp As Integer = strDacDisp.Length - 3

        Select Case intTmp

            Case 0
                strDacDisp = "10"
            Case Is = 5
                strDacDisp = intMax.ToString
            Case Else
                strDacDisp = "1"

                For intj = 1 To intTmp
                    strDacDisp = strDacDisp & "0"
                Next

        End Select

        ' The rounded bound is capped at the top of the scale that GetDacScale returns for the
        ' current polarity and bit-mode selections.
        If Double.Parse(strDacDisp) > intMax Then

            dblMaxDac = intMax

        Else

            dblMaxDac = Double.Parse(strDacDisp)

        End If

        ' 下限値 
        '
        ' minDAC値計算
        strDacDisp = Format(dblMin, "0.00")
        ' A minimum of 0 or more keeps the lower bound at 0. Otherwise the same power-of-ten
        ' rounding applies, counting the sign, so -37 ("-37.00") gives "-100".
        If strDacDisp.Contains("-") = False Then
            strDacDisp = "0"
        Else
            intTmp = strDacDisp.Length - 4

            Select Case intTmp

                Case 0
                    strDacDisp = "-10"
                Case Is = 5
                    strDacDisp = intMin.ToString
                Case Else
                    strDacDisp = "-1"

                    For intj = 1 To intTmp
                        strDacDisp = strDacDisp & "0"
                    Next

            End Select

        End If

        ' A rounded bound below intMin is replaced by intMin. If the scale has intMax below
        ' intMin, both bounds are zeroed.
        If Double.Parse(strDacDisp) < intMin Then

            If intMax < intMin Then

                dblMaxDac = 0
                dblMinDac = 0

            Else

                dblMinDac = intMin

            End If

        Else

            dblMinDac = Double.Parse(strDacDisp)

        End If

        ' DAC の上下限値セット

        txtMaxDac.Text = Format(dblMaxDac, strDacFormat)
        txtMinDac.Text = Format(dblMinDac, strDacFormat)

        ' Pushes the computed bounds onto the Y axis and its labels.
        Change_DacScl()

    End Sub

    ' バックカラー設定
    '
    Public Sub BackColor_Change(ByVal select_row As Integer)

        ' Rows past the sequence end are ignored.
        If select_row > frmControl.intSeqEnd Then Exit Sub

        ' Row 0 is shaded from time 0. Any other row starts at the previous step's end time, so
        ' with end times 1 and 3, row 1 spans 1 to 3.
        If select_row = 0 Then

            seriesArea.Points.AddXY(0, CDbl(frmControl.SEQ_POL_16_DAC_MIN))
            seriesArea.Points.AddXY(frmControl.arraySeqDGTime(select_row), CDbl(frmControl.SEQ_POL_16_DAC_MIN))
            ' Series(0) is seriesArea2, not seriesArea, because of the order set in
            ' Chart_Initialize. Points build up on every call until Clear_Plot.
            ChartProgView.Series(0).Points.AddXY(0, Double.NaN)

            seriesArea2.Points.AddXY(0, CDbl(frmControl.SEQ_NPOL_16_DAC_MAX))
            seriesArea2.Points.AddXY(frmControl.arraySeqDGTime(select_row), CDbl(frmControl.SEQ_NPOL_16_DAC_MAX))
            ChartProgView.Series(1).Points.AddXY(0, Double.NaN)

        Else

            seriesArea.Points.AddXY(frmControl.arraySeqDGTime(select_row - 1), CDbl(frmControl.SEQ_POL_16_DAC_MIN))
            seriesArea.Points.AddXY(frmControl.arraySeqDGTime(select_row), CDbl(frmControl.SEQ_POL_16_DAC_MIN))
            ChartProgView.Series(0).Points.AddXY(0, Double.NaN)

            seriesArea2.Points.AddXY(frmControl.arraySeqDGTime(select_row - 1), CDbl(frmControl.SEQ_NPOL_16_DAC_MAX))
            seriesArea2.Points.AddXY(frmControl.arraySeqDGTime(select_row), CDbl(frmControl.SEQ_NPOL_16_DAC_MAX))
            ChartProgView.Series(1).Points.AddXY(0, Double.NaN)

        End If

    End Sub


#End Region

#Region "txtSecDiv"

    Private Sub txtSecDiv_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtsecDiv.KeyPress

        ' Only digits, backspace and '.' are typed. Enter is also suppressed from the text, but it
        ' is still checked below to commit the value.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' 入力可能キー制御

        If ((eventArgs.KeyChar < "0"c) Or (eventArgs.KeyChar > "9"c)) And _
                (eventArgs.KeyChar <> vbBack) And _
                (eventArgs.KeyChar <> ".") Then

            eventArgs.Handled = True

        End If

        ' enterキー

        If KeyAscii = Keys.Enter Then

            ' "." が１つの場合入力可とする

            Dim intCnt As Integer = CountChar(txtsecDiv.Text, "."c)

            ' Rejects text with more than one '.', empty text and a lone '.'. Rejected text is
            ' replaced by the current division below.
            If intCnt <= 1 And txtsecDiv.Text <> "" And txtsecDiv.Text <> "." Then

                ' The division is kept between 0.001 and 99999; "0" and smaller values become
                ' 0.001.
                If txtsecDiv.Text = "0" Then txtsecDiv.Text = 0.001

                If txtsecDiv.Text < 0.001 Then
                    txtsecDiv.Text = 0.001
                End If

                Dim dblTmp As Double = If(99999 < CDbl(txtsecDiv.Text), 99999, CDbl(txtsecDiv.Text))

                If dblTmp >= 1.0 Then
                    txtsecDiv.Text = Format(dblTmp, strTimeFormat)
                Else
                    txtsecDiv.Text = Format(dblTmp, "0.0##")
                End If

                ' Reading back the formatted text makes the axis use the rounded value shown, so
                ' 2.345 becomes 2.3.
                dblTmp = txtsecDiv.Text

                With ChartProgView.ChartAreas(0).AxisX
                    ' The view shows ten divisions, with a major grid line at each view width, and
                    ' scrolls back to the start; a division of 2.3 gives a width of 23.
                    .ScaleView.Size = dblTmp * 10
                    .MinorGrid.Interval = dblTmp
                    .MajorGrid.Interval = dblTmp * 10
                    .Interval = dblTmp
                    .LabelStyle.Interval = dblTmp
                    .ScaleView.Position = 0
                End With

            Else

                If ChartProgView.ChartAreas(0).AxisX.MinorGrid.Interval >= 1.0 Then
                    txtsecDiv.Text = Format(ChartProgView.ChartAreas(0).AxisX.MinorGrid.Interval, strTimeFormat)
                Else
                    txtsecDiv.Text = Format(ChartProgView.ChartAreas(0).AxisX.MinorGrid.Interval, "0.0##")
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Leaving the box without pressing Enter discards the edit and shows the division actually in
    ''' use.
    ''' </summary>
    Private Sub txtSecDiv_LostFocus() Handles txtsecDiv.LostFocus

        If ChartProgView.ChartAreas(0).AxisX.MinorGrid.Interval >= 1.0 Then
            txtsecDiv.Text = Format(ChartProgView.ChartAreas(0).AxisX.MinorGrid.Interval, strTimeFormat)
        Else
            txtsecDiv.Text = Format(ChartProgView.ChartAreas(0).AxisX.MinorGrid.Interval, "0.0##")
        End If

    End Sub

#End Region

#Region "最大・最小"

    ' txtMaxDac_KeyPress
    '
    Private Sub txtMaxDac_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMaxDac.KeyPress

        ' Digits, backspace and '-' are allowed; Enter commits.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Dim intMin As Integer
        Dim intMax As Integer

        ' 入力可能キー制御

        If ((eventArgs.KeyChar < "0"c) Or (eventArgs.KeyChar > "9"c)) And _
                ((eventArgs.KeyChar <> vbBack) And _
                (eventArgs.KeyChar <> "-"c)) Then

            eventArgs.Handled = True

        End If

        ' dac データ　bit mode 取得

        frmControl.GetDacScale(frmControl.cmbPolar.SelectedIndex, frmControl.cmbBitmode.SelectedIndex, intMin, intMax)

        If KeyAscii = Keys.Enter Then

            ' enterキー

            If txtMaxDac.Text <> "" AndAlso frmControl.number.IsMatch(txtMaxDac.Text) = True Then

                ' An entry above the scale's top falls back to intMax, or to 100 if intMax is
                ' negative. An entry at or below the current minimum becomes the minimum + 1, so a
                ' minimum of 50 and an entry of 40 give 51.
                If intMax >= txtMaxDac.Text Then

                    ' 入力できる最大ＤＡＣ＞現在の最大ＤＡＣ

                    If CDbl(txtMaxDac.Text) <= CDbl(txtMinDac.Text) Then

                        ' 現在の最大ＤＡＣ＜＝最小ＤＡＣ

                        txtMaxDac.Text = Integer.Parse(txtMinDac.Text) + 1

                    End If

                    ' 新しい最大ＤＡＣ

                    dblMaxDac = txtMaxDac.Text
                    txtMaxDac.Text = Format(dblMaxDac, strDacFormat)

                Else
                    ' 入力できる最大ＤＡＣ＜現在の最大ＤＡＣ


                    dblMaxDac = intMax

                    ' 入力できる最大ＤＡＣ＜０

                    If intMax < 0 Then
                        dblMaxDac = dblDefTimDiv
                    End If

                    txtMaxDac.Text = Format(dblMaxDac, strDacFormat)

                End If

                ' スケール変更

                Change_DacScl()

            Else
                ' 数値外

                txtMaxDac.Text = Format(dblMaxDac, strDacFormat)

            End If

        End If


    End Sub

    ' txtMinDac_KeyPress
    '
    Private Sub txtMinDac_KeyPress(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMinDac.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        Dim intMin As Integer
        Dim intMax As Integer

        ' 入力可能キー制御

        If ((eventArgs.KeyChar < "0"c) Or (eventArgs.KeyChar > "9"c)) And _
                                ((eventArgs.KeyChar <> vbBack) And _
                                (eventArgs.KeyChar <> "-"c)) Then

            eventArgs.Handled = True

        End If

        ' dac データ　bit mode 取得

        frmControl.GetDacScale(frmControl.cmbPolar.SelectedIndex, frmControl.cmbBitmode.SelectedIndex, intMin, intMax)

        If KeyAscii = Keys.Enter Then

            ' enterキー

            If txtMinDac.Text <> "" Then

                ' AndAlso keeps CDbl away from text that fails the number pattern. Such text, or
                ' text below intMin, is replaced by intMin.
                If frmControl.number.IsMatch(txtMinDac.Text) = True AndAlso intMin <= CDbl(txtMinDac.Text) Then

                    ' 入力した最小DAC値　＞＝　入力できる最小ＤＡＣ

                    If CDbl(txtMaxDac.Text) <= CDbl(txtMinDac.Text) Then

                        ' 入力した最小ＤＡＣが最大ＤＡＣを超えた場合
                        ' 入力した最小DAC値は -1 となる
                        txtMinDac.Text = Integer.Parse(txtMaxDac.Text) - 1

                    End If

                    ' An entry at or above the maximum became the maximum - 1 just above, so the
                    ' minimum always stays under the maximum here.
                    dblMinDac = txtMinDac.Text
                    txtMinDac.Text = Format(dblMinDac, strDacFormat)

                Else

                    ' 入力できる最小ＤＡＣ取得

                    dblMinDac = intMin

                    txtMinDac.Text = Format(dblMinDac, strDacFormat)

                End If

                ' スケール変更

                Change_DacScl()

            Else

                ' 数値外

                txtMinDac.Text = Format(dblMinDac, strDacFormat)

            End If

        End If


    End Sub

    ''' <summary>
    ''' Only Enter commits a bound; losing focus shows the stored value again.
    ''' </summary>
    Private Sub txtMaxDac_LostFocus() Handles txtMaxDac.LostFocus

        txtMaxDac.Text = Format(dblMaxDac, strDacFormat)

    End Sub

    Private Sub txtMinDac_LostFocus() Handles txtMinDac.LostFocus

        txtMinDac.Text = Format(dblMinDac, strDacFormat)

    End Sub

    '  スケール変更
    '
    Protected Sub Change_DacScl()

        ' Places the bounds on the Y axis: with 100 and -100, minor lines fall every 50 and the
        ' middle label reads 0. The major grid spans the whole range, so major lines fall only at
        ' the ends. When both bounds are 0, as Set_Interval can set, every interval here is 0.
        With ChartProgView.ChartAreas(0).AxisY

            ' 最大最小を設定

            .Maximum = dblMaxDac
            LblDacMax.Text = dblMaxDac
            .Minimum = dblMinDac
            LblDacMin.Text = dblMinDac

            .MinorGrid.Interval = (dblMaxDac - dblMinDac) / 4 ' 細かい方の間隔
            .Interval = (dblMaxDac - dblMinDac) / 2           ' 粗い方の間隔
            LblDacMiddle.Text = ((dblMaxDac - dblMinDac) / 2) + dblMinDac

        End With

        ' X&Y 軸目盛り設定

        ChartProgView.ChartAreas(0).AxisY.MajorGrid.Interval = dblMaxDac - dblMinDac            ' Y軸目盛り間隔
        ' One major X grid line falls at each visible width of the view.
        ChartProgView.ChartAreas(0).AxisX.MajorGrid.Interval = ChartProgView.ChartAreas(0).AxisX.ScaleView.Size

    End Sub


#End Region

#Region "リセット・クリア関連"

    ' Clear_Plot: グラフ上をクリア
    '
    Public Sub Clear_Plot()

        ' Removes only the shaded spans; the DAC line stays.
        seriesArea.Points.Clear()           ' シリーズクリア
        seriesArea2.Points.Clear()           ' シリーズクリア

    End Sub

    ' 完全クリア
    '
    Public Sub Clear_All_Plot()

        ' 完全クリア

        seriesDac.Dispose()
        ' The series are replaced by new objects; Chart_Initialize then clears the old ones from
        ' the chart and attaches the new ones.
        seriesArea.Dispose()
        seriesArea2.Dispose()

        seriesDac = New DataVisualization.Charting.Series("DAC")  ' DAC 用シリーズ
        seriesArea = New DataVisualization.Charting.Series("背景色")
        seriesArea2 = New DataVisualization.Charting.Series("背景色２")


        Chart_Initialize()

        seriesDac.Points.Clear()                                ' シーケンスデータシリーズクリア

        ' This reads frmControl.intProgEnd. When it is -1, a single point at (0,0) is plotted with
        ' a 1000-wide view.
        If frmControl.intProgEnd = -1 Then

            ChartProgView.ChartAreas(0).AxisX.MajorGrid.Interval = 1000  ' Ｘの目盛り間隔
            ChartProgView.ChartAreas(0).AxisX.ScaleView.Size = 1000

            seriesDac.Points.AddXY(0, 0)

        End If

    End Sub

    ' NothingProg 実行シーケンスがない場合
    '
    Public Sub NothingProg()

        ' Defaults for a missing sequence: Y from 0 to 100, an X maximum of 100 and a division of
        ' 100.
        dblMaxDac = dblDefTimDiv              ' max dac data
        dblMinDac = 0                         ' min

        ChartProgView.ChartAreas(0).AxisX.ScaleView.Size = 1000             ' grid 

        Change_DacScl()

        ' X&Y 軸目盛り設定

        ChartProgView.ChartAreas(0).AxisX.Maximum = dblDefTimDiv                ' Ｘの最大値
        ChartProgView.ChartAreas(0).AxisX.MinorGrid.Interval = dblDefTimDiv     ' Ｘの目盛り間隔
        ChartProgView.ChartAreas(0).AxisX.Interval = dblDefTimDiv
        ChartProgView.ChartAreas(0).AxisX.LabelStyle.Interval = dblDefTimDiv
        ChartProgView.ChartAreas(0).AxisX.ScaleView.Position = 0

        seriesDac.Points.AddXY(0, 0)

        txtsecDiv.Text = Format(dblDefTimDiv, strTimeFormat)    ' 区画幅

        txtMaxDac.Text = Format(dblMaxDac, strDacFormat)        ' DAC 値の上下限値セット
        txtMinDac.Text = Format(dblMinDac, strDacFormat)

    End Sub

#End Region

#Region "ToolTip設定"

    Private Sub Chart1_GetToolTipText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.ToolTipEventArgs) Handles ChartProgView.GetToolTipText

        If e.HitTestResult.ChartElementType = DataVisualization.Charting.ChartElementType.DataPoint Then

            ' The tip shows the point's time rounded to one decimal place, the series name and the
            ' value. This applies to any series, including the shaded bands.
            Dim Index As Integer = e.HitTestResult.PointIndex
            Dim dp As DataVisualization.Charting.DataPoint = e.HitTestResult.Series.Points(Index)

            'ツールチップを設定する
            ToolTip1.SetToolTip(ChartProgView, _
                String.Format("経過時間:{0},{1}:{2}", _
                    Math.Round(dp.XValue, 1), e.HitTestResult.Series.Name, dp.YValues(0)))
        End If

    End Sub

#End Region

#Region "色設定"

    Private Sub ViewerBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewerBackgroundColor.Click

        ColorDialog1.Color = Me.BackColor

        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' ユーザーが選択したColorを、Appプロパティに実際に反映する
            My.Settings.Item("ProgFrmCol") = ColorDialog1.Color
            ' Colour choices are written into My.Settings here; frmSeqView_closed saves them to
            ' disk.
            Me.BackColor = ColorDialog1.Color
            ChartProgView.BackColor = ColorDialog1.Color
        End If

    End Sub

    Private Sub GraphBackgroundColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GraphBackgroundColor.Click

        ColorDialog1.Color = ChartProgView.ChartAreas(0).BackColor

        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' ユーザーが選択したColorを、Appプロパティに実際に反映する
            My.Settings.Item("ProgBackCol") = ColorDialog1.Color
            ChartProgView.ChartAreas(0).BackColor = ColorDialog1.Color
        End If

    End Sub

    Private Sub AdditionalLineColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdditionalLineColor.Click

        ColorDialog1.Color = ChartProgView.ChartAreas(0).AxisX.MinorGrid.LineColor

        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' ユーザーが選択したColorを、Appプロパティに実際に反映する
            My.Settings.Item("ProgGridCol") = ColorDialog1.Color
            ChartProgView.ChartAreas(0).AxisX.MinorGrid.LineColor = ColorDialog1.Color
            ChartProgView.ChartAreas(0).AxisY.MinorGrid.LineColor = ColorDialog1.Color
        End If

    End Sub

    Private Sub DacLineColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DacLineColor.Click

        ColorDialog1.Color = ChartProgView.Series(2).Color

        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' ユーザーが選択したColorを、Appプロパティに実際に反映する
            My.Settings.Item("ProgDacCol") = ColorDialog1.Color
            ' Color_Set reapplies every colour from the settings, so the labels take the new line
            ' colour too.
            Color_Set()
        End If

    End Sub

#End Region


End Class
