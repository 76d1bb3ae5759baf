Partial Class Form11New
    Inherits System.Windows.Forms.Form

    Public WithEvents RemarksReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurhcaseReturnProdWiseCompToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RemarksVerificationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CurrencyCollectionReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AreaWiseCollectionReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CashFlowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents VatINOUTRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Commodity As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents QTRReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AccountsSpecialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BankingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartySummaryHeadQtrToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyheadQtrAcSummaryDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SupplierHeadQtrAcSummaryDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleRegisterMultiDiscToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProductWisePurchaseSupplierDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ShortageSurplusRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ShortageSurplusRegisterProductWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SupplierWiseBillDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyWiseBillDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BankChequeRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ChequeIssueDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ClearDateReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DailyChekListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ExpenceMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RecordStatisticsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents InterestCalculationEMIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BankCopyReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BankClearDateTransDateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OutstandingInterestCalculationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurchaseOutstandingInterestCalculationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EMIListingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EMIDueListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurchaseMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CreditNoteRegisterMonthlyPartyWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CreditNoteRegisterDailyMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DebitNoteRegisterDailyMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
