' Recomputes the stored stock quantity of every batch of one product from its movement history and
' writes the result back. After two confirmations and a product-code lookup,
' StockLedgerProductCheckByProduct walks the stock rows for that product. For each batch it opens
' one detail query per document type, adds the inward movements to a running balance and subtracts
' the outward ones, shows the balance, and stores it in the stock row's quantity field. All tables
' and the database come through the shared pms object, and the Wait form tracks progress by the
' stock recordset's position. Record-lock errors are retried after a pause; any other error skips
' the statement that failed.
Imports Microsoft.Office.Interop.Access

Partial Module pmsModServiceMenu

    ''' <summary>
    ''' Takes no arguments: the product comes from an input box. Within this method the only write
    ''' is to the quantity field of that product's stock rows. Answering No at either prompt, or
    ''' leaving the input empty, exits before anything is shown or written.
    ''' </summary>
    Public Sub StockLedgerProductCheckByProduct()
        ' Every runtime error jumps to err_handler at the end, which either retries the statement
        ' or resumes after it, so the method keeps going past failures instead of stopping.
        On Error GoTo err_handler
        Dim bbb As Double
        Dim c As Integer
        Dim rs37p As Dao.Recordset
        Dim rs13p As Dao.Recordset
        Dim items%
        Dim pbatchno As String = String.Empty
        Dim rs6 As Dao.Recordset
        Dim pcname As String = String.Empty

        ' DAO Seek needs a table-type recordset whose Index is set first. Mytable8 is searched by
        ' product1 right after the input, and Mytable3 and Mytable1300 are sought inside the batch
        ' loop, so these assignments must stay ahead of those calls.
        pms.Mytable8.Index = "product1"
        pms.Mytable3.Index = "party1"
        pms.Mytable.Index = "purchase1"
        pms.Mytable5.Index = "sale1"
        pms.Mytable18.Index = "credit1"
        pms.Mytable305.Index = "sale1"
        pms.Mytable32.Index = "msr1"
        pms.Mytable308.Index = "sale1"
        pms.Mytable1201.Index = "purchase1"
        pms.Mytable1101.Index = "sale1"
        pms.Mytable3103.Index = "sale1"
        pms.Mytable3107.Index = "sale1"
        pms.Mytable1300.Index = "credit1"
        pms.Mytable3101.Index = "sale1"
        pms.Mytable3105.Index = "sale1"
        pms.Mytable4101.Index = "credit1"
        pms.Mytable4103.Index = "sale1"
        pms.Mytable3109.Index = "sale1"
        pms.Mytable301.Index = "sale1"
        pms.Mytable303.Index = "purchase1"

        Dim Res As MsgBoxResult
        Dim pcodet As Integer
        Dim pmfgdate As Date
        Dim OP As Double
        Dim FQ As Double
        Dim PQ As Double
        Dim SQ As Double
        Dim SRQ As Double
        Dim RQ As Double
        Dim Oq As Double

        Dim rs As Dao.Recordset
        Dim rs1 As Dao.Recordset
        Dim rs3 As Dao.Recordset
        Dim rs12 As Dao.Recordset
        Dim rs14 As Dao.Recordset
        Dim rs5 As Dao.Recordset
        Dim rs8 As Dao.Recordset
        Dim rs11 As Dao.Recordset
        Dim rs16 As Dao.Recordset
        Dim rs18 As Dao.Recordset
        Dim rs19 As Dao.Recordset
        Dim rs20 As Dao.Recordset
        Dim rs21 As Dao.Recordset
        Dim rs23 As Dao.Recordset
        Dim rs27 As Dao.Recordset
        Dim rs30 As Dao.Recordset
        Dim rs34 As Dao.Recordset
        Dim rs35 As Dao.Recordset
        Dim rsToutRE As Dao.Recordset
        Dim rs31 As Dao.Recordset
        Dim rs32 As Dao.Recordset

        Dim Strh$()
        ' ReDim to 15 gives slots 0 to 15; the ledger column captions fill slots 1 to 15 and slot
        ' 0 stays Nothing.
        ReDim Strh(15)
        Dim tbno%
        Dim Ssql As String = String.Empty
        Dim Stxr As String = String.Empty
        Dim Stxpur As String = String.Empty
        Dim Stxr1 As String = String.Empty
        Dim Stxt As String = String.Empty
        Dim Stxf As String = String.Empty
        Dim Stxr3 As String = String.Empty
        Dim Mstr As String = String.Empty
        Dim Mstrpink As String = String.Empty
        Dim Str9 As String = String.Empty
        Dim Stxr6purTemp As String = String.Empty
        Dim Stxr8 As String = String.Empty
        Dim str11 As String = String.Empty
        Dim Str10 As String = String.Empty
        Dim Stxr13 As String = String.Empty
        Dim Stxr14 As String = String.Empty
        Dim sstxr15 As String = String.Empty
        Dim Sstxr4 As String = String.Empty
        Dim sstxr16 As String = String.Empty
        Dim StxrToutRE As String = String.Empty
        Dim Stxr17 As String = String.Empty
        Dim Stxr18 As String = String.Empty
        Dim StrPrIn As String = String.Empty
        Dim StrPrOut As String = String.Empty

        Strh(1) = "Date"
        Strh(2) = "No."
        Strh(3) = "Party Name"
        Strh(4) = "Batch"
        Strh(5) = "In Qty"
        Strh(6) = "Free"
        Strh(7) = "Repl."
        Strh(8) = "Total"
        Strh(9) = "Out Qty"
        Strh(10) = "Free"
        Strh(11) = "Repl."
        Strh(12) = "Total"
        Strh(13) = "Rate"
        Strh(14) = "Balance"
        Strh(15) = "Amount"

        ' DefaultButton2 makes No the default, so pressing Enter at this prompt or the later one
        ' cancels without touching any data.
        Res = MsgBox("Verify Stock ? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2)
        If Res = MsgBoxResult.No Then Exit Sub

        pcname = InputBox("Enter Product Code")
        ' Blank input, including a cancelled input box, ends the method here.
        If pcname.Trim = "" Then Exit Sub
        ' Val reads the leading number and CStr turns it back into text, which normalizes the
        ' code. ' 0042 ' becomes '42', '12abc' becomes '12', and text with no leading digits
        ' becomes '0', which is rejected just below. This normalized text is what gets
        ' concatenated into the stock query, so only a number reaches it.
        pcname = CStr(Val(pcname.Trim))
        If pcname = "0" Then
            MsgBox("Product Code Not Found")
            Exit Sub
        End If

        ' Seek on the product1 index positions Mytable8 on the product so that its pname can be
        ' shown in the next confirmation; NoMatch means no row has that code.
        pms.Mytable8.Seek("=", Val(pcname))
        If pms.Mytable8.NoMatch Then
            MsgBox("Product Code Not Found")
            Exit Sub
        End If

        Res = MsgBox("Stock Verification For Pno =  " & pcname & " (Product Name: " & pms.Mytable8.Fields("pname").Value & ")", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2)
        If Res = MsgBoxResult.No Then Exit Sub

        ' The progress form is shown before the long loop. Its bar runs from 0 to 100 to match the
        ' PercentPosition values fed into it, and DoEvents lets it repaint before the first query.
        Wait.MdiParent = pms.MDIForm1
        Wait.Command1.Text = "PROCESSING ! PLEASE WAIT .........."
        Wait.Show()
        Wait.ProgressBar1.Minimum = 0
        Wait.ProgressBar1.Maximum = 100
        Wait.Command1.Text = "PROCESSING ! PLEASE WAIT .........."
        Windows.Forms.Application.DoEvents()

        ' Called with the product code before stock is queried, so any rows it adds for this
        ' product are included in the set opened just below.
        mkm_AddMissedBatchWithoutMfg_Product(CLng(pcname))

        ' Each row of stock for this product is one batch, and each is recalculated independently.
        Ssql = "select stock.* from stock where pno1 = " & pcname.Trim
        rs6 = pms.Db.OpenRecordset(Ssql, Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' MoveFirst on an empty recordset raises an error, so it is guarded. With no stock rows
        ' EOF is already true and the loop body never runs. The same guard is repeated for every
        ' recordset below.
        If rs6.RecordCount > 0 Then rs6.MoveFirst()
        Do While rs6.EOF = False
            ' PercentPosition is the current row's position as a percentage of the set, so the bar
            ' advances once per batch; DoEvents keeps the form responsive.
            Wait.ProgressBar1.Value = CInt(rs6.PercentPosition)
            Windows.Forms.Application.DoEvents()

            If Not IsDBNull(rs6.Fields("pno1").Value) Then pcodet = rs6.Fields("pno1").Value Else pcodet = 0
            ' Single quotes are doubled because the batch number is spliced into quoted SQL
            ' literals below; a batch O'12 becomes O''12 and still matches. A Null batch becomes
            ' an empty string, so the queries then compare batchno with an empty literal and do
            ' not match detail rows whose batch is Null.
            If Not IsDBNull(rs6.Fields("batchno").Value) Then pbatchno = CStr(rs6.Fields("batchno").Value).Replace("'", "''") Else pbatchno = ""
            tbno = 0
            items = 1

            'OPENING BATCH QTY
            Stxr = "select prodstockopening.* from prodstockopening where (pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs = pms.Db.OpenRecordset(Stxr, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'ADDITION OF BATCH QTY
            'PURCHASE
            Stxpur = "select purchasedetail.* from purchasedetail where (sno in (select purchase.sno from purchase) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs1 = pms.Db.OpenRecordset(Stxpur, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'PURRETUN
            Stxr1 = "select creditdetail.* from creditdetail where ((creditno in (select credit.creditno from credit ) and pno1=" & pcodet & " and status='F' and batchno = '" & pbatchno & "'))"
            rs3 = pms.Db.OpenRecordset(Stxr1, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'TRANSFER IN
            Stxt = "select transferindetail.* from transferindetail where (sno in (select transferin.sno from transferin ) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs5 = pms.Db.OpenRecordset(Stxt, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'SURPLUS
            Stxf = "select surplusdetail.* from surplusdetail where (invno in (select surplus.invno from surplus ) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs8 = pms.Db.OpenRecordset(Stxf, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'HOLD
            Stxr3 = "select holddetail.* from holddetail where (invno in (select hold.invno from hold) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs11 = pms.Db.OpenRecordset(Stxr3, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'SALE
            Mstr = "select saledetail.* from saledetail where (invno in (select sale.invno from sale) and pno1=" & pcodet & " and batchno = '" & pbatchno & "') order by invno"
            rs12 = pms.Db.OpenRecordset(Mstr, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'SAMPLE
            Mstrpink = "select sampledetail.* from sampledetail where (invno in (select sample.invno from sample ) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs14 = pms.Db.OpenRecordset(Mstrpink, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'TRANSFER OUT
            Str9 = "select transferoutdetail.* from transferoutdetail where (invno in (select transferout.invno from transferout) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs16 = pms.Db.OpenRecordset(Str9, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'REPLACEMENT IN
            Stxr6purTemp = "select debitdetail.* from debitdetail where ((creditno in (select debit.creditno from debit ) and pno1=" & pcodet & " and status='F' and batchno = '" & pbatchno & "'))"
            rs18 = pms.Db.OpenRecordset(Stxr6purTemp, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'BREAKAGE
            Stxr8 = "select breakagedetail.* from breakagedetail where (invno in (select breakage.invno from breakage ) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs19 = pms.Db.OpenRecordset(Stxr8, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'SHORTAGE
            str11 = "select shortagedetail.* from shortagedetail where (invno in (select shortage.invno from shortage ) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs20 = pms.Db.OpenRecordset(str11, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'REPLACEMENT OUT
            Str10 = "select replaceindetail.* from replaceindetail where ((creditno in (select replacein.creditno from replacein ) and pno1=" & pcodet & " and status='F' and batchno = '" & pbatchno & "'))"
            rs21 = pms.Db.OpenRecordset(Str10, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'RELESABLE
            Stxr13 = "select replaceoutdetail.* from replaceoutdetail where (invno in (select replaceout.invno from replaceout) and pno1=" & pcodet & " and batchno = '" & pbatchno & "') order by invno"
            rs23 = pms.Db.OpenRecordset(Stxr13, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'Update OutRelease
            Stxr14 = "select releasedetail.* from releasedetail where (invno in (select release.invno from release ) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs27 = pms.Db.OpenRecordset(Stxr14, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'PACKING
            sstxr15 = "select packdetail.* from packdetail where (invno in (select pack.invno from pack ) and pno1=" & pcodet & " and batchno = '" & pbatchno & "') order by invno"
            rs30 = pms.Db.OpenRecordset(sstxr15, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'CHALLAN
            Sstxr4 = "select challandetail.* from challandetail where (sno in (select challan.sno from challan ) and pno1=" & pcodet & " and batchno = '" & pbatchno & "')"
            rs34 = pms.Db.OpenRecordset(Sstxr4, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'SALES RETURN
            sstxr16 = "select salesreturndetail.* from salesreturndetail where (creditno in (select sale.invno from sale) and pno1=" & pcodet & " and status='F' and batchno = '" & pbatchno & "') order by creditno"
            rs35 = pms.Db.OpenRecordset(sstxr16, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'TransferoutRE
            StxrToutRE = "select toutreturndetail.* from toutreturndetail where (creditno in (select transferout.invno from transferout ) and pno1=" & pcodet & " and status='F' and batchno = '" & pbatchno & "') order by creditno"
            rsToutRE = pms.Db.OpenRecordset(StxrToutRE, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'PURCHASE RETURN
            Stxr17 = "select purreturndetail.* from purreturndetail where (creditno in (select purchase.sno from purchase) and pno1=" & pcodet & " and status='F' and batchno='" & pbatchno & "') order by creditno"
            rs13p = pms.Db.OpenRecordset(Stxr17, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'TRANSFER RETURN
            Stxr18 = "select tinreturndetail.* from tinreturndetail where (creditno in (select transferin.sno from transferin where postinginreport=true) and pno1=" & pcodet & " and status='F' and batchno='" & pbatchno & "') order by creditno"
            rs37p = pms.Db.OpenRecordset(Stxr18, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'PROCESSINGIN DETAIL
            StrPrIn = "select processingindetail.* from processingindetail where (processingname in (select processing.processingname from processing ) and inpno1=" & pcodet & " and batchno = '" & pbatchno & "') order by processingname"
            rs31 = pms.Db.OpenRecordset(StrPrIn, Dao.RecordsetTypeEnum.dbOpenDynaset)

            'PROCESSINGOUT DETAIL
            StrPrOut = "select processingoutdetail.* from processingoutdetail where (processingname in (select processing.processingname from processing ) and outpno1=" & pcodet & " and batchno = '" & pbatchno & "') order by processingname"
            rs32 = pms.Db.OpenRecordset(StrPrOut, Dao.RecordsetTypeEnum.dbOpenDynaset)

            ' Positions each recordset on its first row before summing; rs13p and rs37p are
            ' positioned later, next to their own loops.
            If rs31.RecordCount > 0 Then rs31.MoveFirst()
            If rs32.RecordCount > 0 Then rs32.MoveFirst()
            If rs.RecordCount > 0 Then rs.MoveFirst()
            If rs1.RecordCount > 0 Then rs1.MoveFirst()
            If rs3.RecordCount > 0 Then rs3.MoveFirst()
            If rs12.RecordCount > 0 Then rs12.MoveFirst()
            If rs14.RecordCount > 0 Then rs14.MoveFirst()
            If rs5.RecordCount > 0 Then rs5.MoveFirst()
            If rs8.RecordCount > 0 Then rs8.MoveFirst()
            If rs11.RecordCount > 0 Then rs11.MoveFirst()
            If rs16.RecordCount > 0 Then rs16.MoveFirst()
            If rs18.RecordCount > 0 Then rs18.MoveFirst()
            If rs19.RecordCount > 0 Then rs19.MoveFirst()
            If rs20.RecordCount > 0 Then rs20.MoveFirst()
            If rs21.RecordCount > 0 Then rs21.MoveFirst()
            If rs23.RecordCount > 0 Then rs23.MoveFirst()
            If rs27.RecordCount > 0 Then rs27.MoveFirst()
            If rs30.RecordCount > 0 Then rs30.MoveFirst()
            If rs34.RecordCount > 0 Then rs34.MoveFirst()
            If rs35.RecordCount > 0 Then rs35.MoveFirst()
            If rsToutRE.RecordCount > 0 Then rsToutRE.MoveFirst()

            ' Oq is the running balance for this batch and starts from zero on every pass. OP, FQ,
            ' PQ, SQ, SRQ and RQ are declared outside the loop and are not reset here, so they
            ' keep accumulating across batches. Only Oq is written back.
            Oq = 0 : pmfgdate = pms.cdt1

            c = 0

            While rs31.EOF = False
                ' Rows where this product is the processing input reduce the balance, and SQ
                ' collects the same quantity as an outgoing total.
                Oq = Oq - rs31.Fields("inpno1qty").Value
                SQ = SQ + rs31.Fields("inpno1qty").Value
                rs31.MoveNext()
            End While

            While rs32.EOF = False
                ' Rows where this product is the processing output increase the balance.
                Oq = Oq + rs32.Fields("outpno1qty").Value
                OP = OP + rs32.Fields("outpno1qty").Value
                rs32.MoveNext()
            End While

            'SET OPENING BATCH
            While rs.EOF = False
                ' Opening stock adds both billed and free quantity; for example, 100 plus 10 free
                ' makes the balance 110 before any other movement.
                Oq = Oq + rs.Fields("quantity").Value + rs.Fields("quantityfree").Value
                OP = OP + rs.Fields("quantity").Value
                FQ = FQ + rs.Fields("quantityfree").Value
                rs.MoveNext()
            End While

            'PURCHASE ADDITION
            If rs1.RecordCount > 0 Then rs1.MoveFirst()
            While rs1.EOF = False
                ' Purchases add billed, free and replacement quantities, while OP, FQ and PQ keep
                ' each part separately.
                Oq = Oq + rs1.Fields("qtybilled").Value + rs1.Fields("qtyfree").Value + rs1.Fields("qtyrepl").Value
                OP = OP + rs1.Fields("qtybilled").Value
                FQ = FQ + rs1.Fields("qtyfree").Value
                PQ = PQ + rs1.Fields("qtyrepl").Value
                rs1.MoveNext()
            End While

            'PURRETURN
            If rs3.RecordCount > 0 Then rs3.MoveFirst()
            While rs3.EOF = False
                ' Rows from the status-F creditdetail query add quantity plus free quantity.
                Oq = Oq + rs3.Fields("quantity").Value + rs3.Fields("quantityfree").Value
                OP = OP + rs3.Fields("quantity").Value
                FQ = FQ + rs3.Fields("quantityfree").Value
                rs3.MoveNext()
            End While

            'TRANSFER IN
            If rs5.RecordCount > 0 Then rs5.MoveFirst()
            While rs5.EOF = False
                ' bbb holds the row's total; for example, 20 billed + 2 free + 1 replacement adds
                ' 23.
                bbb = rs5.Fields("qtybilled").Value + rs5.Fields("qtyfree").Value + rs5.Fields("qtyrepl").Value
                Oq = Oq + bbb
                OP = OP + rs5.Fields("qtybilled").Value
                FQ = FQ + rs5.Fields("qtyfree").Value
                PQ = PQ + rs5.Fields("qtyrepl").Value
                rs5.MoveNext()
            End While

            'SURPLUS
            If rs8.RecordCount > 0 Then rs8.MoveFirst()
            While rs8.EOF = False
                OP = OP + rs8.Fields("quantity").Value
                FQ = FQ + rs8.Fields("freequantity").Value
                Oq = Oq + rs8.Fields("quantity").Value + rs8.Fields("freequantity").Value
                rs8.MoveNext()
            End While

            'REPLACEMENT
            If rs21.RecordCount > 0 Then rs21.MoveFirst()
            While rs21.EOF = False
                pms.Mytable3.Seek("=", pms.Mytable4101.Fields("pcode").Value)
                OP = OP + rs21.Fields("quantity").Value
                FQ = FQ + rs21.Fields("quantityfree").Value
                ' Replace-in rows add quantity plus free quantity.
                Oq = Oq + rs21.Fields("quantity").Value + rs21.Fields("quantityfree").Value
                rs21.MoveNext()
            End While

            'RELEASE
            If rs27.RecordCount > 0 Then rs27.MoveFirst()
            While rs27.EOF = False
                OP = OP + rs27.Fields("quantity").Value
                FQ = FQ + rs27.Fields("freequantity").Value
                ' Release rows add quantity plus free quantity.
                Oq = Oq + rs27.Fields("quantity").Value + rs27.Fields("freequantity").Value
                rs27.MoveNext()
            End While

            'CHALLAN/DCM
            If rs34.RecordCount > 0 Then rs34.MoveFirst()

            While rs34.EOF = False
                ' A positive convqty reduces what the challan contributes. Only billed + free +
                ' replacement minus convqty is added, so 10 + 2 + 1 with convqty 5 adds 8. Each
                ' split line takes convqty, less the other two parts, off its own part.
                If rs34.Fields("convqty").Value > 0 Then
                    OP = OP + rs34.Fields("qtybilled").Value - (rs34.Fields("convqty").Value - rs34.Fields("qtyfree").Value - rs34.Fields("qtyrepl").Value)
                    FQ = FQ + rs34.Fields("qtyfree").Value - (rs34.Fields("convqty").Value - rs34.Fields("qtybilled").Value - rs34.Fields("qtyrepl").Value)
                    PQ = PQ + rs34.Fields("qtyrepl").Value - (rs34.Fields("convqty").Value - rs34.Fields("qtybilled").Value - rs34.Fields("qtyfree").Value)
                    Oq = Oq + (rs34.Fields("qtybilled").Value + rs34.Fields("qtyfree").Value + rs34.Fields("qtyrepl").Value - rs34.Fields("convqty").Value)
                Else
                    ' With no conversion, all three quantities are added in full.
                    Oq = Oq + rs34.Fields("qtybilled").Value + rs34.Fields("qtyfree").Value + rs34.Fields("qtyrepl").Value
                    OP = OP + rs34.Fields("qtybilled").Value
                    FQ = FQ + rs34.Fields("qtyfree").Value
                    PQ = PQ + rs34.Fields("qtyrepl").Value
                End If
                rs34.MoveNext()
            End While

            'SalesReturn
            If rs35.RecordCount > 0 Then rs35.MoveFirst()
            While rs35.EOF = False
                OP = OP + rs35.Fields("quantity").Value
                FQ = FQ + rs35.Fields("quantityfree").Value
                ' Sales return rows add quantity plus free quantity.
                Oq = Oq + rs35.Fields("quantity").Value + rs35.Fields("quantityfree").Value
                rs35.MoveNext()
            End While

            'TransferoutRE
            If rsToutRE.RecordCount > 0 Then rsToutRE.MoveFirst()
            While rsToutRE.EOF = False
                OP = OP + rsToutRE.Fields("quantity").Value
                FQ = FQ + rsToutRE.Fields("quantityfree").Value
                ' Transfer-out return rows add quantity plus free quantity.
                Oq = Oq + rsToutRE.Fields("quantity").Value + rsToutRE.Fields("quantityfree").Value
                rsToutRE.MoveNext()
            End While

            'SUBSTRACT BATCH QTY
            'RELEASABLE
            If rs23.RecordCount > 0 Then rs23.MoveFirst()
            ' Outward movements start here. Each row below reduces Oq by its quantity, its free
            ' quantity and, where the table has one, its replacement quantity.
            While rs23.EOF = False
                SQ = SQ + rs23.Fields("quantity").Value
                SRQ = SRQ + rs23.Fields("freequantity").Value
                Oq = Oq - rs23.Fields("quantity").Value - rs23.Fields("freequantity").Value
                rs23.MoveNext()
            End While

            'SALE
            If rs12.RecordCount > 0 Then rs12.MoveFirst()
            While rs12.EOF = False
                SQ = SQ + rs12.Fields("quantity").Value
                SRQ = SRQ + rs12.Fields("freequantity").Value
                RQ = RQ + rs12.Fields("repqty").Value
                ' Sales subtract quantity, free and replacement quantities; 12 + 1 + 0 reduces the
                ' balance by 13.
                Oq = Oq - rs12.Fields("quantity").Value - rs12.Fields("freequantity").Value - rs12.Fields("repqty").Value
                rs12.MoveNext()
            End While

            'SAMPLE
            If rs14.RecordCount > 0 Then rs14.MoveFirst()
            While rs14.EOF = False
                SQ = SQ + rs14.Fields("quantity").Value
                SRQ = SRQ + rs14.Fields("freequantity").Value
                RQ = RQ + rs14.Fields("repqty").Value
                ' Sample rows are treated exactly like sales.
                Oq = Oq - rs14.Fields("quantity").Value - rs14.Fields("freequantity").Value - rs14.Fields("repqty").Value
                rs14.MoveNext()
            End While

            'TRANSFEROUT
            If rs16.RecordCount > 0 Then rs16.MoveFirst()
            While rs16.EOF = False
                SQ = SQ + rs16.Fields("quantity").Value
                SRQ = SRQ + rs16.Fields("freequantity").Value
                RQ = RQ + rs16.Fields("repqty").Value
                ' Transfer-out rows also subtract all three quantities.
                Oq = Oq - rs16.Fields("quantity").Value - rs16.Fields("freequantity").Value - rs16.Fields("repqty").Value
                rs16.MoveNext()
            End While

            'REPLACEMENT RETURN
            If rs18.RecordCount > 0 Then rs18.MoveFirst()
            While rs18.EOF = False
                pms.Mytable1300.Seek("=", rs18.Fields("creditno").Value)

                If Int(rs18.Fields("quantityfree").Value) <> rs18.Fields("quantityfree").Value Then
                Else
                End If

                ' Rows from the status-F debitdetail query reduce the balance by quantity plus
                ' free quantity.
                Oq = Oq - rs18.Fields("quantity").Value - rs18.Fields("quantityfree").Value
                SQ = SQ + rs18.Fields("quantity").Value
                SRQ = SRQ + rs18.Fields("quantityfree").Value
                rs18.MoveNext()
            End While

            'BREAKAGE
            If rs19.RecordCount > 0 Then rs19.MoveFirst()
            While rs19.EOF = False
                SQ = SQ + rs19.Fields("quantity").Value
                SRQ = SRQ + rs19.Fields("freequantity").Value
                ' Breakage rows remove quantity plus free quantity.
                Oq = Oq - rs19.Fields("quantity").Value - rs19.Fields("freequantity").Value
                rs19.MoveNext()
            End While

            'SHORTAGE
            If rs20.RecordCount > 0 Then rs20.MoveFirst()
            While rs20.EOF = False
                SQ = SQ + rs20.Fields("quantity").Value
                SRQ = SRQ + rs20.Fields("freequantity").Value
                ' Shortage rows remove quantity plus free quantity.
                Oq = Oq - rs20.Fields("quantity").Value - rs20.Fields("freequantity").Value
                rs20.MoveNext()
            End While

            'HOLD
            If rs11.RecordCount > 0 Then rs11.MoveFirst()
            While rs11.EOF = False
                SQ = SQ + rs11.Fields("quantity").Value
                SRQ = SRQ + rs11.Fields("freequantity").Value
                ' Hold rows remove quantity plus free quantity.
                Oq = Oq - rs11.Fields("quantity").Value - rs11.Fields("freequantity").Value
                rs11.MoveNext()
            End While

            'PACKING OUT
            If rs30.RecordCount > 0 Then rs30.MoveFirst()
            While rs30.EOF = False
                ' Val turns convqty into a number, so a zero or negative value takes the plain
                ' branch. With a positive value the net of quantity + free + replacement minus
                ' convqty is removed, and that net is counted only in SQ. For example, 10 + 2 + 0
                ' with convqty 4 removes 8.
                Dim cif As Double = Val(rs30.Fields("convqty").Value)
                If cif > 0 Then
                    SQ = SQ + rs30.Fields("quantity").Value + rs30.Fields("freequantity").Value + rs30.Fields("repqty").Value - rs30.Fields("convqty").Value
                    Oq = Oq - (rs30.Fields("quantity").Value + rs30.Fields("freequantity").Value + rs30.Fields("repqty").Value - rs30.Fields("convqty").Value)
                Else
                    SQ = SQ + rs30.Fields("quantity").Value
                    SRQ = SRQ + rs30.Fields("freequantity").Value
                    RQ = RQ + rs30.Fields("repqty").Value
                    Oq = Oq - rs30.Fields("quantity").Value - rs30.Fields("freequantity").Value - rs30.Fields("repqty").Value
                End If
                rs30.MoveNext()
            End While

            'PURCHASE RETURN
            If rs13p.RecordCount > 0 Then rs13p.MoveFirst()
            While rs13p.EOF = False
                SQ = SQ + rs13p.Fields("quantity").Value
                SRQ = SRQ + rs13p.Fields("quantityfree").Value
                ' Purchase return rows remove quantity plus free quantity.
                Oq = Oq - (rs13p.Fields("quantity").Value + rs13p.Fields("quantityfree").Value)
                rs13p.MoveNext()
            End While

            'TRANSFER RETURN
            If rs37p.RecordCount > 0 Then rs37p.MoveFirst()
            While rs37p.EOF = False
                SQ = SQ + rs37p.Fields("quantity").Value
                SRQ = SRQ + rs37p.Fields("quantityfree").Value
                ' Transfer return rows remove quantity plus free quantity.
                Oq = Oq - (rs37p.Fields("quantity").Value + rs37p.Fields("quantityfree").Value)
                rs37p.MoveNext()
            End While

            ' Rounding to two decimals removes floating-point residue left by summing fractional
            ' quantities; for example, 0.1 + 0.2 gives 0.30000000000000004, which is stored as
            ' 0.3.
            Oq = Math.Round(Oq, 2)

            ' The balance is shown for each batch, and the box must be closed before the value is
            ' written, so a product with many batches needs one click per batch.
            MsgBox(Oq, MsgBoxStyle.Information, "Balance")
            ' Edit and Update overwrite the stored quantity of the current stock row with the
            ' recomputed balance; the previous value is not kept anywhere.
            rs6.Edit()
            rs6.Fields("quantity").Value = Oq : rs6.Update()
            ' Advances to the next batch. The detail recordset variables are reassigned on the
            ' next pass.
            rs6.MoveNext()
        Loop
        Unload(Wait)
        ' Shown only after every stock row has been processed.
        MsgBox("Stock Verification Completed")

        ' Reached only after the loop ends; every local is reset before the normal exit.
        bbb = 0 : c = 0 : rs37p = Nothing : rs13p = Nothing : items = 0 : pbatchno = Nothing : rs6 = Nothing : pcname = Nothing
        Res = Nothing : pcodet = 0 : pmfgdate = Nothing : OP = 0 : FQ = 0 : PQ = 0 : SQ = 0 : SRQ = 0 : RQ = 0 : Oq = 0
        rs = Nothing : rs1 = Nothing : rs3 = Nothing : rs12 = Nothing : rs14 = Nothing : rs5 = Nothing : rs8 = Nothing : rs11 = Nothing : rs16 = Nothing : rs18 = Nothing
        rs19 = Nothing : rs20 = Nothing : rs21 = Nothing : rs23 = Nothing : rs27 = Nothing : rs30 = Nothing : rs34 = Nothing : rs35 = Nothing : rsToutRE = Nothing : rs31 = Nothing : rs32 = Nothing
        Strh = Nothing : tbno = 0 : Ssql = Nothing : Stxr = Nothing : Stxpur = Nothing : Stxr1 = Nothing : Stxt = Nothing : Stxf = Nothing : Stxr3 = Nothing : Mstr = Nothing : Mstrpink = Nothing
        Str9 = Nothing : Stxr6purTemp = Nothing : Stxr8 = Nothing : str11 = Nothing : Str10 = Nothing : Stxr13 = Nothing : Stxr14 = Nothing : sstxr15 = Nothing : Sstxr4 = Nothing : sstxr16 = Nothing
        StxrToutRE = Nothing : Stxr17 = Nothing : Stxr18 = Nothing : StrPrIn = Nothing : StrPrOut = Nothing
        ' Exit Sub keeps normal completion from falling through into err_handler.
        Exit Sub
err_handler:
        ' For lock and update-conflict errors the method waits two seconds, and Resume then
        ' re-runs the same statement. This repeats until the statement succeeds or fails with
        ' another error, and the form is not repainted during the sleep.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            Threading.Thread.Sleep(2000)
            Resume
        End If
        ' Any other error continues with the statement after the one that failed, so a failing
        ' addition or query is skipped and does not change the balance.
        Resume Next
    End Sub

End Module
