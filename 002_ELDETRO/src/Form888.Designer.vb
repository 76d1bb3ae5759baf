Partial Class Form888
    Inherits System.Windows.Forms.Form

    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Text60 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text202 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Sk_AdjustGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text48 As System.Windows.Forms.TextBox
    Public WithEvents Text47 As System.Windows.Forms.TextBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents List20 As System.Windows.Forms.ListBox
    Public WithEvents Text46 As System.Windows.Forms.TextBox
    Public WithEvents Text34 As System.Windows.Forms.TextBox
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents List19 As System.Windows.Forms.ListBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Combo5 As System.Windows.Forms.ComboBox
    Public WithEvents Text9 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Text22 As System.Windows.Forms.TextBox
    Public WithEvents Combo7 As System.Windows.Forms.ComboBox
    Public WithEvents Combo6 As System.Windows.Forms.ComboBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents Command5 As System.Windows.Forms.Button
End Class
