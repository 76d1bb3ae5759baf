' Runs reports from an external report library and loads the results into this form's shared
' display state. Each handler passes the current date range (cdt1/cdt2), ADOStrcnn, DispStack and
' DispRecord to a report Main method. It then copies the returned two-dimensional array, stored
' under key "2", into DispRecord and takes the new stack position from key "1". Next it reads the
' next date range out of DispRecord through a "|PMS|"-separated header cell and redraws the board
' with JK_SettingDisplayBoard. When NewWinFlag is positive, the report is built on a fresh
' Form11New instead of this form.
Imports Microsoft.Office.Interop

Partial Class Form11New
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the salesman sales report, using the _Fast variant when pmsUseFastMode is True and the
    ''' standard Main otherwise, then updates DispRecord, DispStack and cdt1/cdt2 from the result.
    ''' </summary>
    Private Sub PmsRunSalesmanSummaryReport(ByVal pmsUseFastMode As Boolean)
        ' Errors are suppressed for the whole method, so a failing report call or lookup skips
        ' that statement and every later step still runs.
        On Error Resume Next
        Dim Ct1 As Date, Ct2 As Date
        Dim i, j, vArr
        ' Local copies are passed to the report call, so cdt1/cdt2 keep their old values until the
        ' date cells are read back at the end.
        Ct1 = cdt1 : Ct2 = cdt2
        Dim pmsdb As New PmsEssReport2Net.ReportEssReport2Net

        Dim NForm As New Form11New
        Dim NForm1 As New Form11New
        Dim pArr() As String
        Dim PTCnt As Integer

        ' A positive NewWinFlag sends the report to a new Form11New, and this form's grid is left
        ' untouched; otherwise this form's grid is cleared and reused.
        If NewWinFlag > 0 Then
            NForm = NForm1
            If pmsUseFastMode = True Then
                retval2 = pmsdb.Sk_SalesmanSaleReport_250310_Main_Fast(NForm, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                retval2 = pmsdb.Sk_SalesmanSaleReport_250310_Main(NForm, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            End If

            ' Key "2" holds a two-dimensional array that is copied cell by cell into DispRecord,
            ' so DispRecord must already be large enough for every index in it.
            vArr = retval2("2")
            For i = LBound(vArr) To UBound(vArr)
                For j = LBound(vArr, 2) To UBound(vArr, 2)
                    DispRecord(i, j) = vArr(i, j)
                Next
            Next

            NForm1.MSHFlexGrid1.Focus()
        Else
            ' The grid and combos are cleared and hidden before the report fills this form, so no
            ' leftover rows or filters remain visible.
            Call Extra1Clear()
            Combo1.Visible = False : Combo2.Visible = False
            If pmsUseFastMode = True Then
                retval2 = pmsdb.Sk_SalesmanSaleReport_250310_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Else
                retval2 = pmsdb.Sk_SalesmanSaleReport_250310_Main(Me, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0, False)
            End If

            vArr = retval2("2")
            For i = LBound(vArr) To UBound(vArr)
                For j = LBound(vArr, 2) To UBound(vArr, 2)
                    DispRecord(i, j) = vArr(i, j)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If

        ' Key "1" is used both as the new DispStack value and as the DispRecord row whose column 0
        ' holds the "|PMS|"-separated header for this report.
        DispStack = retval2("1")
        PTCnt = retval2("1")

        ' For example, a header cell "a|PMS|3|PMS|7" gives pArr(1)="3" and pArr(2)="7". PTCnt
        ' becomes 7, and the dates are read from DispRecord(7,3) and DispRecord(7,4).
        pArr = Split(DispRecord(PTCnt, 0), "|PMS|")
        PTCnt = Val(pArr(2))
        ' pArr(1) is a string, and adding 1 to it relies on late-bound numeric conversion to get
        ' the next column.
        Ct1 = DispRecord(PTCnt, pArr(1)) : Ct2 = DispRecord(PTCnt, pArr(1) + 1)
        cdt1 = Ct1 : cdt2 = Ct2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Runs the company product-wise debit register and loads it into the display. It follows the
    ''' same sequence as the salesman report, except that the fast variant is called by name through
    ''' CallByName.
    ''' </summary>
    Sub CompanyProductWiseDebitRegisterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyProductWiseDebitRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim ret
        Dim i, j, vArr
        Dim Ct1 As Date, Ct2 As Date
        Ct1 = cdt1 : Ct2 = cdt2
        Dim db As New PmsEssReport2Net.ReportEssReport2Net

        Dim NForm As New Form11New
        Dim NForm1 As New Form11New
        Dim pArr() As String
        Dim PTCnt As Integer

        If NewWinFlag > 0 Then
            NForm = NForm1
            If ret Then
                ' With CallByName the method is resolved at run time, so a misspelt or missing
                ' member fails only when this line executes, and On Error Resume Next hides that
                ' failure.
                retval2 = CallByName(db, "MR_SPProdcutwise_Fast_Main", CallType.Method, NForm, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator)
            Else
                ' Unlike the salesman report, the final argument here is True.
                retval2 = db.MR_SPProdcutwise_Main(NForm, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0, True)
            End If

            vArr = retval2("2")
            For i = LBound(vArr) To UBound(vArr)
                For j = LBound(vArr, 2) To UBound(vArr, 2)
                    DispRecord(i, j) = vArr(i, j)
                Next
            Next

            NForm1.MSHFlexGrid1.Focus()
        Else
            Call Extra1Clear()
            Combo1.Visible = False : Combo2.Visible = False
            If ret Then
                retval2 = CallByName(db, "MR_SPProdcutwise_Fast_Main", CallType.Method, Me, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator)
            Else
                retval2 = db.MR_SPProdcutwise_Main(Me, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0, True)
            End If

            vArr = retval2("2")
            For i = LBound(vArr) To UBound(vArr)
                For j = LBound(vArr, 2) To UBound(vArr, 2)
                    DispRecord(i, j) = vArr(i, j)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        PTCnt = retval2("1")
        pArr = Split(DispRecord(PTCnt, 0), "|PMS|")
        PTCnt = Val(pArr(2))
        Ct1 = DispRecord(PTCnt, pArr(1)) : Ct2 = DispRecord(PTCnt, pArr(1) + 1)
        cdt1 = Ct1 : cdt2 = Ct2
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Loads the product-party analysis into this form, but only when row 2, column 1 of
    ''' SK_FrmCusparty's grid holds 1. It then closes that form.
    ''' </summary>
    Sub HQtrWiseToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HQtrWiseToolStripMenuItem1.Click
        On Error Resume Next
        Dim i, j, vArr, glbCnt
        Dim Ct1 As Date : Dim Ct2 As Date
        Dim dateString As String = String.Empty
        Ct1 = cdt1 : Ct2 = cdt2
        ' This handler always clears this form and has no new-window branch for the report call
        ' itself.
        Call Form11Clear()
        Combo1.Visible = False : Combo2.Visible = False
        Dim db As New PmsEssReportNet.ReportEssNet
        Dim pArr() As String
        Dim PTCnt As Integer
        ' If the flag cell is not 1, no report runs, and the lines below work on whatever retval2
        ' and DispRecord held before.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            retval2 = db.MR_AnalysisProductParty_Main(Me, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0)
            vArr = retval2("2")
            For i = LBound(vArr) To UBound(vArr)
                For j = LBound(vArr, 2) To UBound(vArr, 2)
                    DispRecord(i, j) = vArr(i, j)
                Next
            Next
        End If
        DispStack = retval2("1")
        PTCnt = retval2("1")
        pArr = Split(DispRecord(PTCnt, 0), "|PMS|")
        ' PTCnt is not re-read from pArr(2) here, so the dates come from the same row as the
        ' header cell.
        Ct1 = DispRecord(PTCnt, pArr(1)) : Ct2 = DispRecord(PTCnt, pArr(1) + 1)
        cdt1 = Ct1 : cdt2 = Ct2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, glbCnt, Me), 0)
        ' SK_FrmCusparty is closed after the display is set, even when no report was run.
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Loads the party-wise, date-wise credit bill-copy report through its fast Main, on a new form
    ''' or on this one depending on NewWinFlag.
    ''' </summary>
    Sub CreditReportBillCopyPartyDatewiseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreditReportBillCopyPartyDatewiseToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j, vArr
        Dim Ct1 As Date, Ct2 As Date
        Ct1 = cdt1 : Ct2 = cdt2
        Dim db As New PmsEssReportNet.ReportEssNet

        Dim NForm As New Form11New
        Dim NForm1 As New Form11New
        Dim pArr() As String
        Dim PTCnt As Integer

        If NewWinFlag > 0 Then
            NForm = NForm1
            retval2 = db.CreditpartyWiseDateWise_Main_Fast(NForm, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0)
            vArr = retval2("2")
            For i = LBound(vArr) To UBound(vArr)
                For j = LBound(vArr, 2) To UBound(vArr, 2)
                    DispRecord(i, j) = vArr(i, j)
                Next
            Next

            NForm1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = db.CreditpartyWiseDateWise_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0)
            vArr = retval2("2")
            For i = LBound(vArr) To UBound(vArr)
                For j = LBound(vArr, 2) To UBound(vArr, 2)
                    DispRecord(i, j) = vArr(i, j)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        PTCnt = retval2("1")
        pArr = Split(DispRecord(PTCnt, 0), "|PMS|")
        ' The dates are taken from row PTCnt, the header row itself, because PTCnt is not replaced
        ' with pArr(2).
        Ct1 = DispRecord(PTCnt, pArr(1)) : Ct2 = DispRecord(PTCnt, pArr(1) + 1)
        cdt1 = Ct1 : cdt2 = Ct2

        ' The board is set on the report's target form: NForm in new-window mode, otherwise this
        ' form.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NForm, Me), 0)
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Loads the pending-challan party-wise report. It uses the same new-window branching, copy,
    ''' date read-back and SK_FrmCusparty close as the credit bill-copy handler.
    ''' </summary>
    Sub ChallanBillCopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChallanBillCopyToolStripMenuItem.Click
        On Error Resume Next
        Dim i, j, vArr
        Dim Ct1 As Date, Ct2 As Date
        Ct1 = cdt1 : Ct2 = cdt2
        Dim db As New PmsEssReportNet.ReportEssNet

        Dim NForm As New Form11New
        Dim NForm1 As New Form11New
        Dim pArr() As String
        Dim PTCnt As Integer

        If NewWinFlag > 0 Then
            NForm = NForm1
            retval2 = db.RG_PendingChallanPartyWise_Main_Fast(NForm, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0)
            vArr = retval2("2")
            For i = LBound(vArr) To UBound(vArr)
                For j = LBound(vArr, 2) To UBound(vArr, 2)
                    DispRecord(i, j) = vArr(i, j)
                Next
            Next

            NForm1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = db.RG_PendingChallanPartyWise_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, Ct1, Ct2, DispStack, DispRecord, LoginOperator, "", "", 0)
            vArr = retval2("2")
            For i = LBound(vArr) To UBound(vArr)
                For j = LBound(vArr, 2) To UBound(vArr, 2)
                    DispRecord(i, j) = vArr(i, j)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        PTCnt = retval2("1")
        pArr = Split(DispRecord(PTCnt, 0), "|PMS|")
        ' As in the credit handler, both dates come from the header row at columns pArr(1) and
        ' pArr(1)+1.
        Ct1 = DispRecord(PTCnt, pArr(1)) : Ct2 = DispRecord(PTCnt, pArr(1) + 1)
        cdt1 = Ct1 : cdt2 = Ct2
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, NForm, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
End Class
