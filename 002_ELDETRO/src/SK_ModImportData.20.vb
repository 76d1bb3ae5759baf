' Copies sale invoices from a source database into purchase bills in a target database. For each
' invoice it assigns the next purchase number and skips the invoice if that number already exists.
' It first hands the party, products and tax plans the invoice uses to the Sk_CheckExport helpers,
' then inserts the header and detail rows and adjusts target stock. It can also copy matching
' sales returns into purchase returns and remap tax codes. The source side is read through con1
' and P_Db1, and the target side is written through P_Db. Con reads the target, and P_Tdb is the
' target file path named in every cross-database "In" insert.
Imports System.Data.OleDb
Imports System.Math
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.Office.Interop

Partial Module Sk_ModImportData
    ''' <summary>
    ''' Returns how many purchase bills were created. P_Startno is passed ByRef, so the caller gets
    ''' back the first number used. P_Rtx above zero limits every query to detail lines whose
    ''' trimmed tax code is in P_TaxPlan. P_Ret adds sales returns. Tax_Mp above zero runs the
    ''' tax-code remap. FilterBillSeries is an invoice-number prefix, and leaving it empty matches
    ''' every invoice.
    ''' </summary>
    Public Function JK_ImportSALEToPUR(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_Startno As Object, Optional ByRef P_Cancel As Boolean = False, Optional ByRef FilterBillSeries As Object = Nothing, Optional ByRef Tax_Mp As Object = Nothing) As Object
        ' Any failing statement shows its error text in a message box and then resumes at the next
        ' statement. A failed insert or update therefore does not stop the loop, and the run keeps
        ' going with later statements and bills.
        On Error GoTo L2
        ' Parameters left as Nothing are turned into empty strings because each of them is later
        ' concatenated into SQL text or passed to Val.
        If P_Name Is Nothing Then P_Name = ""
        If p_Dt1 Is Nothing Then p_Dt1 = ""
        If p_Dt2 Is Nothing Then p_Dt2 = ""
        If P_StockFld Is Nothing Then P_StockFld = ""
        If P_Rtx Is Nothing Then P_Rtx = ""
        If P_TaxPlan Is Nothing Then P_TaxPlan = ""
        If P_Startno Is Nothing Then P_Startno = ""
        If FilterBillSeries Is Nothing Then FilterBillSeries = ""
        If Tax_Mp Is Nothing Then Tax_Mp = ""
        Dim M As Integer
        Dim upfld, vdfld, updtb, vdtb As String
        Dim uptb, fbd1, fbd3, fbd2, updt As String
        Dim TCode, st1, st2, Xnfld, Xvfld, Ynfld, Yvfld, ANFld, AVFld As String
        Dim ADtb, updb, vddt, Sno As String
        Dim tnfld, tvfld, Str As String
        Dim OldId, NewId, FnFld, FvFld As String
        Dim RsBill, RsCommon, RsBillDetail, RsBillDetail1 As New ADODB.Recordset
        Dim TotalAmount, Disc, Taxamount, TotalAmt, Roundedoff, Gross As Double
        Dim Cptaxp, CTaxAmount, Cdis As Double
        Dim Noitem As Double
        Dim Cnoitem, Cnoofitem As Integer
        Dim Frieght, tot, Lcess, Totcashdiscamt, Remark, TotalQty, SchQty As String
        Dim TotSchAmt As Double
        Dim TotCashDis, Exciseamt As Double
        Dim B_Date, Cust, NameAdd, Namefld As String
        Dim Recordfld As String
        Dim ADJ, Adjus, SAjus, Adjfld As String
        Dim Adksno, TotalCash As String
        Dim CommonFld, CommonVFld, ExtraFld As String
        Dim BilNo As Integer
        Dim Taxsum As String
        Dim I, J As Integer
        Dim Cut, Bexp, Ck, ckTax As String
        Dim StockFrom, StockFrom1 As String
        Dim Recordlbl As String
        Dim Qry, Qry1, Qry2 As String
        Dim PName As Integer
        Dim Crdtno, UpFld1, UpFld2, TaxNo, BT1 As String
        Dim Creditno As String
        Dim Y, X, CreditNo1, rPname, rPno1, rTaxtype, rstatus, rbatchno As String
        Dim Recno, rnetrate As String
        Dim RQty, rQtyRepl, roundoff1 As String
        Dim tetl, txsum, tettx, Tax, Excise As Double
        Dim Nitem, dis1, tot1 As Double
        Dim tq1, tq2 As Double
        Dim nextadd, tqv As Double
        Dim US, RsRet, st3, sql4, sql6, sql8, sql10, sql11 As String

        Dim TaxMap_Table, TaxMap_FieldV As String
        Dim rst As Recordset
        Dim TaxMapIDs As String
        Dim lst, cnt, k As Integer
        Dim QRYX As String
        Dim Recnum, pno, RowNo, LastSno As Integer
        Dim Crdtno1, IDList, updt1, uptb1, vddt1 As String
        Dim CamT, Ctx, CTotalA, CGross, CromAd, cfright As Double

        ' Source tables are the sale header, sale detail and sales-return detail. Target tables
        ' are Purchase, purchasedetail and PurReturnDetail.
        updt = "sale"
        updtb = "saledetail"
        RsRet = "salesreturndetail"
        ADtb = "Purchase"
        uptb = "purchasedetail"
        vddt = "PurReturnDetail"

        ' Column list selected from the sale header after the new Sno literal. Aliases such as
        ' "Gross as Invamt" and "cashdiscount as cashdiscountamount" give sale columns the names
        ' the purchase header expects.
        vdfld = "Invno,invdate,Invdate as Sdate , lrno, transport, nofcases, challanno, challandate, pcode, saletax, saletaxper, tot, totper, gross,Gross as Invamt, cashdiscount as cashdiscountamount , cashdiscountper, noitem, paid, total, lrdate, frieght, remarks, taxno, duedate, InvoiceType,prodwisetax as prodtax,prodwisediscount as proddis,rdpermit as rdpermitno, adjustment, postinginaccount, postinginreport, padjustment, roundedoff, numberd, cashdiscounton, camount, cprodtax, cproddiscount, croundedoff, cgross, cnoofitem, otheradj"
        ' Detail column list for purchasedetail. Aliases map sale names to purchase names, for
        ' example quantity→qtybilled, freequantity→qtyfree, repqty→qtyrepl and rate→purchaserate.
        vdtb = "pno1,pno2,quantity as qtybilled,amount as total,freequantity as qtyfree ,TAX,discount as discountamount ,discountper,rate as purchaserate,scheme,orgrate as actualrate ,batchno,mrp,repqty as qtyrepl,taxper,BatchToPrint,packing,godownname,netrate,netamount,Excise,ProductPos,OrgMrp"

        ' Field list from Sk_TablesSameField, built against the returns tables. It is placed after
        ' the Creditno literal when return lines are copied.
        CommonFld = Sk_TablesSameField(RsRet, vddt, Con, con1, "Creditno")
        ' When tax mapping is requested, JK_Display fills rst with FField/ToField pairs. These
        ' pairs are applied after each bill further down.
        If Tax_Mp > 0 Then
            rst = New ADODB.Recordset
            TaxMapIDs = JK_Display("taxper", "SALE TAXES", "saledetail", "taxname", "CHOOSE PURCHASE TAXES", "taxplan", con1, Con, rst, 2)
        End If
        ' A positive start number is used as given. Otherwise numbering continues from the highest
        ' existing purchase Sno. Max(Val(Sno)) compares numerically, so "10" ranks above "9".
        If Val(P_Startno) > 0 Then
            OldId = Replace(P_Startno.ToString, "'", "''")
        Else
            RsCommon.Open("Select Max(Val(Sno)) As Sv From " & ADtb & "", Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            ' An empty Purchase table gives a null maximum, which becomes an empty string here.
            ' LastSno is then 0, so the first bill is numbered 1.
            If RsCommon.Fields("Sv").Value.ToString <> "" Then
                LastSno = RsCommon.Fields("Sv").Value
            Else
                LastSno = 0
            End If
            If Not RsCommon Is Nothing Then RsCommon.Close()
            OldId = Val(LastSno) + 1
            P_Startno = OldId
        End If
        ' NewId and FvFld are SELECT fragments that inject the new number as a literal column. For
        ' OldId 15 they give "'15' As Sno" and "'15' As Creditno".
        NewId = "'" & OldId & "' As Sno"
        FvFld = "'" & OldId & "' As Creditno"
        If P_Rtx > 0 Then
            ' Tax-filtered mode picks only invoices with at least one detail line whose trimmed
            ' Taxper appears in P_TaxPlan. P_TaxPlan is placed raw inside In (...), so it must
            ' already be a comma-separated list of quoted SQL literals. The # marks make the dates
            ' Jet date literals.
            QRYX = "Select Distinct " & updt & ".Invno As Sno," & updt & ".Pcode As Pcode From " & updt & " INNER JOIN " & updtb & " On " & updt & ".Invno = " & updtb & ".Invno Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & updtb & ".Taxper)) In (" & P_TaxPlan & ") And " & updt & ".Invno Like '" & Replace(FilterBillSeries.ToString, "'", "''") & "%'"
            RsBill.Open(QRYX, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Else
            ' Unfiltered mode takes every sale header in the date range whose Invno starts with
            ' the series prefix. The Invno is aliased as Sno so both branches expose the same
            ' field.
            QRYX = "Select " & updt & ".Invno As Sno,* From " & updt & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#  And Invno Like '" & Replace(FilterBillSeries.ToString, "'", "''") & "%'"

            RsBill.Open(QRYX, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If
        ' A static cursor is opened, so RecordCount is a real count rather than -1.
        M = RsBill.RecordCount
        If M > 0 Then J = M + 2
        I = 1
        BT1 = "Date Wise Import From " & Format(pms.cdt1, "dd/MM/yy") & " To " & Format(pms.cdt2, "dd/MM/yy")
        IDList = ""
        Do While Not RsBill.EOF
            ' Sno holds the sale invoice number with single quotes doubled, ready to be embedded
            ' in the WHERE clauses below.
            Sno = Replace(CStr(RsBill.Fields("Sno").Value), "'", "''")
            Str = "SALE->PURCHASE: " & Sno & "->" & OldId

            'Better to Check if Same transaction is not present.if present then not to Create New one.

            'IF Purchase Bill already exported then don't re-export
            P_Db.Execute("Update " & ADtb & " Set Sno = Sno Where Ltrim(Rtrim(Sno)) = '" & OldId.Trim & "'")
            Recnum = P_Db.RecordsAffected
            If Recnum = 0 Then

                ' The party, every product and every tax code used by the bill are passed to the
                ' Sk_CheckExport helpers before any bill row is inserted into the target.
                pno = RsBill.Fields("Pcode").Value
                If Val(pno) > 0 Then Call Sk_CheckExportParty(pno, P_Db, P_Db1, Con, con1, P_Tdb)
                If P_Rtx > 0 Then
                    QRYX = "Select " & updtb & ".Pno1 As Pno1," & updtb & ".Taxper As Taxper From " & updt & " INNER JOIN " & updtb & " On " & updt & ".Invno = " & updtb & ".Invno Where Ltrim(Rtrim(" & updt & ".Invno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & updtb & ".Taxper)) In (" & P_TaxPlan & ")"
                    RsBillDetail.Open(QRYX, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Else
                    QRYX = "Select " & updtb & ".* From " & updt & " INNER JOIN " & updtb & " On " & updt & ".Invno = " & updtb & ".Invno Where Ltrim(Rtrim(" & updt & ".Invno)) = '" & Sno.Trim & "'"

                    RsBillDetail.Open(QRYX, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If
                Recnum = RsBillDetail.RecordCount
                If Recnum > 0 Then
                    Do While Not RsBillDetail.EOF
                        BilNo = RsBillDetail.Fields("Pno1").Value
                        ckTax = RsBillDetail.Fields("Taxper").Value
                        If Val(BilNo) > 0 Then Call Sk_CheckExportProduct(BilNo, P_Db, P_Db1, Con, con1, P_Tdb)
                        ' A tax code starting with "S" gets everything after its first character
                        ' appended before it is passed on, so "S12" becomes "S1212".
                        If Left(ckTax, 1) = "S" Then ckTax = ckTax & Mid(ckTax, 2)
                        If ckTax.Trim <> "" Then Call Sk_CheckExportTaxPlan(ckTax, P_Db, P_Db1, Con, con1, P_Tdb)
                        RsBillDetail.MoveNext()
                    Loop
                End If
                If Not RsBillDetail Is Nothing Then RsBillDetail.Close()
                If P_Rtx > 0 Then
                    ' Header and detail are copied straight from the source into the target file
                    ' named by P_Tdb. Only the detail copy is restricted to the chosen tax codes.
                    ' The left join on the source stock, matched by product and batch, adds
                    ' expdate and the three rates to each line, and those fields stay null where
                    ' no stock row matches.
                    P_Db1.Execute("INSERT Into " & ADtb & " In '" & P_Tdb & "' Select " & NewId & "," & vdfld & " From " & updt & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "'")
                    P_Db1.Execute("INSERT Into " & uptb & " In '" & P_Tdb & "' select d.*,stock.expdate,stock.instrate,stock.traderate,stock.salerate from   ( Select " & NewId & "," & vdtb & " From " & updtb & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & "))" & " as d left join stock on d.pno1= stock.pno1 and d.batchno=stock.batchno")
                Else
                    st2 = "INSERT Into " & ADtb & " In '" & P_Tdb & "' Select " & NewId & "," & vdfld & " From " & updt & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "'"
                    P_Db1.Execute("INSERT Into " & ADtb & " In '" & P_Tdb & "' Select " & NewId & "," & vdfld & " From " & updt & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "'")
                    st1 = "INSERT Into " & uptb & " In '" & P_Tdb & "' Select " & NewId & "," & vdtb & " From " & updtb & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "'"

                    P_Db1.Execute("INSERT Into " & uptb & " In '" & P_Tdb & "' select d.*,stock.expdate,stock.instrate,stock.traderate,stock.salerate from   ( Select " & NewId & "," & vdtb & " From " & updtb & " Where Ltrim(Rtrim(Invno)) = '" & Sno.Trim & "') as d left join stock on d.pno1= stock.pno1 and d.batchno=stock.batchno")

                    ' In unfiltered mode each new detail line's tax code is converted to its
                    ' purchase equivalent, using the product's tax fields read through Con. A line
                    ' carrying the product's SALETAX gets PURCHASETAX, one carrying SaleTaxRetail
                    ' gets PURTAXRETAIL, and any other code also gets PURCHASETAX. Rows(0) raises
                    ' an error when the product row is not found, and the handler then moves on to
                    ' the next statement.
                    For Each w As DataRow In KbModCommonForAll.pmsFillDataTable("Select pno1,taxper,batchno from " & uptb & " where sno =  '" & OldId & "'",
                                                        Con.ConnectionString).Rows

                        Dim wt = KbModCommonForAll.pmsFillDataTable("select PURCHASETAX,SALETAX,PURTAXRETAIL,SaleTaxRetail from product where pno1=" & w("pno1"),
                                                Con.ConnectionString).Rows(0)
                        Dim vt As Object = ""

                        If wt("SALETAX") = w("taxper") Then

                            vt = (wt("PURCHASETAX"))
                        Else
                            If wt("SaleTaxRetail") = w("taxper") Then

                                vt = (wt("PURTAXRETAIL"))
                            Else
                                vt = (wt("PURCHASETAX"))
                            End If
                        End If

                        P_Db1.Execute("update  " & uptb & " In '" & P_Tdb & "' set taxper ='" & Replace(vt.ToString, "'", "''") & "' where sno =  '" & OldId & "' and pno1=" & w("pno1") & " and batchno='" & Replace(w("batchno").ToString, "'", "''") & "'")
                    Next

                End If
                ' Crdtno collects the quoted numbers of every purchase created in this run, for
                ' example "'15','16'". It is used as an In (...) list further down.
                If Crdtno = "" Then
                    Crdtno = "'" & OldId & "'"
                Else
                    Crdtno = Crdtno & "," & "'" & OldId & "'"
                End If
                If P_Rtx > 0 Then
                    ' Lines are grouped by product, batch and net rate. Billed, free and
                    ' replacement quantities are summed, so one product and batch sold at two net
                    ' rates produces two rows and two stock adjustments.
                    RsBillDetail.Open("Select " & updtb & ".Pno1 As Pno1 ," & updtb & ".Batchno As Batchno,Sum(" & updtb & ".Quantity + " & updtb & ".freeQuantity + " & updtb & ".repQty) As Qty," & updtb & ".NetRate From " & updtb & " Where Ltrim(Rtrim(" & updtb & ".Invno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & updtb & ".Taxper)) In (" & P_TaxPlan & ") Group By " & updtb & ".Pno1," & updtb & ".Batchno," & updtb & ".NetRate ", con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Else
                    RsBillDetail.Open("Select " & updtb & ".Pno1 As Pno1 ," & updtb & ".Batchno As Batchno,Sum(" & updtb & ".Quantity + " & updtb & ".freeQuantity + " & updtb & ".repQty) As Qty," & updtb & ".NetRate From " & updtb & " Where Ltrim(Rtrim(" & updtb & ".Invno)) = '" & Sno.Trim & "' Group By " & updtb & ".Pno1," & updtb & ".Batchno," & updtb & ".NetRate ", con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If
                M = RsBillDetail.RecordCount
                If M > 0 Then
                    Do While Not RsBillDetail.EOF
                        Dim NetrHead As String = ""
                        If Not IsDBNull(RsBillDetail.Fields("Pno1").Value) Then
                            If RsBillDetail.Fields("Pno1").Value.ToString <> "" Then
                                PName = RsBillDetail.Fields("Pno1").Value
                            Else
                                PName = 0
                            End If
                        Else
                            PName = 0
                        End If
                        If Not IsDBNull(RsBillDetail.Fields("Batchno").Value) Then
                            If RsBillDetail.Fields("Batchno").Value.ToString <> "" Then
                                Taxsum = Replace(CStr(RsBillDetail.Fields("Batchno").Value), "'", "''")
                            Else
                                Taxsum = ""
                            End If
                        Else
                            Taxsum = ""
                        End If

                        If Not IsDBNull(RsBillDetail.Fields("Qty").Value) Then
                            If RsBillDetail.Fields("Qty").Value.ToString <> "" Then
                                Noitem = RsBillDetail.Fields("Qty").Value
                            Else
                                Noitem = 0
                            End If
                        Else
                            Noitem = 0
                        End If
                        If Not IsDBNull(RsBillDetail.Fields("NetRate").Value) Then
                            If RsBillDetail.Fields("NetRate").Value.ToString <> "" Then
                                ' NetrHead carries the sale's net rate as a literal column when
                                ' one exists. Otherwise it re-selects the stock row's own NetRate.
                                NetrHead = "," & RsBillDetail.Fields("NetRate").Value.ToString & " as NetRate"
                            Else
                                NetrHead = ",NetRate "
                            End If
                        Else
                            NetrHead = ",NetRate "
                        End If
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(Noitem) & " ) Where Val(Stock.Pno1) = '" & PName & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Taxsum.Trim & "'")

                        Recnum = P_Db.RecordsAffected
                        If Val(Recnum) = 0 Then
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Noitem) & "' As Quantity," & P_StockFld.replace(",netrate", "") & NetrHead & " From Stock Where Val(Pno1) = '" & PName & "' And Ltrim(Rtrim(Batchno)) = '" & LTrim(RTrim(Taxsum)) & "'")


                        End If
                        RsBillDetail.MoveNext()
                    Loop
                End If
                If Not RsBillDetail Is Nothing Then RsBillDetail.Close()

                If P_Rtx > 0 Then
                    ' Only in tax-filtered mode, the header totals are rebuilt from the selected
                    ' lines because the copied header still holds the whole invoice's figures. The
                    ' query takes the line count, the sum of quantity×rate, tax, discount and
                    ' excise.
                    RsBillDetail.Open("Select count(" & updtb & ".Pno1) As Nitem ,Sum(" & updtb & ".Quantity * " & updtb & ".Rate) As Total,Sum(" & updtb & ".Tax) As Tax,Sum(" & updtb & ".discount) As dis,Sum(" & updtb & ".ExciseValue) As Excise From " & updtb & " Where Ltrim(Rtrim(" & updtb & ".Invno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & updtb & ".Taxper)) In (" & P_TaxPlan & ")", con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    If Not IsDBNull(RsBillDetail.Fields("Nitem").Value) Then
                        If RsBillDetail.Fields("Nitem").Value.ToString <> "" Then
                            Cnoitem = RsBillDetail.Fields("Nitem").Value
                        Else
                            Cnoitem = 0
                        End If
                    Else
                        Cnoitem = 0
                    End If
                    If Not IsDBNull(RsBillDetail.Fields("Total").Value) Then
                        If RsBillDetail.Fields("Total").Value.ToString <> "" Then
                            ' Each value goes through Format with two decimals and back into a
                            ' Double, which rounds it to paise. For example, 10.456 becomes 10.46.
                            Cptaxp = Format(Val(RsBillDetail.Fields("Total").Value.ToString), "########0.00")
                        Else
                            Cptaxp = 0
                        End If
                    Else
                        Cptaxp = 0
                    End If
                    If Not IsDBNull(RsBillDetail.Fields("Tax").Value) Then
                        If RsBillDetail.Fields("Tax").Value.ToString <> "" Then
                            CTaxAmount = Format(Val(RsBillDetail.Fields("Tax").Value.ToString), "########0.00")
                        Else
                            CTaxAmount = 0
                        End If
                    Else
                        CTaxAmount = 0
                    End If
                    If Not IsDBNull(RsBillDetail.Fields("Dis").Value) Then
                        If RsBillDetail.Fields("Dis").Value.ToString <> "" Then
                            Cdis = Format(Val(RsBillDetail.Fields("Dis").Value.ToString), "########0.00")
                        Else
                            Cdis = 0
                        End If
                    Else
                        Cdis = 0
                    End If
                    If Not IsDBNull(RsBillDetail.Fields("Excise").Value) Then
                        If RsBillDetail.Fields("Excise").Value.ToString <> "" Then
                            Exciseamt = Format(Val(RsBillDetail.Fields("Excise").Value.ToString), "########0.00")
                        Else
                            Exciseamt = 0
                        End If
                    Else
                        Exciseamt = 0
                    End If
                    ' The net total is rounded to a whole number unless it ends exactly in .5.
                    ' Fix(123.30)+0.5 = 123.5 exceeds the total, so gross is 123 and the rounding
                    ' is -0.30. For 123.70, 123.5 is below the total, so gross is 124 and the
                    ' rounding is +0.30. A total of 123.50 stays 123.50.
                    TotalAmt = Val(Cptaxp) + Val(Exciseamt) + Val(CTaxAmount) - Val(Cdis)
                    Gross = Fix(Val(TotalAmt))
                    Gross += 0.5
                    If Val(Gross) > Val(TotalAmt) Then
                        Gross -= 0.5
                    ElseIf Val(Gross) < Val(TotalAmt) Then
                        Gross += 0.5
                    End If
                    Roundedoff = Val(Gross) - Val(TotalAmt)
                    Roundedoff = Format(Val(Roundedoff), "########0.00")
                    ' The rebuilt totals are written to the new purchase. Paid, the cash-discount
                    ' fields and freight are zeroed, and the rounded gross is used as both gross
                    ' and Invamt.
                    P_Db.Execute("UPDATE " & ADtb & " SET " & ADtb & ".noitem = " & Val(Cnoitem) & ", " & ADtb & ".total =" & Val(Cptaxp) & ", " & ADtb & ".prodtax = " & Val(CTaxAmount) & ", " & ADtb & ".proddis = " & Val(Cdis) & ", " & ADtb & ".Paid = 0, " & ADtb & ".cashdiscounton = 0, " & ADtb & ".cashdiscountper = 0, " & ADtb & ".cashdiscountamount = 0, " & ADtb & ".frieght = 0, " & ADtb & ".ExciseAmt = " & Val(Exciseamt) & ", " & ADtb & ".roundedoff = " & Val(Roundedoff) & ", " & ADtb & ".gross = " & Val(Gross) & " , " & ADtb & ".Invamt = " & Val(Gross) & " Where Ltrim(Rtrim(" & ADtb & ".Sno)) = '" & OldId.Trim & "'")
                    If Not RsBillDetail Is Nothing Then RsBillDetail.Close()
                End If
                ' Returns booked against this sale invoice, matched by Creditno = Invno, are
                ' copied into PurReturnDetail under the new purchase number. Their products and
                ' tax codes go through the same check helpers as the bill lines.
                If P_Ret = True Then
                    If P_Rtx > 0 Then
                        P_Db1.Execute("INSERT Into " & vddt & " In '" & P_Tdb & "' Select " & FvFld & "," & CommonFld & " From [" & RsRet & "] Where Ltrim(Rtrim(Creditno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        RsBillDetail.Open("Select Distinct " & RsRet & ".Pno1 As Pno1," & RsRet & ".Taxtype As Taxtype From " & updt & " INNER JOIN " & RsRet & " On " & updt & ".Invno = " & RsRet & ".Creditno Where Ltrim(Rtrim(" & updt & ".Invno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & RsRet & ".Taxtype)) In (" & P_TaxPlan & ")", con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    Else
                        P_Db1.Execute("INSERT Into " & vddt & " In '" & P_Tdb & "' Select " & FvFld & "," & CommonFld & " From [" & RsRet & "] Where Ltrim(Rtrim(Creditno)) = '" & Sno.Trim & "'")
                        st3 = "Select " & RsRet & ".* From " & updt & " INNER JOIN " & RsRet & " On " & updt & ".Invno = " & RsRet & ".Creditno Where Ltrim(Rtrim(" & updt & ".Invno)) = '" & Sno.Trim & "'"
                        RsBillDetail.Open(st3, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    End If
                    Recnum = RsBillDetail.RecordCount
                    If Recnum > 0 Then
                        Do While Not RsBillDetail.EOF
                            BilNo = RsBillDetail.Fields("Pno1").Value
                            ckTax = RsBillDetail.Fields("Taxtype").Value
                            If Val(BilNo) > 0 Then Call Sk_CheckExportProduct(BilNo, P_Db, P_Db1, Con, con1, P_Tdb)
                            If ckTax.Trim <> "" Then Call Sk_CheckExportTaxPlan(ckTax, P_Db, P_Db1, Con, con1, P_Tdb)
                            RsBillDetail.MoveNext()
                        Loop
                    End If
                    If Not RsBillDetail Is Nothing Then RsBillDetail.Close()
                    If P_Rtx > 0 Then
                        ' Return quantities (quantity plus quantityfree) are summed per product,
                        ' batch and status so that each status can be handled separately.
                        sql4 = "Select " & RsRet & ".Pno1 As Pno1 ," & RsRet & ".Batchno As Batchno," & RsRet & ".Status As Status,Sum(" & RsRet & ".Quantity + " & RsRet & ".quantityfree) As Qty From " & RsRet & " Where Ltrim(Rtrim(" & RsRet & ".Creditno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & RsRet & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & RsRet & ".Pno1," & RsRet & ".Batchno," & RsRet & ".Status"
                        RsBillDetail.Open(sql4, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    Else
                        sql6 = "Select " & RsRet & ".Pno1 As Pno1 ," & RsRet & ".Batchno As Batchno," & RsRet & ".Status As Status,Sum(" & RsRet & ".Quantity + " & RsRet & ".quantityfree) As Qty From " & RsRet & " Where Ltrim(Rtrim(" & RsRet & ".Creditno)) = '" & Sno.Trim & "' Group By " & RsRet & ".Pno1," & RsRet & ".Batchno," & RsRet & ".Status"
                        RsBillDetail.Open(sql6, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    End If
                    M = RsBillDetail.RecordCount
                    If M > 0 Then
                        Do While Not RsBillDetail.EOF
                            If Not IsDBNull(RsBillDetail.Fields("Pno1").Value) Then
                                If RsBillDetail.Fields("Pno1").Value.ToString <> "" Then
                                    PName = RsBillDetail.Fields("Pno1").Value
                                Else
                                    PName = 0
                                End If
                            Else
                                PName = 0
                            End If
                            If Not IsDBNull(RsBillDetail.Fields("Batchno").Value) Then
                                If RsBillDetail.Fields("Batchno").Value.ToString <> "" Then
                                    Taxsum = Replace(CStr(RsBillDetail.Fields("Batchno").Value), "'", "''")
                                Else
                                    Taxsum = ""
                                End If
                            Else
                                Taxsum = ""
                            End If
                            If Not IsDBNull(RsBillDetail.Fields("Qty").Value) Then
                                If RsBillDetail.Fields("Qty").Value.ToString <> "" Then
                                    Noitem = RsBillDetail.Fields("Qty").Value
                                Else
                                    Noitem = 0
                                End If
                            Else
                                Noitem = 0
                            End If
                            If Not IsDBNull(RsBillDetail.Fields("Status").Value) Then
                                If RsBillDetail.Fields("Status").Value.ToString <> "" Then
                                    rstatus = RsBillDetail.Fields("Status").Value
                                Else
                                    rstatus = ""
                                End If
                            Else
                                rstatus = ""
                            End If
                            ' Status "F" lines reduce target stock. When the product and batch row
                            ' is missing, a copied source row is inserted with the negated
                            ' quantity. That is the same result as subtracting from zero.
                            If rstatus = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(Noitem) & " ) Where Val(Stock.Pno1) = '" & PName & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Taxsum.Trim & "'")
                                Recnum = P_Db.RecordsAffected
                                If Val(Recnum) = 0 Then
                                    Noitem = -Val(Noitem)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Noitem) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & PName & "' And Ltrim(Rtrim(Batchno)) = '" & Taxsum.Trim & "'")

                                End If
                            Else
                                ' Lines with any other status leave stock unchanged. The no-op
                                ' update only tests whether the row exists, and a missing row is
                                ' created with zero quantity.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & PName & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Taxsum.Trim & "'")
                                Recnum = P_Db.RecordsAffected
                                If Val(Recnum) = 0 Then
                                    Noitem = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(Noitem) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & PName & "' And Ltrim(Rtrim(Batchno)) = '" & Taxsum.Trim & "'")
                                End If
                            End If

                            RsBillDetail.MoveNext()
                        Loop
                    End If
                    If Not RsBillDetail Is Nothing Then RsBillDetail.Close()
                    If P_Rtx > 0 Then
                        ' In tax-filtered mode the returns are totalled (quantity×rate1,
                        ' taxamount, discount) and rounded the same way as the bill. Their rounded
                        ' gross is stored negated in frieght. The bill gross is then recomputed as
                        ' lines + tax − discount − returns. For example, 1000+50−20−105 gives 925.
                        ' This step relies on Cptaxp, CTaxAmount and Cdis set by the block at 243,
                        ' and unlike that block it leaves excise out.
                        sql10 = "SELECT Count(" & RsRet & ".pno1) AS Nitem, Sum(" & RsRet & ".quantity * " & RsRet & ".rate1) AS Total, Sum(" & RsRet & ".taxamount) AS Tax, Sum(" & RsRet & ".discount) AS Dis FROM " & RsRet & " Where Ltrim(Rtrim(" & RsRet & ".Creditno)) = '" & Sno.Trim & "' And Ltrim(Rtrim(" & RsRet & ".Taxtype)) In (" & P_TaxPlan & ")"
                        RsBillDetail.Open(sql10, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        Recnum = RsBillDetail.RecordCount
                        If Recnum > 0 Then
                            If Not IsDBNull(RsBillDetail.Fields("Nitem").Value) Then
                                If RsBillDetail.Fields("Nitem").Value.ToString <> "" Then
                                    Cnoofitem = RsBillDetail.Fields("Nitem").Value
                                Else
                                    Cnoofitem = 0
                                End If
                            Else
                                Cnoofitem = 0
                            End If
                            If Not IsDBNull(RsBillDetail.Fields("Total").Value) Then
                                If RsBillDetail.Fields("Total").Value.ToString <> "" Then
                                    CamT = Format(Val(RsBillDetail.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    CamT = 0
                                End If
                            Else
                                CamT = 0
                            End If
                            If Not IsDBNull(RsBillDetail.Fields("Tax").Value) Then
                                If RsBillDetail.Fields("Tax").Value.ToString <> "" Then
                                    Ctx = Format(Val(RsBillDetail.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    Ctx = 0
                                End If
                            Else
                                Ctx = 0
                            End If
                            If Not IsDBNull(RsBillDetail.Fields("Dis").Value) Then
                                If RsBillDetail.Fields("Dis").Value.ToString <> "" Then
                                    dis1 = Format(Val(RsBillDetail.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    dis1 = 0
                                End If
                            Else
                                dis1 = 0
                            End If
                            CTotalA = Val(CamT) + Val(Ctx) - Val(dis1)
                            CGross = Fix(Val(CTotalA))
                            CGross += 0.5
                            If Val(CGross) > Val(CTotalA) Then
                                CGross -= 0.5
                            ElseIf Val(CGross) < Val(CTotalA) Then
                                CGross += 0.5
                            End If
                            CromAd = Val(CGross) - Val(CTotalA)
                            CromAd = Format(Val(CromAd), "########0.00")
                            cfright = -Val(CGross)
                            TotalAmt = Val(Cptaxp) + Val(CTaxAmount) - Val(Cdis) - Val(CGross)
                            Gross = Fix(Val(TotalAmt))
                            Gross += 0.5
                            If Val(Gross) > Val(TotalAmt) Then
                                Gross -= 0.5
                            ElseIf Val(Gross) < Val(TotalAmt) Then
                                Gross += 0.5
                            End If
                            Roundedoff = Val(Gross) - Val(TotalAmt)
                            Roundedoff = Format(Val(Roundedoff), "########0.00")
                            ' The new purchase is matched by Invno, which was copied from the sale
                            ' header, rather than by Sno.
                            P_Db.Execute("UPDATE " & ADtb & " SET " & ADtb & ".Cnoofitem = " & Val(Cnoofitem) & ", " & ADtb & ".Camount =" & Val(CamT) & ", " & ADtb & ".Cprodtax = " & Val(Ctx) & ", " & ADtb & ".Cproddiscount = " & Val(dis1) & ", " & ADtb & ".frieght = " & Val(cfright) & ", " & ADtb & ".Croundedoff = " & Val(CromAd) & ", " & ADtb & ".Cgross = " & Val(CGross) & ", " & ADtb & ".roundedoff = " & Val(Roundedoff) & ", " & ADtb & ".gross = " & Val(Gross) & " Where Ltrim(Rtrim(" & ADtb & ".Invno)) = '" & Sno.Trim & "'")
                        End If
                        If Not RsBillDetail Is Nothing Then RsBillDetail.Close()
                    End If
                End If
                ' Numbering advances only when a bill was actually created. Crdtno1 keeps the
                ' number just used, and RowNo counts created bills for the return value. Val makes
                ' the step numeric, so a start number of "15B" continues with 16.
                Crdtno1 = OldId
                RowNo = RowNo + 1
                OldId = Val(OldId) + 1
                NewId = "'" & OldId & "' As Sno"
                FvFld = "'" & OldId & "' As Creditno"
            End If
            ' Every mapping pair with a non-empty ToField rewrites FField to ToField in
            ' purchasedetail.taxper and PurReturnDetail.taxtype. Only rows under Crdtno1 are
            ' affected, which is the most recently created number, so a skipped invoice leaves it
            ' pointing at the previous bill.
            If Tax_Mp > 0 Then
                If rst.RecordCount > 0 Then
                    rst.MoveFirst()
                    Do While Not rst.EOF
                        If rst.Fields("ToField").Value.ToString <> "" Then
                            P_Db.Execute("UPDATE " & uptb & " SET " & uptb & ".taxper = '" & Replace(rst.Fields("ToField").Value.ToString, "'", "''") & "' Where Ltrim(Rtrim(" & uptb & ".taxper)) = '" & Replace(rst.Fields("FField").Value.ToString.Trim, "'", "''") & "' And Ltrim(Rtrim(" & uptb & ".sno)) = '" & Crdtno1.Trim & "'")
                            P_Db.Execute("UPDATE " & vddt & " SET " & vddt & ".taxtype = '" & Replace(rst.Fields("ToField").Value.ToString, "'", "''") & "' Where Ltrim(Rtrim(" & vddt & ".taxtype)) = '" & Replace(rst.Fields("FField").Value.ToString.Trim, "'", "''") & "' And Ltrim(Rtrim(" & vddt & ".creditno)) = '" & Crdtno1.Trim & "'")
                        End If
                        rst.MoveNext()
                    Loop
                End If
            End If
            ' When cnt is above zero, everything created so far is undone. Bill quantities are
            ' taken back out of stock and return quantities put back, then the purchase headers,
            ' details and returns listed in Crdtno are deleted. The stock is adjusted before the
            ' deletes because those joins need the purchase rows. The function then stops without
            ' a return value.
            If Val(cnt) > 0 Then
                If Crdtno.Trim <> "" Then
                    updt1 = "purchase"
                    uptb1 = "purchasedetail"
                    vddt1 = "PurReturnDetail"

                    P_Db.Execute("UPDATE (" & updt1 & " INNER JOIN " & uptb1 & " ON " & updt1 & ".Sno = " & uptb1 & ".Sno) INNER JOIN stock ON (" & uptb1 & ".batchno = stock.batchno) AND (" & uptb1 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & uptb1 & ".qtybilled - " & uptb1 & ".qtyfree - " & uptb1 & ".qtyrepl) Where " & updt1 & ".Sno In (" & Crdtno & ")")
                    If P_Ret = True Then
                        P_Db.Execute("UPDATE (" & updt1 & " INNER JOIN " & vddt1 & " ON " & updt1 & ".Sno = " & vddt1 & ".creditno) INNER JOIN stock ON (" & vddt1 & ".batchno = stock.batchno) AND (" & vddt1 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & vddt1 & ".quantity + " & vddt1 & ".quantityfree) Where " & updt1 & ".Sno In (" & Crdtno & ")")
                    End If

                    P_Db.Execute("Delete * From " & updt1 & " Where Ltrim(Rtrim(Sno)) In (" & Crdtno & ")")
                    P_Db.Execute("Delete * From " & uptb1 & " Where Ltrim(Rtrim(Sno)) In (" & Crdtno & ")")
                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & vddt1 & " Where Ltrim(Rtrim(Creditno)) In (" & Crdtno & ")")
                    End If
                End If
                If Not RsBill Is Nothing Then RsBill.Close()
                ' Removes the XXX row whose sno is "PURCHASE" followed by the current OldId. The
                ' comparison is done in upper case.
                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & updt1.ToUpper & OldId.ToUpper & "'")

                Exit Function
            Else
                ' Otherwise the key "PURCHASE" & Crdtno1, for example 'PURCHASE15', is added to
                ' IDList so the matching XXX rows can be removed after the loop.
                If IDList = "" Then
                    IDList = "'" & ADtb.ToUpper & Crdtno1.ToUpper & "'"
                Else
                    IDList = IDList & "," & "'" & ADtb.ToUpper & Crdtno1.ToUpper & "'"
                End If
            End If
            RsBill.MoveNext()
        Loop
        ' Deletes the XXX rows collected in IDList, for example 'PURCHASE15','PURCHASE16'. If no
        ' invoice was read, IDList is still empty and the statement is an empty In ().
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & IDList & ")")

        If Not RsBill Is Nothing Then RsBill.Close()
        If Not rst Is Nothing Then rst.Close()
        ' The return value is the number of purchase bills created in this run.
        JK_ImportSALEToPUR = RowNo
        Exit Function
L2:
        ' Shows the error and continues with the statement after the one that failed, so the
        ' function keeps running rather than returning early.
        MsgBox(Err.Description)
        Resume Next
    End Function

End Module
