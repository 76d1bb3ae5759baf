' Declares the fields of a Windows Forms form: the controls it lays out, such as labels, list
' boxes, text boxes, buttons, panels, group boxes and timers, and the form-level state kept beside
' them. Controls declared WithEvents can have event handlers attached through Handles clauses. The
' plain Dim and Public fields hold values shared by every method of the form, such as invoice
' totals, party contact details, helper form references and fixed layout numbers. Every
' non-constant field starts at its type's default value, except asLastInvGross, which is created
' along with the form.
Imports System.Data.SqlClient
Imports PmsGuidSourceNet4v2
Imports pmsCommonNet4
Imports PmsRmAppNet4V2
Imports PmsSmEssNet4v2
Imports pmsClosing
Imports PmsPartyModificationNet4V2
Imports System.Net.Mail
Imports System.Data.Odbc
Imports Ionic.Zip

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' ToolTip1 is Public but not WithEvents, so no Handles clause can bind to its events, though
    ''' code outside the form can still reach it.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Names with an underscore and an index, such as _Label4_0 to _Label4_4, are separate ordinary
    ''' fields. Nothing here groups them into an array, so code that works on all of them must name
    ''' each one.
    ''' </summary>
    Friend WithEvents _Label4_4 As System.Windows.Forms.Label
    Friend WithEvents _Label4_3 As System.Windows.Forms.Label
    Friend WithEvents _Label4_2 As System.Windows.Forms.Label
    Friend WithEvents _Label4_1 As System.Windows.Forms.Label
    Friend WithEvents _Label4_0 As System.Windows.Forms.Label
    Friend WithEvents Frame9 As System.Windows.Forms.Panel
    ''' <summary>
    ''' WithEvents lets a Tick handler bind through Handles. A Windows Forms Timer raises Tick on
    ''' the UI thread, so its handler can touch these controls directly.
    ''' </summary>
    Friend WithEvents Timer3 As System.Windows.Forms.Timer
    Friend WithEvents lblLogo As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents _Label3_25 As System.Windows.Forms.Label
    Friend WithEvents _Label3_24 As System.Windows.Forms.Label
    ''' <summary>
    ''' Despite its name, this is declared as a Label, so only Label members are available on it;
    ''' the same holds for the other _Shape fields.
    ''' </summary>
    Friend WithEvents _Shape3_10 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents _Shape1_1 As System.Windows.Forms.Label
    Friend WithEvents lstSalesMan As System.Windows.Forms.ListBox
    Friend WithEvents List30 As System.Windows.Forms.ListBox
    Friend WithEvents List21 As System.Windows.Forms.ListBox
    Friend WithEvents _Label32_3 As System.Windows.Forms.Label
    Friend WithEvents _Label32_2 As System.Windows.Forms.Label
    Friend WithEvents _Label32_1 As System.Windows.Forms.Label
    Friend WithEvents _Label32_0 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents _Label64_0 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Frame11 As System.Windows.Forms.GroupBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents _Shape3_8 As System.Windows.Forms.Label
    Friend WithEvents txtRefundAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtRsQty As System.Windows.Forms.TextBox
    Friend WithEvents Command20 As System.Windows.Forms.Button
    Friend WithEvents Command19 As System.Windows.Forms.Button
    Friend WithEvents ListPrddetail As System.Windows.Forms.ListBox
    Friend WithEvents Command6 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents _Shape1_0 As System.Windows.Forms.Label
    Friend WithEvents _txtDiscCommon_5 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_6 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_7 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_3 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_2 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_1 As System.Windows.Forms.TextBox
    Friend WithEvents _txtDiscCommon_0 As System.Windows.Forms.TextBox
    Friend WithEvents _LabelShow_44 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_43 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_42 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_41 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_40 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_45 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_46 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_47 As System.Windows.Forms.Label
    Friend WithEvents _LabelShow_48 As System.Windows.Forms.Label
    Friend WithEvents _Command22_1 As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtToutReturnpos As System.Windows.Forms.TextBox
    Friend WithEvents ListboxReturnpos As System.Windows.Forms.ListBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lblPack As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents FrameTaxDesc As System.Windows.Forms.GroupBox
    Friend WithEvents _Label78_1 As System.Windows.Forms.Label
    Friend WithEvents _Label76_1 As System.Windows.Forms.Label
    Friend WithEvents btnViewCurrencyBox As System.Windows.Forms.Button
    ''' <summary>
    ''' Class-level Dim fields are Private to Form1101. They keep their values between event handler
    ''' calls for as long as the form instance lives.
    ''' </summary>
    Dim asSeriesName As String
    Dim less As Double
    ''' <summary>
    ''' In VB.NET the As Integer clause applies to both names, so L and lval are each Integer and
    ''' each starts at 0.
    ''' </summary>
    Dim L, lval As Integer
    Dim qw As Boolean
    ''' <summary>
    ''' A Short holds only -32768 to 32767. Assigning a larger Integer to prodPos throws
    ''' OverflowException under VB's default integer checks.
    ''' </summary>
    Dim prodPos As Short
    Dim Tout_Prdform As Form
    ''' <summary>
    ''' An ADODB Recordset is a COM object reached through interop. It stays Nothing until assigned,
    ''' so any member access before then throws NullReferenceException.
    ''' </summary>
    Dim Tout_Prod As ADODB.Recordset
    Dim P_PrdCount As Integer
    Dim P_ProdForm As SK_FrmProdSelectionUnv
    Dim TempCtrl As System.Windows.Forms.Control
    Dim PartyChBox As Boolean
    Dim pmsFrmTransferoutObjectControls As pmsFrmDistributionObj
    Dim pmsFrmOtherInfoTout As JK_FrmSaleOtherInfo
    '5/2/2008
    'To be used in pmsFrmTransferoutObjectControls, pmsFrmOtherInfoTout
    Dim smsInvNo, smsInvDate, smsInvTime, smsCashCredit, smsPartyName, p_cl As String
    ''' <summary>
    ''' smsPartyCode starts at 0, so a party code of 0 can't be told apart from one that was never
    ''' set.
    ''' </summary>
    Dim smsPartyCode As Integer
    Dim SmsProductName, SmsProductTotalQTY, SmsRemarks As String
    Dim SmsProductNameQty As String
    Dim SmsProductNameQtyFree As String
    Dim SmsProductQtyFreeRpl As String
    Dim smsNOItem As Integer
    ''' <summary>
    ''' All six amounts are Double, so sums of money carry binary rounding; for example, 0.1 + 0.2
    ''' gives 0.30000000000000004 rather than exactly 0.3.
    ''' </summary>
    Dim smsGross, smsAmount, smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt As Double
    Dim smsPPhone1, smsPPhone2, smsPPhone3, smsPAdd1, smsPAdd2, smsPAdd3 As String
    Dim smsPCity, smsPState, smsPBSTNo, smsPCSTNo, smsPContactPerson, smsPFax, smsPEmail, smsPDLNo, smsPPinCode As String
    Dim smsEntryName, smsLrNo, smsLrDate, smsTrans As String
    Dim smsCases As Double
    Dim hasPartySetting As Boolean
    Dim JK_PartyForm As KbFrmCommonDataGrid
    Dim JK_ProdForm As KbFrmCommonDataGrid
    ''' <summary>
    ''' Being Public, this flag can be set from other forms. Like the other Boolean fields here, it
    ''' starts as False.
    ''' </summary>
    Public asCheckSchemeOnLostFocus As Boolean
    Dim asDoNotClearScheme As Boolean
    Dim asDPackStatus As Integer
    ''' <summary>
    ''' Because it is created with New at declaration, this instance exists from construction onward
    ''' and is reused for the form's whole life. The other object fields stay Nothing until
    ''' something assigns them.
    ''' </summary>
    Dim asLastInvGross As New pmsCommonNet4.clsSmallUtilities
    Public pmsFrmTaxDetail_TOUT As pmsFrmTaxDetails ''speed for OLAP BILL
    Public frmToutF5 As PmsfrmSaleReturn
    Public frmMultiUnit As pmsFrmMultiUnit
    ''' <summary>
    ''' These Public members can be read or replaced from outside the form. The DataTable and the
    ''' String start as Nothing, and useMultiUnit starts at 0.
    ''' </summary>
    Public dtMUnitTout As DataTable
    Public partyState As String
    Public useMultiUnit As Integer
    Dim useBillSeriesForRetailTout As Boolean
    Dim asToutPatientLayoutExpanded As Boolean
    ''' <summary>
    ''' These Const values are fixed at compile time and can't be changed at run time.
    ''' asToutPatientLayoutExpanded, declared just above them, is the only layout value here that
    ''' varies.
    ''' </summary>
    Const asToutPatientRowLeft As Integer = 3
    Const asToutPatientRowTop As Integer = 91
    Const asToutPatientLayoutDelta As Integer = 28
    ''' <summary>
    ''' Declaring objQtyF2 with Private gives it the same access as the class-level Dim fields
    ''' around it.
    ''' </summary>
    Private objQtyF2 As PmsClsPrevDetailF2F3
    Public rfDtParam2 As DataTable
    ''' <summary>
    ''' Declared As Object, so calls on userLogProduct are resolved at run time, and a missing
    ''' member only shows up when that call runs.
    ''' </summary>
    Dim userLogProduct As Object
    ''' <summary>
    ''' smsSaddress starts as Nothing, like the other String fields, until something assigns it.
    ''' </summary>
    Dim smsSaddress As String
End Class
