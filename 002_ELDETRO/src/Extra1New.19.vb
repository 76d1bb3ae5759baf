' Runs one of five sales-collection reports, chosen by the menu item clicked, and shows it on an
' Extra1New form. Each handler picks the target form from NewWinFlag, either a fresh Extra1New or
' this one. It calls a PmsSmEssNet report routine with the shared cdt1/cdt2 range, DispStack and
' DispRecord, and copies the returned grid into DispRecord. It then reads a marker row to write
' the date range back to cdt1/cdt2 and calls JK_SettingDisplayBoard on that same form. Because
' DispStack, DispRecord, cdt1 and cdt2 are shared, each run starts from the state the previous one
' left.
Imports VB = Microsoft.VisualBasic
Imports pmsCommonNet

Partial Friend Class Extra1New
	Inherits System.Windows.Forms.Form
	'*************************************************************************************************************
	'   Module      : frmextra1
	'   DESCRIPTION : This is General Purpose Utility And Temporary Purpose Module . You have to Attach In Menu
	'*************************************************************************************************************


    Public Sub mnurptSalesManMsrAnalysisReport_sd_rsmonth_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesManMsrAnalysisReport_sd_rsmonth.Click

        ' Any statement that fails below is skipped and the handler carries on. If the marker row
        ' cannot be split, for example, cFromDt and cToDt keep the values read from cdt1 and cdt2,
        ' and those are written back unchanged.
        On Error Resume Next

        Dim abc, ti, Total As Object
        Dim cFromDt, cToDt As Date
        ' The report call gets the range from the shared cdt1 and cdt2. The range written back at
        ' the end comes from the returned grid, not from these locals.
        cFromDt = cdt1
        cToDt = cdt2
        Dim ros As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1NewNew As New Extra1New
        Dim Extra1NewNew2 As New Extra1New
        Dim arr() As String
        Dim lctr As Integer

        ' A NewWinFlag above zero sends the report to a new Extra1New. Otherwise the current form
        ' is cleared and reused.
        If NewWinFlag > 0 Then
            ' After this assignment both variables refer to the second new form. So the form whose
            ' grid is focused here is also the one passed to JK_SettingDisplayBoard at the end.
            Extra1NewNew = Extra1NewNew2
            retval2 = ros.nk_SD_RS_MONTH_SR_Main(Extra1NewNew, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            ' Item "2" is copied into DispRecord cell by cell over both dimensions' bounds. A cell
            ' outside DispRecord's bounds raises an error that is skipped, so that cell is simply
            ' not copied.
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            Extra1NewNew2.MSHFlexGrid1.Focus()
        Else
            ' Clearing the form and hiding both combos happens only in this branch, because here
            ' the report is drawn into Me, not into a new form.
            Me.Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ros.nk_SD_RS_MONTH_SR_Main(Me, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            MSHFlexGrid1.Focus()

        End If

        ' Item "1" is both the new DispStack value and, converted to Integer, the DispRecord row
        ' that holds the "|PMS|" marker string read next.
        DispStack = retval2.Item("1")
        lctr = retval2.Item("1")

        ' If that cell held "A|PMS|3|PMS|5", arr(1) is "3" and arr(2) is "5". lctr becomes 5,
        ' cFromDt is DispRecord(5,3), and cToDt is DispRecord(5,4), since "3"+1 is converted to
        ' the number 4. Fields after arr(2) are ignored.
        arr = Split(DispRecord(lctr, 0), "|PMS|")
        lctr = Val(arr(2))
        cFromDt = DispRecord(lctr, arr(1))
        cToDt = DispRecord(lctr, arr(1) + 1)

        ' Writing the range back means the next report handler on this form starts from this
        ' range.
        cdt1 = cFromDt
        cdt2 = cToDt

        ' IIf picks the form that received the report. Both arguments are plain object references,
        ' so evaluating both has no side effect.
        JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, Extra1NewNew, Me), 0)

    End Sub

    Public Sub mnurptSalesManMsrAnalysisReport_sr_rsVol_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesManMsrAnalysisReport_sr_rsVol.Click

        ' The flow is the same as the handler above. Only the report routine differs, and the same
        ' shared dates, DispStack and DispRecord are read and replaced.
        On Error Resume Next

        Dim abc, ti, Total As Object
        Dim cFromDt, cToDt As Date
        cFromDt = cdt1
        cToDt = cdt2
        Dim ros As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1NewNew As New Extra1New
        Dim Extra1NewNew2 As New Extra1New
        Dim arr() As String
        Dim lctr As Integer

        If NewWinFlag > 0 Then
            Extra1NewNew = Extra1NewNew2
            ' The target form goes first, then the connection, date settings and range. The shared
            ' DispStack and DispRecord follow, then the operator, two empty strings and a zero,
            ' matching every other report call here.
            retval2 = ros.nk_SD_RS_MONTHWISE_SRRSVOL_Main(Extra1NewNew, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            Extra1NewNew2.MSHFlexGrid1.Focus()
        Else
            Me.Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ros.nk_SD_RS_MONTHWISE_SRRSVOL_Main(Me, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            MSHFlexGrid1.Focus()

        End If

        DispStack = retval2.Item("1")
        lctr = retval2.Item("1")

        ' The marker row must again hold at least three "|PMS|" fields: a column in field 1 and a
        ' row in field 2. The dates sit in that column and the next one.
        arr = Split(DispRecord(lctr, 0), "|PMS|")
        lctr = Val(arr(2))
        cFromDt = DispRecord(lctr, arr(1))
        cToDt = DispRecord(lctr, arr(1) + 1)

        cdt1 = cFromDt
        cdt2 = cToDt

        JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, Extra1NewNew, Me), 0)

    End Sub

    Public Sub mnurptSalesManMsrAnalysisReport_srmnthvolvall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptSalesManMsrAnalysisReport_srmnthvolvall.Click

        ' The flow matches the first handler; only the report routine called is different.
        On Error Resume Next

        Dim abc, ti, Total As Object
        Dim cFromDt, cToDt As Date
        cFromDt = cdt1
        cToDt = cdt2
        Dim ros As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1NewNew As New Extra1New
        Dim Extra1NewNew2 As New Extra1New
        Dim arr() As String
        Dim lctr As Integer

        If NewWinFlag > 0 Then
            Extra1NewNew = Extra1NewNew2
            ' The grid this routine returns in item "2" replaces DispRecord cell by cell. Cells
            ' beyond the returned bounds keep whatever an earlier report left there.
            retval2 = ros.nk_RsWiseMnthwisePBbillVolVal_Main(Extra1NewNew, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            Extra1NewNew2.MSHFlexGrid1.Focus()
        Else
            Me.Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ros.nk_RsWiseMnthwisePBbillVolVal_Main(Me, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            MSHFlexGrid1.Focus()

        End If

        DispStack = retval2.Item("1")
        lctr = retval2.Item("1")

        ' The date range written back comes from the marker row, which the report routine returns.
        ' It is not taken from the cFromDt and cToDt passed in.
        arr = Split(DispRecord(lctr, 0), "|PMS|")
        lctr = Val(arr(2))
        cFromDt = DispRecord(lctr, arr(1))
        cToDt = DispRecord(lctr, arr(1) + 1)

        cdt1 = cFromDt
        cdt2 = cToDt

        JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, Extra1NewNew, Me), 0)

    End Sub

    Public Sub mnurptsalesmanwisebillcoll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebillcoll.Click

        ' The flow is identical to the handlers above, calling a bill collection report instead.
        On Error Resume Next

        Dim abc, ti, Total As Object
        Dim cFromDt, cToDt As Date
        cFromDt = cdt1
        cToDt = cdt2
        Dim ros As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1NewNew As New Extra1New
        Dim Extra1NewNew2 As New Extra1New
        Dim arr() As String
        Dim lctr As Integer

        If NewWinFlag > 0 Then
            Extra1NewNew = Extra1NewNew2
            ' In the new-window branch the current form is not cleared. Only the new form receives
            ' this report's output.
            retval2 = ros.Sk_BillCollectionReport_250310_Main(Extra1NewNew, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            Extra1NewNew2.MSHFlexGrid1.Focus()
        Else
            Me.Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = ros.Sk_BillCollectionReport_250310_Main(Me, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            MSHFlexGrid1.Focus()

        End If

        DispStack = retval2.Item("1")
        lctr = retval2.Item("1")

        ' Item "1" has already set lctr to the marker row, and this Split then resets lctr to the
        ' row given in field 2.
        arr = Split(DispRecord(lctr, 0), "|PMS|")
        lctr = Val(arr(2))
        cFromDt = DispRecord(lctr, arr(1))
        cToDt = DispRecord(lctr, arr(1) + 1)

        cdt1 = cFromDt
        cdt2 = cToDt

        JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, Extra1NewNew, Me), 0)

    End Sub

    Public Sub mnurptsalesmanwisebillcolldetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalesmanwisebillcolldetail.Click

        ' The last handler follows the same steps, calling a bill-wise collection detail report.
        On Error Resume Next

        Dim abc, ti, Total As Object
        Dim cFromDt, cToDt As Date
        cFromDt = cdt1
        cToDt = cdt2
        Dim ros As New PmsSmEssNet.PmsSmEssNet
        Dim Extra1NewNew As New Extra1New
        Dim Extra1NewNew2 As New Extra1New
        Dim arr() As String
        Dim lctr As Integer

        If NewWinFlag > 0 Then
            Extra1NewNew = Extra1NewNew2
            retval2 = ros.as_BillWiseCollectionReport_230911_Main(Extra1NewNew, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            Extra1NewNew2.MSHFlexGrid1.Focus()
        Else
            Me.Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The report is drawn into this form, which was cleared just above, and its combos
            ' stay hidden.
            retval2 = ros.as_BillWiseCollectionReport_230911_Main(Me, ADOStrcnn, UseReportDateUniv, cFromDt, cToDt, DispStack, DispRecord, LoginOperator, "", "", 0)
            abc = retval2.Item("2")
            For ti = LBound(abc, 1) To UBound(abc, 1)
                For Total = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(ti, Total) = abc(ti, Total)
                Next Total
            Next ti
            MSHFlexGrid1.Focus()

        End If

        DispStack = retval2.Item("1")
        lctr = retval2.Item("1")

        arr = Split(DispRecord(lctr, 0), "|PMS|")
        lctr = Val(arr(2))
        cFromDt = DispRecord(lctr, arr(1))
        cToDt = DispRecord(lctr, arr(1) + 1)

        cdt1 = cFromDt
        cdt2 = cToDt

        ' The display board is set up on the form that received the report, with 0 as the second
        ' argument, as in every handler here.
        JK_SettingDisplayBoard(VB.IIf(NewWinFlag > 0, Extra1NewNew, Me), 0)

    End Sub


End Class
