Partial Class Form16
    Inherits System.Windows.Forms.Form

    Public WithEvents TxtConsigAdd1 As System.Windows.Forms.TextBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents TxtBankPinCode As System.Windows.Forms.TextBox
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents TxtBankCity As System.Windows.Forms.TextBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents TxtBankAddress2 As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents TxtBankAddress1 As System.Windows.Forms.TextBox
    Public WithEvents Label65 As System.Windows.Forms.Label
    Public WithEvents Panel8 As System.Windows.Forms.Panel
    Public WithEvents TxtSaleType As System.Windows.Forms.TextBox
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents TxtTinNo As System.Windows.Forms.TextBox
    Public WithEvents Label62 As System.Windows.Forms.Label
    Public WithEvents Label63 As System.Windows.Forms.Label
    Public WithEvents TxtCommissionRate As System.Windows.Forms.TextBox
    Public WithEvents TxtEcc As System.Windows.Forms.TextBox
    Public WithEvents Label60 As System.Windows.Forms.Label
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents TxtEditable As System.Windows.Forms.TextBox
    Public WithEvents TxtDivision As System.Windows.Forms.TextBox
    Public WithEvents Label59 As System.Windows.Forms.Label
    Public WithEvents TxtPartyRange As System.Windows.Forms.TextBox
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents MaskedDateofBirth As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskedImportantDate As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents Label58 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents DgProductWiseTaxPlan As System.Windows.Forms.DataGridView
    Public WithEvents TxtTaxPlan As System.Windows.Forms.TextBox
    Public WithEvents TxtProduct As System.Windows.Forms.TextBox
    Public WithEvents TxtGroup As System.Windows.Forms.TextBox
    Public WithEvents Command14 As System.Windows.Forms.Button
    Public WithEvents Command13 As System.Windows.Forms.Button
    Public WithEvents Command12 As System.Windows.Forms.Button
End Class
