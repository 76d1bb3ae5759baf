Partial Class MDIFormOld
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuserviceimportRR As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceImportMaster As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceImportPlan As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceimportdata As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceFromAny As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuImports As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceclear As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceselectedclear As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceclose As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceclosenv As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceclosejmd As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservicestockverification As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservicestockverificationsingle As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuStockGodownVerification As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuStockVerification As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservicechangetaxplan As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservicechangemasterrate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceresequence As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceselectedsql As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservicechangeprodcode As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservicecleardata As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuservicechangeno As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuVerificationsOthers As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuserviceCheckDotNet As System.Windows.Forms.ToolStripMenuItem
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
