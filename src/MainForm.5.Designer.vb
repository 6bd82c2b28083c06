Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuReverseNS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmRotate90 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRotate270 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmRotate180 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmReverseEW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmReverseNS As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmInputSereal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateTestTiffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As FlatAide.VisualTabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents PanelPicture1 As PanelPicture
    Friend WithEvents PanelPicture2 As PanelPicture
    Friend WithEvents PanelPicture3 As PanelPicture
    Friend WithEvents マニュアルPDFを開くMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmMultiChannelLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAddCaption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmAddCaption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBaseLevelStretch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmBaseLevelStretch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateSatImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmCreateSatImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 断面値ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmFitsNeverAutoBaseLevel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuMakeEdgeTiff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmSectionChart As System.Windows.Forms.ToolStripMenuItem
End Class
