Partial Class pmsFrmRevChargeVhrObjJK
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Shape2 As System.Windows.Forms.Label
    Public WithEvents Frame16 As System.Windows.Forms.Panel
    Public WithEvents txtDiscAmt As System.Windows.Forms.TextBox
    Public WithEvents txtdiscount As System.Windows.Forms.TextBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents txtIndex As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents txtAmount As System.Windows.Forms.TextBox
    Public WithEvents txttaxamt As System.Windows.Forms.TextBox
    Public WithEvents txttaxplan As System.Windows.Forms.TextBox
    Public WithEvents txtqty As System.Windows.Forms.TextBox
    Public WithEvents txtRate As System.Windows.Forms.TextBox
    Public WithEvents txthsnNo As System.Windows.Forms.TextBox
    Public WithEvents txtProductCode As System.Windows.Forms.TextBox
    Public WithEvents txtProductName As System.Windows.Forms.TextBox
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents txtMover As System.Windows.Forms.TextBox
    Public WithEvents RkFlexGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents lblstatusWithoutsave As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents lblFocusObjIndex As System.Windows.Forms.Label
    Public WithEvents lblproddisc As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblGross As System.Windows.Forms.Label
    Public WithEvents lbltaxamt As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lbltotAmt As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
End Class
