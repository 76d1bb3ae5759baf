' Two menu handlers run sale bill-copy reports through a ReportEssNet object and merge what it
' returns into the shared DispRecord table. The first handler shows a selection list through
' Sk_LoadCusparty, reads which row is marked in SK_FrmCusparty's grid, and calls the matching
' report routine. The second handler calls one pack report directly. Each report call returns a
' collection: item "2" is a two-dimensional array copied cell by cell into DispRecord, and item
' "1" becomes the new DispStack. The date range is then read back from that DispRecord row, and
' both handlers finish with JK_SettingDisplayBoard on this form.
Imports PmsEssReportNet
Partial Friend Class Form11
    Inherits Form

#Region "Bill Copy"
    Public Sub mnusalebillcopy_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalebillcopy.Click
        ' Any statement that raises an error is skipped, and the handler continues with the next
        ' one.
        On Error Resume Next
        Dim ctr, ctr2, cdt1, cdt2, retval As Object, ReportTitle As String = String.Empty

        ReportTitle = "Select Bill Copy Report"

        ' After the "|SL|" prefix come four comma-separated captions; the branches below test grid
        ' rows 1 to 4 in this same order.
        Dim RM As Object = "|SL|Bill By Product [Party Wise],Bill By Product [Date Wise],Credit Report Bill Copy Party / DateWise,Challan Bill Copy [Party Wise]"
        Call Sk_ModCusparty.Sk_LoadCusparty(RM, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, ReportTitle, "")

        ' A grid holding only its header row means no choice was listed, so no report runs.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        ' The dialog's cbCheckReject box must be checked for any report to run.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim ObjReportMain As New ReportEssNet
        ' ObjFrm is replaced by mForm11 in the new-window paths; the other paths draw the report
        ' into Me.
        Dim ObjFrm As New Form11
        ' A value of 1 in column 1 marks the chosen row. Because the branches are ElseIf, only the
        ' first marked row among 1 to 4 runs.
        If CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1)) = 1 Then
            cdt1 = pms.cdt1 : cdt2 = pms.cdt2
            ' When NewWinFlag is above zero, the report fills a fresh Form11 and this form keeps
            ' its grid; otherwise this form is cleared and reused.
            If NewWinFlag > 0 Then
                Dim mForm11 As New Form11 : ObjFrm = mForm11
                retval2 = ObjReportMain.SaleReportBillCopyByProduct_Main(ObjFrm, ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                retval = retval2("2")
                ' The loop bounds come from retval, so only the cells it covers in DispRecord are
                ' overwritten and the rest keep their values.
                For ctr = LBound(retval, 1) To UBound(retval, 1)
                    For ctr2 = LBound(retval, 2) To UBound(retval, 2)
                        DispRecord(ctr, ctr2) = retval(ctr, ctr2)
                    Next
                Next
                mForm11.MSHFlexGrid1.Focus()
            Else
                Call Form11Clear(Nothing)
                Combo1.Visible = False : Combo2.Visible = False
                retval2 = ObjReportMain.SaleReportBillCopyByProduct_Main(Me, ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                retval = retval2("2")
                For ctr = LBound(retval, 1) To UBound(retval, 1)
                    For ctr2 = LBound(retval, 2) To UBound(retval, 2)
                        DispRecord(ctr, ctr2) = retval(ctr, ctr2)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            ' Item "1" is the DispRecord row index for this report, and it becomes the current
            ' stack position.
            DispStack = retval2("1")
            Dim X As Integer = CInt(retval2("1"))
            ' Column 0 of that row holds a "|PMS|"-separated string whose second part is a column
            ' number. For example, "TITLE|PMS|5" sends cdt1 to column 5 and cdt2 to column 6.
            Dim MDispRecord() As String = Split(DispRecord(X, 0), "|PMS|")
            cdt1 = (DispRecord(X, CInt(MDispRecord(1))))
            cdt2 = (DispRecord(X, CDbl(MDispRecord(1)) + 1))
            ' Storing the range back in pms means the next run of this handler starts from it.
            pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        ElseIf CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1)) = 1 Then
            cdt1 = pms.cdt1 : cdt2 = pms.cdt2
            ' Only this branch writes a title into the current stack row before the report call.
            DispRecord(DispStack, 0) = "SALE REPORT BILL COPY [DATEWISE]"
            If NewWinFlag > 0 Then
                Dim mForm11 As New Form11 : ObjFrm = mForm11
                retval2 = ObjReportMain.SaleReportBillCopyByProductDatewise_Main(ObjFrm, ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                retval = retval2("2")
                For ctr = LBound(retval, 1) To UBound(retval, 1)
                    For ctr2 = LBound(retval, 2) To UBound(retval, 2)
                        DispRecord(ctr, ctr2) = retval(ctr, ctr2)
                    Next
                Next
                mForm11.MSHFlexGrid1.Focus()
            Else
                Call Form11Clear(Nothing)
                Combo1.Visible = False : Combo2.Visible = False
                retval2 = ObjReportMain.SaleReportBillCopyByProductDatewise_Main(Me, ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                retval = retval2("2")
                For ctr = LBound(retval, 1) To UBound(retval, 1)
                    For ctr2 = LBound(retval, 2) To UBound(retval, 2)
                        DispRecord(ctr, ctr2) = retval(ctr, ctr2)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            DispStack = retval2("1")
            Dim X As Integer = CInt(retval2("1"))
            Dim MDispRecord() As String = Split(DispRecord(X, 0), "|PMS|")
            cdt1 = (DispRecord(X, CInt(MDispRecord(1))))
            cdt2 = (DispRecord(X, CDbl(MDispRecord(1)) + 1))
            pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        ElseIf CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1)) = 1 Then
            ' The credit report follows the same window choice, copy loop and range read-back as
            ' the branches above.
            cdt1 = pms.cdt1 : cdt2 = pms.cdt2
            If NewWinFlag > 0 Then
                Dim mForm11 As New Form11 : ObjFrm = mForm11
                retval2 = ObjReportMain.CreditpartyWiseDateWise_Main(ObjFrm, ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                retval = retval2("2")
                For ctr = LBound(retval, 1) To UBound(retval, 1)
                    For ctr2 = LBound(retval, 2) To UBound(retval, 2)
                        DispRecord(ctr, ctr2) = retval(ctr, ctr2)
                    Next
                Next
                mForm11.MSHFlexGrid1.Focus()
            Else
                Call Form11Clear(Nothing)
                Combo1.Visible = False : Combo2.Visible = False
                retval2 = ObjReportMain.CreditpartyWiseDateWise_Main(Me, ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                retval = retval2("2")
                For ctr = LBound(retval, 1) To UBound(retval, 1)
                    For ctr2 = LBound(retval, 2) To UBound(retval, 2)
                        DispRecord(ctr, ctr2) = retval(ctr, ctr2)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            DispStack = retval2("1")
            Dim X As Integer = CInt(retval2("1"))
            Dim MDispRecord() As String = Split(DispRecord(X, 0), "|PMS|")
            cdt1 = (DispRecord(X, CInt(MDispRecord(1))))
            cdt2 = (DispRecord(X, CDbl(MDispRecord(1)) + 1))
            pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        ElseIf CDbl(SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1)) = 1 Then
            ' This branch has no NewWinFlag check and always reuses this form.
            cdt1 = pms.cdt1 : cdt2 = pms.cdt2
            Call Form11Clear(Nothing)
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = ObjReportMain.RG_PendingChallanPartyWise_Main(Me, ADOStrcnn, pms.UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2("2")
            For ctr = LBound(retval, 1) To UBound(retval, 1)
                For ctr2 = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(ctr, ctr2) = retval(ctr, ctr2)
                Next
            Next
            MSHFlexGrid1.Focus()
            DispStack = retval2("1")
            Dim X As Integer = CInt(retval2("1"))
            Dim MDispRecord() As String = Split(DispRecord(X, 0), "|PMS|")
            cdt1 = (DispRecord(X, CInt(MDispRecord(1))))
            cdt2 = (DispRecord(X, CDbl(MDispRecord(1)) + 1))
            pms.cdt1 = cdt1 : pms.cdt2 = cdt2
        End If
        ' This runs on this form in every case, including when the report went to a new window and
        ' when no row was marked.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    Public Sub mnusalebillcopypackchallanbill_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles mnusalebillcopypackchallanbill.Click
        On Error Resume Next
        ' newcdt1 and newcdt2 are both typed Date, so values read from DispRecord are converted to
        ' dates when assigned.
        Dim ctr As Object, ctr2 As Object, newcdt1, newcdt2 As Date, retval As Object
        Dim ObjReportMain As New ReportEssNet
        Dim ObjFrm As New Form11
        ' mForm11 is created on every call but is used only when NewWinFlag is above zero.
        Dim mForm11 As New Form11
        ' This handler takes its range from cdt1 and cdt2, not from pms.cdt1 and pms.cdt2, and
        ' writes the result back to that same pair.
        newcdt1 = cdt1 : newcdt2 = cdt2
        If NewWinFlag > 0 Then
            ObjFrm = mForm11
            ' The pack report gets copies of the range in newcdt1 and newcdt2 rather than cdt1 and
            ' cdt2 themselves.
            retval2 = ObjReportMain.K_Disp_ReportSale29Pack_Main(ObjFrm, ADOStrcnn, pms.UseReportDateUniv, newcdt1, newcdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2("2")
            For ctr = LBound(retval, 1) To UBound(retval, 1)
                For ctr2 = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(ctr, ctr2) = retval(ctr, ctr2)
                Next
            Next
            mForm11.MSHFlexGrid1.Focus()
        Else
            ' Clearing the form and hiding both combo boxes prepares this form to receive the
            ' report directly.
            Call Form11Clear(Nothing)
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = ObjReportMain.K_Disp_ReportSale29Pack_Main(Me, ADOStrcnn, pms.UseReportDateUniv, newcdt1, newcdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            retval = retval2("2")
            For ctr = LBound(retval, 1) To UBound(retval, 1)
                For ctr2 = LBound(retval, 2) To UBound(retval, 2)
                    DispRecord(ctr, ctr2) = retval(ctr, ctr2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' DispStack moves to the row the report returned, just as in the bill copy handler.
        DispStack = retval2("1")
        Dim X As Integer = CInt(retval2("1"))
        Dim MDispRecord() As String = Split(DispRecord(X, 0), "|PMS|")
        ' The range is decoded the same way: the column number after "|PMS|" gives the start date,
        ' and the next column gives the end date.
        newcdt1 = (DispRecord(X, CInt(MDispRecord(1))))
        newcdt2 = (DispRecord(X, CDbl(MDispRecord(1)) + 1))
        cdt1 = newcdt1
        cdt2 = newcdt2
        ' This refreshes the display board for this form even when the report went to a new
        ' window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
#End Region
End Class
