Partial Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblWalletName As System.Windows.Forms.Label
    Friend WithEvents lblWDate As System.Windows.Forms.Label
    Friend WithEvents txtWDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtRefNo As System.Windows.Forms.TextBox
    Friend WithEvents lblRefNo As System.Windows.Forms.Label
    Friend WithEvents lblwalletcode As System.Windows.Forms.TextBox
    Public WithEvents cmdCreateWallet As System.Windows.Forms.Button
    Public WithEvents btnOk As System.Windows.Forms.Button
    Public WithEvents dgvPaymentInfo As System.Windows.Forms.DataGridView
    Public WithEvents txtAmount As System.Windows.Forms.TextBox
    Public WithEvents txtWalletName As System.Windows.Forms.TextBox
    Public WithEvents Text5_1 As System.Windows.Forms.TextBox
    Public WithEvents Label6_1 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents txtDues As System.Windows.Forms.TextBox
    Public WithEvents txtInvAmt As System.Windows.Forms.TextBox
    Public WithEvents btnDuesAdj As System.Windows.Forms.Button
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents chkAutoCurrencyDeno As System.Windows.Forms.CheckBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label6_2 As System.Windows.Forms.Label
    Friend WithEvents Label6_10 As System.Windows.Forms.Label
    Friend WithEvents Label6_5 As System.Windows.Forms.Label
    Friend WithEvents Label6_8 As System.Windows.Forms.Label
    Friend WithEvents Label6_9 As System.Windows.Forms.Label
    Friend WithEvents Label6_3 As System.Windows.Forms.Label
    Friend WithEvents Label6_4 As System.Windows.Forms.Label
    Friend WithEvents Label6_6 As System.Windows.Forms.Label
    Friend WithEvents Label6_7 As System.Windows.Forms.Label
    Friend WithEvents Label6_0 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Text55_2 As System.Windows.Forms.TextBox
    Public WithEvents Text55_10 As System.Windows.Forms.TextBox
End Class
