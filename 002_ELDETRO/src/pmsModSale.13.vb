' Computes the balance of one ledger account, identified by its party code, as it stood at the
' start of a given date. It reads opening figures and sums transaction tables through a connection
' object supplied by the caller. The function looks up the party and sets a period that runs from
' the company's financial-year start to the day before the requested date. When that period is
' empty it returns early with only the opening figure. Otherwise it collects many SQL SUM
' aggregates, treats each NULL sum as zero and rounds each to two decimals. It then nets the
' debit-side totals against the credit-side totals, so a positive result reads as a debit balance.
Option Strict Off
Option Explicit On

Imports pmsCommonNet4V2
Imports pmsCommonNet4V2.pmsCommon
Imports pmsCommonNet4V2.funRsDta

Partial Module pmsModSale
    ''' <summary>
    ''' acc is the party code (pcode) whose balance is wanted, cdtt is the date the balance is taken
    ''' at, and g_Condr is the connection passed to every query helper. Both ByRef parameters are
    ''' only read here. Codes 2, 3, 4, 6 and 7 get extra figures on top of the per-party sums, and
    ''' account types 1 and 2 also pick up the bill totals.
    ''' </summary>
    Public Function ReturnBalance_Sql(ByRef acc As Short, ByRef cdtt As DateTime, ByVal g_Condr As Object) As Double
        ' With Resume Next active, a failing query or row access never reaches the caller. The
        ' failing statement is skipped, and the affected total keeps its previous value, which for
        ' these Double locals is 0 unless already assigned.
        On Error Resume Next
        On Error Resume Next
        Dim strAccounttype As String
        Dim rsCalAcc As DataTable = New DataTable

        Dim rssaletot As DataTable = New DataTable

        Dim rspurchaseexise As DataTable = New DataTable
        Dim gr_sale As DataTable = New DataTable
        Dim gr_others As DataTable = New DataTable
        Dim gr_saleret As DataTable = New DataTable
        Dim dredit As DataTable = New DataTable
        Dim rscreditact As DataTable = New DataTable
        Dim rsmemberact As DataTable = New DataTable
        Dim rsmynact As DataTable = New DataTable
        Dim rstransferin As DataTable = New DataTable
        Dim rstransferout As DataTable = New DataTable
        Dim rsvoucherF As DataTable = New DataTable
        Dim rsvoucherT As DataTable = New DataTable
        Dim rsjournalF As DataTable = New DataTable
        Dim rsjournalT As DataTable = New DataTable
        Dim rsjournaldetT As DataTable = New DataTable
        Dim rsmasterF As DataTable = New DataTable
        Dim rsmasterdetF As DataTable = New DataTable
        Dim rsjournalFdetT As DataTable = New DataTable
        Dim dr As DataTable = New DataTable
        Dim rspurdebit As DataTable = New DataTable
        Dim rspurdebitother As DataTable = New DataTable

        Dim q As String
        Dim baldate As Date
        Dim rt As Long
        Dim yearstart As Date
        Dim qStrFromdt As String
        Dim qStrTodt As String
        Dim bdate As Double
        Dim saledebit As Double
        Dim sds As Double
        Dim sdd As Double
        Dim tdsamt As Double
        Dim rspurchaseadv As Double
        Dim rsTcspurchaseadv As Double
        Dim rspurdiscamt As Double
        Dim rssaleadv As Double
        Dim RstransferoutF As Double
        Dim RstransferinF As Double
        Dim rscreditamt As Double
        Dim rsdebitamt As Double
        Dim rsmemactam As Double
        Dim rsjournalFamt As Double
        Dim rsjournalTamt As Double
        Dim rsmasterFamt As Double
        Dim rsjournalTdeta As Double
        Dim rsvoucherFamt As Double
        Dim rspurchasetot As Double
        Dim rstransferinamt As Double
        Dim gstPur_Namt As Double
        Dim opstock_amt As Double
        Dim qreturnbill As Double
        Dim p As String

        ' acc is numeric, so the concatenated filter is just an integer literal.
        q = "select * from Party where pcode = " & acc.ToString
        rsCalAcc = pmsCommon.as_TableDataListInDataTable(q, g_Condr)
        rt = rsCalAcc.Rows.Count
        ' An unknown party code returns the function's own unassigned result, which is 0 for a
        ' Double.
        If rt = 0 Then
            Return ReturnBalance_Sql
        End If
        strAccounttype = rsCalAcc.Rows(0)("accounttype")

        ' Going through OLE Automation date numbers subtracts exactly one day, so 15 Apr becomes
        ' 14 Apr. Because BETWEEN is inclusive, transactions dated cdtt itself are left out, which
        ' gives the balance at the start of that day.
        baldate = System.DateTime.FromOADate(cdtt.ToOADate - 1)
        q = "select yearfrom from company"
        ' The financial-year start from the company table is the lower bound of every transaction
        ' query. Movements from earlier years therefore come in only through the stored opening
        ' figures.
        yearstart = pmsReturnScaler(q)

        ' Both bounds are written as yyyy/MM/dd text and spliced into the SQL as quoted literals.
        qStrFromdt = Format(yearstart, "yyyy/MM/dd").ToString
        qStrTodt = Format(baldate, "yyyy/MM/dd").ToString

        '-----OPENING 
        bdate = rsCalAcc.Rows(0)("dropening") - rsCalAcc.Rows(0)("cropening")
        ' The opening is the debit opening minus the credit opening, so 1000 debit and 200 credit
        ' give 800. Code 4 also adds the opening stock value: each item's quantity plus free
        ' quantity, times its purchase rate.
        If acc = 4 Then
            q = "select sum((quantity+quantityfree) *purchaserate) as ss2 from prodstockopening "
            rsCalAcc.dispose()
            rsCalAcc.Clear()
            rsCalAcc = New DataTable
            rsCalAcc = pmsCommon.as_TableDataListInDataTable(q, g_Condr)

            ' When there is no opening stock the sum is NULL, which fails IsNumeric and leaves the
            ' opening unchanged.
            If IsNumeric(rsCalAcc.rows(0)("ss2")) Then
                bdate = bdate + CDbl(Format(rsCalAcc.rows(0)("ss2"), "#########0.00"))
            End If
        End If
        '--------end opening
        If yearstart >= cdtt Then
            opstock_amt = bdate

            Return opstock_amt
        End If


        'SALE AND PUR RETRUN BILLS
        If rsCalAcc.Rows(0)("accounttype") = 1 Or rsCalAcc.Rows(0)("accounttype") = 2 Then

            ' Account types 1 and 2 read six per-party totals. Sale and transfer-out gross, and
            ' debit-note gross, go to the debit side. Purchase and transfer-in invoice amounts,
            ' and credit-note gross, go to the credit side. Transfers, credit notes and debit
            ' notes count only rows with postinginaccount = 1.
            q = "select sum(sale.gross) as billtot from sale where invdate between '" & qStrFromdt & "' and '" & qStrTodt & "'" & " and pcode = " & LTrim(Str(acc))
            gr_sale = pmsCommon.as_TableDataListInDataTable(q, g_Condr)

            p = "select sum(transferout.gross) as billtot from transferout where invdate between '" & qStrFromdt & "' and '" & qStrTodt & "' and postinginaccount = 1" & " and pcode = " & LTrim(Str(acc))
            gr_others = pmsCommon.as_TableDataListInDataTable(p, g_Condr)

            q = "select sum(purchase.invamt) as purtot from purchase where sdate between '" & qStrFromdt & "' and '" & qStrTodt & "'" & " and pcode = " & LTrim(Str(acc))
            gr_saleret = pmsCommon.as_TableDataListInDataTable(q, g_Condr)

            p = "select sum(transferin.invamt) as purtot from transferin where sdate between '" & qStrFromdt & "' and '" & qStrTodt & "' and postinginaccount = 1" & " and pcode = " & LTrim(Str(acc))
            dr = pmsCommon.as_TableDataListInDataTable(p, g_Condr)

            q = "select sum(credit.gross) as purtot from credit where creditdate between '" & qStrFromdt & "' and '" & qStrTodt & "'" & " and pcode = " & LTrim(Str(acc)) & " and postinginaccount = 1"
            dredit = pmsCommon.as_TableDataListInDataTable(q, g_Condr)

            q = "select sum(debit.gross) as purtot from debit where creditdate between '" & qStrFromdt & "' and '" & qStrTodt & "' and postinginaccount = 1" & " and pcode = " & LTrim(Str(acc))
            rspurdebit = pmsCommon.as_TableDataListInDataTable(q, g_Condr)

            'returnbill
            If IsDBNull(gr_sale.rows(0)("billtot")) Then
                ' A SUM over no matching rows still returns one row holding NULL, so this test
                ' turns an empty period into 0 instead of reading a null value.
                sds = 0
            Else
                ' Formatting to "#########0.00" and converting back rounds each sum to two
                ' decimals before it enters the total, so 1234.567 becomes 1234.57.
                sds = CDbl(Format(gr_sale.rows(0)("billtot"), "#########0.00"))
            End If

            If IsDBNull(dredit.rows(0)("purtot")) Then
                sdd = 0
            Else
                sdd = CDbl(Format(dredit.rows(0)("purtot"), "#########0.00"))
            End If

            If IsDBNull(rspurdebit.rows(0)("purtot")) Then
                saledebit = 0
            Else
                saledebit = CDbl(Format(rspurdebit.rows(0)("purtot"), "#########0.00"))
            End If


            If IsDBNull(gr_others.rows(0)("billtot")) Then
                qreturnbill = 0
            Else
                qreturnbill = CDbl(Format(gr_others.rows(0)("billtot"), "#########0.00"))
            End If

            If IsDBNull(gr_saleret.rows(0)("purtot")) Then
                rspurchasetot = 0
            Else
                rspurchasetot = CDbl(Format(gr_saleret.rows(0)("purtot"), "#########0.00"))
            End If
            If IsDBNull(dr.rows(0)("purtot")) Then
                rstransferinamt = 0
            Else
                rstransferinamt = CDbl(Format(dr.rows(0)("purtot"), "#########0.00"))
            End If


            'endreturn
        End If
        ' Only these two totals are reset here. The other branch-specific totals rely on the
        ' Double default of 0, so codes that take none of the branches below get nothing from
        ' them.
        gstPur_Namt = 0
        rssaleadv = 0
        'PURCHASE BILLS
        If acc = 2 Then
            ' Code 2 sums purchase value across all parties, with no pcode filter. The value
            ' includes excise and kot amounts and is net of product discount. Both this figure and
            ' the posted transfer-in figure below go to the debit side.
            q = "select sum(purchase.total+purchase.exciseamt+purchase.kotamt-purchase.proddis) as puractot from purchase where sdate between '" & qStrFromdt & "' and '" & qStrTodt & "'"
            rspurchaseexise = pmsCommon.as_TableDataListInDataTable(q, g_Condr)
            If Not IsDBNull(rspurchaseexise.rows(0)("puractot")) Then
                gstPur_Namt = CDbl(Format(rspurchaseexise.rows(0)("puractot"), "#########0.00"))
            End If
            ' Transfer-ins use the same value formula, counted only when postinginaccount = 1.
            q = "select sum(transferin.total+transferin.exciseamt+transferin.kotamt-transferin.proddis) as puractot from transferin where sdate between '" & qStrFromdt & "' and '" & qStrTodt & "' and postinginaccount = 1 "
            rstransferin = pmsCommon.as_TableDataListInDataTable(q, g_Condr)
            If Not IsDBNull(rstransferin.rows(0)("puractot")) Then
                RstransferinF = CDbl(Format(rstransferin.rows(0)("puractot"), "#########0.00"))
            End If
        ElseIf acc = 6 Then
            'purchase other round/frig
            q = "select sum(debit.amount-debit.lessdiscount) as puractot from debit where creditdate between '" & qStrFromdt & "' and '" & qStrTodt & "' and postinginaccount = 1 "
            ' Code 6 takes posted debit-note amounts less discount for all parties and places them
            ' on the credit side of the final sum.
            rspurdebitother = pmsCommon.as_TableDataListInDataTable(q, g_Condr)
            If Not IsDBNull(rspurdebitother.rows(0)("puractot")) Then
                rsdebitamt = CDbl(Format(rspurdebitother.rows(0)("puractot"), "#########0.00"))
            End If

            rspurdebitother.Clear()
            ' The date bounds here are cut from the default string form of yearstart and baldate
            ' at fixed positions. This step produces yyyy-MM-dd only when dates print as
            ' dd/MM/yyyy.
            q = "select sum(purchase.otheradj) as puractot from purchase where sdate between '" & Mid(yearstart, 7, 4) & "-" & Mid(yearstart, 4, 2) & "-" & _
            Mid(yearstart, 1, 2) & "' and '" & Mid(baldate, 7, 4) & "-" & Mid(baldate, 4, 2) & "-" & Mid(baldate, 1, 2) & "' "
            rspurdebitother = pmsCommon.as_TableDataListInDataTable(q, g_Condr)
            If Not IsDBNull(rspurdebitother.rows(0)("puractot")) Then
                ' A non-null other-adjustment sum replaces the debit-note figure instead of adding
                ' to it, and its sign is dropped, so -35.5 and 35.5 both give 35.5.
                If rspurdebitother.rows(0)("puractot") > 0 Then
                    rsdebitamt = CDbl(Format(rspurdebitother.rows(0)("puractot"), "#########0.00"))
                Else
                    rsdebitamt = CDbl(Format(rspurdebitother.rows(0)("puractot") * (-1), "#########0.00"))
                End If
            End If

        ElseIf acc = 7 Then
            'sale other round/frig
            q = "select sum(credit.amount - credit.lessdiscount) as saleactot from credit where creditdate between '" & qStrFromdt & "' and '" & qStrTodt & "' and postinginaccount = 1 "
            ' Code 7 sums posted credit-note amounts less discount for all parties and places them
            ' on the debit side.
            rscreditact = pmsCommon.as_TableDataListInDataTable(q, g_Condr)
            If Not IsDBNull(rscreditact.rows(0)("saleactot")) Then
                rscreditamt = CDbl(Format(rscreditact.rows(0)("saleactot"), "#########0.00"))
            End If
        ElseIf acc = 3 Then

            ' Code 3 sums sale totals net of product-wise discount across all parties. Posted
            ' transfer-outs on the same basis are added, and both go to the credit side.
            q = "select sum(sale.total-sale.prodwisediscount) as saleactot from sale where invdate between '" & qStrFromdt & "' and '" & qStrTodt & "'"
            rssaletot = pmsCommon.as_TableDataListInDataTable(q, g_Condr)
            If Not IsDBNull(rssaletot.rows(0)("saleactot")) Then
                rssaleadv = CDbl(Format(rssaletot.rows(0)("saleactot"), "#########0.00"))
            End If

            'cst trans

            p = "select sum(transferout.total-prodwisediscount) as saleactot from transferout where invdate between '" & qStrFromdt & "' and '" & qStrTodt & "' and postinginaccount = 1 "
            rstransferout = pmsCommon.as_TableDataListInDataTable(p, g_Condr)
            If Not IsDBNull(rstransferout.rows(0)("saleactot")) Then
                RstransferoutF = CDbl(Format(rstransferout.rows(0)("saleactot"), "#########0.00"))
            End If
        End If

        'ledger txn start
        Dim aa As String

        ' Each ledger book is read with a pair of queries, one for the credit column and one for
        ' the debit column of the party's detail lines. The books are money, voucher, journal,
        ' footerdetail and mjournal. The left join together with a WHERE on the header date keeps
        ' only detail lines whose header falls in the period.
        aa = "select sum(moneydetail.cramount) as mfromtot from moneydetail left join [money] on moneydetail.mno = [money].mno where ([money].mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
                    " and moneydetail.pcode = " & LTrim(Str(acc))
        rsmemberact = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)

        aa = "select sum(moneydetail.dramount) as mtotot from moneydetail left join [money] on moneydetail.mno = [money].mno  where ([money].mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
                    " and moneydetail.pcode = " & LTrim(Str(acc))
        rsmynact = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)

        aa = "select sum(voucherdetail.cramount) as vfromtot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno where (voucher.mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
                " and voucherdetail.pcode = " & LTrim(Str(acc))
        rsvoucherF = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)

        aa = "select sum(voucherdetail.dramount) as vtotot from voucherdetail left join voucher on voucherdetail.mno = voucher.mno where (voucher.mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
                   " and voucherdetail.pcode = " & LTrim(Str(acc))
        rsvoucherT = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)

        aa = "select sum(journaldetail.cramount) as vfromtot from journaldetail left join journal on journaldetail.mno = journal.mno where (journal.mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
                " and journaldetail.pcode = " & LTrim(Str(acc))
        rsjournalF = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)

        aa = "select sum(journaldetail.dramount) as vtotot from journaldetail left join journal on journaldetail.mno = journal.mno where (journal.mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
                " and journaldetail.pcode = " & LTrim(Str(acc))
        rsjournalT = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)


        'footerdetail

        aa = "select sum(footerdetail.cramount) as vfromtot from footerdetail where (mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
                " and footerdetail.pcode = " & LTrim(Str(acc))
        ' Footer detail rows carry their own mdate, so no header join is needed.
        rsmasterF = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)

        aa = "select sum(footerdetail.dramount) as vtotot from footerdetail where (mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
                " and footerdetail.pcode = " & LTrim(Str(acc))
        rsmasterdetF = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)

        'mjournal
        aa = "select sum(mjournaldetail.cramount) as vfromtot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno where (mjournal.mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
               " and mjournaldetail.pcode = " & LTrim(Str(acc))
        rsjournalFdetT = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)

        aa = "select sum(mjournaldetail.dramount) as vtotot from mjournaldetail left join mjournal on mjournaldetail.mno = mjournal.mno where (mjournal.mdate between '" & qStrFromdt & "' and '" & qStrTodt & "')" & _
                " and mjournaldetail.pcode = " & LTrim(Str(acc))
        rsjournaldetT = pmsCommon.as_TableDataListInDataTable(aa, g_Condr)
        'ldger txn end
        If IsDBNull(rsmemberact.rows(0)("mfromtot")) Then
            ' Each variable in this block takes the sum read in its own If test, whatever its
            ' name. Credit-column sums go to the subtracted side of the final total, and
            ' debit-column sums go to the added side.
            rsmemactam = 0
        Else
            rsmemactam = CDbl(Format(rsmemberact.rows(0)("mfromtot"), "#########0.00"))
        End If

        If IsDBNull(rsvoucherF.rows(0)("vfromtot")) Then
            rsvoucherFamt = 0
        Else
            rsvoucherFamt = CDbl(Format(rsvoucherF.rows(0)("vfromtot"), "#########0.00"))
        End If

        If IsDBNull(rsmynact.rows(0)("mtotot")) Then
            tdsamt = 0
        Else
            tdsamt = CDbl(Format(rsmynact.rows(0)("mtotot"), "#########0.00"))
        End If

        If IsDBNull(rsvoucherT.rows(0)("vtotot")) Then
            rspurchaseadv = 0
        Else
            rspurchaseadv = CDbl(Format(rsvoucherT.rows(0)("vtotot"), "#########0.00"))
        End If

        If IsDBNull(rsjournalF.rows(0)("vfromtot")) Then
            rsjournalFamt = 0
        Else
            rsjournalFamt = CDbl(Format(rsjournalF.rows(0)("vfromtot"), "#########0.00"))
        End If

        If IsDBNull(rsjournalT.rows(0)("vtotot")) Then
            rsjournalTamt = 0
        Else
            rsjournalTamt = CDbl(Format(rsjournalT.rows(0)("vtotot"), "#########0.00"))
        End If

        If IsDBNull(rsmasterF.rows(0)("vfromtot")) Then
            rsmasterFamt = 0
        Else
            rsmasterFamt = CDbl(Format(rsmasterF.rows(0)("vfromtot"), "#########0.00"))
        End If

        If IsDBNull(rsmasterdetF.rows(0)("vtotot")) Then
            rspurdiscamt = 0
        Else
            rspurdiscamt = CDbl(Format(rsmasterdetF.rows(0)("vtotot"), "##########0.00"))
        End If

        If IsDBNull(rsjournalFdetT.rows(0)("vfromtot")) Then
            rsTcspurchaseadv = 0
        Else
            rsTcspurchaseadv = CDbl(Format(rsjournalFdetT.rows(0)("vfromtot"), "#########0.00"))
        End If

        If IsDBNull(rsjournaldetT.rows(0)("vtotot")) Then
            rsjournalTdeta = 0
        Else
            rsjournalTdeta = CDbl(Format(rsjournaldetT.rows(0)("vtotot"), "##########0.00"))
        End If
        ' The debit side holds the ledger debit columns, sale and transfer-out gross, the opening,
        ' debit-note gross, and the code-specific purchase and credit-note figures. The credit
        ' side holds the ledger credit columns, purchase and transfer-in invoice amounts, the
        ' code-specific sale and debit-note figures, and credit-note gross. For example, an
        ' opening of 800, sales of 500 and receipts credited of 300 give 800 + 500 - 300 = 1000.
        opstock_amt = Val(tdsamt) + Val(rspurchaseadv) + Val(rsjournalTamt) + Val(rspurdiscamt) + Val(rsjournalTdeta) + Val(sds) + Val(qreturnbill) + Val(bdate) + Val(saledebit) + Val(gstPur_Namt) + Val(RstransferinF) + Val(rscreditamt) - _
                                    (Val(rsmemactam) + Val(rsvoucherFamt) + Val(rsjournalFamt) + Val(rsmasterFamt) + Val(rsTcspurchaseadv) + Val(rspurchasetot) + Val(rstransferinamt) + Val(RstransferoutF) + Val(rssaleadv) + Val(sdd) + Val(rsdebitamt))
        Return opstock_amt
        MsgBox(Err.Description, MsgBoxStyle.OkOnly)
        Resume Next
    End Function
End Module
