<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImagePanel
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.FlatAideButton13 = New FlatAide.FlatAideButton()
        Me.FlatAideButton12 = New FlatAide.FlatAideButton()
        Me.FlatAideButton11 = New FlatAide.FlatAideButton()
        Me.FlatAideButton10 = New FlatAide.FlatAideButton()
        Me.FlatAideButton9 = New FlatAide.FlatAideButton()
        Me.FlatAideButton8 = New FlatAide.FlatAideButton()
        Me.FlatAideButton7 = New FlatAide.FlatAideButton()
        Me.FlatAideButton6 = New FlatAide.FlatAideButton()
        Me.FlatAideButton5 = New FlatAide.FlatAideButton()
        Me.FlatAideButton4 = New FlatAide.FlatAideButton()
        Me.FlatAideButton3 = New FlatAide.FlatAideButton()
        Me.FlatAideButton1 = New FlatAide.FlatAideButton()
        Me.fabStarDetect = New FlatAide.FlatAideButton()
        Me.fabSave = New FlatAide.FlatAideButton()
        Me.FlatAideButton2 = New FlatAide.FlatAideButton()
        Me.fabLoad = New FlatAide.FlatAideButton()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton13)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton12)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton11)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton10)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton9)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton7)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton6)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton5)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.fabStarDetect)
        Me.SplitContainer1.Panel1.Controls.Add(Me.fabSave)
        Me.SplitContainer1.Panel1.Controls.Add(Me.FlatAideButton2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.fabLoad)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.SplitContainer1.Size = New System.Drawing.Size(907, 613)
        Me.SplitContainer1.SplitterDistance = 225
        Me.SplitContainer1.TabIndex = 0
        '
        'FlatAideButton13
        '
        Me.FlatAideButton13.Checked = False
        Me.FlatAideButton13.Col = 3
        Me.FlatAideButton13.Location = New System.Drawing.Point(9, 259)
        Me.FlatAideButton13.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton13.Name = "FlatAideButton13"
        Me.FlatAideButton13.Posision = New System.Drawing.Point(3, 3)
        Me.FlatAideButton13.RadioButtonMode = False
        Me.FlatAideButton13.Row = 3
        Me.FlatAideButton13.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton13.TabIndex = 24
        Me.FlatAideButton13.ToggleMode = False
        Me.FlatAideButton13.ToolTipCaption = "全画面ぼかし"
        '
        'FlatAideButton12
        '
        Me.FlatAideButton12.Checked = False
        Me.FlatAideButton12.Col = 3
        Me.FlatAideButton12.Location = New System.Drawing.Point(9, 233)
        Me.FlatAideButton12.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton12.Name = "FlatAideButton12"
        Me.FlatAideButton12.Posision = New System.Drawing.Point(3, 2)
        Me.FlatAideButton12.RadioButtonMode = False
        Me.FlatAideButton12.Row = 2
        Me.FlatAideButton12.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton12.TabIndex = 23
        Me.FlatAideButton12.ToggleMode = False
        Me.FlatAideButton12.ToolTipCaption = "外部エディタで編集"
        '
        'FlatAideButton11
        '
        Me.FlatAideButton11.Checked = False
        Me.FlatAideButton11.Col = 3
        Me.FlatAideButton11.Location = New System.Drawing.Point(9, 401)
        Me.FlatAideButton11.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton11.Name = "FlatAideButton11"
        Me.FlatAideButton11.Posision = New System.Drawing.Point(3, 0)
        Me.FlatAideButton11.RadioButtonMode = True
        Me.FlatAideButton11.Row = 0
        Me.FlatAideButton11.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton11.TabIndex = 22
        Me.FlatAideButton11.ToggleMode = False
        Me.FlatAideButton11.ToolTipCaption = "マスク消しゴムモード"
        '
        'FlatAideButton10
        '
        Me.FlatAideButton10.Checked = False
        Me.FlatAideButton10.Col = 3
        Me.FlatAideButton10.Location = New System.Drawing.Point(9, 482)
        Me.FlatAideButton10.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton10.Name = "FlatAideButton10"
        Me.FlatAideButton10.Posision = New System.Drawing.Point(3, 1)
        Me.FlatAideButton10.RadioButtonMode = True
        Me.FlatAideButton10.Row = 1
        Me.FlatAideButton10.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton10.TabIndex = 21
        Me.FlatAideButton10.ToggleMode = False
        Me.FlatAideButton10.ToolTipCaption = "画像のトリミング"
        '
        'FlatAideButton9
        '
        Me.FlatAideButton9.Checked = False
        Me.FlatAideButton9.Col = 2
        Me.FlatAideButton9.Location = New System.Drawing.Point(9, 207)
        Me.FlatAideButton9.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton9.Name = "FlatAideButton9"
        Me.FlatAideButton9.Posision = New System.Drawing.Point(2, 3)
        Me.FlatAideButton9.RadioButtonMode = False
        Me.FlatAideButton9.Row = 3
        Me.FlatAideButton9.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton9.TabIndex = 20
        Me.FlatAideButton9.ToggleMode = False
        Me.FlatAideButton9.ToolTipCaption = "スターシャープ"
        '
        'FlatAideButton8
        '
        Me.FlatAideButton8.Checked = False
        Me.FlatAideButton8.Col = 2
        Me.FlatAideButton8.Location = New System.Drawing.Point(9, 456)
        Me.FlatAideButton8.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton8.Name = "FlatAideButton8"
        Me.FlatAideButton8.Posision = New System.Drawing.Point(2, 2)
        Me.FlatAideButton8.RadioButtonMode = True
        Me.FlatAideButton8.Row = 2
        Me.FlatAideButton8.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton8.TabIndex = 19
        Me.FlatAideButton8.ToggleMode = False
        Me.FlatAideButton8.ToolTipCaption = "ぼかしペンモード"
        '
        'FlatAideButton7
        '
        Me.FlatAideButton7.Checked = False
        Me.FlatAideButton7.Col = 2
        Me.FlatAideButton7.Location = New System.Drawing.Point(9, 430)
        Me.FlatAideButton7.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton7.Name = "FlatAideButton7"
        Me.FlatAideButton7.Posision = New System.Drawing.Point(2, 1)
        Me.FlatAideButton7.RadioButtonMode = True
        Me.FlatAideButton7.Row = 1
        Me.FlatAideButton7.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton7.TabIndex = 18
        Me.FlatAideButton7.ToggleMode = False
        Me.FlatAideButton7.ToolTipCaption = "星像消去ペンモード"
        '
        'FlatAideButton6
        '
        Me.FlatAideButton6.Checked = False
        Me.FlatAideButton6.Col = 2
        Me.FlatAideButton6.Location = New System.Drawing.Point(9, 375)
        Me.FlatAideButton6.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton6.Name = "FlatAideButton6"
        Me.FlatAideButton6.Posision = New System.Drawing.Point(2, 0)
        Me.FlatAideButton6.RadioButtonMode = True
        Me.FlatAideButton6.Row = 0
        Me.FlatAideButton6.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton6.TabIndex = 17
        Me.FlatAideButton6.ToggleMode = False
        Me.FlatAideButton6.ToolTipCaption = "マスクペンモード"
        '
        'FlatAideButton5
        '
        Me.FlatAideButton5.Checked = False
        Me.FlatAideButton5.Col = 1
        Me.FlatAideButton5.Location = New System.Drawing.Point(9, 181)
        Me.FlatAideButton5.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton5.Name = "FlatAideButton5"
        Me.FlatAideButton5.Posision = New System.Drawing.Point(1, 0)
        Me.FlatAideButton5.RadioButtonMode = False
        Me.FlatAideButton5.Row = 0
        Me.FlatAideButton5.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton5.TabIndex = 16
        Me.FlatAideButton5.ToggleMode = False
        Me.FlatAideButton5.ToolTipCaption = "レベル補正"
        '
        'FlatAideButton4
        '
        Me.FlatAideButton4.Checked = False
        Me.FlatAideButton4.Col = 0
        Me.FlatAideButton4.Location = New System.Drawing.Point(9, 155)
        Me.FlatAideButton4.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton4.Name = "FlatAideButton4"
        Me.FlatAideButton4.Posision = New System.Drawing.Point(0, 3)
        Me.FlatAideButton4.RadioButtonMode = False
        Me.FlatAideButton4.Row = 3
        Me.FlatAideButton4.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton4.TabIndex = 15
        Me.FlatAideButton4.ToggleMode = False
        Me.FlatAideButton4.ToolTipCaption = "フラット補正実行"
        '
        'FlatAideButton3
        '
        Me.FlatAideButton3.Checked = False
        Me.FlatAideButton3.Col = 0
        Me.FlatAideButton3.Location = New System.Drawing.Point(9, 129)
        Me.FlatAideButton3.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton3.Name = "FlatAideButton3"
        Me.FlatAideButton3.Posision = New System.Drawing.Point(0, 1)
        Me.FlatAideButton3.RadioButtonMode = False
        Me.FlatAideButton3.Row = 1
        Me.FlatAideButton3.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton3.TabIndex = 14
        Me.FlatAideButton3.ToggleMode = False
        Me.FlatAideButton3.ToolTipCaption = "検出星像を消去"
        '
        'FlatAideButton1
        '
        Me.FlatAideButton1.Checked = False
        Me.FlatAideButton1.Col = 0
        Me.FlatAideButton1.Location = New System.Drawing.Point(9, 77)
        Me.FlatAideButton1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton1.Name = "FlatAideButton1"
        Me.FlatAideButton1.Posision = New System.Drawing.Point(0, 2)
        Me.FlatAideButton1.RadioButtonMode = False
        Me.FlatAideButton1.Row = 2
        Me.FlatAideButton1.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton1.TabIndex = 13
        Me.FlatAideButton1.ToggleMode = False
        Me.FlatAideButton1.ToolTipCaption = "フラット画像生成"
        '
        'fabStarDetect
        '
        Me.fabStarDetect.Checked = False
        Me.fabStarDetect.Col = 0
        Me.fabStarDetect.Location = New System.Drawing.Point(9, 103)
        Me.fabStarDetect.Margin = New System.Windows.Forms.Padding(0)
        Me.fabStarDetect.Name = "fabStarDetect"
        Me.fabStarDetect.Posision = New System.Drawing.Point(0, 0)
        Me.fabStarDetect.RadioButtonMode = False
        Me.fabStarDetect.Row = 0
        Me.fabStarDetect.Size = New System.Drawing.Size(33, 26)
        Me.fabStarDetect.TabIndex = 12
        Me.fabStarDetect.ToggleMode = False
        Me.fabStarDetect.ToolTipCaption = "星像を検出"
        '
        'fabSave
        '
        Me.fabSave.Checked = False
        Me.fabSave.Col = 1
        Me.fabSave.Location = New System.Drawing.Point(9, 35)
        Me.fabSave.Margin = New System.Windows.Forms.Padding(0)
        Me.fabSave.Name = "fabSave"
        Me.fabSave.Posision = New System.Drawing.Point(1, 2)
        Me.fabSave.RadioButtonMode = False
        Me.fabSave.Row = 2
        Me.fabSave.Size = New System.Drawing.Size(33, 26)
        Me.fabSave.TabIndex = 11
        Me.fabSave.ToggleMode = False
        Me.fabSave.ToolTipCaption = "画像を保存"
        '
        'FlatAideButton2
        '
        Me.FlatAideButton2.Checked = True
        Me.FlatAideButton2.Col = 1
        Me.FlatAideButton2.Location = New System.Drawing.Point(9, 349)
        Me.FlatAideButton2.Margin = New System.Windows.Forms.Padding(0)
        Me.FlatAideButton2.Name = "FlatAideButton2"
        Me.FlatAideButton2.Posision = New System.Drawing.Point(1, 3)
        Me.FlatAideButton2.RadioButtonMode = True
        Me.FlatAideButton2.Row = 3
        Me.FlatAideButton2.Size = New System.Drawing.Size(33, 26)
        Me.FlatAideButton2.TabIndex = 10
        Me.FlatAideButton2.ToggleMode = False
        Me.FlatAideButton2.ToolTipCaption = "ハンドスクロールします"
        '
        'fabLoad
        '
        Me.fabLoad.Checked = False
        Me.fabLoad.Col = 1
        Me.fabLoad.Location = New System.Drawing.Point(9, 9)
        Me.fabLoad.Margin = New System.Windows.Forms.Padding(0)
        Me.fabLoad.Name = "fabLoad"
        Me.fabLoad.Posision = New System.Drawing.Point(1, 1)
        Me.fabLoad.RadioButtonMode = False
        Me.fabLoad.Row = 1
        Me.fabLoad.Size = New System.Drawing.Size(33, 26)
        Me.fabLoad.TabIndex = 9
        Me.fabLoad.ToggleMode = False
        Me.fabLoad.ToolTipCaption = "画像を開く"
        '
        'frmImagePanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(907, 613)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmImagePanel"
        Me.Text = "frmImagePanel"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents fabLoad As FlatAideButton
    Friend WithEvents FlatAideButton2 As FlatAideButton
    Friend WithEvents fabSave As FlatAideButton
    Friend WithEvents fabStarDetect As FlatAideButton
    Friend WithEvents FlatAideButton1 As FlatAideButton
    Friend WithEvents FlatAideButton3 As FlatAideButton
    Friend WithEvents FlatAideButton5 As FlatAideButton
    Friend WithEvents FlatAideButton4 As FlatAideButton
    Friend WithEvents FlatAideButton6 As FlatAideButton
    Friend WithEvents FlatAideButton8 As FlatAideButton
    Friend WithEvents FlatAideButton7 As FlatAideButton
    Friend WithEvents FlatAideButton9 As FlatAideButton
    Friend WithEvents FlatAideButton10 As FlatAideButton
    Friend WithEvents FlatAideButton11 As FlatAideButton
    Friend WithEvents FlatAideButton12 As FlatAideButton
    Friend WithEvents FlatAideButton13 As FlatAideButton
End Class
