Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        MdiParent = pms.MDIForm1
        pms.MDIForm1.Show()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Shape1 As System.Windows.Forms.Label
    Public WithEvents Frame16 As System.Windows.Forms.Panel
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents cmdAcptPara As System.Windows.Forms.Button
    Public WithEvents cmdRejPara As System.Windows.Forms.Button
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents TxtDis5 As System.Windows.Forms.TextBox
    Public WithEvents TxtDis4 As System.Windows.Forms.TextBox
    Public WithEvents TxtDis3 As System.Windows.Forms.TextBox
    Public WithEvents TxtDis2 As System.Windows.Forms.TextBox
    Public WithEvents TxtDis1 As System.Windows.Forms.TextBox
    Public WithEvents ChkMultiuser As System.Windows.Forms.CheckBox
    Public WithEvents ChkSetfocusoninvno As System.Windows.Forms.CheckBox
    Public WithEvents ChkSalesextrafield As System.Windows.Forms.CheckBox
    Public WithEvents ChkStoponRsDisinsale As System.Windows.Forms.CheckBox
    Public WithEvents chkDisTotal As System.Windows.Forms.CheckBox
    Public WithEvents chkSautoShQtyF2 As System.Windows.Forms.CheckBox
    Public WithEvents chkHotInfo As System.Windows.Forms.CheckBox
    Public WithEvents chkMaster As System.Windows.Forms.CheckBox
    Public WithEvents chkOrderQty As System.Windows.Forms.CheckBox
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents Label42 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Txtshowtoutsaleperson As System.Windows.Forms.TextBox
    Public WithEvents Chktodefaultcashcredittout As System.Windows.Forms.CheckBox
    Public WithEvents Txttdiststock As System.Windows.Forms.TextBox
    Public WithEvents Chktostoponremarks As System.Windows.Forms.CheckBox
End Class
