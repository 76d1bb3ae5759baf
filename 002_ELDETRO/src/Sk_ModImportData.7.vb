' Copies replacement-in vouchers whose Creditdate falls in a date range from the source tables,
' read through con1 and P_Db1, into the database file named by P_Tdb. Vouchers whose number
' already exists in P_Db are skipped. For each new voucher, it first has the party, product and
' tax-plan helpers bring across the master records it refers to, then appends the header and
' detail rows, then adjusts stock per product and batch. Target rows are probed through P_Db with
' do-nothing UPDATEs, whose RecordsAffected count shows whether a row matched. The numbers of
' imported vouchers are kept in a comma list that the undo branch uses.
Imports VB = Microsoft.VisualBasic
Imports System
Imports ADODB
Imports Microsoft.Office.Interop.Access.Dao
Imports ICSharpCode.SharpZipLib.Zip
Imports pmsCommonNet4v2.CommonClass
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Serialization

Partial Module Sk_ModImportData

    ''' <summary>
    ''' Returns the count of imported vouchers, kept in i. p_Dt1 and p_Dt2 go straight into Jet
    ''' #date# literals, so Jet must be able to read them as dates. Copied Stock rows put Quantity
    ''' first and P_StockFld after it, with no column list on the INSERT, so together they must line
    ''' up by position with the target Stock columns.
    ''' </summary>
    Public Function Sk_ImportRplIn(ByVal P_Name As String, ByVal p_Dt1 As String, ByVal p_Dt2 As String, ByRef P_Db As Database, ByRef P_Db1 As Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByVal P_StockFld As String, Optional ByRef P_Cancel As Boolean = False)
        ' With Resume Next, any failing statement, such as a null field assigned to an Integer, is
        ' skipped and the loop carries on, so a voucher can be partly copied without the caller
        ' seeing an error.
        On Error GoTo ErrPart
        ' Null text arguments become empty strings so the later concatenation and ToUpper calls do
        ' not fail.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        Dim MissingCode As Integer
        Dim n As Integer
        Dim i As Integer
        Dim ErrCount As Integer
        Dim Remark As String
        Dim Pcd As Integer
        Dim Pno As Object
        Dim TaxPlan As Object
        Dim K As Integer
        Dim Actbatch As String
        Dim Actdqty As Double
        Dim TrinSale As String
        Dim TrinSaleDet As String
        Dim Status As String
        Dim SqlStr As String
        Dim errno As Integer
        Dim errstr As String
        Dim Srno As Integer
        Dim TempVrno As String
        Dim TempVrnos As String
        Dim RsTab1 As ADODB.Recordset = New ADODB.Recordset
        Dim RsTab2 As ADODB.Recordset = New ADODB.Recordset
        Dim RsTab3 As ADODB.Recordset = New ADODB.Recordset
        Dim rs As ADODB.Recordset = New ADODB.Recordset
        TrinSale = "Replacein"
        TrinSaleDet = "Replaceindetail"
        Dim itemarr1 As String = Nothing
        Dim itemarr2 As String = Nothing
        ' The column lists from Sk_TablesSameField serve as the SELECT lists of the header and
        ' detail copies, so the INSERTs carry only those columns.
        itemarr1 = Sk_TablesSameField(TrinSale, TrinSale, Con, con1, "")
        itemarr2 = Sk_TablesSameField(TrinSaleDet, TrinSaleDet, Con, con1, "")
        ' A static cursor is used so that RecordCount gives a real count.
        SqlStr = "Select * From " & TrinSale & " Where Creditdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
        rs.Open(SqlStr, con1, ADODB.CursorTypeEnum.adOpenStatic)
        Dim Rc As Integer
        Rc = rs.RecordCount
        If Rc > 0 Then
            errno = Rc + 2
        End If
        Srno = 1
        errstr = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        While Not rs.EOF
            TempVrno = rs.Fields("Creditno").Value
            ' Doubles single quotes so the number can sit inside a quoted SQL literal.
            TempVrno = Replace(TempVrno, "'", "''")
            ' Setting Creditno to itself changes nothing; it only lets RecordsAffected report
            ' whether the target already holds a voucher with this numeric value. Matching uses
            ' Val, so "0012" and "12" count as the same voucher.
            P_Db.Execute("Update " & TrinSale & " Set Creditno = Creditno Where Val(Creditno) = '" & TempVrno.Trim & "'")
            n = P_Db.RecordsAffected
            If n = 0 Then
                Pcd = rs.Fields("Pcode").Value
                ' Master records are brought across before the voucher rows so the copied header
                ' and lines find their party, product and tax plan in the target.
                If VB.Val(Pcd) > 0 Then
                    Sk_CheckExportParty(Pcd, P_Db, P_Db1, Con, con1, P_Tdb)
                End If
                Dim RS1 As String = Nothing
                RS1 = "Select " & TrinSaleDet & ".* From " & TrinSale & " INNER JOIN " & TrinSaleDet & " On " & TrinSale & ".Creditno = " & TrinSaleDet & ".Creditno Where Val(" & TrinSale & ".Creditno) = '" & TempVrno.Trim & "'"
                RsTab1.Open(RS1, con1, CursorTypeEnum.adOpenStatic)
                K = RsTab1.RecordCount
                If K > 0 Then
                    ' Every detail line is scanned, so the same product or tax type can be passed
                    ' to the check helpers more than once.
                    Do While Not RsTab1.EOF
                        Pno = RsTab1.Fields("Pno1").Value
                        If VB.Val(Pno) > 0 Then
                            Sk_CheckExportProduct(Pno, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        TaxPlan = RsTab1.Fields("Taxtype").Value
                        If TaxPlan.ToString.Trim <> "" Then
                            Sk_CheckExportTaxPlan(TaxPlan, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        RsTab1.MoveNext()
                    Loop
                End If
                ' RsTab1 is reused for the next query, and Open fails on a recordset that is still
                ' open, so it is closed here.
                If RsTab1 IsNot Nothing Then RsTab1.Close()

                ' The header, then the details, are appended to the file P_Tdb by a Jet INSERT ...
                ' IN, selecting from the tables P_Db1 sees and filtering on the same numeric
                ' voucher number.
                P_Db1.Execute("INSERT Into " & TrinSale & " In '" & P_Tdb & "' Select " & itemarr1 & " From " & TrinSale & " Where Val(Creditno) = '" & TempVrno.Trim & "'", Type.Missing)
                P_Db1.Execute("INSERT Into " & TrinSaleDet & " In '" & P_Tdb & "' Select " & itemarr2 & " From " & TrinSaleDet & " Where Val(Creditno) = '" & TempVrno.Trim & "'", Type.Missing)
                ' Builds the list of imported numbers for the undo branch's IN clause, for example
                ' "12" and then "12,15".
                If TempVrnos = "" Then
                    TempVrnos = Val(TempVrno)
                Else
                    TempVrnos = TempVrnos & "," & Val(TempVrno)
                End If
                ' Sums Quantity plus quantityfree per product, batch and status so stock moves
                ' once per group: two status F lines of product 5, batch B1, with 10+2 and 3+0
                ' give a Qty of 15.
                SqlStr = "Select " & TrinSaleDet & ".Pno1 As Pno1 ," & TrinSaleDet & ".Batchno As Batchno," & TrinSaleDet & ".Status As Status,Sum(" & TrinSaleDet & ".Quantity + " & TrinSaleDet & ".quantityfree) As Qty From " & TrinSaleDet & " Where Val(" & TrinSaleDet & ".Creditno) = '" & TempVrno.Trim & "' Group By " & TrinSaleDet & ".Pno1," & TrinSaleDet & ".Batchno," & TrinSaleDet & ".Status"
                RsTab1.Open(SqlStr, con1, CursorTypeEnum.adOpenStatic)
                Rc = RsTab1.RecordCount
                If Rc > 0 Then
                    Do While Not RsTab1.EOF
                        ' Null or blank fields fall back to 0 or an empty string so the stock
                        ' statements always get a value.
                        If Not IsDBNull(RsTab1.Fields("Pno1").Value) Then
                            If RsTab1.Fields("Pno1").Value.ToString <> "" Then
                                MissingCode = RsTab1.Fields("Pno1").Value
                            Else
                                MissingCode = 0
                            End If
                        Else
                            MissingCode = 0
                        End If
                        If Not IsDBNull(RsTab1.Fields("Batchno").Value) Then
                            If RsTab1.Fields("Batchno").Value.ToString <> "" Then
                                Actbatch = RsTab1.Fields("Batchno").Value
                            Else
                                Actbatch = ""
                            End If
                        Else
                            Actbatch = ""
                        End If
                        Actbatch = Replace(Actbatch, "'", "''")

                        If Not IsDBNull(RsTab1.Fields("Qty").Value) Then
                            If RsTab1.Fields("Qty").Value.ToString <> "" Then
                                Actdqty = RsTab1.Fields("Qty").Value
                            Else
                                Actdqty = 0
                            End If
                        Else
                            Actdqty = 0
                        End If
                        If Not IsDBNull(RsTab1.Fields("Status").Value) Then
                            If RsTab1.Fields("Status").Value.ToString <> "" Then
                                Status = RsTab1.Fields("Status").Value
                            Else
                                Status = ""
                            End If
                        Else
                            Status = ""
                        End If
                        ' Status F groups add their quantity to the target Stock row matched on
                        ' numeric Pno1 and trimmed Batchno; with a Qty of 15 and a stock of 40,
                        ' the row becomes 55.
                        If Status = "F" Then
                            P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & VB.Val(Actdqty) & " ) Where Val(Stock.Pno1) = '" & MissingCode & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Actbatch.Trim & "'", Type.Missing)
                            n = P_Db.RecordsAffected
                            If VB.Val(n) = 0 Then
                                ' When no target row matched, the first source Stock row for that
                                ' product and batch is copied into P_Tdb, with Quantity replaced
                                ' by the group's Qty.
                                P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & VB.Val(Actdqty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & MissingCode & "' And Ltrim(Rtrim(Batchno)) = '" & Actbatch.Trim & "'", Type.Missing)
                            End If
                        Else
                            ' Other statuses leave quantity alone; this do-nothing UPDATE only
                            ' tests whether the product and batch already exist in target Stock.
                            P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & MissingCode & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Actbatch.Trim & "'", Type.Missing)
                            n = P_Db.RecordsAffected
                            If VB.Val(n) = 0 Then
                                ' A missing row is still created so the batch exists in the
                                ' target, but its Quantity is 0 because these lines add no stock.
                                Actdqty = 0
                                P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & VB.Val(Actdqty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & MissingCode & "' And Ltrim(Rtrim(Batchno)) = '" & Actbatch.Trim & "'", Type.Missing)
                            End If

                        End If
                        RsTab1.MoveNext()
                    Loop
                End If
                If RsTab1 IsNot Nothing Then RsTab1.Close()
                i = i + 1
            End If
            Remark = P_Name.ToString.ToUpper & " : " & rs.Fields("Creditno").Value
            ' Undo branch: reverses stock for the status F lines of every voucher in TempVrnos,
            ' deletes those headers and details from P_Db, closes the reader and leaves without
            ' setting a return value.
            If VB.Val(ErrCount) > 0 Then
                ' Stock is reduced by each detail line's quantity plus free quantity, joined on
                ' batch and product, which mirrors the per-group addition made above.
                P_Db.Execute("UPDATE (" & TrinSale & " INNER JOIN " & TrinSaleDet & " ON " & TrinSale & ".Creditno = " & TrinSaleDet & ".creditno) INNER JOIN stock ON (" & TrinSaleDet & ".batchno = stock.batchno) AND (" & TrinSaleDet & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & TrinSaleDet & ".quantity - " & TrinSaleDet & ".quantityfree) Where " & TrinSale & ".Creditno In (" & TempVrnos & ") And " & TrinSaleDet & ".Status = 'F'", Type.Missing)
                ' Headers and details are deleted only after the stock update, because that update
                ' joins through them.
                P_Db.Execute("Delete * From " & TrinSale & " Where Creditno In (" & TempVrnos & ")", Type.Missing)
                P_Db.Execute("Delete * From " & TrinSaleDet & " Where Creditno In (" & TempVrnos & ")", Type.Missing)
                If rs IsNot Nothing Then rs.Close()
                Exit Function
            End If
            rs.MoveNext()
        End While
        If rs IsNot Nothing Then rs.Close()
        ' Counts only vouchers for which n was 0, so vouchers already present in the target are
        ' not included.
        Sk_ImportRplIn = i
        Exit Function
ErrPart:
        ' Execution continues at the statement after the one that failed.
        Resume Next
    End Function

End Module
