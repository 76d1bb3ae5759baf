' Declares the controls and per-instance state of the Form1001 window as one part of a partial
' class, after imports of the ADO data-control library, the SQL Server client, printing and
' several shared library namespaces. Each control is a public WithEvents field, so handlers can
' bind to it with Handles clauses and any code in the assembly holding a form reference can read
' or change it. Below the designer region are private fields for flags, counters, references to
' other forms and a group of string and numeric values, plus a public DataTable and integer that
' callers can assign. Every field except the constant starts at its type's default until some
' member of the class sets it.
#Region "///..IMPORTS.."


Imports MSAdodcLib.Adodc
Imports pmsCommonNet4v2
Imports pmsCommonNet4v2.clsPmsFormInformations

Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports PmsEssacNet4v2
Imports PmsEssReport2Net4v2
Imports PmsPartyModificationNet4v2.PmsPartyModification

#End Region
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1001
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' ToolTip1 is declared without WithEvents, so no Handles clause can attach to its events;
	''' handlers would have to be added with AddHandler.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' WithEvents makes VB rewire any Handles-bound handler whenever the field is reassigned, so
	''' the designer's InitializeComponent must set these fields before the handlers can fire.
	''' </summary>
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
	Public WithEvents txtParty As System.Windows.Forms.TextBox
	Public WithEvents txtPartyNo As System.Windows.Forms.TextBox
	Public WithEvents Command7 As System.Windows.Forms.Button
	Public WithEvents Combo5 As System.Windows.Forms.ComboBox
	Public WithEvents Text13 As System.Windows.Forms.TextBox
	Public WithEvents Combo3 As System.Windows.Forms.ComboBox
	Public WithEvents Label24 As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Text2 is a MaskedTextBox, unlike the plain TextBox fields around it, so its Text can include
	''' mask literals and prompt characters unless the control's mask settings exclude them.
	''' </summary>
	Public WithEvents Text2 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents txtDisc As System.Windows.Forms.TextBox
	Public WithEvents txtRounded As System.Windows.Forms.TextBox
	Public WithEvents txtpdisc As System.Windows.Forms.TextBox
	Public WithEvents txtPTax As System.Windows.Forms.TextBox
	Public WithEvents txtDiscAmt As System.Windows.Forms.TextBox
	Public WithEvents txtTaxAmt As System.Windows.Forms.TextBox
	Public WithEvents txtNetAmt As System.Windows.Forms.TextBox
	Public WithEvents txtNetRate As System.Windows.Forms.TextBox
	Public WithEvents CmbTax As System.Windows.Forms.ComboBox
	Public WithEvents frameBatch As System.Windows.Forms.Panel
	Public WithEvents txtBatchno As System.Windows.Forms.TextBox
	Public WithEvents Label31 As System.Windows.Forms.Label
	Public WithEvents Label30 As System.Windows.Forms.Label
	Public WithEvents Label29 As System.Windows.Forms.Label
	Public WithEvents Label28 As System.Windows.Forms.Label
	Public WithEvents Label27 As System.Windows.Forms.Label
	Public WithEvents Label23 As System.Windows.Forms.Label
	Public WithEvents Label22 As System.Windows.Forms.Label
	Public WithEvents Label21 As System.Windows.Forms.Label
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents Frame6 As System.Windows.Forms.GroupBox
	Public WithEvents Command6 As System.Windows.Forms.Button
	Public WithEvents chkF9 As System.Windows.Forms.CheckBox
	Public WithEvents txtCind As System.Windows.Forms.TextBox
	Public WithEvents txtPrdName As System.Windows.Forms.TextBox
	Public WithEvents txtpno As System.Windows.Forms.TextBox
	Public WithEvents Text20 As System.Windows.Forms.TextBox
	Public WithEvents Text19 As System.Windows.Forms.TextBox
	Public WithEvents Text18 As System.Windows.Forms.TextBox
	Public WithEvents Text15 As System.Windows.Forms.TextBox
	Public WithEvents Text12 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	Public WithEvents Text8 As System.Windows.Forms.TextBox
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Text6 As System.Windows.Forms.TextBox
	Public WithEvents Text5 As System.Windows.Forms.TextBox
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Combo44 As System.Windows.Forms.ComboBox
	''' <summary>
	''' Text3 is a RichTextBox, so its Text holds plain text while formatting lives in its Rtf
	''' property; code that copies only Text drops any formatting.
	''' </summary>
	Public WithEvents Text3 As System.Windows.Forms.RichTextBox
	Public WithEvents Label50 As System.Windows.Forms.Label
	Public WithEvents Label49 As System.Windows.Forms.Label
	Public WithEvents Label48 As System.Windows.Forms.Label
	Public WithEvents Label47 As System.Windows.Forms.Label
	Public WithEvents Label46 As System.Windows.Forms.Label
	Public WithEvents Label43 As System.Windows.Forms.Label
	Public WithEvents Label44 As System.Windows.Forms.Label
	Public WithEvents Label42 As System.Windows.Forms.Label
	Public WithEvents Label41 As System.Windows.Forms.Label
	Public WithEvents lblBatch As System.Windows.Forms.Label
	Public WithEvents Label37 As System.Windows.Forms.Label
	Public WithEvents Label36 As System.Windows.Forms.Label
	Public WithEvents Label32 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	''' <summary>
	''' The font and colour dialogs are not WithEvents and raise nothing that this class handles;
	''' they return their choice through ShowDialog and their Font or Color property.
	''' </summary>
	Public cd1Font As System.Windows.Forms.FontDialog
	Public cd1Color As System.Windows.Forms.ColorDialog
	Public WithEvents Label35 As System.Windows.Forms.Label
	''' <summary>
	''' LabelArray comes from the VB6 compatibility library and groups labels into an indexed
	''' control array whose shared events report the index of the label that raised them.
	''' </summary>
	Public WithEvents lblPrdName As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents lblPrdNameaa As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
	Public WithEvents Reject As System.Windows.Forms.Button
	Public WithEvents Label51 As System.Windows.Forms.Label
	Public WithEvents Label52 As System.Windows.Forms.Label
	Public WithEvents TextBox2 As System.Windows.Forms.TextBox
	Public WithEvents Label54 As System.Windows.Forms.Label
	Public WithEvents TextBox1 As System.Windows.Forms.TextBox
	Public WithEvents Label53 As System.Windows.Forms.Label
	Public WithEvents TextBox3 As System.Windows.Forms.TextBox
	Public WithEvents TextBox4 As System.Windows.Forms.TextBox
	Public WithEvents chkOpenFromSale As System.Windows.Forms.CheckBox
	Public WithEvents TextBox5 As System.Windows.Forms.TextBox
	Public WithEvents Label63 As System.Windows.Forms.Label
	Public WithEvents Label62 As System.Windows.Forms.Label
	Public WithEvents Label61 As System.Windows.Forms.Label
	Public WithEvents Label60 As System.Windows.Forms.Label
	Public WithEvents Label59 As System.Windows.Forms.Label
	Public WithEvents Label58 As System.Windows.Forms.Label
	Public WithEvents Label57 As System.Windows.Forms.Label
	Public WithEvents Label56 As System.Windows.Forms.Label
	Public WithEvents Label55 As System.Windows.Forms.Label
	Public WithEvents Label64 As System.Windows.Forms.Label
	Public WithEvents TxtMrp As System.Windows.Forms.TextBox
	Public WithEvents Label65 As System.Windows.Forms.Label
	Public WithEvents txtProdPos As System.Windows.Forms.TextBox
	Public WithEvents lblUnitNo As System.Windows.Forms.Label
	''' <summary>
	''' PmsUCMultiUnit1 is a user control whose type is resolved through the imported library
	''' namespaces rather than the Windows Forms library.
	''' </summary>
	Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
	Public WithEvents txtStripBoxLocation As TextBox
	Public WithEvents txtMUnitShow As TextBox
#End Region

    ''' <summary>
    ''' These fields are private to Form1001, so only members of this class, in any of its partial
    ''' parts, can read or set them. Booleans start False and numeric fields start at zero.
    ''' </summary>
    Private DrpCm As Boolean
    Private ProdForce As Short
    Private P_PrdCount As Integer
    ''' <summary>
    ''' Form-typed fields such as this one are Nothing until assigned, so code that uses them must
    ''' create or assign the form first.
    ''' </summary>
    Private P_ProdForm As SK_FrmProdSelectionUnv
    Private prdCheckBox As Boolean
    Private isKeyPressed As Boolean
    ''' <summary>
    ''' KCount is a Short, so it can only hold values from -32768 to 32767, and an increment past
    ''' that range raises an overflow exception under default checking.
    ''' </summary>
    Private KCount As Short
    Private pmsFrmOtherInfoPurOrder As JK_FrmSaleOtherInfo
    ''' <summary>
    ''' The String fields in this group start as Nothing, not an empty string, and Double fields
    ''' start at 0.0 until they are assigned.
    ''' </summary>
    Private smsInvoiceNo As String
    Private smsInvoiceDate As String
    Private smsInvoiceTime As String
    Private smsPayModeDate As String
    Private smsPayModeTime As String
    Private smsCashCredit As String
    ''' <summary>
    ''' smsNOItem is a Short, unlike the Integer and Double fields around it, so it has the same
    ''' -32768 to 32767 limit as KCount.
    ''' </summary>
    Private smsNOItem As Short
    Private smsGross As Double
    Private smsAmount As Double
    Private smsTaxAmt As Double
    Private smsDiscAmount As Double
    Private smsInvoiceType As String
    Private smsPaidAmt As Double
    Private smsBalanceAmt As Double
    Private smsPartyName As String
    ''' <summary>
    ''' smsPartyCode is an Integer while the other party fields here are strings, so assigning a
    ''' non-numeric string to it fails at conversion.
    ''' </summary>
    Private smsPartyCode As Integer
    Private smsPPhone1 As String
    Private smsPPhone2 As String
    Private smsPPhone3 As String
    Private smsPAdd1 As String
    Private smsPAdd2 As String
    Private smsPAdd3 As String
    Private smsPCity As String
    Private smsPState As String
    Private smsPBSTNo As String
    Private smsPCSTNo As String
    Private smsPContactPerson As String
    Private smsPFax As String
    Private smsPEmail As String
    Private smsPDLNo As String
    Private smsPPinCode As String
    Private smsEntryName As String
    Private smsPayBank As String
    Private smsPayModeNo As String
    Private smsPaybleAt As String
    Private smsCHDDNo As String
    Private smsCHDDClearDate As String
    Private smsPayMode As String
    Private smsCHDDDate As String
    Private checkSupplier As Integer
    ''' <summary>
    ''' checkTwiceSuppForm, like the other Boolean fields, starts False for each new form instance.
    ''' </summary>
    Private checkTwiceSuppForm As Boolean
    ''' <summary>
    ''' dtMUnitPOrd is public, so any code in the assembly holding this form can replace or fill the
    ''' table. It stays Nothing until assigned, so readers must check for Nothing before touching
    ''' its rows.
    ''' </summary>
    Public dtMUnitPOrd As System.Data.DataTable
    ''' <summary>
    ''' useMultiUnit is a public Integer that starts at zero, and any code holding the form can set
    ''' it before the form reads it.
    ''' </summary>
    Public useMultiUnit As Integer
    Private objBarcode As clsPmsFormInformations
    Private JK_ProdForm As KbFrmCommonDataGrid
    Private frmBatch As asFrmBatchList_net
    ''' <summary>
    ''' 16 is the Win32 WM_CLOSE message code (0x0010), the value a window receives when asked to
    ''' close, as sent through SendMessage or PostMessage.
    ''' </summary>
    Private Const WM_CLOSE As Integer = 16

End Class
