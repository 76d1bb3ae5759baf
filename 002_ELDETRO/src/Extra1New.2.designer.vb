Partial Class Extra1New
    Inherits System.Windows.Forms.Form

    Public WithEvents mnurptSalesManMsrAnalysisReport_sd_rsmonth As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesManMsrAnalysisReport_sr_rsVol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesManMsrAnalysisReport_srmnthvolvall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesSDRSDepotMnthSKUwseValVol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesNKRSOSValReportDaywise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptCo_SD_SKUwise_MnthwiseValVol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSD_MnthwseSKUwiseClsgVolVal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSDNonMvngStkReportVolVal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommissionReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupCompanyWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BillWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SummaryToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PartyWiseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents GodownWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwisetransfer As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwiseledger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnugodownwisestockreport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwiseledgerprod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SalesStockStatementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents AllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwisesalesstockstatementdetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwisesalesstockstatementgroupsummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwisesalesstockstatementsummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwisesalesstockstatementsummarygroup As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwisetransferproduct As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents BrandToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrandWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptlevelBrandwiseSale As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptlevelBrandMonthly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptExtra_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptlevelSaleBillCopyAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptLevelssalesmanparty As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptLevelsalesmanpartyprod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptLevelpartywise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptLevelsalesmanprod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptLevelheadqtrprod As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptLevelcompany As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnurptLevelsalesmancompany As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumultihead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnusalereportbillwise As System.Windows.Forms.ToolStripMenuItem

End Class
