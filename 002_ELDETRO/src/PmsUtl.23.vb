' Keeps the per-godown stock table stockgodown in step with the stock movement tables, either by
' rebuilding it from every transaction table or by applying one quantity change.
' asVerifyStockGodown runs one large UNION ALL query that sums inflows and outflows per product,
' batch and godown. It folds those sums into stockgodown row by row, then copies entdate and mrp
' across from stock. In quiet mode it handles one product and batch inside a transaction on the
' shared connection, so the delete, the rebuild and the closing update commit or roll back
' together. asUpdateGodownStockFromInvoice instead adjusts a single stockgodown row through the
' DAO database, by an amount the caller passes and in a way chosen by a type code.
Imports ADODB
Partial Module PmsUtl
    ''' <summary>
    ''' With no arguments it asks for confirmation, shows the Wait form and rebuilds the whole
    ''' table; with pno1 and batchNo it rebuilds only that product and batch, and quiet suppresses
    ''' the prompt, the wait form and the completion message.
    ''' </summary>
    Public Sub asVerifyStockGodown(Optional pno1 As Long = 0, Optional batchNo As String = "", Optional quiet As Boolean = False)

        ' Outside quiet mode a failing statement is skipped and execution carries on with the next
        ' line.
        On Error Resume Next

        
        ' Quiet mode only ever works on one product and batch; with pno1 0 or a blank batch it
        ' returns at once instead of silently rebuilding everything.
        If quiet AndAlso (pno1 <= 0 OrElse String.IsNullOrWhiteSpace(batchNo)) Then Exit Sub
        If quiet Then
            ' In quiet mode an error jumps to L0, which closes recordsets and rolls back an open
            ' transaction.
            On Error GoTo L0
        End If

        ' True only while the quiet single-batch transaction is open, so L0 knows whether a
        ' rollback is needed.
        Dim dbTransOpenFlag As Boolean = False
        Dim ps_Cnt As Integer
        Dim pmx As Integer
        Dim pL_Sql_Where As String = String.Empty
        Dim pL_Sql_Where1 As String = String.Empty
        ' Single quotes are doubled so a batch number containing an apostrophe stays inside the
        ' SQL literal.
        Dim batchNoSql As String = batchNo.Replace("'", "''")

        If pno1 > 0 And batchNo.Trim <> "" Then
            ' pL_Sql_Where starts a WHERE clause; pL_Sql_Where1 starts with AND so it can follow
            ' the Status = 'F' filter some queries already have. Both stay empty for a full
            ' rebuild.
            pL_Sql_Where = " where a.pno1 = " & pno1 & " and a.batchno ='" & batchNoSql & "' "
            pL_Sql_Where1 = " and a.pno1 = " & pno1 & " and a.batchno ='" & batchNoSql & "' "
        End If
        Dim pL_Rs_Al, pL_Rs_Al_1 As Recordset
        Dim pL_Cnn_Al As Connection
        Dim p_Sql, p_Sql1, pL_Msg As String

        ' The confirmation and the Wait form appear only for a full rebuild, when no filter was
        ' built.
        If pL_Sql_Where.Trim = "" Then
            pL_Msg = String.Empty
            pL_Msg = "Do you want to verify Godown Stock?"
            If MsgBox(pL_Msg, vbQuestion + vbYesNo, "Verify Godown Stock") = vbNo Then
                Exit Sub
            Else
                Wait.MdiParent = pms.MDIForm1
                Wait.Command1.Text = "PROCESSING ! PLEASE WAIT .........."
                Wait.Show()
                Wait.ProgressBar1.Minimum = 0
                Wait.ProgressBar1.Maximum = 100
                Wait.Command1.Text = "PROCESSING ! PLEASE WAIT .........."
                Application.DoEvents()
            End If

        End If

        ' Every SELECT returns tp, batchno, pno1, qty, qty1, godownname, expdate, entdate in the
        ' same order so UNION ALL lines up. 'A' rows carry an inflow in Qty1 with qty 0, 'B' rows
        ' an outflow in Qty with qty1 0. A null godown becomes '' so it still groups and matches.
        Dim p_StrSql As New System.Text.StringBuilder
        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum([a].[quantity]+[a].[quantityfree]) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM prodstockopening AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        ' Sale lines count only when packno is null or Val gives 0; lines with a pack number are
        ' left out here, and Packdetail is summed on its own below.
        p_StrSql.Append("SELECT 'B' AS tp, a.batchno, a.pno1, Sum(IIf(Val(IIf([a].[packno] Is Null,'0',[a].[packno]))=0,[a].[quantity]+[a].[freequantity]+[a].repqty,0)) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM saledetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'B' AS tp, a.batchno, a.pno1, Sum([a].[quantity]+[a].[freequantity]+[a].repqty) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Packdetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'B' AS tp, a.batchno, a.pno1, Sum([a].[quantity]+[a].[freequantity]+[a].repqty) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Sampledetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'B' AS tp, a.batchno, a.pno1, Sum([a].[quantity]+[a].[freequantity]+[a].repqty) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Transferoutdetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'B' AS tp, a.batchno, a.pno1, Sum([a].[quantity]+[a].[freequantity]) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Shortagedetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")

        p_StrSql.Append("SELECT 'B' AS tp, a.batchno, a.pno1, Sum([a].[quantity]+[a].[freequantity]) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Breakagedetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")

        p_StrSql.Append(" SELECT 'B' AS tp, a.batchno, a.pno1, Sum([a].[quantity]+[a].[freequantity]) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Holddetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")

        p_StrSql.Append("SELECT 'B' AS tp, a.batchno, a.pno1, Sum([a].[quantity]+[a].[freequantity]) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Releasedetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")

        p_StrSql.Append("SELECT 'B' AS tp, a.batchno, a.pno1, Sum([a].[quantity]+[a].[freequantity]) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Replaceoutdetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        ' Debit, credit, replace-in and sales-return lines count only with Status 'F', which is
        ' why these queries append pL_Sql_Where1 instead of pL_Sql_Where.
        p_StrSql.Append(" SELECT 'B' AS tp, a.batchno, a.pno1, Sum([a].[quantity]+[a].[quantityfree]) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Debitdetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno)  where a.Status = 'F'" & pL_Sql_Where1 & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum([a].[quantity]+[a].[freequantity]) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Surplusdetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")

        ' Purchase lines, like sale lines, count only when PackNo is null or evaluates to zero.
        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum(IIf(Val(IIf([a].[PackNo] Is Null,'0',[a].[PackNo]))=0,[a].[qtybilled]+[a].[qtyfree]+[a].qtyrepl,0)) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Purchasedetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")

        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum([a].[Qtybilled]+[a].[qtyfree]+[a].[qtyrepl]) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Challandetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum([a].[quantity]+[a].[quantityfree]+[a].[qtyrepl]) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM creditdetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno)  WHERE a.Status = 'F'" & pL_Sql_Where1 & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum([a].[qtybilled]+[a].[qtyfree]+[a].qtyrepl) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Transferindetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum(a.quantity + a.quantityfree) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Replaceindetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno)  WHERE a.Status = 'F'" & pL_Sql_Where1 & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum(a.quantity + a.quantityfree) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Salesreturndetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno)  WHERE a.Status = 'F'" & pL_Sql_Where1 & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum(a.quantity + a.quantityfree) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM Packreturndetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append("SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum(a.quantity + a.quantityfree) AS Qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM toutreturndetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")

        p_StrSql.Append("SELECT 'B' AS tp, a.batchno, a.pno1, Sum(a.quantity + a.quantityfree) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM PurReturnDetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")
        p_StrSql.Append(" SELECT 'B' AS tp, a.batchno, a.pno1, Sum(a.quantity + a.quantityfree) AS Qty,0 as qty1, IIf([a].[godownname] Is Null,'',[a].[godownname]) AS godownname,b.expdate,b.entdate FROM TinReturnDetail AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.godownname,b.expdate,b.entdate UNION ALL ")

        ' Each stock transfer appears twice: as an inflow to ToGno here and as an outflow from
        ' FromGno in the next SELECT, so the two godowns move by the same quantity in opposite
        ' directions.
        p_StrSql.Append(" SELECT 'A' AS tp, a.batchno, a.pno1,0 as qty, Sum(a.quantity) AS Qty1, IIf([a].[ToGno] Is Null,'',[a].[ToGno]) AS godownname,b.expdate,b.entdate FROM StockTransfer AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.ToGno,b.expdate,b.entdate UNION ALL ")
        ' The last SELECT carries no trailing UNION ALL, so any new source table must be added
        ' before it.
        p_StrSql.Append(" SELECT 'B' AS tp, a.batchno, a.pno1, Sum(a.quantity) AS Qty,0 as qty1, IIf([a].[FromGno] Is Null,'',[a].[FromGno]) AS godownname,b.expdate,b.entdate FROM StockTransfer AS a LEFT JOIN stock AS b ON (a.pno1 = b.pno1) AND (a.batchno = b.batchno) " & pL_Sql_Where & " GROUP BY a.batchno, a.pno1, a.FromGno,b.expdate,b.entdate")


        p_Sql = p_StrSql.ToString

        ' Quiet mode uses the shared pms.G_Con and leaves it open; otherwise a private connection
        ' is opened from pms.ADOStrcnn and closed at the end.
        If quiet Then
            pL_Cnn_Al = pms.G_Con
        Else
            pL_Cnn_Al = New Connection
            pL_Cnn_Al.Open(pms.ADOStrcnn)
        End If

        pL_Rs_Al = New Recordset
        If pno1 > 0 And batchNo.Trim <> "" Then
            pL_Cnn_Al.BeginTrans()
            ' In quiet mode the transaction stays open after the delete so the removal, the
            ' re-adds and the closing update commit together; outside quiet mode the delete is
            ' committed at once and the flag stays False.
            dbTransOpenFlag = quiet
            pL_Cnn_Al.Execute("delete * from stockGodown where pno1=" & pno1 & " and batchno='" & batchNoSql & "'")
            If Not quiet Then
                pL_Cnn_Al.CommitTrans()
            End If
        Else
            pL_Cnn_Al.BeginTrans()
            ' A full rebuild empties stockGodown and commits that before the summing query runs.
            pL_Cnn_Al.Execute("delete * from stockGodown")
            pL_Cnn_Al.CommitTrans()
        End If
        pL_Rs_Al = New Recordset
        ' A static cursor gives real RecordCount and AbsolutePosition values for the progress bar.
        pL_Rs_Al.Open(p_Sql, pL_Cnn_Al, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Not quiet Then Wait.ProgressBar1.Maximum = Val(pL_Rs_Al.RecordCount)
        pL_Rs_Al_1 = New Recordset

        ' The same product, batch and godown can come back several times, once per source table
        ' and per stock expdate/entdate group, so each row is looked up in stockgodown and folded
        ' into the running quantity.
        Do While Not pL_Rs_Al.EOF
            If Not quiet Then
                Wait.ProgressBar1.Value = pL_Rs_Al.AbsolutePosition()
                Application.DoEvents()
            End If

            p_Sql1 = "select * from stockgodown where pno1=" & pL_Rs_Al.Fields("pno1").Value & " And batchno='" & pL_Rs_Al.Fields("batchno").Value.ToString.Replace("'", "''") & "' and godownname='" & pL_Rs_Al.Fields("godownname").Value.ToString.Replace("'", "''") & "'"
            pL_Rs_Al_1 = New Recordset
            pL_Rs_Al_1.Open(p_Sql1, pL_Cnn_Al, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
            pmx = pL_Rs_Al_1.RecordCount
            ' No matching row yet: a new record is added and the same add or subtract is applied
            ' to it.
            If pmx = 0 Then
                ps_Cnt = ps_Cnt + 1
                pL_Rs_Al_1.AddNew()
                pL_Rs_Al_1.Fields("pno1").Value = pL_Rs_Al.Fields("pno1").Value
                pL_Rs_Al_1.Fields("batchno").Value = pL_Rs_Al.Fields("batchno").Value
                If pL_Rs_Al.Fields("tp").Value = "A" Then
                    ' Example: the row holds 10, an 'A' row with Qty1 5 gives 15, then a 'B' row
                    ' with Qty 3 gives 12. Format to two decimals then Val rounds each operand to
                    ' two places, so 2.456 counts as 2.46.
                    pL_Rs_Al_1.Fields("quantity").Value = Val(Format(pL_Rs_Al_1.Fields("quantity").Value, "######0.00")) + Val(Format(pL_Rs_Al.Fields("qty1").Value, "######0.00"))
                Else
                    pL_Rs_Al_1.Fields("quantity").Value = Val(Format(pL_Rs_Al_1.Fields("quantity").Value, "#######0.00")) - Val(Format(pL_Rs_Al.Fields("qty").Value, "######0.00"))
                End If
                pL_Rs_Al_1.Fields("godownname").Value = pL_Rs_Al.Fields("godownname").Value
            Else
                ps_Cnt = ps_Cnt + 1
                If pL_Rs_Al.Fields("tp").Value = "A" Then
                    pL_Rs_Al_1.Fields("quantity").Value = Val(Format(pL_Rs_Al_1.Fields("quantity").Value, "######0.00")) + Val(Format(pL_Rs_Al.Fields("qty1").Value, "######0.00"))
                Else
                    pL_Rs_Al_1.Fields("quantity").Value = Val(Format(pL_Rs_Al_1.Fields("quantity").Value, "######0.00")) - Val(Format(pL_Rs_Al.Fields("qty").Value, "######0.00"))
                End If
            End If
            ' Update saves both a new record and a changed one; the recordset is closed each pass
            ' because a fresh one is opened for every source row.
            pL_Rs_Al_1.Update()

            If Not pL_Rs_Al_1 Is Nothing Then pL_Rs_Al_1.Close()

            pL_Rs_Al.MoveNext()
        Loop
        If Not pL_Rs_Al Is Nothing Then pL_Rs_Al.Close()
        If Not quiet Then Unload(Wait)

        ' Outside quiet mode the closing update gets its own transaction; in quiet mode the one
        ' begun before the delete is still open and is committed below.
        If Not quiet Then pL_Cnn_Al.BeginTrans()
        Dim strWhere1 As String = ""
        If (pno1 > 0) AndAlso (batchNo.Trim <> "") Then strWhere1 = " where stockgodown.pno1=" & pno1 & " and stockgodown.batchno='" & batchNoSql & "'"
        ' An Access join-UPDATE copies entdate and mrp from stock for the matching product and
        ' batch; strWhere1 limits it to one batch in single mode, otherwise every row is
        ' refreshed.
        pL_Cnn_Al.Execute("update stockgodown inner join stock on stockgodown.pno1=stock.pno1 and stockgodown.batchno=stock.batchno set stockgodown.entdate=stock.entdate, stockgodown.mrp=stock.mrp " & strWhere1)
        pL_Cnn_Al.CommitTrans()
        ' Cleared after the commit so a later error does not try to roll back work already
        ' committed.
        dbTransOpenFlag = False

        If Not quiet Then pL_Cnn_Al.Close()
        ' Only a full rebuild reports completion; single-batch runs finish without a message.
        If pL_Sql_Where.Trim = "" Then MsgBox("Godown Stock Verification completed successfully.", vbInformation, "Godown Stock Verification")

        pL_Rs_Al_1 = Nothing
        pL_Rs_Al = Nothing
        Exit Sub

L0:
        ' The description is read first because the following On Error statement resets Err.
        Dim errDesc As String = Err.Description
        On Error Resume Next

        If Not pL_Rs_Al_1 Is Nothing AndAlso pL_Rs_Al_1.State <> 0 Then pL_Rs_Al_1.Close()
        If Not pL_Rs_Al Is Nothing AndAlso pL_Rs_Al.State <> 0 Then pL_Rs_Al.Close()
        ' Rolls back only when the quiet transaction is still open, undoing the delete and the
        ' partial rebuild of this batch.
        If dbTransOpenFlag Then pL_Cnn_Al.RollbackTrans()
        ' The warning names the product and batch and appends the original error text so the user
        ' can check the entry.
        MsgBox("Godown stock could not be refreshed for product " & pno1 & ", batch " & batchNo & "." & vbCrLf & "The transfer entry may already be saved. Please check it before saving again." & vbCrLf & errDesc, vbExclamation, "Godown Stock Refresh")
    End Sub

    ''' <summary>
    ''' Changes one stockgodown row in place instead of rebuilding, and does nothing when godown
    ''' tracking is off.
    ''' </summary>
    Public Sub asUpdateGodownStockFromInvoice(ByVal asGodownName As String, ByVal asProductCode As Integer, ByVal asBatchNO As String, ByVal asQuantity As Double, ByVal asType_Renamed As Short, Optional asMRP As Double = 0, Optional asEntDate As String = "")
        ' Any failing statement is skipped, so a failed update or insert leaves stockgodown
        ' unchanged without a message.
        On Error Resume Next
        ' The "godown" parameter switches godown tracking off; then no work is done.
        If KbModCommonForAll.GetParameterDataTable("godown", False, 0) = False Then Exit Sub
        Dim sqlstr As String = String.Empty
        Dim x As Short
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        ' Quotes are doubled in both text keys so they stay inside the SQL literals built below.
        asBatchNO = Replace(asBatchNO, "'", "''")
        asGodownName = Replace(asGodownName, "'", "''")
        'asType 0=billing, 1=Deleting REcord from billing
        ' asType 2=Return
        ' asType2 = 3 = Stock Transfer In/Out
        If asType_Renamed = 2 Then
            ' Type 2 subtracts asQuantity; if no row exists for that product, batch and godown the
            ' UPDATE matches nothing and no row is created.
            sqlstr = "Update stockgodown set quantity=quantity-" & asQuantity & " where pno1=" & asProductCode & " and batchno='" & asBatchNO & "' and godownname='" & asGodownName & "'"
            pms.Db.Execute(sqlstr)
        ElseIf asType_Renamed = 1 Then
            ' Type 1 adds the quantity back, checking first whether the row exists, because this
            ' is the only branch that creates a row.
            sqlstr = "Select * from stockgodown where pno1=" & asProductCode & " and batchno='" & asBatchNO & "' and godownname='" & asGodownName & "'"
            rs = pms.Db.OpenRecordset(sqlstr, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            x = 0
            x = rs.RecordCount
            ' A count above zero means the row exists, so it is increased rather than inserted
            ' again.
            If x > 0 Then
                sqlstr = "Update stockgodown set quantity=quantity+" & asQuantity & " where pno1=" & asProductCode & " and batchno='" & asBatchNO & "' and godownname='" & asGodownName & "'"
                pms.Db.Execute(sqlstr)
            Else
                ' entdate is written only when given; CDate parses the text and Format writes it
                ' as MM/dd/yyyy between # signs, the Access date literal form.
                If asEntDate = "" Then
                    sqlstr = "Insert into stockgodown (pno1, batchno, quantity,godownname,mrp)values(" & asProductCode & ",'" & asBatchNO & "'," & asQuantity & ",'" & asGodownName & "'," & asMRP & ")"
                Else
                    sqlstr = "Insert into stockgodown (pno1, batchno, quantity,godownname,mrp,entdate)values(" & asProductCode & ",'" & asBatchNO & "'," & asQuantity & ",'" & asGodownName & "'," & asMRP & ",#" & Format(CDate(asEntDate), "MM/dd/yyyy") & "#)"
                End If

                pms.Db.Execute(sqlstr)
            End If
            ' rs is opened only in this branch, so it is closed here.
            If Not rs Is Nothing Then rs.Close()
        ElseIf asType_Renamed = 3 Then
            ' Type 3 adds only to an existing row; values other than 1, 2 and 3 match no branch
            ' and leave the table unchanged.
            sqlstr = "Update stockgodown set quantity=quantity+" & asQuantity & " where pno1=" & asProductCode & " and batchno='" & asBatchNO & "' and godownname='" & asGodownName & "'"
            pms.Db.Execute(sqlstr)
        End If
        sqlstr = Nothing
        rs = Nothing
    End Sub

End Module
