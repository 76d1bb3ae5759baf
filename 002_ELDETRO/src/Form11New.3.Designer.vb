Partial Class Form11New
    Inherits System.Windows.Forms.Form
    Public WithEvents mnuaccountledgerprofit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountledgerbalance As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountledger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccount As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuOpenNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuUnfreeze As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuChangeDate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuCurrentReportPeriod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuForm11 As System.Windows.Forms.ContextMenuStrip
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
