Partial Class Form11New
    Inherits System.Windows.Forms.Form

    Public WithEvents MoneyReceiptDailyMonthlyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DailyAccountRegisterToolStripMenuItem As ToolStripMenuItem
    Public WithEvents CompanyWiseSaleToolStripMenuItem As ToolStripMenuItem
    Public WithEvents RoadPermitSaleRegisterToolStripMenuItem As ToolStripMenuItem
    Public WithEvents RoadPermitPurchaseRegisterToolStripMenuItem As ToolStripMenuItem
    Public WithEvents CreditNoteRegisterPriceDiffToolStripMenuItem As ToolStripMenuItem
    Public WithEvents DebitNoteRegisterPriceDiffToolStripMenuItem As ToolStripMenuItem
    Public WithEvents DateWiseStockSummaryToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallanbillquotation As ToolStripMenuItem
    Public WithEvents ReplacementReportToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ReplacementInRegisterToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ReplacementInProdWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ReplacementOutRegisterToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ReplacementOutProdWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents RplInRplOutRegisterToolStripMenuItem As ToolStripMenuItem
    Public WithEvents RplInRplOutRegisterProdWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents RplInRplOutRegisterPackingToolStripMenuItem As ToolStripMenuItem
    Public WithEvents RplInOutPartyProductWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents DebitPurRplReconToolStripMenuItem As ToolStripMenuItem
    Public WithEvents BillCopyToolStripMenuItem As ToolStripMenuItem
    Public WithEvents BillCopyStatusWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents SummaryToolStripMenuItem1 As ToolStripMenuItem
    Public WithEvents DetailToolStripMenuItem As ToolStripMenuItem
    Public WithEvents RplInOutRegisterToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnusalebillcopypackchallanproductquotation As ToolStripMenuItem
    Public WithEvents mnuanalysisprofitinvoicehead As ToolStripMenuItem
    Public WithEvents GroupCompanyCompositionToolStripMenuItem As ToolStripMenuItem
    Public WithEvents AllToolStripMenuItem As ToolStripMenuItem
    Public WithEvents CompanyWiseWithCompositionToolStripMenuItem As ToolStripMenuItem
    Public WithEvents PartyWiseProductRateToolStripMenuItem As ToolStripMenuItem
    Public WithEvents RcmPrroductListToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Public WithEvents StockToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnurptstockledger As ToolStripMenuItem
    Public WithEvents BatchWiseToolStripMenuItem1 As ToolStripMenuItem
    Public WithEvents mnurptstockallbankreport As ToolStripMenuItem
    Public WithEvents EvaluationToolStripMenuItem1 As ToolStripMenuItem
    Public WithEvents mnurptstockrack As ToolStripMenuItem
    Public WithEvents mnurptstockdetailB As ToolStripMenuItem
    Public WithEvents StockReportDetailBatchwiseToolStripMenuItem As ToolStripMenuItem
End Class
