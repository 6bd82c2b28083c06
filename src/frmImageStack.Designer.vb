<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageStack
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImageStack))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lblFileCount = New System.Windows.Forms.Label()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.btnBrows = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.radOutput1 = New System.Windows.Forms.RadioButton()
        Me.radOutput2 = New System.Windows.Forms.RadioButton()
        Me.radOutput3 = New System.Windows.Forms.RadioButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.nudLiveViewInterval = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.radEvenOdd = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SplineControl1 = New FlatAide.SplineControl()
        Me.radAverage = New System.Windows.Forms.RadioButton()
        Me.radBrighter = New System.Windows.Forms.RadioButton()
        Me.btnClearToneCurve = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        CType(Me.nudLiveViewInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.lblFileCount)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Controls.Add(Me.btnBrows)
        Me.GroupBox3.Controls.Add(Me.btnClear)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 13)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupBox3.Size = New System.Drawing.Size(604, 311)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "スタック対象画像ファイル"
        '
        'lblFileCount
        '
        Me.lblFileCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblFileCount.AutoSize = True
        Me.lblFileCount.Location = New System.Drawing.Point(74, 273)
        Me.lblFileCount.Name = "lblFileCount"
        Me.lblFileCount.Size = New System.Drawing.Size(63, 18)
        Me.lblFileCount.TabIndex = 12
        Me.lblFileCount.Text = "0ファイル"
        '
        'ListBox1
        '
        Me.ListBox1.AllowDrop = True
        Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 18
        Me.ListBox1.Location = New System.Drawing.Point(157, 36)
        Me.ListBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(439, 256)
        Me.ListBox1.TabIndex = 7
        '
        'btnBrows
        '
        Me.btnBrows.Location = New System.Drawing.Point(20, 36)
        Me.btnBrows.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnBrows.Name = "btnBrows"
        Me.btnBrows.Size = New System.Drawing.Size(117, 32)
        Me.btnBrows.TabIndex = 6
        Me.btnBrows.Text = "ブラウズ(&B)"
        Me.btnBrows.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(20, 86)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(117, 30)
        Me.btnClear.TabIndex = 11
        Me.btnClear.Text = "クリアー(&C)"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(14, 604)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(353, 27)
        Me.ProgressBar1.TabIndex = 24
        Me.ProgressBar1.Visible = False
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.Location = New System.Drawing.Point(17, 636)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(362, 21)
        Me.lblDescription.TabIndex = 23
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(509, 618)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(101, 30)
        Me.btnClose.TabIndex = 22
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnExecute
        '
        Me.btnExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExecute.Location = New System.Drawing.Point(387, 618)
        Me.btnExecute.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(101, 30)
        Me.btnExecute.TabIndex = 21
        Me.btnExecute.Text = "実行"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 572)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 18)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "出力先"
        '
        'radOutput1
        '
        Me.radOutput1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radOutput1.AutoSize = True
        Me.radOutput1.Location = New System.Drawing.Point(72, 570)
        Me.radOutput1.Name = "radOutput1"
        Me.radOutput1.Size = New System.Drawing.Size(86, 22)
        Me.radOutput1.TabIndex = 26
        Me.radOutput1.Text = "元画像タブ"
        Me.radOutput1.UseVisualStyleBackColor = True
        '
        'radOutput2
        '
        Me.radOutput2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radOutput2.AutoSize = True
        Me.radOutput2.Location = New System.Drawing.Point(171, 570)
        Me.radOutput2.Name = "radOutput2"
        Me.radOutput2.Size = New System.Drawing.Size(98, 22)
        Me.radOutput2.TabIndex = 27
        Me.radOutput2.Text = "作業画像タブ"
        Me.radOutput2.UseVisualStyleBackColor = True
        '
        'radOutput3
        '
        Me.radOutput3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.radOutput3.AutoSize = True
        Me.radOutput3.Checked = True
        Me.radOutput3.Location = New System.Drawing.Point(281, 570)
        Me.radOutput3.Name = "radOutput3"
        Me.radOutput3.Size = New System.Drawing.Size(98, 22)
        Me.radOutput3.TabIndex = 28
        Me.radOutput3.TabStop = True
        Me.radOutput3.Text = "最終画像タブ"
        Me.radOutput3.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "FITSファイル|*.fit;*.fts|TIFFファイル|*.tif"
        '
        'nudLiveViewInterval
        '
        Me.nudLiveViewInterval.Location = New System.Drawing.Point(26, 183)
        Me.nudLiveViewInterval.Name = "nudLiveViewInterval"
        Me.nudLiveViewInterval.Size = New System.Drawing.Size(46, 25)
        Me.nudLiveViewInterval.TabIndex = 32
        Me.nudLiveViewInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(74, 185)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(140, 18)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "枚ごとに途中経過を反映"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnClearToneCurve)
        Me.GroupBox1.Controls.Add(Me.radEvenOdd)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.SplineControl1)
        Me.GroupBox1.Controls.Add(Me.radAverage)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.nudLiveViewInterval)
        Me.GroupBox1.Controls.Add(Me.radBrighter)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 331)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(604, 227)
        Me.GroupBox1.TabIndex = 34
        Me.GroupBox1.TabStop = False
        '
        'radEvenOdd
        '
        Me.radEvenOdd.AutoSize = True
        Me.radEvenOdd.Checked = True
        Me.radEvenOdd.Location = New System.Drawing.Point(20, 62)
        Me.radEvenOdd.Name = "radEvenOdd"
        Me.radEvenOdd.Size = New System.Drawing.Size(192, 22)
        Me.radEvenOdd.TabIndex = 40
        Me.radEvenOdd.TabStop = True
        Me.radEvenOdd.Text = "比較明合成(イーブンオッド法)"
        Me.radEvenOdd.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(555, 207)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 17)
        Me.Label9.TabIndex = 39
        Me.Label9.Text = "終了点"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(326, 207)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 17)
        Me.Label8.TabIndex = 38
        Me.Label8.Text = "開始点"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(317, 184)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(15, 17)
        Me.Label7.TabIndex = 37
        Me.Label7.Text = "0"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(284, 104)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 17)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "軌跡輝度"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(307, 27)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 17)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "100"
        '
        'SplineControl1
        '
        Me.SplineControl1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.SplineControl1.CurrentAnchorIndex = -1
        Me.SplineControl1.Location = New System.Drawing.Point(338, 25)
        Me.SplineControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplineControl1.Name = "SplineControl1"
        Me.SplineControl1.Size = New System.Drawing.Size(246, 178)
        Me.SplineControl1.TabIndex = 34
        '
        'radAverage
        '
        Me.radAverage.AutoSize = True
        Me.radAverage.Location = New System.Drawing.Point(20, 99)
        Me.radAverage.Name = "radAverage"
        Me.radAverage.Size = New System.Drawing.Size(98, 22)
        Me.radAverage.TabIndex = 1
        Me.radAverage.Text = "単純加算平均"
        Me.radAverage.UseVisualStyleBackColor = True
        '
        'radBrighter
        '
        Me.radBrighter.AutoSize = True
        Me.radBrighter.Location = New System.Drawing.Point(21, 24)
        Me.radBrighter.Name = "radBrighter"
        Me.radBrighter.Size = New System.Drawing.Size(120, 22)
        Me.radBrighter.TabIndex = 0
        Me.radBrighter.Text = "比較明合成(単純)"
        Me.radBrighter.UseVisualStyleBackColor = True
        '
        'btnClearToneCurve
        '
        Me.btnClearToneCurve.Font = New System.Drawing.Font("メイリオ", 7.0!)
        Me.btnClearToneCurve.Location = New System.Drawing.Point(257, 192)
        Me.btnClearToneCurve.Name = "btnClearToneCurve"
        Me.btnClearToneCurve.Size = New System.Drawing.Size(53, 29)
        Me.btnClearToneCurve.TabIndex = 41
        Me.btnClearToneCurve.Text = "初期化"
        Me.btnClearToneCurve.UseVisualStyleBackColor = True
        '
        'frmImageStack
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 666)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.radOutput3)
        Me.Controls.Add(Me.radOutput2)
        Me.Controls.Add(Me.radOutput1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.GroupBox3)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmImageStack"
        Me.Text = "比較明スタック"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.nudLiveViewInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents btnBrows As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents ProgressBar1 As ProgressBar
    Friend WithEvents lblDescription As Label
    Friend WithEvents btnClose As Button
    Friend WithEvents btnExecute As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents radOutput1 As RadioButton
    Friend WithEvents radOutput2 As RadioButton
    Friend WithEvents radOutput3 As RadioButton
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents nudLiveViewInterval As NumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents lblFileCount As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents radAverage As RadioButton
    Friend WithEvents radBrighter As RadioButton
    Friend WithEvents SplineControl1 As SplineControl
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents radEvenOdd As RadioButton
    Friend WithEvents btnClearToneCurve As Button
End Class
