' Works out the balance of one ledger account as at a given date. It starts from the account's
' opening balance, then adds debit and subtracts credit totals for postings from the start of the
' accounting year up to the day before that date. Totals come from five Access detail tables, each
' summed through DAO queries on the shared Db. The function relies on module-level recordsets:
' Mytable3 must support seeking by account code, and Mytable1000 must already sit on the record
' holding the year start.
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO.Compression
Imports System.Web
Imports System.Security.Cryptography


Imports Microsoft.Office.Interop.Access


Partial Module Module2


    ''' <summary>
    ''' Returns Nothing when the account code is not found. Returns a two-decimal string when the
    ''' date is on or before the year start. Otherwise returns a Double, positive when debits exceed
    ''' credits. Neither ByRef argument is changed.
    ''' </summary>
    Public Function ReturnBankBalance(ByRef acc As Integer, ByRef cdtt As Date)
#Disable Warning
        ' Any runtime error, such as a failed query, is swallowed and execution continues at the
        ' following statement, so callers get no exception from this function.
        On Error Resume Next
#Enable Warning
        Dim TotDBal As Double = 0
        Dim TotCBal As Double = 0
        Dim TotDOpen As Double = 0
        Dim TotCOpen As Double = 0
        Dim TotBal As Double = 0
        Dim Balc As Double
        Dim rsbc As Dao.Recordset
        Dim maccd As Integer
        Dim acccd As Date
        Dim qstr, strmfrom, strmupto, strcfrom, strcupto, fstr, [cstr], strcr, sstr As String
        Dim j As Integer = 0
        Dim myrst As Dao.Recordset
        Dim rsmfrom, rsmupto, rscfrom, rscupto, rssfrom, rsstot, rscfrom1, rsftot, rsmjrnlfrom, rsmjrnlupto As Dao.Recordset
        Dim dbtot1, dbtot2, dbtot3, dbtot4, dbtot7, dbtot8, fbtot1, fbtot2, fbtot3, fbtot4 As Double
        Balc = 0
        ' This switches the shared Mytable3 recordset to the party1 index and moves its current
        ' record. Other code reading Mytable3 afterwards sees both changes.
        Mytable3.Index = "party1"
        Mytable3.Seek("=", acc)
        If Mytable3.NoMatch = True Then
            Exit Function
        End If
        maccd = Mytable3.Fields("accounttype").Value
        Dim desful As Date
        ' The day before the target date is the upper bound of every query, so postings dated on
        ' the target date itself are left out.
        Dim dchk As Date = cdtt.AddDays(-1)
        ' This reads whichever Mytable1000 record is current. The function does not position that
        ' recordset itself.
        acccd = Mytable1000.Fields("yearfrom").Value

        ' The opening balance is stored as two columns. Taking credit from debit gives a signed
        ' start value: dropening 1000 and cropening 250 give 750.
        Balc = Val(Mytable3.Fields("dropening").Value) - Val(Mytable3.Fields("cropening").Value)

        ' There is no posting period when the year starts on or after the target date, so the
        ' opening balance alone is returned.
        If acccd >= cdtt Then
            TotBal = Balc
            ReturnBankBalance = Format(TotBal, "##########0.00")
            Exit Function
        End If

        ' Each query below sums one amount column for this pcode. SUM over no rows gives Null,
        ' which the checks further down turn into 0.
        strmfrom = "select sum(moneydetail.cramount) as mfromtot "
        strmfrom = strmfrom & "from  moneydetail "
        strmfrom = strmfrom & "where mno in (select money.mno "
        strmfrom = strmfrom & "from  money "
        ' The date literal is built from the Date's default string, taking characters 4-5, 1-2 and
        ' 7-10. For example, 05/04/2023 becomes #04-05-2023#, the month-first order Access date
        ' literals use. A header row counts if its cleardate is in the period, or if its mop is
        ' 'C' and its mdate is in the period.
        strmfrom = strmfrom & "where cleardate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "# or (mop ='C' and mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#)) and pcode = " & LTrim(Str(acc))
        rsmfrom = Db.OpenRecordset(strmfrom, Dao.RecordsetTypeEnum.dbOpenDynaset)

        strmupto = "select sum(moneydetail.dramount) as mtotot "
        strmupto = strmupto & "from  moneydetail "
        strmupto = strmupto & "where mno in (select money.mno "
        strmupto = strmupto & "from  money "
        strmupto = strmupto & "where cleardate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "# or (mop ='C' and mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#) ) and pcode = " & LTrim(Str(acc))
        rsmupto = Db.OpenRecordset(strmupto, Dao.RecordsetTypeEnum.dbOpenDynaset)


        ' The voucher totals use the same cleardate-or-mop-'C' rule as the money totals.
        strcfrom = "select sum(voucherdetail.cramount) as vfromtot "
        strcfrom = strcfrom & "from  voucherdetail "
        strcfrom = strcfrom & "where mno in (select voucher.mno "
        strcfrom = strcfrom & "from  voucher "
        strcfrom = strcfrom & "where cleardate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "# or (mop ='C' and mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#) ) and pcode = " & LTrim(Str(acc))
        rscfrom = Db.OpenRecordset(strcfrom, Dao.RecordsetTypeEnum.dbOpenDynaset)

        strcupto = "select sum(voucherdetail.dramount) as vtotot "
        strcupto = strcupto & "from  voucherdetail "
        strcupto = strcupto & "where mno in (select voucher.mno "
        strcupto = strcupto & "from  voucher "
        strcupto = strcupto & "where cleardate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "# or (mop ='C' and mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#)) and pcode = " & LTrim(Str(acc))
        rscupto = Db.OpenRecordset(strcupto, Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' Journal and footer totals are filtered on mdate alone, with no cleardate or mop test.
        sstr = "select sum(journaldetail.cramount) as vfromtot "
        sstr = sstr & "from  journaldetail "
        sstr = sstr & "where mno in (select journal.mno "
        sstr = sstr & "from  journal "
        sstr = sstr & "where mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rssfrom = Db.OpenRecordset(sstr, Dao.RecordsetTypeEnum.dbOpenDynaset)

        sstr = "select sum(journaldetail.dramount) as vtotot "
        sstr = sstr & "from  journaldetail "
        sstr = sstr & "where mno in (select journal.mno "
        sstr = sstr & "from  journal "
        sstr = sstr & "where mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rsstot = Db.OpenRecordset(sstr, Dao.RecordsetTypeEnum.dbOpenDynaset)


        ' Here the subquery reads mno from footerdetail itself rather than from a separate header
        ' table.
        [cstr] = "select sum(footerdetail.cramount) as vfromtot "
        [cstr] = [cstr] & "from  footerdetail "
        [cstr] = [cstr] & "where mno in (select footerdetail.mno "
        [cstr] = [cstr] & "from  footerdetail "
        [cstr] = [cstr] & "where mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rscfrom1 = Db.OpenRecordset([cstr], Dao.RecordsetTypeEnum.dbOpenDynaset)

        fstr = "select sum(footerdetail.dramount) as vtotot "
        fstr = fstr & "from  footerdetail "
        fstr = fstr & "where mno in (select footerdetail.mno "
        fstr = fstr & "from  footerdetail "
        fstr = fstr & "where mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#) and pcode = " & LTrim(Str(acc))
        rsftot = Db.OpenRecordset(fstr, Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' The mjournal totals follow the same cleardate-or-mop-'C' rule as money and voucher.
        strcr = "select sum(mjournaldetail.cramount) as vfromtot "
        strcr = strcr & "from  mjournaldetail "
        strcr = strcr & "where mno in (select mjournal.mno "
        strcr = strcr & "from  mjournal "
        strcr = strcr & "where cleardate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "# or (mop ='C' and mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#) ) and pcode = " & LTrim(Str(acc))
        rsmjrnlfrom = Db.OpenRecordset(strcr, Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' This reuses strcupto for a second query. rscupto was opened earlier and keeps its own
        ' result.
        strcupto = "select sum(mjournaldetail.dramount) as vtotot "
        strcupto = strcupto & "from  mjournaldetail "
        strcupto = strcupto & "where mno in (select mjournal.mno "
        strcupto = strcupto & "from  mjournal "
        strcupto = strcupto & "where cleardate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "# or (mop ='C' and mdate between #" & Mid(acccd, 4, 2) & "-" & Mid(acccd, 1, 2) & "-" & Mid(acccd, 7, 4) & "# and #" & Mid(dchk, 4, 2) & "-" & Mid(dchk, 1, 2) & "-" & Mid(dchk, 7, 4) & "#)) and pcode = " & LTrim(Str(acc))
        rsmjrnlupto = Db.OpenRecordset(strcupto, Dao.RecordsetTypeEnum.dbOpenDynaset)

        ' Each total is read from the single row its aggregate query returns.
        If IsDBNull(rsmfrom.Fields("mfromtot").Value) Then
            dbtot1 = 0
        Else
            ' Format rounds to two decimals, and the resulting string is converted back into the
            ' Double. So 12.345 is stored as 12.35 under the usual rounding.
            dbtot1 = Format(rsmfrom.Fields("mfromtot").Value, "#########0.00")
        End If
        If IsDBNull(rscfrom.Fields("vfromtot").Value) Then
            dbtot2 = 0
        Else
            dbtot2 = Format(rscfrom.Fields("vfromtot").Value, "#########0.00")
        End If
        If IsDBNull(rsmupto.Fields("mtotot").Value) Then
            dbtot3 = 0
        Else
            dbtot3 = Format(rsmupto.Fields("mtotot").Value, "#########0.00")
        End If
        If IsDBNull(rscupto.Fields("vtotot").Value) Then
            dbtot4 = 0
        Else
            dbtot4 = Format(rscupto.Fields("vtotot").Value, "#########0.00")
        End If
        If IsDBNull(rssfrom.Fields("vfromtot").Value) Then
            dbtot7 = 0
        Else
            dbtot7 = Format(rssfrom.Fields("vfromtot").Value, "#########0.00")
        End If
        If IsDBNull(rsstot.Fields("vtotot").Value) Then
            dbtot8 = 0
        Else
            dbtot8 = Format(rsstot.Fields("vtotot").Value, "##########0.00")
        End If
        If IsDBNull(rscfrom1.Fields("vfromtot").Value) Then
            fbtot1 = 0
        Else
            fbtot1 = Format(rscfrom1.Fields("vfromtot").Value, "#########0.00")
        End If
        If IsDBNull(rsftot.Fields("vtotot").Value) Then
            fbtot2 = 0
        Else
            fbtot2 = Format(rsftot.Fields("vtotot").Value, "#########0.00")
        End If
        If IsDBNull(rsmjrnlfrom.Fields("vfromtot").Value) Then
            fbtot3 = 0
        Else
            fbtot3 = Format(rsmjrnlfrom.Fields("vfromtot").Value, "#########0.00")
        End If
        If IsDBNull(rsmjrnlupto.Fields("vtotot").Value) Then
            fbtot4 = 0
        Else
            fbtot4 = Format(rsmjrnlupto.Fields("vtotot").Value, "#########0.00")
        End If

        ' The balance is the opening amount plus the five debit totals minus the five credit
        ' totals. Example: opening 750, debits 300 + 200 and credits 400 give 750 + 500 - 400 =
        ' 850.
        TotBal = Val(dbtot3) + Val(dbtot4) + Val(dbtot8) + Val(fbtot2) + Val(fbtot4) + Val(Balc) - (Val(dbtot1) + Val(dbtot2) + Val(dbtot7) + Val(fbtot1) + Val(fbtot3))
        ' Unlike the early exit above, this path returns the Double as it is rather than a
        ' formatted string.
        ReturnBankBalance = (TotBal)
    End Function

End Module
