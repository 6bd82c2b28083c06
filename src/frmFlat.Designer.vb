<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFlat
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFlat))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.sliBiasLevel = New FlatAide.Slider()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK_ApplyLevel = New System.Windows.Forms.Button()
        Me.Histogram1 = New FlatAide.Histogram()
        Me.GroupPanel3 = New FlatAide.GroupPanel()
        Me.chkKeepLuminance = New System.Windows.Forms.CheckBox()
        Me.chkRGBRelation = New System.Windows.Forms.CheckBox()
        Me.lblB2 = New System.Windows.Forms.Label()
        Me.sliAdjustLevelB = New FlatAide.Slider()
        Me.lblB = New System.Windows.Forms.Label()
        Me.lblG2 = New System.Windows.Forms.Label()
        Me.sliAdjustLevelG = New FlatAide.Slider()
        Me.lblG = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.sliAdjustLevelR = New FlatAide.Slider()
        Me.lblR = New System.Windows.Forms.Label()
        Me.GroupPanel2 = New FlatAide.GroupPanel()
        Me.radBySubstruction = New System.Windows.Forms.RadioButton()
        Me.radByDivision = New System.Windows.Forms.RadioButton()
        Me.GroupPanel1 = New FlatAide.GroupPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Panel1.Controls.Add(Me.sliBiasLevel)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnOK)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnOK_ApplyLevel)
        Me.Panel1.Controls.Add(Me.Histogram1)
        Me.Panel1.Controls.Add(Me.GroupPanel3)
        Me.Panel1.Controls.Add(Me.chkKeepLuminance)
        Me.Panel1.Controls.Add(Me.chkRGBRelation)
        Me.Panel1.Controls.Add(Me.lblB2)
        Me.Panel1.Controls.Add(Me.sliAdjustLevelB)
        Me.Panel1.Controls.Add(Me.lblB)
        Me.Panel1.Controls.Add(Me.lblG2)
        Me.Panel1.Controls.Add(Me.sliAdjustLevelG)
        Me.Panel1.Controls.Add(Me.lblG)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.sliAdjustLevelR)
        Me.Panel1.Controls.Add(Me.lblR)
        Me.Panel1.Controls.Add(Me.GroupPanel2)
        Me.Panel1.Controls.Add(Me.radBySubstruction)
        Me.Panel1.Controls.Add(Me.radByDivision)
        Me.Panel1.Controls.Add(Me.GroupPanel1)
        Me.Panel1.ForeColor = System.Drawing.SystemColors.Window
        Me.Panel1.Location = New System.Drawing.Point(720, -1)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(287, 619)
        Me.Panel1.TabIndex = 1
        '
        'sliBiasLevel
        '
        Me.sliBiasLevel.DefaultValue = 0
        Me.sliBiasLevel.Location = New System.Drawing.Point(130, 48)
        Me.sliBiasLevel.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.sliBiasLevel.Maximum = 2000
        Me.sliBiasLevel.Minimum = 0
        Me.sliBiasLevel.Name = "sliBiasLevel"
        Me.sliBiasLevel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sliBiasLevel.ShowDefaultButton = True
        Me.sliBiasLevel.ShowNumber = True
        Me.sliBiasLevel.ShowUpDown = True
        Me.sliBiasLevel.Size = New System.Drawing.Size(133, 35)
        Me.sliBiasLevel.TabIndex = 50
        Me.sliBiasLevel.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliBiasLevel.TextBoxForeColor = System.Drawing.Color.White
        Me.sliBiasLevel.TextBoxWidth = 30
        Me.sliBiasLevel.ToolTipCaption = ""
        Me.sliBiasLevel.Value = 0
        Me.sliBiasLevel.ValueListString = ""
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(55, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 17)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "バイアス輝度"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.Location = New System.Drawing.Point(80, 579)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(82, 29)
        Me.btnOK.TabIndex = 47
        Me.btnOK.Text = "確定"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Location = New System.Drawing.Point(182, 579)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(82, 29)
        Me.btnCancel.TabIndex = 46
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK_ApplyLevel
        '
        Me.btnOK_ApplyLevel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK_ApplyLevel.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.btnOK_ApplyLevel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK_ApplyLevel.Location = New System.Drawing.Point(80, 527)
        Me.btnOK_ApplyLevel.Name = "btnOK_ApplyLevel"
        Me.btnOK_ApplyLevel.Size = New System.Drawing.Size(159, 29)
        Me.btnOK_ApplyLevel.TabIndex = 45
        Me.btnOK_ApplyLevel.Text = "表示レベルを反映して確定"
        Me.btnOK_ApplyLevel.UseVisualStyleBackColor = False
        '
        'Histogram1
        '
        Me.Histogram1.BrushColorB = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Histogram1.BrushColorG = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.BrushColorR = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.BrushColorRGB = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Histogram1.Img0Pos = 48
        Me.Histogram1.Img65535Pos = 190
        Me.Histogram1.Location = New System.Drawing.Point(26, 357)
        Me.Histogram1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Histogram1.Max = 65535
        Me.Histogram1.Min = 0
        Me.Histogram1.Name = "Histogram1"
        Me.Histogram1.PenColorB = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Histogram1.PenColorG = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Histogram1.PenColorR = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Histogram1.PenColorRGB = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Histogram1.Size = New System.Drawing.Size(238, 122)
        Me.Histogram1.TabIndex = 22
        Me.Histogram1.TargetPlane = FlatAide.eRGB.Luminance
        Me.Histogram1.Tiff = Nothing
        '
        'GroupPanel3
        '
        Me.GroupPanel3.Location = New System.Drawing.Point(14, 331)
        Me.GroupPanel3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Size = New System.Drawing.Size(255, 171)
        Me.GroupPanel3.TabIndex = 21
        Me.GroupPanel3.Title = "表示レベル調整"
        '
        'chkKeepLuminance
        '
        Me.chkKeepLuminance.AutoSize = True
        Me.chkKeepLuminance.Location = New System.Drawing.Point(27, 121)
        Me.chkKeepLuminance.Name = "chkKeepLuminance"
        Me.chkKeepLuminance.Size = New System.Drawing.Size(126, 21)
        Me.chkKeepLuminance.TabIndex = 19
        Me.chkKeepLuminance.Text = "元画像の輝度を維持"
        Me.chkKeepLuminance.UseVisualStyleBackColor = True
        '
        'chkRGBRelation
        '
        Me.chkRGBRelation.AutoSize = True
        Me.chkRGBRelation.Checked = True
        Me.chkRGBRelation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRGBRelation.Location = New System.Drawing.Point(93, 299)
        Me.chkRGBRelation.Name = "chkRGBRelation"
        Me.chkRGBRelation.Size = New System.Drawing.Size(72, 21)
        Me.chkRGBRelation.TabIndex = 18
        Me.chkRGBRelation.Text = "RGB連動"
        Me.chkRGBRelation.UseVisualStyleBackColor = True
        '
        'lblB2
        '
        Me.lblB2.AutoSize = True
        Me.lblB2.Location = New System.Drawing.Point(241, 264)
        Me.lblB2.Name = "lblB2"
        Me.lblB2.Size = New System.Drawing.Size(19, 17)
        Me.lblB2.TabIndex = 16
        Me.lblB2.Text = "強"
        '
        'sliAdjustLevelB
        '
        Me.sliAdjustLevelB.DefaultValue = 0
        Me.sliAdjustLevelB.Location = New System.Drawing.Point(59, 264)
        Me.sliAdjustLevelB.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.sliAdjustLevelB.Maximum = 50
        Me.sliAdjustLevelB.Minimum = -50
        Me.sliAdjustLevelB.Name = "sliAdjustLevelB"
        Me.sliAdjustLevelB.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sliAdjustLevelB.ShowDefaultButton = True
        Me.sliAdjustLevelB.ShowNumber = False
        Me.sliAdjustLevelB.ShowUpDown = False
        Me.sliAdjustLevelB.Size = New System.Drawing.Size(180, 20)
        Me.sliAdjustLevelB.TabIndex = 15
        Me.sliAdjustLevelB.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliAdjustLevelB.TextBoxForeColor = System.Drawing.Color.White
        Me.sliAdjustLevelB.TextBoxWidth = 30
        Me.sliAdjustLevelB.ToolTipCaption = ""
        Me.sliAdjustLevelB.Value = 0
        Me.sliAdjustLevelB.ValueListString = ""
        '
        'lblB
        '
        Me.lblB.AutoSize = True
        Me.lblB.Location = New System.Drawing.Point(24, 266)
        Me.lblB.Name = "lblB"
        Me.lblB.Size = New System.Drawing.Size(34, 17)
        Me.lblB.TabIndex = 14
        Me.lblB.Text = "B  弱"
        '
        'lblG2
        '
        Me.lblG2.AutoSize = True
        Me.lblG2.Location = New System.Drawing.Point(241, 230)
        Me.lblG2.Name = "lblG2"
        Me.lblG2.Size = New System.Drawing.Size(19, 17)
        Me.lblG2.TabIndex = 12
        Me.lblG2.Text = "強"
        '
        'sliAdjustLevelG
        '
        Me.sliAdjustLevelG.DefaultValue = 0
        Me.sliAdjustLevelG.Location = New System.Drawing.Point(59, 228)
        Me.sliAdjustLevelG.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.sliAdjustLevelG.Maximum = 50
        Me.sliAdjustLevelG.Minimum = -50
        Me.sliAdjustLevelG.Name = "sliAdjustLevelG"
        Me.sliAdjustLevelG.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sliAdjustLevelG.ShowDefaultButton = True
        Me.sliAdjustLevelG.ShowNumber = False
        Me.sliAdjustLevelG.ShowUpDown = False
        Me.sliAdjustLevelG.Size = New System.Drawing.Size(180, 25)
        Me.sliAdjustLevelG.TabIndex = 11
        Me.sliAdjustLevelG.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliAdjustLevelG.TextBoxForeColor = System.Drawing.Color.White
        Me.sliAdjustLevelG.TextBoxWidth = 30
        Me.sliAdjustLevelG.ToolTipCaption = ""
        Me.sliAdjustLevelG.Value = 0
        Me.sliAdjustLevelG.ValueListString = ""
        '
        'lblG
        '
        Me.lblG.AutoSize = True
        Me.lblG.Location = New System.Drawing.Point(23, 230)
        Me.lblG.Name = "lblG"
        Me.lblG.Size = New System.Drawing.Size(35, 17)
        Me.lblG.TabIndex = 10
        Me.lblG.Text = "G  弱"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(241, 196)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(19, 17)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "強"
        '
        'sliAdjustLevelR
        '
        Me.sliAdjustLevelR.DefaultValue = 0
        Me.sliAdjustLevelR.Location = New System.Drawing.Point(58, 194)
        Me.sliAdjustLevelR.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.sliAdjustLevelR.Maximum = 50
        Me.sliAdjustLevelR.Minimum = -50
        Me.sliAdjustLevelR.Name = "sliAdjustLevelR"
        Me.sliAdjustLevelR.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.sliAdjustLevelR.ShowDefaultButton = True
        Me.sliAdjustLevelR.ShowNumber = False
        Me.sliAdjustLevelR.ShowUpDown = False
        Me.sliAdjustLevelR.Size = New System.Drawing.Size(181, 25)
        Me.sliAdjustLevelR.TabIndex = 7
        Me.sliAdjustLevelR.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliAdjustLevelR.TextBoxForeColor = System.Drawing.Color.White
        Me.sliAdjustLevelR.TextBoxWidth = 30
        Me.sliAdjustLevelR.ToolTipCaption = ""
        Me.sliAdjustLevelR.Value = 0
        Me.sliAdjustLevelR.ValueListString = ""
        '
        'lblR
        '
        Me.lblR.AutoSize = True
        Me.lblR.Location = New System.Drawing.Point(22, 196)
        Me.lblR.Name = "lblR"
        Me.lblR.Size = New System.Drawing.Size(35, 17)
        Me.lblR.TabIndex = 6
        Me.lblR.Text = "R  弱"
        '
        'GroupPanel2
        '
        Me.GroupPanel2.Location = New System.Drawing.Point(15, 172)
        Me.GroupPanel2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(255, 153)
        Me.GroupPanel2.TabIndex = 5
        Me.GroupPanel2.Title = "補正量"
        '
        'radBySubstruction
        '
        Me.radBySubstruction.AutoSize = True
        Me.radBySubstruction.Location = New System.Drawing.Point(27, 84)
        Me.radBySubstruction.Name = "radBySubstruction"
        Me.radBySubstruction.Size = New System.Drawing.Size(187, 21)
        Me.radBySubstruction.TabIndex = 4
        Me.radBySubstruction.TabStop = True
        Me.radBySubstruction.Text = "減算  (カブリを補正するとき用)"
        Me.radBySubstruction.UseVisualStyleBackColor = True
        '
        'radByDivision
        '
        Me.radByDivision.AutoSize = True
        Me.radByDivision.Location = New System.Drawing.Point(26, 28)
        Me.radByDivision.Name = "radByDivision"
        Me.radByDivision.Size = New System.Drawing.Size(198, 21)
        Me.radByDivision.TabIndex = 3
        Me.radByDivision.TabStop = True
        Me.radByDivision.Text = "除算  (周辺減光を補正するとき用)"
        Me.radByDivision.UseVisualStyleBackColor = True
        '
        'GroupPanel1
        '
        Me.GroupPanel1.Location = New System.Drawing.Point(15, 4)
        Me.GroupPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(254, 150)
        Me.GroupPanel1.TabIndex = 2
        Me.GroupPanel1.Title = "補正方法"
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Location = New System.Drawing.Point(-2, -1)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(731, 618)
        Me.Panel2.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(731, 618)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'frmFlat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1001, 619)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ForeColor = System.Drawing.SystemColors.Window
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmFlat"
        Me.Text = "フラット補正"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents GroupPanel2 As GroupPanel
    Friend WithEvents radBySubstruction As RadioButton
    Friend WithEvents radByDivision As RadioButton
    Friend WithEvents GroupPanel1 As GroupPanel
    Friend WithEvents chkRGBRelation As CheckBox
    Friend WithEvents lblB2 As Label
    Friend WithEvents sliAdjustLevelB As Slider
    Friend WithEvents lblB As Label
    Friend WithEvents lblG2 As Label
    Friend WithEvents sliAdjustLevelG As Slider
    Friend WithEvents lblG As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents sliAdjustLevelR As Slider
    Friend WithEvents lblR As Label
    Friend WithEvents chkKeepLuminance As CheckBox
    Friend WithEvents Histogram1 As Histogram
    Friend WithEvents GroupPanel3 As GroupPanel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnOK_ApplyLevel As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents sliBiasLevel As Slider
End Class
