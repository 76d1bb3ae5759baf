Partial Class MDIFormNew
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuservicechangeno As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuVerificationsOthers As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuchangegroup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservice As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuWindow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpContents As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpSearch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAutoUpdate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelppresentation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpregister As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFavorite As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
