<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectBayerPattern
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectBayerPattern))
        Me.cboBayerPattern = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButtonTab2 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonTab1 = New System.Windows.Forms.RadioButton()
        Me.RadioButtonTab0 = New System.Windows.Forms.RadioButton()
        Me.lblOutput = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cboBayerPattern
        '
        Me.cboBayerPattern.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBayerPattern.FormattingEnabled = True
        Me.cboBayerPattern.Items.AddRange(New Object() {
            "RGGB",
            "BGGR",
            "GRBG",
            "GBRG"})
        Me.cboBayerPattern.Location = New System.Drawing.Point(207, 20)
        Me.cboBayerPattern.Name = "cboBayerPattern"
        Me.cboBayerPattern.Size = New System.Drawing.Size(82, 25)
        Me.cboBayerPattern.TabIndex = 132
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 17)
        Me.Label1.TabIndex = 133
        Me.Label1.Text = "ベイヤー配列のフィルターパターン"
        '
        'RadioButtonTab2
        '
        Me.RadioButtonTab2.AutoSize = True
        Me.RadioButtonTab2.Location = New System.Drawing.Point(219, 109)
        Me.RadioButtonTab2.Name = "RadioButtonTab2"
        Me.RadioButtonTab2.Size = New System.Drawing.Size(70, 21)
        Me.RadioButtonTab2.TabIndex = 138
        Me.RadioButtonTab2.Text = "最終画像"
        Me.RadioButtonTab2.UseVisualStyleBackColor = True
        '
        'RadioButtonTab1
        '
        Me.RadioButtonTab1.AutoSize = True
        Me.RadioButtonTab1.Location = New System.Drawing.Point(131, 109)
        Me.RadioButtonTab1.Name = "RadioButtonTab1"
        Me.RadioButtonTab1.Size = New System.Drawing.Size(70, 21)
        Me.RadioButtonTab1.TabIndex = 137
        Me.RadioButtonTab1.Text = "作業画像"
        Me.RadioButtonTab1.UseVisualStyleBackColor = True
        '
        'RadioButtonTab0
        '
        Me.RadioButtonTab0.AutoSize = True
        Me.RadioButtonTab0.Checked = True
        Me.RadioButtonTab0.Location = New System.Drawing.Point(51, 109)
        Me.RadioButtonTab0.Name = "RadioButtonTab0"
        Me.RadioButtonTab0.Size = New System.Drawing.Size(59, 21)
        Me.RadioButtonTab0.TabIndex = 136
        Me.RadioButtonTab0.TabStop = True
        Me.RadioButtonTab0.Text = "元画像"
        Me.RadioButtonTab0.UseVisualStyleBackColor = True
        '
        'lblOutput
        '
        Me.lblOutput.AutoSize = True
        Me.lblOutput.Location = New System.Drawing.Point(19, 77)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.Size = New System.Drawing.Size(41, 17)
        Me.lblOutput.TabIndex = 135
        Me.lblOutput.Text = "出力先"
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(51, 167)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(101, 35)
        Me.Button1.TabIndex = 139
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(169, 167)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(101, 35)
        Me.Button2.TabIndex = 140
        Me.Button2.Text = "キャンセル"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmSelectBayerPattern
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button2
        Me.ClientSize = New System.Drawing.Size(314, 226)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.RadioButtonTab2)
        Me.Controls.Add(Me.RadioButtonTab1)
        Me.Controls.Add(Me.RadioButtonTab0)
        Me.Controls.Add(Me.lblOutput)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cboBayerPattern)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectBayerPattern"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ベイヤー画像をカラー化"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cboBayerPattern As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents RadioButtonTab2 As RadioButton
    Friend WithEvents RadioButtonTab1 As RadioButton
    Friend WithEvents RadioButtonTab0 As RadioButton
    Friend WithEvents lblOutput As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
