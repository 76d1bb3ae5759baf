' Builds an on-screen ledger for one tax account, party code PC. Each party of account type 20
' becomes a set of SQL column expressions, which then drive union queries over sale, transfer-out,
' credit-note, purchase, transfer-in and debit-note documents and over money, voucher, journal,
' footer and mjournal entries. The opening balance comes either from the party master's opening
' fields or from the same queries run from the year start to the day before the period. A second
' union supplies counter-party names for entry rows, and the results fill a seven-column flex grid
' with a running Dr/Cr balance and a total row.
Option Strict Off
Option Explicit On
Partial Module Module2
    ''' <summary>
    ''' Reads cdt1 and cdt2 as the period bounds and G_Con as the open connection. myform is used
    ''' late-bound and must expose Show, Text, Label3 and MSHFlexGrid1. PC is only read here even
    ''' though it is passed ByRef. It is spliced straight into SQL text and also used as a column
    ''' name, so document amounts are found only when PC is the code of one of the account-type-20
    ''' parties gathered below.
    ''' </summary>
    Public Sub V2Ledger(ByVal myform As Object, ByRef PC As Integer)
        ' With Resume Next, a statement that raises an error is skipped and execution goes on. A
        ' failed field lookup leaves the variable it was assigning to with its earlier value, and
        ' a failed Open leaves its recordset closed, which is what the State = 1 checks further
        ' down detect.
        On Error Resume Next
        ' Variables listed without an As clause are Object under Option Strict Off, so they take
        ' whatever the assigned expression yields.
        Dim sqlstring1, sqlstring2, sqlstring3, sqlstring4, sqlstring5, sqlstring6
        Dim sqlstring71, sqlstring81, sqlstring91, sqlstring1111, sqlstring2111
        Dim sqlstring3111, sqlstring4111, sqlstring51111, sqlstring511111, sqlstring521111
        Dim sqlpf1, sqlpf2, sqlpf3, sqlpf4, sqlpf6, sqlpf7, sqlpf8, sqlpf9, sqlpf10
        Dim mfromtotstring, mfromtotstring1, mfromtotstring2, mfromtotstring3, mfromtotstring4
        Dim mfromtotstringtot, mfromtotstringto
        ' da, db and dg are Object, so they hold the text that Format returns. Comparisons with 0
        ' and additions convert that text back to numbers.
        Dim da, db, dg, dr, drflag
        Dim frstr, fromstr
        ' In a VB.NET comma list ending in As Integer, every name in the list is Integer, not just
        ' the last one.
        Dim id, exeBeginOBrowindex, ii, rr, columnscount As Integer
        Dim strsql As String
        Dim pname As String
        Dim rsparty As New ADODB.Recordset
        Dim rscompany As New ADODB.Recordset
        Dim rsopbal As New ADODB.Recordset
        Dim rsparameter As New ADODB.Recordset

        ' Each recordset is closed if open and replaced by a fresh one before opening. rsopbal
        ' reads the same party table as rsparty and is the copy filtered by pcode later to read
        ' PC's opening fields.
        If rsparty.State = 1 Then
            rsparty.Close()
        End If
        rsparty = Nothing
        rsparty = New ADODB.Recordset
        strsql = "select * from party"
        ' Cursor type 3 is adOpenStatic and lock type -1 is adLockUnspecified. A static cursor
        ' gives a real RecordCount and supports the Filter property, and later steps use both on
        ' these recordsets.
        rsparty.Open(strsql, G_Con, 3, -1)

        If rscompany.State = 1 Then
            rscompany.Close()
        End If
        rscompany = Nothing
        rscompany = New ADODB.Recordset
        strsql = "select * from company"
        rscompany.Open(strsql, G_Con, 3, -1)

        If rsopbal.State = 1 Then
            rsopbal.Close()
        End If
        rsopbal = Nothing
        rsopbal = New ADODB.Recordset
        strsql = "select * from party"
        rsopbal.Open(strsql, G_Con, 3, -1)

        If rsparameter.State = 1 Then
            rsparameter.Close()
        End If
        rsparameter = Nothing
        rsparameter = New ADODB.Recordset
        strsql = "select * from parameter"
        rsparameter.Open(strsql, G_Con, 3, -1)

        Dim rspartyname As New ADODB.Recordset
        Dim rsttleg As New ADODB.Recordset
        Dim billdate1 As Date
        ' vopbanamt accumulates everything written to the debit column and vopbaldrcr everything
        ' written to the credit column, for the total row at the end.
        Dim vopbaldrcr, vopbanamt As Double
        Dim yearfrom As Date
        vopbaldrcr = 0.0
        vopbanamt = 0.0
        Dim rsopenbal As New ADODB.Recordset
        ' colheads has slots 0 to 7; only 1 to 7 are filled.
        Dim colheads(7) As String
        ' Only the first company row is read, and its yearfrom decides where opening balances
        ' begin.
        yearfrom = rscompany.Fields("yearfrom").Value
        Dim mfromtot1 As Double
        Dim level1 As String = ""
        Dim mainparty As String = ""
        Dim selectmnt As String = ""
        Dim outer2 As String = ""
        Dim finalouter2 As String = ""
        Dim outer3 As String = ""
        Dim finalist As String = ""
        Dim partycodeno, fromdebitno, fromdebitnod As Long
        Dim qtybasisvalueinbasic As Boolean = False
        Dim Rstemp1 As New ADODB.Recordset
        Dim rsp As New ADODB.Recordset
        Dim rsmoneyag As New ADODB.Recordset
        Dim rsmoneycr As New ADODB.Recordset

        ' The progress window is opened once here. Each later JK_ReSetProgressbar call that
        ' returns True ends the routine on the spot, leaving the grid as far as it got and without
        ' reaching JK_CloseProgressbar at the end.
        JK_ShowProgressbar("Ledger ", "Preparing...", myform, 0, 0, "", False)

        Dim opfrom As Date = yearfrom
        Dim opto As Date
        ' qtybasisvalueinbasic becomes True when the period starts on or before the year start,
        ' and the opening balance then comes from the party master. Otherwise the opening range
        ' runs from yearfrom through the day before cdt1, both ends inclusive in the BETWEEN
        ' filters. For example, a year starting on day D with cdt1 = D + 60 gives D through D +
        ' 59. In the True case opto only feeds queries whose results are not read.
        If Not (yearfrom < cdt1) Then
            qtybasisvalueinbasic = True
            opto = cdt1
        Else
            opto = cdt1.AddDays(-1)
        End If
        ' datefrom and dateto bound the rows listed in the grid and feed every period query below;
        ' opfrom and opto feed only the opening-balance queries.
        Dim datefrom As Date = cdt1
        Dim dateto As Date = cdt2

        fromdebitno = 0
        fromdebitnod = 0
        ' Lists the parties of account type 20 with their tax percent and GST type, ordered by
        ' name. The DISTINCT sits on the inner select, which also carries the structure name, so
        ' one party can come back in several rows, and each row adds its own fragments in the loop
        ' below. This order fixes the column order of every union branch built later.
        strsql = "select pname,pcode,percent,gsttype from(select distinct party.pname,party.pcode,taxplan.percent,taxplanstructure.StructureName,taxplanstructure.gsttype from ( party left join taxplan on party.pcode=taxplan.account) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where accounttype=20) order by pname"
        rsopenbal = Nothing
        rsopenbal = New ADODB.Recordset
        rsopenbal.Open(strsql, G_Con, 3, -1)
        common.ii = 0
        Dim vpara As String
        ' When no such parties exist, the whole query-building block is skipped and Rstemp1,
        ' rsttleg, rsp, rsmoneyag and rsmoneycr stay unopened. The grid then holds only headings,
        ' the opening row and the total row. The opening balance is non-zero only when
        ' qtybasisvalueinbasic is True and the master row supplies it.
        If Val(rsopenbal.RecordCount) > 0 Then
            While Not rsopenbal.EOF
                ' The progress window is checked once per tax party while the fragments are built.
                If JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then
                    Exit Sub
                End If
                ' The party name becomes part of a bracketed column name, with dots turned into @
                ' and spaces removed. A party 15 named 'Out.Tax A' yields level1 'Out@TaxA' and
                ' the column [15_Out@TaxA]. The joined transaction tables must offer a column with
                ' exactly that name for the queries to run.
                level1 = rsopenbal.Fields("pname").Value.ToString
                level1 = level1.Replace(".", "@").Replace(" ", "")
                ' Val reads the leading number of the code text, so a blank or non-numeric code
                ' gives 0.
                partycodeno = CLng(Val(rsopenbal.Fields("pcode").Value.ToString))
                ' Innermost select list: the named column is summed per party, a null sum becomes
                ' 0, and the result is aliased [PMS2<code>]. Code 15 gives iif(SUM([15_Out@TaxA])
                ' is null,0,SUM([15_Out@TaxA])) as [PMS215]. Every fragment after the first is
                ' prefixed with a comma, and the same If/Else shape builds the five lists below.
                If mainparty = "" Then
                    mainparty = "iif(SUM([" & partycodeno & "_" & level1 & "]) is null,0,SUM([" & partycodeno & "_" & level1 & "])) as [PMS2" & partycodeno & "]"
                Else
                    mainparty = mainparty & "," & "iif(SUM([" & partycodeno & "_" & level1 & "]) is null,0,SUM([" & partycodeno & "_" & level1 & "])) as [PMS2" & partycodeno & "]"
                End If

                ' The middle select reads each [PMS2<code>] again as [PMS4<code>], mapping null to
                ' 0, so the rows that survive its DISTINCT carry a number for every tax party.
                If selectmnt = "" Then
                    selectmnt = "iif(([PMS2" & partycodeno & "]) is null,0,([PMS2" & partycodeno & "])) as [PMS4" & partycodeno & "]"
                Else
                    selectmnt = selectmnt & "," & "iif(([PMS2" & partycodeno & "]) is null,0,([PMS2" & partycodeno & "])) as [PMS4" & partycodeno & "]"
                End If

                ' outer2 totals [PMS4<code>] into [PMS3<code>] with the sign kept. The opening
                ' purchase, transfer-in and credit-note queries use it, and so does every period
                ' document query.
                If outer2 = "" Then
                    outer2 = "SUM([PMS4" & partycodeno & "]) as [PMS3" & partycodeno & "]"
                Else
                    outer2 = outer2 & "," & "SUM([PMS4" & partycodeno & "]) as [PMS3" & partycodeno & "]"
                End If

                ' finalouter2 is the same total multiplied by -1. The opening sale, transfer-out
                ' and debit-note queries use it, so those documents count against the purchase
                ' side. For example, 500 from purchases and 300 from sales for the same account
                ' sum to 500 + (-300) = 200.
                If finalouter2 = "" Then
                    finalouter2 = "SUM([PMS4" & partycodeno & "])*(-1) as [PMS3" & partycodeno & "]"
                Else
                    finalouter2 = finalouter2 & "," & "SUM([PMS4" & partycodeno & "])*(-1) as [PMS3" & partycodeno & "]"
                End If

                ' outer3 supplies a literal 0 for each [PMS3<code>], giving the entry branches
                ' (money, voucher, journal, footer, mjournal) the same tax columns as the document
                ' branches.
                If outer3 = "" Then
                    outer3 = "0 as [PMS3" & partycodeno & "]"
                Else
                    outer3 = outer3 & "," & "0 as [PMS3" & partycodeno & "]"
                End If

                ' finalist is the outermost select list. It sums each [PMS3<code>] across all
                ' union branches and aliases the result with the bare code, for example [15].
                ' Rstemp1.Fields(PC.ToString) and rsttleg.Fields(PC.ToString) find the amount for
                ' the account being shown through that alias.
                If finalist = "" Then
                    finalist = "SUM([PMS3" & partycodeno & "]) as [" & partycodeno & "]"
                Else
                    finalist = finalist & "," & "SUM([PMS3" & partycodeno & "]) as [" & partycodeno & "]"
                End If

                rsopenbal.MoveNext()
            End While

            ' UNION ALL lines columns up by position, so every branch must end with mfromtot3 and
            ' mtotot3. Document branches put 0 in both, while entry branches fill one of them with
            ' a credit or debit sum. The Else cases cover a loop that added no fragments.
            If outer2 <> "" Then
                outer2 = outer2 & "," & "0 as mfromtot3,0 as mtotot3"
            Else
                outer2 = "0 as mfromtot3,0 as mtotot3"
            End If

            If finalouter2 <> "" Then
                finalouter2 = finalouter2 & "," & "0 as mfromtot3,0 as mtotot3"
            Else
                finalouter2 = "0 as mfromtot3,0 as mtotot3"
            End If

            ' The outer select sums those two trailing columns into mfromtot2 (credits) and
            ' mtotot2 (debits); the grid loop reads these for entry rows.
            If finalist <> "" Then
                finalist = finalist & "," & "sum(mfromtot3) as mfromtot2,sum(mtotot3) as mtotot2"
            Else
                finalist = "sum(mfromtot3) as mfromtot2,sum(mtotot3) as mtotot2"
            End If
            If rsopenbal.State = 1 Then rsopenbal.Close()

            sqlstring1 = ""
            ' Opening-range sales. Sale lines are reached through Sale_TaxAc, matching invoice,
            ' product, batch and position, with null positions compared as 0. The middle select
            ' keeps distinct rows per document, product and position, and the outer select negates
            ' through finalouter2. mrsql4 sums tax plans with applicablefor=1 per taxname, and
            ' mrsql4.account=PC keeps only lines whose TAXPER names a plan posted to PC. Dates are
            ' written MM/dd/yyyy between # signs, the order Jet date literals are read in.
            sqlstring1 = "Select " & finalouter2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'S' as doctype,sale.invno,sale.seriesname,sale.csno , sale.invdate, sale.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, sale.gross,sale.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos, product.producttype,product.gstProdCategory, saledetail.batchno,  sale.invtype as StateType, saledetail.quantity ,   saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,saledetail.amount as amt1,saledetail.discount,(saledetail.amount-saledetail.discount) AS ntamt1,(saledetail.freequantity*saledetail.rate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & mainparty & " from ((((( sale left join Sale_TaxAc On sale.invno=Sale_TaxAc.invno )left join party On sale.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN SALEDETAIL On (SALE_TAXaC.INVNO=SALEDETAIL.INVNO And SALE_TAXaC.PNO1=SALEDETAIL.PNO1 And SALE_TAXaC.BATCHNO=SALEDETAIL.BATCHNO And iif(sale_taxac.prodpos Is null,0,sale_taxac.prodpos)=iif(saledetail.productpos Is null,0,saledetail.productpos)))   left join product On Saledetail.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where sale.invdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "#  group by SALE.invno,sale.seriesname,sale.csno , sale.invdate, sale.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, sale.gross,sale.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos, product.producttype,product.gstProdCategory, saledetail.batchno,  sale.invtype, saledetail.quantity ,  saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,saledetail.amount,saledetail.discount,saledetail.freequantity,saledetail.rate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            sqlstring2 = ""
            ' Transfer-outs follow the same shape through TOUT_TaxAc, are negated, and count only
            ' when postinginaccount is True.
            sqlstring2 = "Select " & finalouter2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'S' as doctype,TRANSFEROUT.invno,TRANSFEROUT.seriesname,TRANSFEROUT.csno , TRANSFEROUT.invdate, TRANSFEROUT.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFEROUT.gross,TRANSFEROUT.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  TRANSFEROUTDETAIL.TAXPER ,TOUT_taxac.prodpos,TRANSFEROUTDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFEROUTDETAIL.batchno,  TRANSFEROUT.invtype as StateType, TRANSFEROUTDETAIL.quantity ,   TRANSFEROUTDETAIL.freequantity , TRANSFEROUTDETAIL.repqty, TRANSFEROUTDETAIL.tax , TRANSFEROUTDETAIL.discountrs, TRANSFEROUTDETAIL.DisForNet,TRANSFEROUTDETAIL.amount as amt1,TRANSFEROUTDETAIL.discount,(TRANSFEROUTDETAIL.amount-TRANSFEROUTDETAIL.discount) AS ntamt1,(TRANSFEROUTDETAIL.freequantity*TRANSFEROUTDETAIL.rate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & mainparty & " from ((((( TRANSFEROUT left join TOUT_TaxAc On TRANSFEROUT.invno=TOUT_TaxAc.invno )left join party On TRANSFEROUT.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN TRANSFEROUTDETAIL On (TOUT_TAXaC.INVNO=TRANSFEROUTDETAIL.INVNO And TOUT_TAXaC.PNO1=TRANSFEROUTDETAIL.PNO1 And TOUT_TAXaC.BATCHNO=TRANSFEROUTDETAIL.BATCHNO And iif(TOUT_taxac.prodpos Is null,0,TOUT_taxac.prodpos)=iif(TRANSFEROUTDETAIL.productpos Is null,0,TRANSFEROUTDETAIL.productpos)))   left join product On TRANSFEROUTDETAIL.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where TRANSFEROUT.postinginaccount=True AND TRANSFEROUT.invdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "#  group by TRANSFEROUT.invno,TRANSFEROUT.seriesname,TRANSFEROUT.csno , TRANSFEROUT.invdate, TRANSFEROUT.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFEROUT.gross,TRANSFEROUT.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,TRANSFEROUTDETAIL.TAXPER ,TOUT_taxac.prodpos,TRANSFEROUTDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFEROUTDETAIL.batchno,  TRANSFEROUT.invtype, TRANSFEROUTDETAIL.quantity ,  TRANSFEROUTDETAIL.freequantity , TRANSFEROUTDETAIL.repqty, TRANSFEROUTDETAIL.tax , TRANSFEROUTDETAIL.discountrs, TRANSFEROUTDETAIL.DisForNet,TRANSFEROUTDETAIL.amount,TRANSFEROUTDETAIL.discount,TRANSFEROUTDETAIL.freequantity,TRANSFEROUTDETAIL.rate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            sqlstring3 = ""
            ' Credit notes take TAXPER from taxtype and keep their sign through outer2, so they
            ' offset sales in the opening sum. The extra join to sale matches retinvno either
            ' whole or with its first five characters dropped (Mid from position 6); no sale
            ' column is selected from it. Only posted credit notes count.
            sqlstring3 = "Select " & outer2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'S' as doctype, Credit.creditno as invno,'' as seriesname,credit.csno ,Credit.creditdate as invdate, Credit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, Credit.gross,Credit.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  CreditDETAIL.taxtype as TAXPER ,Credit_taxac.prodpos,Creditdetail.productpos, product.producttype,product.gstProdCategory, Creditdetail.batchno,  '' as StateType, Creditdetail.quantity ,   Creditdetail.quantityfree as freequantity , Creditdetail.qtyrepl as repqty, Creditdetail.taxamount as tax , Creditdetail.discount as discountrs, '0.00' as DisForNet,Creditdetail.amount as amt1,Creditdetail.discount,(Creditdetail.amount-Creditdetail.discount) AS ntamt1,(Creditdetail.quantityfree*Creditdetail.rate1) as frvalue,Creditdetail.quantity AS [crd qty],Creditdetail.amount as [crd amt], " & mainparty & " from (((((( Credit left join Credit_TaxAc On Credit.Creditno=Credit_TaxAc.invno )left join party On Credit.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN CreditDETAIL On (Credit_TAXaC.INVNO=CreditDETAIL.CreditNO And Credit_TAXaC.PNO1=CreditDETAIL.PNO1 And Credit_TAXaC.BATCHNO=CreditDETAIL.BATCHNO And iif(Credit_taxac.prodpos Is null,0,Credit_taxac.prodpos)=iif(Creditdetail.productpos Is null,0,Creditdetail.productpos)))   left join product On Creditdetail.pno1=product.pno1) left join sale on (mid(creditdetail.retinvno,6,len(creditdetail.retinvno))=sale.invno or creditdetail.retinvno=sale.invno))left join [unit] on product.unit=[unit].unitno where Credit.postinginaccount=True AND Credit.Creditdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "#  group by Credit.creditno,Credit.csno ,Credit.creditdate, Credit.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, Credit.gross,Credit.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,CreditDETAIL.TAXTYPE ,Credit_taxac.prodpos,Creditdetail.productpos, product.producttype,product.gstProdCategory, Creditdetail.batchno, Creditdetail.quantity ,  Creditdetail.quantityfree , Creditdetail.qtyrepl, Creditdetail.taxamount , Creditdetail.discount,Creditdetail.amount,Creditdetail.quantityfree,Creditdetail.rate1 ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            sqlstring4 = ""
            ' Purchases use qtybilled, qtyfree and total in place of the sale columns, apply tax
            ' plans with applicablefor=2, and keep their sign. Like sales, they are not filtered
            ' on postinginaccount.
            sqlstring4 = "Select " & outer2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'S' as doctype,purchase.sno as invno,purchase.sdate as invdate,purchase.sno,purchase.sdate,purchase.autoinc as csno, purchase.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, purchase.gross,purchase.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  PURCHASEDETAIL.TAXPER ,pur_taxac.prodpos,purchasedetail.productpos, product.producttype,product.gstProdCategory, purchasedetail.batchno , purchasedetail.qtybilled as quantity ,   purchasedetail.qtyfree as freequantity , purchasedetail.qtyrepl as repqty, purchasedetail.tax , 0 as discountrs, 0 as DisForNet,purchasedetail.total as amt1,purchasedetail.discountamount as discount,(purchasedetail.total-purchasedetail.discountamount) AS ntamt1,(purchasedetail.qtyfree*purchasedetail.purchaserate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & mainparty & " from ((((( purchase left join pur_TaxAc On purchase.sno=pur_TaxAc.invno )left join party On purchase.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN purchaseDETAIL On (pur_TAXaC.INVNO=purchaseDETAIL.sNO And pur_TAXaC.PNO1=purchaseDETAIL.PNO1 And pur_TAXaC.BATCHNO=purchaseDETAIL.BATCHNO And iif(pur_taxac.prodpos Is null,0,pur_taxac.prodpos)=iif(purchasedetail.productpos Is null,0,purchasedetail.productpos)))   left join product On purchasedetail.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where purchase.sdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "#  group by purchase.sno,purchase.sdate,purchase.autoinc, purchase.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, purchase.gross,purchase.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,purchaseDETAIL.TAXPER ,pur_taxac.prodpos,purchasedetail.productpos, product.producttype,product.gstProdCategory, purchasedetail.batchno, purchasedetail.qtybilled ,  purchasedetail.qtyfree , purchasedetail.qtyrepl, purchasedetail.tax ,purchasedetail.total,purchasedetail.discountamount,purchasedetail.qtyfree,purchasedetail.purchaserate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            sqlstring5 = ""
            ' Transfer-ins repeat the purchase shape through TRANSFERIN and TIN_TaxAc, restricted
            ' to posted documents.
            sqlstring5 = "Select " & outer2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'S' as doctype,TRANSFERIN.sno as invno,TRANSFERIN.sdate as invdate,TRANSFERIN.sno,TRANSFERIN.sdate,TRANSFERIN.autoinc as csno, TRANSFERIN.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFERIN.gross,TRANSFERIN.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  TRANSFERINDETAIL.TAXPER ,TIN_taxac.prodpos,TRANSFERINDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFERINDETAIL.batchno , TRANSFERINDETAIL.qtybilled as quantity ,   TRANSFERINDETAIL.qtyfree as freequantity , TRANSFERINDETAIL.qtyrepl as repqty, TRANSFERINDETAIL.tax , 0 as discountrs, 0 as DisForNet,TRANSFERINDETAIL.total as amt1,TRANSFERINDETAIL.discountamount as discount,(TRANSFERINDETAIL.total-TRANSFERINDETAIL.discountamount) AS ntamt1,(TRANSFERINDETAIL.qtyfree*TRANSFERINDETAIL.purchaserate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & mainparty & " from ((((( TRANSFERIN left join TIN_TaxAc On TRANSFERIN.sno=TIN_TaxAc.invno )left join party On TRANSFERIN.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN TRANSFERINDETAIL On (TIN_TAXaC.INVNO=TRANSFERINDETAIL.sNO And TIN_TAXaC.PNO1=TRANSFERINDETAIL.PNO1 And TIN_TAXaC.BATCHNO=TRANSFERINDETAIL.BATCHNO And iif(TIN_taxac.prodpos Is null,0,TIN_taxac.prodpos)=iif(TRANSFERINDETAIL.productpos Is null,0,TRANSFERINDETAIL.productpos)))   left join product On TRANSFERINDETAIL.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where TRANSFERIN.postinginaccount=True AND TRANSFERIN.sdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "#  group by TRANSFERIN.sno,TRANSFERIN.sdate,TRANSFERIN.autoinc, TRANSFERIN.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFERIN.gross,TRANSFERIN.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,TRANSFERINDETAIL.TAXPER ,TIN_taxac.prodpos,TRANSFERINDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFERINDETAIL.batchno, TRANSFERINDETAIL.qtybilled ,  TRANSFERINDETAIL.qtyfree , TRANSFERINDETAIL.qtyrepl, TRANSFERINDETAIL.tax ,TRANSFERINDETAIL.total,TRANSFERINDETAIL.discountamount,TRANSFERINDETAIL.qtyfree,TRANSFERINDETAIL.purchaserate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            sqlstring6 = ""
            ' Debit notes use applicablefor=2 and are negated, offsetting purchases. The purchase
            ' join compares retinvno & retinvdate with invno & invdate as concatenated text, and
            ' nothing is selected from it.
            sqlstring6 = "Select " & finalouter2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'S' as doctype, Debit.creditno as invno,Debit.creditdate as invdate, Debit.creditno as sno,Debit.creditdate as sdate,Debit.csno, Debit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, Debit.gross,Debit.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  DebitDETAIL.taxtype as TAXPER ,Debit_taxac.prodpos,Debitdetail.productpos, product.producttype,product.gstProdCategory, Debitdetail.batchno, Debitdetail.quantity ,   Debitdetail.quantityfree as freequantity , 0 as repqty, Debitdetail.taxamount as tax , 0 as discountrs, '0.00' as DisForNet,Debitdetail.amount as amt1,Debitdetail.discount,(Debitdetail.amount-Debitdetail.discount) AS ntamt1,(Debitdetail.quantityfree*Debitdetail.rate1) as frvalue,Debitdetail.quantity AS [crd qty],Debitdetail.amount as [crd amt], " & mainparty & " from (((((( Debit left join Debit_TaxAc On Debit.Creditno=Debit_TaxAc.invno )left join party On Debit.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN DebitDETAIL On (Debit_TAXaC.INVNO=DebitDETAIL.CreditNO And Debit_TAXaC.PNO1=DebitDETAIL.PNO1 And Debit_TAXaC.BATCHNO=DebitDETAIL.BATCHNO And iif(Debit_taxac.prodpos Is null,0,Debit_taxac.prodpos)=iif(Debitdetail.productpos Is null,0,Debitdetail.productpos)))   left join product On Debitdetail.pno1=product.pno1) left join purchase on (Debitdetail.retinvno & Debitdetail.retinvdate=purchase.invno & purchase.invdate))left join [unit] on product.unit=[unit].unitno where Debit.postinginaccount=True AND Debit.Creditdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "#  group by Debit.creditno ,Debit.creditdate , Debit.creditno ,Debit.creditdate,Debit.csno, Debit.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, Debit.gross,Debit.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,DebitDETAIL.TAXTYPE ,Debit_taxac.prodpos,Debitdetail.productpos, product.producttype,product.gstProdCategory, Debitdetail.batchno, Debitdetail.quantity ,  Debitdetail.quantityfree , Debitdetail.taxamount , Debitdetail.discount,Debitdetail.amount,Debitdetail.quantityfree,Debitdetail.rate1 ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            ' The opening union runs only when the period starts after the year start. Its outer
            ' select has no GROUP BY, so it returns one row whose [PC] column holds purchases +
            ' transfer-ins + credit notes - sales - transfer-outs - debit notes for the opening
            ' range. Opening-range money entries are applied later from rsmoneyag and rsmoneycr.
            If Not qtybasisvalueinbasic Then
                strsql = "Select " & finalist & " from( " & sqlstring4 & " union all " & sqlstring5 & " union all " & sqlstring3 & " union all " & sqlstring1 & " union all " & sqlstring2 & " union all " & sqlstring6 & ") "
                Rstemp1.Open(strsql, G_Con, 3, -1)
            End If

            ' Checkpoint between the opening query and the period queries.
            If JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then
                Exit Sub
            End If

            ' The six document strings are rebuilt for the listing period. Their opening text has
            ' already been used to open Rstemp1 and is not read again.
            sqlstring1 = ""
            ' Sales become doctype 'C' with invno 'SALE-' & number; the inner select calls the
            ' prefixed number inv1 and the middle one renames it invno. The closing GROUP BY on
            ' the header columns folds all lines of one invoice into one row, with each account's
            ' tax summed into [PMS3<code>]. Two lines carrying 9 and 4.5 in the account's column
            ' give 13.5 for that sale. Amounts keep their sign here because the grid loop applies
            ' debit or credit by doctype.
            sqlstring1 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & outer2 & " from(Select distinct doctype,inv1 as invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'C' as doctype,'SALE-' & sale.invno as inv1,sale.seriesname,sale.csno , sale.invdate, sale.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, sale.gross,sale.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos, product.producttype,product.gstProdCategory, saledetail.batchno,  sale.invtype as StateType, saledetail.quantity ,   saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,saledetail.amount as amt1,saledetail.discount,(saledetail.amount-saledetail.discount) AS ntamt1,(saledetail.freequantity*saledetail.rate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & mainparty & " from ((((( sale left join Sale_TaxAc On sale.invno=Sale_TaxAc.invno )left join party On sale.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN SALEDETAIL On (SALE_TAXaC.INVNO=SALEDETAIL.INVNO And SALE_TAXaC.PNO1=SALEDETAIL.PNO1 And SALE_TAXaC.BATCHNO=SALEDETAIL.BATCHNO And iif(sale_taxac.prodpos Is null,0,sale_taxac.prodpos)=iif(saledetail.productpos Is null,0,saledetail.productpos)))   left join product On Saledetail.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where sale.invdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "#  group by SALE.invno,sale.seriesname,sale.csno , sale.invdate, sale.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, sale.gross,sale.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos, product.producttype,product.gstProdCategory, saledetail.batchno,  sale.invtype, saledetail.quantity ,  saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,saledetail.amount,saledetail.discount,saledetail.freequantity,saledetail.rate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            sqlstring2 = ""
            ' Transfer-outs become doctype 'D' with the 'TOUT-' prefix, posted documents only.
            sqlstring2 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & outer2 & " from(Select distinct doctype,inv1 AS invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'D' as doctype,'TOUT-' & TRANSFEROUT.invno as inv1,TRANSFEROUT.seriesname,TRANSFEROUT.csno , TRANSFEROUT.invdate, TRANSFEROUT.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFEROUT.gross,TRANSFEROUT.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  TRANSFEROUTDETAIL.TAXPER ,TOUT_taxac.prodpos,TRANSFEROUTDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFEROUTDETAIL.batchno,  TRANSFEROUT.invtype as StateType, TRANSFEROUTDETAIL.quantity ,   TRANSFEROUTDETAIL.freequantity , TRANSFEROUTDETAIL.repqty, TRANSFEROUTDETAIL.tax , TRANSFEROUTDETAIL.discountrs, TRANSFEROUTDETAIL.DisForNet,TRANSFEROUTDETAIL.amount as amt1,TRANSFEROUTDETAIL.discount,(TRANSFEROUTDETAIL.amount-TRANSFEROUTDETAIL.discount) AS ntamt1,(TRANSFEROUTDETAIL.freequantity*TRANSFEROUTDETAIL.rate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & mainparty & " from ((((( TRANSFEROUT left join TOUT_TaxAc On TRANSFEROUT.invno=TOUT_TaxAc.invno )left join party On TRANSFEROUT.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN TRANSFEROUTDETAIL On (TOUT_TAXaC.INVNO=TRANSFEROUTDETAIL.INVNO And TOUT_TAXaC.PNO1=TRANSFEROUTDETAIL.PNO1 And TOUT_TAXaC.BATCHNO=TRANSFEROUTDETAIL.BATCHNO And iif(TOUT_taxac.prodpos Is null,0,TOUT_taxac.prodpos)=iif(TRANSFEROUTDETAIL.productpos Is null,0,TRANSFEROUTDETAIL.productpos)))   left join product On TRANSFEROUTDETAIL.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where TRANSFEROUT.postinginaccount=True AND TRANSFEROUT.invdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "#  group by TRANSFEROUT.invno,TRANSFEROUT.seriesname,TRANSFEROUT.csno , TRANSFEROUT.invdate, TRANSFEROUT.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFEROUT.gross,TRANSFEROUT.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,TRANSFEROUTDETAIL.TAXPER ,TOUT_taxac.prodpos,TRANSFEROUTDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFEROUTDETAIL.batchno,  TRANSFEROUT.invtype, TRANSFEROUTDETAIL.quantity ,  TRANSFEROUTDETAIL.freequantity , TRANSFEROUTDETAIL.repqty, TRANSFEROUTDETAIL.tax , TRANSFEROUTDETAIL.discountrs, TRANSFEROUTDETAIL.DisForNet,TRANSFEROUTDETAIL.amount,TRANSFEROUTDETAIL.discount,TRANSFEROUTDETAIL.freequantity,TRANSFEROUTDETAIL.rate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            sqlstring3 = ""
            ' Credit notes become doctype 'E' with the 'CDT-' prefix; the prefix is added in the
            ' innermost select, which already names the column invno.
            sqlstring3 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & outer2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'E' as doctype,'CDT-' & Credit.creditno as invno,'' as seriesname,credit.csno ,Credit.creditdate as invdate, Credit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, Credit.gross,Credit.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  CreditDETAIL.taxtype as TAXPER ,Credit_taxac.prodpos,Creditdetail.productpos, product.producttype,product.gstProdCategory, Creditdetail.batchno,  '' as StateType, Creditdetail.quantity ,   Creditdetail.quantityfree as freequantity , Creditdetail.qtyrepl as repqty, Creditdetail.taxamount as tax , Creditdetail.discount as discountrs, '0.00' as DisForNet,Creditdetail.amount as amt1,Creditdetail.discount,(Creditdetail.amount-Creditdetail.discount) AS ntamt1,(Creditdetail.quantityfree*Creditdetail.rate1) as frvalue,Creditdetail.quantity AS [crd qty],Creditdetail.amount as [crd amt], " & mainparty & " from (((((( Credit left join Credit_TaxAc On Credit.Creditno=Credit_TaxAc.invno )left join party On Credit.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN CreditDETAIL On (Credit_TAXaC.INVNO=CreditDETAIL.CreditNO And Credit_TAXaC.PNO1=CreditDETAIL.PNO1 And Credit_TAXaC.BATCHNO=CreditDETAIL.BATCHNO And iif(Credit_taxac.prodpos Is null,0,Credit_taxac.prodpos)=iif(Creditdetail.productpos Is null,0,Creditdetail.productpos)))   left join product On Creditdetail.pno1=product.pno1) left join sale on (mid(creditdetail.retinvno,6,len(creditdetail.retinvno))=sale.invno or creditdetail.retinvno=sale.invno))left join [unit] on product.unit=[unit].unitno where Credit.postinginaccount=True AND Credit.Creditdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "#  group by Credit.creditno,Credit.csno ,Credit.creditdate, Credit.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, Credit.gross,Credit.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,CreditDETAIL.TAXTYPE ,Credit_taxac.prodpos,Creditdetail.productpos, product.producttype,product.gstProdCategory, Creditdetail.batchno, Creditdetail.quantity ,  Creditdetail.quantityfree , Creditdetail.qtyrepl, Creditdetail.taxamount , Creditdetail.discount,Creditdetail.amount,Creditdetail.quantityfree,Creditdetail.rate1 ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            sqlstring4 = ""
            ' Purchases become doctype 'A' with the 'PUR-' prefix, using the purchase-side tax
            ' plans (applicablefor=2).
            sqlstring4 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & outer2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'A' as doctype,'PUR-' & purchase.sno as invno,purchase.sdate as invdate,purchase.sno,purchase.sdate,purchase.autoinc as csno, purchase.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, purchase.gross,purchase.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  PURCHASEDETAIL.TAXPER ,pur_taxac.prodpos,purchasedetail.productpos, product.producttype,product.gstProdCategory, purchasedetail.batchno , purchasedetail.qtybilled as quantity ,   purchasedetail.qtyfree as freequantity , purchasedetail.qtyrepl as repqty, purchasedetail.tax , 0 as discountrs, 0 as DisForNet,purchasedetail.total as amt1,purchasedetail.discountamount as discount,(purchasedetail.total-purchasedetail.discountamount) AS ntamt1,(purchasedetail.qtyfree*purchasedetail.purchaserate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & mainparty & " from ((((( purchase left join pur_TaxAc On purchase.sno=pur_TaxAc.invno )left join party On purchase.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN purchaseDETAIL On (pur_TAXaC.INVNO=purchaseDETAIL.sNO And pur_TAXaC.PNO1=purchaseDETAIL.PNO1 And pur_TAXaC.BATCHNO=purchaseDETAIL.BATCHNO And iif(pur_taxac.prodpos Is null,0,pur_taxac.prodpos)=iif(purchasedetail.productpos Is null,0,purchasedetail.productpos)))   left join product On purchasedetail.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where purchase.sdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "#  group by purchase.sno,purchase.sdate,purchase.autoinc, purchase.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, purchase.gross,purchase.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,purchaseDETAIL.TAXPER ,pur_taxac.prodpos,purchasedetail.productpos, product.producttype,product.gstProdCategory, purchasedetail.batchno, purchasedetail.qtybilled ,  purchasedetail.qtyfree , purchasedetail.qtyrepl, purchasedetail.tax ,purchasedetail.total,purchasedetail.discountamount,purchasedetail.qtyfree,purchasedetail.purchaserate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            sqlstring5 = ""
            ' Transfer-ins become doctype 'B' with the 'TIN-' prefix, posted documents only.
            sqlstring5 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & outer2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'B' as doctype,'TIN-' & TRANSFERIN.sno as invno,TRANSFERIN.sdate as invdate,TRANSFERIN.sno,TRANSFERIN.sdate,TRANSFERIN.autoinc as csno, TRANSFERIN.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFERIN.gross,TRANSFERIN.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  TRANSFERINDETAIL.TAXPER ,TIN_taxac.prodpos,TRANSFERINDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFERINDETAIL.batchno , TRANSFERINDETAIL.qtybilled as quantity ,   TRANSFERINDETAIL.qtyfree as freequantity , TRANSFERINDETAIL.qtyrepl as repqty, TRANSFERINDETAIL.tax , 0 as discountrs, 0 as DisForNet,TRANSFERINDETAIL.total as amt1,TRANSFERINDETAIL.discountamount as discount,(TRANSFERINDETAIL.total-TRANSFERINDETAIL.discountamount) AS ntamt1,(TRANSFERINDETAIL.qtyfree*TRANSFERINDETAIL.purchaserate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & mainparty & " from ((((( TRANSFERIN left join TIN_TaxAc On TRANSFERIN.sno=TIN_TaxAc.invno )left join party On TRANSFERIN.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN TRANSFERINDETAIL On (TIN_TAXaC.INVNO=TRANSFERINDETAIL.sNO And TIN_TAXaC.PNO1=TRANSFERINDETAIL.PNO1 And TIN_TAXaC.BATCHNO=TRANSFERINDETAIL.BATCHNO And iif(TIN_taxac.prodpos Is null,0,TIN_taxac.prodpos)=iif(TRANSFERINDETAIL.productpos Is null,0,TRANSFERINDETAIL.productpos)))   left join product On TRANSFERINDETAIL.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where TRANSFERIN.postinginaccount=True AND TRANSFERIN.sdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "#  group by TRANSFERIN.sno,TRANSFERIN.sdate,TRANSFERIN.autoinc, TRANSFERIN.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFERIN.gross,TRANSFERIN.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,TRANSFERINDETAIL.TAXPER ,TIN_taxac.prodpos,TRANSFERINDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFERINDETAIL.batchno, TRANSFERINDETAIL.qtybilled ,  TRANSFERINDETAIL.qtyfree , TRANSFERINDETAIL.qtyrepl, TRANSFERINDETAIL.tax ,TRANSFERINDETAIL.total,TRANSFERINDETAIL.discountamount,TRANSFERINDETAIL.qtyfree,TRANSFERINDETAIL.purchaserate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            sqlstring6 = ""
            ' Debit notes become doctype 'F' with the 'DBT-' prefix, posted only and matched
            ' against purchase-side tax plans.
            sqlstring6 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & outer2 & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & selectmnt & " from(  Select distinct 'F' as doctype,'DBT-' & Debit.creditno as invno,Debit.creditdate as invdate, Debit.creditno as sno,Debit.creditdate as sdate,Debit.csno, Debit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, Debit.gross,Debit.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  DebitDETAIL.taxtype as TAXPER ,Debit_taxac.prodpos,Debitdetail.productpos, product.producttype,product.gstProdCategory, Debitdetail.batchno, Debitdetail.quantity ,   Debitdetail.quantityfree as freequantity , 0 as repqty, Debitdetail.taxamount as tax , 0 as discountrs, '0.00' as DisForNet,Debitdetail.amount as amt1,Debitdetail.discount,(Debitdetail.amount-Debitdetail.discount) AS ntamt1,(Debitdetail.quantityfree*Debitdetail.rate1) as frvalue,Debitdetail.quantity AS [crd qty],Debitdetail.amount as [crd amt], " & mainparty & " from (((((( Debit left join Debit_TaxAc On Debit.Creditno=Debit_TaxAc.invno )left join party On Debit.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN DebitDETAIL On (Debit_TAXaC.INVNO=DebitDETAIL.CreditNO And Debit_TAXaC.PNO1=DebitDETAIL.PNO1 And Debit_TAXaC.BATCHNO=DebitDETAIL.BATCHNO And iif(Debit_taxac.prodpos Is null,0,Debit_taxac.prodpos)=iif(Debitdetail.productpos Is null,0,Debitdetail.productpos)))   left join product On Debitdetail.pno1=product.pno1) left join purchase on (Debitdetail.retinvno & Debitdetail.retinvdate=purchase.invno & purchase.invdate))left join [unit] on product.unit=[unit].unitno where Debit.postinginaccount=True AND Debit.Creditdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "#  group by Debit.creditno ,Debit.creditdate , Debit.creditno ,Debit.creditdate,Debit.csno, Debit.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, Debit.gross,Debit.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,DebitDETAIL.TAXTYPE ,Debit_taxac.prodpos,Debitdetail.productpos, product.producttype,product.gstProdCategory, Debitdetail.batchno, Debitdetail.quantity ,  Debitdetail.quantityfree , Debitdetail.taxamount , Debitdetail.discount,Debitdetail.amount,Debitdetail.quantityfree,Debitdetail.rate1 ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            ' Credit-side entries of PC in the period: one row per money receipt (G, 'MRT-'),
            ' voucher (H, 'VCH-'), journal (J, 'JRL-'), footer detail (K, 'FOOTR-') and mjournal
            ' (L, 'MJRL-'). Each row sums cramount over lines whose acctype is CR in any letter
            ' case into mfromtot3, with 0 in mtotot3 and in every tax column. PC sits inside IN
            ' (...), which with one code acts as equality.
            sqlstring71 = "select 'G' as doctype,'MRT-' & [money].mno as invno,[money].mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,[money].narration as remarks,[money].csno,moneydetail.acctype as acctype3," & outer3 & ",sum(moneydetail.cramount) as mfromtot3,0 as mtotot3 from ([money] left join moneydetail on [money].mno=moneydetail.mno)Left join party on moneydetail.pcode=party.pcode where ucase(moneydetail.acctype)='CR' and [money].mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and moneydetail.pcode in (" & PC & ") group by [money].mno,[money].mdate,party.pcode,party.pname ,[money].narration ,[money].csno,moneydetail.acctype "
            sqlstring81 = "select 'H' as doctype,'VCH-' & voucher.mno as invno,voucher.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,voucher.narration as remarks,voucher.csno,voucherdetail.acctype as acctype3," & outer3 & ",sum(voucherdetail.cramount) as mfromtot3,0 as mtotot3 from (voucher left join voucherdetail on voucher.mno=voucherdetail.mno)Left join party on voucherdetail.pcode=party.pcode where ucase(voucherdetail.acctype)='CR' and voucher.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and voucherdetail.pcode in (" & PC & ") group by voucher.mno ,voucher.mdate,party.pcode,party.pname ,voucher.narration ,voucher.csno,voucherdetail.acctype "
            sqlstring91 = "select 'J' as doctype,'JRL-' & journal.mno as invno,journal.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,journal.narration as remarks,journal.csno,journaldetail.acctype as acctype3," & outer3 & ",sum(journaldetail.cramount) as mfromtot3,0 as mtotot3 from (journal left join journaldetail on journal.mno=journaldetail.mno)Left join party on journaldetail.pcode=party.pcode where ucase(journaldetail.acctype)='CR' and journal.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and journaldetail.pcode in (" & PC & ") group by journal.mno ,journal.mdate,party.pcode,party.pname ,journal.narration ,journal.csno,journaldetail.acctype "
            ' Footer detail has no header table, so its own mno, mdate and remarks stand in for
            ' the header fields and its AutoInc serves as csno.
            sqlstring1111 = "select 'K' as doctype,'FOOTR-' & footerdetail.mno as invno,footerdetail.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,footerdetail.remarks,footerdetail.AutoInc as csno,footerdetail.acctype as acctype3," & outer3 & ",sum(footerdetail.cramount) as mfromtot3,0 as mtotot3 from footerdetail Left join party on footerdetail.pcode=party.pcode where ucase(footerdetail.acctype)='CR' and footerdetail.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and footerdetail.pcode in (" & PC & ") group by footerdetail.mno ,footerdetail.mdate,party.pcode,party.pname ,footerdetail.remarks ,footerdetail.autoinc,footerdetail.acctype "
            sqlstring2111 = "select 'L' as doctype,'MJRL-' & mjournal.mno as invno,mjournal.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,mjournal.narration as remarks,mjournal.csno,mjournaldetail.acctype as acctype3," & outer3 & ",sum(mjournaldetail.cramount) as mfromtot3,0 as mtotot3 from (mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno)Left join party on mjournaldetail.pcode=party.pcode where ucase(mjournaldetail.acctype)='CR' and mjournal.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and mjournaldetail.pcode in (" & PC & ") group by mjournal.mno ,mjournal.mdate,party.pcode,party.pname ,mjournal.narration ,mjournal.csno,mjournaldetail.acctype "

            ' Debit-side mirror: lines with acctype DR sum dramount into mtotot3 and put 0 in
            ' mfromtot3. An entry with both CR and DR lines for PC yields two rows, told apart
            ' later by acctype3.
            sqlstring3111 = "select 'G' as doctype,'MRT-' & [money].mno as invno,[money].mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,[money].narration as remarks,[money].csno,moneydetail.acctype as acctype3," & outer3 & ",0 as mfromtot3,sum(moneydetail.dramount) as mtotot3 from ([money] left join moneydetail on [money].mno=moneydetail.mno)Left join party on moneydetail.pcode=party.pcode where ucase(moneydetail.acctype)='DR' and [money].mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and moneydetail.pcode in (" & PC & ") group by [money].mno,[money].mdate,party.pcode,party.pname ,[money].narration ,[money].csno,moneydetail.acctype "
            sqlstring4111 = "select 'H' as doctype,'VCH-' & voucher.mno as invno,voucher.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,voucher.narration as remarks,voucher.csno,voucherdetail.acctype as acctype3," & outer3 & ",0 as mfromtot3,sum(voucherdetail.dramount) as mtotot3 from (voucher left join voucherdetail on voucher.mno=voucherdetail.mno)Left join party on voucherdetail.pcode=party.pcode where ucase(voucherdetail.acctype)='DR' and voucher.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and voucherdetail.pcode in (" & PC & ") group by voucher.mno ,voucher.mdate,party.pcode,party.pname ,voucher.narration ,voucher.csno,voucherdetail.acctype "
            sqlstring51111 = "select 'J' as doctype,'JRL-' & journal.mno as invno,journal.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,journal.narration as remarks,journal.csno,journaldetail.acctype as acctype3," & outer3 & ",0 as mfromtot3,sum(journaldetail.dramount) as mtotot3 from (journal left join journaldetail on journal.mno=journaldetail.mno)Left join party on journaldetail.pcode=party.pcode where ucase(journaldetail.acctype)='DR' and journal.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and journaldetail.pcode in (" & PC & ") group by journal.mno ,journal.mdate,party.pcode,party.pname ,journal.narration ,journal.csno,journaldetail.acctype "
            sqlstring511111 = "select 'K' as doctype,'FOOTR-' & footerdetail.mno as invno,footerdetail.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,footerdetail.remarks,footerdetail.AutoInc as csno,footerdetail.acctype as acctype3," & outer3 & ",0 as mfromtot3,sum(footerdetail.dramount) as mtotot3 from footerdetail Left join party on footerdetail.pcode=party.pcode where ucase(footerdetail.acctype)='DR' and footerdetail.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and footerdetail.pcode in (" & PC & ") group by footerdetail.mno ,footerdetail.mdate,party.pcode,party.pname ,footerdetail.remarks ,footerdetail.autoinc,footerdetail.acctype "
            sqlstring521111 = "select 'L' as doctype,'MJRL-' & mjournal.mno as invno,mjournal.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,mjournal.narration as remarks,mjournal.csno,mjournaldetail.acctype as acctype3," & outer3 & ",0 as mfromtot3,sum(mjournaldetail.dramount) as mtotot3 from (mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno)Left join party on mjournaldetail.pcode=party.pcode where ucase(mjournaldetail.acctype)='DR' and mjournal.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# and mjournaldetail.pcode in (" & PC & ") group by mjournal.mno ,mjournal.mdate,party.pcode,party.pname ,mjournal.narration ,mjournal.csno,mjournaldetail.acctype "

            ' The final ledger query unions all sixteen branches and regroups by header plus
            ' acctype3, so each document is one row and each entry one row per side. Ordering is
            ' by date, then doctype letter, then the numeric value of csno. On one day, purchases
            ' (A) come before transfer-ins (B), sales (C), transfer-outs (D), credit notes (E),
            ' debit notes (F), and then entries G to L.
            strsql = "Select doctype,invno,invdate,gross,PartyCode,PartyName as pname,remarks,csno,acctype3 as acctype," & finalist & " from( " & sqlstring4 & " union all " & sqlstring5 & " union all " & sqlstring3 & " union all " & sqlstring1 & " union all " & sqlstring2 & " union all " & sqlstring6 & " union all " & sqlstring71 & " union all " & sqlstring81 & " union all " & sqlstring91 & " union all " & sqlstring1111 & " union all " & sqlstring2111 & " union all " & sqlstring3111 & " union all " & sqlstring4111 & " union all " & sqlstring51111 & " union all " & sqlstring511111 & " union all " & sqlstring521111 & ") group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,acctype3 Order by invdate,doctype,VAL(csno)"
            rsttleg = Nothing
            rsttleg = New ADODB.Recordset
            rsttleg.Open(strsql, G_Con, 3, -1)

            ' Checkpoint after the main ledger query has been opened.
            If JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then
                Exit Sub
            End If

            ' rsp holds every CR and DR line of the five entry sources in the period for all
            ' parties, not only PC, so the grid loop can find the other side of an entry. Lines
            ' are matched on doctype and sno (csno, or AutoInc for footers). billno is carried but
            ' not used for matching, so its 'VHR-' prefix need not agree with the 'VCH-' used in
            ' the ledger query.
            sqlpf1 = "select 'G' as doctype,Party.pcode,Party.pname,'MRT-' & [money].mno as billno,[money].csno AS sno,[money].mdate AS billdate,0 as gross,moneydetail.cramount as roundedoff,[money].narration as remarks,moneydetail.acctype from ([money] left join moneydetail on [money].mno=moneydetail.mno)left join party on moneydetail.pcode=party.pcode where ucase(moneydetail.acctype)='CR' and [money].mdate between # " & datefrom & "# and # " & dateto & "# "
            sqlpf2 = "select 'G' as doctype,Party.pcode,Party.pname,'MRT-' & [money].mno as billno,[money].csno AS sno,[money].mdate AS billdate,0 as gross,moneydetail.dramount as roundedoff,[money].narration as remarks,moneydetail.acctype from ([money] left join moneydetail on [money].mno=moneydetail.mno)left join party on moneydetail.pcode=party.pcode where ucase(moneydetail.acctype)='DR' and [money].mdate between # " & datefrom & "# and # " & dateto & "# "
            sqlpf3 = "select 'H' as doctype,Party.pcode,Party.pname,'VHR-' & voucher.mno as billno,voucher.csno AS sno,voucher.mdate AS billdate,0 as gross,voucherdetail.cramount as roundedoff,voucher.narration as remarks,voucherdetail.acctype from (voucher left join voucherdetail on voucher.mno=voucherdetail.mno)left join party on voucherdetail.pcode=party.pcode where ucase(voucherdetail.acctype)='CR' and voucher.mdate between # " & datefrom & "# and # " & dateto & "# "
            sqlpf4 = "select 'H' as doctype,Party.pcode,Party.pname,'VHR-' & voucher.mno as billno,voucher.csno AS sno,voucher.mdate AS billdate,0 as gross,voucherdetail.dramount as roundedoff,voucher.narration as remarks,voucherdetail.acctype from (voucher left join voucherdetail on voucher.mno=voucherdetail.mno)left join party on voucherdetail.pcode=party.pcode where ucase(voucherdetail.acctype)='DR' and voucher.mdate between # " & datefrom & "# and # " & dateto & "# "
            ' sqlstring1 is reused for the journal credit branch; its period sale text was already
            ' consumed by the rsttleg query.
            sqlstring1 = "select 'J' as doctype,Party.pcode,Party.pname,'JRL-' & journal.mno as billno,journal.csno AS sno,journal.mdate AS billdate,0 as gross,journaldetail.cramount as roundedoff,journal.narration as remarks,journaldetail.acctype from (journal left join journaldetail on journal.mno=journaldetail.mno)left join party on journaldetail.pcode=party.pcode where ucase(journaldetail.acctype)='CR' and journal.mdate between # " & datefrom & "# and # " & dateto & "# "
            sqlpf6 = "select 'J' as doctype,Party.pcode,Party.pname,'JRL-' & journal.mno as billno,journal.csno AS sno,journal.mdate AS billdate,0 as gross,journaldetail.dramount as roundedoff,journal.narration as remarks,journaldetail.acctype from (journal left join journaldetail on journal.mno=journaldetail.mno)left join party on journaldetail.pcode=party.pcode where ucase(journaldetail.acctype)='DR' and journal.mdate between # " & datefrom & "# and # " & dateto & "# "
            ' The footer branches format their dates as MM/dd/yyyy. The other rsp branches insert
            ' datefrom and dateto through the default Date-to-String conversion, so their literals
            ' follow the current culture's date form.
            sqlpf7 = "select 'K' as doctype,Party.pcode,Party.pname,'FOOTR-' & footerdetail.mno as billno,footerdetail.AutoInc as sno,footerdetail.mdate as billdate,0 as gross,footerdetail.cramount as roundedoff,footerdetail.remarks,footerdetail.acctype from footerdetail Left join party on footerdetail.pcode=party.pcode where ucase(footerdetail.acctype)='CR' and footerdetail.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# "
            sqlpf8 = "select 'K' as doctype,Party.pcode,Party.pname,'FOOTR-' & footerdetail.mno as billno,footerdetail.AutoInc as sno,footerdetail.mdate as billdate,0 as gross,footerdetail.dramount as roundedoff,footerdetail.remarks,footerdetail.acctype from footerdetail Left join party on footerdetail.pcode=party.pcode where ucase(footerdetail.acctype)='DR' and footerdetail.mdate between #" & Format(datefrom, "MM/dd/yyyy") & "# and #" & Format(dateto, "MM/dd/yyyy") & "# "
            sqlpf9 = "select 'L' as doctype,Party.pcode,Party.pname,'MJRL-' & mjournal.mno as billno,mjournal.csno AS sno,mjournal.mdate AS billdate,0 as gross,mjournaldetail.cramount as roundedoff,mjournal.narration as remarks,mjournaldetail.acctype from (mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno)left join party on mjournaldetail.pcode=party.pcode where ucase(mjournaldetail.acctype)='CR' and mjournal.mdate between # " & datefrom & "# and # " & dateto & "# "
            sqlpf10 = "select 'L' as doctype,Party.pcode,Party.pname,'MJRL-' & mjournal.mno as billno,mjournal.csno AS sno,mjournal.mdate AS billdate,0 as gross,mjournaldetail.dramount as roundedoff,mjournal.narration as remarks,mjournaldetail.acctype from (mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno)left join party on mjournaldetail.pcode=party.pcode where ucase(mjournaldetail.acctype)='DR' and mjournal.mdate between # " & datefrom & "# and # " & dateto & "# "

            ' Lines with a zero amount are dropped, so an empty side is not picked as the
            ' counter-party. acctype is upper-cased into acctype2 so the Filter strings below can
            ' compare with 'CR' and 'DR' directly. The date, doctype and VAL(sno) order decides
            ' which record a filter shows first when several lines match.
            strsql = "Select doctype,pcode,pname,billno as invno,sno,billdate as invdate,gross,roundedoff,remarks,ucase(acctype) as acctype2 from (" & sqlpf1 & " union all " & sqlpf2 & " union all " & sqlpf3 & " union all " & sqlpf4 & " union all " _
                            & sqlstring1 & " union all " & sqlpf6 & " union all " _
                            & sqlpf7 & " union all " & sqlpf8 & " union all " _
                            & sqlpf9 & " union all " & sqlpf10 & ") where roundedoff<>0" & _
                            " Order by billdate,doctype,VAL(sno) "
            rsp = Nothing
            rsp = New ADODB.Recordset
            rsp.Open(strsql, G_Con, 3, -1)

            ' Opening-range credits per party: cramount summed over every line of the five entry
            ' sources between opfrom and opto, with no acctype test, then totalled per pcode as
            ' mfromtot2 in rsmoneyag.
            mfromtotstring = "select moneydetail.pcode,sum(moneydetail.cramount) as mfromtot from [money] left join moneydetail on [money].mno=moneydetail.mno where [money].mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by moneydetail.pcode"
            mfromtotstring1 = "select voucherdetail.pcode,sum(voucherdetail.cramount) as mfromtot from voucher left join voucherdetail on voucher.mno=voucherdetail.mno where voucher.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by voucherdetail.pcode"
            mfromtotstring2 = "select journaldetail.pcode,sum(journaldetail.cramount) as mfromtot from journal left join journaldetail on journal.mno=journaldetail.mno where journal.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by journaldetail.pcode"
            mfromtotstring3 = "select footerdetail.pcode,sum(footerdetail.cramount) as mfromtot from footerdetail where footerdetail.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by footerdetail.pcode"
            mfromtotstring4 = "select mjournaldetail.pcode,sum(mjournaldetail.cramount) as mfromtot from  mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno where mjournal.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by mjournaldetail.pcode"
            mfromtotstringtot = "select pcode,sum(mfromtot) as mfromtot2 from (" & mfromtotstring & " union all " & mfromtotstring1 & " union all " & mfromtotstring2 & " union all " & mfromtotstring3 & " union all " & mfromtotstring4 & ") group by pcode"

            If rsmoneyag.State = 1 Then rsmoneyag.Close()
            rsmoneyag = Nothing
            rsmoneyag = New ADODB.Recordset
            rsmoneyag.Open(mfromtotstringtot, G_Con, 3, -1)

            ' The same five sources summed on dramount give opening-range debits per party, as
            ' mtotot2 in rsmoneycr.
            mfromtotstring = "select moneydetail.pcode,sum(moneydetail.dramount) as mtotot from  [money] left join moneydetail on [money].mno=moneydetail.mno where [money].mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by moneydetail.pcode"
            mfromtotstring1 = "select voucherdetail.pcode,sum(voucherdetail.dramount) as mtotot from voucher left join voucherdetail on voucher.mno=voucherdetail.mno where voucher.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by voucherdetail.pcode"
            mfromtotstring2 = "select journaldetail.pcode,sum(journaldetail.dramount) as mtotot from journal left join journaldetail on journal.mno=journaldetail.mno where journal.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by journaldetail.pcode"
            mfromtotstring3 = "select footerdetail.pcode,sum(footerdetail.dramount) as mtotot from footerdetail where footerdetail.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by footerdetail.pcode"
            mfromtotstring4 = "select mjournaldetail.pcode,sum(mjournaldetail.dramount) as mtotot from  mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno where mjournal.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by mjournaldetail.pcode"
            mfromtotstringto = "select pcode,sum(mtotot) as mtotot2 from (" & mfromtotstring & " union all " & mfromtotstring1 & " union all " & mfromtotstring2 & " union all " & mfromtotstring3 & " union all " & mfromtotstring4 & ") group by pcode"

            If rsmoneycr.State = 1 Then rsmoneycr.Close()
            rsmoneycr = Nothing
            rsmoneycr = New ADODB.Recordset
            rsmoneycr.Open(mfromtotstringto, G_Con, 3, -1)
        End If

        If JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then
            Exit Sub
        End If

        ' mfromtot1 carries the running balance for the whole grid, positive meaning Dr and
        ' negative meaning Cr. It starts as the opening balance from one of the two sources chosen
        ' by qtybasisvalueinbasic.
        mfromtot1 = 0
        If qtybasisvalueinbasic = False Then
            If Rstemp1.State = 1 Then
                If Rstemp1.RecordCount > 0 Then
                    ' The single Rstemp1 row's [PC] column holds the signed document total for the
                    ' opening range. If PC is not among the tax-account columns, the lookup errors
                    ' and, under Resume Next, mfromtot1 stays 0.
                    mfromtot1 = Rstemp1.Fields(PC.ToString).Value
                End If
            End If
        ElseIf qtybasisvalueinbasic = True Then
            ' When the period starts at or before the year start, the party master row for PC
            ' gives dropening - cropening; 800 and 300 give 500, shown as Dr. The filter is
            ' cleared right after so rsopbal is left unfiltered.
            rsopbal.Filter = "pcode=" & PC
            mfromtot1 = Val(rsopbal.Fields("dropening").Value.ToString) - Val(rsopbal.Fields("cropening").Value.ToString)
            rsopbal.Filter = ADODB.FilterGroupEnum.adFilterNone
        End If

        ' Opening-range entries then adjust the document total: credits reduce it and debits raise
        ' it. A document total of 1200 with credits 200 and debits 50 gives 1200 - 200 + 50 = 1050
        ' Dr. Each filter is cleared after use.
        If qtybasisvalueinbasic = False Then
            ' Str puts a leading space before a non-negative number, which LTrim removes before
            ' the value goes into the filter text.
            rsmoneyag.Filter = "pcode=" & LTrim(Str(PC))
            If rsmoneyag.State = 1 Then
                If rsmoneyag.RecordCount > 0 Then
                    mfromtot1 = mfromtot1 - Val(rsmoneyag.Fields("mfromtot2").Value.ToString)
                End If
            End If
            rsmoneyag.Filter = ADODB.FilterGroupEnum.adFilterNone
            rsmoneycr.Filter = "pcode=" & LTrim(Str(PC))
            If rsmoneycr.State = 1 Then
                If rsmoneycr.RecordCount > 0 Then
                    mfromtot1 = mfromtot1 + Val(rsmoneycr.Fields("mtotot2").Value.ToString)
                End If
            End If
            rsmoneycr.Filter = ADODB.FilterGroupEnum.adFilterNone
        End If

        ' The form is shown before the grid is filled.
        myform.Show()

        ' ClearStructure and Rows = 0 wipe any earlier ledger; the grid then gets 7 columns, 3
        ' rows and one fixed header row. Row 0 takes headings, row 1 the opening balance, and
        ' entries start at row 2. Each listed entry adds a row before it is written, so one blank
        ' row stays below the last entry.
        myform.MSHFlexGrid1.ClearStructure()
        myform.MSHFlexGrid1.Rows = 0

        frstr = 0
        fromstr = 1
        columnscount = 7
        myform.MSHFlexGrid1.Rows = 3
        myform.MSHFlexGrid1.set_Cols(columnscount)
        myform.MSHFlexGrid1.FixedCols = 0
        myform.MSHFlexGrid1.FixedRows = 1

        If rspartyname.State = 1 Then
            rspartyname.Close()
        End If
        rspartyname = Nothing
        rspartyname = New ADODB.Recordset
        ' PC's name is read separately; it labels the window and is compared with each entry row's
        ' party name in the grid loop. If no party has that code, pname is left unset.
        rspartyname.Open("select pname from party where pcode = " & LTrim(Str(Val(CStr(PC)))), G_Con, 3, -1)
        rr = 0
        rr = rspartyname.RecordCount
        If rr > 0 Then
            pname = rspartyname.Fields("pname").Value
        End If
        myform.Text = "LEDGER"
        ' The heading shows the trimmed name and cdt1 and cdt2 in the culture's long date form,
        ' with five spaces between the two parts.
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(pname)) & " From: " & Format(cdt1, "long date") & Space(5) & " To: " & Format(cdt2, "long date")

        ' colheads is filled from index 1, which is why the loop below reads colheads(ii + 1) for
        ' grid column ii.
        colheads(1) = "Date"
        colheads(2) = "Particulars"
        colheads(3) = "No."
        colheads(4) = "Debit Amt."
        colheads(5) = "Credit Amt."
        colheads(6) = "Balance"
        colheads(7) = "Narration"

        ' Writes the headings into fixed row 0 and gives each column a provisional width, which
        ' the explicit widths below then replace.
        For ii = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(ii, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, ii, colheads(ii + 1))
        Next ii
        ' Alignment 1 is flexAlignLeftCenter and 7 is flexAlignRightCenter. Date, particulars,
        ' number and narration sit left, and the debit, credit and balance columns sit right.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)

        ' The final widths make particulars, balance and narration wider than the rest.
        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)

        vpara = ""
        billdate1 = cdt1
        exeBeginOBrowindex = 0
        ' Row 1 holds the opening balance in the balance column only. The debit and credit columns
        ' stay empty, so the opening amount never enters the totals.
        myform.MSHFlexGrid1.set_TextMatrix(1, 1, "Op. Bal. :")

        ' Zero or positive shows as Dr.; a negative value shows as its absolute value with Cr., so
        ' -250 shows as 250.00 Cr. The format ########0.00 gives two decimals with no grouping
        ' separators.
        If mfromtot1 >= 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format(mfromtot1, "########0.00") & " Dr.")
        ElseIf mfromtot1 < 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(1, 5, Format((mfromtot1 * (-1)), "########0.00") & " Cr.")
        End If
        ' id is the next grid row to write; it starts just under the opening row.
        id = 2

        If JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then
            Exit Sub
        End If

        ' Rows are walked only if the ledger query opened and returned records. A closed or empty
        ' rsttleg goes straight to the total row.
        If rsttleg.State = 1 Then
            If rsttleg.RecordCount > 0 Then
                rsttleg.MoveFirst()

                While Not rsttleg.EOF
                    ' Checkpoint at the start of each ledger row.
                    If JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then
                        Exit Sub
                    End If
                    ' da is the document's amount for PC, db the entry's credit sum and dg its
                    ' debit sum, each formatted to two decimals as text. Because the later tests
                    ' and sums convert that text back, an amount smaller than 0.005 in size
                    ' becomes 0.00 and counts as zero.
                    da = Format(Val(rsttleg.Fields(PC.ToString).Value.ToString), "########0.00")
                    db = Format(Val(rsttleg.Fields("mfromtot2").Value.ToString), "########0.00")
                    dg = Format(Val(rsttleg.Fields("mtotot2").Value.ToString), "########0.00")
                    ' A row is listed when the document amount is non-zero, or when it is an entry
                    ' (doctype G, H, J, K or L) whose trimmed, upper-cased party name equals PC's
                    ' name. Documents with no tax for this account are skipped without adding a
                    ' grid row.
                    If da <> 0 Or ((rsttleg.Fields("doctype").Value = "G" Or rsttleg.Fields("doctype").Value = "H" Or rsttleg.Fields("doctype").Value = "J" Or rsttleg.Fields("doctype").Value = "K" Or rsttleg.Fields("doctype").Value = "L") And UCase(LTrim(RTrim(rspartyname.Fields("pname").Value.ToString))) = UCase(LTrim(RTrim(rsttleg.Fields("pname").Value.ToString)))) Then

                        ' The grid grows by one row before writing, keeping one spare row after
                        ' the row that id writes to.
                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        If da <> 0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(id, 0, Format(rsttleg.Fields("invdate").Value, "dd/MM/yyyy"))
                            ' Purchases, transfer-ins and credit notes read 'By - party (gross)',
                            ' while sales and debit notes read 'To - party (gross)'. Transfer-outs
                            ' (D) get no particulars text.
                            If (rsttleg.Fields("doctype").Value = "A" Or rsttleg.Fields("doctype").Value = "B" Or rsttleg.Fields("doctype").Value = "E") Then
                                myform.MSHFlexGrid1.set_TextMatrix(id, 1, "By - " & LTrim(rsttleg.Fields("pname").Value) & "  (" & Format(rsttleg.Fields("gross").Value, "########0.00") & ")")
                            ElseIf (rsttleg.Fields("doctype").Value = "C" Or rsttleg.Fields("doctype").Value = "F") Then
                                myform.MSHFlexGrid1.set_TextMatrix(id, 1, "To - " & LTrim(rsttleg.Fields("pname").Value) & "  (" & Format(rsttleg.Fields("gross").Value, "########0.00") & ")")
                            End If
                            myform.MSHFlexGrid1.set_TextMatrix(id, 2, LTrim(rsttleg.Fields("invno").Value))
                            ' Purchases and transfer-ins go to the debit column, add to the debit
                            ' total and raise the balance.
                            If rsttleg.Fields("doctype").Value = "A" Or rsttleg.Fields("doctype").Value = "B" Then
                                myform.MSHFlexGrid1.set_TextMatrix(id, 3, da)
                                vopbanamt = vopbanamt + da
                                mfromtot1 = mfromtot1 + da
                            End If
                            ' Sales and transfer-outs go to the credit column, add to the credit
                            ' total and lower the balance. From an opening of 500 Dr, a purchase
                            ' with 90 and a sale with 150 leave 500 + 90 - 150 = 440 Dr.
                            If rsttleg.Fields("doctype").Value = "C" Or rsttleg.Fields("doctype").Value = "D" Then
                                myform.MSHFlexGrid1.set_TextMatrix(id, 4, da)
                                vopbaldrcr = vopbaldrcr + da
                                mfromtot1 = mfromtot1 - da
                            End If

                            ' Credit notes appear in the debit column as a non-negative figure,
                            ' and that figure is added to the debit total, but the balance moves
                            ' by the signed amount. With da = -18, the row shows 18 under debit,
                            ' the debit total rises by 18, and the balance falls by 18.
                            If rsttleg.Fields("doctype").Value = "E" Then
                                If da > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 3, da)
                                    vopbanamt = vopbanamt + da
                                    mfromtot1 = mfromtot1 + da
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 3, da * -1)
                                    vopbanamt = vopbanamt + da * -1
                                    mfromtot1 = mfromtot1 + da
                                End If
                            End If

                            ' Debit notes mirror this in the credit column. The shown figure and
                            ' the credit total use the absolute amount while the balance drops by
                            ' the signed amount, so da = -18 shows 18 as credit and raises the
                            ' balance by 18.
                            If rsttleg.Fields("doctype").Value = "F" Then
                                If da > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 4, da)
                                    vopbaldrcr = vopbaldrcr + da
                                    mfromtot1 = mfromtot1 - da
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 4, da * -1)
                                    vopbaldrcr = vopbaldrcr + da * -1
                                    mfromtot1 = mfromtot1 - da
                                End If
                            End If
                        End If

                        ' Entry rows carry their amount in mfromtot2 (credit) or mtotot2 (debit).
                        ' A listed row with both zero writes nothing here, yet still gets a
                        ' balance and narration below.
                        If db <> 0 Or dg <> 0 Then
                            If (rsttleg.Fields("doctype").Value = "G" Or rsttleg.Fields("doctype").Value = "H" Or rsttleg.Fields("doctype").Value = "J" Or rsttleg.Fields("doctype").Value = "K" Or rsttleg.Fields("doctype").Value = "L") Then
                                ' dr holds the counter-party name for the particulars text and
                                ' stays empty when rsp has no matching line.
                                dr = ""
                                ' For a DR line of PC, the other party is taken from the CR side
                                ' of the same entry, matched on doctype and csno. rsp shows the
                                ' first matching line in its date, doctype and number order.
                                If UCase(rsttleg.Fields("acctype").Value) = "DR" Then
                                    If rsttleg.Fields("doctype").Value <> "K" Then
                                        rsp.Filter = "doctype='" & rsttleg.Fields("doctype").Value & "' and sno='" & rsttleg.Fields("csno").Value & "' and acctype2='CR'"
                                        If rsp.RecordCount > 0 Then
                                            dr = rsp.Fields("pname").Value.ToString
                                        End If
                                        rsp.Filter = ADODB.FilterGroupEnum.adFilterNone
                                    Else
                                        ' Footer rows (K) are matched on the same side as the
                                        ' ledger row, DR here, instead of the opposite side.
                                        rsp.Filter = "doctype='" & rsttleg.Fields("doctype").Value & "' and sno='" & rsttleg.Fields("csno").Value & "' and acctype2='DR'"
                                        If rsp.RecordCount > 0 Then
                                            dr = rsp.Fields("pname").Value.ToString
                                        End If
                                        rsp.Filter = ADODB.FilterGroupEnum.adFilterNone
                                    End If

                                    ' The entry is shown as 'To <other party>' with its debit sum
                                    ' in the debit column, raising both the debit total and the
                                    ' balance.
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 0, Format(rsttleg.Fields("invdate").Value, "dd/MM/yyyy"))
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 1, "To " & dr)
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 2, LTrim(rsttleg.Fields("invno").Value))
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 3, Format(rsttleg.Fields("mtotot2").Value, "########0.00"))
                                    vopbanamt = vopbanamt + rsttleg.Fields("mtotot2").Value
                                    mfromtot1 = mfromtot1 + rsttleg.Fields("mtotot2").Value
                                ElseIf UCase(rsttleg.Fields("acctype").Value) = "CR" Then
                                    If rsttleg.Fields("doctype").Value <> "K" Then
                                        rsp.Filter = "doctype='" & rsttleg.Fields("doctype").Value & "' and sno='" & rsttleg.Fields("csno").Value & "' and acctype2='DR'"
                                        If rsp.RecordCount > 0 Then
                                            dr = rsp.Fields("pname").Value.ToString
                                        End If
                                        rsp.Filter = ADODB.FilterGroupEnum.adFilterNone
                                    Else
                                        rsp.Filter = "doctype='" & rsttleg.Fields("doctype").Value & "' and sno='" & rsttleg.Fields("csno").Value & "' and acctype2='CR'"
                                        If rsp.RecordCount > 0 Then
                                            dr = rsp.Fields("pname").Value.ToString
                                        End If
                                        rsp.Filter = ADODB.FilterGroupEnum.adFilterNone
                                    End If

                                    myform.MSHFlexGrid1.set_TextMatrix(id, 0, Format(rsttleg.Fields("invdate").Value, "dd/MM/yyyy"))
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 1, "By " & dr)
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 2, LTrim(rsttleg.Fields("invno").Value))
                                    myform.MSHFlexGrid1.set_TextMatrix(id, 4, Format(rsttleg.Fields("mfromtot2").Value, "########0.00"))
                                    vopbaldrcr = vopbaldrcr + rsttleg.Fields("mfromtot2").Value
                                    mfromtot1 = mfromtot1 - rsttleg.Fields("mfromtot2").Value
                                End If
                            End If
                        End If

                        ' The running balance after each row: a strictly positive balance shows
                        ' 'Dr', while zero or a negative one shows its absolute value with 'Cr',
                        ' so 0 shows '0.00 Cr'. These row labels have no trailing dot, unlike the
                        ' opening and closing rows.
                        If mfromtot1 > 0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(id, 5, Format(mfromtot1, "########0.00") & " Dr")
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(id, 5, Format((mfromtot1 * (-1)), "########0.00") & " Cr")
                        End If
                        ' The narration column takes the document remarks or the entry narration.
                        myform.MSHFlexGrid1.set_TextMatrix(id, 6, rsttleg.Fields("remarks").Value.ToString)
                        id = id + 1
                        drflag = 0
                    End If
                    ' Checkpoint before moving to the next ledger record.
                    If JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then
                        Exit Sub
                    End If
                    rsttleg.MoveNext()
                End While
            End If
        End If
        id = id + 2

        ' One more row is added and the totals go in the last row. The blank row above it, left by
        ' the one-row lead, gets a blue first cell as a divider. With 3 entries, Rows grows from 6
        ' to 7, id becomes 6, row 5 is the divider and row 6 holds the totals.
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        id = myform.MSHFlexGrid1.Rows - 1

        ' CellBackColor colours the cell at the current Row and Col, so both are set before each
        ' colour assignment.
        myform.MSHFlexGrid1.Row = id - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Blue

        myform.MSHFlexGrid1.Row = id
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(id, 1, "Total : ")

        myform.MSHFlexGrid1.Row = id
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        ' The totals cover only the listed rows, not the opening balance. An opening of 500 Dr
        ' with 90 debit and 150 credit shows 90.00 and 150.00 here, with 440.00 Dr as the closing
        ' balance.
        myform.MSHFlexGrid1.set_TextMatrix(id, 4, Format(vopbaldrcr, "########0.00"))

        myform.MSHFlexGrid1.Row = id
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(id, 3, Format(vopbanamt, "########0.00"))

        myform.MSHFlexGrid1.Row = id
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = System.Drawing.Color.Yellow
        ' The closing balance uses the same rule as the opening row: zero or positive is Dr.,
        ' negative is its absolute value with Cr.
        If mfromtot1 >= 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(id, 5, Format(mfromtot1, "########0.00") & " Dr.")
        Else
            myform.MSHFlexGrid1.set_TextMatrix(id, 5, Format((mfromtot1 * (-1)), "########0.00") & " Cr.")
        End If

        ' The progress window is closed only on this full run; the early exits above leave it to
        ' the caller.
        JK_CloseProgressbar()

        Exit Sub
    End Sub

End Module
