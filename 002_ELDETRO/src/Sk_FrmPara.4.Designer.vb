Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    Public WithEvents ChkStoponPartyAdd As CheckBox
    Public WithEvents chknegativebilling As CheckBox
    Public WithEvents chkstopontax As CheckBox
    Public WithEvents chkDisTotal As CheckBox
    Public WithEvents chkSautoShQtyF2 As CheckBox
    Public WithEvents chkHotInfo As CheckBox
    Public WithEvents chkVPurNet As CheckBox
    Public WithEvents chkDiffMrpTrade As CheckBox
    Public WithEvents chkDifSaleNetPurNet As CheckBox
    Public WithEvents chkVDiffSalePur As CheckBox
    Public WithEvents chkVDiffMrpSale As CheckBox
    Public WithEvents chkVPurDis As CheckBox
    Public WithEvents chkShSPurDetail As CheckBox
    Public WithEvents chkShSMargin As CheckBox
    Public WithEvents chkMaster As CheckBox
    Public WithEvents chkSBatch As CheckBox
    Public WithEvents chkRate As CheckBox
    Public WithEvents chkVScheme As CheckBox
    Public WithEvents chkVMarginPer As CheckBox
    Public WithEvents chkDefCcredit As CheckBox
    Public WithEvents chkVPurNetDis As CheckBox
    Public WithEvents chkVDiffTradeSale As CheckBox
    Public WithEvents chkVSaleNet As CheckBox
    Public WithEvents chkFree As CheckBox
    Public WithEvents chkMstTax As CheckBox
End Class
