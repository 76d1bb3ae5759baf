' Three menu handlers run stock reports from the ReportEssNet library: the stock ledger, the
' single-batch stock ledger and the rack stock list. Each one reads the shared report dates cdt1
' and cdt2 and passes them, with the connection string and operator, to the library. The library
' fills either a new Form11 or this form, depending on NewWinFlag. The returned row array is
' copied into DispRecord, and the date range stored on the current row replaces cdt1 and cdt2
' before JK_SettingDisplayBoard refreshes this form.
Option Strict Off
Option Explicit On
Imports PmsEssReportNet
Partial Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Under On Error Resume Next a failing step is skipped and the rest still runs. If reading the
    ''' dates back fails, d1 and d2 keep the values copied from cdt1 and cdt2, so the shared range
    ''' is left unchanged.
    ''' </summary>
    Sub mnurptstockledger_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockledger.Click
        On Error Resume Next
        Dim DRecord As Object
        Dim Stack As String()
        Dim TmpA, TmpB As Object
        Dim R As Integer
        Dim d1, d2 As Date


        d1 = cdt1
        d2 = cdt2

        Dim EssObj As New ReportEssNet
        Dim n As New Form11
        Dim f As New Form11

        ' A positive NewWinFlag sends the report to the new form f. Otherwise this form is
        ' cleared, its two combo boxes are hidden, and it becomes the target.
        If NewWinFlag > 0 Then
            n = f
            retval2 = EssObj.StockLedgerProduct_MAIN(n, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)

            DRecord = retval2("2")
            ' Each cell is copied within DRecord's bounds. Any cell that falls outside
            ' DispRecord's own bounds raises an error that Resume Next skips.
            For TmpA = LBound(DRecord, 1) To UBound(DRecord, 1)
                For TmpB = LBound(DRecord, 2) To UBound(DRecord, 2)
                    DispRecord(TmpA, TmpB) = DRecord(TmpA, TmpB)
                Next
            Next
            f.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = EssObj.StockLedgerProduct_MAIN(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)

            DRecord = retval2("2")
            For TmpA = LBound(DRecord, 1) To UBound(DRecord, 1)
                For TmpB = LBound(DRecord, 2) To UBound(DRecord, 2)
                    DispRecord(TmpA, TmpB) = DRecord(TmpA, TmpB)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Item "1" becomes both the new DispStack and the row index R, whose first cell holds
        ' fields separated by "|PMS|".
        DispStack = retval2("1")
        R = retval2("1")
        ' The second field is a column number. For a first cell "a|PMS|4", the start date is read
        ' from column 4 and the end date from column 5, because the string "4" plus 1 becomes 5
        ' under Option Strict Off.
        Stack = Split(DispRecord(R, 0), "|PMS|")
        d1 = DispRecord(R, Stack(1))
        d2 = DispRecord(R, Stack(1) + 1)

        cdt1 = d1
        cdt2 = d2

        ' This form's display is refreshed with index 0 even when the report went to the new
        ' window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub

    ''' <summary>
    ''' Same flow as the stock ledger handler, but it calls the batch-wise ledger report.
    ''' </summary>
    Sub mnurptstockledgersinglebatchwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockledgersinglebatchwise.Click
        On Error Resume Next
        Dim DRecord As Object
        Dim Stack As String()
        Dim TmpA, TmpB As Object
        Dim R As Integer
        Dim d1, d2 As Date


        d1 = cdt1
        d2 = cdt2

        Dim EssObj As New ReportEssNet
        Dim n As New Form11
        Dim f As New Form11

        If NewWinFlag > 0 Then
            ' n and f refer to the same new form, so the grid the library fills is the one focused
            ' below.
            n = f
            retval2 = EssObj.StockLedgerProductBatchWise_Main(n, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)

            DRecord = retval2("2")
            For TmpA = LBound(DRecord, 1) To UBound(DRecord, 1)
                For TmpB = LBound(DRecord, 2) To UBound(DRecord, 2)
                    DispRecord(TmpA, TmpB) = DRecord(TmpA, TmpB)
                Next
            Next
            f.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = EssObj.StockLedgerProductBatchWise_Main(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)

            DRecord = retval2("2")
            For TmpA = LBound(DRecord, 1) To UBound(DRecord, 1)
                For TmpB = LBound(DRecord, 2) To UBound(DRecord, 2)
                    DispRecord(TmpA, TmpB) = DRecord(TmpA, TmpB)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The date range is read from the row the library reports, whichever form received the
        ' output.
        DispStack = retval2("1")
        R = retval2("1")
        Stack = Split(DispRecord(R, 0), "|PMS|")
        d1 = DispRecord(R, Stack(1))
        d2 = DispRecord(R, Stack(1) + 1)

        cdt1 = d1
        cdt2 = d2

        Call JK_SettingDisplayBoard(Me, 0)
    End Sub


    ''' <summary>
    ''' Same flow again, using the rack stock product list report.
    ''' </summary>
    Sub mnurptstockrack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockrack.Click
        On Error Resume Next
        Dim DRecord As Object
        Dim Stack As String()
        Dim TmpA, TmpB As Object
        Dim R As Integer
        Dim d1, d2 As Date


        d1 = cdt1
        d2 = cdt2

        Dim EssObj As New ReportEssNet
        Dim n As New Form11
        Dim f As New Form11

        If NewWinFlag > 0 Then
            n = f
            retval2 = EssObj.Sk_RackStockProductList_MAIN(n, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)
            DRecord = retval2("2")
            For TmpA = LBound(DRecord, 1) To UBound(DRecord, 1)
                For TmpB = LBound(DRecord, 2) To UBound(DRecord, 2)
                    DispRecord(TmpA, TmpB) = DRecord(TmpA, TmpB)
                Next
            Next
            f.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = EssObj.Sk_RackStockProductList_MAIN(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)
            DRecord = retval2("2")
            For TmpA = LBound(DRecord, 1) To UBound(DRecord, 1)
                For TmpB = LBound(DRecord, 2) To UBound(DRecord, 2)
                    DispRecord(TmpA, TmpB) = DRecord(TmpA, TmpB)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Because of Resume Next, if retval2 has no item "1", DispStack and R keep their earlier
        ' values, and the dates come from that older row.
        DispStack = retval2("1")
        R = retval2("1")
        Stack = Split(DispRecord(R, 0), "|PMS|")
        d1 = DispRecord(R, Stack(1))
        d2 = DispRecord(R, Stack(1) + 1)

        cdt1 = d1
        cdt2 = d2

        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
