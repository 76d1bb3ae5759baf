Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        MdiParent = pms.MDIForm1
        pms.MDIForm1.Show()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Shape1 As System.Windows.Forms.Label
    Public WithEvents Frame16 As System.Windows.Forms.Panel
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents cmdAcptPara As System.Windows.Forms.Button
    Public WithEvents cmdRejPara As System.Windows.Forms.Button
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
    Public WithEvents txtshowcurrentbal As System.Windows.Forms.TextBox
    Public WithEvents _cmbProdOrder_6 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbProdOrder_5 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbProdOrder_4 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbProdOrder_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cmbProdOrder_2 As System.Windows.Forms.ComboBox
    Public WithEvents _ChkPartyPrintName_4 As System.Windows.Forms.CheckBox
    Public WithEvents _ChkPartyPrintName_3 As System.Windows.Forms.CheckBox
    Public WithEvents _ChkPartyPrintName_2 As System.Windows.Forms.CheckBox
    Public WithEvents _ChkPartyPrintName_1 As System.Windows.Forms.CheckBox
    Public WithEvents _cmbProdOrder_1 As System.Windows.Forms.ComboBox
    Public WithEvents TxtProdSelection As System.Windows.Forms.TextBox
    Public WithEvents TxtMedicinecode As System.Windows.Forms.TextBox
    Public WithEvents TxtUsePartydetail As System.Windows.Forms.TextBox
    Public WithEvents _ChkPartyPrintName_0 As System.Windows.Forms.CheckBox
    Public WithEvents ChkGodNegative As System.Windows.Forms.CheckBox
    Public WithEvents ChkAutoSelectionVR As System.Windows.Forms.CheckBox
    Public WithEvents ChkAutoAdjustment As System.Windows.Forms.CheckBox
    Public WithEvents ChkAutoSelectionMR As System.Windows.Forms.CheckBox
    Public WithEvents ChkInvoiceFormatSelection As System.Windows.Forms.CheckBox
    Public WithEvents ChkGodown As System.Windows.Forms.CheckBox
    Public WithEvents ChkNonmovingProduct As System.Windows.Forms.CheckBox
    Public WithEvents txtOSDays As System.Windows.Forms.TextBox
    Public WithEvents txtDec As System.Windows.Forms.TextBox
    Public WithEvents txtExpDays As System.Windows.Forms.TextBox
    Public WithEvents txtMarginMsg As System.Windows.Forms.TextBox
    Public WithEvents txtMinMargin As System.Windows.Forms.TextBox
    Public WithEvents txtDrStVal As System.Windows.Forms.TextBox
End Class
