Partial Class Form11
    Inherits System.Windows.Forms.Form

    Public WithEvents mnucompanywiseoutstanding As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupartylistcollection As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysis As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuana As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulistprod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulistaccgroupdetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccgrouplabel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulistingaccgroup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulistaccall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulistaccallCustomgroup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptlisthierarchy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptlistofopeningaccount As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulistaccmaster As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulistaccgroup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulistrack As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulistlog As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnulist As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucompanapartycomp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucriticalcomppartyprod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucrisalesstockall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucrisalesstockcompany As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyallcompany As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitcompanywisemonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitcompanywisemonthlypartysumm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitcompanywisemonthlypartysummPaCoSumm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitcompanywisemonthlypartysummPaCoSummstock As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucomana As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucomanamonthlytransaction As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucomanamonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucritical As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookscash As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookssales As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookspurchaseR As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookssalesdatewise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookssalesaccount As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookssalecreditregister As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookspurchase1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookssaleparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookspurchaseparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookscredit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksdebit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksexpense As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksjournalregister As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksroad As System.Windows.Forms.ToolStripMenuItem

End Class
