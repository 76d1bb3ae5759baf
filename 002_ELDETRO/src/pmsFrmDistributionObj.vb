' Declares the designer half of a Windows form. The constructor builds the form's controls, and
' Dispose releases the designer's component container before the base form. The fields hold the
' controls, the labour charge totals and the state of a pincode distance request, all shared with
' the form's other partial code.
Option Strict Off
Option Explicit On

Imports ADODB
Imports PmsGstValidation
Imports System.Threading
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class pmsFrmDistributionObj
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' The base form must be constructed before InitializeComponent creates and attaches the
        ' controls declared below.
        MyBase.New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The container is released only on an explicit Dispose call, not during finalization,
        ' when other managed objects may already be gone.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This runs whether or not a container exists, so the base form always gets to release its
        ' own resources.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents chkModify As System.Windows.Forms.CheckBox
    Friend WithEvents lblFlag As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents lblStateCode As System.Windows.Forms.Label
    Friend WithEvents btnDocumtTransPort As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblContactPer As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblHeadQtr As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

    Dim fcs As Short
    Dim labourFocus As Boolean
    ''' <summary>
    ''' Both charge totals start at zero for each new form instance.
    ''' </summary>
    Dim directlbcharge As Double = 0
    Dim indirectlbcharge As Double = 0
    Public clickmodify As Integer = 0
    Public LOADINGAC_party As Long = 0
    Private objErr As New clsPmsErrorLog()
    Public Pincode As String = String.Empty
    Private pinDistanceBrowserButton As Button
    Private pinDistanceResultTimer As System.Windows.Forms.Timer
    Private pinDistanceResultPath As String = String.Empty
    ''' <summary>
    ''' Until it is assigned, this holds Date's default minimum value rather than Nothing.
    ''' </summary>
    Private pinDistanceRequestStartedAt As Date
    Private pinDistanceRequestId As String = String.Empty
    Private pinDistanceSourcePincode As String = String.Empty
    Private pinDistanceDestinationPincode As String = String.Empty
End Class
