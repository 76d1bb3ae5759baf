Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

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
