' Five menu handlers on this form each run one report from the PmsSmEssNet library, and all follow
' the same sequence. Each picks a target form and calls the report's Main method with the
' connection string, date range, display stack and record table. It then copies the returned grid
' into pms.DispRecord and reads the next date range back from that table. The target is a fresh
' Extra1 when NewWinFlag is positive, otherwise this form after clearing it. The shared pms.cdt1,
' pms.cdt2, pms.DispStack and pms.DispRecord carry state from one report run to the next, so each
' handler depends on what the previous run left there.
Option Strict Off
Option Explicit On

Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the party-versus-company contribution report.
    ''' </summary>
    Public Sub mnurptExtra_14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_14.Click
        ' Every statement after this point continues past errors, so a report call that throws
        ' leaves pms.retval2 as it was, and the rest of the handler works on the earlier result.
        On Error Resume Next
        Dim xretarr, iCntr_K, iCntr_J As Object
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2
        Dim h_Smessnet As New PmsSmEssNet.PmsSmEssNet
        ' Both i2 and n receive their own new Extra1 here, even when the same-window branch is
        ' taken; i2 is then pointed at n so the report and the focus call below use the same new
        ' form.
        Dim i2, n As New Extra1
        Dim xarr() As String
        Dim xcntr As Integer
        ' A positive NewWinFlag sends the output to the new form n; zero or negative reuses this
        ' form.
        If NewWinFlag > 0 Then
            i2 = n
            ' cdt1 and cdt2 are reassigned below from the returned table, so pms receives the
            ' range read from pms.DispRecord whatever the report does with these arguments.
            pms.retval2 = h_Smessnet.AS_ContributionAnalysisPartyVsCompany_Report_121211_MAIN(i2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Entry "2" of the result is read as a two-dimensional array, and its elements are
            ' copied one by one into pms.DispRecord at the same indices. Any write outside
            ' DispRecord's bounds raises an error that the handler skips.
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            n.MSHFlexGrid1.Focus()
        Else
            ' Clearing the form and hiding both combo boxes happens only on the same-window
            ' branch, before the report fills this form.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = h_Smessnet.AS_ContributionAnalysisPartyVsCompany_Report_121211_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            MSHFlexGrid1.Focus()
        End If
        ' Entry "1" of the result becomes the new display stack value and is also used as a row
        ' index into pms.DispRecord.
        pms.DispStack = pms.retval2("1")
        xcntr = pms.retval2("1")
        ' Column 0 of that row holds fields joined by "|PMS|": field 2 gives the row and field 1
        ' the column where the start date sits, with the end date in the next column. For example,
        ' "x|PMS|3|PMS|7" sets xcntr to 7, cdt1 to DispRecord(7, 3) and cdt2 to DispRecord(7, 4),
        ' since with Option Strict Off "3" + 1 is evaluated as the number 4.
        xarr = Split(pms.DispRecord(xcntr, 0), "|PMS|")
        xcntr = Val(xarr(2))
        cdt1 = pms.DispRecord(xcntr, xarr(1))
        cdt2 = pms.DispRecord(xcntr, xarr(1) + 1)
        ' Writing the dates back makes the next report run start from this range.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' The display board is set up for Me, the form that owns the menu, on both branches.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Runs the outlet tracker report with the same steps as the contribution report above; only
    ''' the library method differs.
    ''' </summary>
    Public Sub mnurptExtra_2907_1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_2907_1.Click
        On Error Resume Next
        Dim xretarr, iCntr_K, iCntr_J As Object
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2
        Dim h_Smessnet As New PmsSmEssNet.PmsSmEssNet
        Dim i2, n As New Extra1
        Dim xarr() As String
        Dim xcntr As Integer
        If NewWinFlag > 0 Then
            i2 = n
            pms.retval2 = h_Smessnet.as_OutletTraker_290712_Main(i2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            n.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The last three arguments, two empty strings and 0, are the same in every handler on
            ' this form.
            pms.retval2 = h_Smessnet.as_OutletTraker_290712_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        xcntr = pms.retval2("1")
        ' With only one field after the split, xarr(1) fails, so cdt1 and cdt2 keep the values
        ' read from pms at the start and are written back unchanged. With two fields, xcntr stays
        ' equal to the stack value from entry "1".
        xarr = Split(pms.DispRecord(xcntr, 0), "|PMS|")
        xcntr = Val(xarr(2))
        cdt1 = pms.DispRecord(xcntr, xarr(1))
        cdt2 = pms.DispRecord(xcntr, xarr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Runs the daily sales tracker report through the same flow as the handlers above.
    ''' </summary>
    Public Sub mnurptExtra_2907_2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_2907_2.Click
        On Error Resume Next
        Dim xretarr, iCntr_K, iCntr_J As Object
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2
        Dim h_Smessnet As New PmsSmEssNet.PmsSmEssNet
        Dim i2, n As New Extra1
        Dim xarr() As String
        Dim xcntr As Integer
        If NewWinFlag > 0 Then
            i2 = n
            pms.retval2 = h_Smessnet.as_dailysalestracker_290712_Main(i2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            ' Focus goes to the grid on the new form n, while the display board below is still set
            ' up for this form.
            n.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = h_Smessnet.as_dailysalestracker_290712_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        xcntr = pms.retval2("1")
        xarr = Split(pms.DispRecord(xcntr, 0), "|PMS|")
        xcntr = Val(xarr(2))
        cdt1 = pms.DispRecord(xcntr, xarr(1))
        cdt2 = pms.DispRecord(xcntr, xarr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Runs the monthly executive product-group summary report through the same flow.
    ''' </summary>
    Public Sub mnurptExtra_290912_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_290912.Click
        On Error Resume Next
        Dim xretarr, iCntr_K, iCntr_J As Object
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2
        Dim h_Smessnet As New PmsSmEssNet.PmsSmEssNet
        Dim i2, n As New Extra1
        Dim xarr() As String
        Dim xcntr As Integer
        If NewWinFlag > 0 Then
            i2 = n
            pms.retval2 = h_Smessnet.as_MonthExecutiveProductGroupWiseSummary_Main(i2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            n.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = h_Smessnet.as_MonthExecutiveProductGroupWiseSummary_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        xcntr = pms.retval2("1")
        xarr = Split(pms.DispRecord(xcntr, 0), "|PMS|")
        xcntr = Val(xarr(2))
        cdt1 = pms.DispRecord(xcntr, xarr(1))
        cdt2 = pms.DispRecord(xcntr, xarr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Runs the monthly-basis sales report through the same flow.
    ''' </summary>
    Public Sub mnurptExtra_3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_3.Click
        On Error Resume Next
        Dim xretarr, iCntr_K, iCntr_J As Object
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2
        Dim h_Smessnet As New PmsSmEssNet.PmsSmEssNet
        Dim i2, n As New Extra1
        Dim xarr() As String
        Dim xcntr As Integer
        If NewWinFlag > 0 Then
            i2 = n
            pms.retval2 = h_Smessnet.as_SaleReportInMonthBasis_301111_Main(i2, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            n.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = h_Smessnet.as_SaleReportInMonthBasis_301111_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            xretarr = pms.retval2("2")
            For iCntr_K = LBound(xretarr, 1) To UBound(xretarr, 1)
                For iCntr_J = LBound(xretarr, 2) To UBound(xretarr, 2)
                    pms.DispRecord(iCntr_K, iCntr_J) = xretarr(iCntr_K, iCntr_J)
                Next iCntr_J
            Next iCntr_K
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        xcntr = pms.retval2("1")
        xarr = Split(pms.DispRecord(xcntr, 0), "|PMS|")
        xcntr = Val(xarr(2))
        ' The column index comes from the string field xarr(1), which VB converts to a number when
        ' indexing and, on the next line, when adding 1.
        cdt1 = pms.DispRecord(xcntr, xarr(1))
        cdt2 = pms.DispRecord(xcntr, xarr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
