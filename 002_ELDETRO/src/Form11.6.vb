' Menu handlers on Form11 that run account reports (group summary, bank reconciliation, cash book,
' credit and debit note registers) through PmsEssac4 and show the results. Every handler follows
' the same path. When NewWinFlag is positive, the report is drawn on a freshly created form.
' Otherwise the current form is cleared, its two combos are hidden and the report is drawn on it.
' The handler then copies the returned 2-D array into the shared DispRecord and takes the stack
' position from the result into DispStack. From that row it reloads the shared date range
' cdt1/cdt2 before refreshing the display board.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class Form11
	Inherits System.Windows.Forms.Form

    Public Sub mnuaccountaccountsummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountaccountsummary.Click
        ' Any runtime error moves on to the next statement, so the copy loop and date reload still
        ' run even if the report call fails.
        On Error Resume Next

        Dim Recordloop1 As Object
        Dim Recordloop1v, Recordloop2v As Object

        Dim flag As Boolean
        Dim GrpSummRptNewStr As Integer

        Dim chkdisp1, chkdisp2, chkdisp3 As Integer

        flag = MR_PMSCheckTable("Sale_TaxAc", ADOStrcnn, True)
        If flag = False Then chkdisp1 = 1
        flag = MR_PMSCheckTable("Tout_TaxAc", ADOStrcnn, True)
        If flag = False Then chkdisp2 = 1
        flag = MR_PMSCheckTable("Credit_TaxAc", ADOStrcnn, True)
        If flag = False Then chkdisp3 = 1

        ' Style 1 (old report) is forced only when all three checks returned False; with any table
        ' present the choice stays open.
        If chkdisp1 = 1 And chkdisp2 = 1 And chkdisp3 = 1 Then GrpSummRptNewStr = 1

        ' Not applies to the comparison first, so the popup appears only when the style is not
        ' already forced to 1 and AllowNew_TaxAc is set; otherwise the old style is used.
        If Not GrpSummRptNewStr = 1 And AllowNew_TaxAc Then
            GrpSummRptNewStr = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "PMS REPORT", "Group Summary Report Style", "&Old Group Summary Report", "&New Group Summary Report", True, True, 1, True, 0)
        Else
            GrpSummRptNewStr = 1
        End If

        Dim AccountLedgerGroupSumm As New PmsEssacNet.PmsEssac4
        ' Each name declared with As New gets its own Form11New instance; frm1 is then pointed at
        ' FormCurr so both refer to the same new window.
        Dim frm1, FormCurr As New Form11New
        If NewWinFlag > 0 Then
            frm1 = FormCurr
            If GrpSummRptNewStr = 2 Then
                ' DispStack and DispRecord are handed to the report so it can add its rows; the
                ' returned collection holds the new stack position under "1" and the record array
                ' under "2".
                retval2 = AccountLedgerGroupSumm.AccountLedgerGroupSumm_Main(frm1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            Else
                retval2 = AccountLedgerGroupSumm.AccountLedgerGroupSumm_Main_Org(frm1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            End If
            ' The array under "2" is copied cell by cell across its full bounds in both
            ' dimensions, so DispRecord must be at least as large as the returned array.
            Recordloop1 = retval2.Item("2")
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next

            FormCurr.MSHFlexGrid1.Focus()
        Else
            ' Clearing the form before reuse stops rows of the previous report from mixing with
            ' the new one.
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            If GrpSummRptNewStr = 2 Then
                retval2 = AccountLedgerGroupSumm.AccountLedgerGroupSumm_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            Else
                retval2 = AccountLedgerGroupSumm.AccountLedgerGroupSumm_Main_Org(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, D_pwd, WArea, 0)
            End If
            Recordloop1 = retval2.Item("2")
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        ' The stack position returned under "1" becomes the current display level and also the
        ' DispRecord row that holds this report's settings.
        DispStack = retval2.Item("1")
        Dim Zx1 As Integer
        Zx1 = retval2.Item("1")
        Dim stg0split() As String
        ' Column 0 of that row is split on "|PMS|"; element 1 gives the column where the from-date
        ' is stored, and the to-date sits in the next column.
        stg0split = Split(DispRecord(Zx1, 0), "|PMS|")
        ' Example: if column 0 reads "x|PMS|5", stg0split(1) is "5", so cdt1 comes from column 5,
        ' and with Option Strict Off "5" + 1 becomes 6 for cdt2.
        cdt1 = DispRecord(Zx1, stg0split(1))
        cdt2 = DispRecord(Zx1, stg0split(1) + 1)
        ' The display board is refreshed on whichever form actually received the report.
        If NewWinFlag > 0 Then
            JK_SettingDisplayBoard(frm1, 0)

        Else

            JK_SettingDisplayBoard(Me, 0)
        End If
    End Sub
    Public Sub mnuaccountbooksbankreconciliation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksbankreconciliation.Click
        On Error Resume Next

        Dim Recordloop1 As Object
        Dim Recordloop1v, Recordloop2v As Object

        ' Local copies of the shared range are passed to BankRecon_Main and written back to
        ' cdt1/cdt2 only after the saved range is read from DispRecord.
        Dim dtFrom As Date = cdt1
        Dim dtTo As Date = cdt2
        Dim BankRecon As New PmsEssacNet.PmsEssac4
        ' Unlike the group summary, the new window here is another Form11.
        Dim frm1, FormCurr As New Form11
        If NewWinFlag > 0 Then
            frm1 = FormCurr

            ' Both trailing string arguments are passed empty here, as in the cash, credit and
            ' debit handlers; only the group summary passes D_pwd and WArea.
            retval2 = BankRecon.BankRecon_Main(frm1, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            Recordloop1 = retval2.Item("2")
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next

            FormCurr.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = BankRecon.BankRecon_Main(Me, ADOStrcnn, UseReportDateUniv, dtFrom, dtTo, DispStack, DispRecord, LoginOperator, "", "", 0)
            Recordloop1 = retval2.Item("2")
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        DispStack = retval2.Item("1")
        Dim Zx1 As Integer
        Zx1 = retval2.Item("1")
        Dim stg0split() As String
        stg0split = Split(DispRecord(Zx1, 0), "|PMS|")
        ' Same row and column lookup as the group summary: the column given after "|PMS|" holds
        ' the from-date, and the next one holds the to-date.
        dtFrom = DispRecord(Zx1, stg0split(1))
        dtTo = DispRecord(Zx1, stg0split(1) + 1)
        cdt1 = dtFrom
        cdt2 = dtTo
        ' The board is refreshed on Me in both branches.
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnuaccountbookscash_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookscash.Click
        On Error Resume Next

        Dim Recordloop1 As Object
        Dim Recordloop1v, Recordloop2v As Object

        Dim CashBook As New PmsEssacNet.PmsEssac4
        Dim frm1, FormCurr As New Form11
        If NewWinFlag > 0 Then
            frm1 = FormCurr
            retval2 = CashBook.CashBookNew_main(frm1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Recordloop1 = retval2.Item("2")
            ' Same full-bounds copy of the returned array into the shared record store as the
            ' other handlers.
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next

            FormCurr.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = CashBook.CashBookNew_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Recordloop1 = retval2.Item("2")
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        DispStack = retval2.Item("1")
        Dim Zx1 As Integer
        Zx1 = retval2.Item("1")
        Dim stg0split() As String
        ' Column 0 of the stack row gives the date column index after the "|PMS|" marker.
        stg0split = Split(DispRecord(Zx1, 0), "|PMS|")
        cdt1 = DispRecord(Zx1, stg0split(1))
        cdt2 = DispRecord(Zx1, stg0split(1) + 1)
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnuaccountbookscredit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookscredit.Click
        On Error Resume Next

        Dim Recordloop1 As Object
        Dim Recordloop1v, Recordloop2v As Object

        Dim CreditNote As New PmsEssacNet.PmsEssac4
        Dim frm1, FormCurr As New Form11
        If NewWinFlag > 0 Then
            frm1 = FormCurr
            ' The credit note register follows the cash book pattern: a fresh Form11 when
            ' NewWinFlag is positive, otherwise the current form after clearing.
            retval2 = CreditNote.CreditNoteRegister_Main(frm1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Recordloop1 = retval2.Item("2")
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next

            FormCurr.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False

            ' Reusing the current form draws the register on Me, with the combos already hidden.
            retval2 = CreditNote.CreditNoteRegister_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Recordloop1 = retval2.Item("2")
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        DispStack = retval2.Item("1")
        Dim Zx1 As Integer
        Zx1 = retval2.Item("1")
        Dim stg0split() As String
        stg0split = Split(DispRecord(Zx1, 0), "|PMS|")
        ' The from/to dates saved in the stack row replace the shared range, so the next report
        ' starts from this register's period.
        cdt1 = DispRecord(Zx1, stg0split(1))
        cdt2 = DispRecord(Zx1, stg0split(1) + 1)
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnuaccountbooksdebit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksdebit.Click
        On Error Resume Next

        Dim Recordloop1 As Object
        Dim Recordloop1v, Recordloop2v As Object

        Dim DebitNote As New PmsEssacNet.PmsEssac4
        Dim frm1, FormCurr As New Form11
        If NewWinFlag > 0 Then
            frm1 = FormCurr
            ' The debit note register uses the same arguments and result handling as the credit
            ' note register.
            retval2 = DebitNote.DebitNoteRegister_Main(frm1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Recordloop1 = retval2.Item("2")
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next

            FormCurr.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False

            ' The call passes DispStack and DispRecord so the report adds to the existing display
            ' stack rather than replacing it.
            retval2 = DebitNote.DebitNoteRegister_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            Recordloop1 = retval2.Item("2")
            For Recordloop1v = LBound(Recordloop1, 1) To UBound(Recordloop1, 1)
                For Recordloop2v = LBound(Recordloop1, 2) To UBound(Recordloop1, 2)
                    DispRecord(Recordloop1v, Recordloop2v) = Recordloop1(Recordloop1v, Recordloop2v)
                Next
            Next
            MSHFlexGrid1.Focus()

        End If
        DispStack = retval2.Item("1")
        Dim Zx1 As Integer
        Zx1 = retval2.Item("1")
        Dim stg0split() As String
        stg0split = Split(DispRecord(Zx1, 0), "|PMS|")
        ' Reloading cdt1 and cdt2 from the stack row keeps the shared range in step with the range
        ' the register displayed.
        cdt1 = DispRecord(Zx1, stg0split(1))
        cdt2 = DispRecord(Zx1, stg0split(1) + 1)
        JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
