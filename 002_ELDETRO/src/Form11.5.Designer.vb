Partial Class Form11
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuaccountbooksbankreconciliation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksdispatch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksvat As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooks As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountageoutstanding As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountindividual As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountgroup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountsummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountledgerdetatil As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountmonthlyLedger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountmonthlygroupled As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountmonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountLedger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountledgertrial As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountledgerprofit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountledgerbalance As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountledger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccount As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuwindow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuOpenNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuUnfreeze As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuChangeDate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuCurrentReportPeriod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PopupMenuForm11 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
