<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MyButton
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

    ' メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    ' Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MyButton))
        Me.picButton = New System.Windows.Forms.PictureBox()
        Me.picUnchecked = New System.Windows.Forms.PictureBox()
        Me.picUncheckedOnMouse = New System.Windows.Forms.PictureBox()
        Me.picChecked = New System.Windows.Forms.PictureBox()
        Me.picCheckedOnMouse = New System.Windows.Forms.PictureBox()
        Me.picDisabled = New System.Windows.Forms.PictureBox()
        Me.picImage = New System.Windows.Forms.PictureBox()
        CType(Me.picButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUncheckedOnMouse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCheckedOnMouse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picDisabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picButton
        '
        Me.picButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.picButton.Image = CType(resources.GetObject("picButton.Image"), System.Drawing.Image)
        Me.picButton.Location = New System.Drawing.Point(0, 0)
        Me.picButton.Margin = New System.Windows.Forms.Padding(0)
        Me.picButton.Name = "picButton"
        Me.picButton.Size = New System.Drawing.Size(33, 26)
        Me.picButton.TabIndex = 0
        Me.picButton.TabStop = False
        '
        'picUnchecked
        '
        Me.picUnchecked.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.picUnchecked.Image = CType(resources.GetObject("picUnchecked.Image"), System.Drawing.Image)
        Me.picUnchecked.InitialImage = Nothing
        Me.picUnchecked.Location = New System.Drawing.Point(59, 11)
        Me.picUnchecked.Margin = New System.Windows.Forms.Padding(0)
        Me.picUnchecked.Name = "picUnchecked"
        Me.picUnchecked.Size = New System.Drawing.Size(33, 26)
        Me.picUnchecked.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picUnchecked.TabIndex = 1
        Me.picUnchecked.TabStop = False
        '
        'picUncheckedOnMouse
        '
        Me.picUncheckedOnMouse.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.picUncheckedOnMouse.Image = CType(resources.GetObject("picUncheckedOnMouse.Image"), System.Drawing.Image)
        Me.picUncheckedOnMouse.InitialImage = Nothing
        Me.picUncheckedOnMouse.Location = New System.Drawing.Point(59, 37)
        Me.picUncheckedOnMouse.Margin = New System.Windows.Forms.Padding(0)
        Me.picUncheckedOnMouse.Name = "picUncheckedOnMouse"
        Me.picUncheckedOnMouse.Size = New System.Drawing.Size(33, 26)
        Me.picUncheckedOnMouse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picUncheckedOnMouse.TabIndex = 2
        Me.picUncheckedOnMouse.TabStop = False
        '
        'picChecked
        '
        Me.picChecked.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.picChecked.Image = CType(resources.GetObject("picChecked.Image"), System.Drawing.Image)
        Me.picChecked.InitialImage = Nothing
        Me.picChecked.Location = New System.Drawing.Point(59, 63)
        Me.picChecked.Margin = New System.Windows.Forms.Padding(0)
        Me.picChecked.Name = "picChecked"
        Me.picChecked.Size = New System.Drawing.Size(33, 26)
        Me.picChecked.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picChecked.TabIndex = 3
        Me.picChecked.TabStop = False
        '
        'picCheckedOnMouse
        '
        Me.picCheckedOnMouse.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.picCheckedOnMouse.Image = CType(resources.GetObject("picCheckedOnMouse.Image"), System.Drawing.Image)
        Me.picCheckedOnMouse.InitialImage = Nothing
        Me.picCheckedOnMouse.Location = New System.Drawing.Point(59, 89)
        Me.picCheckedOnMouse.Margin = New System.Windows.Forms.Padding(0)
        Me.picCheckedOnMouse.Name = "picCheckedOnMouse"
        Me.picCheckedOnMouse.Size = New System.Drawing.Size(33, 26)
        Me.picCheckedOnMouse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picCheckedOnMouse.TabIndex = 4
        Me.picCheckedOnMouse.TabStop = False
        '
        'picDisabled
        '
        Me.picDisabled.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.picDisabled.Image = CType(resources.GetObject("picDisabled.Image"), System.Drawing.Image)
        Me.picDisabled.InitialImage = Nothing
        Me.picDisabled.Location = New System.Drawing.Point(59, 115)
        Me.picDisabled.Margin = New System.Windows.Forms.Padding(0)
        Me.picDisabled.Name = "picDisabled"
        Me.picDisabled.Size = New System.Drawing.Size(33, 26)
        Me.picDisabled.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDisabled.TabIndex = 5
        Me.picDisabled.TabStop = False
        '
        'picImage
        '
        Me.picImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.picImage.InitialImage = Nothing
        Me.picImage.Location = New System.Drawing.Point(101, 11)
        Me.picImage.Margin = New System.Windows.Forms.Padding(0)
        Me.picImage.Name = "picImage"
        Me.picImage.Size = New System.Drawing.Size(33, 26)
        Me.picImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picImage.TabIndex = 6
        Me.picImage.TabStop = False
        '
        'MyButton
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Controls.Add(Me.picImage)
        Me.Controls.Add(Me.picDisabled)
        Me.Controls.Add(Me.picCheckedOnMouse)
        Me.Controls.Add(Me.picChecked)
        Me.Controls.Add(Me.picUncheckedOnMouse)
        Me.Controls.Add(Me.picUnchecked)
        Me.Controls.Add(Me.picButton)
        Me.Name = "MyButton"
        Me.Size = New System.Drawing.Size(155, 154)
        CType(Me.picButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUnchecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUncheckedOnMouse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picChecked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCheckedOnMouse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picDisabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents picButton As System.Windows.Forms.PictureBox
    Friend WithEvents picUnchecked As System.Windows.Forms.PictureBox
    Friend WithEvents picUncheckedOnMouse As System.Windows.Forms.PictureBox
    Friend WithEvents picChecked As System.Windows.Forms.PictureBox
    Friend WithEvents picCheckedOnMouse As System.Windows.Forms.PictureBox
    Friend WithEvents picDisabled As System.Windows.Forms.PictureBox
    Friend WithEvents picImage As System.Windows.Forms.PictureBox

End Class
