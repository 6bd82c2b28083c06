<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRemoveHotAndCoolPixel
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.btnRefFolder = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtOutputFolder = New System.Windows.Forms.TextBox()
        Me.btnRefOutputFolder = New System.Windows.Forms.Button()
        Me.chkHotPixel = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudHotThreshold = New System.Windows.Forms.NumericUpDown()
        Me.chkCoolPixel = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudCoolThreshold = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudIteration = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboProcessingFlow = New System.Windows.Forms.ComboBox()
        Me.txtLog = New System.Windows.Forms.TextBox()
        Me.btnExecute = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.nudHotThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudCoolThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudIteration, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = "入力フォルダ"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'txtFolder
        '
        Me.txtFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolder.Location = New System.Drawing.Point(110, 12)
        Me.txtFolder.Size = New System.Drawing.Size(360, 24)
        Me.txtFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtFolder.ForeColor = System.Drawing.Color.White
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.TabIndex = 1
        '
        'btnRefFolder
        '
        Me.btnRefFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefFolder.Location = New System.Drawing.Point(476, 10)
        Me.btnRefFolder.Size = New System.Drawing.Size(60, 28)
        Me.btnRefFolder.Text = "参照..."
        Me.btnRefFolder.UseVisualStyleBackColor = True
        Me.btnRefFolder.Name = "btnRefFolder"
        Me.btnRefFolder.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Text = "出力フォルダ"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOutputFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtOutputFolder.Location = New System.Drawing.Point(110, 44)
        Me.txtOutputFolder.Size = New System.Drawing.Size(360, 24)
        Me.txtOutputFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtOutputFolder.ForeColor = System.Drawing.Color.White
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.TabIndex = 4
        '
        'btnRefOutputFolder
        '
        Me.btnRefOutputFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefOutputFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefOutputFolder.Location = New System.Drawing.Point(476, 42)
        Me.btnRefOutputFolder.Size = New System.Drawing.Size(60, 28)
        Me.btnRefOutputFolder.Text = "参照..."
        Me.btnRefOutputFolder.UseVisualStyleBackColor = True
        Me.btnRefOutputFolder.Name = "btnRefOutputFolder"
        Me.btnRefOutputFolder.TabIndex = 5
        '
        'chkHotPixel
        '
        Me.chkHotPixel.AutoSize = True
        Me.chkHotPixel.Location = New System.Drawing.Point(15, 80)
        Me.chkHotPixel.Text = "ホットピクセル除去"
        Me.chkHotPixel.UseVisualStyleBackColor = True
        Me.chkHotPixel.Name = "chkHotPixel"
        Me.chkHotPixel.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(180, 81)
        Me.Label3.Text = "閾値"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 7
        '
        'nudHotThreshold
        '
        Me.nudHotThreshold.Location = New System.Drawing.Point(220, 78)
        Me.nudHotThreshold.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudHotThreshold.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudHotThreshold.Size = New System.Drawing.Size(90, 24)
        Me.nudHotThreshold.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudHotThreshold.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudHotThreshold.ForeColor = System.Drawing.Color.White
        Me.nudHotThreshold.Name = "nudHotThreshold"
        Me.nudHotThreshold.TabIndex = 8
        '
        'chkCoolPixel
        '
        Me.chkCoolPixel.AutoSize = True
        Me.chkCoolPixel.Location = New System.Drawing.Point(15, 112)
        Me.chkCoolPixel.Text = "クールピクセル除去"
        Me.chkCoolPixel.UseVisualStyleBackColor = True
        Me.chkCoolPixel.Name = "chkCoolPixel"
        Me.chkCoolPixel.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(180, 113)
        Me.Label4.Text = "閾値"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 10
        '
        'nudCoolThreshold
        '
        Me.nudCoolThreshold.Location = New System.Drawing.Point(220, 110)
        Me.nudCoolThreshold.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudCoolThreshold.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudCoolThreshold.Size = New System.Drawing.Size(90, 24)
        Me.nudCoolThreshold.Value = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.nudCoolThreshold.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudCoolThreshold.ForeColor = System.Drawing.Color.White
        Me.nudCoolThreshold.Name = "nudCoolThreshold"
        Me.nudCoolThreshold.TabIndex = 11
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(320, 81)
        Me.Label5.Text = "繰り返し"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 12
        '
        'nudIteration
        '
        Me.nudIteration.Location = New System.Drawing.Point(390, 78)
        Me.nudIteration.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudIteration.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudIteration.Size = New System.Drawing.Size(60, 24)
        Me.nudIteration.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudIteration.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudIteration.ForeColor = System.Drawing.Color.White
        Me.nudIteration.Name = "nudIteration"
        Me.nudIteration.TabIndex = 13
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(320, 113)
        Me.Label6.Text = "検出"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 14
        '
        'cboProcessingFlow
        '
        Me.cboProcessingFlow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProcessingFlow.Items.AddRange(New Object() {"ファイルごと", "全ファイルの平均"})
        Me.cboProcessingFlow.Location = New System.Drawing.Point(390, 110)
        Me.cboProcessingFlow.Size = New System.Drawing.Size(146, 25)
        Me.cboProcessingFlow.Name = "cboProcessingFlow"
        Me.cboProcessingFlow.TabIndex = 15
        '
        'txtLog
        '
        Me.txtLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLog.BackColor = System.Drawing.Color.Black
        Me.txtLog.ForeColor = System.Drawing.Color.White
        Me.txtLog.Location = New System.Drawing.Point(12, 146)
        Me.txtLog.Multiline = True
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(524, 200)
        Me.txtLog.Name = "txtLog"
        Me.txtLog.TabIndex = 16
        '
        'btnExecute
        '
        Me.btnExecute.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExecute.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExecute.Location = New System.Drawing.Point(362, 356)
        Me.btnExecute.Size = New System.Drawing.Size(84, 32)
        Me.btnExecute.Text = "実行"
        Me.btnExecute.UseVisualStyleBackColor = True
        Me.btnExecute.Name = "btnExecute"
        Me.btnExecute.TabIndex = 17
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(452, 356)
        Me.btnClose.Size = New System.Drawing.Size(84, 32)
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 18
        '
        'frmRemoveHotAndCoolPixel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(548, 400)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnExecute)
        Me.Controls.Add(Me.txtLog)
        Me.Controls.Add(Me.cboProcessingFlow)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.nudIteration)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudCoolThreshold)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkCoolPixel)
        Me.Controls.Add(Me.nudHotThreshold)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkHotPixel)
        Me.Controls.Add(Me.btnRefOutputFolder)
        Me.Controls.Add(Me.txtOutputFolder)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnRefFolder)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "frmRemoveHotAndCoolPixel"
        Me.Text = "ホット・クールピクセル除去ツール"
        CType(Me.nudHotThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudCoolThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudIteration, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtFolder As TextBox
    Friend WithEvents btnRefFolder As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtOutputFolder As TextBox
    Friend WithEvents btnRefOutputFolder As Button
    Friend WithEvents chkHotPixel As CheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents nudHotThreshold As NumericUpDown
    Friend WithEvents chkCoolPixel As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents nudCoolThreshold As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents nudIteration As NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents cboProcessingFlow As ComboBox
    Friend WithEvents txtLog As TextBox
    Friend WithEvents btnExecute As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
End Class
