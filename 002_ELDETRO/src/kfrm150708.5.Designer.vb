Partial Class kfrm150708
    Inherits System.Windows.Forms.Form

    Public WithEvents DTPicker3 As AxMSComCtl2.AxDTPicker
    Public WithEvents MaskEdBox3 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox4 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents frameDateRange As System.Windows.Forms.GroupBox
    Public WithEvents FLX3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents lblCompHeading As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents lblComposition As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Command10 As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents Label26 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label34 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label9 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
End Class
