Imports System.Windows.Forms
Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TextTradeDiscountPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextTotQtyPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextDiscountAmtPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextTaxAmountPrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkboxLeakage As System.Windows.Forms.CheckBox
    Public WithEvents TextNetSaleAmtPos As System.Windows.Forms.TextBox
    Public WithEvents TextNetSaleAmtPrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkboxMRPTotal As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxTRateAmount As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxTradeDisAmt As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxTradeDiscount As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxTotQty As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxDiscountAmt As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxTaxAmount As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxNetSaleAmt As System.Windows.Forms.CheckBox
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents Label62 As System.Windows.Forms.Label
    Public WithEvents Label63 As System.Windows.Forms.Label
    Public WithEvents Label66 As System.Windows.Forms.Label
    Public WithEvents TabPage8 As System.Windows.Forms.TabPage
    Public WithEvents Panel12 As System.Windows.Forms.Panel
    Public WithEvents Label74 As System.Windows.Forms.Label
    Public WithEvents TextFooterLine As System.Windows.Forms.TextBox
    Public WithEvents Panel11 As System.Windows.Forms.Panel
    Public WithEvents TextFooterSize As System.Windows.Forms.TextBox
    Public WithEvents Label73 As System.Windows.Forms.Label
    Public WithEvents ChkboxCustomFooter As System.Windows.Forms.CheckBox
    Public WithEvents TabPage9 As System.Windows.Forms.TabPage
    Public WithEvents TextTotalMidLineSpace As System.Windows.Forms.TextBox
End Class
