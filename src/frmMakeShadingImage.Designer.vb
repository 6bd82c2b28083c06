<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMakeShadingImage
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
        Me.lblDivNum = New System.Windows.Forms.Label()
        Me.nudDivNum = New System.Windows.Forms.NumericUpDown()
        Me.lblMethod = New System.Windows.Forms.Label()
        Me.cboMethod = New System.Windows.Forms.ComboBox()
        Me.chkExcludeStars = New System.Windows.Forms.CheckBox()
        Me.radShadingOnly = New System.Windows.Forms.RadioButton()
        Me.radCorrect = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDivNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Black
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(300, 300)
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.TabIndex = 0
        '
        'lblDivNum
        '
        Me.lblDivNum.AutoSize = True
        Me.lblDivNum.Location = New System.Drawing.Point(328, 18)
        Me.lblDivNum.Name = "lblDivNum"
        Me.lblDivNum.Text = "分割数"
        Me.lblDivNum.TabIndex = 1
        '
        'nudDivNum
        '
        Me.nudDivNum.Location = New System.Drawing.Point(440, 14)
        Me.nudDivNum.Name = "nudDivNum"
        Me.nudDivNum.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.nudDivNum.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.nudDivNum.Size = New System.Drawing.Size(70, 23)
        Me.nudDivNum.Value = New Decimal(New Integer() {16, 0, 0, 0})
        Me.nudDivNum.TabIndex = 2
        '
        'lblMethod
        '
        Me.lblMethod.AutoSize = True
        Me.lblMethod.Location = New System.Drawing.Point(328, 52)
        Me.lblMethod.Name = "lblMethod"
        Me.lblMethod.Text = "近似方法"
        Me.lblMethod.TabIndex = 3
        '
        'cboMethod
        '
        Me.cboMethod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMethod.Items.AddRange(New Object() {"多項式(2次)", "多項式(3次)", "スプライン"})
        Me.cboMethod.Location = New System.Drawing.Point(440, 48)
        Me.cboMethod.Name = "cboMethod"
        Me.cboMethod.Size = New System.Drawing.Size(130, 23)
        Me.cboMethod.TabIndex = 4
        '
        'chkExcludeStars
        '
        Me.chkExcludeStars.AutoSize = True
        Me.chkExcludeStars.Checked = True
        Me.chkExcludeStars.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExcludeStars.Location = New System.Drawing.Point(328, 86)
        Me.chkExcludeStars.Name = "chkExcludeStars"
        Me.chkExcludeStars.Text = "星マスク部分を除外"
        Me.chkExcludeStars.TabIndex = 5
        '
        'radShadingOnly
        '
        Me.radShadingOnly.AutoSize = True
        Me.radShadingOnly.Checked = True
        Me.radShadingOnly.Location = New System.Drawing.Point(328, 130)
        Me.radShadingOnly.Name = "radShadingOnly"
        Me.radShadingOnly.Text = "シェーディング画像のみ生成"
        Me.radShadingOnly.TabIndex = 6
        '
        'radCorrect
        '
        Me.radCorrect.AutoSize = True
        Me.radCorrect.Location = New System.Drawing.Point(328, 158)
        Me.radCorrect.Name = "radCorrect"
        Me.radCorrect.Text = "生成して補正する"
        Me.radCorrect.TabIndex = 7
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(410, 282)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 30)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 8
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(498, 282)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 30)
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.TabIndex = 9
        '
        'frmMakeShadingImage
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(590, 324)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblDivNum)
        Me.Controls.Add(Me.nudDivNum)
        Me.Controls.Add(Me.lblMethod)
        Me.Controls.Add(Me.cboMethod)
        Me.Controls.Add(Me.chkExcludeStars)
        Me.Controls.Add(Me.radShadingOnly)
        Me.Controls.Add(Me.radCorrect)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMakeShadingImage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "シェーディング画像生成"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDivNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblDivNum As System.Windows.Forms.Label
    Friend WithEvents nudDivNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMethod As System.Windows.Forms.Label
    Friend WithEvents cboMethod As System.Windows.Forms.ComboBox
    Friend WithEvents chkExcludeStars As System.Windows.Forms.CheckBox
    Friend WithEvents radShadingOnly As System.Windows.Forms.RadioButton
    Friend WithEvents radCorrect As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
