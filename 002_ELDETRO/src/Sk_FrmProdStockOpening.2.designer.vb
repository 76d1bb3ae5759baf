Partial Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form
#Disable Warning IDE1006 ' Naming Styles
    Public WithEvents Frame5 As System.Windows.Forms.Panel
    Public WithEvents TxtgroupNo As System.Windows.Forms.TextBox
    Public WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents TxtGroupname As System.Windows.Forms.TextBox
    Public WithEvents LblMessageBox As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Lblforf2 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
#Enable Warning IDE1006 ' Naming Styles
End Class
