Partial Class Sk_FrmParaNew
	Inherits System.Windows.Forms.Form
	Public WithEvents ChkUseIeMail As System.Windows.Forms.CheckBox
	Public WithEvents ChkUseMail As System.Windows.Forms.CheckBox
	Public WithEvents ChkUseMultiWindow As System.Windows.Forms.CheckBox
	Public WithEvents LblStock As System.Windows.Forms.Label
	Public WithEvents TxtAutosyncTime As System.Windows.Forms.TextBox
	Public WithEvents LblAutoSyncTime As System.Windows.Forms.Label
	Public WithEvents ChkAllowECom As System.Windows.Forms.CheckBox
	Public WithEvents ChkAllowOrderApp As System.Windows.Forms.CheckBox
	Public WithEvents lblAtAllScreen As System.Windows.Forms.Label
	Public WithEvents ChkAllowedAddMinApp As System.Windows.Forms.CheckBox
	Public WithEvents _txtCommon_0 As System.Windows.Forms.TextBox
	Public WithEvents TxBatchtoPrint As System.Windows.Forms.TextBox
	Public WithEvents _Label29_0 As System.Windows.Forms.Label
	Public WithEvents chknegativebilling As System.Windows.Forms.CheckBox
	Public WithEvents _cmbProdOrder_5 As System.Windows.Forms.ComboBox
	Public WithEvents _cmbProdOrder_2 As System.Windows.Forms.ComboBox
	Public WithEvents _ChkPartyPrintName_3 As System.Windows.Forms.CheckBox
	Public WithEvents _ChkPartyPrintName_1 As System.Windows.Forms.CheckBox
	Public WithEvents _cmbProdOrder_1 As System.Windows.Forms.ComboBox
	Public WithEvents TxtProdSelection As System.Windows.Forms.TextBox
	Public WithEvents TxtMedicinecode As System.Windows.Forms.TextBox
	Public WithEvents TxtUsePartydetail As System.Windows.Forms.TextBox
	Public WithEvents ChkInvoiceFormatSelection As System.Windows.Forms.CheckBox
	Public WithEvents ChkGodown As System.Windows.Forms.CheckBox
	Public WithEvents ChkNonmovingProduct As System.Windows.Forms.CheckBox
	Public WithEvents txtOSDays As System.Windows.Forms.TextBox
	Public WithEvents txtDec As System.Windows.Forms.TextBox
	Public WithEvents txtDrStVal As System.Windows.Forms.TextBox
	Public WithEvents txtOpStVal As System.Windows.Forms.TextBox
	Public WithEvents txtCrStVal As System.Windows.Forms.TextBox
	Public WithEvents txtClStVal As System.Windows.Forms.TextBox
	Public WithEvents _cmbProdOrder_0 As System.Windows.Forms.ComboBox
	Public WithEvents Chkmasterlock As System.Windows.Forms.CheckBox

End Class
