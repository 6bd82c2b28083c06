<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Slider
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.picTrack = New System.Windows.Forms.PictureBox()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.btnDown = New FlatAide.CursorButton()
        Me.btnUp = New FlatAide.CursorButton()
        Me.btnDefault = New System.Windows.Forms.Button()
        CType(Me.picTrack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picTrack
        '
        Me.picTrack.Location = New System.Drawing.Point(0, 0)
        Me.picTrack.Name = "picTrack"
        Me.picTrack.Size = New System.Drawing.Size(120, 30)
        Me.picTrack.TabIndex = 0
        Me.picTrack.TabStop = False
        '
        'txtNumber
        '
        Me.txtNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.txtNumber.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumber.ForeColor = System.Drawing.Color.White
        Me.txtNumber.Location = New System.Drawing.Point(120, 4)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(30, 19)
        Me.txtNumber.TabIndex = 1
        Me.txtNumber.Text = "0"
        Me.txtNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnDown
        '
        Me.btnDown.Direction = FlatAide.eDirection.Left
        Me.btnDown.Location = New System.Drawing.Point(150, 4)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(15, 20)
        Me.btnDown.TabIndex = 2
        '
        'btnUp
        '
        Me.btnUp.Direction = FlatAide.eDirection.Right
        Me.btnUp.Location = New System.Drawing.Point(165, 4)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(15, 20)
        Me.btnUp.TabIndex = 3
        '
        'btnDefault
        '
        Me.btnDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDefault.Location = New System.Drawing.Point(180, 4)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(20, 20)
        Me.btnDefault.TabIndex = 4
        Me.btnDefault.TabStop = False
        Me.btnDefault.Text = "初"
        '
        'Slider
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Controls.Add(Me.btnDefault)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.txtNumber)
        Me.Controls.Add(Me.picTrack)
        Me.Name = "Slider"
        Me.Size = New System.Drawing.Size(200, 30)
        CType(Me.picTrack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents picTrack As System.Windows.Forms.PictureBox
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents btnDown As FlatAide.CursorButton
    Friend WithEvents btnUp As FlatAide.CursorButton
    Friend WithEvents btnDefault As System.Windows.Forms.Button

End Class
