<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmRestoreSaturatedPixels
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRestoreSaturatedPixels))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.nudRSPThresholdLow = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudRSPThresholdHigh = New System.Windows.Forms.NumericUpDown()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudDIV = New System.Windows.Forms.NumericUpDown()
        Me.chkOnlyMaskArea = New System.Windows.Forms.CheckBox()
        CType(Me.nudRSPThresholdLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudRSPThresholdHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDIV, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "復元対象輝度範囲 "
        '
        'nudRSPThresholdLow
        '
        Me.nudRSPThresholdLow.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudRSPThresholdLow.Location = New System.Drawing.Point(187, 94)
        Me.nudRSPThresholdLow.Name = "nudRSPThresholdLow"
        Me.nudRSPThresholdLow.Size = New System.Drawing.Size(46, 25)
        Me.nudRSPThresholdLow.TabIndex = 1
        Me.nudRSPThresholdLow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRSPThresholdLow.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(234, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "%～"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(25, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(344, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "元画像の飽和画素を作業画像の輝度をから推計して復元します"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(318, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(20, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "%"
        '
        'nudRSPThresholdHigh
        '
        Me.nudRSPThresholdHigh.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nudRSPThresholdHigh.Location = New System.Drawing.Point(271, 94)
        Me.nudRSPThresholdHigh.Name = "nudRSPThresholdHigh"
        Me.nudRSPThresholdHigh.Size = New System.Drawing.Size(46, 25)
        Me.nudRSPThresholdHigh.TabIndex = 5
        Me.nudRSPThresholdHigh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudRSPThresholdHigh.Value = New Decimal(New Integer() {95, 0, 0, 0})
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(162, 310)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(105, 35)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "実行"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(285, 310)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(105, 35)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblOutput
        '
        Me.lblOutput.AutoSize = True
        Me.lblOutput.Location = New System.Drawing.Point(20, 251)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(44, 18)
        Me.lblOutput.TabIndex = 9
        Me.lblOutput.Text = "出力先"
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Checked = True
        Me.RadioButton1.Location = New System.Drawing.Point(91, 251)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(62, 22)
        Me.RadioButton1.TabIndex = 10
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "元画像"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(170, 251)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(74, 22)
        Me.RadioButton2.TabIndex = 11
        Me.RadioButton2.Text = "作業画像"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(259, 251)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(74, 22)
        Me.RadioButton3.TabIndex = 12
        Me.RadioButton3.Text = "最終画像"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(77, 96)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(104, 18)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "飽和輝度に対して"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(25, 149)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(116, 18)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "飽和計測領域分割数"
        '
        'nudDIV
        '
        Me.nudDIV.Location = New System.Drawing.Point(187, 147)
        Me.nudDIV.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.nudDIV.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDIV.Name = "nudDIV"
        Me.nudDIV.Size = New System.Drawing.Size(46, 25)
        Me.nudDIV.TabIndex = 15
        Me.nudDIV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudDIV.Value = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'chkOnlyMaskArea
        '
        Me.chkOnlyMaskArea.AutoSize = True
        Me.chkOnlyMaskArea.Location = New System.Drawing.Point(23, 199)
        Me.chkOnlyMaskArea.Name = "chkOnlyMaskArea"
        Me.chkOnlyMaskArea.Size = New System.Drawing.Size(315, 22)
        Me.chkOnlyMaskArea.TabIndex = 21
        Me.chkOnlyMaskArea.Text = "作業画像のマスク指定領域にだけ飽和復元を適用する"
        Me.chkOnlyMaskArea.UseVisualStyleBackColor = True
        '
        'frmRestoreSaturatedPixels
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(420, 366)
        Me.Controls.Add(Me.chkOnlyMaskArea)
        Me.Controls.Add(Me.nudDIV)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.RadioButton3)
        Me.Controls.Add(Me.RadioButton2)
        Me.Controls.Add(Me.RadioButton1)
        Me.Controls.Add(Me.lblOutput)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.nudRSPThresholdHigh)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudRSPThresholdLow)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmRestoreSaturatedPixels"
        Me.Text = "飽和画素復元"
        CType(Me.nudRSPThresholdLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudRSPThresholdHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDIV, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents nudRSPThresholdLow As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents nudRSPThresholdHigh As NumericUpDown
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
    Friend WithEvents lblOutput As Label
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents nudDIV As NumericUpDown
    Friend WithEvents chkOnlyMaskArea As CheckBox
End Class
