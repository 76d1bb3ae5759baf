Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TextMfgPos As System.Windows.Forms.TextBox
    Public WithEvents TextMfgPrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkboxMfg As System.Windows.Forms.CheckBox
    Public WithEvents TextProductCodeStyle As System.Windows.Forms.TextBox
    Public WithEvents TextProductCodeAlign As System.Windows.Forms.TextBox
    Public WithEvents TextProductCodeSize As System.Windows.Forms.TextBox
    Public WithEvents TextProductCodePos As System.Windows.Forms.TextBox
    Public WithEvents TextProductCodePrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkboxProductCode As System.Windows.Forms.CheckBox
    Public WithEvents TextProductNameSize As System.Windows.Forms.TextBox
    Public WithEvents TextProductNamePos As System.Windows.Forms.TextBox
    Public WithEvents TextProductPrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkboxProductName As System.Windows.Forms.CheckBox
    Public WithEvents TextSlNoPos As System.Windows.Forms.TextBox
    Public WithEvents TextSlNoPrintName As System.Windows.Forms.TextBox
    Public WithEvents ChkboxSerialNo As System.Windows.Forms.CheckBox
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents TabPage7 As System.Windows.Forms.TabPage
    Public WithEvents Panel10 As System.Windows.Forms.Panel
    Public WithEvents TextPrintMidStyle As System.Windows.Forms.TextBox
    Public WithEvents Label93 As System.Windows.Forms.Label
    Public WithEvents TextdispertotSize As System.Windows.Forms.TextBox
    Public WithEvents TextCompositionPrintName As System.Windows.Forms.TextBox
    Public WithEvents TextCompositionPos As System.Windows.Forms.TextBox
    Public WithEvents TextexptoprintPrintName As System.Windows.Forms.TextBox
End Class
