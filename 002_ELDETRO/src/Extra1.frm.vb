' Offers the user a list of 19 additional reports, runs the one they tick and loads its output
' into the shared DispRecord table for display. The click handler shows the list through
' Sk_LoadCusparty and then reads the result back from SK_FrmCusparty's grid and check box. For the
' chosen report it calls one method on a PmsSmEssNet object, passing the shared date range
' cdt1/cdt2, and copies the returned array into DispRecord. It then takes a new date range from a
' cell that the result points to, writes that range back to cdt1/cdt2, closes the selection form
' and refreshes the display board.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form
#Region "Additional Report "
    Public Sub mnuadditionalrpt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuadditionalrpt.Click
        ' Any failing statement is skipped and the next one runs. A failed report call or an
        ' out-of-range copy therefore does not stop the handler, which still goes on to the
        ' closing steps.
        On Error Resume Next

        ' tmp and retval1 are Objects used as the loop counters below, so the indexing into Arr
        ' and DispRecord is late bound.
        Dim tmp As Object
        Dim retval1 As Object
        Dim Arr As Object
        Dim Mtype As String = String.Empty
        Dim Mhead As String = String.Empty
        Dim Catqry As String = String.Empty
        Dim tmparr() As String
        Dim tmpinvno As Integer

        Dim Rfrmdt As Date
        Dim Rtodt As Date

        Mhead = "Select Invoice Wise Additional Report"

        ' Each name's place in this comma list is the grid row that is tested below: the first
        ' name is row 1 and the last is row 19. Adding, removing or reordering a name means the
        ' ElseIf chain has to change to match.
        Catqry = "|SL|Bank Copy Report,Non Transacted Party,Purchase Return Product Wise/Company Wise, Important/Meeting Date Report,Party Birth Day/Imp Day Report,Invoice Print Report, " & _
         " Currency Collection Report,Saletype wise Report,Rpl In Out Register,Most Fast Moving Sale Report, " & _
         " Sale Outstanding Report Company Month,Scheme Variation Report,Scheme Verifying Report, " & _
         " Barcode Label Print,State Wise Outstanding,Area Wise Collection Report,Labour Ledger,LC Number Report,Lorry Ledger "


        ' Shows the list through the shared SK_FrmCusparty form. After the call returns, the
        ' handler reads the user's choice from that form's MSHFlexGrid1 and cbCheckReject, so the
        ' form must stay open until the end of this method.
        Call Sk_LoadCusparty(Catqry, 1, "", "4000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Mhead, "")


        ' A grid with one row has only its header, so there is no choice to read.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If

        ' Nothing runs unless cbCheckReject is left checked when the selection form returns.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub


        ' The shared range cdt1/cdt2 is copied into locals that every report call receives. The
        ' same locals are reused later to hold the range taken from the report's result.
        Rfrmdt = cdt1
        Rtodt = cdt2
        ' Clears the form before any report writes into it.
        Call Extra1Clear()

        Combo1.Visible = False
        Combo2.Visible = False

        ' A new PmsSmEssNet object is created on each click and serves whichever report is chosen.
        Dim S As New PmsSmEssNet.PmsSmEssNet

        ' Column 1 of row n holds the flag for list item n. Because this is an ElseIf chain, only
        ' the first row whose flag equals 1 runs, even if more rows are flagged. Under Option
        ' Strict Off the cell text is converted for the comparison with 1.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            retval2 = S.bankreport_main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            ' Item("2") of the result is a two-dimensional array. Item("1") is read after the
            ' chain ends.
            Arr = retval2.Item("2")

            ' Copies every cell of Arr into DispRecord at the same row and column. DispRecord has
            ' to be at least as large as Arr, and a write past its bounds is skipped because of On
            ' Error Resume Next.
            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            retval2 = S.NK_UN_TRANSACTED_PARTY_MAIN(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1) = 1 Then
            retval2 = S.AS_ProductWiseDebitNoteRegister_090311_MAIN(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1) = 1 Then
            ' This call and the currency report call take two fewer arguments than most of the
            ' other reports.
            retval2 = S.As_ImportantDateAndMeetingReport_240511_Main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "")
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 1) = 1 Then
            retval2 = S.As_PartyBirthDateAndImportantDateReport_040611_MAIN(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(6, 1) = 1 Then
            retval2 = S.as_invoiceprintreport_200911_MAIN(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(7, 1) = 1 Then
            retval2 = S.as_CurrencyTransactionReport_151011_Main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "")
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(8, 1) = 1 Then
            retval2 = S.as_ExpenseReport_SaleType_State_SalesManWise_main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(9, 1) = 1 Then
            retval2 = S.NK_ReplacementStockLedger_main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(10, 1) = 1 Then
            retval2 = S.NK_MOST_FASTMOVINGREPORT_Main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(11, 1) = 1 Then
            retval2 = S.NK_SALEOUTSTANDING_COMPANY_MONTH_Main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(12, 1) = 1 Then
            retval2 = S.NK_SchemeDiff_Main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(13, 1) = 1 Then
            ' This report is called with only the core arguments.
            retval2 = S.RG_SchemeVerifying(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(14, 1) = 1 Then
            ' The barcode label choice prints straight through Module3 with its own report file.
            ' It does not copy anything into DispRecord in this branch.
            Module3.RG_PurchaseBarCodePrint("BarCodePrint.rpt", True)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(15, 1) = 1 Then
            retval2 = S.AgeOutState_main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(16, 1) = 1 Then
            retval2 = S.NK_IncomeReportAREA_MAIN(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(17, 1) = 1 Then
            retval2 = S.MR_Labourledger_Main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(18, 1) = 1 Then
            retval2 = S.MR_LCNum_Main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(19, 1) = 1 Then
            retval2 = S.MR_Lorryledger_Main(Me, ADOStrcnn, UseReportDateUniv, Rfrmdt, Rtodt, DispStack, DispRecord, LoginOperator, "", "", 0)
            Arr = retval2.Item("2")

            For tmp = LBound(Arr) To UBound(Arr)
                For retval1 = LBound(Arr, 2) To UBound(Arr, 2)
                    DispRecord(tmp, retval1) = Arr(tmp, retval1)
                Next
            Next
        End If


        ' Item("1") becomes the new DispStack. The same value is also used just below as a row
        ' index into DispRecord.
        DispStack = retval2.Item("1")

        tmpinvno = retval2.Item("1")
        ' Column 0 of that row holds fields separated by "|PMS|". Field 2 gives a row number and
        ' field 1 gives a column number.
        tmparr = Split(DispRecord(tmpinvno, 0), "|PMS|")
        tmpinvno = Val(tmparr(2))


        ' For example, if Item("1") is 5 and DispRecord(5, 0) is "a|PMS|3|PMS|12", then the row is
        ' 12 and the column text is "3". The start date comes from DispRecord(12, 3). Because "3"
        ' + 1 is numeric addition under late binding, the end date comes from DispRecord(12, 4).
        Rfrmdt = DispRecord(tmpinvno, tmparr(1))
        Rtodt = DispRecord(tmpinvno, tmparr(1) + 1)

        ' The range read from the result replaces the shared range, so later reports start from
        ' these dates.
        cdt1 = Rfrmdt
        cdt2 = Rtodt


        ' Closes the selection form only after every read of its grid and check box is done.
        SK_FrmCusparty.Close()

        ' Refreshes the display board on this form with the DispStack and DispRecord that were
        ' just filled.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
#End Region
End Class
