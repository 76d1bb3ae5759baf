Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    Public WithEvents cmbSaleFormStyle As System.Windows.Forms.ComboBox
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents ChkNoMissingInvonClient As System.Windows.Forms.CheckBox
    Public WithEvents ChkRaiseJournalInSale As System.Windows.Forms.CheckBox
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents txtOprParty As System.Windows.Forms.TextBox
    Public WithEvents ChkShowPendingQuotation As System.Windows.Forms.CheckBox
    Public WithEvents ChkShowPackinSaleCtrlE As System.Windows.Forms.CheckBox
    Public WithEvents ChkShowOrdShift As System.Windows.Forms.CheckBox
    Public WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents CmbLastInvGross As System.Windows.Forms.ComboBox
    Public WithEvents CmbUseMonthlyGross As System.Windows.Forms.ComboBox
    Public WithEvents Label56 As System.Windows.Forms.Label
    Public WithEvents TxtCustInfo As System.Windows.Forms.TextBox
    Public WithEvents Label57 As System.Windows.Forms.Label
    Public WithEvents CmbAskForEmptyHSN As System.Windows.Forms.ComboBox
    Public WithEvents Label58 As System.Windows.Forms.Label
    Public WithEvents ChkSaleMrpStop As System.Windows.Forms.CheckBox
    Public WithEvents CmbSaleAutoUpdateRate As System.Windows.Forms.ComboBox
    Public WithEvents Label59 As System.Windows.Forms.Label
    Public WithEvents ChkAutoShowPrdetailsOnRate As System.Windows.Forms.CheckBox
    Public WithEvents ChkBaseRateOnTaxChange As System.Windows.Forms.CheckBox
    Public WithEvents ChkStopOnDiscount As System.Windows.Forms.CheckBox
    Public WithEvents ChkStopOnSaleAmount As System.Windows.Forms.CheckBox
    Public WithEvents ChkBatchToPrintMDisc As System.Windows.Forms.CheckBox
    Public WithEvents ChkLessExciseForDis As System.Windows.Forms.CheckBox
    Public WithEvents ChkStopOnRate As System.Windows.Forms.CheckBox
    Public WithEvents ChkMargineOnSaleValue As System.Windows.Forms.CheckBox
    Public WithEvents CmbSaleMrpLock As System.Windows.Forms.ComboBox
    Public WithEvents Label60 As System.Windows.Forms.Label
    Public WithEvents CmbShowCreditProd As System.Windows.Forms.ComboBox
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents Label62 As System.Windows.Forms.Label
    Public WithEvents ChkStoponBatchToPrint As System.Windows.Forms.CheckBox
    Public WithEvents ChkNoFreeIfSchemeDelete As System.Windows.Forms.CheckBox
End Class
