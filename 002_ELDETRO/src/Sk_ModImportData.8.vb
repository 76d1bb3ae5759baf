' Copies stock-adjustment vouchers (breakage/expiry, hold, shortage, surplus, release and
' replace-out) dated within a range from the connection con1 into the database opened as P_Db and
' the file named by P_Tdb. A voucher is skipped if its number already exists in P_Db. For each new
' voucher, its party, products and, for replace-out, tax plans are first passed to the
' Sk_CheckExport helpers. Then the header and detail rows are appended, and the stock is adjusted
' per product and batch. Callers get back the number of vouchers copied.
Imports ADODB
Imports Ionic.Zip
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports System.Text.RegularExpressions
Imports pmsCommonNet4v2
Imports pmsCommonNet4v2.pms
Partial Module Sk_ModImportData

    ''' <summary>
    ''' P_Name picks the header/detail table pair and the stock sign. P_Dt1 and P_Dt2 are pasted
    ''' between # delimiters, so they must already be in a date format the Jet SQL parser accepts.
    ''' P_StockFld is a column list for the stock insert; Quantity is supplied separately, so the
    ''' list must not include it.
    ''' </summary>
    Public Function Sk_ImportOthers(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_StockFld As Object, Optional ByRef P_Cancel As Boolean = False)
        ' Any runtime error resumes at the next statement. A failed query or insert does not stop
        ' the loop; it just leaves that step undone.
        On Error GoTo ErrorHandler
        Dim inv As Integer
        Dim Cnt As Integer
        Dim RsTmp As New Recordset, Rs As New Recordset, Rs1 As New Recordset, Rstmp1 As New Recordset
        Dim SqlStr, InvStr, SaleStr, ProcessFld As String
        Dim SchDetailStk As String
        Dim Pno1 As Integer, BatchNo As String
        Dim AllInv As String
        Dim ImportCnt As Integer, VchCnt As Integer
        Dim ImportedCnt As Integer, DeleteCnt As Integer
        Dim T As String
        Dim TableName, TableDetailName As String
        Dim ImportMsg As String, ChkNo As Integer, Pcode As Integer
        Dim Pno As Object, TaxPer As Object, QtyStock As Double
        Dim UpdChk As Integer

        ' These ByRef arguments are replaced with empty strings when Nothing, so the later string
        ' comparisons and SQL concatenation do not meet a null reference.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""

        If P_Name = "BREAKAGE/EXPIRY" Then
            TableName = "Breakage"
            TableDetailName = "Breakagedetail"
        End If

        If P_Name = "HOLD" Then
            TableName = "Hold"
            TableDetailName = "Holddetail"
        End If

        If P_Name = "SHORTAGE" Then
            TableName = "Shortage"
            TableDetailName = "Shortagedetail"
        End If

        If P_Name = "SURPLUS" Then
            TableName = "Surplus"
            TableDetailName = "Surplusdetail"
        End If

        If P_Name = "RELEASE" Then
            TableName = "Release"
            TableDetailName = "Releasedetail"
        End If

        If P_Name = "REPLACE OUT" Then
            TableName = "Replaceout"
            TableDetailName = "Replaceoutdetail"
        End If
        ' Sk_TablesSameField builds the column lists used in the two INSERT ... SELECT statements
        ' below: ProcessFld for the header table and InvStr for the detail table.
        ProcessFld = Sk_TablesSameField(TableName, TableName, Con, con1, "")
        InvStr = Sk_TablesSameField(TableDetailName, TableDetailName, Con, con1, "")

        ' Cursor type 3 is a static cursor, which makes RecordCount return the real row count
        ' instead of -1.
        SqlStr = "Select * From " & TableName & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        RsTmp.Open(SqlStr, con1, 3, -1)
        Cnt = RsTmp.RecordCount
        If Cnt > 0 Then
            ImportCnt = Cnt + 2
        End If
        VchCnt = 1


        ImportMsg = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        Do While RsTmp.EOF = False

            inv = RsTmp.Fields("Invno").Value

            ' Setting Invno to itself changes no data. RecordsAffected still counts the matching
            ' rows, so this works as an existence test for the voucher in P_Db.
            P_Db.Execute("Update " & TableName & " Set Invno = Invno Where Val(Invno) = '" & inv.ToString.Trim & "'")
            ChkNo = P_Db.RecordsAffected
            ' Only vouchers absent from P_Db are copied. Running the import twice over the same
            ' dates therefore does not duplicate vouchers or apply their stock twice.
            If ChkNo = 0 Then

                Pcode = RsTmp.Fields("Pcode").Value
                If Val(Pcode) > 0 Then
                    Sk_CheckExportParty(Pcode, P_Db, P_Db1, Con, con1, P_Tdb)
                End If

                ' The detail rows are scanned first so that every referenced product, and for
                ' replace-out every tax percentage, is exported before the voucher rows that refer
                ' to them.
                SaleStr = "Select " & TableDetailName & ".* From " & TableName & " INNER JOIN " & TableDetailName & " On " & TableName & ".Invno = " & TableDetailName & ".Invno Where Val(" & TableName & ".Invno) = '" & inv.ToString.Trim() & "'"
                Rs.Open(SaleStr, con1, 3, -1)
                Cnt = Rs.RecordCount
                If Cnt > 0 Then
                    Do While Rs.EOF = False
                        Pno = Rs.Fields("Pno1").Value
                        If Val(Pno) > 0 Then
                            Sk_CheckExportProduct(Pno, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        If P_Name = "REPLACE OUT" Then
                            TaxPer = Rs.Fields("Taxper").Value
                            If TaxPer.ToString.Trim <> "" Then
                                Sk_CheckExportTaxPlan(TaxPer, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                        End If
                        Rs.MoveNext()
                    Loop
                End If
                ' Rs is reused for the stock query below. An ADODB recordset has to be closed
                ' before it can be opened again.
                If Not Rs Is Nothing Then
                    Rs.Close()
                End If

                ' The INSERT ... IN form runs on P_Db1's database and appends the selected columns
                ' into the external file P_Tdb. The header is copied before its detail rows.
                P_Db1.Execute("INSERT Into " & TableName & " In '" & P_Tdb & "' Select " & ProcessFld & " From " & TableName & " Where Val(Invno) = '" & LTrim(RTrim(inv)) & "'")
                P_Db1.Execute("INSERT Into " & TableDetailName & " In '" & P_Tdb & "' Select " & InvStr & " From " & TableDetailName & " Where Val(Invno) = '" & LTrim(RTrim(inv)) & "'")
                ' Collects the imported voucher numbers as a comma-separated list.
                If AllInv = "" Then
                    AllInv = Val(inv)
                Else
                    AllInv += "," & Val(inv)
                End If

                ' Groups this voucher's detail lines by product and batch and sums paid plus free
                ' quantity. For example, lines (Pno1 12, batch B1, quantity 10, free 2) and (12,
                ' B1, 5, 0) give one row with Qty 17.
                SchDetailStk = "Select " & TableDetailName & ".Pno1 As Pno1 ," & TableDetailName & ".Batchno As Batchno,Sum(" & TableDetailName & ".Quantity + " & TableDetailName & ".freequantity ) As Qty From " & TableDetailName & " Where Val(" & TableDetailName & ".Invno) = '" & inv.ToString.Trim & "' Group By " & TableDetailName & ".Pno1 ," & TableDetailName & ".Batchno"
                Rs.Open(SchDetailStk, con1, 3, -1)
                Cnt = Rs.RecordCount
                If Cnt > 0 Then
                    Do While Rs.EOF = False
                        ' Null or empty values fall back to product 0, an empty batch and quantity
                        ' 0, so a blank field never reaches the SQL text as Null.
                        If Not IsDBNull(Rs.Fields("Pno1").Value) Then
                            If Rs.Fields("Pno1").Value.ToString <> "" Then
                                Pno1 = Rs.Fields("Pno1").Value
                            Else
                                Pno1 = 0
                            End If
                        Else
                            Pno1 = 0
                        End If
                        If Not IsDBNull(Rs.Fields("Batchno").Value) Then
                            If Rs.Fields("Batchno").Value.ToString <> "" Then
                                BatchNo = Rs.Fields("Batchno").Value
                            Else
                                BatchNo = ""
                            End If
                        Else
                            BatchNo = ""
                        End If
                        If Not IsDBNull(Rs.Fields("Qty").Value) Then
                            If Rs.Fields("Qty").Value.ToString <> "" Then
                                QtyStock = Rs.Fields("Qty").Value
                            Else
                                QtyStock = 0
                            End If
                        Else
                            QtyStock = 0
                        End If
                        ' Breakage/expiry, hold, shortage and replace-out take goods out of stock,
                        ' so their quantity is negated. Surplus and release keep it positive. In
                        ' the example above, a HOLD voucher subtracts 17 and a SURPLUS voucher
                        ' adds 17.
                        If P_Name = "BREAKAGE/EXPIRY" Then
                            QtyStock = -Val(QtyStock)
                        End If
                        If P_Name = "HOLD" Then
                            QtyStock = -Val(QtyStock)
                        End If
                        If P_Name = "SHORTAGE" Then
                            QtyStock = -Val(QtyStock)
                        End If
                        If P_Name = "REPLACE OUT" Then
                            QtyStock = -Val(QtyStock)
                        End If

                        ' Both sides are compared as trimmed text, and single quotes in the batch
                        ' number are doubled so it stays a valid SQL literal.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(QtyStock) & " ) Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & BatchNo.Trim.Replace("'", "''") & "'")
                        UpdChk = P_Db.RecordsAffected

                        'Stock Insert
                        If Val(UpdChk) = 0 Then
                            ' When P_Db has no stock row for this product and batch, one is
                            ' created in P_Tdb. It copies the first matching row from P_Db1's
                            ' Stock with Quantity replaced by the signed quantity. If P_Db1 has no
                            ' such row either, nothing is inserted.
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(QtyStock) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Batchno)) = '" & BatchNo.Trim.Replace("'", "''") & "'")
                        End If
                        Rs.MoveNext()
                    Loop
                End If

                If Not Rs Is Nothing Then
                    Rs.Close()
                End If

                ' Counts only vouchers that passed the existence check; vouchers that were skipped
                ' are not counted.
                ImportedCnt = ImportedCnt + 1
            End If
            T = P_Name.ToString.ToUpper & " : " & RsTmp.Fields("Invno").Value
            If Val(DeleteCnt) > 0 Then
                If P_Name = "BREAKAGE/EXPIRY" Or P_Name = "HOLD" Or P_Name = "SHORTAGE" Or P_Name = "REPLACE OUT" Then
                    P_Db.Execute("UPDATE (" & TableName & " INNER JOIN " & TableDetailName & " ON " & TableName & ".Invno = " & TableDetailName & ".Invno) INNER JOIN stock ON (" & TableDetailName & ".batchno = stock.batchno) AND (" & TableDetailName & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & TableDetailName & ".quantity + " & TableDetailName & ".freequantity) Where " & TableName & ".Invno In (" & AllInv & ")")
                Else
                    P_Db.Execute("UPDATE (" & TableName & " INNER JOIN " & TableDetailName & " ON " & TableName & ".Invno = " & TableDetailName & ".Invno) INNER JOIN stock ON (" & TableDetailName & ".batchno = stock.batchno) AND (" & TableDetailName & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & TableDetailName & ".quantity - " & TableDetailName & ".freequantity) Where " & TableName & ".Invno In (" & AllInv & ")")
                End If
                P_Db.Execute("Delete * From " & TableName & " Where Invno In (" & AllInv & ")")
                P_Db.Execute("Delete * From " & TableDetailName & " Where Invno In (" & AllInv & ")")
                If Not RsTmp Is Nothing Then
                    RsTmp.Close()
                End If
                Exit Function
            End If
            RsTmp.MoveNext()
        Loop

        If Not RsTmp Is Nothing Then
            RsTmp.Close()
        End If
        ' The return value is the number of vouchers copied. It is 0 when no voucher in the date
        ' range was new.
        Sk_ImportOthers = ImportedCnt
        DeleteCnt = Nothing
        ImportedCnt = Nothing
        ImportCnt = Nothing
        VchCnt = Nothing
        inv = Nothing
        Cnt = Nothing
        Pno1 = Nothing
        BatchNo = Nothing
        AllInv = Nothing
        T = Nothing
        TableName = Nothing
        TableDetailName = Nothing
        ImportMsg = Nothing
        ChkNo = Nothing
        Pcode = Nothing
        Pno = Nothing
        TaxPer = Nothing
        QtyStock = Nothing
        UpdChk = Nothing
        Rs1 = Nothing
        RsTmp = Nothing
        Rs = Nothing
        Rstmp1 = Nothing
        SchDetailStk = Nothing
        SqlStr = Nothing
        InvStr = Nothing
        SaleStr = Nothing
        ProcessFld = Nothing
        Exit Function
' Resume Next sends control to the statement after the one that failed, and the function carries
' on from there.
ErrorHandler:
        Resume Next
    End Function

End Module
