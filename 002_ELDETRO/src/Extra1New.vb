' Declares the controls and state fields of a Windows Forms window. The controls include command
' buttons, a checked list box, two radio buttons, a group box, a rich text box, and open, save,
' font, colour and print dialogs. A toolbar carries menus for sorting, export to Excel, Word, HTML
' and PDF, find and replace, and settings, and further menu items name ledger, payment, receipt,
' salesman and loan reports. The form implements IAnalyticsReportHost and keeps an
' AnalyticsReportHostController next to a toolbar item that has no event binding of its own.
' WithEvents fields can be wired to handlers through Handles clauses, while the plain Dim fields
' cannot.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Math
Imports Word = Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports AxMSHierarchicalFlexGridLib
Imports MSHierarchicalFlexGridLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Declared WithEvents so a Tick handler can attach with a Handles clause, and reassigning the
    ''' field moves that binding to the new timer.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents List1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Command7 As System.Windows.Forms.Button
    Friend WithEvents OptionButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptionButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' The five dialogs are Public and not WithEvents, so any code holding the form can show them,
    ''' but their events need AddHandler.
    ''' </summary>
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents _Label8_3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' LabelArray, from the VB6 compatibility library, lets a group of labels be addressed by index
    ''' and share event handlers.
    ''' </summary>
    Friend WithEvents Label8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents mnurptallsalesman1 As ToolStripMenuItem
    ''' <summary>
    ''' This field is declared with Dim, not WithEvents, so handlers for this menu item must be
    ''' attached with AddHandler, and the field is private to the class.
    ''' </summary>
    Dim Mymenujk As ToolStripMenuItem
    Friend WithEvents NonTransactedPartyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HeadWiseLedgerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HeadWisePaymentReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HeadWiseReceiptReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents pnlMenuArrangement As Panel
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents lblCallHelp As System.Windows.Forms.Label
    Friend WithEvents ToolBar As ToolStrip
    Friend WithEvents ToolStripSeparator48 As ToolStripSeparator
    Friend WithEvents ToolStripBtnClose As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator290 As ToolStripSeparator
    ''' <summary>
    ''' Although named as split buttons, the sort, export, search and setting entries are declared
    ''' as ToolStripMenuItem.
    ''' </summary>
    Friend WithEvents SplitBtnSort As ToolStripMenuItem
    Friend WithEvents AscendingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DescendingToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator300 As ToolStripSeparator
    Friend WithEvents ToolStripSplitBtnExport As ToolStripMenuItem
    Friend WithEvents ToExcelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToWordToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToHTMLToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToPDFToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator310 As ToolStripSeparator
    Friend WithEvents ToolStripSplitBtnSearch As ToolStripMenuItem
    Friend WithEvents FindToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator320 As ToolStripSeparator
    Friend WithEvents ToolStripSplitBtnSetting As ToolStripMenuItem
    Friend WithEvents MasterReportToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PartyWiseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuFav1 As ToolStripMenuItem
    Friend WithEvents LoanAllotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoanAllotmentRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateInterestRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClubInterestPrincipalRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoanClosedRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoanProfitReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DailySalesmanHQtrSaleCompanyHqtr As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' A Public Short, so its value stays within -32768 to 32767 and code outside the form can read
    ''' or set it.
    ''' </summary>
    Public intDragColumn As Short
    Dim NewWinFlag As Short

    ''' <summary>
    ''' Declared with Dim rather than WithEvents, so its Click must be bound with AddHandler,
    ''' because Handles clauses cannot refer to it.
    ''' </summary>
    Dim ToolStripBtnAnalytics As ToolStripMenuItem
    ''' <summary>
    ''' Nothing in these declarations creates this controller, so it holds Nothing until some code
    ''' assigns it.
    ''' </summary>
    Private _analyticsController As AnalyticsReportHostController

End Class
