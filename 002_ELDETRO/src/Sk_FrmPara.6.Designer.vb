Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    Public WithEvents Chktostoponbatch As System.Windows.Forms.CheckBox
    Public WithEvents Chktostopontax As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponrate As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponmaster As System.Windows.Forms.CheckBox
    Public WithEvents _Label29_4 As System.Windows.Forms.Label
    Public WithEvents _Label29_3 As System.Windows.Forms.Label
    Public WithEvents _Label29_1 As System.Windows.Forms.Label
    Public WithEvents _Label29_2 As System.Windows.Forms.Label
    Public WithEvents _Label29_0 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Picture3 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents TxtRoundedvaluepur As System.Windows.Forms.TextBox
    Public WithEvents TxtStoponpurexcise As System.Windows.Forms.TextBox
    Public WithEvents TxtPurrateStyle As System.Windows.Forms.TextBox
    Public WithEvents ChkPurMastCheck As System.Windows.Forms.CheckBox
    Public WithEvents ChkPautonetcalculation As System.Windows.Forms.CheckBox
    Public WithEvents ChkstopOncompanypur As System.Windows.Forms.CheckBox
    Public WithEvents ChkshowSalePurDis As System.Windows.Forms.CheckBox
    Public WithEvents ChkShowSalePurNetDis As System.Windows.Forms.CheckBox
    Public WithEvents ChkpurStopOnexp As System.Windows.Forms.CheckBox
    Public WithEvents ChkPurStoponrate As System.Windows.Forms.CheckBox
    Public WithEvents ChkPstopOnPurrate As System.Windows.Forms.CheckBox
    Public WithEvents ChkStopOnPurTax As System.Windows.Forms.CheckBox
    Public WithEvents _Label39_2 As System.Windows.Forms.Label
    Public WithEvents _Label39_1 As System.Windows.Forms.Label
    Public WithEvents _Label39_0 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Picture4 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents ChkTAutoNetCalculation As System.Windows.Forms.CheckBox
    Public WithEvents chkStopOnCompanyTin As System.Windows.Forms.CheckBox
    Public WithEvents chkTinStopOnExp As System.Windows.Forms.CheckBox
    Public WithEvents chktStoponTinRate As System.Windows.Forms.CheckBox
    Public WithEvents chkTransferInStop As System.Windows.Forms.CheckBox
End Class
