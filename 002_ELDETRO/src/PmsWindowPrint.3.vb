' Rebuilds the per-account tax summary of one document in the Invtaxdetail table, working from
' that document's line items and the tax plans attached to them. A single function picks the
' header and detail tables by document type and deletes the document's earlier summary rows. It
' then walks every row that pairs a line item with a tax-plan component, in position and plan
' order. For each row it works out a taxable amount and a tax, and carries the line's first tax
' and its running tax total forward so that later components of the same line can be charged on
' them. Each row's figures are added into the summary row for the plan's account, which is
' inserted on first use and updated afterwards, so the delete has to come before the loop.
Partial Module PmsWindowPrint

#Region "Tax Detail"
    ''' <summary>
    ''' P_Invno is the document key and P_Con is the connection for the delete, insert and update
    ''' statements. P_Type (1 to 15) chooses the source tables. reverse_Chg = 1 switches type 3 to
    ''' the reverse-charge detail table. txx collects timestamped progress markers. Source rows are
    ''' read through pms.ADOStrcnn, not through P_Con. The function returns VbQE, which keeps the
    ''' Nothing it is declared with. The real output is the set of Invtaxdetail rows for this Invno
    ''' and type.
    ''' </summary>
    Public Function SK_InvTaxDetail_NET(ByVal P_Invno As String, ByVal P_Con As System.Data.OleDb.OleDbConnection, Optional ByVal P_Type As Long = 0, Optional ByVal reverse_Chg As Integer = 0, Optional ByVal txx As String = "")
        ' Many working amounts are declared as Object so they can hold either the strings that
        ' Format returns or numbers. The arithmetic below therefore passes them back through Val
        ' before using them.
        Dim VbQE As Object = Nothing, zsql, tntax, amount, DealAmt, PriAmt, total_Trd, total1 As Object
        Dim strval, strval1, temp_tax As Object, qty, Free As Double
        Dim Taxper, taxOnQty As Object, Pno As Integer, BatchNo As String
        Dim netTax As Double, Rate As Double, MRP As Double
        Dim Account, Accname, Disc, LessPerOnAmt, ChkLessPerOnAmt As Object, Ii1 As Integer
        Dim TmpSale1 As Object, TmpSale As Double
        Dim currTaxOnAmt, currTallyNet, ChkRcpos As Object
        Dim total_Disamt As Double, DisamtRs, TtotalDis As Object
        Dim total_taxOnAmt, CurtotalTaxOnAmt, total_taxamt, CurtotalTaxAmt As Object
        Dim lngFirstTaxAmt As Object
        Dim lngRetTotalAmount As Double
        ' LNOldTotal and LNTAmt hold an account's stored taxable amount and tax read back from
        ' Invtaxdetail. ZNTxableAmt and ZntaxAmt hold those totals after the current row has been
        ' added.
        Dim LNOldTotal, LNTAmt, ZNTxableAmt, ZntaxAmt, ls_temp As Double
        Dim gtaxpercent As Object
        Dim ds_invtaxdetail As Integer
        Dim dasql As String
        Dim da_2 As New DataTable
        ' Appends a timestamped marker to txx. A second marker is added once the source query has
        ' returned rows.
        txx = txx + vbNewLine & "6-1-1: " + Format(Now, "dd/MM/yyyy hh:mm:ss am/pm")
        ' Every branch builds largely the same column names (RecPos, Pno1, Batchno, Taxper, Accno,
        ' Accname, summed Qty/Free/Discount, Rate, Mrp and the Taxplan settings) from a different
        ' header/detail pair. Because Taxplan is joined on the tax name, each detail line yields
        ' one row per plan component. Ordering by position, tax name and plan orderby keeps all
        ' components of a line together and in plan order, and the carry-overs in the loop depend
        ' on that ordering.
        If P_Type = 1 Then
            ' Sales are joined to party_1 only, to get the tax account's name, and are grouped per
            ' Saledetail.RecPos. Both discountper and discountrs are real columns here. orgrate is
            ' kept for the sale-rate lookup used by types 1, 2 and 9.
            dasql = "SELECT Saledetail.discountper,Saledetail.discountrs, " & _
               "Saledetail.RecPos As RecPos,Saledetail.Pno1 As Pno1,Saledetail.Batchno As Batchno, " & _
               "Saledetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname,  " & _
               "Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & _
               " Sum(Saledetail.Quantity) AS Qty, Sum(Saledetail.freequantity) AS Free, Saledetail.rate As Rate, " & _
               "Saledetail.mrp As Mrp, " & _
               " Sum(Saledetail.discount) AS Discount, " & _
               " Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, " & _
               " Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, " & _
               " saledetail.orgrate as orgrate," & _
               "TAXINQTY " & _
               " FROM ((Sale INNER JOIN Saledetail ON Sale.Invno = Saledetail.Invno) " & _
               " INNER JOIN Taxplan ON Saledetail.taxper = Taxplan.taxname) " & _
               " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & _
               " Where Sale.Invno = '" & Replace(P_Invno, "'", "''") & "' " & _
               " GROUP BY Saledetail.discountper,Saledetail.discountrs,Saledetail.RecPos,Saledetail.Pno1," & _
               "Saledetail.Batchno, Saledetail.taxper," & _
               "Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " & _
               " Saledetail.rate, Saledetail.mrp, Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, " & _
               "Taxplan.LessPerOnAmt, TaxPlan.reimbursable,Taxplan.taxsur,saledetail.orgrate,TAXINQTY " & _
               " Order By Saledetail.RecPos,Saledetail.taxper,Taxplan.orderby "

        ElseIf P_Type = 2 Then
            ' For transfers out, RecPos is filled from Pno1. The loop therefore resets its
            ' per-line carry-overs when the product number changes, while the sort still follows
            ' the detail's own RecPos. discountrs and orgrate are real columns here as well.
            dasql = "SELECT TAXINQTY, Transferoutdetail.discountper,Transferoutdetail.discountrs,Transferoutdetail.Pno1 As RecPos,Transferoutdetail.Pno1 As Pno1,Transferoutdetail.Batchno As Batchno,Transferoutdetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
               "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(Transferoutdetail.Quantity) AS Qty, " & _
               "Sum(Transferoutdetail.freequantity) AS Free, " & _
               "Transferoutdetail.rate As Rate, Transferoutdetail.mrp As Mrp, " & _
               "Sum(Transferoutdetail.discount) AS Discount, " & _
               "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
               "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," & _
               "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,Transferoutdetail.orgrate as orgrate " & _
               " FROM (((Transferout INNER JOIN party ON Transferout.pcode = party.pcode) " & _
               "INNER JOIN Transferoutdetail ON Transferout.Invno = Transferoutdetail.Invno) " & _
               "INNER JOIN Taxplan ON Transferoutdetail.taxper = Taxplan.taxname) " & _
               "INNER JOIN party AS party_1 " & _
               "ON Taxplan.account = party_1.pcode " & _
               "Where Transferout.Invno = '" & Replace(P_Invno, "'", "''") & "' " & _
               "GROUP BY  TAXINQTY, Transferoutdetail.discountper,Transferoutdetail.discountrs, Transferoutdetail.RecPos,Transferoutdetail.Pno1,Transferoutdetail.Batchno,Transferoutdetail.taxper,Taxplan.Account, " & _
               "party_1.pname, Taxplan.orderby, " & _
               "Taxplan.TaxOnRate, Taxplan.TaxOnFree, Transferoutdetail.rate, Transferoutdetail.mrp, " & _
               "Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno,Transferoutdetail.orgrate " & _
               "Order By Transferoutdetail.RecPos,Transferoutdetail.taxper,Taxplan.orderby"

        ElseIf P_Type = 3 Then
            ' reverse_Chg only has an effect inside the purchase branch.
            If reverse_Chg = 1 Then
                ' Reverse-charge purchase lines come from purrevchargedetail, restricted to
                ' invtype 'PUR' and positioned by ProductPos. The Taxplan column names the plan,
                ' and discountrs is the constant 0.
                dasql = "SELECT purrevchargedetail.discountper,0 AS discountrs,purrevchargedetail.ProductPos As RecPos " & _
                    ",purrevchargedetail.Pno1 As Pno1,purrevchargedetail.Batchno As Batchno,purrevchargedetail.Taxplan As Taxper " & _
                    ",Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate," & _
                    " Taxplan.TaxOnFree As TaxonFree, Sum(purrevchargedetail.quantity) AS Qty, " & _
                    "Sum(purrevchargedetail.freequantity) AS Free, " & _
                    "purrevchargedetail.purchaserate As Rate, purrevchargedetail.mrp As Mrp, " & _
                    "Sum(purrevchargedetail.discountamount) AS Discount, " & _
                    "Taxplan.[percent] As [Percent], Taxplan.afterbefore As afterbefore, " & _
                    "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," & _
                    "TaxPlan.reimbursable As reimbursable, Taxplan.taxsur As taxsur, party.bstno " & _
                    " FROM (((purchase INNER JOIN party ON purchase.pcode = party.pcode) " & _
                    "INNER JOIN purrevchargedetail ON purchase.sno = purrevchargedetail.sno) " & _
                    "INNER JOIN Taxplan ON purrevchargedetail.Taxplan = Taxplan.taxname)" & _
                    " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                    " Where Purchase.Sno = '" & Replace(P_Invno, "'", "''") & "' and purrevchargedetail.invtype='PUR'" & _
                    " GROUP BY purrevchargedetail.discountper, purrevchargedetail.ProductPos, " & _
                    "purrevchargedetail.Pno1,purrevchargedetail.Batchno,purrevchargedetail.Taxplan,Taxplan.Account, party_1.pname, " & _
                    "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, purrevchargedetail.purchaserate, purrevchargedetail.mrp," & _
                    " Taxplan.percent, Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                    " Order By purrevchargedetail.ProductPos,purrevchargedetail.taxplan,Taxplan.orderby"
            Else
                ' For purchases, qtybilled and qtyfree become Qty and Free, purchaserate becomes
                ' Rate, and AutoInc serves as the position. discountrs is a constant 0, so only
                ' discountper can lower the base when the plan applies discount before tax.
                dasql = "SELECT TAXINQTY, Purchasedetail.discountper,0 AS discountrs,Purchasedetail.AutoInc As RecPos,Purchasedetail.Pno1 As Pno1,Purchasedetail.Batchno As Batchno,purchasedetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, " & _
                    "Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & _
                    "Sum(purchasedetail.qtybilled) AS Qty, Sum(purchasedetail.qtyfree) AS Free, " & _
                    "purchasedetail.purchaserate As Rate, " & _
                    "purchasedetail.mrp As Mrp, " & _
                    "Sum(purchasedetail.discountamount) AS Discount, " & _
                    "Taxplan.[percent] As [Percent], Taxplan.afterbefore As afterbefore, " & _
                    "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno " & _
                    " FROM (((purchase INNER JOIN party ON purchase.pcode = party.pcode) " & _
                    "INNER JOIN purchasedetail ON purchase.sno = purchasedetail.sno) " & _
                    "INNER JOIN Taxplan ON purchasedetail.taxper = Taxplan.taxname)" & _
                    " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                    " Where Purchase.Sno = '" & Replace(P_Invno, "'", "''") & "'" & _
                    " GROUP BY TAXINQTY, Purchasedetail.discountper, Purchasedetail.AutoInc,Purchasedetail.Pno1,Purchasedetail.Batchno,purchasedetail.taxper,Taxplan.Account, party_1.pname, " & _
                    "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, purchasedetail.purchaserate," & _
                    " purchasedetail.Excise," & _
                    " purchasedetail.mrp," & _
                    " Taxplan.percent, Taxplan.afterbefore, Taxplan.CalculateOn," & _
                    " Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                    " Order By purchasedetail.AutoInc,purchasedetail.taxper,Taxplan.orderby"
            End If
        ElseIf P_Type = 4 Then
            ' Transfers in follow the purchase layout and are matched on Transferin.Sno as quoted
            ' text.
            dasql = "SELECT TAXINQTY, Transferindetail.discountper,0 AS discountrs, Transferindetail.AutoInc As RecPos,Transferindetail.Pno1 As Pno1,Transferindetail.Batchno As Batchno,Transferindetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, " & _
                "Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & _
                "Sum(Transferindetail.qtybilled) AS Qty, Sum(Transferindetail.qtyfree) AS Free, " & _
                "Transferindetail.purchaserate As Rate, " & _
                "Transferindetail.mrp As Mrp, " & _
                "Sum(Transferindetail.discountamount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno " & _
                " FROM (((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) " & _
                "INNER JOIN Transferindetail ON Transferin.sno = Transferindetail.sno) " & _
                "INNER JOIN Taxplan ON Transferindetail.taxper = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where Transferin.Sno = '" & Replace(P_Invno, "'", "''") & "'" & _
                " GROUP BY TAXINQTY, Transferindetail.discountper, Transferindetail.AutoInc,Transferindetail.Pno1,Transferindetail.Batchno,Transferindetail.taxper,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, Transferindetail.purchaserate," & _
                " Transferindetail.Excise," & _
                " Transferindetail.mrp," & _
                " Taxplan.[percent], Taxplan.CalculateOn, Taxplan.afterbefore,TaxPlan.reimbursable," & _
                " Taxplan.LessPerOnAmt,Taxplan.taxsur, party.bstno" & _
                " Order By Transferindetail.AutoInc,Transferindetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 5 Then
            ' For credit notes, taxtype names the plan. status, scheme, rate1 (returned as Rate)
            ' and rate2 are returned for the credit/debit rate rules in the loop.
            dasql = "SELECT TAXINQTY, Creditdetail.AutoInc As RecPos,0 AS discountrs,creditdetail.status as status,creditdetail.scheme as scheme,Creditdetail.Pno1 As Pno1,Creditdetail.Batchno As Batchno,Creditdetail.taxtype As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(Creditdetail.Quantity) AS Qty, " & _
                "Sum(Creditdetail.quantityfree) AS Free, " & _
                "Creditdetail.rate1 As Rate,Creditdetail.rate2 as rate2, Creditdetail.mrp As Mrp, " & _
                "Sum(Creditdetail.discount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno " & _
                " FROM (((Credit INNER JOIN party ON Credit.pcode = party.pcode) " & _
                "INNER JOIN Creditdetail ON Credit.Creditno = Creditdetail.Creditno) " & _
                "INNER JOIN Taxplan ON Creditdetail.taxtype = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where Credit.Creditno = '" & Replace(P_Invno, "'", "''") & "'" & _
                " GROUP BY TAXINQTY, Creditdetail.AutoInc,creditdetail.status,creditdetail.scheme,Creditdetail.Pno1,Creditdetail.Batchno,Creditdetail.taxtype,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, Creditdetail.rate1,Creditdetail.rate2, Creditdetail.mrp," & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By Creditdetail.AutoInc,Creditdetail.taxtype,Taxplan.orderby"

        ElseIf P_Type = 6 Then
            ' Debit notes use the credit-note layout joined on Creditno, and they also return
            ' discountper.
            dasql = "SELECT TAXINQTY, debitdetail.discountper,0 AS discountrs, debitdetail.AutoInc As RecPos,debitdetail.status as status,debitdetail.scheme as scheme,debitdetail.Pno1 As Pno1,debitdetail.Batchno As Batchno,debitdetail.taxtype As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(debitdetail.Quantity) AS Qty, " & _
                "Sum(debitdetail.quantityfree) AS Free, " & _
                "debitdetail.rate1 As Rate,debitdetail.rate2 as rate2, debitdetail.mrp As Mrp, " & _
                "Sum(debitdetail.discount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno " & _
                " FROM (((debit INNER JOIN party ON debit.pcode = party.pcode) " & _
                "INNER JOIN debitdetail ON debit.Creditno = debitdetail.Creditno) " & _
                "INNER JOIN Taxplan ON debitdetail.taxtype = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where debit.Creditno = '" & Replace(P_Invno, "'", "''") & "'" & _
                " GROUP BY TAXINQTY, debitdetail.discountper, debitdetail.AutoInc,debitdetail.status ,debitdetail.scheme,debitdetail.Pno1,debitdetail.Batchno,debitdetail.taxtype,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, debitdetail.rate1,debitdetail.rate2, debitdetail.mrp," & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By debitdetail.AutoInc,debitdetail.taxtype,Taxplan.orderby"
        ElseIf P_Type = 7 Then
            ' Samples use sale-like columns (RecPos, Quantity, freequantity, rate) and are matched
            ' on Invno as quoted text.
            dasql = "SELECT TAXINQTY, Sampledetail.discountper,0 AS discountrs, Sampledetail.RecPos As RecPos,Sampledetail.Pno1 As Pno1,Sampledetail.Batchno As Batchno,Sampledetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(Sampledetail.Quantity) AS Qty, " & _
                "Sum(Sampledetail.freequantity) AS Free, " & _
                "Sampledetail.rate As Rate, Sampledetail.mrp As Mrp, " & _
                "Sum(Sampledetail.discount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno " & _
                " FROM (((Sample INNER JOIN party ON Sample.pcode = party.pcode) " & _
                "INNER JOIN Sampledetail ON Sample.Invno = Sampledetail.Invno) " & _
                "INNER JOIN Taxplan ON Sampledetail.taxper = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where Sample.Invno = '" & Replace(P_Invno, "'", "''") & "'" & _
                " GROUP BY TAXINQTY, Sampledetail.discountper, Sampledetail.RecPos,Sampledetail.Pno1,Sampledetail.Batchno,Sampledetail.taxper,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, Sampledetail.rate," & _
                " Sampledetail.mrp," & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By Sampledetail.RecPos,Sampledetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 8 Then
            ' Challans use purchase-like columns (qtybilled, qtyfree, Purchaserate) with AutoInc
            ' as the position.
            dasql = "SELECT TAXINQTY, Challandetail.discountper,0 AS discountrs, Challandetail.AutoInc As RecPos,Challandetail.Pno1 As Pno1,Challandetail.Batchno As Batchno,Challandetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree," & _
                " Sum(Challandetail.qtybilled) AS Qty, Sum(Challandetail.qtyfree) AS Free, " & _
                "Challandetail.Purchaserate As Rate, Challandetail.mrp As Mrp, " & _
                "Sum(Challandetail.discountamount) AS Discount, " & _
                "Taxplan.[percent] As [Percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno " & _
                " FROM (((Challan INNER JOIN party ON Challan.pcode = party.pcode) " & _
                "INNER JOIN Challandetail ON Challan.sno = Challandetail.sno) " & _
                "INNER JOIN Taxplan ON Challandetail.taxper = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where Challan.Sno = '" & Replace(P_Invno, "'", "''") & "'" & _
                " GROUP BY TAXINQTY, Challandetail.discountper,Challandetail.AutoInc,Challandetail.Pno1,Challandetail.Batchno,Challandetail.taxper,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, Challandetail.purchaserate," & _
                " Challandetail.Excise," & _
                " Challandetail.mrp," & _
                " Taxplan.percent, Taxplan.afterbefore, Taxplan.CalculateOn, " & _
                "Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By Challandetail.AutoInc,Challandetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 9 Then
            ' Packs (type 9) return orgrate, so rows with a positive orgrate get their rate from
            ' the tax-plan lookup, as sales do.
            dasql = "SELECT TAXINQTY, Packdetail.discountper,0 AS discountrs, Packdetail.RecPos As RecPos,Packdetail.Pno1 As Pno1,Packdetail.Batchno As Batchno,Packdetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(Packdetail.Quantity) AS Qty, " & _
                "Sum(Packdetail.freequantity) AS Free, " & _
                "Packdetail.rate As Rate, Packdetail.mrp As Mrp, " & _
                "Sum(Packdetail.discount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,Packdetail.orgrate as orgrate " & _
                " FROM (((Pack INNER JOIN party ON Pack.pcode = party.pcode) " & _
                "INNER JOIN Packdetail ON Pack.Invno = Packdetail.Invno) " & _
                "INNER JOIN Taxplan ON Packdetail.taxper = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where Pack.Invno = '" & Replace(P_Invno, "'", "''") & "'" & _
                " GROUP BY TAXINQTY,Packdetail.discountper, Packdetail.RecPos,Packdetail.Pno1,Packdetail.Batchno,Packdetail.taxper,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, Packdetail.rate," & _
                " Packdetail.mrp," & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno,Packdetail.orgrate" & _
                " Order By Packdetail.RecPos,Packdetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 10 Then
            ' Quotations by type 10 match Invno as quoted text and return no orgrate.
            dasql = "SELECT TAXINQTY, Quotationdetail.discountper,0 AS discountrs, Quotationdetail.AutoInc As RecPos,Quotationdetail.Pno1 As Pno1,Quotationdetail.Batchno As Batchno,Quotationdetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(Quotationdetail.Quantity) AS Qty, " & _
                "Sum(Quotationdetail.freequantity) AS Free, " & _
                "Quotationdetail.rate As Rate, Quotationdetail.mrp As Mrp, " & _
                "Sum(Quotationdetail.discount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno " & _
                " FROM (((Quotation INNER JOIN party ON Quotation.pcode = party.pcode) " & _
                "INNER JOIN Quotationdetail ON Quotation.Invno = Quotationdetail.Invno) " & _
                "INNER JOIN Taxplan ON Quotationdetail.taxper = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where Quotation.Invno = '" & Replace(P_Invno, "'", "''") & "'" & _
                " GROUP BY TAXINQTY, Quotationdetail.discountper, Quotationdetail.AutoInc,Quotationdetail.Pno1,Quotationdetail.Batchno,Quotationdetail.taxper,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, Quotationdetail.rate," & _
                " Quotationdetail.mrp," & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By Quotationdetail.AutoInc,Quotationdetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 11 Then
            ' From type 11 onward, the key is compared as a number built with Val(P_Invno), with
            ' no quotes. A key of "00125" matches 125, and a non-numeric key becomes 0. orgrate is
            ' fixed at 0.
            dasql = "SELECT TAXINQTY, orderindetail.discountper,0 AS discountrs, orderindetail.AutoInc As RecPos,orderindetail.Pno1 As Pno1,orderindetail.Batchno As Batchno,orderindetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(orderindetail.Quantity) AS Qty, " & _
                "Sum(orderindetail.free) AS Free, " & _
                "orderindetail.rate As Rate, orderindetail.mrp As Mrp, " & _
                "Sum(orderindetail.discount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,0 as orgrate " & _
                " FROM (((orderin INNER JOIN party ON orderin.pcode = party.pcode) " & _
                "INNER JOIN orderindetail ON orderin.sno = orderindetail.sno) " & _
                "INNER JOIN Taxplan ON orderindetail.taxper = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where orderin.sno = " & Val(P_Invno) & _
                " GROUP BY TAXINQTY, orderindetail.discountper, orderindetail.AutoInc,orderindetail.Pno1,orderindetail.Batchno,orderindetail.taxper,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, orderindetail.rate," & _
                " orderindetail.mrp," & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By orderindetail.AutoInc,orderindetail.taxper,Taxplan.orderby "
        ElseIf P_Type = 12 Then
            ' Company orders return Mrp as a constant 0. For them, TaxOnRate "2" and "3" plans
            ' start from a zero base, and anything else comes only from the tally-net addition in
            ' the loop.
            dasql = "SELECT TAXINQTY,0 AS discountrs, companyorderdetail.discountper, companyorderdetail.AutoInc As RecPos,companyorderdetail.Pno1 As Pno1,companyorderdetail.Batchno As Batchno,companyorderdetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(companyorderdetail.Quantity) AS Qty, " & _
                "Sum(companyorderdetail.free) AS Free, " & _
                "companyorderdetail.rate As Rate, " & _
                " 0  As Mrp, " & _
                "Sum(companyorderdetail.discountAmount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,0 as orgrate" & _
                " FROM (((companyorder INNER JOIN party ON companyorder.pcode = party.pcode) " & _
                "INNER JOIN companyorderdetail ON companyorder.sno = companyorderdetail.sno) " & _
                "INNER JOIN Taxplan ON companyorderdetail.taxper = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where companyorder.sno = " & Val(P_Invno) & _
                " GROUP BY TAXINQTY,companyorderdetail.discountper, companyorderdetail.AutoInc,companyorderdetail.Pno1,companyorderdetail.Batchno,companyorderdetail.taxper,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, companyorderdetail.rate, " & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By companyorderdetail.AutoInc,companyorderdetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 13 Then
            ' Replacements in use the credit-style columns taxtype, quantityfree and rate1,
            ' matched numerically on creditno. They return no status or scheme, so their rate goes
            ' through the generic branch in the loop.
            dasql = "SELECT TAXINQTY,0 AS discountrs, replaceindetail.discountper, replaceindetail.AutoInc As RecPos,replaceindetail.Pno1 As Pno1,replaceindetail.Batchno As Batchno,replaceindetail.taxtype As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(replaceindetail.Quantity) AS Qty, " & _
                "Sum(replaceindetail.quantityfree) AS Free, " & _
                "replaceindetail.rate1 As Rate, " & _
                " replaceindetail.Mrp, " & _
                "Sum(replaceindetail.discount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,0 as orgrate" & _
                " FROM (((replacein INNER JOIN party ON replacein.pcode = party.pcode) " & _
                "INNER JOIN replaceindetail ON replacein.creditno = replaceindetail.creditno) " & _
                "INNER JOIN Taxplan ON replaceindetail.taxtype = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where replacein.creditno = " & Val(P_Invno) & _
                " GROUP BY TAXINQTY,replaceindetail.discountper, replaceindetail.AutoInc,replaceindetail.Pno1,replaceindetail.Mrp,replaceindetail.Batchno,replaceindetail.taxtype,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, replaceindetail.rate1, " & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By replaceindetail.AutoInc,replaceindetail.taxtype,Taxplan.orderby"
        ElseIf P_Type = 14 Then ' replace
            ' Replacements out use sale-style columns (taxper, freequantity, rate) and are matched
            ' numerically on invno.
            dasql = "SELECT TAXINQTY,0 AS discountrs,replaceoutdetail.discountper, replaceoutdetail.AutoInc As RecPos,replaceoutdetail.Pno1 As Pno1,replaceoutdetail.Batchno As Batchno,replaceoutdetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnfree As Taxonfree, Sum(replaceoutdetail.Quantity) AS Qty, " & _
                "Sum(replaceoutdetail.freequantity) AS Free, " & _
                "replaceoutdetail.rate As Rate, " & _
                " replaceoutdetail.Mrp, " & _
                "Sum(replaceoutdetail.discount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,0 as orgrate" & _
                " FROM (((replaceout INNER JOIN party ON replaceout.pcode = party.pcode) " & _
                "INNER JOIN replaceoutdetail ON replaceout.invno = replaceoutdetail.invno) " & _
                "INNER JOIN Taxplan ON replaceoutdetail.taxper = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where replaceout.invno = " & Val(P_Invno) & _
                " GROUP BY TAXINQTY,replaceoutdetail.discountper, replaceoutdetail.AutoInc,replaceoutdetail.Pno1,replaceoutdetail.Mrp,replaceoutdetail.Batchno,replaceoutdetail.taxper,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnfree, replaceoutdetail.rate, " & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By replaceoutdetail.AutoInc,replaceoutdetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 15 Then
            ' Type 15 reads the same Quotation tables as type 10, but it matches invno as a number
            ' and returns orgrate as 0.
            dasql = "SELECT TAXINQTY,0 AS discountrs,Quotationdetail.discountper, Quotationdetail.AutoInc As RecPos,Quotationdetail.Pno1 As Pno1,Quotationdetail.Batchno As Batchno,Quotationdetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, " & _
                "Taxplan.orderby As Slno, " & _
                "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnfree As Taxonfree, Sum(Quotationdetail.Quantity) AS Qty, " & _
                "Sum(Quotationdetail.freequantity) AS Free, " & _
                "Quotationdetail.rate As Rate, " & _
                " Quotationdetail.Mrp, " & _
                "Sum(Quotationdetail.discount) AS Discount, " & _
                "Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, " & _
                "Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,0 as orgrate  " & _
                " FROM (((Quotation INNER JOIN party ON Quotation.pcode = party.pcode) " & _
                "INNER JOIN Quotationdetail ON Quotation.invno = Quotationdetail.invno) " & _
                "INNER JOIN Taxplan ON Quotationdetail.taxper = Taxplan.taxname)" & _
                " INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode" & _
                " Where Quotation.invno = " & Val(P_Invno) & _
                " GROUP BY TAXINQTY, Quotationdetail.discountper, Quotationdetail.AutoInc,Quotationdetail.Pno1,Quotationdetail.Mrp,Quotationdetail.Batchno,Quotationdetail.taxper,Taxplan.Account, party_1.pname, " & _
                "Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnfree, Quotationdetail.rate, " & _
                " Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno" & _
                " Order By Quotationdetail.AutoInc,Quotationdetail.taxper,Taxplan.orderby"

        End If

        Dim da As System.Data.OleDb.OleDbDataAdapter
        Dim ds As System.Data.OleDb.OleDbDataAdapter
        Dim dt As System.Data.OleDb.OleDbCommandBuilder
        Dim dr As DataRow
        ' dc holds the line/tax-component rows that drive the loop.
        Dim dc As DataTable = New DataTable
        ' di holds the existing Invtaxdetail row, if any, for the account of the row being
        ' processed.
        Dim di As DataTable = New DataTable
        Dim strsql As String
        Dim lngReturn As Integer = Nothing
        ' Clears this document's earlier summary rows for this type. The loop only ever adds onto
        ' what it finds, so running it again without this delete would double every total.
        strsql = "Delete * From Invtaxdetail Where Invno = '" & Replace(P_Invno, "'", "''") & "' And Val(Type) = '" & P_Type & "'"
        lngReturn = pmsRunSQLQuery(strsql, P_Con, False)

        ' The source rows are read through pms.ADOStrcnn, while every write in this function goes
        ' through P_Con.
        dc = pmsFillDataTable(dasql, pms.ADOStrcnn)

        ' Resets the accumulators before the first row. The same set is cleared again at the top
        ' of each row.
        lngRetTotalAmount = 0
        lngFirstTaxAmt = 0
        ' ds_invtaxdetail first holds the number of source rows. Inside the loop it is reused for
        ' the count of matching summary rows.
        ds_invtaxdetail = dc.Rows.Count
        total_Disamt = 0
        total_taxOnAmt = 0
        DisamtRs = 0
        TtotalDis = 0
        total_taxamt = 0
        currTaxOnAmt = 0
        CurtotalTaxOnAmt = 0
        CurtotalTaxAmt = 0
        Disc = 0
        ' ChkRcpos holds the position of the previous row, so the loop can tell when a new line
        ' item starts.
        ChkRcpos = 0
        ' With no source rows, nothing is written, and after the delete the document has no
        ' summary rows for this type.
        If ds_invtaxdetail > 0 Then
            txx = txx + vbNewLine & "6-1-5: " + Format(Now, "dd/MM/yyyy hh:mm:ss am/pm")
            ''''' for tax amount
            For intRecpos As Integer = 0 To dc.Rows.Count - 1
                If ChkRcpos <> dc.Rows(intRecpos).Item("RecPos") Then
                    lngFirstTaxAmt = 0
                    currTallyNet = 0
                End If
                ' The per-row working amounts start from zero. Only lngFirstTaxAmt and
                ' currTallyNet survive from one row to the next within a position.
                total_Disamt = 0
                total_taxOnAmt = 0
                DisamtRs = 0
                TtotalDis = 0
                total_taxamt = 0
                currTaxOnAmt = 0
                CurtotalTaxOnAmt = 0
                CurtotalTaxAmt = 0
                Disc = 0
                ' Records this row's position for the comparison on the next row.
                ChkRcpos = dc.Rows(intRecpos).Item("RecPos")
                ' A null product number is treated as 0.
                If Not IsDBNull(dc.Rows(intRecpos).Item("Pno1")) Then
                    Pno = dc.Rows(intRecpos).Item("Pno1")
                Else
                    Pno = 0
                End If
                If dc.Rows(intRecpos).Item("Batchno") <> "" Then
                    BatchNo = dc.Rows(intRecpos).Item("Batchno")
                Else
                    BatchNo = ""
                End If

                ' The rate is chosen by document type. Sales, transfers out and packs may derive
                ' it from orgrate, credit and debit notes apply their status and scheme rules, and
                ' every other type takes the stored rate.
                If P_Type = 1 Or P_Type = 2 Or P_Type = 9 Then
                    ' With a positive orgrate, the tax-plan rows for this tax name are loaded in
                    ' orderby order. RG_GetSaleRate_OLEDB then derives Rate from orgrate, the
                    ' stored rate and those plan rows.
                    If dc.Rows(intRecpos).Item("orgrate") > 0 Then
                        gtaxpercent = dc.Rows(intRecpos).Item("Taxper")
                        strsql = "select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(gtaxpercent)), "'", "''") & "') order by orderby asc"
                        da_2 = New DataTable
                        da_2 = pmsFillDataTable(strsql, pms.ADOStrcnn)
                        Rate = RG_GetSaleRate_OLEDB(CDbl(dc.Rows(intRecpos).Item("orgrate").ToString), CDbl(dc.Rows(intRecpos).Item("rate").ToString), da_2)
                    Else
                        ' With no orgrate, the stored rate is rounded to at most four decimals by
                        ' the Format pattern (12.345678 becomes 12.3457). An empty rate gives 0.
                        If dc.Rows(intRecpos).Item("Rate").ToString <> "" Then
                            Rate = Format(Val(dc.Rows(intRecpos).Item("Rate").ToString), "########0.00##")
                        Else
                            Rate = 0
                        End If
                    End If
                ElseIf P_Type = 5 Or P_Type = 6 Then ' For Credit/Debit
                    ' tmpAmt is the per-unit amount before the scheme split.
                    Dim tmpAmt As Double = 0
                    ' For status "P" with a positive rate2, the amount is rate2 minus rate1: rate2
                    ' 120 and rate1 100 give 20. For any other status, or when rate2 is not
                    ' positive, rate1 is used as it is.
                    If dc.Rows(intRecpos).Item("status") = "P" Then
                        If dc.Rows(intRecpos).Item("rate2") > 0 Then
                            tmpAmt = dc.Rows(intRecpos).Item("rate2") - dc.Rows(intRecpos).Item("Rate")
                        Else
                            tmpAmt = dc.Rows(intRecpos).Item("Rate")
                        End If
                    Else
                        tmpAmt = dc.Rows(intRecpos).Item("Rate")
                    End If
                    ' A scheme written as "a+b" spreads the amount over the paid and free units
                    ' together, giving rate = amount × a ÷ (a + b). For "10+2" and an amount of
                    ' 60, that is 60 × 10 / 12 = 50. A null scheme, an empty one, "0", or one
                    ' without a '+' leaves the amount unchanged.
                    If Not IsDBNull(dc.Rows(intRecpos).Item("scheme")) Then
                        If dc.Rows(intRecpos).Item("scheme") <> "" And dc.Rows(intRecpos).Item("scheme") <> "0" Then
                            Ii1 = InStr(dc.Rows(intRecpos).Item("scheme"), "+")
                            If Ii1 > 0 Then
                                Dim i As Integer = 0
                                Dim x() As String
                                x = Split(dc.Rows(intRecpos).Item("scheme"), "+")
                                i = Val(x(0))
                                i = i + Val(x(1))
                                Rate = (tmpAmt * x(0)) / i
                            Else
                                Rate = tmpAmt
                            End If
                        Else
                            Rate = tmpAmt
                        End If
                    Else
                        Rate = tmpAmt
                    End If
                Else
                    ' The remaining types take the stored Rate rounded to at most four decimals.
                    ' An empty rate gives 0.
                    If dc.Rows(intRecpos).Item("Rate").ToString <> "" Then
                        Rate = Format(Val(dc.Rows(intRecpos).Item("Rate")), "########0.00##")
                    Else
                        Rate = 0
                    End If
                End If

                ' MRP is rounded to four decimals here, where it is part of the comparison key. It
                ' is read again further down at six decimals, and that later value is the one the
                ' amounts use.
                If dc.Rows(intRecpos).Item("Mrp").ToString <> "" Then
                    MRP = Format(Val(dc.Rows(intRecpos).Item("Mrp").ToString), "########0.00##")
                Else
                    MRP = 0
                End If
                ' The product, batch, rate and MRP key, and then the tax name, are compared with
                ' the previous row. A change in either resets netTax and taxOnQty.
                strval = Pno & BatchNo & Rate & MRP
                If strval <> strval1 Then
                    netTax = 0
                    taxOnQty = 0
                End If
                strval1 = Pno & BatchNo & Rate & MRP
                Taxper = dc.Rows(intRecpos).Item("Taxper")

                If Taxper <> temp_tax Then
                    netTax = 0
                    taxOnQty = 0
                End If
                temp_tax = dc.Rows(intRecpos).Item("Taxper")

                ' The tax account's name and number come from the party_1 join on Taxplan.account.
                ' An empty account number is kept as an empty string.
                If dc.Rows(intRecpos).Item("Accname") <> "" Then
                    Accname = dc.Rows(intRecpos).Item("Accname")
                Else
                    Accname = ""
                End If

                If dc.Rows(intRecpos).Item("Accno").ToString <> "" Then
                    Account = dc.Rows(intRecpos).Item("Accno")
                Else
                    Account = ""
                End If

                ' Quantity, free quantity and discount are rounded to at most six decimals. Empty
                ' columns count as 0.
                If dc.Rows(intRecpos).Item("Qty").ToString <> "" Then
                    qty = Format(Val(dc.Rows(intRecpos).Item("Qty")), "########0.00####")
                Else
                    qty = 0
                End If

                If dc.Rows(intRecpos).Item("Free").ToString <> "" Then
                    Free = Format(Val(dc.Rows(intRecpos).Item("Free")), "########0.00####")
                Else
                    Free = 0
                End If
                If dc.Rows(intRecpos).Item("Discount").ToString <> "" Then
                    Disc = Format(Val(dc.Rows(intRecpos).Item("Discount")), "########0.00####")
                Else
                    Disc = 0
                End If
                If dc.Rows(intRecpos).Item("Mrp").ToString <> "" Then
                    MRP = Format(Val(dc.Rows(intRecpos).Item("Mrp").ToString), "########0.00####")
                Else
                    MRP = 0
                End If
                ' Despite its name, LessPerOnAmt holds the plan's percent, which is the tax rate
                ' used below. ChkLessPerOnAmt holds the plan's LessPerOnAmt column, a percentage
                ' taken off the taxable base.
                If dc.Rows(intRecpos).Item("Percent").ToString <> "" Then
                    LessPerOnAmt = dc.Rows(intRecpos).Item("Percent")
                Else
                    LessPerOnAmt = 0
                End If

                If dc.Rows(intRecpos).Item("LessPerOnAmt").ToString <> "" Then
                    ChkLessPerOnAmt = Format(Val(dc.Rows(intRecpos).Item("LessPerOnAmt").ToString), "########0.00####")
                Else
                    ChkLessPerOnAmt = 0
                End If

                ' When the plan taxes free goods, free units are added to the taxed quantity, so
                ' 10 billed plus 2 free gives 12. The enlarged quantity is also used by the
                ' per-unit tax further down.
                If dc.Rows(intRecpos).Item("TaxonFree") = True Then
                    qty = Val(qty) + Val(Free)
                End If
                taxOnQty = 0
                ' TaxOnRate chooses the base. "1" is quantity × rate, "2" is quantity × MRP, and
                ' "3" is quantity × MRP treated as tax-inclusive. Any other value leaves the base
                ' at 0 before the later adjustments.
                If dc.Rows(intRecpos).Item("TaxOnRate") = "1" Then
                    total_taxOnAmt = Val(qty) * Val(Rate)
                    CurtotalTaxOnAmt = Val(qty) * Val(MRP)
                    CurtotalTaxAmt = Val(qty) * Val(Rate)
                    ' When afterbefore is 1, the discount is taken off before tax: a percent of
                    ' the gross plus any positive discountrs. For example, 10 × 50 = 500, 10%
                    ' gives 50, adding discountrs 5 gives 55, and the base is 445. In every other
                    ' case, the summed Discount column does not change the base.
                    If dc.Rows(intRecpos).Item("afterbefore") = 1 Then
                        Disc = Val(total_taxOnAmt) * Val(dc.Rows(intRecpos).Item("discountper").ToString) / 100
                        If Val(dc.Rows(intRecpos).Item("discountrs").ToString) > 0 Then
                            Disc = Disc + Val(dc.Rows(intRecpos).Item("discountrs").ToString)
                        End If
                        total_taxOnAmt = Val(total_taxOnAmt) - Val(Disc)
                    End If
                ElseIf dc.Rows(intRecpos).Item("TaxOnRate") = "2" Then
                    ' Under "2", the base is quantity × MRP, and the line discount is not applied.
                    total_taxOnAmt = Val(qty) * Val(MRP)
                    CurtotalTaxOnAmt = Val(qty) * Val(MRP)
                    CurtotalTaxAmt = Val(qty) * Val(Rate)
                ElseIf dc.Rows(intRecpos).Item("TaxOnRate") = "3" Then
                    ' Under "3", quantity × MRP is treated as including tax, and the tax is backed
                    ' out with the divisor 100 + percent. For example, 10 × 112 = 1120 at 12%
                    ' gives 1120 / 112 × 100 = 1000, and the tax below is then 120. A base that is
                    ' not positive, or a divisor that is not positive, leaves the base at 0.
                    TmpSale1 = 100 + Val(LessPerOnAmt)

                    TmpSale = 0
                    currTaxOnAmt = 0
                    total_taxOnAmt = Val(qty) * Val(MRP)


                    ' This first LessPerOnAmt share is worked out on the tax-inclusive amount. It
                    ' is recomputed below from the backed-out base.
                    If Val(ChkLessPerOnAmt) > 0 Then
                        currTaxOnAmt = Val(total_taxOnAmt) * Val(ChkLessPerOnAmt) / 100
                    End If

                    If Val(total_taxOnAmt) > 0 Then
                        If Val(TmpSale1) > 0 Then
                            TmpSale = Val(total_taxOnAmt) / Val(TmpSale1) * 100
                        End If
                    End If

                    ' The backed-out value replaces the base.
                    total_taxOnAmt = Val(TmpSale)
                    CurtotalTaxOnAmt = Val(TmpSale)
                    CurtotalTaxAmt = Val(qty) * Val(Rate)

                    total_taxamt = Format(Val(TmpSale), "########0.00####")

                End If

                ' The LessPerOnAmt share of the base is rounded to six decimals. With a base of
                ' 445 and 20%, the share is 89.
                If Val(ChkLessPerOnAmt) > 0 Then
                    currTaxOnAmt = Val(total_taxOnAmt) * Val(ChkLessPerOnAmt) / 100
                    currTaxOnAmt = Format(Val(currTaxOnAmt), "########0.00####")
                End If

                ' For "1" and "2", the LessPerOnAmt share is subtracted, so 445 becomes 356. A "3"
                ' base is kept whole.
                If dc.Rows(intRecpos).Item("TaxOnRate").ToString <> "3" Then
                    total_taxOnAmt = Val(total_taxOnAmt) - Val(currTaxOnAmt) + Val(taxOnQty)
                End If

                ' When taxsur is 2, the row is a tax charged on the line's earlier taxes. With
                ' CalculateOn "2" its base is the line's first tax alone; with any other value it
                ' is the running total of all taxes so far. For example, a first component of 445
                ' at 12% gives 53.40, and a second component with taxsur 2, CalculateOn "2" and
                ' 10% has a base of 53.40 and a tax of 5.34.
                If dc.Rows(intRecpos).Item("taxsur") = 2 Then
                    If dc.Rows(intRecpos).Item("CalculateOn") = "2" Then
                        total_taxOnAmt = Val(lngFirstTaxAmt)
                    Else
                        total_taxOnAmt = Val(currTallyNet)
                    End If
                Else
                    ' Without taxsur 2, CalculateOn "2" keeps the row's own base. Any other
                    ' CalculateOn value adds the line's taxes so far to the base, so 445 plus a
                    ' 53.40 first tax gives 498.40.
                    If dc.Rows(intRecpos).Item("CalculateOn") = "2" Then
                        total_taxOnAmt = Val(total_taxOnAmt)
                    Else
                        total_taxOnAmt = Val(total_taxOnAmt) + Val(currTallyNet)
                    End If
                End If
                ls_temp = 0
                ' A nonzero TaxInQty charges a fixed amount per taxed unit and ignores both the
                ' base and the percent. For example, 12 units × 2.5 = 30. A zero TaxInQty charges
                ' percent × base / 100.
                ls_temp = dc.Rows(intRecpos).Item("TaxInQty")

                If ls_temp = 0 Then
                    total_taxamt = Val(total_taxOnAmt) * Val(LessPerOnAmt) / 100
                Else
                    total_taxamt = Val(qty) * Val(dc.Rows(intRecpos).Item("TaxInQty").ToString)
                End If

                ' Each tax is rounded to two decimals before it feeds the carry-overs and the
                ' account totals. The summary totals are therefore sums of rounded amounts.
                total_taxamt = Format(Val(total_taxamt), "########0.00")

                taxOnQty = Val(taxOnQty) + Val(total_taxamt)
                ' The first nonzero tax of a line becomes the base for later CalculateOn "2"
                ' surcharges. A zero tax leaves the slot open for the next component. Every row's
                ' tax is also added to currTallyNet, which later components of the same line can
                ' build on.
                If lngFirstTaxAmt = 0 Then
                    lngFirstTaxAmt = Val(total_taxamt)
                End If

                ''For Tally net value
                currTallyNet = Val(currTallyNet) + Val(total_taxamt)

                ' Looks up the summary row already written for this document, type and account.
                ' Account is compared through Val, so an empty account number is treated as 0.
                di = New DataTable
                ' The filter uses P_Invno exactly as it was passed in. The insert below stores the
                ' key trimmed and upper-cased.
                strsql = "Select * From Invtaxdetail Where Invno = '" & Replace(P_Invno, "'", "''") & "' And Val(Type) = '" & P_Type & "' And Val(Account) = '" & Val(Account) & "'"
                di = pmsFillDataTable(strsql, pms.ADOStrcnn)
                ds_invtaxdetail = di.Rows.Count

                ' The existing taxable amount and tax are read from the first matching row. Both
                ' are zero when the account has no row yet.
                If ds_invtaxdetail > 0 Then
                    LNOldTotal = di.Rows(0).Item("TaxOnAmt")
                Else
                    LNOldTotal = 0
                End If
                If ds_invtaxdetail > 0 Then
                    LNTAmt = di.Rows(0).Item("TaxAmt")
                Else
                    LNTAmt = 0
                End If
                ' The new totals are the stored values plus this row's values. For example, a
                ' stored 445 / 53.40 plus a row of 356 / 42.72 gives 801 / 96.12. Several
                ' components or lines that post to the same account therefore collapse into one
                ' summary row.
                ZNTxableAmt = Val(LNOldTotal) + Val(total_taxOnAmt)
                ZntaxAmt = Val(LNTAmt) + Val(total_taxamt)
                ' The account's first row inserts a summary record, and every later row updates it
                ' in place. Account and the amounts are placed in the SQL as the text that Visual
                ' Basic produces from their values.
                If ds_invtaxdetail = 0 Then
                    strsql = "Insert into invtaxdetail (invno,type,account,accountname,taxonamt,taxamt)values('" + Replace(P_Invno.Trim.ToUpper, "'", "''") + "'," & P_Type & "," & Account & ",'" & Replace(Accname, "'", "''") & "'," & ZNTxableAmt & "," & ZntaxAmt & ")"
                Else
                    strsql = "Update invtaxdetail set taxonamt=" & ZNTxableAmt & ", taxamt=" & ZntaxAmt & " Where Invno = '" & Replace(P_Invno, "'", "''") & "' And [Type] = '" & P_Type & "' And Account = '" & Account & "'"
                End If
                ' Each insert or update runs through P_Con on its own, one source row at a time.
                ' The lookup above is what makes an account that appears again accumulate into its
                ' existing row instead of inserting a second one.
                lngReturn = pmsRunSQLQuery(strsql, P_Con, False)
            Next intRecpos
        End If
        ' Returns VbQE, which is still Nothing. Callers get the results from Invtaxdetail.
        Return VbQE
    End Function
#End Region
End Module
