Partial Class Sk_FrmParaNew
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents TxtDefaultPrintSet As System.Windows.Forms.TextBox
	Public WithEvents CmbMultiDiscount As System.Windows.Forms.ComboBox
	Public WithEvents ChkUsePartydetail As System.Windows.Forms.CheckBox
	Public WithEvents ChkAutoSelectionVR As System.Windows.Forms.CheckBox
	Public WithEvents ChkAutoAdjustment As System.Windows.Forms.CheckBox
	Public WithEvents ChkAutoSelectionMR As System.Windows.Forms.CheckBox
	Public WithEvents ChkGodNegative As System.Windows.Forms.CheckBox
	Public WithEvents ChkCheckAppChar As System.Windows.Forms.CheckBox
	Public WithEvents ChkUsePoldari As System.Windows.Forms.CheckBox
	Public WithEvents Label104 As System.Windows.Forms.Label
	Public WithEvents ChkMrpChangeOnScheme As System.Windows.Forms.CheckBox
	Public WithEvents Label105 As System.Windows.Forms.Label
	Public WithEvents Label106 As System.Windows.Forms.Label
	Public WithEvents Label107 As System.Windows.Forms.Label
	Public WithEvents Label108 As System.Windows.Forms.Label
	Public WithEvents TxtPvtMarkAuto As System.Windows.Forms.TextBox
	Public WithEvents _Label38_3 As System.Windows.Forms.Label
    Public WithEvents ChkAppAutoConversion As System.Windows.Forms.CheckBox
    Public WithEvents Label109 As System.Windows.Forms.Label
    Public WithEvents Label111 As System.Windows.Forms.Label
    Public WithEvents Label110 As System.Windows.Forms.Label
    Public WithEvents CmbTDistStock As System.Windows.Forms.ComboBox
    Public WithEvents Label112 As System.Windows.Forms.Label
    Public WithEvents CmbDefaultCashCreditPur As System.Windows.Forms.ComboBox
    Public WithEvents Label113 As System.Windows.Forms.Label
    Public WithEvents Label114 As System.Windows.Forms.Label
    Public WithEvents CmbRoundedValuePur As System.Windows.Forms.ComboBox
    Public WithEvents ChkChallanAutoConversion As System.Windows.Forms.CheckBox
    Public WithEvents Label115 As System.Windows.Forms.Label
    Public WithEvents Label116 As System.Windows.Forms.Label
    Public WithEvents CmbProductOrder As System.Windows.Forms.ComboBox
    Public WithEvents Label117 As System.Windows.Forms.Label
    Public WithEvents txtBatchPname As System.Windows.Forms.TextBox
    Public WithEvents _Label30_2 As System.Windows.Forms.Label
    Public WithEvents TxtDefaultBatchSize As System.Windows.Forms.TextBox
    Public WithEvents Label85 As System.Windows.Forms.Label
    Public WithEvents ChkShowAdjBillSalesWise As System.Windows.Forms.CheckBox
#End Region
End Class
