Partial Class SK_FrmOrder
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        includeToutInSaleTrend = 0

        'This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        Me.MdiParent = MDIForm1
        MDIForm1.Show()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents txtQty As System.Windows.Forms.TextBox
    Public WithEvents chkPrdFilter As System.Windows.Forms.CheckBox
    Public WithEvents txtThrough As System.Windows.Forms.TextBox
    Public WithEvents txtLrNo As System.Windows.Forms.TextBox
    Public WithEvents asGridQtyF2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents lblLogo As System.Windows.Forms.Label
    Public WithEvents Shape2 As System.Windows.Forms.Label
    Public WithEvents asFrameF2 As System.Windows.Forms.Panel
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents MSHPrevOrd As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MaskEdBox5 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox6 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents _lblPrdNameaa_3 As System.Windows.Forms.Label
    Public WithEvents _lblPrdName_2 As System.Windows.Forms.Label
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents framePrvOrd As System.Windows.Forms.Panel
    Public WithEvents chkAutoCompare As System.Windows.Forms.CheckBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Check11 As System.Windows.Forms.CheckBox
    Public WithEvents Frame7 As System.Windows.Forms.Panel
    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents _DTPicker1_0 As AxMSComCtl2.AxDTPicker
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Check7 As System.Windows.Forms.CheckBox
    Public WithEvents _DTPicker1_3 As AxMSComCtl2.AxDTPicker
End Class
