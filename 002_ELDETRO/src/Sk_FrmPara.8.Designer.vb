Partial Class Sk_FrmPara
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents _Label22_2 As System.Windows.Forms.Label
	Public WithEvents _Label22_1 As System.Windows.Forms.Label
	Public WithEvents _Label22_0 As System.Windows.Forms.Label
	Public WithEvents Frame10 As System.Windows.Forms.GroupBox
	Public WithEvents Picture8 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage7 As System.Windows.Forms.TabPage
    Public WithEvents TxtAppBatchChar As System.Windows.Forms.TextBox
    Public WithEvents ChkAppBillSlipDeleteafterconv As System.Windows.Forms.CheckBox
    Public WithEvents ChkAppBillSlipMultiWindow As System.Windows.Forms.CheckBox
    Public WithEvents ChkAppShowBillSlipOption As System.Windows.Forms.CheckBox
    Public WithEvents ChkAppShowCashDiscount As System.Windows.Forms.CheckBox
    Public WithEvents ChkAppShowdiscountRs As System.Windows.Forms.CheckBox
    Public WithEvents ChkStopOnAppbillSlip As System.Windows.Forms.CheckBox
    Public WithEvents ChkAppDefBillSlip As System.Windows.Forms.CheckBox
    Public WithEvents ChkApprateshowautoonqty As System.Windows.Forms.CheckBox
    Public WithEvents TxtAppAutoconversion As System.Windows.Forms.TextBox
	Public WithEvents _Label87_4 As System.Windows.Forms.Label
	Public WithEvents _Label40_0 As System.Windows.Forms.Label
    Public WithEvents Frame13 As System.Windows.Forms.GroupBox
	Public WithEvents Picture10 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage8 As System.Windows.Forms.TabPage
    Public WithEvents ChkChallanshowbillslipoption As System.Windows.Forms.CheckBox
    Public WithEvents TxtChallanAutoConversion As System.Windows.Forms.TextBox
	Public WithEvents _Label87_1 As System.Windows.Forms.Label
	Public WithEvents Frame14 As System.Windows.Forms.GroupBox
	Public WithEvents Picture11 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage9 As System.Windows.Forms.TabPage
    Public WithEvents CmbCurrencyBox As System.Windows.Forms.ComboBox
    Public WithEvents TxtReportFilePath As System.Windows.Forms.TextBox
    Public WithEvents TxtDiscountPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtProdDpackName As System.Windows.Forms.TextBox
    Public WithEvents TxtProdUnitSizeName As System.Windows.Forms.TextBox
    Public WithEvents TxtProdCasesName As System.Windows.Forms.TextBox
    Public WithEvents txtbarcodeactive As System.Windows.Forms.TextBox
#End Region
End Class
