' Declares the controls and instance fields of a Windows Forms form, as one part of a partial
' class. Each control except ToolTip1 is declared WithEvents, so any method in the class with a
' matching Handles clause is hooked to that control's events when the field is assigned. Importing
' the class's own name lets its shared members and nested types be used without qualification.
' OleDb and DAO are imported for database work.
Imports ELDETRO.Sk_frmProcess
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sk_frmProcess
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' IContainer that can hold non-visual components, such as a ToolTip, so they can be disposed
	''' together with the form.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Public rather than Friend, and not WithEvents, so code outside the assembly can reach it,
	''' but no Handles clause can bind to its events.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' With WithEvents, assigning a new TextBox to this field moves any Handles-bound handlers from
	''' the old instance to the new one. Setting it to Nothing detaches them.
	''' </summary>
	Friend WithEvents Text43 As System.Windows.Forms.TextBox
	Friend WithEvents Label39 As System.Windows.Forms.Label
	Friend WithEvents label8 As System.Windows.Forms.Label
	Friend WithEvents Label31 As System.Windows.Forms.Label
	Friend WithEvents Label26 As System.Windows.Forms.Label
	Friend WithEvents Label25 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
	Friend WithEvents Command9 As System.Windows.Forms.Button
	Friend WithEvents Text26 As System.Windows.Forms.TextBox
	Friend WithEvents Text9 As System.Windows.Forms.TextBox
	Friend WithEvents Text7 As System.Windows.Forms.TextBox
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label37 As System.Windows.Forms.Label
	Friend WithEvents Label30 As System.Windows.Forms.Label
	Friend WithEvents Label24 As System.Windows.Forms.Label
	Friend WithEvents Label23 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label38 As System.Windows.Forms.Label
	Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
	Friend WithEvents Command8 As System.Windows.Forms.Button
	Friend WithEvents Command7 As System.Windows.Forms.Button
	Friend WithEvents Text34 As System.Windows.Forms.TextBox
	Friend WithEvents Text40 As System.Windows.Forms.TextBox
	Friend WithEvents Option2 As System.Windows.Forms.RadioButton
	Friend WithEvents Option1 As System.Windows.Forms.RadioButton
	Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents Label29 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
	Friend WithEvents Check2 As System.Windows.Forms.CheckBox
	Friend WithEvents Option4 As System.Windows.Forms.RadioButton
	Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
	Friend WithEvents Label40 As System.Windows.Forms.Label
	Friend WithEvents Label36 As System.Windows.Forms.Label
	Friend WithEvents Label33 As System.Windows.Forms.Label
	Friend WithEvents Label32 As System.Windows.Forms.Label
	Friend WithEvents Label28 As System.Windows.Forms.Label
	Friend WithEvents Label27 As System.Windows.Forms.Label
	Friend WithEvents Label21 As System.Windows.Forms.Label
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Text-box columns for a DataGridView. Cells in these columns are edited and shown as text.
	''' </summary>
	Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column10 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column18 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column19 As System.Windows.Forms.DataGridViewTextBoxColumn
	''' <summary>
	''' Public String, so code outside the form can set it. It is Nothing until assigned.
	''' </summary>
	Public plan As String
	''' <summary>
	''' Holds a reference to another form instance. It is Nothing until assigned, so members must
	''' not be called on it before then.
	''' </summary>
	Private P_ProdForm As SK_FrmProdSelectionUnv
	''' <summary>
	''' Dim at class level makes these fields Private to each form instance. Strings start as
	''' Nothing, not as empty strings.
	''' </summary>
	Dim KSql As String
    Dim P_H As String
    Dim P_W As String
    Dim P_A As String
    ''' <summary>
    ''' DAO Database from the Access interop library. It is a COM object and stays Nothing until a
    ''' database is opened into it.
    ''' </summary>
    Private DbM As Database
	''' <summary>
	''' Each Boolean flag starts as False for every new form instance and is kept separately per
	''' instance.
	''' </summary>
	Dim isProdSNameQtyBoxOpen As Boolean
    Dim isPChargeAmtBoxOpen As Boolean
    Dim isPChargePercentBoxOpen As Boolean
End Class
