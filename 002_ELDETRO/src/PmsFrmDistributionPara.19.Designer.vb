Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents ChkDiscountRate As System.Windows.Forms.CheckBox
    Public WithEvents TxtDiscountRatePos As System.Windows.Forms.TextBox
    Public WithEvents TxtDiscountRatePrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkAmountRate As System.Windows.Forms.CheckBox
    Public WithEvents TxtAmountRatePos As System.Windows.Forms.TextBox
    Public WithEvents TxtAmountRatePrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkFlatRate As System.Windows.Forms.CheckBox
    Public WithEvents TxtFlatRatePrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtNetSaleRateStyle As System.Windows.Forms.TextBox
    Public WithEvents TxtNetSaleRatePos As System.Windows.Forms.TextBox
    Public WithEvents ChkNetSaleRate As System.Windows.Forms.CheckBox
    Public WithEvents TxtNetSaleRatePrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtUnitPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtUnitPos As System.Windows.Forms.TextBox
    Public WithEvents TxtUnitStyle As System.Windows.Forms.TextBox
    Public WithEvents ChkUnit As System.Windows.Forms.CheckBox
    Public WithEvents TextPrivateMarkPos As System.Windows.Forms.TextBox
    Public WithEvents ChkboxPrivateMark As System.Windows.Forms.CheckBox
    Public WithEvents TextPrivateMarkPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextGodownPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextGodownPos As System.Windows.Forms.TextBox
    Public WithEvents ChkboxGodown As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxCases As System.Windows.Forms.CheckBox
End Class
