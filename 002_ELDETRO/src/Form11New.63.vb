' Runs five report commands from menu items, each passing a report object the target form,
' connection string, date range, DispStack, DispRecord and LoginOperator, then reading back the
' results. Each handler picks its target by NewWinFlag: a fresh Form11New when it is above zero,
' otherwise this form after Extra1Clear and hiding Combo1 and Combo2. The returned retval2 gives a
' two-dimensional array under key "2", copied cell by cell into DispRecord, and a row index under
' key "1". The first cell of that row says where the next date range sits, and those dates are
' saved into cdt1 and cdt2 for the next report. Four of the five handlers then call
' JK_SettingDisplayBoard on the target form.
Partial Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    Public Sub BillWiseToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles BillWiseToolStripMenuItem2.Click
        ' With On Error Resume Next, a failing statement, such as the report call or a bad index
        ' below, moves on to the next one, so later steps run on whatever retval2 and DispRecord
        ' last held.
        On Error Resume Next
        Dim i, j As Object
        Dim dt1, dt2 As Date
        Dim no As Object
        ' The report starts from the range the previous report saved in cdt1 and cdt2, and the end
        ' of this handler overwrites them.
        dt1 = cdt1 : dt2 = cdt2
        Dim ccrep As New PmsEssReport2Net.ReportEssReport2Net
        ' fm starts as its own new form but is replaced by fm1 in the new-window branch, so there
        ' both names point at one form; in the other branch fm is only passed to IIf at the end,
        ' where Me is chosen.
        Dim fm As New Form11New
        Dim fm1 As New Form11New
        Dim aa() As String
        Dim uu As Integer
        If NewWinFlag > 0 Then
            fm = fm1
            retval2 = ccrep.NK_OrderinBillwise210713_Main(fm, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            no = retval2("2")
            ' Bounds come from the returned array and each cell is overwritten in place; a cell
            ' outside DispRecord's own bounds raises an error that is passed over.
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            fm1.MSHFlexGrid1.Focus()
        Else
            ' Extra1Clear and hiding the two combos reset this form before it is reused; the
            ' new-window branch skips this because its form is fresh.
            Extra1Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = ccrep.NK_OrderinBillwise210713_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            no = retval2("2")
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Key "1" is stored both as DispStack and as an Integer row index, so it must convert to a
        ' number for the lookup.
        DispStack = retval2("1")
        uu = retval2("1")
        ' For a first cell of "a|PMS|3|PMS|5", aa(1) is "3" and aa(2) is "5", so uu becomes 5 and
        ' the dates come from DispRecord(5, 3) and DispRecord(5, 4).
        aa = Split(DispRecord(uu, 0), "|PMS|")
        uu = Val(aa(2))
        dt1 = DispRecord(uu, aa(1))
        ' aa(1) + 1 converts the string piece to a number before adding, giving the column right
        ' after the start date.
        dt2 = DispRecord(uu, aa(1) + 1)
        cdt1 = dt1 : cdt2 = dt2

        ' IIf evaluates both fm and Me but hands the new form on only when a new window was used.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, fm, Me), 0)
    End Sub
    Public Sub ProductWiseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProductWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j As Object
        Dim dt1, dt2 As Date
        Dim no As Object
        dt1 = cdt1 : dt2 = cdt2
        ' Same flow as the bill-wise handler, but the report object comes from PmsEssReportNet
        ' rather than PmsEssReport2Net.
        Dim ccrep As New PmsEssReportNet.ReportEssNet
        Dim fm As New Form11New
        Dim fm1 As New Form11New
        Dim aa() As String
        Dim uu As Integer
        If NewWinFlag > 0 Then
            fm = fm1
            retval2 = ccrep.NK_OrderinProductwise220713_Main(fm, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            no = retval2("2")
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            fm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = ccrep.NK_OrderinProductwise220713_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            no = retval2("2")
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        uu = retval2("1")
        aa = Split(DispRecord(uu, 0), "|PMS|")
        ' Val returns 0 for a piece that does not start with a number, which sends the date lookup
        ' to row 0.
        uu = Val(aa(2))
        dt1 = DispRecord(uu, aa(1))
        dt2 = DispRecord(uu, aa(1) + 1)
        cdt1 = dt1 : cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, fm, Me), 0)
    End Sub
    Public Sub OrderReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OrderReportToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j As Object
        Dim dt1, dt2 As Date
        Dim no As Object
        dt1 = cdt1 : dt2 = cdt2
        Dim ccrep As New PmsEssReport2Net.ReportEssReport2Net
        Dim fm As New Form11New
        Dim fm1 As New Form11New
        Dim aa() As String
        Dim uu As Integer
        If NewWinFlag > 0 Then
            fm = fm1
            ' As_PurchaseOrderReport_200511_MAIN takes the same arguments as the NK_ report calls.
            retval2 = ccrep.As_PurchaseOrderReport_200511_MAIN(fm, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            no = retval2("2")
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            fm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = ccrep.As_PurchaseOrderReport_200511_MAIN(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            no = retval2("2")
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        uu = retval2("1")
        aa = Split(DispRecord(uu, 0), "|PMS|")
        uu = Val(aa(2))
        dt1 = DispRecord(uu, aa(1))
        dt2 = DispRecord(uu, aa(1) + 1)
        ' Unlike the other handlers, this one ends after saving the dates without calling
        ' JK_SettingDisplayBoard.
        cdt1 = dt1 : cdt2 = dt2
    End Sub
    Public Sub PendingOrderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PendingOrderToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j As Object
        Dim dt1, dt2 As Date
        Dim no As Object
        dt1 = cdt1 : dt2 = cdt2
        Dim ccrep As New PmsEssReport2Net.ReportEssReport2Net
        Dim fm As New Form11New
        Dim fm1 As New Form11New
        Dim aa() As String
        Dim uu As Integer
        If NewWinFlag > 0 Then
            fm = fm1
            ' CallByName finds the method by name at run time and passes only eight arguments,
            ' leaving out the two strings and the 0 the other calls pass; a missing method or
            ' mismatched signature raises an error that is passed over.
            retval2 = CallByName(ccrep, "As_PurchasePendingOrderReport_220511_main_Fast", CallType.Method, fm, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator)
            no = retval2("2")
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            fm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = CallByName(ccrep, "As_PurchasePendingOrderReport_220511_main_Fast", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator)
            no = retval2("2")
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        uu = retval2("1")
        aa = Split(DispRecord(uu, 0), "|PMS|")
        uu = Val(aa(2))
        dt1 = DispRecord(uu, aa(1))
        dt2 = DispRecord(uu, aa(1) + 1)
        cdt1 = dt1 : cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, fm, Me), 0)
    End Sub
    Public Sub ProductWiseToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ProductWiseToolStripMenuItem1.Click
        On Error Resume Next
        Dim i, j As Object
        Dim dt1, dt2 As Date
        Dim no As Object
        dt1 = cdt1 : dt2 = cdt2
        Dim ccrep As New PmsEssReport2Net.ReportEssReport2Net
        Dim fm As New Form11New
        Dim fm1 As New Form11New
        Dim aa() As String
        Dim uu As Integer
        If NewWinFlag > 0 Then
            fm = fm1
            ' Same flow as the bill-wise handler, with NK_CompanyProductwise220713_Main producing
            ' the data.
            retval2 = ccrep.NK_CompanyProductwise220713_Main(fm, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            no = retval2("2")
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            fm1.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = ccrep.NK_CompanyProductwise220713_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            no = retval2("2")
            For i = LBound(no, 1) To UBound(no, 1)
                For j = LBound(no, 2) To UBound(no, 2)
                    DispRecord(i, j) = no(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        uu = retval2("1")
        aa = Split(DispRecord(uu, 0), "|PMS|")
        uu = Val(aa(2))
        ' dt1 and dt2 are Date, so cells read from DispRecord are converted on assignment; a cell
        ' that cannot convert raises an error that is passed over, leaving that variable as it
        ' was.
        dt1 = DispRecord(uu, aa(1))
        dt2 = DispRecord(uu, aa(1) + 1)
        cdt1 = dt1 : cdt2 = dt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, fm, Me), 0)
    End Sub

End Class
