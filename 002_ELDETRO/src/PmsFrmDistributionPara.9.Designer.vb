Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Public WithEvents tssMsg As System.Windows.Forms.ToolStripStatusLabel
    Public WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents Button3Close As System.Windows.Forms.Button
    Public WithEvents ButtonDelete As System.Windows.Forms.Button
    Public WithEvents ButtonAccept As System.Windows.Forms.Button
    Public WithEvents TabControl2 As System.Windows.Forms.TabControl
    Public WithEvents TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents TextPageLength As System.Windows.Forms.TextBox
    Public WithEvents TextNetRatePrintSize As System.Windows.Forms.TextBox
    Public WithEvents TextExpToPrintFormat As System.Windows.Forms.TextBox
    Public WithEvents TextProdCompType As System.Windows.Forms.TextBox
    Public WithEvents TextQtyFormat As System.Windows.Forms.TextBox
    Public WithEvents TextExpDateFormat As System.Windows.Forms.TextBox
    Public WithEvents TextPHeaderType As System.Windows.Forms.TextBox
    Public WithEvents TextProductOrder As System.Windows.Forms.TextBox
    Public WithEvents TextInvoicePrintNo As System.Windows.Forms.TextBox
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents ChkboxPrintTaxType As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxQtyWithPack As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxEOE As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxActualCases As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxFullAddress As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxPrintOutstandings As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxDiscountBeforeTax As System.Windows.Forms.CheckBox
    Public WithEvents ChkBoxCaseCalculation As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxTotalcases As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxTotalQty As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxTotalFree As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxPrintCreditAdjustment As System.Windows.Forms.CheckBox
    Public WithEvents ChkPrintPaymentAdjustment As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxPrivateMarkAuto As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxForCompany As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxCompanyHead As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxCompHeadApp As System.Windows.Forms.CheckBox
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
End Class
