Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripMenuItem5 As ToolStripSeparator
    Friend WithEvents tsmShadingCorrect As ToolStripMenuItem
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel3 As Panel
    Friend WithEvents sliBlurRadius As Slider
    Friend WithEvents sliPenSize As Slider
    Friend WithEvents lblBlurRadius As Label
    Friend WithEvents lblPenSize As Label
    Friend WithEvents lblPenStyle As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents mnuLevelStretch As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As ToolStripSeparator
    Friend WithEvents mnuBlurAll As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As ToolStripSeparator
    Friend WithEvents tsmRemoveStar As ToolStripMenuItem
    Friend WithEvents tsmExternalEdit As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem9 As ToolStripSeparator
    Friend WithEvents tsmLevelStretch As ToolStripMenuItem
    Friend WithEvents tsmBlurAll As ToolStripMenuItem
    Friend WithEvents tsmStarSharp As ToolStripMenuItem
    Friend WithEvents tsmGradient As ToolStripMenuItem
    Friend WithEvents tsmRemoveFringe As ToolStripMenuItem
    Friend WithEvents tsmStarMask As ToolStripMenuItem
    Friend WithEvents tsmStarOnly As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As ToolStripSeparator
    Friend WithEvents tsmCopyTo1 As ToolStripMenuItem
    Friend WithEvents tsmCopyTo2 As ToolStripMenuItem
    Friend WithEvents tsmCopyTo3 As ToolStripMenuItem
    Friend WithEvents ContextMenuStripForTriming As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmTriming As ToolStripMenuItem
    Friend WithEvents キャンセルToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuZoom100 As ToolStripMenuItem
    Friend WithEvents mnuZoomFit As ToolStripMenuItem
    Friend WithEvents mnuZoomUp As ToolStripMenuItem
    Friend WithEvents mnuZoomDown As ToolStripMenuItem
    Friend WithEvents lblZoom As Label
    Friend WithEvents mbtLoad As MyButton
    Friend WithEvents mbtLevelStretch As MyButton
    Friend WithEvents mbtShadingCorrect As MyButton
    Friend WithEvents mbtExternalEdit As MyButton
    Friend WithEvents mbtRemoveStar As MyButton
    Friend WithEvents mbtStarDetect As MyButton
End Class
