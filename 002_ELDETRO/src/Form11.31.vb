' Form11 menu handlers that each run one report from an external report object and feed its result
' into shared state on pms. Each handler reads the current date range from pms, calls a report
' _Main method with a target form, the connection string, the dates, pms.DispStack and
' pms.DispRecord, and copies the returned 2-D array into pms.DispRecord. It then takes the new
' stack depth from the result and reads the next date range from the record row at that depth. A
' positive NewWinFlag sends output to a freshly created Form11; otherwise this form is cleared and
' reused.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    Public Sub mnurptsaleareaprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsaleareaprod.Click
        ' On Error Resume Next skips any failing statement and continues, so a failed call or a
        ' bad index leaves earlier values in place. For example, cdt1 and cdt2 keep the pms values
        ' copied below and are then written back unchanged.
        On Error Resume Next
        ' These local copies equal pms.cdt1 and pms.cdt2 at call time. This handler passes the
        ' copies to the report, and later reuses them to hold the range read back from the result.
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2

        Dim OBJPMS As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        ' Two instances are created on every click. In the new-window branch obj1 is repointed at
        ' obj2, so only one is used; the other branch uses neither.
        Dim obj1 As Form11 = New Form11
        Dim obj2 As Form11 = New Form11
        Dim str As String()
        Dim i As Integer
        Dim RetZeroArr, RetOneArr As Object
        Dim objret
        ' Any value above zero routes the report to a separate form; zero or a negative value
        ' reuses this form.
        If NewWinFlag > 0 Then
            obj1 = obj2
            ' The report gets the target form, the current stack and record store, and the
            ' operator. The two empty strings and the 0 are the fixed arguments for this menu
            ' entry.
            pms.retval2 = OBJPMS.SK_SaleReportAreaProductWise_Main(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            ' Entry "2" of the result is a 2-D array of records for display.
            objret = pms.retval2("2")
            ' The array is copied element by element into the existing pms.DispRecord instead of
            ' replacing it, so DispRecord keeps its own bounds. Under error resumption, any index
            ' outside those bounds is skipped. The loop counters are Object, so the bounds are
            ' late bound.
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            obj2.MSHFlexGrid1.Focus()
        Else
            ' pms.Form11Clear runs with Nothing before the report writes to Me, and both combos
            ' are hidden. The new-window branch leaves this form as it is.
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            ' This is the same call as the new-window branch, but the report draws on Me.
            pms.retval2 = OBJPMS.SK_SaleReportAreaProductWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            objret = pms.retval2("2")
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            MSHFlexGrid1.Focus()
        End If
        ' Entry "1" is the new stack depth. It becomes DispStack and is also the row of DispRecord
        ' that describes the current level.
        pms.DispStack = pms.retval2("1")
        i = pms.retval2("1")
        ' Column 0 of that row is a "|PMS|"-separated string. Its second part is the column number
        ' that holds the level's start date, and the end date sits in the next column.
        str = Split(pms.DispRecord(i, 0), "|PMS|")
        cdt1 = pms.DispRecord(i, str(1))
        ' With Option Strict Off, str(1) + 1 adds numerically. If column 0 reads "A|PMS|5", cdt1
        ' comes from column 5 and cdt2 from column 6. With no second part, str(1) fails and both
        ' dates stay as read on entry.
        cdt2 = pms.DispRecord(i, str(1) + 1)
        ' The range is stored back on pms so the next report handler starts from it.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' The display board is refreshed for Me in both branches, only after the shared state is
        ' updated.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnurptsalebill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalebill.Click
        On Error Resume Next
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2

        Dim OBJPMS As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim obj1 As Form11 = New Form11
        Dim obj2 As Form11 = New Form11
        Dim str As String()
        Dim i As Integer
        Dim RetZeroArr, RetOneArr As Object
        Dim objret
        If NewWinFlag > 0 Then
            obj1 = obj2
            ' Unlike mnurptsaleareaprod_Click, pms.cdt1 and pms.cdt2 are passed directly. The
            ' locals here only receive the range read back below.
            pms.retval2 = OBJPMS.SaleReportBillAll_Main(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            objret = pms.retval2("2")
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            ' Focus goes to the grid of the form the report wrote to, not to this form.
            obj2.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = OBJPMS.SaleReportBillAll_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            objret = pms.retval2("2")
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        i = pms.retval2("1")
        str = Split(pms.DispRecord(i, 0), "|PMS|")
        cdt1 = pms.DispRecord(i, str(1))
        cdt2 = pms.DispRecord(i, str(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnurptsalebreakexpiryparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalebreakexpiryparty.Click
        On Error Resume Next
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2

        Dim OBJPMS As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim obj1 As Form11 = New Form11
        Dim obj2 As Form11 = New Form11
        Dim str As String()
        Dim i As Integer
        Dim RetZeroArr, RetOneArr As Object
        Dim objret
        If NewWinFlag > 0 Then
            obj1 = obj2
            ' This report takes an extra trailing Boolean, passed as False. The result is consumed
            ' exactly as in the handlers above.
            pms.retval2 = OBJPMS.BreakageReportParty_Main(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            objret = pms.retval2("2")
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            obj2.MSHFlexGrid1.Focus()
        Else
            ' The reuse path clears and hides the combos before the call so the report writes to a
            ' prepared Me.
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = OBJPMS.BreakageReportParty_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            objret = pms.retval2("2")
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        i = pms.retval2("1")
        str = Split(pms.DispRecord(i, 0), "|PMS|")
        cdt1 = pms.DispRecord(i, str(1))
        cdt2 = pms.DispRecord(i, str(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnurptsalebreakexpiryprodcomp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalebreakexpiryprodcomp.Click
        On Error Resume Next
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2

        ' This handler and the next use the second report library, PmsEssReport2Net. Its _Main
        ' results are expected to expose the same "1" and "2" entries.
        Dim OBJPMS As PmsEssReport2Net.ReportEssReport2Net = New PmsEssReport2Net.ReportEssReport2Net
        Dim obj1 As Form11 = New Form11
        Dim obj2 As Form11 = New Form11
        Dim str As String()
        Dim i As Integer
        Dim RetZeroArr, RetOneArr As Object
        Dim objret
        If NewWinFlag > 0 Then
            obj1 = obj2
            ' The shared pms dates are passed directly, plus a trailing False, in the same
            ' argument order as the other calls.
            pms.retval2 = OBJPMS.AS_PartyWiseCompanyWiseCreditNoteRegister_090411_main(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            objret = pms.retval2("2")
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            obj2.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = OBJPMS.AS_PartyWiseCompanyWiseCreditNoteRegister_090411_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            objret = pms.retval2("2")
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            MSHFlexGrid1.Focus()
        End If
        ' The same stack and range read-back follows, so this report's result must also put a
        ' "|PMS|" column reference in column 0 of the stack row.
        pms.DispStack = pms.retval2("1")
        i = pms.retval2("1")
        str = Split(pms.DispRecord(i, 0), "|PMS|")
        cdt1 = pms.DispRecord(i, str(1))
        cdt2 = pms.DispRecord(i, str(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnurptsalebreakexpiryreconall_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptsalebreakexpiryreconall.Click
        On Error Resume Next
        Dim cdt1 As Date = pms.cdt1
        Dim cdt2 As Date = pms.cdt2

        Dim OBJPMS As PmsEssReport2Net.ReportEssReport2Net = New PmsEssReport2Net.ReportEssReport2Net
        Dim obj1 As Form11 = New Form11
        Dim obj2 As Form11 = New Form11
        Dim str As String()
        Dim i As Integer
        Dim RetZeroArr, RetOneArr As Object
        Dim objret
        If NewWinFlag > 0 Then
            obj1 = obj2
            ' StockReconciliationAllBreakage_Main takes the same argument list as the previous
            ' report, including the trailing False.
            pms.retval2 = OBJPMS.StockReconciliationAllBreakage_Main(obj1, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            objret = pms.retval2("2")
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            obj2.MSHFlexGrid1.Focus()
        Else
            pms.Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = OBJPMS.StockReconciliationAllBreakage_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0, False)
            objret = pms.retval2("2")
            ' If the returned array is larger than pms.DispRecord, the extra cells are skipped
            ' under error resumption rather than growing the store.
            For RetZeroArr = LBound(objret) To UBound(objret)
                For RetOneArr = LBound(objret, 2) To UBound(objret, 2)
                    pms.DispRecord(RetZeroArr, RetOneArr) = objret(RetZeroArr, RetOneArr)
                Next RetOneArr
            Next RetZeroArr
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        i = pms.retval2("1")
        ' The range columns are found through the stack row's column 0, so each report decides
        ' where its dates sit in the record.
        str = Split(pms.DispRecord(i, 0), "|PMS|")
        cdt1 = pms.DispRecord(i, str(1))
        cdt2 = pms.DispRecord(i, str(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' This runs last, after pms.cdt1 and pms.cdt2 hold the new range.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
