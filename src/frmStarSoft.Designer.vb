<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStarSoft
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
        Me.lblStarSoftSize = New System.Windows.Forms.Label()
        Me.sliStarSoftSize = New FlatAide.Slider()
        Me.lblStarBrightLevel = New System.Windows.Forms.Label()
        Me.sliStarBrightLevel = New FlatAide.Slider()
        Me.lblBrightStarBrightness = New System.Windows.Forms.Label()
        Me.sliBrightStarBrightness = New FlatAide.Slider()
        Me.lblSaturation = New System.Windows.Forms.Label()
        Me.sliSaturation = New FlatAide.Slider()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(330, 330)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'lblStarSoftSize
        '
        Me.lblStarSoftSize.AutoSize = True
        Me.lblStarSoftSize.Location = New System.Drawing.Point(360, 22)
        Me.lblStarSoftSize.Name = "lblStarSoftSize"
        Me.lblStarSoftSize.TabIndex = 0
        Me.lblStarSoftSize.Text = "ぼかし半径(%)"
        '
        'sliStarSoftSize
        '
        Me.sliStarSoftSize.DefaultValue = 100
        Me.sliStarSoftSize.Location = New System.Drawing.Point(480, 14)
        Me.sliStarSoftSize.Maximum = 300
        Me.sliStarSoftSize.Minimum = 0
        Me.sliStarSoftSize.Name = "sliStarSoftSize"
        Me.sliStarSoftSize.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sliStarSoftSize.ShowDefaultButton = True
        Me.sliStarSoftSize.ShowNumber = True
        Me.sliStarSoftSize.ShowUpDown = True
        Me.sliStarSoftSize.Size = New System.Drawing.Size(200, 35)
        Me.sliStarSoftSize.TabIndex = 1
        Me.sliStarSoftSize.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliStarSoftSize.TextBoxForeColor = System.Drawing.Color.White
        Me.sliStarSoftSize.TextBoxWidth = 30
        Me.sliStarSoftSize.ToolTipCaption = ""
        Me.sliStarSoftSize.Value = 100
        Me.sliStarSoftSize.ValueListString = ""
        '
        'lblStarBrightLevel
        '
        Me.lblStarBrightLevel.AutoSize = True
        Me.lblStarBrightLevel.Location = New System.Drawing.Point(360, 66)
        Me.lblStarBrightLevel.Name = "lblStarBrightLevel"
        Me.lblStarBrightLevel.TabIndex = 2
        Me.lblStarBrightLevel.Text = "にじみの明るさ(%)"
        '
        'sliStarBrightLevel
        '
        Me.sliStarBrightLevel.DefaultValue = 100
        Me.sliStarBrightLevel.Location = New System.Drawing.Point(480, 58)
        Me.sliStarBrightLevel.Maximum = 300
        Me.sliStarBrightLevel.Minimum = 0
        Me.sliStarBrightLevel.Name = "sliStarBrightLevel"
        Me.sliStarBrightLevel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sliStarBrightLevel.ShowDefaultButton = True
        Me.sliStarBrightLevel.ShowNumber = True
        Me.sliStarBrightLevel.ShowUpDown = True
        Me.sliStarBrightLevel.Size = New System.Drawing.Size(200, 35)
        Me.sliStarBrightLevel.TabIndex = 3
        Me.sliStarBrightLevel.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliStarBrightLevel.TextBoxForeColor = System.Drawing.Color.White
        Me.sliStarBrightLevel.TextBoxWidth = 30
        Me.sliStarBrightLevel.ToolTipCaption = ""
        Me.sliStarBrightLevel.Value = 100
        Me.sliStarBrightLevel.ValueListString = ""
        '
        'lblBrightStarBrightness
        '
        Me.lblBrightStarBrightness.AutoSize = True
        Me.lblBrightStarBrightness.Location = New System.Drawing.Point(360, 110)
        Me.lblBrightStarBrightness.Name = "lblBrightStarBrightness"
        Me.lblBrightStarBrightness.TabIndex = 4
        Me.lblBrightStarBrightness.Text = "明るい星の強調(%)"
        '
        'sliBrightStarBrightness
        '
        Me.sliBrightStarBrightness.DefaultValue = 100
        Me.sliBrightStarBrightness.Location = New System.Drawing.Point(480, 102)
        Me.sliBrightStarBrightness.Maximum = 300
        Me.sliBrightStarBrightness.Minimum = 0
        Me.sliBrightStarBrightness.Name = "sliBrightStarBrightness"
        Me.sliBrightStarBrightness.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sliBrightStarBrightness.ShowDefaultButton = True
        Me.sliBrightStarBrightness.ShowNumber = True
        Me.sliBrightStarBrightness.ShowUpDown = True
        Me.sliBrightStarBrightness.Size = New System.Drawing.Size(200, 35)
        Me.sliBrightStarBrightness.TabIndex = 5
        Me.sliBrightStarBrightness.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliBrightStarBrightness.TextBoxForeColor = System.Drawing.Color.White
        Me.sliBrightStarBrightness.TextBoxWidth = 30
        Me.sliBrightStarBrightness.ToolTipCaption = ""
        Me.sliBrightStarBrightness.Value = 100
        Me.sliBrightStarBrightness.ValueListString = ""
        '
        'lblSaturation
        '
        Me.lblSaturation.AutoSize = True
        Me.lblSaturation.Location = New System.Drawing.Point(360, 154)
        Me.lblSaturation.Name = "lblSaturation"
        Me.lblSaturation.TabIndex = 6
        Me.lblSaturation.Text = "星の彩度(%)"
        '
        'sliSaturation
        '
        Me.sliSaturation.DefaultValue = 100
        Me.sliSaturation.Location = New System.Drawing.Point(480, 146)
        Me.sliSaturation.Maximum = 300
        Me.sliSaturation.Minimum = 0
        Me.sliSaturation.Name = "sliSaturation"
        Me.sliSaturation.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sliSaturation.ShowDefaultButton = True
        Me.sliSaturation.ShowNumber = True
        Me.sliSaturation.ShowUpDown = True
        Me.sliSaturation.Size = New System.Drawing.Size(200, 35)
        Me.sliSaturation.TabIndex = 7
        Me.sliSaturation.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliSaturation.TextBoxForeColor = System.Drawing.Color.White
        Me.sliSaturation.TextBoxWidth = 30
        Me.sliSaturation.ToolTipCaption = ""
        Me.sliSaturation.Value = 100
        Me.sliSaturation.ValueListString = ""
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(512, 312)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 30)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(600, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 30)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "キャンセル"
        '
        'frmStarSoft
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(692, 354)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblStarSoftSize)
        Me.Controls.Add(Me.sliStarSoftSize)
        Me.Controls.Add(Me.lblStarBrightLevel)
        Me.Controls.Add(Me.sliStarBrightLevel)
        Me.Controls.Add(Me.lblBrightStarBrightness)
        Me.Controls.Add(Me.sliBrightStarBrightness)
        Me.Controls.Add(Me.lblSaturation)
        Me.Controls.Add(Me.sliSaturation)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStarSoft"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ソフトフィルター効果"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblStarSoftSize As System.Windows.Forms.Label
    Friend WithEvents sliStarSoftSize As Slider
    Friend WithEvents lblStarBrightLevel As System.Windows.Forms.Label
    Friend WithEvents sliStarBrightLevel As Slider
    Friend WithEvents lblBrightStarBrightness As System.Windows.Forms.Label
    Friend WithEvents sliBrightStarBrightness As Slider
    Friend WithEvents lblSaturation As System.Windows.Forms.Label
    Friend WithEvents sliSaturation As Slider
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
