' Declares part of a Windows Forms MDI child form: one shared field block of helper objects, the
' constructor, Dispose, and the public event-bound controls. Construction runs the implicit base
' constructor, then the field initializers below, then InitializeComponent, and only then attaches
' the form to pms.MDIForm1. All controls are created by InitializeComponent, which also fills the
' components container that Dispose releases.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Math
Imports AxMSHierarchicalFlexGridLib
Imports pmsCommonNet4v2
Imports PmsPartyModificationNet4v2.PmsPartyModUI
Imports PmsGstValidationDll.PmsGstValidationModule
Imports PmsPartyModificationNet4v2
Imports pmsMarqueeNetv2
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization

Imports System.Security.Cryptography
Imports PmsSmEssNet4v2.PmsSmEss


Partial Friend Class SK_FrmMultiVoucher
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each form instance builds its own helper objects here, before InitializeComponent runs, so
    ''' they exist before any control does.
    ''' </summary>
    Dim jkfrmAdvPaymentVoucher As New frmMoneyDetail
    Dim pmsFrmRevChargVhrobjControl As New pmsFrmRevChargeVhrObjJK
    Dim lbMjournalSno As New System.Windows.Forms.TextBox
    Dim frmAcGroupHead_MJRL As New pmsCommonNet4v2.frmAcGroupHead

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        ' MdiParent must be set after InitializeComponent; WinForms throws ArgumentException if
        ' pms.MDIForm1 is not an MDI container.
        MdiParent = pms.MDIForm1
        ' Showing the parent gives this child a visible host, even when the child is constructed
        ' before the main window has been shown.
        pms.MDIForm1.Show()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, so the designer container is
        ' released only then; the base call still runs in both cases and disposes the child
        ' controls.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new control to a
    ''' field moves those handlers to it.
    ''' </summary>
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Public WithEvents _Command6_0 As System.Windows.Forms.Button
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents _Text18_0 As System.Windows.Forms.TextBox
    Public WithEvents Text22 As System.Windows.Forms.TextBox
    Public WithEvents Picture3 As System.Windows.Forms.Panel
    Public WithEvents Frame10 As System.Windows.Forms.GroupBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its Text value may or may not include mask literals and prompt characters, depending on
    ''' TextMaskFormat, so code parsing it should check that setting.
    ''' </summary>
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents LBLCRADJ As System.Windows.Forms.Label
    Public WithEvents LBLDRADJ As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Text37 As System.Windows.Forms.TextBox
    Public WithEvents Text36 As System.Windows.Forms.TextBox
    Public WithEvents Text35 As System.Windows.Forms.TextBox
    Public WithEvents Text34 As System.Windows.Forms.TextBox
    Public WithEvents Text28 As System.Windows.Forms.TextBox
    Public WithEvents Text29 As System.Windows.Forms.TextBox
    Public WithEvents Text30 As System.Windows.Forms.TextBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Frame11 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Each CheckBox's Checked state is read directly by callers, since the fields are Public.
    ''' </summary>
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Check7 As System.Windows.Forms.CheckBox
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents Check6 As System.Windows.Forms.CheckBox
    Public WithEvents Text26 As System.Windows.Forms.TextBox
    Public WithEvents List1 As System.Windows.Forms.ListBox
End Class
