' Part of a form that hosts analytics reports: it declares tool strip and menu controls, creates
' its AnalyticsReportHostController lazily, and applies a report key by passing it to the
' controller and then updating the analytics controls' visibility. Callers set a key through
' SetAnalyticsReportKey, and the current key is read back from the controller rather than stored
' on the form.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop.Word

Partial Friend Class Form111New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public WithEvents SettingBox As System.Windows.Forms.ToolStrip
    Public WithEvents ColReportSavedBox As System.Windows.Forms.ToolStripComboBox
    Public WithEvents SettingMakeDefault As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DelSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuSaveMakeDefaultSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ComboSavedBox As System.Windows.Forms.ToolStripComboBox
    Public WithEvents MenuOverwriteSetting As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Label8_3 As System.Windows.Forms.Label
    Public WithEvents btnClose As System.Windows.Forms.Button
    Public WithEvents mnuFavorite As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFrequent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFre1 As System.Windows.Forms.ToolStripMenuItem

    Private ReadOnly Property AnalyticsController As AnalyticsReportHostController
        Get
            ' Created on first access with this form as its host, so every later access reuses the
            ' same controller instance.
            If _analyticsController Is Nothing Then
                _analyticsController = New AnalyticsReportHostController(Me)
            End If
            Return _analyticsController
        End Get
    End Property

    Private ReadOnly Property CurrentAnalyticsReportKey As String
        Get
            Return AnalyticsController.CurrentReportKey
        End Get
    End Property

    Public Sub SetAnalyticsReportKey(reportKey As String)
        AnalyticsController.SetReportKey(reportKey)
        EnsureAnalyticsButton()

        ' An empty key hides and disables BtnAnalytics, while the tool strip button and separator
        ' below are shown whatever the key; each control is skipped if it is Nothing.
        Dim hasReport As Boolean = CurrentAnalyticsReportKey.Length > 0

        If ToolStripBtnAnalytics IsNot Nothing Then
            ToolStripBtnAnalytics.Visible = True
            ToolStripBtnAnalytics.Enabled = True
        End If

        If ToolStripSeparatorAnalytics IsNot Nothing Then
            ToolStripSeparatorAnalytics.Visible = True
        End If

        If BtnAnalytics IsNot Nothing Then
            BtnAnalytics.Visible = hasReport
            BtnAnalytics.Enabled = hasReport
        End If
    End Sub

End Class
