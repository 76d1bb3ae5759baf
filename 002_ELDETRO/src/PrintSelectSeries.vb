' Declares fields of the PrintSelectSeries form: a tooltip, a note label, an invoice number, a
' settings table, a GST API user, and stored size and rectangle values for the eWay layout.
Imports System.ComponentModel
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Net.Mail
Imports Newtonsoft.Json
Imports PmsGstValidationDll
Imports PmsGstValidationDll.clsMain
Imports Newtonsoft.Json.Linq

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As ToolTip
    Friend WithEvents LblNote As Label

    Dim GInvno As String
    Dim dtSetting As DataTable
    Dim GstApiUser As PmsGstValidationDll.clsApiUser
    ''' <summary>
    ''' Size and Rectangle are value types, so these fields hold copies rather than live control
    ''' bounds.
    ''' </summary>
    Dim eWayCompactClientSize As Size
    Dim eWayGridBounds As Rectangle
    Dim eWayGridInnerBounds As Rectangle
    Dim eWayActionBounds As Rectangle
    Dim eWayFilterBounds As Rectangle
    Dim eWayWarningBounds As Rectangle
    Dim invoiceComplianceBrowserButton As Button
End Class
