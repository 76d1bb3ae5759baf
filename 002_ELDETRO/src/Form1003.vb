' Declares the designer-built half of an MDI child form. The constructor builds the controls
' through InitializeComponent, attaches the form to MDIForm1 and shows that parent. Dispose
' releases the designer component container before the base form cleans up. The fields hold the
' form's buttons, plain, rich and masked text inputs, labels, group boxes, panels, check boxes,
' font and colour dialogs, and a hierarchical flex grid hosted as an ActiveX control.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form1003
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Assigning MdiParent requires MDIForm1 to be an MDI container, or WinForms throws an
        ' ArgumentException; showing the parent afterwards makes the child appear inside a visible
        ' window.
        MdiParent = MDIForm1
        MDIForm1.Show()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only for an explicit Dispose call; during finalization managed
        ' components are left alone and only the base cleanup runs.
        If Disposing Then
            ' components stays Nothing when the designer created no container-owned component, so
            ' this check keeps Dispose from dereferencing Nothing.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' The grid is a COM ActiveX control reached through its Ax interop wrapper; WithEvents lets
    ''' handlers in this class bind to its events with Handles clauses.
    ''' </summary>
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Frame5 As System.Windows.Forms.Panel
    Friend WithEvents Text14 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Command6 As System.Windows.Forms.Button
    ''' <summary>
    ''' Text6 and Text7 are MaskedTextBox controls and Text3 is a RichTextBox, unlike the other
    ''' TextN fields, so code reading them works with those types' members.
    ''' </summary>
    Friend WithEvents Text7 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Text6 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Frame6 As System.Windows.Forms.GroupBox
    Friend WithEvents Text15 As System.Windows.Forms.TextBox
    Friend WithEvents Text12 As System.Windows.Forms.TextBox
    Friend WithEvents Text11 As System.Windows.Forms.TextBox
    Friend WithEvents Text9 As System.Windows.Forms.TextBox
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Text5 As System.Windows.Forms.TextBox
    Friend WithEvents Text4 As System.Windows.Forms.TextBox
    Friend WithEvents Combo4 As System.Windows.Forms.ComboBox
    Friend WithEvents Text3 As System.Windows.Forms.RichTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Command5 As System.Windows.Forms.Button
    Friend WithEvents Text13 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The two dialogs are not WithEvents, so they raise nothing to this class; being Public, code
    ''' outside the form can also reach them.
    ''' </summary>
    Public cd1Font As System.Windows.Forms.FontDialog
    Public cd1Color As System.Windows.Forms.ColorDialog
    Friend WithEvents txtno As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' A Short holds at most 32767, so incrementing past that raises an OverflowException.
    ''' </summary>
    Dim KCount As Short

    ''' <summary>
    ''' &amp;H10 is the Win32 WM_CLOSE message number, the message that asks a window to close.
    ''' </summary>
    Const WM_CLOSE As Integer = &H10

End Class
