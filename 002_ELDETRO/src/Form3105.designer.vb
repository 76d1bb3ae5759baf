Partial Class Form3105
    Inherits System.Windows.Forms.Form

    Public WithEvents Text6 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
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
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents Text66 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text666 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text37 As System.Windows.Forms.RichTextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Check8 As System.Windows.Forms.CheckBox
    Public WithEvents TextPrd As System.Windows.Forms.TextBox
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents Check9 As System.Windows.Forms.CheckBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Text21 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text51 As System.Windows.Forms.TextBox
End Class
