<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmControl))
        Me.tabControl = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.txtLoopNum = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbBitmode = New System.Windows.Forms.ComboBox()
        Me.cmbPolar = New System.Windows.Forms.ComboBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSeqView = New System.Windows.Forms.Button()
        Me.tabControl.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabControl
        '
        Me.tabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabControl.Controls.Add(Me.TabPage3)
        Me.tabControl.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tabControl.Location = New System.Drawing.Point(28, 21)
        Me.tabControl.Margin = New System.Windows.Forms.Padding(4)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SelectedIndex = 0
        Me.tabControl.Size = New System.Drawing.Size(471, 597)
        Me.tabControl.TabIndex = 3
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.txtLoopNum)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.cmbBitmode)
        Me.TabPage3.Controls.Add(Me.cmbPolar)
        Me.TabPage3.Controls.Add(Me.DataGridView2)
        Me.TabPage3.Controls.Add(Me.btnSeqView)
        Me.TabPage3.Location = New System.Drawing.Point(4, 29)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(4)
        Me.TabPage3.Size = New System.Drawing.Size(463, 564)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Sequence"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'txtLoopNum
        '
        Me.txtLoopNum.Location = New System.Drawing.Point(175, 13)
        Me.txtLoopNum.MaxLength = 5
        Me.txtLoopNum.Name = "txtLoopNum"
        Me.txtLoopNum.Size = New System.Drawing.Size(110, 28)
        Me.txtLoopNum.TabIndex = 94
        Me.txtLoopNum.Text = "1"
        Me.txtLoopNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(229, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 22)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "Polar"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(17, 16)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(152, 22)
        Me.Label9.TabIndex = 93
        Me.Label9.Text = "Number of Loops"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(17, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 22)
        Me.Label7.TabIndex = 93
        Me.Label7.Text = "Bitmode"
        '
        'cmbBitmode
        '
        Me.cmbBitmode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBitmode.FormattingEnabled = True
        Me.cmbBitmode.Items.AddRange(New Object() {"8bit", "12bit", "16bit"})
        Me.cmbBitmode.Location = New System.Drawing.Point(100, 53)
        Me.cmbBitmode.Name = "cmbBitmode"
        Me.cmbBitmode.Size = New System.Drawing.Size(112, 28)
        Me.cmbBitmode.TabIndex = 92
        '
        'cmbPolar
        '
        Me.cmbPolar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPolar.FormattingEnabled = True
        Me.cmbPolar.Items.AddRange(New Object() {"Non-polar", "Polar"})
        Me.cmbPolar.Location = New System.Drawing.Point(286, 53)
        Me.cmbPolar.Name = "cmbPolar"
        Me.cmbPolar.Size = New System.Drawing.Size(112, 28)
        Me.cmbPolar.TabIndex = 92
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowDrop = True
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AllowUserToResizeColumns = False
        Me.DataGridView2.AllowUserToResizeRows = False
        Me.DataGridView2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn3})
        Me.DataGridView2.Location = New System.Drawing.Point(4, 94)
        Me.DataGridView2.Margin = New System.Windows.Forms.Padding(4)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersWidth = 50
        Me.DataGridView2.RowTemplate.Height = 21
        Me.DataGridView2.ShowEditingIcon = False
        Me.DataGridView2.Size = New System.Drawing.Size(447, 418)
        Me.DataGridView2.TabIndex = 89
        Me.DataGridView2.TabStop = False
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "dac data[d]"
        Me.DataGridViewTextBoxColumn1.MaxInputLength = 7
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 120
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "time[s]"
        Me.DataGridViewTextBoxColumn3.MaxInputLength = 9
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn3.Width = 120
        '
        'btnSeqView
        '
        Me.btnSeqView.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnSeqView.Location = New System.Drawing.Point(12, 520)
        Me.btnSeqView.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSeqView.Name = "btnSeqView"
        Me.btnSeqView.Size = New System.Drawing.Size(220, 35)
        Me.btnSeqView.TabIndex = 91
        Me.btnSeqView.Text = "Sequence Data Viewer"
        Me.btnSeqView.UseVisualStyleBackColor = True
        '
        'frmControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 631)
        Me.Controls.Add(Me.tabControl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(312, 0)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(538, 678)
        Me.MinimumSize = New System.Drawing.Size(538, 678)
        Me.Name = "frmControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Control"
        Me.tabControl.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents tabControl As System.Windows.Forms.TabControl
    Private WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents DataGridView2 As System.Windows.Forms.DataGridView
    Private WithEvents btnSeqView As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbBitmode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbPolar As System.Windows.Forms.ComboBox
    Friend WithEvents txtLoopNum As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
