' Adds a hierarchical flex grid field to the form, declared so that the form's code can handle the
' grid's events.
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Math
Imports Microsoft.Office.Interop
Imports pmsCommonnet4v2.clsFillCombo
Imports PmsGuidSourceNet4v2.ClsGlobal
Imports System.Web
Partial Friend Class Form1001
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because of WithEvents, Handles clauses bind to whichever grid this field holds, so assigning
    ''' a new grid moves those handlers to it.
    ''' </summary>
    Public WithEvents MSHFLEXBATCH As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
End Class
