Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents ChkboxPackInv As System.Windows.Forms.CheckBox
    Public WithEvents TextCasesPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextPackInvPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextCasesPos As System.Windows.Forms.TextBox
    Public WithEvents TextPackInvPos As System.Windows.Forms.TextBox
    Public WithEvents TextShortPos As System.Windows.Forms.TextBox
    Public WithEvents ChkboxShort As System.Windows.Forms.CheckBox
    Public WithEvents TextShortPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextGodownSize As System.Windows.Forms.TextBox
    Public WithEvents ChkSGSTTaxPer As System.Windows.Forms.CheckBox
    Public WithEvents TxtSGSTTaxPerPrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkSalesMan As System.Windows.Forms.CheckBox
    Public WithEvents TxtSalesManPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtSGSTTaxPerPos As System.Windows.Forms.TextBox
    Public WithEvents TxtSalesManSize As System.Windows.Forms.TextBox
    Public WithEvents TxtSalesManPos As System.Windows.Forms.TextBox
    Public WithEvents TxtCGSTTaxPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtCGSTTaxPos As System.Windows.Forms.TextBox
    Public WithEvents ChkCGSTTax As System.Windows.Forms.CheckBox
    Public WithEvents TxtCGSTTaxPerPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtCGSTTaxPerPos As System.Windows.Forms.TextBox
    Public WithEvents ChkCGSTTaxPer As System.Windows.Forms.CheckBox
End Class
