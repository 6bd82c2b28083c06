<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChannelMixer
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
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.grpMatrix = New System.Windows.Forms.GroupBox()
        Me.lblInR = New System.Windows.Forms.Label()
        Me.lblInG = New System.Windows.Forms.Label()
        Me.lblInB = New System.Windows.Forms.Label()
        Me.lblOutR = New System.Windows.Forms.Label()
        Me.nudRR = New System.Windows.Forms.NumericUpDown()
        Me.nudRG = New System.Windows.Forms.NumericUpDown()
        Me.nudRB = New System.Windows.Forms.NumericUpDown()
        Me.lblOutG = New System.Windows.Forms.Label()
        Me.nudGR = New System.Windows.Forms.NumericUpDown()
        Me.nudGG = New System.Windows.Forms.NumericUpDown()
        Me.nudGB = New System.Windows.Forms.NumericUpDown()
        Me.lblOutB = New System.Windows.Forms.Label()
        Me.nudBR = New System.Windows.Forms.NumericUpDown()
        Me.nudBG = New System.Windows.Forms.NumericUpDown()
        Me.nudBB = New System.Windows.Forms.NumericUpDown()
        Me.grpMode = New System.Windows.Forms.GroupBox()
        Me.radRGB = New System.Windows.Forms.RadioButton()
        Me.radHOO = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudGB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMatrix.SuspendLayout()
        Me.grpMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'picPreview
        '
        Me.picPreview.BackColor = System.Drawing.Color.Black
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPreview.TabStop = False
        Me.picPreview.Location = New System.Drawing.Point(12, 12)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(360, 270)
        Me.picPreview.TabIndex = 0
        '
        'grpMatrix
        '
        Me.grpMatrix.Controls.Add(Me.lblInR)
        Me.grpMatrix.Controls.Add(Me.lblInG)
        Me.grpMatrix.Controls.Add(Me.lblInB)
        Me.grpMatrix.Controls.Add(Me.lblOutR)
        Me.grpMatrix.Controls.Add(Me.nudRR)
        Me.grpMatrix.Controls.Add(Me.nudRG)
        Me.grpMatrix.Controls.Add(Me.nudRB)
        Me.grpMatrix.Controls.Add(Me.lblOutG)
        Me.grpMatrix.Controls.Add(Me.nudGR)
        Me.grpMatrix.Controls.Add(Me.nudGG)
        Me.grpMatrix.Controls.Add(Me.nudGB)
        Me.grpMatrix.Controls.Add(Me.lblOutB)
        Me.grpMatrix.Controls.Add(Me.nudBR)
        Me.grpMatrix.Controls.Add(Me.nudBG)
        Me.grpMatrix.Controls.Add(Me.nudBB)
        Me.grpMatrix.Location = New System.Drawing.Point(384, 12)
        Me.grpMatrix.Name = "grpMatrix"
        Me.grpMatrix.Size = New System.Drawing.Size(300, 150)
        Me.grpMatrix.TabIndex = 1
        Me.grpMatrix.Text = "出力チャンネル＝入力チャンネルの割合（%）"
        '
        'lblInR
        '
        Me.lblInR.AutoSize = True
        Me.lblInR.Location = New System.Drawing.Point(80, 30)
        Me.lblInR.Name = "lblInR"
        Me.lblInR.TabIndex = 2
        Me.lblInR.Text = "R入力"
        '
        'lblInG
        '
        Me.lblInG.AutoSize = True
        Me.lblInG.Location = New System.Drawing.Point(160, 30)
        Me.lblInG.Name = "lblInG"
        Me.lblInG.TabIndex = 3
        Me.lblInG.Text = "G入力"
        '
        'lblInB
        '
        Me.lblInB.AutoSize = True
        Me.lblInB.Location = New System.Drawing.Point(240, 30)
        Me.lblInB.Name = "lblInB"
        Me.lblInB.TabIndex = 4
        Me.lblInB.Text = "B入力"
        '
        'lblOutR
        '
        Me.lblOutR.AutoSize = True
        Me.lblOutR.Location = New System.Drawing.Point(10, 58)
        Me.lblOutR.Name = "lblOutR"
        Me.lblOutR.TabIndex = 5
        Me.lblOutR.Text = "R出力"
        '
        'nudRR
        '
        Me.nudRR.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudRR.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudRR.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudRR.Location = New System.Drawing.Point(70, 55)
        Me.nudRR.Name = "nudRR"
        Me.nudRR.Size = New System.Drawing.Size(65, 24)
        Me.nudRR.TabIndex = 6
        '
        'nudRG
        '
        Me.nudRG.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudRG.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudRG.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRG.Location = New System.Drawing.Point(150, 55)
        Me.nudRG.Name = "nudRG"
        Me.nudRG.Size = New System.Drawing.Size(65, 24)
        Me.nudRG.TabIndex = 7
        '
        'nudRB
        '
        Me.nudRB.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudRB.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudRB.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRB.Location = New System.Drawing.Point(230, 55)
        Me.nudRB.Name = "nudRB"
        Me.nudRB.Size = New System.Drawing.Size(65, 24)
        Me.nudRB.TabIndex = 8
        '
        'lblOutG
        '
        Me.lblOutG.AutoSize = True
        Me.lblOutG.Location = New System.Drawing.Point(10, 88)
        Me.lblOutG.Name = "lblOutG"
        Me.lblOutG.TabIndex = 9
        Me.lblOutG.Text = "G出力"
        '
        'nudGR
        '
        Me.nudGR.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudGR.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudGR.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGR.Location = New System.Drawing.Point(70, 85)
        Me.nudGR.Name = "nudGR"
        Me.nudGR.Size = New System.Drawing.Size(65, 24)
        Me.nudGR.TabIndex = 10
        '
        'nudGG
        '
        Me.nudGG.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudGG.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudGG.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudGG.Location = New System.Drawing.Point(150, 85)
        Me.nudGG.Name = "nudGG"
        Me.nudGG.Size = New System.Drawing.Size(65, 24)
        Me.nudGG.TabIndex = 11
        '
        'nudGB
        '
        Me.nudGB.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudGB.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudGB.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudGB.Location = New System.Drawing.Point(230, 85)
        Me.nudGB.Name = "nudGB"
        Me.nudGB.Size = New System.Drawing.Size(65, 24)
        Me.nudGB.TabIndex = 12
        '
        'lblOutB
        '
        Me.lblOutB.AutoSize = True
        Me.lblOutB.Location = New System.Drawing.Point(10, 118)
        Me.lblOutB.Name = "lblOutB"
        Me.lblOutB.TabIndex = 13
        Me.lblOutB.Text = "B出力"
        '
        'nudBR
        '
        Me.nudBR.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudBR.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudBR.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBR.Location = New System.Drawing.Point(70, 115)
        Me.nudBR.Name = "nudBR"
        Me.nudBR.Size = New System.Drawing.Size(65, 24)
        Me.nudBR.TabIndex = 14
        '
        'nudBG
        '
        Me.nudBG.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudBG.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudBG.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBG.Location = New System.Drawing.Point(150, 115)
        Me.nudBG.Name = "nudBG"
        Me.nudBG.Size = New System.Drawing.Size(65, 24)
        Me.nudBG.TabIndex = 15
        '
        'nudBB
        '
        Me.nudBB.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nudBB.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.nudBB.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudBB.Location = New System.Drawing.Point(230, 115)
        Me.nudBB.Name = "nudBB"
        Me.nudBB.Size = New System.Drawing.Size(65, 24)
        Me.nudBB.TabIndex = 16
        '
        'grpMode
        '
        Me.grpMode.Controls.Add(Me.radRGB)
        Me.grpMode.Controls.Add(Me.radHOO)
        Me.grpMode.Location = New System.Drawing.Point(384, 170)
        Me.grpMode.Name = "grpMode"
        Me.grpMode.Size = New System.Drawing.Size(300, 60)
        Me.grpMode.TabIndex = 17
        Me.grpMode.Text = "設定"
        '
        'radRGB
        '
        Me.radRGB.AutoSize = True
        Me.radRGB.Checked = True
        Me.radRGB.TabStop = True
        Me.radRGB.Location = New System.Drawing.Point(14, 25)
        Me.radRGB.Name = "radRGB"
        Me.radRGB.TabIndex = 18
        Me.radRGB.Text = "RGB画像用"
        Me.radRGB.UseVisualStyleBackColor = True
        '
        'radHOO
        '
        Me.radHOO.AutoSize = True
        Me.radHOO.Location = New System.Drawing.Point(150, 25)
        Me.radHOO.Name = "radHOO"
        Me.radHOO.TabIndex = 19
        Me.radHOO.Text = "HOO画像用"
        Me.radHOO.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(508, 252)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 30)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(599, 252)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 30)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmChannelMixer
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 294)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpMode)
        Me.Controls.Add(Me.grpMatrix)
        Me.Controls.Add(Me.picPreview)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmChannelMixer"
        Me.Text = "RGBチャンネルミキサー"
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudGB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMatrix.ResumeLayout(False)
        Me.grpMatrix.PerformLayout()
        Me.grpMode.ResumeLayout(False)
        Me.grpMode.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents picPreview As PictureBox
    Friend WithEvents grpMatrix As GroupBox
    Friend WithEvents lblInR As Label
    Friend WithEvents lblInG As Label
    Friend WithEvents lblInB As Label
    Friend WithEvents lblOutR As Label
    Friend WithEvents nudRR As NumericUpDown
    Friend WithEvents nudRG As NumericUpDown
    Friend WithEvents nudRB As NumericUpDown
    Friend WithEvents lblOutG As Label
    Friend WithEvents nudGR As NumericUpDown
    Friend WithEvents nudGG As NumericUpDown
    Friend WithEvents nudGB As NumericUpDown
    Friend WithEvents lblOutB As Label
    Friend WithEvents nudBR As NumericUpDown
    Friend WithEvents nudBG As NumericUpDown
    Friend WithEvents nudBB As NumericUpDown
    Friend WithEvents grpMode As GroupBox
    Friend WithEvents radRGB As RadioButton
    Friend WithEvents radHOO As RadioButton
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
