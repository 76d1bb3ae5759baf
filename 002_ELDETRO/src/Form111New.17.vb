' Menu handlers on this partial form class that each run one territory report through a
' PmsMGTReportNet4 object. Each one shows the report either in a fresh Form111New window or on
' this form, depending on NewWinFlag. Each handler reads the shared period from cdt1 and cdt2 and
' passes it, with the connection string, dispstack and DispRecord, to one report routine. It then
' rewrites cdt1 and cdt2 and calls JK_SettingDisplayBoard on whichever form received the output.
' The first five handlers copy the returned grid array into DispRecord and reread the period from
' the stacked row; the budget handler has no return value and skips both steps.
Option Strict Off
Option Explicit On

Partial Friend Class Form111New
	Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs SK_PrimarySecSaleHQRWise_MAIN on either a new window or this form, then resyncs the
    ''' shared period from the row the report pushed onto the display stack.
    ''' </summary>
    Sub mnuterranalysisPrhqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisPrhqtr.Click
        ' Any runtime error, such as a missing key in retval2 or an index outside DispRecord, is
        ' skipped and execution continues with the next statement, so the later steps still run on
        ' whatever state was reached.
        On Error Resume Next
        Dim RecArr As Object
        Dim rc1, c1 As Object
        Dim FrmDate, Todate As Date
        FrmDate = cdt1
        Todate = cdt2
        Dim SK_mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim OType As New Form111New
        Dim Objopr1 As Form111New
        Objopr1 = New Form111New

        ' A NewWinFlag above zero sends the report to a new form; zero or below clears this form
        ' and reuses it.
        If NewWinFlag > 0 Then
            ' OType is pointed at Objopr1, so both names refer to the window that receives the
            ' report and that later gets the display board settings.
            OType = Objopr1
            ' dispstack and DispRecord go in as the current display state; retval2 comes back with
            ' the new stack position under key "1" and a two-dimensional result array under key
            ' "2".
            retval2 = SK_mgtreport.SK_PrimarySecSaleHQRWise_MAIN(OType, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            ' Copies cell by cell at matching indices, using the returned array's bounds in both
            ' dimensions; DispRecord must cover those bounds, and any write outside it is skipped
            ' by the error handler.
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            Objopr1.MSHFlexGrid1.Focus()
        Else
            ' Clearing this form and hiding both combo boxes first keeps content from the previous
            ' report off the form before it is refilled.
            Form111Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = SK_mgtreport.SK_PrimarySecSaleHQRWise_MAIN(Me, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            MSHFlexGrid1.Focus()
        End If

        ' The returned stack position becomes both the new dispstack and the DispRecord row whose
        ' column 0 describes the stacked report.
        dispstack = retval2("1")
        Dim parts() As String
        Dim recno As Integer
        recno = retval2("1")
        ' Column 0 of that row holds fields separated by "|PMS|", and the second field is a column
        ' index. For "a|PMS|5", FrmDate comes from column 5 and Todate from column 6, since "5" +
        ' 1 is converted to the number 6 under Option Strict Off.
        parts = Split(DispRecord(recno, 0), "|PMS|", -1, CompareMethod.Binary)
        FrmDate = DispRecord(recno, parts(1))
        Todate = DispRecord(recno, parts(1) + 1)
        ' Writing these dates back to cdt1 and cdt2 makes the next report handler start from the
        ' period stored with this stack row.
        cdt1 = FrmDate
        cdt2 = Todate
        ' IIf picks the form that holds the report, so the display board settings apply to the new
        ' window or to this form.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, OType, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_QuarterlyTargetReport_MAIN through the same steps as the handler above, and sets no
    ''' analytics report key.
    ''' </summary>
    Sub mnuterranalysistargetquar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysistargetquar.Click
        On Error Resume Next
        Dim RecArr As Object
        Dim rc1, c1 As Object
        Dim FrmDate, Todate As Date
        FrmDate = cdt1
        Todate = cdt2
        Dim SK_mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim OType As New Form111New
        Dim Objopr1 As Form111New
        Objopr1 = New Form111New

        If NewWinFlag > 0 Then
            OType = Objopr1
            retval2 = SK_mgtreport.SK_QuarterlyTargetReport_MAIN(OType, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            Objopr1.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = SK_mgtreport.SK_QuarterlyTargetReport_MAIN(Me, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")
        Dim parts() As String
        Dim recno As Integer
        recno = retval2("1")
        ' If column 0 has no "|PMS|" separator, parts(1) is out of range and that error is
        ' skipped. FrmDate and Todate then keep the values read from cdt1 and cdt2, which are
        ' written back unchanged.
        parts = Split(DispRecord(recno, 0), "|PMS|", -1, CompareMethod.Binary)
        FrmDate = DispRecord(recno, parts(1))
        Todate = DispRecord(recno, parts(1) + 1)
        cdt1 = FrmDate
        cdt2 = Todate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, OType, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_TgtSaleInvCollHQRWise_MAIN with the same copy and date steps, and also tags the
    ''' receiving form with an analytics report key.
    ''' </summary>
    Sub mnuterranalysisTgt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisTgt.Click
        On Error Resume Next
        Dim RecArr As Object
        Dim rc1, c1 As Object
        Dim FrmDate, Todate As Date
        FrmDate = cdt1
        Todate = cdt2
        Dim SK_mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim OType As New Form111New
        Dim Objopr1 As Form111New
        Objopr1 = New Form111New

        If NewWinFlag > 0 Then
            OType = Objopr1
            retval2 = SK_mgtreport.SK_TgtSaleInvCollHQRWise_MAIN(OType, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            ' The key goes on the new form after its DispRecord copy and before its grid takes
            ' focus.
            OType.SetAnalyticsReportKey("Territory_Analysis_TSNC_TgtPrimarySecColl")
            Objopr1.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = SK_mgtreport.SK_TgtSaleInvCollHQRWise_MAIN(Me, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            ' In the same-window branch the key is set on this form instead.
            SetAnalyticsReportKey("Territory_Analysis_TSNC_TgtPrimarySecColl")
            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")
        Dim parts() As String
        Dim recno As Integer
        recno = retval2("1")
        parts = Split(DispRecord(recno, 0), "|PMS|", -1, CompareMethod.Binary)
        FrmDate = DispRecord(recno, parts(1))
        Todate = DispRecord(recno, parts(1) + 1)
        cdt1 = FrmDate
        cdt2 = Todate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, OType, Me), 0)
        ' Runs last, after the display board is set up, with the same key string as above.
        SetDisplayedAnalyticsReportKey(OType, "Territory_Analysis_TSNC_TgtPrimarySecColl")
    End Sub
    ''' <summary>
    ''' Runs SK_TargetNetSaleMonthlyStateWise_main through the shared steps, with no analytics key.
    ''' </summary>
    Sub mnuterranalysisTgtmonthly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisTgtmonthly.Click
        On Error Resume Next
        Dim RecArr As Object
        Dim rc1, c1 As Object
        Dim FrmDate, Todate As Date
        FrmDate = cdt1
        Todate = cdt2
        Dim SK_mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim OType As New Form111New
        Dim Objopr1 As Form111New
        Objopr1 = New Form111New

        If NewWinFlag > 0 Then
            OType = Objopr1
            retval2 = SK_mgtreport.SK_TargetNetSaleMonthlyStateWise_main(OType, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            Objopr1.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = SK_mgtreport.SK_TargetNetSaleMonthlyStateWise_main(Me, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            MSHFlexGrid1.Focus()
        End If

        dispstack = retval2("1")
        Dim parts() As String
        Dim recno As Integer
        recno = retval2("1")
        parts = Split(DispRecord(recno, 0), "|PMS|", -1, CompareMethod.Binary)
        FrmDate = DispRecord(recno, parts(1))
        ' Todate is read from the column right after FrmDate's, so the two dates must sit in
        ' adjacent columns of the stacked row.
        Todate = DispRecord(recno, parts(1) + 1)
        cdt1 = FrmDate
        cdt2 = Todate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, OType, Me), 0)
    End Sub
    ''' <summary>
    ''' Identical to the handler above except that the report routine called is
    ''' SK_SaleCreditDetailMonthlyHQRWise_main.
    ''' </summary>
    Sub mnuterranalysisTgtmonthlyhqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisTgtmonthlyhqtr.Click
        On Error Resume Next
        Dim RecArr As Object
        Dim rc1, c1 As Object
        Dim FrmDate, Todate As Date
        FrmDate = cdt1
        Todate = cdt2
        Dim SK_mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim OType As New Form111New
        Dim Objopr1 As Form111New
        Objopr1 = New Form111New

        If NewWinFlag > 0 Then
            OType = Objopr1
            retval2 = SK_mgtreport.SK_SaleCreditDetailMonthlyHQRWise_main(OType, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            Objopr1.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = SK_mgtreport.SK_SaleCreditDetailMonthlyHQRWise_main(Me, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            RecArr = retval2("2")
            For rc1 = LBound(RecArr, 1) To UBound(RecArr, 1)
                For c1 = LBound(RecArr, 2) To UBound(RecArr, 2)
                    DispRecord(rc1, c1) = RecArr(rc1, c1)
                Next c1
            Next rc1
            MSHFlexGrid1.Focus()
        End If

        ' dispstack is taken from retval2 only after the report call, so the call itself still
        ' sees the stack position from before this report.
        dispstack = retval2("1")
        Dim parts() As String
        Dim recno As Integer
        recno = retval2("1")
        parts = Split(DispRecord(recno, 0), "|PMS|", -1, CompareMethod.Binary)
        FrmDate = DispRecord(recno, parts(1))
        Todate = DispRecord(recno, parts(1) + 1)
        cdt1 = FrmDate
        cdt2 = Todate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, OType, Me), 0)
    End Sub
    ''' <summary>
    ''' Runs SK_MonthCycleSaleReport, whose result is not captured, so there is no array to copy and
    ''' no stacked row to reread dates from. The receiving form is tagged with
    ''' "Territory_PastBudget_HqtrBudgetPlanning".
    ''' </summary>
    Sub mnuterrhqtrbudget_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterrhqtrbudget.Click
        On Error Resume Next

        Dim FrmDate, Todate As Date
        FrmDate = cdt1
        Todate = cdt2
        Dim SK_mgtreport As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim OType As New Form111New
        Dim Objopr1 As Form111New
        Objopr1 = New Form111New

        If NewWinFlag > 0 Then
            OType = Objopr1
            ' dispstack and DispRecord are handed to the report, but this handler never reassigns
            ' them from a return value.
            SK_mgtreport.SK_MonthCycleSaleReport(OType, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator)
            OType.SetAnalyticsReportKey("Territory_PastBudget_HqtrBudgetPlanning")
            Objopr1.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False : Combo2.Visible = False
            SK_mgtreport.SK_MonthCycleSaleReport(Me, ADOStrcnn, UseReportDateUniv, FrmDate, Todate, dispstack, DispRecord, LoginOperator)
            SetAnalyticsReportKey("Territory_PastBudget_HqtrBudgetPlanning")
            MSHFlexGrid1.Focus()
        End If

        ' cdt1 and cdt2 receive the local dates directly rather than values read back from
        ' DispRecord.
        cdt1 = FrmDate
        cdt2 = Todate
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, OType, Me), 0)
        ' Like the key call in the target handler, this runs after JK_SettingDisplayBoard and
        ' repeats the key set in the branch above.
        SetDisplayedAnalyticsReportKey(OType, "Territory_PastBudget_HqtrBudgetPlanning")
    End Sub
End Class
