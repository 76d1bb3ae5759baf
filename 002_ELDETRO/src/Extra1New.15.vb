' Five menu handlers on this report form each run one multi-year report through a PmsSmEssNet
' object and then update the shared state held in pms. Each reads the date range from pms.cdt1 and
' pms.cdt2 and picks a target form by NewWinFlag: a fresh Extra1New when it is positive, otherwise
' this form after clearing it. It hands that target, with the connection, stack, record grid,
' operator and work-area values, to the report call. Entry "2" of the keyed result is copied into
' pms.DispRecord, entry "1" becomes pms.DispStack and locates the next date range. The handlers
' differ only in the report method called.
Option Strict Off
Option Explicit On

Partial Friend Class Extra1New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost

    Public Sub mnurptMYearHeadqtrprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearHeadqtrprod.Click
        ' With errors suppressed, a failing statement is skipped and the handler carries on, so
        ' later steps run on whatever values earlier steps left behind.
        On Error Resume Next
        Dim i As Object, j As Object
        Dim ptrarr As Object
        Dim l As Integer
        Dim MyPatialArr() As String
        Dim Up1 As Integer
        Dim cdt1 As Date, cdt2 As Date
        ' The range goes into the report call from pms, but pms.cdt1 and pms.cdt2 are overwritten
        ' at the end from cells of the record grid, not from these locals.
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim objsm As New PmsSmEssNet.PmsSmEssNet
        Dim frm As New Extra1New
        ' In the new-window branch frm is pointed at wo, so both names refer to the one form the
        ' report fills, focuses and sets the display board on.
        Dim wo As New Extra1New
        If NewWinFlag > 0 Then
            frm = wo
            pms.retval2 = objsm.SK_MultipleYearSaleReportHqr_090210_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ' Option Strict Off lets the Object result be indexed by key and its array read
            ' through late binding.
            ptrarr = pms.retval2("2")

            ' The copy follows the returned array's own bounds in both dimensions, so DispRecord
            ' cells outside them keep their earlier contents, and any index DispRecord lacks makes
            ' that write fail and be skipped.
            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            wo.MSHFlexGrid1.Focus()
        Else
            ' Reusing this form means clearing the previous report and hiding both combo boxes
            ' before the call draws into it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objsm.SK_MultipleYearSaleReportHqr_090210_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ptrarr = pms.retval2("2")

            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' The same "1" entry serves as the new stack value and, converted to Integer, as the row
        ' of DispRecord whose column 0 holds the next range's location.
        pms.DispStack = pms.retval2("1")
        l = pms.retval2("1")
        ' Column 0 holds parts joined by "|PMS|"; for "x|PMS|3|PMS|7" the split gives
        ' ("x","3","7"), and part 0 is not used here.
        MyPatialArr = Split(pms.DispRecord(l, 0), "|PMS|")
        ' Val gives 0 for text that does not start with a number, so a malformed part 2 points at
        ' row 0.
        Up1 = Val(MyPatialArr(2))
        ' Part 1 is the column of the start date; with the example above cdt1 is read from
        ' DispRecord(7, 3).
        cdt1 = pms.DispRecord(Up1, MyPatialArr(1))
        ' Under Option Strict Off the string "3" plus 1 is added numerically, giving column 4 for
        ' the end date, so the two dates must sit in adjacent columns.
        cdt2 = pms.DispRecord(Up1, MyPatialArr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        ' IIf evaluates both branches and returns the form chosen by the same flag test as above,
        ' so the board is set up where the report was drawn.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

	''' <summary>
	''' Same flow as the handler above, driven by SK_MultipleYearSaleReportComp_090210_Main.
	''' </summary>
	Public Sub mnurptMYearProductMonthly_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearProductMonthly.Click
        On Error Resume Next
        Dim i As Object, j As Object
        Dim ptrarr As Object
        Dim l As Integer
        Dim MyPatialArr() As String
        Dim Up1 As Integer
        Dim cdt1 As Date, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim objsm As New PmsSmEssNet.PmsSmEssNet
        Dim frm As New Extra1New
        Dim wo As New Extra1New
        If NewWinFlag > 0 Then
            frm = wo
            pms.retval2 = objsm.SK_MultipleYearSaleReportComp_090210_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ptrarr = pms.retval2("2")

            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    ' Shared DispRecord is filled even when the report opens in a separate window,
                    ' so the next handler works from this report's grid.
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            wo.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objsm.SK_MultipleYearSaleReportComp_090210_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ptrarr = pms.retval2("2")

            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        l = pms.retval2("1")
        ' If DispRecord(l, 0) has fewer than three parts, indexing part 2 fails, the step is
        ' skipped and Up1 stays 0.
        MyPatialArr = Split(pms.DispRecord(l, 0), "|PMS|")
        Up1 = Val(MyPatialArr(2))
        cdt1 = pms.DispRecord(Up1, MyPatialArr(1))
        cdt2 = pms.DispRecord(Up1, MyPatialArr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

	''' <summary>
	''' Same flow again, driven by SK_MultipleYearSaleReportHqrParty_090210_main.
	''' </summary>
	Public Sub mnurptMYearProdwisesale_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearProdwisesale.Click
        On Error Resume Next
        Dim i As Object, j As Object
        Dim ptrarr As Object
        Dim l As Integer
        Dim MyPatialArr() As String
        Dim Up1 As Integer
        Dim cdt1 As Date, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim objsm As New PmsSmEssNet.PmsSmEssNet
        Dim frm As New Extra1New
        Dim wo As New Extra1New
        If NewWinFlag > 0 Then
            frm = wo
            ' The new form is passed as the report target, so output goes to that window while
            ' this form keeps its current contents.
            pms.retval2 = objsm.SK_MultipleYearSaleReportHqrParty_090210_main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ptrarr = pms.retval2("2")

            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            wo.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objsm.SK_MultipleYearSaleReportHqrParty_090210_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ptrarr = pms.retval2("2")

            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        l = pms.retval2("1")
        MyPatialArr = Split(pms.DispRecord(l, 0), "|PMS|")
        Up1 = Val(MyPatialArr(2))
        cdt1 = pms.DispRecord(Up1, MyPatialArr(1))
        ' The end date always comes from the column right after the start date in the same row
        ' Up1.
        cdt2 = pms.DispRecord(Up1, MyPatialArr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

	''' <summary>
	''' Same flow again, driven by SK_MultiYearSaleStateMonthly_090210_Main.
	''' </summary>
	Public Sub mnurptMYearSaleCollCredit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearSaleCollCredit.Click
        On Error Resume Next
        Dim i As Object, j As Object
        Dim ptrarr As Object
        Dim l As Integer
        Dim MyPatialArr() As String
        Dim Up1 As Integer
        Dim cdt1 As Date, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim objsm As New PmsSmEssNet.PmsSmEssNet
        Dim frm As New Extra1New
        Dim wo As New Extra1New
        If NewWinFlag > 0 Then
            frm = wo
            pms.retval2 = objsm.SK_MultiYearSaleStateMonthly_090210_Main(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ptrarr = pms.retval2("2")

            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            wo.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objsm.SK_MultiYearSaleStateMonthly_090210_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ptrarr = pms.retval2("2")

            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        ' The stack value left here is what the next report call receives as pms.DispStack.
        pms.DispStack = pms.retval2("1")
        l = pms.retval2("1")
        MyPatialArr = Split(pms.DispRecord(l, 0), "|PMS|")
        Up1 = Val(MyPatialArr(2))
        cdt1 = pms.DispRecord(Up1, MyPatialArr(1))
        cdt2 = pms.DispRecord(Up1, MyPatialArr(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub

	''' <summary>
	''' Same flow again, driven by Sk_PrepareMYearCon.
	''' </summary>
	Public Sub mnurptMYearSelection_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptMYearSelection.Click
        On Error Resume Next
        Dim i As Object, j As Object
        Dim ptrarr As Object
        Dim l As Integer
        Dim MyPatialArr() As String
        Dim Up1 As Integer
        Dim cdt1 As Date, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2
        Dim objsm As New PmsSmEssNet.PmsSmEssNet
        Dim frm As New Extra1New
        Dim wo As New Extra1New
        If NewWinFlag > 0 Then
            frm = wo
            pms.retval2 = objsm.Sk_PrepareMYearCon(frm, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ptrarr = pms.retval2("2")

            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            wo.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Me is passed after clearing, so this form itself receives the prepared report.
            pms.retval2 = objsm.Sk_PrepareMYearCon(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, pms.D_pwd, WArea)

            ptrarr = pms.retval2("2")

            For i = LBound(ptrarr, 1) To UBound(ptrarr, 1)
                For j = LBound(ptrarr, 2) To UBound(ptrarr, 2)
                    pms.DispRecord(i, j) = ptrarr(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        l = pms.retval2("1")
        MyPatialArr = Split(pms.DispRecord(l, 0), "|PMS|")
        Up1 = Val(MyPatialArr(2))
        cdt1 = pms.DispRecord(Up1, MyPatialArr(1))
        cdt2 = pms.DispRecord(Up1, MyPatialArr(1) + 1)
        ' Storing the new range in pms makes it the starting range for whichever multi-year
        ' handler runs next.
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frm, Me), 0)
    End Sub
End Class
