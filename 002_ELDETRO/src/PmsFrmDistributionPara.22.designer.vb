Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtDiscount4AmtPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtDiscount4AmtPos As System.Windows.Forms.TextBox
    Public WithEvents ChkDiscount4Amt As System.Windows.Forms.CheckBox
    Public WithEvents TxtDiscount4PerPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtDiscount4PerPos As System.Windows.Forms.TextBox
    Public WithEvents ChkDiscount4Per As System.Windows.Forms.CheckBox
    Public WithEvents ChkDiscount3Amt As System.Windows.Forms.CheckBox
    Public WithEvents TxtDiscount3AmtPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtDiscount3AmtPos As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents ChkDiscount3Per As System.Windows.Forms.CheckBox
    Public WithEvents TxtDiscount3PerPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtDiscount3PerPos As System.Windows.Forms.TextBox
    Public WithEvents ChkSpecificcessTax As System.Windows.Forms.CheckBox
    Public WithEvents TxtSpecificcessTaxPos As System.Windows.Forms.TextBox
    Public WithEvents TxtSpecificcessTaxPrintName As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents TxtActualRateScheme As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents TextDisForNetSize As System.Windows.Forms.TextBox
    Public WithEvents TxtNetDiscValuePrint As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents TxtTaxTotalCol As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
End Class
