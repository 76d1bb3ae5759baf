' Declares the form's designer fields: a tooltip, open, save, font, color and print dialogs, a
' button and the Bckcolor field.
#Region "Imports"
Option Strict Off
Option Explicit On

Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports Word = Microsoft.Office.Interop.Word
Imports System.Net.Http
Imports ELDETRO.Proc
Imports ELDETRO.CommonData
#End Region
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Sk_FrmPara
#Region "Variables"
    Inherits System.Windows.Forms.Form
#End Region

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' WithEvents lets Handles Button1.Click handlers attach automatically when the field is
    ''' assigned.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Typed Object, so with Option Strict Off its member calls bind at run time.
    ''' </summary>
    Private Bckcolor As Object

End Class
