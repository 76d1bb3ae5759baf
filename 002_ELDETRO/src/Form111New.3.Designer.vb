Partial Class Form111New
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuterranalysisTgt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterranalysisTgtmonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterranalysisTgtmonthlyhqtr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterranalysistargetquar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterranalysisgroupproduct As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterranalysisHqtrperformance As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterranalysisMasterParty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterranalysis As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysis As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
End Class
