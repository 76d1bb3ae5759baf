Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    Public WithEvents cmbAutoSchemeSale As System.Windows.Forms.ComboBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents _cmbProdOrder_6 As System.Windows.Forms.ComboBox
    Public WithEvents _Label28_6 As System.Windows.Forms.Label
    Public WithEvents chkShSMargin As System.Windows.Forms.CheckBox
    Public WithEvents chkDefCcredit As System.Windows.Forms.CheckBox
    Public WithEvents TxtSaleDefPcode As System.Windows.Forms.TextBox
    Public WithEvents _Label38_2 As System.Windows.Forms.Label
    Public WithEvents Txtshowsaleperson As System.Windows.Forms.TextBox
    Public WithEvents _Label1_2 As System.Windows.Forms.Label
    Public WithEvents cmbSpftCtrl As System.Windows.Forms.ComboBox
    Public WithEvents cmbSshNetRate As System.Windows.Forms.ComboBox
    Public WithEvents _Label1_1 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents cmbSshPurRate As System.Windows.Forms.ComboBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents cmbRndVal As System.Windows.Forms.ComboBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents txtMarginMsg As System.Windows.Forms.TextBox
    Public WithEvents txtMinMargin As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents ChkStopOnbillingon As System.Windows.Forms.CheckBox
    Public WithEvents ChkStoponPartyAdd As System.Windows.Forms.CheckBox
    Public WithEvents chkstopontax As System.Windows.Forms.CheckBox
    Public WithEvents chkSBatch As System.Windows.Forms.CheckBox
    Public WithEvents chkRate As System.Windows.Forms.CheckBox
    Public WithEvents chkFree As System.Windows.Forms.CheckBox
    Public WithEvents chkMstTax As System.Windows.Forms.CheckBox
    Public WithEvents chkCcredit As System.Windows.Forms.CheckBox
    Public WithEvents chkReplace As System.Windows.Forms.CheckBox
    Public WithEvents _cmbDistLock_2 As System.Windows.Forms.ComboBox
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents Comb3Disc As System.Windows.Forms.ComboBox
End Class
