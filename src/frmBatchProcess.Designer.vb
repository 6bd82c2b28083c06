<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBatchProcess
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBatchProcess))
        Me.txtCalcImageFile = New System.Windows.Forms.TextBox()
        Me.btnRef = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cboFileEnzanKind = New System.Windows.Forms.ComboBox()
        Me.btnBrows = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.btnRefSaveFolder = New System.Windows.Forms.Button()
        Me.txtSaveFolder = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.nudIteration = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkPixelPattern = New System.Windows.Forms.CheckBox()
        Me.radCorrectCoolPixel = New System.Windows.Forms.RadioButton()
        Me.radFile = New System.Windows.Forms.RadioButton()
        Me.radConst = New System.Windows.Forms.RadioButton()
        Me.txtConst = New System.Windows.Forms.TextBox()
        Me.cboConstEnzanKind = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudIteration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtCalcImageFile
        '
        Me.txtCalcImageFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCalcImageFile.Enabled = False
        Me.txtCalcImageFile.Location = New System.Drawing.Point(31, 101)
        Me.txtCalcImageFile.Name = "txtCalcImageFile"
        Me.txtCalcImageFile.Size = New System.Drawing.Size(428, 25)
        Me.txtCalcImageFile.TabIndex = 1
        '
        'btnRef
        '
        Me.btnRef.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRef.Enabled = False
        Me.btnRef.Location = New System.Drawing.Point(465, 101)
        Me.btnRef.Name = "btnRef"
        Me.btnRef.Size = New System.Drawing.Size(28, 23)
        Me.btnRef.TabIndex = 2
        Me.btnRef.Text = "…"
        Me.btnRef.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Filter = "FITSファイル|*.fit;*.fts|TIFFファイル|*.tif"
        '
        'cboFileEnzanKind
        '
        Me.cboFileEnzanKind.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboFileEnzanKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileEnzanKind.Enabled = False
        Me.cboFileEnzanKind.FormattingEnabled = True
        Me.cboFileEnzanKind.Items.AddRange(New Object() {"加算", "減算", "乗算(正規化)", "除算(正規化)", "マスタークールファイル加算補正"})
        Me.cboFileEnzanKind.Location = New System.Drawing.Point(503, 101)
        Me.cboFileEnzanKind.Name = "cboFileEnzanKind"
        Me.cboFileEnzanKind.Size = New System.Drawing.Size(126, 26)
        Me.cboFileEnzanKind.TabIndex = 4
        '
        'btnBrows
        '
        Me.btnBrows.Location = New System.Drawing.Point(17, 24)
        Me.btnBrows.Name = "btnBrows"
        Me.btnBrows.Size = New System.Drawing.Size(100, 26)
        Me.btnBrows.TabIndex = 6
        Me.btnBrows.Text = "ブラウズ(&B)"
        Me.btnBrows.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.AllowDrop = True
        Me.ListBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 18
        Me.ListBox1.Location = New System.Drawing.Point(135, 24)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBox1.Size = New System.Drawing.Size(491, 418)
        Me.ListBox1.TabIndex = 7
        '
        'btnRefSaveFolder
        '
        Me.btnRefSaveFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefSaveFolder.Location = New System.Drawing.Point(608, 644)
        Me.btnRefSaveFolder.Name = "btnRefSaveFolder"
        Me.btnRefSaveFolder.Size = New System.Drawing.Size(28, 23)
        Me.btnRefSaveFolder.TabIndex = 10
        Me.btnRefSaveFolder.Text = "…"
        Me.btnRefSaveFolder.UseVisualStyleBackColor = True
        '
        'txtSaveFolder
        '
        Me.txtSaveFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSaveFolder.Location = New System.Drawing.Point(143, 643)
        Me.txtSaveFolder.Name = "txtSaveFolder"
        Me.txtSaveFolder.Size = New System.Drawing.Size(459, 25)
        Me.txtSaveFolder.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(18, 645)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(121, 18)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "保存先フォルダー(&F)"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "OpenFileDialog1"
        Me.OpenFileDialog2.Filter = "FITSファイル|*.fit;*.fts|TIFFファイル|*.tif"
        Me.OpenFileDialog2.Multiselect = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(16, 67)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(100, 26)
        Me.btnClear.TabIndex = 11
        Me.btnClear.Text = "クリアー(&C)"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'btnExecute
        '
        Me.btnExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExecute.Location = New System.Drawing.Point(417, 686)
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.Size = New System.Drawing.Size(87, 29)
        Me.btnExecute.TabIndex = 12
        Me.btnExecute.Text = "実行"
        Me.btnExecute.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(531, 686)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(87, 29)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDescription.Location = New System.Drawing.Point(32, 707)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(351, 20)
        Me.lblDescription.TabIndex = 14
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(29, 686)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(303, 18)
        Me.ProgressBar1.TabIndex = 15
        Me.ProgressBar1.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.nudIteration)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtCalcImageFile)
        Me.GroupBox1.Controls.Add(Me.btnRef)
        Me.GroupBox1.Controls.Add(Me.chkPixelPattern)
        Me.GroupBox1.Controls.Add(Me.cboFileEnzanKind)
        Me.GroupBox1.Controls.Add(Me.radCorrectCoolPixel)
        Me.GroupBox1.Controls.Add(Me.radFile)
        Me.GroupBox1.Controls.Add(Me.radConst)
        Me.GroupBox1.Controls.Add(Me.txtConst)
        Me.GroupBox1.Controls.Add(Me.cboConstEnzanKind)
        Me.GroupBox1.Location = New System.Drawing.Point(4, -1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(635, 186)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        '
        'nudIteration
        '
        Me.nudIteration.Location = New System.Drawing.Point(171, 157)
        Me.nudIteration.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.nudIteration.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIteration.Name = "nudIteration"
        Me.nudIteration.Size = New System.Drawing.Size(47, 25)
        Me.nudIteration.TabIndex = 14
        Me.nudIteration.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(224, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(20, 18)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "回"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(124, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 18)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "反復数"
        '
        'chkPixelPattern
        '
        Me.chkPixelPattern.AutoSize = True
        Me.chkPixelPattern.Location = New System.Drawing.Point(345, 158)
        Me.chkPixelPattern.Name = "chkPixelPattern"
        Me.chkPixelPattern.Size = New System.Drawing.Size(195, 22)
        Me.chkPixelPattern.TabIndex = 10
        Me.chkPixelPattern.Text = "隣接ピクセル輝度パターン補正"
        Me.chkPixelPattern.UseVisualStyleBackColor = True
        '
        'radCorrectCoolPixel
        '
        Me.radCorrectCoolPixel.AutoSize = True
        Me.radCorrectCoolPixel.Location = New System.Drawing.Point(8, 132)
        Me.radCorrectCoolPixel.Name = "radCorrectCoolPixel"
        Me.radCorrectCoolPixel.Size = New System.Drawing.Size(134, 22)
        Me.radCorrectCoolPixel.TabIndex = 9
        Me.radCorrectCoolPixel.Text = "クールピクセル補正"
        Me.radCorrectCoolPixel.UseVisualStyleBackColor = True
        '
        'radFile
        '
        Me.radFile.AutoSize = True
        Me.radFile.Location = New System.Drawing.Point(8, 73)
        Me.radFile.Name = "radFile"
        Me.radFile.Size = New System.Drawing.Size(158, 22)
        Me.radFile.TabIndex = 8
        Me.radFile.Text = "画像ファイルの加減乗除"
        Me.radFile.UseVisualStyleBackColor = True
        '
        'radConst
        '
        Me.radConst.AutoSize = True
        Me.radConst.Checked = True
        Me.radConst.Location = New System.Drawing.Point(8, 13)
        Me.radConst.Name = "radConst"
        Me.radConst.Size = New System.Drawing.Size(110, 22)
        Me.radConst.TabIndex = 7
        Me.radConst.TabStop = True
        Me.radConst.Text = "定数の加減乗除"
        Me.radConst.UseVisualStyleBackColor = True
        '
        'txtConst
        '
        Me.txtConst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConst.Enabled = False
        Me.txtConst.Location = New System.Drawing.Point(31, 41)
        Me.txtConst.Name = "txtConst"
        Me.txtConst.Size = New System.Drawing.Size(111, 25)
        Me.txtConst.TabIndex = 5
        '
        'cboConstEnzanKind
        '
        Me.cboConstEnzanKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboConstEnzanKind.Enabled = False
        Me.cboConstEnzanKind.FormattingEnabled = True
        Me.cboConstEnzanKind.Items.AddRange(New Object() {"加算", "減算", "乗算", "除算"})
        Me.cboConstEnzanKind.Location = New System.Drawing.Point(148, 41)
        Me.cboConstEnzanKind.Name = "cboConstEnzanKind"
        Me.cboConstEnzanKind.Size = New System.Drawing.Size(96, 26)
        Me.cboConstEnzanKind.TabIndex = 6
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.ListBox1)
        Me.GroupBox3.Controls.Add(Me.btnBrows)
        Me.GroupBox3.Controls.Add(Me.btnClear)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 191)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(632, 446)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "演算対象画像ファイル"
        '
        'frmBatchProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(651, 734)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.btnRefSaveFolder)
        Me.Controls.Add(Me.txtSaveFolder)
        Me.Controls.Add(Me.Label4)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmBatchProcess"
        Me.Text = "バッチ演算"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudIteration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtCalcImageFile As System.Windows.Forms.TextBox
    Friend WithEvents btnRef As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cboFileEnzanKind As System.Windows.Forms.ComboBox
    Friend WithEvents btnBrows As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents btnRefSaveFolder As System.Windows.Forms.Button
    Friend WithEvents txtSaveFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnExecute As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtConst As System.Windows.Forms.TextBox
    Friend WithEvents cboConstEnzanKind As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents radCorrectCoolPixel As System.Windows.Forms.RadioButton
    Friend WithEvents radFile As System.Windows.Forms.RadioButton
    Friend WithEvents radConst As System.Windows.Forms.RadioButton
    Friend WithEvents chkPixelPattern As System.Windows.Forms.CheckBox
    Friend WithEvents nudIteration As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
