' Partial designer half of an MDI child form that declares its shared controls, dialogs and
' helper-form fields. The constructor builds the controls, attaches the form to the application's
' main MDI window and shows that window. Dispose releases the designer component container before
' base cleanup.
#Region "Imports"
Imports ClsLibBillSale.BL
Imports ADODB.CommandTypeEnum
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports BL_PMS_Tax_Net.BL
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Dynamic
Imports System.Math
Imports Microsoft.Office.Interop
Imports MANTRA.MFS100
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form3103
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' Assigned after InitializeComponent so the controls exist before the form joins its MDI
        ' parent; showing the parent gives the child a visible container.
        MdiParent = pms.MDIForm1
        pms.MDIForm1.Show()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call, not during finalization.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Text78 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public cd1Font As System.Windows.Forms.FontDialog
    Public cd1Color As System.Windows.Forms.ColorDialog

    Private less As Double
    Dim L As Integer
    Dim DrpCm As Boolean
    Dim P_PrdCount As Integer
    ''' <summary>
    ''' Field initializers like this create each helper object whenever a Form3103 is constructed,
    ''' not on first use.
    ''' </summary>
    Dim P_ProdForm As New SK_FrmProdSelectionUnv
    Dim KCount As Int16

    Dim pmsFrmOtherInfoSurplus As New JK_FrmSaleOtherInfo
    Public dtMUnitSurplus As New DataTable()
    ''' <summary>
    ''' Defaults to 0 until other code assigns it.
    ''' </summary>
    Public useMultiUnit As Integer = 0
    Dim JK_ProdForm As New KbFrmCommonDataGrid

    Dim objBarcode As New clsPmsFormInformations

    Private frmBatch As New asFrmBatchList_net

End Class
