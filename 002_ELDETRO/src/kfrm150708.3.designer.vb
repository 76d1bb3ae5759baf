Partial Class kfrm150708
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
	Public WithEvents DTPicker2 As AxMSComCtl2.AxDTPicker
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents txtListPrecaution As System.Windows.Forms.TextBox
	Public WithEvents txtListDiag As System.Windows.Forms.TextBox
	Public WithEvents txtListProb As System.Windows.Forms.TextBox
	Public WithEvents txtListID As System.Windows.Forms.TextBox
	Public WithEvents txtConsultAfter As System.Windows.Forms.TextBox
	Public WithEvents Check4 As System.Windows.Forms.CheckBox
	Public WithEvents Text23 As System.Windows.Forms.TextBox
	Public WithEvents Text22 As System.Windows.Forms.TextBox
	Public WithEvents Text16 As System.Windows.Forms.TextBox
	Public WithEvents Command8 As System.Windows.Forms.Button
	Public WithEvents Label32 As System.Windows.Forms.Label
	Public WithEvents Label31 As System.Windows.Forms.Label
	Public WithEvents Label28 As System.Windows.Forms.Label
	Public WithEvents _Label26_0 As System.Windows.Forms.Label
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents lblregno As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents Txtmobileno As System.Windows.Forms.TextBox
	Public WithEvents cmbAgeMask As System.Windows.Forms.ComboBox
	Public WithEvents cmbDay As System.Windows.Forms.ComboBox
	Public WithEvents cmbMonth As System.Windows.Forms.ComboBox
	Public WithEvents cmbYear As System.Windows.Forms.ComboBox
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
#End Region
End Class
