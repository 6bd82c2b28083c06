<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImageSelector))
        Me.lvImages = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.PanelPicture1 = New FlatAide.PanelPicture()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.radCrop = New System.Windows.Forms.RadioButton()
        Me.radFit = New System.Windows.Forms.RadioButton()
        Me.Histogram1 = New FlatAide.Histogram()
        Me.rtxFileSpec = New System.Windows.Forms.RichTextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lvImages
        '
        Me.lvImages.AllowDrop = True
        Me.lvImages.BackColor = System.Drawing.SystemColors.Desktop
        Me.lvImages.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lvImages.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvImages.GridLines = True
        Me.lvImages.Location = New System.Drawing.Point(0, 0)
        Me.lvImages.Name = "lvImages"
        Me.lvImages.OwnerDraw = True
        Me.lvImages.Size = New System.Drawing.Size(860, 829)
        Me.lvImages.TabIndex = 4
        Me.lvImages.TileSize = New System.Drawing.Size(240, 180)
        Me.lvImages.UseCompatibleStateImageBehavior = False
        Me.lvImages.View = System.Windows.Forms.View.Tile
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnAdd.Location = New System.Drawing.Point(12, 460)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(106, 33)
        Me.btnAdd.TabIndex = 108
        Me.btnAdd.Text = "+ ファイル追加"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'PanelPicture1
        '
        Me.PanelPicture1.AllowDrop = True
        Me.PanelPicture1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.PanelPicture1.AutoScroll = True
        Me.PanelPicture1.DragMode = FlatAide.EnumDragMode.HandScroll
        Me.PanelPicture1.FileName = ""
        Me.PanelPicture1.IsSaved = True
        Me.PanelPicture1.Location = New System.Drawing.Point(0, 35)
        Me.PanelPicture1.Margin = New System.Windows.Forms.Padding(3, 6, 3, 6)
        Me.PanelPicture1.Name = "PanelPicture1"
        Me.PanelPicture1.PenSize = 50
        Me.PanelPicture1.PenStyle = FlatAide.ePenStyle.Solid
        Me.PanelPicture1.PictureLocation = New System.Drawing.Point(0, 0)
        Me.PanelPicture1.PixelInfo = ""
        Me.PanelPicture1.Size = New System.Drawing.Size(390, 260)
        Me.PanelPicture1.TabIndex = 109
        Me.PanelPicture1.Tag = "ShadingOriginal"
        Me.PanelPicture1.Tiff = Nothing
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lvImages)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1257, 829)
        Me.SplitContainer1.SplitterDistance = 860
        Me.SplitContainer1.TabIndex = 110
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.radCrop)
        Me.SplitContainer2.Panel1.Controls.Add(Me.PanelPicture1)
        Me.SplitContainer2.Panel1.Controls.Add(Me.radFit)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.Histogram1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.rtxFileSpec)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnClose)
        Me.SplitContainer2.Panel2.Controls.Add(Me.btnAdd)
        Me.SplitContainer2.Size = New System.Drawing.Size(393, 829)
        Me.SplitContainer2.SplitterDistance = 295
        Me.SplitContainer2.TabIndex = 0
        '
        'radCrop
        '
        Me.radCrop.AutoSize = True
        Me.radCrop.Location = New System.Drawing.Point(136, 12)
        Me.radCrop.Name = "radCrop"
        Me.radCrop.Size = New System.Drawing.Size(92, 21)
        Me.radCrop.TabIndex = 113
        Me.radCrop.TabStop = True
        Me.radCrop.Text = "部分等倍表示"
        Me.radCrop.UseVisualStyleBackColor = True
        '
        'radFit
        '
        Me.radFit.AutoSize = True
        Me.radFit.Location = New System.Drawing.Point(12, 12)
        Me.radFit.Name = "radFit"
        Me.radFit.Size = New System.Drawing.Size(92, 21)
        Me.radFit.TabIndex = 112
        Me.radFit.TabStop = True
        Me.radFit.Text = "全体縮小表示"
        Me.radFit.UseVisualStyleBackColor = True
        '
        'Histogram1
        '
        Me.Histogram1.BrushColorB = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Histogram1.BrushColorG = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.BrushColorR = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.BrushColorRGB = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.Histogram1.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Histogram1.Img0Pos = 48
        Me.Histogram1.Img65535Pos = 190
        Me.Histogram1.Location = New System.Drawing.Point(12, 245)
        Me.Histogram1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Histogram1.Max = 65535
        Me.Histogram1.Min = 0
        Me.Histogram1.Name = "Histogram1"
        Me.Histogram1.PenColorB = System.Drawing.Color.FromArgb(CType(CType(30, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Histogram1.PenColorG = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Histogram1.PenColorR = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Histogram1.PenColorRGB = System.Drawing.Color.FromArgb(CType(CType(54, Byte), Integer), CType(CType(54, Byte), Integer), CType(CType(54, Byte), Integer))
        Me.Histogram1.Size = New System.Drawing.Size(238, 139)
        Me.Histogram1.TabIndex = 111
        Me.Histogram1.TargetPlane = FlatAide.eRGB.Luminance
        Me.Histogram1.Tiff = Nothing
        '
        'rtxFileSpec
        '
        Me.rtxFileSpec.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.rtxFileSpec.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxFileSpec.Font = New System.Drawing.Font("メイリオ", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rtxFileSpec.ForeColor = System.Drawing.SystemColors.Info
        Me.rtxFileSpec.Location = New System.Drawing.Point(3, 5)
        Me.rtxFileSpec.Name = "rtxFileSpec"
        Me.rtxFileSpec.Size = New System.Drawing.Size(387, 233)
        Me.rtxFileSpec.TabIndex = 110
        Me.rtxFileSpec.Text = "Filename and spec"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClose.Location = New System.Drawing.Point(255, 460)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(106, 33)
        Me.btnClose.TabIndex = 109
        Me.btnClose.Text = "閉じる"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmImageSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1257, 829)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmImageSelector"
        Me.Text = "イメージセレクター"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lvImages As ListView
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Friend WithEvents btnAdd As Button
    Friend WithEvents PanelPicture1 As PanelPicture
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents btnClose As Button
    Friend WithEvents rtxFileSpec As RichTextBox
    Friend WithEvents radCrop As RadioButton
    Friend WithEvents radFit As RadioButton
    Friend WithEvents Histogram1 As Histogram
End Class
