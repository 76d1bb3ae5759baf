Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    Public WithEvents ChkpurStopOnexp As System.Windows.Forms.CheckBox
    Public WithEvents ChkPurStoponrate As System.Windows.Forms.CheckBox
    Public WithEvents ChkPstopOnPurrate As System.Windows.Forms.CheckBox
    Public WithEvents ChkStopOnPurTax As System.Windows.Forms.CheckBox
    Public WithEvents _Label39_2 As System.Windows.Forms.Label
    Public WithEvents _Label39_1 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Picture4 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents ChkTAutoNetCalculation As System.Windows.Forms.CheckBox
    Public WithEvents chkStopOnCompanyTin As System.Windows.Forms.CheckBox
    Public WithEvents chkTinStopOnExp As System.Windows.Forms.CheckBox
    Public WithEvents chktStoponTinRate As System.Windows.Forms.CheckBox
    Public WithEvents chkTransferInStop As System.Windows.Forms.CheckBox
    Public WithEvents chkStopOnTransferInTax As System.Windows.Forms.CheckBox
    Public WithEvents chkTinPostingInAccount As System.Windows.Forms.CheckBox
    Public WithEvents chkTinPostingInReport As System.Windows.Forms.CheckBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Picture5 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents TxtNoTearSpace As System.Windows.Forms.TextBox
    Public WithEvents ChkPageejectReport As System.Windows.Forms.CheckBox
    Public WithEvents ChktearoffReport As System.Windows.Forms.CheckBox
    Public WithEvents ChkTearOff As System.Windows.Forms.CheckBox
    Public WithEvents ChkShowPrintEditMode As System.Windows.Forms.CheckBox
    Public WithEvents ChkCustomHeadReport As System.Windows.Forms.CheckBox
    Public WithEvents txtTearSpaceReport As System.Windows.Forms.TextBox
    Public WithEvents cmbDefPdestn As System.Windows.Forms.ComboBox
    Public WithEvents cmbDefPmode As System.Windows.Forms.ComboBox
    Public WithEvents _Label30_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_0 As System.Windows.Forms.Label
    Public WithEvents _Label30_0 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents Picture6 As System.Windows.Forms.Panel
End Class
