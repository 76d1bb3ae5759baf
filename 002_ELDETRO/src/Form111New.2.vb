' Sets up a form that opens as a child of the MDI parent held in pms.MDIForm1, gives its main
' menu, toolbar and settings strip a shared ColorIce look, and routes each top-level main menu
' item through AddHandlerForMouseClick. The constructor depends on InitializeComponent having
' already created MainMenu1, ToolBar and SettingBox, so that call must stay first. Dispose frees
' the components container only on an explicit dispose, then hands off to the base Form.
Imports System.IO.MemoryStream
Imports pmsCommonNet4v2.My.Resources
Imports MANTRA.MFS100
Imports Newtonsoft.Json
Imports PmsCommonNet4v2
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Http
Partial Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
Private WithEvents Mymenujk As new ToolStripMenuItem()
    Dim NewWinFlag As Integer = 0
    ''' <summary>
    ''' Declared with no element type, so each slot holds Object; the bounds are inclusive upper
    ''' bounds, giving 101 rows (0 to 100) by 21 columns (0 to 20), 2121 slots in all.
    ''' </summary>
    Dim Disrecord(100, 20)

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' The MDI parent must be set before the form is shown, or the form opens as a separate
        ' top-level window.
        MdiParent = pms.MDIForm1
        MainMenu1.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ' Assigning a Renderer makes WinForms switch RenderMode to Custom, so the
        ' ManagerRenderMode set just above is replaced; each strip gets its own ColorIce instance.
        MainMenu1.Renderer = New ColorIce()
        ToolBar.RenderMode = ToolStripRenderMode.ManagerRenderMode
        ToolBar.Renderer = New ColorIce()
        SettingBox.RenderMode = ToolStripRenderMode.ManagerRenderMode
        SettingBox.Renderer = New ColorIce()
        ' Only the top-level items of MainMenu1 are visited; items nested in their drop-downs are
        ' not passed to AddHandlerForMouseClick here.
        For Each b As ToolStripMenuItem In MainMenu1.Items
            AddHandlerForMouseClick(b)
        Next
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' When Disposing is False, the call comes from finalization, and other managed objects
        ' such as the components container must not be touched.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call must run on both paths so the Form releases its own window resources.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' The controls are Public WithEvents, so code outside this form can reach them and Handles
    ''' clauses can bind to their events.
    ''' </summary>
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents List1 As System.Windows.Forms.CheckedListBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents OptionButton2 As System.Windows.Forms.RadioButton
    Public WithEvents OptionButton1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A hosted ActiveX grid rather than a native WinForms control, so it needs its COM component
    ''' available at run time.
    ''' </summary>
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents UseDate2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents UseDate1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Menu items are fields so that their Click events can be bound with Handles clauses.
    ''' </summary>
    Public WithEvents mnumgtlistall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtlist As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbillmsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbillasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbill As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbyentityasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbyentityrsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbyentitydsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalbyentity As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmonthlymsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmonthlyasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticalmsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticaloverallasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticalrsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticaloverallall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuanalyticoverall As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticaloverallbyprodmsr As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticaloverallbyprodasm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticaloverallbyprodrsm As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticaloverallbyprod As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsrperformancecopymonth As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsrperformancecopymonthly As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsrcollection As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsroutstanding As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtcriticalmsroutstandingoverall As System.Windows.Forms.ToolStripMenuItem
End Class
