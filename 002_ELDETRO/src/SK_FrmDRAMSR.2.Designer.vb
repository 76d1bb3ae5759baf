Partial Class SK_FrmDRAMSR
    Inherits System.Windows.Forms.Form

    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox5 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label10 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
End Class
