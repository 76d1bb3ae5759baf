Partial Class Form11New
    Inherits System.Windows.Forms.Form

    Public WithEvents SaleOrderToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallan As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallanbillwise As ToolStripMenuItem
    Public WithEvents mnupurchaseorder As ToolStripMenuItem
    Public WithEvents mnurptpurchallan As ToolStripMenuItem
    Public WithEvents mnurptpurchallanbillwise As ToolStripMenuItem
    Public WithEvents mnurptpurchallanproductwise As ToolStripMenuItem
    Public WithEvents PendingToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ReconciliationToolStripMenuItem As ToolStripMenuItem
    Public WithEvents SimpleToolStripMenuItem As ToolStripMenuItem
    Public WithEvents OutstandingAgeWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnurptoutbillwiseparty As ToolStripMenuItem
    Public WithEvents mnurptoutbillwisehead As ToolStripMenuItem
    Public WithEvents mnurptoutbillwiseallpartyDueDate As ToolStripMenuItem
    Public WithEvents mnuoutstandingpaymentdate As ToolStripMenuItem
    Public WithEvents mnuanalysisoutall As ToolStripMenuItem
    Public WithEvents mnuanalysisoutallparty As ToolStripMenuItem
    Public WithEvents ByDueDateToolStripMenuItem As ToolStripMenuItem
    Public WithEvents CompanyMonthWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents StateWiseOutstandingToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnuanalysisouthead As ToolStripMenuItem
    Public WithEvents mnuanalysisoutparty As ToolStripMenuItem
    Public WithEvents mnuanalysisoutarea As ToolStripMenuItem
    Public WithEvents mnuanalysisoutdate As ToolStripMenuItem
    Public WithEvents mnuanalysisoutsummary As ToolStripMenuItem
    Public WithEvents mnuanalysisoutallheadqtr As ToolStripMenuItem
    Public WithEvents mnuPartyProductDetailToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnuCashCreditSummaryToolStripMenuItem As ToolStripMenuItem
    Public WithEvents OrderPartyProductToolStripMenuItem As ToolStripMenuItem
    Public WithEvents OrderProductSummaryToolStripMenuItem As ToolStripMenuItem
    Public WithEvents OrderPartySummaryToolStripMenuItem As ToolStripMenuItem
    Public WithEvents OrderBillCopyToolStripMenuItem As ToolStripMenuItem
    Public WithEvents OrderVsSaleDifferenceToolStripMenuItem As ToolStripMenuItem
    Public WithEvents OrderVsSaleChallanToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallanproduct As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallanheadqtrproduct As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallansalebillwise As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallansaleproduct As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallanvanloading As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallansaleproductbychallanhead As ToolStripMenuItem
    Public WithEvents SaleChallanToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallanbill As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallanprodwise As ToolStripMenuItem
End Class
