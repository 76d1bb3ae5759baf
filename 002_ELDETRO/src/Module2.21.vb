' Builds a ledger for account code PC between cdt1 and cdt2 in a flex grid on a late-bound form.
' The grid gets an opening-balance row, one row per document or voucher side that touches the
' account, a blank separator and a totals row. Tax amounts come from Access-style SQL assembled at
' run time, with one column per accounttype-20 account, so PC's own amount is read from the column
' named after PC. Voucher entries come from five header/detail table pairs, split into credit and
' debit sides. The closing balance magnitude goes back through opcl2, and the next call compares
' its opening balance with it.
Imports ADODB

Partial Module Module2

    ''' <summary>
    ''' myform must expose Text, Label3 and MSHFlexGrid1, because every access to it is late-bound
    ''' through Object. PC is spliced into SQL text both as a number in WHERE clauses and as a
    ''' column name, so it has to be a numeric account code. cdt1 and cdt2 bound every period query
    ''' inclusively through BETWEEN. opcl2 is read only to colour the opening cell when the grid
    ''' already holds more than five rows. At the end it is overwritten with the closing balance
    ''' magnitude.
    ''' </summary>
    Public Sub MRV_V2Ledger(ByRef myform As Object, ByVal constring As String, ByVal cdt1 As Date, ByVal cdt2 As Date, ByRef PC As Integer, ByRef opcl2 As Double)
        Dim bpname As String
        ' With Resume Next, every failing statement is skipped and the variable it would have set
        ' keeps its previous value. A query that fails to open leaves its recordset closed, which
        ' is why later reads are wrapped in State = 1 and RecordCount checks. Reading a column
        ' that a recordset does not have likewise produces no value instead of stopping the
        ' ledger.
        On Error Resume Next
        ' Despite the Object type, these hold SQL text fragments and, for bdate, ph and pi,
        ' amounts formatted as text. Late binding lets comparisons such as bdate <> 0 and sums
        ' such as mtotot + bdate turn that text back into numbers.
        Dim irs, irs2, srs, irs3, irs4, irs5 As Object
        ' Each holds one SELECT branch for a voucher-style table. The cr and dr versions of a
        ' table differ only in the side filter and in which of mfromtot3 or mtotot3 carries the
        ' summed amount.
        Dim mnycr, vchcr, jrlcr, ftrcr, mjrcr, mnydr, vchdr, jrldr, ftrdr, mjrdr As Object
        ' The bill-prefixed branches list individual detail lines of every party, not just PC.
        ' They feed the contra-name lookup recordset mrs2.
        Dim billmnycr, billmnydr, billvchcr, billvchdr, billjrldr, billftrcr, billftrdr, billmjrcr, billmjrdr As Object
        ' The op-prefixed strings sum opening-window voucher amounts per party code. opcrsql and
        ' opdrsql union the five tables for the credit and debit side.
        Dim opmny, opvch, opjrl, opftr, opmjr, opcrsql, opdrsql As Object
        Dim bdate, ph, pi, acctype3, pctnos13 As Object
        ' One connection, opened from constring, serves every recordset in the procedure.
        Dim cn As New ADODB.Connection
        ' It is closed only on the normal path at the very end; the early exits on a True
        ' progress-bar reply return before that point.
        cn.Open(constring)
        Dim ir5 As New ADODB.Recordset
        Dim ir6 As New ADODB.Recordset
        Dim SQLStr10 As String
        Dim MRow, srno, j, k As Integer
        Dim ir7 As New ADODB.Recordset
        Dim ir8 As New ADODB.Recordset
        Dim mrs2 As New ADODB.Recordset
        Dim ir9 As New ADODB.Recordset
        Dim inrs As New ADODB.Recordset
        Dim op, pctnos12 As Object
        Dim ithrs As New ADODB.Recordset
        Dim athrs As New ADODB.Recordset
        Dim inoclrs As New ADODB.Recordset
        Dim rltrs As New ADODB.Recordset
        Dim cmprs As New ADODB.Recordset
        Dim vlrs As New ADODB.Recordset
        Dim prs As New ADODB.Recordset
        Dim nirs As New ADODB.Recordset
        Dim phrs As New ADODB.Recordset
        Dim phsrs As New ADODB.Recordset
        Dim ch1rs As New ADODB.Recordset
        Dim trs As New ADODB.Recordset
        Dim inrs5 As New ADODB.Recordset
        Dim prmrs As New ADODB.Recordset
        Dim rs As New ADODB.Recordset

        ' The close-and-recreate sequence makes sure Open runs on a fresh, closed recordset. On
        ' these newly created objects State is already closed, so the first check does nothing.
        If prs.State = 1 Then prs.Close()
        prs = Nothing
        prs = New ADODB.Recordset
        SQLStr10 = "select * from party"
        ' Static cursors give a usable RecordCount and support Filter, which the lookups on rs,
        ' ir32, ir33 and mrs2 below depend on.
        prs.Open(SQLStr10, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' Only the current, first record of the company table is read, for its yearfrom value.
        If cmprs.State = 1 Then cmprs.Close()
        cmprs = Nothing
        cmprs = New ADODB.Recordset
        SQLStr10 = "select * from company"
        cmprs.Open(SQLStr10, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' A second full party recordset. When the report starts at or before the year start, it is
        ' later filtered to pcode = PC to read that party's stored opening columns.
        If rs.State = 1 Then rs.Close()
        rs = Nothing
        rs = New ADODB.Recordset
        SQLStr10 = "select * from party"
        rs.Open(SQLStr10, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        If prmrs.State = 1 Then prmrs.Close()
        prmrs = Nothing
        prmrs = New ADODB.Recordset
        SQLStr10 = "select * from parameter"
        prmrs.Open(SQLStr10, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Dim rt As New ADODB.Recordset
        Dim mrs As New ADODB.Recordset
        Dim slrs As New ADODB.Recordset
        Dim sdate As Date
        Dim mfromtot, mtotot As Double
        Dim YrFrom As Date
        Dim sirs As New ADODB.Recordset
        Dim cdrs As New ADODB.Recordset
        mfromtot = 0.0
        mtotot = 0.0
        Dim tthrs As New ADODB.Recordset
        Dim tsirs As New ADODB.Recordset
        Dim tsrs As New ADODB.Recordset
        Dim varr(7) As String
        ' The first company row's yearfrom is the start of every opening-balance range built
        ' below.
        YrFrom = cmprs("yearfrom").Value
        Dim fa As Double
        Dim nqnumber, xcount, acc As Long

        Dim qamt As Double = 0.0
        Dim qhamt As Double = 0.0
        Dim ramount As Double = 0.0
        Dim oramount As Double = 0.0
        Dim lqty As Double = 0.0
        Dim ohramount As Double = 0.0
        Dim pctnos As String = ""
        Dim pctnos1 As String = ""
        Dim pcd As String = ""
        Dim pctnos2 As String = ""
        Dim pctnos3 As String = ""
        Dim pctnos4 As String = ""
        Dim prname As String = ""
        Dim partym As String = ""
        Dim ipos As String = ""
        Dim op24 As String = ""
        Dim pctnos5 As String = ""
        Dim ipval As String = ""
        Dim prname1 As String = ""
        Dim pctnos6 As String = ""
        Dim pctnos7 As String = ""
        Dim pctnos17 As String = ""
        Dim pctnos137 As String = ""
        Dim pctnos1177 As String = ""
        Dim pctnos8 As String = ""
        Dim pctnos9 As String = ""
        Dim pctnos10 As String = ""
        Dim pctnos11 As String = ""
        Dim prname2 As String = ""
        Dim prname3 As String = ""
        Dim opbal As Double = 0.0
        Dim fromac As Boolean = False
        Dim ifrs As New ADODB.Recordset
        Dim ifrs2 As New ADODB.Recordset
        Dim ir32 As New ADODB.Recordset
        Dim ir33 As New ADODB.Recordset
        Dim ispk As New ADODB.Recordset

        ' Shows the progress window. Each later JK_ReSetProgressbar call that returns True ends
        ' the procedure at once, leaving the grid with whatever rows were already written and
        ' without the totals row.
        JK_Modprogress.JK_ShowProgressbar("Ledger ", "Preparing...", myform, 0, 0, "", False)

        ' The opening window runs from the year start up to the day before cdt1. If cdt1 is nine
        ' days after the year start, opto is eight days after it and fromac stays False, so the
        ' opening balance is recomputed from transactions.
        Dim opfrom As Date = YrFrom
        Dim opto As Date
        ' If cdt1 falls on or before the year start, the stored party opening is used. opto then
        ' equals cdt1, but the recomputed opening figures are never read on that path.
        If YrFrom >= cdt1 Then
            fromac = True
            opto = cdt1
        Else
            ' AddDays(-1) keeps the opening window from overlapping the period window, which
            ' starts at cdt1 inclusive.
            opto = cdt1.AddDays(-1)
        End If

        ' ddate and ddate1 bound every period query and the contra lookup; they are copies of cdt1
        ' and cdt2.
        Dim ddate As Date = cdt1
        Dim ddate1 As Date = cdt2
        xcount = 0
        acc = 0

        ' Lists the accounttype-20 accounts that become tax columns, ordered by name. The inner
        ' DISTINCT also carries percent, structure name and gsttype. An account with several
        ' distinct combinations therefore returns several rows, and the loop appends its fragments
        ' once per row.
        SQLStr10 = "select pname,pcode,percent,gsttype from(select distinct party.pname,party.pcode,taxplan.percent,taxplanstructure.StructureName,taxplanstructure.gsttype from ( party left join taxplan on party.pcode=taxplan.account) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where accounttype=20) order by pname"
        tthrs = Nothing
        tthrs = New ADODB.Recordset
        ' The loop below only reads pname and pcode from these rows; percent and gsttype shape the
        ' row count alone.
        tthrs.Open(SQLStr10, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        common.ii = 0
        ' If no such account exists, the whole query block is skipped and mrs, ifrs, ir32 and ir33
        ' stay closed. The entry loop then writes nothing, and the grid gets only the opening row
        ' and the totals row. The opening row shows the stored opening when fromac is True and
        ' zero otherwise.
        If Val(tthrs.RecordCount) > 0 Then
            While Not tthrs.EOF

                ' Checked once per tax account, so a cancel during column building stops before
                ' any query is sent.
                If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then
                    Exit Sub
                End If

                ' Builds the source-column suffix from the account name: dots become @ and spaces
                ' are removed. For example, a name 'A. B C' yields 'A@BC'.
                pcd = tthrs("pname").Value.ToString
                pcd = pcd.Replace(".", "@").Replace(" ", "")

                ' Val turns the code into a number. The same number is what PC.ToString produces
                ' for the later [PC] lookups, so codes must match as plain numbers.
                nqnumber = Val(tthrs("pcode").Value.ToString)

                ' prname1 sums, for each tax account, a source column named code_suffix, for
                ' example [105_A@BC] for code 105 and suffix 'A@BC'. The innermost queries must be
                ' able to resolve that column from their joined tables. A null sum becomes 0, and
                ' the result is aliased PMS2 plus the code, here [PMS2105].
                If prname1 = "" Then
                    prname1 = "iif(SUM([" & nqnumber & "_" & pcd & "]) is null,0,SUM([" & nqnumber & "_" & pcd & "])) as [PMS2" & nqnumber & "]"
                Else
                    prname1 = prname1 & ",iif(SUM([" & nqnumber & "_" & pcd & "]) is null,0,SUM([" & nqnumber & "_" & pcd & "])) as [PMS2" & nqnumber & "]"
                End If
                ' ipos lifts each PMS2 column through the middle DISTINCT layer as PMS4, again
                ' mapping null to 0. That layer keeps one row per document, product and position,
                ' so rows repeated by the joins collapse here before the outer sum.
                If ipos = "" Then
                    ipos = "iif(([PMS2" & nqnumber & "]) is null,0,([PMS2" & nqnumber & "])) as [PMS4" & nqnumber & "]"
                Else
                    ipos = ipos & ",iif(([PMS2" & nqnumber & "]) is null,0,([PMS2" & nqnumber & "])) as [PMS4" & nqnumber & "]"
                End If
                ' partym sums PMS4 per outer group into PMS3 columns with the sign kept. It is
                ' used by every period document query and by the opening purchase, transfer-in and
                ' credit-note queries.
                If partym = "" Then
                    partym = "SUM([PMS4" & nqnumber & "]) as [PMS3" & nqnumber & "]"
                Else
                    partym = partym & ",SUM([PMS4" & nqnumber & "]) as [PMS3" & nqnumber & "]"
                End If
                ' ipval is the same sum multiplied by -1. The opening sale, transfer-out and
                ' debit-note queries use it, so in the opening figure those documents reduce the
                ' balance while the partym-based ones increase it.
                If ipval = "" Then
                    ipval = "SUM([PMS4" & nqnumber & "])*(-1) as [PMS3" & nqnumber & "]"
                Else
                    ipval = ipval & ",SUM([PMS4" & nqnumber & "])*(-1) as [PMS3" & nqnumber & "]"
                End If
                ' op24 gives every tax column a constant 0, so the voucher SELECTs line up column
                ' for column with the document SELECTs inside UNION ALL.
                If op24 = "" Then
                    op24 = "0 as [PMS3" & nqnumber & "]"
                Else
                    op24 = op24 & ",0 as [PMS3" & nqnumber & "]"
                End If
                ' prname is the outermost layer. It totals PMS3 across all unioned branches into a
                ' column named only by the code, such as [105]. That is how mrs(PC.ToString) and
                ' ifrs(PC.ToString) find the account's own amount.
                If prname = "" Then
                    prname = "SUM([PMS3" & nqnumber & "]) as [" & nqnumber & "]"
                Else
                    prname = prname & ",SUM([PMS3" & nqnumber & "]) as [" & nqnumber & "]"
                End If

                ' Advancing here keeps one fragment set per returned row; after the last row, EOF
                ' ends the loop.
                tthrs.MoveNext()
            End While
            ' Document branches carry zero voucher totals, mfromtot3 and mtotot3, so their column
            ' list matches the voucher branches inside the unions.
            If partym <> "" Then
                partym = partym & ",0 as mfromtot3,0 as mtotot3"
            Else
                partym = "0 as mfromtot3,0 as mtotot3"
            End If
            If ipval <> "" Then
                ipval = ipval & ",0 as mfromtot3,0 as mtotot3"
            Else
                ipval = "0 as mfromtot3,0 as mtotot3"
            End If
            ' The outer layer also sums the voucher side totals into mfromtot2 for credits and
            ' mtotot2 for debits; these are the names read later from mrs.
            If prname <> "" Then
                prname = prname & ",sum(mfromtot3) as mfromtot2,sum(mtotot3) as mtotot2"
            Else
                prname = "sum(mfromtot3) as mfromtot2,sum(mtotot3) as mtotot2"
            End If

            ' The fragment strings now hold everything needed from the tax-account list.
            If tthrs.State = 1 Then tthrs.Close()

            irs = ""
            ' Opening-window sales. The innermost layer has one row per sale detail line, matched
            ' to its tax line by invoice, product, batch and position, with null positions
            ' compared as 0. It joins tax plans with applicablefor=1, grouped by tax name. The
            ' WHERE on mrsql4.account keeps only lines whose tax name belongs to a plan of account
            ' PC. doctype 'S' is only filler, since the outer SELECT returns sums alone.
            irs = "Select " & ipval & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'S' as doctype,sale.invno,sale.seriesname,sale.csno , sale.invdate, sale.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, sale.gross,sale.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos, product.producttype,product.gstProdCategory, saledetail.batchno,  sale.invtype as StateType, saledetail.quantity ,   saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,saledetail.amount as amt1,saledetail.discount,(saledetail.amount-saledetail.discount) AS ntamt1,(saledetail.freequantity*saledetail.rate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & prname1 & _
                " from ((((( sale left join Sale_TaxAc On sale.invno=Sale_TaxAc.invno )left join party On sale.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN SALEDETAIL On (SALE_TAXaC.INVNO=SALEDETAIL.INVNO And SALE_TAXaC.PNO1=SALEDETAIL.PNO1 And SALE_TAXaC.BATCHNO=SALEDETAIL.BATCHNO And iif(sale_taxac.prodpos Is null,0,sale_taxac.prodpos)=iif(saledetail.productpos Is null,0,saledetail.productpos)))   left join product On Saledetail.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where sale.invdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & _
                "#  group by SALE.invno,sale.seriesname,sale.csno , sale.invdate, sale.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, sale.gross,sale.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos, product.producttype,product.gstProdCategory, saledetail.batchno,  sale.invtype, saledetail.quantity ,  saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,saledetail.amount,saledetail.discount,saledetail.freequantity,saledetail.rate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            irs2 = ""
            ' Same shape for transfers out, restricted to documents with postinginaccount True;
            ' the sales branch above has no such condition.
            irs2 = "Select " & ipval & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'S' as doctype,TRANSFEROUT.invno,TRANSFEROUT.seriesname,TRANSFEROUT.csno , TRANSFEROUT.invdate, TRANSFEROUT.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFEROUT.gross,TRANSFEROUT.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  TRANSFEROUTDETAIL.TAXPER ,TOUT_taxac.prodpos,TRANSFEROUTDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFEROUTDETAIL.batchno,  TRANSFEROUT.invtype as StateType, TRANSFEROUTDETAIL.quantity ,   TRANSFEROUTDETAIL.freequantity , TRANSFEROUTDETAIL.repqty, TRANSFEROUTDETAIL.tax , TRANSFEROUTDETAIL.discountrs, TRANSFEROUTDETAIL.DisForNet,TRANSFEROUTDETAIL.amount as amt1,TRANSFEROUTDETAIL.discount,(TRANSFEROUTDETAIL.amount-TRANSFEROUTDETAIL.discount) AS ntamt1,(TRANSFEROUTDETAIL.freequantity*TRANSFEROUTDETAIL.rate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & prname1 & _
                " from ((((( TRANSFEROUT left join TOUT_TaxAc On TRANSFEROUT.invno=TOUT_TaxAc.invno )left join party On TRANSFEROUT.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN TRANSFEROUTDETAIL On (TOUT_TAXaC.INVNO=TRANSFEROUTDETAIL.INVNO And TOUT_TAXaC.PNO1=TRANSFEROUTDETAIL.PNO1 And TOUT_TAXaC.BATCHNO=TRANSFEROUTDETAIL.BATCHNO And iif(TOUT_taxac.prodpos Is null,0,TOUT_taxac.prodpos)=iif(TRANSFEROUTDETAIL.productpos Is null,0,TRANSFEROUTDETAIL.productpos)))   left join product On TRANSFEROUTDETAIL.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where TRANSFEROUT.postinginaccount=True AND TRANSFEROUT.invdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & _
                "#  group by TRANSFEROUT.invno,TRANSFEROUT.seriesname,TRANSFEROUT.csno , TRANSFEROUT.invdate, TRANSFEROUT.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFEROUT.gross,TRANSFEROUT.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,TRANSFEROUTDETAIL.TAXPER ,TOUT_taxac.prodpos,TRANSFEROUTDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFEROUTDETAIL.batchno,  TRANSFEROUT.invtype, TRANSFEROUTDETAIL.quantity ,  TRANSFEROUTDETAIL.freequantity , TRANSFEROUTDETAIL.repqty, TRANSFEROUTDETAIL.tax , TRANSFEROUTDETAIL.discountrs, TRANSFEROUTDETAIL.DisForNet,TRANSFEROUTDETAIL.amount,TRANSFEROUTDETAIL.discount,TRANSFEROUTDETAIL.freequantity,TRANSFEROUTDETAIL.rate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            srs = ""
            ' Opening credit notes, added positively through partym. The detail taxtype stands in
            ' for the tax name. The join to sale matches retinvno either whole or from its sixth
            ' character on, which skips a five-character prefix the same length as 'SALE-'. No
            ' sale column is selected, so that join can only repeat rows, and the middle DISTINCT
            ' removes the repeats.
            srs = "Select " & partym & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'S' as doctype, Credit.creditno as invno,'' as seriesname,credit.csno ,Credit.creditdate as invdate, Credit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, Credit.gross,Credit.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  CreditDETAIL.taxtype as TAXPER ,Credit_taxac.prodpos,Creditdetail.productpos, product.producttype,product.gstProdCategory, Creditdetail.batchno,  '' as StateType, Creditdetail.quantity ,   Creditdetail.quantityfree as freequantity , Creditdetail.qtyrepl as repqty, Creditdetail.taxamount as tax , Creditdetail.discount as discountrs, '0.00' as DisForNet,Creditdetail.amount as amt1,Creditdetail.discount,(Creditdetail.amount-Creditdetail.discount) AS ntamt1,(Creditdetail.quantityfree*Creditdetail.rate1) as frvalue,Creditdetail.quantity AS [crd qty],Creditdetail.amount as [crd amt], " & prname1 & _
                " from (((((( Credit left join Credit_TaxAc On Credit.Creditno=Credit_TaxAc.invno )left join party On Credit.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN CreditDETAIL On (Credit_TAXaC.INVNO=CreditDETAIL.CreditNO And Credit_TAXaC.PNO1=CreditDETAIL.PNO1 And Credit_TAXaC.BATCHNO=CreditDETAIL.BATCHNO And iif(Credit_taxac.prodpos Is null,0,Credit_taxac.prodpos)=iif(Creditdetail.productpos Is null,0,Creditdetail.productpos)))   left join product On Creditdetail.pno1=product.pno1) left join sale on (mid(creditdetail.retinvno,6,len(creditdetail.retinvno))=sale.invno or creditdetail.retinvno=sale.invno))left join [unit] on product.unit=[unit].unitno where Credit.postinginaccount=True AND Credit.Creditdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & _
                "#  group by Credit.creditno,Credit.csno ,Credit.creditdate, Credit.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, Credit.gross,Credit.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,CreditDETAIL.TAXTYPE ,Credit_taxac.prodpos,Creditdetail.productpos, product.producttype,product.gstProdCategory, Creditdetail.batchno, Creditdetail.quantity ,  Creditdetail.quantityfree , Creditdetail.qtyrepl, Creditdetail.taxamount , Creditdetail.discount,Creditdetail.amount,Creditdetail.quantityfree,Creditdetail.rate1 ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            irs3 = ""
            ' Opening purchases use tax plans with applicablefor=2 and the purchase-side columns
            ' sno, sdate, qtybilled and total. Like sales, they carry no postinginaccount
            ' condition.
            irs3 = "Select " & partym & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'S' as doctype,purchase.sno as invno,purchase.sdate as invdate,purchase.sno,purchase.sdate,purchase.autoinc as csno, purchase.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, purchase.gross,purchase.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  PURCHASEDETAIL.TAXPER ,pur_taxac.prodpos,purchasedetail.productpos, product.producttype,product.gstProdCategory, purchasedetail.batchno , purchasedetail.qtybilled as quantity ,   purchasedetail.qtyfree as freequantity , purchasedetail.qtyrepl as repqty, purchasedetail.tax , 0 as discountrs, 0 as DisForNet,purchasedetail.total as amt1,purchasedetail.discountamount as discount,(purchasedetail.total-purchasedetail.discountamount) AS ntamt1,(purchasedetail.qtyfree*purchasedetail.purchaserate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & prname1 & _
                " from ((((( purchase left join pur_TaxAc On purchase.sno=pur_TaxAc.invno )left join party On purchase.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN purchaseDETAIL On (pur_TAXaC.INVNO=purchaseDETAIL.sNO And pur_TAXaC.PNO1=purchaseDETAIL.PNO1 And pur_TAXaC.BATCHNO=purchaseDETAIL.BATCHNO And iif(pur_taxac.prodpos Is null,0,pur_taxac.prodpos)=iif(purchasedetail.productpos Is null,0,purchasedetail.productpos)))   left join product On purchasedetail.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where purchase.sdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & _
                "#  group by purchase.sno,purchase.sdate,purchase.autoinc, purchase.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, purchase.gross,purchase.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,purchaseDETAIL.TAXPER ,pur_taxac.prodpos,purchasedetail.productpos, product.producttype,product.gstProdCategory, purchasedetail.batchno, purchasedetail.qtybilled ,  purchasedetail.qtyfree , purchasedetail.qtyrepl, purchasedetail.tax ,purchasedetail.total,purchasedetail.discountamount,purchasedetail.qtyfree,purchasedetail.purchaserate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            irs4 = ""
            ' Opening transfers in: purchase-shaped, applicablefor=2, postinginaccount True, and
            ' added through the positive partym sum.
            irs4 = "Select " & partym & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'S' as doctype,TRANSFERIN.sno as invno,TRANSFERIN.sdate as invdate,TRANSFERIN.sno,TRANSFERIN.sdate,TRANSFERIN.autoinc as csno, TRANSFERIN.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFERIN.gross,TRANSFERIN.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  TRANSFERINDETAIL.TAXPER ,TIN_taxac.prodpos,TRANSFERINDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFERINDETAIL.batchno , TRANSFERINDETAIL.qtybilled as quantity ,   TRANSFERINDETAIL.qtyfree as freequantity , TRANSFERINDETAIL.qtyrepl as repqty, TRANSFERINDETAIL.tax , 0 as discountrs, 0 as DisForNet,TRANSFERINDETAIL.total as amt1,TRANSFERINDETAIL.discountamount as discount,(TRANSFERINDETAIL.total-TRANSFERINDETAIL.discountamount) AS ntamt1,(TRANSFERINDETAIL.qtyfree*TRANSFERINDETAIL.purchaserate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & prname1 & _
                " from ((((( TRANSFERIN left join TIN_TaxAc On TRANSFERIN.sno=TIN_TaxAc.invno )left join party On TRANSFERIN.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN TRANSFERINDETAIL On (TIN_TAXaC.INVNO=TRANSFERINDETAIL.sNO And TIN_TAXaC.PNO1=TRANSFERINDETAIL.PNO1 And TIN_TAXaC.BATCHNO=TRANSFERINDETAIL.BATCHNO And iif(TIN_taxac.prodpos Is null,0,TIN_taxac.prodpos)=iif(TRANSFERINDETAIL.productpos Is null,0,TRANSFERINDETAIL.productpos)))   left join product On TRANSFERINDETAIL.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where TRANSFERIN.postinginaccount=True AND TRANSFERIN.sdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & _
                "#  group by TRANSFERIN.sno,TRANSFERIN.sdate,TRANSFERIN.autoinc, TRANSFERIN.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFERIN.gross,TRANSFERIN.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,TRANSFERINDETAIL.TAXPER ,TIN_taxac.prodpos,TRANSFERINDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFERINDETAIL.batchno, TRANSFERINDETAIL.qtybilled ,  TRANSFERINDETAIL.qtyfree , TRANSFERINDETAIL.qtyrepl, TRANSFERINDETAIL.tax ,TRANSFERINDETAIL.total,TRANSFERINDETAIL.discountamount,TRANSFERINDETAIL.qtyfree,TRANSFERINDETAIL.purchaserate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            irs5 = ""
            ' Opening debit notes, negated through ipval, with applicablefor=2. The purchase join
            ' compares retinvno and retinvdate concatenated against invno and invdate
            ' concatenated. As with credit notes, no joined column is selected.
            irs5 = "Select " & ipval & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'S' as doctype, Debit.creditno as invno,Debit.creditdate as invdate, Debit.creditno as sno,Debit.creditdate as sdate,Debit.csno, Debit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, Debit.gross,Debit.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  DebitDETAIL.taxtype as TAXPER ,Debit_taxac.prodpos,Debitdetail.productpos, product.producttype,product.gstProdCategory, Debitdetail.batchno, Debitdetail.quantity ,   Debitdetail.quantityfree as freequantity , 0 as repqty, Debitdetail.taxamount as tax , 0 as discountrs, '0.00' as DisForNet,Debitdetail.amount as amt1,Debitdetail.discount,(Debitdetail.amount-Debitdetail.discount) AS ntamt1,(Debitdetail.quantityfree*Debitdetail.rate1) as frvalue,Debitdetail.quantity AS [crd qty],Debitdetail.amount as [crd amt], " & prname1 & _
                " from (((((( Debit left join Debit_TaxAc On Debit.Creditno=Debit_TaxAc.invno )left join party On Debit.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN DebitDETAIL On (Debit_TAXaC.INVNO=DebitDETAIL.CreditNO And Debit_TAXaC.PNO1=DebitDETAIL.PNO1 And Debit_TAXaC.BATCHNO=DebitDETAIL.BATCHNO And iif(Debit_taxac.prodpos Is null,0,Debit_taxac.prodpos)=iif(Debitdetail.productpos Is null,0,Debitdetail.productpos)))   left join product On Debitdetail.pno1=product.pno1) left join purchase on (Debitdetail.retinvno & Debitdetail.retinvdate=purchase.invno & purchase.invdate))left join [unit] on product.unit=[unit].unitno where Debit.postinginaccount=True AND Debit.Creditdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & _
                "#  group by Debit.creditno ,Debit.creditdate , Debit.creditno ,Debit.creditdate,Debit.csno, Debit.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, Debit.gross,Debit.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,DebitDETAIL.TAXTYPE ,Debit_taxac.prodpos,Debitdetail.productpos, product.producttype,product.gstProdCategory, Debitdetail.batchno, Debitdetail.quantity ,  Debitdetail.quantityfree , Debitdetail.taxamount , Debitdetail.discount,Debitdetail.amount,Debitdetail.quantityfree,Debitdetail.rate1 ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " ) "

            ' The opening tax query runs only when the opening is recomputed. With aggregates only
            ' and no GROUP BY, ifrs returns a single row with one [code] column per tax account.
            If fromac = False Then
                SQLStr10 = "Select " & prname & " from( " & irs3 & " union all " & irs4 & " union all " & srs & " union all " & irs & " union all " & irs2 & " union all " & irs5 & ") "
                ' In that row, purchase, transfer-in and credit-note tax for PC are added, while
                ' sale, transfer-out and debit-note tax are subtracted.
                ifrs.Open(SQLStr10, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
            End If

            ' A cancel here stops before the larger period queries are built and run.
            If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then Exit Sub

            irs = ""
            ' Period sales, doctype 'C'. Numbers get a 'SALE-' prefix in the innermost layer as
            ' inv1 and are renamed invno in the middle layer. The outer GROUP BY returns one row
            ' per sale with PC's tax sum in its column and '' as acctype3, so it unions with the
            ' voucher rows.
            irs = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & partym & " from(Select distinct doctype,inv1 as invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'C' as doctype,'SALE-' & sale.invno as inv1,sale.seriesname,sale.csno , sale.invdate, sale.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, sale.gross,sale.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos, product.producttype,product.gstProdCategory, saledetail.batchno,  sale.invtype as StateType, saledetail.quantity ,   saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,saledetail.amount as amt1,saledetail.discount,(saledetail.amount-saledetail.discount) AS ntamt1,(saledetail.freequantity*saledetail.rate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & prname1 & _
                " from ((((( sale left join Sale_TaxAc On sale.invno=Sale_TaxAc.invno )left join party On sale.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN SALEDETAIL On (SALE_TAXaC.INVNO=SALEDETAIL.INVNO And SALE_TAXaC.PNO1=SALEDETAIL.PNO1 And SALE_TAXaC.BATCHNO=SALEDETAIL.BATCHNO And iif(sale_taxac.prodpos Is null,0,sale_taxac.prodpos)=iif(saledetail.productpos Is null,0,saledetail.productpos)))   left join product On Saledetail.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where sale.invdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & _
                "#  group by SALE.invno,sale.seriesname,sale.csno , sale.invdate, sale.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, sale.gross,sale.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,SALEDETAIL.TAXPER ,sale_taxac.prodpos,saledetail.productpos, product.producttype,product.gstProdCategory, saledetail.batchno,  sale.invtype, saledetail.quantity ,  saledetail.freequantity , saledetail.repqty, saledetail.tax , saledetail.discountrs, saledetail.DisForNet,saledetail.amount,saledetail.discount,saledetail.freequantity,saledetail.rate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            irs2 = ""
            ' Period transfers out, doctype 'D', prefix 'TOUT-', postinginaccount True only.
            irs2 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & partym & " from(Select distinct doctype,inv1 AS invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'D' as doctype,'TOUT-' & TRANSFEROUT.invno as inv1,TRANSFEROUT.seriesname,TRANSFEROUT.csno , TRANSFEROUT.invdate, TRANSFEROUT.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFEROUT.gross,TRANSFEROUT.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  TRANSFEROUTDETAIL.TAXPER ,TOUT_taxac.prodpos,TRANSFEROUTDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFEROUTDETAIL.batchno,  TRANSFEROUT.invtype as StateType, TRANSFEROUTDETAIL.quantity ,   TRANSFEROUTDETAIL.freequantity , TRANSFEROUTDETAIL.repqty, TRANSFEROUTDETAIL.tax , TRANSFEROUTDETAIL.discountrs, TRANSFEROUTDETAIL.DisForNet,TRANSFEROUTDETAIL.amount as amt1,TRANSFEROUTDETAIL.discount,(TRANSFEROUTDETAIL.amount-TRANSFEROUTDETAIL.discount) AS ntamt1,(TRANSFEROUTDETAIL.freequantity*TRANSFEROUTDETAIL.rate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & prname1 & _
                " from ((((( TRANSFEROUT left join TOUT_TaxAc On TRANSFEROUT.invno=TOUT_TaxAc.invno )left join party On TRANSFEROUT.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN TRANSFEROUTDETAIL On (TOUT_TAXaC.INVNO=TRANSFEROUTDETAIL.INVNO And TOUT_TAXaC.PNO1=TRANSFEROUTDETAIL.PNO1 And TOUT_TAXaC.BATCHNO=TRANSFEROUTDETAIL.BATCHNO And iif(TOUT_taxac.prodpos Is null,0,TOUT_taxac.prodpos)=iif(TRANSFEROUTDETAIL.productpos Is null,0,TRANSFEROUTDETAIL.productpos)))   left join product On TRANSFEROUTDETAIL.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where TRANSFEROUT.postinginaccount=True AND TRANSFEROUT.invdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & _
                "#  group by TRANSFEROUT.invno,TRANSFEROUT.seriesname,TRANSFEROUT.csno , TRANSFEROUT.invdate, TRANSFEROUT.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFEROUT.gross,TRANSFEROUT.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,TRANSFEROUTDETAIL.TAXPER ,TOUT_taxac.prodpos,TRANSFEROUTDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFEROUTDETAIL.batchno,  TRANSFEROUT.invtype, TRANSFEROUTDETAIL.quantity ,  TRANSFEROUTDETAIL.freequantity , TRANSFEROUTDETAIL.repqty, TRANSFEROUTDETAIL.tax , TRANSFEROUTDETAIL.discountrs, TRANSFEROUTDETAIL.DisForNet,TRANSFEROUTDETAIL.amount,TRANSFEROUTDETAIL.discount,TRANSFEROUTDETAIL.freequantity,TRANSFEROUTDETAIL.rate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            srs = ""
            ' Period credit notes, doctype 'E', prefix 'CDT-'. Every period document query uses
            ' the unnegated partym, so each amount keeps the sign stored in its tax column. The
            ' display loop then decides the debit or credit side from doctype.
            srs = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & partym & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'E' as doctype,'CDT-' & Credit.creditno as invno,'' as seriesname,credit.csno ,Credit.creditdate as invdate, Credit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, Credit.gross,Credit.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  CreditDETAIL.taxtype as TAXPER ,Credit_taxac.prodpos,Creditdetail.productpos, product.producttype,product.gstProdCategory, Creditdetail.batchno,  '' as StateType, Creditdetail.quantity ,   Creditdetail.quantityfree as freequantity , Creditdetail.qtyrepl as repqty, Creditdetail.taxamount as tax , Creditdetail.discount as discountrs, '0.00' as DisForNet,Creditdetail.amount as amt1,Creditdetail.discount,(Creditdetail.amount-Creditdetail.discount) AS ntamt1,(Creditdetail.quantityfree*Creditdetail.rate1) as frvalue,Creditdetail.quantity AS [crd qty],Creditdetail.amount as [crd amt], " & prname1 & _
                " from (((((( Credit left join Credit_TaxAc On Credit.Creditno=Credit_TaxAc.invno )left join party On Credit.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN CreditDETAIL On (Credit_TAXaC.INVNO=CreditDETAIL.CreditNO And Credit_TAXaC.PNO1=CreditDETAIL.PNO1 And Credit_TAXaC.BATCHNO=CreditDETAIL.BATCHNO And iif(Credit_taxac.prodpos Is null,0,Credit_taxac.prodpos)=iif(Creditdetail.productpos Is null,0,Creditdetail.productpos)))   left join product On Creditdetail.pno1=product.pno1) left join sale on (mid(creditdetail.retinvno,6,len(creditdetail.retinvno))=sale.invno or creditdetail.retinvno=sale.invno))left join [unit] on product.unit=[unit].unitno where Credit.postinginaccount=True AND Credit.Creditdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & _
                "#  group by Credit.creditno,Credit.csno ,Credit.creditdate, Credit.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, Credit.gross,Credit.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,CreditDETAIL.TAXTYPE ,Credit_taxac.prodpos,Creditdetail.productpos, product.producttype,product.gstProdCategory, Creditdetail.batchno, Creditdetail.quantity ,  Creditdetail.quantityfree , Creditdetail.qtyrepl, Creditdetail.taxamount , Creditdetail.discount,Creditdetail.amount,Creditdetail.quantityfree,Creditdetail.rate1 ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=1 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            irs3 = ""
            ' Period purchases, doctype 'A', prefix 'PUR-', tax plans with applicablefor=2.
            irs3 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & partym & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'A' as doctype,'PUR-' & purchase.sno as invno,purchase.sdate as invdate,purchase.sno,purchase.sdate,purchase.autoinc as csno, purchase.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, purchase.gross,purchase.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  PURCHASEDETAIL.TAXPER ,pur_taxac.prodpos,purchasedetail.productpos, product.producttype,product.gstProdCategory, purchasedetail.batchno , purchasedetail.qtybilled as quantity ,   purchasedetail.qtyfree as freequantity , purchasedetail.qtyrepl as repqty, purchasedetail.tax , 0 as discountrs, 0 as DisForNet,purchasedetail.total as amt1,purchasedetail.discountamount as discount,(purchasedetail.total-purchasedetail.discountamount) AS ntamt1,(purchasedetail.qtyfree*purchasedetail.purchaserate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & prname1 & _
                " from ((((( purchase left join pur_TaxAc On purchase.sno=pur_TaxAc.invno )left join party On purchase.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN purchaseDETAIL On (pur_TAXaC.INVNO=purchaseDETAIL.sNO And pur_TAXaC.PNO1=purchaseDETAIL.PNO1 And pur_TAXaC.BATCHNO=purchaseDETAIL.BATCHNO And iif(pur_taxac.prodpos Is null,0,pur_taxac.prodpos)=iif(purchasedetail.productpos Is null,0,purchasedetail.productpos)))   left join product On purchasedetail.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where purchase.sdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & _
                "#  group by purchase.sno,purchase.sdate,purchase.autoinc, purchase.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, purchase.gross,purchase.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,purchaseDETAIL.TAXPER ,pur_taxac.prodpos,purchasedetail.productpos, product.producttype,product.gstProdCategory, purchasedetail.batchno, purchasedetail.qtybilled ,  purchasedetail.qtyfree , purchasedetail.qtyrepl, purchasedetail.tax ,purchasedetail.total,purchasedetail.discountamount,purchasedetail.qtyfree,purchasedetail.purchaserate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            irs4 = ""
            ' Period transfers in, doctype 'B', prefix 'TIN-', postinginaccount True only.
            irs4 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & partym & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'B' as doctype,'TIN-' & TRANSFERIN.sno as invno,TRANSFERIN.sdate as invdate,TRANSFERIN.sno,TRANSFERIN.sdate,TRANSFERIN.autoinc as csno, TRANSFERIN.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFERIN.gross,TRANSFERIN.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  TRANSFERINDETAIL.TAXPER ,TIN_taxac.prodpos,TRANSFERINDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFERINDETAIL.batchno , TRANSFERINDETAIL.qtybilled as quantity ,   TRANSFERINDETAIL.qtyfree as freequantity , TRANSFERINDETAIL.qtyrepl as repqty, TRANSFERINDETAIL.tax , 0 as discountrs, 0 as DisForNet,TRANSFERINDETAIL.total as amt1,TRANSFERINDETAIL.discountamount as discount,(TRANSFERINDETAIL.total-TRANSFERINDETAIL.discountamount) AS ntamt1,(TRANSFERINDETAIL.qtyfree*TRANSFERINDETAIL.purchaserate) as frvalue,0 AS [crd qty],'0.00' as [crd amt], " & prname1 & _
                " from ((((( TRANSFERIN left join TIN_TaxAc On TRANSFERIN.sno=TIN_TaxAc.invno )left join party On TRANSFERIN.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN TRANSFERINDETAIL On (TIN_TAXaC.INVNO=TRANSFERINDETAIL.sNO And TIN_TAXaC.PNO1=TRANSFERINDETAIL.PNO1 And TIN_TAXaC.BATCHNO=TRANSFERINDETAIL.BATCHNO And iif(TIN_taxac.prodpos Is null,0,TIN_taxac.prodpos)=iif(TRANSFERINDETAIL.productpos Is null,0,TRANSFERINDETAIL.productpos)))   left join product On TRANSFERINDETAIL.pno1=product.pno1)left join [unit] on product.unit=[unit].unitno where TRANSFERIN.postinginaccount=True AND TRANSFERIN.sdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & _
                "#  group by TRANSFERIN.sno,TRANSFERIN.sdate,TRANSFERIN.autoinc, TRANSFERIN.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, TRANSFERIN.gross,TRANSFERIN.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,TRANSFERINDETAIL.TAXPER ,TIN_taxac.prodpos,TRANSFERINDETAIL.productpos, product.producttype,product.gstProdCategory, TRANSFERINDETAIL.batchno, TRANSFERINDETAIL.qtybilled ,  TRANSFERINDETAIL.qtyfree , TRANSFERINDETAIL.qtyrepl, TRANSFERINDETAIL.tax ,TRANSFERINDETAIL.total,TRANSFERINDETAIL.discountamount,TRANSFERINDETAIL.qtyfree,TRANSFERINDETAIL.purchaserate ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            irs5 = ""
            ' Period debit notes, doctype 'F', prefix 'DBT-', matched to purchases by concatenated
            ' number and date as in the opening query.
            irs5 = "Select doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,'' as acctype3," & partym & " from(Select distinct doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,ProductCode,prodpos," & ipos & _
                " from(  Select distinct 'F' as doctype,'DBT-' & Debit.creditno as invno,Debit.creditdate as invdate, Debit.creditno as sno,Debit.creditdate as sdate,Debit.csno, Debit.pcode as PartyCode, party.pname as PartyName, party.bstno, party.STATECODE,  StateMaster.StateName, Debit.gross,Debit.remarks,product.pno1 as ProductCode,  product.pname as ProductName,unit.unitname,  IIF(Product.prodpack is null or product.prodpack='','',product.prodpack) as HSNCODE,  DebitDETAIL.taxtype as TAXPER ,Debit_taxac.prodpos,Debitdetail.productpos, product.producttype,product.gstProdCategory, Debitdetail.batchno, Debitdetail.quantity ,   Debitdetail.quantityfree as freequantity , 0 as repqty, Debitdetail.taxamount as tax , 0 as discountrs, '0.00' as DisForNet,Debitdetail.amount as amt1,Debitdetail.discount,(Debitdetail.amount-Debitdetail.discount) AS ntamt1,(Debitdetail.quantityfree*Debitdetail.rate1) as frvalue,Debitdetail.quantity AS [crd qty],Debitdetail.amount as [crd amt], " & prname1 & _
                " from (((((( Debit left join Debit_TaxAc On Debit.Creditno=Debit_TaxAc.invno )left join party On Debit.pcode=party.pcode)left JOIN StateMaster On party.STATECODE = StateMaster.StateCode)  left JOIN DebitDETAIL On (Debit_TAXaC.INVNO=DebitDETAIL.CreditNO And Debit_TAXaC.PNO1=DebitDETAIL.PNO1 And Debit_TAXaC.BATCHNO=DebitDETAIL.BATCHNO And iif(Debit_taxac.prodpos Is null,0,Debit_taxac.prodpos)=iif(Debitdetail.productpos Is null,0,Debitdetail.productpos)))   left join product On Debitdetail.pno1=product.pno1) left join purchase on (Debitdetail.retinvno & Debitdetail.retinvdate=purchase.invno & purchase.invdate))left join [unit] on product.unit=[unit].unitno where Debit.postinginaccount=True AND Debit.Creditdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & _
                "#  group by Debit.creditno ,Debit.creditdate , Debit.creditno ,Debit.creditdate,Debit.csno, Debit.pcode , party.pname , party.bstno, party.STATECODE,  StateMaster.StateName, Debit.gross,Debit.remarks,product.pno1,  Product.pname,unit.unitname,product.prodpack ,DebitDETAIL.TAXTYPE ,Debit_taxac.prodpos,Debitdetail.productpos, product.producttype,product.gstProdCategory, Debitdetail.batchno, Debitdetail.quantity ,  Debitdetail.quantityfree , Debitdetail.taxamount , Debitdetail.discount,Debitdetail.amount,Debitdetail.quantityfree,Debitdetail.rate1 ) As mrsql3 left join (Select taxname,account, sum(txpercnt) As taxwprcnt  from (  Select distinct  taxplan.*,iif((taxplanstructure.GSTTYPE=0 Or taxplanstructure.GSTTYPE=1 Or taxplanstructure.GSTTYPE=2),taxplan.percent,0) As txpercnt  ,party.pname As tx,  taxplanstructure.GSTTYPE from (  taxplan inner join party On taxplan.account=party.pcode) LEFT JOIN taxplanstructure On party.pcode = taxplanstructure.AccountNo where applicablefor=2 order by orderby)  group by taxname,account) As mrsql4 On mrsql3.taxper=mrsql4.taxname where mrsql4.account=" & PC & " )group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno "

            ' Voucher-style credit branches are G for money, H for voucher, J for journal, K for
            ' footerdetail and L for mjournal. footerdetail has no header table and uses AutoInc
            ' as csno. Each branch returns one row per document for PC's CR detail lines, with
            ' cramount summed into mfromtot3 and zeros in every tax column. acctype3 carries the
            ' side into the final grouping.
            mnycr = "select 'G' as doctype,'MRT-' & [money].mno as invno,[money].mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,[money].narration as remarks,[money].csno,moneydetail.acctype as acctype3," & op24 & ",sum(moneydetail.cramount) as mfromtot3,0 as mtotot3 from ([money] left join moneydetail on [money].mno=moneydetail.mno)Left join party on moneydetail.pcode=party.pcode where ucase(moneydetail.acctype)='CR' and [money].mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and moneydetail.pcode in (" & PC & ") group by [money].mno,[money].mdate,party.pcode,party.pname ,[money].narration ,[money].csno,moneydetail.acctype "
            vchcr = "select 'H' as doctype,'VCH-' & voucher.mno as invno,voucher.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,voucher.narration as remarks,voucher.csno,voucherdetail.acctype as acctype3," & op24 & ",sum(voucherdetail.cramount) as mfromtot3,0 as mtotot3 from (voucher left join voucherdetail on voucher.mno=voucherdetail.mno)Left join party on voucherdetail.pcode=party.pcode where ucase(voucherdetail.acctype)='CR' and voucher.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and voucherdetail.pcode in (" & PC & ") group by voucher.mno ,voucher.mdate,party.pcode,party.pname ,voucher.narration ,voucher.csno,voucherdetail.acctype "
            jrlcr = "select 'J' as doctype,'JRL-' & journal.mno as invno,journal.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,journal.narration as remarks,journal.csno,journaldetail.acctype as acctype3," & op24 & ",sum(journaldetail.cramount) as mfromtot3,0 as mtotot3 from (journal left join journaldetail on journal.mno=journaldetail.mno)Left join party on journaldetail.pcode=party.pcode where ucase(journaldetail.acctype)='CR' and journal.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and journaldetail.pcode in (" & PC & ") group by journal.mno ,journal.mdate,party.pcode,party.pname ,journal.narration ,journal.csno,journaldetail.acctype "
            ftrcr = "select 'K' as doctype,'FOOTR-' & footerdetail.mno as invno,footerdetail.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,footerdetail.remarks,footerdetail.AutoInc as csno,footerdetail.acctype as acctype3," & op24 & ",sum(footerdetail.cramount) as mfromtot3,0 as mtotot3 from footerdetail Left join party on footerdetail.pcode=party.pcode where ucase(footerdetail.acctype)='CR' and footerdetail.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and footerdetail.pcode in (" & PC & ") group by footerdetail.mno ,footerdetail.mdate,party.pcode,party.pname ,footerdetail.remarks ,footerdetail.autoinc,footerdetail.acctype "
            mjrcr = "select 'L' as doctype,'MJRL-' & mjournal.mno as invno,mjournal.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,mjournal.narration as remarks,mjournal.csno,mjournaldetail.acctype as acctype3," & op24 & ",sum(mjournaldetail.cramount) as mfromtot3,0 as mtotot3 from (mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno)Left join party on mjournaldetail.pcode=party.pcode where ucase(mjournaldetail.acctype)='CR' and mjournal.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and mjournaldetail.pcode in (" & PC & ") group by mjournal.mno ,mjournal.mdate,party.pcode,party.pname ,mjournal.narration ,mjournal.csno,mjournaldetail.acctype "
            ' The matching debit branches filter the same documents to DR and sum dramount into
            ' mtotot3. A document with both CR and DR lines for PC yields two separate rows.
            mnydr = "select 'G' as doctype,'MRT-' & [money].mno as invno,[money].mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,[money].narration as remarks,[money].csno,moneydetail.acctype as acctype3," & op24 & ",0 as mfromtot3,sum(moneydetail.dramount) as mtotot3 from ([money] left join moneydetail on [money].mno=moneydetail.mno)Left join party on moneydetail.pcode=party.pcode where ucase(moneydetail.acctype)='DR' and [money].mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and moneydetail.pcode in (" & PC & ") group by [money].mno,[money].mdate,party.pcode,party.pname ,[money].narration ,[money].csno,moneydetail.acctype "
            vchdr = "select 'H' as doctype,'VCH-' & voucher.mno as invno,voucher.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,voucher.narration as remarks,voucher.csno,voucherdetail.acctype as acctype3," & op24 & ",0 as mfromtot3,sum(voucherdetail.dramount) as mtotot3 from (voucher left join voucherdetail on voucher.mno=voucherdetail.mno)Left join party on voucherdetail.pcode=party.pcode where ucase(voucherdetail.acctype)='DR' and voucher.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and voucherdetail.pcode in (" & PC & ") group by voucher.mno ,voucher.mdate,party.pcode,party.pname ,voucher.narration ,voucher.csno,voucherdetail.acctype "
            jrldr = "select 'J' as doctype,'JRL-' & journal.mno as invno,journal.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,journal.narration as remarks,journal.csno,journaldetail.acctype as acctype3," & op24 & ",0 as mfromtot3,sum(journaldetail.dramount) as mtotot3 from (journal left join journaldetail on journal.mno=journaldetail.mno)Left join party on journaldetail.pcode=party.pcode where ucase(journaldetail.acctype)='DR' and journal.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and journaldetail.pcode in (" & PC & ") group by journal.mno ,journal.mdate,party.pcode,party.pname ,journal.narration ,journal.csno,journaldetail.acctype "
            ftrdr = "select 'K' as doctype,'FOOTR-' & footerdetail.mno as invno,footerdetail.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,footerdetail.remarks,footerdetail.AutoInc as csno,footerdetail.acctype as acctype3," & op24 & ",0 as mfromtot3,sum(footerdetail.dramount) as mtotot3 from footerdetail Left join party on footerdetail.pcode=party.pcode where ucase(footerdetail.acctype)='DR' and footerdetail.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and footerdetail.pcode in (" & PC & ") group by footerdetail.mno ,footerdetail.mdate,party.pcode,party.pname ,footerdetail.remarks ,footerdetail.autoinc,footerdetail.acctype "
            mjrdr = "select 'L' as doctype,'MJRL-' & mjournal.mno as invno,mjournal.mdate as invdate,0 as gross,party.pcode as PartyCode,party.pname as PartyName,mjournal.narration as remarks,mjournal.csno,mjournaldetail.acctype as acctype3," & op24 & ",0 as mfromtot3,sum(mjournaldetail.dramount) as mtotot3 from (mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno)Left join party on mjournaldetail.pcode=party.pcode where ucase(mjournaldetail.acctype)='DR' and mjournal.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# and mjournaldetail.pcode in (" & PC & ") group by mjournal.mno ,mjournal.mdate,party.pcode,party.pname ,mjournal.narration ,mjournal.csno,mjournaldetail.acctype "

            ' The final period recordset unions all sixteen branches and groups them per document
            ' header and side. It sorts by date, then doctype letter, then numeric csno. Because
            ' letters A to F sort before G to L, documents come before vouchers on the same date.
            SQLStr10 = "Select doctype,invno,invdate,gross,PartyCode,PartyName as pname,remarks,csno,acctype3 as acctype," & prname & " from( " & irs3 & " union all " & irs4 & " union all " & srs & " union all " & irs & " union all " & irs2 & " union all " & irs5 & _
                " union all " & mnycr & " union all " & vchcr & " union all " & jrlcr & " union all " & ftrcr & " union all " & mjrcr & _
                " union all " & mnydr & " union all " & vchdr & " union all " & jrldr & " union all " & ftrdr & " union all " & mjrdr & _
                ") group by doctype,invno,invdate,gross,PartyCode,PartyName,remarks,csno,acctype3 Order by invdate,doctype,VAL(csno)"
            mrs = Nothing
            mrs = New ADODB.Recordset
            ' mrs drives the display loop; it holds one row per shown candidate with [PC],
            ' mfromtot2, mtotot2, acctype and pname.
            mrs.Open(SQLStr10, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            ' A cancel here stops after the main query but before the contra lookup and opening
            ' voucher queries.
            If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then Exit Sub

            ' The contra lookup rows cover every party's CR and DR detail lines in the five
            ' voucher-style tables within the period. Each line's amount is exposed as roundedoff.
            ' Unlike mrs, these rows are not limited to PC.
            billmnycr = "select 'G' as doctype,Party.pcode,Party.pname,'MRT-' & [money].mno as billno,[money].csno AS sno,[money].mdate AS billdate,0 as gross,moneydetail.cramount as roundedoff,[money].narration as remarks,moneydetail.acctype from ([money] left join moneydetail on [money].mno=moneydetail.mno)left join party on moneydetail.pcode=party.pcode where ucase(moneydetail.acctype)='CR' and [money].mdate between # " & Format(ddate, "MM/dd/yyyy") & "# and # " & Format(ddate1, "MM/dd/yyyy") & "# "
            billmnydr = "select 'G' as doctype,Party.pcode,Party.pname,'MRT-' & [money].mno as billno,[money].csno AS sno,[money].mdate AS billdate,0 as gross,moneydetail.dramount as roundedoff,[money].narration as remarks,moneydetail.acctype from ([money] left join moneydetail on [money].mno=moneydetail.mno)left join party on moneydetail.pcode=party.pcode where ucase(moneydetail.acctype)='DR' and [money].mdate between # " & Format(ddate, "MM/dd/yyyy") & "# and # " & Format(ddate1, "MM/dd/yyyy") & "# "
            ' Voucher bill numbers here use 'VHR-' while mrs uses 'VCH-'. The lookup matches on
            ' doctype, sno and side only, so the text prefix plays no part.
            billvchcr = "select 'H' as doctype,Party.pcode,Party.pname,'VHR-' & voucher.mno as billno,voucher.csno AS sno,voucher.mdate AS billdate,0 as gross,voucherdetail.cramount as roundedoff,voucher.narration as remarks,voucherdetail.acctype from (voucher left join voucherdetail on voucher.mno=voucherdetail.mno)left join party on voucherdetail.pcode=party.pcode where ucase(voucherdetail.acctype)='CR' and voucher.mdate between # " & Format(ddate, "MM/dd/yyyy") & "# and # " & Format(ddate1, "MM/dd/yyyy") & "# "
            billvchdr = "select 'H' as doctype,Party.pcode,Party.pname,'VHR-' & voucher.mno as billno,voucher.csno AS sno,voucher.mdate AS billdate,0 as gross,voucherdetail.dramount as roundedoff,voucher.narration as remarks,voucherdetail.acctype from (voucher left join voucherdetail on voucher.mno=voucherdetail.mno)left join party on voucherdetail.pcode=party.pcode where ucase(voucherdetail.acctype)='DR' and voucher.mdate between # " & Format(ddate, "MM/dd/yyyy") & "# and # " & Format(ddate1, "MM/dd/yyyy") & "# "
            ' irs is reused to hold the journal credit branch; its earlier query text is no longer
            ' needed at this point.
            irs = "select 'J' as doctype,Party.pcode,Party.pname,'JRL-' & journal.mno as billno,journal.csno AS sno,journal.mdate AS billdate,0 as gross,journaldetail.cramount as roundedoff,journal.narration as remarks,journaldetail.acctype from (journal left join journaldetail on journal.mno=journaldetail.mno)left join party on journaldetail.pcode=party.pcode where ucase(journaldetail.acctype)='CR' and journal.mdate between # " & Format(ddate, "MM/dd/yyyy") & "# and # " & Format(ddate1, "MM/dd/yyyy") & "# "
            billjrldr = "select 'J' as doctype,Party.pcode,Party.pname,'JRL-' & journal.mno as billno,journal.csno AS sno,journal.mdate AS billdate,0 as gross,journaldetail.dramount as roundedoff,journal.narration as remarks,journaldetail.acctype from (journal left join journaldetail on journal.mno=journaldetail.mno)left join party on journaldetail.pcode=party.pcode where ucase(journaldetail.acctype)='DR' and journal.mdate between # " & Format(ddate, "MM/dd/yyyy") & "# and # " & Format(ddate1, "MM/dd/yyyy") & "# "
            billftrcr = "select 'K' as doctype,Party.pcode,Party.pname,'FOOTR-' & footerdetail.mno as billno,footerdetail.AutoInc as sno,footerdetail.mdate as billdate,0 as gross,footerdetail.cramount as roundedoff,footerdetail.remarks,footerdetail.acctype from footerdetail Left join party on footerdetail.pcode=party.pcode where ucase(footerdetail.acctype)='CR' and footerdetail.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# "
            billftrdr = "select 'K' as doctype,Party.pcode,Party.pname,'FOOTR-' & footerdetail.mno as billno,footerdetail.AutoInc as sno,footerdetail.mdate as billdate,0 as gross,footerdetail.dramount as roundedoff,footerdetail.remarks,footerdetail.acctype from footerdetail Left join party on footerdetail.pcode=party.pcode where ucase(footerdetail.acctype)='DR' and footerdetail.mdate between #" & Format(ddate, "MM/dd/yyyy") & "# and #" & Format(ddate1, "MM/dd/yyyy") & "# "
            billmjrcr = "select 'L' as doctype,Party.pcode,Party.pname,'MJRL-' & mjournal.mno as billno,mjournal.csno AS sno,mjournal.mdate AS billdate,0 as gross,mjournaldetail.cramount as roundedoff,mjournal.narration as remarks,mjournaldetail.acctype from (mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno)left join party on mjournaldetail.pcode=party.pcode where ucase(mjournaldetail.acctype)='CR' and mjournal.mdate between # " & Format(ddate, "MM/dd/yyyy") & "# and # " & Format(ddate1, "MM/dd/yyyy") & "# "
            billmjrdr = "select 'L' as doctype,Party.pcode,Party.pname,'MJRL-' & mjournal.mno as billno,mjournal.csno AS sno,mjournal.mdate AS billdate,0 as gross,mjournaldetail.dramount as roundedoff,mjournal.narration as remarks,mjournaldetail.acctype from (mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno)left join party on mjournaldetail.pcode=party.pcode where ucase(mjournaldetail.acctype)='DR' and mjournal.mdate between # " & Format(ddate, "MM/dd/yyyy") & "# and # " & Format(ddate1, "MM/dd/yyyy") & "# "

            ' mrs2 unions the ten line-level branches, upper-cases the side as acctype2 and drops
            ' zero-amount lines. It sorts like mrs, so a filter returns the earliest matching line
            ' first.
            SQLStr10 = "Select doctype,pcode,pname,billno as invno,sno,billdate as invdate,gross,roundedoff,remarks,ucase(acctype) as acctype2 from (" & billmnycr & " union all " & billmnydr & " union all " & billvchcr & " union all " & billvchdr & " union all " & irs & _
                " union all " & billjrldr & " union all " & billftrcr & " union all " & billftrdr & " union all " & billmjrcr & " union all " & billmjrdr & ") where roundedoff<>0 Order by billdate,doctype,VAL(sno) "
            mrs2 = Nothing
            mrs2 = New ADODB.Recordset
            ' mrs2 stays open until the procedure ends and is only filtered and unfiltered by the
            ' loop, never moved.
            mrs2.Open(SQLStr10, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            ' These are the opening voucher credits per party code over opfrom to opto. They sum
            ' cramount across all detail lines with no acctype filter.
            opmny = "select moneydetail.pcode,sum(moneydetail.cramount) as mfromtot from [money] left join moneydetail on [money].mno=moneydetail.mno where [money].mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by moneydetail.pcode"
            opvch = "select voucherdetail.pcode,sum(voucherdetail.cramount) as mfromtot from voucher left join voucherdetail on voucher.mno=voucherdetail.mno where voucher.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by voucherdetail.pcode"
            opjrl = "select journaldetail.pcode,sum(journaldetail.cramount) as mfromtot from journal left join journaldetail on journal.mno=journaldetail.mno where journal.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by journaldetail.pcode"
            opftr = "select footerdetail.pcode,sum(footerdetail.cramount) as mfromtot from footerdetail where footerdetail.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by footerdetail.pcode"
            opmjr = "select mjournaldetail.pcode,sum(mjournaldetail.cramount) as mfromtot from  mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno where mjournal.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by mjournaldetail.pcode"
            ' Unions the five tables and totals the credits again per pcode as mfromtot2.
            opcrsql = "select pcode,sum(mfromtot) as mfromtot2 from (" & opmny & " union all " & opvch & " union all " & opjrl & " union all " & opftr & " union all " & opmjr & ") group by pcode"
            If ir32.State = 1 Then ir32.Close()
            ir32 = Nothing
            ir32 = New ADODB.Recordset
            ' ir32 is opened even when fromac is True, but it is read only when the opening is
            ' recomputed.
            ir32.Open(opcrsql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

            opmny = "select moneydetail.pcode,sum(moneydetail.dramount) as mtotot from  [money] left join moneydetail on [money].mno=moneydetail.mno where [money].mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by moneydetail.pcode"
            opvch = "select voucherdetail.pcode,sum(voucherdetail.dramount) as mtotot from voucher left join voucherdetail on voucher.mno=voucherdetail.mno where voucher.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by voucherdetail.pcode"
            opjrl = "select journaldetail.pcode,sum(journaldetail.dramount) as mtotot from journal left join journaldetail on journal.mno=journaldetail.mno where journal.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by journaldetail.pcode"
            opftr = "select footerdetail.pcode,sum(footerdetail.dramount) as mtotot from footerdetail where footerdetail.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by footerdetail.pcode"
            opmjr = "select mjournaldetail.pcode,sum(mjournaldetail.dramount) as mtotot from  mjournal left join mjournaldetail on mjournal.mno=mjournaldetail.mno where mjournal.mdate between #" & Format(opfrom, "MM/dd/yyyy") & "# and #" & Format(opto, "MM/dd/yyyy") & "# group by mjournaldetail.pcode"
            ' Same construction for the debit side, summing dramount and totalling it as mtotot2.
            opdrsql = "select pcode,sum(mtotot) as mtotot2 from (" & opmny & " union all " & opvch & " union all " & opjrl & " union all " & opftr & " union all " & opmjr & ") group by pcode"
            If ir33.State = 1 Then ir33.Close()
            ir33 = Nothing
            ir33 = New ADODB.Recordset
            ' ir33 pairs with ir32; together they turn the opening tax figure into the opening
            ' balance.
            ir33.Open(opdrsql, cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        End If

        If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then Exit Sub

        ' fa is the running balance for the rest of the procedure; positive means debit.
        fa = 0.0

        ' The recomputed opening starts from PC's net tax figure in the single ifrs row. The
        ' stored party opening is not added on this path.
        If fromac = False Then
            If ifrs.State = 1 Then
                If ifrs.RecordCount > 0 Then
                    ' If the tax column for PC cannot be read, fa simply stays 0.
                    fa = ifrs(PC.ToString).Value
                End If
            End If
        ElseIf fromac = True Then
            ' Filtering the full party set to pcode = PC makes the next line read that party's
            ' row.
            rs.Filter = "pcode=" & PC
            ' The stored opening is the debit opening minus the credit opening. Clearing the
            ' filter returns rs to all rows.
            fa = Val(rs("dropening").Value.ToString) - Val(rs("cropening").Value.ToString)
            rs.Filter = ADODB.FilterGroupEnum.adFilterNone
        End If

        ' Voucher activity in the opening window follows: credits lower fa and debits raise it.
        ' Str puts a leading space before positive numbers, which LTrim removes before the filter
        ' is built.
        If fromac = False Then
            ir32.Filter = "pcode=" & LTrim(Str(PC))
            If ir32.State = 1 Then
                If ir32.RecordCount > 0 Then
                    ' Example: net tax 1200, opening credits 300 and opening debits 100 give fa =
                    ' 1200 - 300 + 100 = 1000, shown as 1000.00 Dr.
                    fa = fa - Val(ir32("mfromtot2").Value.ToString)
                End If
            End If
            ir32.Filter = ADODB.FilterGroupEnum.adFilterNone

            ' A party with no opening debit lines leaves the filter empty, RecordCount 0 and fa
            ' unchanged.
            ir33.Filter = "pcode=" & LTrim(Str(PC))
            If ir33.State = 1 Then
                If ir33.RecordCount > 0 Then
                    ' Val over ToString turns a null sum into 0 instead of failing.
                    fa = fa + Val(ir33("mtotot2").Value.ToString)
                End If
            End If
            ir33.Filter = ADODB.FilterGroupEnum.adFilterNone
        End If

        pctnos12 = 0
        op = 1

        If rt.State = 1 Then rt.Close()
        rt = Nothing
        rt = New ADODB.Recordset
        ' Fetches PC's name for the title, and for the loop's comparison with voucher rows.
        rt.Open("select pname from party where pcode = " & LTrim(Str(Val(CStr(PC)))), cn, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        k = 0
        k = rt.RecordCount
        ' With no matching party, bpname stays unset and the title shows only the dates.
        If k > 0 Then
            bpname = rt("pname").Value
        End If

        ' The title shows the trimmed party name and both dates in long date format.
        myform.Text = "LEDGER"
        myform.Label3.Text = "LEDGER -  " & LTrim(RTrim(bpname)) & " From: " & Format(cdt1, "long date") & Space(5) & " To: " & Format(cdt2, "long date")

        ' Headings use indices 1 to 7; varr(0) stays empty.
        varr(1) = "Date"
        varr(2) = "Particulars"
        varr(3) = "No."
        varr(4) = "Debit Amt."
        varr(5) = "Credit Amt."
        varr(6) = "Balance"
        varr(7) = "Narration"

        ' Column j takes heading varr(j + 1) in row 0. The 1500 widths set here are replaced for
        ' most columns below.
        For j = 0 To 6
            myform.MSHFlexGrid1.set_ColWidth(j, 1500)
            myform.MSHFlexGrid1.set_TextMatrix(0, j, varr(j + 1))
        Next

        ' In the flex grid's alignment scale, 1 is left-centre and 7 is right-centre, so the
        ' debit, credit and balance columns 3 to 5 are right-aligned.
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignment(6, 1)

        ' Final widths give Particulars and Narration the most room.
        myform.MSHFlexGrid1.set_ColWidth(0, 1500)
        myform.MSHFlexGrid1.set_ColWidth(1, 3500)
        myform.MSHFlexGrid1.set_ColWidth(2, 1500)
        myform.MSHFlexGrid1.set_ColWidth(3, 1500)
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColWidth(5, 2000)
        myform.MSHFlexGrid1.set_ColWidth(6, 3000)

        sdate = cdt1

        srno = 0

        ' Rows is a count, so it is also the index of the row about to be added; the opening
        ' balance goes there.
        MRow = myform.MSHFlexGrid1.Rows

        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
        ' Only the label and the balance cell are filled on the opening row.
        myform.MSHFlexGrid1.set_TextMatrix(MRow, 1, "Op. Bal. :")

        ' Zero and positive opening balances print as Dr., negative ones as Cr.
        If fa >= 0 Then
            ' Colouring happens only when the grid already held more than five rows before this
            ' row, as when this ledger is appended below earlier content. Green means the opening
            ' amount equals the opcl2 passed in, and light coral means it differs. Only magnitudes
            ' are compared, so the Dr or Cr side is not part of the check.
            If MRow > 5 Then
                If opcl2 <> fa Then
                    myform.MSHFlexGrid1.row = MRow
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = MRow
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If
            myform.MSHFlexGrid1.set_TextMatrix(MRow, 5, Format(fa, "########0.00") & " Dr.")

        ElseIf fa < 0 Then
            ' A negative fa is a credit; its magnitude is both compared with opcl2 and printed.
            If MRow > 5 Then
                If opcl2 <> fa * -1 Then
                    myform.MSHFlexGrid1.row = MRow
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.LightCoral
                Else
                    myform.MSHFlexGrid1.row = MRow
                    myform.MSHFlexGrid1.col = 5
                    myform.MSHFlexGrid1.CellBackcolor = Color.Green
                End If
            End If
            myform.MSHFlexGrid1.set_TextMatrix(MRow, 5, Format(fa * -1, "########0.00") & " Cr.")
        End If

        ' Reserves the first entry row. From here each displayed entry first adds a row and then
        ' writes into MRow, so one empty row always trails the written ones. With n entries after
        ' an opening row at index R, the entries occupy R+1 to R+n and R+n+1 stays empty.
        MRow = myform.MSHFlexGrid1.Rows
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

        If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then Exit Sub

        ' The loop needs an open, non-empty mrs; otherwise the report goes straight from the
        ' opening row to the totals.
        If mrs.State = 1 Then
            If mrs.RecordCount > 0 Then
                ' MoveFirst makes sure the walk starts at the earliest date, even though the
                ' freshly opened recordset is already there.
                mrs.MoveFirst()

                While Not mrs.EOF
                    If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then Exit Sub
                    ' bdate is PC's tax amount on this document as two-decimal text, while ph and
                    ' pi are the voucher credit and debit totals. Voucher rows carry 0 in every
                    ' tax column, and document rows carry 0 in both voucher totals.
                    bdate = Format(Val(mrs(PC.ToString).Value.ToString), "########0.00")
                    ph = Format(Val(mrs("mfromtot2").Value.ToString), "########0.00")
                    pi = Format(Val(mrs("mtotot2").Value.ToString), "########0.00")
                    ' A row is shown when the document has nonzero tax for PC. It is also shown
                    ' when it is a voucher-style row whose party name equals PC's name after
                    ' trimming and upper-casing. Documents whose tax for PC sums to zero are
                    ' skipped entirely.
                    If bdate <> 0 Or ((mrs("doctype").Value = "G" Or mrs("doctype").Value = "H" Or mrs("doctype").Value = "J" Or mrs("doctype").Value = "K" Or mrs("doctype").Value = "L") And UCase(LTrim(RTrim(rt("pname").Value.ToString))) = UCase(LTrim(RTrim(mrs("pname").Value.ToString)))) Then
                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        ' The tax branch below and the voucher branch further down never both fire
                        ' for one row, because each row kind carries zeros in the other's columns.
                        If bdate <> 0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(MRow, 0, Format(mrs("invdate").Value, "dd/MM/yyyy"))
                            ' Purchase-side documents A and B and credit notes E read 'By - party
                            ' (gross)'. Sales C and debit notes F read 'To - party (gross)'.
                            ' Transfers out D get no particulars text.
                            If mrs("doctype").Value = "A" Or mrs("doctype").Value = "B" Or mrs("doctype").Value = "E" Then
                                myform.MSHFlexGrid1.set_TextMatrix(MRow, 1, "By - " & LTrim(mrs("pname").Value) & "  (" & Format(mrs("gross").Value, "########0.00") & ")")
                            ElseIf mrs("doctype").Value = "C" Or mrs("doctype").Value = "F" Then
                                myform.MSHFlexGrid1.set_TextMatrix(MRow, 1, "To - " & LTrim(mrs("pname").Value) & "  (" & Format(mrs("gross").Value, "########0.00") & ")")
                            End If

                            ' Column 2 shows the prefixed document number built in the period
                            ' queries.
                            myform.MSHFlexGrid1.set_TextMatrix(MRow, 2, LTrim(mrs("invno").Value))
                            ' Purchases and transfers in go to the debit column and raise fa.
                            If mrs("doctype").Value = "A" Or mrs("doctype").Value = "B" Then
                                myform.MSHFlexGrid1.set_TextMatrix(MRow, 3, bdate)
                                mtotot = mtotot + bdate
                                fa = fa + bdate
                            End If
                            ' Sales and transfers out go to the credit column and lower fa.
                            If mrs("doctype").Value = "C" Or mrs("doctype").Value = "D" Then
                                myform.MSHFlexGrid1.set_TextMatrix(MRow, 4, bdate)
                                mfromtot = mfromtot + bdate
                                fa = fa - bdate
                            End If
                            ' Credit notes always show a positive figure in the debit column and
                            ' add that magnitude to the debit total. fa, however, moves by the
                            ' signed amount: for bdate -50 the column shows 50, mtotot grows by 50
                            ' and fa falls by 50.
                            If mrs("doctype").Value = "E" Then
                                If bdate > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(MRow, 3, bdate)
                                    mtotot = mtotot + bdate
                                    fa = fa + bdate
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(MRow, 3, bdate * -1)
                                    mtotot = mtotot + bdate * -1
                                    fa = fa + bdate
                                End If
                            End If
                            ' Debit notes mirror this on the credit side. For bdate -50 the credit
                            ' column shows 50, mfromtot grows by 50, and fa rises by 50 because fa
                            ' - (-50) adds it.
                            If mrs("doctype").Value = "F" Then
                                If bdate > 0 Then
                                    myform.MSHFlexGrid1.set_TextMatrix(MRow, 4, bdate)
                                    mfromtot = mfromtot + bdate
                                    fa = fa - bdate
                                Else
                                    myform.MSHFlexGrid1.set_TextMatrix(MRow, 4, bdate * -1)
                                    mfromtot = mfromtot + bdate * -1
                                    fa = fa - bdate
                                End If
                            End If
                        End If

                        ' For voucher rows, the side recorded in acctype decides the column. The
                        ' counterparty text comes from mrs2 by matching doctype and csno.
                        If ph <> 0 Or pi <> 0 Then
                            If mrs("doctype").Value = "G" Or mrs("doctype").Value = "H" Or mrs("doctype").Value = "J" Or mrs("doctype").Value = "K" Or mrs("doctype").Value = "L" Then
                                acctype3 = ""
                                ' For a debit to PC, the contra name comes from the first
                                ' opposite-side (CR) line of the same document. Footerdetail rows
                                ' (K) look for a same-side line instead. If nothing matches,
                                ' acctype3 stays '' and the text reads just 'To '.
                                If UCase(mrs("acctype").Value) = "DR" Then
                                    If mrs("doctype").Value <> "K" Then
                                        ' csno is quoted as text in the filter. Every matching
                                        ' line of any party qualifies, and the first one in date,
                                        ' doctype and sno order is read. Clearing the filter
                                        ' straight after lets the next lookup start from the full
                                        ' set.
                                        mrs2.Filter = "doctype='" & mrs("doctype").Value & "' and sno='" & mrs("csno").Value & "' and acctype2='CR'"
                                        If mrs2.RecordCount > 0 Then
                                            acctype3 = mrs2("pname").Value.ToString
                                        End If
                                        mrs2.Filter = ADODB.FilterGroupEnum.adFilterNone
                                    Else
                                        ' For K rows, the lookup uses the same side as the row
                                        ' itself, the reverse of the other four doctypes.
                                        mrs2.Filter = "doctype='" & mrs("doctype").Value & "' and sno='" & mrs("csno").Value & "' and acctype2='DR'"
                                        If mrs2.RecordCount > 0 Then
                                            acctype3 = mrs2("pname").Value.ToString
                                        End If
                                        mrs2.Filter = ADODB.FilterGroupEnum.adFilterNone
                                    End If

                                    ' Debit voucher entries put mtotot2 in column 3 and add it to
                                    ' the debit total and to fa.
                                    myform.MSHFlexGrid1.set_TextMatrix(MRow, 0, Format(mrs("invdate").Value, "dd/MM/yyyy"))
                                    myform.MSHFlexGrid1.set_TextMatrix(MRow, 1, "To " & acctype3)
                                    myform.MSHFlexGrid1.set_TextMatrix(MRow, 2, LTrim(mrs("invno").Value))
                                    myform.MSHFlexGrid1.set_TextMatrix(MRow, 3, Format(mrs("mtotot2").Value, "########0.00"))

                                    ' mtotot2 is read as a number here rather than through the
                                    ' formatted pi text, so no rounding to two decimals applies to
                                    ' the totals.
                                    mtotot = mtotot + mrs("mtotot2").Value
                                    fa = fa + mrs("mtotot2").Value
                                Else
                                    ' The credit side mirrors the debit side. The contra comes
                                    ' from the first DR line, or a same-side CR line for K, with a
                                    ' 'By' prefix, and mfromtot2 is subtracted from fa.
                                    If UCase(mrs("acctype").Value) = "CR" Then
                                        ' A row whose acctype is neither DR nor CR writes no
                                        ' voucher columns but still gets a balance and narration.
                                        If mrs("doctype").Value <> "K" Then
                                            mrs2.Filter = "doctype='" & mrs("doctype").Value & "' and sno='" & mrs("csno").Value & "' and acctype2='DR'"
                                            If mrs2.RecordCount > 0 Then
                                                acctype3 = mrs2("pname").Value.ToString
                                            End If
                                            mrs2.Filter = ADODB.FilterGroupEnum.adFilterNone
                                        Else
                                            mrs2.Filter = "doctype='" & mrs("doctype").Value & "' and sno='" & mrs("csno").Value & "' and acctype2='CR'"
                                            If mrs2.RecordCount > 0 Then
                                                acctype3 = mrs2("pname").Value.ToString
                                            End If
                                            mrs2.Filter = ADODB.FilterGroupEnum.adFilterNone
                                        End If

                                        myform.MSHFlexGrid1.set_TextMatrix(MRow, 0, Format(mrs("invdate").Value, "dd/MM/yyyy"))
                                        myform.MSHFlexGrid1.set_TextMatrix(MRow, 1, "By " & acctype3)
                                        myform.MSHFlexGrid1.set_TextMatrix(MRow, 2, LTrim(mrs("invno").Value))
                                        ' The credit amount goes to column 4, the same column used
                                        ' for sales and transfers out.
                                        myform.MSHFlexGrid1.set_TextMatrix(MRow, 4, Format(mrs("mfromtot2").Value, "########0.00"))

                                        mfromtot = mfromtot + mrs("mfromtot2").Value
                                        fa = fa - mrs("mfromtot2").Value
                                    End If
                                End If
                            End If
                        End If

                        ' The running balance after the row prints positive values as Dr, and zero
                        ' or negative values as Cr with the magnitude. These rows omit the full
                        ' stop used in the opening and total rows.
                        If fa > 0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(MRow, 5, Format(fa, "########0.00") & " Dr")
                        Else
                            myform.MSHFlexGrid1.set_TextMatrix(MRow, 5, Format(fa * -1, "########0.00") & " Cr")
                        End If
                        ' The narration column takes the document remarks or voucher narration as
                        ' text, with null shown as empty.
                        myform.MSHFlexGrid1.set_TextMatrix(MRow, 6, mrs("remarks").Value.ToString)

                        ' MRow moves to the reserved empty row that the next shown entry will fill
                        ' after adding its own row.
                        MRow = MRow + 1
                        pctnos13 = 0
                    End If

                    ' The progress check runs twice per record, so a cancel takes effect between
                    ' records.
                    If JK_Modprogress.JK_ReSetProgressbar("Ledger ", "Preparing...", 0, 0, "", -1) = True Then Exit Sub
                    mrs.MoveNext()
                End While
            End If
        End If

        ' MRow is recomputed from Rows right after, so the total row is always the last row. With
        ' n entries after an opening row at R, the total is row R+n+2.
        MRow = MRow + 2
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

        MRow = myform.MSHFlexGrid1.Rows - 1

        ' The empty row R+n+1 above the total gets a blue first cell as a separator.
        myform.MSHFlexGrid1.Row = MRow - 1
        myform.MSHFlexGrid1.Col = 0
        myform.MSHFlexGrid1.CellBackColor = Color.Blue

        ' Setting Row and Col before CellBackColor selects the single cell that is coloured
        ' yellow.
        myform.MSHFlexGrid1.Row = MRow
        myform.MSHFlexGrid1.Col = 1
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        myform.MSHFlexGrid1.set_TextMatrix(MRow, 1, "Total : ")

        myform.MSHFlexGrid1.Row = MRow
        myform.MSHFlexGrid1.Col = 4
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' Column 4 holds the credit total mfromtot and column 3 the debit total mtotot, matching
        ' the columns used in the loop.
        myform.MSHFlexGrid1.set_TextMatrix(MRow, 4, Format(mfromtot, "########0.00"))

        myform.MSHFlexGrid1.Row = MRow
        myform.MSHFlexGrid1.Col = 3
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The debit total includes the magnitudes of credit-note amounts, as accumulated in the E
        ' branch.
        myform.MSHFlexGrid1.set_TextMatrix(MRow, 3, Format(mtotot, "########0.00"))

        myform.MSHFlexGrid1.Row = MRow
        myform.MSHFlexGrid1.Col = 5
        myform.MSHFlexGrid1.CellBackColor = Color.Yellow
        ' The closing balance prints with Dr. or Cr.; zero counts as Dr. like the opening row.
        If fa >= 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(MRow, 5, Format(fa, "########0.00") & " Dr.")
            ' opcl2 receives only the magnitude, which the next call compares against its own
            ' opening figure.
            opcl2 = fa
        Else
            myform.MSHFlexGrid1.set_TextMatrix(MRow, 5, Format(fa * -1, "########0.00") & " Cr.")
            opcl2 = fa * -1
        End If

        ' Closing the progress window happens only on this normal end path.
        JK_Modprogress.JK_CloseProgressbar()

        ' State 1 means open; the connection is closed here and all recordsets opened on it go
        ' with it.
        If cn.State = 1 Then cn.Close()
    End Sub

End Module
