Partial Friend Class kfrm150708
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Public WithEvents txtOtherMove As System.Windows.Forms.TextBox
	Public WithEvents _Command10_1 As System.Windows.Forms.Button
	Public WithEvents txtDiagNo As System.Windows.Forms.TextBox
	Public WithEvents comboDiag As System.Windows.Forms.ComboBox
	Public WithEvents MSFLEXOther As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Label30 As System.Windows.Forms.Label
	Public WithEvents frameOther As System.Windows.Forms.GroupBox
	Public WithEvents txtageIntext As System.Windows.Forms.TextBox
	Public WithEvents Text5 As System.Windows.Forms.TextBox
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents Option2 As System.Windows.Forms.RadioButton
	Public WithEvents Option1 As System.Windows.Forms.RadioButton
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents Text6 As System.Windows.Forms.TextBox
	Public WithEvents Text25 As System.Windows.Forms.TextBox
	Public WithEvents Command5 As System.Windows.Forms.Button
	Public WithEvents Command6 As System.Windows.Forms.Button
	Public WithEvents Text14 As System.Windows.Forms.TextBox
	Public WithEvents Label38 As System.Windows.Forms.Label
	Public WithEvents _Label34_3 As System.Windows.Forms.Label
	Public WithEvents _Label34_2 As System.Windows.Forms.Label
	Public WithEvents _Label34_1 As System.Windows.Forms.Label
	Public WithEvents _Label34_0 As System.Windows.Forms.Label
	Public WithEvents _Label9_1 As System.Windows.Forms.Label
	Public WithEvents _Label9_0 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label25 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label21 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label29 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents DTPicker4 As AxMSComCtl2.AxDTPicker
#End Region 
End Class
