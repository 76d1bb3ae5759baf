' Menu click handlers that each run one report routine against ADOStrcnn for the shared date range
' cdt1 to cdt2, then merge the routine's output into the shared DispRecord buffer. Each routine
' returns an object indexed by "1" and "2": "1" is a stack position and "2" is a 2-D block of
' cells that is copied cell by cell into DispRecord at the same indices. The stack position then
' selects a DispRecord row whose column 0 holds a "|PMS|"-separated locator. That locator points
' to the cells where the report's dates sit, and those dates are written back to cdt1 and cdt2.
' When NewWinFlag is positive, output goes to a fresh Extra1 instance instead of this form, and
' every report handler ends with JK_SettingDisplayBoard(Me, 0).
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Shows a three-choice picker and runs the matching monthly master routine. Picker rows 1, 2
    ''' and 3 are tested in that order, and the first one whose column 1 equals 1 decides the
    ''' branch.
    ''' </summary>
    Sub mnurptotherreportMaster_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportMaster.Click

        Dim RowNum1 As Object, ColNum1 As Object, UrefAddText As String = String.Empty, retfirst As Object
        ' Any runtime error is skipped and the next statement runs, so a failed call or a missing
        ' key leaves retval2, DispRecord and cdt1/cdt2 as they were instead of stopping the
        ' handler.
        On Error Resume Next

        ' Option labels follow the "|SL|" prefix, comma separated; their order matches grid rows 1
        ' to 3 tested below.
        UrefAddText = "|SL|" & "Party Wise,HQtr,Area"

        Sk_ModCusparty.Sk_LoadCusparty(UrefAddText, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' With only the header row there is nothing to pick, so the handler stops before Form11 is
        ' cleared.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub


        ' Work on local copies of the shared range; cdt1 and cdt2 are overwritten only at the end,
        ' from the report's own output.
        Dim dt133 As Date = cdt1
        Dim dt144 As Date = cdt2


        ' This handler resets Form11 and its combos, while the other handlers reset this form with
        ' Extra1Clear.
        Form11Clear(Nothing)

        Form11.Combo1.Visible = False
        Form11.Combo2.Visible = False

        Dim NewMaster As New PmsSmEssNet.PmsSmEssNet

        ' TextMatrix returns text; under Option Strict Off it is compared with 1 numerically, so a
        ' cell holding "1" selects this branch.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then

            NewMaster.SK_MasterMonthlyReportParty(Me, ADOStrcnn, (UseReportDateUniv), dt133, dt144, DispStack, DispRecord, LoginOperator, "", "")
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            retval2 = NewMaster.SK_MasterMonthlyReportHQR_Main(Me, ADOStrcnn, (UseReportDateUniv), dt133, dt144, DispStack, DispRecord, LoginOperator)

            ' Each cell of the returned 2-D block lands at the same row and column of DispRecord.
            ' DispRecord must cover the returned bounds, because any out-of-range write is
            ' silently skipped.
            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            retval2 = NewMaster.SK_MasterMonthlyReportAREA_Main(Me, ADOStrcnn, (UseReportDateUniv), dt133, dt144, DispStack, DispRecord, LoginOperator)

            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1
        End If


        Dim bkpArr1() As String
        Dim UniqueId As Integer
        ' The value under "1" becomes DispStack and also the DispRecord row that holds the date
        ' locator.
        DispStack = retval2("1")
        UniqueId = retval2("1")

        ' Example: if column 0 of that row is "a|PMS|5|PMS|7", then row 7 is read and the dates
        ' come from columns 5 and 6. The string "5" plus 1 gives 6 under Option Strict Off.
        bkpArr1 = Split(DispRecord(UniqueId, 0), "|PMS|")
        UniqueId = Val(bkpArr1(2))
        dt133 = DispRecord(UniqueId, bkpArr1(1))
        dt144 = DispRecord(UniqueId, bkpArr1(1) + 1)
        ' Writing the dates back makes this report's range the starting range for the next
        ' handler, since each one begins from cdt1/cdt2.
        cdt1 = dt133
        cdt2 = dt144
        ' The picker stays open while the report runs and is closed only after its choice has been
        ' used.
        SK_FrmCusparty.Close()

        JK_SettingDisplayBoard(Me, 0)

    End Sub

    Sub mnurptotherreportMasterOutstanding_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportMasterOutstanding.Click

        Dim RowNum1 As Object, ColNum1 As Object, retfirst As Object
        On Error Resume Next

        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2

        Dim options As New PmsSmEssNet.PmsSmEssNet

        ' Both variables start as new Extra1 forms; in the new-window branch the target is
        ' reassigned to NewMDIForm1, so both names refer to one form.
        Dim objFK_FrmMasterOutstanding As New Extra1
        Dim NewMDIForm1 As New Extra1

        ' A positive NewWinFlag sends output to a new Extra1 form and focuses its grid; otherwise
        ' this form is cleared and reused.
        If NewWinFlag > 0 Then

            objFK_FrmMasterOutstanding = NewMDIForm1
            retval2 = options.NK_AgeOutMASTERParty_MAIN(objFK_FrmMasterOutstanding, ADOStrcnn, (UseReportDateUniv), dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1

            NewMDIForm1.MSHFlexGrid1.Focus()

        Else
            ' Clearing the form and hiding both combos happen before the report routine writes
            ' into this form.
            Extra1Clear()


            Combo1.Visible = False
            Combo2.Visible = False


            retval2 = options.NK_AgeOutMASTERParty_MAIN(Me, ADOStrcnn, (UseReportDateUniv), dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)


            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1
            MSHFlexGrid1.Focus()
        End If

        Dim bkpArr1() As String
        Dim UniqueId As Integer
        DispStack = retval2("1")
        UniqueId = retval2("1")

        bkpArr1 = Split(DispRecord(UniqueId, 0), "|PMS|")
        UniqueId = Val(bkpArr1(2))
        ' Same locator step as in the master handler: bkpArr1(1) names the first date column and
        ' the next column holds the second date.
        dt1 = DispRecord(UniqueId, bkpArr1(1))
        dt2 = DispRecord(UniqueId, bkpArr1(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same flow as the handler above, but the report comes from LedgerMaster_main, called directly
    ''' and without the trailing 0 argument.
    ''' </summary>
    Sub mnurptotherreportmledger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportmledger.Click
        Dim RowNum1 As Object, ColNum1 As Object, retfirst As Object
        On Error Resume Next

        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2

        Dim objFK_FrmMasterOutstanding As New Extra1
        Dim NewMDIForm1 As New Extra1

        If NewWinFlag > 0 Then

            objFK_FrmMasterOutstanding = NewMDIForm1
            retval2 = LedgerMaster_main(objFK_FrmMasterOutstanding, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "")

            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1

            NewMDIForm1.MSHFlexGrid1.Focus()




        Else


            ' This branch hides the combos but does not call Extra1Clear before reusing the form,
            ' unlike the neighbouring handlers.
            Combo1.Visible = False
            Combo2.Visible = False


            retval2 = LedgerMaster_main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "")

            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1

            MSHFlexGrid1.Focus()
        End If

        Dim bkpArr1() As String
        Dim UniqueId As Integer
        ' DispStack and the locator row both come from key "1", just as in the other handlers.
        DispStack = retval2("1")
        UniqueId = retval2("1")

        bkpArr1 = Split(DispRecord(UniqueId, 0), "|PMS|")
        UniqueId = Val(bkpArr1(2))
        dt1 = DispRecord(UniqueId, bkpArr1(1))
        dt2 = DispRecord(UniqueId, bkpArr1(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same new-window or same-form flow, with SK_MReceiptDetail_100710_Main as the report routine.
    ''' </summary>
    Sub mnurptotherreportmrreceiptIssue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportmrreceiptIssue.Click
        Dim RowNum1 As Object, ColNum1 As Object, retfirst As Object
        On Error Resume Next

        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2

        Dim options As New PmsSmEssNet.PmsSmEssNet

        Dim objFK_FrmMasterOutstanding As New Extra1
        Dim NewMDIForm1 As New Extra1

        If NewWinFlag > 0 Then

            objFK_FrmMasterOutstanding = NewMDIForm1
            ' The receipt routine gets the same arguments as the outstanding report: two empty
            ' strings and a trailing 0.
            retval2 = options.SK_MReceiptDetail_100710_Main(objFK_FrmMasterOutstanding, ADOStrcnn, (UseReportDateUniv), dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)


            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1

            NewMDIForm1.MSHFlexGrid1.Focus()

        Else
            Extra1Clear()


            Combo1.Visible = False
            Combo2.Visible = False


            retval2 = options.SK_MReceiptDetail_100710_Main(Me, ADOStrcnn, (UseReportDateUniv), dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1
            MSHFlexGrid1.Focus()
        End If

        Dim bkpArr1() As String
        Dim UniqueId As Integer
        DispStack = retval2("1")
        UniqueId = retval2("1")

        ' The locator must have at least three "|PMS|" parts; with fewer, indexing bkpArr1(2)
        ' fails, is skipped, and cdt1/cdt2 keep their old values.
        bkpArr1 = Split(DispRecord(UniqueId, 0), "|PMS|")
        UniqueId = Val(bkpArr1(2))
        dt1 = DispRecord(UniqueId, bkpArr1(1))
        dt2 = DispRecord(UniqueId, bkpArr1(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Same flow again, with As_ManualReceiptIssueDetailReport_240511_Main as the report routine.
    ''' </summary>
    Sub mnurptotherreportmrreciptdetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptotherreportmrreciptdetail.Click
        Dim RowNum1 As Object, ColNum1 As Object, retfirst As Object
        On Error Resume Next

        Dim dt1 As Date = cdt1
        Dim dt2 As Date = cdt2

        Dim options As New PmsSmEssNet.PmsSmEssNet

        Dim objFK_FrmMasterOutstanding As New Extra1
        Dim NewMDIForm1 As New Extra1

        If NewWinFlag > 0 Then

            objFK_FrmMasterOutstanding = NewMDIForm1
            retval2 = options.As_ManualReceiptIssueDetailReport_240511_Main(objFK_FrmMasterOutstanding, ADOStrcnn, (UseReportDateUniv), dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1

            NewMDIForm1.MSHFlexGrid1.Focus()

        Else
            Extra1Clear()


            Combo1.Visible = False
            Combo2.Visible = False


            retval2 = options.As_ManualReceiptIssueDetailReport_240511_Main(Me, ADOStrcnn, (UseReportDateUniv), dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            retfirst = retval2("2")
            For RowNum1 = LBound(retfirst, 1) To UBound(retfirst, 1)
                For COLNUM1 = LBound(retfirst, 2) To UBound(retfirst, 2)
                    DispRecord(RowNum1, COLNUM1) = retfirst(RowNum1, COLNUM1)
                Next COLNUM1
            Next RowNum1
            MSHFlexGrid1.Focus()
        End If

        Dim bkpArr1() As String
        Dim UniqueId As Integer
        DispStack = retval2("1")
        ' UniqueId is an Integer, so the value under "1" is converted before it is used as a row
        ' index.
        UniqueId = retval2("1")

        bkpArr1 = Split(DispRecord(UniqueId, 0), "|PMS|")
        UniqueId = Val(bkpArr1(2))
        dt1 = DispRecord(UniqueId, bkpArr1(1))
        dt2 = DispRecord(UniqueId, bkpArr1(1) + 1)
        cdt1 = dt1
        cdt2 = dt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Only resets this form: it clears it and hides both combos, without running a report or
    ''' changing cdt1/cdt2. It has no Handles clause.
    ''' </summary>
    Private Sub mnurptotherreportnonprod_Click()

        On Error Resume Next
        Extra1Clear()


        Combo1.Visible = False
        Combo2.Visible = False

    End Sub

End Class
