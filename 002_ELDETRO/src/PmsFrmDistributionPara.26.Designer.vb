Partial Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtBarCodeRecordName As System.Windows.Forms.TextBox

    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Public WithEvents TxtBarCodeInvoice As System.Windows.Forms.TextBox
    Public WithEvents Label110 As System.Windows.Forms.Label
    Public WithEvents Label111 As System.Windows.Forms.Label
    Public WithEvents TxtMfgPrintSize As System.Windows.Forms.TextBox
    Public WithEvents TxtMfgCol As System.Windows.Forms.TextBox
    Public WithEvents ChkMfg As System.Windows.Forms.CheckBox
    Public WithEvents Label109 As System.Windows.Forms.Label
    Public WithEvents Label108 As System.Windows.Forms.Label
    Public WithEvents txtBatchPrintSize As System.Windows.Forms.TextBox
    Public WithEvents TxtBatchCol As System.Windows.Forms.TextBox
    Public WithEvents ChkBatch As System.Windows.Forms.CheckBox
    Public WithEvents Label107 As System.Windows.Forms.Label
    Public WithEvents TxtProductPrintSize As System.Windows.Forms.TextBox
    Public WithEvents Txtproductcol As System.Windows.Forms.TextBox
    Public WithEvents Chkproduct As System.Windows.Forms.CheckBox
    Public WithEvents Label106 As System.Windows.Forms.Label
    Public WithEvents txtSnoCol As System.Windows.Forms.TextBox
    Public WithEvents ChkSno As System.Windows.Forms.CheckBox
    Public WithEvents Label112 As System.Windows.Forms.Label
    Public WithEvents ChkQty As System.Windows.Forms.CheckBox
    Public WithEvents TxtQtyCol As System.Windows.Forms.TextBox
    Public WithEvents BtnBarCodeClose As System.Windows.Forms.Button
    Public WithEvents BtnBarCodeDelete As System.Windows.Forms.Button
    Public WithEvents BtnBarCodeAccept As System.Windows.Forms.Button

    Public WithEvents Label117 As System.Windows.Forms.Label
    Public WithEvents TxtTradeRateCol As System.Windows.Forms.TextBox
    Public WithEvents TxtTradeRatePrint As System.Windows.Forms.TextBox
    Public WithEvents ChkTradeRate As System.Windows.Forms.CheckBox
    Public WithEvents Label116 As System.Windows.Forms.Label
    Public WithEvents TxtSaleRateCol As System.Windows.Forms.TextBox
    Public WithEvents TxtSaleRatePrint As System.Windows.Forms.TextBox
    Public WithEvents ChkSaleRate As System.Windows.Forms.CheckBox
    Public WithEvents Label114 As System.Windows.Forms.Label
    Public WithEvents Label113 As System.Windows.Forms.Label
End Class
