<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PanelPicture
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Pb2 = New System.Windows.Forms.PictureBox()
        Me.Pb1 = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.Pb2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pb1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Pb2)
        Me.Panel1.Controls.Add(Me.Pb1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(459, 348)
        Me.Panel1.TabIndex = 0
        '
        'Pb2
        '
        Me.Pb2.BackColor = System.Drawing.Color.Transparent
        Me.Pb2.Location = New System.Drawing.Point(92, 38)
        Me.Pb2.Name = "Pb2"
        Me.Pb2.Size = New System.Drawing.Size(64, 64)
        Me.Pb2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pb2.TabIndex = 1
        Me.Pb2.TabStop = False
        Me.Pb2.Visible = False
        '
        'Pb1
        '
        Me.Pb1.Location = New System.Drawing.Point(0, 0)
        Me.Pb1.Name = "Pb1"
        Me.Pb1.Size = New System.Drawing.Size(64, 64)
        Me.Pb1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.Pb1.TabIndex = 0
        Me.Pb1.TabStop = False
        Me.Pb1.Visible = False
        '
        'PanelPicture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "PanelPicture"
        Me.Size = New System.Drawing.Size(459, 348)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.Pb2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Pb1 As PictureBox
    Friend WithEvents Pb2 As PictureBox
End Class
