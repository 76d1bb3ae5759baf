' Declares the fields behind a Windows Forms form: buttons, a combo box, two radio buttons, a rich
' text box, labels and a VB6-compatibility label array, a timer, a menu strip with many menu items
' and separators, a panel with a picture box, and standard open, save, font, color and print
' dialogs. With Option Strict Off, late binding and implicit narrowing conversions compile
' anywhere in this partial class. The two plain Short fields at the end hold form state rather
' than controls.
Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class pmsdisplayRNew
	Inherits System.Windows.Forms.Form
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents lets methods with a Handles clause receive this timer's Tick events, and
	''' assigning a new Timer to the field moves those handlers onto the new instance.
	''' </summary>
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents Command3 As System.Windows.Forms.Button
	Friend WithEvents Combo3 As System.Windows.Forms.ComboBox
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents Command7 As System.Windows.Forms.Button
	Friend WithEvents OptionButton2 As System.Windows.Forms.RadioButton
	Friend WithEvents OptionButton1 As System.Windows.Forms.RadioButton
	Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
	''' <summary>
	''' Each dialog is a separate .NET type, so open, save, font, color and print need five distinct
	''' fields.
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
	''' The LabelArray from the VB6 compatibility library groups several Label controls under one
	''' indexed name, so their events arrive with an index.
	''' </summary>
	Friend WithEvents Label8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Friend WithEvents mnurptsalesstockstatdetail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnulist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenuUnfreeze As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PopupMenuChangeDate As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The MenuStrip holds the top-level ToolStripMenuItem entries; the separators split its
    ''' drop-down lists into groups.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDDButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents btnOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Declared without WithEvents, so no Handles clause can bind to this item's events; any
    ''' handler must be attached with AddHandler.
    ''' </summary>
    Private Mymenujk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OtherReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FinalStatementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CompanyWiseBillWiseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PurchaseAndSaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem8 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MonthlyExpenseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DateWiseBillWiseExpenseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlMenuArrangement As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCallHelp As System.Windows.Forms.Label
    Friend WithEvents MonthlySummaryToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegularCustomerConjuctionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ListOfRegularCustomerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RegularCustomerMissingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	''' <summary>
	''' Short is 16-bit, so this column value must stay between -32768 and 32767.
	''' </summary>
	Public intDragColumn As Short
    ''' <summary>
    ''' Dim at class level makes this field Private to the form.
    ''' </summary>
    Dim NewWinFlag As Short
End Class
