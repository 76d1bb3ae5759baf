' Recomputes the on-hand quantity of every stock row (one row per product number and batch) from
' the transaction tables, then publishes the result for later checking. For each stock row it runs
' one query per movement table, adds inward quantities, subtracts outward ones, and writes the net
' total back into the stock row's quantity field. A progress bar and label on pmsClosingPage3 are
' updated for each row, so that form must exist before this runs. Once all rows are rewritten, two
' other routines run over the stock, and the product-joined stock list is saved to an XML file in
' WArea and stored in dtStockverify.
Imports System.Data.OleDb

Partial Module common


    Sub StockLedgerProductCheckPMSR()
        ' State 0 is the ADO closed state, so the shared connection is opened only when it is not
        ' already open; calling Open on an open connection would raise an error.
        If G_Con.State = 0 Then
            G_Con.Open(ADOStrcnn)
        End If

        Dim mno1 As Integer
        ' p1 to p3 tally inward billed, free and replacement quantities and p4 to p6 the outward
        ' ones; stockconverted is the net figure that is actually written back.
        Dim p1, p2, p3, p4, p5, p6, stockconverted As Double
        Dim m1 As String = String.Empty
        p1 = 0 : p2 = 0 : p3 = 0 : p4 = 0 : p5 = 0 : p6 = 0 : stockconverted = 0

        ' Declared once here; most of these are replaced by fresh objects for each stock row
        ' inside the loop, while st13 and st14 are reused and reopened after each Close.
        Dim purdel As ADODB.Recordset = New ADODB.Recordset
        Dim purdeldet1 As ADODB.Recordset = New ADODB.Recordset
        Dim purdeldet As ADODB.Recordset = New ADODB.Recordset
        Dim stsale As ADODB.Recordset = New ADODB.Recordset
        Dim stsample As ADODB.Recordset = New ADODB.Recordset
        Dim stpur As ADODB.Recordset = New ADODB.Recordset
        Dim stsur As ADODB.Recordset = New ADODB.Recordset
        Dim sthold As ADODB.Recordset = New ADODB.Recordset
        Dim stprep As ADODB.Recordset = New ADODB.Recordset
        Dim stpprep As ADODB.Recordset = New ADODB.Recordset

        Dim st1 As ADODB.Recordset = New ADODB.Recordset
        Dim st2 As ADODB.Recordset = New ADODB.Recordset
        Dim st3 As ADODB.Recordset = New ADODB.Recordset
        Dim st4 As ADODB.Recordset = New ADODB.Recordset
        Dim st5 As ADODB.Recordset = New ADODB.Recordset
        Dim st6 As ADODB.Recordset = New ADODB.Recordset
        Dim st7 As ADODB.Recordset = New ADODB.Recordset
        Dim st8 As ADODB.Recordset = New ADODB.Recordset
        Dim st9 As ADODB.Recordset = New ADODB.Recordset
        Dim st13 As ADODB.Recordset = New ADODB.Recordset
        Dim st14 As ADODB.Recordset = New ADODB.Recordset

        Dim batchno1 As String = String.Empty
        Dim expqty As Integer
        Dim mailer5stock As Double
        Dim rs_stk As ADODB.Recordset = New ADODB.Recordset
        m1 = ""
        m1 = "select stock.* from stock "
        ' Cursor type 3 (static) with lock type 2 (pessimistic) gives a reliable RecordCount for
        ' the progress bar and lets each row be written back in place.
        rs_stk.Open(m1, G_Con, 3, 2)
        If rs_stk.RecordCount > 0 Then
            rs_stk.MoveFirst()
        End If

        Dim openqty As Double
        ' The row count fixes the progress bar range, so the bar reaches its maximum exactly when
        ' the last stock row has been processed.
        Dim tot_record As Integer = rs_stk.RecordCount
        Dim p_cntr As Long = 0
        pmsClosingPage3.pbar.Minimum = 0
        pmsClosingPage3.pbar.Maximum = tot_record
        Dim rs_stkmatch As ADODB.Recordset
        Dim dt_stkmatch As DataTable
        Dim da_stkmatch As OleDbDataAdapter
        ' With no stock rows the recordset starts at EOF, so the body, and the division by
        ' tot_record inside it, never runs.
        While Not rs_stk.EOF
            p_cntr += 1
            pmsClosingPage3.pbar.Value = p_cntr
            ' The loop blocks the UI thread, so Update forces the bar and label to repaint on each
            ' pass instead of only when the routine ends.
            pmsClosingPage3.pbar.Update()
            Dim tmp As Integer = 0
            ' The division yields a Double that is rounded into the Integer; for example, row 2 of
            ' 3 gives 66.67, shown as 67%.
            tmp = (p_cntr * 100) / tot_record
            pmsClosingPage3.lblProg.Text = "Stock Verification is being Processing..." + p_cntr.ToString + "/" + CStr(tot_record) + " [" + tmp.ToString + "%]"
            pmsClosingPage3.lblProg.Update()

            ' A missing product number becomes 0 and a missing batch becomes an empty string, so
            ' the queries below still build and simply match rows with those values.
            If Not IsDBNull(rs_stk.Fields("pno1").Value) Then mno1 = rs_stk.Fields("pno1").Value Else mno1 = 0
            If Not IsDBNull(rs_stk.Fields("batchno").Value) Then batchno1 = rs_stk.Fields("batchno").Value Else batchno1 = ""
            ' Doubling single quotes keeps a batch such as O'B from ending the SQL string literal
            ' early; it becomes O''B inside the quotes.
            batchno1 = batchno1.Replace("'", "''")

            ' openqty and expqty are reset for each stock row, although nothing below reads them
            ' again in this routine.
            openqty = 0
            expqty = 1

            ' Fresh recordsets are created because the previous pass closed them at the end of the
            ' loop.
            purdel = New ADODB.Recordset
            purdeldet1 = New ADODB.Recordset
            purdeldet = New ADODB.Recordset
            stpur = New ADODB.Recordset
            stsur = New ADODB.Recordset
            sthold = New ADODB.Recordset
            stsale = New ADODB.Recordset
            stsample = New ADODB.Recordset
            stprep = New ADODB.Recordset
            stpprep = New ADODB.Recordset
            st1 = New ADODB.Recordset
            st2 = New ADODB.Recordset
            st3 = New ADODB.Recordset
            st4 = New ADODB.Recordset
            st5 = New ADODB.Recordset
            st6 = New ADODB.Recordset
            st7 = New ADODB.Recordset
            st8 = New ADODB.Recordset
            st9 = New ADODB.Recordset

            m1 = ""
            ' Each query below selects the detail rows for this product number and batch from one
            ' movement table; every recordset then feeds one summing loop further down.
            m1 = "select prodstockopening.* from prodstockopening where (pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            purdel.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' The subquery counts only purchase lines whose purchase header still exists, so
            ' detail rows left without a header add nothing to stock.
            m1 = "select purchasedetail.* from purchasedetail where (sno in (select purchase.sno from purchase) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            purdeldet1.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Only credit lines with status F are counted, and only when their credit header
            ' exists.
            m1 = "select creditdetail.* from creditdetail where ((creditno in (select credit.creditno from credit ) and pno1=" + mno1.ToString.Trim + " and status='F' and batchno = '" + batchno1 + "'))"
            purdeldet.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Transfer-in lines count as inward stock only while their transfer-in header is
            ' present.
            m1 = "select transferindetail.* from transferindetail where (sno in (select transferin.sno from transferin ) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            stpur.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Surplus lines are an inward movement keyed by invoice number.
            m1 = "select surplusdetail.* from surplusdetail where (invno in (select surplus.invno from surplus ) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            stsur.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Hold lines are subtracted below, so held stock is treated as no longer available.
            m1 = "select holddetail.* from holddetail where (invno in (select hold.invno from hold) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            sthold.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' The ordering by invoice has no effect on the total, which is a plain sum.
            m1 = "select saledetail.* from saledetail where (invno in (select sale.invno from sale) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "') order by invno"
            stsale.Open(m1, G_Con, 3, 2)

            m1 = ""
            m1 = "select sampledetail.* from sampledetail where (invno in (select sample.invno from sample ) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            stsample.Open(m1, G_Con, 3, 2)

            m1 = ""
            m1 = "select transferoutdetail.* from transferoutdetail where (invno in (select transferout.invno from transferout) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            stprep.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Debit lines, like credit lines, count only with status F and an existing debit
            ' header, but they reduce stock.
            m1 = "select debitdetail.* from debitdetail where ((creditno in (select debit.creditno from debit ) and pno1=" + mno1.ToString.Trim + " and status='F' and batchno = '" + batchno1 + "'))"
            stpprep.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Breakage and the shortage lines below are both outward and reduce stock.
            m1 = "select breakagedetail.* from breakagedetail where (invno in (select breakage.invno from breakage ) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            st1.Open(m1, G_Con, 3, 2)

            m1 = ""
            m1 = "select shortagedetail.* from shortagedetail where (invno in (select shortage.invno from shortage ) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            st2.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Replace-in lines are inward and also require status F.
            m1 = "select replaceindetail.* from replaceindetail where ((creditno in (select replacein.creditno from replacein ) and pno1=" + mno1.ToString.Trim + " and status='F' and batchno = '" + batchno1 + "'))"
            st3.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Replace-out lines are outward and are summed into p4 and p5 only.
            m1 = "select replaceoutdetail.* from replaceoutdetail where (invno in (select replaceout.invno from replaceout) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "') order by invno"
            st4.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Release lines are added to stock.
            m1 = "select releasedetail.* from releasedetail where (invno in (select release.invno from release ) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            st5.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Pack lines are outward, with special handling below when a converted quantity is
            ' present.
            m1 = "select packdetail.* from packdetail where (invno in (select pack.invno from pack ) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "') order by invno"
            st6.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Challan lines are inward, with the same converted-quantity handling as pack lines.
            m1 = "select challandetail.* from challandetail where (sno in (select challan.sno from challan ) and pno1=" + mno1.ToString.Trim + " and batchno = '" + batchno1 + "')"
            st7.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Sales returns are matched by their credit number against sale invoice numbers, not
            ' against a separate return header table.
            m1 = "Select salesreturndetail.* from salesreturndetail where (creditno In (Select sale.invno from sale) And pno1=" + mno1.ToString.Trim + " And status='F' and batchno = '" + batchno1 + "') order by creditno"
            st8.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Transfer-out returns are matched against transfer-out invoice numbers and come back
            ' into stock.
            m1 = "select toutreturndetail.* from toutreturndetail where (creditno in (select transferout.invno from transferout ) and pno1=" + mno1.ToString.Trim + " and status='F' and batchno = '" + batchno1 + "') order by creditno"
            st9.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Purchase returns are matched by credit number against purchase serial numbers and
            ' are outward movements.
            m1 = "select purreturndetail.* from purreturndetail where (creditno in (select purchase.sno from purchase) and pno1=" + mno1.ToString.Trim + " and status='F' and batchno='" + batchno1 + "') order by creditno"
            st13.Open(m1, G_Con, 3, 2)

            m1 = ""
            ' Transfer-in returns count only when the linked transfer-in has postinginreport set
            ' true.
            m1 = "select tinreturndetail.* from tinreturndetail where (creditno in (select transferin.sno from transferin where postinginreport=true) and pno1=" + mno1.ToString.Trim + " and status='F' and batchno='" + batchno1 + "') order by creditno"
            st14.Open(m1, G_Con, 3, 2)

            ' This rewinds each recordset to its first row when it has any rows; each summing loop
            ' below repeats the same guarded rewind before it starts.
            If purdel.RecordCount > 0 Then
                purdel.MoveFirst()
            End If
            If purdeldet1.RecordCount > 0 Then
                purdeldet1.MoveFirst()
            End If
            If purdeldet.RecordCount > 0 Then
                purdeldet.MoveFirst()
            End If
            If stsale.RecordCount > 0 Then
                stsale.MoveFirst()
            End If
            If stsample.RecordCount > 0 Then
                stsample.MoveFirst()
            End If
            If stpur.RecordCount > 0 Then
                stpur.MoveFirst()
            End If
            If stsur.RecordCount > 0 Then
                stsur.MoveFirst()
            End If
            If sthold.RecordCount > 0 Then
                sthold.MoveFirst()
            End If
            If stprep.RecordCount > 0 Then
                stprep.MoveFirst()
            End If
            If stpprep.RecordCount > 0 Then
                stpprep.MoveFirst()
            End If
            If st1.RecordCount > 0 Then
                st1.MoveFirst()
            End If
            If st2.RecordCount > 0 Then
                st2.MoveFirst()
            End If
            If st3.RecordCount > 0 Then
                st3.MoveFirst()
            End If
            If st4.RecordCount > 0 Then
                st4.MoveFirst()
            End If
            If st5.RecordCount > 0 Then
                st5.MoveFirst()
            End If
            If st6.RecordCount > 0 Then
                st6.MoveFirst()
            End If
            If st7.RecordCount > 0 Then
                st7.MoveFirst()
            End If
            If st8.RecordCount > 0 Then
                st8.MoveFirst()
            End If
            If st9.RecordCount > 0 Then
                st9.MoveFirst()
            End If

            ' Totals are reset here so that one stock row's figures never carry into the next.
            stockconverted = 0 : p1 = 0 : p2 = 0 : p3 = 0 : p4 = 0 : p5 = 0 : p6 = 0

            While Not purdel.EOF
                ' The opening stock for this batch is the starting point: billed plus free
                ' quantity.
                stockconverted = stockconverted + purdel.Fields("quantity").Value + purdel.Fields("quantityfree").Value
                p1 = p1 + purdel.Fields("quantity").Value
                p2 = p2 + purdel.Fields("quantityfree").Value
                purdel.MoveNext()
            End While

            If purdeldet1.RecordCount > 0 Then purdeldet1.MoveFirst()
            While Not purdeldet1.EOF
                ' Purchases add billed, free and replacement quantities together; for example, 10
                ' billed, 2 free and 1 replacement add 13.
                stockconverted = stockconverted + purdeldet1.Fields("qtybilled").Value + purdeldet1.Fields("qtyfree").Value + purdeldet1.Fields("qtyrepl").Value
                p1 = p1 + purdeldet1.Fields("qtybilled").Value
                p2 = p2 + purdeldet1.Fields("qtyfree").Value
                p3 = p3 + purdeldet1.Fields("qtyrepl").Value
                purdeldet1.MoveNext()
            End While

            If purdeldet.RecordCount > 0 Then purdeldet.MoveFirst()
            While Not purdeldet.EOF
                stockconverted = stockconverted + purdeldet.Fields("quantity").Value + purdeldet.Fields("quantityfree").Value
                p1 = p1 + purdeldet.Fields("quantity").Value
                p2 = p2 + purdeldet.Fields("quantityfree").Value
                purdeldet.MoveNext()
            End While

            If stpur.RecordCount > 0 Then stpur.MoveFirst()
            While Not stpur.EOF
                ' The transfer-in total for one line is held in mailer5stock before being added to
                ' the running stock.
                mailer5stock = stpur.Fields("qtybilled").Value + stpur.Fields("qtyfree").Value + stpur.Fields("qtyrepl").Value
                stockconverted = stockconverted + mailer5stock
                p1 = p1 + stpur.Fields("qtybilled").Value
                p2 = p2 + stpur.Fields("qtyfree").Value
                p3 = p3 + stpur.Fields("qtyrepl").Value
                stpur.MoveNext()
            End While

            If stsur.RecordCount > 0 Then stsur.MoveFirst()
            While Not stsur.EOF
                p1 = p1 + stsur.Fields("quantity").Value
                p2 = p2 + stsur.Fields("freequantity").Value
                stockconverted = stockconverted + stsur.Fields("quantity").Value + stsur.Fields("freequantity").Value
                stsur.MoveNext()
            End While

            If st3.RecordCount > 0 Then st3.MoveFirst()
            While Not st3.EOF
                Mytable3.Seek("=", Mytable4101.Fields("pcode").Value)
                p1 = p1 + st3.Fields("quantity").Value
                p2 = p2 + st3.Fields("quantityfree").Value
                stockconverted = stockconverted + st3.Fields("quantity").Value + st3.Fields("quantityfree").Value
                st3.MoveNext()
            End While

            If st5.RecordCount > 0 Then st5.MoveFirst()
            While Not st5.EOF
                p1 = p1 + st5.Fields("quantity").Value
                p2 = p2 + st5.Fields("freequantity").Value
                stockconverted = stockconverted + st5.Fields("quantity").Value + st5.Fields("freequantity").Value
                st5.MoveNext()
            End While

            ' Challan lines are the second of the inward groups with more than one form; the
            ' branch below depends on convqty.
            If st7.RecordCount > 0 Then st7.MoveFirst()
            While Not st7.EOF
                ' When convqty is positive, that much of the line is removed from the inward
                ' total; for example, 10 billed, 2 free, 1 replacement and convqty 4 add 9 to
                ' stockconverted.
                If st7.Fields("convqty").Value > 0 Then
                    p1 = p1 + st7.Fields("qtybilled").Value - (st7.Fields("convqty").Value - st7.Fields("qtyfree").Value - st7.Fields("qtyrepl").Value)
                    p2 = p2 + st7.Fields("qtyfree").Value - (st7.Fields("convqty").Value - st7.Fields("qtybilled").Value - st7.Fields("qtyrepl").Value)
                    p3 = p3 + st7.Fields("qtyrepl").Value - (st7.Fields("convqty").Value - st7.Fields("qtybilled").Value - st7.Fields("qtyfree").Value)
                    stockconverted = stockconverted + (st7.Fields("qtybilled").Value + st7.Fields("qtyfree").Value + st7.Fields("qtyrepl").Value - st7.Fields("convqty").Value)
                Else
                    ' With no converted quantity, all three quantities add to stock in full, as
                    ' for purchases.
                    stockconverted = stockconverted + st7.Fields("qtybilled").Value + st7.Fields("qtyfree").Value + st7.Fields("qtyrepl").Value
                    p1 = p1 + st7.Fields("qtybilled").Value
                    p2 = p2 + st7.Fields("qtyfree").Value
                    p3 = p3 + st7.Fields("qtyrepl").Value
                End If
                st7.MoveNext()
            End While

            If st8.RecordCount > 0 Then st8.MoveFirst()
            While Not st8.EOF
                p1 = p1 + st8.Fields("quantity").Value
                p2 = p2 + st8.Fields("quantityfree").Value
                stockconverted = stockconverted + st8.Fields("quantity").Value + st8.Fields("quantityfree").Value
                st8.MoveNext()
            End While

            If st9.RecordCount > 0 Then st9.MoveFirst()
            While Not st9.EOF
                p1 = p1 + st9.Fields("quantity").Value
                p2 = p2 + st9.Fields("quantityfree").Value
                stockconverted = stockconverted + st9.Fields("quantity").Value + st9.Fields("quantityfree").Value
                st9.MoveNext()
            End While

            ' From here on every loop subtracts, and each one adds its quantities to the outward
            ' tallies p4 to p6.
            If st4.RecordCount > 0 Then st4.MoveFirst()
            While Not st4.EOF
                p4 = p4 + st4.Fields("quantity").Value
                p5 = p5 + st4.Fields("freequantity").Value
                stockconverted = stockconverted - st4.Fields("quantity").Value - st4.Fields("freequantity").Value
                st4.MoveNext()
            End While

            If stsale.RecordCount > 0 Then stsale.MoveFirst()
            While Not stsale.EOF
                p4 = p4 + stsale.Fields("quantity").Value
                p5 = p5 + stsale.Fields("freequantity").Value
                p6 = p6 + stsale.Fields("repqty").Value
                ' A sale removes billed, free and replacement quantities; for example, 5, 1 and 0
                ' subtract 6.
                stockconverted = stockconverted - stsale.Fields("quantity").Value - stsale.Fields("freequantity").Value - stsale.Fields("repqty").Value
                stsale.MoveNext()
            End While

            If stsample.RecordCount > 0 Then stsample.MoveFirst()
            While Not stsample.EOF
                p4 = p4 + stsample.Fields("quantity").Value
                p5 = p5 + stsample.Fields("freequantity").Value
                p6 = p6 + stsample.Fields("repqty").Value
                ' Sample lines reduce stock the same way sales do.
                stockconverted = stockconverted - stsample.Fields("quantity").Value - stsample.Fields("freequantity").Value - stsample.Fields("repqty").Value
                stsample.MoveNext()
            End While

            If stprep.RecordCount > 0 Then stprep.MoveFirst()
            While Not stprep.EOF
                p4 = p4 + stprep.Fields("quantity").Value
                p5 = p5 + stprep.Fields("freequantity").Value
                p6 = p6 + stprep.Fields("repqty").Value
                ' Transfer-out lines reduce stock the same way sales do.
                stockconverted = stockconverted - stprep.Fields("quantity").Value - stprep.Fields("freequantity").Value - stprep.Fields("repqty").Value
                stprep.MoveNext()
            End While

            If stpprep.RecordCount > 0 Then stpprep.MoveFirst()
            While Not stpprep.EOF
                Mytable1300.Seek("=", stpprep.Fields("creditno").Value)
                ' Debit lines subtract quantity and free quantity only; they have no replacement
                ' column in this sum.
                stockconverted = stockconverted - stpprep.Fields("quantity").Value - stpprep.Fields("quantityfree").Value
                p4 = p4 + stpprep.Fields("quantity").Value
                p5 = p5 + stpprep.Fields("quantityfree").Value
                stpprep.MoveNext()
            End While

            If st1.RecordCount > 0 Then st1.MoveFirst()
            While Not st1.EOF
                p4 = p4 + st1.Fields("quantity").Value
                p5 = p5 + st1.Fields("freequantity").Value
                stockconverted = stockconverted - st1.Fields("quantity").Value - st1.Fields("freequantity").Value
                st1.MoveNext()
            End While

            If st2.RecordCount > 0 Then st2.MoveFirst()
            While Not st2.EOF
                p4 = p4 + st2.Fields("quantity").Value
                p5 = p5 + st2.Fields("freequantity").Value
                stockconverted = stockconverted - st2.Fields("quantity").Value - st2.Fields("freequantity").Value
                st2.MoveNext()
            End While

            If sthold.RecordCount > 0 Then sthold.MoveFirst()
            While Not sthold.EOF
                p4 = p4 + sthold.Fields("quantity").Value
                p5 = p5 + sthold.Fields("freequantity").Value
                stockconverted = stockconverted - sthold.Fields("quantity").Value - sthold.Fields("freequantity").Value
                sthold.MoveNext()
            End While

            If st6.RecordCount > 0 Then st6.MoveFirst()
            While Not st6.EOF
                ' A positive convqty reduces the amount taken out; for example, quantity 5, free
                ' 1, repqty 0 and convqty 2 subtract 4, all of it counted under p4.
                If st6.Fields("convqty").Value > 0 Then
                    p4 = p4 + (st6.Fields("quantity").Value + st6.Fields("freequantity").Value + st6.Fields("repqty").Value - st6.Fields("convqty").Value)
                    stockconverted = stockconverted - (st6.Fields("quantity").Value + st6.Fields("freequantity").Value + st6.Fields("repqty").Value - st6.Fields("convqty").Value)
                Else
                    ' With no conversion, each quantity goes to its own outward tally and the full
                    ' sum leaves stock.
                    p4 = p4 + st6.Fields("quantity").Value
                    p5 = p5 + st6.Fields("freequantity").Value
                    p6 = p6 + st6.Fields("repqty").Value
                    stockconverted = stockconverted - st6.Fields("quantity").Value - st6.Fields("freequantity").Value - st6.Fields("repqty").Value
                End If
                st6.MoveNext()
            End While

            If st13.RecordCount > 0 Then st13.MoveFirst()
            While Not st13.EOF
                p4 = p4 + st13.Fields("quantity").Value
                p5 = p5 + st13.Fields("quantityfree").Value
                stockconverted = stockconverted - st13.Fields("quantity").Value + st13.Fields("quantityfree").Value
                st13.MoveNext()
            End While

            If st14.RecordCount > 0 Then st14.MoveFirst()
            While Not st14.EOF
                p4 = p4 + st14.Fields("quantity").Value
                p5 = p5 + st14.Fields("quantityfree").Value
                stockconverted = stockconverted - st14.Fields("quantity").Value + st14.Fields("quantityfree").Value
                st14.MoveNext()
            End While

            ' The net figure replaces whatever quantity the stock row held before; it is not added
            ' to the old value.
            rs_stk.Edit()
            ' The format keeps at least one digit before and one after the decimal point and up to
            ' seven decimals, so 12 is stored as 12.0 and 3.25 as 3.25.
            rs_stk.Fields("quantity").Value = Format(stockconverted, "##########0.0######")
            rs_stk.Update()
            ' The cursor moves on only after Update, so the edit lands on the row that was just
            ' computed.
            rs_stk.MoveNext()
            ' Closing each detail recordset at the end of the pass lets the next pass reopen it or
            ' replace it.
            If Not purdel Is Nothing Then purdel.Close()
            If Not purdeldet1 Is Nothing Then purdeldet1.Close()
            If Not purdeldet Is Nothing Then purdeldet.Close()
            If Not stpur Is Nothing Then stpur.Close()
            If Not stsur Is Nothing Then stsur.Close()
            If Not sthold Is Nothing Then sthold.Close()
            If Not stsale Is Nothing Then stsale.Close()
            If Not stsample Is Nothing Then stsample.Close()
            If Not stprep Is Nothing Then stprep.Close()
            If Not stpprep Is Nothing Then stpprep.Close()
            If Not st1 Is Nothing Then st1.Close()
            If Not st2 Is Nothing Then st2.Close()
            If Not st3 Is Nothing Then st3.Close()
            If Not st4 Is Nothing Then st4.Close()
            If Not st5 Is Nothing Then st5.Close()
            If Not st6 Is Nothing Then st6.Close()
            If Not st7 Is Nothing Then st7.Close()
            If Not st8 Is Nothing Then st8.Close()
            If Not st9 Is Nothing Then st9.Close()
            If Not st13 Is Nothing Then st13.Close()
            If Not st14 Is Nothing Then st14.Close()
            tmp = 0

        End While

        ' These two calls run only after every stock row holds its recomputed quantity, so they
        ' work from the new figures.
        StockChangeAll()
        SK_RefreshStockProdQty(0)

        rs_stkmatch = New ADODB.Recordset
        dt_stkmatch = New DataTable
        dt_stkmatch = New DataTable
        ' The left join keeps stock rows that have no matching product; their Pname comes out
        ' empty.
        rjstr = "select stock.pno1 as Pno, product.pname as Pname, batchno as Batchno, quantity as Qty from stock left join Product on stock.pno1=product.pno1"
        rs_stkmatch.Open(rjstr, G_Con, 3, 2)
        da_stkmatch = New OleDbDataAdapter
        dt_stkmatch.TableName = "tbl"
        ' OleDbDataAdapter.Fill accepts an ADO recordset and copies its rows into the DataTable
        ' named tbl.
        da_stkmatch.Fill(dt_stkmatch, rs_stkmatch)

        ' With no stock rows no file is written, and any file left from an earlier run stays in
        ' place.
        If dt_stkmatch.Rows.Count > 0 Then
            ' The file name is the work area folder plus Newmdb with its backslashes removed and a
            ' fixed suffix; an existing file is deleted first.
            If System.IO.File.Exists(WArea & "\" & Newmdb.Replace("\", "") & "_OPENINGSTATEMENT_CLOSING.xml") Then
                System.IO.File.Delete(WArea & "\" & Newmdb.Replace("\", "") & "_OPENINGSTATEMENT_CLOSING.xml")
            End If
            ' Writing the schema with the data lets the file be read back with the same columns
            ' and types.
            dt_stkmatch.WriteXml(WArea & "\" & Newmdb.Replace("\", "") & "_OPENINGSTATEMENT_CLOSING.xml", System.Data.XmlWriteMode.WriteSchema)
        End If

        dtStockverify.Clear()
        dtStockverify.Dispose()
        dtStockverify = New DataTable
        ' dtStockverify now refers to the same table as dt_stkmatch, so clearing dt_stkmatch below
        ' does not empty it.
        dtStockverify = dt_stkmatch

        ' The remaining lines only reset locals and release references once the work is done.
        mno1 = 0 : p1 = 0 : p2 = 0 : p3 = 0 : p4 = 0 : p5 = 0 : p6 = 0 : stockconverted = 0
        purdel = Nothing
        purdeldet1 = Nothing
        purdeldet = Nothing
        stsale = Nothing
        stsample = Nothing
        stpur = Nothing
        stsur = Nothing
        sthold = Nothing
        stprep = Nothing
        stpprep = Nothing
        st1 = Nothing
        st2 = Nothing
        st3 = Nothing
        st4 = Nothing
        st5 = Nothing
        st6 = Nothing
        st7 = Nothing
        st8 = Nothing
        st9 = Nothing
        st13 = Nothing
        st14 = Nothing
        batchno1 = Nothing
        expqty = Nothing
        mailer5stock = Nothing
        rs_stk = Nothing
        openqty = Nothing
        tot_record = Nothing
        p_cntr = Nothing
        rs_stkmatch = Nothing
        dt_stkmatch = Nothing
        da_stkmatch = Nothing

    End Sub


End Module
