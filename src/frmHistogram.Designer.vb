<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHistogram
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
        Me.Histogram1 = New FlatAide.Histogram()
        Me.SuspendLayout()
        '
        'Histogram1
        '
        Me.Histogram1.BrushColorB = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Histogram1.BrushColorG = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.BrushColorR = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.BrushColorRGB = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.ForeColor = System.Drawing.Color.White
        Me.Histogram1.Location = New System.Drawing.Point(12, 12)
        Me.Histogram1.Max = 255
        Me.Histogram1.Min = 0
        Me.Histogram1.Name = "Histogram1"
        Me.Histogram1.PenColorB = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Histogram1.PenColorG = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Histogram1.PenColorR = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Histogram1.PenColorRGB = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Histogram1.Size = New System.Drawing.Size(427, 327)
        Me.Histogram1.TabIndex = 0
        Me.Histogram1.Tiff = Nothing
        '
        'frmHistogram
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(451, 364)
        Me.Controls.Add(Me.Histogram1)
        Me.Name = "frmHistogram"
        Me.Text = "frmHistogram"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Histogram1 As Histogram
End Class
