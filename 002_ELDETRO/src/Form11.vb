' Declares the controls and fields of a Windows Forms window as one part of the partial class
' Form11, which inherits Form. The members include buttons, a combo box, two radio buttons, a
' panel, a rich text box, labels, a timer, a tooltip, the standard open, save, font, color and
' print dialogs, and a set of menu items. Fields marked WithEvents let handler methods in other
' parts of the class attach to their events through Handles clauses. Option Strict Off permits
' late binding and implicit narrowing conversions in this file.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports System.Net.Http

Imports System.Web

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' Because the field is WithEvents, assigning a different Timer to it moves any Handles-bound
	''' Tick handler to the new instance; a Windows Forms timer raises Tick on the UI thread, so its
	''' handler can touch controls directly.
	''' </summary>
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents Command3 As System.Windows.Forms.Button
	Friend WithEvents Combo3 As System.Windows.Forms.ComboBox
	Friend WithEvents Command2 As System.Windows.Forms.Button
	Friend WithEvents Command7 As System.Windows.Forms.Button
	Friend WithEvents OptionButton2 As System.Windows.Forms.RadioButton
	Friend WithEvents OptionButton1 As System.Windows.Forms.RadioButton
	Friend WithEvents Frame2 As System.Windows.Forms.Panel
	Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
	''' <summary>
	''' These dialog fields are Public, so code outside the form can show them through a Form11
	''' instance and read the chosen file, font or color afterwards.
	''' </summary>
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
	Public CommonDialog1Font As System.Windows.Forms.FontDialog
	Public CommonDialog1Color As System.Windows.Forms.ColorDialog
	Public CommonDialog1Print As System.Windows.Forms.PrintDialog
	Friend WithEvents Command1 As System.Windows.Forms.Button
	Friend WithEvents _Label8_3 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	''' <summary>
	''' A VB6-compatibility LabelArray groups Label controls under integer indexes, so one handler
	''' can serve every member and tell them apart by index.
	''' </summary>
	Friend WithEvents Label8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	''' <summary>
	''' Each menu item raises Click when chosen; as a WithEvents field it can be bound to its own
	''' handler.
	''' </summary>
	Friend WithEvents mnurptdailysalecomp As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptdailyparty As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptdailycompanywise As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptsalebill As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptsaleproduct As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuanalysisprofitinvoicehead As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuanalysisprofitcommission As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuanalysisprofitorderinrpt As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuanalysisprofitorderinrptpartysummarygenorder As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuhqtrsalesper As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuanalysisprofitorderinrptordcompany As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptsaleall As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptsalepartybill As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptsalepartyproduct As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptsalepartyproductbillvspayment As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptsalepartygroup As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptsaleparty As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptheadbill As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptheadproduct As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptheadproductcompanywisesummary As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnurptheadproductcompanywisedetail As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents StockReportDetailBatchwiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents FinalSettlementReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents DailyProductReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ChallanWithoutSaleOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents QuotationWithoutSaleOrderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SaleWithoutOrderAndQuotationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents QuotationRegisterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents PurchaseAndSaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuRefreshTaxAcTable As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Short is a 16-bit signed value, so it holds -32768 to 32767; being Public, any code holding
    ''' a Form11 reference can read or change it.
    ''' </summary>
    Public intDragColumn As Short
    ''' <summary>
    ''' Dim at class level makes this field Private to Form11, and it starts at 0 until assigned.
    ''' </summary>
    Dim NewWinFlag As Short
End Class
