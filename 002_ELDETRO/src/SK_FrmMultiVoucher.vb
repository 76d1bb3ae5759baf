' Declares the controls of a Windows Forms form as fields of a Friend partial class: labels,
' buttons, group boxes, panels, a list box and a tooltip. Option Strict Off allows late binding
' and implicit narrowing conversions in this part of the class. Every control field from List2
' through btnAcGroupHead is declared WithEvents, so methods of the class can attach to their
' events with Handles clauses.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports Newtonsoft.Json
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class SK_FrmMultiVoucher
    Inherits System.Windows.Forms.Form
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Unlike the other controls, this one is Public and not WithEvents, so its events cannot be
    ''' bound with Handles clauses.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Because the field is WithEvents, assigning a new ListBox to it detaches Handles-bound
    ''' methods from the old control and attaches them to the new one.
    ''' </summary>
    Friend WithEvents List2 As System.Windows.Forms.ListBox
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Picture4 As System.Windows.Forms.Panel
    Friend WithEvents lblMoneyRecieptNo As System.Windows.Forms.Label
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents Command12 As System.Windows.Forms.Button
    Friend WithEvents Command11 As System.Windows.Forms.Button
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Command8 As System.Windows.Forms.Button
    Friend WithEvents Frame5 As System.Windows.Forms.Panel
    Friend WithEvents Command1 As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
    Friend WithEvents Command10 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Frame6 As System.Windows.Forms.GroupBox
    Friend WithEvents lblstatecode As System.Windows.Forms.Label
    Friend WithEvents lblstatename As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents lblgstin As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents btnAcGroupHead As System.Windows.Forms.Button
    ''' <summary>
    ''' A class-level Dim makes this field Private. Nothing here assigns it, so it stays Nothing
    ''' until code sets it, and without WithEvents no Handles clause can bind to its events.
    ''' </summary>
    Dim dorlelioFrmRevChargVhrobjControl As pmsFrmRevChargeVhrObjJK
End Class
