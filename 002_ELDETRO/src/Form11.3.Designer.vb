Partial Class Form11
    Inherits System.Windows.Forms.Form

    Public WithEvents mnurptsalebreakexpiryrecon As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptcreditrptall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptcreditrptbreakexp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalebreakexpreconrpl As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalebreakexpiryprodcomp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurptsalebreakexp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnurpt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisrate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitdatewise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitbillwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitcustomerdatewise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitcustomerbillwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitcustomerwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitproductdatewise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitproductwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitcompanywise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitgroupwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitbillwisedetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofitlossproduct As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnucollectionwiseprofitreport As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisprofit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisoutparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisouthead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisoutarea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisoutall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisoutsummary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisoutallheadqtr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisoutallparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisoutdate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysispartyprodinv As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisgroupbysalepur As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysispartyledgerparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysispartyledgerhead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuledgerareawise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysispartyledger As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysissingleparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysishead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysisheadall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysiscollstatedetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysiscollectioncomp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalysiscollectionpaymentdetail As System.Windows.Forms.ToolStripMenuItem
End Class
