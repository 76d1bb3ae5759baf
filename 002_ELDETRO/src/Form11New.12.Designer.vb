Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form

    Public WithEvents GroupWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SalesStockStatementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusalesstockstatementall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusalesstockstatement As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusalesstockstatementcompany As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnudatewisestockstatement As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusalesstockstatementfree As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptstockallbatch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptstockallonlybatch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptstockgroup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptstockcomp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptstockallbatchwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptstockallwithoutbatchwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptstockcompbatchwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptstockcompwithbatch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents CommodityBillWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CommodityWiseSaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CommodityWisePurchageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CommodityWiseSaleRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CommodityRegisterSupplierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents StockSummaryTransactedRateWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DateWiseProductStockSummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents StockReportTAXWiseProductDetailToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuaccountbooksbankreconciliation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleRegisterPartyDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurchaseRegisterAccountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PurchaseRegisterSupplierDetailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents BillWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyWiseToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DetailsSaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SalesSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SalesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProfitOnIncToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
End Class
