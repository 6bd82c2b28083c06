<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGradient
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGradient))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.picGradient = New System.Windows.Forms.PictureBox()
        Me.lblDownArrow = New System.Windows.Forms.Label()
        Me.panPseudoMethod = New System.Windows.Forms.Panel()
        Me.lblPseudoMethod = New System.Windows.Forms.Label()
        Me.radPseudoMethod3 = New System.Windows.Forms.RadioButton()
        Me.radPseudoMethod2 = New System.Windows.Forms.RadioButton()
        Me.radPseudoMethod1 = New System.Windows.Forms.RadioButton()
        Me.panCorrectType = New System.Windows.Forms.Panel()
        Me.lblDivisionOrSubstruction = New System.Windows.Forms.Label()
        Me.radSubstruction = New System.Windows.Forms.RadioButton()
        Me.radDivision = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radEnhance3 = New System.Windows.Forms.RadioButton()
        Me.radEnhance2 = New System.Windows.Forms.RadioButton()
        Me.radEnhance1 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSplineCorrect = New System.Windows.Forms.CheckBox()
        Me.btnPointClear = New System.Windows.Forms.Button()
        Me.btnAutoPoint = New System.Windows.Forms.Button()
        Me.picReference = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picGradient, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panPseudoMethod.SuspendLayout()
        Me.panCorrectType.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.picReference, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.panPseudoMethod)
        Me.SplitContainer1.Panel2.Controls.Add(Me.panCorrectType)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.chkSplineCorrect)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnPointClear)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnAutoPoint)
        Me.SplitContainer1.Panel2.Controls.Add(Me.picReference)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel_Button)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK_Button)
        Me.SplitContainer1.Size = New System.Drawing.Size(1027, 726)
        Me.SplitContainer1.SplitterDistance = 531
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.picPreview)
        Me.Panel1.Controls.Add(Me.picGradient)
        Me.Panel1.Controls.Add(Me.lblDownArrow)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(531, 726)
        Me.Panel1.TabIndex = 0
        '
        'picPreview
        '
        Me.picPreview.Location = New System.Drawing.Point(32, 369)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(219, 160)
        Me.picPreview.TabIndex = 0
        Me.picPreview.TabStop = False
        '
        'picGradient
        '
        Me.picGradient.Location = New System.Drawing.Point(32, 32)
        Me.picGradient.Name = "picGradient"
        Me.picGradient.Size = New System.Drawing.Size(219, 198)
        Me.picGradient.TabIndex = 0
        Me.picGradient.TabStop = False
        '
        'lblDownArrow
        '
        Me.lblDownArrow.AutoSize = True
        Me.lblDownArrow.Font = New System.Drawing.Font("メイリオ", 14.0!)
        Me.lblDownArrow.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblDownArrow.Location = New System.Drawing.Point(88, 291)
        Me.lblDownArrow.Name = "lblDownArrow"
        Me.lblDownArrow.Size = New System.Drawing.Size(31, 28)
        Me.lblDownArrow.TabIndex = 0
        Me.lblDownArrow.Text = "▼"
        '
        'panPseudoMethod
        '
        Me.panPseudoMethod.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panPseudoMethod.BackColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.panPseudoMethod.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panPseudoMethod.Controls.Add(Me.lblPseudoMethod)
        Me.panPseudoMethod.Controls.Add(Me.radPseudoMethod3)
        Me.panPseudoMethod.Controls.Add(Me.radPseudoMethod2)
        Me.panPseudoMethod.Controls.Add(Me.radPseudoMethod1)
        Me.panPseudoMethod.Location = New System.Drawing.Point(38, 609)
        Me.panPseudoMethod.Name = "panPseudoMethod"
        Me.panPseudoMethod.Size = New System.Drawing.Size(273, 55)
        Me.panPseudoMethod.TabIndex = 70
        '
        'lblPseudoMethod
        '
        Me.lblPseudoMethod.AutoSize = True
        Me.lblPseudoMethod.Location = New System.Drawing.Point(8, 8)
        Me.lblPseudoMethod.Name = "lblPseudoMethod"
        Me.lblPseudoMethod.Size = New System.Drawing.Size(77, 12)
        Me.lblPseudoMethod.TabIndex = 3
        Me.lblPseudoMethod.Text = "曲面生成方法"
        '
        'radPseudoMethod3
        '
        Me.radPseudoMethod3.AutoSize = True
        Me.radPseudoMethod3.Location = New System.Drawing.Point(180, 30)
        Me.radPseudoMethod3.Name = "radPseudoMethod3"
        Me.radPseudoMethod3.Size = New System.Drawing.Size(79, 16)
        Me.radPseudoMethod3.TabIndex = 2
        Me.radPseudoMethod3.Text = "３次近似式"
        Me.radPseudoMethod3.UseVisualStyleBackColor = True
        '
        'radPseudoMethod2
        '
        Me.radPseudoMethod2.AutoSize = True
        Me.radPseudoMethod2.Location = New System.Drawing.Point(95, 31)
        Me.radPseudoMethod2.Name = "radPseudoMethod2"
        Me.radPseudoMethod2.Size = New System.Drawing.Size(79, 16)
        Me.radPseudoMethod2.TabIndex = 1
        Me.radPseudoMethod2.Text = "２次近似式"
        Me.radPseudoMethod2.UseVisualStyleBackColor = True
        '
        'radPseudoMethod1
        '
        Me.radPseudoMethod1.AutoSize = True
        Me.radPseudoMethod1.Checked = True
        Me.radPseudoMethod1.Location = New System.Drawing.Point(8, 31)
        Me.radPseudoMethod1.Name = "radPseudoMethod1"
        Me.radPseudoMethod1.Size = New System.Drawing.Size(67, 16)
        Me.radPseudoMethod1.TabIndex = 0
        Me.radPseudoMethod1.TabStop = True
        Me.radPseudoMethod1.Text = "スプライン"
        Me.radPseudoMethod1.UseVisualStyleBackColor = True
        '
        'panCorrectType
        '
        Me.panCorrectType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panCorrectType.BackColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.panCorrectType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panCorrectType.Controls.Add(Me.lblDivisionOrSubstruction)
        Me.panCorrectType.Controls.Add(Me.radSubstruction)
        Me.panCorrectType.Controls.Add(Me.radDivision)
        Me.panCorrectType.Location = New System.Drawing.Point(38, 670)
        Me.panCorrectType.Name = "panCorrectType"
        Me.panCorrectType.Size = New System.Drawing.Size(273, 35)
        Me.panCorrectType.TabIndex = 69
        '
        'lblDivisionOrSubstruction
        '
        Me.lblDivisionOrSubstruction.AutoSize = True
        Me.lblDivisionOrSubstruction.Location = New System.Drawing.Point(8, 8)
        Me.lblDivisionOrSubstruction.Name = "lblDivisionOrSubstruction"
        Me.lblDivisionOrSubstruction.Size = New System.Drawing.Size(53, 12)
        Me.lblDivisionOrSubstruction.TabIndex = 4
        Me.lblDivisionOrSubstruction.Text = "補正方法"
        '
        'radSubstruction
        '
        Me.radSubstruction.AutoSize = True
        Me.radSubstruction.Location = New System.Drawing.Point(163, 8)
        Me.radSubstruction.Name = "radSubstruction"
        Me.radSubstruction.Size = New System.Drawing.Size(47, 16)
        Me.radSubstruction.TabIndex = 1
        Me.radSubstruction.Text = "減算"
        Me.radSubstruction.UseVisualStyleBackColor = True
        '
        'radDivision
        '
        Me.radDivision.AutoSize = True
        Me.radDivision.Checked = True
        Me.radDivision.Location = New System.Drawing.Point(95, 8)
        Me.radDivision.Name = "radDivision"
        Me.radDivision.Size = New System.Drawing.Size(47, 16)
        Me.radDivision.TabIndex = 0
        Me.radDivision.TabStop = True
        Me.radDivision.Text = "除算"
        Me.radDivision.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.radEnhance3)
        Me.Panel2.Controls.Add(Me.radEnhance2)
        Me.Panel2.Controls.Add(Me.radEnhance1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Location = New System.Drawing.Point(145, 486)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(110, 78)
        Me.Panel2.TabIndex = 68
        '
        'radEnhance3
        '
        Me.radEnhance3.AutoSize = True
        Me.radEnhance3.Location = New System.Drawing.Point(61, 50)
        Me.radEnhance3.Name = "radEnhance3"
        Me.radEnhance3.Size = New System.Drawing.Size(35, 16)
        Me.radEnhance3.TabIndex = 3
        Me.radEnhance3.Tag = "3"
        Me.radEnhance3.Text = "強"
        Me.radEnhance3.UseVisualStyleBackColor = True
        '
        'radEnhance2
        '
        Me.radEnhance2.AutoSize = True
        Me.radEnhance2.Location = New System.Drawing.Point(61, 28)
        Me.radEnhance2.Name = "radEnhance2"
        Me.radEnhance2.Size = New System.Drawing.Size(35, 16)
        Me.radEnhance2.TabIndex = 2
        Me.radEnhance2.Tag = "2"
        Me.radEnhance2.Text = "弱"
        Me.radEnhance2.UseVisualStyleBackColor = True
        '
        'radEnhance1
        '
        Me.radEnhance1.AutoSize = True
        Me.radEnhance1.Checked = True
        Me.radEnhance1.Location = New System.Drawing.Point(61, 6)
        Me.radEnhance1.Name = "radEnhance1"
        Me.radEnhance1.Size = New System.Drawing.Size(42, 16)
        Me.radEnhance1.TabIndex = 1
        Me.radEnhance1.TabStop = True
        Me.radEnhance1.Tag = "1"
        Me.radEnhance1.Text = "なし"
        Me.radEnhance1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "強調表示"
        '
        'chkSplineCorrect
        '
        Me.chkSplineCorrect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSplineCorrect.AutoSize = True
        Me.chkSplineCorrect.Location = New System.Drawing.Point(21, 591)
        Me.chkSplineCorrect.Name = "chkSplineCorrect"
        Me.chkSplineCorrect.Size = New System.Drawing.Size(167, 16)
        Me.chkSplineCorrect.TabIndex = 67
        Me.chkSplineCorrect.Text = "疑似フラットフレームによる補正"
        Me.chkSplineCorrect.UseVisualStyleBackColor = True
        '
        'btnPointClear
        '
        Me.btnPointClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPointClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPointClear.Font = New System.Drawing.Font("メイリオ", 8.0!)
        Me.btnPointClear.Location = New System.Drawing.Point(20, 535)
        Me.btnPointClear.Name = "btnPointClear"
        Me.btnPointClear.Size = New System.Drawing.Size(111, 29)
        Me.btnPointClear.TabIndex = 66
        Me.btnPointClear.Text = "ポイントクリア"
        Me.btnPointClear.UseVisualStyleBackColor = True
        '
        'btnAutoPoint
        '
        Me.btnAutoPoint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAutoPoint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAutoPoint.Font = New System.Drawing.Font("メイリオ", 8.0!)
        Me.btnAutoPoint.Location = New System.Drawing.Point(20, 491)
        Me.btnAutoPoint.Name = "btnAutoPoint"
        Me.btnAutoPoint.Size = New System.Drawing.Size(111, 29)
        Me.btnAutoPoint.TabIndex = 65
        Me.btnAutoPoint.Text = "自動ポイント設定"
        Me.btnAutoPoint.UseVisualStyleBackColor = True
        '
        'picReference
        '
        Me.picReference.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picReference.BackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.picReference.Location = New System.Drawing.Point(14, 3)
        Me.picReference.Name = "picReference"
        Me.picReference.Size = New System.Drawing.Size(466, 462)
        Me.picReference.TabIndex = 64
        Me.picReference.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label3.Location = New System.Drawing.Point(272, 479)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(184, 51)
        Me.Label3.TabIndex = 63
        Me.Label3.Text = "計測ポイントをドラッグすると移動" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "左クリックで計測ポイント追加" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) &
    "右クリックで計測ポイント削除" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(348, 654)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(94, 40)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "閉じる"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(348, 600)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(94, 40)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = "実行"
        '
        'frmGradient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1027, 726)
        Me.Controls.Add(Me.SplitContainer1)
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmGradient"
        Me.Text = "カブリ・ムラ補正"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picGradient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panPseudoMethod.ResumeLayout(False)
        Me.panPseudoMethod.PerformLayout()
        Me.panCorrectType.ResumeLayout(False)
        Me.panCorrectType.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.picReference, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents lblDownArrow As Label
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents OK_Button As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents picGradient As PictureBox
    Friend WithEvents picPreview As PictureBox
    Friend WithEvents picReference As PictureBox
    Friend WithEvents btnPointClear As Button
    Friend WithEvents btnAutoPoint As Button
    Friend WithEvents Panel1 As Panel
    Friend WithEvents chkSplineCorrect As CheckBox
    Friend WithEvents panCorrectType As Panel
    Friend WithEvents radDivision As RadioButton
    Friend WithEvents Panel2 As Panel
    Friend WithEvents radEnhance3 As RadioButton
    Friend WithEvents radEnhance2 As RadioButton
    Friend WithEvents radEnhance1 As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents radSubstruction As RadioButton
    Friend WithEvents panPseudoMethod As Panel
    Friend WithEvents radPseudoMethod3 As RadioButton
    Friend WithEvents radPseudoMethod2 As RadioButton
    Friend WithEvents radPseudoMethod1 As RadioButton
    Friend WithEvents lblPseudoMethod As Label
    Friend WithEvents lblDivisionOrSubstruction As Label
End Class
