' Declares the fields and lifetime plumbing of a Windows Forms form: buttons, a checked list, two
' radio buttons with a group box, a rich text box, two masked text boxes, labels and a set of
' tool-strip menu items. The constructor builds the controls through InitializeComponent, and
' Dispose releases the component container before handing off to the base form. Each control field
' is declared WithEvents, so handlers elsewhere in the class attach through Handles clauses. A
' private two-dimensional array is kept as per-instance working storage.
Imports System.Data.OleDb

Imports pmsCommonNet4v2
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports Ionic.Zip
Imports System.IO.File
Imports System.Data.SqlClient
Partial Class Form111
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With no As clause this is an Object array with bounds 0 to 100 and 0 to 20, that is 101 by
    ''' 21 slots, all starting as Nothing and private to each form instance.
    ''' </summary>
    Dim Disrecord(100, 20)

    ''' <summary>
    ''' InitializeComponent runs first so every WithEvents field holds a live control before any
    ''' handler or caller touches it.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call; from finalization, managed objects
        ' such as components may already be gone and must not be touched.
        If Disposing Then
            ' The container can be Nothing when the form holds no designer components, so it is
            ' checked before disposal.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the form's own handle and child controls are
        ' released.
        MyBase.Dispose(Disposing)
    End Sub
    ''' <summary>
    ''' Public WithEvents lets other code reach these controls and lets Handles clauses follow them;
    ''' assigning a new control to a field moves its handlers to that control.
    ''' </summary>
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents List1 As System.Windows.Forms.CheckedListBox
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents OptionButton2 As System.Windows.Forms.RadioButton
    Public WithEvents OptionButton1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents UseDate2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents UseDate1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Menu items are WithEvents too, so each one's Click handler binds through Handles on these
    ''' fields.
    ''' </summary>
    Public WithEvents mnu2productdetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2productdetaildescription As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2Partydetail As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2saletype As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2Eplan As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2Mgtheirarchy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2Msrrate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2HeadQtrprodplan As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2mas As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2enttarent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2dataenttarmodi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datatardel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2enttar As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datainvent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datainvmodi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datainvedel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datainv As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datapartyshaent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datapartyshamodi As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datapartyshadel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnumgtpartycarry As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datapartysha As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2dataSampleallocate As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datalrentry As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datafooterparty As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2checklist As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datamsrgift As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2dataheadtarget As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datamgthierarchyshare As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnu2datapartyinventory As System.Windows.Forms.ToolStripMenuItem
End Class
