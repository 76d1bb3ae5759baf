Partial Class Extra1
    Inherits System.Windows.Forms.Form

    Public WithEvents mnurptsalesmanwisesalesumm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisebillcoll As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisebillcolldetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwiseledger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptledgerSalesManWise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisesalesreturn As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuLine3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnurptlevelBrandwiseSale As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptlevelBrandMonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_11 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_12 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_13 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_14 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_2907_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_2907_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_290912 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuExecutiveGroupSaleSummaryTE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesManMsrAnalysisReport_sd_rsmonth As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesManMsrAnalysisReport_sr_rsVol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesManMsrAnalysisReport_srmnthvolvall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesSDRSDepotMnthSKUwseValVol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesNKRSOSValReportDaywise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptCo_SD_SKUwise_MnthwiseValVol As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSD_MnthwseSKUwiseClsgVolVal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSDNonMvngStkReportVolVal As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptSalesManMsrAnalysisReport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanMBO As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanpartyqty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwiseqtywise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwisetransfer As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptgodownwiseledger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnugodownwisestockreport As System.Windows.Forms.ToolStripMenuItem
End Class
