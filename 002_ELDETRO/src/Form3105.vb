' Declares a partial Windows Forms class holding the form's controls, helper forms and working
' fields. Its constructor builds the controls and then opens the form as an MDI child of
' pms.MDIForm1.
Option Explicit On
Imports System.Drawing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form3105
    Inherits System.Windows.Forms.Form
    Dim less As Double
    Dim L As Integer
    Dim DrpCm As Boolean
    Private P_PrdCount As Integer
    ''' <summary>
    ''' Each of these helper forms is created as soon as a Form3105 instance is created, so every
    ''' instance owns its own copies.
    ''' </summary>
    Private P_ProdForm As New SK_FrmProdSelectionUnv
    Private P_ProdFormNet As New KbFrmCommonDataGrid
    Private KCount As Integer
    'Update scarcity Quantity
    Public dtMUnitShortage As New DataTable
    Dim pmsFrmOtherInfoShortage As New JK_FrmSaleOtherInfo
    Public useMultiUnit As Integer = 0
    Private JK_ProdForm As New KbFrmCommonDataGrid
    Private objBarcode As New clsPmsFormInformations
    Dim frmBatch As New asFrmBatchList_net

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		'MDI parent set and shown
		MdiParent = pms.MDIForm1
		' The parent is shown on each construction, so opening this form also brings up the main
		' window.
		pms.MDIForm1.Show()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' The component container is released only on an explicit Dispose call, not when the form
		' is finalized.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Command6 As System.Windows.Forms.Button
	Public WithEvents Check5 As System.Windows.Forms.CheckBox
	Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents Text78 As System.Windows.Forms.TextBox
	Public cd1Font As System.Windows.Forms.FontDialog
	Public cd1Color As System.Windows.Forms.ColorDialog
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents lblPack As System.Windows.Forms.Label
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents lstproductPos As System.Windows.Forms.ListBox
    Public WithEvents txtproductpos As System.Windows.Forms.TextBox
#End Region

End Class
