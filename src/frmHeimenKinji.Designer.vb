<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHeimenKinji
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
        Me.rtfDataTable = New System.Windows.Forms.RichTextBox()
        Me.rtfCountTable = New System.Windows.Forms.RichTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rtfResult = New System.Windows.Forms.RichTextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "データテーブル"
        '
        'rtfDataTable
        '
        Me.rtfDataTable.Location = New System.Drawing.Point(15, 29)
        Me.rtfDataTable.Name = "rtfDataTable"
        Me.rtfDataTable.Size = New System.Drawing.Size(630, 372)
        Me.rtfDataTable.TabIndex = 1
        Me.rtfDataTable.Text = ""
        '
        'rtfCountTable
        '
        Me.rtfCountTable.Location = New System.Drawing.Point(15, 442)
        Me.rtfCountTable.Name = "rtfCountTable"
        Me.rtfCountTable.Size = New System.Drawing.Size(630, 372)
        Me.rtfCountTable.TabIndex = 3
        Me.rtfCountTable.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 422)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "件数テーブル"
        '
        'rtfResult
        '
        Me.rtfResult.BackColor = System.Drawing.SystemColors.MenuText
        Me.rtfResult.ForeColor = System.Drawing.SystemColors.Window
        Me.rtfResult.Location = New System.Drawing.Point(651, 29)
        Me.rtfResult.Name = "rtfResult"
        Me.rtfResult.Size = New System.Drawing.Size(582, 711)
        Me.rtfResult.TabIndex = 4
        Me.rtfResult.Text = ""
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1098, 768)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(103, 30)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(764, 757)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(119, 41)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "計算"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'frmHeimenKinji
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1238, 822)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.rtfResult)
        Me.Controls.Add(Me.rtfCountTable)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rtfDataTable)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmHeimenKinji"
        Me.Text = "frmHeimenKinji"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents rtfDataTable As RichTextBox
    Friend WithEvents rtfCountTable As RichTextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents rtfResult As RichTextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
End Class
