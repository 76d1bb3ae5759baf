' Declares a Windows form's controls and per-instance state, and provides its constructor and
' disposal. The state includes an ADO recordset, an OLE DB connection, a GST validation object and
' flags for e-way developer and trial modes. It also keeps a case-insensitive map of export names
' to timestamps and a list of export invoice numbers.
Imports System
Imports System.Data.OleDb
Imports System.Management
Imports System.Collections.Generic
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports ICSharpCode
Imports PmsGstValidationDll
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.ServiceProcess
Imports PmsGuidSourceNet4v2

Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    Public WithEvents chSendMail As System.Windows.Forms.CheckBox
    Public WithEvents Txtcomp As System.Windows.Forms.TextBox
    Public WithEvents txt_company As System.Windows.Forms.TextBox
    Public WithEvents cmb_PrintType As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents txt_party As System.Windows.Forms.TextBox
    Public WithEvents cmb_hqtr As System.Windows.Forms.TextBox
    Public WithEvents cmb_series As System.Windows.Forms.TextBox
    Public WithEvents cmb_salesman As System.Windows.Forms.TextBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents txtTime As System.Windows.Forms.MaskedTextBox
    Public WithEvents txtTime2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents DataGridViewRow1 As System.Windows.Forms.DataGridViewRow

    Dim Rsd_cm As New ADODB.Recordset
    Dim Olecnn As New OleDbConnection
    Dim apiUrl As String = "http://test17.example"
    Private objErrt As New TempForTrial
    ''' <summary>
    ''' As a field initializer, this runs when the form is constructed, before InitializeComponent,
    ''' so registration number, connection string and operator must already be set by then.
    ''' </summary>
    Dim clsGstValidationDll As New PmsGstValidationDll.clsMain(asMdlXML.RegistrationNo, pms.ADOStrcnn, pms.LoginOperator)
    Private gEWayDeveloperModeLoaded As Boolean = False
    Private gEWayDeveloperMode As Boolean = False
    Private gEWaySessionTrialMode As Boolean = False
    Private gEWayLastTrialAuthInfo As String = ""
    ''' <summary>
    ''' Keys compare ignoring case, so "Inv1" and "INV1" share one timestamp entry.
    ''' </summary>
    Private exportFileSnapshot As New Dictionary(Of String, DateTime)(StringComparer.OrdinalIgnoreCase)
    Private lastExportInvoiceNumbers As New List(Of String)
    Private eWayLayoutCaptured As Boolean = False
    Private eWayLayoutBusy As Boolean = False

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' In VB the base constructor runs first, then field initializers such as the GST
        ' validation object, then InitializeComponent.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call, not on the finalizer path,
        ' while the base Dispose runs in both cases.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
End Class
