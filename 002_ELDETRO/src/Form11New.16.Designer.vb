Partial Class Form11New
    Inherits System.Windows.Forms.Form

    Friend WithEvents LCRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlyExpenseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateWiseBillWiseExpenseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IncomeExpenseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator49 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator50 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MonthluSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DetailToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleReportToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTInputOutputReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTIOOnSaleBasicToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GSTLedgerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNSummaryToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNBillCopyDateWiseToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNSummaryToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNBillCopyDateWiseToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TaxStructureListToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HSNWiseTaxListWithTaxPlanToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvancePaymentReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnAdujustedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdvanceAdjustToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdjustedToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnAdjustedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InterIntraIOReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElectronicCashLedgerToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripBtnMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EMIProfitReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToExcelWithHeaderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RoadChallanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VanLoadingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SalesManGroupWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyProductWiseDebitRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HQtrWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
