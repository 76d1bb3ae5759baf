' Computes a party's running ledger balance from an OLE DB database and can show it, formatted, in
' a WinForms control without blocking the UI thread. ReturnBalanceBGW stores its arguments in the
' shared dictionary lst and the target control in Glbl, then starts a background thread on
' dmOperation. That thread reads lst back, calls ReturnBalance, turns the signed result into
' "Dr."/"Cr." text and marshals it onto the control's thread. ReturnBalance builds the figure from
' the party's opening balance plus debit and credit totals queried from many tables. The last two
' functions run a reader or a scalar query on a caller-supplied connection.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Threading
Imports System.ComponentModel
Imports System.Collections.Generic

Public Class pmsPartyInfo

    Private Gconstr As String = String.Empty
    Private GretValue As Double
    Private Gacc As Int32
    Private Gcdtt As Date

    Public bgwReturnBalance As New BackgroundWorker
    Public Property retBalance As String
    Public Property creditLimit As Double
    ''' <summary>
    ''' Holds the arguments of the latest ReturnBalanceBGW call for the worker to read; a second
    ''' call on the same instance replaces it, so a worker that has not yet read it picks up the
    ''' newer arguments.
    ''' </summary>
    Private lst As New Dictionary(Of String, Object)
    ''' <summary>
    ''' Late-bound reference to the control passed to ReturnBalanceBGW; the assignment of Text
    ''' through it is resolved at run time.
    ''' </summary>
    Public Glbl As Object = New Object

    ''' <summary>
    ''' Created here but never started, so its state is Unstarted and the first ReturnBalanceBGW
    ''' call always replaces it with a started thread.
    ''' </summary>
    Private thr As New Thread(AddressOf dmOperation)

    ''' <summary>
    ''' Shows "Fetching.." at once, then leaves the query and the final text to a background thread.
    ''' If lbl is Nothing, setting Text fails, the empty Catch swallows the error and no thread
    ''' starts.
    ''' </summary>
    Public Sub ReturnBalanceBGW(acc As Int64, cdtt As DateTime, conStr As String, lbl As Control, Optional showsale As Integer = 1, Optional showtout As Integer = 1)
        Try
            Glbl = lbl
            Glbl.Text = "Fetching.."

            ' The arguments travel through this field instead of the thread parameter; only the
            ' control is passed to Start.
            lst = New Dictionary(Of String, Object) From {
                {"acc", acc}, {"cdtt", cdtt}, {"conStr", conStr}, {"showsale", showsale}, {"showtout", showtout}
            }

            ' A fresh background thread starts unless the stored thread's ThreadState is exactly
            ' zero (Running with no other flags); when it is zero, this call only updates Glbl and
            ' lst. Being a background thread, it does not keep the process alive on exit.
            If thr Is Nothing OrElse thr.ThreadState <> 0 Then
                thr = New Threading.Thread(AddressOf dmOperation) With {.IsBackground = True}
                thr.Start(Glbl)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Any failure is swallowed by the empty Catch, so the control keeps
    ''' showing "Fetching..".
    ''' </summary>
    Private Sub dmOperation(obj As Control)
        Try

            Dim rBalance As String
            ' The values come back out of the Object dictionary and are converted implicitly to
            ' their declared types.
            Dim lacc As Int64 = lst("acc")
            Dim lcdtt As DateTime = lst("cdtt")
            Dim lconStr As String = lst("conStr")
            Dim lshowsale As Integer = lst("showsale")
            Dim lshowtout As Integer = lst("showtout")
            Dim retBal As Double = ReturnBalance(lacc, lcdtt, lconStr, lshowsale, lshowtout)
            ' Positive or zero balances get "Dr.", negatives get "Cr." with the sign dropped. For
            ' example, 1234.5 gives "1234.50 Dr." and -250 gives "250.00 Cr.". The format has no
            ' thousands separator.
            rBalance = If(retBal >= 0, retBal.ToString("########0.00") + " Dr.", Math.Abs(retBal).ToString("########0.00") + " Cr.")
            ' A control closed while the query ran is left untouched.
            If obj Is Nothing OrElse obj.IsDisposed Then Exit Sub
            If obj.InvokeRequired Then
                ' BeginInvoke posts the update to the UI thread and returns at once. The disposed
                ' check is repeated inside the lambda because the control can close between
                ' posting and running.
                obj.BeginInvoke(New MethodInvoker(Sub() If Not obj.IsDisposed Then obj.Text = rBalance))
                Exit Sub
            End If
            obj.Text = rBalance

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Returns opening balance plus debit-side totals minus credit-side totals. A positive result
    ''' is a debit balance. A missing party or company row gives 0.
    ''' </summary>
    Public Function ReturnBalance(accountCode As Int64, closingDate As DateTime, connectionString As String, Optional ByVal includeSale As Integer = 1, Optional ByVal includeTransferOut As Integer = 1) As Double
        ' Any failing query or conversion is skipped, not raised, so that total stays at zero and
        ' the result silently leaves that source out.
        On Error Resume Next
        Dim compYF As Date
        Dim TillDate As Date
        Dim dblTillDateBalance As Double

        Dim saleTotal As Double
        Dim transferOutTotal As Double
        Dim partyAccountType As Integer
        Dim purchaseTotal As Double
        Dim transferInTotal As Double
        Dim creditTotal As Double
        Dim debitTotal As Double

        Dim moneyCreditTotal As Double
        Dim moneyDebitTotal As Double
        Dim voucherCreditTotal As Double
        Dim voucherDebitTotal As Double
        Dim journalCreditTotal As Double
        Dim journalDebitTotal As Double
        Dim footerCreditTotal As Double
        Dim footerDebitTotal As Double
        Dim manualJournalCreditTotal As Double
        Dim manualJournalDebitTotal As Double

        Dim partyDt As New DataTable
        Dim yfDt As New DataTable
        Dim sql As String = String.Empty
        Dim opening As Double

        Dim purchaseTotalActual As Double
        Dim purchaseTotalActualTransferIn As Double
        Dim saleTotalActualCredit As Double
        Dim saleTotalActual As Double
        Dim saleTotalActualTransferOut As Double
        Dim purchaseTotalActualOther As Double

        ' The code is concatenated into the SQL as a number. Only the first matching party row is
        ' used.
        partyDt = pmsFillDataTable("SELECT accounttype, dropening, cropening FROM party WHERE pcode=" & accountCode, connectionString)
        If partyDt.Rows.Count = 0 Then
            Return 0
        End If
        ' The first company row's yearfrom marks the start of the summing window.
        yfDt = pmsFillDataTable("SELECT yearfrom FROM company", connectionString)
        If yfDt.Rows.Count = 0 Then
            Return 0
        End If
        partyAccountType = Val(partyDt.Rows(0).Item("accounttype"))

        ' Every BETWEEN below is inclusive, so using the day before closingDate sums entries from
        ' yearfrom up to, but not including, the closing date.
        TillDate = closingDate.AddDays(-1)
        compYF = CDate(yfDt.Rows(0).Item("yearfrom"))
        ' Debit opening minus credit opening. For example, dropening 500 and cropening 200 give
        ' 300, a debit start.
        opening = Val(partyDt.Rows(0).Item("dropening")) - Val(partyDt.Rows(0).Item("cropening"))
        sql = "SELECT SUM((quantity+quantityfree) * purchaserate) AS openingStockValue FROM prodstockopening"
        Dim dt As DataTable = pmsFillDataTable(sql, connectionString)
        ' Only for account code 4 is the opening stock valuation added. Each row contributes
        ' (quantity + quantityfree) * purchaserate, so 10 + 2 units at 5 add 60.
        If accountCode = 4 AndAlso dt.Rows.Count > 0 AndAlso Not IsDBNull(dt.Rows(0)("openingStockValue")) Then opening += Val(dt.Rows(0)("openingStockValue"))
        ' When the financial year starts on or after the closing date there is no window to sum,
        ' so only the opening figure is returned.
        If compYF >= closingDate Then Return opening

        ' Only account types 1 and 2 get their own trading documents summed. The two Optional
        ' flags include sales and transfers out only when equal to 1; any other value skips them.
        If partyAccountType = 1 Or partyAccountType = 2 Then
            If includeSale = 1 Then
                ' Dates go into the SQL as #MM-dd-yyyy# literals. Format treats "-" as a literal,
                ' so the month-first order does not depend on the machine's date settings.
                sql = "SELECT SUM(sale.gross) AS totalSale FROM sale WHERE invdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND pcode=" & accountCode
                Dim dtsale As DataTable = pmsFillDataTable(sql, connectionString)
                If dtsale.Rows.Count > 0 AndAlso Not IsDBNull(dtsale.Rows(0)("totalSale")) Then
                    saleTotal = Val(dtsale.Rows(0)("totalSale"))
                End If
            End If

            If includeTransferOut = 1 Then
                sql = "SELECT SUM(transferout.gross) AS totalTransferOut FROM transferout WHERE invdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND postinginaccount=True AND pcode=" & accountCode
                Dim dttransferout As DataTable = pmsFillDataTable(sql, connectionString)
                If dttransferout.Rows.Count > 0 AndAlso Not IsDBNull(dttransferout.Rows(0)("totalTransferOut")) Then
                    transferOutTotal = Val(dttransferout.Rows(0)("totalTransferOut"))
                End If
            End If

            ' Purchases and transfers in for this party are always summed and go on the credit
            ' side of the final formula.
            sql = "SELECT SUM(purchase.invamt) AS totalPurchase FROM purchase WHERE sdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND pcode=" & accountCode
            Dim dtpurchase As DataTable = pmsFillDataTable(sql, connectionString)
            If dtpurchase.Rows.Count > 0 AndAlso Not IsDBNull(dtpurchase.Rows(0)("totalPurchase")) Then
                purchaseTotal = Val(dtpurchase.Rows(0)("totalPurchase"))
            End If

            sql = "SELECT SUM(transferin.invamt) AS totalTransferIn FROM transferin WHERE sdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND postinginaccount=True AND pcode=" & accountCode
            Dim dttransferin As DataTable = pmsFillDataTable(sql, connectionString)
            If dttransferin.Rows.Count > 0 AndAlso Not IsDBNull(dttransferin.Rows(0)("totalTransferIn")) Then
                transferInTotal = Val(dttransferin.Rows(0)("totalTransferIn"))
            End If

            sql = "SELECT SUM(credit.gross) AS totalCredit FROM credit WHERE creditdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND pcode=" & accountCode & " AND postinginaccount=True"
            Dim dtcredit As DataTable = pmsFillDataTable(sql, connectionString)
            If dtcredit.Rows.Count > 0 AndAlso Not IsDBNull(dtcredit.Rows(0)("totalCredit")) Then
                creditTotal = Val(dtcredit.Rows(0)("totalCredit"))
            End If

            ' The debit table's date column is named creditdate, the same as in the credit table.
            sql = "SELECT SUM(debit.gross) AS totalDebit FROM debit WHERE creditdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND postinginaccount=True AND pcode=" & accountCode
            Dim dtdebit As DataTable = pmsFillDataTable(sql, connectionString)
            If dtdebit.Rows.Count > 0 AndAlso Not IsDBNull(dtdebit.Rows(0)("totalDebit")) Then
                debitTotal = Val(dtdebit.Rows(0)("totalDebit"))
            End If

        End If

        ' These branches test the account code, not its type, and they run whatever the type is.
        ' Their queries carry no pcode filter, so they total every party's documents in the
        ' window.
        If accountCode = 2 Then
            sql = "SELECT SUM(total+exciseamt+kotamt-proddis) AS totalPurchaseActual FROM purchase WHERE sdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "#"
            Dim dtpurchaseActual As DataTable = pmsFillDataTable(sql, connectionString)
            If dtpurchaseActual.Rows.Count > 0 AndAlso Not IsDBNull(dtpurchaseActual.Rows(0)("totalPurchaseActual")) Then
                purchaseTotalActual = Val(dtpurchaseActual.Rows(0)("totalPurchaseActual"))
            End If

            sql = "SELECT SUM(total+exciseamt+kotamt-proddis) AS totalPurchaseActualTransferIn FROM transferin WHERE sdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND postinginaccount=True"
            Dim dtpurchaseActualTransferIn As DataTable = pmsFillDataTable(sql, connectionString)
            If dtpurchaseActualTransferIn.Rows.Count > 0 AndAlso Not IsDBNull(dtpurchaseActualTransferIn.Rows(0)("totalPurchaseActualTransferIn")) Then
                purchaseTotalActualTransferIn = Val(dtpurchaseActualTransferIn.Rows(0)("totalPurchaseActualTransferIn"))
            End If

        ElseIf accountCode = 6 Then
            ' Both queries use the same alias. The second result is added with += to the first, so
            ' purchaseTotalActualOther holds debit amounts net of discount plus purchase otheradj.
            sql = "SELECT SUM(amount-lessdiscount) AS totalPurchaseActualOther FROM debit WHERE creditdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND postinginaccount=True"
            Dim dtdebit As DataTable = pmsFillDataTable(sql, connectionString)
            If dtdebit.Rows.Count > 0 AndAlso Not IsDBNull(dtdebit.Rows(0)("totalPurchaseActualOther")) Then
                purchaseTotalActualOther = Val(dtdebit.Rows(0)("totalPurchaseActualOther"))
            End If

            sql = "SELECT SUM(otheradj) AS totalPurchaseActualOther FROM purchase WHERE sdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "#"
            Dim dtPurchajeOther As DataTable = pmsFillDataTable(sql, connectionString)
            If dtPurchajeOther.Rows.Count > 0 AndAlso Not IsDBNull(dtPurchajeOther.Rows(0)("totalPurchaseActualOther")) Then
                purchaseTotalActualOther += Val(dtPurchajeOther.Rows(0)("totalPurchaseActualOther"))
            End If


        ElseIf accountCode = 7 Then
            sql = "SELECT SUM(amount-lessdiscount) AS totalSaleActualCredit FROM credit WHERE creditdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND postinginaccount=True"
            Dim dtCredit As DataTable = pmsFillDataTable(sql, connectionString)
            If dtCredit.Rows.Count > 0 AndAlso Not IsDBNull(dtCredit.Rows(0)("totalSaleActualCredit")) Then
                saleTotalActualCredit = Val(dtCredit.Rows(0)("totalSaleActualCredit"))
            End If

        ElseIf accountCode = 3 Then
            sql = "SELECT SUM(total-prodwisediscount) AS totalSaleActual FROM sale WHERE invdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "#"
            Dim dtsaleActual As DataTable = pmsFillDataTable(sql, connectionString)
            If dtsaleActual.Rows.Count > 0 AndAlso Not IsDBNull(dtsaleActual.Rows(0)("totalSaleActual")) Then
                saleTotalActual = Val(dtsaleActual.Rows(0)("totalSaleActual"))
            End If

            sql = "SELECT SUM(total-prodwisediscount) AS totalSaleActualTransferOut FROM transferout WHERE invdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND postinginaccount=True"
            Dim dtSaleTransferOut As DataTable = pmsFillDataTable(sql, connectionString)
            If dtSaleTransferOut.Rows.Count > 0 AndAlso Not IsDBNull(dtSaleTransferOut.Rows(0)("totalSaleActualTransferOut")) Then
                saleTotalActualTransferOut = Val(dtSaleTransferOut.Rows(0)("totalSaleActualTransferOut"))
            End If

        End If

        ' The next ten queries follow one pattern: credit and debit column sums for this party
        ' from five detail tables, dated by their header row. With the date test in WHERE, detail
        ' rows without a matching header drop out of the LEFT JOIN.
        sql = "SELECT SUM(cramount) AS totalMoneyCredit FROM moneydetail LEFT JOIN [money] ON moneydetail.mno=[money].mno WHERE money.mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND moneydetail.pcode=" & accountCode
        Dim dtMoneyCredit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtMoneyCredit.Rows.Count > 0 AndAlso Not IsDBNull(dtMoneyCredit.Rows(0)("totalMoneyCredit")) Then
            moneyCreditTotal = Val(dtMoneyCredit.Rows(0)("totalMoneyCredit"))
        End If

        sql = "SELECT SUM(dramount) AS totalMoneyDebit FROM moneydetail LEFT JOIN [money] ON moneydetail.mno=[money].mno WHERE money.mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND moneydetail.pcode=" & accountCode
        Dim dtMoneyDebit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtMoneyDebit.Rows.Count > 0 AndAlso Not IsDBNull(dtMoneyDebit.Rows(0)("totalMoneyDebit")) Then
            moneyDebitTotal = Val(dtMoneyDebit.Rows(0)("totalMoneyDebit"))
        End If

        sql = "SELECT SUM(cramount) AS totalVoucherCredit FROM voucherdetail LEFT JOIN voucher ON voucherdetail.mno=voucher.mno WHERE voucher.mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND voucherdetail.pcode=" & accountCode
        Dim dtVoucherCredit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtVoucherCredit.Rows.Count > 0 AndAlso Not IsDBNull(dtVoucherCredit.Rows(0)("totalVoucherCredit")) Then
            voucherCreditTotal = Val(dtVoucherCredit.Rows(0)("totalVoucherCredit"))
        End If

        sql = "SELECT SUM(dramount) AS totalVoucherDebit FROM voucherdetail LEFT JOIN voucher ON voucherdetail.mno=voucher.mno WHERE voucher.mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND voucherdetail.pcode=" & accountCode
        Dim dtVoucherDebit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtVoucherDebit.Rows.Count > 0 AndAlso Not IsDBNull(dtVoucherDebit.Rows(0)("totalVoucherDebit")) Then
            voucherDebitTotal = Val(dtVoucherDebit.Rows(0)("totalVoucherDebit"))
        End If

        sql = "SELECT SUM(cramount) AS totalJournalCredit FROM journaldetail LEFT JOIN journal ON journaldetail.mno=journal.mno WHERE journal.mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND journaldetail.pcode=" & accountCode
        Dim dtJournalCredit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtJournalCredit.Rows.Count > 0 AndAlso Not IsDBNull(dtJournalCredit.Rows(0)("totalJournalCredit")) Then
            journalCreditTotal = Val(dtJournalCredit.Rows(0)("totalJournalCredit"))
        End If

        sql = "SELECT SUM(dramount) AS totalJournalDebit FROM journaldetail LEFT JOIN journal ON journaldetail.mno=journal.mno WHERE journal.mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND journaldetail.pcode=" & accountCode
        Dim dtJournalDebit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtJournalDebit.Rows.Count > 0 AndAlso Not IsDBNull(dtJournalDebit.Rows(0)("totalJournalDebit")) Then
            journalDebitTotal = Val(dtJournalDebit.Rows(0)("totalJournalDebit"))
        End If

        ' footerdetail carries its own mdate, so it needs no header join.
        sql = "SELECT SUM(cramount) AS totalFooterCredit FROM footerdetail WHERE mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND footerdetail.pcode=" & accountCode
        Dim dtFooterCredit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtFooterCredit.Rows.Count > 0 AndAlso Not IsDBNull(dtFooterCredit.Rows(0)("totalFooterCredit")) Then
            footerCreditTotal = Val(dtFooterCredit.Rows(0)("totalFooterCredit"))
        End If

        sql = "SELECT SUM(dramount) AS totalFooterDebit FROM footerdetail WHERE mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND footerdetail.pcode=" & accountCode
        Dim dtFooterDebit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtFooterDebit.Rows.Count > 0 AndAlso Not IsDBNull(dtFooterDebit.Rows(0)("totalFooterDebit")) Then
            footerDebitTotal = Val(dtFooterDebit.Rows(0)("totalFooterDebit"))
        End If

        sql = "SELECT SUM(cramount) AS totalManualJournalCredit FROM mjournaldetail LEFT JOIN mjournal ON mjournaldetail.mno=mjournal.mno WHERE mjournal.mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND mjournaldetail.pcode=" & accountCode
        Dim dtManualJournalCredit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtManualJournalCredit.Rows.Count > 0 AndAlso Not IsDBNull(dtManualJournalCredit.Rows(0)("totalManualJournalCredit")) Then
            manualJournalCreditTotal = Val(dtManualJournalCredit.Rows(0)("totalManualJournalCredit"))
        End If

        sql = "SELECT SUM(dramount) AS totalManualJournalDebit FROM mjournaldetail LEFT JOIN mjournal ON mjournaldetail.mno=mjournal.mno WHERE mjournal.mdate BETWEEN #" & Format(compYF, "MM-dd-yyyy") & "# AND #" & Format(TillDate, "MM-dd-yyyy") & "# AND mjournaldetail.pcode=" & accountCode
        Dim dtManualJournalDebit As DataTable = pmsFillDataTable(sql, connectionString)
        If dtManualJournalDebit.Rows.Count > 0 AndAlso Not IsDBNull(dtManualJournalDebit.Rows(0)("totalManualJournalDebit")) Then
            manualJournalDebitTotal = Val(dtManualJournalDebit.Rows(0)("totalManualJournalDebit"))
        End If

        ' For example, with opening 300, saleTotal 1000, moneyCreditTotal 400, purchaseTotal 200
        ' and every other total 0, the result is 300 + 1000 - 400 - 200 = 700. dmOperation shows
        ' that as "700.00 Dr.".
        dblTillDateBalance = moneyDebitTotal + voucherDebitTotal + journalDebitTotal + footerDebitTotal + manualJournalDebitTotal + saleTotal + transferOutTotal + opening + debitTotal + purchaseTotalActual + purchaseTotalActualTransferIn + saleTotalActualCredit - (moneyCreditTotal + voucherCreditTotal + journalCreditTotal + footerCreditTotal + manualJournalCreditTotal + purchaseTotal + transferInTotal + saleTotalActualTransferOut + saleTotalActual + creditTotal + purchaseTotalActualOther)
        Return dblTillDateBalance

    End Function

    ''' <summary>
    ''' Runs sqlQuery on lCon, which must already be open, and hands the reader to the caller, who
    ''' must close it. If ExecuteReader fails, the error is skipped and the dataRdr argument passed
    ''' in is returned unchanged.
    ''' </summary>
    Public Function dmReturnDataReader(dataRdr As OleDbDataReader, lCon As OleDbConnection, sqlQuery As String) As OleDbDataReader
        On Error Resume Next
        Dim lCmd As OleDbCommand

        lCmd = New OleDbCommand(sqlQuery, lCon)
        dataRdr = lCmd.ExecuteReader()
        Return (dataRdr)

        lCmd = Nothing

    End Function

    ''' <summary>
    ''' Returns the first column of the first row of strQuery, or Nothing when the query fails. It
    ''' opens con only when its state is Closed and leaves it open afterwards for the caller to
    ''' close.
    ''' </summary>
    Public Function as_GetValue(strQuery As String, con As OleDbConnection)
        On Error Resume Next
        Dim as_rv As Object = Nothing
        Dim cmd As OleDbCommand = New OleDbCommand
        If con.State = ConnectionState.Closed Then
            con.Open()
        End If
        cmd = New OleDbCommand(strQuery, con)
        ' ExecuteScalar gives Nothing when there are no rows and DBNull when the cell is null, so
        ' callers must handle both.
        as_rv = cmd.ExecuteScalar 'read first cell
        cmd.Dispose()
        Return as_rv
    End Function

End Class
