<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSectionChart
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtXPos = New System.Windows.Forms.TextBox()
        Me.txtYPos = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtLen = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSokutei = New System.Windows.Forms.Button()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.cgkApplyBaseLevel = New System.Windows.Forms.CheckBox()
        Me.picChart = New System.Windows.Forms.PictureBox()
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "X座標"
        '
        'txtXPos
        '
        Me.txtXPos.Location = New System.Drawing.Point(68, 28)
        Me.txtXPos.Name = "txtXPos"
        Me.txtXPos.Size = New System.Drawing.Size(64, 25)
        Me.txtXPos.TabIndex = 1
        '
        'txtYPos
        '
        Me.txtYPos.Location = New System.Drawing.Point(68, 59)
        Me.txtYPos.Name = "txtYPos"
        Me.txtYPos.Size = New System.Drawing.Size(64, 25)
        Me.txtYPos.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Y座標"
        '
        'txtLen
        '
        Me.txtLen.Location = New System.Drawing.Point(68, 90)
        Me.txtLen.Name = "txtLen"
        Me.txtLen.Size = New System.Drawing.Size(64, 25)
        Me.txtLen.TabIndex = 5
        Me.txtLen.Text = "100"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(32, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "長さ"
        '
        'btnSokutei
        '
        Me.btnSokutei.Location = New System.Drawing.Point(25, 207)
        Me.btnSokutei.Name = "btnSokutei"
        Me.btnSokutei.Size = New System.Drawing.Size(95, 48)
        Me.btnSokutei.TabIndex = 6
        Me.btnSokutei.Text = "測定"
        Me.btnSokutei.UseVisualStyleBackColor = True
        '
        'txtResult
        '
        Me.txtResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtResult.Location = New System.Drawing.Point(156, 28)
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResult.Size = New System.Drawing.Size(110, 450)
        Me.txtResult.TabIndex = 7
        '
        'cgkApplyBaseLevel
        '
        Me.cgkApplyBaseLevel.AutoSize = True
        Me.cgkApplyBaseLevel.Checked = True
        Me.cgkApplyBaseLevel.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cgkApplyBaseLevel.Location = New System.Drawing.Point(25, 143)
        Me.cgkApplyBaseLevel.Name = "cgkApplyBaseLevel"
        Me.cgkApplyBaseLevel.Size = New System.Drawing.Size(123, 22)
        Me.cgkApplyBaseLevel.TabIndex = 8
        Me.cgkApplyBaseLevel.Text = "ベースレベル調整"
        Me.cgkApplyBaseLevel.UseVisualStyleBackColor = True
        '
        'picChart
        '
        Me.picChart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.picChart.BackColor = System.Drawing.Color.Black
        Me.picChart.Location = New System.Drawing.Point(272, 28)
        Me.picChart.Name = "picChart"
        Me.picChart.Size = New System.Drawing.Size(421, 450)
        Me.picChart.TabIndex = 9
        Me.picChart.TabStop = False
        '
        'frmSectionChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(705, 490)
        Me.Controls.Add(Me.picChart)
        Me.Controls.Add(Me.cgkApplyBaseLevel)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.btnSokutei)
        Me.Controls.Add(Me.txtLen)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtYPos)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtXPos)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmSectionChart"
        Me.Text = "断面"
        CType(Me.picChart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtXPos As TextBox
    Friend WithEvents txtYPos As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtLen As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnSokutei As Button
    Friend WithEvents txtResult As TextBox
    Friend WithEvents cgkApplyBaseLevel As CheckBox
    Friend WithEvents picChart As PictureBox
End Class
