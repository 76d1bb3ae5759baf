Partial Class Form1101
    Inherits System.Windows.Forms.Form

    Public WithEvents Text34 As System.Windows.Forms.TextBox
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Check9 As System.Windows.Forms.CheckBox
    Public WithEvents Check8 As System.Windows.Forms.CheckBox
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents TextPrd As System.Windows.Forms.TextBox
    Public WithEvents List43 As System.Windows.Forms.ListBox
    Public WithEvents Text55 As System.Windows.Forms.TextBox
    Public WithEvents Text54 As System.Windows.Forms.TextBox
    Public WithEvents Combo15 As System.Windows.Forms.ComboBox
    Public WithEvents Grid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Text52 As System.Windows.Forms.TextBox
    Public WithEvents Text51 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text40 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents Combo10 As System.Windows.Forms.ComboBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
End Class
