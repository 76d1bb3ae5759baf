' Declares the state of a Windows Forms form: its designer controls, named constants, per-instance
' working fields and Win32 imports. Option Strict Off allows implicit narrowing conversions and
' late binding for the whole file. Controls declared WithEvents can be wired to handlers through
' Handles clauses, while the timers and buttons declared without WithEvents can only take handlers
' through AddHandler. Forms timers tick on the UI thread, but BackgroundWorker DoWork handlers,
' plain Thread objects and the System.Threading.Timer run on other threads, so the ReadOnly sync
' object is there to guard state shared between them. The pipe imports follow the Win32 order of
' wait for a pipe instance, open it, write and close, and the window imports find, test and
' restore a window.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports pmsCommonNet4
Imports System.Windows.Forms
Imports PmsGuidSourceNet4v2
Imports System.Data
Imports System.Data.OleDb
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Collections.Generic
Imports PmsEssacNet4v2
Imports System.ComponentModel
Imports System.Windows
Imports System.Management
Imports System.ServiceProcess
Imports pmsMarqueeNet4v2
Imports MANTRA.MFS100
Imports zxing
Imports zxing.Common
Imports zxing.QrCode
Imports zxing.Client.Result
Imports System.Runtime.InteropServices
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Public, while the controls are Friend, but Form3 is itself a Friend class, so both kinds can
    ''' be reached only by code in the same assembly.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Each WithEvents field binds its Handles clauses to whatever control it currently holds, so
    ''' assigning a new control moves those handlers to the new instance and detaches them from the
    ''' old one.
    ''' </summary>
    Friend WithEvents _txtDiscCommon_0 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_1 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_2 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_3 As System.Windows.Forms.TextBox
    Friend WithEvents _LabelShow_40 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_41 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_42 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_43 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_44 As System.Windows.Forms.Label
    ''' <summary>
    ''' A GroupBox is a container: the controls placed in it move with it and show as disabled
    ''' whenever it is disabled.
    ''' </summary>
    Friend WithEvents _Frame1_2 As System.Windows.Forms.GroupBox
    Friend WithEvents _txtDiscCommon_6 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_5 As System.Windows.Forms.TextBox
    Friend WithEvents _LabelShow_48 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_47 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_46 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_45 As System.Windows.Forms.Label
    Friend WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Friend WithEvents _Command22_2 As System.Windows.Forms.Button
    Friend WithEvents _Command22_1 As System.Windows.Forms.Button
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents _txtDiscCommon_16 As System.Windows.Forms.TextBox
    Friend WithEvents cbShift As System.Windows.Forms.CheckBox
    Friend WithEvents _Command22_0 As System.Windows.Forms.Button
    Friend WithEvents BtnSearchText2 As System.Windows.Forms.Button
    Friend WithEvents _txtCommon_5 As System.Windows.Forms.TextBox
    Friend WithEvents _LabelShow_36 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_35 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_34 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_33 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_32 As System.Windows.Forms.Label
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents _txtCommon_6 As System.Windows.Forms.TextBox
    Friend WithEvents _txtCommon_3 As System.Windows.Forms.TextBox
    Friend WithEvents _txtCommon_2 As System.Windows.Forms.TextBox
    Friend WithEvents _txtCommon_1 As System.Windows.Forms.TextBox
    Friend WithEvents _txtCommon_0 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ActiveX host wrapper; the MSComm COM control must be registered on the machine, or creating
    ''' this control throws.
    ''' </summary>
    Friend WithEvents MSComm1 As AxMSCommLib.AxMSComm
    Friend WithEvents txtRefundAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Shape2 As System.Windows.Forms.Label
    'UPGRADE_TODO: Control Form3.Picture1 was upgraded to System.Windows.Forms.Panel which has a different behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
    Friend WithEvents Check3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents _Label73_0 As System.Windows.Forms.Label
    Friend WithEvents _Label73_1 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents _Label72_0 As System.Windows.Forms.Label
    Friend WithEvents _Label72_1 As System.Windows.Forms.Label
    Friend WithEvents _lblTotCases_1 As System.Windows.Forms.Label
    'UPGRADE_TODO: Control Form3.Frame2 was upgraded to System.Windows.Forms.Panel which has a different behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
    ''' <summary>
    ''' Windows Forms timers tick on the UI thread. A Tick handler can use controls directly, but
    ''' ticks are not raised while that thread is busy.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    'UPGRADE_TODO: Control Form3.ListBox1 was upgraded to System.Windows.Forms.PictureBox which has a different behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tsmCustInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CntxMenuParameter As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' A NotifyIcon appears in the tray only once Visible is True and an Icon has been set.
    ''' </summary>
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents pnlLoading As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and must not touch controls; ProgressChanged and
    ''' RunWorkerCompleted return to the UI thread when RunWorkerAsync was called from it. Calling
    ''' RunWorkerAsync again while IsBusy is True throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents bgwProduct As System.ComponentModel.BackgroundWorker
    Friend WithEvents BGPartyChangeWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtQuotNoDe As System.Windows.Forms.TextBox
    Friend WithEvents pnlFeaturesInfo As System.Windows.Forms.Panel
    Friend WithEvents dgInfo As System.Windows.Forms.DataGridView
    Friend WithEvents Label10 As System.Windows.Forms.Label
    ''' <summary>
    ''' Forms timers tick only while Enabled, and a long Tick handler delays the next tick instead
    ''' of overlapping it, unless the handler pumps messages.
    ''' </summary>
    Friend WithEvents tmrMFP As System.Windows.Forms.Timer
    Friend WithEvents bgwMFP As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents lblMfpCommunityUpload As System.Windows.Forms.Label
    Friend WithEvents lblMfpWhatsapp As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents topInvMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Link columns draw their cell values as links; clicks on them arrive through the grid's
    ''' CellContentClick event, not through an event on the column.
    ''' </summary>
    Friend WithEvents Column8 As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents Column9 As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents Column10 As System.Windows.Forms.DataGridViewLinkColumn
    Friend WithEvents tmfQtyF2 As System.Windows.Forms.Timer
    Friend WithEvents lblLogo As System.Windows.Forms.Label
    Friend WithEvents btn_biometric As System.Windows.Forms.Button
    Friend WithEvents NotifyIconCommon As System.Windows.Forms.NotifyIcon
    Friend WithEvents ParametersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DoNotClearSalesmanNameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DoNotResetInvoiceDateAfterAcceptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents txtProdPos As System.Windows.Forms.TextBox
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblExpPrint As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnalTaxClassification As System.Windows.Forms.Panel
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn13 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnViewCurrencyBox As System.Windows.Forms.Button

    ''' <summary>
    ''' Both values are fixed text; the file name has no folder, so any use of it as a path resolves
    ''' against the process's current directory, which need not be the executable's folder.
    ''' </summary>
    Private Const SaleAllowExemptedProdForRegisterPartyPara As String = "ALLOWEXEMPTEDPRODFORREGISTERPARTY"
    Private Const SaleAllowExemptedProdDecisionFile As String = "SaleExemptedProductDecision.txt"
    Private Const MfpCommunityProductionBaseUrl As String = "https://community.example"
    ''' <summary>
    ''' 15000 ms is 15 seconds; TimeSpan.FromMilliseconds converts it where a TimeSpan is required.
    ''' </summary>
    Private Const MfpCommunityRequestTimeoutMs As Integer = 15000

    ''' <summary>
    ''' Fields declared with Dim at class level are Private, the same as those marked Private, and
    ''' each form instance holds its own copy.
    ''' </summary>
    Dim sTime As String
    Dim less As Double
    Dim L As Integer
    ''' <summary>
    ''' Short is 16-bit, range -32768 to 32767; storing a larger value throws OverflowException
    ''' under VB's default overflow checking.
    ''' </summary>
    Dim q1 As Short
    Dim q As Short
    Dim qw As Boolean
    Dim lval As Short
    Dim prodPos As Short
    Dim EditGrid As Boolean
    ''' <summary>
    ''' The single As clause applies to every name in the list, so TFlag and TFRate are both
    ''' Boolean.
    ''' </summary>
    Dim TFlag, TFRate As Boolean
    Dim Sale_Prdform As Form
    ''' <summary>
    ''' Stays Nothing until a Recordset is assigned, so any member call before that throws
    ''' NullReferenceException.
    ''' </summary>
    Dim Sale_Prod As ADODB.Recordset
    Dim CheckPrBth As Short
    ''' <summary>
    ''' Booleans start as False, so this reads False until it is set.
    ''' </summary>
    Private saleFormInitializationComplete As Boolean
    Private saleExemptedProductDecision As String
    Private saleLoyaltyPendingMode As Integer
    Private saleLoyaltyPendingInvoice As String
    Private saleLoyaltyPendingConnection As String
    Private saleLoyaltyPendingMainConnection As String
    Private saleLoyaltyPendingPartyCode As Integer
    ''' <summary>
    ''' An unassigned Date holds Date.MinValue rather than a null; in VB, comparing it with Nothing
    ''' also tests against that minimum value.
    ''' </summary>
    Private saleLoyaltyPendingInvoiceDate As Date

    Dim P_PrdCount As Integer
    Dim P_ProdForm As SK_FrmProdSelectionUnv
    Dim TempCtrl As Control
    Dim PartyChBox As Boolean
    ''' <summary>
    ''' As on the Boolean line above, one As clause covers both names, so Itempos and Prodmodi_List
    ''' are both Short.
    ''' </summary>
    Dim Itempos, Prodmodi_List As Short
    Dim Sk_FrmFooter As SK_FrmFooterdetail
    Private pmsFrmDistributionObjectControls As pmsFrmDistributionObj
    'Variable to Show other info
    Dim pmsFrmOtherInfo As JK_FrmSaleOtherInfo
    Public asFirstDisForSale As Double
    ''' <summary>
    ''' Short rather than Boolean: with Option Strict Off, storing True here gives -1 and False
    ''' gives 0, so a test against 1 never matches True.
    ''' </summary>
    Dim isProductFromMaster As Short
    Dim MasCtrlName As String
    Dim PopupMenuFrm1 As PopupMenuFrm1
    Public frmMultiUnit As pmsFrmMultiUnit
    '''''code used to send sms when product saved and confirmed in invoice
    Private smsInvNo As String
    Private SmsProductName As String
    Private SmsProductTotalQTY As String
    Private SmsRemarks As String
    Private SmsProductNameQty As String
    Private SmsProductNameQtyFree As String
    Private SmsProductQtyFreeRpl As String
    Private smsInvDate As String
    Private smsInvTime As String
    Private smsCashCredit As String
    Private smsPartyName As String
    ''' <summary>
    ''' Integer, so it reads 0 until a party code is stored.
    ''' </summary>
    Private smsPartyCode As Integer
    ''' <summary>
    ''' Short, so a count above 32767 overflows.
    ''' </summary>
    Private smsNOItem As Short
    ''' <summary>
    ''' Double holds binary fractions, so 0.1 + 0.2 = 0.3 tests False; amounts need rounding before
    ''' an equality check.
    ''' </summary>
    Private smsGross As Double
    Private smsAmount As Double
    Private smsTaxAmt As Double
    Private smsDiscAmount As Double
    Private smsInvoiceType As String
    Private smsPaidAmt As Double
    Private smsBalanceAmt As Double
    Private smsPPhone1 As String
    Private smsPPhone2 As String
    Private smsPPhone3 As String
    Private smsPAdd1 As String
    Private smsPAdd2 As String
    Private smsPAdd3 As String
    Private smsPCity As String
    Private smsPState As String
    Private smsPBSTNo As String
    Private smsPCSTNo As String
    Private smsPContactPerson As String
    Private smsPFax As String
    Private smsPEmail As String
    Private smsPDLNo As String
    Private smsPPinCode As String
    Private smsEntryName As String
    Private smsLrNo As String
    Private smsLrDate As String
    Private smsTrans As String
    Private smsCases As Double
    Private smsPartyCurBal As String
    Private smsSaddress As String
    Private asCheckSchemeOnLostFocus As Boolean
    Private asPartyVatNo As String

    ''' <summary>
    ''' Field initializers run in the constructor, so this object exists once per form instance
    ''' before any handler can run.
    ''' </summary>
    Private asLastInvGross As New pmsCommonNet4.clsSmallUtilities
    Private asDoNotClearScheme As Boolean
    Private asDPackStatus As Short
    Private asPaidAmtFromF3 As Double
    Private CustInfoObject As pmsPartyProductInformation
    Private isFormClosing As Boolean

    Private autoQtyF2RequestVersion As Integer
    Private autoQtyF2RequestRunning As Boolean
    ''' <summary>
    ''' These codes are Long (64-bit), as are the hot-info codes below, while the rate-detail and
    ''' loyalty codes are Integer; comparing a Long with an Integer widens the Integer, but storing
    ''' a Long above 2,147,483,647 in an Integer throws OverflowException.
    ''' </summary>
    Private autoQtyF2PartyCode As Long
    Private autoQtyF2ProductCode As Long
    Private autoQtyF2MultiDiscountLevel As Integer
    Private autoQtyF2Criteria As Integer
    ''' <summary>
    ''' 500 ms is half a second.
    ''' </summary>
    Private Const AutoQtyF2DelayMs As Integer = 500

    ''' <summary>
    ''' Declared without WithEvents, so its Tick handler has to be attached with AddHandler and
    ''' detached with RemoveHandler.
    ''' </summary>
    Private autoRateDetailTimer As System.Windows.Forms.Timer
    Private autoRateDetailRequestVersion As Integer
    Private autoRateDetailPartyCode As Integer
    Private autoRateDetailProductCode As Integer
    Private Const AutoRateDetailDelayMs As Integer = 500

    Private hotInfoDelayTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' A label created in code shows only after it is added to a Controls collection.
    ''' </summary>
    Private hotInfoPlaceholder As System.Windows.Forms.Label
    Private hotInfoRequestVersion As Integer
    Private hotInfoLoadInProgress As Boolean
    Private hotInfoLoaded As Boolean
    Private hotInfoPartyCode As Long
    Private hotInfoProductCode As Long
    Private hotInfoBatchNo As String
    ''' <summary>
    ''' 600 ms, 100 ms longer than the two 500 ms delays above.
    ''' </summary>
    Private Const HotInfoAutoDelayMs As Integer = 600

    Const WN_Close As Integer = 16

    ''' <summary>
    ''' &amp;H8385 is 33669, that is &amp;H8000 + 901; Windows reserves &amp;H8000 through
    ''' &amp;HBFFF for messages private to an application, so this value cannot clash with a system
    ''' message.
    ''' </summary>
    Const WmPmsFloatingQuickAction As Integer = &H8385
    ''' <summary>
    ''' The six action codes are 1 through 6 and all distinct; 0 matches none of them.
    ''' </summary>
    Const FlotingQuickActionPaymentEntry As Integer = 1
    Const FlotingQuickActionOutstanding As Integer = 2
    Const FlotingQuickActionLedger As Integer = 3
    Const FlotingQuickActionPrintStatement As Integer = 4
    Const FlotingQuickActionNewSale As Integer = 5
    Const FlotingQuickActionWhatsApp As Integer = 6

    Dim actControlLT As Control
    Dim mfpAddProductPending As Boolean
    Dim mfpAddProductCode As Integer

    Dim topInvoiceActionBusy As Boolean
    Dim hasPartySetting As Boolean
    Dim biometricClass As JK_BiometricClass

    Dim JK_ProdForm As KbFrmCommonDataGrid
    Dim JK_PartyForm As New KbFrmCommonDataGrid
    Dim JK_FrmSelectionF2 As New KbFrmCommonDataGrid
    Dim prdLostFocus As Boolean
    Public pmsFrmTaxDetail_SALE As pmsFrmTaxDetails

    ''' <summary>
    ''' Neither button is WithEvents, so Click handlers can only be attached with AddHandler.
    ''' </summary>
    Private btnFlotingReport As Button
    Private btnSalePaymentSettings As Button
    Private flotingReportAutoMenuItem As ToolStripMenuItem
    Private flotingReportAutoEnabled As Boolean
    Private flotingReportAutoSyncing As Boolean
    Private flotingReportOpenedByButton As Boolean
    Private flotingReportButtonBusy As Boolean
    Private flotingReportButtonBusyStatus As String
    Private flotingReportButtonActionSeq As Integer
    Private flotingReportOpenStateMonitorTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' 2500 ms is 2.5 seconds; the delays below are 1 s, 3 s, 0.5 s and 0.7 s.
    ''' </summary>
    Private Const FlotingReportButtonTransitionMs As Integer = 2500
    Private Const FlotingReportDispatchDebounceMs As Integer = 1000
    Private Const FlotingReportButtonBusyMs As Integer = 3000
    Private Const FlotingReportButtonRetryBusyMs As Integer = 500
    Private Const FlotingReportOpenStateMonitorMs As Integer = 700
    ''' <summary>
    ''' 9 is the ShowWindow command SW_RESTORE, which brings a minimized window back to its previous
    ''' size and position.
    ''' </summary>
    Private Const FlotingReportRestoreWindowCommand As Integer = &H9
    ''' <summary>
    ''' ReadOnly fields can be assigned only in their declaration or in a constructor; after that
    ''' the reference stays fixed, which is what a lock object needs.
    ''' </summary>
    Private ReadOnly flotingReportDispatchSync As Object
    ''' <summary>
    ''' Dictionary and List are not safe for concurrent writes, so any access shared by the
    ''' thread-pool timer and the UI thread needs the same lock.
    ''' </summary>
    Private ReadOnly flotingReportPendingEvents As Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Unlike the Forms timers, its callback runs on a thread-pool thread, so it cannot touch
    ''' controls directly, and a callback can start while an earlier one is still running.
    ''' </summary>
    Private flotingReportDispatchTimer As System.Threading.Timer
    Private flotingReportDispatchBusy As Boolean
    ''' <summary>
    ''' &amp;H40000000 is GENERIC_WRITE, which asks for write-only access to the pipe.
    ''' </summary>
    Private Const FlotingReportGenericWrite As UInteger = &H40000000UI
    ''' <summary>
    ''' 3 is OPEN_EXISTING: CreateFileW fails when no such pipe is listening instead of creating
    ''' anything.
    ''' </summary>
    Private Const FlotingReportOpenExisting As UInteger = &H3UI
    ''' <summary>
    ''' The Win32 pipe calls take a full local name of the form \\.\pipe\ followed by the pipe name.
    ''' </summary>
    Private Const FlotingReportPipePrefix As String = "PmsFlotingReportSystem.CommandPipe"
    Private flotingReportPipeScope As String

    ''' <summary>
    ''' Searches the children of parentHandle that come after childAfter; a Nothing class or title
    ''' matches any window, and IntPtr.Zero is returned when none matches.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="FindWindowExW", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function FindFlotingReportChildWindow(ByVal parentHandle As IntPtr, ByVal childAfter As IntPtr, ByVal className As String, ByVal windowTitle As String) As IntPtr
    End Function

    ''' <summary>
    ''' Returns True when the window is minimized.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function IsIconic(ByVal windowHandle As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Posts the show command to the window's thread and returns without waiting, so a window owned
    ''' by a hung process does not block this thread.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function ShowWindowAsync(ByVal windowHandle As IntPtr, ByVal showCommand As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Returns False on timeout or when no pipe of that name exists; a timeout of 0 means the
    ''' server's default wait, and with SetLastError the reason is read through
    ''' Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImport("kernel32.dll", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function WaitNamedPipeW(ByVal pipeName As String, ByVal timeoutMilliseconds As UInteger) As Boolean
    End Function

    ''' <summary>
    ''' On failure, CreateFileW returns INVALID_HANDLE_VALUE, which is IntPtr(-1), not IntPtr.Zero.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="CreateFileW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function OpenFlotingReportPipe(ByVal fileName As String, ByVal desiredAccess As UInteger, ByVal shareMode As UInteger, ByVal securityAttributes As IntPtr, ByVal creationDisposition As UInteger, ByVal flagsAndAttributes As UInteger, ByVal templateFile As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Passing IntPtr.Zero as overlapped makes the write synchronous; bytesWritten reports how many
    ''' bytes went through.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="WriteFile", SetLastError:=True)>
    Private Shared Function WriteFlotingReportPipe(ByVal fileHandle As IntPtr, ByVal buffer As Byte(), ByVal bytesToWrite As UInteger, ByRef bytesWritten As UInteger, ByVal overlapped As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Each handle returned by the open call needs exactly one close; closing a handle twice is
    ''' invalid.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)>
    Private Shared Function CloseFlotingReportPipe(ByVal fileHandle As IntPtr) As Boolean
    End Function
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    Public dtMUnitSale As DataTable
    Public frmSaleF5 As PmsfrmSaleReturn
    ''' <summary>
    ''' Created once per form instance by its field initializer.
    ''' </summary>
    Dim objQtyF2 As New PmsClsPrevDetailF2F3
    ''' <summary>
    ''' Thread fields stay Nothing until a thread is created; code on these threads must reach
    ''' controls through Invoke or BeginInvoke.
    ''' </summary>
    Dim MFPThread As System.Threading.Thread
    Dim partLoadThr As System.Threading.Thread

    Dim partyNewDetect As System.Threading.Thread
    Public dtpara2 As DataTable

    Public partyState As String
    Public productFilterCriteria As String
    Dim frmBatch As asFrmBatchList_net
    ''' <summary>
    ''' Integer, so it reads 0 until it is set.
    ''' </summary>
    Public useMultiUnit As Integer
    Public TcsAcPcode As Integer '' used in TCS FE
    Dim billSeriesGodown As String
    Dim IsExAdjBoxOpen As Boolean
    Dim PrevP_S As String

    ''' <summary>
    ''' Created with the form and ReadOnly, so the same timer serves for the form's whole life; it
    ''' stays stopped until Start or Enabled, and its Interval defaults to 100 ms.
    ''' </summary>
    Private ReadOnly salePartySearchFocusTimer As New System.Windows.Forms.Timer
    Private salePartySearchFocusAfterDateEnter As Boolean

End Class
