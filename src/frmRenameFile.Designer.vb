<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRenameFile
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
        Me.btnRefFolder = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPattern = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBaseName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.nudStart = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nudDigits = New System.Windows.Forms.NumericUpDown()
        Me.lvFiles = New System.Windows.Forms.ListView()
        Me.colOld = New System.Windows.Forms.ColumnHeader()
        Me.colNew = New System.Windows.Forms.ColumnHeader()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.nudStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDigits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "フォルダ"
        '
        'txtFolder
        '
        Me.txtFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFolder.Location = New System.Drawing.Point(90, 12)
        Me.txtFolder.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtFolder.ForeColor = System.Drawing.Color.White
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(380, 24)
        Me.txtFolder.TabIndex = 1
        '
        'btnRefFolder
        '
        Me.btnRefFolder.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRefFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefFolder.Location = New System.Drawing.Point(476, 10)
        Me.btnRefFolder.Name = "btnRefFolder"
        Me.btnRefFolder.Size = New System.Drawing.Size(60, 28)
        Me.btnRefFolder.TabIndex = 2
        Me.btnRefFolder.Text = "参照..."
        Me.btnRefFolder.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "対象ファイル"
        '
        'txtPattern
        '
        Me.txtPattern.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPattern.Location = New System.Drawing.Point(90, 44)
        Me.txtPattern.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPattern.ForeColor = System.Drawing.Color.White
        Me.txtPattern.Name = "txtPattern"
        Me.txtPattern.Size = New System.Drawing.Size(100, 24)
        Me.txtPattern.TabIndex = 4
        Me.txtPattern.Text = "*.*"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(200, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(60, 17)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "ファイル名"
        '
        'txtBaseName
        '
        Me.txtBaseName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtBaseName.Location = New System.Drawing.Point(266, 44)
        Me.txtBaseName.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtBaseName.ForeColor = System.Drawing.Color.White
        Me.txtBaseName.Name = "txtBaseName"
        Me.txtBaseName.Size = New System.Drawing.Size(140, 24)
        Me.txtBaseName.TabIndex = 6
        Me.txtBaseName.Text = "IMG_"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 79)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 17)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "開始番号"
        '
        'nudStart
        '
        Me.nudStart.Location = New System.Drawing.Point(90, 76)
        Me.nudStart.Maximum = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.nudStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudStart.ForeColor = System.Drawing.Color.White
        Me.nudStart.Name = "nudStart"
        Me.nudStart.Size = New System.Drawing.Size(100, 24)
        Me.nudStart.TabIndex = 8
        Me.nudStart.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(200, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(34, 17)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "桁数"
        '
        'nudDigits
        '
        Me.nudDigits.Location = New System.Drawing.Point(266, 76)
        Me.nudDigits.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudDigits.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDigits.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.nudDigits.ForeColor = System.Drawing.Color.White
        Me.nudDigits.Name = "nudDigits"
        Me.nudDigits.Size = New System.Drawing.Size(60, 24)
        Me.nudDigits.TabIndex = 10
        Me.nudDigits.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'lvFiles
        '
        Me.lvFiles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colOld, Me.colNew})
        Me.lvFiles.FullRowSelect = True
        Me.lvFiles.HideSelection = False
        Me.lvFiles.Location = New System.Drawing.Point(12, 110)
        Me.lvFiles.Name = "lvFiles"
        Me.lvFiles.Size = New System.Drawing.Size(524, 260)
        Me.lvFiles.TabIndex = 11
        Me.lvFiles.UseCompatibleStateImageBehavior = False
        Me.lvFiles.View = System.Windows.Forms.View.Details
        '
        'colOld
        '
        Me.colOld.Text = "変更前"
        Me.colOld.Width = 250
        '
        'colNew
        '
        Me.colNew.Text = "変更後"
        Me.colNew.Width = 250
        '
        'btnRename
        '
        Me.btnRename.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRename.Location = New System.Drawing.Point(362, 380)
        Me.btnRename.Name = "btnRename"
        Me.btnRename.Size = New System.Drawing.Size(84, 32)
        Me.btnRename.TabIndex = 12
        Me.btnRename.Text = "実行"
        Me.btnRename.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Location = New System.Drawing.Point(452, 380)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(84, 32)
        Me.btnClose.TabIndex = 13
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmRenameFile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(548, 424)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnRename)
        Me.Controls.Add(Me.lvFiles)
        Me.Controls.Add(Me.nudDigits)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.nudStart)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtBaseName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtPattern)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnRefFolder)
        Me.Controls.Add(Me.txtFolder)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.Name = "frmRenameFile"
        Me.Text = "ファイル名連番一括変更"
        CType(Me.nudStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDigits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents txtFolder As TextBox
    Friend WithEvents btnRefFolder As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtPattern As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtBaseName As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents nudStart As NumericUpDown
    Friend WithEvents Label5 As Label
    Friend WithEvents nudDigits As NumericUpDown
    Friend WithEvents lvFiles As ListView
    Friend WithEvents colOld As ColumnHeader
    Friend WithEvents colNew As ColumnHeader
    Friend WithEvents btnRename As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
End Class
