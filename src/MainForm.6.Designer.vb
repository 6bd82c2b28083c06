Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuRestoreSaturation As ToolStripMenuItem
    Friend WithEvents tsmRestoreSaturation As ToolStripMenuItem
    Friend WithEvents tsmMakeEdgeTiff As ToolStripMenuItem
    Friend WithEvents mbtRestoreSaturation As MyButton
    Friend WithEvents ContextMenuStripRapairMode As ContextMenuStrip
    Friend WithEvents tsmRepairAuto As ToolStripMenuItem
    Friend WithEvents tsmRepairBright As ToolStripMenuItem
    Friend WithEvents tsmRepairDark As ToolStripMenuItem

    Friend WithEvents tsmChangeToMono As ToolStripMenuItem
    Friend WithEvents tsmChangeToRGB As ToolStripMenuItem
    Friend WithEvents mnuChangeToMono As ToolStripMenuItem
    Friend WithEvents mnuChangeToRGB As ToolStripMenuItem
    Friend WithEvents ライセンス購入ページへToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuSAO_AOO_Convert As ToolStripMenuItem
    Friend WithEvents tsmSAO_AOO_Convert As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents tsmColorMapping As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents mnuColorMapping As ToolStripMenuItem
    Friend WithEvents tsmTileLoad As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents tsmRGBSave As ToolStripMenuItem
    Friend WithEvents tsmDivideSave As ToolStripMenuItem
    Friend WithEvents mnuToneCurve As ToolStripMenuItem
    Friend WithEvents tsmToneCurve As ToolStripMenuItem
    Friend WithEvents mbtToneCurve As MyButton
    Friend WithEvents その他ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents スケアリング調整補助ツールToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem14 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem15 As ToolStripMenuItem
    Friend WithEvents mnuHikakumeiStack As ToolStripMenuItem
    Friend WithEvents tsmHikakumeiStack As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem16 As ToolStripMenuItem
    Friend WithEvents ファイル名連番一括変更ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuStarMaskRev As ToolStripMenuItem
    Friend WithEvents tsmStarMaskRev As ToolStripMenuItem
    Friend WithEvents mnuBatchShading As ToolStripMenuItem
    Friend WithEvents tsmBatchShading As ToolStripMenuItem
    Friend WithEvents mnuDebayer As ToolStripMenuItem
    Friend WithEvents tsmDebayer As ToolStripMenuItem
    Friend WithEvents Make32binToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem17 As ToolStripMenuItem
End Class
