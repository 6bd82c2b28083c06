<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTiltingAide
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
        Me.cboSensorSize = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudPixelCount = New System.Windows.Forms.NumericUpDown()
        Me.lblPixelPitch = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nudMountRadius = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudLeftTop = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nudRightTop = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.nudLeftBottom = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nudRightBottom = New System.Windows.Forms.NumericUpDown()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.nudPixelCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMountRadius, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLeftTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRightTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudLeftBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRightBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Text = "センサーサイズ"
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 0
        '
        'cboSensorSize
        '
        Me.cboSensorSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSensorSize.Items.AddRange(New Object() {"APS-C (23.5 x 15.6mm)", "フルサイズ (36.0 x 24.0mm)", "フォーサーズ (17.3 x 13.0mm)", "1インチ (13.2 x 8.8mm)", "中判 (43.8 x 32.9mm)"})
        Me.cboSensorSize.Location = New System.Drawing.Point(150, 12)
        Me.cboSensorSize.Size = New System.Drawing.Size(220, 25)
        Me.cboSensorSize.Name = "cboSensorSize"
        Me.cboSensorSize.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Text = "画像の横画素数"
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 2
        '
        'nudPixelCount
        '
        Me.nudPixelCount.Location = New System.Drawing.Point(150, 44)
        Me.nudPixelCount.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudPixelCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudPixelCount.Size = New System.Drawing.Size(100, 24)
        Me.nudPixelCount.Value = New Decimal(New Integer() {1600, 0, 0, 0})
        Me.nudPixelCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudPixelCount.ForeColor = System.Drawing.Color.White
        Me.nudPixelCount.Name = "nudPixelCount"
        Me.nudPixelCount.TabIndex = 3
        '
        'lblPixelPitch
        '
        Me.lblPixelPitch.AutoSize = True
        Me.lblPixelPitch.Location = New System.Drawing.Point(260, 47)
        Me.lblPixelPitch.Text = ""
        Me.lblPixelPitch.Name = "lblPixelPitch"
        Me.lblPixelPitch.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 79)
        Me.Label3.Text = "調整ねじの半径(mm)"
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 5
        '
        'nudMountRadius
        '
        Me.nudMountRadius.Location = New System.Drawing.Point(150, 76)
        Me.nudMountRadius.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudMountRadius.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMountRadius.Size = New System.Drawing.Size(100, 24)
        Me.nudMountRadius.Value = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nudMountRadius.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudMountRadius.ForeColor = System.Drawing.Color.White
        Me.nudMountRadius.Name = "nudMountRadius"
        Me.nudMountRadius.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 115)
        Me.Label4.Text = "四隅のピント位置(μm)"
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 145)
        Me.Label5.Text = "左上"
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 8
        '
        'nudLeftTop
        '
        Me.nudLeftTop.Location = New System.Drawing.Point(60, 142)
        Me.nudLeftTop.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudLeftTop.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudLeftTop.Size = New System.Drawing.Size(90, 24)
        Me.nudLeftTop.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudLeftTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudLeftTop.ForeColor = System.Drawing.Color.White
        Me.nudLeftTop.Name = "nudLeftTop"
        Me.nudLeftTop.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(190, 145)
        Me.Label6.Text = "右上"
        Me.Label6.Name = "Label6"
        Me.Label6.TabIndex = 10
        '
        'nudRightTop
        '
        Me.nudRightTop.Location = New System.Drawing.Point(240, 142)
        Me.nudRightTop.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudRightTop.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudRightTop.Size = New System.Drawing.Size(90, 24)
        Me.nudRightTop.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRightTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudRightTop.ForeColor = System.Drawing.Color.White
        Me.nudRightTop.Name = "nudRightTop"
        Me.nudRightTop.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 177)
        Me.Label7.Text = "左下"
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 12
        '
        'nudLeftBottom
        '
        Me.nudLeftBottom.Location = New System.Drawing.Point(60, 174)
        Me.nudLeftBottom.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudLeftBottom.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudLeftBottom.Size = New System.Drawing.Size(90, 24)
        Me.nudLeftBottom.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudLeftBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudLeftBottom.ForeColor = System.Drawing.Color.White
        Me.nudLeftBottom.Name = "nudLeftBottom"
        Me.nudLeftBottom.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(190, 177)
        Me.Label8.Text = "右下"
        Me.Label8.Name = "Label8"
        Me.Label8.TabIndex = 14
        '
        'nudRightBottom
        '
        Me.nudRightBottom.Location = New System.Drawing.Point(240, 174)
        Me.nudRightBottom.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudRightBottom.Minimum = New Decimal(New Integer() {100000, 0, 0, -2147483648})
        Me.nudRightBottom.Size = New System.Drawing.Size(90, 24)
        Me.nudRightBottom.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudRightBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudRightBottom.ForeColor = System.Drawing.Color.White
        Me.nudRightBottom.Name = "nudRightBottom"
        Me.nudRightBottom.TabIndex = 15
        '
        'txtResult
        '
        Me.txtResult.BackColor = System.Drawing.Color.Black
        Me.txtResult.ForeColor = System.Drawing.Color.White
        Me.txtResult.Location = New System.Drawing.Point(12, 210)
        Me.txtResult.Multiline = True
        Me.txtResult.ReadOnly = True
        Me.txtResult.Size = New System.Drawing.Size(358, 130)
        Me.txtResult.Name = "txtResult"
        Me.txtResult.TabIndex = 16
        '
        'btnClose
        '
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(286, 350)
        Me.btnClose.Size = New System.Drawing.Size(84, 32)
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 17
        '
        'frmTiltingAide
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(384, 394)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.nudRightBottom)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.nudLeftBottom)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.nudRightTop)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.nudLeftTop)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nudMountRadius)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblPixelPitch)
        Me.Controls.Add(Me.nudPixelCount)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboSensorSize)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTiltingAide"
        Me.Text = "スケアリング調整補助ツール"
        CType(Me.nudPixelCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMountRadius, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLeftTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRightTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudLeftBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRightBottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents cboSensorSize As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents nudPixelCount As NumericUpDown
    Friend WithEvents lblPixelPitch As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents nudMountRadius As NumericUpDown
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents nudLeftTop As NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents nudRightTop As NumericUpDown
    Friend WithEvents Label7 As Label
    Friend WithEvents nudLeftBottom As NumericUpDown
    Friend WithEvents Label8 As Label
    Friend WithEvents nudRightBottom As NumericUpDown
    Friend WithEvents txtResult As TextBox
    Friend WithEvents btnClose As Button
End Class
