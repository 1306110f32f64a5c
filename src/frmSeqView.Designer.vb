<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeqView
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSeqView))
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.txtMaxDac = New System.Windows.Forms.TextBox()
        Me.txtsecDiv = New System.Windows.Forms.TextBox()
        Me.LblDacMiddle = New System.Windows.Forms.Label()
        Me.LblDacMin = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMinDac = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LblCurrMax = New System.Windows.Forms.Label()
        Me.LblDacMax = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.LblDac = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ColorSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewerBackgroundColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.GraphBackgroundColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionalLineColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.DacLineColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChartProgView = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.ChartProgView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMaxDac
        '
        Me.txtMaxDac.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtMaxDac.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMaxDac.Location = New System.Drawing.Point(56, 51)
        Me.txtMaxDac.Margin = New System.Windows.Forms.Padding(4)
        Me.txtMaxDac.MaxLength = 6
        Me.txtMaxDac.Name = "txtMaxDac"
        Me.txtMaxDac.ShortcutsEnabled = False
        Me.txtMaxDac.Size = New System.Drawing.Size(83, 27)
        Me.txtMaxDac.TabIndex = 1
        '
        'txtsecDiv
        '
        Me.txtsecDiv.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtsecDiv.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtsecDiv.Location = New System.Drawing.Point(56, 189)
        Me.txtsecDiv.Margin = New System.Windows.Forms.Padding(4)
        Me.txtsecDiv.MaxLength = 7
        Me.txtsecDiv.Name = "txtsecDiv"
        Me.txtsecDiv.ShortcutsEnabled = False
        Me.txtsecDiv.Size = New System.Drawing.Size(83, 27)
        Me.txtsecDiv.TabIndex = 3
        '
        'LblDacMiddle
        '
        Me.LblDacMiddle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LblDacMiddle.BackColor = System.Drawing.SystemColors.Window
        Me.LblDacMiddle.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.LblDacMiddle.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LblDacMiddle.Location = New System.Drawing.Point(0, 305)
        Me.LblDacMiddle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblDacMiddle.Name = "LblDacMiddle"
        Me.LblDacMiddle.Size = New System.Drawing.Size(68, 19)
        Me.LblDacMiddle.TabIndex = 11
        Me.LblDacMiddle.Text = "50"
        '
        'LblDacMin
        '
        Me.LblDacMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblDacMin.BackColor = System.Drawing.SystemColors.Window
        Me.LblDacMin.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.LblDacMin.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LblDacMin.Location = New System.Drawing.Point(0, 598)
        Me.LblDacMin.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblDacMin.Name = "LblDacMin"
        Me.LblDacMin.Size = New System.Drawing.Size(68, 19)
        Me.LblDacMin.TabIndex = 12
        Me.LblDacMin.Text = "0"
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Panel1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtMinDac)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.txtMaxDac)
        Me.Panel1.Controls.Add(Me.txtsecDiv)
        Me.Panel1.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(940, 185)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(152, 227)
        Me.Panel1.TabIndex = 13
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(4, 147)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 19)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Display Range"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(4, 128)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 19)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Elapsed Time"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 24)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(135, 19)
        Me.Label2.TabIndex = 27
        Me.Label2.Text = "Display Range[d]"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(4, 5)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(73, 19)
        Me.Label7.TabIndex = 27
        Me.Label7.Text = "dac data"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(76, 166)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 19)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "[s/DIV]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 89)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 19)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Min"
        '
        'txtMinDac
        '
        Me.txtMinDac.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txtMinDac.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMinDac.Location = New System.Drawing.Point(56, 86)
        Me.txtMinDac.Margin = New System.Windows.Forms.Padding(4)
        Me.txtMinDac.MaxLength = 6
        Me.txtMinDac.Name = "txtMinDac"
        Me.txtMinDac.ShortcutsEnabled = False
        Me.txtMinDac.Size = New System.Drawing.Size(83, 27)
        Me.txtMinDac.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(10, 54)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 19)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "Max"
        '
        'LblCurrMax
        '
        Me.LblCurrMax.BackColor = System.Drawing.SystemColors.Window
        Me.LblCurrMax.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.LblCurrMax.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LblCurrMax.Location = New System.Drawing.Point(48, 29)
        Me.LblCurrMax.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblCurrMax.Name = "LblCurrMax"
        Me.LblCurrMax.Size = New System.Drawing.Size(53, 19)
        Me.LblCurrMax.TabIndex = 7
        Me.LblCurrMax.Text = "100"
        Me.LblCurrMax.Visible = False
        '
        'LblDacMax
        '
        Me.LblDacMax.BackColor = System.Drawing.SystemColors.Window
        Me.LblDacMax.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblDacMax.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LblDacMax.Location = New System.Drawing.Point(0, 29)
        Me.LblDacMax.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblDacMax.Name = "LblDacMax"
        Me.LblDacMax.Size = New System.Drawing.Size(68, 19)
        Me.LblDacMax.TabIndex = 10
        Me.LblDacMax.Text = "100"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.LblDac)
        Me.Panel2.Controls.Add(Me.LblDacMax)
        Me.Panel2.Controls.Add(Me.LblCurrMax)
        Me.Panel2.Controls.Add(Me.LblDacMiddle)
        Me.Panel2.Controls.Add(Me.LblDacMin)
        Me.Panel2.Location = New System.Drawing.Point(5, 0)
        Me.Panel2.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(64, 641)
        Me.Panel2.TabIndex = 14
        '
        'LblDac
        '
        Me.LblDac.BackColor = System.Drawing.SystemColors.Window
        Me.LblDac.ForeColor = System.Drawing.Color.DodgerBlue
        Me.LblDac.Location = New System.Drawing.Point(0, 6)
        Me.LblDac.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblDac.Name = "LblDac"
        Me.LblDac.Size = New System.Drawing.Size(44, 19)
        Me.LblDac.TabIndex = 13
        Me.LblDac.Text = "[d]"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColorSetting})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(124, 28)
        '
        'ColorSetting
        '
        Me.ColorSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewerBackgroundColor, Me.GraphBackgroundColor, Me.AdditionalLineColor, Me.DacLineColor})
        Me.ColorSetting.Name = "ColorSetting"
        Me.ColorSetting.Size = New System.Drawing.Size(123, 24)
        Me.ColorSetting.Text = "色設定"
        '
        'ViewerBackgroundColor
        '
        Me.ViewerBackgroundColor.Name = "ViewerBackgroundColor"
        Me.ViewerBackgroundColor.Size = New System.Drawing.Size(151, 24)
        Me.ViewerBackgroundColor.Text = "ビューア背景"
        '
        'GraphBackgroundColor
        '
        Me.GraphBackgroundColor.Name = "GraphBackgroundColor"
        Me.GraphBackgroundColor.Size = New System.Drawing.Size(151, 24)
        Me.GraphBackgroundColor.Text = "グラフ背景"
        '
        'AdditionalLineColor
        '
        Me.AdditionalLineColor.Name = "AdditionalLineColor"
        Me.AdditionalLineColor.Size = New System.Drawing.Size(151, 24)
        Me.AdditionalLineColor.Text = "補助線"
        '
        'DacLineColor
        '
        Me.DacLineColor.Name = "DacLineColor"
        Me.DacLineColor.Size = New System.Drawing.Size(151, 24)
        Me.DacLineColor.Text = "DAC波形"
        '
        'ToolTip1
        '
        Me.ToolTip1.ShowAlways = True
        '
        'ChartProgView
        '
        Me.ChartProgView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChartProgView.BackColor = System.Drawing.Color.PowderBlue
        Me.ChartProgView.BorderlineColor = System.Drawing.Color.Transparent
        ChartArea2.AxisX.IsLabelAutoFit = False
        ChartArea2.AxisX.IsMarginVisible = False
        ChartArea2.AxisX.LabelStyle.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea2.AxisX.LabelStyle.Interval = 10.0R
        ChartArea2.AxisX.LabelStyle.TruncatedLabels = True
        ChartArea2.AxisX.MajorGrid.Interval = 1000.0R
        ChartArea2.AxisX.MajorTickMark.Enabled = False
        ChartArea2.AxisX.Maximum = 100.0R
        ChartArea2.AxisX.Minimum = 0.0R
        ChartArea2.AxisX.MinorGrid.Enabled = True
        ChartArea2.AxisX.MinorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea2.AxisX.ScrollBar.BackColor = System.Drawing.Color.White
        ChartArea2.AxisX.ScrollBar.ButtonColor = System.Drawing.Color.White
        ChartArea2.AxisX.ScrollBar.ButtonStyle = System.Windows.Forms.DataVisualization.Charting.ScrollBarButtonStyles.SmallScroll
        ChartArea2.AxisX.ScrollBar.Size = 16.0R
        ChartArea2.AxisX2.MajorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea2.AxisX2.MinorGrid.Enabled = True
        ChartArea2.AxisX2.MinorGrid.Interval = 1000.0R
        ChartArea2.AxisX2.MinorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea2.AxisY.IsLabelAutoFit = False
        ChartArea2.AxisY.LabelStyle.Enabled = False
        ChartArea2.AxisY.LabelStyle.Font = New System.Drawing.Font("Meiryo UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        ChartArea2.AxisY.LabelStyle.ForeColor = System.Drawing.Color.Blue
        ChartArea2.AxisY.LabelStyle.Interval = 50.0R
        ChartArea2.AxisY.MajorGrid.Interval = 12.5R
        ChartArea2.AxisY.MajorGrid.IntervalOffset = 0.0R
        ChartArea2.AxisY.MajorTickMark.Enabled = False
        ChartArea2.AxisY.Maximum = 100.0R
        ChartArea2.AxisY.Minimum = 0.0R
        ChartArea2.AxisY.MinorGrid.Enabled = True
        ChartArea2.AxisY.MinorGrid.Interval = 100.0R
        ChartArea2.AxisY.MinorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea2.AxisY.TitleForeColor = System.Drawing.Color.Blue
        ChartArea2.AxisY2.IsLabelAutoFit = False
        ChartArea2.AxisY2.LabelStyle.Enabled = False
        ChartArea2.AxisY2.MajorGrid.Interval = 0.0R
        ChartArea2.AxisY2.MajorTickMark.Enabled = False
        ChartArea2.AxisY2.Maximum = 80.0R
        ChartArea2.AxisY2.MinorGrid.Enabled = True
        ChartArea2.AxisY2.MinorGrid.Interval = 100.0R
        ChartArea2.AxisY2.MinorGrid.LineDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.Dot
        ChartArea2.BackColor = System.Drawing.Color.White
        ChartArea2.CursorY.AxisType = System.Windows.Forms.DataVisualization.Charting.AxisType.Secondary
        ChartArea2.InnerPlotPosition.Auto = False
        ChartArea2.InnerPlotPosition.Height = 95.0!
        ChartArea2.InnerPlotPosition.Width = 100.0!
        ChartArea2.Name = "ChartArea1"
        ChartArea2.Position.Auto = False
        ChartArea2.Position.Height = 93.0!
        ChartArea2.Position.Width = 94.0!
        ChartArea2.Position.X = 3.0!
        ChartArea2.Position.Y = 5.0!
        Me.ChartProgView.ChartAreas.Add(ChartArea2)
        Me.ChartProgView.ContextMenuStrip = Me.ContextMenuStrip1
        Legend1.Alignment = System.Drawing.StringAlignment.Far
        Legend1.BackColor = System.Drawing.Color.Transparent
        Legend1.DockedToChartArea = "ChartArea1"
        Legend1.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Top
        Legend1.Enabled = False
        Legend1.IsDockedInsideChartArea = False
        Legend1.IsTextAutoFit = False
        Legend1.Name = "Legend1"
        Legend1.TitleFont = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ChartProgView.Legends.Add(Legend1)
        Me.ChartProgView.Location = New System.Drawing.Point(47, 0)
        Me.ChartProgView.Margin = New System.Windows.Forms.Padding(4)
        Me.ChartProgView.Name = "ChartProgView"
        Me.ChartProgView.Palette = System.Windows.Forms.DataVisualization.Charting.ChartColorPalette.SemiTransparent
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Area
        Series1.IsVisibleInLegend = False
        Series1.Legend = "Legend1"
        Series1.Name = "背景色"
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Area
        Series2.IsVisibleInLegend = False
        Series2.Legend = "Legend1"
        Series2.Name = "背景色２"
        Series3.ChartArea = "ChartArea1"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series3.Legend = "Legend1"
        Series3.Name = "DAC"
        Me.ChartProgView.Series.Add(Series1)
        Me.ChartProgView.Series.Add(Series2)
        Me.ChartProgView.Series.Add(Series3)
        Me.ChartProgView.Size = New System.Drawing.Size(913, 641)
        Me.ChartProgView.TabIndex = 0
        Me.ChartProgView.Text = "Chart1"
        '
        'frmSeqView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.PowderBlue
        Me.ClientSize = New System.Drawing.Size(1096, 640)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ChartProgView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmSeqView"
        Me.Text = "Sequence Data Viewer"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.ChartProgView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtMaxDac As System.Windows.Forms.TextBox
    Friend WithEvents txtsecDiv As System.Windows.Forms.TextBox
    Friend WithEvents LblDacMiddle As System.Windows.Forms.Label
    Friend WithEvents LblDacMin As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LblCurrMax As System.Windows.Forms.Label
    Friend WithEvents LblDacMax As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents LblDac As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ColorSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewerBackgroundColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphBackgroundColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdditionalLineColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DacLineColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ChartProgView As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtMinDac As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
