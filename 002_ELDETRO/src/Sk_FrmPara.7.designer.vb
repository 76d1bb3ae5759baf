Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
    Public WithEvents ChkStoponBatchToPrint As System.Windows.Forms.CheckBox
    Public WithEvents ChkCustomHeadReport As System.Windows.Forms.CheckBox
    Public WithEvents txtBatchPname As System.Windows.Forms.TextBox
    Public WithEvents txtTearSpaceReport As System.Windows.Forms.TextBox
    Public WithEvents cmbDefPdestn As System.Windows.Forms.ComboBox
    Public WithEvents cmbDefPmode As System.Windows.Forms.ComboBox
    Public WithEvents _Label30_2 As System.Windows.Forms.Label
    Public WithEvents _Label30_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_0 As System.Windows.Forms.Label
    Public WithEvents _Label30_0 As System.Windows.Forms.Label
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents Picture6 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents txtRptLessDis As System.Windows.Forms.TextBox
    Public WithEvents txTinRptWord As System.Windows.Forms.TextBox
    Public WithEvents txTRptWord As System.Windows.Forms.TextBox
    Public WithEvents _Label20_2 As System.Windows.Forms.Label
    Public WithEvents _Label20_1 As System.Windows.Forms.Label
    Public WithEvents _Label20_0 As System.Windows.Forms.Label
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents Picture7 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage6 As System.Windows.Forms.TabPage
    Public WithEvents txtOSage3 As System.Windows.Forms.TextBox
    Public WithEvents txtOSage2 As System.Windows.Forms.TextBox
    Public WithEvents txtOSage1 As System.Windows.Forms.TextBox
#End Region 
End Class
