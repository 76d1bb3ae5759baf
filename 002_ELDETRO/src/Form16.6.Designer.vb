Partial Class Form16
    Inherits System.Windows.Forms.Form

    Public WithEvents General As System.Windows.Forms.TabControl
    Public WithEvents TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text39 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents LblPartyinfo As System.Windows.Forms.Label
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Text34 As System.Windows.Forms.TextBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents Text25 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents checkSupplier As System.Windows.Forms.CheckBox
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Combo2 As System.Windows.Forms.TextBox
    Public WithEvents TxtStatus As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text30 As System.Windows.Forms.TextBox
    Public WithEvents Label35 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Label37 As System.Windows.Forms.Label
    Public WithEvents Panel2 As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents LblAddress3 As System.Windows.Forms.Label
    Public WithEvents LblAddress2 As System.Windows.Forms.Label
    Public WithEvents Text37 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents txtstateno As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
End Class
