Partial Class Form11New
    Inherits System.Windows.Forms.Form

    Public WithEvents PendingOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ProductWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents LRReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents NotHavingLrReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SalesManGroupWiseReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SaleTypeWiseReportToolStripMenuItem1 As ToolStripMenuItem
    Public WithEvents MostFastMovingSaleReportToolStripMenuItem1 As ToolStripMenuItem
    Public WithEvents AllToolStripMenuItem3 As ToolStripMenuItem
    Public WithEvents GroupToolStripMenuItem As ToolStripMenuItem
    Public WithEvents CompanyToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ToolStripSeparator26 As ToolStripSeparator
    Public WithEvents HQtrBillWiseSaleReportToolStripMenuItem As ToolStripMenuItem
    Public WithEvents HQtrItemWiseSaleReportSummaryToolStripMenuItem As ToolStripMenuItem
    Public WithEvents HQtrItemWiseSaleReportDetailToolStripMenuItem As ToolStripMenuItem
    Public WithEvents MonthWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents HqtrWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents ToolStripSeparator27 As ToolStripSeparator
    Public WithEvents ToolStripSeparator28 As ToolStripSeparator
    Public WithEvents AllToolStripMenuItem2 As ToolStripMenuItem
    Public WithEvents RackWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents GroupWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents CompanyWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents PotentialWiseToolStripMenuItem As ToolStripMenuItem
    Public WithEvents CompanyToolStripMenuItem1 As ToolStripMenuItem
    Public WithEvents CompositionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripContainer1 As ToolStripContainer
    Friend WithEvents ToolBar As ToolStrip
    Friend WithEvents SplitBtnSort As ToolStripMenuItem
    Friend WithEvents AscendingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DescendingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSplitBtnExport As ToolStripMenuItem
    Friend WithEvents ToExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToWordToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToHTMLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToPDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripBtnAnalytics As ToolStripMenuItem
    Friend WithEvents ToolStripSeparatorAnalytics As ToolStripSeparator
    Friend WithEvents ToolStripSplitBtnSearch As ToolStripMenuItem
    Friend WithEvents FindToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSplitBtnSetting As ToolStripMenuItem
    Friend WithEvents SaveDefaultColPosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents GetDefaultColPosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSplitBtnGrid As ToolStripMenuItem
End Class
