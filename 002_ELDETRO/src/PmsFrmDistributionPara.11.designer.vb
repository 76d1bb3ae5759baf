Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TextDiscountRSSize As System.Windows.Forms.TextBox
    Public WithEvents TextFreeAmtSize As System.Windows.Forms.TextBox
    Public WithEvents TextFreeAmtStyle As System.Windows.Forms.TextBox
    Public WithEvents TextBatchtoPrintAlign As System.Windows.Forms.TextBox
    Public WithEvents TextBatchNoSize As System.Windows.Forms.TextBox
    Public WithEvents TextBatchtoPrintSize As System.Windows.Forms.TextBox
    Public WithEvents TextBatchNoPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextBatchNoPos As System.Windows.Forms.TextBox
    Public WithEvents ChkboxBatchNo As System.Windows.Forms.CheckBox
    Public WithEvents TextBatchtoPrintPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextBatchtoPrintPos As System.Windows.Forms.TextBox
    Public WithEvents ChkboxBatchtoPrint As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxQuantity As System.Windows.Forms.CheckBox
    Public WithEvents TextQuantityPos As System.Windows.Forms.TextBox
    Public WithEvents TextQuantityPrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkboxFree As System.Windows.Forms.CheckBox
    Public WithEvents TextFreePos As System.Windows.Forms.TextBox
    Public WithEvents TextFreePrintName As System.Windows.Forms.TextBox
    Public WithEvents TextRplSize As System.Windows.Forms.TextBox
    Public WithEvents ChkboxRpl As System.Windows.Forms.CheckBox
    Public WithEvents TextRplPos As System.Windows.Forms.TextBox
    Public WithEvents TextRplPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextPackQtySize As System.Windows.Forms.TextBox
    Public WithEvents ChkboxPackQty As System.Windows.Forms.CheckBox
End Class
