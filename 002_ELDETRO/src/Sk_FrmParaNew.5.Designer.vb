Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents Picture11 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage9 As System.Windows.Forms.TabPage
    Public WithEvents CmbCurrencyBox As System.Windows.Forms.ComboBox
    Public WithEvents TxtReportFilePath As System.Windows.Forms.TextBox
    Public WithEvents TxtDiscountPrintName As System.Windows.Forms.TextBox
    Public WithEvents TxtProdDpackName As System.Windows.Forms.TextBox
    Public WithEvents TxtProdUnitSizeName As System.Windows.Forms.TextBox
    Public WithEvents TxtProdCasesName As System.Windows.Forms.TextBox
    Public WithEvents chkbookmultidiscount As System.Windows.Forms.CheckBox
    Public WithEvents chkdiststoponscheme As System.Windows.Forms.CheckBox
    Public WithEvents chkpartytaxretailconv As System.Windows.Forms.CheckBox
    Public WithEvents chkproductprintname As System.Windows.Forms.CheckBox
    Public WithEvents txtnonpharma As System.Windows.Forms.TextBox
    Public WithEvents txtcentraltaxname As System.Windows.Forms.TextBox
    Public WithEvents txtlocaltaxname As System.Windows.Forms.TextBox
    Public WithEvents txtvat As System.Windows.Forms.TextBox
    Public WithEvents _Label87_5 As System.Windows.Forms.Label
    Public WithEvents _Label88_4 As System.Windows.Forms.Label
    Public WithEvents _Label88_3 As System.Windows.Forms.Label
    Public WithEvents _Label88_2 As System.Windows.Forms.Label
    Public WithEvents _Label88_1 As System.Windows.Forms.Label
    Public WithEvents _Label90_3 As System.Windows.Forms.Label
    Public WithEvents _Label90_2 As System.Windows.Forms.Label
    Public WithEvents _Label90_0 As System.Windows.Forms.Label
    Public WithEvents _Label90_1 As System.Windows.Forms.Label
    Public WithEvents _Label88_0 As System.Windows.Forms.Label
    Public WithEvents Frame11 As System.Windows.Forms.GroupBox
    Public WithEvents Picture9 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage10 As System.Windows.Forms.TabPage
    Public WithEvents ComboMover As System.Windows.Forms.ComboBox
    Public WithEvents txtMover As System.Windows.Forms.TextBox
    Public WithEvents Rk_FlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Frame15 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage11 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _Label87_3 As System.Windows.Forms.Label
    Public WithEvents _Label87_2 As System.Windows.Forms.Label
#End Region
End Class
