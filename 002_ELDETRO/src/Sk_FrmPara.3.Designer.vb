Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents TxtBookNo As System.Windows.Forms.TextBox
	Public WithEvents TxtPvtMarkAuto As System.Windows.Forms.TextBox
	Public WithEvents TxtSaleDefPcode As System.Windows.Forms.TextBox
	Public WithEvents cmbSpftCtrl As System.Windows.Forms.ComboBox
	Public WithEvents cmbAutoSchemeSale As System.Windows.Forms.ComboBox
	Public WithEvents cmbDistStock As System.Windows.Forms.ComboBox
	Public WithEvents _cmbDistLock_0 As System.Windows.Forms.ComboBox
	Public WithEvents cmbSshPurRate As System.Windows.Forms.ComboBox
	Public WithEvents cmbSshNetRate As System.Windows.Forms.ComboBox
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label38_3 As System.Windows.Forms.Label
	Public WithEvents _Label38_2 As System.Windows.Forms.Label
	Public WithEvents _Label38_1 As System.Windows.Forms.Label
	Public WithEvents _Label2_3 As System.Windows.Forms.Label
	Public WithEvents _Label2_2 As System.Windows.Forms.Label
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _Label38_0 As System.Windows.Forms.Label
	Public WithEvents Label35 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents _Label2_0 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _txtCommon_0 As System.Windows.Forms.TextBox
    Public WithEvents TxtDis5 As System.Windows.Forms.TextBox
	Public WithEvents TxtDis4 As System.Windows.Forms.TextBox
	Public WithEvents TxtDis3 As System.Windows.Forms.TextBox
	Public WithEvents TxtDis2 As System.Windows.Forms.TextBox
	Public WithEvents TxtDis1 As System.Windows.Forms.TextBox
    Public WithEvents ChkMultiuser As System.Windows.Forms.CheckBox
    Public WithEvents Chkdiffmarginamount As System.Windows.Forms.CheckBox
    Public WithEvents ChkVPurrate As System.Windows.Forms.CheckBox
    Public WithEvents ChkSetfocusoninvno As System.Windows.Forms.CheckBox
    Public WithEvents ChkSalesextrafield As System.Windows.Forms.CheckBox
	Public WithEvents ChkStoponRsDisinsale As System.Windows.Forms.CheckBox
	Public WithEvents ChkStopOnbillingon As System.Windows.Forms.CheckBox
#End Region 
End Class
