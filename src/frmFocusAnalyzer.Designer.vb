<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFocusAnalyzer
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
        Me.txtFolder = New System.Windows.Forms.TextBox()
        Me.txtFileName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFocusStart = New System.Windows.Forms.TextBox()
        Me.txtFocusStep = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkBayer = New System.Windows.Forms.CheckBox()
        Me.btnRed = New System.Windows.Forms.Button()
        Me.btnGreen1 = New System.Windows.Forms.Button()
        Me.btnGreen2 = New System.Windows.Forms.Button()
        Me.btnBlue = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.picResult = New System.Windows.Forms.PictureBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        CType(Me.picResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(164, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "フォーカスサンプルフォルダ"
        '
        'txtFolder
        '
        Me.txtFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.Location = New System.Drawing.Point(192, 6)
        Me.txtFolder.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(623, 25)
        Me.txtFolder.TabIndex = 1
        Me.txtFolder.Text = "E:\Pictures\Focus Sample 4980-5040 STP5"
        '
        'txtFileName
        '
        Me.txtFileName.Location = New System.Drawing.Point(192, 39)
        Me.txtFileName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtFileName.Name = "txtFileName"
        Me.txtFileName.Size = New System.Drawing.Size(206, 25)
        Me.txtFileName.TabIndex = 3
        Me.txtFileName.Text = "Sample-*.fit"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(48, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "画像ファイル名マスク"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(628, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(116, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "フォーカス開始位置"
        '
        'txtFocusStart
        '
        Me.txtFocusStart.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFocusStart.Location = New System.Drawing.Point(766, 75)
        Me.txtFocusStart.Name = "txtFocusStart"
        Me.txtFocusStart.Size = New System.Drawing.Size(49, 25)
        Me.txtFocusStart.TabIndex = 5
        Me.txtFocusStart.Text = "4980"
        Me.txtFocusStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFocusStep
        '
        Me.txtFocusStep.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFocusStep.Location = New System.Drawing.Point(766, 106)
        Me.txtFocusStep.Name = "txtFocusStep"
        Me.txtFocusStep.Size = New System.Drawing.Size(37, 25)
        Me.txtFocusStep.TabIndex = 7
        Me.txtFocusStep.Text = "5"
        Me.txtFocusStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(628, 109)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(116, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "フォーカスステップ"
        '
        'chkBayer
        '
        Me.chkBayer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBayer.AutoSize = True
        Me.chkBayer.Location = New System.Drawing.Point(638, 144)
        Me.chkBayer.Name = "chkBayer"
        Me.chkBayer.Size = New System.Drawing.Size(99, 22)
        Me.chkBayer.TabIndex = 8
        Me.chkBayer.Text = "ベイヤー画像"
        Me.chkBayer.UseVisualStyleBackColor = True
        '
        'btnRed
        '
        Me.btnRed.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRed.BackColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnRed.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRed.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.btnRed.Location = New System.Drawing.Point(660, 172)
        Me.btnRed.Name = "btnRed"
        Me.btnRed.Size = New System.Drawing.Size(39, 21)
        Me.btnRed.TabIndex = 10
        Me.btnRed.Tag = "0"
        Me.btnRed.Text = "R"
        Me.btnRed.UseVisualStyleBackColor = False
        Me.btnRed.Visible = False
        '
        'btnGreen1
        '
        Me.btnGreen1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGreen1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnGreen1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGreen1.Location = New System.Drawing.Point(705, 172)
        Me.btnGreen1.Name = "btnGreen1"
        Me.btnGreen1.Size = New System.Drawing.Size(39, 21)
        Me.btnGreen1.TabIndex = 11
        Me.btnGreen1.Tag = "1"
        Me.btnGreen1.Text = "G"
        Me.btnGreen1.UseVisualStyleBackColor = False
        Me.btnGreen1.Visible = False
        '
        'btnGreen2
        '
        Me.btnGreen2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGreen2.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnGreen2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGreen2.Location = New System.Drawing.Point(660, 199)
        Me.btnGreen2.Name = "btnGreen2"
        Me.btnGreen2.Size = New System.Drawing.Size(39, 21)
        Me.btnGreen2.TabIndex = 12
        Me.btnGreen2.Tag = "2"
        Me.btnGreen2.Text = "G"
        Me.btnGreen2.UseVisualStyleBackColor = False
        Me.btnGreen2.Visible = False
        '
        'btnBlue
        '
        Me.btnBlue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBlue.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.btnBlue.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBlue.Location = New System.Drawing.Point(705, 199)
        Me.btnBlue.Name = "btnBlue"
        Me.btnBlue.Size = New System.Drawing.Size(39, 21)
        Me.btnBlue.TabIndex = 13
        Me.btnBlue.Tag = "3"
        Me.btnBlue.Text = "B"
        Me.btnBlue.UseVisualStyleBackColor = False
        Me.btnBlue.Visible = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(660, 334)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 59)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "解析実行"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'picResult
        '
        Me.picResult.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picResult.Location = New System.Drawing.Point(12, 75)
        Me.picResult.Name = "picResult"
        Me.picResult.Size = New System.Drawing.Size(606, 476)
        Me.picResult.TabIndex = 16
        Me.picResult.TabStop = False
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(638, 399)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(186, 152)
        Me.TextBox1.TabIndex = 18
        Me.TextBox1.Visible = False
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(663, 243)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(36, 29)
        Me.btnUp.TabIndex = 19
        Me.btnUp.Text = "△"
        Me.btnUp.UseVisualStyleBackColor = True
        Me.btnUp.Visible = False
        '
        'btnDown
        '
        Me.btnDown.Location = New System.Drawing.Point(708, 243)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(36, 29)
        Me.btnDown.TabIndex = 20
        Me.btnDown.Text = "▼"
        Me.btnDown.UseVisualStyleBackColor = True
        Me.btnDown.Visible = False
        '
        'frmFocusAnalyzer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 563)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.picResult)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btnBlue)
        Me.Controls.Add(Me.btnGreen2)
        Me.Controls.Add(Me.btnGreen1)
        Me.Controls.Add(Me.btnRed)
        Me.Controls.Add(Me.chkBayer)
        Me.Controls.Add(Me.txtFocusStep)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtFocusStart)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFileName)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmFocusAnalyzer"
        Me.Text = "フォーカス解析"
        CType(Me.picResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFolder As TextBox
    Friend WithEvents txtFileName As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFocusStart As TextBox
    Friend WithEvents txtFocusStep As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents chkBayer As CheckBox
    Friend WithEvents btnRed As Button
    Friend WithEvents btnGreen1 As Button
    Friend WithEvents btnGreen2 As Button
    Friend WithEvents btnBlue As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents picResult As PictureBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents btnUp As Button
    Friend WithEvents btnDown As Button
End Class
