Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。    
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.MenuStrip4 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMultiChannelLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTileLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRGBSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDivideSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAutoReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExternalEditorSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmFitsNeverAutoBaseLevel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGenerateShading = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStarDetect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveStar = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveStarByStarNetPP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuExternalEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShadingCorrect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFlatCorrect = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBatchShading = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLevelStretch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToneCurve = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFitToReferenceTone = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBlurAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStarSharp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStarSoft = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCorrectGuideErr = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuGradient = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRemoveFringe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStarMask = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStarMaskRev = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStarOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuQualityChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAddCaption = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBaseLevelStretch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateSatImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRestoreSaturation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMakeEdgeTiff = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeToMono = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuChangeToRGB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHikakumeiStack = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDebayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFocusAnalyzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSAO_AOO_Convert = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuColorMapping = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAOO2SAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRGBChannelMixer2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.元画像から作業画像にコピーToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyTo1st = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyTo2nd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyTo3rd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRotate90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRotate270 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRotate180 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReverseEW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReverseNS = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoom100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomFit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZoomDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEmphasize1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEmphasize2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEmphasize3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnu1PixelSqure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu3PixelSqure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu7PixelSqure = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu15PixelSqure = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSectionChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.マニュアルPDFを開くMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHistory = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAdmin = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmInputSereal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ライセンス購入ページへToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmTest2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NarrowColorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateHsvBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateTestTiffToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.断面値ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Make32binToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.その他ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.スケアリング調整補助ツールToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ファイル名連番一括変更ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ホットクールピクセル除去ツールToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.全フォームの位置サイズを初期化ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.設定をすべて初期化ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnZoom100 = New System.Windows.Forms.Button()
        Me.btnZoomFit = New System.Windows.Forms.Button()
        Me.btnZoomUp = New System.Windows.Forms.Button()
        Me.btnZoomDown = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblFileName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblLoadOrSave = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblFileBppInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblFileInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblSeparator1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblPixelInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.mbtRestoreSaturation = New FlatAide.MyButton()
        Me.mbtGradient = New FlatAide.MyButton()
        Me.mbtCorrectGuideErr = New FlatAide.MyButton()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmGenerateShading = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmStarDetect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRemoveStar = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRemoveStarByStarNetPP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmExternalEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmShadingCorrect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFlatCorrect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBatchShading = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmLevelStretch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmToneCurve = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFitToReferenceTone = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBlurAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmStarSharp = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmStarSoft = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCorrectGuideErr = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmGradient = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRemoveFringe = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmStarMask = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmStarMaskRev = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmStarOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmQualtyChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAddCaption = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmBaseLevelStretch = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCreateSatImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRestoreSaturation = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmMakeEdgeTiff = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmChangeToMono = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmChangeToRGB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHikakumeiStack = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmDebayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmFocusAnalyzer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmSAO_AOO_Convert = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmColorMapping = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmAOO2SAO = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRGBChannelMixer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmCopyTo1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCopyTo2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmCopyTo3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmRotate90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRotate270 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRotate180 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmReverseEW = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmReverseNS = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.mbtToneCurve = New FlatAide.MyButton()
        Me.mbtStarSoft = New FlatAide.MyButton()
        Me.ProgressPanel1 = New FlatAide.ProgressPanel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.mbtBlurAll = New FlatAide.MyButton()
        Me.mbtStarSharp = New FlatAide.MyButton()
        Me.mbtLevelStretch = New FlatAide.MyButton()
        Me.mbtShadingCorrect = New FlatAide.MyButton()
        Me.mbtExternalEdit = New FlatAide.MyButton()
        Me.mbtRemoveStar = New FlatAide.MyButton()
        Me.mbtStarDetect = New FlatAide.MyButton()
        Me.mbtGenerateShading = New FlatAide.MyButton()
        Me.mbtSave = New FlatAide.MyButton()
        Me.mbtLoad = New FlatAide.MyButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.mbtBlurPen = New FlatAide.MyButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.mbtRepairBrush = New FlatAide.MyButton()
        Me.lblBlurRadius = New System.Windows.Forms.Label()
        Me.mbtUnmaskPen = New FlatAide.MyButton()
        Me.lblPenSize = New System.Windows.Forms.Label()
        Me.mbtMaskPen = New FlatAide.MyButton()
        Me.lblPenStyle = New System.Windows.Forms.Label()
        Me.mbtTriming = New FlatAide.MyButton()
        Me.sliBlurRadius = New FlatAide.Slider()
        Me.mbtHandScroll = New FlatAide.MyButton()
        Me.sliPenSize = New FlatAide.Slider()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PenStyleIcon1 = New FlatAide.PenStyleIcon()
        Me.TabControl1 = New FlatAide.VisualTabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.PanelPicture1 = New FlatAide.PanelPicture()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.PanelPicture2 = New FlatAide.PanelPicture()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.PanelPicture3 = New FlatAide.PanelPicture()
        Me.ContextMenuStripForTriming = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmTriming = New System.Windows.Forms.ToolStripMenuItem()
        Me.キャンセルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStripRapairMode = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmRepairAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRepairBright = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmRepairDark = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLuminanceMesurement = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmLuminanceMeasurement = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip4.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenu1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.ContextMenuStripForTriming.SuspendLayout()
        Me.ContextMenuStripRapairMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip4
        '
        Me.MenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuProcess, Me.元画像から作業画像にコピーToolStripMenuItem, Me.mnuView, Me.mnuHelp, Me.TestToolStripMenuItem, Me.その他ToolStripMenuItem, Me.ToolStripMenuItem17})
        Me.MenuStrip4.Location = New System.Drawing.Point(3, 3)
        Me.MenuStrip4.Name = "MenuStrip4"
        Me.MenuStrip4.Padding = New System.Windows.Forms.Padding(5, 3, 0, 3)
        Me.MenuStrip4.Size = New System.Drawing.Size(1146, 25)
        Me.MenuStrip4.TabIndex = 15
        Me.MenuStrip4.Text = "MenuStrip4"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLoad, Me.tsmMultiChannelLoad, Me.tsmTileLoad, Me.ToolStripSeparator4, Me.mnuSaveAs, Me.tsmRGBSave, Me.tsmDivideSave, Me.ToolStripMenuItem1, Me.mnuAutoReload, Me.mnuReload, Me.mnuExternalEditorSetting, Me.ToolStripSeparator1, Me.tsmFitsNeverAutoBaseLevel, Me.ToolStripMenuItem2, Me.mnuQuit})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(67, 19)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuLoad
        '
        Me.mnuLoad.Image = CType(resources.GetObject("mnuLoad.Image"), System.Drawing.Image)
        Me.mnuLoad.Name = "mnuLoad"
        Me.mnuLoad.Size = New System.Drawing.Size(313, 22)
        Me.mnuLoad.Text = "画像読み込み(&L)..."
        '
        'tsmMultiChannelLoad
        '
        Me.tsmMultiChannelLoad.Name = "tsmMultiChannelLoad"
        Me.tsmMultiChannelLoad.Size = New System.Drawing.Size(313, 22)
        Me.tsmMultiChannelLoad.Text = "モノクロ画像をＲＧＢ合成して読み込み..."
        '
        'tsmTileLoad
        '
        Me.tsmTileLoad.Name = "tsmTileLoad"
        Me.tsmTileLoad.Size = New System.Drawing.Size(313, 22)
        Me.tsmTileLoad.Text = "画像を連結して読み込み..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(310, 6)
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Image = CType(resources.GetObject("mnuSaveAs.Image"), System.Drawing.Image)
        Me.mnuSaveAs.Name = "mnuSaveAs"
        Me.mnuSaveAs.Size = New System.Drawing.Size(313, 22)
        Me.mnuSaveAs.Text = "名前をつけて保存(&A)..."
        '
        'tsmRGBSave
        '
        Me.tsmRGBSave.Name = "tsmRGBSave"
        Me.tsmRGBSave.Size = New System.Drawing.Size(313, 22)
        Me.tsmRGBSave.Text = "RGBチャンネルに分解して一括保存..."
        '
        'tsmDivideSave
        '
        Me.tsmDivideSave.Name = "tsmDivideSave"
        Me.tsmDivideSave.Size = New System.Drawing.Size(313, 22)
        Me.tsmDivideSave.Text = "領域を分割して一括保存..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(310, 6)
        '
        'mnuAutoReload
        '
        Me.mnuAutoReload.Checked = True
        Me.mnuAutoReload.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAutoReload.Name = "mnuAutoReload"
        Me.mnuAutoReload.Size = New System.Drawing.Size(313, 22)
        Me.mnuAutoReload.Text = "外部編集画像が更新されたら自動読み込みする"
        '
        'mnuReload
        '
        Me.mnuReload.Name = "mnuReload"
        Me.mnuReload.Size = New System.Drawing.Size(313, 22)
        Me.mnuReload.Text = "外部編集画像を読み込み(&R)"
        '
        'mnuExternalEditorSetting
        '
        Me.mnuExternalEditorSetting.Name = "mnuExternalEditorSetting"
        Me.mnuExternalEditorSetting.Size = New System.Drawing.Size(313, 22)
        Me.mnuExternalEditorSetting.Text = "外部編集エディタの設定..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(310, 6)
        '
        'tsmFitsNeverAutoBaseLevel
        '
        Me.tsmFitsNeverAutoBaseLevel.CheckOnClick = True
        Me.tsmFitsNeverAutoBaseLevel.Name = "tsmFitsNeverAutoBaseLevel"
        Me.tsmFitsNeverAutoBaseLevel.Size = New System.Drawing.Size(313, 22)
        Me.tsmFitsNeverAutoBaseLevel.Text = "FITS画像読込み時に表示レベルを自動補正しない"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(310, 6)
        '
        'mnuQuit
        '
        Me.mnuQuit.Name = "mnuQuit"
        Me.mnuQuit.Size = New System.Drawing.Size(313, 22)
        Me.mnuQuit.Text = "終了(&X)"
        '
        'mnuProcess
        '
        Me.mnuProcess.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuGenerateShading, Me.mnuStarDetect, Me.mnuRemoveStar, Me.mnuRemoveStarByStarNetPP, Me.ToolStripMenuItem8, Me.mnuExternalEdit, Me.mnuShadingCorrect, Me.mnuFlatCorrect, Me.mnuBatchShading, Me.ToolStripMenuItem7, Me.mnuLevelStretch, Me.mnuToneCurve, Me.mnuFitToReferenceTone, Me.mnuBlurAll, Me.mnuStarSharp, Me.mnuStarSoft, Me.mnuCorrectGuideErr, Me.mnuGradient, Me.mnuRemoveFringe, Me.mnuStarMask, Me.mnuStarMaskRev, Me.mnuStarOnly, Me.mnuLuminanceMesurement, Me.mnuQualityChart, Me.mnuAddCaption, Me.mnuBaseLevelStretch, Me.mnuCreateSatImage, Me.mnuRestoreSaturation, Me.mnuMakeEdgeTiff, Me.mnuChangeToMono, Me.mnuChangeToRGB, Me.ToolStripMenuItem14, Me.mnuHikakumeiStack, Me.mnuDebayer, Me.mnuFocusAnalyzer, Me.ToolStripSeparator3, Me.mnuSAO_AOO_Convert, Me.mnuColorMapping, Me.mnuAOO2SAO, Me.tsmRGBChannelMixer2})
        Me.mnuProcess.Name = "mnuProcess"
        Me.mnuProcess.Size = New System.Drawing.Size(71, 19)
        Me.mnuProcess.Text = "プロセス(&P)"
        '
        'mnuGenerateShading
        '
        Me.mnuGenerateShading.Name = "mnuGenerateShading"
        Me.mnuGenerateShading.Size = New System.Drawing.Size(231, 22)
        Me.mnuGenerateShading.Text = "シェーディング画像生成(&G)..."
        '
        'mnuStarDetect
        '
        Me.mnuStarDetect.Name = "mnuStarDetect"
        Me.mnuStarDetect.Size = New System.Drawing.Size(231, 22)
        Me.mnuStarDetect.Text = "星像検出(&F)..."
        '
        'mnuRemoveStar
        '
        Me.mnuRemoveStar.Name = "mnuRemoveStar"
        Me.mnuRemoveStar.Size = New System.Drawing.Size(231, 22)
        Me.mnuRemoveStar.Text = "星像消去(&R)"
        '
        'mnuRemoveStarByStarNetPP
        '
        Me.mnuRemoveStarByStarNetPP.Name = "mnuRemoveStarByStarNetPP"
        Me.mnuRemoveStarByStarNetPP.Size = New System.Drawing.Size(231, 22)
        Me.mnuRemoveStarByStarNetPP.Text = "StarNet++で星像消去..."
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(228, 6)
        '
        'mnuExternalEdit
        '
        Me.mnuExternalEdit.Name = "mnuExternalEdit"
        Me.mnuExternalEdit.Size = New System.Drawing.Size(231, 22)
        Me.mnuExternalEdit.Text = "画像を外部エディタで編集(&E)"
        '
        'mnuShadingCorrect
        '
        Me.mnuShadingCorrect.Name = "mnuShadingCorrect"
        Me.mnuShadingCorrect.Size = New System.Drawing.Size(231, 22)
        Me.mnuShadingCorrect.Text = "シェーディング補正(&S)..."
        '
        'mnuFlatCorrect
        '
        Me.mnuFlatCorrect.Name = "mnuFlatCorrect"
        Me.mnuFlatCorrect.Size = New System.Drawing.Size(231, 22)
        Me.mnuFlatCorrect.Text = "フラット補正...(&F)"
        '
        'mnuBatchShading
        '
        Me.mnuBatchShading.Name = "mnuBatchShading"
        Me.mnuBatchShading.Size = New System.Drawing.Size(231, 22)
        Me.mnuBatchShading.Text = "バッチキャリブレーション...(&C)"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(228, 6)
        '
        'mnuLevelStretch
        '
        Me.mnuLevelStretch.Name = "mnuLevelStretch"
        Me.mnuLevelStretch.Size = New System.Drawing.Size(231, 22)
        Me.mnuLevelStretch.Text = "レベル補正(&V)..."
        '
        'mnuToneCurve
        '
        Me.mnuToneCurve.Name = "mnuToneCurve"
        Me.mnuToneCurve.Size = New System.Drawing.Size(231, 22)
        Me.mnuToneCurve.Text = "トーンカーブ調整(&T.)..."
        '
        'mnuFitToReferenceTone
        '
        Me.mnuFitToReferenceTone.Name = "mnuFitToReferenceTone"
        Me.mnuFitToReferenceTone.Size = New System.Drawing.Size(231, 22)
        Me.mnuFitToReferenceTone.Text = "参考画像にトーンを合わせる"
        '
        'mnuBlurAll
        '
        Me.mnuBlurAll.Name = "mnuBlurAll"
        Me.mnuBlurAll.Size = New System.Drawing.Size(231, 22)
        Me.mnuBlurAll.Text = "全画面ぼかし(&B)"
        '
        'mnuStarSharp
        '
        Me.mnuStarSharp.Name = "mnuStarSharp"
        Me.mnuStarSharp.Size = New System.Drawing.Size(231, 22)
        Me.mnuStarSharp.Text = "スターシャープ(&H)..."
        '
        'mnuStarSoft
        '
        Me.mnuStarSoft.Name = "mnuStarSoft"
        Me.mnuStarSoft.Size = New System.Drawing.Size(231, 22)
        Me.mnuStarSoft.Text = "ソフトフィルター効果(&O)..."
        '
        'mnuCorrectGuideErr
        '
        Me.mnuCorrectGuideErr.Name = "mnuCorrectGuideErr"
        Me.mnuCorrectGuideErr.Size = New System.Drawing.Size(231, 22)
        Me.mnuCorrectGuideErr.Text = "流れ補正(&N)"
        '
        'mnuGradient
        '
        Me.mnuGradient.Name = "mnuGradient"
        Me.mnuGradient.Size = New System.Drawing.Size(231, 22)
        Me.mnuGradient.Text = "カブリ・ムラ補正(K)"
        '
        'mnuRemoveFringe
        '
        Me.mnuRemoveFringe.Name = "mnuRemoveFringe"
        Me.mnuRemoveFringe.Size = New System.Drawing.Size(231, 22)
        Me.mnuRemoveFringe.Text = "青ハロ軽減"
        '
        'mnuStarMask
        '
        Me.mnuStarMask.Name = "mnuStarMask"
        Me.mnuStarMask.Size = New System.Drawing.Size(231, 22)
        Me.mnuStarMask.Text = "星マスク画像生成"
        '
        'mnuStarMaskRev
        '
        Me.mnuStarMaskRev.Name = "mnuStarMaskRev"
        Me.mnuStarMaskRev.Size = New System.Drawing.Size(231, 22)
        Me.mnuStarMaskRev.Text = "星マスク画像生成(白黒反転)"
        '
        'mnuStarOnly
        '
        Me.mnuStarOnly.Name = "mnuStarOnly"
        Me.mnuStarOnly.Size = New System.Drawing.Size(231, 22)
        Me.mnuStarOnly.Text = "星のみ画像生成"
        '
        'mnuQualityChart
        '
        Me.mnuQualityChart.Name = "mnuQualityChart"
        Me.mnuQualityChart.Size = New System.Drawing.Size(231, 22)
        Me.mnuQualityChart.Text = "等倍星像チャート画像作成..."
        '
        'mnuAddCaption
        '
        Me.mnuAddCaption.Name = "mnuAddCaption"
        Me.mnuAddCaption.Size = New System.Drawing.Size(231, 22)
        Me.mnuAddCaption.Text = "キャプション追加..."
        '
        'mnuBaseLevelStretch
        '
        Me.mnuBaseLevelStretch.Name = "mnuBaseLevelStretch"
        Me.mnuBaseLevelStretch.Size = New System.Drawing.Size(231, 22)
        Me.mnuBaseLevelStretch.Text = "基礎レベル補正"
        '
        'mnuCreateSatImage
        '
        Me.mnuCreateSatImage.Name = "mnuCreateSatImage"
        Me.mnuCreateSatImage.Size = New System.Drawing.Size(231, 22)
        Me.mnuCreateSatImage.Text = "彩度画像生成"
        '
        'mnuRestoreSaturation
        '
        Me.mnuRestoreSaturation.Name = "mnuRestoreSaturation"
        Me.mnuRestoreSaturation.Size = New System.Drawing.Size(231, 22)
        Me.mnuRestoreSaturation.Text = "飽和復元合成..."
        '
        'mnuMakeEdgeTiff
        '
        Me.mnuMakeEdgeTiff.Name = "mnuMakeEdgeTiff"
        Me.mnuMakeEdgeTiff.Size = New System.Drawing.Size(231, 22)
        Me.mnuMakeEdgeTiff.Text = "エッジ画像作成"
        '
        'mnuChangeToMono
        '
        Me.mnuChangeToMono.Name = "mnuChangeToMono"
        Me.mnuChangeToMono.Size = New System.Drawing.Size(231, 22)
        Me.mnuChangeToMono.Text = "モノクロに変換"
        '
        'mnuChangeToRGB
        '
        Me.mnuChangeToRGB.Name = "mnuChangeToRGB"
        Me.mnuChangeToRGB.Size = New System.Drawing.Size(231, 22)
        Me.mnuChangeToRGB.Text = "モノクロ画像からRGB画像に変換"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripMenuItem14.Text = "バッチ演算..."
        '
        'mnuHikakumeiStack
        '
        Me.mnuHikakumeiStack.Name = "mnuHikakumeiStack"
        Me.mnuHikakumeiStack.Size = New System.Drawing.Size(231, 22)
        Me.mnuHikakumeiStack.Text = "比較明スタック..."
        '
        'mnuDebayer
        '
        Me.mnuDebayer.Name = "mnuDebayer"
        Me.mnuDebayer.Size = New System.Drawing.Size(231, 22)
        Me.mnuDebayer.Text = "ベイヤー展開..."
        '
        'mnuFocusAnalyzer
        '
        Me.mnuFocusAnalyzer.Name = "mnuFocusAnalyzer"
        Me.mnuFocusAnalyzer.Size = New System.Drawing.Size(231, 22)
        Me.mnuFocusAnalyzer.Text = "フォーカス解析..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(228, 6)
        '
        'mnuSAO_AOO_Convert
        '
        Me.mnuSAO_AOO_Convert.Name = "mnuSAO_AOO_Convert"
        Me.mnuSAO_AOO_Convert.Size = New System.Drawing.Size(231, 22)
        Me.mnuSAO_AOO_Convert.Text = "ナローバンドSAO->AOO変換"
        '
        'mnuColorMapping
        '
        Me.mnuColorMapping.Name = "mnuColorMapping"
        Me.mnuColorMapping.Size = New System.Drawing.Size(231, 22)
        Me.mnuColorMapping.Text = "SAO画像のカラーマッピング..."
        '
        'mnuAOO2SAO
        '
        Me.mnuAOO2SAO.Name = "mnuAOO2SAO"
        Me.mnuAOO2SAO.Size = New System.Drawing.Size(231, 22)
        Me.mnuAOO2SAO.Text = "AOO->疑似ハッブルカラー変換..."
        '
        'tsmRGBChannelMixer2
        '
        Me.tsmRGBChannelMixer2.Name = "tsmRGBChannelMixer2"
        Me.tsmRGBChannelMixer2.Size = New System.Drawing.Size(231, 22)
        Me.tsmRGBChannelMixer2.Text = "RGBチャンネルミキサー..."
        '
        '元画像から作業画像にコピーToolStripMenuItem
        '
        Me.元画像から作業画像にコピーToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyTo1st, Me.mnuCopyTo2nd, Me.mnuCopyTo3rd, Me.ToolStripMenuItem11, Me.mnuRotate90, Me.mnuRotate270, Me.mnuRotate180, Me.mnuReverseEW, Me.mnuReverseNS})
        Me.元画像から作業画像にコピーToolStripMenuItem.Name = "元画像から作業画像にコピーToolStripMenuItem"
        Me.元画像から作業画像にコピーToolStripMenuItem.Size = New System.Drawing.Size(57, 19)
        Me.元画像から作業画像にコピーToolStripMenuItem.Text = "編集(E)"
        '
        'mnuCopyTo1st
        '
        Me.mnuCopyTo1st.Name = "mnuCopyTo1st"
        Me.mnuCopyTo1st.Size = New System.Drawing.Size(184, 22)
        Me.mnuCopyTo1st.Text = "元画像にコピー...(&O)"
        '
        'mnuCopyTo2nd
        '
        Me.mnuCopyTo2nd.Name = "mnuCopyTo2nd"
        Me.mnuCopyTo2nd.Size = New System.Drawing.Size(184, 22)
        Me.mnuCopyTo2nd.Text = "作業画像にコピー...(&W)"
        '
        'mnuCopyTo3rd
        '
        Me.mnuCopyTo3rd.Name = "mnuCopyTo3rd"
        Me.mnuCopyTo3rd.Size = New System.Drawing.Size(184, 22)
        Me.mnuCopyTo3rd.Text = "最終画像にコピー...(&F)"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(181, 6)
        '
        'mnuRotate90
        '
        Me.mnuRotate90.Name = "mnuRotate90"
        Me.mnuRotate90.Size = New System.Drawing.Size(184, 22)
        Me.mnuRotate90.Text = "回転 (時計回り)"
        '
        'mnuRotate270
        '
        Me.mnuRotate270.Name = "mnuRotate270"
        Me.mnuRotate270.Size = New System.Drawing.Size(184, 22)
        Me.mnuRotate270.Text = "回転 (反時計回り)"
        '
        'mnuRotate180
        '
        Me.mnuRotate180.Name = "mnuRotate180"
        Me.mnuRotate180.Size = New System.Drawing.Size(184, 22)
        Me.mnuRotate180.Text = "回転 (180°)"
        '
        'mnuReverseEW
        '
        Me.mnuReverseEW.Name = "mnuReverseEW"
        Me.mnuReverseEW.Size = New System.Drawing.Size(184, 22)
        Me.mnuReverseEW.Text = "左右反転"
        '
        'mnuReverseNS
        '
        Me.mnuReverseNS.Name = "mnuReverseNS"
        Me.mnuReverseNS.Size = New System.Drawing.Size(184, 22)
        Me.mnuReverseNS.Text = "上下反転"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuZoom100, Me.mnuZoomFit, Me.mnuZoomUp, Me.mnuZoomDown, Me.ToolStripMenuItem3, Me.mnuEmphasize1, Me.mnuEmphasize2, Me.mnuEmphasize3, Me.ToolStripMenuItem4, Me.mnu1PixelSqure, Me.mnu3PixelSqure, Me.mnu7PixelSqure, Me.mnu15PixelSqure, Me.ToolStripMenuItem13, Me.tsmSectionChart})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(58, 19)
        Me.mnuView.Text = "表示(&V)"
        '
        'mnuZoom100
        '
        Me.mnuZoom100.Name = "mnuZoom100"
        Me.mnuZoom100.Size = New System.Drawing.Size(228, 22)
        Me.mnuZoom100.Text = "等倍表示 /"
        '
        'mnuZoomFit
        '
        Me.mnuZoomFit.Name = "mnuZoomFit"
        Me.mnuZoomFit.Size = New System.Drawing.Size(228, 22)
        Me.mnuZoomFit.Text = "画面に合わせる *"
        '
        'mnuZoomUp
        '
        Me.mnuZoomUp.Name = "mnuZoomUp"
        Me.mnuZoomUp.Size = New System.Drawing.Size(228, 22)
        Me.mnuZoomUp.Text = "拡大 +"
        '
        'mnuZoomDown
        '
        Me.mnuZoomDown.Name = "mnuZoomDown"
        Me.mnuZoomDown.Size = New System.Drawing.Size(228, 22)
        Me.mnuZoomDown.Text = "縮小 -"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(225, 6)
        Me.ToolStripMenuItem3.Visible = False
        '
        'mnuEmphasize1
        '
        Me.mnuEmphasize1.Name = "mnuEmphasize1"
        Me.mnuEmphasize1.Size = New System.Drawing.Size(228, 22)
        Me.mnuEmphasize1.Text = "輝度強調表示 なし"
        Me.mnuEmphasize1.Visible = False
        '
        'mnuEmphasize2
        '
        Me.mnuEmphasize2.Name = "mnuEmphasize2"
        Me.mnuEmphasize2.Size = New System.Drawing.Size(228, 22)
        Me.mnuEmphasize2.Text = "輝度強調表示 x 2"
        Me.mnuEmphasize2.Visible = False
        '
        'mnuEmphasize3
        '
        Me.mnuEmphasize3.Name = "mnuEmphasize3"
        Me.mnuEmphasize3.Size = New System.Drawing.Size(228, 22)
        Me.mnuEmphasize3.Text = "輝度強調表示 x 3"
        Me.mnuEmphasize3.Visible = False
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(225, 6)
        '
        'mnu1PixelSqure
        '
        Me.mnu1PixelSqure.Name = "mnu1PixelSqure"
        Me.mnu1PixelSqure.Size = New System.Drawing.Size(228, 22)
        Me.mnu1PixelSqure.Text = "色情報 - 指定したピクセル"
        '
        'mnu3PixelSqure
        '
        Me.mnu3PixelSqure.Name = "mnu3PixelSqure"
        Me.mnu3PixelSqure.Size = New System.Drawing.Size(228, 22)
        Me.mnu3PixelSqure.Text = "色情報 - 3ピクセル四方の平均"
        '
        'mnu7PixelSqure
        '
        Me.mnu7PixelSqure.Name = "mnu7PixelSqure"
        Me.mnu7PixelSqure.Size = New System.Drawing.Size(228, 22)
        Me.mnu7PixelSqure.Text = "色情報 - 7ピクセル四方の平均"
        '
        'mnu15PixelSqure
        '
        Me.mnu15PixelSqure.Name = "mnu15PixelSqure"
        Me.mnu15PixelSqure.Size = New System.Drawing.Size(228, 22)
        Me.mnu15PixelSqure.Text = "色情報 - 15ピクセル四方の平均"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(225, 6)
        '
        'tsmSectionChart
        '
        Me.tsmSectionChart.CheckOnClick = True
        Me.tsmSectionChart.Name = "tsmSectionChart"
        Me.tsmSectionChart.Size = New System.Drawing.Size(228, 22)
        Me.tsmSectionChart.Text = "断面断面ウインドウ"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.マニュアルPDFを開くMToolStripMenuItem, Me.mnuHistory, Me.tsmAdmin, Me.tsmInputSereal, Me.ライセンス購入ページへToolStripMenuItem, Me.tsmTest, Me.tsmTest2})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(65, 19)
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'マニュアルPDFを開くMToolStripMenuItem
        '
        Me.マニュアルPDFを開くMToolStripMenuItem.Name = "マニュアルPDFを開くMToolStripMenuItem"
        Me.マニュアルPDFを開くMToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.マニュアルPDFを開くMToolStripMenuItem.Text = "マニュアルPDFを開く(&M)"
        '
        'mnuHistory
        '
        Me.mnuHistory.Name = "mnuHistory"
        Me.mnuHistory.Size = New System.Drawing.Size(190, 22)
        Me.mnuHistory.Text = "改版履歴(&V)"
        '
        'tsmAdmin
        '
        Me.tsmAdmin.Name = "tsmAdmin"
        Me.tsmAdmin.Size = New System.Drawing.Size(190, 22)
        Me.tsmAdmin.Text = "管理用"
        '
        'tsmInputSereal
        '
        Me.tsmInputSereal.Name = "tsmInputSereal"
        Me.tsmInputSereal.Size = New System.Drawing.Size(190, 22)
        Me.tsmInputSereal.Text = "シリアル入力..."
        '
        'ライセンス購入ページへToolStripMenuItem
        '
        Me.ライセンス購入ページへToolStripMenuItem.Name = "ライセンス購入ページへToolStripMenuItem"
        Me.ライセンス購入ページへToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ライセンス購入ページへToolStripMenuItem.Text = "ライセンス購入ページへ..."
        '
        'tsmTest
        '
        Me.tsmTest.Name = "tsmTest"
        Me.tsmTest.Size = New System.Drawing.Size(190, 22)
        Me.tsmTest.Text = "test"
        '
        'tsmTest2
        '
        Me.tsmTest2.Name = "tsmTest2"
        Me.tsmTest2.Size = New System.Drawing.Size(190, 22)
        Me.tsmTest2.Text = "test2"
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NarrowColorToolStripMenuItem, Me.CreateHsvBarToolStripMenuItem, Me.CreateTestTiffToolStripMenuItem, Me.断面値ToolStripMenuItem, Me.ToolStripMenuItem16, Me.Make32binToolStripMenuItem, Me.ToolStripMenuItem18})
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        Me.TestToolStripMenuItem.Size = New System.Drawing.Size(38, 19)
        Me.TestToolStripMenuItem.Text = "test"
        Me.TestToolStripMenuItem.Visible = False
        '
        'NarrowColorToolStripMenuItem
        '
        Me.NarrowColorToolStripMenuItem.Name = "NarrowColorToolStripMenuItem"
        Me.NarrowColorToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.NarrowColorToolStripMenuItem.Text = "narrow color"
        '
        'CreateHsvBarToolStripMenuItem
        '
        Me.CreateHsvBarToolStripMenuItem.Name = "CreateHsvBarToolStripMenuItem"
        Me.CreateHsvBarToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.CreateHsvBarToolStripMenuItem.Text = "create hsv bar"
        '
        'CreateTestTiffToolStripMenuItem
        '
        Me.CreateTestTiffToolStripMenuItem.Name = "CreateTestTiffToolStripMenuItem"
        Me.CreateTestTiffToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.CreateTestTiffToolStripMenuItem.Text = "create test tiff"
        '
        '断面値ToolStripMenuItem
        '
        Me.断面値ToolStripMenuItem.Name = "断面値ToolStripMenuItem"
        Me.断面値ToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.断面値ToolStripMenuItem.Text = "断面値"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(179, 22)
        Me.ToolStripMenuItem16.Text = "RenameFile"
        '
        'Make32binToolStripMenuItem
        '
        Me.Make32binToolStripMenuItem.Name = "Make32binToolStripMenuItem"
        Me.Make32binToolStripMenuItem.Size = New System.Drawing.Size(179, 22)
        Me.Make32binToolStripMenuItem.Text = "make 32bin"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(179, 22)
        Me.ToolStripMenuItem18.Text = "Remove cool pixel..."
        '
        'その他ToolStripMenuItem
        '
        Me.その他ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.スケアリング調整補助ツールToolStripMenuItem, Me.ファイル名連番一括変更ToolStripMenuItem, Me.ホットクールピクセル除去ツールToolStripMenuItem, Me.全フォームの位置サイズを初期化ToolStripMenuItem, Me.設定をすべて初期化ToolStripMenuItem})
        Me.その他ToolStripMenuItem.Name = "その他ToolStripMenuItem"
        Me.その他ToolStripMenuItem.Size = New System.Drawing.Size(50, 19)
        Me.その他ToolStripMenuItem.Text = "その他"
        '
        'スケアリング調整補助ツールToolStripMenuItem
        '
        Me.スケアリング調整補助ツールToolStripMenuItem.Name = "スケアリング調整補助ツールToolStripMenuItem"
        Me.スケアリング調整補助ツールToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.スケアリング調整補助ツールToolStripMenuItem.Text = "スケアリング調整補助ツール"
        '
        'ファイル名連番一括変更ToolStripMenuItem
        '
        Me.ファイル名連番一括変更ToolStripMenuItem.Name = "ファイル名連番一括変更ToolStripMenuItem"
        Me.ファイル名連番一括変更ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.ファイル名連番一括変更ToolStripMenuItem.Text = "ファイル名連番一括変更"
        '
        'ホットクールピクセル除去ツールToolStripMenuItem
        '
        Me.ホットクールピクセル除去ツールToolStripMenuItem.Name = "ホットクールピクセル除去ツールToolStripMenuItem"
        Me.ホットクールピクセル除去ツールToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.ホットクールピクセル除去ツールToolStripMenuItem.Text = "ホット・クールピクセル除去ツール..."
        '
        '全フォームの位置サイズを初期化ToolStripMenuItem
        '
        Me.全フォームの位置サイズを初期化ToolStripMenuItem.Name = "全フォームの位置サイズを初期化ToolStripMenuItem"
        Me.全フォームの位置サイズを初期化ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.全フォームの位置サイズを初期化ToolStripMenuItem.Text = "全フォームの位置・サイズを初期化"
        '
        '設定をすべて初期化ToolStripMenuItem
        '
        Me.設定をすべて初期化ToolStripMenuItem.Name = "設定をすべて初期化ToolStripMenuItem"
        Me.設定をすべて初期化ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.設定をすべて初期化ToolStripMenuItem.Text = "設定をすべて初期化"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(12, 19)
        '
        'btnZoom100
        '
        Me.btnZoom100.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.btnZoom100.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZoom100.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZoom100.ForeColor = System.Drawing.Color.Gray
        Me.btnZoom100.Image = CType(resources.GetObject("btnZoom100.Image"), System.Drawing.Image)
        Me.btnZoom100.Location = New System.Drawing.Point(4, 0)
        Me.btnZoom100.Margin = New System.Windows.Forms.Padding(2)
        Me.btnZoom100.Name = "btnZoom100"
        Me.btnZoom100.Size = New System.Drawing.Size(24, 24)
        Me.btnZoom100.TabIndex = 26
        Me.btnZoom100.UseVisualStyleBackColor = False
        Me.btnZoom100.Visible = False
        '
        'btnZoomFit
        '
        Me.btnZoomFit.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.btnZoomFit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZoomFit.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZoomFit.ForeColor = System.Drawing.Color.Gray
        Me.btnZoomFit.Image = CType(resources.GetObject("btnZoomFit.Image"), System.Drawing.Image)
        Me.btnZoomFit.Location = New System.Drawing.Point(32, 0)
        Me.btnZoomFit.Margin = New System.Windows.Forms.Padding(2)
        Me.btnZoomFit.Name = "btnZoomFit"
        Me.btnZoomFit.Size = New System.Drawing.Size(24, 24)
        Me.btnZoomFit.TabIndex = 27
        Me.btnZoomFit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnZoomFit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnZoomFit.UseVisualStyleBackColor = False
        Me.btnZoomFit.Visible = False
        '
        'btnZoomUp
        '
        Me.btnZoomUp.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.btnZoomUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZoomUp.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZoomUp.ForeColor = System.Drawing.Color.Gray
        Me.btnZoomUp.Image = CType(resources.GetObject("btnZoomUp.Image"), System.Drawing.Image)
        Me.btnZoomUp.Location = New System.Drawing.Point(60, 0)
        Me.btnZoomUp.Margin = New System.Windows.Forms.Padding(2)
        Me.btnZoomUp.Name = "btnZoomUp"
        Me.btnZoomUp.Size = New System.Drawing.Size(24, 24)
        Me.btnZoomUp.TabIndex = 28
        Me.btnZoomUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnZoomUp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnZoomUp.UseVisualStyleBackColor = False
        Me.btnZoomUp.Visible = False
        '
        'btnZoomDown
        '
        Me.btnZoomDown.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.btnZoomDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZoomDown.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnZoomDown.ForeColor = System.Drawing.Color.Gray
        Me.btnZoomDown.Image = CType(resources.GetObject("btnZoomDown.Image"), System.Drawing.Image)
        Me.btnZoomDown.Location = New System.Drawing.Point(88, 0)
        Me.btnZoomDown.Margin = New System.Windows.Forms.Padding(2)
        Me.btnZoomDown.Name = "btnZoomDown"
        Me.btnZoomDown.Size = New System.Drawing.Size(24, 24)
        Me.btnZoomDown.TabIndex = 29
        Me.btnZoomDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnZoomDown.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnZoomDown.UseVisualStyleBackColor = False
        Me.btnZoomDown.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersion.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblVersion.Location = New System.Drawing.Point(914, 7)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(194, 20)
        Me.lblVersion.TabIndex = 39
        Me.lblVersion.Text = "ver 3.0.0"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblFileName, Me.lblLoadOrSave, Me.lblFileBppInfo, Me.lblFileInfo, Me.lblSeparator1, Me.lblPixelInfo})
        Me.StatusStrip1.Location = New System.Drawing.Point(3, 732)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(1, 0, 10, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1146, 22)
        Me.StatusStrip1.TabIndex = 41
        Me.StatusStrip1.Text = "StatusStrip4"
        '
        'lblFileName
        '
        Me.lblFileName.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.Size = New System.Drawing.Size(0, 17)
        '
        'lblLoadOrSave
        '
        Me.lblLoadOrSave.Name = "lblLoadOrSave"
        Me.lblLoadOrSave.Size = New System.Drawing.Size(0, 17)
        '
        'lblFileBppInfo
        '
        Me.lblFileBppInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileBppInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFileBppInfo.Name = "lblFileBppInfo"
        Me.lblFileBppInfo.Size = New System.Drawing.Size(0, 17)
        '
        'lblFileInfo
        '
        Me.lblFileInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblFileInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblFileInfo.Name = "lblFileInfo"
        Me.lblFileInfo.Size = New System.Drawing.Size(0, 17)
        '
        'lblSeparator1
        '
        Me.lblSeparator1.BackColor = System.Drawing.SystemColors.Control
        Me.lblSeparator1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblSeparator1.Name = "lblSeparator1"
        Me.lblSeparator1.Size = New System.Drawing.Size(34, 17)
        Me.lblSeparator1.Text = "         "
        '
        'lblPixelInfo
        '
        Me.lblPixelInfo.BackColor = System.Drawing.SystemColors.Control
        Me.lblPixelInfo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPixelInfo.Name = "lblPixelInfo"
        Me.lblPixelInfo.Size = New System.Drawing.Size(0, 17)
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'mbtRestoreSaturation
        '
        Me.mbtRestoreSaturation.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtRestoreSaturation.Bmp = CType(resources.GetObject("mbtRestoreSaturation.Bmp"), System.Drawing.Bitmap)
        Me.mbtRestoreSaturation.Checked = False
        Me.mbtRestoreSaturation.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtRestoreSaturation.Location = New System.Drawing.Point(503, 4)
        Me.mbtRestoreSaturation.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtRestoreSaturation.Name = "mbtRestoreSaturation"
        Me.mbtRestoreSaturation.RadioButtonMode = False
        Me.mbtRestoreSaturation.Size = New System.Drawing.Size(33, 26)
        Me.mbtRestoreSaturation.TabIndex = 69
        Me.mbtRestoreSaturation.ToggleMode = False
        Me.ToolTip1.SetToolTip(Me.mbtRestoreSaturation, "飽和復元合成")
        Me.mbtRestoreSaturation.ToolTipCaption = ""
        '
        'mbtGradient
        '
        Me.mbtGradient.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtGradient.Bmp = CType(resources.GetObject("mbtGradient.Bmp"), System.Drawing.Bitmap)
        Me.mbtGradient.Checked = False
        Me.mbtGradient.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtGradient.Location = New System.Drawing.Point(470, 3)
        Me.mbtGradient.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtGradient.Name = "mbtGradient"
        Me.mbtGradient.RadioButtonMode = False
        Me.mbtGradient.Size = New System.Drawing.Size(33, 26)
        Me.mbtGradient.TabIndex = 64
        Me.mbtGradient.ToggleMode = False
        Me.ToolTip1.SetToolTip(Me.mbtGradient, "カブリ画像生成")
        Me.mbtGradient.ToolTipCaption = ""
        '
        'mbtCorrectGuideErr
        '
        Me.mbtCorrectGuideErr.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtCorrectGuideErr.Bmp = CType(resources.GetObject("mbtCorrectGuideErr.Bmp"), System.Drawing.Bitmap)
        Me.mbtCorrectGuideErr.Checked = False
        Me.mbtCorrectGuideErr.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtCorrectGuideErr.Location = New System.Drawing.Point(437, 4)
        Me.mbtCorrectGuideErr.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtCorrectGuideErr.Name = "mbtCorrectGuideErr"
        Me.mbtCorrectGuideErr.RadioButtonMode = False
        Me.mbtCorrectGuideErr.Size = New System.Drawing.Size(33, 26)
        Me.mbtCorrectGuideErr.TabIndex = 63
        Me.mbtCorrectGuideErr.ToggleMode = False
        Me.ToolTip1.SetToolTip(Me.mbtCorrectGuideErr, "星像流れ補正")
        Me.mbtCorrectGuideErr.ToolTipCaption = ""
        '
        'ContextMenu1
        '
        Me.ContextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmLoad, Me.tsmSave, Me.ToolStripMenuItem12, Me.tsmGenerateShading, Me.tsmStarDetect, Me.tsmRemoveStar, Me.tsmRemoveStarByStarNetPP, Me.ToolStripMenuItem5, Me.tsmExternalEdit, Me.tsmShadingCorrect, Me.tsmFlatCorrect, Me.tsmBatchShading, Me.ToolStripMenuItem9, Me.tsmLevelStretch, Me.tsmToneCurve, Me.tsmFitToReferenceTone, Me.tsmBlurAll, Me.tsmStarSharp, Me.tsmStarSoft, Me.tsmCorrectGuideErr, Me.tsmGradient, Me.tsmRemoveFringe, Me.tsmStarMask, Me.tsmStarMaskRev, Me.tsmStarOnly, Me.tsmLuminanceMeasurement, Me.tsmQualtyChart, Me.tsmAddCaption, Me.tsmBaseLevelStretch, Me.tsmCreateSatImage, Me.tsmRestoreSaturation, Me.tsmMakeEdgeTiff, Me.tsmChangeToMono, Me.tsmChangeToRGB, Me.ToolStripMenuItem15, Me.tsmHikakumeiStack, Me.tsmDebayer, Me.tsmFocusAnalyzer, Me.ToolStripSeparator2, Me.tsmSAO_AOO_Convert, Me.tsmColorMapping, Me.tsmAOO2SAO, Me.tsmRGBChannelMixer, Me.ToolStripMenuItem10, Me.tsmCopyTo1, Me.tsmCopyTo2, Me.tsmCopyTo3, Me.ToolStripMenuItem6, Me.tsmRotate90, Me.tsmRotate270, Me.tsmRotate180, Me.tsmReverseEW, Me.tsmReverseNS})
        Me.ContextMenu1.Name = "ContextMenuStrip1"
        Me.ContextMenu1.Size = New System.Drawing.Size(232, 1096)
        '
        'tsmLoad
        '
        Me.tsmLoad.Name = "tsmLoad"
        Me.tsmLoad.Size = New System.Drawing.Size(231, 22)
        Me.tsmLoad.Text = "画像読み込み(&L)..."
        '
        'tsmSave
        '
        Me.tsmSave.Name = "tsmSave"
        Me.tsmSave.Size = New System.Drawing.Size(231, 22)
        Me.tsmSave.Text = "名前を付けて保存(&A)..."
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(228, 6)
        '
        'tsmGenerateShading
        '
        Me.tsmGenerateShading.Name = "tsmGenerateShading"
        Me.tsmGenerateShading.Size = New System.Drawing.Size(231, 22)
        Me.tsmGenerateShading.Text = "シェーディング画像生成(&G)..."
        '
        'tsmStarDetect
        '
        Me.tsmStarDetect.Name = "tsmStarDetect"
        Me.tsmStarDetect.Size = New System.Drawing.Size(231, 22)
        Me.tsmStarDetect.Text = "星像検出(&F)..."
        '
        'tsmRemoveStar
        '
        Me.tsmRemoveStar.Name = "tsmRemoveStar"
        Me.tsmRemoveStar.Size = New System.Drawing.Size(231, 22)
        Me.tsmRemoveStar.Text = "星像消去(&R)"
        '
        'tsmRemoveStarByStarNetPP
        '
        Me.tsmRemoveStarByStarNetPP.Name = "tsmRemoveStarByStarNetPP"
        Me.tsmRemoveStarByStarNetPP.Size = New System.Drawing.Size(231, 22)
        Me.tsmRemoveStarByStarNetPP.Text = "StarNet++ で星像消去..."
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(228, 6)
        '
        'tsmExternalEdit
        '
        Me.tsmExternalEdit.Name = "tsmExternalEdit"
        Me.tsmExternalEdit.Size = New System.Drawing.Size(231, 22)
        Me.tsmExternalEdit.Text = "画像を外部エディタで編集(&E)"
        '
        'tsmShadingCorrect
        '
        Me.tsmShadingCorrect.Name = "tsmShadingCorrect"
        Me.tsmShadingCorrect.Size = New System.Drawing.Size(231, 22)
        Me.tsmShadingCorrect.Text = "シェーディング補正(&S)..."
        '
        'tsmFlatCorrect
        '
        Me.tsmFlatCorrect.Name = "tsmFlatCorrect"
        Me.tsmFlatCorrect.Size = New System.Drawing.Size(231, 22)
        Me.tsmFlatCorrect.Text = "フラット補正...(&F)"
        '
        'tsmBatchShading
        '
        Me.tsmBatchShading.Name = "tsmBatchShading"
        Me.tsmBatchShading.Size = New System.Drawing.Size(231, 22)
        Me.tsmBatchShading.Text = "バッチキャリブレーション...(&C)"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(228, 6)
        '
        'tsmLevelStretch
        '
        Me.tsmLevelStretch.Name = "tsmLevelStretch"
        Me.tsmLevelStretch.Size = New System.Drawing.Size(231, 22)
        Me.tsmLevelStretch.Text = "レベル補正(&V)..."
        '
        'tsmToneCurve
        '
        Me.tsmToneCurve.Name = "tsmToneCurve"
        Me.tsmToneCurve.Size = New System.Drawing.Size(231, 22)
        Me.tsmToneCurve.Text = "トーンカーブ調整(&T)..."
        '
        'tsmFitToReferenceTone
        '
        Me.tsmFitToReferenceTone.Name = "tsmFitToReferenceTone"
        Me.tsmFitToReferenceTone.Size = New System.Drawing.Size(231, 22)
        Me.tsmFitToReferenceTone.Text = "参考画像にトーンを合わせる"
        '
        'tsmBlurAll
        '
        Me.tsmBlurAll.Name = "tsmBlurAll"
        Me.tsmBlurAll.Size = New System.Drawing.Size(231, 22)
        Me.tsmBlurAll.Text = "全画面ぼかし(&B)"
        '
        'tsmStarSharp
        '
        Me.tsmStarSharp.Name = "tsmStarSharp"
        Me.tsmStarSharp.Size = New System.Drawing.Size(231, 22)
        Me.tsmStarSharp.Text = "スターシャープ(&H)..."
        '
        'tsmStarSoft
        '
        Me.tsmStarSoft.Name = "tsmStarSoft"
        Me.tsmStarSoft.Size = New System.Drawing.Size(231, 22)
        Me.tsmStarSoft.Text = "ソフトフィルター効果(&O)..."
        '
        'tsmCorrectGuideErr
        '
        Me.tsmCorrectGuideErr.Name = "tsmCorrectGuideErr"
        Me.tsmCorrectGuideErr.Size = New System.Drawing.Size(231, 22)
        Me.tsmCorrectGuideErr.Text = "流れ補正(&N)"
        '
        'tsmGradient
        '
        Me.tsmGradient.Name = "tsmGradient"
        Me.tsmGradient.Size = New System.Drawing.Size(231, 22)
        Me.tsmGradient.Text = "カブリ・ムラ補正(K)"
        '
        'tsmRemoveFringe
        '
        Me.tsmRemoveFringe.Name = "tsmRemoveFringe"
        Me.tsmRemoveFringe.Size = New System.Drawing.Size(231, 22)
        Me.tsmRemoveFringe.Text = "青ハロ低減"
        '
        'tsmStarMask
        '
        Me.tsmStarMask.Name = "tsmStarMask"
        Me.tsmStarMask.Size = New System.Drawing.Size(231, 22)
        Me.tsmStarMask.Text = "星マスク画像生成"
        '
        'tsmStarMaskRev
        '
        Me.tsmStarMaskRev.Name = "tsmStarMaskRev"
        Me.tsmStarMaskRev.Size = New System.Drawing.Size(231, 22)
        Me.tsmStarMaskRev.Text = "星マスク画像生成(白黒反転)"
        '
        'tsmStarOnly
        '
        Me.tsmStarOnly.Name = "tsmStarOnly"
        Me.tsmStarOnly.Size = New System.Drawing.Size(231, 22)
        Me.tsmStarOnly.Text = "星のみ画像生成"
        '
        'tsmQualtyChart
        '
        Me.tsmQualtyChart.Name = "tsmQualtyChart"
        Me.tsmQualtyChart.Size = New System.Drawing.Size(231, 22)
        Me.tsmQualtyChart.Text = "等倍星像チャート画像作成..."
        '
        'tsmAddCaption
        '
        Me.tsmAddCaption.Name = "tsmAddCaption"
        Me.tsmAddCaption.Size = New System.Drawing.Size(231, 22)
        Me.tsmAddCaption.Text = "キャプション追加..."
        '
        'tsmBaseLevelStretch
        '
        Me.tsmBaseLevelStretch.Name = "tsmBaseLevelStretch"
        Me.tsmBaseLevelStretch.Size = New System.Drawing.Size(231, 22)
        Me.tsmBaseLevelStretch.Text = "基礎レベル補正"
        '
        'tsmCreateSatImage
        '
        Me.tsmCreateSatImage.Name = "tsmCreateSatImage"
        Me.tsmCreateSatImage.Size = New System.Drawing.Size(231, 22)
        Me.tsmCreateSatImage.Text = "彩度画像生成"
        '
        'tsmRestoreSaturation
        '
        Me.tsmRestoreSaturation.Name = "tsmRestoreSaturation"
        Me.tsmRestoreSaturation.Size = New System.Drawing.Size(231, 22)
        Me.tsmRestoreSaturation.Text = "飽和復元合成..."
        '
        'tsmMakeEdgeTiff
        '
        Me.tsmMakeEdgeTiff.Name = "tsmMakeEdgeTiff"
        Me.tsmMakeEdgeTiff.Size = New System.Drawing.Size(231, 22)
        Me.tsmMakeEdgeTiff.Text = "エッジ画像作成"
        '
        'tsmChangeToMono
        '
        Me.tsmChangeToMono.Name = "tsmChangeToMono"
        Me.tsmChangeToMono.Size = New System.Drawing.Size(231, 22)
        Me.tsmChangeToMono.Text = "RGB画像からモノクロ画像に変換"
        '
        'tsmChangeToRGB
        '
        Me.tsmChangeToRGB.Name = "tsmChangeToRGB"
        Me.tsmChangeToRGB.Size = New System.Drawing.Size(231, 22)
        Me.tsmChangeToRGB.Text = "モノクロ画像からRGB画像に変換"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(231, 22)
        Me.ToolStripMenuItem15.Text = "バッチ演算..."
        '
        'tsmHikakumeiStack
        '
        Me.tsmHikakumeiStack.Name = "tsmHikakumeiStack"
        Me.tsmHikakumeiStack.Size = New System.Drawing.Size(231, 22)
        Me.tsmHikakumeiStack.Text = "比較明スタック..."
        '
        'tsmDebayer
        '
        Me.tsmDebayer.Name = "tsmDebayer"
        Me.tsmDebayer.Size = New System.Drawing.Size(231, 22)
        Me.tsmDebayer.Text = "ベイヤー展開..."
        '
        'tsmFocusAnalyzer
        '
        Me.tsmFocusAnalyzer.Name = "tsmFocusAnalyzer"
        Me.tsmFocusAnalyzer.Size = New System.Drawing.Size(231, 22)
        Me.tsmFocusAnalyzer.Text = "フォーカス解析..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(228, 6)
        '
        'tsmSAO_AOO_Convert
        '
        Me.tsmSAO_AOO_Convert.Name = "tsmSAO_AOO_Convert"
        Me.tsmSAO_AOO_Convert.Size = New System.Drawing.Size(231, 22)
        Me.tsmSAO_AOO_Convert.Text = "ナローバンドSAO->AOO変換..."
        '
        'tsmColorMapping
        '
        Me.tsmColorMapping.Name = "tsmColorMapping"
        Me.tsmColorMapping.Size = New System.Drawing.Size(231, 22)
        Me.tsmColorMapping.Text = "SAO画像のカラーマッピング..."
        '
        'tsmAOO2SAO
        '
        Me.tsmAOO2SAO.Name = "tsmAOO2SAO"
        Me.tsmAOO2SAO.Size = New System.Drawing.Size(231, 22)
        Me.tsmAOO2SAO.Text = "AOO->疑似ハッブルカラー変換..."
        '
        'tsmRGBChannelMixer
        '
        Me.tsmRGBChannelMixer.Name = "tsmRGBChannelMixer"
        Me.tsmRGBChannelMixer.Size = New System.Drawing.Size(231, 22)
        Me.tsmRGBChannelMixer.Text = "RGBチャンネルミキサー..."
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(228, 6)
        '
        'tsmCopyTo1
        '
        Me.tsmCopyTo1.Name = "tsmCopyTo1"
        Me.tsmCopyTo1.Size = New System.Drawing.Size(231, 22)
        Me.tsmCopyTo1.Text = "元画像にコピー"
        '
        'tsmCopyTo2
        '
        Me.tsmCopyTo2.Name = "tsmCopyTo2"
        Me.tsmCopyTo2.Size = New System.Drawing.Size(231, 22)
        Me.tsmCopyTo2.Text = "作業画像にコピー"
        '
        'tsmCopyTo3
        '
        Me.tsmCopyTo3.Name = "tsmCopyTo3"
        Me.tsmCopyTo3.Size = New System.Drawing.Size(231, 22)
        Me.tsmCopyTo3.Text = "最終画像にコピー"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(228, 6)
        '
        'tsmRotate90
        '
        Me.tsmRotate90.Name = "tsmRotate90"
        Me.tsmRotate90.Size = New System.Drawing.Size(231, 22)
        Me.tsmRotate90.Text = "回転 (時計回り)"
        '
        'tsmRotate270
        '
        Me.tsmRotate270.Name = "tsmRotate270"
        Me.tsmRotate270.Size = New System.Drawing.Size(231, 22)
        Me.tsmRotate270.Text = "回転 (反時計回り)"
        '
        'tsmRotate180
        '
        Me.tsmRotate180.Name = "tsmRotate180"
        Me.tsmRotate180.Size = New System.Drawing.Size(231, 22)
        Me.tsmRotate180.Text = "回転 (180°)"
        '
        'tsmReverseEW
        '
        Me.tsmReverseEW.Name = "tsmReverseEW"
        Me.tsmReverseEW.Size = New System.Drawing.Size(231, 22)
        Me.tsmReverseEW.Text = "左右反転"
        '
        'tsmReverseNS
        '
        Me.tsmReverseNS.Name = "tsmReverseNS"
        Me.tsmReverseNS.Size = New System.Drawing.Size(231, 22)
        Me.tsmReverseNS.Text = "上下反転"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.mbtToneCurve)
        Me.Panel3.Controls.Add(Me.mbtRestoreSaturation)
        Me.Panel3.Controls.Add(Me.mbtStarSoft)
        Me.Panel3.Controls.Add(Me.ProgressPanel1)
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.mbtGradient)
        Me.Panel3.Controls.Add(Me.mbtCorrectGuideErr)
        Me.Panel3.Controls.Add(Me.mbtBlurAll)
        Me.Panel3.Controls.Add(Me.mbtStarSharp)
        Me.Panel3.Controls.Add(Me.mbtLevelStretch)
        Me.Panel3.Controls.Add(Me.mbtShadingCorrect)
        Me.Panel3.Controls.Add(Me.mbtExternalEdit)
        Me.Panel3.Controls.Add(Me.mbtRemoveStar)
        Me.Panel3.Controls.Add(Me.mbtStarDetect)
        Me.Panel3.Controls.Add(Me.mbtGenerateShading)
        Me.Panel3.Controls.Add(Me.mbtSave)
        Me.Panel3.Controls.Add(Me.mbtLoad)
        Me.Panel3.Controls.Add(Me.SplitContainer1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel3.Location = New System.Drawing.Point(3, 28)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1146, 726)
        Me.Panel3.TabIndex = 52
        '
        'mbtToneCurve
        '
        Me.mbtToneCurve.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtToneCurve.Bmp = CType(resources.GetObject("mbtToneCurve.Bmp"), System.Drawing.Bitmap)
        Me.mbtToneCurve.Checked = False
        Me.mbtToneCurve.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtToneCurve.Location = New System.Drawing.Point(305, 4)
        Me.mbtToneCurve.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtToneCurve.Name = "mbtToneCurve"
        Me.mbtToneCurve.RadioButtonMode = False
        Me.mbtToneCurve.Size = New System.Drawing.Size(33, 26)
        Me.mbtToneCurve.TabIndex = 70
        Me.mbtToneCurve.ToggleMode = False
        Me.mbtToneCurve.ToolTipCaption = "トーンカーブ調整"
        '
        'mbtStarSoft
        '
        Me.mbtStarSoft.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtStarSoft.Bmp = CType(resources.GetObject("mbtStarSoft.Bmp"), System.Drawing.Bitmap)
        Me.mbtStarSoft.Checked = False
        Me.mbtStarSoft.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtStarSoft.Location = New System.Drawing.Point(371, 4)
        Me.mbtStarSoft.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtStarSoft.Name = "mbtStarSoft"
        Me.mbtStarSoft.RadioButtonMode = False
        Me.mbtStarSoft.Size = New System.Drawing.Size(33, 26)
        Me.mbtStarSoft.TabIndex = 68
        Me.mbtStarSoft.ToggleMode = False
        Me.mbtStarSoft.ToolTipCaption = "ソフトフィルター効果"
        '
        'ProgressPanel1
        '
        Me.ProgressPanel1.Abortable = False
        Me.ProgressPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.ProgressPanel1.CancelRequested = False
        Me.ProgressPanel1.Description1 = ""
        Me.ProgressPanel1.Description2 = ""
        Me.ProgressPanel1.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ProgressPanel1.ForeColor = System.Drawing.Color.White
        Me.ProgressPanel1.Location = New System.Drawing.Point(709, 3)
        Me.ProgressPanel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ProgressPanel1.Maximum = 100
        Me.ProgressPanel1.Minimum = 0
        Me.ProgressPanel1.Name = "ProgressPanel1"
        Me.ProgressPanel1.Percent = True
        Me.ProgressPanel1.Size = New System.Drawing.Size(433, 28)
        Me.ProgressPanel1.TabIndex = 67
        Me.ProgressPanel1.Value = 50
        Me.ProgressPanel1.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnZoom100)
        Me.Panel4.Controls.Add(Me.lblZoom)
        Me.Panel4.Controls.Add(Me.btnZoomDown)
        Me.Panel4.Controls.Add(Me.btnZoomFit)
        Me.Panel4.Controls.Add(Me.btnZoomUp)
        Me.Panel4.Location = New System.Drawing.Point(542, 2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(161, 28)
        Me.Panel4.TabIndex = 66
        '
        'lblZoom
        '
        Me.lblZoom.AutoSize = True
        Me.lblZoom.Font = New System.Drawing.Font("メイリオ", 6.75!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZoom.Location = New System.Drawing.Point(117, 6)
        Me.lblZoom.Name = "lblZoom"
        Me.lblZoom.Size = New System.Drawing.Size(34, 14)
        Me.lblZoom.TabIndex = 52
        Me.lblZoom.Text = "100%"
        Me.lblZoom.Visible = False
        '
        'mbtBlurAll
        '
        Me.mbtBlurAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtBlurAll.Bmp = CType(resources.GetObject("mbtBlurAll.Bmp"), System.Drawing.Bitmap)
        Me.mbtBlurAll.Checked = False
        Me.mbtBlurAll.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtBlurAll.Location = New System.Drawing.Point(404, 4)
        Me.mbtBlurAll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtBlurAll.Name = "mbtBlurAll"
        Me.mbtBlurAll.RadioButtonMode = False
        Me.mbtBlurAll.Size = New System.Drawing.Size(33, 26)
        Me.mbtBlurAll.TabIndex = 62
        Me.mbtBlurAll.ToggleMode = False
        Me.mbtBlurAll.ToolTipCaption = "全画面ぼかし"
        '
        'mbtStarSharp
        '
        Me.mbtStarSharp.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtStarSharp.Bmp = CType(resources.GetObject("mbtStarSharp.Bmp"), System.Drawing.Bitmap)
        Me.mbtStarSharp.Checked = False
        Me.mbtStarSharp.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtStarSharp.Location = New System.Drawing.Point(338, 4)
        Me.mbtStarSharp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtStarSharp.Name = "mbtStarSharp"
        Me.mbtStarSharp.RadioButtonMode = False
        Me.mbtStarSharp.Size = New System.Drawing.Size(33, 26)
        Me.mbtStarSharp.TabIndex = 61
        Me.mbtStarSharp.ToggleMode = False
        Me.mbtStarSharp.ToolTipCaption = "スターシャープ"
        '
        'mbtLevelStretch
        '
        Me.mbtLevelStretch.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtLevelStretch.Bmp = CType(resources.GetObject("mbtLevelStretch.Bmp"), System.Drawing.Bitmap)
        Me.mbtLevelStretch.Checked = False
        Me.mbtLevelStretch.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtLevelStretch.Location = New System.Drawing.Point(272, 4)
        Me.mbtLevelStretch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtLevelStretch.Name = "mbtLevelStretch"
        Me.mbtLevelStretch.RadioButtonMode = False
        Me.mbtLevelStretch.Size = New System.Drawing.Size(33, 26)
        Me.mbtLevelStretch.TabIndex = 60
        Me.mbtLevelStretch.ToggleMode = False
        Me.mbtLevelStretch.ToolTipCaption = "レベル補正"
        '
        'mbtShadingCorrect
        '
        Me.mbtShadingCorrect.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtShadingCorrect.Bmp = CType(resources.GetObject("mbtShadingCorrect.Bmp"), System.Drawing.Bitmap)
        Me.mbtShadingCorrect.Checked = False
        Me.mbtShadingCorrect.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtShadingCorrect.Location = New System.Drawing.Point(239, 4)
        Me.mbtShadingCorrect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtShadingCorrect.Name = "mbtShadingCorrect"
        Me.mbtShadingCorrect.RadioButtonMode = False
        Me.mbtShadingCorrect.Size = New System.Drawing.Size(33, 26)
        Me.mbtShadingCorrect.TabIndex = 59
        Me.mbtShadingCorrect.ToggleMode = False
        Me.mbtShadingCorrect.ToolTipCaption = "フラット補正実行"
        '
        'mbtExternalEdit
        '
        Me.mbtExternalEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtExternalEdit.Bmp = CType(resources.GetObject("mbtExternalEdit.Bmp"), System.Drawing.Bitmap)
        Me.mbtExternalEdit.Checked = False
        Me.mbtExternalEdit.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtExternalEdit.Location = New System.Drawing.Point(206, 4)
        Me.mbtExternalEdit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtExternalEdit.Name = "mbtExternalEdit"
        Me.mbtExternalEdit.RadioButtonMode = False
        Me.mbtExternalEdit.Size = New System.Drawing.Size(33, 26)
        Me.mbtExternalEdit.TabIndex = 58
        Me.mbtExternalEdit.ToggleMode = False
        Me.mbtExternalEdit.ToolTipCaption = "外部エディタで編集"
        '
        'mbtRemoveStar
        '
        Me.mbtRemoveStar.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtRemoveStar.Bmp = CType(resources.GetObject("mbtRemoveStar.Bmp"), System.Drawing.Bitmap)
        Me.mbtRemoveStar.Checked = False
        Me.mbtRemoveStar.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtRemoveStar.Location = New System.Drawing.Point(173, 4)
        Me.mbtRemoveStar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtRemoveStar.Name = "mbtRemoveStar"
        Me.mbtRemoveStar.RadioButtonMode = False
        Me.mbtRemoveStar.Size = New System.Drawing.Size(33, 26)
        Me.mbtRemoveStar.TabIndex = 57
        Me.mbtRemoveStar.ToggleMode = False
        Me.mbtRemoveStar.ToolTipCaption = "検出星像を消去"
        '
        'mbtStarDetect
        '
        Me.mbtStarDetect.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtStarDetect.Bmp = CType(resources.GetObject("mbtStarDetect.Bmp"), System.Drawing.Bitmap)
        Me.mbtStarDetect.Checked = False
        Me.mbtStarDetect.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtStarDetect.Location = New System.Drawing.Point(140, 4)
        Me.mbtStarDetect.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtStarDetect.Name = "mbtStarDetect"
        Me.mbtStarDetect.RadioButtonMode = False
        Me.mbtStarDetect.Size = New System.Drawing.Size(33, 26)
        Me.mbtStarDetect.TabIndex = 56
        Me.mbtStarDetect.ToggleMode = False
        Me.mbtStarDetect.ToolTipCaption = "星像を検出"
        '
        'mbtGenerateShading
        '
        Me.mbtGenerateShading.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtGenerateShading.Bmp = CType(resources.GetObject("mbtGenerateShading.Bmp"), System.Drawing.Bitmap)
        Me.mbtGenerateShading.Checked = False
        Me.mbtGenerateShading.ForeColor = System.Drawing.Color.GreenYellow
        Me.mbtGenerateShading.Location = New System.Drawing.Point(107, 4)
        Me.mbtGenerateShading.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtGenerateShading.Name = "mbtGenerateShading"
        Me.mbtGenerateShading.RadioButtonMode = False
        Me.mbtGenerateShading.Size = New System.Drawing.Size(33, 26)
        Me.mbtGenerateShading.TabIndex = 55
        Me.mbtGenerateShading.ToggleMode = False
        Me.mbtGenerateShading.ToolTipCaption = "フラット画像生成"
        '
        'mbtSave
        '
        Me.mbtSave.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtSave.Bmp = CType(resources.GetObject("mbtSave.Bmp"), System.Drawing.Bitmap)
        Me.mbtSave.Checked = False
        Me.mbtSave.ForeColor = System.Drawing.Color.LightBlue
        Me.mbtSave.Location = New System.Drawing.Point(53, 4)
        Me.mbtSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtSave.Name = "mbtSave"
        Me.mbtSave.RadioButtonMode = False
        Me.mbtSave.Size = New System.Drawing.Size(33, 26)
        Me.mbtSave.TabIndex = 54
        Me.mbtSave.ToggleMode = False
        Me.mbtSave.ToolTipCaption = "画像を保存"
        '
        'mbtLoad
        '
        Me.mbtLoad.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtLoad.Bmp = CType(resources.GetObject("mbtLoad.Bmp"), System.Drawing.Bitmap)
        Me.mbtLoad.Checked = False
        Me.mbtLoad.ForeColor = System.Drawing.Color.LightBlue
        Me.mbtLoad.Location = New System.Drawing.Point(20, 4)
        Me.mbtLoad.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtLoad.Name = "mbtLoad"
        Me.mbtLoad.RadioButtonMode = False
        Me.mbtLoad.Size = New System.Drawing.Size(33, 26)
        Me.mbtLoad.TabIndex = 53
        Me.mbtLoad.ToggleMode = False
        Me.mbtLoad.ToolTipCaption = "画像を開く"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 32)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.mbtBlurPen)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.mbtRepairBrush)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblBlurRadius)
        Me.SplitContainer1.Panel1.Controls.Add(Me.mbtUnmaskPen)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPenSize)
        Me.SplitContainer1.Panel1.Controls.Add(Me.mbtMaskPen)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPenStyle)
        Me.SplitContainer1.Panel1.Controls.Add(Me.mbtTriming)
        Me.SplitContainer1.Panel1.Controls.Add(Me.sliBlurRadius)
        Me.SplitContainer1.Panel1.Controls.Add(Me.mbtHandScroll)
        Me.SplitContainer1.Panel1.Controls.Add(Me.sliPenSize)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.PenStyleIcon1)
        Me.SplitContainer1.Panel1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1143, 669)
        Me.SplitContainer1.SplitterDistance = 40
        Me.SplitContainer1.SplitterWidth = 1
        Me.SplitContainer1.TabIndex = 51
        '
        'mbtBlurPen
        '
        Me.mbtBlurPen.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtBlurPen.Bmp = CType(resources.GetObject("mbtBlurPen.Bmp"), System.Drawing.Bitmap)
        Me.mbtBlurPen.Checked = False
        Me.mbtBlurPen.ForeColor = System.Drawing.Color.Orange
        Me.mbtBlurPen.Location = New System.Drawing.Point(5, 146)
        Me.mbtBlurPen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtBlurPen.Name = "mbtBlurPen"
        Me.mbtBlurPen.RadioButtonMode = True
        Me.mbtBlurPen.Size = New System.Drawing.Size(33, 26)
        Me.mbtBlurPen.TabIndex = 71
        Me.mbtBlurPen.ToggleMode = False
        Me.mbtBlurPen.ToolTipCaption = "ぼかしブラシ"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Gray
        Me.Panel2.Location = New System.Drawing.Point(5, 213)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(36, 4)
        Me.Panel2.TabIndex = 55
        '
        'mbtRepairBrush
        '
        Me.mbtRepairBrush.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtRepairBrush.Bmp = CType(resources.GetObject("mbtRepairBrush.Bmp"), System.Drawing.Bitmap)
        Me.mbtRepairBrush.Checked = False
        Me.mbtRepairBrush.ForeColor = System.Drawing.Color.Orange
        Me.mbtRepairBrush.Location = New System.Drawing.Point(5, 120)
        Me.mbtRepairBrush.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtRepairBrush.Name = "mbtRepairBrush"
        Me.mbtRepairBrush.RadioButtonMode = True
        Me.mbtRepairBrush.Size = New System.Drawing.Size(33, 26)
        Me.mbtRepairBrush.TabIndex = 70
        Me.mbtRepairBrush.ToggleMode = False
        Me.mbtRepairBrush.ToolTipCaption = "修復ブラシ"
        '
        'lblBlurRadius
        '
        Me.lblBlurRadius.AutoSize = True
        Me.lblBlurRadius.Font = New System.Drawing.Font("メイリオ", 6.8!)
        Me.lblBlurRadius.Location = New System.Drawing.Point(3, 411)
        Me.lblBlurRadius.Name = "lblBlurRadius"
        Me.lblBlurRadius.Size = New System.Drawing.Size(37, 15)
        Me.lblBlurRadius.TabIndex = 54
        Me.lblBlurRadius.Text = "ぼかし"
        '
        'mbtUnmaskPen
        '
        Me.mbtUnmaskPen.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtUnmaskPen.Bmp = CType(resources.GetObject("mbtUnmaskPen.Bmp"), System.Drawing.Bitmap)
        Me.mbtUnmaskPen.Checked = False
        Me.mbtUnmaskPen.ForeColor = System.Drawing.Color.Orange
        Me.mbtUnmaskPen.Location = New System.Drawing.Point(5, 94)
        Me.mbtUnmaskPen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtUnmaskPen.Name = "mbtUnmaskPen"
        Me.mbtUnmaskPen.RadioButtonMode = True
        Me.mbtUnmaskPen.Size = New System.Drawing.Size(33, 26)
        Me.mbtUnmaskPen.TabIndex = 69
        Me.mbtUnmaskPen.ToggleMode = False
        Me.mbtUnmaskPen.ToolTipCaption = "マスク消し"
        '
        'lblPenSize
        '
        Me.lblPenSize.AutoSize = True
        Me.lblPenSize.Font = New System.Drawing.Font("メイリオ", 6.8!)
        Me.lblPenSize.Location = New System.Drawing.Point(3, 268)
        Me.lblPenSize.Name = "lblPenSize"
        Me.lblPenSize.Size = New System.Drawing.Size(37, 15)
        Me.lblPenSize.TabIndex = 53
        Me.lblPenSize.Text = "サイズ"
        '
        'mbtMaskPen
        '
        Me.mbtMaskPen.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtMaskPen.Bmp = CType(resources.GetObject("mbtMaskPen.Bmp"), System.Drawing.Bitmap)
        Me.mbtMaskPen.Checked = False
        Me.mbtMaskPen.ForeColor = System.Drawing.Color.Orange
        Me.mbtMaskPen.Location = New System.Drawing.Point(5, 68)
        Me.mbtMaskPen.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtMaskPen.Name = "mbtMaskPen"
        Me.mbtMaskPen.RadioButtonMode = True
        Me.mbtMaskPen.Size = New System.Drawing.Size(33, 26)
        Me.mbtMaskPen.TabIndex = 68
        Me.mbtMaskPen.ToggleMode = False
        Me.mbtMaskPen.ToolTipCaption = "マスクブラシ"
        '
        'lblPenStyle
        '
        Me.lblPenStyle.AutoSize = True
        Me.lblPenStyle.Font = New System.Drawing.Font("メイリオ", 6.8!)
        Me.lblPenStyle.Location = New System.Drawing.Point(2, 220)
        Me.lblPenStyle.Name = "lblPenStyle"
        Me.lblPenStyle.Size = New System.Drawing.Size(37, 15)
        Me.lblPenStyle.TabIndex = 52
        Me.lblPenStyle.Text = "ブラシ"
        '
        'mbtTriming
        '
        Me.mbtTriming.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtTriming.Bmp = CType(resources.GetObject("mbtTriming.Bmp"), System.Drawing.Bitmap)
        Me.mbtTriming.Checked = False
        Me.mbtTriming.ForeColor = System.Drawing.Color.Orange
        Me.mbtTriming.Location = New System.Drawing.Point(5, 37)
        Me.mbtTriming.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtTriming.Name = "mbtTriming"
        Me.mbtTriming.RadioButtonMode = True
        Me.mbtTriming.Size = New System.Drawing.Size(33, 26)
        Me.mbtTriming.TabIndex = 67
        Me.mbtTriming.ToggleMode = False
        Me.mbtTriming.ToolTipCaption = "画像のトリミング"
        '
        'sliBlurRadius
        '
        Me.sliBlurRadius.DefaultValue = 100
        Me.sliBlurRadius.Location = New System.Drawing.Point(5, 429)
        Me.sliBlurRadius.Maximum = 35
        Me.sliBlurRadius.Minimum = 0
        Me.sliBlurRadius.Name = "sliBlurRadius"
        Me.sliBlurRadius.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.sliBlurRadius.ShowDefaultButton = True
        Me.sliBlurRadius.ShowNumber = True
        Me.sliBlurRadius.ShowUpDown = True
        Me.sliBlurRadius.Size = New System.Drawing.Size(37, 105)
        Me.sliBlurRadius.TabIndex = 51
        Me.sliBlurRadius.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliBlurRadius.TextBoxForeColor = System.Drawing.Color.White
        Me.sliBlurRadius.TextBoxWidth = 30
        Me.sliBlurRadius.ToolTipCaption = ""
        Me.sliBlurRadius.Value = 35
        Me.sliBlurRadius.ValueListString = "1,2,3,4,5,6,7,8,9,10,15,20,25,30,35,40,45,50,60,70,80,90,100,125,150,175,200,25" &
    "0,300,400,500,600,700,800,900,1000"
        '
        'mbtHandScroll
        '
        Me.mbtHandScroll.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.mbtHandScroll.Bmp = CType(resources.GetObject("mbtHandScroll.Bmp"), System.Drawing.Bitmap)
        Me.mbtHandScroll.Checked = True
        Me.mbtHandScroll.ForeColor = System.Drawing.Color.Orange
        Me.mbtHandScroll.Location = New System.Drawing.Point(5, 11)
        Me.mbtHandScroll.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.mbtHandScroll.Name = "mbtHandScroll"
        Me.mbtHandScroll.RadioButtonMode = True
        Me.mbtHandScroll.Size = New System.Drawing.Size(33, 26)
        Me.mbtHandScroll.TabIndex = 66
        Me.mbtHandScroll.ToggleMode = False
        Me.mbtHandScroll.ToolTipCaption = "ハンドスクロール"
        '
        'sliPenSize
        '
        Me.sliPenSize.DefaultValue = 50
        Me.sliPenSize.Location = New System.Drawing.Point(5, 286)
        Me.sliPenSize.Maximum = 35
        Me.sliPenSize.Minimum = 0
        Me.sliPenSize.Name = "sliPenSize"
        Me.sliPenSize.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.sliPenSize.ShowDefaultButton = False
        Me.sliPenSize.ShowNumber = True
        Me.sliPenSize.ShowUpDown = True
        Me.sliPenSize.Size = New System.Drawing.Size(37, 105)
        Me.sliPenSize.TabIndex = 50
        Me.sliPenSize.TextBoxbackColor = System.Drawing.Color.FromArgb(CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer), CType(CType(53, Byte), Integer))
        Me.sliPenSize.TextBoxForeColor = System.Drawing.Color.White
        Me.sliPenSize.TextBoxWidth = 30
        Me.sliPenSize.ToolTipCaption = ""
        Me.sliPenSize.Value = 35
        Me.sliPenSize.ValueListString = "1,2,3,4,5,6,7,8,9,10,15,20,25,30,35,40,45,50,60,70,80,90,100,125,150,175,200,25" &
    "0,300,400,500,600,700,800,900,1000"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Gray
        Me.Panel1.Location = New System.Drawing.Point(3, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(36, 4)
        Me.Panel1.TabIndex = 49
        '
        'PenStyleIcon1
        '
        Me.PenStyleIcon1.Location = New System.Drawing.Point(8, 238)
        Me.PenStyleIcon1.Name = "PenStyleIcon1"
        Me.PenStyleIcon1.PenStyle = FlatAide.ePenStyle.Solid
        Me.PenStyleIcon1.Size = New System.Drawing.Size(28, 25)
        Me.PenStyleIcon1.TabIndex = 43
        Me.PenStyleIcon1.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(140, 24)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1102, 669)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabBackGround = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.TabControl1.TabIndex = 18
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.PanelPicture1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 28)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1094, 637)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "元画像"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'PanelPicture1
        '
        Me.PanelPicture1.AllowDrop = True
        Me.PanelPicture1.AutoScroll = True
        Me.PanelPicture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelPicture1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPicture1.DragMode = FlatAide.EnumDragMode.HandScroll
        Me.PanelPicture1.FileName = ""
        Me.PanelPicture1.IsSaved = True
        Me.PanelPicture1.Location = New System.Drawing.Point(3, 3)
        Me.PanelPicture1.Name = "PanelPicture1"
        Me.PanelPicture1.PenSize = 0
        Me.PanelPicture1.PenStyle = FlatAide.ePenStyle.Solid
        Me.PanelPicture1.PictureLocation = New System.Drawing.Point(0, 0)
        Me.PanelPicture1.PixelInfo = ""
        Me.PanelPicture1.Size = New System.Drawing.Size(1088, 631)
        Me.PanelPicture1.TabIndex = 1
        Me.PanelPicture1.Tiff = Nothing
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.PanelPicture2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 28)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1094, 637)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "作業画像"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'PanelPicture2
        '
        Me.PanelPicture2.AllowDrop = True
        Me.PanelPicture2.AutoScroll = True
        Me.PanelPicture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelPicture2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPicture2.DragMode = FlatAide.EnumDragMode.HandScroll
        Me.PanelPicture2.FileName = ""
        Me.PanelPicture2.IsSaved = True
        Me.PanelPicture2.Location = New System.Drawing.Point(3, 3)
        Me.PanelPicture2.Name = "PanelPicture2"
        Me.PanelPicture2.PenSize = 0
        Me.PanelPicture2.PenStyle = FlatAide.ePenStyle.Solid
        Me.PanelPicture2.PictureLocation = New System.Drawing.Point(0, 0)
        Me.PanelPicture2.PixelInfo = ""
        Me.PanelPicture2.Size = New System.Drawing.Size(1088, 631)
        Me.PanelPicture2.TabIndex = 2
        Me.PanelPicture2.Tiff = Nothing
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.PanelPicture3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 28)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(1094, 637)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "最終画像"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'PanelPicture3
        '
        Me.PanelPicture3.AutoScroll = True
        Me.PanelPicture3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPicture3.DragMode = FlatAide.EnumDragMode.HandScroll
        Me.PanelPicture3.FileName = ""
        Me.PanelPicture3.IsSaved = True
        Me.PanelPicture3.Location = New System.Drawing.Point(0, 0)
        Me.PanelPicture3.Name = "PanelPicture3"
        Me.PanelPicture3.Padding = New System.Windows.Forms.Padding(3)
        Me.PanelPicture3.PenSize = 0
        Me.PanelPicture3.PenStyle = FlatAide.ePenStyle.Solid
        Me.PanelPicture3.PictureLocation = New System.Drawing.Point(0, 0)
        Me.PanelPicture3.PixelInfo = ""
        Me.PanelPicture3.Size = New System.Drawing.Size(1094, 637)
        Me.PanelPicture3.TabIndex = 2
        Me.PanelPicture3.Tiff = Nothing
        '
        'ContextMenuStripForTriming
        '
        Me.ContextMenuStripForTriming.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmTriming, Me.キャンセルToolStripMenuItem})
        Me.ContextMenuStripForTriming.Name = "ContextMenuStripForTriming"
        Me.ContextMenuStripForTriming.Size = New System.Drawing.Size(140, 48)
        '
        'tsmTriming
        '
        Me.tsmTriming.Name = "tsmTriming"
        Me.tsmTriming.Size = New System.Drawing.Size(139, 22)
        Me.tsmTriming.Text = "切り抜き実行"
        '
        'キャンセルToolStripMenuItem
        '
        Me.キャンセルToolStripMenuItem.Name = "キャンセルToolStripMenuItem"
        Me.キャンセルToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.キャンセルToolStripMenuItem.Text = "キャンセル"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'ContextMenuStripRapairMode
        '
        Me.ContextMenuStripRapairMode.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmRepairAuto, Me.tsmRepairBright, Me.tsmRepairDark})
        Me.ContextMenuStripRapairMode.Name = "ContextMenuStripForTriming"
        Me.ContextMenuStripRapairMode.Size = New System.Drawing.Size(163, 70)
        '
        'tsmRepairAuto
        '
        Me.tsmRepairAuto.Checked = True
        Me.tsmRepairAuto.CheckOnClick = True
        Me.tsmRepairAuto.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmRepairAuto.Name = "tsmRepairAuto"
        Me.tsmRepairAuto.Size = New System.Drawing.Size(162, 22)
        Me.tsmRepairAuto.Text = "自動判別"
        '
        'tsmRepairBright
        '
        Me.tsmRepairBright.CheckOnClick = True
        Me.tsmRepairBright.Name = "tsmRepairBright"
        Me.tsmRepairBright.Size = New System.Drawing.Size(162, 22)
        Me.tsmRepairBright.Text = "明るい部分を修復"
        '
        'tsmRepairDark
        '
        Me.tsmRepairDark.CheckOnClick = True
        Me.tsmRepairDark.Name = "tsmRepairDark"
        Me.tsmRepairDark.Size = New System.Drawing.Size(162, 22)
        Me.tsmRepairDark.Text = "暗い部分を修復"
        '
        'mnuLuminanceMesurement
        '
        Me.mnuLuminanceMesurement.Name = "mnuLuminanceMesurement"
        Me.mnuLuminanceMesurement.Size = New System.Drawing.Size(231, 22)
        Me.mnuLuminanceMesurement.Text = "画像輝度計測..."
        '
        'tsmLuminanceMeasurement
        '
        Me.tsmLuminanceMeasurement.Name = "tsmLuminanceMeasurement"
        Me.tsmLuminanceMeasurement.Size = New System.Drawing.Size(231, 22)
        Me.tsmLuminanceMeasurement.Text = "画像輝度計測..."
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1152, 757)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.MenuStrip4)
        Me.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "MainForm"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.Text = "FlatAide Pro"
        Me.MenuStrip4.ResumeLayout(False)
        Me.MenuStrip4.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenu1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ContextMenuStripForTriming.ResumeLayout(False)
        Me.ContextMenuStripRapairMode.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
