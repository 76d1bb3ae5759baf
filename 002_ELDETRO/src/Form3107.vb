' Declares the controls and dialogs of a Windows form along with private working fields, and
' disposes the form's component container when the form is disposed explicitly. Field initializers
' create helper forms and a data table as soon as the form is constructed, before the designer
' layout code runs.
Option Strict Off
Option Explicit On
Imports ADODB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form3107
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call, not during finalization, when
        ' they may already have been collected.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases so the form's own window resources are freed.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets these controls' events be bound through Handles clauses; ToolTip1 and the
    ''' dialogs cannot be bound that way.
    ''' </summary>
    Public WithEvents Check5 As System.Windows.Forms.CheckBox
    Public WithEvents Check10 As System.Windows.Forms.CheckBox
    Public WithEvents Check7 As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Text6 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text78 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents DTPicker1 As AxMSComCtl2.AxDTPicker
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame9 As System.Windows.Forms.GroupBox
    Public cd1Font As System.Windows.Forms.FontDialog
    Public cd1Color As System.Windows.Forms.ColorDialog
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents lblPack As System.Windows.Forms.Label
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox

    Dim less As Double
    Dim L As Integer
    Dim DrpCm As Boolean

    Dim P_PrdCount As Integer
    Dim P_ProdForm As New SK_FrmProdSelectionUnv
    Dim asCheckFocus As Integer
    Dim KCount As Integer
    Dim pmsFrmOtherInfohold As New JK_FrmSaleOtherInfo
    ''' <summary>
    ''' Starts empty with no columns, and useMultiUnit starts at zero.
    ''' </summary>
    Public dtMUnitHold As New DataTable
    Public useMultiUnit As Integer = 0
    Dim JK_ProdForm As New KbFrmCommonDataGrid

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
