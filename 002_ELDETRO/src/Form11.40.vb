' Each menu handler on this form builds one sales report into the shared display state held by
' pms, then redraws the form through Sk_ModSplitgrid.JK_SettingDisplayBoard. The common path reads
' the current date range from pms.cdt1/pms.cdt2 and calls a report method on
' PmsEssReportNet.ReportEssNet. That method returns retval2, whose "2" entry is a 2-D array copied
' cell by cell into pms.DispRecord and whose "1" entry becomes pms.DispStack. The handlers then
' read the report's date range back out of that DispRecord row into pms.cdt1/pms.cdt2, so the next
' report starts from it. retval2 and NewWinFlag are class-level state shared by all the handlers.
#Const PmsApril2017 = -1
Imports VB = Microsoft.VisualBasic
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the selection dialog first, and builds a report only when the user has confirmed a
    ''' choice in it.
    ''' </summary>
    Public Sub mnusalecomppartyprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalecomppartyprod.Click
        ' Any failing statement is skipped and the next one runs, so a failed report call leaves
        ' retval2 holding its earlier value and the trailing steps still execute.
        On Error Resume Next


        Dim row As Object
        Dim col As Object
        Dim DisplayValue As Object
        Dim dt1 As Date
        Dim dt2 As Date

        Dim CustomrepoCriteria As String = String.Empty
        Dim mystr As String = String.Empty


        mystr = "Select Invoice Wise Report"
        ' The three comma-separated labels are listed in the same order as the three row checks
        ' below, which read rows 1 to 3 of the dialog grid.
        CustomrepoCriteria = "|SL|Company / Party / Product,Company Wise Cash/Credit,Company Wise Bill Wise Report"

        Call Sk_ModCusparty.Sk_LoadCusparty(CustomrepoCriteria, 1, "", "4000", "1", 2, pms.G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, mystr, "")
        ' A grid with a single row holds no option rows to read, so nothing is built.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub



        ' If the dialog's check box is left unchecked, the handler leaves before clearing the
        ' form, so the current display stays untouched.
        If Not SK_FrmCusparty.cbCheckReject.Checked = True Then
            Exit Sub
        End If
        ' The date range is read only after the dialog returns, so it picks up whatever
        ' pms.cdt1/pms.cdt2 hold at that point.
        dt1 = pms.cdt1
        dt2 = pms.cdt2
        Call pms.Form11Clear()


        Combo1.Visible = False
        Combo2.Visible = False


        Dim esc As New PmsEssReportNet.ReportEssNet


        ' Val turns a blank cell into 0, so only a cell holding 1 selects its report, and the
        ' first matching row wins. If none of the three rows matches, retval2 keeps whatever an
        ' earlier report left there.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then

            retval2 = esc.Sk_CompPartyProdReport_160510_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
            ' LBound and UBound are taken from the returned array itself, so the copy follows
            ' whatever lower bounds the report method used rather than assuming they start at
            ' zero.
            Dim dd As Object = retval2("2")
            For row = LBound(dd, 1) To UBound(dd, 1)
                For col = LBound(dd, 2) To UBound(dd, 2)

                    pms.DispRecord(row, col) = dd(row, col)

                Next col
            Next row
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            retval2 = esc.MR_Companycashcredit(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Dim dd As Object = retval2("2")
            For row = LBound(dd, 1) To UBound(dd, 1)
                For col = LBound(dd, 2) To UBound(dd, 2)

                    pms.DispRecord(row, col) = dd(row, col)

                Next col
            Next row
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
            retval2 = esc.MR_CompWiseBillWiseSale_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "")
            Dim dd As Object = retval2("2")
            For row = LBound(dd, 1) To UBound(dd, 1)
                For col = LBound(dd, 2) To UBound(dd, 2)

                    pms.DispRecord(row, col) = dd(row, col)

                Next col
            Next row

        End If
        ' retval2("1") is used twice: as the new stack depth and as the DispRecord row that holds
        ' this report's header.
        pms.DispStack = retval2("1")
        Dim dispstackrow As Integer = retval2("1")
        ' Column 0 of the header row holds text split on "|PMS|", and its second part is the
        ' column where the dates start. For example, "X|PMS|3" makes dt1 = DispRecord(row, 3);
        ' then "3" + 1 converts to 4, so dt2 = DispRecord(row, 4).
        Dim str() As String = Split(pms.DispRecord(dispstackrow, 0), "|PMS|")
        dt1 = pms.DispRecord(dispstackrow, str(1))
        dt2 = pms.DispRecord(dispstackrow, str(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        ' Redraws this form from the updated pms display state.
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me)

        ' The dialog is closed only after the report is built, because the row checks above read
        ' its grid.
        SK_FrmCusparty.Close()

    End Sub
    ''' <summary>
    ''' Builds the grouped sales-stock statement, either on a new Form11 or on this one, depending
    ''' on NewWinFlag.
    ''' </summary>
    Public Sub mnusalesstockstatement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalesstockstatement.Click
        On Error Resume Next

        Dim row As Object
        Dim col As Object
        Dim DisplayValue As Object
        Dim dt1 As Date
        Dim dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Dim esc As New PmsEssReportNet.ReportEssNet
        Dim ObjForm11 As New ELDETRO.Form11
        Dim ObjForm11Grp As New ELDETRO.Form11
        ' ObjForm11 is pointed at ObjForm11Grp, so both names refer to the same new form, which
        ' receives the report and the grid focus. The trailing date readback and
        ' JK_SettingDisplayBoard(Me) still act on pms state and on this form.
        If NewWinFlag > 0 Then
            ObjForm11 = ObjForm11Grp
            retval2 = esc.SalesStockStatementGroup(ObjForm11, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
            Dim dd As Object = retval2("2")
            For row = LBound(dd, 1) To UBound(dd, 1)
                For col = LBound(dd, 2) To UBound(dd, 2)

                    pms.DispRecord(row, col) = dd(row, col)

                Next col
            Next row
            ObjForm11Grp.MSHFlexGrid1.Focus()
        Else
            ' Only the in-place branch clears this form and hides the combos before the report is
            ' built on it.
            Call pms.Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = esc.SalesStockStatementGroup(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
            Dim dd As Object = retval2("2")
            For row = LBound(dd, 1) To UBound(dd, 1)
                For col = LBound(dd, 2) To UBound(dd, 2)
                    pms.DispRecord(row, col) = dd(row, col)
                Next col
            Next row
            MSHFlexGrid1.Focus()
        End If
        ' The same trailing steps as the first handler: set the stack depth, locate the header
        ' row, read both dates from the column named after "|PMS|", and store them back.
        pms.DispStack = retval2("1")
        Dim dispstackrow As Integer = retval2("1")
        Dim str() As String = Split(pms.DispRecord(dispstackrow, 0), "|PMS|")
        dt1 = pms.DispRecord(dispstackrow, str(1))
        dt2 = pms.DispRecord(dispstackrow, str(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me)


    End Sub
    ''' <summary>
    ''' Unlike its neighbours, this handler never copies retval2("2") into pms.DispRecord. The
    ''' trailing steps read DispRecord as it stands after the report call.
    ''' </summary>
    Public Sub mnusalesstockstatementall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalesstockstatementall.Click
        On Error Resume Next

        Dim dt1 As Date
        Dim dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Dim esc As New PmsEssReportNet.ReportEssNet
        Dim ObjForm11 As New ELDETRO.Form11
        Dim ObjForm11Grp As New ELDETRO.Form11
        If NewWinFlag > 0 Then
            ObjForm11 = ObjForm11Grp
            retval2 = esc.SalesStockStatementAll(ObjForm11, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
            ObjForm11Grp.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = esc.SalesStockStatementAll(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = retval2("1")
        Dim dispstackrow As Integer = retval2("1")
        ' The header row and date columns are located the same way as in the other handlers.
        Dim str() As String = Split(pms.DispRecord(dispstackrow, 0), "|PMS|")
        dt1 = pms.DispRecord(dispstackrow, str(1))
        dt2 = pms.DispRecord(dispstackrow, str(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me)


    End Sub
    ''' <summary>
    ''' Company-level sales-stock statement. Its flow and new-window handling match
    ''' mnusalesstockstatement_Click, differing only in the report method called.
    ''' </summary>
    Public Sub mnusalesstockstatementcompany_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalesstockstatementcompany.Click
        On Error Resume Next

        Dim row As Object
        Dim col As Object
        Dim DisplayValue As Object
        Dim dt1 As Date
        Dim dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Dim esc As New PmsEssReportNet.ReportEssNet
        Dim ObjForm11 As New ELDETRO.Form11
        Dim ObjForm11Grp As New ELDETRO.Form11
        If NewWinFlag > 0 Then
            ObjForm11 = ObjForm11Grp
            retval2 = esc.SalesStockStatementCompany(ObjForm11, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
            Dim dd As Object = retval2("2")
            For row = LBound(dd, 1) To UBound(dd, 1)
                For col = LBound(dd, 2) To UBound(dd, 2)

                    pms.DispRecord(row, col) = dd(row, col)

                Next col
            Next row
            ObjForm11Grp.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = esc.SalesStockStatementCompany(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
            Dim dd As Object = retval2("2")
            For row = LBound(dd, 1) To UBound(dd, 1)
                For col = LBound(dd, 2) To UBound(dd, 2)

                    pms.DispRecord(row, col) = dd(row, col)

                Next col
            Next row
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = retval2("1")
        Dim dispstackrow As Integer = retval2("1")
        Dim str() As String = Split(pms.DispRecord(dispstackrow, 0), "|PMS|")
        dt1 = pms.DispRecord(dispstackrow, str(1))
        dt2 = pms.DispRecord(dispstackrow, str(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me)
    End Sub
    ''' <summary>
    ''' Free-goods sales-stock statement. It follows the same pattern, but the report call passes
    ''' only the first eight arguments.
    ''' </summary>
    Public Sub mnusalesstockstatementfree_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnusalesstockstatementfree.Click
        On Error Resume Next
        On Error Resume Next

        Dim row As Object
        Dim col As Object
        Dim DisplayValue As Object
        Dim dt1 As Date
        Dim dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Dim esc As New PmsEssReportNet.ReportEssNet
        Dim ObjForm11 As New ELDETRO.Form11
        Dim ObjForm11Grp As New ELDETRO.Form11
        If NewWinFlag > 0 Then
            ObjForm11 = ObjForm11Grp
            retval2 = esc.FreeSalesStockStatement(ObjForm11, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Dim dd As Object = retval2("2")
            For row = LBound(dd, 1) To UBound(dd, 1)
                For col = LBound(dd, 2) To UBound(dd, 2)

                    pms.DispRecord(row, col) = dd(row, col)

                Next col
            Next row
            ObjForm11Grp.MSHFlexGrid1.Focus()
        Else
            Call pms.Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = esc.FreeSalesStockStatement(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            Dim dd As Object = retval2("2")
            For row = LBound(dd, 1) To UBound(dd, 1)
                For col = LBound(dd, 2) To UBound(dd, 2)

                    pms.DispRecord(row, col) = dd(row, col)

                Next col
            Next row
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = retval2("1")
        Dim dispstackrow As Integer = retval2("1")
        Dim str() As String = Split(pms.DispRecord(dispstackrow, 0), "|PMS|")
        dt1 = pms.DispRecord(dispstackrow, str(1))
        dt2 = pms.DispRecord(dispstackrow, str(1) + 1)
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me)
    End Sub

    ''' <summary>
    ''' Van-loading quotation. This report comes from PmsEssacNet.PmsEssac4 and returns a string
    ''' instead of the retval2 pair, so pms.DispStack is not updated here.
    ''' </summary>
    Public Sub mnuvanload_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuvanload.Click
        On Error Resume Next


        Dim dt1 As Date
        Dim dt2 As Date
        dt1 = pms.cdt1
        dt2 = pms.cdt2

        Call pms.Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
        Dim essac As New PmsEssacNet.PmsEssac4
        ' A non-empty result is treated as "@"-separated text whose first two parts are handed on.
        Dim retsalesbill As Object = essac.RG_QuotationVanLoading(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dt1, dt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, , , 0)
        If retsalesbill <> "" Then
            ' If the text has no "@", rpt(1) raises an error, which On Error Resume Next skips, so
            ' the second call is not made.
            Dim rpt() As String = Split(retsalesbill, "@")
            RG_QuotationVanLoadingOnCrystal(rpt(0), rpt(1))

        End If
        ' No dates are read from DispRecord in this handler, so the range stored back is the same
        ' one read at the start.
        pms.cdt1 = dt1
        pms.cdt2 = dt2
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(Me)
    End Sub
End Class
