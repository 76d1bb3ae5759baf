Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents chkCcredit As System.Windows.Forms.CheckBox
    Public WithEvents chkOrderQty As System.Windows.Forms.CheckBox
    Public WithEvents chkReplace As System.Windows.Forms.CheckBox
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Txtshowtoutsaleperson As System.Windows.Forms.TextBox
    Public WithEvents Chktodefaultcashcredittout As System.Windows.Forms.CheckBox
    Public WithEvents Txttdiststock As System.Windows.Forms.TextBox
    Public WithEvents TxBatchtoPrint As System.Windows.Forms.TextBox
    Public WithEvents TxSaleReportWord As System.Windows.Forms.TextBox
    Public WithEvents TxPurReportWord As System.Windows.Forms.TextBox
    Public WithEvents Chktostoponremarks As System.Windows.Forms.CheckBox
    Public WithEvents Chktoautoshowqtyf2 As System.Windows.Forms.CheckBox
    Public WithEvents Chktohotinfo As System.Windows.Forms.CheckBox
    Public WithEvents Chktoautonetcalculation As System.Windows.Forms.CheckBox
    Public WithEvents Chktoschemeautosale As System.Windows.Forms.CheckBox
    Public WithEvents Chktopostinginreport As System.Windows.Forms.CheckBox
    Public WithEvents Chktopostinginaccount As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponbatchtoprint As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponreplace As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponfree As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponextrafield As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponmastertax As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponcashcredit As System.Windows.Forms.CheckBox
#End Region
End Class
