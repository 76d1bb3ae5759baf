Partial Class Sk_FrmHolidayManagement
    Inherits System.Windows.Forms.Form

    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox3 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents MSHFlexGrid4 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Frame11 As System.Windows.Forms.Panel
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Command12 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents TxtContactNo As System.Windows.Forms.TextBox
    Public WithEvents TxtAddress As System.Windows.Forms.TextBox
    Public WithEvents TxtName As System.Windows.Forms.TextBox
    Public WithEvents TxtMessage As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox6 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Frame13 As System.Windows.Forms.GroupBox
    Public WithEvents address_TXT As System.Windows.Forms.TextBox
    Public WithEvents ext_1_TXT As System.Windows.Forms.TextBox
    Public WithEvents ext_TXT As System.Windows.Forms.TextBox
    Public WithEvents filename_TXT As System.Windows.Forms.TextBox
    Public WithEvents remove_BTN As System.Windows.Forms.Button
    Public WithEvents browse_BTN As System.Windows.Forms.Button
    Public WithEvents contacttype_COMBO As System.Windows.Forms.ComboBox
    Public WithEvents party_TXT As System.Windows.Forms.TextBox
    Public WithEvents slno_TXT As System.Windows.Forms.TextBox
    Public WithEvents operatorno_TXT As System.Windows.Forms.TextBox
End Class
