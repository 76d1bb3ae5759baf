Partial Class Form3
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents _LabelShow_0 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents LabelAdj As System.Windows.Forms.Label
	Public WithEvents Command22 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents FLX1 As AxMSHFlexGridArray.AxMSHFlexGridArray
    Public WithEvents Frame1 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label150 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label72 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label73 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label80 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents LabelShow As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Shape6 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblCurRate As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblPrdName As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblSalesReturnClose As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblTotCases As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtDiscCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtMaskBox As Microsoft.VisualBasic.Compatibility.VB6.MaskedTextBoxArray
    Public WithEvents txtRatelabel As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
#End Region
End Class
