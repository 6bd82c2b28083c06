Partial Class frmBatchCorrect
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchCorrect))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radFormatTiff = New System.Windows.Forms.RadioButton()
        Me.radFormatSame = New System.Windows.Forms.RadioButton()
        Me.radFormatFits = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnRefOutputFolder = New System.Windows.Forms.Button()
        Me.chkFlat = New System.Windows.Forms.CheckBox()
        Me.chkShading = New System.Windows.Forms.CheckBox()
        Me.chkDark = New System.Windows.Forms.CheckBox()
        Me.chkAutoDebayer = New System.Windows.Forms.CheckBox()
        Me.chkAutoGradient = New System.Windows.Forms.CheckBox()
        Me.txtOutputFolder = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnAdd1 = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.rtxLog = New System.Windows.Forms.RichTextBox()
        Me.lvDark = New System.Windows.Forms.ListView()
        Me.ColumnFilename = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColmnFullpath = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColmnFilter = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColmnSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnTemp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnExposure = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnImageType = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnCorrent = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStripDark = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSelectAllDark = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteDark = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearDark = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAvgDark = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMakeMasterDark = New System.Windows.Forms.ToolStripMenuItem()
        Me.lvFlat = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader29 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader30 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStripFlat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSelectAllFlat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteFlat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearFlat = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAvgFlat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMakeMasterFlat = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMakeMasterFlatGradient = New System.Windows.Forms.ToolStripMenuItem()
        Me.ガウスぼかし適用ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.メディアンフィルター適用ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAdd3 = New System.Windows.Forms.Button()
        Me.lvShading = New System.Windows.Forms.ListView()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader28 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStripShading = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSelectAllShading = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteShading = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearShading = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAvgShading = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStripLight = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSelectAllLight = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteLight = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearLight = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAvgLight = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lvLight = New System.Windows.Forms.ListView()
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader31 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader32 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAdd2 = New System.Windows.Forms.Button()
        Me.btnAdd4 = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.btnMakeShading = New System.Windows.Forms.Button()
        Me.chkBias = New System.Windows.Forms.CheckBox()
        Me.lvBias = New System.Windows.Forms.ListView()
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStripBias = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmSelectAllBias = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDeleteBias = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmClearBias = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmAvgBias = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMakeMasterBias = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnAdd0 = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.ContextMenuStripDrop = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmClearAndAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddList = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMakeShading = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkOverWrite = New System.Windows.Forms.CheckBox()
        Me.cboBayerPattern = New System.Windows.Forms.ComboBox()
        Me.btnSelectAll0 = New System.Windows.Forms.Button()
        Me.btnClear0 = New System.Windows.Forms.Button()
        Me.btnClear1 = New System.Windows.Forms.Button()
        Me.btnSelectAll1 = New System.Windows.Forms.Button()
        Me.btnClear2 = New System.Windows.Forms.Button()
        Me.btnSelectAll2 = New System.Windows.Forms.Button()
        Me.btnClear3 = New System.Windows.Forms.Button()
        Me.btnSelectAll3 = New System.Windows.Forms.Button()
        Me.btnClear4 = New System.Windows.Forms.Button()
        Me.btnSelectAll4 = New System.Windows.Forms.Button()
        Me.chkTriming = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.radMonochrome = New System.Windows.Forms.RadioButton()
        Me.radColor = New System.Windows.Forms.RadioButton()
        Me.nudLeftMergin = New System.Windows.Forms.NumericUpDown()
        Me.nudTopMergin = New System.Windows.Forms.NumericUpDown()
        Me.nudBottomMergin = New System.Windows.Forms.NumericUpDown()
        Me.nudRightMergin = New System.Windows.Forms.NumericUpDown()
        Me.chkCalc = New System.Windows.Forms.CheckBox()
        Me.txtCalcNumber = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboCalc = New System.Windows.Forms.ComboBox()
        Me.chkShadingByDivide = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboPreset = New System.Windows.Forms.ComboBox()
        Me.btnPreset = New System.Windows.Forms.Button()
        Me.ContextMenuStripPreset = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.現在の内容でプリセット更新ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.名前変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新しいプリセットに保存ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.プリセット削除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.chkCoolPixel = New System.Windows.Forms.CheckBox()
        Me.nudCoolPixelIteration = New System.Windows.Forms.NumericUpDown()
        Me.nudHotPixelIteration = New System.Windows.Forms.NumericUpDown()
        Me.chkHotPixel = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.nudCoolThreshold = New System.Windows.Forms.NumericUpDown()
        Me.nudHotThreshold = New System.Windows.Forms.NumericUpDown()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.nudShadingPower = New System.Windows.Forms.NumericUpDown()
        Me.chkReverceFlat = New System.Windows.Forms.CheckBox()
        Me.chkWatchFolder = New System.Windows.Forms.CheckBox()
        Me.txtWatchFolder = New System.Windows.Forms.TextBox()
        Me.btnRefWatchFolder = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.btnFlatPowerSetting = New System.Windows.Forms.Button()
        Me.txtFlatPowerStr = New System.Windows.Forms.TextBox()
        Me.chkReduceHorizontalStripe = New System.Windows.Forms.CheckBox()
        Me.Panel2.SuspendLayout
        Me.Panel1.SuspendLayout
        Me.ContextMenuStripDark.SuspendLayout
        Me.ContextMenuStripFlat.SuspendLayout
        Me.ContextMenuStripShading.SuspendLayout
        Me.ContextMenuStripLight.SuspendLayout
        Me.ContextMenuStripBias.SuspendLayout
        Me.ContextMenuStripDrop.SuspendLayout
        Me.Panel3.SuspendLayout
        CType(Me.nudLeftMergin,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.nudTopMergin,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.nudBottomMergin,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.nudRightMergin,System.ComponentModel.ISupportInitialize).BeginInit
        Me.ContextMenuStripPreset.SuspendLayout
        CType(Me.nudCoolPixelIteration,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.nudHotPixelIteration,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.nudCoolThreshold,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.nudHotThreshold,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.nudShadingPower,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.radFormatTiff)
        Me.Panel2.Controls.Add(Me.radFormatSame)
        Me.Panel2.Controls.Add(Me.radFormatFits)
        Me.Panel2.Location = New System.Drawing.Point(990, 672)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(353, 30)
        Me.Panel2.TabIndex = 103
        '
        'radFormatTiff
        '
        Me.radFormatTiff.AutoSize = true
        Me.radFormatTiff.Location = New System.Drawing.Point(248, 6)
        Me.radFormatTiff.Name = "radFormatTiff"
        Me.radFormatTiff.Size = New System.Drawing.Size(100, 21)
        Me.radFormatTiff.TabIndex = 2
        Me.radFormatTiff.Text = "16ビット TIFF"
        Me.radFormatTiff.UseVisualStyleBackColor = true
        '
        'radFormatSame
        '
        Me.radFormatSame.AutoSize = true
        Me.radFormatSame.Checked = true
        Me.radFormatSame.Location = New System.Drawing.Point(13, 6)
        Me.radFormatSame.Name = "radFormatSame"
        Me.radFormatSame.Size = New System.Drawing.Size(114, 21)
        Me.radFormatSame.TabIndex = 0
        Me.radFormatSame.TabStop = true
        Me.radFormatSame.Text = "元のフォーマット"
        Me.radFormatSame.UseVisualStyleBackColor = true
        '
        'radFormatFits
        '
        Me.radFormatFits.AutoSize = true
        Me.radFormatFits.Location = New System.Drawing.Point(133, 6)
        Me.radFormatFits.Name = "radFormatFits"
        Me.radFormatFits.Size = New System.Drawing.Size(101, 21)
        Me.radFormatFits.TabIndex = 1
        Me.radFormatFits.Text = "32ビット FITS"
        Me.radFormatFits.UseVisualStyleBackColor = true
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = true
        Me.Label6.Location = New System.Drawing.Point(990, 652)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 17)
        Me.Label6.TabIndex = 102
        Me.Label6.Text = "出力フォーマット"
        '
        'btnRefOutputFolder
        '
        Me.btnRefOutputFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnRefOutputFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefOutputFolder.Font = New System.Drawing.Font("メイリオ", 7!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnRefOutputFolder.Location = New System.Drawing.Point(912, 765)
        Me.btnRefOutputFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRefOutputFolder.Name = "btnRefOutputFolder"
        Me.btnRefOutputFolder.Size = New System.Drawing.Size(35, 24)
        Me.btnRefOutputFolder.TabIndex = 101
        Me.btnRefOutputFolder.Text = "…"
        Me.btnRefOutputFolder.UseVisualStyleBackColor = true
        '
        'chkFlat
        '
        Me.chkFlat.AutoSize = true
        Me.chkFlat.Checked = true
        Me.chkFlat.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFlat.Location = New System.Drawing.Point(10, 258)
        Me.chkFlat.Name = "chkFlat"
        Me.chkFlat.Size = New System.Drawing.Size(93, 21)
        Me.chkFlat.TabIndex = 97
        Me.chkFlat.Text = "フラット画像"
        Me.chkFlat.UseVisualStyleBackColor = true
        '
        'chkShading
        '
        Me.chkShading.AutoSize = true
        Me.chkShading.Checked = true
        Me.chkShading.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShading.Location = New System.Drawing.Point(10, 398)
        Me.chkShading.Name = "chkShading"
        Me.chkShading.Size = New System.Drawing.Size(126, 21)
        Me.chkShading.TabIndex = 96
        Me.chkShading.Text = "シェーディング画像"
        Me.chkShading.UseVisualStyleBackColor = true
        '
        'chkDark
        '
        Me.chkDark.AutoSize = true
        Me.chkDark.Checked = true
        Me.chkDark.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDark.Location = New System.Drawing.Point(10, 120)
        Me.chkDark.Name = "chkDark"
        Me.chkDark.Size = New System.Drawing.Size(82, 21)
        Me.chkDark.TabIndex = 95
        Me.chkDark.Text = "ダーク画像"
        Me.chkDark.UseVisualStyleBackColor = true
        '
        'chkAutoDebayer
        '
        Me.chkAutoDebayer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkAutoDebayer.AutoSize = true
        Me.chkAutoDebayer.Checked = true
        Me.chkAutoDebayer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoDebayer.Location = New System.Drawing.Point(990, 346)
        Me.chkAutoDebayer.Name = "chkAutoDebayer"
        Me.chkAutoDebayer.Size = New System.Drawing.Size(214, 21)
        Me.chkAutoDebayer.TabIndex = 94
        Me.chkAutoDebayer.Text = "ベイヤー配列画像を展開して出力する"
        Me.chkAutoDebayer.UseVisualStyleBackColor = true
        '
        'chkAutoGradient
        '
        Me.chkAutoGradient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkAutoGradient.AutoSize = true
        Me.chkAutoGradient.Checked = true
        Me.chkAutoGradient.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoGradient.Location = New System.Drawing.Point(990, 319)
        Me.chkAutoGradient.Name = "chkAutoGradient"
        Me.chkAutoGradient.Size = New System.Drawing.Size(159, 21)
        Me.chkAutoGradient.TabIndex = 93
        Me.chkAutoGradient.Text = "自動傾斜カブリ補正を適用"
        Me.chkAutoGradient.UseVisualStyleBackColor = true
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.AllowDrop = true
        Me.txtOutputFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtOutputFolder.Location = New System.Drawing.Point(120, 764)
        Me.txtOutputFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.Size = New System.Drawing.Size(787, 24)
        Me.txtOutputFolder.TabIndex = 88
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(18, 768)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 17)
        Me.Label3.TabIndex = 87
        Me.Label3.Text = "出力先フォルダ"
        '
        'btnAdd1
        '
        Me.btnAdd1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAdd1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd1.Font = New System.Drawing.Font("メイリオ", 7!, System.Drawing.FontStyle.Bold)
        Me.btnAdd1.Location = New System.Drawing.Point(912, 141)
        Me.btnAdd1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAdd1.Name = "btnAdd1"
        Me.btnAdd1.Size = New System.Drawing.Size(53, 23)
        Me.btnAdd1.TabIndex = 83
        Me.btnAdd1.Text = "追加"
        Me.btnAdd1.UseVisualStyleBackColor = true
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(1232, 747)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(93, 36)
        Me.btnClose.TabIndex = 82
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = true
        '
        'btnExecute
        '
        Me.btnExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnExecute.BackColor = System.Drawing.Color.DimGray
        Me.btnExecute.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExecute.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnExecute.Location = New System.Drawing.Point(1120, 747)
        Me.btnExecute.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(94, 36)
        Me.btnExecute.TabIndex = 81
        Me.btnExecute.Text = "補正実行"
        Me.btnExecute.UseVisualStyleBackColor = false
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.rtxLog)
        Me.Panel1.Location = New System.Drawing.Point(972, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(382, 265)
        Me.Panel1.TabIndex = 104
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 236)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(367, 18)
        Me.ProgressBar1.TabIndex = 15
        '
        'rtxLog
        '
        Me.rtxLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.rtxLog.BackColor = System.Drawing.Color.FromArgb(CType(CType(83,Byte),Integer), CType(CType(83,Byte),Integer), CType(CType(83,Byte),Integer))
        Me.rtxLog.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxLog.Font = New System.Drawing.Font("MS UI Gothic", 7.3!)
        Me.rtxLog.ForeColor = System.Drawing.Color.White
        Me.rtxLog.Location = New System.Drawing.Point(-1, -1)
        Me.rtxLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rtxLog.Name = "rtxLog"
        Me.rtxLog.ReadOnly = true
        Me.rtxLog.Size = New System.Drawing.Size(380, 230)
        Me.rtxLog.TabIndex = 14
        Me.rtxLog.Text = ""
        '
        'lvDark
        '
        Me.lvDark.AllowDrop = true
        Me.lvDark.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lvDark.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnFilename, Me.ColmnFullpath, Me.ColmnFilter, Me.ColmnSize, Me.ColumnTemp, Me.ColumnExposure, Me.ColumnImageType, Me.ColumnCorrent})
        Me.lvDark.ContextMenuStrip = Me.ContextMenuStripDark
        Me.lvDark.FullRowSelect = true
        Me.lvDark.GridLines = true
        Me.lvDark.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvDark.HideSelection = false
        Me.lvDark.Location = New System.Drawing.Point(10, 141)
        Me.lvDark.Name = "lvDark"
        Me.lvDark.ShowItemToolTips = true
        Me.lvDark.Size = New System.Drawing.Size(897, 111)
        Me.lvDark.TabIndex = 105
        Me.lvDark.UseCompatibleStateImageBehavior = false
        Me.lvDark.View = System.Windows.Forms.View.Details
        '
        'ColumnFilename
        '
        Me.ColumnFilename.Text = "ファイル名"
        Me.ColumnFilename.Width = 448
        '
        'ColmnFullpath
        '
        Me.ColmnFullpath.Text = "フルパス"
        Me.ColmnFullpath.Width = 0
        '
        'ColmnFilter
        '
        Me.ColmnFilter.Text = "フィルター"
        Me.ColmnFilter.Width = 72
        '
        'ColmnSize
        '
        Me.ColmnSize.Text = "画像サイズ"
        Me.ColmnSize.Width = 80
        '
        'ColumnTemp
        '
        Me.ColumnTemp.Text = "温度"
        Me.ColumnTemp.Width = 48
        '
        'ColumnExposure
        '
        Me.ColumnExposure.Text = "露光"
        Me.ColumnExposure.Width = 48
        '
        'ColumnImageType
        '
        Me.ColumnImageType.Text = "タイプ"
        Me.ColumnImageType.Width = 48
        '
        'ColumnCorrent
        '
        Me.ColumnCorrent.Text = "補正"
        '
        'ContextMenuStripDark
        '
        Me.ContextMenuStripDark.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSelectAllDark, Me.tsmDeleteDark, Me.tsmClearDark, Me.ToolStripMenuItem7, Me.tsmAvgDark, Me.tsmMakeMasterDark})
        Me.ContextMenuStripDark.Name = "ContextMenuStrip1"
        Me.ContextMenuStripDark.Size = New System.Drawing.Size(223, 120)
        Me.ContextMenuStripDark.Tag = "Dark"
        '
        'tsmSelectAllDark
        '
        Me.tsmSelectAllDark.Name = "tsmSelectAllDark"
        Me.tsmSelectAllDark.Size = New System.Drawing.Size(222, 22)
        Me.tsmSelectAllDark.Text = "すべて選択"
        '
        'tsmDeleteDark
        '
        Me.tsmDeleteDark.Enabled = false
        Me.tsmDeleteDark.Name = "tsmDeleteDark"
        Me.tsmDeleteDark.Size = New System.Drawing.Size(222, 22)
        Me.tsmDeleteDark.Text = "選択アイテムをリストから削除"
        '
        'tsmClearDark
        '
        Me.tsmClearDark.Enabled = false
        Me.tsmClearDark.Name = "tsmClearDark"
        Me.tsmClearDark.Size = New System.Drawing.Size(222, 22)
        Me.tsmClearDark.Text = "クリアー"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(219, 6)
        '
        'tsmAvgDark
        '
        Me.tsmAvgDark.Enabled = false
        Me.tsmAvgDark.Name = "tsmAvgDark"
        Me.tsmAvgDark.Size = New System.Drawing.Size(222, 22)
        Me.tsmAvgDark.Text = "選択画像の平均画像を作成..."
        '
        'tsmMakeMasterDark
        '
        Me.tsmMakeMasterDark.Enabled = false
        Me.tsmMakeMasterDark.Name = "tsmMakeMasterDark"
        Me.tsmMakeMasterDark.Size = New System.Drawing.Size(222, 22)
        Me.tsmMakeMasterDark.Text = "マスターダークを作成..."
        '
        'lvFlat
        '
        Me.lvFlat.AllowDrop = true
        Me.lvFlat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lvFlat.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader29, Me.ColumnHeader30})
        Me.lvFlat.ContextMenuStrip = Me.ContextMenuStripFlat
        Me.lvFlat.FullRowSelect = true
        Me.lvFlat.GridLines = true
        Me.lvFlat.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvFlat.HideSelection = false
        Me.lvFlat.Location = New System.Drawing.Point(12, 280)
        Me.lvFlat.Name = "lvFlat"
        Me.lvFlat.ShowItemToolTips = true
        Me.lvFlat.Size = New System.Drawing.Size(895, 112)
        Me.lvFlat.TabIndex = 110
        Me.lvFlat.UseCompatibleStateImageBehavior = false
        Me.lvFlat.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ファイル名"
        Me.ColumnHeader1.Width = 448
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "フルパス"
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "フィルター"
        Me.ColumnHeader3.Width = 72
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "画像サイズ"
        Me.ColumnHeader4.Width = 80
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "温度"
        Me.ColumnHeader5.Width = 48
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "露光"
        Me.ColumnHeader6.Width = 48
        '
        'ColumnHeader29
        '
        Me.ColumnHeader29.Text = "タイプ"
        Me.ColumnHeader29.Width = 48
        '
        'ColumnHeader30
        '
        Me.ColumnHeader30.Text = "補正"
        '
        'ContextMenuStripFlat
        '
        Me.ContextMenuStripFlat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSelectAllFlat, Me.tsmDeleteFlat, Me.tsmClearFlat, Me.ToolStripMenuItem6, Me.tsmAvgFlat, Me.tsmMakeMasterFlat, Me.tsmMakeMasterFlatGradient, Me.ガウスぼかし適用ToolStripMenuItem, Me.メディアンフィルター適用ToolStripMenuItem})
        Me.ContextMenuStripFlat.Name = "ContextMenuStrip1"
        Me.ContextMenuStripFlat.Size = New System.Drawing.Size(240, 186)
        Me.ContextMenuStripFlat.Tag = "Flat"
        '
        'tsmSelectAllFlat
        '
        Me.tsmSelectAllFlat.Name = "tsmSelectAllFlat"
        Me.tsmSelectAllFlat.Size = New System.Drawing.Size(239, 22)
        Me.tsmSelectAllFlat.Text = "すべて選択"
        '
        'tsmDeleteFlat
        '
        Me.tsmDeleteFlat.Enabled = false
        Me.tsmDeleteFlat.Name = "tsmDeleteFlat"
        Me.tsmDeleteFlat.Size = New System.Drawing.Size(239, 22)
        Me.tsmDeleteFlat.Text = "選択アイテムをリストから削除"
        '
        'tsmClearFlat
        '
        Me.tsmClearFlat.Enabled = false
        Me.tsmClearFlat.Name = "tsmClearFlat"
        Me.tsmClearFlat.Size = New System.Drawing.Size(239, 22)
        Me.tsmClearFlat.Text = "クリアー"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(236, 6)
        '
        'tsmAvgFlat
        '
        Me.tsmAvgFlat.Enabled = false
        Me.tsmAvgFlat.Name = "tsmAvgFlat"
        Me.tsmAvgFlat.Size = New System.Drawing.Size(239, 22)
        Me.tsmAvgFlat.Text = "選択画像の平均画像を作成..."
        '
        'tsmMakeMasterFlat
        '
        Me.tsmMakeMasterFlat.Enabled = false
        Me.tsmMakeMasterFlat.Name = "tsmMakeMasterFlat"
        Me.tsmMakeMasterFlat.Size = New System.Drawing.Size(239, 22)
        Me.tsmMakeMasterFlat.Text = "マスターフラットを作成..."
        '
        'tsmMakeMasterFlatGradient
        '
        Me.tsmMakeMasterFlatGradient.Enabled = false
        Me.tsmMakeMasterFlatGradient.Name = "tsmMakeMasterFlatGradient"
        Me.tsmMakeMasterFlatGradient.Size = New System.Drawing.Size(239, 22)
        Me.tsmMakeMasterFlatGradient.Text = "マスターフラットを作成(傾斜補正)..."
        '
        'ガウスぼかし適用ToolStripMenuItem
        '
        Me.ガウスぼかし適用ToolStripMenuItem.Enabled = false
        Me.ガウスぼかし適用ToolStripMenuItem.Name = "ガウスぼかし適用ToolStripMenuItem"
        Me.ガウスぼかし適用ToolStripMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.ガウスぼかし適用ToolStripMenuItem.Text = "ガウスぼかし適用..."
        '
        'メディアンフィルター適用ToolStripMenuItem
        '
        Me.メディアンフィルター適用ToolStripMenuItem.Enabled = false
        Me.メディアンフィルター適用ToolStripMenuItem.Name = "メディアンフィルター適用ToolStripMenuItem"
        Me.メディアンフィルター適用ToolStripMenuItem.Size = New System.Drawing.Size(239, 22)
        Me.メディアンフィルター適用ToolStripMenuItem.Text = "メディアンフィルター適用..."
        '
        'btnAdd3
        '
        Me.btnAdd3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAdd3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd3.Font = New System.Drawing.Font("メイリオ", 7!, System.Drawing.FontStyle.Bold)
        Me.btnAdd3.Location = New System.Drawing.Point(913, 418)
        Me.btnAdd3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAdd3.Name = "btnAdd3"
        Me.btnAdd3.Size = New System.Drawing.Size(52, 23)
        Me.btnAdd3.TabIndex = 107
        Me.btnAdd3.Text = "追加"
        Me.btnAdd3.UseVisualStyleBackColor = true
        '
        'lvShading
        '
        Me.lvShading.AllowDrop = true
        Me.lvShading.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lvShading.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader27, Me.ColumnHeader28})
        Me.lvShading.ContextMenuStrip = Me.ContextMenuStripShading
        Me.lvShading.FullRowSelect = true
        Me.lvShading.GridLines = true
        Me.lvShading.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvShading.HideSelection = false
        Me.lvShading.Location = New System.Drawing.Point(12, 419)
        Me.lvShading.Name = "lvShading"
        Me.lvShading.ShowItemToolTips = true
        Me.lvShading.Size = New System.Drawing.Size(895, 115)
        Me.lvShading.TabIndex = 112
        Me.lvShading.UseCompatibleStateImageBehavior = false
        Me.lvShading.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "ファイル名"
        Me.ColumnHeader7.Width = 448
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "フルパス"
        Me.ColumnHeader8.Width = 0
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "フィルター"
        Me.ColumnHeader9.Width = 72
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "画像サイズ"
        Me.ColumnHeader10.Width = 80
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "温度"
        Me.ColumnHeader11.Width = 48
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "露光"
        Me.ColumnHeader12.Width = 48
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "タイプ"
        Me.ColumnHeader27.Width = 48
        '
        'ColumnHeader28
        '
        Me.ColumnHeader28.Text = "補正"
        '
        'ContextMenuStripShading
        '
        Me.ContextMenuStripShading.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSelectAllShading, Me.tsmDeleteShading, Me.tsmClearShading, Me.ToolStripMenuItem1, Me.tsmAvgShading})
        Me.ContextMenuStripShading.Name = "ContextMenuStrip1"
        Me.ContextMenuStripShading.Size = New System.Drawing.Size(223, 98)
        Me.ContextMenuStripShading.Tag = "Shading"
        '
        'tsmSelectAllShading
        '
        Me.tsmSelectAllShading.Name = "tsmSelectAllShading"
        Me.tsmSelectAllShading.Size = New System.Drawing.Size(222, 22)
        Me.tsmSelectAllShading.Text = "すべて選択"
        '
        'tsmDeleteShading
        '
        Me.tsmDeleteShading.Enabled = false
        Me.tsmDeleteShading.Name = "tsmDeleteShading"
        Me.tsmDeleteShading.Size = New System.Drawing.Size(222, 22)
        Me.tsmDeleteShading.Text = "選択アイテムをリストから削除"
        '
        'tsmClearShading
        '
        Me.tsmClearShading.Enabled = false
        Me.tsmClearShading.Name = "tsmClearShading"
        Me.tsmClearShading.Size = New System.Drawing.Size(222, 22)
        Me.tsmClearShading.Text = "クリアー"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(219, 6)
        '
        'tsmAvgShading
        '
        Me.tsmAvgShading.Enabled = false
        Me.tsmAvgShading.Name = "tsmAvgShading"
        Me.tsmAvgShading.Size = New System.Drawing.Size(222, 22)
        Me.tsmAvgShading.Text = "選択画像の平均画像を作成..."
        '
        'ContextMenuStripLight
        '
        Me.ContextMenuStripLight.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSelectAllLight, Me.tsmDeleteLight, Me.tsmClearLight, Me.ToolStripMenuItem8, Me.tsmAvgLight})
        Me.ContextMenuStripLight.Name = "ContextMenuStrip1"
        Me.ContextMenuStripLight.Size = New System.Drawing.Size(223, 98)
        Me.ContextMenuStripLight.Tag = "Light"
        '
        'tsmSelectAllLight
        '
        Me.tsmSelectAllLight.Name = "tsmSelectAllLight"
        Me.tsmSelectAllLight.Size = New System.Drawing.Size(222, 22)
        Me.tsmSelectAllLight.Text = "すべて選択"
        '
        'tsmDeleteLight
        '
        Me.tsmDeleteLight.Enabled = false
        Me.tsmDeleteLight.Name = "tsmDeleteLight"
        Me.tsmDeleteLight.Size = New System.Drawing.Size(222, 22)
        Me.tsmDeleteLight.Text = "選択アイテムをリストから削除"
        '
        'tsmClearLight
        '
        Me.tsmClearLight.Enabled = false
        Me.tsmClearLight.Name = "tsmClearLight"
        Me.tsmClearLight.Size = New System.Drawing.Size(222, 22)
        Me.tsmClearLight.Text = "クリアー"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(219, 6)
        '
        'tsmAvgLight
        '
        Me.tsmAvgLight.Enabled = false
        Me.tsmAvgLight.Name = "tsmAvgLight"
        Me.tsmAvgLight.Size = New System.Drawing.Size(222, 22)
        Me.tsmAvgLight.Text = "選択画像の平均画像を作成..."
        '
        'Label5
        '
        Me.Label5.AutoSize = true
        Me.Label5.Location = New System.Drawing.Point(12, 550)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 17)
        Me.Label5.TabIndex = 115
        Me.Label5.Text = "ライト画像"
        '
        'lvLight
        '
        Me.lvLight.AllowDrop = true
        Me.lvLight.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lvLight.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader31, Me.ColumnHeader32})
        Me.lvLight.ContextMenuStrip = Me.ContextMenuStripLight
        Me.lvLight.FullRowSelect = true
        Me.lvLight.GridLines = true
        Me.lvLight.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvLight.HideSelection = false
        Me.lvLight.Location = New System.Drawing.Point(12, 577)
        Me.lvLight.Name = "lvLight"
        Me.lvLight.ShowItemToolTips = true
        Me.lvLight.Size = New System.Drawing.Size(895, 180)
        Me.lvLight.TabIndex = 114
        Me.lvLight.UseCompatibleStateImageBehavior = false
        Me.lvLight.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "ファイル名"
        Me.ColumnHeader13.Width = 448
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "フルパス"
        Me.ColumnHeader14.Width = 0
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "フィルター"
        Me.ColumnHeader15.Width = 72
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "画像サイズ"
        Me.ColumnHeader16.Width = 80
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "温度"
        Me.ColumnHeader17.Width = 48
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "露光"
        Me.ColumnHeader18.Width = 48
        '
        'ColumnHeader31
        '
        Me.ColumnHeader31.Text = "タイプ"
        Me.ColumnHeader31.Width = 48
        '
        'ColumnHeader32
        '
        Me.ColumnHeader32.Text = "補正"
        '
        'btnAdd2
        '
        Me.btnAdd2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAdd2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd2.Font = New System.Drawing.Font("メイリオ", 7!, System.Drawing.FontStyle.Bold)
        Me.btnAdd2.Location = New System.Drawing.Point(913, 280)
        Me.btnAdd2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAdd2.Name = "btnAdd2"
        Me.btnAdd2.Size = New System.Drawing.Size(52, 23)
        Me.btnAdd2.TabIndex = 116
        Me.btnAdd2.Text = "追加"
        Me.btnAdd2.UseVisualStyleBackColor = true
        '
        'btnAdd4
        '
        Me.btnAdd4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAdd4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd4.Font = New System.Drawing.Font("メイリオ", 7!, System.Drawing.FontStyle.Bold)
        Me.btnAdd4.Location = New System.Drawing.Point(913, 557)
        Me.btnAdd4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAdd4.Name = "btnAdd4"
        Me.btnAdd4.Size = New System.Drawing.Size(52, 23)
        Me.btnAdd4.TabIndex = 119
        Me.btnAdd4.Text = "追加"
        Me.btnAdd4.UseVisualStyleBackColor = true
        '
        'OpenFileDialog1
        '         
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'btnMakeShading
        '
        Me.btnMakeShading.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnMakeShading.BackColor = System.Drawing.Color.DimGray
        Me.btnMakeShading.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMakeShading.Font = New System.Drawing.Font("メイリオ", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnMakeShading.Location = New System.Drawing.Point(912, 505)
        Me.btnMakeShading.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMakeShading.Name = "btnMakeShading"
        Me.btnMakeShading.Size = New System.Drawing.Size(53, 29)
        Me.btnMakeShading.TabIndex = 122
        Me.btnMakeShading.Text = "作成"
        Me.btnMakeShading.UseVisualStyleBackColor = false
        '
        'chkBias
        '
        Me.chkBias.AutoSize = true
        Me.chkBias.Checked = true
        Me.chkBias.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBias.Location = New System.Drawing.Point(8, 12)
        Me.chkBias.Name = "chkBias"
        Me.chkBias.Size = New System.Drawing.Size(93, 21)
        Me.chkBias.TabIndex = 123
        Me.chkBias.Text = "バイアス画像"
        Me.chkBias.UseVisualStyleBackColor = true
        '
        'lvBias
        '
        Me.lvBias.AllowDrop = true
        Me.lvBias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lvBias.BackColor = System.Drawing.SystemColors.Window
        Me.lvBias.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23, Me.ColumnHeader24, Me.ColumnHeader25, Me.ColumnHeader26})
        Me.lvBias.ContextMenuStrip = Me.ContextMenuStripBias
        Me.lvBias.FullRowSelect = true
        Me.lvBias.GridLines = true
        Me.lvBias.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvBias.HideSelection = false
        Me.lvBias.Location = New System.Drawing.Point(8, 33)
        Me.lvBias.Name = "lvBias"
        Me.lvBias.Scrollable = false
        Me.lvBias.ShowItemToolTips = true
        Me.lvBias.Size = New System.Drawing.Size(899, 81)
        Me.lvBias.TabIndex = 124
        Me.lvBias.UseCompatibleStateImageBehavior = false
        Me.lvBias.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "ファイル名"
        Me.ColumnHeader19.Width = 448
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "フルパス"
        Me.ColumnHeader20.Width = 0
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "フィルター"
        Me.ColumnHeader21.Width = 72
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "画像サイズ"
        Me.ColumnHeader22.Width = 80
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "温度"
        Me.ColumnHeader23.Width = 48
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "露光"
        Me.ColumnHeader24.Width = 48
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "タイプ"
        Me.ColumnHeader25.Width = 48
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "補正"
        '
        'ContextMenuStripBias
        '
        Me.ContextMenuStripBias.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmSelectAllBias, Me.tsmDeleteBias, Me.tsmClearBias, Me.ToolStripMenuItem5, Me.tsmAvgBias, Me.tsmMakeMasterBias})
        Me.ContextMenuStripBias.Name = "ContextMenuStrip1"
        Me.ContextMenuStripBias.Size = New System.Drawing.Size(223, 120)
        Me.ContextMenuStripBias.Tag = "Bias"
        '
        'tsmSelectAllBias
        '
        Me.tsmSelectAllBias.Name = "tsmSelectAllBias"
        Me.tsmSelectAllBias.Size = New System.Drawing.Size(222, 22)
        Me.tsmSelectAllBias.Text = "すべて選択"
        '
        'tsmDeleteBias
        '
        Me.tsmDeleteBias.Enabled = false
        Me.tsmDeleteBias.Name = "tsmDeleteBias"
        Me.tsmDeleteBias.Size = New System.Drawing.Size(222, 22)
        Me.tsmDeleteBias.Text = "選択アイテムをリストから削除"
        '
        'tsmClearBias
        '
        Me.tsmClearBias.Enabled = false
        Me.tsmClearBias.Name = "tsmClearBias"
        Me.tsmClearBias.Size = New System.Drawing.Size(222, 22)
        Me.tsmClearBias.Text = "クリアー"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(219, 6)
        '
        'tsmAvgBias
        '
        Me.tsmAvgBias.Enabled = false
        Me.tsmAvgBias.Name = "tsmAvgBias"
        Me.tsmAvgBias.Size = New System.Drawing.Size(222, 22)
        Me.tsmAvgBias.Text = "選択画像の平均画像を作成..."
        '
        'tsmMakeMasterBias
        '
        Me.tsmMakeMasterBias.Enabled = false
        Me.tsmMakeMasterBias.Name = "tsmMakeMasterBias"
        Me.tsmMakeMasterBias.Size = New System.Drawing.Size(222, 22)
        Me.tsmMakeMasterBias.Text = "マスターバイアスを作成..."
        '
        'btnAdd0
        '
        Me.btnAdd0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAdd0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd0.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnAdd0.Location = New System.Drawing.Point(912, 33)
        Me.btnAdd0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAdd0.Name = "btnAdd0"
        Me.btnAdd0.Size = New System.Drawing.Size(53, 23)
        Me.btnAdd0.TabIndex = 125
        Me.btnAdd0.Text = "追加"
        Me.btnAdd0.UseVisualStyleBackColor = true
        '
        'AbortButton
        '
        Me.AbortButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.AbortButton.BackColor = System.Drawing.Color.Maroon
        Me.AbortButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.AbortButton.Font = New System.Drawing.Font("メイリオ", 8!)
        Me.AbortButton.Location = New System.Drawing.Point(993, 747)
        Me.AbortButton.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.Size = New System.Drawing.Size(93, 36)
        Me.AbortButton.TabIndex = 127
        Me.AbortButton.Text = "中止"
        Me.AbortButton.UseVisualStyleBackColor = false
        Me.AbortButton.Visible = false
        '
        'ContextMenuStripDrop
        '
        Me.ContextMenuStripDrop.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmClearAndAdd, Me.tsmAddList, Me.tsmMakeShading})
        Me.ContextMenuStripDrop.Name = "ContextMenuStripDrop"
        Me.ContextMenuStripDrop.Size = New System.Drawing.Size(200, 70)
        '
        'tsmClearAndAdd
        '
        Me.tsmClearAndAdd.Name = "tsmClearAndAdd"
        Me.tsmClearAndAdd.Size = New System.Drawing.Size(199, 22)
        Me.tsmClearAndAdd.Text = "リストをクリアして追加"
        '
        'tsmAddList
        '
        Me.tsmAddList.Name = "tsmAddList"
        Me.tsmAddList.Size = New System.Drawing.Size(199, 22)
        Me.tsmAddList.Text = "リストに追加"
        '
        'tsmMakeShading
        '
        Me.tsmMakeShading.Name = "tsmMakeShading"
        Me.tsmMakeShading.Size = New System.Drawing.Size(199, 22)
        Me.tsmMakeShading.Text = "シェーディング画像を作成..."
        Me.tsmMakeShading.Visible = false
        '
        'chkOverWrite
        '
        Me.chkOverWrite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkOverWrite.AutoSize = true
        Me.chkOverWrite.Location = New System.Drawing.Point(993, 708)
        Me.chkOverWrite.Name = "chkOverWrite"
        Me.chkOverWrite.Size = New System.Drawing.Size(115, 21)
        Me.chkOverWrite.TabIndex = 130
        Me.chkOverWrite.Text = "上書きを許可する"
        Me.chkOverWrite.UseVisualStyleBackColor = true
        '
        'cboBayerPattern
        '
        Me.cboBayerPattern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboBayerPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBayerPattern.FormattingEnabled = true
        Me.cboBayerPattern.Items.AddRange(New Object() {"RGGB", "BGGR", "GRBG", "GBRG"})
        Me.cboBayerPattern.Location = New System.Drawing.Point(1066, 373)
        Me.cboBayerPattern.Name = "cboBayerPattern"
        Me.cboBayerPattern.Size = New System.Drawing.Size(82, 25)
        Me.cboBayerPattern.TabIndex = 131
        '
        'btnSelectAll0
        '
        Me.btnSelectAll0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectAll0.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnSelectAll0.Location = New System.Drawing.Point(912, 61)
        Me.btnSelectAll0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSelectAll0.Name = "btnSelectAll0"
        Me.btnSelectAll0.Size = New System.Drawing.Size(53, 23)
        Me.btnSelectAll0.TabIndex = 135
        Me.btnSelectAll0.Text = "全選択"
        Me.btnSelectAll0.UseVisualStyleBackColor = true
        '
        'btnClear0
        '
        Me.btnClear0.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnClear0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear0.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnClear0.Location = New System.Drawing.Point(912, 89)
        Me.btnClear0.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear0.Name = "btnClear0"
        Me.btnClear0.Size = New System.Drawing.Size(53, 23)
        Me.btnClear0.TabIndex = 136
        Me.btnClear0.Text = "クリア"
        Me.btnClear0.UseVisualStyleBackColor = true
        '
        'btnClear1
        '
        Me.btnClear1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnClear1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear1.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnClear1.Location = New System.Drawing.Point(912, 198)
        Me.btnClear1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear1.Name = "btnClear1"
        Me.btnClear1.Size = New System.Drawing.Size(53, 23)
        Me.btnClear1.TabIndex = 138
        Me.btnClear1.Text = "クリア"
        Me.btnClear1.UseVisualStyleBackColor = true
        '
        'btnSelectAll1
        '
        Me.btnSelectAll1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectAll1.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnSelectAll1.Location = New System.Drawing.Point(912, 169)
        Me.btnSelectAll1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSelectAll1.Name = "btnSelectAll1"
        Me.btnSelectAll1.Size = New System.Drawing.Size(53, 23)
        Me.btnSelectAll1.TabIndex = 137
        Me.btnSelectAll1.Text = "全選択"
        Me.btnSelectAll1.UseVisualStyleBackColor = true
        '
        'btnClear2
        '
        Me.btnClear2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnClear2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear2.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnClear2.Location = New System.Drawing.Point(913, 336)
        Me.btnClear2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear2.Name = "btnClear2"
        Me.btnClear2.Size = New System.Drawing.Size(52, 23)
        Me.btnClear2.TabIndex = 140
        Me.btnClear2.Text = "クリア"
        Me.btnClear2.UseVisualStyleBackColor = true
        '
        'btnSelectAll2
        '
        Me.btnSelectAll2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectAll2.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnSelectAll2.Location = New System.Drawing.Point(913, 308)
        Me.btnSelectAll2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSelectAll2.Name = "btnSelectAll2"
        Me.btnSelectAll2.Size = New System.Drawing.Size(52, 23)
        Me.btnSelectAll2.TabIndex = 139
        Me.btnSelectAll2.Text = "全選択"
        Me.btnSelectAll2.UseVisualStyleBackColor = true
        '
        'btnClear3
        '
        Me.btnClear3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnClear3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear3.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnClear3.Location = New System.Drawing.Point(912, 474)
        Me.btnClear3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear3.Name = "btnClear3"
        Me.btnClear3.Size = New System.Drawing.Size(53, 23)
        Me.btnClear3.TabIndex = 142
        Me.btnClear3.Text = "クリア"
        Me.btnClear3.UseVisualStyleBackColor = true
        '
        'btnSelectAll3
        '
        Me.btnSelectAll3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectAll3.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnSelectAll3.Location = New System.Drawing.Point(913, 446)
        Me.btnSelectAll3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSelectAll3.Name = "btnSelectAll3"
        Me.btnSelectAll3.Size = New System.Drawing.Size(52, 23)
        Me.btnSelectAll3.TabIndex = 141
        Me.btnSelectAll3.Text = "全選択"
        Me.btnSelectAll3.UseVisualStyleBackColor = true
        '
        'btnClear4
        '
        Me.btnClear4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnClear4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear4.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnClear4.Location = New System.Drawing.Point(913, 613)
        Me.btnClear4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear4.Name = "btnClear4"
        Me.btnClear4.Size = New System.Drawing.Size(52, 23)
        Me.btnClear4.TabIndex = 144
        Me.btnClear4.Text = "クリア"
        Me.btnClear4.UseVisualStyleBackColor = true
        '
        'btnSelectAll4
        '
        Me.btnSelectAll4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnSelectAll4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelectAll4.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnSelectAll4.Location = New System.Drawing.Point(913, 585)
        Me.btnSelectAll4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSelectAll4.Name = "btnSelectAll4"
        Me.btnSelectAll4.Size = New System.Drawing.Size(52, 23)
        Me.btnSelectAll4.TabIndex = 143
        Me.btnSelectAll4.Text = "全選択"
        Me.btnSelectAll4.UseVisualStyleBackColor = true
        '
        'chkTriming
        '
        Me.chkTriming.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkTriming.AutoSize = true
        Me.chkTriming.Location = New System.Drawing.Point(990, 436)
        Me.chkTriming.Name = "chkTriming"
        Me.chkTriming.Size = New System.Drawing.Size(126, 21)
        Me.chkTriming.TabIndex = 145
        Me.chkTriming.Text = "出力時にトリミング"
        Me.chkTriming.UseVisualStyleBackColor = true
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(1025, 466)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 17)
        Me.Label2.TabIndex = 146
        Me.Label2.Text = "マージン"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = true
        Me.Label8.Location = New System.Drawing.Point(1083, 466)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 17)
        Me.Label8.TabIndex = 150
        Me.Label8.Text = "左"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = true
        Me.Label9.Location = New System.Drawing.Point(1172, 451)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(19, 17)
        Me.Label9.TabIndex = 154
        Me.Label9.Text = "上"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = true
        Me.Label10.Location = New System.Drawing.Point(1172, 481)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(19, 17)
        Me.Label10.TabIndex = 155
        Me.Label10.Text = "下"
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = true
        Me.Label11.Location = New System.Drawing.Point(1258, 466)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(19, 17)
        Me.Label11.TabIndex = 156
        Me.Label11.Text = "右"
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = true
        Me.Label12.Location = New System.Drawing.Point(1008, 376)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 17)
        Me.Label12.TabIndex = 157
        Me.Label12.Text = "パターン"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.radMonochrome)
        Me.Panel3.Controls.Add(Me.radColor)
        Me.Panel3.Location = New System.Drawing.Point(1154, 373)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(200, 31)
        Me.Panel3.TabIndex = 158
        '
        'radMonochrome
        '
        Me.radMonochrome.AutoSize = true
        Me.radMonochrome.Location = New System.Drawing.Point(105, 3)
        Me.radMonochrome.Name = "radMonochrome"
        Me.radMonochrome.Size = New System.Drawing.Size(92, 21)
        Me.radMonochrome.TabIndex = 1
        Me.radMonochrome.Text = "モノクロ展開"
        Me.radMonochrome.UseVisualStyleBackColor = true
        '
        'radColor
        '
        Me.radColor.AutoSize = true
        Me.radColor.Checked = true
        Me.radColor.Location = New System.Drawing.Point(14, 3)
        Me.radColor.Name = "radColor"
        Me.radColor.Size = New System.Drawing.Size(81, 21)
        Me.radColor.TabIndex = 0
        Me.radColor.TabStop = true
        Me.radColor.Text = "カラー展開"
        Me.radColor.UseVisualStyleBackColor = true
        '
        'nudLeftMergin
        '
        Me.nudLeftMergin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.nudLeftMergin.Location = New System.Drawing.Point(1106, 463)
        Me.nudLeftMergin.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudLeftMergin.Name = "nudLeftMergin"
        Me.nudLeftMergin.Size = New System.Drawing.Size(60, 24)
        Me.nudLeftMergin.TabIndex = 159
        '
        'nudTopMergin
        '
        Me.nudTopMergin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.nudTopMergin.Location = New System.Drawing.Point(1192, 449)
        Me.nudTopMergin.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudTopMergin.Name = "nudTopMergin"
        Me.nudTopMergin.Size = New System.Drawing.Size(60, 24)
        Me.nudTopMergin.TabIndex = 160
        '
        'nudBottomMergin
        '
        Me.nudBottomMergin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.nudBottomMergin.Location = New System.Drawing.Point(1192, 479)
        Me.nudBottomMergin.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudBottomMergin.Name = "nudBottomMergin"
        Me.nudBottomMergin.Size = New System.Drawing.Size(60, 24)
        Me.nudBottomMergin.TabIndex = 161
        '
        'nudRightMergin
        '
        Me.nudRightMergin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.nudRightMergin.Location = New System.Drawing.Point(1283, 463)
        Me.nudRightMergin.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.nudRightMergin.Name = "nudRightMergin"
        Me.nudRightMergin.Size = New System.Drawing.Size(60, 24)
        Me.nudRightMergin.TabIndex = 162
        '
        'chkCalc
        '
        Me.chkCalc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkCalc.AutoSize = true
        Me.chkCalc.Location = New System.Drawing.Point(990, 516)
        Me.chkCalc.Name = "chkCalc"
        Me.chkCalc.Size = New System.Drawing.Size(104, 21)
        Me.chkCalc.TabIndex = 163
        Me.chkCalc.Text = "出力時前に演算"
        Me.chkCalc.UseVisualStyleBackColor = true
        '
        'txtCalcNumber
        '
        Me.txtCalcNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtCalcNumber.Location = New System.Drawing.Point(1106, 513)
        Me.txtCalcNumber.Name = "txtCalcNumber"
        Me.txtCalcNumber.Size = New System.Drawing.Size(85, 24)
        Me.txtCalcNumber.TabIndex = 164
        Me.txtCalcNumber.Text = "0"
        Me.txtCalcNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = true
        Me.Label4.Location = New System.Drawing.Point(1197, 516)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(19, 17)
        Me.Label4.TabIndex = 165
        Me.Label4.Text = "を"
        '
        'cboCalc
        '
        Me.cboCalc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboCalc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCalc.FormattingEnabled = true
        Me.cboCalc.Items.AddRange(New Object() {"加算 +", "減算 -", "乗算 *", "除算 /"})
        Me.cboCalc.Location = New System.Drawing.Point(1222, 512)
        Me.cboCalc.Name = "cboCalc"
        Me.cboCalc.Size = New System.Drawing.Size(82, 25)
        Me.cboCalc.TabIndex = 166
        '
        'chkShadingByDivide
        '
        Me.chkShadingByDivide.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkShadingByDivide.AutoSize = true
        Me.chkShadingByDivide.Location = New System.Drawing.Point(990, 411)
        Me.chkShadingByDivide.Name = "chkShadingByDivide"
        Me.chkShadingByDivide.Size = New System.Drawing.Size(148, 21)
        Me.chkShadingByDivide.TabIndex = 167
        Me.chkShadingByDivide.Text = "除算シェーディング補正"
        Me.chkShadingByDivide.UseVisualStyleBackColor = true
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = true
        Me.Label7.Location = New System.Drawing.Point(990, 280)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 17)
        Me.Label7.TabIndex = 169
        Me.Label7.Text = "プリセット"
        '
        'cboPreset
        '
        Me.cboPreset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.cboPreset.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPreset.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.cboPreset.FormattingEnabled = true
        Me.cboPreset.Location = New System.Drawing.Point(1059, 277)
        Me.cboPreset.Name = "cboPreset"
        Me.cboPreset.Size = New System.Drawing.Size(246, 25)
        Me.cboPreset.TabIndex = 168
        '
        'btnPreset
        '
        Me.btnPreset.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnPreset.ContextMenuStrip = Me.ContextMenuStripPreset
        Me.btnPreset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPreset.Font = New System.Drawing.Font("メイリオ", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnPreset.Location = New System.Drawing.Point(1312, 277)
        Me.btnPreset.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnPreset.Name = "btnPreset"
        Me.btnPreset.Size = New System.Drawing.Size(28, 25)
        Me.btnPreset.TabIndex = 170
        Me.btnPreset.Text = "▶"
        Me.btnPreset.UseVisualStyleBackColor = true
        '
        'ContextMenuStripPreset
        '
        Me.ContextMenuStripPreset.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.現在の内容でプリセット更新ToolStripMenuItem, Me.名前変更ToolStripMenuItem, Me.新しいプリセットに保存ToolStripMenuItem, Me.プリセット削除ToolStripMenuItem})
        Me.ContextMenuStripPreset.Name = "ContextMenuStripPreset"
        Me.ContextMenuStripPreset.Size = New System.Drawing.Size(210, 92)
        '
        '現在の内容でプリセット更新ToolStripMenuItem
        '
        Me.現在の内容でプリセット更新ToolStripMenuItem.Name = "現在の内容でプリセット更新ToolStripMenuItem"
        Me.現在の内容でプリセット更新ToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.現在の内容でプリセット更新ToolStripMenuItem.Text = "現在の内容でプリセット更新"
        '
        '名前変更ToolStripMenuItem
        '
        Me.名前変更ToolStripMenuItem.Name = "名前変更ToolStripMenuItem"
        Me.名前変更ToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.名前変更ToolStripMenuItem.Text = "名前変更..."
        '
        '新しいプリセットに保存ToolStripMenuItem
        '
        Me.新しいプリセットに保存ToolStripMenuItem.Name = "新しいプリセットに保存ToolStripMenuItem"
        Me.新しいプリセットに保存ToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.新しいプリセットに保存ToolStripMenuItem.Text = "新しいプリセットに保存..."
        '
        'プリセット削除ToolStripMenuItem
        '
        Me.プリセット削除ToolStripMenuItem.Name = "プリセット削除ToolStripMenuItem"
        Me.プリセット削除ToolStripMenuItem.Size = New System.Drawing.Size(209, 22)
        Me.プリセット削除ToolStripMenuItem.Text = "プリセット削除"
        '
        'chkCoolPixel
        '
        Me.chkCoolPixel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkCoolPixel.AutoSize = true
        Me.chkCoolPixel.Location = New System.Drawing.Point(990, 553)
        Me.chkCoolPixel.Name = "chkCoolPixel"
        Me.chkCoolPixel.Size = New System.Drawing.Size(164, 21)
        Me.chkCoolPixel.TabIndex = 171
        Me.chkCoolPixel.Text = "クールピクセル補正    反復" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        Me.chkCoolPixel.UseVisualStyleBackColor = true
        '
        'nudCoolPixelIteration
        '
        Me.nudCoolPixelIteration.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.nudCoolPixelIteration.Location = New System.Drawing.Point(1151, 552)
        Me.nudCoolPixelIteration.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudCoolPixelIteration.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCoolPixelIteration.Name = "nudCoolPixelIteration"
        Me.nudCoolPixelIteration.Size = New System.Drawing.Size(36, 24)
        Me.nudCoolPixelIteration.TabIndex = 172
        Me.nudCoolPixelIteration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudCoolPixelIteration.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'nudHotPixelIteration
        '
        Me.nudHotPixelIteration.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.nudHotPixelIteration.Location = New System.Drawing.Point(1151, 584)
        Me.nudHotPixelIteration.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudHotPixelIteration.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudHotPixelIteration.Name = "nudHotPixelIteration"
        Me.nudHotPixelIteration.Size = New System.Drawing.Size(36, 24)
        Me.nudHotPixelIteration.TabIndex = 174
        Me.nudHotPixelIteration.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.nudHotPixelIteration.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'chkHotPixel
        '
        Me.chkHotPixel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkHotPixel.AutoSize = true
        Me.chkHotPixel.Location = New System.Drawing.Point(990, 584)
        Me.chkHotPixel.Name = "chkHotPixel"
        Me.chkHotPixel.Size = New System.Drawing.Size(164, 21)
        Me.chkHotPixel.TabIndex = 173
        Me.chkHotPixel.Text = "ホットピクセル補正    反復" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        Me.chkHotPixel.UseVisualStyleBackColor = true
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = true
        Me.Label13.Location = New System.Drawing.Point(1189, 554)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 17)
        Me.Label13.TabIndex = 175
        Me.Label13.Text = "回　  しきい値"
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = true
        Me.Label14.Location = New System.Drawing.Point(1189, 586)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(82, 17)
        Me.Label14.TabIndex = 176
        Me.Label14.Text = "回  　しきい値"
        '
        'nudCoolThreshold
        '
        Me.nudCoolThreshold.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.nudCoolThreshold.Location = New System.Drawing.Point(1271, 552)
        Me.nudCoolThreshold.Name = "nudCoolThreshold"
        Me.nudCoolThreshold.Size = New System.Drawing.Size(46, 24)
        Me.nudCoolThreshold.TabIndex = 177
        Me.nudCoolThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudCoolThreshold.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'nudHotThreshold
        '
        Me.nudHotThreshold.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.nudHotThreshold.Location = New System.Drawing.Point(1271, 584)
        Me.nudHotThreshold.Name = "nudHotThreshold"
        Me.nudHotThreshold.Size = New System.Drawing.Size(46, 24)
        Me.nudHotThreshold.TabIndex = 178
        Me.nudHotThreshold.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudHotThreshold.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = true
        Me.Label15.Location = New System.Drawing.Point(1320, 554)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(19, 17)
        Me.Label15.TabIndex = 179
        Me.Label15.Text = "%"
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = true
        Me.Label16.Location = New System.Drawing.Point(1320, 586)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(19, 17)
        Me.Label16.TabIndex = 180
        Me.Label16.Text = "%"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(1146, 413)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(129, 17)
        Me.Label1.TabIndex = 181
        Me.Label1.Text = "シェーディング補正強度"
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label17.AutoSize = true
        Me.Label17.Location = New System.Drawing.Point(1330, 413)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(19, 17)
        Me.Label17.TabIndex = 183
        Me.Label17.Text = "%"
        '
        'nudShadingPower
        '
        Me.nudShadingPower.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.nudShadingPower.Location = New System.Drawing.Point(1281, 411)
        Me.nudShadingPower.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nudShadingPower.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nudShadingPower.Name = "nudShadingPower"
        Me.nudShadingPower.Size = New System.Drawing.Size(46, 24)
        Me.nudShadingPower.TabIndex = 182
        Me.nudShadingPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudShadingPower.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'chkReverceFlat
        '
        Me.chkReverceFlat.AutoSize = true
        Me.chkReverceFlat.Location = New System.Drawing.Point(165, 258)
        Me.chkReverceFlat.Name = "chkReverceFlat"
        Me.chkReverceFlat.Size = New System.Drawing.Size(115, 21)
        Me.chkReverceFlat.TabIndex = 184
        Me.chkReverceFlat.Text = "逆フラットモード"
        Me.chkReverceFlat.UseVisualStyleBackColor = true
        '
        'chkWatchFolder
        '
        Me.chkWatchFolder.AutoSize = true
        Me.chkWatchFolder.Location = New System.Drawing.Point(198, 550)
        Me.chkWatchFolder.Name = "chkWatchFolder"
        Me.chkWatchFolder.Size = New System.Drawing.Size(126, 21)
        Me.chkWatchFolder.TabIndex = 185
        Me.chkWatchFolder.Text = "新着監視フォルダー"
        Me.chkWatchFolder.UseVisualStyleBackColor = true
        '
        'txtWatchFolder
        '
        Me.txtWatchFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.txtWatchFolder.Location = New System.Drawing.Point(330, 548)
        Me.txtWatchFolder.Name = "txtWatchFolder"
        Me.txtWatchFolder.Size = New System.Drawing.Size(536, 24)
        Me.txtWatchFolder.TabIndex = 186
        '
        'btnRefWatchFolder
        '
        Me.btnRefWatchFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnRefWatchFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefWatchFolder.Font = New System.Drawing.Font("メイリオ", 7!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.btnRefWatchFolder.Location = New System.Drawing.Point(872, 548)
        Me.btnRefWatchFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnRefWatchFolder.Name = "btnRefWatchFolder"
        Me.btnRefWatchFolder.Size = New System.Drawing.Size(35, 24)
        Me.btnRefWatchFolder.TabIndex = 187
        Me.btnRefWatchFolder.Text = "…"
        Me.btnRefWatchFolder.UseVisualStyleBackColor = true
        '
        'Timer1
        '
        Me.Timer1.Enabled = true
        Me.Timer1.Interval = 5000
        '
        'btnFlatPowerSetting
        '
        Me.btnFlatPowerSetting.BackColor = System.Drawing.Color.FromArgb(CType(CType(83,Byte),Integer), CType(CType(83,Byte),Integer), CType(CType(83,Byte),Integer))
        Me.btnFlatPowerSetting.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFlatPowerSetting.Font = New System.Drawing.Font("メイリオ", 7.85!)
        Me.btnFlatPowerSetting.Location = New System.Drawing.Point(332, 254)
        Me.btnFlatPowerSetting.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnFlatPowerSetting.Name = "btnFlatPowerSetting"
        Me.btnFlatPowerSetting.Size = New System.Drawing.Size(166, 24)
        Me.btnFlatPowerSetting.TabIndex = 188
        Me.btnFlatPowerSetting.Text = "フラット補正の強さを設定..."
        Me.btnFlatPowerSetting.UseVisualStyleBackColor = false
        '
        'txtFlatPowerStr
        '
        Me.txtFlatPowerStr.Location = New System.Drawing.Point(519, 255)
        Me.txtFlatPowerStr.Multiline = true
        Me.txtFlatPowerStr.Name = "txtFlatPowerStr"
        Me.txtFlatPowerStr.Size = New System.Drawing.Size(44, 22)
        Me.txtFlatPowerStr.TabIndex = 189
        Me.txtFlatPowerStr.Text = ",100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Luminance,100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Red,100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Green,100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Blue,100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Ha,100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SII,10" & _
            "0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OIII,100" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & ""
        Me.txtFlatPowerStr.Visible = false
        '
        'chkReduceHorizontalStripe
        '
        Me.chkReduceHorizontalStripe.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.chkReduceHorizontalStripe.AutoSize = true
        Me.chkReduceHorizontalStripe.Location = New System.Drawing.Point(990, 614)
        Me.chkReduceHorizontalStripe.Name = "chkReduceHorizontalStripe"
        Me.chkReduceHorizontalStripe.Size = New System.Drawing.Size(115, 21)
        Me.chkReduceHorizontalStripe.TabIndex = 190
        Me.chkReduceHorizontalStripe.Text = "横縞ノイズを除去"
        Me.chkReduceHorizontalStripe.UseVisualStyleBackColor = true
        '
        'frmBatchCorrect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 17!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83,Byte),Integer), CType(CType(83,Byte),Integer), CType(CType(83,Byte),Integer))
        Me.ClientSize = New System.Drawing.Size(1356, 796)
        Me.Controls.Add(Me.chkReduceHorizontalStripe)
        Me.Controls.Add(Me.txtFlatPowerStr)
        Me.Controls.Add(Me.btnFlatPowerSetting)
        Me.Controls.Add(Me.btnRefWatchFolder)
        Me.Controls.Add(Me.txtWatchFolder)
        Me.Controls.Add(Me.chkWatchFolder)
        Me.Controls.Add(Me.chkReverceFlat)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.nudShadingPower)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.nudHotThreshold)
        Me.Controls.Add(Me.nudCoolThreshold)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.nudHotPixelIteration)
        Me.Controls.Add(Me.chkHotPixel)
        Me.Controls.Add(Me.nudCoolPixelIteration)
        Me.Controls.Add(Me.chkCoolPixel)
        Me.Controls.Add(Me.btnPreset)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cboPreset)
        Me.Controls.Add(Me.chkShadingByDivide)
        Me.Controls.Add(Me.cboCalc)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtCalcNumber)
        Me.Controls.Add(Me.chkCalc)
        Me.Controls.Add(Me.nudRightMergin)
        Me.Controls.Add(Me.nudBottomMergin)
        Me.Controls.Add(Me.nudTopMergin)
        Me.Controls.Add(Me.nudLeftMergin)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.chkTriming)
        Me.Controls.Add(Me.btnClear4)
        Me.Controls.Add(Me.btnSelectAll4)
        Me.Controls.Add(Me.btnClear3)
        Me.Controls.Add(Me.btnSelectAll3)
        Me.Controls.Add(Me.btnClear2)
        Me.Controls.Add(Me.btnSelectAll2)
        Me.Controls.Add(Me.btnClear1)
        Me.Controls.Add(Me.btnSelectAll1)
        Me.Controls.Add(Me.btnClear0)
        Me.Controls.Add(Me.btnSelectAll0)
        Me.Controls.Add(Me.cboBayerPattern)
        Me.Controls.Add(Me.chkOverWrite)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.btnAdd0)
        Me.Controls.Add(Me.lvBias)
        Me.Controls.Add(Me.chkBias)
        Me.Controls.Add(Me.btnMakeShading)
        Me.Controls.Add(Me.btnAdd4)
        Me.Controls.Add(Me.btnAdd2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lvLight)
        Me.Controls.Add(Me.lvShading)
        Me.Controls.Add(Me.lvFlat)
        Me.Controls.Add(Me.btnAdd3)
        Me.Controls.Add(Me.lvDark)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btnRefOutputFolder)
        Me.Controls.Add(Me.chkFlat)
        Me.Controls.Add(Me.chkShading)
        Me.Controls.Add(Me.chkDark)
        Me.Controls.Add(Me.chkAutoDebayer)
        Me.Controls.Add(Me.chkAutoGradient)
        Me.Controls.Add(Me.txtOutputFolder)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnAdd1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnExecute)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmBatchCorrect"
        Me.Text = "バッチキャリブレーション補正"
        Me.Panel2.ResumeLayout(false)
        Me.Panel2.PerformLayout
        Me.Panel1.ResumeLayout(false)
        Me.ContextMenuStripDark.ResumeLayout(false)
        Me.ContextMenuStripFlat.ResumeLayout(false)
        Me.ContextMenuStripShading.ResumeLayout(false)
        Me.ContextMenuStripLight.ResumeLayout(false)
        Me.ContextMenuStripBias.ResumeLayout(false)
        Me.ContextMenuStripDrop.ResumeLayout(false)
        Me.Panel3.ResumeLayout(false)
        Me.Panel3.PerformLayout
        CType(Me.nudLeftMergin,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudTopMergin,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudBottomMergin,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudRightMergin,System.ComponentModel.ISupportInitialize).EndInit
        Me.ContextMenuStripPreset.ResumeLayout(false)
        CType(Me.nudCoolPixelIteration,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudHotPixelIteration,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudCoolThreshold,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudHotThreshold,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.nudShadingPower,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
End Class
