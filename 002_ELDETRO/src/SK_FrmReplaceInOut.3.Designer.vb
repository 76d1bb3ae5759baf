Partial Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents Text58 As System.Windows.Forms.TextBox
    Public WithEvents Label79 As System.Windows.Forms.Label
    Public WithEvents Label78 As System.Windows.Forms.Label
    Public WithEvents Label77 As System.Windows.Forms.Label
    Public WithEvents Label76 As System.Windows.Forms.Label
    Public WithEvents Label75 As System.Windows.Forms.Label
    Public WithEvents Label74 As System.Windows.Forms.Label
    Public WithEvents Label73 As System.Windows.Forms.Label
    Public WithEvents Label72 As System.Windows.Forms.Label
    Public WithEvents Label71 As System.Windows.Forms.Label
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents txtFixrate As System.Windows.Forms.TextBox
    Public WithEvents TxtFixQty As System.Windows.Forms.TextBox
    Public WithEvents Command18 As System.Windows.Forms.Button
    Public WithEvents Command17 As System.Windows.Forms.Button
    Public WithEvents Text78 As System.Windows.Forms.TextBox
    Public WithEvents Check11 As System.Windows.Forms.CheckBox
    Public WithEvents Check10 As System.Windows.Forms.CheckBox
    Public WithEvents Text74 As System.Windows.Forms.TextBox
    Public WithEvents Text69 As System.Windows.Forms.TextBox
    Public WithEvents Text56 As System.Windows.Forms.TextBox
    Public WithEvents Text55 As System.Windows.Forms.TextBox
    Public WithEvents Text54 As System.Windows.Forms.TextBox
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Text53 As System.Windows.Forms.TextBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Text52 As System.Windows.Forms.TextBox
    Public WithEvents Text51 As System.Windows.Forms.TextBox
    Public WithEvents Text50 As System.Windows.Forms.TextBox
    Public WithEvents Text49 As System.Windows.Forms.TextBox
    Public WithEvents Text48 As System.Windows.Forms.TextBox
    Public WithEvents Text47 As System.Windows.Forms.TextBox
    Public WithEvents Text46 As System.Windows.Forms.TextBox
    Public WithEvents Text45 As System.Windows.Forms.TextBox
#End Region
End Class
