Partial Friend Class pmsFrmDistributionObj
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents _txtLabel_10 As System.Windows.Forms.TextBox
	Public WithEvents _txtLabel_9 As System.Windows.Forms.TextBox
	Public WithEvents _txtLabel_7 As System.Windows.Forms.TextBox
	Public WithEvents _txtLabel_8 As System.Windows.Forms.TextBox
	Public WithEvents _txtLabel_6 As System.Windows.Forms.TextBox
	Public WithEvents _txtLabel_5 As System.Windows.Forms.TextBox
	Public WithEvents _txtLabel_4 As System.Windows.Forms.TextBox
	Public WithEvents _txtLabel_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtLabel_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtLabel_1 As System.Windows.Forms.TextBox
	Public WithEvents Text25 As System.Windows.Forms.TextBox
	Public WithEvents Text29 As System.Windows.Forms.TextBox
	Public WithEvents Text26 As System.Windows.Forms.TextBox
	Public WithEvents txtBank As System.Windows.Forms.TextBox
	Public WithEvents txtRDPermit As System.Windows.Forms.TextBox
	Public WithEvents txtChallanNo As System.Windows.Forms.TextBox
	Public WithEvents txtOrderNo As System.Windows.Forms.TextBox
	Public WithEvents txtPrivateMark As System.Windows.Forms.TextBox
	Public WithEvents txtLoose As System.Windows.Forms.TextBox
	Public WithEvents txtCaseIntact As System.Windows.Forms.TextBox
	Public WithEvents txtOrderBy As System.Windows.Forms.TextBox
	Public WithEvents txtOrderDate As System.Windows.Forms.MaskedTextBox
	Public WithEvents txtChallanDate As System.Windows.Forms.MaskedTextBox
	Public WithEvents txtRMTime As System.Windows.Forms.MaskedTextBox
	Public WithEvents txtRMDate As System.Windows.Forms.MaskedTextBox
	Public WithEvents Text30 As System.Windows.Forms.MaskedTextBox
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents lblFocusObjIndex As System.Windows.Forms.Label
	Public WithEvents lblCallerForm As System.Windows.Forms.Label
#End Region 
End Class
