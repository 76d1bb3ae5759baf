' Declares part of a Windows Forms window that runs as an MDI child of pms.MDIForm1. Its field
' initializers create several helper form and lookup objects and a DataTable when the form is
' constructed, and they set a group of string fields to empty. The constructor then builds the
' controls and attaches the form to the main window. Dispose releases the designer component
' container before the base form. Controls are declared WithEvents so that methods with Handles
' clauses can bind to their events.
Imports PMSWNET.Printing
Imports PMSWNET.ReportPrintAble
Imports System.Management
Imports pmsCommonNet4v2
Imports pmsCommonNet4v2.Masters
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystCommon
Imports Newtonsoft.Json
Imports DatenrV2
Imports Newtonsoft.Json.Linq
Imports System.IO.Compression
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Security.Authentication
Imports Newtonsoft.Json.Bson
Imports pmsClosing
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form
    Dim prdFlag As String = String.Empty
    ''' <summary>
    ''' Each helper object is created by its field initializer, which runs right after MyBase.New
    ''' and before InitializeComponent, so the objects exist before any control does and live for as
    ''' long as this form does.
    ''' </summary>
    Dim P_ProdForm As SK_FrmProdSelectionUnv = New SK_FrmProdSelectionUnv
    Friend dtMUnitcdt As New DataTable
    Dim pmsFrmCreditObjectControls As pmsFrmDistributionObj = New pmsFrmDistributionObj
    Dim pmsFrmOtherInfoCDT As JK_FrmSaleOtherInfo = New JK_FrmSaleOtherInfo
    ''' <summary>
    ''' All the sms fields start as String.Empty rather than Nothing, so string members such as
    ''' Length or Trim can be called on them before any value is assigned, without a
    ''' NullReferenceException.
    ''' </summary>
    Dim smsInvoiceNo As String = String.Empty
    Dim smsInvoiceDate As String = String.Empty
    Dim smsInvoiceTime As String = String.Empty
    Dim smsPayModeDate As String = String.Empty
    Dim smsPayModeTime As String = String.Empty
    Dim smsCashCredit As String = String.Empty
    Dim smsInvoiceType As String = String.Empty
    Dim smsPartyName As String = String.Empty
    Dim smsPPhone1 As String = String.Empty
    Dim smsPPhone2 As String = String.Empty
    Dim smsPPhone3 As String = String.Empty
    Dim smsPAdd1 As String = String.Empty
    Dim smsPAdd2 As String = String.Empty
    Dim smsPAdd3 As String = String.Empty
    Dim smsPCity As String = String.Empty
    Dim smsPState As String = String.Empty
    Dim smsPBSTNo As String = String.Empty
    Dim smsPCSTNo As String = String.Empty
    Dim smsPContactPerson As String = String.Empty
    Dim smsPFax As String = String.Empty
    Dim smsPEmail As String = String.Empty
    Dim smsPDLNo As String = String.Empty
    Dim smsPPinCode As String = String.Empty
    Dim smsEntryName As String = String.Empty
    Dim smsPayBank As String = String.Empty
    Dim smsPayModeNo As String = String.Empty
    Dim smsPaybleAt As String = String.Empty
    Dim smsCHDDNo As String = String.Empty
    Dim smsCHDDClearDate As String = String.Empty
    Dim smsPayMode As String = String.Empty
    Dim smsCHDDDate As String = String.Empty
    Dim isFormClosing As Boolean = False
    Dim pmsFrmTaxDetail_CREDIT As pmsFrmTaxDetails = New pmsFrmTaxDetails
    Friend frmMultiUnit As pmsFrmMultiUnit = New pmsFrmMultiUnit
    Dim JK_ProdForm As KbFrmCommonDataGrid = New KbFrmCommonDataGrid
    Dim objBarcode As clsPmsFormInformations = New clsPmsFormInformations
    Dim frmBatch As asFrmBatchList_net = New asFrmBatchList_net

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' VB runs the instance field initializers immediately after this base constructor call, so
        ' every helper field above is already set when InitializeComponent runs.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        Me.MdiParent = pms.MDIForm1
        ' Setting MdiParent needs pms.MDIForm1 to be an MDI container, or WinForms throws an
        ' ArgumentException. Show makes the parent visible so this child has a window to appear
        ' in, and calling Show on a form that is already visible changes nothing.
        pms.MDIForm1.Show()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call. On the finalizer path, other managed
        ' objects may already be finalized, so components is left alone there.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base Dispose is called on both paths so the form's own window handle and controls
        ' are released.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets methods bind to this control's events through Handles clauses, and
    ''' reassigning the field moves those bindings to the new control.
    ''' </summary>
    Public WithEvents chkMakeJrnl As System.Windows.Forms.CheckBox

    Public WithEvents lbldisQty As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.Panel
    Public WithEvents lblInvNo As System.Windows.Forms.Label
    Public WithEvents lblQtyInfo As System.Windows.Forms.Label
    Public WithEvents frameAddedQty As System.Windows.Forms.GroupBox
    Public WithEvents DText2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' AxMSHFlexGrid is an ActiveX wrapper, so this grid hosts a COM control and needs that control
    ''' registered on the machine for InitializeComponent to succeed.
    ''' </summary>
    Public WithEvents DGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents DFrame2 As System.Windows.Forms.GroupBox
    Public WithEvents DGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents DFrame4 As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' MaskedTextBox checks typed characters against its Mask, so Text can contain literal mask
    ''' characters as well as the user's input.
    ''' </summary>
    Public WithEvents Text15 As System.Windows.Forms.MaskedTextBox
    Public WithEvents List19 As System.Windows.Forms.ListBox
    Public WithEvents Combo7 As System.Windows.Forms.ComboBox
    Public WithEvents Combo6 As System.Windows.Forms.ComboBox
    Public WithEvents Text27 As System.Windows.Forms.TextBox
    Public WithEvents Text34 As System.Windows.Forms.TextBox
    Public WithEvents Text46 As System.Windows.Forms.TextBox
    Public WithEvents List20 As System.Windows.Forms.ListBox
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents Text47 As System.Windows.Forms.TextBox
    Public WithEvents Text48 As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _Command22_1 As System.Windows.Forms.Button
    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents Command12 As System.Windows.Forms.Button
    Public WithEvents Text56 As System.Windows.Forms.TextBox
    Public WithEvents Text55 As System.Windows.Forms.TextBox
    Public WithEvents Text78 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
End Class
