Partial Class Extra1New
    Inherits System.Windows.Forms.Form

    Friend WithEvents SchemeCircularPartyCompanyWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AdditionalReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LabourLedgerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LCNumberReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LorryLedgerToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductionConversionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptotherreporConversion_Report_datePlanWise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptotherreporConversion_ReportProduct_Wise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EComOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MasterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuWebVehicleMaster As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuWebFactoryMaster As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuImportWebOrder As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ConvertToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOrderToSaleInvoice As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuvehiclesummaryreport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents VehicleWisePartyWiseOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyOrderSummaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents PartyWebOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents FactoryWiseProductOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SchemeReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SchemeVariationReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SchemeVerifyingReportToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ManualReceiptReportToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents mnurptotherreportmrreceiptIssue As ToolStripMenuItem
    Friend WithEvents mnurptotherreportmrreciptdetail As ToolStripMenuItem
    Friend WithEvents mnurptotherreportpurbatchdiff As ToolStripMenuItem
    Friend WithEvents PartyWiseCSPointToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents mnurptallsalesmanbysalesmancollection As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Public WithEvents AllZonesSaleSummaryMultiYearToolStripMenuItem As ToolStripMenuItem
    Public WithEvents HQtrPartyProductSaleSummaryMYearToolStripMenuItem As ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisesaleshqtrpartyprod As ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisebillpay As ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisesalesreturn As ToolStripMenuItem
    Public WithEvents mnurptsalesmanwiseroutebillwise As ToolStripMenuItem
    Public WithEvents mnurptledgerSalesManWise As ToolStripMenuItem
    Public WithEvents mnurptallsalesmanchallanformatsalespanalysis As ToolStripMenuItem
End Class
