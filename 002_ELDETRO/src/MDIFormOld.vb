' Declares the fields of a partial Windows Forms main window class: two Win32 entry points, common
' dialogs, a tool strip and menu items, timers, background workers and a counter. Fields marked
' WithEvents let methods on this class with Handles clauses bind to those objects' events. Friend
' fields are visible across the assembly, and Public ones to any code that holds a reference to
' the form.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports MANTRA.MFS100
Imports zxing
Imports ELDETRO.PMSCloudDrive
Imports System.IO.Compression

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class MDIFormOld
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Binds to the ANSI WinHelp export of user32, so the string arguments are marshalled as ANSI
    ''' text. The window handle is passed as a 32-bit Integer, and a nonzero Short result means
    ''' success.
    ''' </summary>
    Private Declare Function OSWinHelp Lib "user32" Alias "WinHelpA" (ByVal hwnd As Integer, ByVal HelpFile As String, ByVal wCommand As Short, ByRef dwData As String) As Short
    ''' <summary>
    ''' Binds to the ANSI FindWindow export, which returns the handle of a matching top-level window
    ''' as an Integer, or zero when none matches. Passing Nothing for either argument makes that
    ''' criterion match any value.
    ''' </summary>
    Private Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal szClass As String, ByVal szTitle As String) As Integer

    ''' <summary>
    ''' Container for non-visual components created with it. Disposing the container disposes
    ''' everything it holds.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As ToolTip
    ''' <summary>
    ''' The dialogs have no WithEvents, so their events can only be hooked with AddHandler. Their
    ''' results are read after ShowDialog returns.
    ''' </summary>
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents PicturePPT1 As Panel
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents Txtppt As TextBox
    Friend WithEvents Chkppt As CheckBox
    Friend WithEvents TxtFrmCtrl As TextBox
    Friend WithEvents tsbPrint As ToolStripButton
    Friend WithEvents mnuQuickSale As ToolStripMenuItem
    Friend WithEvents mnuutlrptanamanagement As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator10 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator13 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator14 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator15 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As ToolStripSeparator
    Friend WithEvents mnumasterprint As ToolStripMenuItem
    Friend WithEvents mnuutmultiprint As ToolStripMenuItem
    Friend WithEvents mnupurprintlabel As ToolStripMenuItem
    Friend WithEvents mnuprdprintlabel As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents mnuutlcustomformentry As ToolStripMenuItem
    Friend WithEvents mnuutlcustomformmaster As ToolStripMenuItem
    Friend WithEvents mnuutlcustomreport As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As ToolStripMenuItem
    Friend WithEvents pmslrentry As ToolStripMenuItem
    Friend WithEvents mnuutlrptanalrdispatch As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As ToolStripMenuItem
    Friend WithEvents mnuutlbankrecon As ToolStripMenuItem
    Friend WithEvents mnuutlbankint As ToolStripMenuItem
    Friend WithEvents mnuutlBankcopy As ToolStripMenuItem
    Friend WithEvents mnuutlBankChequeReceive As ToolStripMenuItem
    Friend WithEvents mnuutlChequeIssue As ToolStripMenuItem
    Friend WithEvents mnuPrivilageSettings As ToolStripMenuItem
    Friend WithEvents mnuPrivilageSummery As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly but blocks the window while it runs.
    ''' </summary>
    Friend WithEvents Timer8 As System.Windows.Forms.Timer
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and must not touch controls. ProgressChanged and
    ''' RunWorkerCompleted are raised through the synchronization context that was current when
    ''' RunWorkerAsync was called.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents mnuFrequent As ToolStripMenuItem
    Friend WithEvents mnuFre1 As ToolStripMenuItem
    Friend WithEvents BgwProductLoad As System.ComponentModel.BackgroundWorker
    Friend WithEvents InvoiceReArrange As ToolStripMenuItem
    Friend WithEvents MnuAutoBackupService As ToolStripMenuItem
    ''' <summary>
    ''' Like Timer8, this timer ticks on the UI thread, and only while it is enabled.
    ''' </summary>
    Friend WithEvents tmrApplicationControl As System.Windows.Forms.Timer
    Friend WithEvents BackgroundWorker4 As System.ComponentModel.BackgroundWorker
    Friend WithEvents PropertyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PropertyMasterToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PropertyBillingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnusmssetting As ToolStripMenuItem
    Friend WithEvents xmlExport As ToolStripMenuItem
    Friend WithEvents MnuMailSetting As ToolStripMenuItem
    Friend WithEvents tsmMultiUtility As ToolStripMenuItem
    Friend WithEvents RefByToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RefByToolStripMenuItem1 As ToolStripMenuItem
    ''' <summary>
    ''' Private and without WithEvents, so any Click handling for this menu must be attached with
    ''' AddHandler.
    ''' </summary>
    Private _backupCenterMenu As ToolStripMenuItem

    ''' <summary>
    ''' Integer field that holds zero until it is assigned.
    ''' </summary>
    Private TotalFileIn As Integer

End Class
