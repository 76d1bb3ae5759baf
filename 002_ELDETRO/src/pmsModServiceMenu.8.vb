' Recalculates the quantity of stock batches from the transaction tables, either for every product
' at once or for one product (optionally one batch), and writes a timestamped verification report
' to the temp folder. StockLedgerProductCheck first asks for confirmation and adds missing batch
' rows. It then backs up and merges duplicate batch rows and zeroes stock.quantity for the chosen
' scope. After that it runs 23 UPDATE joins in a fixed order over one OleDb connection, each
' adding or subtracting one document type's detail quantities per product and batch. The WHERE
' text in sql_update limits every statement to the same scope, and a "*" product code makes the
' method call itself once per product.
Imports System.Data
Imports System.Data.OleDb
Imports PMSWNET.pms
Imports PMSWNET.PmsUtl
Imports System.IO
Imports Newtonsoft.Json
Imports pmsCommonNet4v2.pmsCommon
Imports pmsCommonNet4v2

Partial Module pmsModServiceMenu

    ' Single product stock verification, so that no product loses its stock ledger while duplicate batches are merged

    Public Sub StockLedgerProductCheck(Optional SingleProduct As Boolean = False, Optional showAlert As Boolean = True, Optional productno As String = "", Optional IsShowProgressOnce As Boolean = True, Optional ByVal batchno As String = "")
        ' Any runtime error jumps to errHand, whose Resume Next continues after the failing
        ' statement, so a failing query or file call is passed over and the run goes on. Because
        ' affectedRows is set to 0 just before each ExecuteNonQuery, a failed update still appears
        ' in the report with 0 records. The Optional parameters choose the mode: SingleProduct
        ' False covers every product, True covers productno (or a code typed by the user), and a
        ' non-blank batchno narrows that to one batch.
        On Error GoTo errHand

        ' The prompt appears only when showAlert is True; the recursive calls made for "*" codes
        ' pass False, so a long run over many products asks nothing per product. DefaultButton2
        ' makes No the default answer.
        If showAlert = True Then
            Dim res As MsgBoxResult = MsgBox("Do You Want To Start Product Verification?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
            If (res = vbNo) Then Exit Sub
        End If
        ' Removes the error log of an earlier run; in a "*" run this happens again for every
        ' product, because each recursive call passes through here.
        If System.IO.File.Exists(Application.StartupPath & "\operation\errorlog\StockLedgerProductCheckErr.txt") Then System.IO.File.Delete(Application.StartupPath & "\operation\errorlog\StockLedgerProductCheckErr.txt")

        ' The whole report is built in memory and written to disk only near the end, so any Exit
        ' Sub before that point leaves no report file.
        Dim stkMisIfoStr As New Text.StringBuilder
        stkMisIfoStr.Append("Stock Verification Details" & vbNewLine)
        stkMisIfoStr.Append("------------------------------------------------------------------------------------------" & vbNewLine)
        stkMisIfoStr.Append(vbNewLine & vbNewLine)

        ' sql_update holds the WHERE clause that scopes every later statement: empty for all
        ' products, " Where stock.pno1=12 " for product 12, plus a batch condition when batchno is
        ' given. sql_delete is reused to hold the text of each statement in turn, SELECT as well
        ' as UPDATE.
        Dim sql_delete As String = String.Empty
        Dim sql_update As String = String.Empty
        ' prdNoCriteria is appended to progress and message titles to show which mode is running.
        Dim prdNoCriteria As String = " - All Products"
        Dim pno As String = String.Empty

        ' In all-products mode sql_update stays empty, so the COUNT and every UPDATE below run
        ' over the whole stock table.
        If Not SingleProduct Then

            stkMisIfoStr.Append("Operator:" & LoginOperator & ", Verfication Type: All Products" & vbNewLine & "Date: " & Now.ToString & vbNewLine & vbNewLine)
            ' Opens the progress window, then relabels it for the missing-batch step.
            JK_ShowProgressbar("Stock Verification - All Products", "Stock Verification Started....", Nothing, 0, 0, "It may take some times.", False)
            JK_ReSetProgressbar("Stock Verification - All Products", "Checking Products", 0, 0, "Checking Missing Or Invalid Batches.")

            stkMisIfoStr.Append("Checking Missing Batches." & "   [" & Format(Now, "hh:mm:ss fff") & "]" & vbNewLine)
            ' The missing-batch step runs before anything is counted or reset; every UPDATE below
            ' is an inner join on stock, so a transaction whose batch has no stock row would add
            ' nothing to any total.
            Sk_AddMissedBatchWithoutMfg_151009()

        Else

            ' An empty productno means the code is asked for interactively; the "*" handling and
            ' the numeric checks below apply to both sources.
            If productno = "" Then
                pno = InputBox("Enter Product Code To Verify.", "Single Product Verification")
            Else
                pno = productno
            End If

            ' The window opens on the first call. A recursive call reopens it if an earlier
            ' product's early exit closed it, which is why IsDisposed is tested as well; each
            ' early exit calls JK_CloseProgressbar.
            If IsShowProgressOnce Or JK_FrmProgress.IsDisposed Then
                JK_ShowProgressbar(pno & " Stock Verification - All Products", "Stock Verification Started....", Nothing, 0, 0, "It may take some times.", False)
            End If

            ' A leading "*" runs the check product by product: "*" alone takes every product in
            ' pno1 order, "*500" takes only products with pno1 above 500, and non-numeric text
            ' after the star ends the run with nothing changed.
            If pno.StartsWith("*") Then
                Dim prefix As String = pno.Substring(1).Trim()
                Dim query As String

                If String.IsNullOrEmpty(prefix) Then
                    query = "SELECT pno1 FROM Product ORDER BY pno1 ASC"
                Else
                    If IsNumeric(prefix) Then
                        ' The prefix has passed IsNumeric, so it is placed into the SQL as a bare
                        ' number without quotes.
                        query = String.Format("SELECT pno1 FROM Product WHERE pno1 > {0} ORDER BY pno1 ASC", prefix)
                    Else
                        JK_CloseProgressbar()
                        Exit Sub
                    End If
                End If

                ' Each product is checked by a recursive call with SingleProduct True, showAlert
                ' False and IsShowProgressOnce False, so the inner call neither prompts nor closes
                ' the shared window at its end. An empty batchno is passed, so every batch of each
                ' product is recalculated and duplicate merging stays enabled.
                For Each row As DataRow In pmsFillDataTable(query, ADOStrcnn).Rows
                    Dim currentPno As String = row("pno1").ToString()
                    StockLedgerProductCheck(True, False, currentPno, False, "")
                    ' Forces a collection after each product to release memory between the many
                    ' recursive runs.
                    GC.Collect()
                Next
                ' Once all products are done, the loop's own call closes the window and leaves, so
                ' the rest of the method never runs for the "*" code itself.
                JK_CloseProgressbar()
                Exit Sub
            End If

            ' Only numeric codes go on; text such as "ABC" ends the run silently, with the window
            ' closed.
            If Not IsNumeric(pno) Then JK_CloseProgressbar() : Exit Sub
            If pno.Trim = "" Then JK_CloseProgressbar() : Exit Sub


            ' Val normalises the code and its result is turned back into text, so " 0012 " becomes
            ' "12" before it is used in the SQL and the report.
            pno = Val(pno.Trim)

            ' Stops codes that reduce to zero, such as "0" or "000", before any data is touched.
            If pno = "0" Then JK_CloseProgressbar() : MsgBox("You Have Not Entered A Valid Product Code. Verification Will Not Be Proceeded.", MsgBoxStyle.Information, "Verification Failed") : Exit Sub

            ' The report header names the operator, the product and the start time.
            stkMisIfoStr.Append("Operator:" & LoginOperator & ", Verfication Type: Single Products: " & pno.ToString & vbNewLine & "Date:  " & Now.ToString & vbNewLine & vbNewLine)

            prdNoCriteria = " - Single Products"
            JK_ReSetProgressbar(pno & " Stock Verification - All Products", "Checking Products", 0, 0, "Checking Missing Or Invalid Batches.")

            ' Missing batch rows for this product are added only when no batch was given; a
            ' one-batch run recalculates only an existing stock row.
            If batchno.Trim = "" Then mkm_AddMissedBatchWithoutMfg_Product(Val(pno))
            ' The product number goes in unquoted as a number. The batch number is trimmed and
            ' compared with Trim(stock.batchno), and each single quote in it is doubled so a value
            ' such as O'1 stays one SQL string literal.
            sql_update = " Where stock.pno1=" & pno.Trim.ToString & " "
            If batchno.Trim <> "" Then sql_update = sql_update & " And Trim(stock.batchno)='" & batchno.Trim.Replace("'", "''") & "' "

        End If
        ' Reached in both modes; marks the end of the missing-batch step in the report.
        stkMisIfoStr.Append("Missing Or Invalid Batch(es) checking completed." & "     [" & Format(Now, "hh:mm:ss fff") & "]" & vbNewLine)

        ''''''''''''''''
        Dim duplicateBatchGroups As Long = 0
        Dim mergedDuplicateRows As Long = 0

        ' Passing Nothing means every product. The count is taken in both modes, but merging below
        ' happens only when no single batch is targeted.
        duplicateBatchGroups = pmsCountDuplicateStockBatchRows(If(SingleProduct, pno, Nothing))
        ' Duplicates are merged before the reset because every UPDATE joins stock on pno1 and
        ' batchno, so two stock rows for one batch would each receive the full transaction totals.
        ' The backup is taken first, and an empty path from it ends the run before any stock row
        ' is changed.
        If duplicateBatchGroups > 0 AndAlso batchno.Trim = "" Then
            ' Backup stock table before auto duplicate cleanup.
            Dim backupFile As String = pmsBackupDataBeforeBatchCleanup("DuplicateBatchCleanup")
            If backupFile.Trim = "" Then
                stkMisIfoStr.Append("Duplicate Stock batch cleanup stopped because backup failed. Duplicate group(s): " & duplicateBatchGroups.ToString & "     [" & Format(Now, "hh:mm:ss fff") & "]" & vbNewLine)
                JK_CloseProgressbar()
                If showAlert Then MsgBox("Duplicate Stock batch cleanup backup failed. Stock verification stopped.", MsgBoxStyle.Critical, "Stock Verification" & prdNoCriteria)
                Exit Sub
            End If

            ' The backup path goes into the report so the data as it was before merging can be
            ' located.
            stkMisIfoStr.Append("Duplicate Stock batch backup created: " & backupFile & "     [" & Format(Now, "hh:mm:ss fff") & "]" & vbNewLine)

            ' The merged row count is reported only when it is above zero.
            mergedDuplicateRows = pmsMergeDuplicateStockBatchRows(If(SingleProduct, pno, Nothing), True)
            If mergedDuplicateRows > 0 Then
                stkMisIfoStr.Append("Duplicate Stock batch row(s) merged before verification: " & mergedDuplicateRows.ToString & "     [" & Format(Now, "hh:mm:ss fff") & "]" & vbNewLine)
            End If
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        'Verify Batch Existence
        JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Checking STOCK", 0, 0, "Checking Batch(es) In STOCK Table. Verification Will No Be Executed If No Batch(es) Found In STOCK Table.")
        Dim dt As New DataTable
        ' Counts stock rows in scope before anything is reset. With zero rows, for example a
        ' product code that has no batches, the run stops and nothing is zeroed.
        sql_delete = "Select COUNT(*) As tot from stock " & sql_update
        dt = pmsFillDataTable(sql_delete, ADOStrcnn)
        ' An empty result skips this check and verification goes ahead.
        If dt.Rows.Count > 0 Then
            If dt.Rows(0)("tot") = 0 Then
                JK_CloseProgressbar()
                stkMisIfoStr.Append(pno & " Stock Table Has No Batch(es). Verification Stopped." & "     [" & Format(Now, "hh:mm:ss fff") & "]" & vbNewLine)
                If showAlert Then MsgBox("There Is No STOCK Found To Verify.")
                Exit Sub
            Else
                stkMisIfoStr.Append("Total: " & dt.Rows(0)(0).ToString & " Batch(es) Found In STOCK Table" & "     [" & Format(Now, "hh:mm:ss fff") & "]" & vbNewLine)
            End If
        End If
        dt.Dispose()
        '''''''''''''''''''''''''''
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''' Start Verification Process

        Dim totalRecords As Integer = 0
        Dim affectedRows As Integer = 0

        Dim mprocessname As String = String.Empty
        Dim cellCtnt As String = String.Empty

        '' OPENING STOCK
        mprocessname = "OPENING STOCK"
        JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 0, 0, "Checking Batch(es) In " & mprocessname & " Table...")
        ' One connection is opened here and shared by every UPDATE below; it is closed on each
        ' early exit and after the last update.
        Dim stockDelOp As New OleDbConnection
        stockDelOp = New OleDbConnection
        stockDelOp.ConnectionString = ADOStrcnn
        stockDelOp.Open()


        ' Reset batches in stock tables and re-calculate after reseting PRODUCT STOCK table
        ' for speeding of Stock Verification
        '''''''''''''''''''''''''' Resetting Deffered Tables ''''''''''''''''''''''''''''''''''


        mprocessname = "PRODUCT STOCK"
        ' The Boolean result of JK_ReSetProgressbar controls the flow at every step: True closes
        ' the shared connection and leaves the method with no report written. Quantities already
        ' zeroed or partly rebuilt by earlier steps stay as they are in that case.
        If JK_ReSetProgressbar("Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 0, 0, "Reseting " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else

            'rearanged to note the number of resetted batches records ad date Time to verification file txt
            'updating stock table values to zero before re-calculating and updating
            sql_delete = "Update stock set quantity=0" & sql_update

            ' Every stock quantity in scope is set to 0 first, because each following statement
            ' adds to or subtracts from the current value; without the reset a repeated run would
            ' stack its totals on the old ones. The returned row count goes into the report.
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using

            stkMisIfoStr.Append("Stock Batch(es) Quantity Field Updated With Zero: " & affectedRows.ToString & "     [" & Format(Now, "hh:mm:ss fff") & "]" & vbNewLine)
        End If
        '''''''''''''''''''''''''''''''

        Dim stockTablePosition As Integer = 1

        '''''''''''''''''''''''''' Resetting Deffered Tables ''''''''''''''''''''''''''''''''''

        '' OPENING STOCK
        mprocessname = "OPENING STOCK"
        ' The 23 in each progress call is the number of transaction steps; stockTablePosition
        ' counts them from 1 (opening stock) to 23 (processing-out).
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else

            ' Adds opening quantity plus free quantity for each matching product and batch. Format
            ' with '#######0.00' keeps two decimals, so 0 + (10 + 2.5) is stored as 12.50. Because
            ' sql_update begins with " Where", it can follow the SET clause directly.
            sql_delete = "Update stock inner join prodstockopening on stock.pno1=prodstockopening.pno1 and stock.batchno=prodstockopening.batchno  set stock.quantity=format(stock.quantity + (prodstockopening.quantity+prodstockopening.quantityfree),'#######0.00')" & sql_update

            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            ' totalRecords sums the rows touched by all 23 steps and is printed at the end of the
            ' report.
            totalRecords = totalRecords + affectedRows

            ' The column header is written once, before the first step's line; each line is padded
            ' to columns of 50, 10 and 30 characters.
            cellCtnt = "------------------------------------------------------------------------------------------" & vbNewLine
            cellCtnt = cellCtnt & "Action".PadRight(50) & "Records".PadLeft(10) & "Date/Time".PadLeft(30) & vbNewLine & "------------------------------------------------------------------------------------------" & vbNewLine
            stkMisIfoStr.Append(cellCtnt)

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' PURCHASE
        mprocessname = "PURCHASE"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Purchases add billed, free and replacement quantity; the join to the purchase header
            ' means detail rows whose sno has no header are not counted.
            sql_delete = "Update (stock inner join purchasedetail on stock.pno1=purchasedetail.pno1 and stock.batchno=purchasedetail.batchno )  inner join purchase On purchasedetail.sno=purchase.sno   Set stock.quantity=format(stock.quantity + (purchasedetail.qtybilled+purchasedetail.qtyfree+PURCHASEDETAIL.qtyrepl),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' CREDIT

        mprocessname = "CREDIT"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar("Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            'checking status Condition last time in list
            sql_delete = "Update (stock inner join CREDITDETAIL on stock.pno1=CREDITDETAIL.pno1 and stock.batchno=CREDITDETAIL.batchno ) inner join CREDIT on CREDITDETAIL.CREDITNO=CREDIT.CREDITNO  set stock.quantity=format(stock.quantity + (CREDITDETAIL.quantity+CREDITDETAIL.quantityfree),'#######0.00') WHERE [CREDITDETAIL].[STATUS]='F'" & sql_update.Replace("Where", " and ")
            ' This statement already has its own WHERE on STATUS='F', so Replace turns " Where
            ' stock.pno1=12 " into " and stock.pno1=12 " to extend it; in all-products mode
            ' sql_update is empty and only the status filter applies. Only credit lines with
            ' status 'F' add to stock; debit, replace-in and the four return steps use the same
            ' pattern.
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' TRANSFER-IN

        mprocessname = "TRANSFER-IN"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Transfer-in adds billed, free and replacement quantity, matched to its header by
            ' sno, like purchase.
            sql_delete = "Update (stock inner join TRANSFERINDETAIL on stock.pno1=TRANSFERINDETAIL.pno1 and stock.batchno=TRANSFERINDETAIL.batchno)  inner join TRANSFERIN On TRANSFERINDETAIL.sno=TRANSFERIN.sno   Set stock.quantity=format(stock.quantity + (TRANSFERINDETAIL.qtybilled+TRANSFERINDETAIL.qtyfree+TRANSFERINDETAIL.qtyrepl),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' SURPLUS

        mprocessname = "SURPLUS"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Surplus adds quantity plus free quantity for lines whose INVNO has a surplus header.
            sql_delete = "Update (stock inner join SURPLUSDETAIL on stock.pno1=SURPLUSDETAIL.pno1 and stock.batchno=SURPLUSDETAIL.batchno)  inner join SURPLUS On SURPLUSDETAIL.INVNO=SURPLUS.INVNO  Set stock.quantity=format(stock.quantity + (SURPLUSDETAIL.quantity+SURPLUSDETAIL.freequantity),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' HOLD

        mprocessname = "HOLD"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Hold subtracts quantity plus free quantity; the release step further down adds the
            ' same fields from its own tables.
            sql_delete = "Update (stock inner join HOLDDETAIL on stock.pno1=HOLDDETAIL.pno1 and stock.batchno=HOLDDETAIL.batchno)  inner join HOLD On HOLDDETAIL.INVNO=HOLD.INVNO  Set stock.quantity=format(stock.quantity - (HOLDDETAIL.quantity+HOLDDETAIL.freequantity),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' SALE

        mprocessname = "SALE"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Sales subtract quantity, free and replacement quantity; a batch at 50 after the
            ' additions with one sale line of 8 + 2 + 0 is left at 40.00.
            sql_delete = "Update (stock inner join SALEDETAIL on stock.pno1=SALEDETAIL.pno1 and stock.batchno=SALEDETAIL.batchno)  inner join SALE On SALEDETAIL.INVNO=SALE.INVNO  Set stock.quantity=format(stock.quantity - (SALEDETAIL.quantity+SALEDETAIL.freequantity+SALEDETAIL.repqty),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' SAMPLE

        mprocessname = "SAMPLE"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Samples subtract quantity, free and replacement quantity in the same way as sales.
            sql_delete = "Update (stock inner join SAMPLEDETAIL on stock.pno1=SAMPLEDETAIL.pno1 and stock.batchno=SAMPLEDETAIL.batchno)  inner join SAMPLE On SAMPLEDETAIL.INVNO=SAMPLE.INVNO  Set stock.quantity=format(stock.quantity - (SAMPLEDETAIL.quantity+SAMPLEDETAIL.freequantity+SAMPLEDETAIL.repqty),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' TRANSFER-OUT
        mprocessname = "TRANSFER-OUT"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Transfer-out subtracts quantity, free and replacement quantity, matched to its
            ' header by INVNO.
            sql_delete = "Update (stock inner join TRANSFEROUTDETAIL on stock.pno1=TRANSFEROUTDETAIL.pno1 and stock.batchno=TRANSFEROUTDETAIL.batchno)  inner join TRANSFEROUT On TRANSFEROUTDETAIL.INVNO=TRANSFEROUT.INVNO  Set stock.quantity=format(stock.quantity - (TRANSFEROUTDETAIL.quantity+TRANSFEROUTDETAIL.freequantity+TRANSFEROUTDETAIL.repqty),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' DEBIT

        mprocessname = "DEBIT"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            'rearanged to note the number of resetted batches record and datetime to verification file txt
            sql_delete = "Update (stock inner join DEBITDETAIL on stock.pno1=DEBITDETAIL.pno1 and stock.batchno=DEBITDETAIL.batchno ) inner join DEBIT on DEBITDETAIL.CREDITNO=DEBIT.CREDITNO  set stock.quantity=format(stock.quantity -( DEBITDETAIL.quantity+DEBITDETAIL.quantityfree),'#######0.00') WHERE [DEBITDETAIL].[STATUS]='F'" & sql_update.Replace("Where", " and ")
            ' Debit lines with status 'F' subtract quantity plus free quantity, using the same
            ' WHERE extension as the credit step.
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' BREAKAGE

        mprocessname = "BREAKAGE"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Breakage subtracts quantity plus free quantity.
            sql_delete = "Update (stock inner join BREAKAGEDETAIL on stock.pno1=BREAKAGEDETAIL.pno1 and stock.batchno=BREAKAGEDETAIL.batchno ) inner join BREAKAGE on BREAKAGEDETAIL.INVNO=BREAKAGE.INVNO  set stock.quantity=format(stock.quantity -(BREAKAGEDETAIL.quantity+BREAKAGEDETAIL.freequantity),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' SHORTAGE

        mprocessname = "SHORTAGE"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Shortage subtracts quantity plus free quantity.
            sql_delete = "Update (stock inner join SHORTAGEDETAIL on stock.pno1=SHORTAGEDETAIL.pno1 and stock.batchno=SHORTAGEDETAIL.batchno ) inner join SHORTAGE on SHORTAGEDETAIL.INVNO=SHORTAGE.INVNO  set stock.quantity=format(stock.quantity -(SHORTAGEDETAIL.quantity+SHORTAGEDETAIL.freequantity),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' REPLACE-IN

        mprocessname = "REPLACE-IN"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Replace-in adds quantity plus free quantity, counting only lines with status 'F'.
            sql_delete = "Update (stock inner join REPLACEINDETAIL on stock.pno1=REPLACEINDETAIL.pno1 and stock.batchno=REPLACEINDETAIL.batchno ) inner join REPLACEIN on REPLACEINDETAIL.CREDITNO=REPLACEIN.CREDITNO  set stock.quantity=format(stock.quantity + (REPLACEINDETAIL.quantity+REPLACEINDETAIL.quantityfree),'#######0.00') WHERE [REPLACEINDETAIL].[STATUS]='F'" & sql_update.Replace("Where", " and ")
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' REPLACE-OUT

        mprocessname = "REPLACE-OUT"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Replace-out subtracts quantity plus free quantity, with no status filter.
            sql_delete = "Update (stock inner join REPLACEOUTDETAIL on stock.pno1=REPLACEOUTDETAIL.pno1 and stock.batchno=REPLACEOUTDETAIL.batchno ) inner join REPLACEOUT on REPLACEOUTDETAIL.INVNO=REPLACEOUT.INVNO  set stock.quantity=format(stock.quantity - (REPLACEOUTDETAIL.quantity+REPLACEOUTDETAIL.freequantity),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' RELEASE

        mprocessname = "RELEASE"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Release adds quantity plus free quantity back to stock.
            sql_delete = "Update (stock inner join RELEASEDETAIL on stock.pno1=RELEASEDETAIL.pno1 and stock.batchno=RELEASEDETAIL.batchno ) inner join RELEASE on RELEASEDETAIL.INVNO=RELEASE.INVNO  set stock.quantity=format(stock.quantity + (RELEASEDETAIL.quantity+RELEASEDETAIL.freequantity),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' PACKING SLIP

        mprocessname = "PACKING SLIP"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Packing slips subtract the shipped quantity less any positive convqty, so a line of
            ' 10 + 2 + 0 with convqty 4 takes 8 from stock; a zero or negative convqty leaves the
            ' full 12 subtracted.
            sql_delete = "Update (stock inner join PACKDETAIL on stock.pno1=PACKDETAIL.pno1 and stock.batchno=PACKDETAIL.batchno)  inner join PACK On PACKDETAIL.INVNO=PACK.INVNO  Set stock.quantity=format(stock.quantity - ((PACKDETAIL.quantity+PACKDETAIL.freequantity+PACKDETAIL.repqty)-IIF(PACKDETAIL.convqty>0,PACKDETAIL.convqty,0)),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' PURCHASE CHALLAN

        mprocessname = "PURCHASE CHALLAN"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Purchase challans mirror this as an addition: billed, free and replacement quantity
            ' less a positive convqty, so 20 + 0 + 0 with convqty 5 adds 15.
            sql_delete = "Update (stock inner join CHALLANDETAIL on stock.pno1=CHALLANDETAIL.pno1 and stock.batchno=CHALLANDETAIL.batchno)  inner join CHALLAN On CHALLANDETAIL.SNO=CHALLAN.SNO  Set stock.quantity=format(stock.quantity + ((CHALLANDETAIL.qtybilled+CHALLANDETAIL.qtyfree+CHALLANDETAIL.qtyrepl)-IIF(CHALLANDETAIL.convqty>0,CHALLANDETAIL.convqty,0)),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' SALES RETURN

        mprocessname = "SALES RETURN"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            'rearanged to note the number of resetted batches records ad date Time to verification file txt
            sql_delete = "Update (stock inner join SALESRETURNDETAIL on stock.pno1=SALESRETURNDETAIL.pno1 and stock.batchno=SALESRETURNDETAIL.batchno ) inner join SALE on SALE.INVNO=SALESRETURNDETAIL.CREDITNO  set stock.quantity=format(stock.quantity + (SALESRETURNDETAIL.quantity+SALESRETURNDETAIL.quantityfree),'#######0.00') WHERE [SALESRETURNDETAIL].[STATUS]='F'" & sql_update.Replace("Where", " and ")
            ' Sales returns add back status 'F' lines; they are matched to the SALE header through
            ' CREDITNO = INVNO, not to a header of their own.
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' TRANSFER-OUT RETURN

        mprocessname = "TRANSFER-OUT RETURN"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Transfer-out returns add back status 'F' lines matched to the TRANSFEROUT header
            ' through CREDITNO = INVNO.
            sql_delete = "Update (stock inner join TOUTRETURNDETAIL on stock.pno1=TOUTRETURNDETAIL.pno1 and stock.batchno=TOUTRETURNDETAIL.batchno ) inner join TRANSFEROUT on TRANSFEROUT.INVNO=TOUTRETURNDETAIL.CREDITNO  set stock.quantity=format(stock.quantity + (TOUTRETURNDETAIL.quantity+TOUTRETURNDETAIL.quantityfree),'#######0.00') WHERE [TOUTRETURNDETAIL].[STATUS]='F'" & sql_update.Replace("Where", " and ")
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' PURCHASE RETURN

        mprocessname = "PURCHASE RETURN"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Purchase returns subtract status 'F' lines matched to PURCHASE through CREDITNO =
            ' SNO.
            sql_delete = "Update (stock inner join PURRETURNDETAIL on stock.pno1=PURRETURNDETAIL.pno1 and stock.batchno=PURRETURNDETAIL.batchno ) inner join PURCHASE on PURRETURNDETAIL.CREDITNO=PURCHASE.SNO  set stock.quantity=format(stock.quantity -(PURRETURNDETAIL.quantity+PURRETURNDETAIL.quantityfree),'#######0.00') WHERE [PURRETURNDETAIL].[STATUS]='F'" & sql_update.Replace("Where", " and ")
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' TRANSFER-IN RETURN

        mprocessname = "TRANSFER-IN RETURN"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            'rearanged to note the number of resetted batches records ad date Time to verification file txt
            sql_delete = "Update (stock inner join TINRETURNDETAIL on stock.pno1=TINRETURNDETAIL.pno1 and stock.batchno=TINRETURNDETAIL.batchno ) inner join TRANSFERIN on TINRETURNDETAIL.CREDITNO=TRANSFERIN.SNO  set stock.quantity=format(stock.quantity -(TINRETURNDETAIL.quantity+TINRETURNDETAIL.quantityfree),'#######0.00') WHERE [TINRETURNDETAIL].[STATUS]='F'" & sql_update.Replace("Where", " and ")
            ' Transfer-in returns subtract status 'F' lines matched to TRANSFERIN through CREDITNO
            ' = SNO.
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' PROCESSING-IN

        mprocessname = "PROCESSING-IN"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Processing-in matches stock on inpno1 instead of pno1 and subtracts inpno1qty, so
            ' with a product filter only lines whose input product is that product apply; the
            ' processingname must exist in processing.
            sql_delete = "Update (stock inner join processingindetail on stock.pno1=processingindetail.inpno1 and stock.batchno=processingindetail.batchno ) inner join processing on processingindetail.processingname=processing.processingname  set stock.quantity=format(stock.quantity - (processingindetail.inpno1qty),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If

        '' PROCESSING-OUT

        mprocessname = "PROCESSING-OUT"
        stockTablePosition = stockTablePosition + 1
        If JK_ReSetProgressbar(pno & " Stock Verification" & prdNoCriteria, "Working On " & mprocessname, 23, stockTablePosition, "Checking Batch(es) In " & mprocessname & " Table...") Then
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            Exit Sub
        Else
            ' Processing-out matches stock on outpno1 and adds outpno1qty, under the same
            ' processingname condition.
            sql_delete = "Update (stock inner join processingoutdetail on stock.pno1=processingoutdetail.outpno1 and stock.batchno=processingoutdetail.batchno ) inner join processing on processingoutdetail.processingname=processing.processingname  set stock.quantity=format(stock.quantity + (processingoutdetail.outpno1qty),'#######0.00')" & sql_update
            Using stckCmd As New OleDbCommand
                stckCmd.CommandText = sql_delete
                stckCmd.Connection = stockDelOp
                affectedRows = 0
                affectedRows = stckCmd.ExecuteNonQuery
            End Using


            ' Last use of the shared connection, so it is closed here before the report is
            ' finished.
            If stockDelOp.State = ConnectionState.Open Then
                stockDelOp.Close()
            End If
            totalRecords = totalRecords + affectedRows

            cellCtnt = ("Stock Updated By " & mprocessname).PadRight(50) & affectedRows.ToString.PadLeft(10) & Format(Now, "dd-MM-yy hh:mm:ss fff").PadLeft(30) & vbNewLine
            stkMisIfoStr.Append(cellCtnt)
        End If
        cellCtnt = "------------------------------------------------------------------------------------------" & vbNewLine
        stkMisIfoStr.Append(cellCtnt)
        ' The total counts joined rows touched across all steps, not distinct batches.
        cellCtnt = ("Total Records From Invoices Updated").PadRight(50) & totalRecords.ToString.PadLeft(10) & vbNewLine
        stkMisIfoStr.Append(cellCtnt)

        cellCtnt = "------------------------------------------------------------------------------------------"
        stkMisIfoStr.Append(cellCtnt)

        Dim existDBfileName As String = String.Empty

        ' The report goes to the user's temp folder. Its name is built from the text of fileName
        ' after its last backslash, then "_STKVER_" and a 12-hour timestamp with AM/PM. Each run
        ' gets a new file unless two runs finish within the same second.
        existDBfileName = System.IO.Path.GetTempPath & fileName.Substring(fileName.LastIndexOf("\") + 1) & "_STKVER_" & Format(Now, "ddMMyyhhmmsstt") & ".txt"
        ' False overwrites a file of the same name instead of appending to it.
        My.Computer.FileSystem.WriteAllText(existDBfileName, stkMisIfoStr.ToString, False)

        ' Recursive calls pass IsShowProgressOnce False, so the window stays open for the next
        ' product and the "*" loop closes it when it is done.
        If IsShowProgressOnce Then JK_CloseProgressbar()


        If showAlert = True Then

            Dim res As MsgBoxResult = MsgBox("Product Verification Completed Successfully." & vbNewLine & vbNewLine & "Do You Want To View Log File?", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Stock Verification" & prdNoCriteria)
            ' Opens the report with whatever program the system associates with .txt files.
            If (res = vbYes) Then Call Process.Start(existDBfileName)
        End If

        Exit Sub
' Target of On Error: execution resumes at the statement after the one that raised the error.
errHand:
        Resume Next
    End Sub

End Module
