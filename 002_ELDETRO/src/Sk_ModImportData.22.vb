' Copies the purchase bills in a date range from the source connection into transfer-out records,
' giving each bill a new transfer-out number. For each purchase header read through con1, it first
' passes the party, products and tax plans to SK_ModExportData. It then copies the header and
' detail rows with Jet "INSERT INTO ... IN" into the database file named by P_Tdb, lowers stock by
' the moved quantities and rewrites the header totals and rounding. When P_Ret is set, return rows
' tied to the bill are copied as well and their totals reduce the gross. A positive P_Rtx limits
' each step to lines whose tax code is in P_TaxPlan, and an optional tax mapper renames tax codes
' after each bill.
Imports ADODB
Imports Microsoft.Office
Imports Microsoft.Office.Interop

Partial Module Sk_ModImportData
    ''' <summary>
    ''' Returns the number of purchase bills copied. p_Dt1 and p_Dt2 are placed inside Access #date#
    ''' literals, and P_TaxPlan is placed unquoted inside IN (...), so it must already be a quoted,
    ''' comma-separated list. P_Db receives the stock and total updates, P_Db1 runs the
    ''' cross-database inserts, and P_StockFld is the column list copied when a new Stock row is
    ''' needed. With the error handler below, any runtime error resumes at the statement after the
    ''' one that failed.
    ''' </summary>
    Public Function JK_ImportPurTotout(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_BSeries As String, ByRef P_Startno As Object, Optional ByRef P_Cancel As Boolean = False, Optional ByRef Tax_Mp As Object = Nothing) As Object
        On Error GoTo L2
        Dim i As Integer
        Dim P_CancelCnt As Integer
        Dim P_Count As Integer
        Dim P_Totdis As Double
        Dim P_TotMat As Double
        Dim P_Totax As Double
        Dim P_BilledDbP As String
        Dim Bs As Object
        Dim Tx As ADODB.Recordset
        Dim K_Freight As Double
        Dim K_RoundedOff As Double
        Dim K_Gross As Double
        Dim K_Round As Double
        Dim K_TotMat As Double
        Dim K_TotTax As Double
        Dim K_Totdis As Double
        Dim NitemK As Integer
        Dim l_Update As Integer
        Dim P_Status As String
        Dim p_RoundedOff As Double
        Dim p_tax As Double
        Dim P_Round As Double
        Dim P_TaxExcis As Double
        Dim Nitem1 As Integer
        Dim l_Affected As Integer
        Dim P_Qty As Double
        Dim P_Batch As String
        Dim Pno1 As Integer
        Dim P_InsertBill As String
        Dim P_InsertDetail As String
        Dim P_TaxRateT As String
        Dim Spno1 As Integer
        Dim ItemCount As Integer
        Dim P_PartyCode As Integer
        Dim i1 As Integer
        Dim P_ChNos As String
        Dim P_OutNew As String
        Dim P_AdjFieldTax As String
        Dim P_SeriesField As String
        Dim P_OldInvno As String
        Dim cno As String
        Dim P_NewNo As String
        Dim P_NewSeries As String
        Dim p_Dt As String
        Dim RecCount As Integer
        Dim p_Series As Integer
        Dim P_OutSaveField As String
        Dim P_Edit As String
        Dim P_Link As String
        Dim Pcode As Integer
        Dim Billfilelink As String
        Dim Linkp As String
        Dim Linkn As String
        Dim Linkb As String
        Dim Linkq As String
        Dim LinkC As String
        Dim bItem As String
        Dim bItemDetail As String
        Dim bItemReturn As String
        Dim P_BillSrch As Integer
        Dim P_SelTax As String
        Dim P_SelAll As String
        Dim P_DetTax As String
        Dim P_DetAll As String
        Dim P_StockTax As String
        Dim hr As String
        Dim P_TotalSql As String
        Dim P_AdjFields As String
        Dim P_QtyField As String
        Dim P_RetStockTax As String
        Dim P_RetStock As String
        Dim P_RetTotal As String
        Dim Rs As New ADODB.Recordset
        Dim Nr As New ADODB.Recordset
        Dim rsParty As ADODB.Recordset
        rsParty = New ADODB.Recordset
        Dim P_SaveTPlan As String
        Dim l_msg As String
        Dim loopto As Integer
        Dim J As Integer
        Dim P_BilledDbC As String
        ' The value "NoSelection" makes the loop take the series prefix from each source invoice
        ' number instead of using the P_BSeries passed in.
        If P_BSeries = "NoSelection" Then
            P_BillSrch = 1
        Else
            P_BillSrch = 0
        End If
        ' Source tables are Purchase, Purchasedetail and Purreturndetail; target tables are
        ' transferout, transferoutdetail and toutreturndetail. The Link names and the bItem names
        ' start with the same source values.
        Billfilelink = "transferout"
        Linkp = "transferoutdetail"
        Linkn = "toutreturndetail"
        Linkb = "Purchase"
        Linkq = "Purchasedetail"
        LinkC = "Purreturndetail"
        bItem = "Purchase"
        bItemDetail = "Purchasedetail"
        bItemReturn = "Purreturndetail"
        ' Pcode stays 0 unless a party is matched below, and its value is written as a constant
        ' pcode into every copied header.
        Pcode = 0
        ' Only parties with accounttype 1 are listed for the party choice.
        rsParty.Open("select pname,pcode from party where accounttype =1", con1, CursorTypeEnum.adOpenStatic)
        If Val(rsParty.RecordCount) > 0 Then
            With Bs
                .List1.MultiSelect = Microsoft.Vbe.Interop.Forms.fmMultiSelect.fmMultiSelectSingle
                .List1.Clear()
                .List1.ColumnWidths = 350
                rsParty.MoveFirst()
                Do While Not rsParty.EOF
                    .List1.AddItem(rsParty.Fields("pname").Value & "   |" & rsParty.Fields("pcode").Value & " ")
                    rsParty.MoveNext()
                Loop
                rsParty.MoveFirst()
                .Label2.Caption = "Party For  ( " & StrConv(Billfilelink, VbStrConv.ProperCase) & " )"
                .Show(1)
                For i = 0 To .List1.ListCount - 1
                    If (.List1.Selected(i) = True) And (.List1.List(i) = rsParty.Fields("pname").Value & "   |" & rsParty.Fields("pcode").Value & " ") Then
                        Pcode = rsParty.Fields("pcode").Value
                        Exit For
                    End If
                    rsParty.MoveNext()
                Next
                rsParty.MoveFirst()
            End With
        End If
        If Not rsParty Is Nothing Then rsParty.Close()

        ' Header column list for INSERT ... SELECT from Purchase: source columns are aliased to
        ' transferout names, and the chosen Pcode replaces the source party code.
        P_Link = "invdate , lrno, transport, nofcases, challanno, challandate," & Pcode & " as pcode,total as amount, saletax, saletaxper, tot, totper, gross, cashdiscountamount as cashdiscount , cashdiscountper, noitem, paid, total, lrdate, frieght, remarks, taxno, duedate, InvoiceType, prodtax as prodwisetax, proddis as prodwisediscount, rdpermitno as rdpermit, adjustment, postinginaccount, postinginreport, padjustment, roundedoff, numberd, camount, cprodtax, cproddiscount, croundedoff as croudedoff, cgross, cnoofitem, otheradj, message as Remarks2, ExciseAmt as ExciseValue,cashdiscounton,INVMODE,GSTUPLOADED,GSTRESPONSE"

        ' Detail column list that maps Purchasedetail columns onto transferoutdetail names, for
        ' example qtybilled as quantity and purchaserate as rate.
        P_Edit = "pno1,pno2,qtybilled as quantity,total as amount,qtyfree as freequantity,TAX,discountamount as discount,discountper,purchaserate as rate,scheme,actualrate as orgrate,batchno,expdate,mrp,qtyrepl as repqty,taxper,BatchToPrint,packing,godownname,netrate,netamount,Excise,ProductPos,OrgMrp,ExciseCstAmt as ExciseValue,LessPerExcise"

        ' Column list used later when copying return rows from Purreturndetail into
        ' toutreturndetail; the new credit number is supplied separately through P_OutNew.
        P_OutSaveField = SK_ModExportData.Sk_TablesSameField(bItemReturn, Linkn, Con, con1, "Creditno")

        ' Tx is only created when Tax_Mp is positive, and the per-bill tax renaming further down
        ' is guarded by the same test.
        If Tax_Mp > 0 Then
            Tx = New ADODB.Recordset
            P_SaveTPlan = JK_ModTaxMapper.JK_Display("taxper", "PURCHASE TAXES", "Purchasedetail", "taxname", "CHOOSE SALE TAXES", "taxplan", con1, Con, Tx, 1)
        End If

        ' With a tax filter, only bills that have at least one detail line whose trimmed Taxper is
        ' in P_TaxPlan are selected, one row per bill through DISTINCT. Without it, every Purchase
        ' header in the date range is selected.
        If P_Rtx > 0 Then
            P_SelTax = "Select Distinct " & Linkb & ".sno As sno ,Invno As Invno, Invdate, " & Linkb & ".Pcode As Pcode From " & Linkb & " INNER JOIN " & Linkq & " On " & Linkb & ".sno = " & Linkq & ".sno Where " & Linkb & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & Linkq & ".Taxper)) In (" & P_TaxPlan & ") order by invdate "
            Nr.Open(P_SelTax, con1, CursorTypeEnum.adOpenStatic)
        Else
            P_SelAll = "Select * From " & Linkb & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            Nr.Open(P_SelAll, con1, CursorTypeEnum.adOpenStatic)
        End If
        ' p_Series is the configured series length. The series prefix is its first p_Series-1
        ' characters, and the numeric part starts at character p_Series.
        p_Series = KbModCommonForAll.GetParameterDataTable("billseriessize", False, 0)

        ' Static cursors report an exact RecordCount, so later counts and loops can rely on it.
        RecCount = Nr.RecordCount
        If (RecCount > 0) Then
            loopto = RecCount + 2
        End If
        J = 1
        p_Dt = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        P_BilledDbC = ""
        While Not Nr.EOF
            ' Choose the series for the next transfer-out number. Example with p_Series = 3 and
            ' P_BillSrch = 1: source invno "AB105" gives prefix "AB", which is non-numeric, so the
            ' next number is requested in series "AB". A numeric or blank prefix falls back to the
            ' unnamed series.
            If p_Series > 1 Then
                If P_BillSrch = 1 Then
                    P_BSeries = Mid(Nr.Fields("invno").Value, 1, p_Series - 1)
                End If
                If Not IsNumeric(P_BSeries) And P_BSeries.Trim <> "" Then
                    P_NewSeries = SK_NewMultiSeriesNo(P_BSeries, "Invno", "transferout", Con, "", "Invdate", 0)
                Else
                    P_NewSeries = SK_NewMultiSeriesNo("", "Invno", "transferout", Con, "", "Invdate", 0)
                End If
            Else
                P_NewSeries = SK_NewMultiSeriesNo("", "Invno", "transferout", Con, "", "Invdate", 0)
            End If

            ' When no number comes back, the series starts at 1.
            If P_NewSeries.ToString = "" Then P_NewSeries = 1

            P_NewNo = P_NewSeries
            ' cno is the source purchase sno. Every source query for this bill compares it trimmed
            ' against trimmed sno or Creditno.
            cno = Nr.Fields("sno").Value

            If IsDBNull(Nr.Fields("Invno").Value) Then
                P_OldInvno = ""
            Else
                P_OldInvno = Nr.Fields("Invno").Value
            End If
            ' CSNO holds the numeric part of the new number. A purely numeric number is used as
            ' is; otherwise digits are read from position p_Series. For example, "AB106" with
            ' p_Series 3 gives Mid = "106", and Val gives 106.
            If (IsNumeric(P_NewNo)) Then
                P_SeriesField = "'" & QuoteSqlText(P_BSeries) & "' As SeriesName , '" & Val(P_NewNo) & "' As CSNO"
            Else
                P_SeriesField = "'" & QuoteSqlText(P_BSeries) & "' As SeriesName , '" & Val(Mid(P_NewNo, p_Series)) & "' As CSNO"
            End If

            ' The new number becomes Invno on the header and detail rows and Creditno on the
            ' return rows.
            P_AdjFieldTax = "'" & QuoteSqlText(P_NewSeries) & "' As Invno"
            P_OutNew = "'" & QuoteSqlText(P_NewSeries) & "' As Creditno"
            P_ChNos = "'" & QuoteSqlText(P_NewSeries) & "' As Invno"
            ' This update leaves data unchanged; its RecordsAffected count gates the copy below,
            ' which runs only when no Purchase row matches.
            P_Db.Execute("Update " & Linkb & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & "demo".Trim & "'")
            i1 = P_Db.RecordsAffected
            If i1 = 0 Then

                ' The party, then each product and tax code of the bill, are passed to
                ' SK_ModExportData before any rows of this bill are inserted. Zero codes and blank
                ' tax codes are skipped.
                P_PartyCode = Nr.Fields("Pcode").Value
                If Val(P_PartyCode) > 0 Then SK_ModExportData.Sk_CheckExportParty(P_PartyCode, P_Db, P_Db1, Con, con1, P_Tdb)

                If P_Rtx > 0 Then
                    P_DetTax = "Select " & Linkq & ".Pno1 As Pno1," & Linkq & ".Taxper As Taxper From " & Linkb & " INNER JOIN " & Linkq & " On " & Linkb & ".sno = " & Linkq & ".sno Where Ltrim(Rtrim(" & Linkb & ".sno)) = '" & QuoteSqlText(cno.Trim) & "' And Ltrim(Rtrim(" & Linkq & ".Taxper)) In (" & P_TaxPlan & ")"
                    Rs.Open(P_DetTax, con1, CursorTypeEnum.adOpenStatic)
                Else
                    P_DetAll = "Select " & Linkq & ".* From " & Linkb & " INNER JOIN " & Linkq & " On " & Linkb & ".sno = " & Linkq & ".sno Where Ltrim(Rtrim(" & Linkb & ".sno)) = '" & QuoteSqlText(cno.Trim) & "'"
                    Rs.Open(P_DetAll, con1, CursorTypeEnum.adOpenStatic)
                End If

                ItemCount = Rs.RecordCount
                If ItemCount > 0 Then
                    While Not Rs.EOF
                        Spno1 = Rs.Fields("Pno1").Value
                        P_TaxRateT = Rs.Fields("Taxper").Value
                        If Val(Spno1) > 0 Then SK_ModExportData.Sk_CheckExportProduct(Spno1, P_Db, P_Db1, Con, con1, P_Tdb)

                        If P_TaxRateT.Trim <> "" Then SK_ModExportData.Sk_CheckExportTaxPlan(P_TaxRateT, P_Db, P_Db1, Con, con1, P_Tdb)

                        Rs.MoveNext()
                    End While
                End If
                ' Rs is reused for every query below, so it has to be closed before each new Open.
                If Not Rs Is Nothing Then Rs.Close()

                If P_Rtx > 0 Then
                    ' Copy the header, and then only the detail lines with a listed tax code. "IN
                    ' 'path'" makes Jet write into the external database file P_Tdb.
                    P_Db1.Execute("INSERT Into " & Billfilelink & " In '" & P_Tdb & "' Select " & P_AdjFieldTax & "," & P_Link & "," & P_SeriesField & " From " & bItem & " Where Ltrim(Rtrim(sno)) = '" & QuoteSqlText(cno.Trim) & "'")
                    P_Db1.Execute("INSERT Into " & Linkp & " In '" & P_Tdb & "' Select " & P_ChNos & "," & P_Edit & " From " & bItemDetail & " Where Ltrim(Rtrim(sno)) = '" & QuoteSqlText(cno.Trim) & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    P_InsertBill = "INSERT Into " & Billfilelink & " In '" & P_Tdb & "' Select " & P_AdjFieldTax & "," & P_Link & "," & P_SeriesField & " From " & bItem & " Where Ltrim(Rtrim(sno)) = '" & QuoteSqlText(cno.Trim) & "'"
                    P_Db1.Execute("INSERT Into " & Billfilelink & " In '" & P_Tdb & "' Select " & P_AdjFieldTax & "," & P_Link & "," & P_SeriesField & " From " & bItem & " Where Ltrim(Rtrim(sno)) = '" & QuoteSqlText(cno.Trim) & "'")

                    P_InsertDetail = "INSERT Into " & Linkp & " In '" & P_Tdb & "' Select " & P_ChNos & "," & P_Edit & " From " & bItemDetail & " Where Ltrim(Rtrim(sno)) = '" & QuoteSqlText(cno.Trim) & "'"
                    P_Db1.Execute("INSERT Into " & Linkp & " In '" & P_Tdb & "' Select " & P_ChNos & "," & P_Edit & " From " & bItemDetail & " Where Ltrim(Rtrim(sno)) = '" & QuoteSqlText(cno.Trim) & "'")

                    ' Without a tax filter, each copied detail line of the new invoice has the
                    ' first character of its taxper replaced by "P". For example, "S12" becomes
                    ' "P12".
                    P_Db1.Execute("update  " & Linkp & " In '" & P_Tdb & "' set taxper = 'P'+mid(taxper,2) where Invno =  '" & QuoteSqlText(P_NewNo) & "'")
                End If
                ' P_BilledDbP accumulates the quoted new invoice numbers as a list that can be
                ' placed in an SQL IN clause.
                If P_BilledDbP = "" Then
                    P_BilledDbP = "'" & QuoteSqlText(P_NewNo) & "'"
                Else
                    P_BilledDbP = P_BilledDbP & ",'" & QuoteSqlText(P_NewNo) & "'"
                End If
                If P_Rtx > 0 Then
                    ' Quantity to move per product and batch is billed + free + replacement,
                    ' summed across the bill's lines. It is limited to listed tax codes when
                    ' filtering.
                    P_StockTax = "Select " & bItemDetail & ".Pno1 As Pno1 ," & bItemDetail & ".Batchno As Batchno,Sum(" & bItemDetail & ".qtybilled + " & bItemDetail & ".qtyfree + " & bItemDetail & ".qtyrepl) As Qty From " & bItemDetail & " Where Ltrim(Rtrim(" & bItemDetail & ".sno)) = '" & QuoteSqlText(LTrim(RTrim(cno))) & "' And Ltrim(Rtrim(" & bItemDetail & ".Taxper)) In (" & P_TaxPlan & ") Group By " & bItemDetail & ".Pno1," & bItemDetail & ".Batchno"
                    Rs.Open(P_StockTax, con1, CursorTypeEnum.adOpenStatic)
                Else
                    hr = "Select " & bItemDetail & ".Pno1 As Pno1 ," & bItemDetail & ".Batchno As Batchno,Sum(" & bItemDetail & ".qtybilled + " & bItemDetail & ".qtyfree + " & bItemDetail & ".qtyrepl) As Qty From " & bItemDetail & " Where Ltrim(Rtrim(" & bItemDetail & ".sno)) = '" & QuoteSqlText(cno.Trim) & "' Group By " & bItemDetail & ".Pno1," & bItemDetail & ".Batchno"
                    Rs.Open(hr, con1, CursorTypeEnum.adOpenStatic)
                End If
                RecCount = Rs.RecordCount
                If RecCount > 0 Then
                    While Not Rs.EOF
                        ' Null or empty fields read as 0 or blank, so a missing batch matches
                        ' Stock rows whose trimmed Batchno is empty.
                        If Not IsDBNull(Rs.Fields("Pno1").Value) Then
                            If (Rs.Fields("Pno1").Value.ToString <> "") Then Pno1 = Rs.Fields("Pno1").Value Else Pno1 = 0
                        Else
                            Pno1 = 0
                        End If
                        If Not IsDBNull(Rs.Fields("Batchno").Value) Then
                            If (Rs.Fields("Batchno").Value.ToString <> "") Then P_Batch = Rs.Fields("Batchno").Value Else P_Batch = ""
                        Else
                            P_Batch = ""
                        End If
                        If Not IsDBNull(Rs.Fields("Qty").Value) Then
                            If (Rs.Fields("Qty").Value.ToString <> "") Then P_Qty = Rs.Fields("Qty").Value Else P_Qty = 0
                        Else
                            P_Qty = 0
                        End If
                        ' Lower local stock for this product and batch. Pno1 is compared through
                        ' Val, so stored codes with spaces or leading zeros still match.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(P_Qty) & " ) Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & QuoteSqlText(P_Batch.Trim) & "'")
                        l_Affected = P_Db.RecordsAffected
                        ' When no local Stock row was updated, a row holding the negative quantity
                        ' is inserted into P_Tdb. Its other columns come from the first matching
                        ' Stock row read through P_Db1, so nothing is inserted if that query finds
                        ' no row.
                        If Val(l_Affected) = 0 Then
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & (0 - Val(P_Qty)) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Batchno)) = '" & QuoteSqlText(P_Batch.Trim) & "'")
                        End If
                        Rs.MoveNext()
                    End While
                End If
                If Not Rs Is Nothing Then Rs.Close()

                ' Header totals are recomputed only for filtered bills, because the copied header
                ' still carries the unfiltered purchase totals. P_Totax receives the qty × rate
                ' total, P_TotMat the tax, and P_Totdis the discount.
                If P_Rtx > 0 Then
                    P_TotalSql = "Select count(" & bItemDetail & ".Pno1) As Nitem ,Sum(" & bItemDetail & ".qtybilled * " & bItemDetail & ".purchaserate) As Total,Sum(" & bItemDetail & ".Tax) As Tax,Sum(" & bItemDetail & ".discountamount) As dis,Sum(" & bItemDetail & ".Excise) As Excise From " & bItemDetail & " Where Ltrim(Rtrim(" & bItemDetail & ".sno)) = '" & QuoteSqlText(cno.Trim) & "' And Ltrim(Rtrim(" & bItemDetail & ".Taxper)) In (" & P_TaxPlan & ")"
                    Rs.Open(P_TotalSql, con1, CursorTypeEnum.adOpenStatic)
                    ' An aggregate query without GROUP BY returns a single row even when no line
                    ' matches; its sums are then Null and are read as 0.
                    If Not IsDBNull(Rs.Fields("Nitem").Value) Then
                        If (Rs.Fields("Nitem").Value.ToString <> "") Then Nitem1 = Rs.Fields("Nitem").Value Else Nitem1 = 0
                    Else
                        Nitem1 = 0
                    End If
                    If Not IsDBNull(Rs.Fields("Total").Value) Then
                        If (Rs.Fields("Total").Value.ToString <> "") Then P_Totax = Format(Val(Rs.Fields("Total").Value.ToString()), "########0.00") Else P_Totax = 0
                    Else
                        P_Totax = 0
                    End If
                    If Not IsDBNull(Rs.Fields("Tax").Value) Then
                        If (Rs.Fields("Tax").Value.ToString <> "") Then P_TotMat = Format(Val(Rs.Fields("Tax").Value.ToString()), "########0.00") Else P_TotMat = 0
                    Else
                        P_TotMat = 0
                    End If
                    If Not IsDBNull(Rs.Fields("Dis").Value) Then
                        If (Rs.Fields("Dis").Value.ToString <> "") Then P_Totdis = Format(Val(Rs.Fields("Dis").Value.ToString()), "########0.00") Else P_Totdis = 0
                    Else
                        P_Totdis = 0
                    End If
                    If Not IsDBNull(Rs.Fields("Excise").Value) Then
                        If (Rs.Fields("Excise").Value.ToString <> "") Then P_TaxExcis = Format(Val(Rs.Fields("Excise").Value.ToString()), "########0.00") Else P_TaxExcis = 0
                    Else
                        P_TaxExcis = 0
                    End If
                    ' Net bill value is total + excise + tax − discount, and it is rounded to a
                    ' whole rupee-style unit by the steps below.
                    P_Round = Val(P_Totax) + Val(P_TaxExcis) + Val(P_TotMat) - Val(P_Totdis)
                    ' Rounding trace: 123.40 gives Fix 123, then 123.5, which is above 123.40, so
                    ' the result is 123 and roundedoff is −0.40. 123.70 gives 123.5, which is
                    ' below 123.70, so the result is 124 and roundedoff is 0.30. Exactly 123.50
                    ' stays 123.5 with roundedoff 0.
                    p_tax = Fix(Val(P_Round))
                    p_tax = p_tax + 0.5
                    If Val(p_tax) > Val(P_Round) Then
                        p_tax = p_tax - 0.5
                    Else
                        If Val(p_tax) < Val(P_Round) Then
                            p_tax = p_tax + 0.5
                        End If
                    End If
                    p_RoundedOff = Val(p_tax) - Val(P_Round)
                    p_RoundedOff = Format(Val(p_RoundedOff), "########0.00")
                    ' Write the filtered totals back to the new header. Paid, cash discount and
                    ' freight are set to 0, and gross takes the rounded value.
                    P_Db.Execute("UPDATE " & Billfilelink & " SET " & Billfilelink & ".noitem = " & Val(Nitem1) & ", " & Billfilelink & ".total =" & Val(P_Totax) & ", " & Billfilelink & ".prodwisetax = " & Val(P_TotMat) & ", " & Billfilelink & ".prodwisediscount = " & Val(P_Totdis) & ", " & Billfilelink & ".Paid = 0, " & Billfilelink & ".cashdiscounton = 0, " & Billfilelink & ".cashdiscountper = " & 0 & ", " & Billfilelink & ".cashdiscount = 0, " & Billfilelink & ".frieght = " & 0 & ", " & Billfilelink & ".ExciseValue = " & Val(P_TaxExcis) & ", " & Billfilelink & ".roundedoff = " & Val(p_RoundedOff) & ", " & Billfilelink & ".gross = " & Val(p_tax) & " Where Ltrim(Rtrim(" & Billfilelink & ".Invno)) = '" & QuoteSqlText(P_NewNo.Trim) & "'")
                    If Not Rs Is Nothing Then Rs.Close()
                End If
                ' Return rows are those in Purreturndetail whose Creditno equals the purchase sno.
                ' They are copied under the new number as Creditno.
                If P_Ret = True Then
                    If P_Rtx > 0 Then
                        P_Db1.Execute("INSERT Into " & Linkn & " In '" & P_Tdb & "' Select " & P_OutNew & "," & P_OutSaveField & " From [" & bItemReturn & "] Where Ltrim(Rtrim(Creditno)) = '" & QuoteSqlText(cno.Trim) & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        P_AdjFields = "Select Distinct " & bItemReturn & ".Pno1 As Pno1," & bItemReturn & ".Taxtype As Taxtype From " & bItem & " INNER JOIN " & bItemReturn & " On " & bItem & ".sno = " & bItemReturn & ".Creditno Where Ltrim(Rtrim(" & bItem & ".sno)) = '" & QuoteSqlText(cno.Trim) & "' And Ltrim(Rtrim(" & bItemReturn & ".Taxtype)) In (" & P_TaxPlan & ")"
                        Rs.Open(P_AdjFields, con1, CursorTypeEnum.adOpenStatic)
                    Else
                        P_Db1.Execute("INSERT Into " & Linkn & " In '" & P_Tdb & "' Select " & P_OutNew & "," & P_OutSaveField & " From [" & bItemReturn & "] Where Ltrim(Rtrim(Creditno)) = '" & QuoteSqlText(cno.Trim) & "'")
                        P_QtyField = "Select " & bItemReturn & ".* From " & bItem & " INNER JOIN " & bItemReturn & " On " & bItem & ".sno = " & bItemReturn & ".Creditno Where Ltrim(Rtrim(" & bItem & ".sno)) = '" & QuoteSqlText(cno.Trim) & "'"
                        Rs.Open(P_QtyField, con1, CursorTypeEnum.adOpenStatic)
                    End If

                    ' Only products are checked for return lines; P_TaxRateT is read here but not
                    ' passed on.
                    ItemCount = Rs.RecordCount
                    If ItemCount > 0 Then
                        While Not Rs.EOF
                            Spno1 = Rs.Fields("Pno1").Value
                            P_TaxRateT = Rs.Fields("Taxtype").Value
                            If Val(Spno1) > 0 Then SK_ModExportData.Sk_CheckExportProduct(Spno1, P_Db, P_Db1, Con, con1, P_Tdb)
                            Rs.MoveNext()
                        End While
                    End If
                    If Not Rs Is Nothing Then Rs.Close()

                    If P_Rtx > 0 Then
                        ' Return quantities are grouped by product, batch and Status, so each
                        ' status gets its own stock adjustment.
                        P_RetStockTax = "Select " & bItemReturn & ".Pno1 As Pno1 ," & bItemReturn & ".Batchno As Batchno," & bItemReturn & ".Status As Status,Sum(" & bItemReturn & ".Quantity + " & bItemReturn & ".quantityfree) As Qty From " & bItemReturn & " Where Ltrim(Rtrim(" & bItemReturn & ".Creditno)) = '" & QuoteSqlText(LTrim(RTrim(cno))) & "' And Ltrim(Rtrim(" & bItemReturn & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & bItemReturn & ".Pno1," & bItemReturn & ".Batchno," & bItemReturn & ".Status"
                        Rs.Open(P_RetStockTax, con1, CursorTypeEnum.adOpenStatic)
                    Else
                        P_RetStock = "Select " & bItemReturn & ".Pno1 As Pno1 ," & bItemReturn & ".Batchno As Batchno," & bItemReturn & ".Status As Status,Sum(" & bItemReturn & ".Quantity + " & bItemReturn & ".quantityfree) As Qty From " & bItemReturn & " Where Ltrim(Rtrim(" & bItemReturn & ".Creditno)) = '" & QuoteSqlText(cno.Trim) & "' Group By " & bItemReturn & ".Pno1," & bItemReturn & ".Batchno," & bItemReturn & ".Status"
                        Rs.Open(P_RetStock, con1, CursorTypeEnum.adOpenStatic)
                    End If
                    RecCount = Rs.RecordCount
                    If RecCount > 0 Then
                        While Not Rs.EOF
                            If Not IsDBNull(Rs.Fields("Pno1").Value) Then
                                If (Rs.Fields("Pno1").Value.ToString <> "") Then Pno1 = Rs.Fields("Pno1").Value Else Pno1 = 0
                            Else
                                Pno1 = 0
                            End If
                            If Not IsDBNull(Rs.Fields("Batchno").Value) Then
                                If (Rs.Fields("Batchno").Value.ToString <> "") Then P_Batch = Rs.Fields("Batchno").Value Else P_Batch = ""
                            Else
                                P_Batch = ""
                            End If
                            If Not IsDBNull(Rs.Fields("Qty").Value) Then
                                If (Rs.Fields("Qty").Value.ToString <> "") Then P_Qty = Rs.Fields("Qty").Value Else P_Qty = 0
                            Else
                                P_Qty = 0
                            End If
                            If Not IsDBNull(Rs.Fields("Status").Value) Then
                                If (Rs.Fields("Status").Value.ToString <> "") Then P_Status = Rs.Fields("Status").Value Else P_Status = ""
                            Else
                                P_Status = ""
                            End If
                            ' Only Status "F" returns add their quantity back to stock. For any
                            ' other status, local stock is left unchanged, and a missing row is
                            ' created in P_Tdb with quantity 0.
                            If P_Status = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(P_Qty) & " ) Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & QuoteSqlText(P_Batch.Trim) & "'")
                                l_Affected = P_Db.RecordsAffected
                                If Val(l_Affected) = 0 Then
                                    P_Qty = 0 + Val(P_Qty)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(P_Qty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Batchno)) = '" & QuoteSqlText(P_Batch.Trim) & "'")
                                End If
                            Else
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & QuoteSqlText(P_Batch.Trim) & "'")
                                l_Affected = P_Db.RecordsAffected
                                If Val(l_Affected) = 0 Then
                                    P_Qty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & (0 - Val(P_Qty)) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & Pno1 & "' And Ltrim(Rtrim(Batchno)) = '" & QuoteSqlText(P_Batch.Trim) & "'")
                                End If
                            End If
                            Rs.MoveNext()
                        End While
                    End If
                    If Not Rs Is Nothing Then Rs.Close()

                    If P_Rtx > 0 Then
                        ' Return totals: K_Totdis receives quantity × rate1, K_TotTax the tax and
                        ' K_TotMat the discount, so the names do not match their contents.
                        P_RetTotal = "SELECT Count(" & bItemReturn & ".pno1) AS Nitem, Sum(" & bItemReturn & ".quantity * " & bItemReturn & ".rate1) AS Total, Sum(" & bItemReturn & ".taxamount) AS Tax, Sum(" & bItemReturn & ".discount) AS Dis FROM " & bItemReturn & " Where Ltrim(Rtrim(" & bItemReturn & ".Creditno)) = '" & QuoteSqlText(cno.Trim) & "' And Ltrim(Rtrim(" & bItemReturn & ".Taxtype)) In (" & P_TaxPlan & ")"
                        Rs.Open(P_RetTotal, con1, CursorTypeEnum.adOpenStatic)
                        l_Update = Rs.RecordCount
                        If l_Update > 0 Then
                            If Not IsDBNull(Rs.Fields("Nitem").Value) Then
                                If (Rs.Fields("Nitem").Value.ToString <> "") Then NitemK = Rs.Fields("Nitem").Value Else NitemK = 0
                            Else
                                NitemK = 0
                            End If
                            If Not IsDBNull(Rs.Fields("Total").Value) Then
                                If (Rs.Fields("Total").Value.ToString <> "") Then K_Totdis = Format(Val(Rs.Fields("Total").Value.ToString()), "########0.00") Else K_Totdis = 0
                            Else
                                K_Totdis = 0
                            End If
                            If Not IsDBNull(Rs.Fields("Tax").Value) Then
                                If (Rs.Fields("Tax").Value.ToString <> "") Then K_TotTax = Format(Val(Rs.Fields("Tax").Value.ToString()), "########0.00") Else K_TotTax = 0
                            Else
                                K_TotTax = 0
                            End If
                            If Not IsDBNull(Rs.Fields("Dis").Value) Then
                                If (Rs.Fields("Dis").Value.ToString <> "") Then K_TotMat = Format(Val(Rs.Fields("Dis").Value.ToString()), "########0.00") Else K_TotMat = 0
                            Else
                                K_TotMat = 0
                            End If
                            ' The return net is rounded with the same half-unit steps as the
                            ' purchase net. For example, a return net of 45.20 gives K_Gross 45
                            ' and a K_RoundedOff of −0.20.
                            K_Round = Val(K_Totdis) + Val(K_TotTax) - Val(K_TotMat)
                            K_Gross = Fix(Val(K_Round))
                            K_Gross = K_Gross + 0.5
                            If Val(K_Gross) > Val(K_Round) Then
                                K_Gross = K_Gross - 0.5
                            Else
                                If Val(K_Gross) < Val(K_Round) Then
                                    K_Gross = K_Gross + 0.5
                                End If
                            End If
                            K_RoundedOff = Val(K_Gross) - Val(K_Round)
                            K_RoundedOff = Format(Val(K_RoundedOff), "########0.00")
                            ' The rounded return gross is stored as a negative freight amount on
                            ' the header.
                            K_Freight = 0 - Val(K_Gross)
                            ' The bill gross is recomputed as purchase total + tax − discount −
                            ' rounded return gross and then rounded again. For example, 1000 + 50
                            ' − 20 − 45 = 985, with roundedoff 0.
                            P_Round = Val(P_Totax) + Val(P_TotMat) - Val(P_Totdis) - Val(K_Gross)
                            p_tax = Fix(Val(P_Round))
                            p_tax = p_tax + 0.5
                            If Val(p_tax) > Val(P_Round) Then
                                p_tax = p_tax - 0.5
                            Else
                                If Val(p_tax) < Val(P_Round) Then
                                    p_tax = p_tax + 0.5
                                End If
                            End If
                            p_RoundedOff = Val(p_tax) - Val(P_Round)
                            p_RoundedOff = Format(Val(p_RoundedOff), "########0.00")
                            ' The return-side figures go into the C-prefixed header columns, and
                            ' the bill's gross and roundedoff are overwritten with the net of
                            ' returns.
                            P_Db.Execute("UPDATE " & Billfilelink & " SET " & Billfilelink & ".Cnoofitem = " & Val(NitemK) & ", " & Billfilelink & ".Camount =" & Val(K_Totdis) & ", " & Billfilelink & ".Cprodtax = " & Val(K_TotTax) & ", " & Billfilelink & ".Cproddiscount = " & Val(K_TotMat) & ", " & Billfilelink & ".frieght = " & Val(K_Freight) & ", " & Billfilelink & ".Croundedoff = " & Val(K_RoundedOff) & ", " & Billfilelink & ".Cgross = " & Val(K_Gross) & ", " & Billfilelink & ".roundedoff = " & Val(p_RoundedOff) & ", " & Billfilelink & ".gross = " & Val(p_tax) & " Where Ltrim(Rtrim(" & Billfilelink & ".Invno)) = '" & QuoteSqlText(P_NewNo.Trim) & "'")
                        End If
                        If Not Rs Is Nothing Then Rs.Close()
                    End If
                End If
                ' P_Count counts only the bills that went through the copy branch.
                P_Count = P_Count + 1
                P_NewNo = Val(P_NewNo) + 1
                P_AdjFieldTax = "'" & P_NewNo & "' As Sno"
                P_OutNew = "'" & P_NewNo & "' As Creditno"
            End If
            ' For each mapping row with a non-empty ToField, tax codes equal to FField are renamed
            ' to ToField on this bill's detail and return rows. These updates go through P_Db, not
            ' the P_Tdb file.
            If Tax_Mp > 0 Then
                If Tx.RecordCount > 0 Then
                    Tx.MoveFirst()
                    Do While Not Tx.EOF
                        If Tx.Fields("ToField").Value <> "" Then
                            P_Db.Execute("UPDATE " & Linkp & " SET " & Linkp & ".taxper = '" & QuoteSqlText(Tx.Fields("ToField").Value) & "' Where Ltrim(Rtrim(" & Linkp & ".taxper)) = '" & QuoteSqlText(Tx.Fields("FField").Value.ToString.Trim) & "' And Ltrim(Rtrim(" & Linkp & ".Invno)) = '" & QuoteSqlText(P_NewSeries.Trim) & "'")
                            P_Db.Execute("UPDATE " & Linkn & " SET " & Linkn & ".taxtype = '" & QuoteSqlText(Tx.Fields("ToField").Value) & "' Where Ltrim(Rtrim(" & Linkn & ".taxtype)) = '" & QuoteSqlText(Tx.Fields("FField").Value.ToString.Trim) & "' And Ltrim(Rtrim(" & Linkn & ".creditno)) = '" & QuoteSqlText(P_NewSeries.Trim) & "'")
                        End If
                        Tx.MoveNext()
                    Loop
                End If
            End If
            l_msg = "PURCHASE->TOUT: " & cno & "->" & P_NewSeries
            If Val(P_CancelCnt) > 0 Then
                If P_BilledDbP.Trim <> "" Then

                    Linkb = "transferout"
                    Linkq = "transferoutdetail"
                    LinkC = "toutreturndetail"
                    P_Db.Execute("UPDATE (" & Linkb & " INNER JOIN " & Linkq & " ON " & Linkb & ".Invno = " & Linkq & ".Invno) INNER JOIN stock ON (" & Linkq & ".batchno = stock.batchno) AND (" & Linkq & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & Linkq & ".Quantity + " & Linkq & ".freequantity + " & Linkq & ".repqty) Where " & Linkb & ".Invno In (" & P_BilledDbP & ")")

                    If P_Ret = True Then
                        P_Db.Execute("UPDATE (" & Linkb & " INNER JOIN " & LinkC & " ON " & Linkb & ".Invno = " & LinkC & ".creditno) INNER JOIN stock ON (" & LinkC & ".batchno = stock.batchno) AND (" & LinkC & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & LinkC & ".quantity - " & LinkC & ".quantityfree) Where " & Linkb & ".Invno In (" & P_BilledDbP & ")")
                    End If

                    P_Db.Execute("Delete * From " & Linkb & " Where Ltrim(Rtrim(Invno)) In (" & P_BilledDbP & ")")

                    P_Db.Execute("Delete * From " & Linkq & " Where Ltrim(Rtrim(Invno)) In (" & P_BilledDbP & ")")

                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & LinkC & " Where Ltrim(Rtrim(Creditno)) In (" & P_BilledDbP & ")")
                    End If
                End If
                If Not Nr Is Nothing Then Nr.Close()
                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & QuoteSqlText(Linkb.ToUpper & P_NewSeries.ToUpper) & "'")
                Exit Function
            End If
            ' P_BilledDbC gathers quoted keys made of "TRANSFEROUT" plus each new number in upper
            ' case, for the clean-up after the loop.
            If P_BilledDbC = "" Then
                P_BilledDbC = "'" & QuoteSqlText(Billfilelink.ToUpper & P_NewSeries.ToUpper) & "'"
            Else
                P_BilledDbC = P_BilledDbC & ",'" & QuoteSqlText(Billfilelink.ToUpper & P_NewSeries.ToUpper) & "'"
            End If
            Nr.MoveNext()
        End While
        ' After all bills, rows of table XXX whose upper-cased sno matches a collected key are
        ' deleted.
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & P_BilledDbC & ")")
        If Not Nr Is Nothing Then Nr.Close()

        If Not Tx Is Nothing Then Tx.Close()

        ' The return value is the number of bills copied; Nr and Tx are closed before it is
        ' returned.
        JK_ImportPurTotout = P_Count
        Exit Function
        MsgBox(Err.Description)
        Resume Next
L2:
        Resume Next
    End Function

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a '...' SQL literal. For example, a'b
    ''' becomes a''b. Convert.ToString turns Nothing and DBNull into an empty string.
    ''' </summary>
    Private Function QuoteSqlText(ByVal P_Value As Object) As String
        Return Replace(Convert.ToString(P_Value), "'", "''")
    End Function
End Module
