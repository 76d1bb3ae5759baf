' Menu handlers that run a report through an external report object and show its result in a grid.
' Each handler picks its target from NewWinFlag: a fresh Form11New when it is above zero,
' otherwise this form after clearing it and hiding both combos. The report call returns a keyed
' result. Entry "2" is a two-dimensional array that is copied cell by cell into the shared
' pms.DispRecord, and entry "1" becomes pms.DispStack. The report's date range is then read back
' from that record. The board setup call runs last, after DispStack and DispRecord already hold
' the new report.
Imports VB = Microsoft.VisualBasic
Imports PmsConversionNet
Imports ADOX
Imports System.IO.Compression


Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the company-wise collection report for the session range pms.cdt1 to pms.cdt2, then
    ''' saves the range the report actually used back into those globals.
    ''' </summary>
    Sub mnucompanywiseoutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucompanywiseoutstanding1.Click
        ' Any failing step is skipped silently. If the result has no "2" entry, for example, the
        ' grid setup still runs with whatever DispRecord already holds.
        On Error Resume Next
        Dim arr As Object
        Dim j As Object
        Dim k As Object
        Dim curdate1 As Date
        Dim curdate2 As Date
        curdate1 = pms.cdt1
        curdate2 = pms.cdt2
        Dim objstats As New PmsEssReportNet.ReportEssNet
        Dim Ol As New Form11New
        Dim o11 As New Form11New
        ' Ol and o11 both start as separate new forms. Assigning Ol = o11 makes them the same
        ' instance, so focusing o11 and passing Ol to the board setup act on the one window the
        ' report filled.
        If NewWinFlag > 0 Then
            Ol = o11
            ' DispStack and DispRecord are passed in as the current state. The report returns its
            ' output in retval2 rather than relying on these arguments.
            pms.retval2 = objstats.MR_CollectionCompanyWise_MAIN(Ol, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            ' The copy uses the returned array's own lower and upper bounds in both dimensions.
            ' DispRecord must already be at least that large, or the out-of-range writes are
            ' skipped under Resume Next.
            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            ' Tags the new window with the analytics key for this report. The else branch applies
            ' the same key to this form.
            Ol.SetAnalyticsReportKey("Analysis_Collection_Report_Company_Wise")
            o11.MSHFlexGrid1.Focus()
        Else
            ' Clearing first keeps rows from a previous report out of the reused grid.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objstats.MR_CollectionCompanyWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            SetAnalyticsReportKey("Analysis_Collection_Report_Company_Wise")
            MSHFlexGrid1.Focus()
        End If

        ' Entry "1" serves as the index of the record row that carries this report's metadata, and
        ' it is also stored as the display stack position.
        pms.DispStack = pms.retval2("1")
        Dim hj As Integer
        Dim spstdt() As String
        hj = pms.retval2("1")
        ' Column 0 of that row holds a "|PMS|"-separated string whose second part is a column
        ' number. For "x|PMS|5", column 5 holds the start date and column 6 the end date. The
        ' string "5" plus 1 is evaluated numerically as 6.
        spstdt = Split(pms.DispRecord(hj, 0), "|PMS|")
        curdate1 = pms.DispRecord(hj, spstdt(1))
        curdate2 = pms.DispRecord(hj, spstdt(1) + 1)
        ' Later reports start from the range this report settled on.
        pms.cdt1 = curdate1
        pms.cdt2 = curdate2
        ' IIf evaluates both forms, but only the selected one, the new window or this form, is set
        ' up as the display board.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ol, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow for the date-wise stock summary. The report call takes no trailing filter
    ''' arguments, and no analytics key is set.
    ''' </summary>
    Sub mnudatewisestockstatement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnudatewisestockstatement.Click
        On Error Resume Next
        Dim arr As Object
        Dim j As Object
        Dim k As Object
        Dim curdate1 As Date
        Dim curdate2 As Date
        curdate1 = pms.cdt1
        curdate2 = pms.cdt2

        Dim objstats As New PmsEssacNet.PmsEssac4
        Dim KeyFd As String = String.Empty
        Dim Ol As New Form11New
        Dim o11 As New Form11New
        If NewWinFlag > 0 Then
            Ol = o11
            pms.retval2 = objstats.RG_StockSummaryDateWise(Ol, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator)

            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            o11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objstats.RG_StockSummaryDateWise(Me, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator)

            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' The dates read back from the record are overwritten on the next lines by the unchanged
        ' session globals. As a result, pms.cdt1 and pms.cdt2 keep their earlier values after this
        ' report.
        pms.DispStack = pms.retval2("1")
        Dim hj As Integer
        Dim spstdt() As String
        hj = pms.retval2("1")
        spstdt = Split(pms.DispRecord(hj, 0), "|PMS|")
        curdate1 = pms.DispRecord(hj, spstdt(1))
        curdate2 = pms.DispRecord(hj, spstdt(1) + 1)

        curdate1 = pms.cdt1
        curdate2 = pms.cdt2

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ol, Me), 0)
    End Sub
    ''' <summary>
    ''' Same flow as the company-wise handler for the area-wise ledger report, using the PmsEssac4
    ''' object. It passes two empty strings and 0 as trailing arguments and sets no analytics key.
    ''' </summary>
    Sub mnuledgerareawise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuledgerareawise.Click
        On Error Resume Next
        Dim arr As Object
        Dim j As Object
        Dim k As Object
        Dim curdate1 As Date
        Dim curdate2 As Date
        curdate1 = pms.cdt1
        curdate2 = pms.cdt2

        ' Created whichever branch runs. Only the target form passed to it differs.
        Dim objstats As New PmsEssacNet.PmsEssac4
        Dim Ol As New Form11New
        Dim o11 As New Form11New

        If NewWinFlag > 0 Then
            Ol = o11
            pms.retval2 = objstats.RG_LedgerArea_Main(Ol, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            o11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objstats.RG_LedgerArea_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2("1")
        Dim hj As Integer
        Dim spstdt() As String
        hj = pms.retval2("1")
        spstdt = Split(pms.DispRecord(hj, 0), "|PMS|")
        curdate1 = pms.DispRecord(hj, spstdt(1))
        curdate2 = pms.DispRecord(hj, spstdt(1) + 1)
        pms.cdt1 = curdate1
        pms.cdt2 = curdate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ol, Me), 0)
    End Sub

    ''' <summary>
    ''' Group information report. It follows the shared flow, with two empty strings as trailing
    ''' arguments and no numeric argument.
    ''' </summary>
    Sub mnulistaccallCustomgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnulistaccallCustomgroup.Click
        On Error Resume Next
        Dim arr As Object
        Dim j As Object
        Dim k As Object
        Dim curdate1 As Date
        Dim curdate2 As Date
        curdate1 = pms.cdt1
        curdate2 = pms.cdt2
        Dim objstats As New PmsEssReportNet.ReportEssNet
        Dim Ol As New Form11New
        Dim o11 As New Form11New
        If NewWinFlag > 0 Then
            Ol = o11
            ' The result is copied into DispRecord straight after the call, before o11 receives
            ' focus.
            pms.retval2 = objstats.SK_GroupInformationReport_Main(Ol, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")
            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            o11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objstats.SK_GroupInformationReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")
            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2("1")
        Dim hj As Integer
        Dim spstdt() As String
        hj = pms.retval2("1")
        spstdt = Split(pms.DispRecord(hj, 0), "|PMS|")
        curdate1 = pms.DispRecord(hj, spstdt(1))
        curdate2 = pms.DispRecord(hj, spstdt(1) + 1)
        pms.cdt1 = curdate1
        pms.cdt2 = curdate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ol, Me), 0)
    End Sub
    ''' <summary>
    ''' Account group listing. Same target choice, copy, date read-back and board setup as the
    ''' handlers above.
    ''' </summary>
    Sub mnulistaccgroup_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnulistaccgroup.Click
        On Error Resume Next
        Dim arr As Object
        Dim j As Object
        Dim k As Object
        Dim curdate1 As Date
        Dim curdate2 As Date
        curdate1 = pms.cdt1
        curdate2 = pms.cdt2
        Dim objstats As New PmsEssReportNet.ReportEssNet
        Dim Ol As New Form11New
        Dim o11 As New Form11New
        If NewWinFlag > 0 Then
            Ol = o11
            ' Called with the same argument order as the group information report, including the
            ' two empty trailing strings.
            pms.retval2 = objstats.AccountGroupListing(Ol, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")
            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            o11.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objstats.AccountGroupListing(Me, pms.ADOStrcnn, pms.UseReportDateUniv, curdate1, curdate2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")
            arr = pms.retval2("2")
            For j = LBound(arr, 1) To UBound(arr, 1)
                For k = LBound(arr, 2) To UBound(arr, 2)
                    pms.DispRecord(j, k) = arr(j, k)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2("1")
        Dim hj As Integer
        Dim spstdt() As String
        hj = pms.retval2("1")
        spstdt = Split(pms.DispRecord(hj, 0), "|PMS|")
        ' If the "|PMS|" marker is missing, spstdt has no element 1. The two date reads then fail
        ' and are skipped, leaving curdate1 and curdate2 at the session values loaded at the
        ' start.
        curdate1 = pms.DispRecord(hj, spstdt(1))
        curdate2 = pms.DispRecord(hj, spstdt(1) + 1)
        pms.cdt1 = curdate1
        pms.cdt2 = curdate2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Ol, Me), 0)

    End Sub
    ''' <summary>
    ''' Takes no event arguments and has no Handles clause. It only clears the form and hides the
    ''' combos, and runs no report.
    ''' </summary>
    Private Sub mnulistarea_Click()
        On Error Resume Next

        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub
    ''' <summary>
    ''' Resets the form the same way as the other non-report handlers: clear, then hide both combos.
    ''' </summary>
    Private Sub mnulistdiscount_Click()
        On Error Resume Next
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub
    ''' <summary>
    ''' Same reset only. No report is called, so DispRecord, DispStack and the session dates keep
    ''' their current values.
    ''' </summary>
    Private Sub mnulisthead_Click()
        On Error Resume Next
        Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub


End Class
