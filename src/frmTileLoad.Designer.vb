<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTileLoad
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
        Me.lblMosX = New System.Windows.Forms.Label()
        Me.nudMosX = New System.Windows.Forms.NumericUpDown()
        Me.lblMosY = New System.Windows.Forms.Label()
        Me.nudMosY = New System.Windows.Forms.NumericUpDown()
        Me.lblHint = New System.Windows.Forms.Label()
        Me.dgvFiles = New System.Windows.Forms.DataGridView()
        Me.lblRotation = New System.Windows.Forms.Label()
        Me.cboRotation = New System.Windows.Forms.ComboBox()
        Me.lblFitsNormalize = New System.Windows.Forms.Label()
        Me.cboFitsNormalize = New System.Windows.Forms.ComboBox()
        Me.lblMosaicFileName = New System.Windows.Forms.Label()
        Me.txtMosaicFileName = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.nudMosX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMosY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMosX
        '
        Me.lblMosX.AutoSize = True
        Me.lblMosX.Location = New System.Drawing.Point(12, 15)
        Me.lblMosX.Name = "lblMosX"
        Me.lblMosX.TabIndex = 0
        Me.lblMosX.Text = "連結数　横"
        '
        'nudMosX
        '
        Me.nudMosX.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMosX.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.nudMosX.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.nudMosX.Location = New System.Drawing.Point(90, 12)
        Me.nudMosX.Name = "nudMosX"
        Me.nudMosX.Size = New System.Drawing.Size(60, 24)
        Me.nudMosX.TabIndex = 1
        '
        'lblMosY
        '
        Me.lblMosY.AutoSize = True
        Me.lblMosY.Location = New System.Drawing.Point(165, 15)
        Me.lblMosY.Name = "lblMosY"
        Me.lblMosY.TabIndex = 2
        Me.lblMosY.Text = "縦"
        '
        'nudMosY
        '
        Me.nudMosY.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMosY.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.nudMosY.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMosY.Location = New System.Drawing.Point(190, 12)
        Me.nudMosY.Name = "nudMosY"
        Me.nudMosY.Size = New System.Drawing.Size(60, 24)
        Me.nudMosY.TabIndex = 3
        '
        'lblHint
        '
        Me.lblHint.AutoSize = True
        Me.lblHint.Location = New System.Drawing.Point(265, 15)
        Me.lblHint.Name = "lblHint"
        Me.lblHint.TabIndex = 4
        Me.lblHint.Text = "ファイルをセルへドロップ、またはダブルクリックで選択（Deleteで消去）"
        '
        'dgvFiles
        '
        Me.dgvFiles.AllowDrop = True
        Me.dgvFiles.AllowUserToAddRows = False
        Me.dgvFiles.AllowUserToDeleteRows = False
        Me.dgvFiles.AllowUserToResizeRows = False
        Me.dgvFiles.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFiles.RowHeadersWidth = 50
        Me.dgvFiles.RowTemplate.Height = 40
        Me.dgvFiles.Location = New System.Drawing.Point(12, 45)
        Me.dgvFiles.Name = "dgvFiles"
        Me.dgvFiles.Size = New System.Drawing.Size(660, 220)
        Me.dgvFiles.TabIndex = 5
        '
        'lblRotation
        '
        Me.lblRotation.AutoSize = True
        Me.lblRotation.Location = New System.Drawing.Point(12, 282)
        Me.lblRotation.Name = "lblRotation"
        Me.lblRotation.TabIndex = 6
        Me.lblRotation.Text = "各画像の回転"
        '
        'cboRotation
        '
        Me.cboRotation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRotation.FormattingEnabled = True
        Me.cboRotation.Items.AddRange(New Object() {"0", "90", "180", "270"})
        Me.cboRotation.Location = New System.Drawing.Point(130, 279)
        Me.cboRotation.Name = "cboRotation"
        Me.cboRotation.Size = New System.Drawing.Size(80, 25)
        Me.cboRotation.TabIndex = 7
        '
        'lblFitsNormalize
        '
        Me.lblFitsNormalize.AutoSize = True
        Me.lblFitsNormalize.Location = New System.Drawing.Point(230, 282)
        Me.lblFitsNormalize.Name = "lblFitsNormalize"
        Me.lblFitsNormalize.TabIndex = 8
        Me.lblFitsNormalize.Text = "FITSのベースレベル"
        '
        'cboFitsNormalize
        '
        Me.cboFitsNormalize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFitsNormalize.FormattingEnabled = True
        Me.cboFitsNormalize.Items.AddRange(New Object() {"自動調整しない", "画像ごとに自動調整", "平均値で揃える"})
        Me.cboFitsNormalize.Location = New System.Drawing.Point(370, 279)
        Me.cboFitsNormalize.Name = "cboFitsNormalize"
        Me.cboFitsNormalize.Size = New System.Drawing.Size(200, 25)
        Me.cboFitsNormalize.TabIndex = 9
        '
        'lblMosaicFileName
        '
        Me.lblMosaicFileName.AutoSize = True
        Me.lblMosaicFileName.Location = New System.Drawing.Point(12, 318)
        Me.lblMosaicFileName.Name = "lblMosaicFileName"
        Me.lblMosaicFileName.TabIndex = 10
        Me.lblMosaicFileName.Text = "連結画像の名前"
        '
        'txtMosaicFileName
        '
        Me.txtMosaicFileName.Location = New System.Drawing.Point(130, 315)
        Me.txtMosaicFileName.Name = "txtMosaicFileName"
        Me.txtMosaicFileName.Size = New System.Drawing.Size(542, 24)
        Me.txtMosaicFileName.TabIndex = 11
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(496, 352)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 30)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(587, 352)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 30)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmTileLoad
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(684, 394)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtMosaicFileName)
        Me.Controls.Add(Me.lblMosaicFileName)
        Me.Controls.Add(Me.cboFitsNormalize)
        Me.Controls.Add(Me.lblFitsNormalize)
        Me.Controls.Add(Me.cboRotation)
        Me.Controls.Add(Me.lblRotation)
        Me.Controls.Add(Me.dgvFiles)
        Me.Controls.Add(Me.lblHint)
        Me.Controls.Add(Me.nudMosY)
        Me.Controls.Add(Me.lblMosY)
        Me.Controls.Add(Me.nudMosX)
        Me.Controls.Add(Me.lblMosX)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "frmTileLoad"
        Me.Text = "画像を連結して読み込み"
        CType(Me.nudMosX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMosY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblMosX As Label
    Friend WithEvents nudMosX As NumericUpDown
    Friend WithEvents lblMosY As Label
    Friend WithEvents nudMosY As NumericUpDown
    Friend WithEvents lblHint As Label
    Friend WithEvents dgvFiles As DataGridView
    Friend WithEvents lblRotation As Label
    Friend WithEvents cboRotation As ComboBox
    Friend WithEvents lblFitsNormalize As Label
    Friend WithEvents cboFitsNormalize As ComboBox
    Friend WithEvents lblMosaicFileName As Label
    Friend WithEvents txtMosaicFileName As TextBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
