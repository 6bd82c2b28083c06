<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DlgMultiChannelLoad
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
        Me.lblFiles = New System.Windows.Forms.Label()
        Me.lblR = New System.Windows.Forms.Label()
        Me.lblG = New System.Windows.Forms.Label()
        Me.lblB = New System.Windows.Forms.Label()
        Me.lblFile1 = New System.Windows.Forms.Label()
        Me.txtFile1 = New System.Windows.Forms.TextBox()
        Me.btnFile1 = New System.Windows.Forms.Button()
        Me.nudR1 = New System.Windows.Forms.NumericUpDown()
        Me.nudG1 = New System.Windows.Forms.NumericUpDown()
        Me.nudB1 = New System.Windows.Forms.NumericUpDown()
        Me.lblFile2 = New System.Windows.Forms.Label()
        Me.txtFile2 = New System.Windows.Forms.TextBox()
        Me.btnFile2 = New System.Windows.Forms.Button()
        Me.nudR2 = New System.Windows.Forms.NumericUpDown()
        Me.nudG2 = New System.Windows.Forms.NumericUpDown()
        Me.nudB2 = New System.Windows.Forms.NumericUpDown()
        Me.lblFile3 = New System.Windows.Forms.Label()
        Me.txtFile3 = New System.Windows.Forms.TextBox()
        Me.btnFile3 = New System.Windows.Forms.Button()
        Me.nudR3 = New System.Windows.Forms.NumericUpDown()
        Me.nudG3 = New System.Windows.Forms.NumericUpDown()
        Me.nudB3 = New System.Windows.Forms.NumericUpDown()
        Me.lblFile4 = New System.Windows.Forms.Label()
        Me.txtFile4 = New System.Windows.Forms.TextBox()
        Me.btnFile4 = New System.Windows.Forms.Button()
        Me.nudR4 = New System.Windows.Forms.NumericUpDown()
        Me.nudG4 = New System.Windows.Forms.NumericUpDown()
        Me.nudB4 = New System.Windows.Forms.NumericUpDown()
        Me.lblFile5 = New System.Windows.Forms.Label()
        Me.txtFile5 = New System.Windows.Forms.TextBox()
        Me.btnFile5 = New System.Windows.Forms.Button()
        Me.nudR5 = New System.Windows.Forms.NumericUpDown()
        Me.nudG5 = New System.Windows.Forms.NumericUpDown()
        Me.nudB5 = New System.Windows.Forms.NumericUpDown()
        Me.lblFile6 = New System.Windows.Forms.Label()
        Me.txtFile6 = New System.Windows.Forms.TextBox()
        Me.btnFile6 = New System.Windows.Forms.Button()
        Me.nudR6 = New System.Windows.Forms.NumericUpDown()
        Me.nudG6 = New System.Windows.Forms.NumericUpDown()
        Me.nudB6 = New System.Windows.Forms.NumericUpDown()
        Me.lblPriority = New System.Windows.Forms.Label()
        Me.cboPriorityR = New System.Windows.Forms.ComboBox()
        Me.cboPriorityG = New System.Windows.Forms.ComboBox()
        Me.cboPriorityB = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.nudR1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudG1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudB1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudR2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudG2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudB2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudR3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudG3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudB3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudR4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudG4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudB4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudR5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudG5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudB5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudR6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudG6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudB6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFiles
        '
        Me.lblFiles.AutoSize = True
        Me.lblFiles.Location = New System.Drawing.Point(30, 12)
        Me.lblFiles.Name = "lblFiles"
        Me.lblFiles.TabIndex = 0
        Me.lblFiles.Text = "ファイル（モノクロまたはカラー）"
        '
        'lblR
        '
        Me.lblR.AutoSize = True
        Me.lblR.Location = New System.Drawing.Point(470, 12)
        Me.lblR.Name = "lblR"
        Me.lblR.TabIndex = 1
        Me.lblR.Text = "R %"
        '
        'lblG
        '
        Me.lblG.AutoSize = True
        Me.lblG.Location = New System.Drawing.Point(536, 12)
        Me.lblG.Name = "lblG"
        Me.lblG.TabIndex = 2
        Me.lblG.Text = "G %"
        '
        'lblB
        '
        Me.lblB.AutoSize = True
        Me.lblB.Location = New System.Drawing.Point(602, 12)
        Me.lblB.Name = "lblB"
        Me.lblB.TabIndex = 3
        Me.lblB.Text = "B %"
        '
        'lblFile1
        '
        Me.lblFile1.AutoSize = True
        Me.lblFile1.Location = New System.Drawing.Point(12, 41)
        Me.lblFile1.Name = "lblFile1"
        Me.lblFile1.TabIndex = 4
        Me.lblFile1.Text = "1"
        '
        'txtFile1
        '
        Me.txtFile1.AllowDrop = True
        Me.txtFile1.Location = New System.Drawing.Point(30, 38)
        Me.txtFile1.Name = "txtFile1"
        Me.txtFile1.Size = New System.Drawing.Size(372, 24)
        Me.txtFile1.TabIndex = 5
        '
        'btnFile1
        '
        Me.btnFile1.Location = New System.Drawing.Point(408, 37)
        Me.btnFile1.Name = "btnFile1"
        Me.btnFile1.Size = New System.Drawing.Size(42, 26)
        Me.btnFile1.TabIndex = 6
        Me.btnFile1.Text = "..."
        Me.btnFile1.UseVisualStyleBackColor = True
        '
        'nudR1
        '
        Me.nudR1.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudR1.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudR1.Location = New System.Drawing.Point(460, 38)
        Me.nudR1.Name = "nudR1"
        Me.nudR1.Size = New System.Drawing.Size(60, 24)
        Me.nudR1.TabIndex = 7
        '
        'nudG1
        '
        Me.nudG1.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudG1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudG1.Location = New System.Drawing.Point(526, 38)
        Me.nudG1.Name = "nudG1"
        Me.nudG1.Size = New System.Drawing.Size(60, 24)
        Me.nudG1.TabIndex = 8
        '
        'nudB1
        '
        Me.nudB1.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudB1.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudB1.Location = New System.Drawing.Point(592, 38)
        Me.nudB1.Name = "nudB1"
        Me.nudB1.Size = New System.Drawing.Size(60, 24)
        Me.nudB1.TabIndex = 9
        '
        'lblFile2
        '
        Me.lblFile2.AutoSize = True
        Me.lblFile2.Location = New System.Drawing.Point(12, 73)
        Me.lblFile2.Name = "lblFile2"
        Me.lblFile2.TabIndex = 10
        Me.lblFile2.Text = "2"
        '
        'txtFile2
        '
        Me.txtFile2.AllowDrop = True
        Me.txtFile2.Location = New System.Drawing.Point(30, 70)
        Me.txtFile2.Name = "txtFile2"
        Me.txtFile2.Size = New System.Drawing.Size(372, 24)
        Me.txtFile2.TabIndex = 11
        '
        'btnFile2
        '
        Me.btnFile2.Location = New System.Drawing.Point(408, 69)
        Me.btnFile2.Name = "btnFile2"
        Me.btnFile2.Size = New System.Drawing.Size(42, 26)
        Me.btnFile2.TabIndex = 12
        Me.btnFile2.Text = "..."
        Me.btnFile2.UseVisualStyleBackColor = True
        '
        'nudR2
        '
        Me.nudR2.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudR2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudR2.Location = New System.Drawing.Point(460, 70)
        Me.nudR2.Name = "nudR2"
        Me.nudR2.Size = New System.Drawing.Size(60, 24)
        Me.nudR2.TabIndex = 13
        '
        'nudG2
        '
        Me.nudG2.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudG2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudG2.Location = New System.Drawing.Point(526, 70)
        Me.nudG2.Name = "nudG2"
        Me.nudG2.Size = New System.Drawing.Size(60, 24)
        Me.nudG2.TabIndex = 14
        '
        'nudB2
        '
        Me.nudB2.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudB2.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudB2.Location = New System.Drawing.Point(592, 70)
        Me.nudB2.Name = "nudB2"
        Me.nudB2.Size = New System.Drawing.Size(60, 24)
        Me.nudB2.TabIndex = 15
        '
        'lblFile3
        '
        Me.lblFile3.AutoSize = True
        Me.lblFile3.Location = New System.Drawing.Point(12, 105)
        Me.lblFile3.Name = "lblFile3"
        Me.lblFile3.TabIndex = 16
        Me.lblFile3.Text = "3"
        '
        'txtFile3
        '
        Me.txtFile3.AllowDrop = True
        Me.txtFile3.Location = New System.Drawing.Point(30, 102)
        Me.txtFile3.Name = "txtFile3"
        Me.txtFile3.Size = New System.Drawing.Size(372, 24)
        Me.txtFile3.TabIndex = 17
        '
        'btnFile3
        '
        Me.btnFile3.Location = New System.Drawing.Point(408, 101)
        Me.btnFile3.Name = "btnFile3"
        Me.btnFile3.Size = New System.Drawing.Size(42, 26)
        Me.btnFile3.TabIndex = 18
        Me.btnFile3.Text = "..."
        Me.btnFile3.UseVisualStyleBackColor = True
        '
        'nudR3
        '
        Me.nudR3.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudR3.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudR3.Location = New System.Drawing.Point(460, 102)
        Me.nudR3.Name = "nudR3"
        Me.nudR3.Size = New System.Drawing.Size(60, 24)
        Me.nudR3.TabIndex = 19
        '
        'nudG3
        '
        Me.nudG3.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudG3.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudG3.Location = New System.Drawing.Point(526, 102)
        Me.nudG3.Name = "nudG3"
        Me.nudG3.Size = New System.Drawing.Size(60, 24)
        Me.nudG3.TabIndex = 20
        '
        'nudB3
        '
        Me.nudB3.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudB3.Value = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudB3.Location = New System.Drawing.Point(592, 102)
        Me.nudB3.Name = "nudB3"
        Me.nudB3.Size = New System.Drawing.Size(60, 24)
        Me.nudB3.TabIndex = 21
        '
        'lblFile4
        '
        Me.lblFile4.AutoSize = True
        Me.lblFile4.Location = New System.Drawing.Point(12, 137)
        Me.lblFile4.Name = "lblFile4"
        Me.lblFile4.TabIndex = 22
        Me.lblFile4.Text = "4"
        '
        'txtFile4
        '
        Me.txtFile4.AllowDrop = True
        Me.txtFile4.Location = New System.Drawing.Point(30, 134)
        Me.txtFile4.Name = "txtFile4"
        Me.txtFile4.Size = New System.Drawing.Size(372, 24)
        Me.txtFile4.TabIndex = 23
        '
        'btnFile4
        '
        Me.btnFile4.Location = New System.Drawing.Point(408, 133)
        Me.btnFile4.Name = "btnFile4"
        Me.btnFile4.Size = New System.Drawing.Size(42, 26)
        Me.btnFile4.TabIndex = 24
        Me.btnFile4.Text = "..."
        Me.btnFile4.UseVisualStyleBackColor = True
        '
        'nudR4
        '
        Me.nudR4.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudR4.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudR4.Location = New System.Drawing.Point(460, 134)
        Me.nudR4.Name = "nudR4"
        Me.nudR4.Size = New System.Drawing.Size(60, 24)
        Me.nudR4.TabIndex = 25
        '
        'nudG4
        '
        Me.nudG4.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudG4.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudG4.Location = New System.Drawing.Point(526, 134)
        Me.nudG4.Name = "nudG4"
        Me.nudG4.Size = New System.Drawing.Size(60, 24)
        Me.nudG4.TabIndex = 26
        '
        'nudB4
        '
        Me.nudB4.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudB4.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudB4.Location = New System.Drawing.Point(592, 134)
        Me.nudB4.Name = "nudB4"
        Me.nudB4.Size = New System.Drawing.Size(60, 24)
        Me.nudB4.TabIndex = 27
        '
        'lblFile5
        '
        Me.lblFile5.AutoSize = True
        Me.lblFile5.Location = New System.Drawing.Point(12, 169)
        Me.lblFile5.Name = "lblFile5"
        Me.lblFile5.TabIndex = 28
        Me.lblFile5.Text = "5"
        '
        'txtFile5
        '
        Me.txtFile5.AllowDrop = True
        Me.txtFile5.Location = New System.Drawing.Point(30, 166)
        Me.txtFile5.Name = "txtFile5"
        Me.txtFile5.Size = New System.Drawing.Size(372, 24)
        Me.txtFile5.TabIndex = 29
        '
        'btnFile5
        '
        Me.btnFile5.Location = New System.Drawing.Point(408, 165)
        Me.btnFile5.Name = "btnFile5"
        Me.btnFile5.Size = New System.Drawing.Size(42, 26)
        Me.btnFile5.TabIndex = 30
        Me.btnFile5.Text = "..."
        Me.btnFile5.UseVisualStyleBackColor = True
        '
        'nudR5
        '
        Me.nudR5.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudR5.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudR5.Location = New System.Drawing.Point(460, 166)
        Me.nudR5.Name = "nudR5"
        Me.nudR5.Size = New System.Drawing.Size(60, 24)
        Me.nudR5.TabIndex = 31
        '
        'nudG5
        '
        Me.nudG5.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudG5.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudG5.Location = New System.Drawing.Point(526, 166)
        Me.nudG5.Name = "nudG5"
        Me.nudG5.Size = New System.Drawing.Size(60, 24)
        Me.nudG5.TabIndex = 32
        '
        'nudB5
        '
        Me.nudB5.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudB5.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudB5.Location = New System.Drawing.Point(592, 166)
        Me.nudB5.Name = "nudB5"
        Me.nudB5.Size = New System.Drawing.Size(60, 24)
        Me.nudB5.TabIndex = 33
        '
        'lblFile6
        '
        Me.lblFile6.AutoSize = True
        Me.lblFile6.Location = New System.Drawing.Point(12, 201)
        Me.lblFile6.Name = "lblFile6"
        Me.lblFile6.TabIndex = 34
        Me.lblFile6.Text = "6"
        '
        'txtFile6
        '
        Me.txtFile6.AllowDrop = True
        Me.txtFile6.Location = New System.Drawing.Point(30, 198)
        Me.txtFile6.Name = "txtFile6"
        Me.txtFile6.Size = New System.Drawing.Size(372, 24)
        Me.txtFile6.TabIndex = 35
        '
        'btnFile6
        '
        Me.btnFile6.Location = New System.Drawing.Point(408, 197)
        Me.btnFile6.Name = "btnFile6"
        Me.btnFile6.Size = New System.Drawing.Size(42, 26)
        Me.btnFile6.TabIndex = 36
        Me.btnFile6.Text = "..."
        Me.btnFile6.UseVisualStyleBackColor = True
        '
        'nudR6
        '
        Me.nudR6.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudR6.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudR6.Location = New System.Drawing.Point(460, 198)
        Me.nudR6.Name = "nudR6"
        Me.nudR6.Size = New System.Drawing.Size(60, 24)
        Me.nudR6.TabIndex = 37
        '
        'nudG6
        '
        Me.nudG6.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudG6.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudG6.Location = New System.Drawing.Point(526, 198)
        Me.nudG6.Name = "nudG6"
        Me.nudG6.Size = New System.Drawing.Size(60, 24)
        Me.nudG6.TabIndex = 38
        '
        'nudB6
        '
        Me.nudB6.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudB6.Value = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudB6.Location = New System.Drawing.Point(592, 198)
        Me.nudB6.Name = "nudB6"
        Me.nudB6.Size = New System.Drawing.Size(60, 24)
        Me.nudB6.TabIndex = 39
        '
        'lblPriority
        '
        Me.lblPriority.AutoSize = True
        Me.lblPriority.Location = New System.Drawing.Point(200, 241)
        Me.lblPriority.Name = "lblPriority"
        Me.lblPriority.TabIndex = 40
        Me.lblPriority.Text = "レベル設定を引き継ぐファイル"
        '
        'cboPriorityR
        '
        Me.cboPriorityR.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriorityR.FormattingEnabled = True
        Me.cboPriorityR.Items.AddRange(New Object() {"自動", "1", "2", "3", "4", "5", "6"})
        Me.cboPriorityR.Location = New System.Drawing.Point(460, 238)
        Me.cboPriorityR.Name = "cboPriorityR"
        Me.cboPriorityR.Size = New System.Drawing.Size(60, 25)
        Me.cboPriorityR.TabIndex = 41
        '
        'cboPriorityG
        '
        Me.cboPriorityG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriorityG.FormattingEnabled = True
        Me.cboPriorityG.Items.AddRange(New Object() {"自動", "1", "2", "3", "4", "5", "6"})
        Me.cboPriorityG.Location = New System.Drawing.Point(526, 238)
        Me.cboPriorityG.Name = "cboPriorityG"
        Me.cboPriorityG.Size = New System.Drawing.Size(60, 25)
        Me.cboPriorityG.TabIndex = 42
        '
        'cboPriorityB
        '
        Me.cboPriorityB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPriorityB.FormattingEnabled = True
        Me.cboPriorityB.Items.AddRange(New Object() {"自動", "1", "2", "3", "4", "5", "6"})
        Me.cboPriorityB.Location = New System.Drawing.Point(592, 238)
        Me.cboPriorityB.Name = "cboPriorityB"
        Me.cboPriorityB.Size = New System.Drawing.Size(60, 25)
        Me.cboPriorityB.TabIndex = 43
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(476, 282)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(85, 30)
        Me.btnOK.TabIndex = 44
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(567, 282)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(85, 30)
        Me.btnCancel.TabIndex = 45
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'DlgMultiChannelLoad
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 324)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboPriorityB)
        Me.Controls.Add(Me.cboPriorityG)
        Me.Controls.Add(Me.cboPriorityR)
        Me.Controls.Add(Me.lblPriority)
        Me.Controls.Add(Me.nudB6)
        Me.Controls.Add(Me.nudG6)
        Me.Controls.Add(Me.nudR6)
        Me.Controls.Add(Me.btnFile6)
        Me.Controls.Add(Me.txtFile6)
        Me.Controls.Add(Me.lblFile6)
        Me.Controls.Add(Me.nudB5)
        Me.Controls.Add(Me.nudG5)
        Me.Controls.Add(Me.nudR5)
        Me.Controls.Add(Me.btnFile5)
        Me.Controls.Add(Me.txtFile5)
        Me.Controls.Add(Me.lblFile5)
        Me.Controls.Add(Me.nudB4)
        Me.Controls.Add(Me.nudG4)
        Me.Controls.Add(Me.nudR4)
        Me.Controls.Add(Me.btnFile4)
        Me.Controls.Add(Me.txtFile4)
        Me.Controls.Add(Me.lblFile4)
        Me.Controls.Add(Me.nudB3)
        Me.Controls.Add(Me.nudG3)
        Me.Controls.Add(Me.nudR3)
        Me.Controls.Add(Me.btnFile3)
        Me.Controls.Add(Me.txtFile3)
        Me.Controls.Add(Me.lblFile3)
        Me.Controls.Add(Me.nudB2)
        Me.Controls.Add(Me.nudG2)
        Me.Controls.Add(Me.nudR2)
        Me.Controls.Add(Me.btnFile2)
        Me.Controls.Add(Me.txtFile2)
        Me.Controls.Add(Me.lblFile2)
        Me.Controls.Add(Me.nudB1)
        Me.Controls.Add(Me.nudG1)
        Me.Controls.Add(Me.nudR1)
        Me.Controls.Add(Me.btnFile1)
        Me.Controls.Add(Me.txtFile1)
        Me.Controls.Add(Me.lblFile1)
        Me.Controls.Add(Me.lblB)
        Me.Controls.Add(Me.lblG)
        Me.Controls.Add(Me.lblR)
        Me.Controls.Add(Me.lblFiles)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Name = "DlgMultiChannelLoad"
        Me.Text = "モノクロ画像をＲＧＢ合成して読み込み"
        CType(Me.nudR1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudG1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudB1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudR2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudG2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudB2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudR3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudG3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudB3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudR4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudG4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudB4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudR5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudG5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudB5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudR6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudG6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudB6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblFiles As Label
    Friend WithEvents lblR As Label
    Friend WithEvents lblG As Label
    Friend WithEvents lblB As Label
    Friend WithEvents lblFile1 As Label
    Friend WithEvents txtFile1 As TextBox
    Friend WithEvents btnFile1 As Button
    Friend WithEvents nudR1 As NumericUpDown
    Friend WithEvents nudG1 As NumericUpDown
    Friend WithEvents nudB1 As NumericUpDown
    Friend WithEvents lblFile2 As Label
    Friend WithEvents txtFile2 As TextBox
    Friend WithEvents btnFile2 As Button
    Friend WithEvents nudR2 As NumericUpDown
    Friend WithEvents nudG2 As NumericUpDown
    Friend WithEvents nudB2 As NumericUpDown
    Friend WithEvents lblFile3 As Label
    Friend WithEvents txtFile3 As TextBox
    Friend WithEvents btnFile3 As Button
    Friend WithEvents nudR3 As NumericUpDown
    Friend WithEvents nudG3 As NumericUpDown
    Friend WithEvents nudB3 As NumericUpDown
    Friend WithEvents lblFile4 As Label
    Friend WithEvents txtFile4 As TextBox
    Friend WithEvents btnFile4 As Button
    Friend WithEvents nudR4 As NumericUpDown
    Friend WithEvents nudG4 As NumericUpDown
    Friend WithEvents nudB4 As NumericUpDown
    Friend WithEvents lblFile5 As Label
    Friend WithEvents txtFile5 As TextBox
    Friend WithEvents btnFile5 As Button
    Friend WithEvents nudR5 As NumericUpDown
    Friend WithEvents nudG5 As NumericUpDown
    Friend WithEvents nudB5 As NumericUpDown
    Friend WithEvents lblFile6 As Label
    Friend WithEvents txtFile6 As TextBox
    Friend WithEvents btnFile6 As Button
    Friend WithEvents nudR6 As NumericUpDown
    Friend WithEvents nudG6 As NumericUpDown
    Friend WithEvents nudB6 As NumericUpDown
    Friend WithEvents lblPriority As Label
    Friend WithEvents cboPriorityR As ComboBox
    Friend WithEvents cboPriorityG As ComboBox
    Friend WithEvents cboPriorityB As ComboBox
    Friend WithEvents btnOK As Button
    Friend WithEvents btnCancel As Button
End Class
