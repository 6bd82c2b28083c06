<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMultiSave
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
        Me.lblFolder = New System.Windows.Forms.Label()
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.btnFolder = New System.Windows.Forms.Button()
        Me.lblBaseName = New System.Windows.Forms.Label()
        Me.txtBaseName = New System.Windows.Forms.TextBox()
        Me.cboFormat = New System.Windows.Forms.ComboBox()
        Me.grpRGB = New System.Windows.Forms.GroupBox()
        Me.lblSuffixR = New System.Windows.Forms.Label()
        Me.txtSuffixR = New System.Windows.Forms.TextBox()
        Me.lblSuffixG = New System.Windows.Forms.Label()
        Me.txtSuffixG = New System.Windows.Forms.TextBox()
        Me.lblSuffixB = New System.Windows.Forms.Label()
        Me.txtSuffixB = New System.Windows.Forms.TextBox()
        Me.grpDivide = New System.Windows.Forms.GroupBox()
        Me.lblDivX = New System.Windows.Forms.Label()
        Me.nudDivX = New System.Windows.Forms.NumericUpDown()
        Me.lblDivY = New System.Windows.Forms.Label()
        Me.nudDivY = New System.Windows.Forms.NumericUpDown()
        Me.chk48bit = New System.Windows.Forms.CheckBox()
        Me.lstNames = New System.Windows.Forms.ListBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.nudDivX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDivY, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRGB.SuspendLayout()
        Me.grpDivide.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFolder
        '
        Me.lblFolder.AutoSize = True
        Me.lblFolder.Location = New System.Drawing.Point(12, 15)
        Me.lblFolder.Name = "lblFolder"
        Me.lblFolder.TabIndex = 0
        Me.lblFolder.Text = "保存フォルダ"
        '
        'txtFolder
        '
        Me.txtFolder.Location = New System.Drawing.Point(100, 12)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(372, 24)
        Me.txtFolder.TabIndex = 1
        '
        'btnFolder
        '
        Me.btnFolder.Location = New System.Drawing.Point(478, 11)
        Me.btnFolder.Name = "btnFolder"
        Me.btnFolder.Size = New System.Drawing.Size(40, 26)
        Me.btnFolder.TabIndex = 2
        Me.btnFolder.Text = "..."
        Me.btnFolder.UseVisualStyleBackColor = True
        '
        'lblBaseName
        '
        Me.lblBaseName.AutoSize = True
        Me.lblBaseName.Location = New System.Drawing.Point(12, 48)
        Me.lblBaseName.Name = "lblBaseName"
        Me.lblBaseName.TabIndex = 3
        Me.lblBaseName.Text = "ファイル名"
        '
        'txtBaseName
        '
        Me.txtBaseName.Location = New System.Drawing.Point(100, 45)
        Me.txtBaseName.Name = "txtBaseName"
        Me.txtBaseName.Size = New System.Drawing.Size(250, 24)
        Me.txtBaseName.TabIndex = 4
        '
        'cboFormat
        '
        Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormat.FormattingEnabled = True
        Me.cboFormat.Items.AddRange(New Object() {".tif", ".fits"})
        Me.cboFormat.Location = New System.Drawing.Point(356, 45)
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(80, 25)
        Me.cboFormat.TabIndex = 5
        '
        'grpRGB
        '
        Me.grpRGB.Controls.Add(Me.lblSuffixR)
        Me.grpRGB.Controls.Add(Me.txtSuffixR)
        Me.grpRGB.Controls.Add(Me.lblSuffixG)
        Me.grpRGB.Controls.Add(Me.txtSuffixG)
        Me.grpRGB.Controls.Add(Me.lblSuffixB)
        Me.grpRGB.Controls.Add(Me.txtSuffixB)
        Me.grpRGB.Location = New System.Drawing.Point(12, 78)
        Me.grpRGB.Name = "grpRGB"
        Me.grpRGB.Size = New System.Drawing.Size(506, 62)
        Me.grpRGB.TabIndex = 6
        Me.grpRGB.Text = "チャンネルごとのファイル名の末尾"
        '
        'lblSuffixR
        '
        Me.lblSuffixR.AutoSize = True
        Me.lblSuffixR.Location = New System.Drawing.Point(12, 28)
        Me.lblSuffixR.Name = "lblSuffixR"
        Me.lblSuffixR.TabIndex = 7
        Me.lblSuffixR.Text = "R"
        '
        'txtSuffixR
        '
        Me.txtSuffixR.Location = New System.Drawing.Point(32, 25)
        Me.txtSuffixR.Name = "txtSuffixR"
        Me.txtSuffixR.Size = New System.Drawing.Size(120, 24)
        Me.txtSuffixR.TabIndex = 8
        Me.txtSuffixR.Text = "_R"
        '
        'lblSuffixG
        '
        Me.lblSuffixG.AutoSize = True
        Me.lblSuffixG.Location = New System.Drawing.Point(172, 28)
        Me.lblSuffixG.Name = "lblSuffixG"
        Me.lblSuffixG.TabIndex = 9
        Me.lblSuffixG.Text = "G"
        '
        'txtSuffixG
        '
        Me.txtSuffixG.Location = New System.Drawing.Point(192, 25)
        Me.txtSuffixG.Name = "txtSuffixG"
        Me.txtSuffixG.Size = New System.Drawing.Size(120, 24)
        Me.txtSuffixG.TabIndex = 10
        Me.txtSuffixG.Text = "_G"
        '
        'lblSuffixB
        '
        Me.lblSuffixB.AutoSize = True
        Me.lblSuffixB.Location = New System.Drawing.Point(332, 28)
        Me.lblSuffixB.Name = "lblSuffixB"
        Me.lblSuffixB.TabIndex = 11
        Me.lblSuffixB.Text = "B"
        '
        'txtSuffixB
        '
        Me.txtSuffixB.Location = New System.Drawing.Point(352, 25)
        Me.txtSuffixB.Name = "txtSuffixB"
        Me.txtSuffixB.Size = New System.Drawing.Size(120, 24)
        Me.txtSuffixB.TabIndex = 12
        Me.txtSuffixB.Text = "_B"
        '
        'grpDivide
        '
        Me.grpDivide.Controls.Add(Me.lblDivX)
        Me.grpDivide.Controls.Add(Me.nudDivX)
        Me.grpDivide.Controls.Add(Me.lblDivY)
        Me.grpDivide.Controls.Add(Me.nudDivY)
        Me.grpDivide.Location = New System.Drawing.Point(12, 78)
        Me.grpDivide.Name = "grpDivide"
        Me.grpDivide.Size = New System.Drawing.Size(506, 62)
        Me.grpDivide.TabIndex = 13
        Me.grpDivide.Text = "分割数"
        '
        'lblDivX
        '
        Me.lblDivX.AutoSize = True
        Me.lblDivX.Location = New System.Drawing.Point(12, 28)
        Me.lblDivX.Name = "lblDivX"
        Me.lblDivX.TabIndex = 14
        Me.lblDivX.Text = "横"
        '
        'nudDivX
        '
        Me.nudDivX.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDivX.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.nudDivX.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudDivX.Location = New System.Drawing.Point(40, 25)
        Me.nudDivX.Name = "nudDivX"
        Me.nudDivX.Size = New System.Drawing.Size(70, 24)
        Me.nudDivX.TabIndex = 15
        '
        'lblDivY
        '
        Me.lblDivY.AutoSize = True
        Me.lblDivY.Location = New System.Drawing.Point(140, 28)
        Me.lblDivY.Name = "lblDivY"
        Me.lblDivY.TabIndex = 16
        Me.lblDivY.Text = "縦"
        '
        'nudDivY
        '
        Me.nudDivY.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDivY.Maximum = New Decimal(New Integer() {32, 0, 0, 0})
        Me.nudDivY.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudDivY.Location = New System.Drawing.Point(168, 25)
        Me.nudDivY.Name = "nudDivY"
        Me.nudDivY.Size = New System.Drawing.Size(70, 24)
        Me.nudDivY.TabIndex = 17
        '
        'chk48bit
        '
        Me.chk48bit.AutoSize = True
        Me.chk48bit.Visible = False
        Me.chk48bit.Location = New System.Drawing.Point(12, 148)
        Me.chk48bit.Name = "chk48bit"
        Me.chk48bit.TabIndex = 18
        Me.chk48bit.Text = "RGB（48bit）で保存"
        Me.chk48bit.UseVisualStyleBackColor = True
        '
        'lstNames
        '
        Me.lstNames.FormattingEnabled = True
        Me.lstNames.HorizontalScrollbar = True
        Me.lstNames.ItemHeight = 17
        Me.lstNames.Location = New System.Drawing.Point(12, 176)
        Me.lstNames.Name = "lstNames"
        Me.lstNames.Size = New System.Drawing.Size(506, 124)
        Me.lstNames.TabIndex = 19
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(342, 312)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 30)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(433, 312)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 30)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmMultiSave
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
        Me.ClientSize = New System.Drawing.Size(530, 354)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lstNames)
        Me.Controls.Add(Me.chk48bit)
        Me.Controls.Add(Me.grpDivide)
        Me.Controls.Add(Me.grpRGB)
        Me.Controls.Add(Me.cboFormat)
        Me.Controls.Add(Me.txtBaseName)
        Me.Controls.Add(Me.lblBaseName)
        Me.Controls.Add(Me.btnFolder)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.lblFolder)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmMultiSave"
        Me.Text = "一括保存"
        CType(Me.nudDivX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDivY, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRGB.ResumeLayout(False)
        Me.grpRGB.PerformLayout()
        Me.grpDivide.ResumeLayout(False)
        Me.grpDivide.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblFolder As Label
    Friend WithEvents txtFolder As TextBox
    Friend WithEvents btnFolder As Button
    Friend WithEvents lblBaseName As Label
    Friend WithEvents txtBaseName As TextBox
    Friend WithEvents cboFormat As ComboBox
    Friend WithEvents grpRGB As GroupBox
    Friend WithEvents lblSuffixR As Label
    Friend WithEvents txtSuffixR As TextBox
    Friend WithEvents lblSuffixG As Label
    Friend WithEvents txtSuffixG As TextBox
    Friend WithEvents lblSuffixB As Label
    Friend WithEvents txtSuffixB As TextBox
    Friend WithEvents grpDivide As GroupBox
    Friend WithEvents lblDivX As Label
    Friend WithEvents nudDivX As NumericUpDown
    Friend WithEvents lblDivY As Label
    Friend WithEvents nudDivY As NumericUpDown
    Friend WithEvents chk48bit As CheckBox
    Friend WithEvents lstNames As ListBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
