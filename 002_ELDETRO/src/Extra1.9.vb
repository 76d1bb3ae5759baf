' Menu click handlers on a partial form class. Each one runs a purchase, shortage/surplus or party
' report through a PmsSmEssNet.PmsSmEssNet object, then carries that report's date range back into
' shared state. Every handler follows the same order. It reads the saved range from pms.cdt1 and
' pms.cdt2 and picks a target form from NewWinFlag. It then calls the report routine with the
' connection string, date flag, DispStack, DispRecord and LoginOperator, and copies the returned
' title array into DispRecord. Finally it decodes a marker cell to find the dates, stores them
' back in pms and calls JK_SettingDisplayBoard with this form.
Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form

	Public Sub mnurptaccountspartydetailpurproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountspartydetailpurproduct.Click
        ' Any failing statement is skipped and the next one runs. So if a step fails, for example
        ' a marker with fewer than three parts, reportdate1 and reportdate2 keep the values read
        ' from pms and are written back unchanged.
        On Error Resume Next
        Dim reportdate1 As Date
        Dim reportdate2 As Date
        Dim ReptTitle As Object
        Dim i As Object , j As Object
        ' The previous report's range becomes the starting range passed by reference to the report
        ' routine.
        reportdate1 = pms.cdt1
        reportdate2 = pms.cdt2
        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim f2 As New Extra1
        Dim f3 As New Extra1
        ' When NewWinFlag is positive, the report is built on a fresh Extra1 instance and this
        ' form's grid and combos are left as they are.
        If NewWinFlag > 0 Then
            ' f2 and f3 now point to the same new form, so the report fills f3 and the focus call
            ' below reaches that grid.
            f2 = f3
            retval2 = SmEss.PurchaseReportProductBySupplier_MAIN(f2, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            ' The copy loops take their bounds from ReptTitle itself, so any base or size works.
            ' DispRecord cells outside those bounds keep their old contents.
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            f3.MSHFlexGrid1.Focus()
        Else
            ' Reusing this form, so it is cleared and both combos are hidden before the report
            ' draws into it.
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SmEss.PurchaseReportProductBySupplier_MAIN(Me, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Slot "1" of the result is the new stack position. It is kept in DispStack and used as
        ' the row of the marker cell.
        DispStack = retval2("1")
        Dim temp As Integer
        temp = retval2("1")
        Dim TempString() As String
        ' Column 0 of that row holds fields joined by "|PMS|". Part 1 is the column of the first
        ' date, and part 2 is the row that holds the dates.
        TempString = Split(DispRecord(temp, 0), "|PMS|")
        temp = Val(TempString(2))
        ' Example: for a marker "x|PMS|4|PMS|7", temp becomes 7 and the dates come from
        ' DispRecord(7,4) and DispRecord(7,5).
        reportdate1 = DispRecord(temp, TempString(1))
        reportdate2 = DispRecord(temp, TempString(1) + 1)
        ' Saving the range here lets the next report opened from any menu start from these dates.
        pms.cdt1 = reportdate1
        pms.cdt2 = reportdate2
        Call JK_SettingDisplayBoard(Me)
    End Sub

	Public Sub mnurptaccountspurreg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountspurreg.Click
        On Error Resume Next
        Dim reportdate1 As Date
        Dim reportdate2 As Date
        Dim ReptTitle As Object
        Dim i As Object , j As Object
        reportdate1 = pms.cdt1
        reportdate2 = pms.cdt2

        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim f2 As New Extra1
        Dim f3 As New Extra1
        If NewWinFlag > 0 Then
            f2 = f3
            ' Same eight arguments in the same order as the other report calls. Only the routine
            ' differs.
            retval2 = SmEss.PurchaseRegisterAccount_MAIN(f2, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            f3.MSHFlexGrid1.Focus()
        Else
            ' Clearing first removes the earlier report's rows before this one fills the grid.
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = SmEss.PurchaseRegisterAccount_MAIN(Me, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' This must run after the branch, because whichever form was used, the stack position
        ' returned by the call is the one stored.
        DispStack = retval2("1")
        Dim temp As Integer
        temp = retval2("1")
        Dim TempString() As String
        TempString = Split(DispRecord(temp, 0), "|PMS|")
        temp = Val(TempString(2))
        ' TempString(1) is a string, and adding 1 converts it to a number, so "4" gives column 5
        ' for the end date.
        reportdate1 = DispRecord(temp, TempString(1))
        reportdate2 = DispRecord(temp, TempString(1) + 1)
        pms.cdt1 = reportdate1
        pms.cdt2 = reportdate2
        ' Runs only after pms holds the new range.
        Call JK_SettingDisplayBoard(Me)
	End Sub

	Public Sub mnurptaccountsshortreghister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountsshortreghister.Click
        On Error Resume Next
        Dim reportdate1 As Date
        Dim reportdate2 As Date
        Dim ReptTitle As Object
        Dim i As Object, j As Object
        reportdate1 = pms.cdt1
        reportdate2 = pms.cdt2

        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim f2 As New Extra1
        Dim f3 As New Extra1
        If NewWinFlag > 0 Then
            f2 = f3
            ' Bill-wise shortage and surplus report, driven by the same shared dates and display
            ' arrays.
            retval2 = SmEss.Sk_ShortageSurplusBillwise_main(f2, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            f3.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Passing Me makes this form the output target instead of a new instance.
            retval2 = SmEss.Sk_ShortageSurplusBillwise_main(Me, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim temp As Integer
        temp = retval2("1")
        Dim TempString() As String
        ' The marker row is read after the title copy, so a title entry at that cell would be what
        ' gets split.
        TempString = Split(DispRecord(temp, 0), "|PMS|")
        temp = Val(TempString(2))
        reportdate1 = DispRecord(temp, TempString(1))
        reportdate2 = DispRecord(temp, TempString(1) + 1)
        pms.cdt1 = reportdate1
        pms.cdt2 = reportdate2
        Call JK_SettingDisplayBoard(Me)
	End Sub

    Public Sub mnurptaccountsshortregisterprod_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountsshortregisterprod.Click
        On Error Resume Next
        Dim reportdate1 As Date
        Dim reportdate2 As Date
        Dim ReptTitle As Object
        Dim i As Object, j As Object
        reportdate1 = pms.cdt1
        reportdate2 = pms.cdt2

        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim f2 As New Extra1
        Dim f3 As New Extra1
        If NewWinFlag > 0 Then
            f2 = f3
            ' Product-wise shortage and surplus report, built on the new form instance.
            retval2 = SmEss.Sk_ShortageSurplusProductwise(f2, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            f3.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' The report routine may change DispStack and DispRecord, since both are passed and
            ' then read back.
            retval2 = SmEss.Sk_ShortageSurplusProductwise(Me, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' DispStack is overwritten with the returned position, not the value passed in.
        DispStack = retval2("1")
        Dim temp As Integer
        temp = retval2("1")
        Dim TempString() As String
        TempString = Split(DispRecord(temp, 0), "|PMS|")
        temp = Val(TempString(2))
        reportdate1 = DispRecord(temp, TempString(1))
        ' The end date always sits in the column right after the start date.
        reportdate2 = DispRecord(temp, TempString(1) + 1)
        pms.cdt1 = reportdate1
        pms.cdt2 = reportdate2
        Call JK_SettingDisplayBoard(Me)
    End Sub

    Public Sub mnurptaccountssuppbilldetail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptaccountssuppbilldetail.Click
        On Error Resume Next
        Dim reportdate1 As Date
        Dim reportdate2 As Date
        Dim ReptTitle As Object
        Dim i As Object, j As Object
        reportdate1 = pms.cdt1
        reportdate2 = pms.cdt2

        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim f2 As New Extra1
        Dim f3 As New Extra1
        If NewWinFlag > 0 Then
            f2 = f3
            ' Party purchase and transfer-in report, called on the new form.
            retval2 = SmEss.SK_PartyPurchTranSferInReport_Main(f2, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            f3.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            ' Same call aimed at this form after it has been cleared.
            retval2 = SmEss.SK_PartyPurchTranSferInReport_Main(Me, ADOStrcnn, UseReportDateUniv, reportdate1, reportdate2, DispStack, DispRecord, LoginOperator)
            ReptTitle = retval2("2")
            For i = LBound(ReptTitle, 1) To UBound(ReptTitle, 1)
                For j = LBound(ReptTitle, 2) To UBound(ReptTitle, 2)
                    DispRecord(i, j) = ReptTitle(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim temp As Integer
        temp = retval2("1")
        Dim TempString() As String
        TempString = Split(DispRecord(temp, 0), "|PMS|")
        temp = Val(TempString(2))
        ' The row index comes from Val, so a non-numeric part 2 gives row 0.
        reportdate1 = DispRecord(temp, TempString(1))
        reportdate2 = DispRecord(temp, TempString(1) + 1)
        pms.cdt1 = reportdate1
        pms.cdt2 = reportdate2
        ' Called with this form even when the report went to a new instance.
        Call JK_SettingDisplayBoard(Me)
    End Sub
End Class
