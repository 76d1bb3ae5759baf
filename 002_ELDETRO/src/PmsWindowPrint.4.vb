' Fills the scratch table temp4 with a GST breakdown for each line of one or more documents, for a
' GST report to read. It opens its own OLE DB connection and empties temp4, then picks a source
' detail table by Form_no and aliases its columns to one common row shape. Forms 6, 7 and 777 take
' a separate path that copies stored advance-tax rows out and returns early. Every other form runs
' each detail row through the ordered components of its tax plan. Running totals carry from
' component to component and from row to row, and one temp4 row is written per detail line. The
' connection is closed before each Exit Sub and at the end.
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.OleDb
Imports pmsAccountingNet4v2.pmsAccountingClass
Imports pmsAdmin.AdminClass
Imports System.Drawing.Printing

Partial Module PmsWindowPrint
    ''' <summary>
    ''' invno is pasted as is into the SQL, inside "IN (...)" or after "=", so the caller must pass
    ''' ready SQL literals separated by commas. Form_no picks the source table. reverse_Chg and
    ''' inv_tp are read only when Form_no is 2. Any Form_no not handled below leaves dtl empty, so
    ''' temp4 stays cleared and nothing is inserted.
    ''' </summary>
    Public Sub RG_PrepareTaxCalProductWise_NET(ByVal invno As String, Optional ByVal Form_no As Integer = 0, Optional ByVal reverse_Chg As Integer = 0, Optional ByVal inv_tp As String = "")
        'called from GST report
        Dim connection As OleDbConnection = New OleDbConnection
        Dim sqlstr As String
        Dim dtl As DataTable
        connection.ConnectionString = pms.ADOStrcnn
        connection.Open()
        Dim st As String
        Dim Expc2, Expc1, taxedAmt, bt As Double
        Dim namet As String
        Dim fizpt As Double
        Dim dt As DataTable = New DataTable
        ' ExpTotal, lastTax, Expc1 and fizpt are set here, outside the row loop, and are never
        ' reset inside it. Their values therefore carry over from one detail row to the next as
        ' well as between tax components.
        Dim ExpTotal, lastTax, S1, State1, tax1, tax2, seticms As Object
        Dim rowj, ullu, ullu1, hsn, pname, mno, qsmtstatenm, pno1, numam, ulluheading As Object
        fizpt = 0
        ExpTotal = 0
        Expc1 = 0
        lastTax = 0
        S1 = ""
        State1 = ""
        tax1 = ""
        tax2 = ""
        seticms = ""
        Dim IID As Integer = 0
        ' temp4 is cleared on every call, so it only ever holds the output of the most recent
        ' call.
        sqlstr = "delete from temp4"
        IID = KbModCommonForAll.pmsRunSQLQuery(sqlstr, connection, False)
        Dim digit As Integer = 2
        dtl = New DataTable
        dtl = New DataTable
        ' Each branch aliases its table's own column names (sno, creditno, total, qtybilled,
        ' taxtype, rate1 and so on) to invno, amount, discount, taxper, quantity, freequantity,
        ' rate, discountper, disfornet, discountrs, orgmrp, mrp, pno1, batchno and recpos. The
        ' shared tax loop reads rows by those names only.
        If Form_no = 0 Then
            ' With a comma in the list, every column of saledetail is loaded. A single invoice
            ' number uses the narrower column list with an "=" match instead of IN.
            If InStr(invno, ",") > 0 Then
                namet = "select invno, amount, discount,taxper,quantity,freequantity,rate,discountper,disfornet,discountrs,orgmrp,mrp, pno1, batchno,recpos from saledetail where invno IN (" & invno & ")"
                sqlstr = "select * from saledetail where invno IN (" & invno & ")"
                dtl = KbModCommonForAll.pmsFillDataTable(sqlstr, pms.ADOStrcnn)
            Else
                namet = "select invno, amount, discount,taxper,quantity,freequantity,rate,discountper,disfornet,discountrs,orgmrp,mrp, pno1, batchno,recpos from saledetail where invno =" & invno
                dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
            End If
        ElseIf Form_no = 1 Then
            sqlstr = "select * from transferoutdetail where invno IN (" & invno & ")"
            dtl = KbModCommonForAll.pmsFillDataTable(sqlstr, pms.ADOStrcnn)
        ElseIf Form_no = 2 Then

            ' inv_tp is appended straight after the IN list in both reverse-charge queries, so it
            ' must be empty or a valid SQL tail such as an extra condition.
            If reverse_Chg = 1 Then
                namet = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxplan as taxper, quantity, freequantity,purchaserate as rate, discountper,0 as disfornet ,0 as  discountrs, 0 as orgmrp,mrp, ProductPos as RecPos from purrevchargedetail where sno in (" & invno & ") " & inv_tp
            ElseIf reverse_Chg = 2 Then
                namet = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxplan as taxper, quantity, freequantity,purchaserate as rate, discountper,0 as disfornet ,0 as  discountrs, 0 as orgmrp,mrp, ProductPos as RecPos from voucherrevchargedetail where sno in (" & invno & ") " & inv_tp
            Else
                namet = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxper,qtybilled as quantity,qtyfree as freequantity,purchaserate as rate, discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from purchasedetail where sno in (" & invno & ") "
            End If
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 3 Then 'transfer in
            namet = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxper,qtybilled as quantity,qtyfree as freequantity,purchaserate as rate, discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from transferindetail where sno in (" & invno & ") "
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 4 Then
            namet = "select creditno as invno,batchno,pno1, amount,discount,taxtype as taxper, quantity,quantityfree as  freequantity,rate1 as rate, discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from creditdetail where creditno in (" & invno & ") "
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 5 Then
            namet = "select creditno as invno,batchno,pno1, amount,discount,taxtype as taxper, quantity,quantityfree as  freequantity,rate1 as rate, discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from Debitdetail where creditno in (" & invno & ") "
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 6 Or Form_no = 7 Or Form_no = 777 Then
            ' These three queries differ only in the header table ([money], [voucher] or
            ' [Mjournal]) and in the advancetax.invtype filter. They return already computed tax
            ' rows, with GSTTYPE taken from the party's tax structure.
            If Form_no = 6 Then
                namet = "SELECT party.pname, advancetax.TaxPercent, advancetax.OnAmount, advancetax.TaxAmount, taxplanstructure.StructureName, product.pname AS product, product.pno1,product.prodpack as hsn, taxplanstructure.GSTTYPE,[money].mno,StateMaster.StateName FROM (([money] LEFT JOIN ((advancetax LEFT JOIN party ON advancetax.AccountNo = party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo) ON [money].mno = advancetax.mno) LEFT JOIN product ON [money].ProductCode = product.pno1 ) LEFT JOIN StateMaster ON [money].StateOfSupply = StateMaster.StateCode WHERE [money].mno in (" & invno & ") AND advancetax.invtype='MRT' order by [money].autoinc"
            End If
            If Form_no = 7 Then
                namet = "SELECT party.pname, advancetax.TaxPercent, advancetax.OnAmount, advancetax.TaxAmount, taxplanstructure.StructureName, product.pname AS product, product.pno1,product.prodpack as hsn, taxplanstructure.GSTTYPE,[voucher].mno,StateMaster.StateName FROM (([voucher] LEFT JOIN ((advancetax LEFT JOIN party ON advancetax.AccountNo = party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo) ON [voucher].mno = advancetax.mno) LEFT JOIN product ON voucher.ProductCode = product.pno1 ) LEFT JOIN StateMaster ON voucher.StateOfSupply = StateMaster.StateCode WHERE [voucher].mno in (" & invno & ") AND advancetax.invtype='VHR' order by [voucher].autoinc"
            End If
            If Form_no = 777 Then
                namet = "SELECT party.pname, advancetax.TaxPercent, advancetax.OnAmount, advancetax.TaxAmount, taxplanstructure.StructureName, product.pname AS product, product.pno1,product.prodpack as hsn, taxplanstructure.GSTTYPE,[Mjournal].mno,StateMaster.StateName FROM (([Mjournal] LEFT JOIN ((advancetax LEFT JOIN party ON advancetax.AccountNo = party.pcode) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo) ON [Mjournal].mno = advancetax.mno) LEFT JOIN product ON Mjournal.ProductCode = product.pno1 ) LEFT JOIN StateMaster ON Mjournal.StateOfSupply = StateMaster.StateCode WHERE [Mjournal].mno in (" & invno & ") AND advancetax.invtype='MJRL' order by [Mjournal].autoinc"
            End If
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
            ' rowj counts rows read, and ulluheading holds the previous row's mno, so a change of
            ' mno can be detected.
            rowj = 0
            ullu = 0
            ullu1 = 0
            hsn = ""
            For io As Integer = 0 To dtl.Rows.Count - 1
                ullu = dtl.Rows(io).Item("OnAmount")
                ullu1 = dtl.Rows(io).Item("TaxAmount")
                pname = dtl.Rows(io).Item("product")
                mno = dtl.Rows(io).Item("mno")
                qsmtstatenm = dtl.Rows(io).Item("StateName")
                pno1 = dtl.Rows(io).Item("pno1")
                hsn = dtl.Rows(io).Item("hsn")
                ' Each GSTTYPE slot holds
                ' "OnAmount|PMS|TaxAmount|PMS|TaxPercent|PMS|party|PMS|structure". A later row of
                ' the same type overwrites an earlier one.
                If dtl.Rows(io).Item("GSTTYPE") = 0 Then
                    S1 = ullu & "|PMS|" & ullu1 & "|PMS|" & dtl.Rows(io).Item("TaxPercent") & "|PMS|" & dtl.Rows(io).Item("pname") & "|PMS|" & dtl.Rows(io).Item("StructureName")
                ElseIf dtl.Rows(io).Item("GSTTYPE") = 1 Then
                    State1 = ullu & "|PMS|" & ullu1 & "|PMS|" & dtl.Rows(io).Item("TaxPercent") & "|PMS|" & dtl.Rows(io).Item("pname") & "|PMS|" & dtl.Rows(io).Item("StructureName")
                ElseIf dtl.Rows(io).Item("GSTTYPE") = 2 Then
                    tax1 = ullu & "|PMS|" & ullu1 & "|PMS|" & dtl.Rows(io).Item("TaxPercent") & "|PMS|" & dtl.Rows(io).Item("pname") & "|PMS|" & dtl.Rows(io).Item("StructureName")
                End If
                rowj = rowj + 1
                numam = dtl.Rows(io).Item("mno")
                ' When mno differs from the previous row's mno and this is not the first row, a
                ' temp4 row is written. Its values are the variables just set from the current
                ' row, together with slot strings that may still hold earlier rows' values.
                If numam <> ulluheading Then
                    If rowj > 1 Then
                        sqlstr = "insert into temp4(InvNo,string1,string2,string3,string4,string5,double1,double2,string6) values('" & Replace(mno & "", "'", "''") & "','" & Replace(S1 & "", "'", "''") & "','" & Replace(State1 & "", "'", "''") & "','" & Replace(tax1 & "", "'", "''") & "','" & Replace(pname & "", "'", "''") & "','" & Replace(qsmtstatenm & "", "'", "''") & "'," & ullu & "," & pno1 & ",'" & Replace(hsn & "", "'", "''") & "')"
                        IID = KbModCommonForAll.pmsRunSQLQuery(sqlstr, connection, False)
                    End If
                End If
                ulluheading = dtl.Rows(io).Item("mno")
            Next io
            ' The final insert runs only when more than one row was read. A result of exactly one
            ' row therefore writes nothing to temp4.
            If rowj > 1 Then
                sqlstr = "insert into temp4(InvNo,string1,string2,string3,string4,string5,double1,double2,string6) values('" & Replace(mno & "", "'", "''") & "','" & Replace(S1 & "", "'", "''") & "','" & Replace(State1 & "", "'", "''") & "','" & Replace(tax1 & "", "'", "''") & "','" & Replace(pname & "", "'", "''") & "','" & Replace(qsmtstatenm & "", "'", "''") & "'," & ullu & "," & pno1 & ",'" & Replace(hsn & "", "'", "''") & "')"
                IID = KbModCommonForAll.pmsRunSQLQuery(sqlstr, connection, False)
            End If
            ' This branch returns here and never reaches the tax-plan loop below.
            connection.Close()
            Exit Sub
        ElseIf Form_no = 8 Then 'Pack
            namet = "select invno,batchno,pno1,amount,discount,taxper, quantity,freequantity,rate, discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,RecPos from packdetail where invno in (" & invno & ") "
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 9 Then 'Challan
            namet = "select sno as invno,batchno,pno1,total as amount,discountamount as discount,taxper,qtybilled as quantity,qtyfree as freequantity,purchaserate as rate, discountper,0 as disfornet ,0 as  discountrs, orgmrp,mrp,AutoInc as RecPos from challandetail where sno in (" & invno & ") "
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 10 Then
            namet = "select invno,batchno,pno1,amount, discount,taxper, quantity, freequantity, rate, discountper,0 as disfornet ,0 as discountrs, orgmrp,mrp, RecPos from sampledetail where invno in (" & invno & ")"
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 11 Then
            namet = "SELECT Orderindetail.sno AS invno, Orderindetail.batchno, Orderindetail.pno1, Orderindetail.amount, Orderindetail.discount, Orderindetail.taxper, Orderindetail.quantity, Orderindetail.free as freequantity, Orderindetail.rate, Orderindetail.discountper, 0 AS disfornet, 0 as discountrs, 0 as orgmrp , Orderindetail.mrp,autoinc as RecPos FROM Orderindetail where Sno in (" & invno & ")"
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 12 Then
            namet = "SELECT  sno AS invno, batchno,pno1, amount, discountamount as discount, taxper,quantity, free as freequantity,rate, discountper, 0 AS disfornet, 0 as orgmrp ,0 as discountrs, 0 as mrp,AutoInc as RecPos FROM companyorderdetail where Sno in (" & invno & ")"
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 13 Then  'replace in
            namet = "SELECT  Creditno AS invno, batchno,pno1, amount, discount,taxtype as taxper, quantity, quantityfree as freequantity,rate1 as rate, discountper, 0 AS disfornet,  0 as discountrs,0 as orgmrp , 0 as mrp, AutoInc as RecPos FROM replaceindetail where creditno in (" & invno & ")"
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 14 Then  'replace out
            namet = "SELECT  invno, batchno,pno1, amount, discount,taxper, quantity, freequantity,rate, discountper, 0 AS disfornet,  0 as orgmrp , 0 as discountrs, 0 as mrp, AutoInc as RecPos FROM replaceOUTdetail  where invno in (" & invno & ")"
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        ElseIf Form_no = 15 Then
            namet = "SELECT  invno, batchno,pno1, amount, discount,taxper, quantity, freequantity,rate, discountper, 0 AS disfornet,  0 as orgmrp , 0 as discountrs, 0 as mrp, AutoInc as RecPos FROM Quotationdetail   where invno in (" & invno & ")"
            dtl = KbModCommonForAll.pmsFillDataTable(namet, pms.ADOStrcnn)
        End If
        'calcuation for tax
        sqlstr = "select taxplan.*,taxplanstructure.GSTTYPE  from taxplan left join taxplanstructure on taxplan.account=taxplanstructure.AccountNo  order by orderby"

        dt = New DataTable
        dt = KbModCommonForAll.pmsFillDataTable(sqlstr, pms.ADOStrcnn)
        Dim netAmt, grossAmt, rowTax, rowDisc, rowQty, ExPMC, rowRate, amount, gtamt, brr, fettaxpermit, qty, freeQty, Total_amt, JAmount, Dday, mnn, namt As Object
        Dim asss, assss, mm, tt, ff, lss, calculated_gst, discountOn, fixedDisc, extraRate, iZZZZ, baseAmt, qtyiis, Etax, accountNo, pcode, batchn, invn As Object
        Dim ass As Integer
        ' One pass per detail row. The slot strings are reset for each row, but the running tax
        ' totals are not.
        For ass = 0 To dtl.Rows.Count - 1
            S1 = ""
            State1 = ""
            tax1 = ""
            tax2 = ""
            seticms = ""
            netAmt = 0
            grossAmt = 0
            rowTax = 0
            rowDisc = 0
            rowQty = 0
            ExPMC = ""
            rowRate = 0
            amount = 0
            st = ""
            ' gtamt starts as the row's stored discount. For every taxonrate mode (1, 2 or 3) it
            ' is recomputed inside the component loop.
            amount = dtl.Rows(ass).Item("amount")
            gtamt = dtl.Rows(ass).Item("discount")

            brr = 0
            fettaxpermit = dtl.Rows(ass).Item("taxper")
            qty = dtl.Rows(ass).Item("quantity")
            freeQty = dtl.Rows(ass).Item("freequantity")

            Total_amt = dtl.Rows(ass).Item("rate")
            JAmount = dtl.Rows(ass).Item("discountper")
            ' Both flat discount columns are added together. For every source except full
            ' saledetail rows, the SELECT forces both to 0.
            Dday = (dtl.Rows(ass).Item("disfornet") + dtl.Rows(ass).Item("discountrs"))

            mnn = 0
            ' A nonzero orgmrp takes priority over mrp as the MRP base.
            mnn = dtl.Rows(ass).Item("orgmrp") 'Updation for MRP
            namt = dtl.Rows(ass).Item("mrp")
            If mnn <> 0 Then
                namt = mnn
            Else
                namt = dtl.Rows(ass).Item("mrp")
            End If


            ' The tax plan is matched by name, using the row's taxper text, and its components are
            ' processed in orderby sequence. This order matters, because later components read
            ' totals built up by earlier ones.
            sqlstr = "select taxplan.*,taxplanstructure.GSTTYPE from taxplan left join taxplanstructure on taxplan.account=taxplanstructure.AccountNo where taxname ='" & Replace(fettaxpermit & "", "'", "''") & "' order by orderby"

            dt = New DataTable
            dt = KbModCommonForAll.pmsFillDataTable(sqlstr, pms.ADOStrcnn)

            ' If a row's tax name has no plan, the method stops. Rows already inserted stay in
            ' temp4, and the remaining detail rows are skipped.
            If dt.Rows.Count <= 0 Then
                connection.Close()
                Exit Sub
            End If

            Dim iCarry As Integer
            ' Per component, mm takes taxonrate, tt takes taxonfree, ff takes calculateon, asss
            ' takes taxsur, and lss takes LessPerOnAmt.
            For iCarry = 0 To dt.Rows.Count - 1
                asss = dt.Rows(iCarry).Item("taxsur")
                assss = dt.Rows(iCarry).Item("afterbefore")
                mm = dt.Rows(iCarry).Item("taxonrate")
                tt = dt.Rows(iCarry).Item("taxonfree")
                ff = dt.Rows(iCarry).Item("calculateon")
                lss = dt.Rows(iCarry).Item("LessPerOnAmt")

                ' taxonrate 1 taxes rate × quantity. Free quantity is included only when taxonfree
                ' is true. The discount is recomputed from discountper on that same amount.
                If mm = 1 Then
                    If tt = False Then
                        calculated_gst = Total_amt * qty
                        discountOn = Total_amt * qty
                    Else
                        calculated_gst = Total_amt * (qty + freeQty)
                        discountOn = Total_amt * (qty + freeQty)
                    End If
                    If fixedDisc > 0 Then
                        gtamt = fixedDisc
                    Else
                        ' Example: rate 50, quantity 10 and discountper 5 give 500 × 5 / 100 =
                        ' 25.00, which is formatted to two decimals before the flat discount is
                        ' added.
                        gtamt = Format((discountOn * JAmount) / 100, "#########0.00")
                    End If
                    If Dday > 0 Then
                        gtamt = gtamt + Dday
                    End If
                ElseIf mm = 2 Then
                    If tt = False Then
                        calculated_gst = namt * qty
                    Else
                        calculated_gst = namt * (qty + freeQty)
                    End If
                    gtamt = 0
                ElseIf mm = 3 Then
                    If tt = False Then
                        calculated_gst = (100 / (100 + Val(dt.Rows(iCarry).Item("percent")))) * namt * qty
                    Else
                        calculated_gst = (100 / (100 + Val(dt.Rows(iCarry).Item("percent")))) * namt * (qty + freeQty)
                    End If
                    gtamt = 0
                End If

                ' calculateon 2 keeps the base as it is. calculateon 3 either adds lastTax (taxsur
                ' 1) or replaces the base with lastTax (taxsur 2). Any other value adds Expc1, the
                ' running total of tax added so far.
                If ff = 2 Then
                    calculated_gst = calculated_gst
                ElseIf ff = 3 And asss = 1 Then
                    calculated_gst = calculated_gst + lastTax
                ElseIf ff = 3 And asss = 2 Then
                    calculated_gst = lastTax
                Else
                    calculated_gst = calculated_gst + Expc1
                End If
                ' Example: with LessPerOnAmt 10, a base of 1000 becomes 1000 − 100 = 900.
                If lss <> 0 Then
                    calculated_gst = calculated_gst - (calculated_gst * lss) / 100 'added for less at on amount
                End If
                If mm = 1 Then
                    If extraRate <> 0 Then
                        calculated_gst = calculated_gst + (extraRate * qty)
                    End If
                End If

                ' pms.less cuts the discount by a further percentage. Example: a discount of 25
                ' with less 4 becomes 24.
                If pms.less > 0 Then
                    gtamt = gtamt - (gtamt * pms.less) / 100 'Cash Discount
                End If
                '*****************Start-3 (various tax on same product)*****************
                Dim furnt As Double = 0
                iZZZZ = 0
                taxedAmt = calculated_gst
                bt = taxedAmt
                ' A negative percent skips the whole calculation block, so baseAmt keeps whatever
                ' value it held from an earlier component.
                If Val(dt.Rows(iCarry).Item("percent")) >= 0 Then
                    ' taxsur 2 computes its amount on an earlier result rather than on the goods
                    ' value. calculateon 2 uses fizpt, calculateon 3 uses lastTax, and anything
                    ' else uses brr.
                    If dt.Rows(iCarry).Item("taxsur") = 2 Then
                        If ff = 2 Then
                            bt = fizpt
                        ElseIf ff = 3 Then
                            bt = lastTax
                        Else
                            bt = brr
                        End If
                    End If
                    ' afterbefore 1 applies the tax after the discount. Example: bt 1000, gtamt
                    ' 100 and percent 5 give a base of 900 and a tax of 45.
                    If dt.Rows(iCarry).Item("afterbefore") = 1 Then
                        baseAmt = bt - gtamt

                    Else : baseAmt = bt
                    End If

                    If dt.Rows(iCarry).Item("afterbefore") = 1 Then
                        ' taxsur 3 amounts are totalled in Expc2 and subtracted from taxedAmt. All
                        ' other components add their tax to brr, Expc1 and taxedAmt and record it
                        ' in iZZZZ.
                        If dt.Rows(iCarry).Item("taxsur") = 3 Then
                            furnt = brr - furnt + (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                            Expc2 = Expc2 + (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                            taxedAmt = taxedAmt - (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                        Else
                            brr = brr - furnt + (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                            Expc1 = Expc1 + (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                            iZZZZ = (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                            taxedAmt = taxedAmt + (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                        End If
                    Else
                        If dt.Rows(iCarry).Item("taxsur") = 3 Then
                            furnt = brr - furnt + (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                            Expc2 = Expc2 + (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                            taxedAmt = taxedAmt - (((bt - gtamt) * dt.Rows(iCarry).Item("percent")) / 100)
                        Else
                            brr = brr - furnt + ((bt * dt.Rows(iCarry).Item("percent")) / 100)
                            Expc1 = Expc1 + ((bt * dt.Rows(iCarry).Item("percent")) / 100)
                            iZZZZ = (bt * dt.Rows(iCarry).Item("percent")) / 100
                            taxedAmt = taxedAmt + ((bt * dt.Rows(iCarry).Item("percent")) / 100)
                        End If
                    End If
                    '++++++++++++ MRP Tax With Qty Only Start+++++++++++++=
                    qtyiis = 0
                    Etax = 0
                    ' A positive TAXINQTY replaces the percentage result with a per-unit amount.
                    ' Example: quantity 10 at 2.5 gives 25.
                    qtyiis = IIf(IsDBNull(dt.Rows(iCarry).Item("TAXINQTY")), 0, Val(dt.Rows(iCarry).Item("TAXINQTY")))
                    If qtyiis > 0 Then
                        iZZZZ = qty * Val(dt.Rows(iCarry).Item("TAXINQTY"))
                        Etax = iZZZZ
                    End If
                    '++++++++++++ MRP Tax With Qty Only End+++++++++++++=
                    If fizpt = 0 Then
                        fizpt = Expc1
                    End If
                    ' calculateon 3 components do not move lastTax, so a chain of them keeps
                    ' reading the same earlier total.
                    If ff <> 3 Then
                        lastTax = Expc1
                    End If
                    If dt.Rows(iCarry).Item("taxsur") = 1 Then
                        bt = taxedAmt
                    ElseIf dt.Rows(iCarry).Item("taxsur") = 3 Then
                        bt = taxedAmt
                    End If
                    If dt.Rows(iCarry).Item("account") = accountNo Then
                        ExpTotal = ExpTotal + iZZZZ
                    End If
                End If
                '*****************End-3(various tax on same product)*****************
                ullu = 0
                ' The base is rounded to two decimals by RG_DecimalUpto_NEW_NET. If baseAmt is
                ' null or empty, bt is used instead.
                If IsDBNull(baseAmt) Or baseAmt.ToString = "" Then
                    ullu = RG_DecimalUpto_NEW_NET(bt, digit)
                Else
                    ullu = RG_DecimalUpto_NEW_NET(baseAmt, digit)
                End If

                ' The second field of every slot string below is therefore 0. Only the base and
                ' the rate are filled in.
                ullu1 = 0

                ' GSTTYPE 0, 1, 2 and 4 each fill their own slot with "base|PMS|0|PMS|percent". A
                ' later component of the same type overwrites an earlier one.
                If dt.Rows(iCarry).Item("GSTTYPE") = 0 Then
                    S1 = ullu & "|PMS|" & ullu1 & "|PMS|" & dt.Rows(iCarry).Item("percent")
                ElseIf dt.Rows(iCarry).Item("GSTTYPE") = 1 Then
                    State1 = ullu & "|PMS|" & ullu1 & "|PMS|" & dt.Rows(iCarry).Item("percent")
                ElseIf dt.Rows(iCarry).Item("GSTTYPE") = 2 Then
                    tax1 = ullu & "|PMS|" & ullu1 & "|PMS|" & dt.Rows(iCarry).Item("percent")
                ElseIf dt.Rows(iCarry).Item("GSTTYPE") = 4 Then
                    tax2 = ullu & "|PMS|" & ullu1 & "|PMS|" & dt.Rows(iCarry).Item("percent")
                ElseIf dt.Rows(iCarry).Item("GSTTYPE") = 3 Then
                    ' GSTTYPE 3 puts the per-unit TAXINQTY value in the slot where the other types
                    ' put the percent.
                    seticms = ullu & "|PMS|" & ullu1 & "|PMS|" & dt.Rows(iCarry).Item("TAXINQTY")
                End If
            Next

            pcode = dtl.Rows(ass).Item("pno1")
            batchn = dtl.Rows(ass).Item("batchno")
            invn = dtl.Rows(ass).Item("invno")

            ' One temp4 row is written per detail line. double1 holds the base of the last
            ' component processed, double2 holds pno1 and double3 holds recpos. The five slot
            ' strings go to string1–3, string5 and string6, with the batch number in string4.
            sqlstr = "insert into temp4(InvNo,string1,string2,string3,string4,double1,double2,double3,string5,string6) values('" & Replace(invn & "", "'", "''") & "','" & S1 & "','" & State1 & "','" & tax1 & "','" & Replace(batchn & "", "'", "''") & "'," & ullu & "," & pcode & "," & dtl.Rows(ass).Item("recpos") & ",'" & tax2 & "','" & seticms & "')"
            IID = KbModCommonForAll.pmsRunSQLQuery(sqlstr, connection, False)
        Next

        ' This is the normal exit. The early returns above close the same connection before they
        ' leave.
        connection.Close()

    End Sub


End Module
