Partial Class Form16
    Inherits System.Windows.Forms.Form

    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents Label41 As System.Windows.Forms.Label
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents txtmonthlygross As System.Windows.Forms.TextBox
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents txtModoftransport As System.Windows.Forms.TextBox
    Public WithEvents Label70 As System.Windows.Forms.Label
    Public WithEvents Panel12 As System.Windows.Forms.Panel
    Public WithEvents Label74 As System.Windows.Forms.Label
    Public WithEvents Label75 As System.Windows.Forms.Label
    Public WithEvents Label76 As System.Windows.Forms.Label
    Public WithEvents TxtRate As System.Windows.Forms.TextBox
    Public WithEvents TxtPartyWiseProduct As System.Windows.Forms.TextBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents DgPartyWiseProductRate As System.Windows.Forms.DataGridView
    Public WithEvents Panel13 As System.Windows.Forms.Panel
    Public WithEvents Label77 As System.Windows.Forms.Label
    Public WithEvents Label78 As System.Windows.Forms.Label
    Public WithEvents Label79 As System.Windows.Forms.Label
    Public WithEvents Label80 As System.Windows.Forms.Label
    Public WithEvents ChkCases As System.Windows.Forms.CheckBox
    Public WithEvents Chkinvno As System.Windows.Forms.CheckBox
    Public WithEvents ChKReferenceNo As System.Windows.Forms.CheckBox
    Public WithEvents Panel10 As System.Windows.Forms.Panel
    Public WithEvents TxtBillSeries As System.Windows.Forms.TextBox
    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents Label69 As System.Windows.Forms.Label
    Public WithEvents TxtCashDis As System.Windows.Forms.TextBox
    Public WithEvents Label68 As System.Windows.Forms.Label
    Public WithEvents TxtDestination As System.Windows.Forms.TextBox
    Public WithEvents Label67 As System.Windows.Forms.Label
    Public WithEvents Label66 As System.Windows.Forms.Label
    Public WithEvents Panel7 As System.Windows.Forms.Panel
    Public WithEvents TxtConsigPinCode As System.Windows.Forms.TextBox
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents TxtConsigCity As System.Windows.Forms.TextBox
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents TxtConsigAdd2 As System.Windows.Forms.TextBox
    Public WithEvents Label36 As System.Windows.Forms.Label
End Class
