' Copies purchase bills dated between p_Dt1 and p_Dt2 into the sale tables, giving each bill a new
' sale invoice number, and returns how many bills were copied. For each bill read through con1,
' the party, products and tax plans are first passed to the Sk_CheckExport helpers. Then header
' and detail rows are appended through P_Db1 into the database at P_Tdb, and stock rows are
' adjusted or created. When P_Rtx is positive, only detail lines whose tax code is in P_TaxPlan
' are copied, and the header totals and rounding are recomputed. P_Ret also copies purchase
' returns as sale returns, Tax_Mp rewrites tax codes, and the last step deletes the XXX rows keyed
' on "SALE" plus each new invoice number.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports ADODB
Partial Module Sk_ModImportData

    Function JK_ImportPURToSale(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Database, ByRef P_Db1 As Database, ByRef Con As Connection, ByRef con1 As Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_BSeries As String, ByRef P_Startno As Object, Optional ByRef P_Cancel As Boolean = False, Optional ByRef Tax_Mp As Object = Nothing) As Object

        ' Every runtime error in this function jumps to Err1, which resumes at the statement after
        ' the one that failed, so a failing query or insert does not stop the loop over bills.
        On Error GoTo Err1

        ' Each optional or object argument that arrives as Nothing becomes an empty string, so the
        ' string concatenations that build the SQL below never see Nothing.
        If IsNothing(P_Name) = True Then P_Name = ""
        If IsNothing(p_Dt1) = True Then p_Dt1 = ""
        If IsNothing(p_Dt2) = True Then p_Dt2 = ""
        If IsNothing(P_StockFld) = True Then P_StockFld = ""
        If IsNothing(P_Rtx) = True Then P_Rtx = ""
        If IsNothing(P_TaxPlan) = True Then P_TaxPlan = ""
        If IsNothing(P_BSeries) = True Then P_BSeries = ""
        If IsNothing(P_Startno) = True Then P_Startno = ""
        If IsNothing(Tax_Mp) = True Then Tax_Mp = ""

        Dim ADJ, I As Integer
        Dim TTots, TTax, TCashD As Double
        Dim TINVNO As String
        Dim DFreight, CRoundOff, CGross, CNetAmt, CCashD, CTax, CTots As Double
        Dim NitemD, CreditCount As Integer
        Dim TFree As String
        Dim RoundOff, TGross, TNetAmt, TExcise As Double
        Dim Nitem, tSno As Integer
        Dim TQty As Double
        Dim TBatchNo As String
        Dim CodeNo As Object
        Dim FGDTL, FGHDR, tname As String
        Dim tid, ProdCount, Tdefault, TNO As Integer
        Dim PUFld, SFld, SAFld, JK, PInvno, Psno, CInvno, Csno As String
        Dim recordcount, BillLen As Integer
        Dim cAddCol, PFields, TFields As String
        Dim PurRetDtlfld, PurDetfld, Purfld As String
        Dim PurBillRetDetail, PurBillDetail, PurBillSeriesNo As String
        Dim RDetail, Detail, Master As String
        Dim change_srno As Integer
        Dim StmpNo, MyStr, MyStry, MyStrc, MyStrr, MyFlds1, MyFlds2, outry, MyFlds3, MyFlds4, FGDTLR, Myorder, RODINVNo As String

        Dim Rsmp1 As New ADODB.Recordset, Rsmp2 As New ADODB.Recordset, Rsmp As New ADODB.Recordset, Rsmp3 As New ADODB.Recordset
        Dim Rsrecpt As ADODB.Recordset
        Dim PPC, TransStr As String
        Dim FieldCount, ProgressStep As Integer

        ' The literal "NoSelection" means no series was chosen, so each bill's series prefix is
        ' taken from its own purchase invoice number inside the loop instead of from P_BSeries.
        If P_BSeries = "NoSelection" Then
            change_srno = 1
        Else
            change_srno = 0
        End If

        ' Master, Detail and RDetail name the sale tables that are written. The Pur* variables
        ' name the purchase tables that are read, and PurBillSeriesNo is later switched to "Sale"
        ' for the reversal branch.
        Master = "Sale"
        Detail = "Saledetail"
        RDetail = "Salesreturndetail"
        PurBillSeriesNo = "Purchase"
        PurBillDetail = "Purchasedetail"
        PurBillRetDetail = "Purreturndetail"
        Purfld = "Purchase"
        PurDetfld = "Purchasedetail"
        PurRetDtlfld = "Purreturndetail"

        ' Purchase header columns, renamed with aliases to the sale header's column names. They
        ' are selected between the new Invno column (SAFld) and the SeriesName/CSNO pair (JK) when
        ' a header row is appended.
        TFields = "invdate , lrno, transport, nofcases, challanno, challandate, pcode, saletax, saletaxper, tot, totper, gross, cashdiscountamount as cashdiscount , cashdiscountper, noitem, paid, total, lrdate, frieght, remarks, taxno, duedate, InvoiceType, prodtax as prodwisetax, proddis as prodwisediscount, rdpermitno as rdpermit, adjustment, postinginaccount, postinginreport, padjustment, roundedoff, numberd, cashdiscounton, camount, cprodtax, cproddiscount, croundedoff, cgross, cnoofitem, otheradj, message as Remarks2, ExciseAmt as ExciseValue"

        ' Purchase detail columns, aliased to sale detail names, for example qtybilled becomes
        ' quantity and purchaserate becomes rate. They are appended after the new Invno column in
        ' PUFld.
        PFields = "pno1,pno2,qtybilled as quantity,total as amount,qtyfree as freequantity,TAX,discountamount as discount,discountper,purchaserate as rate,scheme,actualrate as orgrate,batchno,expdate,mrp,qtyrepl as repqty,taxper,BatchToPrint,packing,godownname,netrate,netamount,Excise,ProductPos,OrgMrp"

        ' The returned text is used later as the column list when purchase return rows are copied
        ' into Salesreturndetail, after the new Creditno column.
        cAddCol = Sk_TablesSameField(PurRetDtlfld, RDetail, Con, con1, "Creditno")

        Rsrecpt = New ADODB.Recordset

        ' Rsrecpt is handed to JK_Display here, and the tax-mapping step later reads its FField
        ' and ToField columns. Without a positive Tax_Mp, Rsrecpt stays an unopened recordset and
        ' the mapping step is skipped.
        If Tax_Mp > 0 Then
            Rsrecpt = New ADODB.Recordset
            PPC = JK_Display("taxper", "PURCHASE TAXES", "Purchasedetail", "taxname", "CHOOSE SALE TAXES", "taxplan", con1, Con, Rsrecpt, 1)
        End If

        ' With tax filtering, only bills that have at least one detail line whose trimmed Taxper
        ' is in P_TaxPlan are selected, in invoice date order. P_TaxPlan is pasted inside IN ( ),
        ' so it must already be a comma-separated list of quoted values. The dates sit inside Jet
        ' # delimiters, so they must be in a form Jet can parse.
        If P_Rtx > 0 Then
            MyStr = "Select Distinct " & PurBillSeriesNo & ".sno As sno ,Invno As Invno, Invdate, " & PurBillSeriesNo & ".Pcode As Pcode From " & PurBillSeriesNo & " INNER JOIN " & PurBillDetail & " On " & PurBillSeriesNo & ".sno = " & PurBillDetail & ".sno Where " & PurBillSeriesNo & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & PurBillDetail & ".Taxper)) In (" & P_TaxPlan & ") order by invdate "
            Rsmp.Open(MyStr, con1, ADODB.CursorTypeEnum.adOpenStatic)
        Else
            ' Without tax filtering, every purchase header in the date range is read, with no
            ' ORDER BY.
            MyStry = "Select * From " & PurBillSeriesNo & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            Rsmp.Open(MyStry, con1, ADODB.CursorTypeEnum.adOpenStatic)
        End If

        ' BillLen is the configured bill series size. The first BillLen - 1 characters of an
        ' invoice number are treated as the series prefix, and the part from position BillLen
        ' onward is treated as the number.
        BillLen = KbModCommonForAll.GetParameterDataTable("" & "billseriessize" & "", False, 0)

        recordcount = Rsmp.RecordCount
        If recordcount > 0 Then
            FieldCount = recordcount + 2
        End If
        ProgressStep = 1

        Dim heading As String
        heading = "Date Wise Import From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")

        Dim TAdjOrder As String = ""

        ' One pass per purchase bill. Csno and CInvno hold the new sale invoice number, while Psno
        ' and PInvno hold the purchase keys used to select that bill's rows.
        While Not Rsmp.EOF

            ' Series choice, for example with BillLen = 2 and a purchase invno of "A15": under
            ' NoSelection, P_BSeries becomes "A", which is not numeric, so the next number is
            ' requested in series "A". A numeric or single-character series falls back to the
            ' unprefixed numbering.
            If BillLen > 1 Then
                If change_srno = 1 Then
                    P_BSeries = Mid(Rsmp("invno").Value, 1, BillLen - 1)
                End If

                If Not IsNumeric(P_BSeries) Then
                    Csno = SK_NewMultiSeriesNo(P_BSeries, "Invno", "Sale", Con, "", "Invdate", 0)
                Else
                    Csno = SK_NewMultiSeriesNo("", "Invno", "Sale", Con, "", "Invdate", 0)
                End If
            Else
                Csno = SK_NewMultiSeriesNo("", "Invno", "Sale", Con, "", "Invdate", 0)
            End If

            ' An empty result from the numbering helper means numbering starts at 1.
            If Csno = "" Then Csno = 1

            CInvno = Csno
            Psno = Rsmp.Fields("sno").Value
            PInvno = Rsmp.Fields("Invno").Value

            ' JK supplies the SeriesName and numeric CSNO columns of the new header. For example,
            ' with BillLen = 2 and CInvno "A15", Mid gives "15", so CSNO is 15. A purely numeric
            ' CInvno is used whole.
            If IsNumeric(CInvno) Then
                JK = "'" & P_BSeries & "' As SeriesName , '" & Val(CInvno) & "' As CSNO"
            Else
                JK = "'" & P_BSeries & "' As SeriesName , '" & Val(Mid(CInvno, BillLen)) & "' As CSNO"
            End If

            ' Constant-column fragments for the INSERT ... SELECT statements. They stamp the new
            ' sale number into Invno for the header and detail rows, and into Creditno for the
            ' return rows.
            SAFld = "'" & Csno & "' As Invno"
            SFld = "'" & Csno & "' As Creditno"
            PUFld = "'" & Csno & "' As Invno"

            ' This update writes Invno onto itself and changes no values. It is run only to count,
            ' through RecordsAffected, the purchase rows whose trimmed Invno equals a fixed
            ' literal. The bill is copied only when that count is zero.
            P_Db.Execute("Update " & PurBillSeriesNo & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & LTrim(RTrim("jdoe")) & "'")
            TNO = P_Db.RecordsAffected
            If TNO = 0 Then
                ' The bill's party code is passed to Sk_CheckExportParty before any rows that
                ' refer to it are inserted. A non-positive code is skipped.
                Tdefault = Rsmp("Pcode").Value
                If Val(Tdefault) > 0 Then
                    Call Sk_CheckExportParty(Tdefault, P_Db, P_Db1, Con, con1, P_Tdb)
                End If

                ' The bill's detail lines are read, using the same tax filter as the header query
                ' when P_Rtx is positive, so that each product and tax plan used by a line can be
                ' checked before the lines are copied.
                If P_Rtx > 0 Then
                    MyStrc = "Select " & PurBillDetail & ".Pno1 As Pno1," & PurBillDetail & ".Taxper As Taxper From " & PurBillSeriesNo & " INNER JOIN " & PurBillDetail & " On " & PurBillSeriesNo & ".sno = " & PurBillDetail & ".sno Where Ltrim(Rtrim(" & PurBillSeriesNo & ".sno)) = '" & Psno.Trim & "' And Ltrim(Rtrim(" & PurBillDetail & ".Taxper)) In (" & P_TaxPlan & ")"
                    Rsmp2.Open(MyStrc, con1, ADODB.CursorTypeEnum.adOpenStatic)
                Else
                    MyStrr = "Select " & PurBillDetail & ".* From " & PurBillSeriesNo & " INNER JOIN " & PurBillDetail & " On " & PurBillSeriesNo & ".sno = " & PurBillDetail & ".sno Where Ltrim(Rtrim(" & PurBillSeriesNo & ".sno)) = '" & Psno.Trim & "'"
                    Rsmp2.Open(MyStrr, con1, ADODB.CursorTypeEnum.adOpenStatic)
                End If

                ProdCount = Rsmp2.RecordCount
                If ProdCount > 0 Then
                    Do While Not Rsmp2.EOF
                        tid = Rsmp2.Fields("Pno1").Value
                        tname = Rsmp2.Fields("Taxper").Value
                        ' Product numbers of zero or less and blank tax codes are not passed to
                        ' the checks.
                        If Val(tid) > 0 Then
                            Call Sk_CheckExportProduct(tid, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        If tname.Trim <> "" Then
                            Call Sk_CheckExportTaxPlan(tname, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        Rsmp2.MoveNext()
                    Loop
                End If

                ' Rsmp2 is reused for each query below, and an ADODB recordset must be closed
                ' before it can be opened again.
                If (IsNothing(Rsmp2) = False) Then
                    Rsmp2.Close()
                End If

                ' The header and detail rows are appended to the database at P_Tdb through the Jet
                ' IN clause, reading the purchase tables visible to P_Db1. The filtered path
                ' copies only the detail lines whose tax code is in P_TaxPlan.
                If P_Rtx > 0 Then
                    P_Db1.Execute("INSERT Into " & Master & " In '" & P_Tdb & "' Select " & SAFld & "," & TFields & "," & JK & " From " & Purfld & " Where Ltrim(Rtrim(sno)) = '" & Psno.Trim & "'")
                    P_Db1.Execute("INSERT Into " & Detail & " In '" & P_Tdb & "' Select " & PUFld & "," & PFields & " From " & PurDetfld & " Where Ltrim(Rtrim(sno)) = '" & Psno.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    ' FGHDR and FGDTL hold the same statements that are executed on the next
                    ' lines.
                    FGHDR = "INSERT Into " & Master & " In '" & P_Tdb & "' Select " & SAFld & "," & TFields & "," & JK & " From " & Purfld & " Where Ltrim(Rtrim(sno)) = '" & Psno.Trim & "'"
                    P_Db1.Execute("INSERT Into " & Master & " In '" & P_Tdb & "' Select " & SAFld & "," & TFields & "," & JK & " From " & Purfld & " Where Ltrim(Rtrim(sno)) = '" & Psno.Trim & "'")
                    FGDTL = "INSERT Into " & Detail & " In '" & P_Tdb & "' Select " & PUFld & "," & PFields & " From " & PurDetfld & " Where Ltrim(Rtrim(sno)) = '" & Psno.Trim & "'"
                    P_Db1.Execute("INSERT Into " & Detail & " In '" & P_Tdb & "' Select " & PUFld & "," & PFields & " From " & PurDetfld & " Where Ltrim(Rtrim(sno)) = '" & Psno.Trim & "'")

                    ' In the unfiltered path, the first character of each copied line's tax code
                    ' is replaced with P, so "S12" becomes "P12". Only the rows of the new invoice
                    ' CInvno are touched.
                    P_Db1.Execute("update  " & Detail & " In '" & P_Tdb & "' set taxper = 'P'+mid(taxper,2) where Invno =  '" & CInvno & "'")
                End If

                ' TINVNO accumulates the quoted new invoice numbers, for example 'A15','A16', for
                ' the IN lists used when imported sales are reversed.
                If TINVNO = "" Then
                    TINVNO = "'" & CInvno & "'"
                Else
                    TINVNO = TINVNO & ",'" & CInvno & "'"
                End If

                ' Total quantity per product and batch for the bill, counting billed, free and
                ' replacement quantities together, filtered by tax plan when P_Rtx is positive.
                If P_Rtx > 0 Then
                    MyFlds1 = "Select " & PurDetfld & ".Pno1 As Pno1 ," & PurDetfld & ".Batchno As Batchno,Sum(" & PurDetfld & ".qtybilled + " & PurDetfld & ".qtyfree + " & PurDetfld & ".qtyrepl) As Qty From " & PurDetfld & " Where Ltrim(Rtrim(" & PurDetfld & ".sno)) = '" & LTrim(RTrim(Psno)) & "' And Ltrim(Rtrim(" & PurDetfld & ".Taxper)) In (" & P_TaxPlan & ") Group By " & PurDetfld & ".Pno1," & PurDetfld & ".Batchno"
                    Rsmp2.Open(MyFlds1, con1, ADODB.CursorTypeEnum.adOpenStatic)
                Else
                    MyFlds2 = "Select " & PurDetfld & ".Pno1 As Pno1 ," & PurDetfld & ".Batchno As Batchno,Sum(" & PurDetfld & ".qtybilled + " & PurDetfld & ".qtyfree + " & PurDetfld & ".qtyrepl) As Qty From " & PurDetfld & " Where Ltrim(Rtrim(" & PurDetfld & ".sno)) = '" & Psno.Trim & "' Group By " & PurDetfld & ".Pno1," & PurDetfld & ".Batchno"
                    Rsmp2.Open(MyFlds2, con1, ADODB.CursorTypeEnum.adOpenStatic)
                End If

                recordcount = Rsmp2.RecordCount
                If recordcount > 0 Then
                    Do While Not Rsmp2.EOF
                        ' Null or blank product, batch or quantity values default to 0, "" and 0,
                        ' so the stock statements still form valid SQL.
                        If IsDBNull(Rsmp2.Fields("Pno1").Value) = False Then
                            If Rsmp2.Fields("Pno1").Value.ToString <> "" Then
                                CodeNo = Rsmp2.Fields("Pno1").Value
                            Else
                                CodeNo = 0
                            End If
                        Else
                            CodeNo = 0
                        End If

                        If IsDBNull(Rsmp2.Fields("Batchno").Value) = False Then
                            If Rsmp2.Fields("Batchno").Value.ToString <> "" Then
                                TBatchNo = Rsmp2.Fields("Batchno").Value
                            Else
                                TBatchNo = ""
                            End If
                        Else
                            TBatchNo = ""
                        End If
                        If IsDBNull(Rsmp2.Fields("Qty").Value) = False Then
                            If Rsmp2.Fields("Qty").Value.ToString <> "" Then
                                TQty = Rsmp2.Fields("Qty").Value
                            Else
                                TQty = 0
                            End If
                        Else
                            TQty = 0
                        End If

                        ' The grouped quantity is added to the Stock row in P_Db that matches the
                        ' product number and trimmed batch. RecordsAffected tells whether such a
                        ' row existed.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(TQty) & " ) Where Val(Stock.Pno1) = '" & CodeNo & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & TBatchNo.Trim & "'")
                        tSno = P_Db.RecordsAffected

                        ' When no stock row matched, one matching row from the Stock table visible
                        ' to P_Db1 is copied into P_Tdb with Quantity set to this quantity. The
                        ' other columns come from the P_StockFld list, which therefore must not
                        ' include Quantity.
                        If Val(tSno) = 0 Then
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(TQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & CodeNo & "' And Ltrim(Rtrim(Batchno)) = '" & TBatchNo.Trim & "'")
                        End If

                        Rsmp2.MoveNext()
                    Loop
                End If

                If (IsNothing(Rsmp2) = False) Then
                    Rsmp2.Close()
                End If

                ' Only part of the bill may have been copied in the filtered path, so the header
                ' totals are recomputed from the copied lines. Total is billed quantity times
                ' purchase rate, and Tax, discount and excise are summed.
                If P_Rtx > 0 Then
                    outry = "Select count(" & PurDetfld & ".Pno1) As Nitem ,Sum(" & PurDetfld & ".qtybilled * " & PurDetfld & ".purchaserate) As Total,Sum(" & PurDetfld & ".Tax) As Tax,Sum(" & PurDetfld & ".discountamount) As dis,Sum(" & PurDetfld & ".Excise) As Excise From " & PurDetfld & " Where Ltrim(Rtrim(" & PurDetfld & ".sno)) = '" & Psno.Trim & "' And Ltrim(Rtrim(" & PurDetfld & ".Taxper)) In (" & P_TaxPlan & ")"
                    Rsmp2.Open(outry, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    If Not IsDBNull(Rsmp2.Fields("Nitem").Value) Then
                        If Rsmp2.Fields("Nitem").Value.ToString <> "" Then
                            Nitem = Rsmp2.Fields("Nitem").Value
                        Else
                            Nitem = 0
                        End If
                    Else
                        Nitem = 0
                    End If

                    If Not IsDBNull(Rsmp2.Fields("Total").Value) Then
                        If Rsmp2.Fields("Total").Value.ToString <> "" Then
                            TTots = Format(Val(Rsmp2.Fields("Total").Value.ToString), "########0.00")
                        Else
                            TTots = 0
                        End If
                    Else
                        TTots = 0
                    End If

                    If Not IsDBNull(Rsmp2.Fields("Tax").Value) Then
                        If Rsmp2.Fields("Tax").Value.ToString <> "" Then
                            TTax = Format(Val(Rsmp2.Fields("Tax").Value.ToString), "########0.00")
                        Else
                            TTax = 0
                        End If
                    Else
                        TTax = 0
                    End If

                    If Not IsDBNull(Rsmp2.Fields("Dis").Value) Then
                        If Rsmp2.Fields("Dis").Value.ToString <> "" Then
                            TCashD = Format(Val(Rsmp2.Fields("Dis").Value.ToString), "########0.00")
                        Else
                            TCashD = 0
                        End If
                    Else
                        TCashD = 0
                    End If

                    If Not IsDBNull(Rsmp2.Fields("Excise").Value) Then
                        If Rsmp2.Fields("Excise").Value.ToString <> "" Then
                            TExcise = Format(Val(Rsmp2.Fields("Excise").Value.ToString), "########0.00")
                        Else
                            TExcise = 0
                        End If
                    Else
                        TExcise = 0
                    End If

                    ' Rounding to a whole amount. For 123.30, Fix gives 123, then 123.5 is above
                    ' 123.30, so the gross becomes 123.0 with a round-off of -0.30. For 123.70,
                    ' 123.5 is below 123.70, so the gross becomes 124.0 with a round-off of +0.30.
                    ' An exact 123.5 stays 123.5.
                    TNetAmt = Val(TTots) + Val(TExcise) + Val(TTax) - Val(TCashD)
                    TGross = Fix(Val(TNetAmt))
                    TGross = TGross + 0.5
                    If Val(TGross) > Val(TNetAmt) Then
                        TGross = TGross - 0.5
                    ElseIf Val(TGross) < Val(TNetAmt) Then
                        TGross = TGross + 0.5
                    End If
                    RoundOff = Val(TGross) - Val(TNetAmt)
                    RoundOff = Format(Val(RoundOff), "########0.00")
                    ' The new header gets the recomputed totals, rounding and gross. Paid, cash
                    ' discount fields and freight are set to zero, because the copied header
                    ' values describe the whole purchase bill, not the filtered subset.
                    P_Db.Execute("UPDATE " & Master & " SET " & Master & ".noitem = " & Val(Nitem) & ", " & Master & ".total =" & Val(TTots) & ", " & Master & ".prodwisetax = " & Val(TTax) & ", " & Master & ".prodwisediscount = " & Val(TCashD) & ", " & Master & ".Paid = 0, " & Master & ".cashdiscounton = 0, " & Master & ".cashdiscountper = 0, " & Master & ".cashdiscount = 0, " & Master & ".frieght = 0, " & Master & ".ExciseValue = " & Val(TExcise) & ", " & Master & ".roundedoff = " & Val(RoundOff) & ", " & Master & ".gross = " & Val(TGross) & " Where Ltrim(Rtrim(" & Master & ".Invno)) = '" & CInvno.Trim & "'")
                    If (IsNothing(Rsmp2) = False) Then
                        Rsmp2.Close()
                    End If
                End If

                ' Purchase returns are linked by Creditno equal to the purchase sno. They are
                ' copied as sale returns under the new Csno, filtered on Taxtype when P_Rtx is
                ' positive.
                If P_Ret = True Then
                    If P_Rtx > 0 Then
                        P_Db1.Execute("INSERT Into " & RDetail & " In '" & P_Tdb & "' Select " & SFld & "," & cAddCol & " From [" & PurRetDtlfld & "] Where Ltrim(Rtrim(Creditno)) = '" & LTrim(RTrim(Psno)) & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        ' The distinct products and tax types in the copied returns are passed to
                        ' the same product and tax-plan checks used for the bill lines.
                        MyFlds3 = "Select Distinct " & PurRetDtlfld & ".Pno1 As Pno1," & PurRetDtlfld & ".Taxtype As Taxtype From " & Purfld & " INNER JOIN " & PurRetDtlfld & " On " & Purfld & ".sno = " & PurRetDtlfld & ".Creditno Where Ltrim(Rtrim(" & Purfld & ".sno)) = '" & Psno.Trim & "' And Ltrim(Rtrim(" & PurRetDtlfld & ".Taxtype)) In (" & P_TaxPlan & ")"
                        Rsmp2.Open(MyFlds3, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        P_Db1.Execute("INSERT Into " & RDetail & " In '" & P_Tdb & "' Select " & SFld & "," & cAddCol & " From [" & PurRetDtlfld & "] Where Ltrim(Rtrim(Creditno)) = '" & Psno.Trim & "'")
                        MyFlds4 = "Select " & PurRetDtlfld & ".* From " & Purfld & " INNER JOIN " & PurRetDtlfld & " On " & Purfld & ".sno = " & PurRetDtlfld & ".Creditno Where Ltrim(Rtrim(" & Purfld & ".sno)) = '" & Psno.Trim & "'"
                        Rsmp2.Open(MyFlds4, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    End If

                    ProdCount = Rsmp2.RecordCount
                    If ProdCount > 0 Then
                        Do While Not Rsmp2.EOF
                            tid = Rsmp2.Fields("Pno1").Value
                            tname = Rsmp2.Fields("Taxtype").Value
                            If Val(tid) > 0 Then
                                Call Sk_CheckExportProduct(tid, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            If tname.Trim <> "" Then
                                Call Sk_CheckExportTaxPlan(tname, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            Rsmp2.MoveNext()
                        Loop
                    End If

                    If (IsNothing(Rsmp2) = False) Then
                        Rsmp2.Close()
                    End If

                    ' Return quantities are grouped by product, batch and Status, counting billed
                    ' and free quantities together.
                    If P_Rtx > 0 Then
                        FGDTLR = "Select " & PurRetDtlfld & ".Pno1 As Pno1 ," & PurRetDtlfld & ".Batchno As Batchno," & PurRetDtlfld & ".Status As Status,Sum(" & PurRetDtlfld & ".Quantity + " & PurRetDtlfld & ".quantityfree) As Qty From " & PurRetDtlfld & " Where Ltrim(Rtrim(" & PurRetDtlfld & ".Creditno)) = '" & Psno.Trim & "' And Ltrim(Rtrim(" & PurRetDtlfld & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & PurRetDtlfld & ".Pno1," & PurRetDtlfld & ".Batchno," & PurRetDtlfld & ".Status"
                        Rsmp2.Open(FGDTLR, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    Else
                        Myorder = "Select " & PurRetDtlfld & ".Pno1 As Pno1 ," & PurRetDtlfld & ".Batchno As Batchno," & PurRetDtlfld & ".Status As Status,Sum(" & PurRetDtlfld & ".Quantity + " & PurRetDtlfld & ".quantityfree) As Qty From " & PurRetDtlfld & " Where Ltrim(Rtrim(" & PurRetDtlfld & ".Creditno)) = '" & Psno.Trim & "' Group By " & PurRetDtlfld & ".Pno1," & PurRetDtlfld & ".Batchno," & PurRetDtlfld & ".Status"
                        Rsmp2.Open(Myorder, con1, ADODB.CursorTypeEnum.adOpenStatic)
                    End If

                    recordcount = Rsmp2.RecordCount

                    If recordcount > 0 Then
                        Do While Not Rsmp2.EOF
                            If IsDBNull(Rsmp2.Fields("Pno1").Value) = False Then
                                If Rsmp2.Fields("Pno1").Value.ToString <> "" Then
                                    CodeNo = Rsmp2.Fields("Pno1").Value
                                Else
                                    CodeNo = 0
                                End If
                            Else
                                CodeNo = 0
                            End If

                            If IsDBNull(Rsmp2.Fields("Batchno").Value) = False Then
                                If Rsmp2.Fields("Batchno").Value.ToString <> "" Then
                                    TBatchNo = Rsmp2.Fields("Batchno").Value
                                Else
                                    TBatchNo = ""
                                End If
                            Else
                                TBatchNo = ""
                            End If

                            If IsDBNull(Rsmp2.Fields("Qty").Value) = False Then
                                If Rsmp2.Fields("Qty").Value.ToString <> "" Then
                                    TQty = Rsmp2.Fields("Qty").Value
                                Else
                                    TQty = 0
                                End If
                            Else
                                TQty = 0
                            End If

                            If IsDBNull(Rsmp2.Fields("Status").Value) = False Then
                                If Rsmp2.Fields("Status").Value.ToString <> "" Then
                                    TFree = Rsmp2.Fields("Status").Value
                                Else
                                    TFree = ""
                                End If
                            Else
                                TFree = ""
                            End If

                            ' A return with Status "F" subtracts its quantity from stock. If no
                            ' stock row matched, a row is created in P_Tdb with the negated
                            ' quantity, so returning 5 units of an unknown batch creates a row
                            ' holding -5.
                            If TFree = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(TQty) & " ) Where Val(Stock.Pno1) = '" & CodeNo & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & TBatchNo.Trim & "'")
                                tSno = P_Db.RecordsAffected
                                If Val(tSno) = 0 Then
                                    TQty = -Val(TQty)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(TQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & CodeNo & "' And Ltrim(Rtrim(Batchno)) = '" & TBatchNo.Trim & "'")
                                End If
                            Else
                                ' For any other Status, stock is left unchanged. This update is
                                ' run only to learn from RecordsAffected whether the row exists,
                                ' and a missing row is created with Quantity 0.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & CodeNo & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & TBatchNo.Trim & "'")
                                tSno = P_Db.RecordsAffected
                                If Val(tSno) = 0 Then
                                    TQty = 0
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(TQty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & CodeNo & "' And Ltrim(Rtrim(Batchno)) = '" & TBatchNo.Trim & "'")
                                End If
                            End If
                            Rsmp2.MoveNext()
                        Loop
                    End If

                    If (IsNothing(Rsmp2) = False) Then
                        Rsmp2.Close()
                    End If

                    ' Return totals are recomputed in the filtered path: the item count, quantity
                    ' times rate1, tax amount and discount.
                    If P_Rtx > 0 Then
                        RODINVNo = "SELECT Count(" & PurRetDtlfld & ".pno1) AS Nitem, Sum(" & PurRetDtlfld & ".quantity * " & PurRetDtlfld & ".rate1) AS Total, Sum(" & PurRetDtlfld & ".taxamount) AS Tax, Sum(" & PurRetDtlfld & ".discount) AS Dis FROM " & PurRetDtlfld & " Where Ltrim(Rtrim(" & PurRetDtlfld & ".Creditno)) = '" & Psno.Trim & "' And Ltrim(Rtrim(" & PurRetDtlfld & ".Taxtype)) In (" & P_TaxPlan & ")"
                        Rsmp2.Open(RODINVNo, con1, ADODB.CursorTypeEnum.adOpenStatic)
                        CreditCount = Rsmp2.RecordCount
                        If CreditCount > 0 Then
                            If Not IsDBNull(Rsmp2.Fields("Nitem").Value) Then
                                If Rsmp2.Fields("Nitem").Value.ToString <> "" Then
                                    NitemD = Rsmp2.Fields("Nitem").Value
                                Else
                                    NitemD = 0
                                End If
                            Else
                                NitemD = 0
                            End If

                            If Not IsDBNull(Rsmp2.Fields("Total").Value) Then
                                If Rsmp2.Fields("Total").Value.ToString <> "" Then
                                    CTots = Format(Val(Rsmp2.Fields("Total").Value.ToString), "########0.00")
                                Else
                                    CTots = 0
                                End If
                            Else
                                CTots = 0
                            End If

                            If Not IsDBNull(Rsmp2.Fields("Tax").Value) Then
                                If Rsmp2.Fields("Tax").Value.ToString <> "" Then
                                    CTax = Format(Val(Rsmp2.Fields("Tax").Value.ToString), "########0.00")
                                Else
                                    CTax = 0
                                End If
                            Else
                                CTax = 0
                            End If

                            If Not IsDBNull(Rsmp2.Fields("Dis").Value) Then
                                If Rsmp2.Fields("Dis").Value.ToString <> "" Then
                                    CCashD = Format(Val(Rsmp2.Fields("Dis").Value.ToString), "########0.00")
                                Else
                                    CCashD = 0
                                End If
                            Else
                                CCashD = 0
                            End If

                            ' The return gross uses the same rounding as the bill. Its negation is
                            ' stored as freight. For example, returns of 200 with tax 10 and no
                            ' discount give a CGross of 210 and a freight of -210.
                            CNetAmt = Val(CTots) + Val(CTax) - Val(CCashD)
                            CGross = Fix(Val(CNetAmt))
                            CGross = CGross + 0.5
                            If Val(CGross) > Val(CNetAmt) Then
                                CGross = CGross - 0.5
                            ElseIf Val(CGross) < Val(CNetAmt) Then
                                CGross = CGross + 0.5
                            End If
                            CRoundOff = Val(CGross) - Val(CNetAmt)
                            CRoundOff = Format(Val(CRoundOff), "########0.00")
                            DFreight = -Val(CGross)

                            ' The sale gross is then rounded again from the bill net less the
                            ' return gross. For example, 1000 + 50 - 20 - 210 = 820, and the
                            ' round-off is 0.
                            TNetAmt = Val(TTots) + Val(TTax) - Val(TCashD) - Val(CGross)
                            TGross = Fix(Val(TNetAmt))
                            TGross = TGross + 0.5
                            If Val(TGross) > Val(TNetAmt) Then
                                TGross = TGross - 0.5
                            ElseIf Val(TGross) < Val(TNetAmt) Then
                                TGross = TGross + 0.5
                            End If
                            RoundOff = Val(TGross) - Val(TNetAmt)
                            RoundOff = Format(Val(RoundOff), "########0.00")
                            ' The return totals go into the C-prefixed header columns, and the
                            ' header's roundedoff and gross are overwritten with the values that
                            ' net off the returns.
                            P_Db.Execute("UPDATE " & Master & " SET " & Master & ".Cnoofitem = " & Val(NitemD) & ", " & Master & ".Camount =" & Val(CTots) & ", " & Master & ".Cprodtax = " & Val(CTax) & ", " & Master & ".Cproddiscount = " & Val(CCashD) & ", " & Master & ".frieght = " & Val(DFreight) & ", " & Master & ".Croundedoff = " & Val(CRoundOff) & ", " & Master & ".Cgross = " & Val(CGross) & ", " & Master & ".roundedoff = " & Val(RoundOff) & ", " & Master & ".gross = " & Val(TGross) & " Where Ltrim(Rtrim(" & Master & ".Invno)) = '" & CInvno.Trim & "'")
                        End If
                        If (IsNothing(Rsmp2) = False) Then
                            Rsmp2.Close()
                        End If
                    End If
                End If

                I = I + 1
                CInvno = Val(CInvno) + 1
                SAFld = "'" & CInvno & "' As Sno"
                SFld = "'" & CInvno & "' As Creditno"
            End If

            '--------------------------------------------------------------------------------------
            If Tax_Mp > 0 Then
                Dim MapCount As Integer = 0
                MapCount = Rsrecpt.RecordCount
                If MapCount > 0 Then
                    Rsrecpt.MoveFirst()

                    While Rsrecpt.EOF = False
                        If Rsrecpt("ToField").Value <> "" Then
                            P_Db.Execute("UPDATE " & Detail & " SET " & Detail & ".taxper = '" & Rsrecpt("ToField").Value & "' Where Ltrim(Rtrim(" & Detail & ".taxper)) = '" & Rsrecpt("FField").Value.ToString.Trim & "' And Ltrim(Rtrim(" & Detail & ".Invno)) = '" & Csno.Trim & "'")

                            P_Db.Execute("UPDATE " & RDetail & " SET " & RDetail & ".taxtype = '" & Rsrecpt("ToField").Value & "' Where Ltrim(Rtrim(" & RDetail & ".taxtype)) = '" & LTrim(RTrim(Rsrecpt("FField").Value)) & "' And Ltrim(Rtrim(" & RDetail & ".creditno)) = '" & Csno.Trim & "'")
                        End If
                        Rsrecpt.MoveNext()
                    End While
                End If
                If (IsNothing(Rsrecpt) = False) Then
                    Rsrecpt.Close()
                End If

            End If
            '--------------------------------------------------------------------------------------

            TransStr = "PURCHASE->SALE: " & Psno & "->" & Csno

            ' When ADJ is positive, the stock effect of the imported sales in TINVNO is undone.
            ' Sale detail quantities are added back, return quantities are subtracted when P_Ret
            ' is set, and the sale header, detail and return rows are deleted. The function then
            ' exits at once without assigning a result.
            If Val(ADJ) > 0 Then
                If TINVNO.Trim <> "" Then
                    PurBillSeriesNo = "Sale"
                    PurBillDetail = "Saledetail"
                    PurBillRetDetail = "Salesreturndetail"

                    P_Db.Execute("UPDATE (" & PurBillSeriesNo & " INNER JOIN " & PurBillDetail & " ON " & PurBillSeriesNo & ".Invno = " & PurBillDetail & ".Invno) INNER JOIN stock ON (" & PurBillDetail & ".batchno = stock.batchno) AND (" & PurBillDetail & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & PurBillDetail & ".Quantity + " & PurBillDetail & ".freequantity + " & PurBillDetail & ".repqty) Where " & PurBillSeriesNo & ".Invno In (" & TINVNO & ")")
                    If P_Ret = True Then
                        P_Db.Execute("UPDATE (" & PurBillSeriesNo & " INNER JOIN " & PurBillRetDetail & " ON " & PurBillSeriesNo & ".Invno = " & PurBillRetDetail & ".creditno) INNER JOIN stock ON (" & PurBillRetDetail & ".batchno = stock.batchno) AND (" & PurBillRetDetail & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & PurBillRetDetail & ".quantity - " & PurBillRetDetail & ".quantityfree) Where " & PurBillSeriesNo & ".Invno In (" & TINVNO & ")")
                    End If

                    '-------------------------------DELETION STARTED-----------------------------
                    P_Db.Execute("Delete * From " & PurBillSeriesNo & " Where Ltrim(Rtrim(Invno)) In (" & TINVNO & ")")
                    P_Db.Execute("Delete * From " & PurBillDetail & " Where Ltrim(Rtrim(Invno)) In (" & TINVNO & ")")
                    If P_Ret = True Then
                        P_Db.Execute("Delete * From " & PurBillRetDetail & " Where Ltrim(Rtrim(Creditno)) In (" & TINVNO & ")")
                    End If
                    '----------------------------------------------------------------------------------
                End If

                If Rsmp IsNot Nothing Then Rsmp.Close()

                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & PurBillSeriesNo.ToUpper & Csno.ToUpper & "'")
                Exit Function
            Else
                ' The XXX keys are built as SALE followed by the upper-cased invoice number, for
                ' example 'SALEA15'. They are collected for a single delete after the loop.
                If TAdjOrder = "" Then
                    TAdjOrder = "'" & Master.ToUpper & Csno.ToUpper & "'"
                Else
                    TAdjOrder = TAdjOrder & ",'" & Master.ToUpper & Csno.ToUpper & "'"
                End If
            End If

            Rsmp.MoveNext()
        End While
        ' Every collected SALE key is removed from XXX in one statement.
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & TAdjOrder & ")")

        If Rsmp IsNot Nothing Then Rsmp.Close()
        If (IsNothing(Rsrecpt) = False) Then
            Rsrecpt.Close()
        End If

        ' The result is I, the number of bills that passed the RecordsAffected check and were
        ' copied.
        JK_ImportPURToSale = I
        Exit Function

        '--------------------------------------------------------------------------------------
        MsgBox(Err.Description)
        ADJ = 0
        I = 0
        DFreight = 0
        CRoundOff = 0
        CGross = 0
        CNetAmt = 0
        CCashD = 0
        CTax = 0
        CTots = 0
        NitemD = 0
        CreditCount = 0
        TFree = Nothing
        RoundOff = 0
        TGross = 0
        TNetAmt = 0
        TExcise = 0
        TCashD = 0
        TTax = 0
        TTots = 0
        Nitem = 0
        tSno = 0
        TQty = 0
        TBatchNo = Nothing
        CodeNo = Nothing
        TINVNO = Nothing
        FGDTL = Nothing
        FGHDR = Nothing
        tname = Nothing
        tid = 0
        ProdCount = 0
        Tdefault = 0
        TNO = 0
        PUFld = Nothing
        SFld = Nothing
        SAFld = Nothing
        JK = Nothing
        PInvno = Nothing
        Psno = Nothing
        CInvno = Nothing
        Csno = Nothing
        heading = Nothing
        recordcount = 0
        BillLen = 0
        cAddCol = Nothing
        PFields = Nothing
        TFields = Nothing
        PurRetDtlfld = Nothing
        PurDetfld = Nothing
        Purfld = Nothing
        PurBillRetDetail = Nothing
        PurBillDetail = Nothing
        PurBillSeriesNo = Nothing
        RDetail = Nothing
        Detail = Nothing
        Master = Nothing
        change_srno = 0
        Rsmp1 = Nothing
        Rsmp2 = Nothing
        Rsmp = Nothing
        Rsmp3 = Nothing
        PPC = Nothing
        Rsrecpt = Nothing
        TransStr = Nothing
        FieldCount = 0
        ProgressStep = 0
        StmpNo = Nothing
        MyStr = Nothing
        MyStry = Nothing
        MyStrc = Nothing
        MyStrr = Nothing
        MyFlds1 = Nothing
        MyFlds2 = Nothing
        outry = Nothing
        MyFlds3 = Nothing
        MyFlds4 = Nothing
        FGDTLR = Nothing
        Myorder = Nothing
        Exit Function
' Shared handler reached from On Error GoTo. Resume Next continues right after the failing
' statement, inside whatever loop or branch was running.
Err1:
        Resume Next
    End Function
End Module
