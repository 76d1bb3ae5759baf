' Menu handlers that run one of five reports from PmsMGTReportNet4 over the date range held in
' pms.cdt1 and pms.cdt2, then load the result into the shared display grid. Each handler follows
' the same sequence. It picks a target form (a new Form111 or this one) and calls the report. It
' copies the returned two-dimensional array (item "2") into pms.DispRecord and makes item "1" the
' current dispstack row. It reads that row's header to find where the row's dates sit, and writes
' them back to pms.cdt1/pms.cdt2 so the next report starts from them. It then refreshes the
' display board.
Option Strict Off
Option Explicit On

Partial Friend Class Form111
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs the party master report. The shared tail after End If depends on pms.retval2 and
    ''' pms.DispRecord having been filled by whichever branch ran.
    ''' </summary>
    Public Sub mnuterranalysisMasterParty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisMasterParty.Click
        ' Any statement that raises is skipped and the next one runs, so a failed report call
        ' leaves pms.retval2 as it was and the rest of the handler works on stale values.
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        ' pms.cdt1/pms.cdt2 supply the date range for the report and are overwritten at the end of
        ' the handler, so consecutive reports share one moving range.
        cdt1 = CDate(pms.cdt1)
        cdt2 = CDate(pms.cdt2)
        Dim repoptionsSaleTermChk As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim Form111Obj, COPYForm111Obj As New Form111
        Dim retvar, i, j As Object
        Dim ColsPerLine() As String
        Dim colno, rowno As Integer
        ' A positive NewWinFlag renders into a separate Form111 instance. The current form is not
        ' cleared and its combos stay as they are.
        If NewWinFlag > 0 Then
            ' After this assignment both variables refer to the same form, so the focus call on
            ' COPYForm111Obj targets the grid the report filled.
            Form111Obj = COPYForm111Obj
            pms.retval2 = repoptionsSaleTermChk.SK_MasterReportParty_MAIN(Form111Obj, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            ' The loops use the returned array's own lower and upper bounds in both dimensions, so
            ' pms.DispRecord must cover at least that range. An out-of-range index is swallowed by
            ' Resume Next and that cell is left unchanged.
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            COPYForm111Obj.MSHFlexGrid1.Focus()
        Else
            ' Only the in-place branch resets the shared form state before rendering onto Me,
            ' because Me is the grid that gets overwritten.
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = repoptionsSaleTermChk.SK_MasterReportParty_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" is the row index the report just produced. dispstack is also passed into the
        ' next report call, so it carries the position of this result forward.
        dispstack = pms.retval2.Item("1")

        rowno = pms.retval2.Item("1")
        ' Row cells at column 0 hold a header of fields joined by "|PMS|". The second field is the
        ' column where this row's start date is stored.
        ColsPerLine = Split(pms.DispRecord(rowno, 0), "|PMS|")
        ' Example: a header of "x|PMS|5|PMS|y" gives ColsPerLine(1) = "5", so cdt1 is read from
        ' column 5.
        cdt1 = pms.DispRecord(rowno, ColsPerLine(1))
        ' With Option Strict Off, "5" + 1 converts the string and evaluates to 6, so cdt2 comes
        ' from the column right after the start date.
        cdt2 = pms.DispRecord(rowno, ColsPerLine(1) + 1)
        ' Storing the report's own range back in pms lets the next menu choice open with the dates
        ' this report used.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' The board is refreshed only after the dates are written back, so it shows the range just
        ' read.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs the primary/secondary sale report by HQR through the same flow as the party report. The
    ''' only change is the report method called in both branches.
    ''' </summary>
    Public Sub mnuterranalysisPrhqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisPrhqtr.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        cdt1 = CDate(pms.cdt1)
        cdt2 = CDate(pms.cdt2)
        Dim repoptionsSaleTermChk As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim Form111Obj, COPYForm111Obj As New Form111
        Dim retvar, i, j As Object
        Dim ColsPerLine() As String
        Dim colno, rowno As Integer
        If NewWinFlag > 0 Then
            Form111Obj = COPYForm111Obj
            ' The separate-window branch passes Form111Obj, which shares its instance with
            ' COPYForm111Obj.
            pms.retval2 = repoptionsSaleTermChk.SK_PrimarySecSaleHQRWise_MAIN(Form111Obj, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            COPYForm111Obj.MSHFlexGrid1.Focus()
        Else
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = repoptionsSaleTermChk.SK_PrimarySecSaleHQRWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")

        ' If the report left item "1" as a row whose column 0 has no "|PMS|" separator,
        ' ColsPerLine(1) raises. Resume Next then keeps the previous cdt values.
        rowno = pms.retval2.Item("1")
        ColsPerLine = Split(pms.DispRecord(rowno, 0), "|PMS|")
        cdt1 = pms.DispRecord(rowno, ColsPerLine(1))
        cdt2 = pms.DispRecord(rowno, ColsPerLine(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs the quarterly target report. Date handling and copying match the handlers above.
    ''' </summary>
    Public Sub mnuterranalysistargetquar_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysistargetquar.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        cdt1 = CDate(pms.cdt1)
        cdt2 = CDate(pms.cdt2)
        Dim repoptionsSaleTermChk As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim Form111Obj, COPYForm111Obj As New Form111
        Dim retvar, i, j As Object
        Dim ColsPerLine() As String
        Dim colno, rowno As Integer
        If NewWinFlag > 0 Then
            Form111Obj = COPYForm111Obj
            pms.retval2 = repoptionsSaleTermChk.SK_QuarterlyTargetReport_MAIN(Form111Obj, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            COPYForm111Obj.MSHFlexGrid1.Focus()
        Else
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = repoptionsSaleTermChk.SK_QuarterlyTargetReport_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' This assignment must follow the copy loops, because the tail indexes pms.DispRecord with
        ' the same row number.
        dispstack = pms.retval2.Item("1")

        rowno = pms.retval2.Item("1")
        ColsPerLine = Split(pms.DispRecord(rowno, 0), "|PMS|")
        cdt1 = pms.DispRecord(rowno, ColsPerLine(1))
        cdt2 = pms.DispRecord(rowno, ColsPerLine(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs the target, sale, invoice and collection report by HQR through the same flow.
    ''' </summary>
    Public Sub mnuterranalysisTgt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisTgt.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        cdt1 = CDate(pms.cdt1)
        cdt2 = CDate(pms.cdt2)
        Dim repoptionsSaleTermChk As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim Form111Obj, COPYForm111Obj As New Form111
        Dim retvar, i, j As Object
        Dim ColsPerLine() As String
        Dim colno, rowno As Integer
        If NewWinFlag > 0 Then
            Form111Obj = COPYForm111Obj
            pms.retval2 = repoptionsSaleTermChk.SK_TgtSaleInvCollHQRWise_MAIN(Form111Obj, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            COPYForm111Obj.MSHFlexGrid1.Focus()
        Else
            ' Both combo boxes are hidden before this form is reused, so controls from an earlier
            ' view do not show over this report.
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = repoptionsSaleTermChk.SK_TgtSaleInvCollHQRWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")

        rowno = pms.retval2.Item("1")
        ColsPerLine = Split(pms.DispRecord(rowno, 0), "|PMS|")
        cdt1 = pms.DispRecord(rowno, ColsPerLine(1))
        ' Dates are taken from two adjacent columns of the current row, so the report must write
        ' the end date directly after the start date.
        cdt2 = pms.DispRecord(rowno, ColsPerLine(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs the monthly state-wise target net sale report through the same flow. Its method name
    ''' ends in lowercase "_main", unlike the other four.
    ''' </summary>
    Public Sub mnuterranalysisTgtmonthly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterranalysisTgtmonthly.Click
        On Error Resume Next
        Dim cdt1, cdt2 As Date
        cdt1 = CDate(pms.cdt1)
        cdt2 = CDate(pms.cdt2)
        Dim repoptionsSaleTermChk As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim Form111Obj, COPYForm111Obj As New Form111
        Dim retvar, i, j As Object
        Dim ColsPerLine() As String
        Dim colno, rowno As Integer
        If NewWinFlag > 0 Then
            Form111Obj = COPYForm111Obj
            pms.retval2 = repoptionsSaleTermChk.SK_TargetNetSaleMonthlyStateWise_main(Form111Obj, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            COPYForm111Obj.MSHFlexGrid1.Focus()
        Else
            Call pms.Form111Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = repoptionsSaleTermChk.SK_TargetNetSaleMonthlyStateWise_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, dispstack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            retvar = pms.retval2.Item("2")
            For i = LBound(retvar, 1) To UBound(retvar, 1)
                For j = LBound(retvar, 2) To UBound(retvar, 2)
                    pms.DispRecord(i, j) = retvar(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        dispstack = pms.retval2.Item("1")

        rowno = pms.retval2.Item("1")
        ' Reads the header of the row that dispstack now points to, the same row index the report
        ' returned as item "1".
        ColsPerLine = Split(pms.DispRecord(rowno, 0), "|PMS|")
        cdt1 = pms.DispRecord(rowno, ColsPerLine(1))
        cdt2 = pms.DispRecord(rowno, ColsPerLine(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
