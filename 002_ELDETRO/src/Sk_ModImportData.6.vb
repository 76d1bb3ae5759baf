' Copies credit or debit vouchers dated within a range from one Access database into another and
' adjusts stock to match. For each voucher read through con1, a no-op update on P_Db tests whether
' its number already exists there. A new voucher has its party, products and tax plans exported
' first. Its master, detail and optional Adjustvalue rows are then appended into the database at
' path P_Tdb through P_Db1, followed by stock changes per product and batch. An existing credit is
' copied again under fresh sequential numbers only when P_NewCredit is positive, and every
' processed voucher is marked in use in an invoice-number list, with its XXX rows removed after
' the loop.
Imports Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports System.Math
Imports Microsoft.Office.Interop.Access

Partial Module Sk_ModImportData

    ''' <summary>
    ''' Returns, as Object, the count of vouchers copied. P_Name selects the table pair and must be
    ''' exactly "CREDIT" or "DEBIT". p_Dt1 and p_Dt2 are pasted between # delimiters, so they must
    ''' be in a date form Access can read.
    ''' </summary>
    Function Sk_ImportCreditDebit(ByVal P_Name As String, ByVal p_Dt1 As String, ByVal p_Dt2 As String, ByRef P_Db As Dao.Database, ByRef P_Db1 As Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByVal P_StockFld As String, Optional ByRef P_Cancel As Boolean = False, Optional ByVal P_NewCredit As String = "") As Object
        ' Any runtime error jumps to err_, whose Resume Next continues at the statement after the
        ' one that failed, so a failed query or copy is passed over and the loop goes on.
        On Error GoTo err_

        Dim intProdCode As Integer
        Dim sngQty As Double
        Dim strBatchNo As String
        Dim strStatus As String
        Dim intAffectRecords As Integer
        Dim intRecCnt As Integer
        Dim intChkVoucher As Integer
        Dim strCancel As String
        Dim intPno1 As Integer
        Dim strValStr As String
        Dim strChar As String
        Dim intCount As Integer
        Dim lngNewCreditNo As Integer
        Dim intCn As Integer
        Dim intImported As Integer
        Dim objTTaxType As Object
        Dim strQuest As String
        Dim strTCrQry As String
        Dim strTDrQry As String
        Dim strTStatus As String
        Dim strTblName As String
        Dim strTDetail As String
        Dim objTFields As Object
        Dim objTDetailFields As Object
        Dim strTAdjustValue As String
        Dim rcoCrDr As New ADODB.Recordset
        Dim rcoCrDrDetail As New ADODB.Recordset
        Dim rcoCrDrToSameDBTbl As New ADODB.Recordset
        Dim strMsg As String
        Dim intCntAll As Integer
        Dim intYesNo As Integer
        Dim strValStrDel As String


        ' Both voucher kinds keep their number in a column named Creditno and their date in
        ' Creditdate. strValStr is the Type list that limits Adjustvalue copies and deletes to
        ' rows whose Val(Type) is 0.
        If P_Name = "CREDIT" Then strTblName = "Credit" : strTDetail = "Creditdetail" : strValStr = "'0','0'"
        If P_Name = "DEBIT" Then strTblName = "Debit" : strTDetail = "Debitdetail" : strValStr = "'0','0'"


        ' Column lists built by Sk_TablesSameField for the master and detail tables are pasted as
        ' the SELECT list of the plain copies further down.
        objTFields = SK_ModExportData.Sk_TablesSameField(strTblName, strTblName, Con, con1, "")
        objTDetailFields = SK_ModExportData.Sk_TablesSameField(strTDetail, strTDetail, Con, con1, "")

        ' Renumbering applies only to credits, and only when P_NewCredit evaluates to a positive
        ' number. The three lists fetched here with "CreditnO" or "Fromno" follow the substituted
        ' number in the renumbered copies.
        If P_Name = "CREDIT" And Val(P_NewCredit) > 0 Then
            strTCrQry = SK_ModExportData.Sk_TablesSameField(strTblName, strTblName, Con, con1, "CreditnO")
            strTDrQry = SK_ModExportData.Sk_TablesSameField(strTDetail, strTDetail, Con, con1, "CreditnO")
            strTAdjustValue = SK_ModExportData.Sk_TablesSameField("Adjustvalue", "Adjustvalue", Con, con1, "Fromno")

            'New Credit no no function
            strQuest = "Select Max(Val(Creditno)) As Lmn From Credit"
            ' The next free number comes from the highest numeric Creditno already in Con's Credit
            ' table, e.g. a maximum of 57 gives 58. An empty maximum, as with no rows, makes
            ' numbering start at 1.
            rcoCrDr.Open(strQuest, Con, ADODB.CursorTypeEnum.adOpenDynamic)
            If rcoCrDr.Fields("Lmn").Value.ToString <> "" Then
                intCn = rcoCrDr.Fields("Lmn").Value
            Else
                intCn = 0
            End If
            If Not rcoCrDr Is Nothing Then
                rcoCrDr.Close()
            End If
            lngNewCreditNo = Val(intCn) + 1
            'End of CreditNo function
        End If

        ' Vouchers to import are those in the source table whose Creditdate falls between p_Dt1
        ' and p_Dt2 inclusive.
        strCancel = "Select * From " & strTblName & " Where Creditdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"


        ' A keyset cursor is used so RecordCount reports the real row count rather than -1.
        rcoCrDr.Open(strCancel, con1, ADODB.CursorTypeEnum.adOpenKeyset)
        intRecCnt = rcoCrDr.RecordCount

        If intRecCnt > 0 Then intCntAll = intRecCnt + 2

        intChkVoucher = 1
        strMsg = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        Dim strVNos As String = ""
        While Not rcoCrDr.EOF
            ' strChar keeps the voucher number as stored. It is trimmed wherever it is compared,
            ' but it goes untrimmed into strValStrDel, the XXX keys and the invoice-list update.
            strChar = rcoCrDr.Fields("Creditno").Value
            ' Setting Creditno to itself changes nothing; it only lets RecordsAffected count the
            ' matching vouchers in P_Db, so 0 means the voucher is new there.
            P_Db.Execute("Update " & strTblName & " Set Creditno = Creditno Where Ltrim(Rtrim(Creditno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "'", )
            intAffectRecords = P_Db.RecordsAffected
            If intAffectRecords = 0 Then
                ' Dependencies are exported before the voucher rows, so the party and every
                ' product and tax plan referenced by the detail lines are handled first. Only a
                ' positive party code is passed on.
                intPno1 = rcoCrDr.Fields("Pcode").Value
                If Val(intPno1) > 0 Then
                    Call SK_ModExportData.Sk_CheckExportParty(intPno1, P_Db, P_Db1, Con, con1, P_Tdb)
                End If
                ' Detail lines are read through a join on Creditno, so only lines that have a
                ' matching master row are checked for products and tax plans.
                strCancel = "Select " & strTDetail & ".* From " & strTblName & " INNER JOIN " & strTDetail & " On " & strTblName & ".Creditno = " & strTDetail & ".Creditno Where Ltrim(Rtrim(" & strTblName & ".Creditno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "'"
                rcoCrDrDetail.Open(strCancel, con1, ADODB.CursorTypeEnum.adOpenKeyset)
                intCount = rcoCrDrDetail.RecordCount
                If intCount > 0 Then
                    While Not rcoCrDrDetail.EOF
                        intProdCode = rcoCrDrDetail.Fields("Pno1").Value
                        If Val(intProdCode) > 0 Then
                            Call SK_ModExportData.Sk_CheckExportProduct(intProdCode, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If

                        ' Only positive product codes and non-blank tax types are exported.
                        objTTaxType = rcoCrDrDetail.Fields("Taxtype").Value
                        If objTTaxType.ToString.Trim <> "" Then
                            Call SK_ModExportData.Sk_CheckExportTaxPlan(objTTaxType, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        rcoCrDrDetail.MoveNext()
                    End While
                End If
                If Not rcoCrDrDetail Is Nothing Then
                    rcoCrDrDetail.Close()
                End If

                'Insert Master Fields
                P_Db1.Execute("INSERT Into " & strTblName & " In '" & P_Tdb & "' Select " & objTFields & " From " & strTblName & " Where Ltrim(Rtrim(Creditno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "'", )

                'Insert Detail Fields
                P_Db1.Execute("INSERT Into " & strTDetail & " In '" & P_Tdb & "' Select " & objTDetailFields & " From " & strTDetail & " Where Ltrim(Rtrim(Creditno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "'", )

                'Insert AdjustValue
                If P_Adj = True Then
                    ' Adjustvalue rows are copied only when P_Adj is set, matched on Fromno and
                    ' Type 0, using the caller's column list P_AdjFld.
                    P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select " & P_AdjFld & " From Adjustvalue Where Ltrim(Rtrim(Fromno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "' And Val(Type) In (" & strValStr & ")", )
                End If
                'End of add adjustvalue

                If strValStrDel = "" Then
                    ' strValStrDel collects quoted voucher numbers as an SQL IN list, e.g.
                    ' 'C1','C2'.
                    strValStrDel = "'" & Sk_SqlTextLiteral(strChar) & "'"
                Else
                    strValStrDel = strValStrDel & ",'" & Sk_SqlTextLiteral(strChar) & "'"
                End If

                ' Detail lines are grouped by product, batch and status, summing paid and free
                ' quantities. For example, two status F lines for product 12, batch A, with 5+1
                ' and 3+0 give one row with Qty 9.
                strCancel = "Select " & strTDetail & ".Pno1 As Pno1 ," & strTDetail & ".Batchno As Batchno," & strTDetail & ".Status As Status,Sum(" & strTDetail & ".Quantity + " & strTDetail & ".quantityfree) As Qty From " & strTDetail & " Where Ltrim(Rtrim(" & strTDetail & ".Creditno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "' Group By " & strTDetail & ".Pno1," & strTDetail & ".Batchno," & strTDetail & ".Status"
                rcoCrDrDetail.Open(strCancel, con1, ADODB.CursorTypeEnum.adOpenKeyset)
                intRecCnt = rcoCrDrDetail.RecordCount
                If intRecCnt > 0 Then
                    While Not rcoCrDrDetail.EOF
                        ' Null or empty fields fall back to 0 or an empty string, so the stock
                        ' statements below always receive a value.
                        If IsDBNull(rcoCrDrDetail.Fields("Pno1").Value) = False Then
                            If rcoCrDrDetail.Fields("Pno1").Value.ToString <> "" Then
                                intPno1 = rcoCrDrDetail.Fields("Pno1").Value
                            Else
                                intPno1 = 0
                            End If
                        Else
                            intPno1 = 0
                        End If
                        If IsDBNull(rcoCrDrDetail.Fields("Batchno").Value) = False Then
                            If rcoCrDrDetail.Fields("Batchno").Value.ToString <> "" Then
                                strBatchNo = rcoCrDrDetail.Fields("Batchno").Value
                            Else
                                strBatchNo = ""
                            End If
                        Else
                            strBatchNo = ""
                        End If
                        If IsDBNull(rcoCrDrDetail.Fields("Qty").Value) = False Then
                            If rcoCrDrDetail.Fields("Qty").Value.ToString <> "" Then
                                sngQty = rcoCrDrDetail.Fields("Qty").Value
                            Else
                                sngQty = 0
                            End If
                        Else
                            sngQty = 0
                        End If
                        If IsDBNull(rcoCrDrDetail.Fields("Status").Value) = False Then
                            If rcoCrDrDetail.Fields("Status").Value.ToString <> "" Then
                                strStatus = rcoCrDrDetail.Fields("Status").Value
                            Else
                                strStatus = ""
                            End If
                        Else
                            strStatus = ""
                        End If
                        ' A debit reduces stock, so its quantity is negated: the Qty 9 above
                        ' becomes -9, and the update adds -9.
                        If P_Name = "DEBIT" Then sngQty = -Val(sngQty)
                        ' Only status F lines move stock. When no Stock row in P_Db matches the
                        ' product and batch, one row for that product and batch is copied from
                        ' P_Db1's Stock into P_Tdb, with Quantity replaced by Qty.
                        If strStatus = "F" Then
                            P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(sngQty) & " ) Where Val(Stock.Pno1) = '" & intPno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlTextLiteral(strBatchNo.Trim) & "'", )
                            intAffectRecords = P_Db.RecordsAffected
                            If Val(intAffectRecords) = 0 Then
                                P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(sngQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & intPno1 & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlTextLiteral(strBatchNo.Trim) & "'", )
                            End If
                        Else
                            ' Other statuses leave the quantity untouched. The self-assignment
                            ' only tests whether the stock row exists, and a missing row is copied
                            ' in with quantity 0.
                            P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & intPno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlTextLiteral(strBatchNo.Trim) & "'", )
                            intAffectRecords = P_Db.RecordsAffected
                            If Val(intAffectRecords) = 0 Then
                                sngQty = 0
                                P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(sngQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & intPno1 & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlTextLiteral(strBatchNo.Trim) & "'", )
                            End If
                        End If
                        rcoCrDrDetail.MoveNext()
                    End While
                End If
                If Not rcoCrDrDetail Is Nothing Then
                    rcoCrDrDetail.Close()
                End If
                ' intImported counts the vouchers copied and becomes the return value.
                intImported = intImported + 1
            Else

                ' A voucher already present is copied again only when it is a credit and
                ' renumbering is enabled. Otherwise only the XXX key and invoice-list steps below
                ' run for it.
                If P_Name = "CREDIT" And Val(P_NewCredit) > 0 Then
                    intPno1 = rcoCrDr.Fields("Pcode").Value
                    If Val(intPno1) > 0 Then
                        Call SK_ModExportData.Sk_CheckExportParty(intPno1, P_Db, P_Db1, Con, con1, P_Tdb)
                    End If
                    strCancel = "Select " & strTDetail & ".* From " & strTblName & " INNER JOIN " & strTDetail & " On " & strTblName & ".Creditno = " & strTDetail & ".Creditno Where Ltrim(Rtrim(" & strTblName & ".Creditno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "'"
                    rcoCrDrDetail.Open(strCancel, con1, ADODB.CursorTypeEnum.adOpenKeyset)
                    intCount = rcoCrDrDetail.RecordCount
                    If intCount > 0 Then
                        While Not rcoCrDrDetail.EOF
                            intProdCode = rcoCrDrDetail.Fields("Pno1").Value
                            If Val(intProdCode) > 0 Then
                                Call SK_ModExportData.Sk_CheckExportProduct(intProdCode, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If

                            objTTaxType = rcoCrDrDetail.Fields("Taxtype").Value
                            If objTTaxType.ToString.Trim <> "" Then
                                Call SK_ModExportData.Sk_CheckExportTaxPlan(objTTaxType, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            rcoCrDrDetail.MoveNext()
                        End While
                    End If
                    If Not rcoCrDrDetail Is Nothing Then
                        rcoCrDrDetail.Close()
                    End If
                    ' The master, detail and Adjustvalue copies replace the source number with
                    ' lngNewCreditNo, so the voucher already in the target keeps its own rows.
                    P_Db1.Execute("INSERT Into " & strTblName & " In '" & P_Tdb & "' Select '" & lngNewCreditNo & "' As Creditno," & strTCrQry & " From " & strTblName & " Where Ltrim(Rtrim(Creditno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "'", )
                    P_Db1.Execute("INSERT Into " & strTDetail & " In '" & P_Tdb & "' Select '" & lngNewCreditNo & "' As Creditno," & strTDrQry & " From " & strTDetail & " Where Ltrim(Rtrim(Creditno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "'", )
                    'Insert AdjustValue
                    If P_Adj = True Then
                        P_Db1.Execute("INSERT Into Adjustvalue In '" & P_Tdb & "' Select '" & lngNewCreditNo & "' As Fromno," & strTAdjustValue & " From Adjustvalue Where Fromno = '" & Sk_SqlTextLiteral(strChar.Trim) & "' And Val(Type) In (" & strValStr & ")", )
                    End If
                    'End of add adjustvalue
                    If strValStrDel = "" Then
                        strValStrDel = "'" & lngNewCreditNo & "'"
                    Else
                        strValStrDel = strValStrDel & ",'" & lngNewCreditNo & "'"
                    End If

                    ' Stock is adjusted from the source voucher's lines, read by the old number,
                    ' exactly as for a new voucher.
                    strCancel = "Select " & strTDetail & ".Pno1 As Pno1 ," & strTDetail & ".Batchno As Batchno," & strTDetail & ".Status As Status,Sum(" & strTDetail & ".Quantity + " & strTDetail & ".quantityfree) As Qty From " & strTDetail & " Where Ltrim(Rtrim(" & strTDetail & ".Creditno)) = '" & Sk_SqlTextLiteral(strChar.Trim) & "' Group By " & strTDetail & ".Pno1," & strTDetail & ".Batchno," & strTDetail & ".Status"
                    rcoCrDrDetail.Open(strCancel, con1, ADODB.CursorTypeEnum.adOpenKeyset)
                    intRecCnt = rcoCrDrDetail.RecordCount
                    If intRecCnt > 0 Then
                        While Not rcoCrDrDetail.EOF
                            If IsDBNull(rcoCrDrDetail.Fields("Pno1").Value) = False Then
                                If rcoCrDrDetail.Fields("Pno1").Value.ToString <> "" Then
                                    intPno1 = rcoCrDrDetail.Fields("Pno1").Value
                                Else
                                    intPno1 = 0
                                End If
                            Else
                                intPno1 = 0
                            End If
                            If IsDBNull(rcoCrDrDetail.Fields("Batchno").Value) = False Then
                                If rcoCrDrDetail.Fields("Batchno").Value.ToString <> "" Then
                                    strBatchNo = rcoCrDrDetail.Fields("Batchno").Value
                                Else
                                    strBatchNo = ""
                                End If
                            Else
                                strBatchNo = ""
                            End If
                            If IsDBNull(rcoCrDrDetail.Fields("Qty").Value) = False Then
                                If rcoCrDrDetail.Fields("Qty").Value.ToString <> "" Then
                                    sngQty = rcoCrDrDetail.Fields("Qty").Value
                                Else
                                    sngQty = 0
                                End If
                            Else
                                sngQty = 0
                            End If
                            If IsDBNull(rcoCrDrDetail.Fields("Status").Value) = False Then
                                If rcoCrDrDetail.Fields("Status").Value.ToString <> "" Then
                                    strStatus = rcoCrDrDetail.Fields("Status").Value
                                Else
                                    strStatus = ""
                                End If
                            Else
                                strStatus = ""
                            End If
                            If P_Name = "DEBIT" Then sngQty = -Val(sngQty)
                            If strStatus = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(sngQty) & " ) Where Val(Stock.Pno1) = '" & intPno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlTextLiteral(strBatchNo.Trim) & "'", )
                                intAffectRecords = P_Db.RecordsAffected
                                If Val(intAffectRecords) = 0 Then
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(sngQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & intPno1 & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlTextLiteral(strBatchNo.Trim) & "'", )
                                End If
                            Else
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & intPno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Sk_SqlTextLiteral(strBatchNo.Trim) & "'", )
                                intAffectRecords = P_Db.RecordsAffected
                                If Val(intAffectRecords) = 0 Then
                                    sngQty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(sngQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & intPno1 & "' And Ltrim(Rtrim(Batchno)) = '" & Sk_SqlTextLiteral(strBatchNo.Trim) & "'", )
                                End If
                            End If
                            rcoCrDrDetail.MoveNext()
                        End While
                    End If
                    If Not rcoCrDrDetail Is Nothing Then
                        rcoCrDrDetail.Close()
                    End If
                    intImported = intImported + 1
                    ' Each renumbered voucher takes the next number, e.g. 58 and then 59 for two
                    ' duplicates.
                    lngNewCreditNo = Val(lngNewCreditNo) + 1
                End If

            End If

            strTStatus = P_Name.ToString.ToUpper & " : " & rcoCrDr.Fields("Creditno").Value

            If Val(intYesNo) > 0 Then
                If P_Name = "DEBIT" Then
                    P_Db.Execute("UPDATE (" & strTblName & " INNER JOIN " & strTDetail & " ON " & strTblName & ".Creditno = " & strTDetail & ".creditno) INNER JOIN stock ON (" & strTDetail & ".batchno = stock.batchno) AND (" & strTDetail & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & strTDetail & ".quantity + " & strTDetail & ".quantityfree) Where " & strTblName & ".Creditno In (" & strValStrDel & ") And " & strTDetail & ".Status = 'F'", )
                Else
                    P_Db.Execute("UPDATE (" & strTblName & " INNER JOIN " & strTDetail & " ON " & strTblName & ".Creditno = " & strTDetail & ".creditno) INNER JOIN stock ON (" & strTDetail & ".batchno = stock.batchno) AND (" & strTDetail & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & strTDetail & ".quantity - " & strTDetail & ".quantityfree) Where " & strTblName & ".Creditno In (" & strValStrDel & ") And " & strTDetail & ".Status = 'F'", )
                End If
                P_Db.Execute("Delete * From " & strTblName & " Where Ltrim(Rtrim(Creditno)) In (" & strValStrDel & ")", )
                P_Db.Execute("Delete * From " & strTDetail & " Where Ltrim(Rtrim(Creditno)) In (" & strValStrDel & ")", )

                If P_Adj Then P_Db.Execute("Delete * From Adjustvalue Where Ltrim(Rtrim(Fromno)) In (" & strValStrDel & ") And Val(Type) In (" & strValStr & ")", )
                If Not rcoCrDr Is Nothing Then
                    rcoCrDr.Close()
                End If
                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & P_Name.ToUpper & Sk_SqlTextLiteral(strChar.ToUpper) & "'")
                Exit Function
            Else
                ' strVNos gathers keys made of the upper-case P_Name followed by the upper-case
                ' voucher number, e.g. 'CREDITC12', for the XXX deletion after the loop.
                If strVNos = "" Then
                    strVNos = "'" & P_Name.ToUpper + Sk_SqlTextLiteral(strChar.ToUpper) & "'"
                Else
                    strVNos &= "," & "'" & P_Name.ToUpper + Sk_SqlTextLiteral(strChar.ToUpper) & "'"
                End If
            End If

            ' The cursor advances before the invoice-list update, which uses the strChar captured
            ' at the top of the loop.
            rcoCrDr.MoveNext()

            Dim strSql As String = String.Empty
            Dim conInvNo As New ADODB.Connection
            ' A separate connection built from pms.ADOStrcnn3 is opened and closed for every
            ' voucher.
            conInvNo.ConnectionString = pms.ADOStrcnn3 : conInvNo.Open()
            If P_Name.ToUpper = "CREDIT" Then
                ' usingstatus is set to 1 for this number in the matching list whether or not the
                ' voucher was copied.
                strSql = "update creditinvnoList set usingstatus=1 where invno='" & Sk_SqlTextLiteral(strChar) & "'"
                conInvNo.Execute(strSql)
            ElseIf P_Name.ToUpper = "DEBIT" Then
                strSql = "update debitinvnoList set usingstatus=1 where invno='" & Sk_SqlTextLiteral(strChar) & "'"
                conInvNo.Execute(strSql)
            End If
            conInvNo.Close()


        End While
        ' A single statement removes every XXX row whose upper-cased sno matches one of the
        ' collected keys.
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & strVNos & ")")
        If Not rcoCrDr Is Nothing Then
            rcoCrDr.Close()
        End If
        ' The result is the number of vouchers copied, new and renumbered together.
        Sk_ImportCreditDebit = intImported
        intYesNo = 0
        intImported = 0
        intAffectRecords = 0
        strStatus = Nothing
        sngQty = 0
        strBatchNo = Nothing
        intPno1 = 0
        strValStrDel = Nothing
        objTTaxType = Nothing
        intProdCode = 0
        intCount = 0
        strChar = Nothing
        strMsg = Nothing
        intRecCnt = 0
        P_NewCredit = Nothing
        intCn = 0
        strTAdjustValue = Nothing
        strTDrQry = Nothing
        strTCrQry = Nothing
        objTDetailFields = Nothing
        objTFields = Nothing
        strValStr = Nothing
        strTDetail = Nothing
        strTblName = Nothing
        rcoCrDr = Nothing
        rcoCrDrDetail = Nothing
        rcoCrDrToSameDBTbl = Nothing
        strTStatus = Nothing
        intCntAll = 0
        intChkVoucher = 0
        strQuest = Nothing
        strCancel = Nothing
        Exit Function
err_:
        Resume Next
        Exit Function
    End Function

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a quoted Access SQL string, e.g. AB'C
    ''' becomes AB''C. Nothing is returned unchanged.
    ''' </summary>
    Private Function Sk_SqlTextLiteral(ByVal p_Value As String) As String
        If p_Value Is Nothing Then Return p_Value
        Return p_Value.Replace("'", "''")
    End Function
End Module
