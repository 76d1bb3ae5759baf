' Declares the fields of a Windows Forms form: designer controls such as buttons, labels, text
' boxes, panels, a group box, a check box and font and color dialogs, plus form-level state. That
' state covers Boolean display flags, counters, Double running figures, party and code values, two
' DAO recordsets and an Object-typed field. Every field starts at its type default, so flags are
' False, numbers zero and strings and objects Nothing until other code sets them. Option Strict
' Off lets members of Object-typed fields be called without casts, resolved at run time.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Data.SqlClient
Imports System.Threading
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports MANTRA.MFS100
Imports ELDETRO.clsBLSales
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Net.Http.Headers


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form12
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods bind to these controls with Handles clauses; assigning a new control
    ''' to such a field moves the bound handlers to the new instance.
    ''' </summary>
    Friend WithEvents Command11 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Frame4 As System.Windows.Forms.Panel
    Friend WithEvents _txtCommon_6 As System.Windows.Forms.TextBox
    Friend WithEvents Command13 As System.Windows.Forms.Button
    Friend WithEvents Text54 As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents LabelAdj1 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Command14 As System.Windows.Forms.Button
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents _txtCommon_4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These two dialogs lack WithEvents, so no Handles clause can attach to them; being Public,
    ''' other classes can reach them through the form instance.
    ''' </summary>
    Public cd1Font As System.Windows.Forms.FontDialog
    Public cd1Color As System.Windows.Forms.ColorDialog
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtProdPos As System.Windows.Forms.TextBox
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents pnlCreditHead As System.Windows.Forms.Panel
    Friend WithEvents instrateTextBox As TextBox
    Friend WithEvents traderateTextBox As TextBox
#End Region

#Region "Declaration Area"


    ''' <summary>
    ''' Dim at class level makes these fields Private, and each Boolean starts False.
    ''' </summary>
    Dim DrpCm As Boolean
    Dim Showpcode As Boolean
    Dim ShowProd As Boolean
    Dim ShowStatus As Boolean
    Dim showTaxplan As Boolean
    Dim ShowGodown As Boolean
    Dim ShowBillseries As Boolean
    Dim P_Cl As String
    Dim ShowSalesPer As Boolean
    Dim ShowSalesPerBill As Boolean
    Dim P_PrdCount As Integer
    Public focusFlagCRD As Boolean
    ''' <summary>
    ''' Short holds -32768 to 32767; with VB's default overflow checking, stepping past that range
    ''' throws OverflowException.
    ''' </summary>
    Private KCount As Short


    Private smsNOItem As Short
    ''' <summary>
    ''' These Double figures start at zero; as binary floating point they can carry small rounding
    ''' errors when summed.
    ''' </summary>
    Private smsGross As Double
    Private smsAmount As Double
    Private smsTaxAmt As Double
    Private smsDiscAmount As Double

    Private smsPaidAmt As Double
    Private smsBalanceAmt As Double

    Dim smsPartyCode As String


    ''' <summary>
    ''' Held at form level, these recordsets stay referenced between method calls for as long as
    ''' these fields point to them.
    ''' </summary>
    Dim Mtableparty As Microsoft.Office.Interop.Access.Dao.Recordset
    Dim Mtablecompany As Microsoft.Office.Interop.Access.Dao.Recordset
    Dim Ps_code As Integer
    Dim cs_code As Integer
    ''' <summary>
    ''' Declared As Object, so with Option Strict Off its member calls are late-bound; a missing
    ''' member fails only at run time with MissingMemberException.
    ''' </summary>
    Dim PopupMenuFrm1 As Object
    Private rkCheckSchemeOnLostFocus As Boolean
    ''' <summary>
    ''' Public Integer, readable from other classes through the form, starts at zero.
    ''' </summary>
    Public useMultiUnit As Integer
#End Region

End Class
