Partial Class Extra1New
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuallsopc As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusaler As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupurchaser As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusaleregisterprty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnupurchaseregistersupplier As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuloyaltiprogram As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucardlist As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucardtypewise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LoyaltyPartywiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptMYear As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptMYearSelection As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator1 As ToolStripSeparator
    Public WithEvents mnurptMYearProdwisesale As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptMYearHeadqtrprod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptMYearProductMonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptMYearSaleCollCredit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator2 As ToolStripSeparator
    Public WithEvents mnurptMYearCollectionHqrParty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptMYearCollectionStateParty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator3 As ToolStripSeparator
    Public WithEvents mnurptMYearSelectionPurchaseCompnayProductWise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleSummaryMYearToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ComparativeAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AllSOPCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CompanyWiseInvestmentAnalysisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator4 As ToolStripSeparator
    Public WithEvents PartySummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyCompanySummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator5 As ToolStripSeparator
    Public WithEvents CompanyPartyProductToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CompanyWiseSOPCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CompanyWiseMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator6 As ToolStripSeparator
    Public WithEvents MonthlyPartyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MonthlyCompanyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MonthlySalePurchaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator7 As ToolStripSeparator
    Public WithEvents StockReportTransactedProductToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MiscellaneousToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptotherreportdatewise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchemeCircularToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchemeCircularToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SchemeCircularCompanyPartyWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
