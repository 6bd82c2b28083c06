<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFitToReferenceTone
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
        Me.lblReference = New System.Windows.Forms.Label()
        Me.cboReference = New System.Windows.Forms.ComboBox()
        Me.txtReferenceFile = New System.Windows.Forms.TextBox()
        Me.btnBrowse = New System.Windows.Forms.Button()
        Me.lblTarget = New System.Windows.Forms.Label()
        Me.cboTarget = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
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
        'lblReference
        '
        Me.lblReference.AutoSize = True
        Me.lblReference.Location = New System.Drawing.Point(328, 18)
        Me.lblReference.Name = "lblReference"
        Me.lblReference.Text = "参考画像"
        Me.lblReference.TabIndex = 1
        '
        'cboReference
        '
        Me.cboReference.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReference.Items.AddRange(New Object() {"元画像", "作業画像", "最終画像", "ファイル"})
        Me.cboReference.Location = New System.Drawing.Point(410, 14)
        Me.cboReference.Name = "cboReference"
        Me.cboReference.Size = New System.Drawing.Size(120, 23)
        Me.cboReference.TabIndex = 2
        '
        'txtReferenceFile
        '
        Me.txtReferenceFile.Enabled = False
        Me.txtReferenceFile.Location = New System.Drawing.Point(328, 48)
        Me.txtReferenceFile.Name = "txtReferenceFile"
        Me.txtReferenceFile.Size = New System.Drawing.Size(210, 23)
        Me.txtReferenceFile.TabIndex = 3
        '
        'btnBrowse
        '
        Me.btnBrowse.Enabled = False
        Me.btnBrowse.Location = New System.Drawing.Point(544, 46)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(36, 27)
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.TabIndex = 4
        '
        'lblTarget
        '
        Me.lblTarget.AutoSize = True
        Me.lblTarget.Location = New System.Drawing.Point(328, 92)
        Me.lblTarget.Name = "lblTarget"
        Me.lblTarget.Text = "出力先"
        Me.lblTarget.TabIndex = 5
        '
        'cboTarget
        '
        Me.cboTarget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTarget.Items.AddRange(New Object() {"元画像", "作業画像", "最終画像"})
        Me.cboTarget.Location = New System.Drawing.Point(410, 88)
        Me.cboTarget.Name = "cboTarget"
        Me.cboTarget.Size = New System.Drawing.Size(120, 23)
        Me.cboTarget.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(412, 282)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 30)
        Me.btnOK.Text = "OK"
        Me.btnOK.TabIndex = 7
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(500, 282)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 30)
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.TabIndex = 8
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "画像ファイル|*.tif;*.tiff;*.fit;*.fits;*.fts;*.jpg;*.png|すべてのファイル|*.*"
        '
        'frmFitToReferenceTone
        '
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(592, 324)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblReference)
        Me.Controls.Add(Me.cboReference)
        Me.Controls.Add(Me.txtReferenceFile)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.lblTarget)
        Me.Controls.Add(Me.cboTarget)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFitToReferenceTone"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "参考画像にトーンを合わせる"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblReference As System.Windows.Forms.Label
    Friend WithEvents cboReference As System.Windows.Forms.ComboBox
    Friend WithEvents txtReferenceFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents lblTarget As System.Windows.Forms.Label
    Friend WithEvents cboTarget As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
End Class
