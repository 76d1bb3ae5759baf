Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtSGSTTaxPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtSGSTTaxPos As System.Windows.Forms.TextBox
    Public WithEvents ChkSGSTTax As System.Windows.Forms.CheckBox
    Public WithEvents ChkIGSTTax As System.Windows.Forms.CheckBox
    Public WithEvents TxtIGSTTaxPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtIGSTTaxPos As System.Windows.Forms.TextBox
    Public WithEvents ChkIGSTTaxPer As System.Windows.Forms.CheckBox
    Public WithEvents TxtIGSTTaxPerPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtIGSTTaxPerPos As System.Windows.Forms.TextBox
    Public WithEvents ChkTaxableAmt As System.Windows.Forms.CheckBox
    Public WithEvents TxtTaxableAmtPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtTaxableAmtPos As System.Windows.Forms.TextBox
    Public WithEvents ChkCessTaxPer As System.Windows.Forms.CheckBox
    Public WithEvents TxtCessTaxPerPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtCessTaxPerPos As System.Windows.Forms.TextBox
    Public WithEvents ChkCessTax As System.Windows.Forms.CheckBox
    Public WithEvents TxtCessTaxPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtCessTaxPos As System.Windows.Forms.TextBox
    Public WithEvents ChkSpecificcessTaxPer As System.Windows.Forms.CheckBox
    Public WithEvents TxtSpecificcessTaxPerPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtSpecificcessTaxPerPos As System.Windows.Forms.TextBox
    Public WithEvents Panel2 As System.Windows.Forms.Panel
End Class
