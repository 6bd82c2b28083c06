Partial Public Class MainForm
  Inherits System.Windows.Forms.Form

  Friend WithEvents MenuStrip4 As System.Windows.Forms.MenuStrip
  Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuLoad As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuSaveAs As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mnuAutoReload As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuReload As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mnuQuit As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuProcess As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuStarDetect As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuRemoveStar As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuExternalEdit As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuShadingCorrect As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuStarSharp As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuRemoveFringe As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuStarMask As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mnuEmphasize1 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuEmphasize2 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuEmphasize3 As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents mnu1PixelSqure As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu3PixelSqure As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu7PixelSqure As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnu15PixelSqure As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents btnZoom100 As System.Windows.Forms.Button
  Friend WithEvents btnZoomFit As System.Windows.Forms.Button
  Friend WithEvents btnZoomUp As System.Windows.Forms.Button
  Friend WithEvents btnZoomDown As System.Windows.Forms.Button
  Friend WithEvents lblVersion As System.Windows.Forms.Label
  Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
  Friend WithEvents lblFileName As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents lblFileInfo As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents lblSeparator1 As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents lblPixelInfo As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
  Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Friend WithEvents PenStyleIcon1 As PenStyleIcon
  Friend WithEvents lblFileBppInfo As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents mnuStarOnly As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuGradient As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuGenerateShading As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents tsmGenerateShading As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents tsmStarDetect As System.Windows.Forms.ToolStripMenuItem

End Class
