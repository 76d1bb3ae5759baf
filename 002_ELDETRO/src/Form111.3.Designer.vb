Partial Class Form111
    Inherits System.Windows.Forms.Form

    Public WithEvents mnuterritorycriticalanalysissamplestatewise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisByBillMgt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysisByProdMgt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysissampleheadallocat As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysissamplestate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysissamplehqtr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalanalysissample As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalprofitanalysisheadqtr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalprofitanalysisheadsalesexp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterritorycriticalprofitanalysis As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuinventoryDetailallstockdetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuinventoryDetailallstockdetailproductwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuinventoryDetailsecondary As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuinventoryhqtrstockhold As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuinventoryareastockhold As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuinventorySecondarySaleReportCompanyWise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuinventoryDetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyhead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyarea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlystate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyallProduct As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyallparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyallhaed As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyallarea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyallall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumonthlyall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuproductledbyinvall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuproductledbyinvhead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuproductledbyinvarea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuproductledbyinv As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtargetstate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtargetarea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtargethqtr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtargethqtrdetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtargetachive As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtargetachivehead As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtargetachivearea As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtargetachivestate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtargetmonth As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrtarget As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrstatebillwise As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuterrstateproduct As System.Windows.Forms.ToolStripMenuItem
End Class
