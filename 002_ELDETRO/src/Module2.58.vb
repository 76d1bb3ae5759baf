' Works out a combined running balance for a group of party codes as it stood at the start of a
' given date. It begins from the parties' summed opening debits minus opening credits. If the date
' falls after the financial-year start, it adds debit-side totals and subtracts credit-side totals
' from the year start through the day before. Those totals come from sale, transfer, purchase,
' credit and debit notes, and the money, voucher, journal, footer and mjournal detail tables. It
' depends on the module-level Db connection, the Mytable3 table and the current record of
' Mytable1000.
Imports Microsoft.Office.Interop.Access

Partial Module Module2
    ''' <summary>
    ''' PmLed must already be an SQL list such as "(101,102)", because it is pasted straight after
    ''' IN in every query. The ByRef arguments are only read, never changed.
    ''' </summary>
    Public Function ReturnMasterBalance(ByRef acc As Integer, ByRef cdtt As Date, ByRef PmLed As Object) As Object
        ' Any failing statement is skipped and execution continues. If an error occurs before
        ' either assignment to ReturnMasterBalance, the caller gets Nothing.
        On Error Resume Next
        Dim usubtot As Double
        Dim rutot As Double
        Dim vutot As Double
        Dim jtotot As Double
        Dim mjtotot As Double
        Dim vfromtot As Double
        Dim mfromtot As Double
        Dim mtotot As Double
        Dim vtotot As Double
        Dim mfrm As String = String.Empty
        Dim mto As String = String.Empty
        Dim rectot As Double
        Dim inctot As Double
        Dim purtot As Double
        Dim purtot1 As Double
        Dim credittot As Double
        Dim debittot As Double
        Dim mvou As Integer
        Dim typ As Integer
        Dim rs As DAO.Recordset
        Dim rsc As DAO.Recordset
        Dim rs1 As DAO.Recordset
        Dim rs2 As DAO.Recordset
        Dim rs3 As DAO.Recordset
        Dim rs4 As DAO.Recordset
        Dim rs5 As DAO.Recordset
        Dim rsg As DAO.Recordset
        Dim rsack As DAO.Recordset
        Dim rsvou As DAO.Recordset
        Dim rsjou As DAO.Recordset
        Dim rsmvou As DAO.Recordset
        Dim rsmjou As DAO.Recordset
        Dim rsmjou1 As DAO.Recordset
        Dim rsmjou2 As DAO.Recordset

        Dim rsff As DAO.Recordset
        Dim irtot As Double
        Dim irtott As Double
        Dim acmode As Integer
        acmode = 0
        usubtot = 0
        rutot = 0
        vutot = 0
        irtot = 0
        irtott = 0
        vfromtot = 0
        mfromtot = 0
        mtotot = 0
        purtot = 0
        purtot1 = 0
        vtotot = 0
        ' Positions Mytable3 on the party whose key equals acc. The NoMatch branch is empty, so
        ' the next read proceeds whether or not a row was found.
        Mytable3.Index = "party1"
        Mytable3.Seek("=", acc)

        If Mytable3.NoMatch = True Then
        End If
        acmode = Mytable3.Fields("accounttype").Value
        Dim msfyear As Date
        Dim cdttold As Date
        ' Ending the range one day earlier makes the result a balance brought forward into cdtt:
        ' with BETWEEN, which is inclusive, activity dated on cdtt itself is excluded.
        cdttold = cdtt.AddDays(-1)
        ' Takes the year-start date from whatever record Mytable1000 is currently on, so the
        ' caller must have that table positioned.
        msfyear = Mytable1000.Fields("yearfrom").Value
        Dim rsttt As DAO.Recordset
        ' The opening debits and credits of every listed party are summed in one row, giving a
        ' group balance rather than one party's.
        rsttt = Db.OpenRecordset("select sum(dropening) as drope, sum(cropening) as crope from  party where pcode in " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
        ' mfrm and mto are strings, so this stores "0". When a sum is present, Format turns it
        ' into a two-decimal string, and Val reads it back as a number below.
        mfrm = 0
        If IsDBNull(rsttt.Fields("drope").Value) = False Then
            mfrm = Format(rsttt.Fields("drope").Value, "#########0.00")
        End If
        mto = 0
        If IsDBNull(rsttt.Fields("crope").Value) = False Then
            mto = Format(rsttt.Fields("crope").Value, "#########0.00")
        End If
        ' Net opening balance: opening debits of 500 and credits of 200 give 300. It is kept in
        ' vutot for the final sum.
        vutot = Val(mfrm) - Val(mto)
        ' When the year starts on or after cdtt, no transactions can fall before the date, so only
        ' the opening net is returned. It is returned as a formatted string such as "300.00",
        ' whereas the other branch returns a Double.
        If msfyear >= cdtt Then
            usubtot = Val(mfrm) - Val(mto)
            ReturnMasterBalance = Format(usubtot, "#########0.00")
        Else
            ' The date literals are cut from each Date's string form by position (characters 4-5,
            ' then 1-2, then 7-10). This assumes a dd/mm/yyyy display and reorders it to the
            ' month-first order that Access # literals expect. Sales are summed with no posting
            ' filter.
            rsc = Db.OpenRecordset("Select sum(sale.gross) As billtot from  sale where invdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In  " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' Transfers out, transfers in, credit notes and debit notes count only when
            ' postinginaccount is True.
            rs2 = Db.OpenRecordset("Select sum(transferout.gross) As billtot from  transferout where invdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And postinginaccount = True And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rs1 = Db.OpenRecordset("Select sum(purchase.invamt) As purtot from  purchase where sdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rs = Db.OpenRecordset("Select sum(transferin.invamt) As purtot from  transferin where sdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And postinginaccount = True And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rsack = Db.OpenRecordset("Select sum(credit.gross) As purtot from  credit where creditdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & " And postinginaccount = True", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rsff = Db.OpenRecordset("Select sum(debit.gross) As purtot from  debit where creditdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And postinginaccount = True And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)

            ' A SUM over no matching rows is Null, which becomes 0. Otherwise the total is rounded
            ' to two decimals by Format and converted back to Double on assignment. Every block
            ' below follows this same pattern.
            If IsDBNull(rsc.Fields("billtot").Value) = True Then
                rectot = 0
            Else
                rectot = Format(rsc.Fields("billtot").Value, "#########0.00")
            End If
            If IsDBNull(rsack.Fields("purtot").Value) = True Then
                credittot = 0
            Else
                credittot = Format(rsack.Fields("purtot").Value, "#########0.00")
            End If
            If IsDBNull(rsff.Fields("purtot").Value) = True Then
                debittot = 0
            Else
                debittot = Format(rsff.Fields("purtot").Value, "#########0.00")
            End If
            If IsDBNull(rs2.Fields("billtot").Value) = True Then
                irtot = 0
            Else
                irtot = Format(rs2.Fields("billtot").Value, "#########0.00")
            End If
            If IsDBNull(rs1.Fields("purtot").Value) = True Then
                purtot1 = 0
            Else
                purtot1 = Format(rs1.Fields("purtot").Value, "#########0.00")
            End If
            If IsDBNull(rs.Fields("purtot").Value) = True Then
                purtot = 0
            Else
                purtot = Format(rs.Fields("purtot").Value, "#########0.00")
            End If

            mvou = 0
            typ = 0
            ' Each detail table is queried twice, once for cramount (credit side) and once for
            ' dramount (debit side). The aliases are reused across queries, so the recordset, not
            ' the alias, identifies the table.
            rsg = Db.OpenRecordset("Select sum(moneydetail.cramount) As mfromtot from  moneydetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rs3 = Db.OpenRecordset("Select sum(moneydetail.dramount) As mtotot from  moneydetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rsvou = Db.OpenRecordset("Select sum(voucherdetail.cramount) As vfromtot from  voucherdetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rsmvou = Db.OpenRecordset("Select sum(voucherdetail.dramount) As vtotot from  voucherdetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rsjou = Db.OpenRecordset("Select sum(journaldetail.cramount) As vfromtot from  journaldetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rsmjou = Db.OpenRecordset("Select sum(journaldetail.dramount) As vtotot from  journaldetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rs4 = Db.OpenRecordset("Select sum(footerdetail.cramount) As vfromtot from  footerdetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rs5 = Db.OpenRecordset("Select sum(footerdetail.dramount) As vtotot from  footerdetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rsmjou1 = Db.OpenRecordset("Select sum(mjournaldetail.cramount) As vfromtot from  mjournaldetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)
            rsmjou2 = Db.OpenRecordset("Select sum(mjournaldetail.dramount) As vtotot from  mjournaldetail where mdate between #" & Mid(msfyear, 4, 2) & "-" & Mid(msfyear, 1, 2) & "-" & Mid(msfyear, 7, 4) & "#" & " And #" & Mid(cdttold, 4, 2) & "-" & Mid(cdttold, 1, 2) & "-" & Mid(cdttold, 7, 4) & "#" & " And pcode In " & LTrim(PmLed) & "", DAO.RecordsetTypeEnum.dbOpenDynaset)


            If IsDBNull(rsg.Fields("mfromtot").Value) = True Then
                mfromtot = 0
            Else
                mfromtot = Format(rsg.Fields("mfromtot").Value, "#########0.00")
            End If
            ' The local variable names do not follow the tables. Voucher credit goes to vfromtot
            ' and voucher debit to vtotot. Journal credit and debit go to rutot and jtotot, footer
            ' credit and debit to irtott and usubtot, and mjournal credit and debit to inctot and
            ' mjtotot.
            If IsDBNull(rsvou.Fields("vfromtot").Value) = True Then
                vfromtot = 0
            Else
                vfromtot = Format(rsvou.Fields("vfromtot").Value, "#########0.00")
            End If

            If IsDBNull(rs3.Fields("mtotot").Value) = True Then
                mtotot = 0
            Else
                mtotot = Format(rs3.Fields("mtotot").Value, "#########0.00")
            End If
            If IsDBNull(rsmvou.Fields("vtotot").Value) = True Then
                vtotot = 0
            Else
                vtotot = Format(rsmvou.Fields("vtotot").Value, "#########0.00")
            End If
            If IsDBNull(rsjou.Fields("vfromtot").Value) = True Then
                rutot = 0
            Else
                rutot = Format(rsjou.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(rsmjou.Fields("vtotot").Value) = True Then
                jtotot = 0
            Else
                jtotot = Format(rsmjou.Fields("vtotot").Value, "#########0.00")
            End If
            If IsDBNull(rs4.Fields("vfromtot").Value) = True Then
                irtott = 0
            Else
                irtott = Format(rs4.Fields("vfromtot").Value, "#########0.00")
            End If
            ' usubtot briefly holds the footer debit total. It is consumed in the final formula on
            ' the right-hand side before the same variable receives the result.
            If IsDBNull(rs5.Fields("vtotot").Value) = True Then
                usubtot = 0
            Else
                usubtot = Format(rs5.Fields("vtotot").Value, "#########0.00")
            End If

            If IsDBNull(rsmjou1.Fields("vfromtot").Value) = True Then
                inctot = 0
            Else
                inctot = Format(rsmjou1.Fields("vfromtot").Value, "#########0.00")
            End If
            If IsDBNull(rsmjou2.Fields("vtotot").Value) = True Then
                mjtotot = 0
            Else
                mjtotot = Format(rsmjou2.Fields("vtotot").Value, "#########0.00")
            End If

            ' Debit-side items are added to the opening net: money, voucher, journal, footer and
            ' mjournal debits, sales, transfers out and debit notes. Credit-side items are
            ' subtracted: the matching credits, purchases, transfers in and credit notes. For
            ' example, opening 300 + sales 1000 − purchases 400 − money credits 250 = 650. A
            ' positive result is a net debit balance and a negative result a net credit.
            usubtot = Val(mtotot) + Val(vtotot) + Val(jtotot) + Val(usubtot) + Val(mjtotot) + Val(rectot) + Val(irtot) + Val(vutot) + Val(debittot) - (Val(mfromtot) + Val(vfromtot) + Val(rutot) + Val(irtott) + Val(inctot) + Val(purtot1) + Val(purtot) + Val(credittot))
            ' In this branch the Double is returned unformatted. Callers receive a number here but
            ' a two-decimal string from the year-start branch.
            ReturnMasterBalance = usubtot

        End If
    End Function

End Module
