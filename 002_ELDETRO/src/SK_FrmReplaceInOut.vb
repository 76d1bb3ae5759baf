' Partial form class that holds this form's per-instance helper objects and two data tables, and
' makes each new instance a child window inside the MDI parent referenced through pms. Designer
' code in another part of the class builds and wires the controls declared here. Disposal releases
' the designer component container before the base form cleans up.
Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
#Region "Local Variables"

    Dim P_S1 As String = String.Empty

    Dim MasCtrlName As String = String.Empty
    ''' <summary>
    ''' Each field gets its own JK_FrmSaleOtherInfo created with this form, so the two never share
    ''' state.
    ''' </summary>
    Dim pmsFrmOtherInforplin As New JK_FrmSaleOtherInfo
    Dim pmsFrmOtherInforplout As New JK_FrmSaleOtherInfo
    Dim pmsFrmReplceinOutObjectControls As New pmsFrmDistributionObj
    ''' <summary>
    ''' Friend, so other code in the assembly can fill or read it; it starts with no columns or
    ''' rows.
    ''' </summary>
    Friend dtMUnitrplinoutIn As New DataTable
    Friend dtMUnitrplinoutout As New DataTable
#End Region
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The parent is assigned only after InitializeComponent has built the controls, and the
        ' parent is then shown so this child can appear inside it; constructing the form therefore
        ' also displays the parent.
        MdiParent = pms.MDIForm1
        pms.MDIForm1.Show()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose, where Disposing is True; the base
        ' cleanup runs in either case.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses, and Public exposes each control to
    ''' code outside the form.
    ''' </summary>
    Public WithEvents Check6 As System.Windows.Forms.CheckBox
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents MSHFlexGrid5 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label83 As System.Windows.Forms.Label
    Public WithEvents Frame13 As System.Windows.Forms.GroupBox
    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label63 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents TxtOutRemarks As System.Windows.Forms.TextBox
    Public WithEvents Text88 As System.Windows.Forms.TextBox
    Public WithEvents TxtTfixrate As System.Windows.Forms.TextBox
    Public WithEvents txtTfixqty As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.RichTextBox
    Public WithEvents txtbillingon As System.Windows.Forms.TextBox
    Public WithEvents Text77 As System.Windows.Forms.TextBox
    Public WithEvents Text71 As System.Windows.Forms.TextBox
    Public WithEvents Text67 As System.Windows.Forms.TextBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Text26 As System.Windows.Forms.TextBox
    Public WithEvents Text34 As System.Windows.Forms.TextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text30 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox3 As System.Windows.Forms.MaskedTextBox
#End Region
End Class
