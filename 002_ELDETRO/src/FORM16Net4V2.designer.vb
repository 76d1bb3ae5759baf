Partial Class Form16
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents Text36 As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Text38 As System.Windows.Forms.TextBox
    Public WithEvents txtfdlabel As System.Windows.Forms.TextBox
    Public WithEvents MaskedBBExp As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label57 As System.Windows.Forms.Label
    Public WithEvents txtSez As System.Windows.Forms.TextBox
    Public WithEvents Label56 As System.Windows.Forms.Label
    Public WithEvents TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents Panel5 As System.Windows.Forms.Panel
    Public WithEvents LblPartyBankInfo As System.Windows.Forms.Label
    Public WithEvents TxtAcNo As System.Windows.Forms.TextBox
    Public WithEvents Label73 As System.Windows.Forms.Label
    Public WithEvents TxtBranchName As System.Windows.Forms.TextBox
    Public WithEvents Label72 As System.Windows.Forms.Label
    Public WithEvents TxtBranchCode As System.Windows.Forms.TextBox
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents TxtIfscode As System.Windows.Forms.TextBox
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents Txtaadharno As System.Windows.Forms.TextBox
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents Txtpancadno As System.Windows.Forms.TextBox
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents Panel6 As System.Windows.Forms.Panel
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Text28 As System.Windows.Forms.TextBox
    Public WithEvents Label29 As System.Windows.Forms.Label
#End Region
End Class
