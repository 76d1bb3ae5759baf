Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    Public WithEvents ChkProductCsFormat As System.Windows.Forms.CheckBox
    Public WithEvents ChkUseBalanceQty As System.Windows.Forms.CheckBox
    Public WithEvents ChkUpdateExistBatch As System.Windows.Forms.CheckBox
    Public WithEvents ChkCompanyOrderBatch As System.Windows.Forms.CheckBox
    Public WithEvents ChkShowProductDetail As System.Windows.Forms.CheckBox
    Public WithEvents ChkSaleOrderBatch As System.Windows.Forms.CheckBox
    Public WithEvents ChkLooseProduct As System.Windows.Forms.CheckBox
    Public WithEvents ChkLessQtyOnBkgExp As System.Windows.Forms.CheckBox
    Public WithEvents TxtShowStockFldForECom As System.Windows.Forms.TextBox
    Public WithEvents ChkShowStockFldForECom As System.Windows.Forms.CheckBox
    Public WithEvents ChkDeleteAllStockEntry As System.Windows.Forms.CheckBox
    Public WithEvents ChkBatchAndQtyLock As System.Windows.Forms.CheckBox
    Public WithEvents ChkQuotationWithOutBatch As System.Windows.Forms.CheckBox
    Public WithEvents CmbCheckCreditQty As System.Windows.Forms.ComboBox
    Public WithEvents Label97 As System.Windows.Forms.Label
    Public WithEvents ChkOpeningSchemeCheck As System.Windows.Forms.CheckBox
    Public WithEvents ChkNoStopCurTinToutTaxProd As System.Windows.Forms.CheckBox
    Public WithEvents CmbAllowDupBreakeProd As System.Windows.Forms.ComboBox
    Public WithEvents Label98 As System.Windows.Forms.Label
    Public WithEvents Label100 As System.Windows.Forms.Label
    Public WithEvents ChkOrdToSaleFreeSep As System.Windows.Forms.CheckBox
    Public WithEvents Label99 As System.Windows.Forms.Label
    Public WithEvents ChkUseTimeMrt As System.Windows.Forms.CheckBox
    Public WithEvents ChkRestrictMoneyWithOutAdj As System.Windows.Forms.CheckBox
    Public WithEvents ChkSaveReciptWithOutAdj As System.Windows.Forms.CheckBox
    Public WithEvents Label101 As System.Windows.Forms.Label
    Public WithEvents Label102 As System.Windows.Forms.Label
    Public WithEvents TxtFrequentMenuMax As System.Windows.Forms.TextBox
    Public WithEvents Label103 As System.Windows.Forms.Label
    Public WithEvents LblDefaultPrintSet As System.Windows.Forms.Label
End Class
