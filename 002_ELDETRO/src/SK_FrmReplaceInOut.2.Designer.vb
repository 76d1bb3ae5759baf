Partial Class SK_FrmReplaceInOut
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents Text37 As System.Windows.Forms.TextBox
	Public WithEvents Text35 As System.Windows.Forms.TextBox
	Public WithEvents Text25 As System.Windows.Forms.TextBox
	Public WithEvents Text23 As System.Windows.Forms.TextBox
	Public WithEvents Text21 As System.Windows.Forms.TextBox
	Public WithEvents Command8 As System.Windows.Forms.Button
	Public WithEvents MaskEdBox6 As System.Windows.Forms.MaskedTextBox
	Public WithEvents MaskEdBox7 As System.Windows.Forms.MaskedTextBox
	Public WithEvents MaskEdBox8 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Text36 As System.Windows.Forms.RichTextBox
	Public WithEvents _Label48_2 As System.Windows.Forms.Label
	Public WithEvents _Label48_1 As System.Windows.Forms.Label
	Public WithEvents _Label48_0 As System.Windows.Forms.Label
	Public WithEvents _Label87_1 As System.Windows.Forms.Label
	Public WithEvents _Label87_0 As System.Windows.Forms.Label
	Public WithEvents Label37 As System.Windows.Forms.Label
	Public WithEvents Label51 As System.Windows.Forms.Label
	Public WithEvents Label40 As System.Windows.Forms.Label
	Public WithEvents Label39 As System.Windows.Forms.Label
	Public WithEvents Label38 As System.Windows.Forms.Label
	Public WithEvents Label32 As System.Windows.Forms.Label
	Public WithEvents Label31 As System.Windows.Forms.Label
	Public WithEvents Label28 As System.Windows.Forms.Label
	Public WithEvents Frame7 As System.Windows.Forms.GroupBox
	Public WithEvents Text66 As System.Windows.Forms.TextBox
	Public WithEvents Text65 As System.Windows.Forms.TextBox
	Public WithEvents Text64 As System.Windows.Forms.TextBox
	Public WithEvents Text63 As System.Windows.Forms.TextBox
	Public WithEvents Text62 As System.Windows.Forms.TextBox
	Public WithEvents Text61 As System.Windows.Forms.TextBox
	Public WithEvents Text60 As System.Windows.Forms.TextBox
	Public WithEvents Text59 As System.Windows.Forms.TextBox
#End Region 
End Class
