' Declares the window's controls and private state for a Windows Forms form marked as
' designer-managed: a status strip, a three-page tab control, three DataGridViews with their
' column objects, parallel sets of statistic labels, alert panels and menu items, many group boxes
' and text boxes, a timer and a tooltip. Every control field is WithEvents, so event handlers
' anywhere in the class attach through Handles clauses on these fields. Several widgets come in
' twins or triplets (suffixes 1, 3, C, and menu items ending in 1 or 2), because a control or menu
' item can sit under only one parent at a time. The last fields hold form-level flags, drag
' points, a file path and an e-mail message buffer.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text
Imports System.Threading
Imports pms_rm

Imports IWshRuntimeLibrary
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class JK_FrmCloudBackupAndRestore
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Non-visual components such as ToolTip1 and Timer1 are not in the form's Controls collection,
    ''' so a container like this is what owns them and disposes them along with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents turns each field into a property that moves Handles subscriptions to whatever
    ''' instance is assigned, so replacing a control at run time keeps its handlers. Setting the
    ''' field to Nothing drops them.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' One ToolTip serves every control on the form; each control's tip text is stored on this
    ''' component, not on the control.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents lblRegNo As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Its status labels alternate between caption labels (ToolStripStatusLabel, 1, 4, 5, 6) and
    ''' value labels (tssRegNo, tspInterNet, tssUser, tspDatabase) whose Text is meant to be updated
    ''' at run time.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssRegNo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspInterNet As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tssUser As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspDatabase As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PanHome As System.Windows.Forms.Panel

    ''' <summary>
    ''' The pages appear in the order they are added to TabPages, not in the order of their numeric
    ''' suffixes, so TabPage2 being declared first says nothing about its position.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cbSelect As System.Windows.Forms.CheckBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like the Space and Total labels around it, this is a value label paired with a numbered
    ''' caption label. The unsuffixed set, the set ending in 3 and the set ending in 1 each need
    ''' their own instances, because a Label can have only one parent.
    ''' </summary>
    Friend WithEvents lblUploadingSize As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceFree As System.Windows.Forms.Label
    Friend WithEvents lblSpaceUsed As System.Windows.Forms.Label
    Friend WithEvents lblSpaceAlloted As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents lblTotalFailed As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblTotalUploaded As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTotalIgnored As System.Windows.Forms.Label
    Friend WithEvents lblTotalFiles As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAccept As System.Windows.Forms.Button
    Friend WithEvents pnlAlert As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents dg As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents dg1 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    ''' <summary>
    ''' This set ending in 1 has only the space and uploading-size values; it has no total, ignored,
    ''' uploaded or failed count labels, so code filling all sets must not expect those here.
    ''' </summary>
    Friend WithEvents lblUploadingSize1 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceFree1 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceUsed1 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceAlloted1 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TxtLicenseNo As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Panel8 As System.Windows.Forms.Panel
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    ''' <summary>
    ''' The set ending in 3 repeats the full group of the unsuffixed set, both space values and file
    ''' counts. Any change to how one set is filled has to be mirrored in the other.
    ''' </summary>
    Friend WithEvents lblUploadingSize3 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceFree3 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceUsed3 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceAlloted3 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents lblTotalFailed3 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents lblTotalUploaded3 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents lblTotalIgnored3 As System.Windows.Forms.Label
    Friend WithEvents lblTotalFiles3 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents btnClean As System.Windows.Forms.Button
    Friend WithEvents dg2 As System.Windows.Forms.DataGridView
    ''' <summary>
    ''' A ToolStripMenuItem belongs to one owner strip at a time, so each strip that shows home,
    ''' password and renewal commands needs its own items. A handler must list every copy it should
    ''' serve in its Handles clause.
    ''' </summary>
    Friend WithEvents MenuStrip2 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuHomeMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSettingsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRenewalMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Mirrors pnlAlert with its own picture box and labels ending in C. Text set on Label6 to
    ''' Label9 does not reach Label6C to Label9C; each set has to be written separately.
    ''' </summary>
    Friend WithEvents pnlAlertC As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label6C As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label7C As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label8C As System.Windows.Forms.Label
    Friend WithEvents Label9C As System.Windows.Forms.Label
    Friend WithEvents Panellic As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxotpverification As System.Windows.Forms.GroupBox
    Friend WithEvents txtvalidemail As System.Windows.Forms.TextBox
    Friend WithEvents txtvalidmobileno As System.Windows.Forms.TextBox
    Friend WithEvents emailsentotp As System.Windows.Forms.Label
    Friend WithEvents mnosentotp As System.Windows.Forms.Label
    ''' <summary>
    ''' First duplicate menu set, ending in 1; its items parallel the set ending in 2 under
    ''' MenuStrip5 and the mnu items declared further down.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents homeToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePasswordToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemovePasswordProtectionToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplyPasswordProtectionToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenewalToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GbapplyPwdProtection As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents btnaccept_apwdp As System.Windows.Forms.Button
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label89 As System.Windows.Forms.Label
    ''' <summary>
    ''' Owns the second duplicate menu set, whose items end in 2.
    ''' </summary>
    Friend WithEvents MenuStrip5 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem21 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents homeToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem23 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChangePasswordToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemovePasswordProtectionToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ApplyPasswordProtectionToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenewalToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents GbActivateCdrive As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btnPayNow As System.Windows.Forms.Button
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents btnTrial As System.Windows.Forms.Button
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents GbLicenseExpired As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txtErrLicno As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    ''' <summary>
    ''' Fully qualified, so it cannot be confused with System.Threading.Timer, which the Imports at
    ''' the top bring into scope. A Forms timer raises Tick on the UI thread through the message
    ''' loop, so handlers may touch controls directly, but long work in Tick freezes the window.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Third copy of the password commands, besides the sets ending in 1 and 2; enabling or hiding
    ''' one copy leaves the others unchanged.
    ''' </summary>
    Friend WithEvents mnuChangePassword As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRemovePasswordProtection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuApplyPasswordProtection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GBRenewal As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents btnRenewalPay As System.Windows.Forms.Button
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip6 As System.Windows.Forms.MenuStrip
    Friend WithEvents HomeMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GBfreeTrialFor As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip7 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Plain Buttons; they close or minimize nothing by themselves, and any such effect comes only
    ''' from their Click handlers.
    ''' </summary>
    Friend WithEvents btnclose As System.Windows.Forms.Button
    Friend WithEvents btnmin As System.Windows.Forms.Button
    Friend WithEvents GbnoInternet As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlmore As System.Windows.Forms.Panel
    Friend WithEvents txtmore As System.Windows.Forms.TextBox
    Friend WithEvents Txtpno1 As System.Windows.Forms.TextBox
    Friend WithEvents txtamt As System.Windows.Forms.TextBox
    Friend WithEvents TxtCupCode As System.Windows.Forms.TextBox
    Friend WithEvents GboxTrial As System.Windows.Forms.GroupBox
    Friend WithEvents GboxPay As System.Windows.Forms.GroupBox
    Friend WithEvents Panelmore As System.Windows.Forms.Panel
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A LinkLabel, not a Button: besides Click it raises LinkClicked only when the link text area
    ''' is clicked, so handlers must be bound to the event the rest of the code expects.
    ''' </summary>
    Friend WithEvents btnForgotpwd As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents Panel12 As System.Windows.Forms.Panel
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    ''' <summary>
    ''' Three column sets follow: this one, Column1 to Column13, and the set starting with
    ''' DataGridViewCheckBoxColumn2. Each holds one check box column and one image column among text
    ''' columns. A column belongs to one grid only, and its on-screen order comes from the order it
    ''' is added, not from its name.
    ''' </summary>
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewImageColumn1 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Second set: check box Column1, text Column2 to Column4, image Column6, then text Column5, 7,
    ''' 12 and 13. Column5 is declared after Column6, so suffix order is not column order.
    ''' </summary>
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column13 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Third set, shaped like the first but with one more text column (Column9 and Column11 besides
    ''' the numbered text columns). Code reading cells by index must match the set of the grid it
    ''' reads.
    ''' </summary>
    Friend WithEvents DataGridViewCheckBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewImageColumn2 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Starts False, while the page and control fields below start as Nothing. Code reading the
    ''' page or control should check for Nothing until they have been assigned.
    ''' </summary>
    Private _localSyncTabInstalled As Boolean
    Private _localSyncTabPage As TabPage
    Private _localSyncControl As LocalSyncBackupControl
    ''' <summary>
    ''' ReadOnly, so it can be assigned only in its declaration or in a constructor of this class.
    ''' After construction, the same probe instance stays for the form's lifetime.
    ''' </summary>
    Private ReadOnly _brilelioInternetProbe As BrilelioInternetProbe

    Dim bit As Integer

    Dim p1 As Point

    Dim p2 As Point
    ''' <summary>
    ''' Class-level Dim declares a Private field, like the fields above. This one starts False until
    ''' code sets it.
    ''' </summary>
    Dim PmsDataUpLoaded As Boolean
    ''' <summary>
    ''' Starts as Nothing, not an empty string, so tests should use String.IsNullOrEmpty rather than
    ''' compare to "".
    ''' </summary>
    Dim fileCS As String
    ''' <summary>
    ''' Matches the Win32 window class style bit of the same name, which asks the system to draw a
    ''' drop shadow when the bit is set in a window's class style.
    ''' </summary>
    Private Const CS_DROPSHADOW = &H20000
    ''' <summary>
    ''' Public, but never created here, so it is Nothing until assigned; Append on it before a
    ''' StringBuilder is assigned throws NullReferenceException.
    ''' </summary>
    Public emailmsg As StringBuilder
End Class
