' Declares the control fields of a designer-generated Windows Forms form: text boxes, buttons,
' labels, a check box, two group boxes, a tooltip and the standard file, font, color and print
' dialogs. Methods of the class can attach to the events of fields marked WithEvents through
' Handles clauses, and assigning a new control to such a field moves those handlers onto it.
Imports System.Data.OleDb
Imports pmsCommonNet4v2.PmsCommon
Imports Newtonsoft.Json
Imports System.Net.Http
Imports pmsCommonNet4v2


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TxtRemoveFileName As System.Windows.Forms.TextBox
    Friend WithEvents Command4 As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Command2 As System.Windows.Forms.Button
    Friend WithEvents Text28 As System.Windows.Forms.TextBox
    Friend WithEvents TxtGodownNo As System.Windows.Forms.TextBox
    Friend WithEvents Command12 As System.Windows.Forms.Button
    Friend WithEvents Text27 As System.Windows.Forms.TextBox
    Friend WithEvents Text26 As System.Windows.Forms.TextBox
    Friend WithEvents Text25 As System.Windows.Forms.TextBox
    Friend WithEvents Text22 As System.Windows.Forms.TextBox
    Friend WithEvents Text17 As System.Windows.Forms.TextBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Text15 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These dialog fields are public and lack WithEvents, so other code can use them directly, but
    ''' their events can only be wired with AddHandler.
    ''' </summary>
    Public cd1Open As System.Windows.Forms.OpenFileDialog
    Public cd1Save As System.Windows.Forms.SaveFileDialog
    Public cd1Font As System.Windows.Forms.FontDialog
    Public cd1Color As System.Windows.Forms.ColorDialog
    Public cd1Print As System.Windows.Forms.PrintDialog
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label31 As Label
    Friend WithEvents Label32 As Label
    ''' <summary>
    ''' Starts as False, like any Boolean field, until code in the class sets it.
    ''' </summary>
    Private rKimageUpdate As Boolean
End Class
