' Declares the fields of a Windows Forms dialog: labels, picture boxes, panels, a data grid,
' buttons and context menu strips with their menu items. The controls are declared Friend
' WithEvents, so handlers in other parts of this partial class can attach to them with Handles
' clauses. Other code in the assembly can also reach them directly. A few plain fields follow: a
' counter, two points, a resize flag, a marker file name, an auto-check button and a status form
' reference. As form-level fields, their values persist between event calls for the life of the
' form.
Imports System.Security
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FrmMultiUtility
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Plain IContainer with no events bound. Designer code conventionally adds non-visual
    ''' components here so they are disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Friend WithEvents lblSystDetail As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox14 As System.Windows.Forms.PictureBox
    Friend WithEvents lblcpyAlldAta As System.Windows.Forms.Label
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox13 As System.Windows.Forms.PictureBox
    Friend WithEvents lblclrallData As System.Windows.Forms.Label
    Friend WithEvents Panel14 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Lblrepairdb As System.Windows.Forms.Label
    Friend WithEvents pnlWait As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox11 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox10 As System.Windows.Forms.PictureBox
    Friend WithEvents imgMoreDM As System.Windows.Forms.PictureBox
    Friend WithEvents Panel9 As System.Windows.Forms.Panel
    Friend WithEvents lbldgSysDetail As System.Windows.Forms.Label
    Friend WithEvents dgSytemDetails As System.Windows.Forms.DataGridView
    Friend WithEvents lbldgclose As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox18 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel21 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox19 As System.Windows.Forms.PictureBox
    Friend WithEvents lblStockVerif As System.Windows.Forms.Label
    ''' <summary>
    ''' The menu items are separate fields. Which strip each item belongs to is set when the item is
    ''' added to a strip's items, not by the order of these declarations.
    ''' </summary>
    Friend WithEvents cmsStockVerif As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveDuplicateBatchesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ClearGarbaseTextFilesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents BtnSystDetail As Button
    Friend WithEvents ToolStripMenuItem4 As ToolStripMenuItem
    Friend WithEvents lblinvNo As Label
    Friend WithEvents Panel22 As Panel
    Friend WithEvents PictureBox20 As PictureBox
    Friend WithEvents lblRefreshDashBoardData As Label
    Friend WithEvents Panel23 As Panel
    Friend WithEvents PictureBox21 As PictureBox
    Friend WithEvents lblPartyRemoval As Label
    Friend WithEvents cmsmultiutilityrepair As ContextMenuStrip
    Friend WithEvents ToolStripMenuItem5 As ToolStripMenuItem
    Friend WithEvents imgMoreDR As PictureBox
    Friend WithEvents imgCFYear As PictureBox
    Friend WithEvents cmsClosing As ContextMenuStrip
    Friend WithEvents tsmi_UpdateDifferencesIntoCurrentFinancialYear As ToolStripMenuItem
    Friend WithEvents UpdateOpeningsSalesmanBillSeriesGrossFromLastYearToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PMSRetailStocksAndStripTabVerificationToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents JanuaryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel24 As Panel
    Friend WithEvents PictureBox23 As PictureBox
    Friend WithEvents Label9 As Label
    Friend WithEvents pnlAutoAdjust As Panel
    Friend WithEvents PictureBox22 As PictureBox
    Friend WithEvents Label10 As Label

    Dim bit As Integer
    Dim p1 As Point
    Dim p2 As Point
    ''' <summary>
    ''' A Boolean field starts as False, so this flag reads False until code assigns it.
    ''' </summary>
    Dim AllowResize As Boolean
    ''' <summary>
    ''' Compile-time constant. Every use of it refers to this one file name, so changing the value
    ''' changes the file all of those uses look for.
    ''' </summary>
    Private Const AutoCheckDeveloperMarkerFileName As String = "errorloga.txt"
    ''' <summary>
    ''' Declared without WithEvents, so a Handles clause cannot bind to its events and they must be
    ''' wired with AddHandler. It stays Nothing until code creates the button.
    ''' </summary>
    Private btnAutoCheck As Button
    ''' <summary>
    ''' Holds a single status form reference at form level. It is Nothing until assigned, so any use
    ''' before assignment would hit a null reference.
    ''' </summary>
    Private autoCheckStatusForm As DataMaintenanceAutoCheckStatusForm
End Class
