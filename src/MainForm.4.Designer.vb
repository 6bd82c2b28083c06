Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents mbtGenerateShading As MyButton
    Friend WithEvents mbtSave As MyButton
    Friend WithEvents mbtGradient As MyButton
    Friend WithEvents mbtCorrectGuideErr As MyButton
    Friend WithEvents mbtBlurAll As MyButton
    Friend WithEvents mbtStarSharp As MyButton
    Friend WithEvents mbtHandScroll As MyButton
    Friend WithEvents mbtUnmaskPen As MyButton
    Friend WithEvents mbtMaskPen As MyButton
    Friend WithEvents mbtTriming As MyButton
    Friend WithEvents mbtBlurPen As MyButton
    Friend WithEvents mbtRepairBrush As MyButton
    Friend WithEvents Panel4 As Panel
    Friend WithEvents mnuCorrectGuideErr As ToolStripMenuItem
    Friend WithEvents tsmCorrectGuideErr As ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents mnuExternalEditorSetting As ToolStripMenuItem
    Friend WithEvents mnuHelp As ToolStripMenuItem
    Friend WithEvents mnuHistory As ToolStripMenuItem
    Friend WithEvents ProgressPanel1 As ProgressPanel
    Friend WithEvents mbtStarSoft As MyButton
    Friend WithEvents mnuStarSoft As ToolStripMenuItem
    Friend WithEvents tsmStarSoft As ToolStripMenuItem
    Friend WithEvents tsmLoad As ToolStripMenuItem
    Friend WithEvents tsmSave As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem12 As ToolStripSeparator
    Friend WithEvents TestToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NarrowColorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CreateHsvBarToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tsmAdmin As ToolStripMenuItem
    Friend WithEvents mnuQualityChart As ToolStripMenuItem
    Friend WithEvents tsmQualtyChart As ToolStripMenuItem
    Friend WithEvents lblLoadOrSave As ToolStripStatusLabel
    Friend WithEvents 元画像から作業画像にコピーToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuCopyTo1st As ToolStripMenuItem
    Friend WithEvents mnuCopyTo2nd As ToolStripMenuItem
    Friend WithEvents mnuCopyTo3rd As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem11 As ToolStripSeparator
    Friend WithEvents mnuRotate90 As ToolStripMenuItem
    Friend WithEvents mnuRotate270 As ToolStripMenuItem
    Friend WithEvents mnuRotate180 As ToolStripMenuItem
    Friend WithEvents mnuReverseEW As ToolStripMenuItem
End Class
