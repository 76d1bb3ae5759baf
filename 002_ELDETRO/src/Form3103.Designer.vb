Partial Class Form3103
    Inherits System.Windows.Forms.Form

    Public WithEvents Combo5 As System.Windows.Forms.ComboBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Frame6 As System.Windows.Forms.Panel
    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents Text37 As System.Windows.Forms.RichTextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Check9 As System.Windows.Forms.CheckBox
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents TextPrd As System.Windows.Forms.TextBox
    Public WithEvents Check8 As System.Windows.Forms.CheckBox
    Public WithEvents List8 As System.Windows.Forms.ListBox
    Public WithEvents Text21 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text51 As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents List12 As System.Windows.Forms.ListBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents List6 As System.Windows.Forms.ListBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents List5 As System.Windows.Forms.ListBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents List4 As System.Windows.Forms.ListBox
    Public WithEvents List17 As System.Windows.Forms.ListBox
End Class
