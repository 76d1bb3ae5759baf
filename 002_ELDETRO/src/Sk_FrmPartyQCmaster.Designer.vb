<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Sk_FrmPartyQCmaster
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Combo3 As System.Windows.Forms.ComboBox
	Friend WithEvents Combo4 As System.Windows.Forms.ComboBox
	Friend WithEvents Combo5 As System.Windows.Forms.ComboBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Text19 As System.Windows.Forms.TextBox
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label21 As System.Windows.Forms.Label
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents Label23 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Picture2 As System.Windows.Forms.Panel
	Friend WithEvents List10 As System.Windows.Forms.ListBox
	Friend WithEvents List11 As System.Windows.Forms.ListBox
	Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
	Friend WithEvents List9 As System.Windows.Forms.ListBox
	Friend WithEvents List8 As System.Windows.Forms.ListBox
	Friend WithEvents List7 As System.Windows.Forms.ListBox
	Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
	Friend WithEvents List17 As System.Windows.Forms.ListBox
	Friend WithEvents List16 As System.Windows.Forms.ListBox
	Friend WithEvents List6 As System.Windows.Forms.ListBox
	Friend WithEvents List5 As System.Windows.Forms.ListBox
	Friend WithEvents List4 As System.Windows.Forms.ListBox
	Friend WithEvents List3 As System.Windows.Forms.ListBox
	Friend WithEvents List2 As System.Windows.Forms.ListBox
	Friend WithEvents List1 As System.Windows.Forms.ListBox
	Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Text25 As System.Windows.Forms.TextBox
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog

	Dim TxtDrag As Boolean
	Dim MTxtDrag As Boolean
	Dim LBlDrag As Boolean
	Dim MSKDrag As Boolean
	Dim CMBDrag As Boolean
	Dim CMDDrag As Boolean
	Dim MSHDrag As Boolean
	Dim TxtId As Integer
	Dim MTxtId As Integer
	Dim LblId As Integer
	Dim MskId As Integer
	Dim CmbId As Integer
	Dim CmdId As Integer
	Dim MshId As Integer
	Dim Ind As Integer
	Dim Cont As String
	Dim r As MSChart20Lib.Rect
	Dim AllowResize As Boolean
#End Region
End Class
