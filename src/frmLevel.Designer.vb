<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLevel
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Histogram1 = New FlatAide.Histogram()
        Me.lblPlane = New System.Windows.Forms.Label()
        Me.cboPlane = New System.Windows.Forms.ComboBox()
        Me.btnAutoLevel = New System.Windows.Forms.Button()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.chkDDP = New System.Windows.Forms.CheckBox()
        Me.cboDDPMethod = New System.Windows.Forms.ComboBox()
        Me.lblDDPThreshold = New System.Windows.Forms.Label()
        Me.nudDDPThreshold = New System.Windows.Forms.NumericUpDown()
        Me.lblEnhance = New System.Windows.Forms.Label()
        Me.nudEnhanceR = New System.Windows.Forms.NumericUpDown()
        Me.nudEnhanceG = New System.Windows.Forms.NumericUpDown()
        Me.nudEnhanceB = New System.Windows.Forms.NumericUpDown()
        Me.lblDDPLRatio = New System.Windows.Forms.Label()
        Me.nudDDPLRatio = New System.Windows.Forms.NumericUpDown()
        Me.lblDDPBlendRatio = New System.Windows.Forms.Label()
        Me.nudDDPBlendRatio = New System.Windows.Forms.NumericUpDown()
        Me.lblGamma = New System.Windows.Forms.Label()
        Me.nudGamma = New System.Windows.Forms.NumericUpDown()
        Me.lblSaturation = New System.Windows.Forms.Label()
        Me.nudSaturation = New System.Windows.Forms.NumericUpDown()
        Me.chkApplyLevel = New System.Windows.Forms.CheckBox()
        Me.lblTarget = New System.Windows.Forms.Label()
        Me.cboTarget = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDDPThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEnhanceR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEnhanceG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudEnhanceB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDDPLRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDDPBlendRatio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGamma, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSaturation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(480, 476)
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.TabIndex = 0
        '
        'Histogram1
        '
        Me.Histogram1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Histogram1.BrushColorB = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Histogram1.BrushColorG = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.BrushColorR = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.BrushColorRGB = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.Img0Pos = 48
        Me.Histogram1.Img65535Pos = 190
        Me.Histogram1.Location = New System.Drawing.Point(504, 12)
        Me.Histogram1.Name = "Histogram1"
        Me.Histogram1.Max = 65535
        Me.Histogram1.Min = 0
        Me.Histogram1.PenColorB = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Histogram1.PenColorG = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Histogram1.PenColorR = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Histogram1.PenColorRGB = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Histogram1.Size = New System.Drawing.Size(238, 122)
        Me.Histogram1.TargetPlane = FlatAide.eRGB.Luminance
        Me.Histogram1.Tiff = Nothing
        Me.Histogram1.TabIndex = 1
        '
        'lblPlane
        '
        Me.lblPlane.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPlane.AutoSize = True
        Me.lblPlane.Location = New System.Drawing.Point(504, 147)
        Me.lblPlane.Name = "lblPlane"
        Me.lblPlane.Text = "チャンネル"
        Me.lblPlane.TabIndex = 2
        '
        'cboPlane
        '
        Me.cboPlane.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboPlane.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPlane.Items.AddRange(New Object() {"R", "G", "B", "輝度"})
        Me.cboPlane.Location = New System.Drawing.Point(590, 144)
        Me.cboPlane.Name = "cboPlane"
        Me.cboPlane.Size = New System.Drawing.Size(80, 23)
        Me.cboPlane.TabIndex = 3
        '
        'btnAutoLevel
        '
        Me.btnAutoLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAutoLevel.Location = New System.Drawing.Point(504, 174)
        Me.btnAutoLevel.Name = "btnAutoLevel"
        Me.btnAutoLevel.Size = New System.Drawing.Size(110, 28)
        Me.btnAutoLevel.Text = "自動レベル"
        Me.btnAutoLevel.TabIndex = 4
        '
        'btnReset
        '
        Me.btnReset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReset.Location = New System.Drawing.Point(632, 174)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(110, 28)
        Me.btnReset.Text = "リセット"
        Me.btnReset.TabIndex = 5
        '
        'chkDDP
        '
        Me.chkDDP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkDDP.AutoSize = True
        Me.chkDDP.Location = New System.Drawing.Point(504, 216)
        Me.chkDDP.Name = "chkDDP"
        Me.chkDDP.Text = "DDP"
        Me.chkDDP.TabIndex = 6
        '
        'cboDDPMethod
        '
        Me.cboDDPMethod.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboDDPMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDDPMethod.Items.AddRange(New Object() {"なし", "DDP", "DDPL", "DDP+DDPL"})
        Me.cboDDPMethod.Location = New System.Drawing.Point(590, 214)
        Me.cboDDPMethod.Name = "cboDDPMethod"
        Me.cboDDPMethod.Size = New System.Drawing.Size(110, 23)
        Me.cboDDPMethod.TabIndex = 7
        '
        'lblDDPThreshold
        '
        Me.lblDDPThreshold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDDPThreshold.AutoSize = True
        Me.lblDDPThreshold.Location = New System.Drawing.Point(504, 247)
        Me.lblDDPThreshold.Name = "lblDDPThreshold"
        Me.lblDDPThreshold.Text = "背景レベル"
        Me.lblDDPThreshold.TabIndex = 8
        '
        'nudDDPThreshold
        '
        Me.nudDDPThreshold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudDDPThreshold.DecimalPlaces = 0
        Me.nudDDPThreshold.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDDPThreshold.Location = New System.Drawing.Point(640, 244)
        Me.nudDDPThreshold.Name = "nudDDPThreshold"
        Me.nudDDPThreshold.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.nudDDPThreshold.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDDPThreshold.Size = New System.Drawing.Size(100, 23)
        Me.nudDDPThreshold.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudDDPThreshold.TabIndex = 9
        '
        'lblEnhance
        '
        Me.lblEnhance.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblEnhance.AutoSize = True
        Me.lblEnhance.Location = New System.Drawing.Point(504, 275)
        Me.lblEnhance.Name = "lblEnhance"
        Me.lblEnhance.Text = "強調 R/G/B"
        Me.lblEnhance.TabIndex = 10
        '
        'nudEnhanceR
        '
        Me.nudEnhanceR.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudEnhanceR.DecimalPlaces = 0
        Me.nudEnhanceR.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudEnhanceR.Location = New System.Drawing.Point(590, 272)
        Me.nudEnhanceR.Name = "nudEnhanceR"
        Me.nudEnhanceR.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudEnhanceR.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudEnhanceR.Size = New System.Drawing.Size(50, 23)
        Me.nudEnhanceR.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudEnhanceR.TabIndex = 11
        '
        'nudEnhanceG
        '
        Me.nudEnhanceG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudEnhanceG.DecimalPlaces = 0
        Me.nudEnhanceG.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudEnhanceG.Location = New System.Drawing.Point(642, 272)
        Me.nudEnhanceG.Name = "nudEnhanceG"
        Me.nudEnhanceG.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudEnhanceG.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudEnhanceG.Size = New System.Drawing.Size(50, 23)
        Me.nudEnhanceG.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudEnhanceG.TabIndex = 12
        '
        'nudEnhanceB
        '
        Me.nudEnhanceB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudEnhanceB.DecimalPlaces = 0
        Me.nudEnhanceB.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudEnhanceB.Location = New System.Drawing.Point(694, 272)
        Me.nudEnhanceB.Name = "nudEnhanceB"
        Me.nudEnhanceB.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudEnhanceB.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudEnhanceB.Size = New System.Drawing.Size(50, 23)
        Me.nudEnhanceB.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudEnhanceB.TabIndex = 13
        '
        'lblDDPLRatio
        '
        Me.lblDDPLRatio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDDPLRatio.AutoSize = True
        Me.lblDDPLRatio.Location = New System.Drawing.Point(504, 303)
        Me.lblDDPLRatio.Name = "lblDDPLRatio"
        Me.lblDDPLRatio.Text = "輝度比率(%)"
        Me.lblDDPLRatio.TabIndex = 14
        '
        'nudDDPLRatio
        '
        Me.nudDDPLRatio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudDDPLRatio.DecimalPlaces = 0
        Me.nudDDPLRatio.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDDPLRatio.Location = New System.Drawing.Point(640, 300)
        Me.nudDDPLRatio.Name = "nudDDPLRatio"
        Me.nudDDPLRatio.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudDDPLRatio.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDDPLRatio.Size = New System.Drawing.Size(100, 23)
        Me.nudDDPLRatio.Value = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudDDPLRatio.TabIndex = 15
        '
        'lblDDPBlendRatio
        '
        Me.lblDDPBlendRatio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDDPBlendRatio.AutoSize = True
        Me.lblDDPBlendRatio.Location = New System.Drawing.Point(504, 331)
        Me.lblDDPBlendRatio.Name = "lblDDPBlendRatio"
        Me.lblDDPBlendRatio.Text = "ブレンド比"
        Me.lblDDPBlendRatio.TabIndex = 16
        '
        'nudDDPBlendRatio
        '
        Me.nudDDPBlendRatio.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudDDPBlendRatio.DecimalPlaces = 2
        Me.nudDDPBlendRatio.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nudDDPBlendRatio.Location = New System.Drawing.Point(640, 328)
        Me.nudDDPBlendRatio.Name = "nudDDPBlendRatio"
        Me.nudDDPBlendRatio.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDDPBlendRatio.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudDDPBlendRatio.Size = New System.Drawing.Size(100, 23)
        Me.nudDDPBlendRatio.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDDPBlendRatio.TabIndex = 17
        '
        'lblGamma
        '
        Me.lblGamma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGamma.AutoSize = True
        Me.lblGamma.Location = New System.Drawing.Point(504, 367)
        Me.lblGamma.Name = "lblGamma"
        Me.lblGamma.Text = "ガンマ"
        Me.lblGamma.TabIndex = 18
        '
        'nudGamma
        '
        Me.nudGamma.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudGamma.DecimalPlaces = 2
        Me.nudGamma.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nudGamma.Location = New System.Drawing.Point(640, 364)
        Me.nudGamma.Name = "nudGamma"
        Me.nudGamma.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudGamma.Minimum = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudGamma.Size = New System.Drawing.Size(100, 23)
        Me.nudGamma.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudGamma.TabIndex = 19
        '
        'lblSaturation
        '
        Me.lblSaturation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSaturation.AutoSize = True
        Me.lblSaturation.Location = New System.Drawing.Point(504, 395)
        Me.lblSaturation.Name = "lblSaturation"
        Me.lblSaturation.Text = "彩度"
        Me.lblSaturation.TabIndex = 20
        '
        'nudSaturation
        '
        Me.nudSaturation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.nudSaturation.DecimalPlaces = 2
        Me.nudSaturation.Increment = New Decimal(New Integer() {5, 0, 0, 131072})
        Me.nudSaturation.Location = New System.Drawing.Point(640, 392)
        Me.nudSaturation.Name = "nudSaturation"
        Me.nudSaturation.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudSaturation.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudSaturation.Size = New System.Drawing.Size(100, 23)
        Me.nudSaturation.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudSaturation.TabIndex = 21
        '
        'chkApplyLevel
        '
        Me.chkApplyLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkApplyLevel.AutoSize = True
        Me.chkApplyLevel.Checked = True
        Me.chkApplyLevel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkApplyLevel.Location = New System.Drawing.Point(504, 428)
        Me.chkApplyLevel.Name = "chkApplyLevel"
        Me.chkApplyLevel.Text = "レベルを画像に適用"
        Me.chkApplyLevel.TabIndex = 22
        '
        'lblTarget
        '
        Me.lblTarget.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTarget.AutoSize = True
        Me.lblTarget.Location = New System.Drawing.Point(504, 461)
        Me.lblTarget.Name = "lblTarget"
        Me.lblTarget.Text = "出力先"
        Me.lblTarget.TabIndex = 23
        '
        'cboTarget
        '
        Me.cboTarget.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTarget.Items.AddRange(New Object() {"元画像", "作業画像", "最終画像"})
        Me.cboTarget.Location = New System.Drawing.Point(590, 458)
        Me.cboTarget.Name = "cboTarget"
        Me.cboTarget.Size = New System.Drawing.Size(120, 23)
        Me.cboTarget.TabIndex = 24
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(574, 494)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 28)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 25
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(662, 494)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 28)
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.TabIndex = 26
        '
        'frmLevel
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(754, 534)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Histogram1)
        Me.Controls.Add(Me.lblPlane)
        Me.Controls.Add(Me.cboPlane)
        Me.Controls.Add(Me.btnAutoLevel)
        Me.Controls.Add(Me.btnReset)
        Me.Controls.Add(Me.chkDDP)
        Me.Controls.Add(Me.cboDDPMethod)
        Me.Controls.Add(Me.lblDDPThreshold)
        Me.Controls.Add(Me.nudDDPThreshold)
        Me.Controls.Add(Me.lblEnhance)
        Me.Controls.Add(Me.nudEnhanceR)
        Me.Controls.Add(Me.nudEnhanceG)
        Me.Controls.Add(Me.nudEnhanceB)
        Me.Controls.Add(Me.lblDDPLRatio)
        Me.Controls.Add(Me.nudDDPLRatio)
        Me.Controls.Add(Me.lblDDPBlendRatio)
        Me.Controls.Add(Me.nudDDPBlendRatio)
        Me.Controls.Add(Me.lblGamma)
        Me.Controls.Add(Me.nudGamma)
        Me.Controls.Add(Me.lblSaturation)
        Me.Controls.Add(Me.nudSaturation)
        Me.Controls.Add(Me.chkApplyLevel)
        Me.Controls.Add(Me.lblTarget)
        Me.Controls.Add(Me.cboTarget)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.MinimizeBox = False
        Me.Name = "frmLevel"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "レベル補正"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDDPThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEnhanceR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEnhanceG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudEnhanceB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDDPLRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDDPBlendRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGamma, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSaturation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Histogram1 As Histogram
    Friend WithEvents lblPlane As System.Windows.Forms.Label
    Friend WithEvents cboPlane As System.Windows.Forms.ComboBox
    Friend WithEvents btnAutoLevel As System.Windows.Forms.Button
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents chkDDP As System.Windows.Forms.CheckBox
    Friend WithEvents cboDDPMethod As System.Windows.Forms.ComboBox
    Friend WithEvents lblDDPThreshold As System.Windows.Forms.Label
    Friend WithEvents nudDDPThreshold As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblEnhance As System.Windows.Forms.Label
    Friend WithEvents nudEnhanceR As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudEnhanceG As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudEnhanceB As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDDPLRatio As System.Windows.Forms.Label
    Friend WithEvents nudDDPLRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDDPBlendRatio As System.Windows.Forms.Label
    Friend WithEvents nudDDPBlendRatio As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblGamma As System.Windows.Forms.Label
    Friend WithEvents nudGamma As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSaturation As System.Windows.Forms.Label
    Friend WithEvents nudSaturation As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkApplyLevel As System.Windows.Forms.CheckBox
    Friend WithEvents lblTarget As System.Windows.Forms.Label
    Friend WithEvents cboTarget As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
