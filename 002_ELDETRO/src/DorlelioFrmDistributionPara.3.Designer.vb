Partial Class DorlelioFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents Chkboxdispertot As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxComposition As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxInterestDisBill As System.Windows.Forms.CheckBox
    Public WithEvents TextInterestDisBillPrintName As System.Windows.Forms.TextBox
    Public WithEvents Label67 As System.Windows.Forms.Label
    Public WithEvents Label69 As System.Windows.Forms.Label
    Public WithEvents Label71 As System.Windows.Forms.Label
    Public WithEvents Label72 As System.Windows.Forms.Label
    Public WithEvents Panel9 As System.Windows.Forms.Panel
    Public WithEvents TextTradeDisAmtPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextMRPTotalStyle As System.Windows.Forms.TextBox
    Public WithEvents TextNetSaleAmtStyle As System.Windows.Forms.TextBox
    Public WithEvents TextMRPTotalSize As System.Windows.Forms.TextBox
    Public WithEvents TextTRateAmountSize As System.Windows.Forms.TextBox
    Public WithEvents TextTradeDisAmtSize As System.Windows.Forms.TextBox
    Public WithEvents TextLeakagePos As System.Windows.Forms.TextBox
    Public WithEvents TextMRPTotalPos As System.Windows.Forms.TextBox
    Public WithEvents TextTRateAmountPos As System.Windows.Forms.TextBox
    Public WithEvents TextTradeDisAmtPos As System.Windows.Forms.TextBox
    Public WithEvents TextTradeDiscountPos As System.Windows.Forms.TextBox
    Public WithEvents TextTotQtyPos As System.Windows.Forms.TextBox
    Public WithEvents TextDiscountAmtPos As System.Windows.Forms.TextBox
    Public WithEvents TextTaxAmountPos As System.Windows.Forms.TextBox
    Public WithEvents TextLeakagePrintName As System.Windows.Forms.TextBox
    Public WithEvents TextMRPTotalPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextTRateAmountPrintName As System.Windows.Forms.TextBox
End Class
