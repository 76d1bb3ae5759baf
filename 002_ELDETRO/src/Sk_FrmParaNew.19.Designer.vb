Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    Public WithEvents Chkcomboascdec As System.Windows.Forms.CheckBox
    Public WithEvents Chkdefaultmboxcancel As CheckBox
    Public WithEvents _Label28_4 As Label
    Public WithEvents _Label28_2 As Label
    Public WithEvents _Label28_1 As Label
    Public WithEvents Label34 As Label
    Public WithEvents Label33 As Label
    Public WithEvents Label32 As Label
    Public WithEvents Label12 As Label
    Public WithEvents Label11 As Label
    Public WithEvents Label13 As Label
    Public WithEvents Label14 As Label
    Public WithEvents Label15 As Label
    Public WithEvents Label16 As Label
    Public WithEvents _Label28_0 As Label
    Public WithEvents ChkShowRealTimeStock As CheckBox
    Public WithEvents Label36 As Label
    Public WithEvents _ChkPartyPrintName_0 As CheckBox
    Public WithEvents Label37 As Label
    Public WithEvents chkUseTaxBreak As CheckBox
    Public WithEvents ChkUpdatepackconversion As CheckBox
    Public WithEvents Label41 As Label
    Public WithEvents CmbQtyDetailOnF2 As ComboBox
    Public WithEvents CmbCheckSaleFreeQty As ComboBox
    Public WithEvents Label44 As Label
    Public WithEvents ChkFinalStockDelete As CheckBox
    Public WithEvents ChkUseSms As CheckBox
    Public WithEvents ChkDisplayInfoBar As CheckBox
    Public WithEvents ChkAdJustLock As CheckBox
    Public WithEvents ChkShowProdQty As CheckBox
    Public WithEvents CmbDecimalUpTo As ComboBox
    Friend WithEvents Panel2 As Panel
    Public WithEvents CmbCompareMrpNetRate As ComboBox
    Public WithEvents lblCompareMrpNetRate As Label
    Public WithEvents ChkLockSaleDiscount As CheckBox
    Public WithEvents ChkLockInvNo As CheckBox
    Public WithEvents ChkUseSimpleDiscount As CheckBox
    Public WithEvents ChkOpenOrderIfStockNill As CheckBox
    Public WithEvents ChkHideInvTime As CheckBox
    Public WithEvents CmbDefaultCashcredit As ComboBox
    Public WithEvents Label48 As Label
    Public WithEvents ChkAllowSplCharInSeries As CheckBox
End Class
