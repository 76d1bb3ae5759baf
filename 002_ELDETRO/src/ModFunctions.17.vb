' Rebuilds the Invtaxdetail tax summary for one stored document. P_Type picks which header and
' detail tables are read. The document's existing Invtaxdetail rows for that type are deleted,
' then each grouped detail row joined to its Taxplan rows is walked in line order. For each row, a
' taxable base and a tax amount are worked out from quantity, rate or MRP, discount, less
' percentage and the taxes already charged on the same line. These are added into one Invtaxdetail
' row per tax account. The caller owns and supplies the open ADODB connection, and On Error Resume
' Next skips any failing step silently.
Imports ADODB
Imports Microsoft.Office.Interop
Imports System.Math
Imports Ionic.Zip
Imports System.Drawing.Printing
Imports System.Web.Script
Imports System.Web.Script.Serialization

Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Newtonsoft.Json
Imports System.ServiceProcess
Imports System.IO.Compression
Partial Module ModFunctions
    ''' <summary>
    ''' P_Type 1 is sale, 2 transfer out, 3 purchase, 4 transfer in, 5 credit, 6 debit, 7 sample, 8
    ''' challan, 9 pack and 10 quotation. Any other value, including the default 0, builds no query,
    ''' so Str1 stays unset, yet the delete at the start still runs for that type.
    ''' </summary>
    Public Function SK_InvTaxDetail(ByRef P_Invno As Object, ByRef P_Con As ADODB.Connection, Optional ByRef P_Type As Integer = 0) As Object
        ' Every runtime error, such as a failed query or a missing field, passes on to the next
        ' statement, so the caller is never told that a step failed.
        On Error Resume Next

        Dim SerialNo As Object
        ' Holds the first nonzero tax charged on the current line (RecPos). Surcharge rows with
        ' CalculateOn 2 or 3 use it as their base.
        Dim FirstTaxAmt As Object
        Dim RecCount As Object
        Dim WorkAmt1 As Object
        Dim WorkAmt2 As Object
        Dim WorkAmt3 As Object
        Dim TaxableAmt As Object
        Dim TaxAmt As Object
        Dim LessAmt As Object
        Dim MrpValue As Object
        Dim RateValue As Object
        Dim Discount As Object
        ' Holds the RecPos of the previous row. A change means a new line has started, and the
        ' three chaining amounts are cleared.
        Dim PrevRecPos As Object
        ' Running sum of every tax charged so far on the current line, surcharge rows included.
        Dim CumTaxAmt As Object
        ' Holds the tax from the latest row on the line that is neither a surcharge (taxsur 2) nor
        ' a CalculateOn 3 row.
        Dim LastTaxAmt As Object
        Dim TaxSur As Object
        Dim AfterBefore As Object
        Dim TaxOnRate As Object
        Dim TaxOnFree As Object
        Dim CalculateOn As Object
        Dim LessPerOnAmt As Object
        Dim Pno1 As Object
        Dim BatchNo As Object
        Dim Rate As Object
        Dim Mrp As Object
        Dim ItemKey As Object
        ' Holds the item key of the previous row. A change resets ItemTaxBase and ItemTaxTotal.
        Dim PrevItemKey As Object
        Dim ItemTaxBase As Object
        Dim ItemTaxTotal As Object
        Dim TaxPer As Object
        Dim PrevTaxPer As Object
        Dim AccName As Object
        Dim AccNo As Object
        Dim Qty As Object
        Dim FreeQty As Object
        Dim TaxPercent As Object
        Dim LessPercent As Object
        Dim Divisor As Object
        Dim BaseAmt As Object
        Dim OldTaxOnAmt As Object
        Dim OldTaxAmt As Object
        Dim NewTaxOnAmt As Object
        Dim NewTaxAmt As Object
        Dim Str1 As Object
        ' Doubles single quotes so the number stays inside the quoted literal of every statement
        ' below. For example, AB'1 becomes AB''1. The unescaped P_Invno, uppercased, is what gets
        ' stored.
        Dim InvnoSql As String = Replace(CStr(P_Invno), "'", "''")

        ' Every branch aliases its columns to the same names (RecPos, Pno1, Batchno, Taxper,
        ' Accno, Accname, TaxOnRate, TaxonFree, Qty, Free, Rate, Mrp, Discount, percent and the
        ' plan flags), so the loop reads each document kind the same way. Grouping sums quantity,
        ' free quantity and discount per line, product, batch, tax name, rate, MRP and plan
        ' settings. Ordering by line, then tax name, then Taxplan.orderby fixes the sequence the
        ' chained taxes depend on.
        If P_Type = 1 Then
            Str1 = "SELECT Saledetail.RecPos As RecPos," & "Saledetail.Pno1 As Pno1,Saledetail.Batchno As Batchno," & "Saledetail.taxper As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & "Sum(Saledetail.Quantity) AS Qty, " & "Sum(Saledetail.freequantity) AS Free, " & "Saledetail.rate As Rate, " & "Saledetail.mrp As Mrp, " & "Sum(Saledetail.discount) AS Discount, " & "Taxplan.[percent] As [percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((Sale " & "INNER JOIN party ON Sale.pcode = party.pcode) " & "INNER JOIN Saledetail ON Sale.Invno = Saledetail.Invno) " & "INNER JOIN Taxplan ON Saledetail.taxper = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Sale.Invno = '" & InvnoSql & "' " & "GROUP BY Saledetail.RecPos,Saledetail.Pno1,Saledetail.Batchno," & "Saledetail.taxper,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, Saledetail.rate, Saledetail.mrp, Taxplan.[percent], " & "Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " & "Order By Saledetail.RecPos,Saledetail.taxper,Taxplan.orderby "
        ElseIf P_Type = 2 Then
            ' Transfer out returns Pno1 as RecPos, so the chained amounts reset when the product
            ' number changes rather than per detail row.
            Str1 = "SELECT Transferoutdetail.Pno1 As RecPos," & "Transferoutdetail.Pno1 As Pno1,Transferoutdetail.Batchno As Batchno," & "Transferoutdetail.taxper As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & "Sum(Transferoutdetail.Quantity) AS Qty, " & "Sum(Transferoutdetail.freequantity) AS Free, " & "Transferoutdetail.rate As Rate, " & "Transferoutdetail.mrp As Mrp, " & "Sum(Transferoutdetail.discount) AS Discount, " & "Taxplan.[percent] As [percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((Transferout " & "INNER JOIN party ON Transferout.pcode = party.pcode) " & "INNER JOIN Transferoutdetail ON Transferout.Invno = Transferoutdetail.Invno) " & "INNER JOIN Taxplan ON Transferoutdetail.taxper = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Transferout.Invno = '" & InvnoSql & "' " & "GROUP BY Transferoutdetail.RecPos,Transferoutdetail.Pno1,Transferoutdetail.Batchno," & "Transferoutdetail.taxper,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, Transferoutdetail.rate, Transferoutdetail.mrp, Taxplan.[percent], " & "Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " & "Order By Transferoutdetail.RecPos,Transferoutdetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 3 Then
            ' Purchases are keyed by Sno and take rate from purchaserate and discount from
            ' discountamount. Grouping also by Excise keeps rows that differ only in Excise
            ' separate, even though Excise is not returned.
            Str1 = "SELECT Purchasedetail.AutoInc As RecPos," & "Purchasedetail.Pno1 As Pno1,Purchasedetail.Batchno As Batchno," & "purchasedetail.taxper As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & "Sum(purchasedetail.qtybilled) AS Qty, " & "Sum(purchasedetail.qtyfree) AS Free, " & "purchasedetail.purchaserate As Rate, " & "purchasedetail.mrp As Mrp, " & "Sum(purchasedetail.discountamount) AS Discount, " & "Taxplan.[percent] As [Percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((purchase " & "INNER JOIN party ON purchase.pcode = party.pcode) " & "INNER JOIN purchasedetail ON purchase.sno = purchasedetail.sno) " & "INNER JOIN Taxplan ON purchasedetail.taxper = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Purchase.Sno = '" & InvnoSql & "' " & "GROUP BY Purchasedetail.AutoInc,Purchasedetail.Pno1,Purchasedetail.Batchno," & "purchasedetail.taxper,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, purchasedetail.purchaserate, purchasedetail.Excise, purchasedetail.mrp, Taxplan.percent, " & "Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " & "Order By purchasedetail.AutoInc,purchasedetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 4 Then
            ' Transfer in has the same shape as purchase: keyed by Sno, with qtybilled, qtyfree,
            ' purchaserate and discountamount.
            Str1 = "SELECT Transferindetail.AutoInc As RecPos," & "Transferindetail.Pno1 As Pno1,Transferindetail.Batchno As Batchno," & "Transferindetail.taxper As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & "Sum(Transferindetail.qtybilled) AS Qty, " & "Sum(Transferindetail.qtyfree) AS Free, " & "Transferindetail.purchaserate As Rate, " & "Transferindetail.mrp As Mrp, " & "Sum(Transferindetail.discountamount) AS Discount, " & "Taxplan.[percent] As [percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((Transferin " & "INNER JOIN party ON Transferin.pcode = party.pcode) " & "INNER JOIN Transferindetail ON Transferin.sno = Transferindetail.sno) " & "INNER JOIN Taxplan ON Transferindetail.taxper = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Transferin.Sno = '" & InvnoSql & "' " & "GROUP BY Transferindetail.AutoInc,Transferindetail.Pno1,Transferindetail.Batchno," & "Transferindetail.taxper,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, Transferindetail.purchaserate, Transferindetail.Excise, Transferindetail.mrp, Taxplan.[percent], " & "Taxplan.CalculateOn, Taxplan.afterbefore,TaxPlan.reimbursable, Taxplan.LessPerOnAmt,Taxplan.taxsur, party.bstno " & "Order By Transferindetail.AutoInc,Transferindetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 5 Then
            ' Credit notes use taxtype as the tax name and rate1 as the rate, and are keyed by
            ' Creditno.
            Str1 = "SELECT Creditdetail.AutoInc As RecPos," & "Creditdetail.Pno1 As Pno1,Creditdetail.Batchno As Batchno," & "Creditdetail.taxtype As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & "Sum(Creditdetail.Quantity) AS Qty, " & "Sum(Creditdetail.quantityfree) AS Free, " & "Creditdetail.rate1 As Rate, " & "Creditdetail.mrp As Mrp, " & "Sum(Creditdetail.discount) AS Discount, " & "Taxplan.[percent] As [percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((Credit " & "INNER JOIN party ON Credit.pcode = party.pcode) " & "INNER JOIN Creditdetail ON Credit.Creditno = Creditdetail.Creditno) " & "INNER JOIN Taxplan ON Creditdetail.taxtype = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Credit.Creditno = '" & InvnoSql & "' " & "GROUP BY Creditdetail.AutoInc,Creditdetail.Pno1,Creditdetail.Batchno," & "Creditdetail.taxtype,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, Creditdetail.rate1, Creditdetail.mrp, Taxplan.[percent], " & "Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " & "Order By Creditdetail.AutoInc,Creditdetail.taxtype,Taxplan.orderby"
        ElseIf P_Type = 6 Then
            ' Debit notes are also joined and filtered through a Creditno column, with the same
            ' taxtype and rate1 columns as credit notes.
            Str1 = "SELECT Debitdetail.AutoInc As RecPos," & "Debitdetail.Pno1 As Pno1,Debitdetail.Batchno As Batchno," & "Debitdetail.taxtype As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & "Sum(Debitdetail.Quantity) AS Qty, " & "Sum(Debitdetail.quantityfree) AS Free, " & "Debitdetail.rate1 As Rate, " & "Debitdetail.mrp As Mrp, " & "Sum(Debitdetail.discount) AS Discount, " & "Taxplan.[percent] As [percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((Debit " & "INNER JOIN party ON Debit.pcode = party.pcode) " & "INNER JOIN Debitdetail ON Debit.Creditno = Debitdetail.Creditno) " & "INNER JOIN Taxplan ON Debitdetail.taxtype = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Debit.Creditno = '" & InvnoSql & "' " & "GROUP BY Debitdetail.AutoInc,Debitdetail.Pno1,Debitdetail.Batchno," & "Debitdetail.taxtype,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, Debitdetail.rate1, Debitdetail.mrp, Taxplan.[percent], " & "Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " & "Order By Debitdetail.AutoInc,Debitdetail.taxtype,Taxplan.orderby"
        ElseIf P_Type = 7 Then
            Str1 = "SELECT Sampledetail.RecPos As RecPos," & "Sampledetail.Pno1 As Pno1,Sampledetail.Batchno As Batchno," & "Sampledetail.taxper As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & "Sum(Sampledetail.Quantity) AS Qty, " & "Sum(Sampledetail.freequantity) AS Free, " & "Sampledetail.rate As Rate, " & "Sampledetail.mrp As Mrp, " & "Sum(Sampledetail.discount) AS Discount, " & "Taxplan.[percent] As [percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((Sample " & "INNER JOIN party ON Sample.pcode = party.pcode) " & "INNER JOIN Sampledetail ON Sample.Invno = Sampledetail.Invno) " & "INNER JOIN Taxplan ON Sampledetail.taxper = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Sample.Invno = '" & InvnoSql & "' " & "GROUP BY Sampledetail.RecPos,Sampledetail.Pno1,Sampledetail.Batchno," & "Sampledetail.taxper,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, Sampledetail.rate, Sampledetail.mrp, Taxplan.[percent], " & "Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " & "Order By Sampledetail.RecPos,Sampledetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 8 Then
            ' Challans are read like purchases, with Excise again in the grouping only.
            Str1 = "SELECT Challandetail.AutoInc As RecPos," & "Challandetail.Pno1 As Pno1,Challandetail.Batchno As Batchno," & "Challandetail.taxper As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & "Sum(Challandetail.qtybilled) AS Qty, " & "Sum(Challandetail.qtyfree) AS Free, " & "Challandetail.Purchaserate As Rate, " & "Challandetail.mrp As Mrp, " & "Sum(Challandetail.discountamount) AS Discount, " & "Taxplan.[percent] As [Percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((Challan " & "INNER JOIN party ON Challan.pcode = party.pcode) " & "INNER JOIN Challandetail ON Challan.sno = Challandetail.sno) " & "INNER JOIN Taxplan ON Challandetail.taxper = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Challan.Sno = '" & InvnoSql & "' " & "GROUP BY Challandetail.AutoInc,Challandetail.Pno1,Challandetail.Batchno," & "Challandetail.taxper,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, Challandetail.purchaserate, Challandetail.Excise, Challandetail.mrp, Taxplan.percent, " & "Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " & "Order By Challandetail.AutoInc,Challandetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 9 Then
            Str1 = "SELECT Packdetail.RecPos As RecPos,Packdetail.Pno1 As Pno1," & "Packdetail.Batchno As Batchno," & "Packdetail.taxper As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, " & "Sum(Packdetail.Quantity) AS Qty, " & "Sum(Packdetail.freequantity) AS Free, " & "Packdetail.rate As Rate, " & "Packdetail.mrp As Mrp, " & "Sum(Packdetail.discount) AS Discount, " & "Taxplan.[percent] As [percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((Pack " & "INNER JOIN party ON Pack.pcode = party.pcode) " & "INNER JOIN Packdetail ON Pack.Invno = Packdetail.Invno) " & "INNER JOIN Taxplan ON Packdetail.taxper = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Pack.Invno = '" & InvnoSql & "' " & "GROUP BY Packdetail.RecPos,Packdetail.Pno1,Packdetail.Batchno," & "Packdetail.taxper,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, Packdetail.rate, Packdetail.mrp, Taxplan.[percent], " & "Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " & "Order By Packdetail.RecPos,Packdetail.taxper,Taxplan.orderby"
        ElseIf P_Type = 10 Then
            Str1 = "SELECT Quotationdetail.AutoInc As RecPos," & "Quotationdetail.Pno1 As Pno1,Quotationdetail.Batchno As Batchno," & "Quotationdetail.taxper As Taxper,Taxplan.Account As Accno, " & "party_1.pname As Accname, Taxplan.orderby As Slno, " & "Taxplan.TaxOnRate As TaxOnRate, " & "Taxplan.TaxOnFree As TaxonFree, " & "Sum(Quotationdetail.Quantity) AS Qty, " & "Sum(Quotationdetail.freequantity) AS Free, " & "Quotationdetail.rate As Rate, " & "Quotationdetail.mrp As Mrp, " & "Sum(Quotationdetail.discount) AS Discount, " & "Taxplan.[percent] As [percent], " & "Taxplan.afterbefore As afterbefore, " & "Taxplan.LessPerOnAmt As LessPerOnAmt, " & "Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable," & "Taxplan.taxsur As taxsur, party.bstno  " & "FROM (((Quotation " & "INNER JOIN party ON Quotation.pcode = party.pcode) " & "INNER JOIN Quotationdetail ON Quotation.Invno = Quotationdetail.Invno) " & "INNER JOIN Taxplan ON Quotationdetail.taxper = Taxplan.taxname) " & "INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " & "Where Quotation.Invno = '" & InvnoSql & "' " & "GROUP BY Quotationdetail.AutoInc,Quotationdetail.Pno1,Quotationdetail.Batchno," & "Quotationdetail.taxper,Taxplan.Account, " & "party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, " & "Taxplan.TaxOnFree, Quotationdetail.rate, Quotationdetail.mrp, Taxplan.[percent], " & "Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno " & "Order By Quotationdetail.AutoInc,Quotationdetail.taxper,Taxplan.orderby"
        End If
        ' Runs the selected query. A static cursor is used so RecordCount is available before
        ' looping.
        Dim RsTemp As New ADODB.Recordset
        ' First used for the delete, then reopened on every row to find or add the row for that
        ' row's tax account.
        Dim RsInvTaxDetail As New ADODB.Recordset
        '----SINCE WHEN WE ARE WRITING BY UPDATEBATCH METHOD,........... DELETE * FROM STORE IN EXECUTE METHOD.....IF WRITTEN IN UPDATE BATCH METHOD SALE IS UPDATING BUT TAXES DELETE......TO TRY CHANGE THE INVTAXDETAIL TABLE TYPE AS SQL SERVER IN ACCESS 
        RsInvTaxDetail.Open("Delete * From Invtaxdetail Where Invno = '" & InvnoSql & "' And Val(Type) = '" & P_Type & "'", P_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockUnspecified)
        RsTemp.Open(Str1, P_Con, ADODB.CursorTypeEnum.adOpenStatic)
        '-----WE HAVE TO UPDATE THE SAME BCOZ F THESE BILLS WE NEED TO FETCH VALUES RPTACCOUNTSDBCR IN DETAIL  HENCE WE REQUIRE THIS----
        SerialNo = 0
        FirstTaxAmt = 0
        ' Only decides whether the loop runs. The variable is reused inside the loop for the
        ' per-account lookup, and the loop itself stops on EOF.
        RecCount = RsTemp.RecordCount
        WorkAmt1 = 0
        TaxableAmt = 0
        WorkAmt2 = 0
        WorkAmt3 = 0
        TaxAmt = 0
        LessAmt = 0
        MrpValue = 0
        RateValue = 0
        Discount = 0
        ' Starts at 0, so a first row with a nonzero RecPos is treated as a new line and clears
        ' the chaining amounts.
        PrevRecPos = 0
        If RecCount > 0 Then
            Do Until RsTemp.EOF
                ' A new line starts its tax chain afresh. Taxes from the previous line never feed
                ' surcharges or cumulative bases on this one.
                If PrevRecPos <> RsTemp.Fields("RecPos").Value Then
                    FirstTaxAmt = 0
                    CumTaxAmt = 0
                    LastTaxAmt = 0
                End If

                ' Plan settings are kept in variables because TaxSur and CalculateOn are checked
                ' again at the end of the row to decide whether LastTaxAmt moves.
                TaxSur = RsTemp.Fields("taxsur").Value
                AfterBefore = RsTemp.Fields("afterbefore").Value
                TaxOnRate = RsTemp.Fields("taxonrate").Value
                TaxOnFree = RsTemp.Fields("taxonfree").Value
                CalculateOn = RsTemp.Fields("calculateon").Value
                LessPerOnAmt = RsTemp.Fields("LessPerOnAmt").Value

                ' Per-row working amounts start from zero. Only FirstTaxAmt, CumTaxAmt and
                ' LastTaxAmt carry over between rows of the same line.
                WorkAmt1 = 0
                TaxableAmt = 0
                WorkAmt2 = 0
                WorkAmt3 = 0
                TaxAmt = 0
                LessAmt = 0
                MrpValue = 0
                RateValue = 0
                Discount = 0
                ' Recorded after the comparison above, so the next row is compared against this
                ' one.
                PrevRecPos = RsTemp.Fields("RecPos").Value
                'create a string with pno1,batchno,rate,mrp and update by if invno typeno pno1,   batchno,rate,mrp and taxper is changed in the list
                If RsTemp.Fields("Pno1").Value <> "" Then
                    Pno1 = RsTemp.Fields("Pno1").Value
                Else
                    Pno1 = 0
                End If
                If RsTemp.Fields("Batchno").Value <> "" Then
                    BatchNo = RsTemp.Fields("Batchno").Value
                Else
                    BatchNo = ""
                End If
                If RsTemp.Fields("Rate").Value <> "" Then
                    ' The key format keeps two to four decimals, so 12.5 becomes 12.50 and
                    ' 12.12345 becomes 12.1235.
                    Rate = Format(RsTemp.Fields("Rate").Value, "########0.00##")
                Else
                    Rate = 0
                End If
                If RsTemp.Fields("Mrp").Value <> "" Then
                    Mrp = Format(RsTemp.Fields("Mrp").Value, "########0.00##")
                Else
                    Mrp = 0
                End If
                ' Product, batch, rate and MRP are joined with no separator. For example, 101, B7,
                ' 12.50 and 15.00 give 101B712.5015.00.
                ItemKey = Pno1 & BatchNo & Rate & Mrp

                ' A different item, or a different tax name just below, resets ItemTaxBase and
                ' ItemTaxTotal.
                If ItemKey <> PrevItemKey Then
                    ItemTaxBase = 0
                    ItemTaxTotal = 0
                End If
                PrevItemKey = Pno1 & BatchNo & Rate & Mrp
                TaxPer = RsTemp.Fields("Taxper").Value
                If TaxPer <> PrevTaxPer Then
                    ItemTaxBase = 0
                    ItemTaxTotal = 0
                End If

                PrevTaxPer = RsTemp.Fields("Taxper").Value

                If RsTemp.Fields("Accname").Value <> "" Then
                    AccName = RsTemp.Fields("Accname").Value
                Else
                    AccName = ""
                End If
                If RsTemp.Fields("Accno").Value <> "" Then
                    AccNo = RsTemp.Fields("Accno").Value
                Else
                    AccNo = ""
                End If
                If RsTemp.Fields("Qty").Value <> "" Then
                    ' Amounts are held as formatted strings with up to six decimals. Val reads
                    ' them back as numbers for the arithmetic.
                    Qty = Format(RsTemp.Fields("Qty").Value, "########0.00####")
                Else
                    Qty = 0
                End If
                If RsTemp.Fields("Free").Value <> "" Then
                    FreeQty = Format(RsTemp.Fields("Free").Value, "########0.00####")
                Else
                    FreeQty = 0
                End If
                If RsTemp.Fields("Discount").Value <> "" Then
                    Discount = Format(RsTemp.Fields("Discount").Value, "########0.00####")
                Else
                    Discount = 0
                End If
                If RsTemp.Fields("Rate").Value <> "" Then
                    ' Rate and MRP are reread with up to six decimals for the arithmetic,
                    ' replacing the shorter format used for the key.
                    Rate = Format(RsTemp.Fields("Rate").Value, "########0.00####")
                Else
                    Rate = 0
                End If
                If RsTemp.Fields("Mrp").Value <> "" Then
                    Mrp = Format(RsTemp.Fields("Mrp").Value, "########0.00####")
                Else
                    Mrp = 0
                End If
                If RsTemp.Fields("Percent").Value <> "" Then
                    TaxPercent = RsTemp.Fields("Percent").Value
                Else
                    TaxPercent = 0
                End If
                If RsTemp.Fields("LessPerOnAmt").Value <> "" Then
                    LessPercent = Format(RsTemp.Fields("LessPerOnAmt").Value, "########0.00####")
                Else
                    LessPercent = 0
                End If
                ' When the plan taxes free goods, the free quantity joins the billed quantity. For
                ' example, 10 billed plus 2 free are taxed as 12.
                If RsTemp.Fields("TaxonFree").Value = True Then
                    Qty = Val(Qty) + Val(FreeQty)
                End If
                ItemTaxTotal = 0
                ' TaxOnRate picks the base: 1 uses rate, 2 uses MRP, and 3 treats MRP as already
                ' including this tax. In mode 1, 10 × 12.50 gives 125.
                If RsTemp.Fields("TaxOnRate").Value = "1" Then
                    TaxableAmt = Val(Qty) * Val(Rate)
                    'BCOZ IN CORPORATE HOSPITAL IF THERE IS DISCOUNT IN FRONT OF SALES PERSON BILL OTHER THAN CASH SALE W ARE FACING MARGIN OVERING WHILE PRINTING SALES INVOICE IN LOCAL FORMAT
                    MrpValue = Val(Qty) * Val(Mrp)
                    RateValue = Val(Qty) * Val(Rate)
                    ' Only in mode 1, and only when afterbefore is 1, is the summed discount
                    ' deducted. For example, 125 − 5 gives 120.
                    If RsTemp.Fields("afterbefore").Value = 1 Then
                        TaxableAmt = Val(TaxableAmt) - Val(Discount)
                    End If
                ElseIf RsTemp.Fields("TaxOnRate").Value = "2" Then
                    ' Mode 2 taxes MRP value with no discount deducted. For example, 10 × 15 gives
                    ' 150.
                    TaxableAmt = Val(Qty) * Val(Mrp)
                    MrpValue = Val(Qty) * Val(Mrp)
                    RateValue = Val(Qty) * Val(Rate)
                ElseIf RsTemp.Fields("TaxOnRate").Value = "3" Then
                    ' Mode 3 pulls the tax back out of MRP. For example, 2 × 112 at 12% gives 224
                    ' / 112 × 100 = 200. The base stays 0 when the divisor is not positive.
                    Divisor = 100 + Val(TaxPercent)
                    BaseAmt = 0
                    LessAmt = 0
                    TaxableAmt = Val(Qty) * Val(Mrp)
                    If Val(LessPercent) > 0 Then
                        LessAmt = Val(TaxableAmt) * Val(LessPercent) / 100
                    End If
                    If Val(TaxableAmt) > 0 Then
                        If Val(Divisor) > 0 Then
                            BaseAmt = Val(TaxableAmt) / Val(Divisor) * 100
                        End If
                    End If
                    TaxableAmt = Val(BaseAmt)
                    MrpValue = Val(BaseAmt)
                    RateValue = Val(Qty) * Val(Rate)
                    ' Replaced further down by the percentage of this base, so 200 at 12% ends as
                    ' 24.00.
                    TaxAmt = Format(Val(BaseAmt), "########0.00####")
                End If
                ' The less percentage applies to whatever base the mode produced. For example, 10%
                ' of 120 is 12.00. In mode 3 it is taken from the extracted base.
                If Val(LessPercent) > 0 Then
                    LessAmt = Val(TaxableAmt) * Val(LessPercent) / 100
                    LessAmt = Format(Val(LessAmt), "########0.00####")
                End If
                ' The less amount is subtracted only outside mode 3, so 120 − 12 gives 108. In
                ' mode 3 the extracted base is kept whole.
                If RsTemp.Fields("TaxOnRate").Value <> "3" Then
                    TaxableAmt = Val(TaxableAmt) - Val(LessAmt) + Val(ItemTaxTotal)
                End If
                ' Rows with taxsur 2 are taxed on earlier taxes of the same line, not on goods
                ' value. CalculateOn 2 uses the first tax, 3 uses first plus last, and any other
                ' value uses all taxes so far. For example, a first tax of 5.40 with a 10%
                ' surcharge on CalculateOn 2 gives 0.54.
                If RsTemp.Fields("taxsur").Value = 2 Then
                    If RsTemp.Fields("CalculateOn").Value = "2" Then
                        TaxableAmt = Val(FirstTaxAmt)
                    ElseIf RsTemp.Fields("CalculateOn").Value = "3" Then
                        TaxableAmt = Val(FirstTaxAmt) + Val(LastTaxAmt)
                    Else
                        TaxableAmt = Val(CumTaxAmt)
                    End If
                Else
                    ' Other rows use the goods base as is for 2, add the last plain tax for 3, and
                    ' add all taxes so far for any other value. For example, 108 plus an earlier
                    ' 5.40 gives 113.40.
                    If RsTemp.Fields("CalculateOn").Value = "2" Then
                        TaxableAmt = Val(TaxableAmt)
                    ElseIf RsTemp.Fields("CalculateOn").Value = "3" Then
                        TaxableAmt = Val(TaxableAmt) + Val(LastTaxAmt)
                    Else
                        TaxableAmt = Val(TaxableAmt) + Val(CumTaxAmt)
                    End If
                End If
                ' Tax is rounded to two decimals before it is chained or summed, so totals are
                ' built from rounded figures. For example, 113.40 × 5 / 100 gives 5.67.
                TaxAmt = Val(TaxableAmt) * Val(TaxPercent) / 100
                TaxAmt = Format(Val(TaxAmt), "########0.00")
                ItemTaxTotal = Val(ItemTaxTotal) + Val(TaxAmt)

                ' Only the first row whose tax is nonzero fills FirstTaxAmt. A zero tax leaves it
                ' open for the next row on the line.
                If FirstTaxAmt = 0 Then
                    FirstTaxAmt = Val(TaxAmt)
                End If
                CumTaxAmt = Val(CumTaxAmt) + Val(TaxAmt)
                ' Surcharge rows and CalculateOn 3 rows leave LastTaxAmt alone, so it always holds
                ' the latest plain tax on the line.
                If CalculateOn <> 3 And TaxSur <> 2 Then
                    LastTaxAmt = Val(TaxAmt)
                End If
                ' Each invoice, type and numeric account share one Invtaxdetail row. The
                ' pessimistic lock lets the row be edited in place.
                RsInvTaxDetail.Open("Select * From Invtaxdetail Where Invno = '" & InvnoSql & "' And Val(Type) = '" & P_Type & "' And Val(Account) = '" & Val(AccNo) & "'", P_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
                RecCount = RsInvTaxDetail.RecordCount
                If RecCount > 0 Then
                    ' Existing totals are read so that every row feeding one account adds up. For
                    ' example, bases 108 and 200 with taxes 5.40 and 24.00 give 308 and 29.40.
                    OldTaxOnAmt = RsInvTaxDetail.Fields("TaxOnAmt").Value
                Else
                    OldTaxOnAmt = 0
                End If
                If RecCount > 0 Then
                    OldTaxAmt = RsInvTaxDetail.Fields("TaxAmt").Value
                Else
                    OldTaxAmt = 0
                End If
                NewTaxOnAmt = Val(OldTaxOnAmt) + Val(TaxableAmt)
                NewTaxAmt = Val(OldTaxAmt) + Val(TaxAmt)
                If RecCount = 0 Then
                    ' A new row stores the uppercased document number, the type and the numeric
                    ' account. The account name is written only when it is not blank.
                    Call RsInvTaxDetail.AddNew()
                    RsInvTaxDetail.Fields("Invno").Value = UCase(P_Invno)
                    RsInvTaxDetail.Fields("Type").Value = P_Type
                    RsInvTaxDetail.Fields("Account").Value = Val(AccNo)
                    If LTrim(RTrim(AccName)) <> "" Then RsInvTaxDetail.Fields("Accountname").Value = AccName
                End If
                RsInvTaxDetail.Fields("TaxOnAmt").Value = Val(NewTaxOnAmt)
                RsInvTaxDetail.Fields("TaxAmt").Value = Val(NewTaxAmt)
                ' A newly added row is saved with Update. An existing row is saved with
                ' UpdateBatch limited to the current record.
                If RecCount = 0 Then
                    RsInvTaxDetail.Update()
                Else
                    RsInvTaxDetail.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                If RecCount = 0 Then
                    RsInvTaxDetail.Update()
                Else
                    RsInvTaxDetail.UpdateBatch(ADODB.AffectEnum.adAffectCurrent)
                End If
                ' Closed on every row so it can be reopened with the next row's account filter.
                RsInvTaxDetail.Close()
                RsTemp.MoveNext()
            Loop
        End If
        ' The source recordset is closed only after all grouped rows have been posted.
        RsTemp.Close()
    End Function


End Module
