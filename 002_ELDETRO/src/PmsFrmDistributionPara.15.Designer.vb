Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TextexptoprintPos As System.Windows.Forms.TextBox
    Public WithEvents Chkboxexptoprint As System.Windows.Forms.CheckBox
    Public WithEvents TextTotMarginAmtPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextTotMarginAmtPos As System.Windows.Forms.TextBox
    Public WithEvents TextTotMarginAmtSize As System.Windows.Forms.TextBox
    Public WithEvents ChkboxTotMarginAmt As System.Windows.Forms.CheckBox
    Public WithEvents TextCompositionSize As System.Windows.Forms.TextBox
    Public WithEvents TextdispertotPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextMarginAmtPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextProdCompPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextWeightPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextdispertotPos As System.Windows.Forms.TextBox
    Public WithEvents TextMarginAmtPos As System.Windows.Forms.TextBox
    Public WithEvents TextProdCompPos As System.Windows.Forms.TextBox
    Public WithEvents TextWeightPos As System.Windows.Forms.TextBox
    Public WithEvents TextMarginAmtSize As System.Windows.Forms.TextBox
    Public WithEvents TextProdCompSize As System.Windows.Forms.TextBox
    Public WithEvents TextWeightSize As System.Windows.Forms.TextBox
    Public WithEvents TextMarginAmtStyle As System.Windows.Forms.TextBox
    Public WithEvents TextWeightStyle As System.Windows.Forms.TextBox
    Public WithEvents ChkboxWeight As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxProdComp As System.Windows.Forms.CheckBox
    Public WithEvents ChkboxMarginAmt As System.Windows.Forms.CheckBox
End Class
