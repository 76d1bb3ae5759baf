' Three menu handlers each run a party-outstanding report over the date range held in pms.cdt1 and
' pms.cdt2. Each follows the same path: call a ReportEssNet method, copy its result array into
' pms.DispRecord, and take the new stack level from the result. It then reads the report's from
' and to dates back out of that record row into pms.cdt1 and pms.cdt2, and refreshes the display
' board. They differ only in which report method they call.
Option Strict Off
Option Explicit On
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form


    Sub mnurptoutbillwisehead_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptoutbillwisehead.Click
        ' Any failing statement is skipped and the next one runs, so the date read-back and board
        ' refresh still happen after a failed report call.
        On Error Resume Next
        Dim rsTemp As Object
        Dim i As Object
        Dim k As Object
        Dim FDt As Date
        Dim tDt As Date

        ' The report is always asked for the range currently stored in pms, and this range is
        ' overwritten from the returned record at the end.
        FDt = pms.cdt1
        tDt = pms.cdt2

        Dim rptObj As New PmsEssReportNet.ReportEssNet

        Dim frm As New Form11
        Dim ff As New Form11
        ' When NewWinFlag is positive the report goes into a fresh Form11 instance; otherwise this
        ' form is cleared and reused.
        If NewWinFlag > 0 Then
            frm = ff
            ' The result collection's item "2" is a two-dimensional array of display rows and item
            ' "1" is the stack index of the new report.
            pms.retval2 = rptObj.SK_PartyOutStandingReportHQRArea_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, FDt, tDt, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            rsTemp = pms.retval2.Item("2")
            ' Cells are copied one by one using the returned array's own bounds, so pms.DispRecord
            ' must already be at least that large in both dimensions.
            For i = LBound(rsTemp, 1) To UBound(rsTemp, 1)
                For k = LBound(rsTemp, 2) To UBound(rsTemp, 2)
                    pms.DispRecord(i, k) = rsTemp(i, k)
                Next k
            Next i
            ff.MSHFlexGrid1.Focus()
        Else
            ' Combo1 and Combo2 are hidden so that no filter selection is shown with this report.
            Call pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = rptObj.SK_PartyOutStandingReportHQRArea_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, FDt, tDt, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            rsTemp = pms.retval2.Item("2")
            For i = LBound(rsTemp, 1) To UBound(rsTemp, 1)
                For k = LBound(rsTemp, 2) To UBound(rsTemp, 2)
                    pms.DispRecord(i, k) = rsTemp(i, k)
                Next k
            Next i
            MSHFlexGrid1.Focus()
        End If

        ' DispStack points at the report just produced, so later navigation works on this row of
        ' DispRecord.
        pms.DispStack = pms.retval2.Item("1")
        Dim e As Integer = pms.retval2.Item("1")
        ' Column 0 of the row holds a "|PMS|"-separated header whose second field gives the column
        ' where the dates are stored.
        Dim strRecord() As String = Split(pms.DispRecord(e, 0), "|PMS|")
        FDt = pms.DispRecord(e, strRecord(1))
        ' The late-bound string-plus-number converts the field to a number; with field "5", the
        ' from-date is read from column 5 and the to-date from column 6.
        tDt = pms.DispRecord(e, strRecord(1) + 1)
        pms.cdt1 = FDt
        pms.cdt2 = tDt
        ' The board is refreshed only after the dates are stored back into pms.
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)


    End Sub


    ''' <summary>
    ''' Same flow as the head-wise handler, but calls the plain party outstanding report.
    ''' </summary>
    Sub mnurptoutbillwiseparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptoutbillwiseparty.Click
        On Error Resume Next
        Dim rsTemp As Object
        Dim i As Object
        Dim k As Object
        Dim FDt As Date
        Dim tDt As Date

        FDt = pms.cdt1
        tDt = pms.cdt2


        Dim rptObj As New PmsEssReportNet.ReportEssNet

        Dim frm As New Form11
        Dim ff As New Form11
        If NewWinFlag > 0 Then
            frm = ff
            pms.retval2 = rptObj.SK_PartyOutStandingReport_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, FDt, tDt, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            rsTemp = pms.retval2.Item("2")
            For i = LBound(rsTemp, 1) To UBound(rsTemp, 1)
                For k = LBound(rsTemp, 2) To UBound(rsTemp, 2)
                    pms.DispRecord(i, k) = rsTemp(i, k)
                Next k
            Next i
            ff.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = rptObj.SK_PartyOutStandingReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, FDt, tDt, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            rsTemp = pms.retval2.Item("2")
            For i = LBound(rsTemp, 1) To UBound(rsTemp, 1)
                For k = LBound(rsTemp, 2) To UBound(rsTemp, 2)
                    pms.DispRecord(i, k) = rsTemp(i, k)
                Next k
            Next i
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")
        Dim e As Integer = pms.retval2.Item("1")
        Dim strRecord() As String = Split(pms.DispRecord(e, 0), "|PMS|")
        FDt = pms.DispRecord(e, strRecord(1))
        tDt = pms.DispRecord(e, strRecord(1) + 1)
        pms.cdt1 = FDt
        pms.cdt2 = tDt
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)


    End Sub

    ''' <summary>
    ''' Same flow as the handlers above, but calls the bill-series-wise report.
    ''' </summary>
    Sub mnurptoutbillwiseseries_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptoutbillwiseseries.Click
        On Error Resume Next
        Dim rsTemp As Object
        Dim i As Object
        Dim k As Object
        Dim FDt As Date
        Dim tDt As Date

        FDt = pms.cdt1
        tDt = pms.cdt2

        Dim rptObj As New PmsEssReportNet.ReportEssNet

        Dim frm As New Form11
        Dim ff As New Form11
        If NewWinFlag > 0 Then
            frm = ff
            ' This report method takes no trailing Boolean argument.
            pms.retval2 = rptObj.SK_OutStandingsBillSeriesWise_MAIN(frm, pms.ADOStrcnn, pms.UseReportDateUniv, FDt, tDt, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            rsTemp = pms.retval2.Item("2")
            For i = LBound(rsTemp, 1) To UBound(rsTemp, 1)
                For k = LBound(rsTemp, 2) To UBound(rsTemp, 2)
                    pms.DispRecord(i, k) = rsTemp(i, k)
                Next k
            Next i
            ff.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = rptObj.SK_OutStandingsBillSeriesWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, FDt, tDt, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            rsTemp = pms.retval2.Item("2")
            For i = LBound(rsTemp, 1) To UBound(rsTemp, 1)
                For k = LBound(rsTemp, 2) To UBound(rsTemp, 2)
                    pms.DispRecord(i, k) = rsTemp(i, k)
                Next k
            Next i
            MSHFlexGrid1.Focus()
        End If

        pms.DispStack = pms.retval2.Item("1")
        Dim e As Integer = pms.retval2.Item("1")
        ' Needs at least two "|PMS|" fields in column 0; with fewer, the index fails and the error
        ' handler skips the date update.
        Dim strRecord() As String = Split(pms.DispRecord(e, 0), "|PMS|")
        FDt = pms.DispRecord(e, strRecord(1))
        tDt = pms.DispRecord(e, strRecord(1) + 1)
        pms.cdt1 = FDt
        pms.cdt2 = tDt
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)

    End Sub

End Class
