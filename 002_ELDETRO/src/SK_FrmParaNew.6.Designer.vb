Partial Class Sk_FrmParaNew
	Inherits System.Windows.Forms.Form
    Public WithEvents ChkPartyPrintName As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label20 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label22 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label28 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label29 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label30 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label38 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label39 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label40 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label86 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label87 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label88 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label90 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents cmbDistLock As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents cmbProdOrder As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
    Public WithEvents txtCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
End Class
