' Declares the fields of one part of a partial Windows Forms class: the designer-created controls,
' timers and dialogs, then a few value flags and counters, a DataTable, and references to grid,
' batch-list and barcode helper objects. The fields that set up these controls, handle their
' events or use the remaining fields are not in this part of the class.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Management
Imports System.IO.Ports
Imports PmsFunctionsNet4V2
Imports System.ComponentModel


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class Form4103
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets Handles clauses in the class bind to these controls' events, and assigning a
    ''' new instance to the field moves those bindings to the new control.
    ''' </summary>
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Combo5 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Frame9 As System.Windows.Forms.GroupBox
    Friend WithEvents Command6 As System.Windows.Forms.Button
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    ''' <summary>
    ''' Frame6 is a Panel, while the other FrameN fields are GroupBoxes, so it has no caption of its
    ''' own.
    ''' </summary>
    Friend WithEvents Frame6 As System.Windows.Forms.Panel
    Friend WithEvents Text18 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Text17 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Frame5 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' cd1Font and cd1Color are Public, unlike most controls here, so code outside the class can
    ''' reach them through a form instance.
    ''' </summary>
    Public cd1Font As System.Windows.Forms.FontDialog
    Public cd1Color As System.Windows.Forms.ColorDialog
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
#End Region
    Dim less As Double
    Dim L As Integer
    Dim DrpCm As Boolean

#Region "Autoclose Popup"
    ''' <summary>
    ''' As a Boolean field it starts False until code sets it.
    ''' </summary>
    Private isFormClosing As Boolean

    Private Const WN_Close As Integer = &H10

#End Region
    ''' <summary>
    ''' The field is Nothing until something assigns a table, so readers must check for Nothing
    ''' first.
    ''' </summary>
    Public dtMUnitrplout As DataTable
    ''' <summary>
    ''' An Integer field that starts at 0 until assigned.
    ''' </summary>
    Public useMultiUnit As Integer

#Region "Prod Ledger Declaration"
    Dim P_PrdCount As Integer
    ''' <summary>
    ''' JK_ProdForm has no New and stays Nothing until assigned.
    ''' </summary>
    Dim JK_ProdForm As KbFrmCommonDataGrid
    Dim ShowProd As Boolean
    ''' <summary>
    ''' JK_PartyForm, by contrast, is created by its initializer each time a Form4103 instance is
    ''' constructed.
    ''' </summary>
    Dim JK_PartyForm As New KbFrmCommonDataGrid
    Dim ShowPPcode_1 As Boolean
    ''' <summary>
    ''' objBarcode and frmBatch start as Nothing, as their declarations have no New.
    ''' </summary>
    Dim objBarcode As clsPmsFormInformations
    Dim frmBatch As asFrmBatchList_net
#End Region
    Dim KCount As Integer

End Class
