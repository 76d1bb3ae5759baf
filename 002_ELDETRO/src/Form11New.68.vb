' Runs date-range reports from menu clicks and shows them either on this form or on a new copy of
' it, depending on NewWinFlag. Each handler starts from the shared cdt1 and cdt2 dates and asks a
' report object to fill the target form. It then copies the returned table under key "2" into the
' shared DispRecord array and stores the returned row index under key "1" in DispStack. Next it
' reads a column number from that row's first cell and takes the dates from that column and the
' next one back into cdt1 and cdt2, so the following report starts from the dates just used.
' JK_SettingDisplayBoard is called last, after the table and the dates are updated.
Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form
	
	Public Sub CompanyWiseBillWiseReportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CompanyWiseBillWiseReportToolStripMenuItem.Click
        ' Any runtime error, such as a missing key in retval2 or an index beyond DispRecord's
        ' bounds, is skipped and the next statement runs. A failed report therefore still reaches
        ' the date and display-board steps.
        On Error Resume Next
        Dim i, j, k, frmchild As Object
        Dim TDt1, TDt2 As Date
        Dim RowIndex As String = String.Empty
        TDt1 = cdt1
        TDt2 = cdt2
        ' The form is cleared before the report call, so the report layer fills an empty form;
        ' Combo1 and Combo2 are hidden for this report.
        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False

        With New PmsEssReportNet.ReportEssNet
            ' The report layer receives the form, the connection, the date flag, both dates, and
            ' the shared DispStack and DispRecord. It returns a collection with the new table
            ' under "2" and a row index under "1".
            retval2 = .MR_CompWiseBillWiseSale_Main(Me, ADOStrcnn, UseReportDateUniv, TDt1, TDt2, DispStack, DispRecord, LoginOperator, "", "")
        End With
        With retval2
            i = .Item("2")
        End With
        ' The copy runs over the returned array's own bounds in both dimensions, so cells of
        ' DispRecord outside those bounds keep their previous contents. DispRecord must be at
        ' least that large; otherwise the out-of-range assignments are skipped by the error
        ' handler.
        For j = LBound(i, 1) To UBound(i, 1)
            For k = LBound(i, 2) To UBound(i, 2)
                DispRecord(j, k) = i(j, k)
            Next k
        Next j
        ' DispStack now points at the row of DispRecord just written for this report.
        DispStack = retval2("1")
        Dim ind As Integer = retval2("1")
        Dim sub1() As String
        ' The first cell of that row holds pieces joined by "|PMS|", and the second piece is read
        ' as a column number.
        sub1 = Split(DispRecord(ind, 0), "|PMS|")
        TDt1 = DispRecord(ind, sub1(1))
        ' For example, if the cell is "x|PMS|5", sub1(1) is "5", so TDt1 comes from column 5 and
        ' TDt2 from column 6, because the string plus 1 is added as a number.
        TDt2 = DispRecord(ind, sub1(1) + 1)
        cdt1 = TDt1
        cdt2 = TDt2
        ' IIf evaluates both branches before choosing. The chosen form gets the display board only
        ' after cdt1 and cdt2 have been updated.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmchild, Me), 0)
        ' SK_FrmCusparty is closed only after the display board has been set.
        SK_FrmCusparty.Close()
    End Sub


    ''' <summary>
    ''' This follows the same report flow, but when NewWinFlag is above zero the report is drawn on
    ''' a new Form11New instead of on this form.
    ''' </summary>
    Public Sub mnureversecharge_Click(sender As System.Object, e As System.EventArgs) Handles mnureversecharge.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim TDt1, TDt2 As Date
        TDt1 = cdt1
        TDt2 = cdt2
        Dim ReportInst As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet

        Dim frmchild As New Form11New
        Dim frmchild1 As New Form11New

        If NewWinFlag > 0 Then
            ' Both variables now refer to the same new form, so the focus call and the later
            ' JK_SettingDisplayBoard call act on the form the report filled. The form first
            ' created for frmchild is dropped.
            frmchild = frmchild1
            With ReportInst
                ' cdt1 and cdt2 are passed directly; at this point they still equal TDt1 and TDt2.
                retval2 = .MR_ReverseChargeReport_Main(frmchild, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            End With
            With retval2
                i = .Item("2")
            End With
            '------------------- UPDATING DATADET output FROM REPORT LAYER -----------------
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            frmchild1.MSHFlexGrid1.Focus()
        Else
            ' Only the in-place branch clears this form and hides its combos; the new-window
            ' branch leaves this form unchanged.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            With ReportInst
                retval2 = .MR_ReverseChargeReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            End With
            ' OUTPUT FROM THE REPORT LAYER
            With retval2
                i = .Item("2")
            End With
            '------------------- UPDATING DATADET output FROM REPORT LAYER -----------------
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If

        ' This runs after either branch, so DispRecord and the dates are updated the same way
        ' whichever form shows the report.
        DispStack = retval2("1")
        Dim ind As Integer = retval2("1")
        Dim sub1() As String
        sub1 = Split(DispRecord(ind, 0), "|PMS|")
        TDt1 = DispRecord(ind, sub1(1))
        TDt2 = DispRecord(ind, sub1(1) + 1)
        cdt1 = TDt1
        cdt2 = TDt2
        ' When NewWinFlag is zero or less, frmchild is an unused new form and Me receives the
        ' display board.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmchild, Me), 0)
    End Sub


    ''' <summary>
    ''' The daily product report follows the same new-window or in-place pattern as the reverse
    ''' charge handler.
    ''' </summary>
    Public Sub DailyProductReportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DailyProductReportToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim TDt1, TDt2 As Date
        TDt1 = cdt1
        TDt2 = cdt2
        Dim ReportInst As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet

        Dim frmchild As New Form11New
        Dim frmchild1 As New Form11New

        If NewWinFlag > 0 Then
            frmchild = frmchild1
            With ReportInst
                retval2 = .MR_DailyProductReport_Main(frmchild, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            End With
            With retval2
                i = .Item("2")
            End With
            '------------------- UPDATING DATADET output FROM REPORT LAYER -----------------
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            frmchild1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            With ReportInst
                retval2 = .MR_DailyProductReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "")
            End With
            ' OUTPUT FROM THE REPORT LAYER
            With retval2
                i = .Item("2")
            End With
            '------------------- UPDATING DATADET output FROM REPORT LAYER -----------------
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        Dim ind As Integer = retval2("1")
        Dim sub1() As String
        ' The date columns are found through the row the report layer returned, not through fixed
        ' positions, so the columns read depend on what that row's first cell holds.
        sub1 = Split(DispRecord(ind, 0), "|PMS|")
        TDt1 = DispRecord(ind, sub1(1))
        TDt2 = DispRecord(ind, sub1(1) + 1)
        cdt1 = TDt1
        cdt2 = TDt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmchild, Me), 0)
    End Sub


    ''' <summary>
    ''' This handler passes one more trailing argument (0) than the daily product call, and
    ''' otherwise follows the same flow.
    ''' </summary>
    Public Sub SaleWithoutOrderAndQuotationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SaleWithoutOrderAndQuotationToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim TDt1, TDt2 As Date
        TDt1 = cdt1
        TDt2 = cdt2
        Dim ReportInst As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet

        Dim frmchild As New Form11New
        Dim frmchild1 As New Form11New

        If NewWinFlag > 0 Then
            frmchild = frmchild1
            With ReportInst
                retval2 = .MR_SaleWithoutOrderQuotation_Main(frmchild, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            End With
            With retval2
                i = .Item("2")
            End With
            '------------------- UPDATING DATADET output FROM REPORT LAYER -----------------
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            frmchild1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            With ReportInst
                retval2 = .MR_SaleWithoutOrderQuotation_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            End With
            ' OUTPUT FROM THE REPORT LAYER
            With retval2
                i = .Item("2")
            End With
            '------------------- UPDATING DATADET output FROM REPORT LAYER -----------------
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If

        ' The stack index and the dates are taken from the report result, not from the dates
        ' passed in, so cdt1 and cdt2 may change after this report.
        DispStack = retval2("1")
        Dim ind As Integer = retval2("1")
        Dim sub1() As String
        sub1 = Split(DispRecord(ind, 0), "|PMS|")
        TDt1 = DispRecord(ind, sub1(1))
        TDt2 = DispRecord(ind, sub1(1) + 1)
        cdt1 = TDt1
        cdt2 = TDt2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmchild, Me), 0)
    End Sub


    ''' <summary>
    ''' This handler uses the PmsEssReport2Net.ReportEssReport2Net class and passes TDt1 and TDt2
    ''' rather than cdt1 and cdt2.
    ''' </summary>
    Public Sub PurchaseAndSaleReportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PurchaseAndSaleReportToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j, k As Object
        Dim TDt1, TDt2 As Date
        TDt1 = cdt1
        TDt2 = cdt2
        Dim ReportInst As PmsEssReport2Net.ReportEssReport2Net = New PmsEssReport2Net.ReportEssReport2Net

        Dim frmchild As New Form11New
        Dim frmchild1 As New Form11New

        If NewWinFlag > 0 Then
            frmchild = frmchild1
            ' CallByName resolves MR_BillWisePurSale_Fast_Main by name at run time, so a
            ' misspelled name or a wrong argument count shows up only when the menu is clicked,
            ' and is then skipped by On Error Resume Next.
            retval2 = CallByName(ReportInst, "MR_BillWisePurSale_Fast_Main", CallType.Method, frmchild, ADOStrcnn, UseReportDateUniv, TDt1, TDt2, DispStack, DispRecord, LoginOperator)
            With retval2
                i = .Item("2")
            End With
            '------------------- UPDATING DATADET output FROM REPORT LAYER -----------------
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            frmchild1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = CallByName(ReportInst, "MR_BillWisePurSale_Fast_Main", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, TDt1, TDt2, DispStack, DispRecord, LoginOperator)
            ' OUTPUT FROM THE REPORT LAYER
            With retval2
                i = .Item("2")
            End With
            '------------------- UPDATING DATADET output FROM REPORT LAYER -----------------
            For j = LBound(i, 1) To UBound(i, 1)
                For k = LBound(i, 2) To UBound(i, 2)
                    DispRecord(j, k) = i(j, k)
                Next k
            Next j
            MSHFlexGrid1.Focus()
        End If

        ' If the late-bound call failed, retval2 keeps whatever value it held before, and this
        ' index and the dates below come from that value.
        DispStack = retval2("1")
        Dim ind As Integer = retval2("1")
        Dim sub1() As String
        sub1 = Split(DispRecord(ind, 0), "|PMS|")
        TDt1 = DispRecord(ind, sub1(1))
        TDt2 = DispRecord(ind, sub1(1) + 1)
        cdt1 = TDt1
        cdt2 = TDt2
        ' Setting the display board is the final step of every handler, run after DispRecord,
        ' DispStack, cdt1 and cdt2 are all in place.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, frmchild, Me), 0)
    End Sub
End Class
