Partial Class Form4
    Inherits System.Windows.Forms.Form

    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents TxtEditable As System.Windows.Forms.TextBox
    Public WithEvents TxtGridIndex As System.Windows.Forms.TextBox
    Public WithEvents txtGodown As System.Windows.Forms.TextBox
    Public WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Batch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExpDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OpQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OpFree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CurQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Mrp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SaleRt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TradeRt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InstRt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PurRt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SaleTax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToutTax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Scheme As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Discount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GodownName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents EntDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Excise As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents mfgdate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NetRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents CmbToutTax As System.Windows.Forms.ComboBox
    Public WithEvents CmbSaLeTax As System.Windows.Forms.ComboBox
    Public WithEvents Command16 As System.Windows.Forms.Button
    Public WithEvents Text45 As System.Windows.Forms.TextBox
    Public WithEvents Text44 As System.Windows.Forms.TextBox
    Public WithEvents Text27 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text39 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text22 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text24 As System.Windows.Forms.TextBox
End Class
