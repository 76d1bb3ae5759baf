Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    Public WithEvents _Label38_1 As System.Windows.Forms.Label
    Public WithEvents _cmbDistLock_1 As System.Windows.Forms.ComboBox
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _ChkPartyPrintName_4 As System.Windows.Forms.CheckBox
    Public WithEvents Chkfreecalculationinfraction As System.Windows.Forms.CheckBox
    Public WithEvents _cmbProdOrder_4 As System.Windows.Forms.ComboBox
    Public WithEvents _Label28_5 As System.Windows.Forms.Label
    Public WithEvents _cmbProdOrder_3 As System.Windows.Forms.ComboBox
    Public WithEvents _Label28_3 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents ChkCreateProdIfNotExist As System.Windows.Forms.CheckBox
    Public WithEvents ChkSaleShowPurchaseRate As System.Windows.Forms.CheckBox
    Public WithEvents ChkSaleShowNetRate As System.Windows.Forms.CheckBox
    Public WithEvents ChkBatchWiseTaxplan As System.Windows.Forms.CheckBox
    Public WithEvents ChkGroupWiseGross As System.Windows.Forms.CheckBox
    Public WithEvents ChkMonthWiseQty As System.Windows.Forms.CheckBox
    Public WithEvents ChkNotStopOnInvDate As System.Windows.Forms.CheckBox
    Public WithEvents txtbarcodeactive As System.Windows.Forms.TextBox
    Public WithEvents txtbillseriessize As System.Windows.Forms.TextBox
    Public WithEvents _Label86_0 As System.Windows.Forms.Label
    Public WithEvents _Label87_0 As System.Windows.Forms.Label
    Public WithEvents TxSaleReportWord As System.Windows.Forms.TextBox
    Public WithEvents _Label29_1 As System.Windows.Forms.Label
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents chkstoponsaleaddress As System.Windows.Forms.CheckBox
    Public WithEvents _cmbDistLock_0 As System.Windows.Forms.ComboBox
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents TxtBookNo As System.Windows.Forms.TextBox
    Public WithEvents _Label38_0 As System.Windows.Forms.Label
    Public WithEvents ChkBlockInvoiceIfNoVatFound As System.Windows.Forms.CheckBox
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents ChkShowAllOrderInSale As System.Windows.Forms.CheckBox
    Public WithEvents cmbDistStock As System.Windows.Forms.ComboBox
    Public WithEvents _Label1_0 As System.Windows.Forms.Label
    Public WithEvents ChkSaleShowPartyMessage As System.Windows.Forms.CheckBox
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents CmbShowPendingOrder As System.Windows.Forms.ComboBox
End Class
