' Recomputes the closing quantity of every stock row, one product and batch at a time, from the
' movement tables, then exports the recomputed stock list. StockLedgerProductCheckPMSW walks the
' stock table on the shared connection G_Con. It adds every inward document (opening, purchase,
' credit, transfer in, surplus, replace in, release, challan, sales and transfer-out returns,
' processing output) and subtracts every outward one (sale, sample, transfer out, debit, breakage,
' shortage, hold, pack, replace out, purchase and transfer-in returns, processing input). It
' writes each result back to its stock row and shows progress on pmsClosingPage3. Finally it saves
' stock joined to product names as an XML file in WArea and keeps the same table in dtStockverify.
Imports System.Data.SqlClient
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports ADODB
Imports System.Data.OleDb
Imports pmsCommonNet4v2.PmsCommonNet4
Imports PmsGuidSourceNet4v2.PmsGuidSourceNet4
Imports System.Xml
Imports Microsoft.Office.Interop
Imports System.ComponentModel
Imports ICSharpCode.SharpZipLib.Zip
Imports PMSWNET.clsDownloader
Imports PmsRmAppNet4V2.PmsRmAppNet4
Imports PmsGstValidationDll.Validation
Imports PmsUserRightsNet4v2.UserRightsStr


Partial Module common
    ''' <summary>
    ''' Depends on module-level state: G_Con and ADOStrcnn for the connection, the Mytable table
    ''' objects, the progress controls on pmsClosingPage3, and WArea and Newmdb for the export path.
    ''' It returns nothing; its results are the updated stock rows, the XML file and dtStockverify.
    ''' </summary>
    Public Sub StockLedgerProductCheckPMSW()
        ' With Resume Next active, a statement that raises an error is skipped and execution
        ' carries on with the following statement, with no message shown.
        On Error Resume Next
        ' State 0 means the connection is closed, so it is opened only then; opening a connection
        ' that is already open would raise an error.
        If G_Con.State = 0 Then
            G_Con.Open(ADOStrcnn)
        End If
        Dim SP As Double
        Dim j As Integer
        Dim rs08, rs07 As New ADODB.Recordset
        Dim SNo As Integer
        Dim Temp_batchno As String = String.Empty
        Dim fnct As MsgBoxResult
        Dim Temp_str As String = String.Empty
        ' A Seek on these table objects uses the index set here, so the indexes must be in place
        ' before the ledger loops seek Mytable3 and Mytable1300.
        Mytable8.Index = "product1"
        Mytable3.Index = "party1"
        Mytable.Index = "purchase1"
        Mytable5.Index = "sale1"
        Mytable18.Index = "credit1"
        Mytable305.Index = "sale1"
        Mytable32.Index = "msr1"
        Mytable1201.Index = "purchase1"
        Mytable1101.Index = "sale1"
        Mytable3103.Index = "sale1"
        Mytable3107.Index = "sale1"
        Mytable1300.Index = "credit1"
        Mytable3101.Index = "sale1"
        Mytable3105.Index = "sale1"
        Mytable4101.Index = "credit1"
        Mytable4103.Index = "sale1"
        Mytable3109.Index = "sale1"
        Mytable301.Index = "sale1"
        Mytable303.Index = "purchase1"
        Dim TempPno As Integer
        Dim TempPurBilledQty As Double = 0
        Dim TempPurFreeQty As Double = 0
        Dim TempPurReplQty As Double = 0
        Dim TempSaleBilledQty As Double = 0
        Dim TempSaleFreeQty As Double = 0
        Dim TempSaleReplQty As Double = 0
        Dim tmpClose As Double = 0
        Dim rs01, rs02, rs03, rs04, rs20, rs05, rs09, rs24, rs25, rs06, rs10, rs11, rs12, rs21, rs13, rs14, rs15, rs16, rs17, rs18, rs19, rsStock, rs30, rs32 As New ADODB.Recordset
        ' Holds captions for a fifteen-column ledger layout, filled from index 1 so element 0
        ' stays empty.
        Dim strarray() As String = New String(15) {}
        strarray(1) = "Date"
        strarray(2) = "No."
        strarray(3) = "Party Name"
        strarray(4) = "Batch"
        strarray(5) = "In Qty"
        strarray(6) = "Free"
        strarray(7) = "Repl."
        strarray(8) = "Total"
        strarray(9) = "Out Qty"
        strarray(10) = "Free"
        strarray(11) = "Repl."
        strarray(12) = "Total"
        strarray(13) = "Rate"
        strarray(14) = "Balance"
        strarray(15) = "Amount"
        Application.DoEvents()
        '''''''''''''''for Missing Batches In Stock '''''''''''''''''''
        Sk_AddMissedBatchWithoutMfg_151009()
        Temp_str = "select stock.* from stock "

        ' A static cursor with pessimistic locking lets each stock row be edited in place and
        ' saved with Update inside the loop.
        rsStock.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        If rsStock.RecordCount > 0 Then
            ' Moving to the last row makes sure the static cursor has read every row, so
            ' RecordCount is complete before it is used as the progress bar maximum.
            rsStock.MoveLast()
        End If
        Dim clsRecCnt4 As Integer = rsStock.RecordCount
        Dim ClosingRate As Double
        Dim Forms_statusCNT As Long = 0
        pmsClosingPage3.pbar.Minimum = 0
        pmsClosingPage3.pbar.Maximum = clsRecCnt4

        ' With no stock rows the method ends here, so no XML file is written and dtStockverify
        ' keeps its previous contents.
        If rsStock.RecordCount > 0 Then rsStock.MoveFirst() Else Exit Sub
        Do While rsStock.EOF = False
            ' The billed and free counters restart for each stock row because they produce that
            ' row's newmrp and newsalerate balances.
            TempPurBilledQty = 0
            TempSaleBilledQty = 0
            TempPurFreeQty = 0
            TempSaleFreeQty = 0
            Forms_statusCNT += 1
            pmsClosingPage3.pbar.Value = Forms_statusCNT
            pmsClosingPage3.pbar.Update()
            Dim Forms_statusCNT_PER As Integer = 0
            ' Integer percentage of rows handled so far; for example, row 37 of 200 gives 3700 /
            ' 200 = 18.5, which CInt rounds to the even value 18.
            Forms_statusCNT_PER = CInt((Forms_statusCNT * 100) / (clsRecCnt4))
            pmsClosingPage3.lblProg.Text = "Stock Verification is being Processing..." & Forms_statusCNT.ToString & "/" & clsRecCnt4 & " [" & Forms_statusCNT_PER.ToString & "%]"
            pmsClosingPage3.lblProg.Update()
            ' Every movement query below is keyed on this product number and batch pair, so each
            ' stock row is reconciled on its own.
            TempPno = rsStock.Fields("pno1").Value
            ' Single quotes are doubled so the batch can sit inside the SQL string literals below.
            ' A null batch becomes an empty string, which matches only detail rows whose batch is
            ' stored as an empty string.
            If Not IsDBNull(rsStock.Fields("batchno").Value) Then Temp_batchno = CStr(rsStock.Fields("batchno").Value).Replace("'", "''") Else Temp_batchno = ""
            ClosingRate = 0
            SNo = 1
            ' New recordsets for each stock row, so no cursor position or data from the previous
            ' row carries over into the sums.
            rs01 = New ADODB.Recordset
            rs02 = New ADODB.Recordset
            rs03 = New ADODB.Recordset
            rs04 = New ADODB.Recordset
            rs20 = New ADODB.Recordset
            rs05 = New ADODB.Recordset
            rs09 = New ADODB.Recordset
            rs24 = New ADODB.Recordset
            rs25 = New ADODB.Recordset
            rs06 = New ADODB.Recordset
            rs10 = New ADODB.Recordset
            rs11 = New ADODB.Recordset
            rs12 = New ADODB.Recordset
            rs21 = New ADODB.Recordset
            rs13 = New ADODB.Recordset
            rs14 = New ADODB.Recordset
            rs15 = New ADODB.Recordset
            rs16 = New ADODB.Recordset
            rs17 = New ADODB.Recordset
            rs18 = New ADODB.Recordset
            rs19 = New ADODB.Recordset
            rs07 = New ADODB.Recordset
            rs08 = New ADODB.Recordset
            rs30 = New ADODB.Recordset
            rs32 = New ADODB.Recordset

            Temp_str = ""
            ' Opening stock for this product and batch; it is the only query here that is not
            ' limited by a header-table subselect.
            Temp_str = "select prodstockopening.* from prodstockopening where (pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs01.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            ' The subselect keeps only detail lines whose header document still exists, so lines
            ' left without a header do not count; the other detail queries follow the same pattern
            ' against their own header tables.
            Temp_str = "select purchasedetail.* from purchasedetail where (sno in (select purchase.sno from purchase) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs02.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            ' Only credit lines with status 'F' count as stock inward; the debit, replace-in and
            ' return queries apply the same status filter.
            Temp_str = "select creditdetail.* from creditdetail where ((creditno in (select credit.creditno from credit ) and pno1=" & TempPno.ToString.Trim & " and status='F' and batchno = '" & Temp_batchno & "'))"
            rs03.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select transferindetail.* from transferindetail where (sno in (select transferin.sno from transferin ) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs09.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select surplusdetail.* from surplusdetail where (invno in (select surplus.invno from surplus ) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs24.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select holddetail.* from holddetail where (invno in (select hold.invno from hold) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs25.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select saledetail.* from saledetail where (invno in (select sale.invno from sale) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "') order by invno"
            rs04.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select sampledetail.* from sampledetail where (invno in (select sample.invno from sample ) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs05.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select transferoutdetail.* from transferoutdetail where (invno in (select transferout.invno from transferout) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs06.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select debitdetail.* from debitdetail where ((creditno in (select debit.creditno from debit ) and pno1=" & TempPno.ToString.Trim & " and status='F' and batchno = '" & Temp_batchno & "'))"

            rs10.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select breakagedetail.* from breakagedetail where (invno in (select breakage.invno from breakage ) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs11.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select shortagedetail.* from shortagedetail where (invno in (select shortage.invno from shortage ) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs12.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "Select replaceindetail.* from replaceindetail where ((creditno In (Select replacein.creditno from replacein ) And pno1=" & TempPno.ToString.Trim & " And status='F' and batchno = '" & Temp_batchno & "'))"
            rs13.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select replaceoutdetail.* from replaceoutdetail where (invno in (select replaceout.invno from replaceout) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "') order by invno"
            rs14.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select releasedetail.* from releasedetail where (invno in (select release.invno from release ) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs15.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select packdetail.* from packdetail where (invno in (select pack.invno from pack ) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "') order by invno"
            rs16.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select challandetail.* from challandetail where (sno in (select challan.sno from challan ) and pno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "')"
            rs17.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            ' Sales-return lines are matched through creditno against sale invoice numbers, so a
            ' return counts only while its sale exists.
            Temp_str = "select salesreturndetail.* from salesreturndetail where (creditno in (select sale.invno from sale) and pno1=" & TempPno.ToString.Trim & " and status='F' and batchno = '" & Temp_batchno & "') order by creditno"
            rs18.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            Temp_str = "select toutreturndetail.* from toutreturndetail where (creditno in (select transferout.invno from transferout ) and pno1=" & TempPno.ToString.Trim & " and status='F' and batchno = '" & Temp_batchno & "') order by creditno"
            rs19.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            Temp_str = ""
            Temp_str = "select purreturndetail.* from purreturndetail where (creditno in (select purchase.sno from purchase) and pno1=" & TempPno.ToString.Trim & " and status='F' and batchno='" & Temp_batchno & "') order by creditno"
            rs07.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            ' Transfer-in returns count only when their transfer-in header has postinginreport set
            ' to true.
            Temp_str = "select tinreturndetail.* from tinreturndetail where (creditno in (select transferin.sno from transferin where postinginreport=true) and pno1=" & TempPno.ToString.Trim & " and status='F' and batchno='" & Temp_batchno & "') order by creditno"
            rs08.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)

            Temp_str = ""
            ' Processing input lines match this product through inpno1 and are later subtracted as
            ' consumed stock; processing output lines match through outpno1 and are added.
            Temp_str = "select processingindetail.* from processingindetail where (processingname in (select processing.processingname from processing ) and inpno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "') order by processingname"
            rs30.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)


            Temp_str = ""
            Temp_str = "select processingoutdetail.* from processingoutdetail where (processingname in (select processing.processingname from processing ) and outpno1=" & TempPno.ToString.Trim & " and batchno = '" & Temp_batchno & "') order by processingname"
            rs32.Open(Temp_str, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
            ' Each non-empty recordset is positioned on its first row before the summing loops; an
            ' empty one is already at EOF, so its loop does not run.
            If rs30.RecordCount > 0 Then rs30.MoveFirst()
            If rs32.RecordCount > 0 Then rs32.MoveFirst()
            If rs01.RecordCount > 0 Then rs01.MoveFirst()
            If rs02.RecordCount > 0 Then rs02.MoveFirst()
            If rs03.RecordCount > 0 Then rs03.MoveFirst()
            If rs04.RecordCount > 0 Then rs04.MoveFirst()
            If rs05.RecordCount > 0 Then rs05.MoveFirst()
            If rs09.RecordCount > 0 Then rs09.MoveFirst()
            If rs24.RecordCount > 0 Then rs24.MoveFirst()
            If rs25.RecordCount > 0 Then rs25.MoveFirst()
            If rs06.RecordCount > 0 Then rs06.MoveFirst()
            If rs10.RecordCount > 0 Then rs10.MoveFirst()
            If rs11.RecordCount > 0 Then rs11.MoveFirst()
            If rs12.RecordCount > 0 Then rs12.MoveFirst()
            If rs13.RecordCount > 0 Then rs13.MoveFirst()
            If rs14.RecordCount > 0 Then rs14.MoveFirst()
            If rs15.RecordCount > 0 Then rs15.MoveFirst()
            If rs16.RecordCount > 0 Then rs16.MoveFirst()
            If rs17.RecordCount > 0 Then rs17.MoveFirst()
            If rs18.RecordCount > 0 Then rs18.MoveFirst()
            If rs19.RecordCount > 0 Then rs19.MoveFirst()


            ' The running closing quantity for this stock row starts at zero and collects every
            ' inward and outward movement below.
            tmpClose = 0 : j = 0
            Do While rs30.EOF = False
                ' Before each step the running total is rounded to two decimals through Format;
                ' for example, 12.3456 becomes "12.35" and then 12.35 before the next quantity is
                ' applied.
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs30.Fields("inpno1qty").Value
                TempSaleBilledQty = TempSaleBilledQty + rs30.Fields("inpno1qty").Value
                rs30.MoveNext()
            Loop
            Do While rs32.EOF = False
                tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs32.Fields("outpno1qty").Value
                TempPurBilledQty = TempPurBilledQty + rs32.Fields("outpno1qty").Value
                rs32.MoveNext()
            Loop
            ' Inward movements start here. Each one adds its quantities to tmpClose and to the
            ' matching billed, free or replacement counter.
            Do While rs01.EOF = False
                tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs01.Fields("quantity").Value + rs01.Fields("quantityfree").Value
                TempPurBilledQty = TempPurBilledQty + rs01.Fields("quantity").Value
                TempPurFreeQty = TempPurFreeQty + rs01.Fields("quantityfree").Value
                rs01.MoveNext()
            Loop
            If rs02.RecordCount > 0 Then rs02.MoveFirst()
            Do While rs02.EOF = False
                tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs02.Fields("qtybilled").Value + rs02.Fields("qtyfree").Value + rs02.Fields("qtyrepl").Value
                TempPurBilledQty = TempPurBilledQty + rs02.Fields("qtybilled").Value
                TempPurFreeQty = TempPurFreeQty + rs02.Fields("qtyfree").Value
                TempPurReplQty = TempPurReplQty + rs02.Fields("qtyrepl").Value
                rs02.MoveNext()
            Loop
            If rs03.RecordCount > 0 Then rs03.MoveFirst()
            Do While rs03.EOF = False
                tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs03.Fields("quantity").Value + rs03.Fields("quantityfree").Value
                TempPurBilledQty = TempPurBilledQty + rs03.Fields("quantity").Value
                TempPurFreeQty = TempPurFreeQty + rs03.Fields("quantityfree").Value
                rs03.MoveNext()
            Loop
            If rs09.RecordCount > 0 Then rs09.MoveFirst()
            Do While rs09.EOF = False
                SP = rs09.Fields("qtybilled").Value + rs09.Fields("qtyfree").Value + rs09.Fields("qtyrepl").Value
                ' Format returns a string here with no CDbl; adding a number to it converts the
                ' string to Double, so the step gives the same rounded sum as the other loops.
                tmpClose = Format(tmpClose, "######0.00") + SP
                TempPurBilledQty = TempPurBilledQty + rs09.Fields("qtybilled").Value
                TempPurFreeQty = TempPurFreeQty + rs09.Fields("qtyfree").Value
                TempPurReplQty = TempPurReplQty + rs09.Fields("qtyrepl").Value
                rs09.MoveNext()
            Loop
            If rs24.RecordCount > 0 Then rs24.MoveFirst()
            Do While rs24.EOF = False
                TempPurBilledQty = TempPurBilledQty + rs24.Fields("quantity").Value
                TempPurFreeQty = TempPurFreeQty + rs24.Fields("freequantity").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs24.Fields("quantity").Value + rs24.Fields("freequantity").Value
                rs24.MoveNext()
            Loop


            If rs13.RecordCount > 0 Then rs13.MoveFirst()
            Do While rs13.EOF = False
                Mytable3.Seek("=", Mytable4101.Fields("pcode").Value)
                TempPurBilledQty = TempPurBilledQty + rs13.Fields("quantity").Value
                TempPurFreeQty = TempPurFreeQty + rs13.Fields("quantityfree").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs13.Fields("quantity").Value + rs13.Fields("quantityfree").Value
                rs13.MoveNext()
            Loop
            If rs15.RecordCount > 0 Then rs15.MoveFirst()
            Do While rs15.EOF = False
                TempPurBilledQty = TempPurBilledQty + rs15.Fields("quantity").Value
                TempPurFreeQty = TempPurFreeQty + rs15.Fields("freequantity").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs15.Fields("quantity").Value + rs15.Fields("freequantity").Value
                rs15.MoveNext()
            Loop
            If rs17.RecordCount > 0 Then rs17.MoveFirst()
            Do While rs17.EOF = False
                ' When part of a challan line has been converted (convqty above zero), only billed
                ' + free + repl − convqty is added. For billed 10, free 2, repl 0 and convqty 4,
                ' tmpClose gains 8, and because each counter formula reduces to the same
                ' expression, the billed, free and replacement counters each gain 8 as well.
                If rs17.Fields("convqty").Value > 0 Then
                    TempPurBilledQty = TempPurBilledQty + rs17.Fields("qtybilled").Value - (rs17.Fields("convqty").Value - rs17.Fields("qtyfree").Value - rs17.Fields("qtyrepl").Value)
                    TempPurFreeQty = TempPurFreeQty + rs17.Fields("qtyfree").Value - (rs17.Fields("convqty").Value - rs17.Fields("qtybilled").Value - rs17.Fields("qtyrepl").Value)
                    TempPurReplQty = TempPurReplQty + rs17.Fields("qtyrepl").Value - (rs17.Fields("convqty").Value - rs17.Fields("qtybilled").Value - rs17.Fields("qtyfree").Value)
                    tmpClose = CDbl(Format(tmpClose, "######0.00")) + (rs17.Fields("qtybilled").Value + rs17.Fields("qtyfree").Value + rs17.Fields("qtyrepl").Value - rs17.Fields("convqty").Value)
                Else
                    tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs17.Fields("qtybilled").Value + rs17.Fields("qtyfree").Value + rs17.Fields("qtyrepl").Value
                    TempPurBilledQty = TempPurBilledQty + rs17.Fields("qtybilled").Value
                    TempPurFreeQty = TempPurFreeQty + rs17.Fields("qtyfree").Value
                    TempPurReplQty = TempPurReplQty + rs17.Fields("qtyrepl").Value
                End If
                rs17.MoveNext()
            Loop
            If rs18.RecordCount > 0 Then rs18.MoveFirst()
            Do While rs18.EOF = False
                TempPurBilledQty = TempPurBilledQty + rs18.Fields("quantity").Value
                TempPurFreeQty = TempPurFreeQty + rs18.Fields("quantityfree").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs18.Fields("quantity").Value + rs18.Fields("quantityfree").Value
                rs18.MoveNext()
            Loop
            If rs19.RecordCount > 0 Then rs19.MoveFirst()
            Do While rs19.EOF = False
                TempPurBilledQty = TempPurBilledQty + rs19.Fields("quantity").Value
                TempPurFreeQty = TempPurFreeQty + rs19.Fields("quantityfree").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) + rs19.Fields("quantity").Value + rs19.Fields("quantityfree").Value
                rs19.MoveNext()
            Loop

            'For sale


            If rs14.RecordCount > 0 Then rs14.MoveFirst()
            ' Outward movements start here. Each one subtracts its quantities from tmpClose and
            ' adds them to the sale-side billed, free or replacement counters.
            Do While rs14.EOF = False
                TempSaleBilledQty = TempSaleBilledQty + rs14.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs14.Fields("freequantity").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs14.Fields("quantity").Value - rs14.Fields("freequantity").Value
                rs14.MoveNext()
            Loop
            If rs04.RecordCount > 0 Then rs04.MoveFirst()
            Do While rs04.EOF = False
                TempSaleBilledQty = TempSaleBilledQty + rs04.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs04.Fields("freequantity").Value
                TempSaleReplQty = TempSaleReplQty + rs04.Fields("repqty").Value
                ' Sale lines remove billed, free and replacement quantities together; for example,
                ' quantity 40, free 4 and repqty 1 take 45 off the running total.
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs04.Fields("quantity").Value - rs04.Fields("freequantity").Value - rs04.Fields("repqty").Value
                rs04.MoveNext()
            Loop
            If rs05.RecordCount > 0 Then rs05.MoveFirst()
            Do While rs05.EOF = False
                TempSaleBilledQty = TempSaleBilledQty + rs05.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs05.Fields("freequantity").Value
                TempSaleReplQty = TempSaleReplQty + rs05.Fields("repqty").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs05.Fields("quantity").Value - rs05.Fields("freequantity").Value - rs05.Fields("repqty").Value
                rs05.MoveNext()
            Loop
            If rs06.RecordCount > 0 Then rs06.MoveFirst()
            Do While rs06.EOF = False
                TempSaleBilledQty = TempSaleBilledQty + rs06.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs06.Fields("freequantity").Value
                TempSaleReplQty = TempSaleReplQty + rs06.Fields("repqty").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs06.Fields("quantity").Value - rs06.Fields("freequantity").Value - rs06.Fields("repqty").Value
                rs06.MoveNext()
            Loop
            If rs10.RecordCount > 0 Then rs10.MoveFirst()
            Do While rs10.EOF = False
                Mytable1300.Seek("=", rs10.Fields("creditno").Value)
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs10.Fields("quantity").Value - rs10.Fields("quantityfree").Value
                TempSaleBilledQty = TempSaleBilledQty + rs10.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs10.Fields("quantityfree").Value
                rs10.MoveNext()
            Loop

            If rs11.RecordCount > 0 Then rs11.MoveFirst()
            Do While rs11.EOF = False
                TempSaleBilledQty = TempSaleBilledQty + rs11.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs11.Fields("freequantity").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs11.Fields("quantity").Value - rs11.Fields("freequantity").Value
                rs11.MoveNext()
            Loop
            If rs12.RecordCount > 0 Then rs12.MoveFirst()
            Do While rs12.EOF = False
                TempSaleBilledQty = TempSaleBilledQty + rs12.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs12.Fields("freequantity").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs12.Fields("quantity").Value - rs12.Fields("freequantity").Value
                rs12.MoveNext()
            Loop
            If rs25.RecordCount > 0 Then rs25.MoveFirst()
            Do While rs25.EOF = False
                TempSaleBilledQty = TempSaleBilledQty + rs25.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs25.Fields("freequantity").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs25.Fields("quantity").Value - rs25.Fields("freequantity").Value
                rs25.MoveNext()
            Loop
            If rs16.RecordCount > 0 Then rs16.MoveFirst()
            Do While rs16.EOF = False
                ' A pack line with a converted quantity subtracts only its net amount (quantity +
                ' free + repqty − convqty), and that whole net amount goes to the billed counter
                ' while the free and replacement counters stay unchanged.
                If rs16.Fields("convqty").Value > 0 Then
                    TempSaleBilledQty = TempSaleBilledQty + rs16.Fields("quantity").Value + rs16.Fields("freequantity").Value + rs16.Fields("repqty").Value - rs16.Fields("convqty").Value
                    tmpClose = CDbl(Format(tmpClose, "######0.00")) - (rs16.Fields("quantity").Value + rs16.Fields("freequantity").Value + rs16.Fields("repqty").Value - rs16.Fields("convqty").Value)
                Else
                    TempSaleBilledQty = TempSaleBilledQty + rs16.Fields("quantity").Value
                    TempSaleFreeQty = TempSaleFreeQty + rs16.Fields("freequantity").Value
                    TempSaleReplQty = TempSaleReplQty + rs16.Fields("repqty").Value
                    tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs16.Fields("quantity").Value - rs16.Fields("freequantity").Value - rs16.Fields("repqty").Value
                End If
                rs16.MoveNext()
            Loop
            ' Purchase returns and transfer-in returns reduce stock like sales; they use the
            ' quantity and quantityfree columns.
            If rs07.RecordCount > 0 Then rs07.MoveFirst()
            Do While rs07.EOF = False
                TempSaleBilledQty = TempSaleBilledQty + rs07.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs07.Fields("quantityfree").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs07.Fields("quantity").Value - rs07.Fields("quantityfree").Value
                rs07.MoveNext()
            Loop
            If rs08.RecordCount > 0 Then rs08.MoveFirst()
            Do While rs08.EOF = False
                TempSaleBilledQty = TempSaleBilledQty + rs08.Fields("quantity").Value
                TempSaleFreeQty = TempSaleFreeQty + rs08.Fields("quantityfree").Value
                tmpClose = CDbl(Format(tmpClose, "######0.00")) - rs08.Fields("quantity").Value - rs08.Fields("quantityfree").Value
                rs08.MoveNext()
            Loop
            ' The recomputed closing quantity replaces the stored one. For example, purchase
            ' billed 100 and free 10 against sale quantity 40 and free 4 gives quantity 66, newmrp
            ' 60 and newsalerate 6.
            rsStock.Fields("quantity").Value = Format(tmpClose, "######0.00")
            ' The columns named newmrp and newsalerate receive quantity balances, billed in minus
            ' billed out and free in minus free out, rather than rates.
            rsStock.Fields("newmrp").Value = Format(TempPurBilledQty - TempSaleBilledQty, "######0.00")
            rsStock.Fields("newsalerate").Value = Format(TempPurFreeQty - TempSaleFreeQty, "######0.00")


            ' Each stock row is saved as soon as it is recomputed, so rows already handled keep
            ' their new values even if the run stops partway.
            rsStock.Update()
            ' State 1 means open; only open recordsets are closed, because recordsets whose query
            ' never ran are still closed.
            If rs01 Is Nothing = False Then If rs01.State = 1 Then rs01.Close()
            If rs02 Is Nothing = False Then If rs02.State = 1 Then rs02.Close()
            If rs03 Is Nothing = False Then If rs03.State = 1 Then rs03.Close()
            If rs04 Is Nothing = False Then If rs04.State = 1 Then rs04.Close()
            If rs20 Is Nothing = False Then If rs20.State = 1 Then rs20.Close()
            If rs05 Is Nothing = False Then If rs05.State = 1 Then rs05.Close()
            If rs09 Is Nothing = False Then If rs09.State = 1 Then rs09.Close()
            If rs24 Is Nothing = False Then If rs24.State = 1 Then rs24.Close()
            If rs25 Is Nothing = False Then If rs25.State = 1 Then rs25.Close()
            If rs06 Is Nothing = False Then If rs06.State = 1 Then rs06.Close()
            If rs10 Is Nothing = False Then If rs10.State = 1 Then rs10.Close()
            If rs11 Is Nothing = False Then If rs11.State = 1 Then rs11.Close()
            If rs12 Is Nothing = False Then If rs12.State = 1 Then rs12.Close()
            If rs21 Is Nothing = False Then If rs21.State = 1 Then rs21.Close()
            If rs13 Is Nothing = False Then If rs13.State = 1 Then rs13.Close()
            If rs14 Is Nothing = False Then If rs14.State = 1 Then rs14.Close()
            If rs15 Is Nothing = False Then If rs15.State = 1 Then rs15.Close()
            If rs16 Is Nothing = False Then If rs16.State = 1 Then rs16.Close()
            If rs17 Is Nothing = False Then If rs17.State = 1 Then rs17.Close()
            If rs18 Is Nothing = False Then If rs18.State = 1 Then rs18.Close()
            If rs19 Is Nothing = False Then If rs19.State = 1 Then rs19.Close()
            If rs07 Is Nothing = False Then If rs07.State = 1 Then rs07.Close()
            If rs08 Is Nothing = False Then If rs08.State = 1 Then rs08.Close()
            If rs30 Is Nothing = False Then If rs30.State = 1 Then rs30.Close()
            If rs32 Is Nothing = False Then If rs32.State = 1 Then rs32.Close()


            ' Moves to the next stock row; the loop ends when EOF is reached after the last row.
            rsStock.MoveNext()
            Forms_statusCNT_PER = 0

        Loop

        Dim rs As New ADODB.Recordset
        Dim dt As New DataTable
        Dim adapt As OleDb.OleDbDataAdapter

        dt = New DataTable
        ' The left join keeps every stock row even when it has no product record; such rows get an
        ' empty Pname.
        rjstr = "select stock.pno1 as Pno, product.pname as Pname, batchno as Batchno, quantity as Qty from stock left join Product on stock.pno1=product.pno1"
        rs.Open(rjstr, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        adapt = New OleDb.OleDbDataAdapter
        dt.TableName = "tbl"
        ' The OleDb adapter copies the ADODB recordset into the DataTable so it can be written as
        ' XML and kept in memory.
        adapt.Fill(dt, rs)

        If dt.Rows.Count > 0 Then
            ' The file name is WArea, a backslash, Newmdb with its backslashes removed, and a
            ' fixed suffix; for example, WArea W and Newmdb "\co1" give
            ' W\co1_OPENINGSTATEMENT_CLOSING.xml. An older file is deleted before the new one is
            ' written.
            If System.IO.File.Exists(WArea & "\" & Newmdb.Replace("\", "") & "_OPENINGSTATEMENT_CLOSING.xml") Then System.IO.File.Delete(WArea & "\" & Newmdb.Replace("\", "") & "_OPENINGSTATEMENT_CLOSING.xml")
            ' WriteSchema stores the column definitions with the rows, so the file can be read
            ' back into a DataTable with its types intact.
            dt.WriteXml(WArea & "\" & Newmdb.Replace("\", "") & "_OPENINGSTATEMENT_CLOSING.xml", XmlWriteMode.WriteSchema)
        End If
        ' The previous verification table is emptied and disposed, and then the newly filled stock
        ' table takes its place in dtStockverify.
        dtStockverify.Clear()
        dtStockverify.Dispose()
        dtStockverify = New DataTable
        dtStockverify = dt
        Exit Sub
errlabel:
        MsgBox(Err.Description, MsgBoxStyle.Information)
        fnct = MsgBox("Would you like to proceed next ? ", MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Critical + MsgBoxStyle.YesNo)
        If fnct = MsgBoxResult.No Then Exit Sub
        Resume Next
        SP = Nothing
        j = Nothing
        rs08 = Nothing
        rs07 = Nothing
        SNo = Nothing
        Temp_batchno = Nothing
        clsRecCnt4 = Nothing
        fnct = Nothing
        TempPno = Nothing
        TempPurBilledQty = Nothing
        TempPurFreeQty = Nothing
        TempPurReplQty = Nothing
        TempSaleBilledQty = Nothing
        TempSaleFreeQty = Nothing
        TempSaleReplQty = Nothing
        tmpClose = Nothing
        rs01 = Nothing
        rs02 = Nothing
        rs03 = Nothing
        rs04 = Nothing
        rs20 = Nothing
        rs05 = Nothing
        rs09 = Nothing
        rs24 = Nothing
        rs25 = Nothing
        rs06 = Nothing
        rs10 = Nothing
        rs11 = Nothing
        rs12 = Nothing
        rs21 = Nothing
        rs13 = Nothing
        rs14 = Nothing
        rs15 = Nothing
        rs16 = Nothing
        rs17 = Nothing
        rs18 = Nothing
        rs19 = Nothing
        rsStock = Nothing
        rs30 = Nothing
        rs32 = Nothing
        strarray = Nothing
        ClosingRate = Nothing
        Forms_statusCNT = Nothing
        dt = Nothing
        rs = Nothing
        adapt = Nothing
    End Sub

End Module
