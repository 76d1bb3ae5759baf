' Builds a per-line tax breakdown for one or more documents and writes it into the scratch table
' temp4, which is emptied first so it holds only the latest call's result.
' RG_PrepareTaxCalProductWise picks a detail table by Form_no and aliases its columns to one
' common shape. It then runs each line against the taxplan rows named by that line's taxper, in
' orderby order. Each plan row yields a taxable base and a tax amount, packed with the separator
' |PMS| into one of five strings chosen by the plan's GSTTYPE, and one temp4 row is written per
' line. Form_no 6, 7 and 777 instead copy stored advance-tax figures and return early. Running
' values such as apms and it carry from one plan row to the next, so plan order changes the
' result.
Imports ADODB
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Sql
Imports System.IO.Directory
Imports System.IO.File
Imports System.Security.Cryptography
Imports System.Web
Imports Newtonsoft.Json

Partial Module ModDos


    ''' <summary>
    ''' InvNo is pasted into an SQL IN (...) list, so callers pass one key or a comma-separated list
    ''' already formatted as SQL values. inv_tp is appended as extra SQL text, and only by the two
    ''' reverse-charge queries.
    ''' </summary>
    Sub RG_PrepareTaxCalProductWise(ByVal InvNo As String, Optional ByVal Form_no As Integer = 0, Optional ByVal reverse_Chg As Integer = 0, Optional ByVal inv_tp As String = "")
        ' Any runtime error jumps to L0, which shows the message and resumes at the statement
        ' after the one that failed, so the routine carries on with whatever values it holds.
        On Error GoTo L0
        Dim i, m, p, q, r, s As Object, v, adOpenDynamic, id, ii, [in], it As Object, mm, [on] As Object, pn As Double
        Dim dtloop As ADODB.Recordset
        Dim taxstringp = String.Empty
        Dim pr As Double
        Dim sr As Double
        Dim ps, pv As Double
        pv = 0
        Dim amt As Object : amt = 0
        Dim apms As Double : apms = 0
        Dim amt1 As Object : amt1 = 0
        Dim taxstring As Object
        Dim taxstring2 As Object
        Dim taxstring3 As Object
        Dim taxstring4 As Object
        Dim taxstring5 As Object
        taxstring = ""
        taxstring2 = ""
        taxstring3 = ""
        taxstring4 = ""
        taxstring5 = ""
        ' temp4 is emptied on every call, so the caller must read it before calling again.
        G_Con.Execute("delete from temp4")
        dtloop = New ADODB.Recordset
        Dim qry As String

        ' Each branch aliases its table's columns to the same names (invno, amount, discount,
        ' taxper, quantity, freequantity, rate, discountper, disfornet, discountrs, orgmrp, mrp,
        ' RecPos), filling absent ones with constant 0. This lets the shared loop below read any
        ' source the same way; forms 0 and 1 rely on select * already having those names.
        If Form_no = 0 Then
            qry = "select * from saledetail where invno IN (" + InvNo + ")"
            dtloop.Open(qry, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ElseIf Form_no = 1 Then
            qry = "select * from transferoutdetail where invno IN (" + InvNo + ")"
            dtloop.Open(qry, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ElseIf Form_no = 2 Then

            ' reverse_Chg 1 reads purchase reverse-charge lines and 2 reads voucher reverse-charge
            ' lines; any other value reads ordinary purchase lines. The reverse-charge tables
            ' supply the tax name from taxplan and the line position from ProductPos.
            If reverse_Chg = 1 Then
                qry = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxplan as taxper, quantity, freequantity,purchaserate as rate, " _
                & "discountper,0 as disfornet ,0 as  discountrs, 0 as orgmrp,mrp, ProductPos as RecPos from purrevchargedetail where sno in (" + InvNo + ") " + inv_tp
            ElseIf reverse_Chg = 2 Then
                qry = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxplan as taxper, quantity, freequantity,purchaserate as rate, " _
                & "discountper,0 as disfornet ,0 as  discountrs, 0 as orgmrp,mrp, ProductPos as RecPos from voucherrevchargedetail where sno in (" + InvNo + ") " + inv_tp
            Else
                qry = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxper,qtybilled as quantity,qtyfree as freequantity,purchaserate as rate, " _
                & "discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from purchasedetail where sno in (" + InvNo + ") "

            End If
            dtloop.Open(qry, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ElseIf Form_no = 3 Then
            qry = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxper,qtybilled as quantity,qtyfree as freequantity,purchaserate as rate, " _
            & "discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from transferindetail where sno in (" + InvNo + ") "
            dtloop.Open(qry, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ElseIf Form_no = 4 Then
            qry = "select creditno as invno,batchno,pno1, amount,discount,taxtype as taxper, quantity,quantityfree as  freequantity,rate1 as rate, " _
            & "discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from creditdetail where creditno in (" + InvNo + ") "
            dtloop.Open(qry, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ElseIf Form_no = 5 Then
            qry = "select creditno as invno,batchno,pno1, amount,discount,taxtype as taxper, quantity,quantityfree as  freequantity,rate1 as rate, " _
            & "discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from Debitdetail where creditno in (" + InvNo + ") "
            dtloop.Open(qry, G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        ElseIf Form_no = 6 Or Form_no = 7 Or Form_no = 777 Then

            ' Forms 6, 7 and 777 differ only in the header table joined and the advancetax invtype
            ' filter. Each advance-tax row already carries its OnAmount and TaxAmount, joined to
            ' party, tax structure, product and state of supply.
            If Form_no = 6 Then
                qry = "SELECT party.pname, advancetax.TaxPercent, advancetax.OnAmount, advancetax.TaxAmount, taxplanstructure.StructureName, product.pname AS product, product.pno1,product.prodpack as hsn, taxplanstructure.GSTTYPE,[money].mno,StateMaster.StateName " _
                & "FROM (([money] LEFT JOIN ((advancetax LEFT JOIN party ON advancetax.AccountNo = party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo) ON [money].mno = advancetax.mno) LEFT JOIN product ON [money].ProductCode = product.pno1 ) LEFT JOIN StateMaster ON [money].StateOfSupply = StateMaster.StateCode " _
                & "WHERE [money].mno in (" + InvNo + ") AND advancetax.invtype='MRT' order by [money].autoinc"

            End If

            If Form_no = 7 Then
                qry = "SELECT party.pname, advancetax.TaxPercent, advancetax.OnAmount, advancetax.TaxAmount, taxplanstructure.StructureName, product.pname AS product, product.pno1,product.prodpack as hsn, taxplanstructure.GSTTYPE,[voucher].mno,StateMaster.StateName " _
                & "FROM (([voucher] LEFT JOIN ((advancetax LEFT JOIN party ON advancetax.AccountNo = party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo) ON [voucher].mno = advancetax.mno) LEFT JOIN product ON voucher.ProductCode = product.pno1 ) LEFT JOIN StateMaster ON voucher.StateOfSupply = StateMaster.StateCode " _
                & "WHERE [voucher].mno in (" + InvNo + ") AND advancetax.invtype='VHR' order by [voucher].autoinc"

            End If

            If Form_no = 777 Then
                qry = "SELECT party.pname, advancetax.TaxPercent, advancetax.OnAmount, advancetax.TaxAmount, taxplanstructure.StructureName, product.pname AS product, product.pno1,product.prodpack as hsn, taxplanstructure.GSTTYPE,[Mjournal].mno,StateMaster.StateName " _
                & "FROM (([Mjournal] LEFT JOIN ((advancetax LEFT JOIN party ON advancetax.AccountNo = party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo) ON [Mjournal].mno = advancetax.mno) LEFT JOIN product ON Mjournal.ProductCode = product.pno1 ) LEFT JOIN StateMaster ON Mjournal.StateOfSupply = StateMaster.StateCode " _
                & "WHERE [Mjournal].mno in (" + InvNo + ") AND advancetax.invtype='MJRL' order by [Mjournal].autoinc"

            End If
            dtloop.Open(qry, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            Dim dtp1, onAmount, taxamount, invno11, oldid As Object
            taxstringp = String.Empty
            onAmount = 0
            taxamount = 0
            invno11 = 0
            dtp1 = ""
            ' Rows come ordered by autoinc, and rows sharing an mno belong to one document. The
            ' tax strings are not cleared between rows, so a GSTTYPE missing from a row keeps an
            ' earlier row's string.
            While Not dtloop.EOF

                onAmount = dtloop.Fields("OnAmount").Value : taxamount = dtloop.Fields("TaxAmount").Value : s = dtloop.Fields("product").Value : q = dtloop.Fields("mno").Value
                r = dtloop.Fields("StateName").Value
                p = dtloop.Fields("pno1").Value
                dtp1 = dtloop.Fields("hsn").Value

                ' GSTTYPE 0, 1 and 2 fill taxstring, taxstring2 and taxstring3 as
                ' OnAmount|PMS|TaxAmount|PMS|TaxPercent|PMS|party name|PMS|structure name; other
                ' GSTTYPE values are not recorded on this path.
                If dtloop.Fields("GSTTYPE").Value = 0 Then
                    taxstring = onAmount & "|PMS|" & taxamount & "|PMS|" & dtloop.Fields("TaxPercent").Value & "|PMS|" & dtloop.Fields("pname").Value & "|PMS|" & dtloop.Fields("StructureName").Value

                ElseIf dtloop.Fields("GSTTYPE").Value = 1 Then
                    taxstring2 = onAmount & "|PMS|" & taxamount & "|PMS|" & dtloop.Fields("TaxPercent").Value & "|PMS|" & dtloop.Fields("pname").Value & "|PMS|" & dtloop.Fields("StructureName").Value
                ElseIf (dtloop.Fields("GSTTYPE").Value = 2) Then
                    taxstring3 = onAmount & "|PMS|" & taxamount & "|PMS|" & dtloop.Fields("TaxPercent").Value & "|PMS|" & dtloop.Fields("pname").Value & "|PMS|" & dtloop.Fields("StructureName").Value
                End If

                ' invno11 counts rows read. A temp4 row is written when mno changes after the
                ' first row, and once more after the loop.
                invno11 = invno11 + 1
                id = dtloop.Fields("mno").Value
                ' oldid starts as Nothing, so the first row always differs from it, but invno11 is
                ' 1 there and nothing is written.
                If id <> oldid Then
                    If invno11 > 1 Then

                        ' On this path string4 holds the product name, string5 the state name,
                        ' double1 the OnAmount, double2 pno1 and string6 the prodpack value
                        ' aliased hsn. The main loop below uses a different column layout.
                        G_Con.Execute("insert into temp4(InvNo,string1,string2,string3,string4,string5,double1,double2,string6) " _
                        & "values('" & Strings.Replace(q & "", "'", "''") & "','" & Strings.Replace(taxstring & "", "'", "''") & "','" & Strings.Replace(taxstring2 & "", "'", "''") & "','" & Strings.Replace(taxstring3 & "", "'", "''") & "','" & Strings.Replace(s & "", "'", "''") & "','" & Strings.Replace(r & "", "'", "''") & "'," & onAmount & "," & p & ",'" & Strings.Replace(dtp1 & "", "'", "''") & "')")

                    End If
                End If
                oldid = dtloop.Fields("mno").Value

                dtloop.MoveNext()
            End While

            ' Writes the final group; with only one matching row invno11 stays 1 and no temp4 row
            ' is produced.
            If invno11 > 1 Then
                G_Con.Execute("insert into temp4(InvNo,string1,string2,string3,string4,string5,double1,double2,string6) " _
                                & "values('" & Strings.Replace(q & "", "'", "''") & "','" & Strings.Replace(taxstring & "", "'", "''") & "','" & Strings.Replace(taxstring2 & "", "'", "''") & "','" & Strings.Replace(taxstring3 & "", "'", "''") & "','" & Strings.Replace(s & "", "'", "''") & "','" & Strings.Replace(r & "", "'", "''") & "'," & onAmount & "," & p & ",'" & Strings.Replace(dtp1 & "", "'", "''") & "')")

            End If
            ' Returns before the shared line loop, which reads columns these queries do not
            ' return.
            Exit Sub

        ElseIf Form_no = 8 Then
            qry = "select invno,batchno,pno1,amount,discount,taxper, quantity,freequantity,rate, " & _
            "discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,RecPos from packdetail where invno in (" + InvNo + ") "
            dtloop.Open(qry, G_Con, CInt(adOpenDynamic))
        ElseIf Form_no = 9 Then
            qry = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxper,qtybilled as quantity,qtyfree as freequantity,purchaserate as rate, " _
            & "discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from challandetail where sno in (" & InvNo & ") "
            dtloop.Open(qry, G_Con, CInt(adOpenDynamic))
        ElseIf Form_no = 10 Then
            qry = "select invno,batchno,pno1,amount, discount,taxper, quantity, freequantity, rate, " & _
            "discountper,0 as disfornet ,0 as discountrs, orgmrp,mrp, RecPos from sampledetail where invno in (" + InvNo + ")"
            dtloop.Open(qry, G_Con, CInt(adOpenDynamic))
        ElseIf Form_no = 11 Then
            qry = "SELECT Orderindetail.sno AS invno, Orderindetail.batchno, Orderindetail.pno1, Orderindetail.amount, Orderindetail.discount, Orderindetail.taxper, " & _
            "Orderindetail.quantity, Orderindetail.free as freequantity, Orderindetail.rate, Orderindetail.discountper, 0 AS disfornet, 0 as discountrs, 0 as orgmrp , Orderindetail.mrp,autoinc as RecPos FROM Orderindetail where Sno in (" & InvNo & ")"
            dtloop.Open(qry, G_Con, CInt(adOpenDynamic))
        ElseIf Form_no = 12 Then
            qry = "SELECT  sno AS invno, batchno,pno1, amount, discountamount as discount, taxper,quantity, free as freequantity,rate, " & _
            "discountper, 0 AS disfornet, 0 as orgmrp ,0 as discountrs, 0 as mrp,AutoInc as RecPos FROM companyorderdetail where Sno in (" & InvNo & ")"
            dtloop.Open(qry, G_Con, CInt(adOpenDynamic))
        ElseIf Form_no = 13 Then
            qry = "SELECT  Creditno AS invno, batchno,pno1, amount, discount,taxtype as taxper, quantity, quantityfree as freequantity,rate1 as rate, " & _
                   "discountper, 0 AS disfornet,  0 as discountrs,0 as orgmrp , 0 as mrp, AutoInc as RecPos FROM replaceindetail where creditno in (" & InvNo & ")"
            dtloop.Open(qry, G_Con, CInt(adOpenDynamic))
        ElseIf Form_no = 14 Then
            qry = "SELECT  invno, batchno,pno1, amount, discount,taxper, quantity, freequantity,rate, " & _
                     "discountper, 0 AS disfornet,  0 as orgmrp , 0 as discountrs, 0 as mrp, AutoInc as RecPos FROM replaceOUTdetail  where invno in (" & InvNo & ")"
            dtloop.Open(qry, G_Con, CInt(adOpenDynamic))
        ElseIf Form_no = 15 Then
            qry = "SELECT  invno, batchno,pno1, amount, discount,taxper, quantity, freequantity,rate, " & _
                     "discountper, 0 AS disfornet,  0 as orgmrp , 0 as discountrs, 0 as mrp, AutoInc as RecPos FROM Quotationdetail   where invno in (" & InvNo & ")"
            dtloop.Open(qry, G_Con, CInt(adOpenDynamic))

        End If

        Dim dtp2 As ADODB.Recordset
        dtp2 = New ADODB.Recordset


        ' Main path: each detail line is run against its tax plan and normally produces one temp4
        ' row.
        While Not dtloop.EOF
            ' Per-line strings and carried values are reset here. apms and pn are declared outside
            ' the loop, so they keep accumulating from line to line.
            taxstring = ""
            taxstring2 = ""
            taxstring3 = ""
            taxstring4 = ""
            taxstring5 = ""
            id = 0
            ii = 0
            [in] = 0
            it = 0
            taxstringp = String.Empty


            ' m starts as the stored discount and is recomputed below for rate-based plan rows.
            amt = dtloop.Fields("amount").Value
            m = dtloop.Fields("discount").Value
            v = 0
            i = dtloop.Fields("taxper").Value
            Dim vqty, vfree, vrate, vdiscount, vrs, vmrp, vqtyExcludingDisplayGiven As Object
            vqty = dtloop.Fields("quantity").Value
            vfree = dtloop.Fields("freequantity").Value
            vrate = dtloop.Fields("rate").Value
            vdiscount = dtloop.Fields("discountper").Value
            ' vrs is a fixed discount amount (disfornet plus discountrs). The queries other than
            ' forms 0 and 1 supply both as 0, so those forms use discountper.
            vrs = dtloop.Fields("disfornet").Value + dtloop.Fields("discountrs").Value
            Dim vdisplayGiven As Object
            vdisplayGiven = 0

            ' A nonzero orgmrp replaces mrp for the MRP-based bases. For example, orgmrp 120 with
            ' mrp 100 gives vmrp 120, while orgmrp 0 keeps 100.
            vdisplayGiven = dtloop.Fields("orgmrp").Value
            vmrp = dtloop.Fields("mrp").Value
            If vdisplayGiven <> 0 Then
                vmrp = vdisplayGiven
            Else
                vmrp = dtloop.Fields("mrp").Value
            End If
            If dtp2.State = 1 Then dtp2.Close()
            ' Loads all plan rows for the line's tax name, with the structure's GSTTYPE, in
            ' orderby order.
            dtp2.Open("select taxplan.*,taxplanstructure.GSTTYPE from taxplan left join taxplanstructure on taxplan.account=taxplanstructure.AccountNo where taxname ='" & Strings.Replace(i & "", "'", "''") & "' order by orderby", G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            ' If the tax name has no plan rows the whole routine returns, so this line and every
            ' later line get no temp4 row.
            If dtp2.RecordCount > 0 Then

            Else
                Exit Sub
            End If
            If dtp2.RecordCount > 0 Then
                dtp2.MoveFirst()

            End If

            ' Each plan row builds its taxable base id from taxonrate, adjusts it by calculateon
            ' and LessPerOnAmt, and then derives its tax.
            While Not dtp2.EOF
                Dim chk1, chk2, chk3, chk4, calculn, pk As Object
                chk1 = dtp2.Fields("taxsur").Value
                chk2 = dtp2.Fields("afterbefore").Value
                chk3 = dtp2.Fields("taxonrate").Value
                chk4 = dtp2.Fields("taxonfree").Value
                calculn = dtp2.Fields("calculateon").Value
                pk = dtp2.Fields("LessPerOnAmt").Value

                ' taxonrate 1 taxes rate times quantity, adding free quantity when taxonfree is
                ' set. For example, rate 50, qty 10, free 2 gives 500, or 600 when free goods are
                ' taxed.
                If chk3 = 1 Then
                    If chk4 = False Then
                        id = vrate * vqty
                        ii = vrate * vqty
                    Else
                        id = vrate * (vqty + vfree)
                        ii = vrate * (vqty + vfree)
                    End If

                    ' A fixed discount amount takes priority over discountper. Otherwise the
                    ' discount is the rate base times discountper, formatted to two decimals: 500
                    ' at 5% gives 25.00.
                    If vrs > 0 Then
                        m = vrs
                    Else
                        m = Format((ii * vdiscount) / 100, "#########0.00")
                    End If
                    If dtloop.Fields("disfornet").Value > 0 Then
                        m = m + dtloop.Fields("disfornet").Value
                    End If

                ElseIf chk3 = 2 Then
                    ' taxonrate 2 taxes the MRP value and ignores any discount.
                    If chk4 = False Then
                        id = vmrp * vqty

                    Else
                        id = vmrp * (vqty + vfree)
                    End If
                    m = 0
                ElseIf chk3 = 3 Then
                    ' taxonrate 3 treats MRP as tax-inclusive and strips this row's percent out:
                    ' MRP 112, qty 1, percent 12 gives 100/112 × 112 = 100.
                    If chk4 = False Then
                        id = (100 / (100 + Val(dtp2.Fields("percent").Value))) * vmrp * vqty
                    Else
                        id = (100 / (100 + Val(dtp2.Fields("percent").Value))) * vmrp * (vqty + vfree)


                    End If

                    m = 0
                End If

                ' calculateon sets what is stacked on the base. With 2, or with 3 and taxsur 2,
                ' the base stays as it is. With 3 and taxsur 1 the carried value it is added. Any
                ' other value adds apms, the tax accumulated so far.
                If calculn = 2 Then
                    id = id


                ElseIf calculn = 3 And chk1 = 1 Then
                    id = id + it

                ElseIf calculn = 3 And chk1 = 2 Then
                    id = id
                Else
                    id = id + apms

                End If

                ' LessPerOnAmt trims the base by a percentage: base 1000 with 10 gives 900.
                If pk <> 0 Then id = id - ((id * pk) / 100)

                If chk3 = 1 Then
                    If [in] <> 0 Then
                        id = id + ([in] * vqty)
                    End If

                End If

                ' When less is positive it cuts the discount by that percentage, so a discount of
                ' 25 with less 20 becomes 20.
                If less > 0 Then
                    m = m - ((m * less) / 100)
                End If

                Dim onamount, ontax, oldtaxper, TrigID, ornewtax, oronAmount As Object, ornewamount As Double
                Dim vtaxinqty As Object
                ornewamount = 0
                oronAmount = 0
                ornewtax = 0
                onamount = id
                oldtaxper = 0
                pr = onamount
                ps = pr
                ' Tax is computed only when percent is zero or more; ps starts from the base.
                If Val(dtp2.Fields("percent").Value) >= 0 Then
                    Dim chkdv As Double
                    Dim tax11sur As Object
                    tax11sur = 0
                    chkdv = 0
                    ' A taxsur 2 row does not tax its own base. It uses 0 for calculateon 2, the
                    ' carried value it for calculateon 3, and otherwise oronAmount, which is 0
                    ' here.
                    If dtp2.Fields("taxsur").Value = 2 Then
                        If calculn = 2 Then
                            ps = 0

                        ElseIf calculn = 3 Then
                            ps = it
                        Else
                            ps = oronAmount
                        End If
                    End If




                    ' afterbefore 1 taxes the base after the discount, and any other value taxes
                    ' it before. With base 1000, discount 100 and percent 9, the tax is 81 after
                    ' and 90 before.
                    If dtp2.Fields("afterbefore").Value = 1 Then
                        sr = ps - m
                    Else
                        sr = ps
                    End If
                    If dtp2.Fields("afterbefore").Value = 1 Then
                        ' taxsur 3 rows add their tax to pn, while other rows add it to apms and
                        ' set TrigID. In the after-discount case both kinds also subtract the tax
                        ' from onamount.
                        If dtp2.Fields("taxsur").Value = 3 Then
                            ontax = oronAmount + chkdv - ((ps - m) * dtp2.Fields("percent").Value / 100)
                            pn = pn + ((ps - m) * dtp2.Fields("percent").Value / 100)
                            onamount = onamount - (((ps - m) * dtp2.Fields("percent").Value) / 100)
                        Else
                            ontax = oronAmount + chkdv - ((ps - m) * dtp2.Fields("percent").Value / 100)
                            apms = apms + ((ps - m) * dtp2.Fields("percent").Value / 100)
                            TrigID = (ps - m) * dtp2.Fields("percent").Value / 100
                            onamount = onamount - (((ps - m) * dtp2.Fields("percent").Value) / 100)
                        End If
                    Else
                        ' Before-discount rows leave onamount unchanged, though taxsur 3 still
                        ' uses ps - m for its pn share.
                        If dtp2.Fields("taxsur").Value = 3 Then
                            ontax = oronAmount + chkdv - ((ps - m) * dtp2.Fields("percent").Value / 100)
                            pn = pn + ((ps - m) * dtp2.Fields("percent").Value / 100)
                        Else
                            ontax = oronAmount + chkdv - ((ps) * dtp2.Fields("percent").Value / 100)
                            apms = apms + ((ps) * dtp2.Fields("percent").Value / 100)
                            TrigID = (ps) * dtp2.Fields("percent").Value / 100
                        End If
                    End If
                    vtaxinqty = 0
                    Dim vtaxqtysuc As Object
                    vtaxqtysuc = 0
                    ' A positive TAXINQTY switches to a per-unit tax that overrides the percentage
                    ' result: qty 10 with TAXINQTY 2 gives TrigID 20.
                    vtaxinqty = IIf(IsDBNull(dtp2.Fields("TAXINQTY").Value) = True, 0, Val(dtp2.Fields("TAXINQTY").Value))
                    If vtaxinqty > 0 Then
                        TrigID = vqty * Val(dtp2.Fields("TAXINQTY").Value)
                        vtaxqtysuc = TrigID


                    End If


                    ' apms falls back to this row's base when no tax has accumulated, so a later
                    ' row on the default calculateon still has a value to add.
                    If apms = 0 Then
                        apms = onamount
                    End If
                    ' For any calculateon other than 3, it takes this row's onamount, passing the
                    ' base to the next plan row.
                    If calculn <> 3 Then
                        it = onamount
                    End If
                    ' taxsur 1 and 3 carry the discount-adjusted (or plain) base forward in ps.
                    If dtp2.Fields("taxsur").Value = 1 Then
                        ps = sr
                    ElseIf dtp2.Fields("taxsur").Value = 3 Then
                        ps = sr
                    End If

                    If dtp2.Fields("account").Value = [on] Then
                        amt = amt + TrigID
                    End If

                End If
                m = 0
                ' m now means the taxable base reported for the line. It is taken from it, or from
                ' ps when it is null or empty, and passed through RG_DecimalUpto.
                If IsDBNull(it) = True Or CStr(it) = "" Then
                    m = RG_DecimalUpto(ps)
                Else
                    m = RG_DecimalUpto(it)

                End If

                v = 0
                ' v is this plan row's tax amount, passed through RG_DecimalUpto.
                v = RG_DecimalUpto(TrigID)

                ' Each plan row overwrites the string for its GSTTYPE as base|PMS|tax|PMS|percent,
                ' so when several rows share a GSTTYPE only the last in orderby is kept. GSTTYPE 4
                ' goes to taxstring4 for percentage tax, or to taxstring5 for quantity tax, which
                ' holds TAXINQTY in place of the percent.
                If dtp2.Fields("GSTTYPE").Value = 0 Then
                    taxstring = m & "|PMS|" & v & "|PMS|" & dtp2.Fields("percent").Value
                ElseIf dtp2.Fields("GSTTYPE").Value = 1 Then
                    taxstring2 = m & "|PMS|" & v & "|PMS|" & dtp2.Fields("percent").Value
                ElseIf (dtp2.Fields("GSTTYPE").Value = 2) Then
                    taxstring3 = m & "|PMS|" & v & "|PMS|" & dtp2.Fields("percent").Value
                ElseIf (dtp2.Fields("GSTTYPE").Value = 4 And vtaxinqty = 0) Then
                    taxstring4 = m & "|PMS|" & v & "|PMS|" & dtp2.Fields("percent").Value
                ElseIf (dtp2.Fields("GSTTYPE").Value = 4 And vtaxinqty > 0) Then
                    taxstring5 = m & "|PMS|" & v & "|PMS|" & dtp2.Fields("TAXINQTY").Value
                End If
            dtp2.MoveNext()
            End While
            Dim pno1, batchno, invnoRow As Object
            pno1 = dtloop.Fields("pno1").Value

            batchno = dtloop.Fields("batchno").Value
            invnoRow = dtloop.Fields("invno").Value
            ' string1 to string3 hold the GSTTYPE 0–2 strings, string4 the batch, double1 the
            ' final base m, double2 pno1 and double3 the line position. string5 and string6 hold
            ' the two GSTTYPE 4 strings. pno1 and recpos are inserted unquoted, so they must be
            ' numeric.
            G_Con.Execute("insert into temp4(InvNo,string1,string2,string3,string4,double1,double2,double3,string5,string6) " _
            & "values('" & Strings.Replace(invnoRow & "", "'", "''") & "','" & taxstring & "','" & taxstring2 & "','" & taxstring3 & "','" & Strings.Replace(batchno & "", "'", "''") & "'," & m & "," & pno1 & "," & dtloop.Fields("recpos").Value & ",'" & taxstring4 & "','" & taxstring5 & "')")
            dtloop.MoveNext()

        End While
        ' Normal exit, skipping the handler below.
        Exit Sub
L0:
        ' After the message, Resume Next continues past the failing statement, so the loop goes on
        ' and only the value that statement would have produced is lost.
        MsgBox(Err.Description)
        Resume Next
    End Sub
End Module
