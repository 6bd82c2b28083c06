<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCorrectTrackErr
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCorrectTrackErr))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.picPreview = New System.Windows.Forms.PictureBox()
        Me.picReferenceImage = New System.Windows.Forms.PictureBox()
        Me.picAdjuster = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbtDown = New FlatAide.CursorButton()
        Me.cbtRight = New FlatAide.CursorButton()
        Me.cbtLeft = New FlatAide.CursorButton()
        Me.cbtUp = New FlatAide.CursorButton()
        Me.nudMoveY = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudMoveX = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.radChannelB = New System.Windows.Forms.RadioButton()
        Me.radChannelG = New System.Windows.Forms.RadioButton()
        Me.radChannelR = New System.Windows.Forms.RadioButton()
        Me.radChannelRGB = New System.Windows.Forms.RadioButton()
        Me.GroupPanel2 = New FlatAide.GroupPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmAddPoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRemovePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChkCompareDarkOneWay = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picReferenceImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAdjuster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMoveY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMoveX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.ChkCompareDarkOneWay)
        Me.SplitContainer1.Panel2.Controls.Add(Me.picAdjuster)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbtDown)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbtRight)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbtLeft)
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbtUp)
        Me.SplitContainer1.Panel2.Controls.Add(Me.nudMoveY)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.nudMoveX)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupPanel2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Cancel_Button)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OK_Button)
        Me.SplitContainer1.Size = New System.Drawing.Size(977, 669)
        Me.SplitContainer1.SplitterDistance = 500
        Me.SplitContainer1.SplitterWidth = 6
        Me.SplitContainer1.TabIndex = 45
        '
        'SplitContainer2
        '
        Me.SplitContainer2.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.picPreview)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.SplitContainer2.Panel2.Controls.Add(Me.picReferenceImage)
        Me.SplitContainer2.Size = New System.Drawing.Size(977, 500)
        Me.SplitContainer2.SplitterDistance = 411
        Me.SplitContainer2.SplitterWidth = 5
        Me.SplitContainer2.TabIndex = 0
        '
        'picPreview
        '
        Me.picPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picPreview.Location = New System.Drawing.Point(0, 0)
        Me.picPreview.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.Size = New System.Drawing.Size(411, 500)
        Me.picPreview.TabIndex = 22
        Me.picPreview.TabStop = False
        '
        'picReferenceImage
        '
        Me.picReferenceImage.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        Me.picReferenceImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picReferenceImage.Location = New System.Drawing.Point(0, 0)
        Me.picReferenceImage.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.picReferenceImage.Name = "picReferenceImage"
        Me.picReferenceImage.Size = New System.Drawing.Size(561, 500)
        Me.picReferenceImage.TabIndex = 23
        Me.picReferenceImage.TabStop = False
        '
        'picAdjuster
        '
        Me.picAdjuster.BackColor = System.Drawing.Color.Black
        Me.picAdjuster.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAdjuster.Location = New System.Drawing.Point(385, 30)
        Me.picAdjuster.Name = "picAdjuster"
        Me.picAdjuster.Size = New System.Drawing.Size(90, 90)
        Me.picAdjuster.TabIndex = 64
        Me.picAdjuster.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(306, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 17)
        Me.Label4.TabIndex = 63
        Me.Label4.Text = "補正量設定"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label3.Location = New System.Drawing.Point(671, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(294, 17)
        Me.Label3.TabIndex = 62
        Me.Label3.Text = "右クリックメニューでポイントの追加・削除ができます↑"
        '
        'cbtDown
        '
        Me.cbtDown.BackColorEnter = System.Drawing.Color.FromArgb(CType(CType(103, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.cbtDown.BackColorPushued = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.cbtDown.Direction = FlatAide.eDirection.Down
        Me.cbtDown.Font = New System.Drawing.Font("MS UI Gothic", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbtDown.HilightColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cbtDown.Location = New System.Drawing.Point(416, 121)
        Me.cbtDown.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cbtDown.Name = "cbtDown"
        Me.cbtDown.ShadowColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.cbtDown.Size = New System.Drawing.Size(30, 19)
        Me.cbtDown.TabIndex = 61
        Me.cbtDown.ToolTipCaption = ""
        Me.cbtDown.TriangleColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        '
        'cbtRight
        '
        Me.cbtRight.BackColorEnter = System.Drawing.Color.FromArgb(CType(CType(103, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.cbtRight.BackColorPushued = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.cbtRight.Direction = FlatAide.eDirection.Right
        Me.cbtRight.Font = New System.Drawing.Font("MS UI Gothic", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbtRight.HilightColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cbtRight.Location = New System.Drawing.Point(477, 59)
        Me.cbtRight.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cbtRight.Name = "cbtRight"
        Me.cbtRight.ShadowColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.cbtRight.Size = New System.Drawing.Size(19, 30)
        Me.cbtRight.TabIndex = 60
        Me.cbtRight.ToolTipCaption = ""
        Me.cbtRight.TriangleColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        '
        'cbtLeft
        '
        Me.cbtLeft.BackColorEnter = System.Drawing.Color.FromArgb(CType(CType(103, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.cbtLeft.BackColorPushued = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.cbtLeft.Direction = FlatAide.eDirection.Left
        Me.cbtLeft.Font = New System.Drawing.Font("MS UI Gothic", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbtLeft.HilightColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cbtLeft.Location = New System.Drawing.Point(365, 59)
        Me.cbtLeft.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cbtLeft.Name = "cbtLeft"
        Me.cbtLeft.ShadowColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.cbtLeft.Size = New System.Drawing.Size(19, 30)
        Me.cbtLeft.TabIndex = 59
        Me.cbtLeft.ToolTipCaption = ""
        Me.cbtLeft.TriangleColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        '
        'cbtUp
        '
        Me.cbtUp.BackColorEnter = System.Drawing.Color.FromArgb(CType(CType(103, Byte), Integer), CType(CType(103, Byte), Integer), CType(CType(103, Byte), Integer))
        Me.cbtUp.BackColorPushued = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.cbtUp.Direction = FlatAide.eDirection.Up
        Me.cbtUp.Font = New System.Drawing.Font("MS UI Gothic", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbtUp.HilightColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cbtUp.Location = New System.Drawing.Point(416, 10)
        Me.cbtUp.Margin = New System.Windows.Forms.Padding(2, 2, 2, 2)
        Me.cbtUp.Name = "cbtUp"
        Me.cbtUp.ShadowColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(33, Byte), Integer))
        Me.cbtUp.Size = New System.Drawing.Size(30, 19)
        Me.cbtUp.TabIndex = 58
        Me.cbtUp.ToolTipCaption = "Shiftキーを押しながらクリックすると0.5単位で増減"
        Me.cbtUp.TriangleColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer), CType(CType(230, Byte), Integer))
        '
        'nudMoveY
        '
        Me.nudMoveY.DecimalPlaces = 1
        Me.nudMoveY.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudMoveY.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMoveY.Location = New System.Drawing.Point(539, 93)
        Me.nudMoveY.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMoveY.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.nudMoveY.Name = "nudMoveY"
        Me.nudMoveY.Size = New System.Drawing.Size(51, 25)
        Me.nudMoveY.TabIndex = 57
        Me.nudMoveY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(518, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(15, 17)
        Me.Label2.TabIndex = 56
        Me.Label2.Text = "Y"
        '
        'nudMoveX
        '
        Me.nudMoveX.DecimalPlaces = 1
        Me.nudMoveX.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.nudMoveX.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.nudMoveX.Location = New System.Drawing.Point(539, 59)
        Me.nudMoveX.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMoveX.Minimum = New Decimal(New Integer() {10, 0, 0, -2147483648})
        Me.nudMoveX.Name = "nudMoveX"
        Me.nudMoveX.Size = New System.Drawing.Size(51, 25)
        Me.nudMoveX.TabIndex = 55
        Me.nudMoveX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(518, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(15, 17)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "X"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.radChannelB)
        Me.Panel2.Controls.Add(Me.radChannelG)
        Me.Panel2.Controls.Add(Me.radChannelR)
        Me.Panel2.Controls.Add(Me.radChannelRGB)
        Me.Panel2.Location = New System.Drawing.Point(32, 39)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(202, 53)
        Me.Panel2.TabIndex = 49
        '
        'radChannelB
        '
        Me.radChannelB.AutoSize = True
        Me.radChannelB.Location = New System.Drawing.Point(136, 29)
        Me.radChannelB.Name = "radChannelB"
        Me.radChannelB.Size = New System.Drawing.Size(52, 16)
        Me.radChannelB.TabIndex = 3
        Me.radChannelB.Text = "Bのみ"
        Me.radChannelB.UseVisualStyleBackColor = True
        '
        'radChannelG
        '
        Me.radChannelG.AutoSize = True
        Me.radChannelG.Location = New System.Drawing.Point(74, 29)
        Me.radChannelG.Name = "radChannelG"
        Me.radChannelG.Size = New System.Drawing.Size(52, 16)
        Me.radChannelG.TabIndex = 2
        Me.radChannelG.Text = "Gのみ"
        Me.radChannelG.UseVisualStyleBackColor = True
        '
        'radChannelR
        '
        Me.radChannelR.AutoSize = True
        Me.radChannelR.Location = New System.Drawing.Point(12, 29)
        Me.radChannelR.Name = "radChannelR"
        Me.radChannelR.Size = New System.Drawing.Size(52, 16)
        Me.radChannelR.TabIndex = 1
        Me.radChannelR.Text = "Rのみ"
        Me.radChannelR.UseVisualStyleBackColor = True
        '
        'radChannelRGB
        '
        Me.radChannelRGB.AutoSize = True
        Me.radChannelRGB.Checked = True
        Me.radChannelRGB.Location = New System.Drawing.Point(12, 3)
        Me.radChannelRGB.Name = "radChannelRGB"
        Me.radChannelRGB.Size = New System.Drawing.Size(71, 16)
        Me.radChannelRGB.TabIndex = 0
        Me.radChannelRGB.TabStop = True
        Me.radChannelRGB.Text = "RGB平均"
        Me.radChannelRGB.UseVisualStyleBackColor = True
        '
        'GroupPanel2
        '
        Me.GroupPanel2.Location = New System.Drawing.Point(12, 12)
        Me.GroupPanel2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(236, 90)
        Me.GroupPanel2.TabIndex = 48
        Me.GroupPanel2.Title = "チャンネル"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(874, 106)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(80, 40)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "閉じる"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(774, 106)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(80, 40)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "実行"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmAddPoint, Me.tsmRemovePoint})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(151, 48)
        '
        'tsmAddPoint
        '
        Me.tsmAddPoint.Name = "tsmAddPoint"
        Me.tsmAddPoint.Size = New System.Drawing.Size(150, 22)
        Me.tsmAddPoint.Text = "ポイント追加(&A)"
        '
        'tsmRemovePoint
        '
        Me.tsmRemovePoint.Name = "tsmRemovePoint"
        Me.tsmRemovePoint.Size = New System.Drawing.Size(150, 22)
        Me.tsmRemovePoint.Text = "ポイント削除(&D)"
        '
        'ChkCompareDarkOneWay
        '
        Me.ChkCompareDarkOneWay.AutoSize = True
        Me.ChkCompareDarkOneWay.Location = New System.Drawing.Point(33, 119)
        Me.ChkCompareDarkOneWay.Name = "ChkCompareDarkOneWay"
        Me.ChkCompareDarkOneWay.Size = New System.Drawing.Size(83, 16)
        Me.ChkCompareDarkOneWay.TabIndex = 65
        Me.ChkCompareDarkOneWay.Text = "片流れ補正"
        Me.ChkCompareDarkOneWay.UseVisualStyleBackColor = True
        '
        'frmCorrectTrackErr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(977, 669)
        Me.Controls.Add(Me.SplitContainer1)
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCorrectTrackErr"
        Me.Text = "星像流れ補正"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.picPreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picReferenceImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAdjuster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMoveY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMoveX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents picPreview As System.Windows.Forms.PictureBox
    Friend WithEvents picReferenceImage As System.Windows.Forms.PictureBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents radChannelB As RadioButton
    Friend WithEvents radChannelG As RadioButton
    Friend WithEvents radChannelR As RadioButton
    Friend WithEvents radChannelRGB As RadioButton
    Friend WithEvents GroupPanel2 As GroupPanel
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents OK_Button As Button
    Friend WithEvents nudMoveX As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents nudMoveY As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents cbtUp As CursorButton
    Friend WithEvents cbtDown As CursorButton
    Friend WithEvents cbtRight As CursorButton
    Friend WithEvents cbtLeft As CursorButton
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents tsmAddPoint As ToolStripMenuItem
    Friend WithEvents tsmRemovePoint As ToolStripMenuItem
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents picAdjuster As PictureBox
    Friend WithEvents ChkCompareDarkOneWay As CheckBox
End Class
