Partial Class Form3
    Inherits System.Windows.Forms.Form

    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Combo10 As System.Windows.Forms.ComboBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text40 As System.Windows.Forms.TextBox
    Public WithEvents Text52 As System.Windows.Forms.TextBox
    Public WithEvents Text51 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text45 As System.Windows.Forms.TextBox
    Public WithEvents Text43 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Text54 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
End Class
