' Splits each document of one transaction type into per-tax-account totals and stores them in the
' invoicewisetaxdetail table of a separate VAT database. asBreakInvoiceInTaxDetails reads detail
' lines joined to their tax plan rows from the main database (pms.Db) and works out a taxable base
' and a tax for each plan row. It accumulates those amounts in the scratch table InvTaxDetail of
' the VAT database. Rows are taken in the query's order, and whenever the invoice number changes
' between consecutive rows, and once more after the last row, the scratch rows are summed,
' inserted into invoicewisetaxdetail and the scratch table is emptied. Running totals carried from
' row to row chain the taxes of one detail line, so later tax rows of a line can be charged on
' earlier ones.
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.VisualBasic.Compatibility

Partial Module as_mdlInvoiceWiseTaxCalculation

    ''' <summary>
    ''' Returns True only when the source query yielded rows and at least one non-empty invoice
    ''' number was recorded, so the party update ran; it returns False when there are no rows, when
    ''' P_Type is outside 1 to 10, or when the progress window's return value stops the run. P_Type
    ''' picks the source tables: 1 sale, 2 transfer out, 3 purchase, 4 transfer in, 5 debit, 6
    ''' credit, 7 sample, 8 purchase challan, 9 sale challan, 10 quotation. invno may hold several
    ''' numbers separated by commas. asInvDateFld names the header date column and is used only for
    ''' types 3 and 4.
    ''' </summary>
    Public Function asBreakInvoiceInTaxDetails(Optional ByRef P_Type As Integer = 0, Optional ByRef invno As String = "", Optional ByRef FromDate As Date = Nothing, Optional ByRef ToDate As Date = Nothing, Optional ByRef asShowProgress As Boolean = True,
                                    Optional ByRef onlyAccept As Integer = 0, Optional ByRef asInvDateFld As String = "SDATE") As Boolean
        ' Any runtime error skips only the failing statement and execution carries on, so a failed
        ' open, query or insert does not stop the run; later statements then work with whatever
        ' the variables last held.
        On Error Resume Next
        Dim vp_SQL, CurFld, qryvariable, myaccountname, myinvdate, pbRefno, billInvno, vibatchnumbervalue As String
        Dim vp_OnAmount, vp_GotAmount, vp_TaxAmount, vp_SurTaxAmount, vp_AccountOrder As Double
        Dim TaxOnBaseAmount, TaxPost, LessPerOnAmt, vp_percentage, Freevalue, Quantityvalue As Double
        Dim MyTaxAccountNumber, pcode, VprecposValue As Integer
        Dim vp_accomtaxpercent, vitaxpervalue, Addamount, DtLessTax, MrpValue, RateValue As Double
        Dim vp_LessPerOnAmt, vp_calculateon, TaxOnFree, TaxOnRate, DeductionPercentage, vp_TaxSur As Double
        Dim TotaltaxpercolumnnumberValue, DtAddTax As Double
        Dim taxhead, msg, Pname, xx_SQL, Keyfieldss, TQry, pbText As String
        Dim returnObj, pbCount, pbUpdateNo, casenumber As Integer
        Dim ProgressBar1 As Object
        Dim My_discountbillnum As String
        ' pv_FileName builds up a timestamped text trace of each stage (file check, open, deletes,
        ' query, calculation, party update); each stage appends a start and an end line.
        Dim pv_FileName As String = "File Check Start: " & Format(Now, "hh:mm:ss")
        Dim SVATDBName As String = asVatDbName()
        Dim Dbs As Database
        Dim DBPath, vp_SQL1 As String
        Dim DBF, AccRs As Recordset
        Dim RQry As String
        Dim asAccRS As Recordset
        Dim add As Boolean = False
        ' The VAT database is checked before it is opened; add is passed by reference and starts
        ' as False.
        asCheckVatDatabase(add)
        pv_FileName = pv_FileName & vbCr & "File Check End: " & Format(Now, "hh:mm:ss tt")
        pv_FileName = pv_FileName & vbCr & "File Open Start: " & Format(Now, "hh:mm:ss tt")
        ' The VAT database is an .mdb file named by asVatDbName in the WArea folder. The scratch
        ' table InvTaxDetail and the result table invoicewisetaxdetail are used through this
        ' handle, while the source documents are read from pms.Db.
        DBPath = WArea & "\" & SVATDBName & ".mdb"
        ' Dbs stays open for the whole calculation and is closed just before the normal return.
        Dbs = ProgressBar1(0).OpenDatabase(DBPath)
        pv_FileName = pv_FileName & vbCr & "File Open End: " & Format(Now, "hh:mm:ss tt")
        pv_FileName = pv_FileName & vbCr & "Vat Calculation Start: " & Format(Now, "hh:mm:ss tt")
        vp_SQL = "" : CurFld = ""
        ' FromDate and ToDate are passed ByRef, so when either formats to the marker 01/01/1001,
        ' the year bound read from pms.Mytable1000 also replaces the caller's variable. Comparing
        ' the dd/MM/yyyy text ignores any time-of-day part.
        If Format(FromDate, "dd/MM/yyyy") = "01/01/1001" Then
            FromDate = pms.Mytable1000.Fields.Item("yearfrom").Value
        End If
        If Format(ToDate, "dd/MM/yyyy") = "01/01/1001" Then
            ToDate = pms.Mytable1000.Fields.Item("yearto").Value
        End If

        ''''''''''''''''''''''''''''''''Make the query'''''''''''''''''''''''''''''''''''''''''''''
        vp_SQL1 = ""
        ' Each branch builds one grouped select for a transaction type and gives it the same
        ' aliases (invno, pcode, pname, invdate, RecPos, Pno1, Batchno, Taxper, Accno, Accname,
        ' Qty, Free, Rate, Mrp, Discount, percent, sDate and the Taxplan flags), so the loop reads
        ' every type alike. Detail lines are inner-joined to Taxplan on the line's tax name, so
        ' one detail line gives one row per tax plan entry. A line with no matching plan, or a
        ' plan whose account has no party row, gives no row at all.
        If P_Type = 1 Then
            If invno <> "" Then
                ' The comma list becomes a quoted IN list after single quotes are doubled: A1,B'2
                ' gives in ('A1','B''2'). Any space after a comma stays inside the following
                ' value.
                vp_SQL1 = " and sale.invno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            ' Quantity, free quantity and discount are summed per line position, batch, rate and
            ' tax plan row. Mrp falls back to mrp when orgmrp is 0. Dates are embedded as
            ' #MM/dd/yyyy# literals, as Jet SQL expects. Rows come out ordered by line position,
            ' then tax name, then Taxplan.orderby, and that order fixes the sequence in which the
            ' chained taxes of one line are applied in the loop.
            vp_SQL = "SELECT sale.invno,sale.pcode,party.pname,sale.invdate,Saledetail.RecPos As RecPos," &
                      "Saledetail.Pno1 As Pno1,Saledetail.Batchno As Batchno,Saledetail.taxper As Taxper," &
                      "Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, " &
                      "Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(Saledetail.Quantity) AS Qty," &
                      " Sum(Saledetail.freequantity) AS Free, Saledetail.rate As Rate, iif(saledetail.orgmrp=0,Saledetail.mrp,Saledetail.orgmrp) As Mrp, Sum(Saledetail.discount) AS Discount, Taxplan.[percent] As [percent]," &
                      " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                      "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party_1.accountorder,party.cstno, party.bstno,sale.invdate as sDate " &
                      " FROM (((Sale INNER JOIN party ON Sale.pcode = party.pcode) INNER JOIN Saledetail ON Sale.Invno = Saledetail.Invno) " &
                      "INNER JOIN Taxplan ON Saledetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                      " where sale.invdate between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY sale.invno,sale.pcode,sale.invdate,Saledetail.RecPos,Saledetail.Pno1,Saledetail.Batchno," &
                      "Saledetail.taxper,Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " &
                      "Saledetail.rate, Saledetail.mrp, Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur," &
                      " party.bstno,party_1.accountorder,party.pname,saledetail.orgmrp,party.cstno, party.bstno " &
                      " Order By Saledetail.RecPos,Saledetail.taxper,Taxplan.orderby "
            ' TQry labels the type in progress messages and is written upper-cased as transname in
            ' each inserted result row.
            TQry = "SALE"
        ElseIf P_Type = 2 Then
            If invno <> "" Then
                vp_SQL1 = " and transferout.invno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            ' Transfers out, like transfers in, debits and credits, take only headers whose
            ' postinginaccount is -1 (Jet's True). Here RecPos is taken from Pno1 instead of a
            ' detail record number, so the per-line resets in the loop key on the product number.
            vp_SQL = "SELECT transferout.invno ,transferout.pcode,party.pname,transferout.invdate,Transferoutdetail.Pno1 As RecPos,Transferoutdetail.Pno1 As Pno1," &
                      "Transferoutdetail.Batchno As Batchno,Transferoutdetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, " &
                       "Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, " &
                       "Taxplan.TaxOnFree As TaxonFree, Sum(Transferoutdetail.Quantity) AS Qty," &
                        " Sum(Transferoutdetail.freequantity) AS Free, Transferoutdetail.rate As Rate," &
                        " iif(transferoutdetail.orgmrp=0,transferoutdetail.mrp,transferoutdetail.orgmrp) As Mrp," &
                        " Sum(Transferoutdetail.discount) AS Discount, Taxplan.[percent] As [percent]," &
                       " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                      "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party_1.accountorder,party.cstno, party.bstno,transferout.invdate as sDate " &
                       " FROM (((Transferout INNER JOIN party ON Transferout.pcode = party.pcode) INNER JOIN Transferoutdetail ON Transferout.Invno = Transferoutdetail.Invno) " &
                       "INNER JOIN Taxplan ON Transferoutdetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                       " where transferout.postinginaccount=-1 and  transferout.invdate between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY " &
                       " transferout.invno,party.pname,transferout.pcode,transferout.invdate,Transferoutdetail.RecPos,Transferoutdetail.Pno1,Transferoutdetail.Batchno," &
                       "Transferoutdetail.taxper,Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " &
                        "Transferoutdetail.rate, Transferoutdetail.mrp, Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur," &
                      " party.bstno,party_1.accountorder,transferoutdetail.orgmrp,party.cstno, party.bstno " &
                        " Order By Transferoutdetail.RecPos,Transferoutdetail.taxper,Taxplan.orderby"
            TQry = "TRANSFEROUT"
        ElseIf P_Type = 3 Then
            If invno <> "" Then
                ' For purchases and transfers in, the header number sno is aliased as invno,
                ' AutoInc serves as RecPos, and qtybilled, qtyfree, purchaserate and
                ' discountamount supply quantity, free quantity, rate and discount.
                vp_SQL1 = " and purchase.sno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            ' The date filter column comes from asInvDateFld and is pasted into the SQL without
            ' quoting. The header's sdate is returned as invdate and its invdate as sDate, so the
            ' two dates swap roles compared with sales.
            vp_SQL = "SELECT purchase.sno  as invno,purchase.pcode,party.pname,purchase.sdate as invdate,Purchasedetail.AutoInc As RecPos,Purchasedetail.Pno1 As Pno1,Purchasedetail.Batchno As Batchno,purchasedetail.taxper As Taxper," &
                       "Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate," &
                       " Taxplan.TaxOnFree As TaxonFree, Sum(purchasedetail.qtybilled) AS Qty, Sum(purchasedetail.qtyfree) AS Free, purchasedetail.purchaserate As Rate, iif(purchasedetail.orgmrp=0,purchasedetail.mrp,purchasedetail.orgmrp)  As Mrp, " &
                       "Sum(purchasedetail.discountamount) AS Discount, Taxplan.[percent] As [Percent]," &
                       " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                      "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party_1.accountorder,party.cstno, party.bstno,purchase.invdate as sDate " &
                      " FROM (((purchase INNER JOIN party ON purchase.pcode = party.pcode) INNER JOIN purchasedetail ON purchase.sno = purchasedetail.sno) " &
                      "INNER JOIN Taxplan ON purchasedetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                       " where purchase." & asInvDateFld & " between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY " &
                       " Purchase.Sno,party.pname, purchase.pcode,purchase.sdate,Purchasedetail.AutoInc,Purchasedetail.Pno1,Purchasedetail.Batchno,purchasedetail.taxper," &
                       "Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " & "purchasedetail.purchaserate, purchasedetail.Excise, purchasedetail.mrp, Taxplan.percent," &
                       " Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno,party_1.accountorder,purchasedetail.orgmrp ," &
                        "party.cstno, party.bstno,purchase.invdate " &
                       " Order By purchasedetail.AutoInc,purchasedetail.taxper,Taxplan.orderby"
            TQry = "PURCHASE"

        ElseIf P_Type = 4 Then
            If invno <> "" Then
                vp_SQL1 = " and transferin.sno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            vp_SQL = "SELECT transferin.Sno  as invno, transferin.pcode,party.pname,transferin.sdate as invdate,Transferindetail.AutoInc As RecPos,Transferindetail.Pno1 As Pno1,Transferindetail.Batchno As Batchno,Transferindetail.taxper As Taxper," &
                       "Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate," &
                        " Taxplan.TaxOnFree As TaxonFree, Sum(Transferindetail.qtybilled) AS Qty, Sum(Transferindetail.qtyfree) AS Free, Transferindetail.purchaserate As Rate, iif(transferindetail.orgmrp=0,transferindetail.mrp,transferindetail.orgmrp)  As Mrp, " &
                       "Sum(Transferindetail.discountamount) AS Discount, Taxplan.[percent] As [percent]," &
                       " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                      "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party_1.accountorder,party.cstno, party.bstno,transferin.invdate as sDate " &
                      " FROM (((Transferin INNER JOIN party ON Transferin.pcode = party.pcode) INNER JOIN Transferindetail ON Transferin.sno = Transferindetail.sno) " &
                      "INNER JOIN Taxplan ON Transferindetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                       " where transferin.postinginaccount=-1 and   transferin." & asInvDateFld & " between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY " &
                       " Transferin.Sno ,party.pname,transferin.sdate,transferin.pcode,Transferindetail.AutoInc,Transferindetail.Pno1,Transferindetail.Batchno,Transferindetail.taxper," &
                       "Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " &
                         "Transferindetail.purchaserate, Transferindetail.Excise, Transferindetail.mrp, Taxplan.[percent]," &
                       " Taxplan.CalculateOn, Taxplan.afterbefore,TaxPlan.reimbursable, Taxplan.LessPerOnAmt,Taxplan.taxsur, party.bstno,party_1.accountorder,transferindetail.orgmrp ,party.cstno, party.bstno,transferin.invdate " &
                       " Order By Transferindetail.AutoInc,Transferindetail.taxper,Taxplan.orderby"
            TQry = "TRANSFERIN"
        ElseIf P_Type = 5 Then
            If invno <> "" Then
                vp_SQL1 = " and debit.creditno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            ' Debit and credit notes use creditno as invno, creditdate for both dates, taxtype as
            ' the tax name joined to Taxplan, and rate1 as the rate.
            vp_SQL = "SELECT debit.Creditno as invno,debit.pcode,party.pname,debit.creditdate as invdate,Debitdetail.AutoInc As RecPos,Debitdetail.Pno1 As Pno1,Debitdetail.Batchno As Batchno,Debitdetail.taxtype As Taxper," &
                       "Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate," &
                       " Taxplan.TaxOnFree As TaxonFree, Sum(Debitdetail.Quantity) AS Qty," &
                       " Sum(Debitdetail.quantityfree) AS Free, Debitdetail.rate1 As Rate, iif(debitdetail.orgmrp=0,debitdetail.mrp,debitdetail.orgmrp)  As Mrp, Sum(Debitdetail.discount) AS Discount, Taxplan.[percent] As [percent]," &
                       " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                      "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party_1.accountorder,party.cstno, party.bstno,debit.creditdate as sDate " &
                       " FROM (((Debit INNER JOIN party ON Debit.pcode = party.pcode) INNER JOIN Debitdetail ON Debit.Creditno = Debitdetail.Creditno) " &
                       "INNER JOIN Taxplan ON Debitdetail.taxtype = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                           " where  debit.postinginaccount=-1 and  debit.creditdate between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY " &
                       " debit.Creditno ,party.pname,debit.creditdate,debit.pcode,Debitdetail.AutoInc,Debitdetail.Pno1,Debitdetail.Batchno,Debitdetail.taxtype," &
                           "Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " & "Debitdetail.rate1, Debitdetail.mrp, Taxplan.[percent]," &
                       " Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno,party_1.accountorder,debitdetail.orgmrp,party.cstno, party.bstno " &
                       " Order By Debitdetail.AutoInc,Debitdetail.taxtype,Taxplan.orderby"
            TQry = "DEBIT"
        ElseIf P_Type = 6 Then
            If invno <> "" Then
                vp_SQL1 = " and credit.creditno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            vp_SQL = "SELECT credit.creditno as invno,party.pname,credit.pcode,credit.creditdate as invdate,Creditdetail.AutoInc As RecPos,Creditdetail.Pno1 As Pno1,Creditdetail.Batchno As Batchno,Creditdetail.taxtype As Taxper," &
                       "Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate," &
                       " Taxplan.TaxOnFree As TaxonFree, Sum(Creditdetail.Quantity) AS Qty," &
                       " Sum(Creditdetail.quantityfree) AS Free, Creditdetail.rate1 As Rate, iif(creditdetail.orgmrp=0,creditdetail.mrp,creditdetail.orgmrp)  As Mrp, Sum(Creditdetail.discount) AS Discount, Taxplan.[percent] As [percent]," &
                       " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                      "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party_1.accountorder,party.cstno, party.bstno,credit.creditdate as sDate " &
                       " FROM (((Credit INNER JOIN party ON Credit.pcode = party.pcode) INNER JOIN Creditdetail ON Credit.Creditno = Creditdetail.Creditno) " &
                       "INNER JOIN Taxplan ON Creditdetail.taxtype = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                          " where credit.postinginaccount=-1 and  credit.creditdate between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY " &
                        " Credit.Creditno ,party.pname,credit.pcode,credit.creditdate ,Creditdetail.AutoInc,Creditdetail.Pno1,Creditdetail.Batchno,Creditdetail.taxtype," &
                        "Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " & "Creditdetail.rate1, Creditdetail.mrp, Taxplan.[percent]," &
                         " Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur," &
                       " party.bstno,party_1.accountorder,creditdetail.orgmrp ,party.cstno, party.bstno " &
                       " Order By Creditdetail.AutoInc,Creditdetail.taxtype,Taxplan.orderby"
            TQry = "CREDIT"
        ElseIf P_Type = 7 Then
            If invno <> "" Then
                vp_SQL1 = " and sample.invno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            vp_SQL = "SELECT sample.invno,sample.pcode,party.pname,sample.invdate,Sampledetail.RecPos As RecPos,Sampledetail.Pno1 As Pno1,Sampledetail.Batchno As Batchno," &
                      "Sampledetail.taxper As Taxper,Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno," &
                      " Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Sum(Sampledetail.Quantity) AS Qty," &
                      " Sum(Sampledetail.freequantity) AS Free, Sampledetail.rate As Rate, iif(sampledetail.orgmrp=0,sampledetail.mrp,sampledetail.orgmrp)  As Mrp, Sum(Sampledetail.discount) AS Discount, Taxplan.[percent] As [percent]," &
                      " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                       "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party_1.accountorder,party.cstno, party.bstno,sample.invdate as sDate " &
                      " FROM (((Sample INNER JOIN party ON Sample.pcode = party.pcode) INNER JOIN Sampledetail ON Sample.Invno = Sampledetail.Invno)" &
                      " INNER JOIN Taxplan ON Sampledetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                      " where sample.invdate between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY " &
                      " sample.invno,party.pname,sample.invdate,sample.pcode,Sampledetail.RecPos,Sampledetail.Pno1,Sampledetail.Batchno,Sampledetail.taxper," &
                      "Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " & "Sampledetail.rate, Sampledetail.mrp, Taxplan.[percent]," &
                      " Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur," &
                      " party.bstno,party_1.accountorder,sampledetail.orgmrp ,party.cstno, party.bstno " &
                      " Order By Sampledetail.RecPos,Sampledetail.taxper,Taxplan.orderby"
            TQry = "SAMPLE"
        ElseIf P_Type = 8 Then
            If invno <> "" Then
                vp_SQL1 = " and challan.invno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            ' Purchase challans are filtered on challan.invdate but report challan.sdate as
            ' invdate. Their details are joined on sno while the invoice number comes from
            ' challan.invno.
            vp_SQL = "SELECT challan.invno,challan.pcode,party.pname,challan.sdate as invdate,Challandetail.AutoInc As RecPos,Challandetail.Pno1 As Pno1,Challandetail.Batchno As Batchno,Challandetail.taxper As Taxper," &
                       "Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate," &
                        " Taxplan.TaxOnFree As TaxonFree, Sum(Challandetail.qtybilled) AS Qty, Sum(Challandetail.qtyfree) AS Free, Challandetail.Purchaserate As Rate, iif(challandetail.orgmrp=0,challandetail.mrp,challandetail.orgmrp)  As Mrp, Sum(Challandetail.discountamount) AS Discount, Taxplan.[percent] As [Percent]," &
                       " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                      "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party_1.accountorder,party.cstno, party.bstno,challan.invdate as sDate " &
                      " FROM (((Challan INNER JOIN party ON Challan.pcode = party.pcode) INNER JOIN Challandetail ON Challan.sno = Challandetail.sno)" &
                      " INNER JOIN Taxplan ON Challandetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                            " where challan.invdate between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY " &
                                " challan.invno,party.pname,challan.sdate,challan.pcode,Challandetail.AutoInc,Challandetail.Pno1,Challandetail.Batchno,Challandetail.taxper," &
                           "Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " & "Challandetail.purchaserate, Challandetail.Excise, Challandetail.mrp, Taxplan.percent," &
                      " Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno,party_1.accountorder,challandetail.orgmrp,party.cstno, party.bstno,challan.invdate " &
                    " Order By Challandetail.AutoInc,Challandetail.taxper,Taxplan.orderby"
            TQry = "PURCHASE CHALLAN"

        ElseIf P_Type = 9 Then
            If invno <> "" Then
                vp_SQL1 = " and pack.invno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            ' Sale challans, like sales, samples and quotations, are not filtered on
            ' postinginaccount, so every header in the date range is taken.
            vp_SQL = "SELECT pack.invno,pack.pcode,party.pname,pack.invdate,Packdetail.RecPos As RecPos,Packdetail.Pno1 As Pno1,Packdetail.Batchno As Batchno,Packdetail.taxper As Taxper," &
                      "Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate," &
                       " Taxplan.TaxOnFree As TaxonFree, Sum(Packdetail.Quantity) AS Qty," &
                      " Sum(Packdetail.freequantity) AS Free, Packdetail.rate As Rate, iif(packdetail.orgmrp=0,packdetail.mrp,packdetail.orgmrp)  As Mrp, Sum(Packdetail.discount) AS Discount, Taxplan.[percent] As [percent]," &
                      " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                      "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party_1.accountorder,party.cstno, party.bstno,pack.invdate as sDate " &
                      " FROM (((Pack INNER JOIN party ON Pack.pcode = party.pcode) INNER JOIN Packdetail ON Pack.Invno = Packdetail.Invno)" &
                      " INNER JOIN Taxplan ON Packdetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                       " where pack.invdate between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY " &
                      " pack.invno,party.pname,pack.pcode,pack.invdate,Packdetail.RecPos,Packdetail.Pno1,Packdetail.Batchno,Packdetail.taxper," &
                           "Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, " & "Packdetail.rate, Packdetail.mrp, Taxplan.[percent]," &
                            " Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur, party.bstno,party_1.accountorder,packdetail.orgmrp,party.cstno, party.bstno " &
                     " Order By Packdetail.RecPos,Packdetail.taxper,Taxplan.orderby"
            TQry = "SALE CHALLAN"
        ElseIf P_Type = 10 Then
            If invno <> "" Then
                vp_SQL1 = " and quotation.invno in ('" & Replace(Replace(invno, "'", "''"), ",", "','") & "') "
            End If
            vp_SQL = "SELECT quotation.invno,party.pname,Quotation.pcode,Quotation.invdate,Quotationdetail.AutoInc As RecPos,Quotationdetail.Pno1 As Pno1,Quotationdetail.Batchno As Batchno,Quotationdetail.taxper As Taxper," &
                      "Taxplan.Account As Accno, party_1.pname As Accname, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate," &
                       " Taxplan.TaxOnFree As TaxonFree, Sum(Quotationdetail.Quantity) AS Qty," &
                      " Sum(Quotationdetail.freequantity) AS Free, Quotationdetail.rate As Rate, iif(quotationdetail.orgmrp=0,quotationdetail.mrp,quotationdetail.orgmrp)  As Mrp, Sum(Quotationdetail.discount) AS Discount, Taxplan.[percent] As [percent]," &
                      " Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn," &
                     "TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur, party.bstno,party.cstno, party.bstno,quotation.invdate as sDate " &
                     " FROM (((Quotation INNER JOIN party ON Quotation.pcode = party.pcode) INNER JOIN Quotationdetail ON Quotation.Invno = Quotationdetail.Invno)" &
                     " INNER JOIN Taxplan ON Quotationdetail.taxper = Taxplan.taxname) INNER JOIN party AS party_1 ON Taxplan.account = party_1.pcode " &
                             " where quotation.invdate between #" & VB6.Format(FromDate, "MM/dd/yyyy") & "# and #" & VB6.Format(ToDate, "MM/dd/yyyy") & "#" & vp_SQL1 & " GROUP BY " &
                             " Quotation.invno,party.pname,Quotation.pcode,Quotation.invdate,Quotationdetail.AutoInc,Quotationdetail.Pno1,Quotationdetail.Batchno," &
                             "Quotationdetail.taxper," & "Taxplan.Account, party_1.pname, Taxplan.orderby, Taxplan.TaxOnRate, Taxplan.TaxOnFree, Quotationdetail.rate, " &
                              "Quotationdetail.mrp, Taxplan.[percent], Taxplan.afterbefore, Taxplan.CalculateOn, Taxplan.LessPerOnAmt,TaxPlan.reimbursable,Taxplan.taxsur," &
                      " party.bstno,quotationdetail.orgmrp ,party.cstno, party.bstno " &
                      " Order By Quotationdetail.AutoInc,Quotationdetail.taxper,Taxplan.orderby"
            TQry = "QUOTATION"
        End If
        ' InvTaxDetail is emptied in both the VAT database and the main database before any
        ' calculation, so scratch accumulation always starts from nothing; only the VAT copy is
        ' read or written afterwards. These deletes also run when P_Type is outside 1 to 10 and no
        ' select was built.
        RQry = "DELETE * from InvTaxDetail"
        pv_FileName = pv_FileName & vbCr & "Vat Table InvTaxDetail Delete Start: " & Format(Now, "hh:mm:ss tt")
        Dbs.Execute(RQry)
        pv_FileName = pv_FileName & vbCr & "Vat Table InvTaxDetail Delete End: " & Format(Now, "hh:mm:ss tt")
        RQry = "DELETE * from InvTaxDetail"
        pv_FileName = pv_FileName & vbCr & "Main Table InvTaxDetail Delete Start: " & Format(Now, "hh:mm:ss tt")
        pms.Db.Execute(RQry)
        pv_FileName = pv_FileName & vbCr & "Main Table InvTaxDetail Delete End: " & Format(Now, "hh:mm:ss tt")
        RQry = " "
        ' With onlyAccept 0, earlier results for this type are removed first: for one invoice when
        ' invno is given, otherwise for the whole type. This delete compares
        ' invoicewisetaxdetail.invno with the whole invno argument as one value, not with the
        ' split list used by the select. With any other onlyAccept nothing is removed, and new
        ' rows are added beside the existing ones.
        If onlyAccept = 0 Then
            If invno <> "" Then
                RQry = "Delete  * from invoicewisetaxdetail where invno ='" & Replace(invno, "'", "''") & "' and [type]=" & P_Type
            Else
                RQry = "Delete  * from invoicewisetaxdetail where [type]=" & P_Type
            End If
            pv_FileName = pv_FileName & vbCr & "Vat Table invoicewisetaxdetail Delete Start: " & Format(Now, "hh:mm:ss tt")
            Dbs.Execute(RQry)
            pv_FileName = pv_FileName & vbCr & "Vat Table invoicewisetaxdetail Delete : " & Format(Now, "hh:mm:ss tt")
        End If


        ' When specific invoices are asked for and the query returns nothing, it is opened again,
        ' up to 11 runs in all. Without invno, or as soon as rows appear, only one run is made.
        ' For a freshly opened DAO dynaset, RecordCount is 0 only when it is empty, which is all
        ' this test needs.
        Dim rec As Integer = 0
        Do
            pv_FileName = pv_FileName & vbCr & "Vat Query Start: " & Format(Now, "hh:mm:ss tt")
            ' The source rows are read from the main database as a dynaset, while all writes in
            ' the loop go to the VAT database through Dbs.
            DBF = pms.Db.OpenRecordset(vp_SQL, RecordsetTypeEnum.dbOpenDynaset)
            pv_FileName = pv_FileName & vbCr & "Vat Query End: " & Format(Now, "hh:mm:ss tt")
            If invno <> "" Then
                If DBF.RecordCount = 0 Then
                    rec = rec + 1
                    If rec < 11 Then
                        Continue Do
                    End If
                End If
            End If
            Exit Do
        Loop
        Dim qry_GroupAmount As Integer = 0
        Dim TotalbeforeaftervalueNumber As Double = 0.0
        ' qry_vvTOt first serves as the emptiness test and the progress total; inside the loop it
        ' is reused to hold the count of the scratch-row lookup.
        Dim qry_vvTOt As Integer = DBF.RecordCount
        Dim SaleAmount As Double = 0.0, TaxOnAmount As Double = 0.0, SaleFreeAmount As Double = 0.0, QtyFreeValue As Double = 0.0
        Dim TaxAmt As Double = 0.0, DeductionAmount As Double = 0.0, taxvariablemrpvalue As Double = 0.0, MrpOnFreeValue As Double = 0.0, DiscountValue As Double = 0.0
        Dim vp_RecPos As Integer = 0
        Dim firstTotal As Double = 0.0, My_Taxamount As Double = 0.0, My_freetaxamt As Double = 0.0
        Dim TaxOnMrpValue As Double = 0.0, TaxOnMrpFreeValue As Double = 0.0, MrpOnQtyFreeValue As Double = 0.0
        Dim asNewRow As Boolean = False
        ' Mytaxidno remembers the line position whose line-level sale and MRP values were last
        ' computed; asSerialNo numbers the rows for the progress text.
        Dim Mytaxidno As Integer = 0, asSerialNo As Integer = 0
        Dim asPrint As Boolean = False
        Dim InvGroupNoList As String = ""
        ' For an empty result nothing below runs: no result rows are written, Dbs is closed, and
        ' the function returns False.
        If qry_vvTOt > 0 Then
            If asShowProgress = True Then
                pbCount = qry_vvTOt
                pbUpdateNo = 1
                msg = "Invoice wise tax detail prepairation for " & TQry & " [Total Record: " & qry_vvTOt & "]"
                Sk_ShowProgressWnd(pbCount, pbUpdateNo, "Please Wait !!! Preparing Report.....", msg, Nothing, True, 1, 6, "&H8000000F")
                pbText = "Gathering Information....."
                returnObj = Sk_SetProgress(pbText, pbCount, pbUpdateNo, True)
                ' A positive value from Sk_SetProgress ends the run before any row is read, with
                ' the return value left at its default, False.
                If Val(returnObj) > 0 Then
                    Sk_HideProgressWnd()
                    Exit Function
                End If
            End If
            ''''''''''''''''''''''''''''Create Vat query till break the invoice'''''''''''''''''''''''''''''
            casenumber = 0
            ' Each row is one tax plan entry of one detail line. Values carried between rows are
            ' My_discountbillnum (current invoice), vp_RecPos and Mytaxidno (current line
            ' position), billInvno and vp_accomtaxpercent (previous line key and tax), and the
            ' three running totals that chain the taxes within a line.
            While (DBF.EOF = False)
                asSerialNo = asSerialNo + 1
                If asShowProgress = True Then
                    ' Field 0 is invno in every branch's select. On a positive return, the source
                    ' recordset is closed and control jumps to Abhi; rows of the current invoice
                    ' still in InvTaxDetail are not transferred.
                    returnObj = Sk_SetProgress("Table: " & TQry & ", Invoice: " & DBF.Fields(0).Value & " (Rec No: " & asSerialNo & ")", pbCount, pbUpdateNo, True)
                    If Val(returnObj) > 0 Then
                        Sk_HideProgressWnd()
                        If DBF IsNot Nothing Then DBF.Close()
                        asPrint = False : GoTo Abhi
                    End If
                End If

                ' An invoice boundary is either the first row, where My_discountbillnum is still
                ' Nothing and VB compares it equal to "", or a row whose invno differs from the
                ' previous row's.
                If My_discountbillnum = "" Or My_discountbillnum <> DBF.Fields("invno").Value Then
                    ' casenumber counts the rows since the last boundary, so a transfer happens
                    ' only when the previous invoice contributed rows. The scratch rows are summed
                    ' per invoice, account, tax percent and party fields, each group is inserted
                    ' into invoicewisetaxdetail, and InvTaxDetail is emptied so it only ever holds
                    ' one invoice.
                    If casenumber > 0 Then
                        vp_SQL = "Select inv.invno,inv.invdate,inv.Type,inv.Account,inv.Accountname,inv.TaxPer,inv.accountorder,sum(inv.TaxOnAmt) as OnAmount," &
                                "sum(inv.TaxAmt) as TaxAmount,sum(inv.NetAmount) as NetAmount,sum(inv.SaleAmount) as SaleAmount," &
                                 "sum(inv.FreeSaleAmount) as FreeSaleAmount,sum(inv.MrpValue) as MrpValue,sum(inv.MrpFreeValue) as MrpFreeValue,sum(inv.MrpQtyFreeValue) as MrpQtyFreeValue, " &
                                 " sum(inv.TotalNetAmount) as TotalNetAmount,sum(inv.TotalSaleAmount) as TotalSaleAmount,sum(inv.TotalFreeSaleAmount) as TotalFreeSaleAmount,sum(inv.TotalMrpValue) as TotalMrpValue,sum(inv.TotalMrpFreeValue) as TotalMrpFreeValue,sum(inv.TotalMrpQtyFreeValue) as TotalMrpQtyFreeValue,inv.pcode,inv.partyname,inv.cstno, inv.bstno,inv.sdate" &
                                 " from invtaxdetail as  inv where inv.type=" & P_Type &
                                 " group by inv.invno,inv.invdate,inv.Type,inv.Account,inv.Accountname,inv.TaxPer,inv.accountorder,inv.pcode,inv.partyname,inv.cstno, inv.bstno,inv.sdate"
                        asAccRS = Dbs.OpenRecordset(vp_SQL, RecordsetTypeEnum.dbOpenDynaset)
                        While (asAccRS.EOF = False)
                            vp_SQL = ""
                            ' Each amount passes through Format with #######0.00#### and then Val,
                            ' so it is written as a plain number with two to six decimals. Text
                            ' fields have single quotes doubled, and dates are written as
                            ' #MM/dd/yyyy# literals.
                            vp_SQL = "Insert into invoicewisetaxdetail(transname,invno,invdate,taxpcode,taxname, taxpercent,onamount,netamount,saleamount,taxamount,freesaleamount,mrpvalue, mrpfreevalue," &
                                     "mrpqtyfreevalue,totalnetamount,totalsaleamount,  totalfreesaleamount,totalmrpvalue,totalmrpfreevalue,totalmrpqtyfreevalue, type,pcode,pname,cstno, bstno,sdate)" &
                                     "values('" & UCase(TQry) & "','" & Replace(asAccRS.Fields("invno").Value & "", "'", "''") & "',#" & VB6.Format(asAccRS.Fields("invdate").Value, "MM/dd/yyyy") & "#," &
                                     "" & asAccRS.Fields("account").Value & ",'" & Replace(asAccRS.Fields("accountname").Value & "", "'", "''") & "'," & asAccRS.Fields("taxper").Value & "," &
                                     "" & Val(VB6.Format(asAccRS.Fields("onamount").Value, "#######0.00####")) & "," & Val(VB6.Format(asAccRS.Fields("NetAmount").Value, "#######0.00####")) & "," & Val(VB6.Format(asAccRS.Fields("SaleAmount").Value, "#######0.00####")) &
                                    "," & Val(VB6.Format(asAccRS.Fields("taxamount").Value, "#######0.00####")) & "," & Val(VB6.Format(asAccRS.Fields("FreeSaleAmount").Value, "#######0.00####")) &
                             "," & Val(VB6.Format(asAccRS.Fields("MrpValue").Value, "#######0.00####")) & "," & Val(VB6.Format(asAccRS.Fields("MrpFreeValue").Value, "#######0.00####")) &
                           "," & Val(VB6.Format(asAccRS.Fields("MrpQtyFreeValue").Value, "#######0.00####")) & "," & Val(VB6.Format(asAccRS.Fields("TotalNetAmount").Value, "#######0.00####")) & "," & Val(VB6.Format(asAccRS.Fields("TotalSaleAmount").Value, "#######0.00####")) &
                              "," & Val(VB6.Format(asAccRS.Fields("TotalFreeSaleAmount").Value, "#######0.00####")) & "," & Val(VB6.Format(asAccRS.Fields("TotalMrpValue").Value, "#######0.00####")) &
                               "," & Val(VB6.Format(asAccRS.Fields("TotalMrpFreeValue").Value, "#######0.00####")) & "," & Val(VB6.Format(asAccRS.Fields("TotalMrpQtyFreeValue").Value, "#######0.00####")) & "," & P_Type &
                                "," & asAccRS.Fields("pcode").Value & ",'" & Replace(asAccRS.Fields("partyname").Value & "", "'", "''") & "','" & Replace(asAccRS.Fields("cstno").Value & "", "'", "''") & "','" & Replace(asAccRS.Fields("bstno").Value & "", "'", "''") & "',#" & VB6.Format(asAccRS.Fields("sdate").Value, "MM/dd/yyyy") & "#)"
                            Dbs.Execute(vp_SQL)
                            asAccRS.MoveNext()
                        End While
                        If asAccRS IsNot Nothing Then asAccRS.Close()
                        vp_SQL = "DELETE * FROM INVTAXDETAIL"
                        Dbs.Execute(vp_SQL)
                    End If
                    ' A Null invno leaves My_discountbillnum empty, so the next row counts as a
                    ' boundary again. Each boundary appends the number to InvGroupNoList, which
                    ' later decides whether the party update runs.
                    If IsDBNull(DBF.Fields.Item("invno").Value) = True Then
                        My_discountbillnum = ""
                    Else
                        My_discountbillnum = DBF.Fields.Item("invno").Value
                    End If
                    If InvGroupNoList = "" Then
                        InvGroupNoList = My_discountbillnum
                    Else
                        InvGroupNoList = InvGroupNoList & "," & My_discountbillnum
                    End If
                    casenumber = 0
                End If

                ' vp_RecPos still holds the previous row's line position here. When it changes,
                ' the totals that chain taxes within a line start over:
                ' TotalbeforeaftervalueNumber (first nonzero tax of the line), DtAddTax (sum of
                ' the line's taxes so far) and TotaltaxpercolumnnumberValue (latest tax from a row
                ' whose calculateon is not 3).
                If vp_RecPos <> DBF.Fields.Item("RecPos").Value Then
                    TotalbeforeaftervalueNumber = 0 : DtAddTax = 0 : TotaltaxpercolumnnumberValue = 0
                End If
                If DBF.Fields("invno").Value = "W-43" Then
                    taxhead = "W-43"
                End If
                ' casenumber is never reset inside a single invoice, so it reaches the number of
                ' rows that invoice contributed; the boundary check and the final transfer test
                ' only whether it is above zero.
                casenumber = casenumber + 1
                ' Null tax plan flags read as 0. taxsur 1 makes a row add the line's net, sale and
                ' MRP figures; taxsur 2 takes the row's base from taxes already charged on the
                ' line. calculateon 3 keeps the row's tax out of TotaltaxpercolumnnumberValue.
                If IsDBNull(DBF.Fields.Item("taxsur").Value) = True Then
                    vp_TaxSur = 0
                Else
                    vp_TaxSur = DBF.Fields.Item("taxsur").Value
                End If
                If IsDBNull(DBF.Fields.Item("afterbefore").Value) = True Then
                    DeductionPercentage = 0
                Else
                    DeductionPercentage = DBF.Fields.Item("afterbefore").Value
                End If
                If IsDBNull(DBF.Fields.Item("taxonrate").Value) = True Then
                    TaxOnRate = 0
                Else
                    TaxOnRate = DBF.Fields.Item("taxonrate").Value
                End If
                If IsDBNull(DBF.Fields.Item("taxonfree").Value) = True Then
                    TaxOnFree = 0
                Else
                    TaxOnFree = DBF.Fields.Item("taxonfree").Value
                End If
                If IsDBNull(DBF.Fields.Item("calculateon").Value) = True Then
                    vp_calculateon = 0
                Else
                    vp_calculateon = DBF.Fields.Item("calculateon").Value
                End If
                If IsDBNull(DBF.Fields.Item("LessPerOnAmt").Value) = True Then
                    vp_LessPerOnAmt = 0
                Else
                    vp_LessPerOnAmt = DBF.Fields.Item("LessPerOnAmt").Value
                End If
                ' Per-row results are cleared so nothing from the previous tax plan row leaks into
                ' this one; the chaining totals and Addamount are handled separately.
                SaleAmount = 0 : TaxOnAmount = 0 : SaleFreeAmount = 0 : QtyFreeValue = 0 : TaxAmt = 0
                DeductionAmount = 0 : taxvariablemrpvalue = 0 : MrpOnFreeValue = 0 : DiscountValue = 0
                If IsDBNull(DBF.Fields.Item("RecPos").Value) = True Then
                    vp_RecPos = 0
                Else
                    vp_RecPos = DBF.Fields.Item("RecPos").Value
                End If
                ' Pno1, batch, Rate and Mrp (the last two rounded to at most four decimals) form a
                ' text key for the line. For example, Pno1 12, batch B1, rate 5 and mrp 8 give
                ' "12B158".
                If IsDBNull(DBF.Fields.Item("Pno1").Value) = False Then
                    If CStr(DBF.Fields.Item("Pno1").Value) <> "" Then
                        VprecposValue = DBF.Fields.Item("Pno1").Value
                    Else
                        VprecposValue = 0
                    End If
                Else
                    VprecposValue = 0
                End If
                If IsDBNull(DBF.Fields.Item("Batchno").Value) = False Then
                    If CStr(DBF.Fields.Item("Batchno").Value) <> "" Then
                        vibatchnumbervalue = DBF.Fields.Item("Batchno").Value
                    Else
                        vibatchnumbervalue = ""
                    End If
                Else
                    vibatchnumbervalue = ""
                End If
                If IsDBNull(DBF.Fields.Item("Rate").Value) = False Then
                    If DBF.Fields.Item("Rate").Value.ToString <> "" Then
                        RateValue = Format(Val(DBF.Fields.Item("Rate").Value.ToString), "########0.00##")
                    Else
                        RateValue = 0
                    End If
                Else
                    RateValue = 0
                End If
                If IsDBNull(DBF.Fields.Item("Mrp").Value) = False Then
                    If DBF.Fields.Item("Mrp").Value.ToString <> "" Then
                        MrpValue = Format(Val(DBF.Fields.Item("Mrp").Value.ToString), "########0.00##")
                    Else
                        MrpValue = 0
                    End If
                Else
                    MrpValue = 0
                End If
                pbRefno = VprecposValue & vibatchnumbervalue & RateValue & MrpValue
                ' When the line key differs from the previous row's key, or the row's tax value
                ' changes, DtLessTax and Addamount are cleared; vp_accomtaxpercent is updated
                ' right after the comparison so the next row compares against this one.
                If pbRefno <> billInvno Then
                    DtLessTax = 0 : Addamount = 0
                End If
                billInvno = VprecposValue & vibatchnumbervalue & RateValue & MrpValue
                If IsDBNull(DBF.Fields.Item("Taxper").Value) = True Then
                    vitaxpervalue = 0
                Else
                    vitaxpervalue = DBF.Fields.Item("Taxper").Value
                End If
                If vitaxpervalue <> vp_accomtaxpercent Then
                    DtLessTax = 0 : Addamount = 0
                End If
                If IsDBNull(DBF.Fields.Item("Taxper").Value) = True Then
                    vp_accomtaxpercent = 0
                Else
                    vp_accomtaxpercent = DBF.Fields.Item("Taxper").Value
                End If

                ' Party code, name, date, account name and tax account fall back to 0 or empty
                ' when Null. The account number becomes the Account field of the scratch row.
                If IsDBNull(DBF.Fields.Item("pcode").Value) = True Then
                    pcode = 0
                Else
                    pcode = DBF.Fields.Item("pcode").Value
                End If
                If IsDBNull(DBF.Fields.Item("pname").Value) = True Then
                    Pname = ""
                Else
                    Pname = DBF.Fields.Item("pname").Value
                End If
                If IsDBNull(DBF.Fields.Item("invdate").Value) = True Then
                    myinvdate = ""
                Else
                    myinvdate = DBF.Fields.Item("invdate").Value
                End If
                If IsDBNull(DBF.Fields.Item("Accname").Value) = False Then
                    If DBF.Fields.Item("Accname").Value.ToString <> "" Then
                        myaccountname = DBF.Fields.Item("Accname").Value
                    Else
                        myaccountname = ""
                    End If
                Else
                    myaccountname = ""
                End If
                If IsDBNull(DBF.Fields.Item("Accno").Value) = False Then
                    If DBF.Fields.Item("Accno").Value.ToString <> "" Then
                        MyTaxAccountNumber = DBF.Fields.Item("Accno").Value
                    Else
                        MyTaxAccountNumber = ""
                    End If
                Else
                    MyTaxAccountNumber = ""
                End If
                ' Amounts are read here with up to six decimals; Rate and Mrp overwrite the
                ' four-decimal values used for the line key, so the calculation uses the finer
                ' figures.
                If IsDBNull(DBF.Fields.Item("Qty").Value) = False Then
                    If DBF.Fields.Item("Qty").Value <> "" Then
                        Quantityvalue = Format(Val(DBF.Fields.Item("Qty").Value.ToString), "########0.00####")
                    Else
                        Quantityvalue = 0
                    End If
                Else
                    Quantityvalue = 0
                End If
                If IsDBNull(DBF.Fields.Item("Free").Value) = False Then
                    If DBF.Fields.Item("Free").Value.ToString <> "" Then
                        Freevalue = Format(Val(DBF.Fields.Item("Free").Value.ToString), "########0.00####")
                    Else
                        Freevalue = 0
                    End If
                Else
                    Freevalue = 0
                End If
                If IsDBNull(DBF.Fields.Item("Discount").Value) = False Then
                    If DBF.Fields.Item("Discount").Value.ToString <> "" Then
                        DiscountValue = Format(Val(DBF.Fields.Item("Discount").Value.ToString), "########0.00####")
                    Else
                        DiscountValue = 0
                    End If
                Else
                    DiscountValue = 0
                End If
                If IsDBNull(DBF.Fields.Item("Rate").Value) = False Then
                    If DBF.Fields.Item("Rate").Value.ToString <> "" Then
                        RateValue = Format(Val(DBF.Fields.Item("Rate").Value.ToString), "########0.00####")
                    Else
                        RateValue = 0
                    End If
                Else
                    RateValue = 0
                End If
                If IsDBNull(DBF.Fields.Item("Mrp").Value) = False Then
                    If DBF.Fields.Item("Mrp").Value.ToString <> "" Then
                        MrpValue = Format(Val(DBF.Fields.Item("Mrp").Value.ToString), "########0.00####")
                    Else
                        MrpValue = 0
                    End If
                Else
                    MrpValue = 0
                End If
                If IsDBNull(DBF.Fields.Item("Percent").Value) = False Then
                    If DBF.Fields.Item("Percent").Value.ToString <> "" Then
                        vp_percentage = DBF.Fields.Item("Percent").Value
                    Else
                        vp_percentage = 0
                    End If
                Else
                    vp_percentage = 0
                End If
                If IsDBNull(DBF.Fields.Item("LessPerOnAmt").Value) = False Then
                    If DBF.Fields.Item("LessPerOnAmt").Value.ToString <> "" Then
                        LessPerOnAmt = Format(Val(DBF.Fields.Item("LessPerOnAmt").Value.ToString), "########0.00####")
                    Else
                        LessPerOnAmt = 0
                    End If
                Else
                    LessPerOnAmt = 0
                End If
                ' When the plan taxes free goods, the free quantity joins the taxable quantity:
                ' Qty 10 with Free 2 gives 12. The line-level sale and MRP values below then also
                ' use 12 as the billed quantity.
                If DBF.Fields.Item("TaxonFree").Value Then
                    Quantityvalue = Val(Quantityvalue) + Val(Freevalue)
                End If
                My_Taxamount = 0 : My_freetaxamt = 0 : TaxOnMrpValue = 0 : TaxOnMrpFreeValue = 0 : MrpOnQtyFreeValue = 0
                ' Line-level values are computed only on the first row of a line position. Later
                ' tax rows of the same line keep them at 0, so a line's sale and MRP figures are
                ' added once, and a RecPos of 0 recomputes them on every row. Example: Qty 10,
                ' Free 2, Rate 5 and Mrp 8 without free-goods tax give sale 50, free sale 10, MRP
                ' value 80, MRP on free 16, and MRP on quantity plus free 96.
                If Mytaxidno = 0 Or Mytaxidno <> vp_RecPos Then
                    My_Taxamount = Val(Format(Val(Quantityvalue) * Val(RateValue), "#######0.00####"))
                    My_freetaxamt = Val(Format(Val(Freevalue) * Val(RateValue), "#######0.00####"))
                    TaxOnMrpValue = Val(Format(Val(Quantityvalue) * Val(MrpValue), "#######0.00####"))
                    TaxOnMrpFreeValue = Val(Format(Val(Freevalue) * Val(MrpValue), "#######0.00####"))
                    MrpOnQtyFreeValue = Val(Format((Val(Freevalue) + Val(Quantityvalue)) * Val(MrpValue), "#######0.00####"))
                    asNewRow = False
                    Mytaxidno = vp_RecPos
                End If
                Addamount = 0
                ' TaxOnRate picks the base. For 1 it is quantity × rate, less the line discount
                ' when afterbefore is 1: 10 × 5 − 3 = 47. For 2 it is quantity × MRP. For 3 the
                ' tax is backed out of quantity × MRP: 10 × 112 / (100 + 12) × 100 = 1000 for a
                ' 12% plan. Any other value leaves the base at 0.
                If DBF.Fields.Item("TaxOnRate").Value.ToString = "1" Then
                    TaxOnAmount = Val(Quantityvalue) * Val(RateValue)
                    taxvariablemrpvalue = Val(Quantityvalue) * Val(MrpValue)
                    MrpOnFreeValue = Val(Quantityvalue) * Val(RateValue)
                    If Val(DBF.Fields.Item("afterbefore").Value) = 1 Then
                        TaxOnAmount = Format(Val(TaxOnAmount) - Val(DiscountValue), "#######0.00")
                    End If
                ElseIf DBF.Fields.Item("TaxOnRate").Value.ToString = "2" Then
                    TaxOnAmount = Val(Quantityvalue) * Val(MrpValue)
                    taxvariablemrpvalue = Val(Quantityvalue) * Val(MrpValue)
                    MrpOnFreeValue = Val(Quantityvalue) * Val(RateValue)
                ElseIf DBF.Fields.Item("TaxOnRate").Value.ToString = "3" Then
                    ' TaxPost is 100 plus the plan percent; the division only happens when both
                    ' the MRP total and TaxPost are positive, otherwise the base stays 0.
                    TaxPost = 100 + Val(vp_percentage) : TaxOnBaseAmount = 0 : DeductionAmount = 0
                    TaxOnAmount = Val(Quantityvalue) * Val(MrpValue)
                    If Val(LessPerOnAmt) > 0 Then
                        DeductionAmount = Val(TaxOnAmount) * Val(LessPerOnAmt) / 100
                    End If
                    If Val(TaxOnAmount) > 0 Then
                        If Val(TaxPost) > 0 Then
                            TaxOnBaseAmount = Val(TaxOnAmount) / Val(TaxPost) * 100
                        End If
                    End If
                    TaxOnAmount = Val(TaxOnBaseAmount)
                    taxvariablemrpvalue = Val(TaxOnBaseAmount)
                    MrpOnFreeValue = Val(Quantityvalue) * Val(RateValue)
                    TaxAmt = Format(Val(TaxOnBaseAmount), "########0.00####")
                End If
                ' LessPerOnAmt takes a percentage off the base: 47 with 10 gives a deduction of
                ' 4.70, leaving 42.30. For TaxOnRate 3 the deduction is computed but not
                ' subtracted. Addamount is always 0 at this point, since it is cleared for every
                ' row above.
                If Val(LessPerOnAmt) > 0 Then
                    DeductionAmount = Val(TaxOnAmount) * Val(LessPerOnAmt) / 100
                    DeductionAmount = Format(Val(DeductionAmount), "########0.00####")
                End If
                If DBF.Fields.Item("TaxOnRate").Value.ToString <> "3" Then TaxOnAmount = Val(TaxOnAmount) - Val(DeductionAmount) + Val(Addamount)

                ' taxsur 2 replaces the base with taxes already charged on the line: CalculateOn 2
                ' uses the first tax, 3 the first tax plus the latest, and any other value, Null
                ' included, the sum of all taxes so far. Other rows keep their own base, adding
                ' the latest tax for CalculateOn 3 and the sum of earlier taxes for any value but
                ' 2. Example: base 1000 with VAT 5% and CalculateOn 2 gives tax 50; a following
                ' 10% row with taxsur 2 and CalculateOn 1 is charged on 50 and gives 5.
                If DBF.Fields.Item("taxsur").Value = 2 Then
                    If DBF.Fields.Item("CalculateOn").Value.ToString = "2" Then
                        TaxOnAmount = Val(Format(Val(TotalbeforeaftervalueNumber), "#######0.00####"))
                    ElseIf DBF.Fields.Item("CalculateOn").Value.ToString = "3" Then
                        TaxOnAmount = Val(Format(Val(TotalbeforeaftervalueNumber) + Val(TotaltaxpercolumnnumberValue), "#######0.00####"))
                    Else
                        TaxOnAmount = Val(Format(Val(DtAddTax), "#######0.00####"))
                    End If
                Else
                    If DBF.Fields.Item("CalculateOn").Value.ToString = "2" Then
                        TaxOnAmount = Val(Format(Val(TaxOnAmount), "#######0.00####"))
                    ElseIf DBF.Fields.Item("CalculateOn").Value.ToString = "3" Then
                        TaxOnAmount = Val(Format(Val(TaxOnAmount) + Val(TotaltaxpercolumnnumberValue), "#######0.00####"))
                    Else
                        TaxOnAmount = Val(Format(Val(TaxOnAmount) + Val(DtAddTax), "#######0.00####"))
                    End If
                End If
                ' The tax is base × percent / 100, rounded to at most four decimals: 1000 × 5 /
                ' 100 = 50.
                TaxAmt = Val(TaxOnAmount) * Val(vp_percentage) / 100
                TaxAmt = Format(Val(TaxAmt), "########0.00##")
                Addamount = Val(Addamount) + Val(TaxAmt)
                ' After each tax, the first nonzero tax of the line is kept, DtAddTax grows by
                ' every tax, and TotaltaxpercolumnnumberValue follows the latest tax unless this
                ' row's calculateon is 3. These three feed the base rules above for the later rows
                ' of the same line.
                If TotalbeforeaftervalueNumber = 0 Then
                    TotalbeforeaftervalueNumber = Val(TaxAmt)
                End If
                DtAddTax = Val(DtAddTax) + Val(TaxAmt)
                If vp_calculateon <> 3 Then
                    TotaltaxpercolumnnumberValue = Val(TaxAmt)
                End If

                ' The scratch table keeps one row per invoice, type, tax account and percent. The
                ' lookup finds that row, so lines that share a tax add up instead of creating
                ' duplicates.
                xx_SQL = ""
                xx_SQL = "Select * From Invtaxdetail Where Invno = '" & Replace(DBF.Fields.Item("invno").Value & "", "'", "''") & "' And Val(Type) = '" & P_Type &
                                    "' And Val(Account) = '" & Val(MyTaxAccountNumber) & "' and taxper=" & vp_percentage
                AccRs = Dbs.OpenRecordset(xx_SQL, RecordsetTypeEnum.dbOpenDynaset)
                qry_vvTOt = AccRs.RecordCount
                If qry_vvTOt > 0 Then
                    vp_TaxAmount = AccRs.Fields.Item("TaxOnAmt").Value
                Else
                    vp_TaxAmount = 0
                End If
                If qry_vvTOt > 0 Then
                    vp_SurTaxAmount = AccRs.Fields.Item("TaxAmt").Value
                Else
                    vp_SurTaxAmount = 0
                End If

                ' The new totals are the stored values plus this row's: a stored base of 1000 and
                ' tax of 50, plus a row with base 400 and tax 20, give 1400 and 70.
                vp_OnAmount = Val(Format(Val(vp_TaxAmount), "#######0.00####")) + Val(Format(Val(TaxOnAmount), "#######0.00####"))
                vp_GotAmount = Format(Val(vp_SurTaxAmount) + Val(TaxAmt), "#######0.00####")
                ' A new scratch row takes its identifying fields from the source row; an existing
                ' row is put into edit mode so the amounts below update it.
                If qry_vvTOt = 0 Then
                    AccRs.AddNew()
                    If DBF.Fields.Item("invno").Value = "W-43" Then
                        taxhead = "W-43"
                    End If
                    AccRs.Fields.Item("Invno").Value = DBF.Fields.Item("invno").Value
                    ' Invdate comes from the select's invdate column and sdate from its sDate
                    ' column; for purchases, transfers in and purchase challans these hold the
                    ' header's sdate and invdate respectively.
                    AccRs.Fields.Item("Invdate").Value = DBF.Fields.Item("invdate").Value
                    AccRs.Fields.Item("pcode").Value = pcode
                    AccRs.Fields.Item("partyname").Value = Pname
                    AccRs.Fields.Item("Type").Value = P_Type
                    AccRs.Fields.Item("Account").Value = Val(MyTaxAccountNumber)
                    AccRs.Fields.Item("TaxPer").Value = Val(vp_percentage)
                    If LTrim(RTrim(myaccountname)) <> "" Then
                        AccRs.Fields.Item("Accountname").Value = myaccountname
                    End If
                    AccRs.Fields.Item("accountorder").Value = Val(vp_AccountOrder)
                    AccRs.Fields.Item("cstno").Value = DBF.Fields.Item("cstno").Value
                    AccRs.Fields.Item("bstno").Value = DBF.Fields.Item("bstno").Value
                    AccRs.Fields.Item("sdate").Value = DBF.Fields.Item("sdate").Value
                Else
                    AccRs.Edit()
                End If

                If firstTotal > 0 Then
                    qryvariable = "kk"
                End If
                firstTotal = 0
                ' firstTotal is the amount including tax. With taxsur 1 it is the line's own
                ' value, quantity × rate − discount + tax, for example 10 × 5 − 3 + 4.70 = 51.70
                ' at 10%, and NetAmount grows by 47. For other rows it is the scratch row's
                ' cumulative base plus this tax, so NetAmount grows by that cumulative base.
                If vp_TaxSur = 1 Then
                    firstTotal = Format(Val(Quantityvalue) * Val(RateValue) - Val(DiscountValue) + Val(TaxAmt), "#######0.00####")
                Else
                    firstTotal = Format(Val(vp_OnAmount) + Val(TaxAmt), "#######0.00####")
                End If
                ' TaxOnAmt and TaxAmt are overwritten with the new cumulative values, while
                ' NetAmount and the sale and MRP fields are added to what is stored, with Null
                ' treated as 0.
                AccRs.Fields.Item("TaxOnAmt").Value = Val(Format(Val(vp_OnAmount), "#######0.00####"))
                AccRs.Fields.Item("TaxAmt").Value = Val(Format(Val(vp_GotAmount), "#######0.00####"))
                AccRs.Fields.Item("NetAmount").Value = IIf(IsDBNull(AccRs.Fields("NetAmount").Value), 0, AccRs.Fields.Item("NetAmount").Value) + Val(Format(firstTotal - Val(TaxAmt), "#######0.00####"))

                ' Only taxsur 1 rows add the sale, free sale and MRP values and their Total
                ' counterparts. Those values are set only on a line's first row, so a line
                ' contributes them only when its first tax row has taxsur 1. TotalNetAmount adds
                ' the full firstTotal, tax included.
                If vp_TaxSur = 1 Then
                    AccRs.Fields.Item("SaleAmount").Value = IIf(IsDBNull(AccRs.Fields("SaleAmount").Value), 0, AccRs.Fields.Item("SaleAmount").Value) + Val(Format(My_Taxamount, "#######0.00####"))
                    AccRs.Fields.Item("FreeSaleAmount").Value = IIf(IsDBNull(AccRs.Fields("FreeSaleAmount").Value), 0, AccRs.Fields.Item("FreeSaleAmount").Value) + Val(Format(My_freetaxamt, "#######0.00####"))
                    AccRs.Fields.Item("MrpValue").Value = IIf(IsDBNull(AccRs.Fields("MrpValue").Value), 0, AccRs.Fields.Item("MrpValue").Value) + Val(Format(TaxOnMrpValue, "#######0.00####"))
                    AccRs.Fields.Item("MrpFreeValue").Value = IIf(IsDBNull(AccRs.Fields("MrpFreeValue").Value), 0, AccRs.Fields.Item("MrpFreeValue").Value) + Val(Format(TaxOnMrpFreeValue, "#######0.00####"))
                    AccRs.Fields.Item("MrpQtyFreeValue").Value = IIf(IsDBNull(AccRs.Fields("MrpQtyFreeValue").Value), 0, AccRs.Fields.Item("MrpQtyFreeValue").Value) + Val(Format(MrpOnQtyFreeValue, "#######0.00####"))
                    '################################# Final Amount ###############################################################
                    AccRs.Fields.Item("TotalNetAmount").Value = IIf(IsDBNull(AccRs.Fields("TotalNetAmount").Value), 0, AccRs.Fields.Item("TotalNetAmount").Value) + Val(Format(firstTotal, "#######0.00####"))
                    AccRs.Fields.Item("TotalSaleAmount").Value = IIf(IsDBNull(AccRs.Fields("TotalSaleAmount").Value), 0, AccRs.Fields.Item("TotalSaleAmount").Value) + Val(Format(My_Taxamount, "#######0.00####"))
                    AccRs.Fields.Item("TotalFreeSaleAmount").Value = IIf(IsDBNull(AccRs.Fields("TotalFreeSaleAmount").Value), 0, AccRs.Fields.Item("TotalFreeSaleAmount").Value) + Val(Format(My_freetaxamt, "#######0.00####"))
                    AccRs.Fields.Item("TotalMrpValue").Value = IIf(IsDBNull(AccRs.Fields("TotalMrpValue").Value), 0, AccRs.Fields.Item("TotalMrpValue").Value) + Val(Format(TaxOnMrpValue, "#######0.00####"))
                    AccRs.Fields.Item("TotalMrpFreeValue").Value = IIf(IsDBNull(AccRs.Fields("TotalMrpFreeValue").Value), 0, AccRs.Fields.Item("TotalMrpFreeValue").Value) + Val(Format(TaxOnMrpFreeValue, "#######0.00####"))
                    AccRs.Fields.Item("TotalMrpQtyFreeValue").Value = IIf(IsDBNull(AccRs.Fields("TotalMrpQtyFreeValue").Value), 0, AccRs.Fields.Item("TotalMrpQtyFreeValue").Value) + Val(Format(MrpOnQtyFreeValue, "#######0.00####"))
                End If
                firstTotal = 0
                ' Update with type 1 and force False commits the added or edited row in both
                ' branches. The lookup recordset is then closed, so each source row opens and
                ' closes one lookup.
                If qry_vvTOt = 0 Then
                    AccRs.Update(1, False)
                Else
                    AccRs.Update(1, False)
                End If
                If AccRs IsNot Nothing Then AccRs.Close()
                DBF.MoveNext()
            End While

            ' The last invoice is transferred here, because the boundary test inside the loop only
            ' fires when a following invoice arrives. InvTaxDetail is left filled after this and
            ' is emptied at the start of the next call.
            If casenumber > 0 Then
                vp_SQL = "Select inv.invno,inv.invdate,inv.Type,inv.Account,inv.Accountname,inv.TaxPer,inv.accountorder,sum(inv.TaxOnAmt) as OnAmount," &
                      "sum(inv.TaxAmt) as TaxAmount,sum(inv.NetAmount) as NetAmount,sum(inv.SaleAmount) as SaleAmount," &
                       "sum(inv.FreeSaleAmount) as FreeSaleAmount,sum(inv.MrpValue) as MrpValue,sum(inv.MrpFreeValue) as MrpFreeValue,sum(inv.MrpQtyFreeValue) as MrpQtyFreeValue, " &
                       " sum(inv.TotalNetAmount) as TotalNetAmount,sum(inv.TotalSaleAmount) as TotalSaleAmount,sum(inv.TotalFreeSaleAmount) as TotalFreeSaleAmount,sum(inv.TotalMrpValue) as TotalMrpValue,sum(inv.TotalMrpFreeValue) as TotalMrpFreeValue,sum(inv.TotalMrpQtyFreeValue) as TotalMrpQtyFreeValue,inv.pcode,inv.partyname,inv.cstno,inv.bstno,inv.sdate " &
                       " from invtaxdetail as  inv where inv.type=" & P_Type &
                       " group by inv.invno,inv.invdate,inv.Type,inv.Account,inv.Accountname,inv.TaxPer,inv.accountorder,inv.pcode,inv.partyname,inv.cstno, inv.bstno,inv.sdate"
                asAccRS = Dbs.OpenRecordset(vp_SQL, RecordsetTypeEnum.dbOpenDynaset)
                While (asAccRS.EOF = False)
                    vp_SQL = ""
                    vp_SQL = "Insert into invoicewisetaxdetail(transname,invno,invdate,taxpcode,taxname, taxpercent,onamount,netamount,saleamount,taxamount,freesaleamount,mrpvalue, mrpfreevalue," &
                             "mrpqtyfreevalue,totalnetamount,totalsaleamount,  totalfreesaleamount,totalmrpvalue,totalmrpfreevalue,totalmrpqtyfreevalue, type,pcode,pname,cstno,bstno,sdate)" &
                             "values('" & UCase(TQry) & "','" & Replace(asAccRS.Fields("invno").Value & "", "'", "''") & "',#" & Format(asAccRS.Fields("invdate").Value, "MM/dd/yyyy") & "#," &
                             "" & asAccRS.Fields("account").Value & ",'" & Replace(asAccRS.Fields("accountname").Value & "", "'", "''") & "'," & asAccRS.Fields("taxper").Value & "," &
                             "" & Val(Format(asAccRS.Fields("onamount").Value, "#######0.00####")) & "," & Val(Format(asAccRS.Fields("NetAmount").Value, "#######0.00####")) & "," & Val(Format(asAccRS.Fields("SaleAmount").Value, "#######0.00####")) &
                            "," & Val(Format(asAccRS.Fields("taxamount").Value, "#######0.00####")) & "," & Val(Format(asAccRS.Fields("FreeSaleAmount").Value, "#######0.00####")) &
                     "," & Val(Format(asAccRS.Fields("MrpValue").Value, "#######0.00####")) & "," & Val(Format(asAccRS.Fields("MrpFreeValue").Value, "#######0.00####")) &
                   "," & Val(Format(asAccRS.Fields("MrpQtyFreeValue").Value, "#######0.00####")) & "," & Val(Format(asAccRS.Fields("TotalNetAmount").Value, "#######0.00####")) & "," & Val(Format(asAccRS.Fields("TotalSaleAmount").Value, "#######0.00####")) &
                      "," & Val(Format(asAccRS.Fields("TotalFreeSaleAmount").Value, "#######0.00####")) & "," & Val(Format(asAccRS.Fields("TotalMrpValue").Value, "#######0.00####")) &
                       "," & Val(Format(asAccRS.Fields("TotalMrpFreeValue").Value, "#######0.00####")) & "," & Val(Format(asAccRS.Fields("TotalMrpQtyFreeValue").Value, "#######0.00####")) & "," & P_Type &
                        "," & asAccRS.Fields("pcode").Value & ",'" & Replace(asAccRS.Fields("partyname").Value & "", "'", "''") & "','" & Replace(asAccRS.Fields("cstno").Value & "", "'", "''") & "','" & Replace(asAccRS.Fields("bstno").Value & "", "'", "''") & "',#" & Format(asAccRS.Fields("sdate").Value, "MM/dd/yyyy") & "#)"
                    Dbs.Execute(vp_SQL)
                    asAccRS.MoveNext()
                End While
                If asAccRS IsNot Nothing Then asAccRS.Close()
            End If

            pv_FileName = pv_FileName & vbCr & "Vat Calculation End: " & Format(Now, "hh:mm:ss tt")
            ' This runs when at least one invoice number was recorded. The update joins
            ' invoicewisetaxdetail in the VAT file to party in the main file, naming each table by
            ' its file, and copies cstno and bstno onto every stored row whose pcode matches, not
            ' only the rows of this run. asPrint then makes the function return True.
            If InvGroupNoList <> "" Then
                vp_SQL = ""
                Keyfieldss = "'" & Replace(InvGroupNoList, ",", "','") & "'"
                pv_FileName = pv_FileName & vbCr & "Party Updation Start: " & Format(Now, "hh:mm:ss tt")
                vp_SQL = "update  " & WArea & "\" & SVATDBName & ".invoicewisetaxdetail as a inner join  " & pms.fileName & ".party as p on a.pcode=p.pcode set a.cstno=p.cstno, a.bstno=p.bstno"
                Dbs.Execute(vp_SQL)
                pv_FileName = pv_FileName & vbCr & "Party Updation End: " & Format(Now, "hh:mm:ss tt")
                asPrint = True
            End If
            ' This hides the progress window opened before the loop, on the normal path once all
            ' rows are processed.
            If asShowProgress = True Then
                If Val(returnObj) > 0 Then
                    Sk_HideProgressWnd()
                    Exit Function
                Else
                    Sk_HideProgressWnd()
                End If
            End If
        End If
        ' Dbs is closed on the normal path, including when the query returned no rows.
        Dbs.Close()

        pv_FileName = pv_FileName & vbCr & "Cont Vat Database Close End: " & Format(Now, "hh:mm:ss tt")
        ' The return value is asPrint, which is True only when the party update ran.
        asBreakInvoiceInTaxDetails = asPrint : Exit Function
' Abhi is reached only from the progress stop inside the loop. It returns False and resets the
' locals to zero or Nothing.
Abhi:
        ' Result rows already inserted into invoicewisetaxdetail for earlier invoices stay in
        ' place; only the return value reports the stop.
        asBreakInvoiceInTaxDetails = False
        pv_FileName = pv_FileName & vbCr & "Vat Calculation End: " & Format(Now, "hh:mm:ss tt")

        ' The reset covers the amounts, flags, SQL text and recordset references built up during
        ' the run; no database call is made after the label.
        qryvariable = Nothing : vp_AccountOrder = 0 : vp_GotAmount = 0 : vp_OnAmount = 0 : vp_SurTaxAmount = 0 : vp_TaxAmount = 0 : TaxOnBaseAmount = 0 : TaxPost = 0
        LessPerOnAmt = 0 : vp_percentage = 0 : Freevalue = 0 : Quantityvalue = 0 : MyTaxAccountNumber = 0 : myaccountname = Nothing : myinvdate = Nothing : pcode = 0
        vp_accomtaxpercent = 0 : vitaxpervalue = 0 : billInvno = Nothing : Addamount = 0 : DtLessTax = 0 : pbRefno = Nothing : MrpValue = 0 : RateValue = 0
        vibatchnumbervalue = Nothing : VprecposValue = 0 : vp_LessPerOnAmt = 0 : vp_calculateon = 0 : TaxOnFree = 0 : TaxOnRate = 0 : DeductionPercentage = 0 : vp_TaxSur = 0
        taxhead = Nothing : TotaltaxpercolumnnumberValue = 0 : DtAddTax = 0 : returnObj = 0 : msg = Nothing : vp_RecPos = 0 : DiscountValue = 0 : MrpOnFreeValue = 0
        taxvariablemrpvalue = 0 : DeductionAmount = 0 : TaxAmt = 0 : QtyFreeValue = 0 : SaleFreeAmount = 0 : TaxOnAmount = 0 : SaleAmount = 0 : qry_vvTOt = 0
        TotalbeforeaftervalueNumber = 0 : qry_GroupAmount = 0 : CurFld = Nothing : ProgressBar1 = Nothing : SVATDBName = Nothing : vp_SQL = Nothing : TQry = Nothing : Dbs = Nothing
        DBPath = Nothing : vp_SQL1 = Nothing : DBF = Nothing : AccRs = Nothing : RQry = Nothing : pbText = Nothing : pbCount = 0 : pbUpdateNo = 0
        My_discountbillnum = Nothing : casenumber = 0 : Pname = Nothing : xx_SQL = Nothing : Keyfieldss = Nothing : asAccRS = Nothing : asNewRow = False : Mytaxidno = 0
        asSerialNo = 0 : asPrint = False : My_Taxamount = 0 : firstTotal = 0 : My_freetaxamt = 0 : TaxOnMrpFreeValue = 0 : MrpOnQtyFreeValue = 0
    End Function

End Module
