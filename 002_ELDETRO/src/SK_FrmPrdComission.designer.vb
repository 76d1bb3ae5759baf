Partial Class SK_FrmPrdComission
    Inherits System.Windows.Forms.Form

    Public WithEvents Text1 As TextBox
    Public WithEvents MaskEdBox2 As MaskedTextBox
    Public WithEvents MaskEdBox3 As MaskedTextBox
    Public WithEvents MaskEdBox4 As MaskedTextBox
    Public WithEvents MaskEdBox5 As MaskedTextBox
    Public WithEvents Label12 As Label
    Public WithEvents Label10 As Label
    Public WithEvents Label6 As Label
    Public WithEvents Label1 As Label
    Public WithEvents Frame1 As GroupBox
    Public WithEvents Command6 As Button
    Public WithEvents Text3 As TextBox
    Public WithEvents Command2 As Button
    Public WithEvents Command1 As Button
    Public WithEvents Command3 As Button
    Public WithEvents Frame2 As Panel
    Public WithEvents Text27 As TextBox
    Public WithEvents Text26 As TextBox
    Public WithEvents Text24 As TextBox
    Public WithEvents Command5 As Button
    Public WithEvents Text23 As TextBox
    Public WithEvents Text21 As TextBox
    Public WithEvents Text18 As TextBox
    Public WithEvents Text17 As TextBox
    Public WithEvents Check2 As CheckBox
    Public WithEvents Check1 As CheckBox
    Public WithEvents Text16 As TextBox
    Public WithEvents Text12 As TextBox
    Public WithEvents Text11 As TextBox
    Public WithEvents Text10 As TextBox
    Public WithEvents Text7 As TextBox
    Public WithEvents Text8 As TextBox
    Public WithEvents Text9 As TextBox
    Public WithEvents Text6 As TextBox
    Public WithEvents Text5 As TextBox
    Public WithEvents Text4 As TextBox
    Public WithEvents MaskEdBox6 As MaskedTextBox
    Public WithEvents MaskEdBox7 As MaskedTextBox
    Public WithEvents Label18 As Label
    Public WithEvents Label17 As Label
    Public WithEvents Label16 As Label
    Public WithEvents Label9 As Label
    Public WithEvents Label15 As Label
    Public WithEvents Label14 As Label
End Class
