' Five menu handlers each run one management report from PmsMGTReportNet4 for the period held in
' pms.cdt1 and pms.cdt2. Each shows the report either in a new Form111New window or in this form,
' chosen by NewWinFlag. Every handler follows the same order. It calls the report's _MAIN method,
' copies the returned two-dimensional array (key "2") cell by cell into pms.DispRecord, then uses
' the row index returned under key "1" to read the period back into pms.cdt1 and pms.cdt2. Each
' run overwrites pms.retval2, pms.DispRecord and dispstack, so the last report run sets the period
' and record position the next one starts from. Each handler ends by calling
' JK_SettingDisplayBoard on whichever form received the report.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.VisualBasic.Compatibility
Imports System.Data.SqlClient
Imports System.String
Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
    ''' <summary>
    ''' Runs ProductLedgerByInvoiceArea_MAIN; the four handlers below differ from this one only in
    ''' the report method they call.
    ''' </summary>
    Public Sub mnuproductledbyinvarea_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuproductledbyinvarea.Click
        ' Any runtime error, including one raised inside the report call or the array copy, is
        ' skipped and execution continues with the next statement, so a failed run can leave
        ' pms.DispRecord and the dates partly updated.
        On Error Resume Next
        Dim dtmEndDate As Date
        Dim dtmStartDate As Date
        Dim cmd As SqlCommand
        Dim auto_rstr As Object
        Dim dtmStartDate1 As Date
        Dim dtmEndDate1 As Date
        ' The report starts from the period last stored by any of these handlers, not from a value
        ' entered in this handler.
        dtmStartDate1 = pms.cdt1
        dtmEndDate1 = pms.cdt2
        Dim pmsmgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        ' Both locals are new forms. In the new-window branch f111 is pointed at f111New, so both
        ' names refer to the window that gets the report. In the other branch f111 is never shown
        ' and Me is used instead.
        Dim f111 As New Form111New
        Dim f111New As New Form111New
        If NewWinFlag > 0 Then
            f111 = f111New
            ' The report fills the new window and also receives dispstack and pms.DispRecord. It
            ' returns a keyed result whose "2" entry is the record table and whose "1" entry is a
            ' row index into it.
            pms.retval2 = pmsmgtReport.ProductLedgerByInvoiceArea_MAIN(f111, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            ' The copy uses the bounds of the returned array in both dimensions, so cells of
            ' pms.DispRecord outside those bounds keep their earlier contents.
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            f111New.MSHFlexGrid1.Focus()
        Else
            ' Same-window path: this form is run through Form111Clear and both combo boxes are
            ' hidden before the report writes into Me.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = pmsmgtReport.ProductLedgerByInvoiceArea_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            MSHFlexGrid1.Focus()
        End If
        ' dispstack takes the returned row index, so the next report call from any handler
        ' receives it.
        dispstack = pms.retval2.Item("1")
        Dim HdrArr() As String
        Dim DcellIndex As Integer
        DcellIndex = pms.retval2.Item("1")
        ' Column 0 of the returned row holds a header string whose second "|PMS|" field gives the
        ' column holding the start date; the end date sits in the next column.
        HdrArr = VB.Split(pms.DispRecord(DcellIndex, 0), "|PMS|")
        dtmStartDate1 = pms.DispRecord(DcellIndex, HdrArr(1))
        ' With Option Strict Off the string field is converted for the addition. For example, a
        ' header "A|PMS|5" reads the start date from column 5 and the end date from column 6.
        dtmEndDate1 = pms.DispRecord(DcellIndex, HdrArr(1) + 1)
        ' Writing the read-back dates into the shared period makes them the starting period for
        ' the next report from any of these menus.
        pms.cdt1 = dtmStartDate1
        pms.cdt2 = dtmEndDate1
        ' IIf evaluates both arguments but returns the new window only when NewWinFlag is
        ' positive, matching the form that received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f111, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs ProductLedgerByInvoiceHead_MAIN with the same arguments as the handler above, including
    ''' empty strings and 0 as the last three, and the same copy and read-back steps.
    ''' </summary>
    Public Sub mnuproductledbyinvhead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuproductledbyinvhead.Click
        On Error Resume Next
        Dim dtmEndDate As Date
        Dim dtmStartDate As Date
        Dim cmd As SqlCommand
        Dim auto_rstr As Object
        Dim dtmStartDate1 As Date
        Dim dtmEndDate1 As Date
        dtmStartDate1 = pms.cdt1
        dtmEndDate1 = pms.cdt2
        Dim pmsmgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f111 As New Form111New
        Dim f111New As New Form111New
        If NewWinFlag > 0 Then
            f111 = f111New
            pms.retval2 = pmsmgtReport.ProductLedgerByInvoiceHead_MAIN(f111, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            f111New.MSHFlexGrid1.Focus()
        Else
            ' As in the area report, the current form is reset and its combo boxes hidden only
            ' when no new window is requested.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = pmsmgtReport.ProductLedgerByInvoiceHead_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)


            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            MSHFlexGrid1.Focus()
        End If
        ' If the header cell has no second "|PMS|" field, HdrArr(1) raises an error that is
        ' skipped. The dates then keep the values read from pms.cdt1 and pms.cdt2, which are
        ' written back unchanged.
        dispstack = pms.retval2.Item("1")
        Dim HdrArr() As String
        Dim DcellIndex As Integer
        DcellIndex = pms.retval2.Item("1")
        HdrArr = VB.Split(pms.DispRecord(DcellIndex, 0), "|PMS|")
        dtmStartDate1 = pms.DispRecord(DcellIndex, HdrArr(1))
        dtmEndDate1 = pms.DispRecord(DcellIndex, HdrArr(1) + 1)
        pms.cdt1 = dtmStartDate1
        pms.cdt2 = dtmEndDate1
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f111, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_HQRWiseGroupwiseProdSaleReport_MAIN through the same new-window choice, array copy
    ''' and period read-back.
    ''' </summary>
    Public Sub mnuterranalysisgroupproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisgroupproduct.Click
        On Error Resume Next
        Dim dtmEndDate As Date
        Dim dtmStartDate As Date
        Dim cmd As SqlCommand
        Dim auto_rstr As Object
        Dim dtmStartDate1 As Date
        Dim dtmEndDate1 As Date
        dtmStartDate1 = pms.cdt1
        dtmEndDate1 = pms.cdt2
        Dim pmsmgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f111 As New Form111New
        Dim f111New As New Form111New
        If NewWinFlag > 0 Then
            f111 = f111New
            pms.retval2 = pmsmgtReport.SK_HQRWiseGroupwiseProdSaleReport_MAIN(f111, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            ' In the new-window branch only the new form's grid gets focus; this form's grid and
            ' combo boxes are left as they were.
            f111New.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = pmsmgtReport.SK_HQRWiseGroupwiseProdSaleReport_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")
        Dim HdrArr() As String
        Dim DcellIndex As Integer
        DcellIndex = pms.retval2.Item("1")
        HdrArr = VB.Split(pms.DispRecord(DcellIndex, 0), "|PMS|")
        dtmStartDate1 = pms.DispRecord(DcellIndex, HdrArr(1))
        dtmEndDate1 = pms.DispRecord(DcellIndex, HdrArr(1) + 1)
        pms.cdt1 = dtmStartDate1
        pms.cdt2 = dtmEndDate1
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f111, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_HQRPerformanceReport_MAIN through the same steps, starting from the period the
    ''' previous report left in pms.cdt1 and pms.cdt2.
    ''' </summary>
    Public Sub mnuterranalysisHqtrperformance_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisHqtrperformance.Click
        On Error Resume Next
        Dim dtmEndDate As Date
        Dim dtmStartDate As Date
        Dim cmd As SqlCommand
        Dim auto_rstr As Object
        Dim dtmStartDate1 As Date
        Dim dtmEndDate1 As Date
        dtmStartDate1 = pms.cdt1
        dtmEndDate1 = pms.cdt2
        Dim pmsmgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f111 As New Form111New
        Dim f111New As New Form111New
        If NewWinFlag > 0 Then
            f111 = f111New
            pms.retval2 = pmsmgtReport.SK_HQRPerformanceReport_MAIN(f111, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            f111New.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = pmsmgtReport.SK_HQRPerformanceReport_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")
        Dim HdrArr() As String
        Dim DcellIndex As Integer
        ' The index stored in dispstack is the same value used here to find the header row.
        DcellIndex = pms.retval2.Item("1")
        HdrArr = VB.Split(pms.DispRecord(DcellIndex, 0), "|PMS|")
        dtmStartDate1 = pms.DispRecord(DcellIndex, HdrArr(1))
        dtmEndDate1 = pms.DispRecord(DcellIndex, HdrArr(1) + 1)
        pms.cdt1 = dtmStartDate1
        pms.cdt2 = dtmEndDate1
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f111, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_MasterReportParty_MAIN through the same steps as the other handlers.
    ''' </summary>
    Public Sub mnuterranalysisMasterParty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisMasterParty.Click
        On Error Resume Next
        Dim dtmEndDate As Date
        Dim dtmStartDate As Date
        Dim cmd As SqlCommand
        Dim auto_rstr As Object
        Dim dtmStartDate1 As Date
        Dim dtmEndDate1 As Date
        dtmStartDate1 = pms.cdt1
        dtmEndDate1 = pms.cdt2
        Dim pmsmgtReport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f111 As New Form111New
        Dim f111New As New Form111New
        If NewWinFlag > 0 Then
            f111 = f111New
            pms.retval2 = pmsmgtReport.SK_MasterReportParty_MAIN(f111, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            f111New.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = pmsmgtReport.SK_MasterReportParty_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtmStartDate1, dtmEndDate1, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            auto_rstr = pms.retval2.Item("2")
            Dim r1, c1 As Object
            For r1 = LBound(auto_rstr) To UBound(auto_rstr)
                For c1 = LBound(auto_rstr, 2) To UBound(auto_rstr, 2)
                    pms.DispRecord(r1, c1) = auto_rstr(r1, c1)
                Next c1
            Next r1
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")
        Dim HdrArr() As String
        Dim DcellIndex As Integer
        DcellIndex = pms.retval2.Item("1")
        ' The header split and date columns follow the same layout as in the other reports, so the
        ' period read back depends on this report writing its header row at the returned index.
        HdrArr = VB.Split(pms.DispRecord(DcellIndex, 0), "|PMS|")
        dtmStartDate1 = pms.DispRecord(DcellIndex, HdrArr(1))
        dtmEndDate1 = pms.DispRecord(DcellIndex, HdrArr(1) + 1)
        pms.cdt1 = dtmStartDate1
        pms.cdt2 = dtmEndDate1
        ' The display board call targets the new window when NewWinFlag is positive and this form
        ' otherwise, matching the form that received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f111, Me), 0)
    End Sub
   
End Class
