' Declares part of a Windows Forms window: one dialog field each for opening, saving, fonts,
' colors and printing, plus a tooltip, a menu item whose events can be handled, and a few integer
' state fields.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Microsoft.VisualBasic.ApplicationServices


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form111
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
    Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Public CommonDialog1Font As System.Windows.Forms.FontDialog
    Public CommonDialog1Color As System.Windows.Forms.ColorDialog
    Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' Declared WithEvents so that methods of this class can handle its events through a Handles
    ''' clause.
    ''' </summary>
    Friend WithEvents OutletTargetVsAchievementToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' Dim at class level makes this field Private to the form.
    ''' </summary>
    Dim NewWinFlag As Integer

    ''' <summary>
    ''' Public here still reaches only this assembly, because the class itself is Friend.
    ''' </summary>
    Public dispstack As Integer
    Public intDragColumn As Short

End Class
