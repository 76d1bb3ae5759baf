Partial Class Form16
    Inherits System.Windows.Forms.Form

    Public WithEvents Panel14 As Panel
    Public WithEvents Label81 As Label
    Public WithEvents DgExtraAdjDetail As DataGridView
    Public WithEvents Command15 As Button
    Public WithEvents Txtdisc As TextBox
    Public WithEvents TxtAmount As TextBox
    Public WithEvents Label82 As Label
    Public WithEvents Label83 As Label
    Public WithEvents Label84 As Label
    Public WithEvents TxtAccount As TextBox
    Public WithEvents Panel15 As Panel
    Public WithEvents Label85 As Label
    Public WithEvents DgCompanyForProduct As DataGridView
    Public WithEvents TxtCompanyForProductNo As TextBox
    Public WithEvents TxtCompanyForporduct As TextBox
    Public WithEvents Label86 As Label
    Public WithEvents Panel16 As Panel
    Public WithEvents Label87 As Label
    Public WithEvents DgoperatorWiseCreditLimit As DataGridView
    Public WithEvents TxtOperatorNo As TextBox
    Public WithEvents TxtCreditLimit As TextBox
    Public WithEvents TxtOperatorName As TextBox
    Public WithEvents Label88 As Label
    Public WithEvents Label89 As Label
    Public WithEvents Frame5 As Panel
    Public WithEvents txtcindexparticular As TextBox
    Public WithEvents Txtsaleperno As TextBox
    Public WithEvents DgParty As DataGridView
    Public WithEvents Type As DataGridViewTextBoxColumn
    Public WithEvents No As DataGridViewTextBoxColumn
    Public WithEvents Dgdate As DataGridViewTextBoxColumn
    Public WithEvents DrAmt As DataGridViewTextBoxColumn
    Public WithEvents CrAmt As DataGridViewTextBoxColumn
    Public WithEvents dgDueDate As DataGridViewTextBoxColumn
    Public WithEvents Narration As DataGridViewTextBoxColumn
    Public WithEvents SalePerson As DataGridViewTextBoxColumn
    Public WithEvents Series As DataGridViewTextBoxColumn
    Public WithEvents salespersonno As DataGridViewTextBoxColumn
    Public WithEvents TxtSalesPerson As TextBox
    Public WithEvents TxtType As TextBox
    Public WithEvents Command3 As Button
    Public WithEvents Text86 As TextBox
    Public WithEvents Text44 As TextBox
    Public WithEvents Command8 As Button
End Class
