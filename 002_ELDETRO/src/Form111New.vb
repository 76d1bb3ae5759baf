' Declares the fields of a Windows Forms report screen. The fields cover menu entries for sharing,
' target, MSR/ASM/RSM/DSM analysis and master reports, and a toolbar of commands for sorting,
' export, search, column positions, grid editing, subtotals, row and column aggregates, printing,
' mail and exit. It also declares the standard open, save, font, color and print dialogs, a
' tooltip, and three privately held analytics controls with their controller. The class implements
' IAnalyticsReportHost, so it must supply that interface's members, while the DesignerGenerated
' attribute marks the declarations as owned by the Windows Forms designer. The imports make the
' Crystal Reports engine, mail, MIME names and OLE DB, ODBC and SQL Server providers available to
' the class by short name.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports System.Net.Mail
Imports System.Net.Mime.MediaTypeNames
Imports System.Net.Mime.DispositionTypeNames
Imports System.Net.Mime.TransferEncoding
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Drawing.Design
Imports System.Windows.Forms.Design
Imports System.Data.SqlClient
Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ToolTip1 and the five dialogs are Public but not WithEvents, so any code holding the form
    ''' can reach them directly. No Handles clause can bind to their events, which must be attached
    ''' with AddHandler instead.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Every Friend WithEvents field is visible across the assembly. Assigning a new control to
    ''' such a field unhooks Handles-bound handlers from the old instance and hooks them to the new
    ''' one, so replacing a menu item at runtime keeps its Click handler.
    ''' </summary>
    Friend WithEvents OutletTargetVsAchievementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SharingReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TargetReportToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSRAnalysisToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ASMToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ALLToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Handles clauses refer to these fields by name, so renaming any mnu-prefixed item, or any
    ''' other WithEvents field, means changing every Handles clause that names it in the same step.
    ''' </summary>
    Friend WithEvents mnucriticaltargetmsr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnucriticaltargetasm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumgtcriticalmsranalratio As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumgtcriticalmsranalgift As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumgtcriticalmsranalsalary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumgtcriticalmsranalmsrTarget As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumgtcriticalmsranalmsrsalecredit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumgtcriticalmsranalmsrcollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumgtcriticalmsranalprojection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnumgtcriticalmsranalmsrTargetAch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuasmrsmdsmwise As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MasterReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleToutPartyMonthlyMasterHQTRWiseReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleToutHQTRMonthlyMasterReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleToutAreaMonthlyMasterReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TargetListingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSRToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ASMToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSRASMWISEToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RSMToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlMenuArrangement As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCallHelp As System.Windows.Forms.Label
    ''' <summary>
    ''' The ToolBar field is a ToolStrip, yet every command declared after it is a
    ''' ToolStripMenuItem, including those named SplitBtn or Btn. Sub-commands such as Ascending and
    ''' Descending are therefore reached through the parent item's DropDownItems rather than a split
    ''' button's drop-down.
    ''' </summary>
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator48 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripBtnClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator290 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SplitBtnSort As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AscendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DescendingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator300 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The export item groups four targets: Excel, Word, HTML and PDF. Each target is its own menu
    ''' item, so each can carry its own Click handler.
    ''' </summary>
    Friend WithEvents ToolStripSplitBtnExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToWordToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToHTMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator310 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSplitBtnSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FindToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReplaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator320 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSplitBtnSetting As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The setting group pairs a save action with a get action for the default column positions.
    ''' Both are plain menu items with no shared state declared here.
    ''' </summary>
    Friend WithEvents SaveDefaultColPosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GetDefaultColPosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator330 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSplitBtnGrid As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' The grid group holds the Editable, Split and Freeze entries. After a separator come insert
    ''' and remove entries for both rows and columns.
    ''' </summary>
    Friend WithEvents EditableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FreezeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsertRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertColToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveColToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' SubTotal and ClearSubTotal sit under one parent item, which puts applying and clearing side
    ''' by side in the same drop-down.
    ''' </summary>
    Friend WithEvents ToolStripSplitBtnSTotal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubTotalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearSubTotalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' The function group holds six items paired by direction: SUM, Max and Min each have a Row and
    ''' a Column variant, with separators between the pairs.
    ''' </summary>
    Friend WithEvents ToolStripSplitBtnFunction As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SUMRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SUMColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MaxRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaxColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MinRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MinColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator39 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripBtnPrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator40 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripBtnMail As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator51 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripBtnExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStripSeparator47 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripSeparator41 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Despite its btn prefix, btnOption is a ToolStripMenuItem, as is ToolStripDDButton further
    ''' down.
    ''' </summary>
    Friend WithEvents btnOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator45 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator42 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDDButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator44 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator46 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator43 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ProductWiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MSRToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ASMToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RSMToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DSMToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFav1 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' dispstack is a Public Integer that starts at 0 when the form is created, and any holder of
    ''' the form can change it.
    ''' </summary>
    Public dispstack As Integer
    ''' <summary>
    ''' As a Short, intDragColumn starts at 0 and holds only -32768 to 32767. Assigning a larger
    ''' Integer, such as 40000, raises an OverflowException under Visual Basic's default checked
    ''' conversion.
    ''' </summary>
    Public intDragColumn As Short
    'Analytics
    Private BtnAnalytics As Windows.Forms.Button
    ''' <summary>
    ''' BtnAnalytics, this menu item and the separator below are Private and not WithEvents, so they
    ''' stay invisible outside the class and no Handles clause can bind to them. Their events have
    ''' to be wired with AddHandler after the controls are created.
    ''' </summary>
    Private ToolStripBtnAnalytics As System.Windows.Forms.ToolStripMenuItem
    Private ToolStripSeparatorAnalytics As System.Windows.Forms.ToolStripSeparator

    ''' <summary>
    ''' _analyticsController is Nothing until code assigns it. Calling any member through it before
    ''' that assignment raises a NullReferenceException.
    ''' </summary>
    Private _analyticsController As AnalyticsReportHostController
End Class
