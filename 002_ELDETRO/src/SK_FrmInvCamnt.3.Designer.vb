Partial Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    Friend WithEvents Text55_1 As System.Windows.Forms.TextBox
    Friend WithEvents Text5_10 As System.Windows.Forms.TextBox
    Friend WithEvents Text5_9 As System.Windows.Forms.TextBox
    Friend WithEvents Text5_7 As System.Windows.Forms.TextBox
    Friend WithEvents Text5_6 As System.Windows.Forms.TextBox
    Friend WithEvents Text5_5 As System.Windows.Forms.TextBox
    Friend WithEvents Text5_4 As System.Windows.Forms.TextBox
    Friend WithEvents Text5_3 As System.Windows.Forms.TextBox
    Friend WithEvents Text5_0 As System.Windows.Forms.TextBox
    Friend WithEvents Label6_12 As System.Windows.Forms.Label
    Friend WithEvents Label6_11 As System.Windows.Forms.Label
    Friend WithEvents Text5_8 As System.Windows.Forms.TextBox
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblTotAmtRefund As System.Windows.Forms.Label
    Friend WithEvents lblTotAmtReceived As System.Windows.Forms.Label
    Friend WithEvents lblTotAmountCollected As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblEditMode As System.Windows.Forms.Label
    Friend WithEvents lblRsBalance As System.Windows.Forms.Label
    Friend WithEvents lblChCurrencyRec As System.Windows.Forms.Label
    Friend WithEvents lblChCurrencyRef As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblDefaultCashAccInfo As System.Windows.Forms.Label
    Friend WithEvents cmbBank As System.Windows.Forms.ComboBox
    Friend WithEvents lblDefaultBankAccInfo As System.Windows.Forms.Label
    Friend WithEvents lblDefaultBankAccCode As System.Windows.Forms.Label
    Friend WithEvents cmbCash As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblDefaultCashAccCode As System.Windows.Forms.Label
    Public WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlDefAccountInfo As System.Windows.Forms.Panel
    Friend WithEvents lblDefAcc1 As System.Windows.Forms.Label
    Friend WithEvents lblDefAcc As System.Windows.Forms.Label
    Friend WithEvents cmbDefAcc As System.Windows.Forms.ComboBox
    Friend WithEvents lblPnlInfoClose As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents lblDefAccCode As System.Windows.Forms.Label
    Friend WithEvents pnlWalletDetail As System.Windows.Forms.Panel
End Class
