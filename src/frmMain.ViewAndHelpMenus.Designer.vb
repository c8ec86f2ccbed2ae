Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Public WithEvents _mnuViews_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuViews_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuViews_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuViews_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _mnuViews_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCheckForUpdate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuGettingHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuRegister As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuQuickOverView As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSeeDoc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSeeReadMe As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpSeeLog As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSeeReleaseNotes As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOtherOfferings As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLoadSamples As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
