Partial Class Extra1
    Inherits System.Windows.Forms.Form

    Public WithEvents mnurptacccashflow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptaccLedgerProdDetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptaccOutstandingInterestCalculation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptaccPurchaseInterestCalculation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuemilisting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuemiduelist As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptaccounts As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportdatewise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportdatewiseproductwisesales As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportcleartransdate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallsalesmanchallanformatsalesgroupsales As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallotherlr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallothermultiregister As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptallclaimregister As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportmledger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportMasterOutstanding As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportcomm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportMaster As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportsalesummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportsaledetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportProfitcomp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportreconcile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportpurbatchdiff As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportproductdetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportreplace As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportremarksrpt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportmrreceiptIssue As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportmrreciptdetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportmrreceipt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreBillWise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreProductWise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportsorder As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportporderReport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportporderPending As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportProductWise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreportporder As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuadditionalrpt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreporConversion_Report_datePlanWise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreporConversion_ReportProduct_Wise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreporConversion_Report As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuproductwisesalesman As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptotherreport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuvehiclesummaryreport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuvehicle As System.Windows.Forms.ToolStripMenuItem
End Class
