Partial Class Extra1New
    Inherits System.Windows.Forms.Form

    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents SalesManWiseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisebycompiled As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisebyproduct As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SchemeLedgerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SchemeLedgerProductWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwiseschemeledgerbill As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanbysalesman As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents CollectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisecoll As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisebillcoll As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisebillcolldetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_12 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlycollection As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents OutstandingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanbysalesmanoutstanding As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwiserouteoutstanding As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanbysalesmancompanysale As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanchallanformat As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanchallanformatsalesexe As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalesmanwisedailyreport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents HeadQtrWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_9 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_11 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_290912 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuExecutiveGroupSaleSummaryTE As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_10 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ContributionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_13 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_14 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanMBO As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanpartyqty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_2907_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_2907_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptExtra_8 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents SalesmanMsrAnalaysisReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
