Partial Class Form1101
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    	Public WithEvents _Shape3_11 As System.Windows.Forms.Label
	Public WithEvents Frame5 As System.Windows.Forms.Panel
	Public WithEvents ConvGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents txtExciseValue As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_4 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_5 As System.Windows.Forms.TextBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents TextParty As System.Windows.Forms.TextBox
	Public WithEvents Text99 As System.Windows.Forms.TextBox
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents _LabelShow_39 As System.Windows.Forms.Label
	Public WithEvents _Label3_27 As System.Windows.Forms.Label
	Public WithEvents _Label3_14 As System.Windows.Forms.Label
	Public WithEvents _Label3_13 As System.Windows.Forms.Label
	Public WithEvents _Label3_2 As System.Windows.Forms.Label
	Public WithEvents _Label3_0 As System.Windows.Forms.Label
	Public WithEvents _Label3_10 As System.Windows.Forms.Label
    Public WithEvents _Label3_9 As System.Windows.Forms.Label
    Public WithEvents _Label3_7 As System.Windows.Forms.Label
    Public WithEvents _Label3_6 As System.Windows.Forms.Label
	Public WithEvents _Label3_5 As System.Windows.Forms.Label
    Public WithEvents _Label3_4 As System.Windows.Forms.Label
	Public WithEvents Label65 As System.Windows.Forms.Label
	Public WithEvents MSComm1 As AxMSCommLib.AxMSComm
	Public WithEvents _FLX1_1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents _FLX1_2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents lblGeneralDiscount As System.Windows.Forms.Label
	Public WithEvents _Label29_5 As System.Windows.Forms.Label
	Public WithEvents lblPackConversion As System.Windows.Forms.Label
	Public WithEvents lblPackNo As System.Windows.Forms.Label
	Public WithEvents lblProductOrigine As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label333 As System.Windows.Forms.Label
    Public WithEvents _Shape3_7 As System.Windows.Forms.Label
    Public WithEvents _LabelShow_8 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
	Public WithEvents LabelAdj As System.Windows.Forms.Label
    Public WithEvents Command22 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents FLX1 As AxMSHFlexGridArray.AxMSHFlexGridArray
    Public WithEvents Frame1 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Public WithEvents Label29 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Label32 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Label4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Label64 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents LabelShow As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Shape1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Shape3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtDiscCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents txttoutrate As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
#End Region

End Class
