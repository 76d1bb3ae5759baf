Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    Friend WithEvents chkVPurNet As System.Windows.Forms.CheckBox

    Friend WithEvents ChkVPurrate As System.Windows.Forms.CheckBox
    Friend WithEvents chkVPurDis As System.Windows.Forms.CheckBox
    Friend WithEvents chkVPurNetDis As System.Windows.Forms.CheckBox
    Friend WithEvents chkVScheme As System.Windows.Forms.CheckBox
    Friend WithEvents chkvvisalefalsescheme As System.Windows.Forms.CheckBox
    Friend WithEvents chkDiffMrpTrade As System.Windows.Forms.CheckBox
    Friend WithEvents Chkdiffmarginamount As System.Windows.Forms.CheckBox
    Friend WithEvents chkVMarginPer As System.Windows.Forms.CheckBox
    Friend WithEvents chkVDiffMrpSale As System.Windows.Forms.CheckBox
    Friend WithEvents chkVDiffSalePur As System.Windows.Forms.CheckBox
    Friend WithEvents chkDifSaleNetPurNet As System.Windows.Forms.CheckBox
    Friend WithEvents chkVSaleNet As System.Windows.Forms.CheckBox
    Friend WithEvents chkVDiffTradeSale As System.Windows.Forms.CheckBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents ChkPackShowPartyMessage As System.Windows.Forms.CheckBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents CmbPackMrplock As System.Windows.Forms.ComboBox
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents ChkPackMrpStop As System.Windows.Forms.CheckBox
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents TxPurReportWord As System.Windows.Forms.TextBox
    Friend WithEvents _Label29_2 As System.Windows.Forms.Label
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents CmbDefaultCashCreditTout As System.Windows.Forms.ComboBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents ChkRaiseJournalInTout As System.Windows.Forms.CheckBox
    Friend WithEvents ChkToutShowPartyMessage As System.Windows.Forms.CheckBox
    Friend WithEvents ChkToutStopOnDate As System.Windows.Forms.CheckBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
End Class
