Partial Class Sk_FrmPurchasePlan
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        curIndPlan = String.Empty
        AllowResize = True

        'This call is required by the Windows Form Designer.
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

    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents _txtLabel_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_3 As System.Windows.Forms.TextBox
    Public WithEvents txtdisc4 As System.Windows.Forms.TextBox
    Public WithEvents txtdisc3 As System.Windows.Forms.TextBox
    Public WithEvents txtdisc2 As System.Windows.Forms.TextBox
    Public WithEvents txtdisc1 As System.Windows.Forms.TextBox
    Public WithEvents lblCallerForm As System.Windows.Forms.Label
    Public WithEvents FrameDiscount As System.Windows.Forms.GroupBox
    Public WithEvents chkdisc As System.Windows.Forms.CheckBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Frame14 As System.Windows.Forms.GroupBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents Frame13 As System.Windows.Forms.Panel
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
    Public WithEvents txtInd As System.Windows.Forms.TextBox
    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Check17 As System.Windows.Forms.CheckBox
    Public WithEvents Check16 As System.Windows.Forms.CheckBox
    Public WithEvents Check15 As System.Windows.Forms.CheckBox
    Public WithEvents Check11 As System.Windows.Forms.CheckBox
    Public WithEvents Check10 As System.Windows.Forms.CheckBox
    Public WithEvents Check9 As System.Windows.Forms.CheckBox
End Class
