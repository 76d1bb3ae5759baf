Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    Public WithEvents CmbDlNoChecking As System.Windows.Forms.ComboBox
    Public WithEvents Label91 As System.Windows.Forms.Label
    Public WithEvents Label92 As System.Windows.Forms.Label
    Public WithEvents CmbUseSeriesInOpening As System.Windows.Forms.ComboBox
    Public WithEvents Label93 As System.Windows.Forms.Label
    Public WithEvents ChkShowSupplierOption As System.Windows.Forms.CheckBox
    Public WithEvents ChkAutoVerifyStock As System.Windows.Forms.CheckBox
    Public WithEvents ChkAutoOldCollection As System.Windows.Forms.CheckBox
    Public WithEvents ChkDebitShowPartyMessage As System.Windows.Forms.CheckBox
    Public WithEvents ChkCreditShowPartyMessage As System.Windows.Forms.CheckBox
    Public WithEvents Label94 As System.Windows.Forms.Label
    Public WithEvents ChkShowPartyDetail As System.Windows.Forms.CheckBox
    Public WithEvents ChkCsWiseRplInOut As System.Windows.Forms.CheckBox
    Public WithEvents ChkCPanelChart As System.Windows.Forms.CheckBox
    Public WithEvents ChkSaleOrderFvName As System.Windows.Forms.CheckBox
    Public WithEvents ChkShowQuotationSeries As System.Windows.Forms.CheckBox
    Public WithEvents ChkQuotSomeOptionHide As System.Windows.Forms.CheckBox
    Public WithEvents ChkStockUpdatePrevYear As System.Windows.Forms.CheckBox
    Public WithEvents ChkBillWiseColAmtZero As System.Windows.Forms.CheckBox
    Public WithEvents ChkClearDuesInBillCol As System.Windows.Forms.CheckBox
    Public WithEvents ChkCompanyOrderFormStyle As System.Windows.Forms.CheckBox
    Public WithEvents CmbManualOrderStyle As System.Windows.Forms.ComboBox
    Public WithEvents Label95 As System.Windows.Forms.Label
    Public WithEvents ChkSendMailStyle As System.Windows.Forms.CheckBox
    Public WithEvents ChkMenualEntSaleOrdNo As System.Windows.Forms.CheckBox
    Public WithEvents ChkTaxplanStyle As System.Windows.Forms.CheckBox
    Public WithEvents ChkOrdInPartyType As System.Windows.Forms.CheckBox
    Public WithEvents TxtProductPnoStyle As System.Windows.Forms.TextBox
    Public WithEvents Label96 As System.Windows.Forms.Label
    Public WithEvents CmbProductPnoStyle As System.Windows.Forms.ComboBox
    Public WithEvents ChkProductWtFormat As System.Windows.Forms.CheckBox
    Public WithEvents TxtProductWtCaption As System.Windows.Forms.TextBox
    Public WithEvents ChkProductWtCaption As System.Windows.Forms.CheckBox
End Class
