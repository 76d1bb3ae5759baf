' Works out a period balance for one party account, combining its opening balance with discount
' totals and ledger totals. Party and company rows come from recordsets the caller passes in, or
' else from fresh queries on a private connection. The year start from the company row decides
' whether only the opening balance is returned. Otherwise summed discount columns from the sale,
' wholesale and transfer tables and per-account debit and credit sums from the money, voucher,
' journal, footer and mjournal detail tables are turned into two-decimal strings. These are then
' parsed back with Val and netted into one figure.
Imports ADODB

Partial Module Module2
#Region "Function return discounttotal "
    ''' <summary>
    ''' Returns the balance for party code acc over cdtt to cdtt2 as an untyped Object. It is a
    ''' two-decimal string in the normal case, a Double when the company year starts after cdtt2,
    ''' and Nothing when no party row matches acc. The optional recordsets let a caller reuse
    ''' already-loaded party and company tables instead of querying them here.
    ''' </summary>
    Function ReturnDiscountBalance(ByVal acc As Integer, ByVal cdtt As Date, ByVal cdtt2 As Date, Optional ByVal xMytablep333 As Recordset = Nothing, Optional ByVal xMytablec11000 As Recordset = Nothing)
        ' Any failing statement is skipped and execution carries on, so a failed query or missing
        ' field shows up as a wrong or zero total rather than as an exception.
        On Error Resume Next
        ' These are declared as Object because each one first holds a formatted string such as
        ' "12.50", or 0 when its sum is Null, and Val converts it back to a number in the final
        ' sum.
        Dim saletot, wtot, mit, tfdis, ipto, mif As Object
        Dim mcr, md, rbcramount, rbdramount As Object
        Dim mon, tadvmon, vou, tadvvou, journ, jour, fjour, mFJTc, mjcr, mjTC As Object
        Dim disc As Object
        Dim opbal, pcbal As Double
        Dim sstring As Object
        ' A private connection built from the module-level ADOStrcnn string; it is closed before
        ' each return of a computed value.
        Dim cnn3 As New ADODB.Connection
        cnn3.Open(ADOStrcnn)
        Dim cdt1, cdt2 As Date
        Dim mtabletemp As New ADODB.Recordset
        Dim mcomp As New ADODB.Recordset
        Dim mdrtdis As New ADODB.Recordset
        Dim mpurchase As New ADODB.Recordset
        Dim mtsale As New ADODB.Recordset
        Dim mtmif As New ADODB.Recordset
        Dim mwsale As New ADODB.Recordset
        Dim mcretcn As New ADODB.Recordset
        Dim mmon, mmontc, mvou, mvoutc As New ADODB.Recordset
        Dim mjournal, mjourtc, mFJournal, mfJourtc, mmjournal, mmjourtc As New ADODB.Recordset

        pcbal = 0
        saletot = 0
        opbal = 0
        ' Cloning gives a separate cursor over the caller's data, so setting Filter here does not
        ' change the filter or position of the recordset the caller passed.
        If Not IsNothing(xMytablep333) Then
            mtabletemp = Nothing
            mtabletemp = New ADODB.Recordset
            mtabletemp = xMytablep333.Clone(LockTypeEnum.adLockUnspecified)
            mtabletemp.Filter = "pcode =" & acc
        Else
            ' Without a supplied party table, only the row for acc is fetched; a static cursor is
            ' used so RecordCount below is accurate.
            sstring = "select * from party where pcode=" & acc & " order by pname"
            mtabletemp = Nothing
            mtabletemp = New ADODB.Recordset
            mtabletemp.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If

        ' The company table is only read for its yearfrom field, taken from the current row, which
        ' is the first row of a fresh clone or query.
        If Not IsNothing(xMytablec11000) Then
            mcomp = Nothing
            mcomp = New ADODB.Recordset
            mcomp = xMytablec11000.Clone(LockTypeEnum.adLockUnspecified)
        Else
            sstring = "select * from company"
            mcomp = Nothing
            mcomp = New ADODB.Recordset
            mcomp.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        End If
        ' When no party row matches acc, the function is left without assigning a result, so the
        ' caller gets Nothing.
        If mtabletemp.RecordCount > 0 Then
            cdt2 = cdtt2
            cdt1 = mcomp.Fields("yearfrom").Value
            ' A positive opening balance means a net debit. For example, dropening 150 and
            ' cropening 50 give opbal 100.
            opbal = CDbl(mtabletemp.Fields("dropening").Value) - CDbl(mtabletemp.Fields("cropening").Value)
            ' If the accounting year begins after the requested end date, there are no period
            ' movements to add, so the unformatted opening balance is returned as it stands.
            If cdt1 > cdtt2 Then
                pcbal = opbal
                If cnn3.State = 1 Then
                    cnn3.Close()
                    cnn3 = Nothing
                End If
                ReturnDiscountBalance = pcbal
            Else
                ' The period sums run from the caller's start date cdtt, not from the year start
                ' read above, while the opening balance is still added in full.
                cdt1 = cdtt

                ' The column summed from sale, transferout and wholesale comes from disc, which is
                ' assigned only when acc is 9.
                If acc = 9 Then
                    disc = "cashdiscount"
                End If

                ' Each date is turned into an Access #mm-dd-yyyy# literal by cutting its string
                ' form by position, so a date that prints as dd/mm/yyyy becomes #mm-dd-yyyy#. This
                ' relies on that exact day-month-year string layout.
                sstring = "select sum(sale." + disc + ") as billtot from  sale where invdate between " + "#" + Mid(cdt1, 4, 2) + "-" + Mid(cdt1, 1, 2) + "-" + Mid(cdt1, 7, 4) + "#" + " and " + "#" + Mid(cdt2, 4, 2) + "-" + Mid(cdt2, 1, 2) + "-" + Mid(cdt2, 7, 4) + "# "
                mdrtdis = Nothing
                mdrtdis = New ADODB.Recordset
                mdrtdis.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' None of the six discount queries filter by pcode; they total the whole table for
                ' the date range.
                sstring = "select sum(purchase.cashdiscountamount) as billtot from  purchase where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# "
                mpurchase = Nothing
                mpurchase = New ADODB.Recordset
                mpurchase.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                ' Transfer-out discounts count only for rows posted to accounts; the transfer-in
                ' and credit queries apply the same postinginaccount condition.
                sstring = "select sum(transferout." + disc + ") as billtot from  transferout where invdate between " + "#" + Mid(cdt1, 4, 2) + "-" + Mid(cdt1, 1, 2) + "-" + Mid(cdt1, 7, 4) + "#" + " and " + "#" + Mid(cdt2, 4, 2) + "-" + Mid(cdt2, 1, 2) + "-" + Mid(cdt2, 7, 4) + "# and postinginaccount = true"
                mtsale = Nothing
                mtsale = New ADODB.Recordset
                mtsale.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sstring = "select sum(transferin.cashdiscountamount) as billtot from  transferin where sdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true"
                mtmif = Nothing
                mtmif = New ADODB.Recordset
                mtmif.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                ' The wholesale sum, like sale and purchase, has no posting condition.
                sstring = "select sum(wholesale." + disc + ") as billtot from  wholesale where invdate between " + "#" + Mid(cdt1, 4, 2) + "-" + Mid(cdt1, 1, 2) + "-" + Mid(cdt1, 7, 4) + "#" + " and " + "#" + Mid(cdt2, 4, 2) + "-" + Mid(cdt2, 1, 2) + "-" + Mid(cdt2, 7, 4) + "#"
                mwsale = Nothing
                mwsale = New ADODB.Recordset
                mwsale.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                sstring = "select sum(credit.cashdiscountamt) as billtot from  credit where creditdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "# and postinginaccount = true"
                mcretcn = Nothing
                mcretcn = New ADODB.Recordset
                mcretcn.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                ' SUM over no matching rows yields Null, which is mapped to 0. Any other total is
                ' kept as a string rounded to two decimals.
                If IsDBNull(mdrtdis.Fields("billtot").Value) Then
                    saletot = 0
                Else
                    saletot = Format((mdrtdis.Fields("billtot").Value), "#########0.00")
                End If
                If IsDBNull(mwsale.Fields("billtot").Value) Then
                    wtot = 0
                Else
                    wtot = Format((mwsale.Fields("billtot").Value), "#########0.00")
                End If
                If IsDBNull(mtsale.Fields("billtot").Value) Then
                    mit = 0
                Else
                    mit = Format((mtsale.Fields("billtot").Value), "##########0.00")
                End If
                If IsDBNull(mcretcn.Fields("billtot").Value) Then
                    tfdis = 0
                Else
                    tfdis = Format((mcretcn.Fields("billtot").Value), "##########0.00")
                End If
                If IsDBNull(mpurchase.Fields("billtot").Value) Then
                    ipto = 0
                Else
                    ipto = Format((mpurchase.Fields("billtot").Value), "#########0.00")
                End If
                If IsDBNull(mtmif.Fields("billtot").Value) Then
                    mif = 0
                Else
                    mif = Format((mtmif.Fields("billtot").Value), "#########0.00")
                End If

                ' These four terms are never given any other value, so they add nothing to the
                ' final balance.
                mcr = 0
                md = 0
                rbcramount = 0
                rbdramount = 0
                ' Str puts a leading space before a positive number, and LTrim strips it before it
                ' is appended to the SQL. The subquery limits detail lines to headers dated within
                ' the period.
                sstring = "select sum(moneydetail.cramount) as mfromtot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mmon = Nothing
                mmon = New ADODB.Recordset
                mmon.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' The debit side of the same money entries; its total is added to the balance,
                ' while the credit total above is subtracted.
                sstring = "select sum(moneydetail.dramount) as mtotot from  moneydetail where mno in (select [money].mno from  [money] where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mmontc = Nothing
                mmontc = New ADODB.Recordset
                mmontc.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sstring = "select sum(voucherdetail.cramount) as vfromtot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mvou = Nothing
                mvou = New ADODB.Recordset
                mvou.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                sstring = "select sum(voucherdetail.dramount) as vtotot from  voucherdetail where mno in (select voucher.mno from  voucher where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mvoutc = Nothing
                mvoutc = New ADODB.Recordset
                mvoutc.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sstring = "select sum(journaldetail.cramount) as vfromtot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mjournal = Nothing
                mjournal = New ADODB.Recordset
                mjournal.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sstring = "select sum(journaldetail.dramount) as vtotot from  journaldetail where mno in (select journal.mno from  journal where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mjourtc = Nothing
                mjourtc = New ADODB.Recordset
                mjourtc.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' Unlike the other ledgers, the footer subquery filters mdate on footerdetail
                ' itself rather than on a separate header table.
                sstring = "select sum(footerdetail.cramount) as vfromtot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mFJournal = Nothing
                mFJournal = New ADODB.Recordset
                mFJournal.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sstring = "select sum(footerdetail.dramount) as vtotot from  footerdetail where mno in (select footerdetail.mno from  footerdetail where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mfJourtc = Nothing
                mfJourtc = New ADODB.Recordset
                mfJourtc.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sstring = "select sum(mjournaldetail.cramount) as vfromtot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mmjournal = Nothing
                mmjournal = New ADODB.Recordset
                mmjournal.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                sstring = "select sum(mjournaldetail.dramount) as vtotot from  mjournaldetail where mno in (select mjournal.mno from  mjournal where mdate between #" & Mid(cdt1, 4, 2) & "-" & Mid(cdt1, 1, 2) & "-" & Mid(cdt1, 7, 4) & "# and #" & Mid(cdt2, 4, 2) & "-" & Mid(cdt2, 1, 2) & "-" & Mid(cdt2, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
                mmjourtc = Nothing
                mmjourtc = New ADODB.Recordset
                mmjourtc.Open(sstring, cnn3, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                ' Null sums from the ten ledger queries are zeroed in the same way as the discount
                ' totals.
                If IsDBNull(mmon.Fields("mfromtot").Value) Then
                    mon = 0
                Else
                    mon = Format((mmon.Fields("mfromtot").Value), "#########0.00")
                End If
                If IsDBNull(mvou.Fields("vfromtot").Value) Then
                    vou = 0
                Else
                    vou = Format((mvou.Fields("vfromtot").Value), "##########0.00")
                End If
                If IsDBNull(mmontc.Fields("mtotot").Value) Then
                    tadvmon = 0
                Else
                    tadvmon = Format((mmontc.Fields("mtotot").Value), "#########0.00")
                End If
                If IsDBNull(mvoutc.Fields("vtotot").Value) Then
                    tadvvou = 0
                Else
                    tadvvou = Format((mvoutc.Fields("vtotot").Value), "#########0.00")
                End If
                If IsDBNull(mjournal.Fields("vfromtot").Value) Then
                    journ = 0
                Else
                    journ = Format((mjournal.Fields("vfromtot").Value), "#########0.00")
                End If
                If IsDBNull(mjourtc.Fields("vtotot").Value) Then
                    jour = 0
                Else
                    jour = Format((mjourtc.Fields("vtotot").Value), "#########0.00")
                End If
                If IsDBNull(mFJournal.Fields("vfromtot").Value) Then
                    fjour = 0
                Else
                    fjour = Format((mFJournal.Fields("vfromtot").Value), "########0.00")
                End If
                If IsDBNull(mfJourtc.Fields("vtotot").Value) Then
                    mFJTc = 0
                Else
                    mFJTc = Format((mfJourtc.Fields("vtotot").Value), "#########0.00")
                End If
                If IsDBNull(mmjournal.Fields("vfromtot").Value) Then
                    mjcr = 0
                Else
                    mjcr = Format((mmjournal.Fields("vfromtot").Value), "#########0.00")
                End If
                If IsDBNull(mmjourtc.Fields("vtotot").Value) Then
                    mjTC = 0
                Else
                    mjTC = Format((mmjourtc.Fields("vtotot").Value), "#########0.00")
                End If

                ' Debit totals, the opening balance and the sale, wholesale and transfer-out
                ' discounts are added. Credit totals and the credit, purchase and transfer-in
                ' discounts are subtracted. For example, opbal 100, tadvmon 30, saletot 20, wtot
                ' 10 and mit 5, against mon 40, tfdis 2 and ipto 8, give 165 - 50 = 115.
                pcbal = Val(tadvmon) + Val(tadvvou) + Val(jour) + Val(mFJTc) + Val(mjTC) + Val(opbal) + Val(mcr) + Val(saletot) + Val(wtot) + Val(mit) - (Val(mon) + Val(vou) + Val(journ) + Val(fjour) + Val(mjcr) + Val(rbcramount) + Val(rbdramount) + Val(md) + Val(tfdis) + Val(ipto) + Val(mif))

                ' State 1 is adOpenStateOpen; the connection is released once every recordset has
                ' been read.
                If cnn3.State = 1 Then
                    cnn3.Close()
                    cnn3 = Nothing
                End If
                ' The result is returned as a string with two decimals, for example "115.00", so
                ' callers must convert it before using it as a number.
                ReturnDiscountBalance = Format(pcbal, "#########0.00")
            End If
        End If
    End Function
#End Region
End Module
