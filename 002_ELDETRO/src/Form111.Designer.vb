Partial Class Form111
    Inherits System.Windows.Forms.Form

    Public WithEvents mnu2MsrSaleTransfer As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2ent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtlistall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptmgtlistshareasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptmgtlistshareall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptmgtlistshare As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtlisttarget As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtlist As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucriticaltargetmsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucriticaltargetasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucriticaltargetrpt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalprodmsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalprodasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalprodrsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalproddsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalprod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbillmsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbillasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbill As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbyentityasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbyentityrsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbyentitydsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbyentity As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmonthlymsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmonthlyasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticalmsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticaloverallasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticalrsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticaloverallall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticoverall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticaloverallbyprodmsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticaloverallbyprodasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticaloverallbyprodrsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticaloverallbyprod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsrperformancecopymonth As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsrperformancecopymonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsrcollection As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsroutstanding As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsroutstandingoverall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsroutstandingoveralldetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsrperformancecopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsranalratio As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsranalgift As System.Windows.Forms.ToolStripMenuItem
End Class
