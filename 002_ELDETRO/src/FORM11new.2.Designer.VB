Partial Class Form11New
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents mnuanalysispartyledgerparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysispartyledgerhead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuledgerareawise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysispartyledger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysissingleparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysishead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisheadall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysiscollstatedetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysiscollectioncomp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysiscollectionpaymentdetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucompanywiseoutstanding1 As System.Windows.Forms.ToolStripMenuItem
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
    Public WithEvents mnuaccountbookscash As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookspurchaseR As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookspurchase1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookspurchaseparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbookscredit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksdebit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksexpense As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksjournalregister As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksroad As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksdispatch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooks As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountageoutstanding As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountindividual As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountgroup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountsummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountledgerdetatil As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountLedger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountledgertrial As System.Windows.Forms.ToolStripMenuItem
#End Region
End Class
