' Copies transfer-in records from a date range into sale invoices, with their returns if asked,
' and adjusts stock as it goes. JK_ImportTINToSale reads the transferin headers through con1 and
' gives each one a new sale invoice number. It calls the SK_ModExportData check routines for the
' party, products and tax plans, then copies header and detail rows into the Sale tables of the
' P_Tdb file through P_Db1, and corrects totals and stock through P_Db. When P_Rtx is positive,
' only detail lines whose trimmed tax code is in P_TaxPlan are carried over, and totals are
' recomputed from those lines. An optional tax mapping held in TT1 renames tax codes on each
' imported invoice, and the count of imported records is returned.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop
Imports ADODB
Imports Microsoft.VisualBasic.FileIO

Partial Module Sk_ModImportData
    ''' <summary>
    ''' P_TaxPlan is pasted unchanged into every SQL IN clause, so it must already be a quoted,
    ''' comma-separated list such as 'A','B'. p_Dt1 and p_Dt2 are placed between # signs as Access
    ''' date literals. P_StockFld is the column list that follows Quantity when a missing stock row
    ''' is copied into P_Tdb. The return value is count1, the number of transferin records actually
    ''' imported.
    ''' </summary>
    Public Function JK_ImportTINToSale(ByRef P_Name As Object, ByRef p_Dt1 As Object, ByRef p_Dt2 As Object, ByRef P_Db As Microsoft.Office.Interop.Access.Dao.Database, ByRef P_Db1 As Microsoft.Office.Interop.Access.Dao.Database, ByRef Con As ADODB.Connection, ByRef con1 As ADODB.Connection, ByRef P_Tdb As Object, ByRef P_Adj As Boolean, ByRef P_AdjFld As Object, ByRef P_StockFld As Object, ByRef P_Ret As Boolean, ByRef P_Rtx As Object, ByRef P_TaxPlan As Object, ByRef P_BSeries As String, ByRef P_Startno As Object, Optional ByRef P_Cancel As Boolean = False, Optional ByRef Tax_Mp As Object = Nothing) As Object
        'Adj/P_StockFld  Added On 18/11/2002 
        'P_Rtx,P_TaxPlan Added On 4/7/03
        'All Settings Related To Parties Are Checked And In Case if Party Dose not Exists It Will Create New Party.

        Dim iarg, count1 As Integer
        Dim tmp_dis, tmp_tax, tmp_total As Double
        Dim tt As String
        Dim TT1 As ADODB.Recordset
        ' Any runtime error jumps to L1, which resumes at the statement after the failing one, so
        ' a failed query or conversion does not stop the loop over records.
        On Error GoTo L1
        If P_Name Is Nothing Then
            P_Name = ""
        End If
        If p_Dt1 Is Nothing Then
            p_Dt1 = ""
        End If
        If p_Dt2 Is Nothing Then
            p_Dt2 = ""
        End If

        If P_StockFld Is Nothing Then
            P_StockFld = ""
        End If
        If P_Rtx Is Nothing Then
            P_Rtx = ""
        End If
        If P_TaxPlan Is Nothing Then
            P_TaxPlan = ""
        End If
        If (P_BSeries) Is Nothing Then
            P_BSeries = ""
        End If
        If P_Startno Is Nothing Then
            P_Startno = ""
        End If
        If Tax_Mp Is Nothing Then
            Tax_Mp = ""
        End If

        Dim tmp_frt, tmp_RO, tmp_GR1, tmp_GR, tmpcrdis, tmpcrtax, tmpcrtotal As Double
        Dim tmp_noi, tmpcrrecord As Integer
        Dim oldstatus As String
        Dim tmp_roundoff, tmp_gross1, tmp_gross, tmp_excise As Double
        Dim tmpdbnoofitem, tmp As Integer
        Dim tmpqty As Double
        Dim Batch As String
        Dim tmpstockpno As Integer
        Dim qstrcrnt, qtype, itax As String
        Dim tmp_pno, totrow1, pcode, CurillusRecord As Integer
        Dim tmpchalland, DB1_Cno, CR_sno, SeriesAdjstr, tmp_invno, tmp_sno, tmpsno, tmpinvno As String
        Dim totrow, mBsno As Integer
        Dim IsNumbers, RETURN_Contra, RETURN_Gro As String
        Dim TrxP, TrxPD, TrxPDr, TrxS1, TrxS2, TrxS3, TrxS4, B1s1, B2s2 As String
        Dim IsSno As Integer
        Dim pr, qstr, qstr1, qstr3, qst1, neft, qst3, qstr4, qst4, qst5, qst6 As String
        Dim DaoT As New ADODB.Recordset
        Dim DaoTa As New ADODB.Recordset
        Dim DaoTp As New ADODB.Recordset
        Dim DaoTs As New ADODB.Recordset

        ' "NoSelection" makes the series prefix come from each source invoice number inside the
        ' loop rather than from the caller's value.
        If P_BSeries = "NoSelection" Then
            IsSno = 1
        Else
            IsSno = 0
        End If

        ' TrxS1, TrxS2 and TrxS3 name the sale-side tables that are written. B1s1/B2s2 and
        ' TrxPD/TrxP both name the transferin header and detail tables, and TrxPDr names the
        ' transfer-in return detail. B1s1, B2s2 and TrxS4 are reassigned to sale tables in the
        ' reversal block further down.
        TrxS1 = "Sale"
        TrxS2 = "Saledetail"
        TrxS3 = "Salesreturndetail"
        B1s1 = "transferin"
        B2s2 = "transferindetail"
        TrxS4 = "TinReturnDetail"
        TrxPD = "transferin"
        TrxP = "transferindetail"
        TrxPDr = "TinReturnDetail"
        ' Column list for copying a transferin header into Sale. The aliases give each copied
        ' value its Sale column name, for example message becomes Remarks2 and ExciseAmt becomes
        ' ExciseValue. The new invoice number and the series columns are added before and after
        ' this list.
        RETURN_Gro = "invdate , lrno, transport, nofcases, challanno, challandate, pcode, saletax, saletaxper,masterdis, mastertax, tot, totper, gross, cashdiscountamount as cashdiscount , cashdiscountper, noitem, paid, total, lrdate, frieght, remarks, taxno, duedate, InvoiceType, prodtax as prodwisetax, proddis as prodwisediscount, rdpermitno as rdpermit, adjustment, postinginaccount, postinginreport, padjustment, roundedoff, numberd, cashdiscounton, camount, cprodtax, cproddiscount, croundedoff, cgross, cnoofitem, otheradj, message as Remarks2, ExciseAmt as ExciseValue"

        ' Column list for copying transferindetail lines into Saledetail. For example qtybilled
        ' becomes quantity, total becomes amount and purchaserate becomes rate, while actualrate
        ' is kept as orgrate.
        RETURN_Contra = ("pno1,pno2,qtybilled as quantity,total as amount,qtyfree as freequantity,TAX,discountamount as discount,discountper,purchaserate as rate,scheme,actualrate as orgrate,batchno,expdate,mrp,qtyrepl as repqty,taxper,BatchToPrint,packing,godownname,netrate,netamount,Excise,ProductPos,OrgMrp")
        Dim dum1 As String
        Dim tmpslen, k2 As Integer
        ' The result is used as the column list that follows the new Creditno when return lines
        ' are copied from TinReturnDetail into Salesreturndetail.
        IsNumbers = SK_ModExportData.Sk_TablesSameField(TrxPDr, TrxS3, Con, con1, "Creditno")

        ' TT1 receives the tax mapping rows, with FField holding the old tax code and ToField the
        ' new one. They are applied to each imported invoice near the end of the loop.
        If Tax_Mp > 0 Then
            TT1 = New ADODB.Recordset
            Dim Taxfld As String
            Taxfld = JK_ModTaxMapper.JK_Display("taxper", "TRANSFER IN TAXES", "transferindetail", "taxname", "CHOOSE SALE TAXES", "taxplan", con1, Con, TT1, 1)

        End If

        If P_Rtx > 0 Then
            ' With a tax filter, only headers that have at least one detail line with a listed tax
            ' code are read. Distinct stops a header from appearing once per matching line, and
            ' the rows are ordered by invoice date so the new numbers follow date order.
            pr = "Select Distinct " & B1s1 & ".sno As sno ,Invno As Invno, Invdate, " & B1s1 & ".Pcode As Pcode From " & B1s1 & " INNER JOIN " & B2s2 & " On " & B1s1 & ".sno = " & B2s2 & ".sno Where " & B1s1 & ".Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "# And Ltrim(Rtrim(" & B2s2 & ".Taxper)) In (" & P_TaxPlan & ") order by invdate "
            DaoTp.Open(pr, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Else
            qstr = "Select * From " & B1s1 & " Where Invdate Between #" & p_Dt1 & "# And #" & p_Dt2 & "#"
            DaoTp.Open(qstr, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If
        ' mBsno is the configured series size. The series prefix is taken as its first mBsno - 1
        ' characters, and the numeric part starts at position mBsno.
        mBsno = GetParameterDataTable("billseriessize", False, 0)

        totrow = DaoTp.RecordCount
        If totrow > 0 Then
            tmpslen = totrow + 2
        End If
        k2 = 1
        Dim forStr As String = "Date Wise Import From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")
        Dim AllsnoImp As String = ""
        ' Each pass handles one transferin header: it gets a new number, checks masters, copies
        ' rows, updates stock, recalculates totals, handles returns and maps taxes.
        While Not DaoTp.EOF
            If mBsno > 1 Then
                If IsSno = 1 Then
                    ' For example, with mBsno = 3 and a source invno of "AB123", the series
                    ' becomes "AB". This overwrites P_BSeries, and because it is ByRef the caller
                    ' also sees the last prefix used.
                    P_BSeries = Mid(DaoTp.Fields("invno").Value, 1, mBsno - 1)
                End If
                If Not IsNumeric(P_BSeries) Then
                    ' A numeric or empty series is treated as no series, so the next number is
                    ' requested without a prefix.
                    tmpinvno = SK_NewMultiSeriesNo(P_BSeries, "Invno", "Sale", Con, "", "Invdate", 0)
                Else
                    tmpinvno = SK_NewMultiSeriesNo("", "Invno", "Sale", Con, "", "Invdate", 0)
                End If

            Else
                tmpinvno = SK_NewMultiSeriesNo("", "Invno", "Sale", Con, "", "Invdate", 0)
            End If
            ' An empty result from the numbering call means the first invoice, so numbering starts
            ' at 1.
            If tmpinvno = "" Then
                tmpinvno = 1
            End If
            tmpsno = tmpinvno
            tmp_sno = DaoTp.Fields("sno").Value
            tmp_invno = DaoTp.Fields("Invno").Value
            ' CSNO keeps only the numeric part of the new number. For example, with mBsno = 3,
            ' "AB45" gives Mid("AB45", 3) = "45", so CSNO is 45; a plain "45" gives 45 directly.
            If IsNumeric(tmpsno) Then
                SeriesAdjstr = "'" & P_BSeries & "' As SeriesName , '" & Val(tmpsno) & "' As CSNO"
            Else
                SeriesAdjstr = "'" & P_BSeries & "' As SeriesName , '" & Val(Mid(tmpsno, mBsno)) & "' As CSNO"
            End If
            ' These are literal SELECT columns, so each INSERT ... SELECT below writes the new
            ' number in place of the source number.
            CR_sno = "'" & tmpinvno & "' As Invno"
            DB1_Cno = "'" & tmpinvno & "' As Creditno"
            tmpchalland = "'" & tmpinvno & "' As Invno"
            ' This update changes nothing. Only RecordsAffected is used: the record is imported
            ' only when no transferin row in P_Db has a trimmed Invno equal to the fixed literal.
            P_Db.Execute("Update " & B1s1 & " Set Invno = Invno Where Ltrim(Rtrim(Invno)) = '" & "sampleuser".Trim & "'")
            CurillusRecord = P_Db.RecordsAffected
            If CurillusRecord = 0 Then
                pcode = DaoTp.Fields("Pcode").Value
                If Val(pcode) > 0 Then
                    ' The party is checked or created before the invoice rows are written. A Pcode
                    ' of zero or a non-numeric Pcode is skipped.
                    SK_ModExportData.Sk_CheckExportParty(pcode, P_Db, P_Db1, Con, con1, P_Tdb)
                End If
                If P_Rtx > 0 Then
                    ' Every product and tax code used by the lines being imported is checked here,
                    ' so the copied Saledetail rows point at masters that exist.
                    qstr1 = "Select " & B2s2 & ".Pno1 As Pno1," & B2s2 & ".Taxper As Taxper From " & B1s1 & " INNER JOIN " & B2s2 & " On " & B1s1 & ".sno = " & B2s2 & ".sno Where Ltrim(Rtrim(" & B1s1 & ".sno)) = '" & tmp_sno.Trim & "' And Ltrim(Rtrim(" & B2s2 & ".Taxper)) In (" & P_TaxPlan & ")"
                    DaoTa.Open(qstr1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Else
                    qstr3 = "Select " & B2s2 & ".* From " & B1s1 & " INNER JOIN " & B2s2 & " On " & B1s1 & ".sno = " & B2s2 & ".sno Where Ltrim(Rtrim(" & B1s1 & ".sno)) = '" & tmp_sno.Trim & "'"
                    DaoTa.Open(qstr3, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If
                totrow1 = DaoTa.RecordCount
                If totrow1 > 0 Then
                    While Not DaoTa.EOF

                        tmp_pno = DaoTa.Fields("Pno1").Value
                        itax = DaoTa.Fields("Taxper").Value
                        If Val(tmp_pno) > 0 Then
                            SK_ModExportData.Sk_CheckExportProduct(tmp_pno, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If
                        If itax.Trim <> "" Then
                            SK_ModExportData.Sk_CheckExportTaxPlan(itax, P_Db, P_Db1, Con, con1, P_Tdb)
                        End If

                        DaoTa.MoveNext()
                    End While
                End If
                If Not DaoTa Is Nothing Then
                    DaoTa.Close()
                End If

                If P_Rtx > 0 Then
                    ' The header is copied in full, but with a tax filter only the matching detail
                    ' lines are copied. The totals block below then brings the header in line with
                    ' those lines.
                    P_Db1.Execute("INSERT Into " & TrxS1 & " In '" & P_Tdb & "' Select " & CR_sno & "," & RETURN_Gro & "," & SeriesAdjstr & " From " & TrxPD & " Where Ltrim(Rtrim(sno)) = '" & tmp_sno.Trim & "'")
                    P_Db1.Execute("INSERT Into " & TrxS2 & " In '" & P_Tdb & "' Select " & tmpchalland & "," & RETURN_Contra & " From " & TrxP & " Where Ltrim(Rtrim(sno)) = '" & tmp_sno.Trim & "' And Ltrim(Rtrim(Taxper)) In (" & P_TaxPlan & ")")
                Else
                    qtype = "INSERT Into " & TrxS1 & " In '" & P_Tdb & "' Select " & CR_sno & "," & RETURN_Gro & "," & SeriesAdjstr & " From " & TrxPD & " Where Ltrim(Rtrim(sno)) = '" & tmp_sno.Trim & "'"
                    P_Db1.Execute("INSERT Into " & TrxS1 & " In '" & P_Tdb & "' Select " & CR_sno & "," & RETURN_Gro & "," & SeriesAdjstr & " From " & TrxPD & " Where Ltrim(Rtrim(sno)) = '" & tmp_sno.Trim & "'")
                    qstrcrnt = "INSERT Into " & TrxS2 & " In '" & P_Tdb & "' Select " & tmpchalland & "," & RETURN_Contra & " From " & TrxP & " Where Ltrim(Rtrim(sno)) = '" & tmp_sno.Trim & "'"
                    P_Db1.Execute("INSERT Into " & TrxS2 & " In '" & P_Tdb & "' Select " & tmpchalland & "," & RETURN_Contra & " From " & TrxP & " Where Ltrim(Rtrim(sno)) = '" & tmp_sno.Trim & "'")
                    ' Only the unfiltered branch does this. It replaces the first character of
                    ' each copied tax code with P, so "T5" becomes "P5". The WHERE clause uses
                    ' tmpsno, which still equals the new invoice number at this point.
                    P_Db1.Execute("update  " & TrxS2 & " In '" & P_Tdb & "' set taxper = 'P'+mid(taxper,2) where Invno =  '" & tmpsno & "'")

                End If
                ' tt collects the new invoice numbers as a quoted list such as '12','13'. The
                ' reversal block uses it to undo stock changes and delete the rows.
                If tt = "" Then
                    tt = "'" & tmpsno & "'"
                Else
                    tt = tt & ",'" & tmpsno & "'"
                End If
                If P_Rtx > 0 Then
                    ' Quantities are grouped by product and batch, and billed, free and
                    ' replacement quantities are added together, so each stock row is updated once
                    ' per invoice.
                    qst1 = "Select " & TrxP & ".Pno1 As Pno1 ," & TrxP & ".Batchno As Batchno,Sum(" & TrxP & ".qtybilled + " & TrxP & ".qtyfree + " & TrxP & ".qtyrepl) As Qty From " & TrxP & " Where Ltrim(Rtrim(" & TrxP & ".sno)) = '" & LTrim(RTrim(tmp_sno)) & "' And Ltrim(Rtrim(" & TrxP & ".Taxper)) In (" & P_TaxPlan & ") Group By " & TrxP & ".Pno1," & TrxP & ".Batchno"
                    DaoTa.Open(qst1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Else
                    qst1 = "Select " & TrxP & ".Pno1 As Pno1 ," & TrxP & ".Batchno As Batchno,Sum(" & TrxP & ".qtybilled + " & TrxP & ".qtyfree + " & TrxP & ".qtyrepl) As Qty From " & TrxP & " Where Ltrim(Rtrim(" & TrxP & ".sno)) = '" & tmp_sno.Trim & "' Group By " & TrxP & ".Pno1," & TrxP & ".Batchno"
                    DaoTa.Open(qst1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                End If
                totrow = DaoTa.RecordCount

                If totrow > 0 Then
                    While Not DaoTa.EOF
                        If Not IsDBNull(DaoTa.Fields("Pno1").Value) Then
                            If DaoTa.Fields("Pno1").Value.ToString <> "" Then
                                tmpstockpno = DaoTa.Fields("Pno1").Value
                            Else
                                tmpstockpno = 0
                            End If
                        Else
                            tmpstockpno = 0
                        End If
                        If Not IsDBNull(DaoTa.Fields("Batchno").Value) Then
                            If DaoTa.Fields("Batchno").Value.ToString <> "" Then
                                Batch = DaoTa.Fields("Batchno").Value
                            Else
                                Batch = ""
                            End If
                        Else
                            Batch = ""
                        End If
                        If Not IsDBNull(DaoTa.Fields("Qty").Value) Then
                            If DaoTa.Fields("Qty").Value.ToString <> "" Then
                                tmpqty = DaoTa.Fields("Qty").Value
                            Else
                                tmpqty = 0
                            End If
                        Else
                            tmpqty = 0
                        End If
                        ' The sale adds the grouped quantity to the matching stock row in P_Db. A
                        ' product with no Pno1 is treated as 0, and a missing batch is treated as
                        ' empty.
                        P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity + " & Val(tmpqty) & " ) Where Val(Stock.Pno1) = '" & tmpstockpno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batch.Trim & "'")
                        tmp = P_Db.RecordsAffected
                        ' When no stock row matched, the first source stock row for that product
                        ' and batch is copied into P_Tdb with the imported quantity. If the source
                        ' has no such row, nothing is inserted.
                        If Val(tmp) = 0 Then
                            P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(tmpqty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & tmpstockpno & "' And Ltrim(Rtrim(Batchno)) = '" & Batch.Trim & "'")
                        End If
                        DaoTa.MoveNext()
                    End While
                End If
                If Not DaoTa Is Nothing Then
                    DaoTa.Close()
                End If

                ' Totals are recomputed only under the tax filter, because then the copied header
                ' totals cover lines that were not imported. Without the filter the header keeps
                ' the values copied from transferin.
                If P_Rtx > 0 Then
                    neft = "Select count(" & TrxP & ".Pno1) As Nitem ,Sum(" & TrxP & ".qtybilled * " & TrxP & ".purchaserate) As Total,Sum(" & TrxP & ".Tax) As Tax,Sum(" & TrxP & ".discountamount) As dis,Sum(" & TrxP & ".Excise) As Excise From " & TrxP & " Where Ltrim(Rtrim(" & TrxP & ".sno)) = '" & tmp_sno.Trim & "' And Ltrim(Rtrim(" & TrxP & ".Taxper)) In (" & P_TaxPlan & ")"
                    DaoTa.Open(neft, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    ''''''roundedoff
                    If IsDBNull(DaoTa.Fields("Nitem").Value) = False Then
                        If (DaoTa.Fields("Nitem").Value).ToString <> "" Then
                            tmpdbnoofitem = DaoTa.Fields("Nitem").Value
                        Else
                            tmpdbnoofitem = 0
                        End If
                    Else
                        tmpdbnoofitem = 0
                    End If
                    If IsDBNull(DaoTa.Fields("Total").Value) = False Then
                        If (DaoTa.Fields("Total").Value).ToString <> "" Then
                            ' Each sum is reduced to two decimals through Format and then stored
                            ' in a Double. A null or empty sum counts as 0.
                            tmp_total = Format(Val((DaoTa.Fields("Total").Value).ToString), "########0.00")
                        Else
                            tmp_total = 0
                        End If
                    Else
                        tmp_total = 0
                    End If
                    If IsDBNull(DaoTa.Fields("Tax").Value) = False Then
                        If (DaoTa.Fields("Tax").Value).ToString <> "" Then
                            tmp_tax = Format(Val((DaoTa.Fields("Tax").Value).ToString), "########0.00")
                        Else
                            tmp_tax = 0
                        End If
                    Else
                        tmp_tax = 0
                    End If
                    If IsDBNull(DaoTa.Fields("Dis").Value) = False Then
                        If (DaoTa.Fields("Dis").Value).ToString <> "" Then
                            tmp_dis = Format(Val((DaoTa.Fields("Dis").Value).ToString), "########0.00")
                        Else
                            tmp_dis = 0
                        End If
                    Else
                        tmp_dis = 0
                    End If
                    If IsDBNull(DaoTa.Fields("Excise").Value) = False Then
                        If (DaoTa.Fields("Excise").Value).ToString <> "" Then
                            tmp_excise = Format(Val((DaoTa.Fields("Excise").Value).ToString), "########0.00")
                        Else
                            tmp_excise = 0
                        End If
                    Else
                        tmp_excise = 0
                    End If
                    ' Rounding goes to the nearest whole unit. For example, total 100 + excise 5 +
                    ' tax 12.3 - discount 7 gives gross 110.3; 110.5 is above that, so gross1
                    ' becomes 110 and roundoff is -0.30. A gross of 110.7 gives 111 and roundoff
                    ' 0.30. An exact 110.5 stays at 110.5.
                    tmp_gross = Val(tmp_total) + Val(tmp_excise) + Val(tmp_tax) - Val(tmp_dis)
                    tmp_gross1 = Fix(Val(tmp_gross))
                    tmp_gross1 = tmp_gross1 + 0.5
                    If Val(tmp_gross1) > Val(tmp_gross) Then
                        tmp_gross1 = tmp_gross1 - 0.5
                    ElseIf Val(tmp_gross1) < Val(tmp_gross) Then
                        tmp_gross1 = tmp_gross1 + 0.5
                    End If
                    tmp_roundoff = Val(tmp_gross1) - Val(tmp_gross)
                    tmp_roundoff = Format(Val(tmp_roundoff), "########0.00")
                    ' Payment, cash discount and freight are reset to zero, and the recomputed
                    ' line totals, excise, roundoff and gross are written to the new Sale header.
                    P_Db.Execute("UPDATE " & TrxS1 & " SET " & TrxS1 & ".noitem = " & Val(tmpdbnoofitem) & ", " & TrxS1 & ".total =" & Val(tmp_total) & ", " & TrxS1 & ".prodwisetax = " & Val(tmp_tax) & ", " & TrxS1 & ".prodwisediscount = " & Val(tmp_dis) & ", " & TrxS1 & ".Paid = 0, " & TrxS1 & ".cashdiscounton = 0, " & TrxS1 & ".cashdiscountper = 0, " & TrxS1 & ".cashdiscount = 0, " & TrxS1 & ".frieght = 0, " & TrxS1 & ".ExciseValue = " & Val(tmp_excise) & ", " & TrxS1 & ".roundedoff = " & Val(tmp_roundoff) & ", " & TrxS1 & ".gross = " & Val(tmp_gross1) & " Where Ltrim(Rtrim(" & TrxS1 & ".Invno)) = '" & tmpsno.Trim & "'")
                    If Not DaoTa Is Nothing Then
                        DaoTa.Close()
                    End If
                End If
                ' Returns are linked to the transferin header through Creditno = sno. They are
                ' copied under the new invoice number as Salesreturndetail rows.
                If P_Ret Then
                    ''''''Return

                    If P_Rtx > 0 Then
                        P_Db1.Execute("INSERT Into " & TrxS3 & " In '" & P_Tdb & "' Select " & DB1_Cno & "," & IsNumbers & " From [" & TrxPDr & "] Where Ltrim(Rtrim(Creditno)) = '" & tmp_sno.Trim & "' And Ltrim(Rtrim(Taxtype)) In (" & P_TaxPlan & ")")
                        qst3 = "Select Distinct " & TrxPDr & ".Pno1 As Pno1," & TrxPDr & ".Taxtype As Taxtype From " & TrxPD & " INNER JOIN " & TrxPDr & " On " & TrxPD & ".sno = " & TrxPDr & ".Creditno Where Ltrim(Rtrim(" & TrxPD & ".sno)) = '" & tmp_sno.Trim & "' And Ltrim(Rtrim(" & TrxPDr & ".Taxtype)) In (" & P_TaxPlan & ")"
                        DaoTa.Open(qst3, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    Else
                        P_Db1.Execute("INSERT Into " & TrxS3 & " In '" & P_Tdb & "' Select " & DB1_Cno & "," & IsNumbers & " From [" & TrxPDr & "] Where Ltrim(Rtrim(Creditno)) = '" & tmp_sno.Trim & "'")
                        qstr4 = "Select " & TrxPDr & ".* From " & TrxPD & " INNER JOIN " & TrxPDr & " On " & TrxPD & ".sno = " & TrxPDr & ".Creditno Where Ltrim(Rtrim(" & TrxPD & ".sno)) = '" & tmp_sno.Trim & "'"
                        DaoTa.Open(qstr4, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    End If


                    ' As with the sale lines, products and tax types used by the copied return
                    ' lines are checked or created.
                    totrow1 = DaoTa.RecordCount
                    If totrow1 > 0 Then
                        While Not DaoTa.EOF
                            tmp_pno = DaoTa.Fields("Pno1").Value
                            itax = DaoTa.Fields("Taxtype").Value
                            If Val(tmp_pno) > 0 Then
                                SK_ModExportData.Sk_CheckExportProduct(tmp_pno, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            If itax.Trim <> "" Then
                                SK_ModExportData.Sk_CheckExportTaxPlan(itax, P_Db, P_Db1, Con, con1, P_Tdb)
                            End If
                            DaoTa.MoveNext()
                        End While
                    End If
                    If Not DaoTa Is Nothing Then
                        DaoTa.Close()
                    End If


                    If P_Rtx > 0 Then
                        ' Return quantities, regular plus free, are grouped by product, batch and
                        ' status. Status decides below whether stock changes.
                        qst4 = "Select " & TrxPDr & ".Pno1 As Pno1 ," & TrxPDr & ".Batchno As Batchno," & TrxPDr & ".Status As Status,Sum(" & TrxPDr & ".Quantity + " & TrxPDr & ".quantityfree) As Qty From " & TrxPDr & " Where Ltrim(Rtrim(" & TrxPDr & ".Creditno)) = '" & tmp_sno.Trim & "' And Ltrim(Rtrim(" & TrxPDr & ".Taxtype)) In (" & P_TaxPlan & ") Group By " & TrxPDr & ".Pno1," & TrxPDr & ".Batchno," & TrxPDr & ".Status"
                        DaoTa.Open(qst4, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    Else
                        qst5 = "Select " & TrxPDr & ".Pno1 As Pno1 ," & TrxPDr & ".Batchno As Batchno," & TrxPDr & ".Status As Status,Sum(" & TrxPDr & ".Quantity + " & TrxPDr & ".quantityfree) As Qty From " & TrxPDr & " Where Ltrim(Rtrim(" & TrxPDr & ".Creditno)) = '" & tmp_sno.Trim & "' Group By " & TrxPDr & ".Pno1," & TrxPDr & ".Batchno," & TrxPDr & ".Status"
                        DaoTa.Open(qst5, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    End If

                    totrow = DaoTa.RecordCount
                    If totrow > 0 Then
                        While Not DaoTa.EOF
                            If Not IsDBNull(DaoTa.Fields("Pno1").Value) Then
                                If DaoTa.Fields("Pno1").Value.ToString <> "" Then
                                    tmpstockpno = DaoTa.Fields("Pno1").Value
                                Else
                                    tmpstockpno = 0
                                End If
                            Else
                                tmpstockpno = 0
                            End If
                            If Not IsDBNull(DaoTa.Fields("Batchno").Value) Then
                                If DaoTa.Fields("Batchno").Value.ToString <> "" Then
                                    Batch = DaoTa.Fields("Batchno").Value
                                Else
                                    Batch = ""
                                End If
                            Else
                                Batch = ""
                            End If
                            If Not IsDBNull(DaoTa.Fields("Qty").Value) Then
                                If DaoTa.Fields("Qty").Value.ToString <> "" Then
                                    tmpqty = DaoTa.Fields("Qty").Value
                                Else
                                    tmpqty = 0
                                End If
                            Else
                                tmpqty = 0
                            End If
                            If Not IsDBNull(DaoTa.Fields("Status").Value) Then
                                If DaoTa.Fields("Status").Value.ToString <> "" Then
                                    oldstatus = DaoTa.Fields("Status").Value
                                Else
                                    oldstatus = ""
                                End If
                            Else
                                oldstatus = ""
                            End If
                            ' Only lines with status F reduce stock. If the row is missing, a copy
                            ' from the source is inserted with the negated quantity, for example 4
                            ' becomes -4.
                            If oldstatus = "F" Then
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = (Stock.Quantity - " & Val(tmpqty) & " ) Where Val(Stock.Pno1) = '" & tmpstockpno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batch.Trim & "'") ''Focus On Saleindetail
                                tmp = P_Db.RecordsAffected
                                If Val(tmp) = 0 Then
                                    tmpqty = -Val(tmpqty)
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(tmpqty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & tmpstockpno & "' And Ltrim(Rtrim(Batchno)) = '" & Batch.Trim & "'")
                                End If
                            Else
                                ' Other statuses leave stock unchanged. The no-op update only
                                ' tests whether the row exists, and a missing row is created with
                                ' quantity 0.
                                P_Db.Execute("UPDATE Stock SET Stock.Quantity = Stock.Quantity Where Val(Stock.Pno1) = '" & tmpstockpno & "' And Ltrim(Rtrim(Stock.Batchno)) = '" & Batch.Trim & "'") ''Focus On Saleindetail
                                tmp = P_Db.RecordsAffected
                                If Val(tmp) = 0 Then
                                    tmpqty = 0 ''Not Focus On Saleindetail
                                    P_Db1.Execute("INSERT Into Stock In '" & P_Tdb & "' Select Top 1 '" & Val(tmpqty) & "' As Quantity," & P_StockFld & " From Stock Where Val(Pno1) = '" & tmpstockpno & "' And Ltrim(Rtrim(Batchno)) = '" & Batch.Trim & "'")
                                End If
                            End If
                            DaoTa.MoveNext()
                        End While
                    End If
                    If Not DaoTa Is Nothing Then
                        DaoTa.Close()
                    End If

                    If P_Rtx > 0 Then
                        ' Return totals are recomputed only under the tax filter. They reuse
                        ' tmp_total, tmp_tax and tmp_dis from the sale totals block of the same
                        ' record, which runs under the same condition.
                        qst6 = "SELECT Count(" & TrxPDr & ".pno1) AS Nitem, Sum(" & TrxPDr & ".quantity * " & TrxPDr & ".rate1) AS Total, Sum(" & TrxPDr & ".taxamount) AS Tax, Sum(" & TrxPDr & ".discount) AS Dis FROM " & TrxPDr & " Where Ltrim(Rtrim(" & TrxPDr & ".Creditno)) = '" & tmp_sno.Trim & "' And Ltrim(Rtrim(" & TrxPDr & ".Taxtype)) In (" & P_TaxPlan & ")"
                        DaoTa.Open(qst6, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        tmpcrrecord = DaoTa.RecordCount
                        If tmpcrrecord > 0 Then
                            If IsDBNull(DaoTa.Fields("Nitem").Value) = False Then
                                If (DaoTa.Fields("Nitem").Value).ToString <> "" Then
                                    tmp_noi = DaoTa.Fields("Nitem").Value
                                Else
                                    tmp_noi = 0
                                End If
                            Else
                                tmp_noi = 0
                            End If
                            If IsDBNull(DaoTa.Fields("Total").Value) = False Then
                                If (DaoTa.Fields("Total").Value).ToString <> "" Then
                                    tmpcrtotal = Format(Val((DaoTa.Fields("Total").Value).ToString), "########0.00")
                                Else
                                    tmpcrtotal = 0
                                End If
                            Else
                                tmpcrtotal = 0
                            End If
                            If IsDBNull(DaoTa.Fields("Tax").Value) = False Then
                                If (DaoTa.Fields("Tax").Value).ToString <> "" Then
                                    tmpcrtax = Format(Val((DaoTa.Fields("Tax").Value).ToString), "########0.00")
                                Else
                                    tmpcrtax = 0
                                End If
                            Else
                                tmpcrtax = 0
                            End If
                            If IsDBNull(DaoTa.Fields("Dis").Value) = False Then
                                If (DaoTa.Fields("Dis").Value).ToString <> "" Then
                                    tmpcrdis = Format(Val((DaoTa.Fields("Dis").Value).ToString), "########0.00")
                                Else
                                    tmpcrdis = 0
                                End If
                            Else
                                tmpcrdis = 0
                            End If
                            ' For example, return amount 20 + tax 2.4 - discount 0 gives 22.4,
                            ' which rounds to Cgross 22 with Croundedoff -0.40. frieght is then
                            ' stored as -22.
                            tmp_GR = Val(tmpcrtotal) + Val(tmpcrtax) - Val(tmpcrdis)
                            tmp_GR1 = Fix(Val(tmp_GR))
                            tmp_GR1 = tmp_GR1 + 0.5
                            If Val(tmp_GR1) > Val(tmp_GR) Then
                                tmp_GR1 = tmp_GR1 - 0.5
                            ElseIf Val(tmp_GR1) < Val(tmp_GR) Then
                                tmp_GR1 = tmp_GR1 + 0.5
                            End If
                            tmp_RO = Val(tmp_GR1) - Val(tmp_GR)
                            tmp_RO = Format(Val(tmp_RO), "########0.00")
                            tmp_frt = -Val(tmp_GR1)
                            ' The invoice gross is reduced by the rounded return value and rounded
                            ' again. Excise is not part of this sum. For example, 100 + 12.3 - 7 -
                            ' 22 = 83.3 gives gross 83 and roundoff -0.30.
                            tmp_gross = Val(tmp_total) + Val(tmp_tax) - Val(tmp_dis) - Val(tmp_GR1)
                            tmp_gross1 = Fix(Val(tmp_gross))
                            tmp_gross1 = tmp_gross1 + 0.5
                            If Val(tmp_gross1) > Val(tmp_gross) Then
                                tmp_gross1 = tmp_gross1 - 0.5
                            ElseIf Val(tmp_gross1) < Val(tmp_gross) Then
                                tmp_gross1 = tmp_gross1 + 0.5
                            End If
                            tmp_roundoff = Val(tmp_gross1) - Val(tmp_gross)
                            tmp_roundoff = Format(Val(tmp_roundoff), "########0.00")
                            ' This overwrites frieght, roundedoff and gross, which were set by the
                            ' sale totals update, so it must run after that update.
                            P_Db.Execute("UPDATE " & TrxS1 & " SET " & TrxS1 & ".Cnoofitem = " & Val(tmp_noi) & ", " & TrxS1 & ".Camount =" & Val(tmpcrtotal) & ", " & TrxS1 & ".Cprodtax = " & Val(tmpcrtax) & ", " & TrxS1 & ".Cproddiscount = " & Val(tmpcrdis) & ", " & TrxS1 & ".frieght = " & Val(tmp_frt) & ", " & TrxS1 & ".Croundedoff = " & Val(tmp_RO) & ", " & TrxS1 & ".Cgross = " & Val(tmp_GR1) & ", " & TrxS1 & ".roundedoff = " & Val(tmp_roundoff) & ", " & TrxS1 & ".gross = " & Val(tmp_gross1) & " Where Ltrim(Rtrim(" & TrxS1 & ".Invno)) = '" & tmpsno.Trim & "'")
                        End If
                        If Not DaoTa Is Nothing Then
                            DaoTa.Close()
                        End If
                    End If
                End If
                ' Only records that passed the check above are counted. The numbers built from
                ' tmpsno here are rebuilt from a fresh number at the top of the next pass.
                count1 += 1
                tmpsno = Val(tmpsno) + 1
                CR_sno = "'" & tmpsno & "' As Sno"
                DB1_Cno = "'" & tmpsno & "' As Creditno"
            End If

            ' The mapping runs for every record, even one that was skipped, and matches rows by
            ' the new tmpinvno. Codes are compared after trimming, and a mapping row with an empty
            ' ToField is left out.
            If Tax_Mp > 0 Then
                If TT1.RecordCount > 0 Then
                    TT1.MoveFirst()
                    While Not TT1.EOF
                        If TT1.Fields("ToField").Value <> "" Then
                            P_Db.Execute("UPDATE " & TrxS2 & " SET " & TrxS2 & ".taxper = '" & TT1.Fields("ToField").Value & "' Where Ltrim(Rtrim(" & TrxS2 & ".taxper)) = '" & (TT1.Fields("FField").Value).ToString.Trim & "' And Ltrim(Rtrim(" & TrxS2 & ".Invno)) = '" & tmpinvno.Trim & "'")
                            P_Db.Execute("UPDATE " & TrxS3 & " SET " & TrxS3 & ".taxtype = '" & TT1.Fields("ToField").Value & "' Where Ltrim(Rtrim(" & TrxS3 & ".taxtype)) = '" & (TT1.Fields("FField").Value).ToString.Trim & "' And Ltrim(Rtrim(" & TrxS3 & ".creditno)) = '" & tmpinvno.Trim & "'")
                        End If
                        TT1.MoveNext()
                    End While
                End If
            End If
            dum1 = "TRANSFERIN->SALE: " & tmp_sno & "->" & tmpinvno

            ' This branch adds back each listed invoice's detail quantities to stock and, for
            ' returns, subtracts the return quantities. It then deletes the Sale, Saledetail and
            ' Salesreturndetail rows for the numbers in tt, removes the XXX entry for the current
            ' invoice and leaves the function.
            If Val(iarg) > 0 Then
                If tt.Trim <> "" Then
                    B1s1 = "Sale"
                    B2s2 = "Saledetail"
                    TrxS4 = "Salesreturndetail"
                    P_Db.Execute("UPDATE (" & B1s1 & " INNER JOIN " & B2s2 & " ON " & B1s1 & ".Invno = " & B2s2 & ".Invno) INNER JOIN stock ON (" & B2s2 & ".batchno = stock.batchno) AND (" & B2s2 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity + " & B2s2 & ".Quantity + " & B2s2 & ".freequantity + " & B2s2 & ".repqty) Where " & B1s1 & ".Invno In (" & tt & ")")
                    If P_Ret Then
                        P_Db.Execute("UPDATE (" & B1s1 & " INNER JOIN " & TrxS4 & " ON " & B1s1 & ".Invno = " & TrxS4 & ".creditno) INNER JOIN stock ON (" & TrxS4 & ".batchno = stock.batchno) AND (" & TrxS4 & ".pno1 = stock.pno1) SET stock.quantity = (Stock.quantity - " & TrxS4 & ".quantity - " & TrxS4 & ".quantityfree) Where " & B1s1 & ".Invno In (" & tt & ")")
                    End If
                    P_Db.Execute("Delete * From " & B1s1 & " Where Ltrim(Rtrim(Invno)) In (" & tt & ")")
                    P_Db.Execute("Delete * From " & B2s2 & " Where Ltrim(Rtrim(Invno)) In (" & tt & ")")
                    If P_Ret Then
                        P_Db.Execute("Delete * From " & TrxS4 & " Where Ltrim(Rtrim(Creditno)) In (" & tt & ")")
                    End If
                End If
                If Not DaoTp Is Nothing Then
                    DaoTp.Close()
                End If
                P_Db.Execute("Delete * from XXX where UCASE(sno)='" & B1s1.ToUpper & tmpinvno.ToUpper & "'")
                Exit Function
            Else
                ' Keys are built as the upper-cased table name followed by the invoice number, for
                ' example "a12" gives 'SALEA12'. They match the UCASE(sno) comparison in the
                ' delete below.
                If AllsnoImp = "" Then
                    AllsnoImp = "'" & TrxS1.ToUpper & tmpinvno.ToUpper & "'"
                Else
                    AllsnoImp = AllsnoImp & ",'" & TrxS1.ToUpper & tmpinvno.ToUpper & "'"
                End If

            End If
            DaoTp.MoveNext()
        End While


        ' All XXX entries for the invoices created by this run are removed in one statement after
        ' the loop.
        P_Db.Execute("Delete * from XXX where UCASE(sno) in (" & AllsnoImp & ")")
        If Not DaoTp Is Nothing Then
            DaoTp.Close()
        End If
        If Not TT1 Is Nothing Then TT1.Close()
        ' The function returns the number of imported records as an Object.
        JK_ImportTINToSale = count1
        Exit Function
' Resume Next continues at the statement after the one that raised the error.
L1:
        Resume Next
    End Function

End Module
