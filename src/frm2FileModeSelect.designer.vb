<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm2FileModeSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm2FileModeSelect))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblFilename1 = New System.Windows.Forms.Label()
        Me.lblSrcR1 = New System.Windows.Forms.Label()
        Me.nudRR1 = New System.Windows.Forms.NumericUpDown()
        Me.lblRR1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblRG1 = New System.Windows.Forms.Label()
        Me.nudRG1 = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblRB1 = New System.Windows.Forms.Label()
        Me.nudRB1 = New System.Windows.Forms.NumericUpDown()
        Me.lblGB1 = New System.Windows.Forms.Label()
        Me.nudGB1 = New System.Windows.Forms.NumericUpDown()
        Me.lblGG1 = New System.Windows.Forms.Label()
        Me.nudGG1 = New System.Windows.Forms.NumericUpDown()
        Me.lblGR1 = New System.Windows.Forms.Label()
        Me.nudGR1 = New System.Windows.Forms.NumericUpDown()
        Me.lblSrcG1 = New System.Windows.Forms.Label()
        Me.lblBB1 = New System.Windows.Forms.Label()
        Me.nudBB1 = New System.Windows.Forms.NumericUpDown()
        Me.lblBG1 = New System.Windows.Forms.Label()
        Me.nudBG1 = New System.Windows.Forms.NumericUpDown()
        Me.lblBR1 = New System.Windows.Forms.Label()
        Me.nudBR1 = New System.Windows.Forms.NumericUpDown()
        Me.lblSrcB1 = New System.Windows.Forms.Label()
        Me.lblBB2 = New System.Windows.Forms.Label()
        Me.nudBB2 = New System.Windows.Forms.NumericUpDown()
        Me.lblBG2 = New System.Windows.Forms.Label()
        Me.nudBG2 = New System.Windows.Forms.NumericUpDown()
        Me.lblBR2 = New System.Windows.Forms.Label()
        Me.nudBR2 = New System.Windows.Forms.NumericUpDown()
        Me.lblSrcB2 = New System.Windows.Forms.Label()
        Me.lblGB2 = New System.Windows.Forms.Label()
        Me.nudGB2 = New System.Windows.Forms.NumericUpDown()
        Me.lblGG2 = New System.Windows.Forms.Label()
        Me.nudGG2 = New System.Windows.Forms.NumericUpDown()
        Me.lblGR2 = New System.Windows.Forms.Label()
        Me.nudGR2 = New System.Windows.Forms.NumericUpDown()
        Me.lblSrcG2 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.lblRB2 = New System.Windows.Forms.Label()
        Me.nudRB2 = New System.Windows.Forms.NumericUpDown()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.lblRG2 = New System.Windows.Forms.Label()
        Me.nudRG2 = New System.Windows.Forms.NumericUpDown()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.lblRR2 = New System.Windows.Forms.Label()
        Me.nudRR2 = New System.Windows.Forms.NumericUpDown()
        Me.lblSrcR2 = New System.Windows.Forms.Label()
        Me.lblFilename2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cboFIlter1 = New System.Windows.Forms.ComboBox()
        Me.cboFIlter2 = New System.Windows.Forms.ComboBox()
        CType(Me.nudRR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRB1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGB1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBB1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBB2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGB2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRB2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRR2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(543, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "2ファイルがドロップされました。ナローバンド合成する場合はブレンド方法を指定してください。"
        '
        'lblFilename1
        '
        Me.lblFilename1.Location = New System.Drawing.Point(21, 54)
        Me.lblFilename1.Name = "lblFilename1"
        Me.lblFilename1.Size = New System.Drawing.Size(389, 38)
        Me.lblFilename1.TabIndex = 1
        Me.lblFilename1.Text = "filename1"
        '
        'lblSrcR1
        '
        Me.lblSrcR1.AutoSize = True
        Me.lblSrcR1.Location = New System.Drawing.Point(71, 115)
        Me.lblSrcR1.Name = "lblSrcR1"
        Me.lblSrcR1.Size = New System.Drawing.Size(32, 18)
        Me.lblSrcR1.TabIndex = 2
        Me.lblSrcR1.Text = "R →"
        '
        'nudRR1
        '
        Me.nudRR1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRR1.Location = New System.Drawing.Point(118, 113)
        Me.nudRR1.Name = "nudRR1"
        Me.nudRR1.Size = New System.Drawing.Size(55, 25)
        Me.nudRR1.TabIndex = 3
        Me.nudRR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRR1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblRR1
        '
        Me.lblRR1.AutoSize = True
        Me.lblRR1.Location = New System.Drawing.Point(179, 115)
        Me.lblRR1.Name = "lblRR1"
        Me.lblRR1.Size = New System.Drawing.Size(20, 18)
        Me.lblRR1.TabIndex = 4
        Me.lblRR1.Text = "%"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(133, 92)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 18)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "R"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(243, 92)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(17, 18)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "G"
        '
        'lblRG1
        '
        Me.lblRG1.AutoSize = True
        Me.lblRG1.Location = New System.Drawing.Point(287, 117)
        Me.lblRG1.Name = "lblRG1"
        Me.lblRG1.Size = New System.Drawing.Size(20, 18)
        Me.lblRG1.TabIndex = 7
        Me.lblRG1.Text = "%"
        '
        'nudRG1
        '
        Me.nudRG1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRG1.Location = New System.Drawing.Point(226, 113)
        Me.nudRG1.Name = "nudRG1"
        Me.nudRG1.Size = New System.Drawing.Size(55, 25)
        Me.nudRG1.TabIndex = 6
        Me.nudRG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(351, 92)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 18)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "B"
        '
        'lblRB1
        '
        Me.lblRB1.AutoSize = True
        Me.lblRB1.Location = New System.Drawing.Point(390, 117)
        Me.lblRB1.Name = "lblRB1"
        Me.lblRB1.Size = New System.Drawing.Size(20, 18)
        Me.lblRB1.TabIndex = 10
        Me.lblRB1.Text = "%"
        '
        'nudRB1
        '
        Me.nudRB1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRB1.Location = New System.Drawing.Point(329, 113)
        Me.nudRB1.Name = "nudRB1"
        Me.nudRB1.Size = New System.Drawing.Size(55, 25)
        Me.nudRB1.TabIndex = 9
        Me.nudRB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGB1
        '
        Me.lblGB1.AutoSize = True
        Me.lblGB1.Location = New System.Drawing.Point(390, 148)
        Me.lblGB1.Name = "lblGB1"
        Me.lblGB1.Size = New System.Drawing.Size(20, 18)
        Me.lblGB1.TabIndex = 18
        Me.lblGB1.Text = "%"
        '
        'nudGB1
        '
        Me.nudGB1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudGB1.Location = New System.Drawing.Point(329, 144)
        Me.nudGB1.Name = "nudGB1"
        Me.nudGB1.Size = New System.Drawing.Size(55, 25)
        Me.nudGB1.TabIndex = 17
        Me.nudGB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGG1
        '
        Me.lblGG1.AutoSize = True
        Me.lblGG1.Location = New System.Drawing.Point(287, 148)
        Me.lblGG1.Name = "lblGG1"
        Me.lblGG1.Size = New System.Drawing.Size(20, 18)
        Me.lblGG1.TabIndex = 16
        Me.lblGG1.Text = "%"
        '
        'nudGG1
        '
        Me.nudGG1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudGG1.Location = New System.Drawing.Point(226, 144)
        Me.nudGG1.Name = "nudGG1"
        Me.nudGG1.Size = New System.Drawing.Size(55, 25)
        Me.nudGG1.TabIndex = 15
        Me.nudGG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGR1
        '
        Me.lblGR1.AutoSize = True
        Me.lblGR1.Location = New System.Drawing.Point(179, 146)
        Me.lblGR1.Name = "lblGR1"
        Me.lblGR1.Size = New System.Drawing.Size(20, 18)
        Me.lblGR1.TabIndex = 14
        Me.lblGR1.Text = "%"
        '
        'nudGR1
        '
        Me.nudGR1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudGR1.Location = New System.Drawing.Point(118, 144)
        Me.nudGR1.Name = "nudGR1"
        Me.nudGR1.Size = New System.Drawing.Size(55, 25)
        Me.nudGR1.TabIndex = 13
        Me.nudGR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGR1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblSrcG1
        '
        Me.lblSrcG1.AutoSize = True
        Me.lblSrcG1.Location = New System.Drawing.Point(71, 146)
        Me.lblSrcG1.Name = "lblSrcG1"
        Me.lblSrcG1.Size = New System.Drawing.Size(33, 18)
        Me.lblSrcG1.TabIndex = 12
        Me.lblSrcG1.Text = "G →"
        '
        'lblBB1
        '
        Me.lblBB1.AutoSize = True
        Me.lblBB1.Location = New System.Drawing.Point(390, 179)
        Me.lblBB1.Name = "lblBB1"
        Me.lblBB1.Size = New System.Drawing.Size(20, 18)
        Me.lblBB1.TabIndex = 25
        Me.lblBB1.Text = "%"
        '
        'nudBB1
        '
        Me.nudBB1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudBB1.Location = New System.Drawing.Point(329, 175)
        Me.nudBB1.Name = "nudBB1"
        Me.nudBB1.Size = New System.Drawing.Size(55, 25)
        Me.nudBB1.TabIndex = 24
        Me.nudBB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBG1
        '
        Me.lblBG1.AutoSize = True
        Me.lblBG1.Location = New System.Drawing.Point(287, 179)
        Me.lblBG1.Name = "lblBG1"
        Me.lblBG1.Size = New System.Drawing.Size(20, 18)
        Me.lblBG1.TabIndex = 23
        Me.lblBG1.Text = "%"
        '
        'nudBG1
        '
        Me.nudBG1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudBG1.Location = New System.Drawing.Point(226, 175)
        Me.nudBG1.Name = "nudBG1"
        Me.nudBG1.Size = New System.Drawing.Size(55, 25)
        Me.nudBG1.TabIndex = 22
        Me.nudBG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBR1
        '
        Me.lblBR1.AutoSize = True
        Me.lblBR1.Location = New System.Drawing.Point(179, 177)
        Me.lblBR1.Name = "lblBR1"
        Me.lblBR1.Size = New System.Drawing.Size(20, 18)
        Me.lblBR1.TabIndex = 21
        Me.lblBR1.Text = "%"
        '
        'nudBR1
        '
        Me.nudBR1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudBR1.Location = New System.Drawing.Point(118, 175)
        Me.nudBR1.Name = "nudBR1"
        Me.nudBR1.Size = New System.Drawing.Size(55, 25)
        Me.nudBR1.TabIndex = 20
        Me.nudBR1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBR1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblSrcB1
        '
        Me.lblSrcB1.AutoSize = True
        Me.lblSrcB1.Location = New System.Drawing.Point(71, 177)
        Me.lblSrcB1.Name = "lblSrcB1"
        Me.lblSrcB1.Size = New System.Drawing.Size(32, 18)
        Me.lblSrcB1.TabIndex = 19
        Me.lblSrcB1.Text = "B →"
        '
        'lblBB2
        '
        Me.lblBB2.AutoSize = True
        Me.lblBB2.Location = New System.Drawing.Point(390, 339)
        Me.lblBB2.Name = "lblBB2"
        Me.lblBB2.Size = New System.Drawing.Size(20, 18)
        Me.lblBB2.TabIndex = 50
        Me.lblBB2.Text = "%"
        '
        'nudBB2
        '
        Me.nudBB2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudBB2.Location = New System.Drawing.Point(329, 335)
        Me.nudBB2.Name = "nudBB2"
        Me.nudBB2.Size = New System.Drawing.Size(55, 25)
        Me.nudBB2.TabIndex = 49
        Me.nudBB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBG2
        '
        Me.lblBG2.AutoSize = True
        Me.lblBG2.Location = New System.Drawing.Point(287, 339)
        Me.lblBG2.Name = "lblBG2"
        Me.lblBG2.Size = New System.Drawing.Size(20, 18)
        Me.lblBG2.TabIndex = 48
        Me.lblBG2.Text = "%"
        '
        'nudBG2
        '
        Me.nudBG2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudBG2.Location = New System.Drawing.Point(226, 335)
        Me.nudBG2.Name = "nudBG2"
        Me.nudBG2.Size = New System.Drawing.Size(55, 25)
        Me.nudBG2.TabIndex = 47
        Me.nudBG2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBR2
        '
        Me.lblBR2.AutoSize = True
        Me.lblBR2.Location = New System.Drawing.Point(179, 337)
        Me.lblBR2.Name = "lblBR2"
        Me.lblBR2.Size = New System.Drawing.Size(20, 18)
        Me.lblBR2.TabIndex = 46
        Me.lblBR2.Text = "%"
        '
        'nudBR2
        '
        Me.nudBR2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudBR2.Location = New System.Drawing.Point(118, 335)
        Me.nudBR2.Name = "nudBR2"
        Me.nudBR2.Size = New System.Drawing.Size(55, 25)
        Me.nudBR2.TabIndex = 45
        Me.nudBR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudBR2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblSrcB2
        '
        Me.lblSrcB2.AutoSize = True
        Me.lblSrcB2.Location = New System.Drawing.Point(71, 337)
        Me.lblSrcB2.Name = "lblSrcB2"
        Me.lblSrcB2.Size = New System.Drawing.Size(32, 18)
        Me.lblSrcB2.TabIndex = 44
        Me.lblSrcB2.Text = "B →"
        '
        'lblGB2
        '
        Me.lblGB2.AutoSize = True
        Me.lblGB2.Location = New System.Drawing.Point(390, 308)
        Me.lblGB2.Name = "lblGB2"
        Me.lblGB2.Size = New System.Drawing.Size(20, 18)
        Me.lblGB2.TabIndex = 43
        Me.lblGB2.Text = "%"
        '
        'nudGB2
        '
        Me.nudGB2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudGB2.Location = New System.Drawing.Point(329, 304)
        Me.nudGB2.Name = "nudGB2"
        Me.nudGB2.Size = New System.Drawing.Size(55, 25)
        Me.nudGB2.TabIndex = 42
        Me.nudGB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGG2
        '
        Me.lblGG2.AutoSize = True
        Me.lblGG2.Location = New System.Drawing.Point(287, 308)
        Me.lblGG2.Name = "lblGG2"
        Me.lblGG2.Size = New System.Drawing.Size(20, 18)
        Me.lblGG2.TabIndex = 41
        Me.lblGG2.Text = "%"
        '
        'nudGG2
        '
        Me.nudGG2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudGG2.Location = New System.Drawing.Point(226, 304)
        Me.nudGG2.Name = "nudGG2"
        Me.nudGG2.Size = New System.Drawing.Size(55, 25)
        Me.nudGG2.TabIndex = 40
        Me.nudGG2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblGR2
        '
        Me.lblGR2.AutoSize = True
        Me.lblGR2.Location = New System.Drawing.Point(179, 306)
        Me.lblGR2.Name = "lblGR2"
        Me.lblGR2.Size = New System.Drawing.Size(20, 18)
        Me.lblGR2.TabIndex = 39
        Me.lblGR2.Text = "%"
        '
        'nudGR2
        '
        Me.nudGR2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudGR2.Location = New System.Drawing.Point(118, 304)
        Me.nudGR2.Name = "nudGR2"
        Me.nudGR2.Size = New System.Drawing.Size(55, 25)
        Me.nudGR2.TabIndex = 38
        Me.nudGR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudGR2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblSrcG2
        '
        Me.lblSrcG2.AutoSize = True
        Me.lblSrcG2.Location = New System.Drawing.Point(71, 306)
        Me.lblSrcG2.Name = "lblSrcG2"
        Me.lblSrcG2.Size = New System.Drawing.Size(33, 18)
        Me.lblSrcG2.TabIndex = 37
        Me.lblSrcG2.Text = "G →"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(351, 252)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(16, 18)
        Me.Label26.TabIndex = 36
        Me.Label26.Text = "B"
        '
        'lblRB2
        '
        Me.lblRB2.AutoSize = True
        Me.lblRB2.Location = New System.Drawing.Point(390, 277)
        Me.lblRB2.Name = "lblRB2"
        Me.lblRB2.Size = New System.Drawing.Size(20, 18)
        Me.lblRB2.TabIndex = 35
        Me.lblRB2.Text = "%"
        '
        'nudRB2
        '
        Me.nudRB2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRB2.Location = New System.Drawing.Point(329, 273)
        Me.nudRB2.Name = "nudRB2"
        Me.nudRB2.Size = New System.Drawing.Size(55, 25)
        Me.nudRB2.TabIndex = 34
        Me.nudRB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(243, 252)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(17, 18)
        Me.Label28.TabIndex = 33
        Me.Label28.Text = "G"
        '
        'lblRG2
        '
        Me.lblRG2.AutoSize = True
        Me.lblRG2.Location = New System.Drawing.Point(287, 277)
        Me.lblRG2.Name = "lblRG2"
        Me.lblRG2.Size = New System.Drawing.Size(20, 18)
        Me.lblRG2.TabIndex = 32
        Me.lblRG2.Text = "%"
        '
        'nudRG2
        '
        Me.nudRG2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRG2.Location = New System.Drawing.Point(226, 273)
        Me.nudRG2.Name = "nudRG2"
        Me.nudRG2.Size = New System.Drawing.Size(55, 25)
        Me.nudRG2.TabIndex = 31
        Me.nudRG2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(133, 252)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(16, 18)
        Me.Label30.TabIndex = 30
        Me.Label30.Text = "R"
        '
        'lblRR2
        '
        Me.lblRR2.AutoSize = True
        Me.lblRR2.Location = New System.Drawing.Point(179, 275)
        Me.lblRR2.Name = "lblRR2"
        Me.lblRR2.Size = New System.Drawing.Size(20, 18)
        Me.lblRR2.TabIndex = 29
        Me.lblRR2.Text = "%"
        '
        'nudRR2
        '
        Me.nudRR2.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudRR2.Location = New System.Drawing.Point(118, 273)
        Me.nudRR2.Name = "nudRR2"
        Me.nudRR2.Size = New System.Drawing.Size(55, 25)
        Me.nudRR2.TabIndex = 28
        Me.nudRR2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRR2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblSrcR2
        '
        Me.lblSrcR2.AutoSize = True
        Me.lblSrcR2.Location = New System.Drawing.Point(71, 275)
        Me.lblSrcR2.Name = "lblSrcR2"
        Me.lblSrcR2.Size = New System.Drawing.Size(32, 18)
        Me.lblSrcR2.TabIndex = 27
        Me.lblSrcR2.Text = "R →"
        '
        'lblFilename2
        '
        Me.lblFilename2.Location = New System.Drawing.Point(21, 214)
        Me.lblFilename2.Name = "lblFilename2"
        Me.lblFilename2.Size = New System.Drawing.Size(389, 38)
        Me.lblFilename2.TabIndex = 26
        Me.lblFilename2.Text = "filename2"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(453, 290)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(148, 30)
        Me.Button1.TabIndex = 51
        Me.Button1.Text = "合成して読み込む"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(453, 331)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(151, 30)
        Me.Button2.TabIndex = 52
        Me.Button2.Text = "キャンセル"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'cboFIlter1
        '
        Me.cboFIlter1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFIlter1.FormattingEnabled = True
        Me.cboFIlter1.Items.AddRange(New Object() {"", "Ha", "OIII", "SII"})
        Me.cboFIlter1.Location = New System.Drawing.Point(448, 66)
        Me.cboFIlter1.Name = "cboFIlter1"
        Me.cboFIlter1.Size = New System.Drawing.Size(153, 26)
        Me.cboFIlter1.TabIndex = 53
        '
        'cboFIlter2
        '
        Me.cboFIlter2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFIlter2.FormattingEnabled = True
        Me.cboFIlter2.Items.AddRange(New Object() {"", "Ha", "OIII", "SII"})
        Me.cboFIlter2.Location = New System.Drawing.Point(448, 211)
        Me.cboFIlter2.Name = "cboFIlter2"
        Me.cboFIlter2.Size = New System.Drawing.Size(153, 26)
        Me.cboFIlter2.TabIndex = 54
        '
        'frm2FileModeSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(631, 377)
        Me.Controls.Add(Me.cboFIlter2)
        Me.Controls.Add(Me.cboFIlter1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.lblBB2)
        Me.Controls.Add(Me.nudBB2)
        Me.Controls.Add(Me.lblBG2)
        Me.Controls.Add(Me.nudBG2)
        Me.Controls.Add(Me.lblBR2)
        Me.Controls.Add(Me.nudBR2)
        Me.Controls.Add(Me.lblSrcB2)
        Me.Controls.Add(Me.lblGB2)
        Me.Controls.Add(Me.nudGB2)
        Me.Controls.Add(Me.lblGG2)
        Me.Controls.Add(Me.nudGG2)
        Me.Controls.Add(Me.lblGR2)
        Me.Controls.Add(Me.nudGR2)
        Me.Controls.Add(Me.lblSrcG2)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.lblRB2)
        Me.Controls.Add(Me.nudRB2)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.lblRG2)
        Me.Controls.Add(Me.nudRG2)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.lblRR2)
        Me.Controls.Add(Me.nudRR2)
        Me.Controls.Add(Me.lblSrcR2)
        Me.Controls.Add(Me.lblFilename2)
        Me.Controls.Add(Me.lblBB1)
        Me.Controls.Add(Me.nudBB1)
        Me.Controls.Add(Me.lblBG1)
        Me.Controls.Add(Me.nudBG1)
        Me.Controls.Add(Me.lblBR1)
        Me.Controls.Add(Me.nudBR1)
        Me.Controls.Add(Me.lblSrcB1)
        Me.Controls.Add(Me.lblGB1)
        Me.Controls.Add(Me.nudGB1)
        Me.Controls.Add(Me.lblGG1)
        Me.Controls.Add(Me.nudGG1)
        Me.Controls.Add(Me.lblGR1)
        Me.Controls.Add(Me.nudGR1)
        Me.Controls.Add(Me.lblSrcG1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblRB1)
        Me.Controls.Add(Me.nudRB1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblRG1)
        Me.Controls.Add(Me.nudRG1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblRR1)
        Me.Controls.Add(Me.nudRR1)
        Me.Controls.Add(Me.lblSrcR1)
        Me.Controls.Add(Me.lblFilename1)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frm2FileModeSelect"
        Me.Text = "ドロップファイルの種類"
        CType(Me.nudRR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRB1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGB1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBB1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBB2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGB2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRB2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRR2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents lblFilename1 As Label
    Friend WithEvents lblSrcR1 As Label
    Friend WithEvents nudRR1 As NumericUpDown
    Friend WithEvents lblRR1 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblRG1 As Label
    Friend WithEvents nudRG1 As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents lblRB1 As Label
    Friend WithEvents nudRB1 As NumericUpDown
    Friend WithEvents lblGB1 As Label
    Friend WithEvents nudGB1 As NumericUpDown
    Friend WithEvents lblGG1 As Label
    Friend WithEvents nudGG1 As NumericUpDown
    Friend WithEvents lblGR1 As Label
    Friend WithEvents nudGR1 As NumericUpDown
    Friend WithEvents lblSrcG1 As Label
    Friend WithEvents lblBB1 As Label
    Friend WithEvents nudBB1 As NumericUpDown
    Friend WithEvents lblBG1 As Label
    Friend WithEvents nudBG1 As NumericUpDown
    Friend WithEvents lblBR1 As Label
    Friend WithEvents nudBR1 As NumericUpDown
    Friend WithEvents lblSrcB1 As Label
    Friend WithEvents lblBB2 As Label
    Friend WithEvents nudBB2 As NumericUpDown
    Friend WithEvents lblBG2 As Label
    Friend WithEvents nudBG2 As NumericUpDown
    Friend WithEvents lblBR2 As Label
    Friend WithEvents nudBR2 As NumericUpDown
    Friend WithEvents lblSrcB2 As Label
    Friend WithEvents lblGB2 As Label
    Friend WithEvents nudGB2 As NumericUpDown
    Friend WithEvents lblGG2 As Label
    Friend WithEvents nudGG2 As NumericUpDown
    Friend WithEvents lblGR2 As Label
    Friend WithEvents nudGR2 As NumericUpDown
    Friend WithEvents lblSrcG2 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents lblRB2 As Label
    Friend WithEvents nudRB2 As NumericUpDown
    Friend WithEvents Label28 As Label
    Friend WithEvents lblRG2 As Label
    Friend WithEvents nudRG2 As NumericUpDown
    Friend WithEvents Label30 As Label
    Friend WithEvents lblRR2 As Label
    Friend WithEvents nudRR2 As NumericUpDown
    Friend WithEvents lblSrcR2 As Label
    Friend WithEvents lblFilename2 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents cboFIlter1 As ComboBox
    Friend WithEvents cboFIlter2 As ComboBox
End Class
