Partial Class Form4
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents Text52 As System.Windows.Forms.TextBox
    Public WithEvents Label66 As System.Windows.Forms.Label
    Public WithEvents Text36 As System.Windows.Forms.TextBox
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents TxtPotancil As System.Windows.Forms.TextBox
    Public WithEvents _Label78_0 As System.Windows.Forms.Label
    Public WithEvents Text51 As System.Windows.Forms.TextBox
    Public WithEvents Label65 As System.Windows.Forms.Label
    Public WithEvents txtPGrading As System.Windows.Forms.TextBox
    Public WithEvents Label62 As System.Windows.Forms.Label
    Public WithEvents Text42 As System.Windows.Forms.TextBox
    Public WithEvents Label70 As System.Windows.Forms.Label
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents TxtProdGetup As System.Windows.Forms.TextBox
    Public WithEvents Label75 As System.Windows.Forms.Label
    Public WithEvents Label63 As System.Windows.Forms.Label
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Public WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Public WithEvents Label74 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Text37 As System.Windows.Forms.TextBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Text46 As System.Windows.Forms.TextBox
    Public WithEvents Label69 As System.Windows.Forms.Label
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents chkShowOnline As System.Windows.Forms.CheckBox
    Public WithEvents Chkdeemedexport As System.Windows.Forms.CheckBox
    Public WithEvents ChkNoDisPrd As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents Panel13 As System.Windows.Forms.Panel
    Public WithEvents Label76 As System.Windows.Forms.Label
    Public WithEvents txtindex As System.Windows.Forms.TextBox
    Public WithEvents txtCompno As System.Windows.Forms.TextBox
    Public WithEvents txtComposition As System.Windows.Forms.TextBox
    Public WithEvents dgComposition As System.Windows.Forms.DataGridView
    Friend WithEvents composition As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents compno As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents Command15 As System.Windows.Forms.Button
    Public WithEvents _Label56_6 As System.Windows.Forms.Label
    Public WithEvents Label78 As System.Windows.Forms.Label
    Public WithEvents Command17 As System.Windows.Forms.Button
#End Region
End Class
