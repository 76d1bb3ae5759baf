' Five menu handlers each run one report method of a ReportEssNet object, and all five follow the
' same steps. When NewWinFlag is above zero, a fresh Form11 receives the report; otherwise this
' form is cleared and its two combo boxes hidden first. The call returns a collection keyed "1"
' and "2". The "2" array is copied into DispRecord, and the "1" value becomes DispStack and picks
' the DispRecord row that holds the new date range. That range is written back to cdt1 and cdt2
' before JK_SettingDisplayBoard updates this form.
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    Sub mnurptcreditrptall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptcreditrptall.Click
        ' With On Error Resume Next, a statement that raises an error is skipped and the next one
        ' runs, so a bad key, array or column never stops the handler.
        On Error Resume Next

        Dim tmpdispdata1, ndx1, ndx2 As Object
        Dim tmpcdt1, tmpcdt2 As Date
        ' The temporaries start as copies of the current range, so if a date read below fails and
        ' is skipped, cdt1 and cdt2 are reassigned the same range.
        tmpcdt1 = cdt1
        tmpcdt2 = cdt2
        Dim M As New PmsEssReportNet.ReportEssNet
        ' Both Form11 instances are created on every click; only the NewWinFlag branch uses them,
        ' and PmsNewsForm11 is pointed at PmsNewsFormObj so the report and the Focus call reach
        ' one form.
        Dim PmsNewsForm11 As New Form11
        Dim PmsNewsFormObj As New Form11
        Dim datesplit() As String
        Dim ndx As Integer

        If NewWinFlag > 0 Then
            PmsNewsForm11 = PmsNewsFormObj
            ' The shared cdt1 and cdt2 are passed directly here, along with DispStack and
            ' DispRecord.
            retval2 = M.SK_CreditReport_Main(PmsNewsForm11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            ' The "2" array is copied cell by cell over its own bounds in both dimensions, so
            ' DispRecord must already cover those indexes.
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            PmsNewsFormObj.MSHFlexGrid1.Focus()
        Else
            ' This form's display is reset and both combos hidden before Me is handed to the
            ' report as its target.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = M.SK_CreditReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            MSHFlexGrid1.Focus()
        End If
        ' The value under "1" serves both as the new DispStack and as the DispRecord row read
        ' below.
        DispStack = retval2("1")
        ndx = retval2("1")
        ' Column 0 of that row is split on "|PMS|", and its second piece is a column number. For
        ' example, "x|PMS|3" yields "3", so the start date comes from column 3, and because "3" +
        ' 1 adds numerically to 4, the end date comes from column 4.
        datesplit = Split(DispRecord(ndx, 0), "|PMS|")
        tmpcdt1 = DispRecord(ndx, datesplit(1))
        tmpcdt2 = DispRecord(ndx, datesplit(1) + 1)
        cdt1 = tmpcdt1
        cdt2 = tmpcdt2
        ' JK_SettingDisplayBoard always receives this form, even when the report went to a new
        ' window.
        JK_SettingDisplayBoard(Me)
    End Sub
    ''' <summary>
    ''' Same steps as the handler above, with CreditReportBreakExp as the report call.
    ''' </summary>
    Sub mnurptcreditrptbreakexp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptcreditrptbreakexp.Click
        On Error Resume Next

        Dim tmpdispdata1, ndx1, ndx2 As Object
        Dim tmpcdt1, tmpcdt2 As Date
        tmpcdt1 = cdt1
        tmpcdt2 = cdt2
        Dim M As New PmsEssReportNet.ReportEssNet
        Dim PmsNewsForm11 As New Form11
        Dim PmsNewsFormObj As New Form11
        Dim datesplit() As String
        Dim ndx As Integer

        If NewWinFlag > 0 Then
            PmsNewsForm11 = PmsNewsFormObj
            ' As in the handler above, cdt1 and cdt2 themselves are passed rather than the local
            ' copies.
            retval2 = M.CreditReportBreakExp(PmsNewsForm11, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            PmsNewsFormObj.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = M.CreditReportBreakExp(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ndx = retval2("1")
        ' The piece after "|PMS|" in column 0 names the start-date column, and the next column
        ' holds the end date.
        datesplit = Split(DispRecord(ndx, 0), "|PMS|")
        tmpcdt1 = DispRecord(ndx, datesplit(1))
        tmpcdt2 = DispRecord(ndx, datesplit(1) + 1)
        cdt1 = tmpcdt1
        cdt2 = tmpcdt2
        JK_SettingDisplayBoard(Me)
    End Sub
    ''' <summary>
    ''' Same steps again, using SK_DailyCompanyReport_Main.
    ''' </summary>
    Sub mnurptdailycompanywise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdailycompanywise.Click
        On Error Resume Next

        Dim tmpdispdata1, ndx1, ndx2 As Object
        Dim tmpcdt1, tmpcdt2 As Date
        tmpcdt1 = cdt1
        tmpcdt2 = cdt2
        Dim M As New PmsEssReportNet.ReportEssNet
        Dim PmsNewsForm11 As New Form11
        Dim PmsNewsFormObj As New Form11
        Dim datesplit() As String
        Dim ndx As Integer

        If NewWinFlag > 0 Then
            PmsNewsForm11 = PmsNewsFormObj
            ' Unlike the two credit handlers, this call receives tmpcdt1 and tmpcdt2, so the range
            ' handed in is the local copy, not cdt1 and cdt2.
            retval2 = M.SK_DailyCompanyReport_Main(PmsNewsForm11, ADOStrcnn, UseReportDateUniv, tmpcdt1, tmpcdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            PmsNewsFormObj.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = M.SK_DailyCompanyReport_Main(Me, ADOStrcnn, UseReportDateUniv, tmpcdt1, tmpcdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ndx = retval2("1")
        ' If no "|PMS|" is found, datesplit(1) does not exist, both date reads are skipped, and
        ' cdt1 and cdt2 receive whatever the temporaries hold after the report call.
        datesplit = Split(DispRecord(ndx, 0), "|PMS|")
        tmpcdt1 = DispRecord(ndx, datesplit(1))
        tmpcdt2 = DispRecord(ndx, datesplit(1) + 1)
        cdt1 = tmpcdt1
        cdt2 = tmpcdt2
        JK_SettingDisplayBoard(Me)
    End Sub
    ''' <summary>
    ''' Same steps again, using SK_DailyPartyReport_Main.
    ''' </summary>
    Sub mnurptdailyparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdailyparty.Click
        On Error Resume Next

        Dim tmpdispdata1, ndx1, ndx2 As Object
        Dim tmpcdt1, tmpcdt2 As Date
        tmpcdt1 = cdt1
        tmpcdt2 = cdt2
        Dim M As New PmsEssReportNet.ReportEssNet
        Dim PmsNewsForm11 As New Form11
        Dim PmsNewsFormObj As New Form11
        Dim datesplit() As String
        Dim ndx As Integer

        If NewWinFlag > 0 Then
            PmsNewsForm11 = PmsNewsFormObj
            ' The local date copies are passed here too, not the shared cdt1 and cdt2.
            retval2 = M.SK_DailyPartyReport_Main(PmsNewsForm11, ADOStrcnn, UseReportDateUniv, tmpcdt1, tmpcdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            PmsNewsFormObj.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = M.SK_DailyPartyReport_Main(Me, ADOStrcnn, UseReportDateUniv, tmpcdt1, tmpcdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            MSHFlexGrid1.Focus()
        End If
        ' DispStack and ndx take the same "1" value, so the row read next is the one that value
        ' indexes.
        DispStack = retval2("1")
        ndx = retval2("1")
        datesplit = Split(DispRecord(ndx, 0), "|PMS|")
        tmpcdt1 = DispRecord(ndx, datesplit(1))
        tmpcdt2 = DispRecord(ndx, datesplit(1) + 1)
        cdt1 = tmpcdt1
        cdt2 = tmpcdt2
        JK_SettingDisplayBoard(Me)
    End Sub
    ''' <summary>
    ''' Same steps once more, using SK_DayReport_Main.
    ''' </summary>
    Sub mnurptdailysalecomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptdailysalecomp.Click
        On Error Resume Next

        Dim tmpdispdata1, ndx1, ndx2 As Object
        Dim tmpcdt1, tmpcdt2 As Date
        tmpcdt1 = cdt1
        tmpcdt2 = cdt2
        Dim M As New PmsEssReportNet.ReportEssNet
        Dim PmsNewsForm11 As New Form11
        Dim PmsNewsFormObj As New Form11
        Dim datesplit() As String
        Dim ndx As Integer

        If NewWinFlag > 0 Then
            PmsNewsForm11 = PmsNewsFormObj
            ' Passes tmpcdt1 and tmpcdt2, like the two daily handlers above.
            retval2 = M.SK_DayReport_Main(PmsNewsForm11, ADOStrcnn, UseReportDateUniv, tmpcdt1, tmpcdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            PmsNewsFormObj.MSHFlexGrid1.Focus()
        Else
            ' Only this branch clears the form and hides Combo1 and Combo2; a new-window run
            ' leaves them as they are.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = M.SK_DayReport_Main(Me, ADOStrcnn, UseReportDateUniv, tmpcdt1, tmpcdt2, DispStack, DispRecord, LoginOperator)
            tmpdispdata1 = retval2("2")
            For ndx1 = LBound(tmpdispdata1) To UBound(tmpdispdata1)
                For ndx2 = LBound(tmpdispdata1, 2) To UBound(tmpdispdata1, 2)
                    DispRecord(ndx1, ndx2) = tmpdispdata1(ndx1, ndx2)
                Next ndx2
            Next ndx1
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        ndx = retval2("1")
        ' The start and end dates sit in adjacent columns of the same row, at the position named
        ' in column 0.
        datesplit = Split(DispRecord(ndx, 0), "|PMS|")
        tmpcdt1 = DispRecord(ndx, datesplit(1))
        tmpcdt2 = DispRecord(ndx, datesplit(1) + 1)
        cdt1 = tmpcdt1
        cdt2 = tmpcdt2
        JK_SettingDisplayBoard(Me)
    End Sub
End Class
