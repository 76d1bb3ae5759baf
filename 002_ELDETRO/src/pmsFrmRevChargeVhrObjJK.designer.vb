<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pmsFrmRevChargeVhrObjJK
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents rcmapplicable As System.Windows.Forms.CheckBox
    Friend WithEvents lbvoucheramt As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents lbonamt As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents txtdramt As TextBox
    Friend WithEvents Txtonamount As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents Label33 As Label
    Friend WithEvents lbqproddisc As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents lbqltotAmt As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents Label44 As Label
    Friend WithEvents Label45 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents Label47 As Label
    Friend WithEvents Label48 As Label
    Friend WithEvents Label49 As Label
    Friend WithEvents Label50 As Label
    Friend WithEvents Label51 As Label
    Friend WithEvents Label52 As Label
    Friend WithEvents Label53 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents Label55 As Label
    Friend WithEvents lbqroundedoff As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents Text2 As MaskedTextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents lbqgpamt As Label
    Friend WithEvents TxtVchno As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
