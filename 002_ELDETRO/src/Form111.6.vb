' Menu click handlers that each run one report from a PmsMGTReportNet4 object and load its result
' into shared display state. Every handler follows the same order. It copies the shared cdt1/cdt2
' dates into locals and picks a target form: a fresh Form111 when NewWinFlag is above zero,
' otherwise this form after clearing it and hiding Combo1 and Combo2. It then calls the report
' method and copies the array under key "2" into DispRecord. The value under key "1" becomes
' dispstack and also the row index used to read the next date range back into cdt1 and cdt2. The
' handlers differ only in which report method they call.
Option Strict Off
Option Explicit On
Partial Friend Class Form111
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs SK_NOSechavingInvtReport_mAIN over the current cdt1 to cdt2 range; the four handlers
    ''' below repeat this body line for line, so a change here normally has to be made in each of
    ''' them too.
    ''' </summary>
    Public Sub mnuinventoryDetailsecondary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryDetailsecondary.Click
        ' Any runtime error is skipped and the next statement still runs, so a failed call or bad
        ' index leaves retval2, DispRecord or the dates holding earlier values while the later
        ' steps carry on.
        On Error Resume Next
        Dim tempvariable1, tempvariable2 As Object
        Dim Strings() As String
        Dim recordnumber As Integer
        Dim tsdate1 As Date
        Dim tsdate2 As Date
        ' The report receives the current shared range; these locals are overwritten afterwards
        ' with the range read from the returned row.
        tsdate1 = cdt1
        tsdate2 = cdt2
        Dim report As New PmsMGTReportNet4.PmsMGTReportNet4
        ' With As New each name gets its own Form111 instance, created on every click whichever
        ' branch runs; the new-window branch then points both names at the second one.
        Dim frm111_1, frm111_2 As New Form111
        ' A positive NewWinFlag sends the report to a separate form, leaving this form's grid and
        ' combos untouched.
        If NewWinFlag > 0 Then
            Dim i, j As Object
            frm111_1 = frm111_2
            ' The code below reads retval2 by the keys "1" and "2", so the call's result has to
            ' hold both.
            retval2 = report.SK_NOSechavingInvtReport_mAIN(frm111_1, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable1 = retval2("2")
            ' Copies element by element over the returned array's own bounds in both dimensions;
            ' if DispRecord is smaller, the out-of-range writes fail and are silently skipped.
            For i = LBound(tempvariable1, 1) To UBound(tempvariable1, 1)
                For j = LBound(tempvariable1, 2) To UBound(tempvariable1, 2)
                    DispRecord(i, j) = tempvariable1(i, j)
                Next
            Next
            ' This is the same instance the report received through frm111_1.
            frm111_2.MSHFlexGrid1.Focus()
        Else
            ' Form111Clear runs before the report call, so whatever it resets is reset before the
            ' report fills this form.
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = report.SK_NOSechavingInvtReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable2 = retval2("2")
            Dim h, l As Object
            For h = LBound(tempvariable2, 1) To UBound(tempvariable2, 1)
                For l = LBound(tempvariable2, 2) To UBound(tempvariable2, 2)
                    DispRecord(h, l) = tempvariable2(h, l)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" serves both as the shared dispstack and, converted to Integer under Option
        ' Strict Off, as the DispRecord row to read.
        dispstack = retval2("1")

        recordnumber = retval2("1")


        ' Column 0 of that row holds fields separated by "|PMS|", and the second field gives the
        ' column of the start date, with the end date in the next column. For example, "a|PMS|5"
        ' gives Strings(1) = "5", so tsdate1 comes from column 5 and tsdate2 from column 6.
        Strings = Split(DispRecord(recordnumber, 0), "|PMS|")

        tsdate1 = DispRecord(recordnumber, Strings(1))
        ' Option Strict Off turns the string plus one into numeric addition, not concatenation.
        tsdate2 = DispRecord(recordnumber, Strings(1) + 1)
        ' The next report run from any of these handlers starts from this range.
        cdt1 = tsdate1
        cdt2 = tsdate2
        ' Always applied to this form, even when the report went to a new window.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence as the handler above, with SK_HeadQtrStockHolding_mAIN as the report call.
    ''' </summary>
    Public Sub mnuinventoryhqtrstockhold_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventoryhqtrstockhold.Click
        On Error Resume Next
        Dim tempvariable1, tempvariable2 As Object
        Dim Strings() As String
        Dim recordnumber As Integer
        Dim tsdate1 As Date
        Dim tsdate2 As Date
        tsdate1 = cdt1
        tsdate2 = cdt2
        Dim report As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111_1, frm111_2 As New Form111
        If NewWinFlag > 0 Then
            Dim i, j As Object
            frm111_1 = frm111_2
            ' Target is the fresh form, so the data lands in a separate window.
            retval2 = report.SK_HeadQtrStockHolding_mAIN(frm111_1, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable1 = retval2("2")
            For i = LBound(tempvariable1, 1) To UBound(tempvariable1, 1)
                For j = LBound(tempvariable1, 2) To UBound(tempvariable1, 2)
                    DispRecord(i, j) = tempvariable1(i, j)
                Next
            Next
            frm111_2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = report.SK_HeadQtrStockHolding_mAIN(Me, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable2 = retval2("2")
            Dim h, l As Object
            For h = LBound(tempvariable2, 1) To UBound(tempvariable2, 1)
                For l = LBound(tempvariable2, 2) To UBound(tempvariable2, 2)
                    DispRecord(h, l) = tempvariable2(h, l)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' As in every handler here, key "1" also selects the row for the next date range.
        dispstack = retval2("1")

        recordnumber = retval2("1")


        Strings = Split(DispRecord(recordnumber, 0), "|PMS|")

        tsdate1 = DispRecord(recordnumber, Strings(1))
        tsdate2 = DispRecord(recordnumber, Strings(1) + 1)
        cdt1 = tsdate1
        cdt2 = tsdate2
        ' Runs last so the display board reflects the updated cdt1 and cdt2.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence again, with nk_CompSecondarySaleReport_main as the report call.
    ''' </summary>
    Public Sub mnuinventorySecondarySaleReportCompanyWise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuinventorySecondarySaleReportCompanyWise.Click
        On Error Resume Next
        Dim tempvariable1, tempvariable2 As Object
        Dim Strings() As String
        Dim recordnumber As Integer
        Dim tsdate1 As Date
        Dim tsdate2 As Date
        tsdate1 = cdt1
        tsdate2 = cdt2
        Dim report As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111_1, frm111_2 As New Form111
        If NewWinFlag > 0 Then
            Dim i, j As Object
            frm111_1 = frm111_2
            retval2 = report.nk_CompSecondarySaleReport_main(frm111_1, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable1 = retval2("2")
            For i = LBound(tempvariable1, 1) To UBound(tempvariable1, 1)
                For j = LBound(tempvariable1, 2) To UBound(tempvariable1, 2)
                    DispRecord(i, j) = tempvariable1(i, j)
                Next
            Next
            frm111_2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Combo1 and Combo2 were hidden just before this call on this form only.
            retval2 = report.nk_CompSecondarySaleReport_main(Me, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable2 = retval2("2")
            Dim h, l As Object
            For h = LBound(tempvariable2, 1) To UBound(tempvariable2, 1)
                For l = LBound(tempvariable2, 2) To UBound(tempvariable2, 2)
                    DispRecord(h, l) = tempvariable2(h, l)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        recordnumber = retval2("1")


        ' A row whose column 0 lacks "|PMS|" makes Strings(1) fail, so cdt1 and cdt2 get whatever
        ' the locals still hold.
        Strings = Split(DispRecord(recordnumber, 0), "|PMS|")

        tsdate1 = DispRecord(recordnumber, Strings(1))
        tsdate2 = DispRecord(recordnumber, Strings(1) + 1)
        cdt1 = tsdate1
        cdt2 = tsdate2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence, with AsmReport_Main as the report call.
    ''' </summary>
    Public Sub mnumgtcriticalbillasm_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalbillasm.Click
        On Error Resume Next
        Dim tempvariable1, tempvariable2 As Object
        Dim Strings() As String
        Dim recordnumber As Integer
        Dim tsdate1 As Date
        Dim tsdate2 As Date
        tsdate1 = cdt1
        tsdate2 = cdt2
        Dim report As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111_1, frm111_2 As New Form111
        If NewWinFlag > 0 Then
            Dim i, j As Object
            frm111_1 = frm111_2
            retval2 = report.AsmReport_Main(frm111_1, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable1 = retval2("2")
            For i = LBound(tempvariable1, 1) To UBound(tempvariable1, 1)
                For j = LBound(tempvariable1, 2) To UBound(tempvariable1, 2)
                    DispRecord(i, j) = tempvariable1(i, j)
                Next
            Next
            frm111_2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The report receives this form after Form111Clear.
            retval2 = report.AsmReport_Main(Me, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable2 = retval2("2")
            Dim h, l As Object
            For h = LBound(tempvariable2, 1) To UBound(tempvariable2, 1)
                For l = LBound(tempvariable2, 2) To UBound(tempvariable2, 2)
                    DispRecord(h, l) = tempvariable2(h, l)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        recordnumber = retval2("1")


        ' The row index comes from key "1", the same value just stored in dispstack.
        Strings = Split(DispRecord(recordnumber, 0), "|PMS|")

        tsdate1 = DispRecord(recordnumber, Strings(1))
        tsdate2 = DispRecord(recordnumber, Strings(1) + 1)
        cdt1 = tsdate1
        cdt2 = tsdate2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same sequence, with MsrReport_Main as the report call.
    ''' </summary>
    Public Sub mnumgtcriticalbillmsr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnumgtcriticalbillmsr.Click
        On Error Resume Next
        Dim tempvariable1, tempvariable2 As Object
        Dim Strings() As String
        Dim recordnumber As Integer
        Dim tsdate1 As Date
        Dim tsdate2 As Date
        tsdate1 = cdt1
        tsdate2 = cdt2
        Dim report As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim frm111_1, frm111_2 As New Form111
        If NewWinFlag > 0 Then
            Dim i, j As Object
            frm111_1 = frm111_2
            ' As in the other handlers, the last three arguments are fixed at two empty strings
            ' and zero.
            retval2 = report.MsrReport_Main(frm111_1, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable1 = retval2("2")
            For i = LBound(tempvariable1, 1) To UBound(tempvariable1, 1)
                For j = LBound(tempvariable1, 2) To UBound(tempvariable1, 2)
                    DispRecord(i, j) = tempvariable1(i, j)
                Next
            Next
            frm111_2.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = report.MsrReport_Main(Me, ADOStrcnn, UseReportDateUniv, tsdate1, tsdate2, dispstack, DispRecord, LoginOperator, "", "", 0)
            tempvariable2 = retval2("2")
            Dim h, l As Object
            For h = LBound(tempvariable2, 1) To UBound(tempvariable2, 1)
                For l = LBound(tempvariable2, 2) To UBound(tempvariable2, 2)
                    DispRecord(h, l) = tempvariable2(h, l)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        dispstack = retval2("1")

        recordnumber = retval2("1")


        ' The date columns are found through the second "|PMS|" field of column 0, then that
        ' column and the next.
        Strings = Split(DispRecord(recordnumber, 0), "|PMS|")

        tsdate1 = DispRecord(recordnumber, Strings(1))
        tsdate2 = DispRecord(recordnumber, Strings(1) + 1)
        cdt1 = tsdate1
        cdt2 = tsdate2
        ' Refreshes this form's board with mode 0, as every handler here does.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
