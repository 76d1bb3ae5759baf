Partial Class Form11New
    Inherits System.Windows.Forms.Form

    Public WithEvents PartyWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DateWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuorderandchalan As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitorderinrptpartysummarygenorder As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CopyCompanyGroupWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SupplierWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents InDatePeriodToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HeadQtrAreaWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AgeWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DueDateWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents mnupurrptcomp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptnear As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyCounterExpiryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalebreakexpiryreconcompany1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalebreakexpiryreconcompany As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CreditNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DebitNoteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptcreditrptall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptcreditrptbreakexp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptpurbillcopydebit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AllToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RateDiffToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleOnDiffRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents RateChangedSaleToutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleRateMrpChangedTodayToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountmonthlyLedger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountaccountmonthlygroupled As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LedgerWithProdDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProductWisePartyBillToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProductWisePartyBillSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CompanyBillWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CompanyBillWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurhcaseProductDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
