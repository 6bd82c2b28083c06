<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColorMapping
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
        Me.grpBlend = New System.Windows.Forms.GroupBox()
        Me.lblHaBlend = New System.Windows.Forms.Label()
        Me.nudHaBlend = New System.Windows.Forms.NumericUpDown()
        Me.lblOIIIBlend = New System.Windows.Forms.Label()
        Me.nudOIIIBlend = New System.Windows.Forms.NumericUpDown()
        Me.grpMap = New System.Windows.Forms.GroupBox()
        Me.lblMapType = New System.Windows.Forms.Label()
        Me.cboMapType = New System.Windows.Forms.ComboBox()
        Me.lblOpacity = New System.Windows.Forms.Label()
        Me.nudOpacity = New System.Windows.Forms.NumericUpDown()
        Me.lblSaturation = New System.Windows.Forms.Label()
        Me.nudSaturation = New System.Windows.Forms.NumericUpDown()
        Me.lblHueBorder = New System.Windows.Forms.Label()
        Me.nudHueBorder = New System.Windows.Forms.NumericUpDown()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHaBlend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOIIIBlend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudSaturation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudHueBorder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBlend.SuspendLayout()
        Me.grpMap.SuspendLayout()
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
        'grpBlend
        '
        Me.grpBlend.Controls.Add(Me.lblHaBlend)
        Me.grpBlend.Controls.Add(Me.nudHaBlend)
        Me.grpBlend.Controls.Add(Me.lblOIIIBlend)
        Me.grpBlend.Controls.Add(Me.nudOIIIBlend)
        Me.grpBlend.Location = New System.Drawing.Point(384, 12)
        Me.grpBlend.Name = "grpBlend"
        Me.grpBlend.Size = New System.Drawing.Size(300, 88)
        Me.grpBlend.TabIndex = 1
        Me.grpBlend.Text = "ナローバンドの混合（%）"
        '
        'lblHaBlend
        '
        Me.lblHaBlend.AutoSize = True
        Me.lblHaBlend.Location = New System.Drawing.Point(12, 28)
        Me.lblHaBlend.Name = "lblHaBlend"
        Me.lblHaBlend.TabIndex = 2
        Me.lblHaBlend.Text = "Hα（G）をRへ"
        '
        'nudHaBlend
        '
        Me.nudHaBlend.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudHaBlend.Location = New System.Drawing.Point(200, 25)
        Me.nudHaBlend.Name = "nudHaBlend"
        Me.nudHaBlend.Size = New System.Drawing.Size(80, 24)
        Me.nudHaBlend.TabIndex = 3
        '
        'lblOIIIBlend
        '
        Me.lblOIIIBlend.AutoSize = True
        Me.lblOIIIBlend.Location = New System.Drawing.Point(12, 58)
        Me.lblOIIIBlend.Name = "lblOIIIBlend"
        Me.lblOIIIBlend.TabIndex = 4
        Me.lblOIIIBlend.Text = "OIII（B）をGへ"
        '
        'nudOIIIBlend
        '
        Me.nudOIIIBlend.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudOIIIBlend.Location = New System.Drawing.Point(200, 55)
        Me.nudOIIIBlend.Name = "nudOIIIBlend"
        Me.nudOIIIBlend.Size = New System.Drawing.Size(80, 24)
        Me.nudOIIIBlend.TabIndex = 5
        '
        'grpMap
        '
        Me.grpMap.Controls.Add(Me.lblMapType)
        Me.grpMap.Controls.Add(Me.cboMapType)
        Me.grpMap.Controls.Add(Me.lblOpacity)
        Me.grpMap.Controls.Add(Me.nudOpacity)
        Me.grpMap.Controls.Add(Me.lblSaturation)
        Me.grpMap.Controls.Add(Me.nudSaturation)
        Me.grpMap.Controls.Add(Me.lblHueBorder)
        Me.grpMap.Controls.Add(Me.nudHueBorder)
        Me.grpMap.Location = New System.Drawing.Point(384, 108)
        Me.grpMap.Name = "grpMap"
        Me.grpMap.Size = New System.Drawing.Size(300, 148)
        Me.grpMap.TabIndex = 6
        Me.grpMap.Text = "カラーマッピング"
        '
        'lblMapType
        '
        Me.lblMapType.AutoSize = True
        Me.lblMapType.Location = New System.Drawing.Point(12, 28)
        Me.lblMapType.Name = "lblMapType"
        Me.lblMapType.TabIndex = 7
        Me.lblMapType.Text = "マップ"
        '
        'cboMapType
        '
        Me.cboMapType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMapType.FormattingEnabled = True
        Me.cboMapType.Items.AddRange(New Object() {"Normal", "MsubM", "GminusC", "GsubY", "CsubY", "CaddM"})
        Me.cboMapType.Location = New System.Drawing.Point(120, 25)
        Me.cboMapType.Name = "cboMapType"
        Me.cboMapType.Size = New System.Drawing.Size(160, 25)
        Me.cboMapType.TabIndex = 8
        '
        'lblOpacity
        '
        Me.lblOpacity.AutoSize = True
        Me.lblOpacity.Location = New System.Drawing.Point(12, 58)
        Me.lblOpacity.Name = "lblOpacity"
        Me.lblOpacity.TabIndex = 9
        Me.lblOpacity.Text = "適用量（%）"
        '
        'nudOpacity
        '
        Me.nudOpacity.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudOpacity.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudOpacity.Location = New System.Drawing.Point(200, 55)
        Me.nudOpacity.Name = "nudOpacity"
        Me.nudOpacity.Size = New System.Drawing.Size(80, 24)
        Me.nudOpacity.TabIndex = 10
        '
        'lblSaturation
        '
        Me.lblSaturation.AutoSize = True
        Me.lblSaturation.Location = New System.Drawing.Point(12, 88)
        Me.lblSaturation.Name = "lblSaturation"
        Me.lblSaturation.TabIndex = 11
        Me.lblSaturation.Text = "彩度（%）"
        '
        'nudSaturation
        '
        Me.nudSaturation.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.nudSaturation.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudSaturation.Location = New System.Drawing.Point(200, 85)
        Me.nudSaturation.Name = "nudSaturation"
        Me.nudSaturation.Size = New System.Drawing.Size(80, 24)
        Me.nudSaturation.TabIndex = 12
        '
        'lblHueBorder
        '
        Me.lblHueBorder.AutoSize = True
        Me.lblHueBorder.Location = New System.Drawing.Point(12, 118)
        Me.lblHueBorder.Name = "lblHueBorder"
        Me.lblHueBorder.TabIndex = 13
        Me.lblHueBorder.Text = "色相の境界シフト"
        '
        'nudHueBorder
        '
        Me.nudHueBorder.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.nudHueBorder.Location = New System.Drawing.Point(200, 115)
        Me.nudHueBorder.Name = "nudHueBorder"
        Me.nudHueBorder.Size = New System.Drawing.Size(80, 24)
        Me.nudHueBorder.TabIndex = 14
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(508, 266)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 30)
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(599, 266)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 30)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmColorMapping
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
        Me.ClientSize = New System.Drawing.Size(696, 308)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.grpMap)
        Me.Controls.Add(Me.grpBlend)
        Me.Controls.Add(Me.picPreview)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmColorMapping"
        Me.Text = "カラーマッピング"
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHaBlend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOIIIBlend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudSaturation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudHueBorder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBlend.ResumeLayout(False)
        Me.grpBlend.PerformLayout()
        Me.grpMap.ResumeLayout(False)
        Me.grpMap.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents picPreview As PictureBox
    Friend WithEvents grpBlend As GroupBox
    Friend WithEvents lblHaBlend As Label
    Friend WithEvents nudHaBlend As NumericUpDown
    Friend WithEvents lblOIIIBlend As Label
    Friend WithEvents nudOIIIBlend As NumericUpDown
    Friend WithEvents grpMap As GroupBox
    Friend WithEvents lblMapType As Label
    Friend WithEvents cboMapType As ComboBox
    Friend WithEvents lblOpacity As Label
    Friend WithEvents nudOpacity As NumericUpDown
    Friend WithEvents lblSaturation As Label
    Friend WithEvents nudSaturation As NumericUpDown
    Friend WithEvents lblHueBorder As Label
    Friend WithEvents nudHueBorder As NumericUpDown
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
