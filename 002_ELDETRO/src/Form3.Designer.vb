Partial Friend Class Form3
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
#End Region
    Public WithEvents _txtRatelabel_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_15 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_14 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_13 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_12 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_11 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_10 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_9 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_8 As System.Windows.Forms.TextBox
    Public WithEvents _Frame1_0 As System.Windows.Forms.GroupBox
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents txtDoInclusiveDiscount As System.Windows.Forms.TextBox
    Public WithEvents txtBatchToPrint2 As System.Windows.Forms.TextBox
    Public WithEvents ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command21 As System.Windows.Forms.Button
    Public WithEvents Command20 As System.Windows.Forms.Button
    Public WithEvents Command19 As System.Windows.Forms.Button
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents ExAText As System.Windows.Forms.TextBox
    Public WithEvents Text223 As System.Windows.Forms.TextBox
    Public WithEvents Text222 As System.Windows.Forms.TextBox
    Public WithEvents Check8 As System.Windows.Forms.CheckBox
    Public WithEvents Text79 As System.Windows.Forms.TextBox
    Public WithEvents TextPrd As System.Windows.Forms.TextBox
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents Combo19 As System.Windows.Forms.ComboBox
    Public WithEvents Text53 As System.Windows.Forms.TextBox
    Public WithEvents Text44 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Combo16 As System.Windows.Forms.ComboBox
    Public WithEvents Text59 As System.Windows.Forms.TextBox
End Class
