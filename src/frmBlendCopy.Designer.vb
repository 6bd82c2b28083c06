<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBlendCopy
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBlendCopy))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ImageBox1 = New FlatAide.ImageBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ntxBlendRatio = New FlatAide.NumericTextBox()
        Me.ntxSrc = New FlatAide.NumericTextBox()
        Me.radRatio2 = New System.Windows.Forms.RadioButton()
        Me.ntxDst = New FlatAide.NumericTextBox()
        Me.radRatio1 = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.radSub2 = New System.Windows.Forms.RadioButton()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.radDarker = New System.Windows.Forms.RadioButton()
        Me.radBrighter = New System.Windows.Forms.RadioButton()
        Me.radSub = New System.Windows.Forms.RadioButton()
        Me.radAdd = New System.Windows.Forms.RadioButton()
        Me.radNormal = New System.Windows.Forms.RadioButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ImageBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.radSub2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnOK)
        Me.SplitContainer1.Panel2.Controls.Add(Me.radDarker)
        Me.SplitContainer1.Panel2.Controls.Add(Me.radBrighter)
        Me.SplitContainer1.Panel2.Controls.Add(Me.radSub)
        Me.SplitContainer1.Panel2.Controls.Add(Me.radAdd)
        Me.SplitContainer1.Panel2.Controls.Add(Me.radNormal)
        Me.SplitContainer1.Size = New System.Drawing.Size(812, 476)
        Me.SplitContainer1.SplitterDistance = 596
        Me.SplitContainer1.TabIndex = 0
        '
        'ImageBox1
        '
        Me.ImageBox1.Cursor = System.Windows.Forms.Cursors.Cross
        Me.ImageBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageBox1.HilightWarning = False
        Me.ImageBox1.ImageMargin = 3
        Me.ImageBox1.Location = New System.Drawing.Point(0, 0)
        Me.ImageBox1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ImageBox1.MouseMode = FlatAide.eImageBoxMouseMode.RectangleMode
        Me.ImageBox1.Name = "ImageBox1"
        Me.ImageBox1.OriginalTiff = Nothing
        Me.ImageBox1.Size = New System.Drawing.Size(596, 476)
        Me.ImageBox1.TabIndex = 0
        Me.ImageBox1.Tiff = Nothing
        Me.ImageBox1.ZoomWindowAlignment = FlatAide.eZoomWindowAlignment.None
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.ntxBlendRatio)
        Me.Panel1.Controls.Add(Me.ntxSrc)
        Me.Panel1.Controls.Add(Me.radRatio2)
        Me.Panel1.Controls.Add(Me.ntxDst)
        Me.Panel1.Controls.Add(Me.radRatio1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(18, 182)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(182, 132)
        Me.Panel1.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(123, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(19, 17)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "%"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(100, 98)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(13, 17)
        Me.Label5.TabIndex = 17
        Me.Label5.Text = ":"
        '
        'ntxBlendRatio
        '
        Me.ntxBlendRatio.IncrementStep = 1
        Me.ntxBlendRatio.Location = New System.Drawing.Point(90, 13)
        Me.ntxBlendRatio.Margin = New System.Windows.Forms.Padding(3, 11, 3, 11)
        Me.ntxBlendRatio.Max = 10000
        Me.ntxBlendRatio.Min = 0
        Me.ntxBlendRatio.Name = "ntxBlendRatio"
        Me.ntxBlendRatio.Size = New System.Drawing.Size(34, 21)
        Me.ntxBlendRatio.TabIndex = 7
        Me.ntxBlendRatio.Value = 100
        '
        'ntxSrc
        '
        Me.ntxSrc.IncrementStep = 1
        Me.ntxSrc.Location = New System.Drawing.Point(46, 98)
        Me.ntxSrc.Margin = New System.Windows.Forms.Padding(3, 8, 3, 8)
        Me.ntxSrc.Max = 10000
        Me.ntxSrc.Min = 0
        Me.ntxSrc.Name = "ntxSrc"
        Me.ntxSrc.Size = New System.Drawing.Size(48, 28)
        Me.ntxSrc.TabIndex = 9
        Me.ntxSrc.Value = 100
        '
        'radRatio2
        '
        Me.radRatio2.AutoSize = True
        Me.radRatio2.ForeColor = System.Drawing.Color.White
        Me.radRatio2.Location = New System.Drawing.Point(25, 53)
        Me.radRatio2.Name = "radRatio2"
        Me.radRatio2.Size = New System.Drawing.Size(81, 21)
        Me.radRatio2.TabIndex = 8
        Me.radRatio2.Text = "適用枚数比"
        Me.radRatio2.UseVisualStyleBackColor = True
        '
        'ntxDst
        '
        Me.ntxDst.IncrementStep = 1
        Me.ntxDst.Location = New System.Drawing.Point(126, 98)
        Me.ntxDst.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.ntxDst.Max = 10000
        Me.ntxDst.Min = 0
        Me.ntxDst.Name = "ntxDst"
        Me.ntxDst.Size = New System.Drawing.Size(44, 28)
        Me.ntxDst.TabIndex = 10
        Me.ntxDst.Value = 0
        '
        'radRatio1
        '
        Me.radRatio1.AutoSize = True
        Me.radRatio1.Checked = True
        Me.radRatio1.ForeColor = System.Drawing.Color.White
        Me.radRatio1.Location = New System.Drawing.Point(25, 13)
        Me.radRatio1.Name = "radRatio1"
        Me.radRatio1.Size = New System.Drawing.Size(59, 21)
        Me.radRatio1.TabIndex = 6
        Me.radRatio1.TabStop = True
        Me.radRatio1.Text = "適用率"
        Me.radRatio1.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(123, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(52, 17)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "コピー先"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(43, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(52, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "コピー元"
        '
        'radSub2
        '
        Me.radSub2.AutoSize = True
        Me.radSub2.ForeColor = System.Drawing.Color.White
        Me.radSub2.Location = New System.Drawing.Point(18, 93)
        Me.radSub2.Name = "radSub2"
        Me.radSub2.Size = New System.Drawing.Size(114, 21)
        Me.radSub2.TabIndex = 3
        Me.radSub2.Text = "コピー元から減算"
        Me.radSub2.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(89, 403)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 33)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(89, 353)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 33)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'radDarker
        '
        Me.radDarker.AutoSize = True
        Me.radDarker.ForeColor = System.Drawing.Color.White
        Me.radDarker.Location = New System.Drawing.Point(18, 145)
        Me.radDarker.Name = "radDarker"
        Me.radDarker.Size = New System.Drawing.Size(59, 21)
        Me.radDarker.TabIndex = 5
        Me.radDarker.Text = "比較暗"
        Me.radDarker.UseVisualStyleBackColor = True
        '
        'radBrighter
        '
        Me.radBrighter.AutoSize = True
        Me.radBrighter.ForeColor = System.Drawing.Color.White
        Me.radBrighter.Location = New System.Drawing.Point(18, 120)
        Me.radBrighter.Name = "radBrighter"
        Me.radBrighter.Size = New System.Drawing.Size(59, 21)
        Me.radBrighter.TabIndex = 4
        Me.radBrighter.Text = "比較明"
        Me.radBrighter.UseVisualStyleBackColor = True
        '
        'radSub
        '
        Me.radSub.AutoSize = True
        Me.radSub.ForeColor = System.Drawing.Color.White
        Me.radSub.Location = New System.Drawing.Point(18, 66)
        Me.radSub.Name = "radSub"
        Me.radSub.Size = New System.Drawing.Size(114, 21)
        Me.radSub.TabIndex = 2
        Me.radSub.Text = "コピー先から減算"
        Me.radSub.UseVisualStyleBackColor = True
        '
        'radAdd
        '
        Me.radAdd.AutoSize = True
        Me.radAdd.ForeColor = System.Drawing.Color.White
        Me.radAdd.Location = New System.Drawing.Point(18, 39)
        Me.radAdd.Name = "radAdd"
        Me.radAdd.Size = New System.Drawing.Size(48, 21)
        Me.radAdd.TabIndex = 1
        Me.radAdd.Text = "加算"
        Me.radAdd.UseVisualStyleBackColor = True
        '
        'radNormal
        '
        Me.radNormal.AutoSize = True
        Me.radNormal.Checked = True
        Me.radNormal.ForeColor = System.Drawing.Color.White
        Me.radNormal.Location = New System.Drawing.Point(18, 12)
        Me.radNormal.Name = "radNormal"
        Me.radNormal.Size = New System.Drawing.Size(48, 21)
        Me.radNormal.TabIndex = 0
        Me.radNormal.TabStop = True
        Me.radNormal.Text = "通常"
        Me.radNormal.UseVisualStyleBackColor = True
        '
        'frmBlendCopy
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(812, 476)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmBlendCopy"
        Me.Text = "コピー"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ImageBox1 As ImageBox
    Friend WithEvents radDarker As System.Windows.Forms.RadioButton
    Friend WithEvents radBrighter As System.Windows.Forms.RadioButton
    Friend WithEvents radSub As System.Windows.Forms.RadioButton
    Friend WithEvents radAdd As System.Windows.Forms.RadioButton
    Friend WithEvents radNormal As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents radSub2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ntxSrc As NumericTextBox
    Friend WithEvents ntxDst As NumericTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ntxBlendRatio As NumericTextBox
    Friend WithEvents radRatio2 As System.Windows.Forms.RadioButton
    Friend WithEvents radRatio1 As System.Windows.Forms.RadioButton
End Class
