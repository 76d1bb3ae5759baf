Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtMrpCol As System.Windows.Forms.TextBox
    Public WithEvents TxtMrpPrint As System.Windows.Forms.TextBox
    Public WithEvents ChkMrp As System.Windows.Forms.CheckBox
    Public WithEvents Label115 As System.Windows.Forms.Label
    Public WithEvents Label119 As System.Windows.Forms.Label
    Public WithEvents Label120 As System.Windows.Forms.Label
    Public WithEvents TxtExpDateFormat As System.Windows.Forms.TextBox
    Public WithEvents Label123 As System.Windows.Forms.Label
    Public WithEvents TxtProductCodePrintSize As System.Windows.Forms.TextBox
    Public WithEvents TxtProductCodeCol As System.Windows.Forms.TextBox
    Public WithEvents ChkProductCode As System.Windows.Forms.CheckBox
    Public WithEvents Label121 As System.Windows.Forms.Label
    Public WithEvents Label122 As System.Windows.Forms.Label
    Public WithEvents Label126 As System.Windows.Forms.Label
    Public WithEvents Label127 As System.Windows.Forms.Label
    Public WithEvents TxtExpDateCol As System.Windows.Forms.TextBox
    Public WithEvents TxtExpDatePrint As System.Windows.Forms.TextBox
    Public WithEvents ChkExpDate As System.Windows.Forms.CheckBox
    Public WithEvents Label124 As System.Windows.Forms.Label
    Public WithEvents Label125 As System.Windows.Forms.Label
    Public WithEvents TxtMfgDateCol As System.Windows.Forms.TextBox
    Public WithEvents TxtMfgDatePrint As System.Windows.Forms.TextBox
    Public WithEvents ChkMfgDate As System.Windows.Forms.CheckBox
    Public WithEvents TxtPrintMidStyle As System.Windows.Forms.TextBox
    Public WithEvents Label128 As System.Windows.Forms.Label
    Public WithEvents Label129 As System.Windows.Forms.Label
    Public WithEvents TxtMrpStyle As System.Windows.Forms.TextBox
    Public WithEvents Label130 As System.Windows.Forms.Label
    Public WithEvents TxtProductCodeStyle As System.Windows.Forms.TextBox
    Public WithEvents Label131 As System.Windows.Forms.Label
    Public WithEvents TxtProductPrintNamePrintSize As System.Windows.Forms.TextBox
    Public WithEvents TxtProductPrintNameCol As System.Windows.Forms.TextBox
    Public WithEvents Label132 As System.Windows.Forms.Label
    Public WithEvents ChkProductPrintName As System.Windows.Forms.CheckBox
    Public WithEvents Label133 As System.Windows.Forms.Label
    Public WithEvents TxtProdGroupPrintsize As System.Windows.Forms.TextBox
End Class
