' Declares the controls and a few numeric fields of a Windows Forms form as one part of a partial
' class. Option Strict Off allows late binding and implicit narrowing conversions in this part,
' and Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports Newtonsoft.Json

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form305
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Declared without WithEvents, so a Handles clause cannot bind to the tooltip's events; any
    ''' handlers would have to be attached with AddHandler.
    ''' </summary>
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods attach to these controls with Handles clauses, and assigning a new
    ''' control to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame6 As System.Windows.Forms.Panel
    ''' <summary>
    ''' These MaskedTextBox fields keep Text as String, so numbers read from them need conversion,
    ''' which Option Strict Off allows to happen implicitly.
    ''' </summary>
    Friend WithEvents Text18 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Text22 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Text17 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Text24 As System.Windows.Forms.TextBox
    Friend WithEvents Text16 As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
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
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' The font and color dialogs are public and not WithEvents, so other code can reach them but
    ''' cannot bind to their events with Handles.
    ''' </summary>
    Public cd1Font As System.Windows.Forms.FontDialog
    Public cd1Color As System.Windows.Forms.ColorDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label

    ''' <summary>
    ''' Dim at class level makes this field Private; it starts at 0 and is shared by every part of
    ''' the partial class.
    ''' </summary>
    Dim P_PrdCount As Integer

    ''' <summary>
    ''' Starts at 0.0, and L and KCount below start at 0, until some code assigns them.
    ''' </summary>
    Dim less As Double
    Dim L As Integer
    Dim KCount As Integer

End Class
