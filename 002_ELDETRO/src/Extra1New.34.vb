' Runs the daily salesman, headquarters and company summary report, and gives an analytics host
' this form's grid, content panel and caption. The click handler fills either a new form or this
' form through the summary routine. It copies the returned two-dimensional data into DispRecord
' and sets DispStack. It then reads a start and end date from a grid row to update the shared
' cdt1/cdt2 range before refreshing the display.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports pms_wordModule
Imports Newtonsoft.Json
Imports System.Net.Http
Imports AxMSHierarchicalFlexGridLib
Imports AxMSHierarchicalFlexGridLib.FlexCellProperty

Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Private Sub DailySalesmanHQtrSaleCompanyHqtr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DailySalesmanHQtrSaleCompanyHqtr.Click
        'Doted Coding D Daily Salesman Hqtr Sale Company Hqtr
        On Error Resume Next

        Dim retval2Data
        Dim I, J
        Dim D1, D2 As Date
        D1 = cdt1
        D2 = cdt2
        Dim Data1 As PmsSmEssNet.PmsSmEssNet = New PmsSmEssNet.PmsSmEssNet
        Dim DispExtra1New As New Extra1New
        Dim DispExtra1NewB As New Extra1New
        Dim SMCodes() As String
        Dim RowIndex As Integer
        If NewWinFlag > 0 Then  ''Coding for newwindow mode
            ' Both variables now point to the same new form, so the report, focus and display
            ' calls all go to it.
            DispExtra1New = DispExtra1NewB

            retval2 = Data1.as_SalesmanHqtrCompanySummary_Main(DispExtra1New, ADOStrcnn,
                UseReportDateUniv, D1, D2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Key "2" holds the grid data and key "1" holds the stack value.
            retval2Data = retval2("2")
            For I = LBound(retval2Data, 1) To UBound(retval2Data, 1)
                For J = LBound(retval2Data, 2) To UBound(retval2Data, 2)
                    DispRecord(I, J) = retval2Data(I, J)
                Next J
            Next I
            DispExtra1NewB.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = Data1.as_SalesmanHqtrCompanySummary_Main(Me, ADOStrcnn,
                UseReportDateUniv, D1, D2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval2Data = retval2("2")
            For I = LBound(retval2Data, 1) To UBound(retval2Data, 1)
                For J = LBound(retval2Data, 2) To UBound(retval2Data, 2)
                    DispRecord(I, J) = retval2Data(I, J)
                Next J
            Next I
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        RowIndex = retval2("1")
        ' The cell holds "|PMS|"-separated codes. For "a|PMS|3|PMS|7", the row is 7, the start
        ' date comes from column 3 and the end date from column 4.
        SMCodes = Split(DispRecord(RowIndex, 0), "|PMS|")
        RowIndex = CInt(Val(SMCodes(2)))
        D1 = DispRecord(RowIndex, SMCodes(1))
        D2 = DispRecord(RowIndex, SMCodes(1) + 1)
        cdt1 = D1
        cdt2 = D2
        ' IIf evaluates both arguments and picks the form that received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, DispExtra1New, Me), 0)
    End Sub

    Public Sub ShowAnalyticsPreview(context As AnalyticsReportContext) Implements IAnalyticsReportHost.ShowAnalyticsPreview
        ' Preview is handled entirely by AnalyticsController.
        AnalyticsController.ShowPreview(context)
    End Sub

    ''' <summary>
    ''' Reachable only through the interface, and returns this form as the owner.
    ''' </summary>
    Private ReadOnly Property IAnalyticsReportHost_AnalyticsOwnerForm As Form Implements IAnalyticsReportHost.AnalyticsOwnerForm
        Get
            Return Me
        End Get
    End Property

    Private ReadOnly Property IAnalyticsReportHost_AnalyticsGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid Implements IAnalyticsReportHost.AnalyticsGrid
        Get
            Return MSHFlexGrid1
        End Get
    End Property

    Private ReadOnly Property IAnalyticsReportHost_AnalyticsContentPanel As ToolStripContentPanel Implements IAnalyticsReportHost.AnalyticsContentPanel
        Get
            Return ToolStripContainer1.ContentPanel
        End Get
    End Property

    Private ReadOnly Property IAnalyticsReportHost_AnalyticsReportCaption As String Implements IAnalyticsReportHost.AnalyticsReportCaption
        Get
            Return Me.Text
        End Get
    End Property

End Class
