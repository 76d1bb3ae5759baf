Partial Class Form111New
    Inherits System.Windows.Forms.Form

    Public WithEvents mnumgtcriticalmsroutstandingoveralldetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsrperformancecopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcritical As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysispasthead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysispastarea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrhqtrbudget As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysispast As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscontributionproduct As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscontributionparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscontributionhead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscontributionTarSaleColl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscontribution As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisterritoryproduct As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisterritoryhead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisterritoryarea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisterritory As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscompparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscomphead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscomparea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscompstate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysiscomp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallpartyprsec As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallhead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallallhead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallarea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallallparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallhqtr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallhqtrproduct As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallnet As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverallnetoppcscs As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisoverall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysissamplehead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysissamplearea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysissamplestatewise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisByBillMgt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisByProdMgt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysissampleheadallocat As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysissamplestate As System.Windows.Forms.ToolStripMenuItem
End Class
