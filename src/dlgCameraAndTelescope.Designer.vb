<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class dlgCameraAndTelescope
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.lblCamera = New System.Windows.Forms.Label()
        Me.txtCamera = New System.Windows.Forms.TextBox()
        Me.lblTelescope = New System.Windows.Forms.Label()
        Me.txtTelescope = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblCamera
        '
        Me.lblCamera.AutoSize = True
        Me.lblCamera.Location = New System.Drawing.Point(12, 15)
        Me.lblCamera.Name = "lblCamera"
        Me.lblCamera.Size = New System.Drawing.Size(53, 12)
        Me.lblCamera.TabIndex = 0
        Me.lblCamera.Text = "カメラ名"
        '
        'txtCamera
        '
        Me.txtCamera.Location = New System.Drawing.Point(90, 12)
        Me.txtCamera.Name = "txtCamera"
        Me.txtCamera.Size = New System.Drawing.Size(200, 19)
        Me.txtCamera.TabIndex = 1
        '
        'lblTelescope
        '
        Me.lblTelescope.AutoSize = True
        Me.lblTelescope.Location = New System.Drawing.Point(12, 44)
        Me.lblTelescope.Name = "lblTelescope"
        Me.lblTelescope.Size = New System.Drawing.Size(53, 12)
        Me.lblTelescope.TabIndex = 2
        Me.lblTelescope.Text = "望遠鏡名"
        '
        'txtTelescope
        '
        Me.txtTelescope.Location = New System.Drawing.Point(90, 41)
        Me.txtTelescope.Name = "txtTelescope"
        Me.txtTelescope.Size = New System.Drawing.Size(200, 19)
        Me.txtTelescope.TabIndex = 3
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(134, 74)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(215, 74)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "キャンセル"
        '
        'dlgCameraAndTelescope
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(304, 109)
        Me.Controls.Add(Me.lblCamera)
        Me.Controls.Add(Me.txtCamera)
        Me.Controls.Add(Me.lblTelescope)
        Me.Controls.Add(Me.txtTelescope)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgCameraAndTelescope"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "カメラと望遠鏡"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblCamera As System.Windows.Forms.Label
    Friend WithEvents txtCamera As System.Windows.Forms.TextBox
    Friend WithEvents lblTelescope As System.Windows.Forms.Label
    Friend WithEvents txtTelescope As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
