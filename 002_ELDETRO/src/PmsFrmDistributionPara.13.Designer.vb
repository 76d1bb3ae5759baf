Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TextTradeRateStyle As System.Windows.Forms.TextBox
    Public WithEvents TextSaleRateAlign As System.Windows.Forms.TextBox
    Public WithEvents TextTradeRateAlign As System.Windows.Forms.TextBox
    Public WithEvents TextPackingSize As System.Windows.Forms.TextBox
    Public WithEvents TextSaleRateSize As System.Windows.Forms.TextBox
    Public WithEvents TextTradeRateSize As System.Windows.Forms.TextBox
    Public WithEvents TextInterestRateSize As System.Windows.Forms.TextBox
    Public WithEvents TextPackingPos As System.Windows.Forms.TextBox
    Public WithEvents TextMrpPos As System.Windows.Forms.TextBox
    Public WithEvents TextSaleRatePos As System.Windows.Forms.TextBox
    Public WithEvents TextTradeRatePos As System.Windows.Forms.TextBox
    Public WithEvents TextInterestRatePos As System.Windows.Forms.TextBox
    Public WithEvents TextPackingPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextMrpPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextSaleRatePrintName As System.Windows.Forms.TextBox
    Public WithEvents TextTradeRatePrintName As System.Windows.Forms.TextBox
    Public WithEvents TextInterestRatePrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkboxInterestRate As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxTradeRate As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxSaleRate As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxMrp As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxPacking As System.Windows.Forms.CheckBox

    Public WithEvents TextMfgStyle As System.Windows.Forms.TextBox
    Public WithEvents TextMfgSize As System.Windows.Forms.TextBox
End Class
