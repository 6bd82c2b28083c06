<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTestAOOMapping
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtRef1 = New System.Windows.Forms.TextBox()
        Me.txtRef2 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtSource = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.picRef2 = New System.Windows.Forms.PictureBox()
        Me.picRef1 = New System.Windows.Forms.PictureBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.txtMap = New System.Windows.Forms.TextBox()
        Me.Slider1 = New FlatAide.Slider()
        Me.SplineControl1 = New FlatAide.SplineControl()
        Me.Slider2 = New FlatAide.Slider()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRef2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRef1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "AOOリファレンス画像"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "変換後リファレンス画像"
        '
        'txtRef1
        '
        Me.txtRef1.AllowDrop = True
        Me.txtRef1.Location = New System.Drawing.Point(152, 20)
        Me.txtRef1.Name = "txtRef1"
        Me.txtRef1.Size = New System.Drawing.Size(813, 19)
        Me.txtRef1.TabIndex = 2
        Me.txtRef1.Text = "E:\Pictures\Photo\2023-10-03 N281\AOO-SAO\i1805-AOO.tif"
        '
        'txtRef2
        '
        Me.txtRef2.AllowDrop = True
        Me.txtRef2.Location = New System.Drawing.Point(152, 65)
        Me.txtRef2.Name = "txtRef2"
        Me.txtRef2.Size = New System.Drawing.Size(813, 19)
        Me.txtRef2.TabIndex = 3
        Me.txtRef2.Text = "E:\Pictures\Photo\2023-10-03 N281\AOO-SAO\i1805-SAO2.tif"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(25, 102)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(89, 38)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "マップ作製"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'txtSource
        '
        Me.txtSource.AllowDrop = True
        Me.txtSource.Location = New System.Drawing.Point(164, 491)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(696, 19)
        Me.txtSource.TabIndex = 6
        Me.txtSource.Text = "E:\Pictures\Photo\2023-10-03 N281\AOO-SAO\test3.tif"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 495)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "AOO画像"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(37, 527)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(89, 38)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "カラーマッピング"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.PictureBox1.Location = New System.Drawing.Point(133, 585)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(345, 341)
        Me.PictureBox1.TabIndex = 8
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.PictureBox2.Location = New System.Drawing.Point(500, 585)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(347, 341)
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'picRef2
        '
        Me.picRef2.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.picRef2.Location = New System.Drawing.Point(502, 149)
        Me.picRef2.Name = "picRef2"
        Me.picRef2.Size = New System.Drawing.Size(345, 325)
        Me.picRef2.TabIndex = 11
        Me.picRef2.TabStop = False
        '
        'picRef1
        '
        Me.picRef1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.picRef1.Location = New System.Drawing.Point(133, 149)
        Me.picRef1.Name = "picRef1"
        Me.picRef1.Size = New System.Drawing.Size(345, 325)
        Me.picRef1.TabIndex = 10
        Me.picRef1.TabStop = False
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(1035, 109)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(155, 25)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "コントロールポイント書き出し"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'txtMap
        '
        Me.txtMap.Location = New System.Drawing.Point(1035, 140)
        Me.txtMap.Multiline = True
        Me.txtMap.Name = "txtMap"
        Me.txtMap.Size = New System.Drawing.Size(158, 137)
        Me.txtMap.TabIndex = 13
        '
        'Slider1
        '
        Me.Slider1.DefaultValue = 0
        Me.Slider1.Location = New System.Drawing.Point(974, 639)
        Me.Slider1.Maximum = 100
        Me.Slider1.Minimum = -100
        Me.Slider1.Name = "Slider1"
        Me.Slider1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.Slider1.ShowDefaultButton = True
        Me.Slider1.ShowNumber = True
        Me.Slider1.ShowUpDown = True
        Me.Slider1.Size = New System.Drawing.Size(216, 30)
        Me.Slider1.TabIndex = 15
        Me.Slider1.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.Slider1.TextBoxForeColor = System.Drawing.Color.White
        Me.Slider1.TextBoxWidth = 30
        Me.Slider1.ToolTipCaption = ""
        Me.Slider1.Value = 0
        Me.Slider1.ValueListString = ""
        '
        'SplineControl1
        '
        Me.SplineControl1.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.SplineControl1.CurrentAnchorIndex = -1
        Me.SplineControl1.Location = New System.Drawing.Point(895, 315)
        Me.SplineControl1.Name = "SplineControl1"
        Me.SplineControl1.Size = New System.Drawing.Size(306, 318)
        Me.SplineControl1.TabIndex = 14
        '
        'Slider2
        '
        Me.Slider2.DefaultValue = 0
        Me.Slider2.Location = New System.Drawing.Point(974, 686)
        Me.Slider2.Maximum = 100
        Me.Slider2.Minimum = -100
        Me.Slider2.Name = "Slider2"
        Me.Slider2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.Slider2.ShowDefaultButton = True
        Me.Slider2.ShowNumber = True
        Me.Slider2.ShowUpDown = True
        Me.Slider2.Size = New System.Drawing.Size(216, 30)
        Me.Slider2.TabIndex = 16
        Me.Slider2.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.Slider2.TextBoxForeColor = System.Drawing.Color.White
        Me.Slider2.TextBoxWidth = 30
        Me.Slider2.ToolTipCaption = ""
        Me.Slider2.Value = 0
        Me.Slider2.ValueListString = ""
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(903, 695)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 12)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "赤<->緑"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(903, 648)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 12)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "HOバランス"
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(1020, 890)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 30)
        Me.btnOK.TabIndex = 19
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(1111, 890)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 30)
        Me.btnCancel.TabIndex = 20
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'frmTestAOOMapping
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1213, 938)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Slider2)
        Me.Controls.Add(Me.Slider1)
        Me.Controls.Add(Me.SplineControl1)
        Me.Controls.Add(Me.txtMap)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.picRef2)
        Me.Controls.Add(Me.picRef1)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.txtSource)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.txtRef2)
        Me.Controls.Add(Me.txtRef1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmTestAOOMapping"
        Me.Text = "frmTestAOOMapping"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRef2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRef1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtRef1 As TextBox
    Friend WithEvents txtRef2 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents txtSource As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents picRef2 As PictureBox
    Friend WithEvents picRef1 As PictureBox
    Friend WithEvents Button3 As Button
    Friend WithEvents txtMap As TextBox
    Friend WithEvents SplineControl1 As SplineControl
    Friend WithEvents Slider1 As Slider
    Friend WithEvents Slider2 As Slider
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
