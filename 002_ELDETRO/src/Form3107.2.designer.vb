Partial Class Form3107
    Inherits Form
#Region "Windows Form Designer generated code "
    Public WithEvents Text8 As TextBox
	Public WithEvents Text43 As TextBox
	Public WithEvents Text19 As TextBox
	Public WithEvents Text13 As TextBox
	Public WithEvents Text23 As TextBox
	Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Text7 As TextBox
	Public WithEvents Label2 As Label
	Public WithEvents Label46 As Label
	Public WithEvents Label44 As Label
	Public WithEvents Label53 As Label
	Public WithEvents Label47 As Label
	Public WithEvents Label27 As Label
	Public WithEvents Label23 As Label
	Public WithEvents Label10 As Label
	Public WithEvents Label18 As Label
	Public WithEvents Label17 As Label
	Public WithEvents Label14 As Label
	Public WithEvents Label16 As Label
	Public WithEvents Label28 As Label
	Public WithEvents Label21 As Label
	Public WithEvents Label15 As Label
	Public WithEvents Label13 As Label
	Public WithEvents Frame5 As GroupBox
#End Region
End Class
