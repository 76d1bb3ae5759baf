Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents txtOpStVal As System.Windows.Forms.TextBox
    Public WithEvents txtCrStVal As System.Windows.Forms.TextBox
    Public WithEvents txtClStVal As System.Windows.Forms.TextBox
    Public WithEvents cmbRndVal As System.Windows.Forms.ComboBox
    Public WithEvents _cmbProdOrder_0 As System.Windows.Forms.ComboBox
    Public WithEvents Chkuseexpdate As System.Windows.Forms.CheckBox
    Public WithEvents Chkscrollexpiry As System.Windows.Forms.CheckBox
    Public WithEvents Chkmasterlock As System.Windows.Forms.CheckBox
    Public WithEvents Chkcomboascdec As System.Windows.Forms.CheckBox
    Public WithEvents Chkdefaultmboxcancel As System.Windows.Forms.CheckBox
    Public WithEvents Chkfreecalculationinfraction As System.Windows.Forms.CheckBox
    Public WithEvents ChkmessageboxonschemeRNI As System.Windows.Forms.CheckBox
    Public WithEvents optScrlData4 As System.Windows.Forms.RadioButton
    Public WithEvents optScrlData3 As System.Windows.Forms.RadioButton
    Public WithEvents optScrlData2 As System.Windows.Forms.RadioButton
    Public WithEvents optScrlData1 As System.Windows.Forms.RadioButton
    Public WithEvents fraScrlData As System.Windows.Forms.GroupBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents _Label28_6 As System.Windows.Forms.Label
    Public WithEvents _Label28_5 As System.Windows.Forms.Label
    Public WithEvents _Label28_4 As System.Windows.Forms.Label
    Public WithEvents _Label28_3 As System.Windows.Forms.Label
    Public WithEvents _Label28_2 As System.Windows.Forms.Label
    Public WithEvents _Label28_1 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents _Label28_0 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Txtshowsaleperson As System.Windows.Forms.TextBox
    Public WithEvents Comb3Disc As System.Windows.Forms.ComboBox
    Public WithEvents _cmbDistLock_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbDistLock_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbDistLock_1 As System.Windows.Forms.ComboBox
#End Region 
End Class
