Partial Class Sk_FrmPartyQCmaster
    Inherits System.Windows.Forms.Form

    Public WithEvents Command5 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents Label5 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents MSHFlexGrid1 As AxMSHFlexGridArray.AxMSHFlexGridArray
    Public WithEvents MaskEdBox1 As Microsoft.VisualBasic.Compatibility.VB6.MaskedTextBoxArray
    Public WithEvents Text24 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Text5 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
End Class
