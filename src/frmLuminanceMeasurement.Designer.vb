<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLuminanceMeasurement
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLuminanceMeasurement))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblXdiv = New System.Windows.Forms.Label()
        Me.nudXdivision = New System.Windows.Forms.NumericUpDown()
        Me.nudYDivision = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtResult = New System.Windows.Forms.TextBox()
        Me.btnMeasure = New System.Windows.Forms.Button()
        Me.nudDecimalPlace = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkNormarize = New System.Windows.Forms.CheckBox()
        CType(Me.nudXdivision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudYDivision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDecimalPlace, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Font = New System.Drawing.Font("メイリオ", 9.0!)
        Me.Button1.Location = New System.Drawing.Point(580, 553)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(124, 34)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "閉じる"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblXdiv
        '
        Me.lblXdiv.AutoSize = True
        Me.lblXdiv.Font = New System.Drawing.Font("メイリオ", 9.0!)
        Me.lblXdiv.Location = New System.Drawing.Point(20, 14)
        Me.lblXdiv.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblXdiv.Name = "lblXdiv"
        Me.lblXdiv.Size = New System.Drawing.Size(56, 18)
        Me.lblXdiv.TabIndex = 2
        Me.lblXdiv.Text = "横分割数"
        '
        'nudXdivision
        '
        Me.nudXdivision.Location = New System.Drawing.Point(80, 12)
        Me.nudXdivision.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudXdivision.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudXdivision.Name = "nudXdivision"
        Me.nudXdivision.Size = New System.Drawing.Size(47, 25)
        Me.nudXdivision.TabIndex = 3
        Me.nudXdivision.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudXdivision.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'nudYDivision
        '
        Me.nudYDivision.Location = New System.Drawing.Point(206, 12)
        Me.nudYDivision.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
        Me.nudYDivision.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudYDivision.Name = "nudYDivision"
        Me.nudYDivision.Size = New System.Drawing.Size(47, 25)
        Me.nudYDivision.TabIndex = 5
        Me.nudYDivision.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nudYDivision.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(132, 14)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 18)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "× 縦分割数"
        '
        'txtResult
        '
        Me.txtResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtResult.BackColor = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer))
        Me.txtResult.ForeColor = System.Drawing.Color.LemonChiffon
        Me.txtResult.Location = New System.Drawing.Point(17, 57)
        Me.txtResult.Multiline = True
        Me.txtResult.Name = "txtResult"
        Me.txtResult.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResult.Size = New System.Drawing.Size(699, 474)
        Me.txtResult.TabIndex = 6
        '
        'btnMeasure
        '
        Me.btnMeasure.Location = New System.Drawing.Point(278, 12)
        Me.btnMeasure.Name = "btnMeasure"
        Me.btnMeasure.Size = New System.Drawing.Size(89, 25)
        Me.btnMeasure.TabIndex = 7
        Me.btnMeasure.Text = "再計測"
        Me.btnMeasure.UseVisualStyleBackColor = True
        '
        'nudDecimalPlace
        '
        Me.nudDecimalPlace.Location = New System.Drawing.Point(549, 12)
        Me.nudDecimalPlace.Maximum = New Decimal(New Integer() {9, 0, 0, 0})
        Me.nudDecimalPlace.Name = "nudDecimalPlace"
        Me.nudDecimalPlace.Size = New System.Drawing.Size(47, 25)
        Me.nudDecimalPlace.TabIndex = 9
        Me.nudDecimalPlace.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.0!)
        Me.Label2.Location = New System.Drawing.Point(455, 14)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 18)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "小数点以下桁数"
        '
        'chkNormarize
        '
        Me.chkNormarize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkNormarize.AutoSize = True
        Me.chkNormarize.Location = New System.Drawing.Point(36, 553)
        Me.chkNormarize.Name = "chkNormarize"
        Me.chkNormarize.Size = New System.Drawing.Size(180, 22)
        Me.chkNormarize.TabIndex = 10
        Me.chkNormarize.Text = "平均輝度を100に正規化する"
        Me.chkNormarize.UseVisualStyleBackColor = True
        '
        'frmLuminanceMeasurement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(731, 600)
        Me.Controls.Add(Me.chkNormarize)
        Me.Controls.Add(Me.nudDecimalPlace)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnMeasure)
        Me.Controls.Add(Me.txtResult)
        Me.Controls.Add(Me.nudYDivision)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nudXdivision)
        Me.Controls.Add(Me.lblXdiv)
        Me.Controls.Add(Me.Button1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmLuminanceMeasurement"
        Me.Text = "画像輝度計測"
        CType(Me.nudXdivision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudYDivision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDecimalPlace, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As Button
    Friend WithEvents lblXdiv As Label
    Friend WithEvents nudXdivision As NumericUpDown
    Friend WithEvents nudYDivision As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents txtResult As TextBox
    Friend WithEvents btnMeasure As Button
    Friend WithEvents nudDecimalPlace As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents chkNormarize As CheckBox
End Class
