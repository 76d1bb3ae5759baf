' Builds and runs aggregate tax queries against one of several per-document-type *_TaxAc tables,
' and hands up to six DataTables back through the ByRef mtemp parameters. The column lists come
' from the accounttype=20 party rows. Each account supplies SUM terms whose names combine its
' pcode with its pname, with dots swapped for '@' while the SQL is built and swapped back in the
' returned column names. There are two independent passes. The structure pass (defstructinvpno,
' defstructpno, billsumrystruct) folds the accounts into one total per gsttype plus an ON AMT
' total, and the account pass (defactinvpno, defactpno, billsumryact) returns each account's
' amounts and percent as separate columns. Each pass filters by billno, prodnm and prodpost, then
' groups by invno and PNO1, by PNO1 alone, or not at all, depending on which flags are 1, and runs
' its SQL through pmsFillTable on the caller's asCon.
Imports System.Data.OleDb
Partial Public Class clsPmsToTallyExport

    ''' <summary>
    ''' Every flag is compared with 1, so 0 (the default) or any other value turns that output off
    ''' and leaves the matching ByRef mtemp argument untouched. mtemp1, mtemp3 and mtemp5 receive
    ''' the structure-pass results grouped by invno and PNO1, grouped by PNO1, and as one summary
    ''' row. mtemp2, mtemp4 and mtemp6 receive the same three shapes from the account pass. billno
    ''' and prodnm are pasted into SQL IN (...) lists exactly as given, so callers must pass ready
    ''' comma-separated literal lists. A prodpost of -1 means no prodpos filter.
    ''' </summary>
    Public Sub PmsTaxGlobalMod(ByVal invType As String, ByVal asCon As OleDbConnection, Optional ByVal billno As String = "", Optional ByVal prodnm As String = "", Optional ByVal prodpost As Long = -1, Optional ByVal defstructinvpno As Integer = 0, Optional ByVal defactinvpno As Integer = 0, Optional ByVal defstructpno As Integer = 0, Optional ByVal defactpno As Integer = 0, Optional ByVal billsumrystruct As Integer = 0, Optional ByVal billsumryact As Integer = 0, Optional ByRef mtemp1 As DataTable = Nothing, Optional ByRef mtemp2 As DataTable = Nothing, Optional ByRef mtemp3 As DataTable = Nothing, Optional ByRef mtemp4 As DataTable = Nothing, Optional ByRef mtemp5 As DataTable = Nothing, Optional ByRef mtemp6 As DataTable = Nothing)

        ' Row index shared by every loop over mdtact in both passes.
        Dim X As Integer = 0
        ' mcmd, mqrystructpno and mqrypnosumry hold the three query shapes: invoice plus product,
        ' product only, and summary. Both passes write into these same three variables, but each
        ' pass fills its own tables before the next pass overwrites them.
        Dim mcmd As String = ""
        Dim mqrystruct As String = ""
        Dim mqrystructpno As String = ""
        Dim mqrypnosumry As String = ""
        Dim mProdnm As Long
        Dim mSQLQuery As String = ""
        Dim mPName As String = ""
        ' Default aliases for the four per-gsttype totals. Each one is replaced by a StructureName
        ' from taxplanstructure when a row of the matching gsttype exists, so a default survives
        ' only when the structure table has no row for that gsttype.
        Dim cgalias = "[CGST]"
        Dim sgalias = "[SGST]"
        Dim igalias = "[IGST]"
        Dim cessalias = "[CESS]"
        ' Alias for the combined taxable-base column; it is set to [ON AMT(T)] inside the account
        ' loop.
        Dim mqryon As String
        ' Accumulators for the per-gsttype SUM chains. mqrycgamtstr collects the gsttype 0 terms
        ' and mqrysgamtstr collects the gsttype 2 terms. Each is later labelled with the alias
        ' that belongs to its own gsttype, so the output column names stay consistent even though
        ' the variable names suggest the opposite.
        Dim mqrycgamtstr As String = "", mqrysgamtstr As String = ""
        Dim mqryigamtstr As String = "", mqrycessstr As String = ""
        Dim mdtact As New DataTable
        ' Count of account rows with gsttype 2 and a positive percent (cgauniqact) and with
        ' gsttype 0 and a positive percent (sgauniqact). Together they decide which accounts feed
        ' the ON AMT total.
        Dim cgauniqact As Long, sgauniqact As Long
        ' Holds DataTable.Select results only long enough to read their Length.
        Dim mcheckstruData() As DataRow = Nothing
        ' mqryactstr collects the account-pass column list; mqrystruct1 collects the
        ' structure-pass ON AMT sum.
        Dim mqryactstr As String = "", mqrystruct1 As String = ""
        ' Structure pass. The account list is loaded only when at least one of the three structure
        ' outputs is requested, and the same condition gates the query building and filling
        ' further down.
        If defstructinvpno = 1 Or defstructpno = 1 Or billsumrystruct = 1 Then
            ' Both counters start from 0 so they reflect only this call's lookup.
            cgauniqact = 0
            sgauniqact = 0
            ' Lists the accounttype=20 parties with their taxplan percent and taxplanstructure
            ' gsttype. Both joins are left joins, so a party with no taxplan or structure row
            ' still appears, with a null percent or gsttype. DISTINCT covers all five inner
            ' columns, including StructureName, so a party linked to several percents or
            ' structures returns several rows, and each row adds its own fragments. Ordering by
            ' pcode fixes the order of the generated terms.
            mSQLQuery = "select pname,pcode,percent,gsttype from(select distinct party.pname,party.pcode,taxplan.percent,taxplanstructure.StructureName,taxplanstructure.gsttype from ( party left join taxplan on party.pcode=taxplan.account) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where accounttype=20 ) order by pcode"
            mdtact = pmsFillTable(mSQLQuery, asCon)
            ' With no account rows, none of the fragments or alias wrappers below are built, and
            ' the accumulators stay empty.
            If mdtact.Rows.Count > 0 Then
                ' DataTable.Select filters in memory. Rows with a null gsttype or percent fail the
                ' comparisons and are not counted. Example: accounts A (gsttype 0, 9%) and B
                ' (gsttype 2, 9%) give cgauniqact = 1 and sgauniqact = 1.
                mcheckstruData = mdtact.Select("gsttype=2 and percent>0")
                cgauniqact = mcheckstruData.Length
                mcheckstruData = mdtact.Select("gsttype=0 and percent>0")
                sgauniqact = mcheckstruData.Length
                ' A single walk over the accounts builds the four gsttype chains and the ON AMT
                ' chain together, so every fragment in one iteration refers to the same pcode and
                ' cleaned name.
                For X = 0 To mdtact.Rows.Count - 1
                    mPName = mdtact.Rows(X)("pname").ToString
                    ' The name becomes part of a bracketed column name, so dots are swapped for
                    ' '@' and spaces are dropped. Example: pname 'Out. Tax 9' becomes 'Out@Tax9'.
                    ' The '@' is turned back into '.' only in the returned DataTable column names.
                    mPName = mPName.Replace(".", "@").Replace(" ", "")
                    ' Val reads the leading number of the code, so '12' gives 12 and a code with
                    ' no leading digits gives 0. Combined with the cleaned name this forms the
                    ' source column names, e.g. pcode 12 with 'Out@Tax9' refers to [12_Out@Tax9]
                    ' for the tax amount and [12_ON_AMT_Out@Tax9] for the taxable base in the
                    ' *_TaxAc table.
                    mProdnm = CLng(Val(mdtact.Rows(X)("pcode").ToString))
                    ' A row with no gsttype adds no term to any of the four tax chains, but it is
                    ' still considered for ON AMT below.
                    If Not IsDBNull(mdtact.Rows(X)("gsttype")) Then
                        ' gsttype 0 terms go into mqrycgamtstr, which is labelled with the gsttype
                        ' 0 structure name at the end.
                        If mdtact.Rows(X)("gsttype") = 0 Then 'st
                            If mqrycgamtstr = "" Then
                                ' Each term wraps SUM in iif(... is null,0,...). SUM over no
                                ' non-null values yields null, and a single null term would turn
                                ' the whole '+' chain null. The first term is written without a
                                ' leading '+'.
                                mqrycgamtstr = "iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "]))"

                            Else
                                ' Later terms are appended with '+'. For example, gsttype 0
                                ' accounts 12 and 15 produce iif(SUM([12_…])…)+iif(SUM([15_…])…):
                                ' one column that adds both accounts' amounts.
                                mqrycgamtstr = mqrycgamtstr & "+iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "]))"

                            End If
                        End If
                        ' gsttype 2 terms go into mqrysgamtstr, which is later labelled with
                        ' cgalias, the gsttype 2 alias (default [CGST]).
                        If mdtact.Rows(X)("gsttype") = 2 Then
                            If mqrysgamtstr = "" Then

                                ' Same null-safe SUM form as the other chains, built from the same
                                ' pcode and cleaned name.
                                mqrysgamtstr = "iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "]))"
                            Else
                                mqrysgamtstr = mqrysgamtstr & "+iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "]))"
                            End If
                        End If

                        ' gsttype 1 terms build the chain that is labelled with igalias.
                        If mdtact.Rows(X)("gsttype") = 1 Then
                            If mqryigamtstr = "" Then

                                mqryigamtstr = "iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "]))"

                            Else
                                mqryigamtstr = mqryigamtstr & "+iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "]))"
                            End If
                        End If
                        ' gsttype 4 terms build the chain labelled with cessalias. A gsttype
                        ' outside 0, 1, 2 and 4 matches none of these tests and adds no tax term.
                        If mdtact.Rows(X)("gsttype") = 4 Then
                            If mqrycessstr = "" Then

                                mqrycessstr = "iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "]))"

                            Else
                                mqrycessstr = mqrycessstr & "+iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "]))"
                            End If
                        End If
                    End If

                    ' Fixed alias for the taxable-base column. Assigning it on every iteration has
                    ' the same effect as assigning it once.
                    mqryon = "[ON AMT(T)]"

                    ' ON AMT chain. The first qualifying account is written without '+', and the
                    ' Else branch repeats the same inclusion test for later accounts with a '+' in
                    ' front.
                    If mqrystruct1 = "" Then
                        If Not IsDBNull(mdtact.Rows(X)("gsttype")) Then
                            ' An account's taxable base is included when its gsttype is 2 or 1. It
                            ' is also included when no positive-percent gsttype 2 account exists
                            ' but at least one positive-percent gsttype 0 account does; in that
                            ' case every account with a non-null gsttype qualifies. Example: with
                            ' A (gsttype 0, 9%) and B (gsttype 2, 9%), cgauniqact = 1, so A is
                            ' skipped and only B's base counts. With A alone, cgauniqact = 0 and
                            ' sgauniqact = 1, so A's base counts.
                            If mdtact.Rows(X)("gsttype") = 2 Or mdtact.Rows(X)("gsttype") = 1 Or (cgauniqact = 0 And sgauniqact >= 1) Then
                                mqrystruct1 = "iif(SUM([" & mProdnm & "_ON_AMT_" & mPName & "]) is null,0,SUM([" & mProdnm & "_ON_AMT_" & mPName & "]))"
                            ElseIf Val(mdtact.Rows(X)("gsttype").ToString) = 0 And Val(mdtact.Rows(X)("percent").ToString) = 0 Then
                                mqrystruct1 = "iif(SUM([" & mProdnm & "_ON_AMT_" & mPName & "]) is null,0,SUM([" & mProdnm & "_ON_AMT_" & mPName & "]))"
                            End If
                        Else
                            ' An account with no gsttype always contributes its base, so the first
                            ' term can come from such a row.
                            mqrystruct1 = "iif(SUM([" & mProdnm & "_ON_AMT_" & mPName & "]) is null,0,SUM([" & mProdnm & "_ON_AMT_" & mPName & "]))"
                        End If
                    Else
                        ' Same inclusion rule as for the first term, now appended with '+'. If no
                        ' account qualifies anywhere in the loop, mqrystruct1 stays empty.
                        If Not IsDBNull(mdtact.Rows(X)("gsttype")) Then
                            If mdtact.Rows(X)("gsttype") = 2 Or mdtact.Rows(X)("gsttype") = 1 Or (cgauniqact = 0 And sgauniqact >= 1) Then
                                mqrystruct1 = mqrystruct1 & "+iif(SUM([" & mProdnm & "_ON_AMT_" & mPName & "]) is null,0,SUM([" & mProdnm & "_ON_AMT_" & mPName & "]))"
                            ElseIf Val(mdtact.Rows(X)("gsttype").ToString) = 0 And Val(mdtact.Rows(X)("percent").ToString) = 0 Then
                                mqrystruct1 = mqrystruct1 & "+iif(SUM([" & mProdnm & "_ON_AMT_" & mPName & "]) is null,0,SUM([" & mProdnm & "_ON_AMT_" & mPName & "]))"
                            End If
                        Else
                            ' Null-gsttype accounts are always appended to the ON AMT chain.
                            mqrystruct1 = mqrystruct1 & "+iif(SUM([" & mProdnm & "_ON_AMT_" & mPName & "]) is null,0,SUM([" & mProdnm & "_ON_AMT_" & mPName & "]))"
                        End If
                    End If

                Next
                ' Reads the structure names per gsttype so they can relabel the totals. This sits
                ' inside the account-row check, so it runs only when the account lookup returned
                ' rows.
                mSQLQuery = "select distinct taxplanstructure.StructureName,taxplanstructure.gsttype from taxplanstructure"
                mdtact = pmsFillTable(mSQLQuery, asCon)
                If mdtact.Rows.Count > 0 Then
                    ' When several structures share a gsttype, whichever row comes last sets the
                    ' alias. DISTINCT without ORDER BY leaves that row order to the database.
                    For X = 0 To mdtact.Rows.Count - 1
                        If Not IsDBNull(mdtact.Rows(X)("gsttype")) Then
                            If mdtact.Rows(X)("gsttype") = 0 Then 'st
                                ' StructureName is placed after AS without brackets, so it must be
                                ' a name the database accepts as an alias exactly as written.
                                sgalias = mdtact.Rows(X)("StructureName").ToString
                            End If
                            If mdtact.Rows(X)("gsttype") = 2 Then 'cg
                                ' The gsttype 2 structure name becomes the label of the gsttype 2
                                ' total built in mqrysgamtstr.
                                cgalias = mdtact.Rows(X)("StructureName").ToString
                            End If
                            If mdtact.Rows(X)("gsttype") = 1 Then 'ig
                                igalias = mdtact.Rows(X)("StructureName").ToString
                            End If
                            If mdtact.Rows(X)("gsttype") = 4 Then 'cess
                                cessalias = mdtact.Rows(X)("StructureName").ToString
                            End If
                        End If

                    Next
                End If
                ' Wraps the gsttype 2 chain in parentheses so it forms one expression, and labels
                ' it with the gsttype 2 alias. With no gsttype 2 accounts, the column becomes the
                ' text literal '0.00' and arrives as a string rather than a number.
                If mqrysgamtstr = "" Then
                    mqrysgamtstr = "'0.00' AS " & cgalias
                Else
                    mqrysgamtstr = "(" & mqrysgamtstr & ") AS " & cgalias
                End If
                ' Same treatment for the gsttype 0 chain, labelled with the gsttype 0 alias;
                ' '0.00' when there are no gsttype 0 accounts.
                If mqrycgamtstr = "" Then
                    mqrycgamtstr = "'0.00' AS " & sgalias
                Else
                    mqrycgamtstr = "(" & mqrycgamtstr & ") AS " & sgalias
                End If

                ' gsttype 1 total, or the '0.00' literal when no gsttype 1 account was found.
                If mqryigamtstr = "" Then
                    mqryigamtstr = "'0.00' AS " & igalias
                Else
                    mqryigamtstr = "(" & mqryigamtstr & ") AS " & igalias
                End If
                ' gsttype 4 total, or the '0.00' literal when there are none.
                If mqrycessstr = "" Then
                    mqrycessstr = "'0.00' AS " & cessalias
                Else
                    mqrycessstr = "(" & mqrycessstr & ") AS " & cessalias
                End If

                ' Final ON AMT column. Every structure query selects it first, followed by the
                ' gsttype 2, 0, 1 and 4 totals in that order.
                mqrystruct1 = "(" & mqrystruct1 & ") AS " & mqryon

            End If

        End If
        ' Second half of the structure pass. It picks the *_TaxAc table from invType, builds that
        ' table's WHERE clause, and builds up to three queries. Each branch spells its table name
        ' itself, so a new invType needs its own branch here and in the account pass.
        If defstructinvpno = 1 Or defstructpno = 1 Or billsumrystruct = 1 Then
            ' invType is trimmed and upper-cased, so ' sale ' matches this branch. A value that
            ' matches no branch leaves the three query strings as they were, empty.
            If UCase(LTrim(RTrim(invType))) = "SALE" Then
                ' Reset per branch. An empty billno gives no WHERE clause at all, and prodnm is
                ' then not applied either.
                mqrystruct = ""
                If billno <> "" Then
                    ' Split(",") returns one element per comma-separated part: '101,102' gives 2
                    ' and '101' gives 1. With several invoices, prodpost is not used.
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        ' Inside this branch billno is non-empty, so the only choice is whether
                        ' prodnm adds a second IN list. Example: billno '101,102' and prodnm '5'
                        ' give where Sale_TaxAc.invno in (101,102) and Sale_TaxAc.pno1 in (5).
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where Sale_TaxAc.invno in (" & billno & ") and Sale_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where Sale_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where Sale_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' prodpost -1, the default, means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where Sale_TaxAc.invno in (" & billno & ") and Sale_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where Sale_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where Sale_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Adds the product position. Example: billno '101', prodnm '5' and
                                ' prodpost 3 give where Sale_TaxAc.invno in (101) and
                                ' Sale_TaxAc.pno1 in (5) and Sale_TaxAc.prodpos =3.
                                mqrystruct = "where Sale_TaxAc.invno in (" & billno & ") and Sale_TaxAc.pno1 in (" & prodnm & ") and Sale_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                ' Without prodnm, the position still restricts the single invoice.
                                mqrystruct = "where Sale_TaxAc.invno in (" & billno & ") and Sale_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If


                ' Per invoice and product: invno and PNO1 come first, then ON AMT and the four
                ' gsttype totals. The query is only built here; it runs after the branch chain.
                If defstructinvpno = 1 Then
                    mcmd = "Select Sale_TaxAc.invno,Sale_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  Sale_TaxAc  " & mqrystruct & " group by Sale_TaxAc.invno,Sale_TaxAc.PNO1 "
                End If
                If defstructpno = 1 Then
                    ' Per product across all selected invoices, grouped by PNO1 only.
                    mqrystructpno = "Select Sale_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  Sale_TaxAc  " & mqrystruct & " group by Sale_TaxAc.PNO1 "
                End If
                If billsumrystruct = 1 Then
                    ' No GROUP BY, so the aggregates collapse all filtered rows into one summary
                    ' row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  Sale_TaxAc  " & mqrystruct
                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "TOUT" Then
                ' TOUT branch: the same filter rules as SALE, applied to TOUT_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    ' Example: billno '7,8' with no prodnm gives where TOUT_TaxAc.invno in (7,8).
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ") and TOUT_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where TOUT_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' For a single TOUT invoice, prodpost decides whether a prodpos condition
                        ' is added.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ") and TOUT_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where TOUT_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Example: billno '7', prodnm '2' and prodpost 0 give ...
                                ' TOUT_TaxAc.prodpos =0. A prodpost of 0 is a real filter; only -1
                                ' turns it off.
                                mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ") and TOUT_TaxAc.pno1 in (" & prodnm & ") and TOUT_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ") and TOUT_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defstructinvpno = 1 Then
                    ' Grouping by both keys gives one row per invoice/product pair, with ON AMT
                    ' and each tax total summed over that pair's rows.
                    mcmd = "Select Tout_TaxAc.invno,Tout_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from Tout_TaxAc " & mqrystruct & " group by Tout_TaxAc.invno,Tout_TaxAc.PNO1 "
                End If
                If defstructpno = 1 Then
                    ' One row per product, summed over every invoice that passes the filter.
                    mqrystructpno = "Select Tout_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from Tout_TaxAc " & mqrystruct & " group by Tout_TaxAc.PNO1 "
                End If
                If billsumrystruct = 1 Then
                    ' Single-row TOUT summary across all filtered rows.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from Tout_TaxAc " & mqrystruct
                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "PACK" Then
                ' PACK branch: the same filter rules, applied to PACK_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    ' Several PACK invoices: prodpost is ignored and at most invno and pno1 IN
                    ' lists are applied.
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where PACK_TaxAc.invno in (" & billno & ") and PACK_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where PACK_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where PACK_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' For a single PACK invoice, -1 keeps the filter to invno and optional
                        ' pno1.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where PACK_TaxAc.invno in (" & billno & ") and PACK_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where PACK_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where PACK_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' All three conditions combined, e.g. billno '40', prodnm '9',
                                ' prodpost 1 give where PACK_TaxAc.invno in (40) and
                                ' PACK_TaxAc.pno1 in (9) and PACK_TaxAc.prodpos =1.
                                mqrystruct = "where PACK_TaxAc.invno in (" & billno & ") and PACK_TaxAc.pno1 in (" & prodnm & ") and PACK_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where PACK_TaxAc.invno in (" & billno & ") and PACK_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defstructinvpno = 1 Then
                    ' Same column order as every structure query: invno, PNO1, ON AMT, then the
                    ' gsttype 2, 0, 1 and 4 totals.
                    mcmd = "Select Pack_TaxAc.invno,Pack_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  Pack_TaxAc " & mqrystruct & " group by Pack_TaxAc.invno,Pack_TaxAc.PNO1 "
                End If
                If defstructpno = 1 Then

                    ' Product-level PACK totals grouped by PNO1.
                    mqrystructpno = "Select Pack_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  Pack_TaxAc " & mqrystruct & " group by Pack_TaxAc.PNO1 "
                End If
                If billsumrystruct = 1 Then
                    ' PACK summary, a single row with no grouping.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  Pack_TaxAc " & mqrystruct
                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "PUR" Then
                ' PUR branch: the same filter rules, applied to PUR_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    ' Example: billno '55,56' and prodnm '3,4' give where PUR_TaxAc.invno in
                    ' (55,56) and PUR_TaxAc.pno1 in (3,4).
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where PUR_TaxAc.invno in (" & billno & ") and PUR_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where PUR_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where PUR_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' One PUR invoice: prodpost decides whether a position filter is added.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where PUR_TaxAc.invno in (" & billno & ") and PUR_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where PUR_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where PUR_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position together select at most the rows
                                ' at that position.
                                mqrystruct = "where PUR_TaxAc.invno in (" & billno & ") and PUR_TaxAc.pno1 in (" & prodnm & ") and PUR_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where PUR_TaxAc.invno in (" & billno & ") and PUR_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defstructinvpno = 1 Then
                    ' Invoice and product grouping over PUR rows.
                    mcmd = "Select Pur_TaxAc.invno,Pur_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from Pur_TaxAc " & mqrystruct & " group by Pur_TaxAc.invno,Pur_TaxAc.PNO1 "
                End If

                If defstructpno = 1 Then
                    ' PUR totals per product.
                    mqrystructpno = "Select Pur_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from Pur_TaxAc " & mqrystruct & " group by Pur_TaxAc.PNO1 "
                End If
                If billsumrystruct = 1 Then
                    ' PUR summary row over the filtered rows.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from Pur_TaxAc " & mqrystruct
                End If


            ElseIf UCase(LTrim(RTrim(invType))) = "TIN" Then
                ' TIN branch: the same filter rules, applied to TIN_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where TIN_TaxAc.invno in (" & billno & ") and TIN_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where TIN_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where TIN_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single TIN invoice; the default -1 skips the prodpos condition.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where TIN_TaxAc.invno in (" & billno & ") and TIN_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where TIN_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where TIN_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Adds TIN_TaxAc.prodpos with the numeric prodpost pasted after
                                ' '='.
                                mqrystruct = "where TIN_TaxAc.invno in (" & billno & ") and TIN_TaxAc.pno1 in (" & prodnm & ") and TIN_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where TIN_TaxAc.invno in (" & billno & ") and TIN_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defstructinvpno = 1 Then
                    ' Invoice and product grouping for TIN rows.
                    mcmd = "Select Tin_TaxAc.invno,Tin_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  Tin_TaxAc " & mqrystruct & " group by Tin_TaxAc.invno,Tin_TaxAc.PNO1 "
                End If

                If defstructpno = 1 Then
                    ' TIN totals per product.
                    mqrystructpno = "Select Tin_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  Tin_TaxAc " & mqrystruct & " group by Tin_TaxAc.PNO1 "
                End If
                If billsumrystruct = 1 Then
                    ' TIN summary without GROUP BY.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  Tin_TaxAc " & mqrystruct

                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "CHAL" Then
                ' CHAL branch: the same filter rules, applied to CHAL_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ") and CHAL_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where CHAL_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single CHAL invoice; -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ") and CHAL_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where CHAL_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for CHAL rows.
                                mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ") and CHAL_TaxAc.pno1 in (" & prodnm & ") and CHAL_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ") and CHAL_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defstructinvpno = 1 Then
                    ' CHAL rows grouped by invoice and product.
                    mcmd = "Select Chal_TaxAc.invno,Chal_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from Chal_TaxAc " & mqrystruct & " group by Chal_TaxAc.invno,Chal_TaxAc.PNO1 "
                End If
                If defstructpno = 1 Then
                    ' CHAL totals per product.
                    mqrystructpno = "Select Chal_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from Chal_TaxAc " & mqrystruct & " group by Chal_TaxAc.PNO1 "
                End If

                If billsumrystruct = 1 Then
                    ' One-row CHAL summary.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from Chal_TaxAc " & mqrystruct
                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "ORDERIN" Then
                ' ORDERIN branch: the same filter rules, applied to ORDERIN_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ") and ORDERIN_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where ORDERIN_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single ORDERIN invoice: prodpost decides whether a prodpos condition
                        ' is added.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ") and ORDERIN_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where ORDERIN_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Example: billno '12', prodnm '6' and prodpost 2 add
                                ' ORDERIN_TaxAc.prodpos =2 after the two IN lists.
                                mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ") and ORDERIN_TaxAc.pno1 in (" & prodnm & ") and ORDERIN_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ") and ORDERIN_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defstructinvpno = 1 Then
                    ' ORDERIN rows grouped by invoice and product.
                    mcmd = "Select ORDERIN_TaxAc.invno,ORDERIN_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  ORDERIN_TaxAc " & mqrystruct & " group by ORDERIN_TaxAc.invno,ORDERIN_TaxAc.PNO1 "
                End If

                If defstructpno = 1 Then
                    ' ORDERIN totals per product.
                    mqrystructpno = "Select ORDERIN_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  ORDERIN_TaxAc " & mqrystruct & " group by ORDERIN_TaxAc.PNO1 "
                End If
                If billsumrystruct = 1 Then
                    ' ORDERIN summary row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  ORDERIN_TaxAc " & mqrystruct

                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "COMPANYORDER" Then
                ' COMPANYORDER branch: the same filter rules, applied to COMPANYORDER_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ") and COMPANYORDER_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where COMPANYORDER_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single COMPANYORDER invoice; a prodpost other than -1 adds a position
                        ' condition.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ") and COMPANYORDER_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where COMPANYORDER_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for COMPANYORDER rows.
                                mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ") and COMPANYORDER_TaxAc.pno1 in (" & prodnm & ") and COMPANYORDER_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ") and COMPANYORDER_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If


                If defstructinvpno = 1 Then
                    ' COMPANYORDER rows grouped by invoice and product.
                    mcmd = "Select COMPANYORDER_TaxAc.invno,COMPANYORDER_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  COMPANYORDER_TaxAc " & mqrystruct & " group by COMPANYORDER_TaxAc.invno,COMPANYORDER_TaxAc.PNO1 "
                End If

                If defstructpno = 1 Then
                    ' COMPANYORDER totals per product.
                    mqrystructpno = "Select COMPANYORDER_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  COMPANYORDER_TaxAc " & mqrystruct & " group by COMPANYORDER_TaxAc.PNO1 "
                End If

                If billsumrystruct = 1 Then
                    ' COMPANYORDER summary row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  COMPANYORDER_TaxAc " & mqrystruct

                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "REPLACEIN" Then
                ' REPLACEIN branch: the same filter rules, applied to REPLACEIN_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ") and REPLACEIN_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where REPLACEIN_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single REPLACEIN invoice; -1 leaves out the prodpos condition.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ") and REPLACEIN_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where REPLACEIN_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for REPLACEIN rows.
                                mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ") and REPLACEIN_TaxAc.pno1 in (" & prodnm & ") and REPLACEIN_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ") and REPLACEIN_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defstructinvpno = 1 Then
                    ' REPLACEIN rows grouped by invoice and product.
                    mcmd = "Select REPLACEIN_TaxAc.invno,REPLACEIN_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  REPLACEIN_TaxAc " & mqrystruct & " group by REPLACEIN_TaxAc.invno,REPLACEIN_TaxAc.PNO1 "
                End If

                If defstructpno = 1 Then
                    ' REPLACEIN totals per product.
                    mqrystructpno = "Select REPLACEIN_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  REPLACEIN_TaxAc " & mqrystruct & " group by REPLACEIN_TaxAc.PNO1 "
                End If

                If billsumrystruct = 1 Then
                    ' REPLACEIN summary row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from  REPLACEIN_TaxAc " & mqrystruct

                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "REPLACEOUT" Then
                ' REPLACEOUT branch: the same filter rules, applied to REPLACEOUT_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ") and REPLACEOUT_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where REPLACEOUT_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single REPLACEOUT invoice; prodpost -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ") and REPLACEOUT_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where REPLACEOUT_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for REPLACEOUT rows.
                                mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ") and REPLACEOUT_TaxAc.pno1 in (" & prodnm & ") and REPLACEOUT_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ") and REPLACEOUT_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defstructinvpno = 1 Then
                    ' REPLACEOUT rows grouped by invoice and product.
                    mcmd = "Select REPLACEOUT_TaxAc.invno,REPLACEOUT_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from REPLACEOUT_TaxAc " & mqrystruct & " group by REPLACEOUT_TaxAc.invno,REPLACEOUT_TaxAc.PNO1 "
                End If


                If defstructpno = 1 Then
                    ' REPLACEOUT totals per product.
                    mqrystructpno = "Select REPLACEOUT_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from REPLACEOUT_TaxAc " & mqrystruct & " group by REPLACEOUT_TaxAc.PNO1 "
                End If

                If billsumrystruct = 1 Then
                    ' REPLACEOUT summary row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from REPLACEOUT_TaxAc " & mqrystruct

                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "CREDIT" Or invType.ToUpper = "Credit Note".ToUpper Then
                ' Reached for 'CREDIT' after trimming and upper-casing, or when invType,
                ' upper-cased but not trimmed, equals 'CREDIT NOTE'. Rows come from CREDIT_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    ' Several credit-note numbers: prodpost is not applied.
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ") and CREDIT_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where CREDIT_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single credit note; -1 skips the position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ") and CREDIT_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where CREDIT_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for CREDIT rows.
                                mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ") and CREDIT_TaxAc.pno1 in (" & prodnm & ") and CREDIT_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ") and CREDIT_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defstructinvpno = 1 Then
                    ' CREDIT rows grouped by invoice and product.
                    mcmd = "Select CREDIT_TaxAc.invno,CREDIT_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from CREDIT_TaxAc " & mqrystruct & " group by CREDIT_TaxAc.invno,CREDIT_TaxAc.PNO1 "
                End If
                If defstructpno = 1 Then
                    ' CREDIT totals per product.
                    mqrystructpno = "Select CREDIT_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from CREDIT_TaxAc " & mqrystruct & " group by CREDIT_TaxAc.PNO1 "
                End If


                If billsumrystruct = 1 Then
                    ' CREDIT summary row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from CREDIT_TaxAc " & mqrystruct

                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "DEBIT" Or invType.ToUpper = "Debit Note".ToUpper Then
                ' Reached for 'DEBIT', or when the upper-cased invType equals 'DEBIT NOTE'. Rows
                ' come from DEBIT_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ") and DEBIT_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where DEBIT_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single debit note; prodpost decides whether a prodpos condition is
                        ' added.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ") and DEBIT_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where DEBIT_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for DEBIT rows.
                                mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ") and DEBIT_TaxAc.pno1 in (" & prodnm & ") and DEBIT_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ") and DEBIT_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defstructinvpno = 1 Then
                    ' DEBIT rows grouped by invoice and product.
                    mcmd = "Select DEBIT_TaxAc.invno,DEBIT_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from DEBIT_TaxAc " & mqrystruct & " group by DEBIT_TaxAc.invno,DEBIT_TaxAc.PNO1 "
                End If

                If defstructpno = 1 Then
                    ' DEBIT totals per product.
                    mqrystructpno = "Select DEBIT_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from DEBIT_TaxAc " & mqrystruct & " group by DEBIT_TaxAc.PNO1 "
                End If


                If billsumrystruct = 1 Then
                    ' DEBIT summary row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from DEBIT_TaxAc " & mqrystruct

                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "QUOTATION" Then

                ' QUOTATION branch: the same filter rules, applied to QUOTATION_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ") and QUOTATION_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where QUOTATION_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single quotation; -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ") and QUOTATION_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where QUOTATION_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for QUOTATION rows.
                                mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ") and QUOTATION_TaxAc.pno1 in (" & prodnm & ") and QUOTATION_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ") and QUOTATION_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defstructinvpno = 1 Then
                    ' QUOTATION rows grouped by invoice and product.
                    mcmd = "Select QUOTATION_TaxAc.invno,QUOTATION_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from QUOTATION_TaxAc " & mqrystruct & " group by QUOTATION_TaxAc.invno,QUOTATION_TaxAc.PNO1 "
                End If


                If defstructpno = 1 Then
                    ' QUOTATION totals per product.
                    mqrystructpno = "Select QUOTATION_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from QUOTATION_TaxAc " & mqrystruct & " group by QUOTATION_TaxAc.PNO1 "
                End If

                If billsumrystruct = 1 Then
                    ' QUOTATION summary row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from QUOTATION_TaxAc " & mqrystruct

                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "SALERET" Then
                ' The SALERET code reads the SaleReturn_TaxAc table.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ") and SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single sale return; prodpost decides whether a position filter is
                        ' added.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ") and SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for SaleReturn rows.
                                mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ") and SaleReturn_TaxAc.pno1 in (" & prodnm & ") and SaleReturn_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ") and SaleReturn_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defstructinvpno = 1 Then
                    ' SaleReturn rows grouped by invoice and product.
                    mcmd = "Select SaleReturn_TaxAc.invno,SaleReturn_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from SaleReturn_TaxAc " & mqrystruct & " group by SaleReturn_TaxAc.invno,SaleReturn_TaxAc.PNO1 "
                End If

                If defstructpno = 1 Then
                    ' SaleReturn totals per product.
                    mqrystructpno = "Select SaleReturn_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from SaleReturn_TaxAc " & mqrystruct & " group by SaleReturn_TaxAc.PNO1 "
                End If

                If billsumrystruct = 1 Then
                    ' SaleReturn summary row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from SaleReturn_TaxAc " & mqrystruct

                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "PURRET" Then
                ' The PURRET code reads the PurReturn_TaxAc table.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ") and PurReturn_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where PurReturn_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single purchase return; -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ") and PurReturn_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for PurReturn rows.
                                mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ") and PurReturn_TaxAc.pno1 in (" & prodnm & ") and PurReturn_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ") and PurReturn_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defstructinvpno = 1 Then
                    ' PurReturn rows grouped by invoice and product.
                    mcmd = "Select PurReturn_TaxAc.invno,PurReturn_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from PurReturn_TaxAc " & mqrystruct & " group by PurReturn_TaxAc.invno,PurReturn_TaxAc.PNO1 "
                End If

                If defstructpno = 1 Then
                    ' PurReturn totals per product.
                    mqrystructpno = "Select PurReturn_TaxAc.PNO1," & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from PurReturn_TaxAc " & mqrystruct & " group by PurReturn_TaxAc.PNO1 "
                End If

                If billsumrystruct = 1 Then
                    ' PurReturn summary row.
                    mqrypnosumry = "Select " & mqrystruct1 & "," & mqrysgamtstr & "," & mqrycgamtstr & "," & mqryigamtstr & "," & mqrycessstr & " from PurReturn_TaxAc " & mqrystruct

                End If
            End If
            ' Runs the invoice-and-product structure query. mtemp1 is replaced by the new table,
            ' so the caller's variable points to it afterwards.
            If defstructinvpno = 1 Then
                mtemp1 = pmsFillTable(mcmd, asCon)
                ' Replaces any '@' in the column names with '.', matching the substitution made
                ' while the names were built. In this pass the column names come from the aliases,
                ' so only an alias that contains '@' changes.
                For Each mdat As DataColumn In mtemp1.Columns
                    mdat.ColumnName = mdat.ColumnName.Replace("@", ".")
                Next
                mSQLQuery = ""
            End If


            If defstructpno = 1 Then
                ' Product-level structure totals go to mtemp3.
                mtemp3 = pmsFillTable(mqrystructpno, asCon)
                ' Same '@' to '.' rename as for mtemp1.
                For Each mdat As DataColumn In mtemp3.Columns
                    mdat.ColumnName = mdat.ColumnName.Replace("@", ".")
                Next
                mSQLQuery = ""

            End If

            If billsumrystruct = 1 Then
                ' The one-row structure summary goes to mtemp5, with the same column rename.
                mtemp5 = pmsFillTable(mqrypnosumry, asCon)
                For Each mdat As DataColumn In mtemp5.Columns
                    mdat.ColumnName = mdat.ColumnName.Replace("@", ".")
                Next
                mSQLQuery = ""


            End If
        End If

        ' Account pass, independent of the structure pass. It reloads the account list itself, so
        ' it also works when only account outputs are requested.
        If defactinvpno = 1 Or defactpno = 1 Or billsumryact = 1 Then
            ' Same account lookup as the structure pass. Here every returned row becomes its own
            ' three output columns instead of being folded into a gsttype total.
            mSQLQuery = "select pname,pcode,percent,gsttype from(select distinct party.pname,party.pcode,taxplan.percent,taxplanstructure.StructureName,taxplanstructure.gsttype from ( party left join taxplan on party.pcode=taxplan.account) LEFT JOIN taxplanstructure ON party.pcode = taxplanstructure.AccountNo where accounttype=20 ) order by pcode"
            mdtact = pmsFillTable(mSQLQuery, asCon)
            ' No account rows leaves mqryactstr empty.
            If mdtact.Rows.Count > 0 Then
                For X = 0 To mdtact.Rows.Count - 1
                    mPName = mdtact.Rows(X)("pname").ToString
                    ' Same cleaning as in the structure pass. Here the cleaned name is part of the
                    ' source column and also, bracketed, the output column name, so 'Out. Tax 9'
                    ' comes back as a column named 'Out.Tax9' after the rename.
                    mPName = mPName.Replace(".", "@").Replace(" ", "")
                    ' Val takes the leading number of pcode and prefixes both source columns and
                    ' the ON_AMT and PRCNT% output names.
                    mProdnm = CLng(Val(mdtact.Rows(X)("pcode").ToString))
                    ' Each account adds three columns: its taxable base as [pcode_ON_AMT], its tax
                    ' amount under its cleaned name, and its percent as a constant [pcode_PRCNT%].
                    ' Example: pcode 12, pname 'Out. Tax 9' and percent 9 give
                    ' iif(SUM([12_ON_AMT_Out@Tax9])…) AS [12_ON_AMT], iif(SUM([12_Out@Tax9])…) AS
                    ' [Out@Tax9], 9 AS [12_PRCNT%].
                    If mqryactstr = "" Then
                        ' The percent is written into the SQL as text from the lookup row, not
                        ' read from the *_TaxAc table; a null percent becomes 0. VB's IIf
                        ' evaluates both arguments, and ToString on a DBNull value returns an
                        ' empty string, so the unused branch does not throw.
                        mqryactstr = "iif(SUM([" & mProdnm & "_ON_AMT_" & mPName & "]) is null,0,SUM([" & mProdnm & "_ON_AMT_" & mPName & "])) AS [" & mProdnm & "_ON_AMT],iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "])) AS " & "[" & mPName & "]," & IIf(IsDBNull(mdtact.Rows(X)("percent")), "0", mdtact.Rows(X)("percent").ToString) & " AS [" & mProdnm & "_" & "PRCNT%]"
                    Else
                        ' Later accounts are appended after a comma as separate columns. Unlike
                        ' the structure pass, nothing is added across accounts.
                        mqryactstr = mqryactstr & ",iif(SUM([" & mProdnm & "_ON_AMT_" & mPName & "]) is null,0,SUM([" & mProdnm & "_ON_AMT_" & mPName & "])) AS [" & mProdnm & "_ON_AMT],iif(SUM([" & mProdnm & "_" & mPName & "]) is null,0,SUM([" & mProdnm & "_" & mPName & "])) AS " & "[" & mPName & "]," & IIf(IsDBNull(mdtact.Rows(X)("percent")), "0", mdtact.Rows(X)("percent").ToString) & "  AS [" & mProdnm & "_" & "PRCNT%]"
                    End If
                Next
            End If

            ' Account-pass table choice: the same filter rules and table names as the structure
            ' pass, but the SELECT lists mqryactstr instead of the gsttype totals.
            If UCase(LTrim(RTrim(invType))) = "SALE" Then
                mqrystruct = ""
                If billno <> "" Then
                    ' Several sale invoices: prodpost is not applied; prodnm adds a pno1 IN list
                    ' when given.
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where Sale_TaxAc.invno in (" & billno & ") and Sale_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where Sale_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where Sale_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single sale invoice; -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where Sale_TaxAc.invno in (" & billno & ") and Sale_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where Sale_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where Sale_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Example: billno '101', prodnm '5' and prodpost 3 restrict the
                                ' account columns to that invoice, product and position.
                                mqrystruct = "where Sale_TaxAc.invno in (" & billno & ") and Sale_TaxAc.pno1 in (" & prodnm & ") and Sale_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where Sale_TaxAc.invno in (" & billno & ") and Sale_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defactinvpno = 1 Then
                    ' Per invoice and product: a column triple for each account follows invno and
                    ' PNO1.
                    mcmd = "Select Sale_TaxAc.invno,Sale_TaxAc.PNO1," & mqryactstr & " from  Sale_TaxAc  " & mqrystruct & " group by Sale_TaxAc.invno,Sale_TaxAc.PNO1 "
                End If


                If defactpno = 1 Then
                    ' Account columns per product, summed over the filtered invoices.
                    mqrystructpno = "Select Sale_TaxAc.PNO1," & mqryactstr & " from  Sale_TaxAc  " & mqrystruct & " group by Sale_TaxAc.PNO1 "
                End If

                If billsumryact = 1 Then
                    ' No GROUP BY: one row holding each account's totals and its percent constant.
                    mqrypnosumry = "Select " & mqryactstr & " from  Sale_TaxAc  " & mqrystruct

                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "TOUT" Then
                ' TOUT account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ") and TOUT_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where TOUT_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single TOUT invoice: prodpost decides whether a prodpos condition is
                        ' added.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ") and TOUT_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where TOUT_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for TOUT account totals.
                                mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ") and TOUT_TaxAc.pno1 in (" & prodnm & ") and TOUT_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where TOUT_TaxAc.invno in (" & billno & ") and TOUT_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defactinvpno = 1 Then
                    ' TOUT account columns per invoice and product.
                    mcmd = "Select Tout_TaxAc.invno,Tout_TaxAc.PNO1," & mqryactstr & " from Tout_TaxAc " & mqrystruct & " group by Tout_TaxAc.invno,Tout_TaxAc.PNO1 "
                End If
                If defactpno = 1 Then
                    ' TOUT account columns per product.
                    mqrystructpno = "Select Tout_TaxAc.PNO1," & mqryactstr & " from Tout_TaxAc " & mqrystruct & " group by Tout_TaxAc.PNO1 "
                End If
                If billsumryact = 1 Then
                    ' TOUT account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from Tout_TaxAc " & mqrystruct
                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "PACK" Then


                ' PACK account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where PACK_TaxAc.invno in (" & billno & ") and PACK_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where PACK_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where PACK_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single PACK invoice; -1 leaves out the position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where PACK_TaxAc.invno in (" & billno & ") and PACK_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where PACK_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where PACK_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for PACK account totals.
                                mqrystruct = "where PACK_TaxAc.invno in (" & billno & ") and PACK_TaxAc.pno1 in (" & prodnm & ") and PACK_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where PACK_TaxAc.invno in (" & billno & ") and PACK_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If


                If defactinvpno = 1 Then
                    ' PACK account columns per invoice and product.
                    mcmd = "Select Pack_TaxAc.invno,Pack_TaxAc.PNO1," & mqryactstr & " from  Pack_TaxAc " & mqrystruct & " group by Pack_TaxAc.invno,Pack_TaxAc.PNO1 "
                End If

                If defactpno = 1 Then
                    ' PACK account columns per product.
                    mqrystructpno = "Select Pack_TaxAc.PNO1," & mqryactstr & " from  Pack_TaxAc " & mqrystruct & " group by Pack_TaxAc.PNO1 "
                End If

                If billsumryact = 1 Then
                    ' PACK account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from  Pack_TaxAc " & mqrystruct
                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "PUR" Then
                ' PUR account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where PUR_TaxAc.invno in (" & billno & ") and PUR_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where PUR_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where PUR_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single PUR invoice; -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where PUR_TaxAc.invno in (" & billno & ") and PUR_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where PUR_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where PUR_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for PUR account totals.
                                mqrystruct = "where PUR_TaxAc.invno in (" & billno & ") and PUR_TaxAc.pno1 in (" & prodnm & ") and PUR_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where PUR_TaxAc.invno in (" & billno & ") and PUR_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defactinvpno = 1 Then
                    ' PUR account columns per invoice and product.
                    mcmd = "Select Pur_TaxAc.invno,Pur_TaxAc.PNO1," & mqryactstr & " from Pur_TaxAc " & mqrystruct & " group by Pur_TaxAc.invno,Pur_TaxAc.PNO1 "
                End If

                If defactpno = 1 Then
                    ' PUR account columns per product.
                    mqrystructpno = "Select Pur_TaxAc.PNO1," & mqryactstr & " from Pur_TaxAc " & mqrystruct & " group by Pur_TaxAc.PNO1 "
                End If

                If billsumryact = 1 Then
                    ' PUR account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from Pur_TaxAc " & mqrystruct
                End If


            ElseIf UCase(LTrim(RTrim(invType))) = "TIN" Then
                ' TIN account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where TIN_TaxAc.invno in (" & billno & ") and TIN_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where TIN_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where TIN_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single TIN invoice; prodpost other than -1 adds prodpos.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where TIN_TaxAc.invno in (" & billno & ") and TIN_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where TIN_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where TIN_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for TIN account totals.
                                mqrystruct = "where TIN_TaxAc.invno in (" & billno & ") and TIN_TaxAc.pno1 in (" & prodnm & ") and TIN_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where TIN_TaxAc.invno in (" & billno & ") and TIN_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If

                Else
                    mqrystruct = ""
                End If

                If defactinvpno = 1 Then
                    ' TIN account columns per invoice and product.
                    mcmd = "Select Tin_TaxAc.invno,Tin_TaxAc.PNO1," & mqryactstr & " from  Tin_TaxAc " & mqrystruct & " group by Tin_TaxAc.invno,Tin_TaxAc.PNO1 "
                End If

                If defactpno = 1 Then
                    ' TIN account columns per product.
                    mqrystructpno = "Select Tin_TaxAc.PNO1," & mqryactstr & " from  Tin_TaxAc " & mqrystruct & " group by Tin_TaxAc.PNO1 "
                End If

                If billsumryact = 1 Then
                    ' TIN account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from  Tin_TaxAc " & mqrystruct
                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "CHAL" Then

                ' CHAL account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ") and CHAL_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where CHAL_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single CHAL invoice; -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ") and CHAL_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where CHAL_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for CHAL account totals.
                                mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ") and CHAL_TaxAc.pno1 in (" & prodnm & ") and CHAL_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where CHAL_TaxAc.invno in (" & billno & ") and CHAL_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If

                Else
                    mqrystruct = ""
                End If
                If defactinvpno = 1 Then
                    ' CHAL account columns per invoice and product.
                    mcmd = "Select Chal_TaxAc.invno,Chal_TaxAc.PNO1," & mqryactstr & " from Chal_TaxAc " & mqrystruct & " group by Chal_TaxAc.invno,Chal_TaxAc.PNO1 "
                End If

                If defactpno = 1 Then
                    ' CHAL account columns per product.
                    mqrystructpno = "Select Chal_TaxAc.PNO1," & mqryactstr & " from Chal_TaxAc " & mqrystruct & " group by Chal_TaxAc.PNO1 "
                End If

                If billsumryact = 1 Then
                    ' CHAL account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from Chal_TaxAc " & mqrystruct
                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "ORDERIN" Then

                ' ORDERIN account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ") and ORDERIN_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where ORDERIN_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single ORDERIN invoice; prodpost decides whether a position condition
                        ' is added.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ") and ORDERIN_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where ORDERIN_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for ORDERIN account totals.
                                mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ") and ORDERIN_TaxAc.pno1 in (" & prodnm & ") and ORDERIN_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where ORDERIN_TaxAc.invno in (" & billno & ") and ORDERIN_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defactinvpno = 1 Then
                    ' ORDERIN account columns per invoice and product.
                    mcmd = "Select ORDERIN_TaxAc.invno,ORDERIN_TaxAc.PNO1," & mqryactstr & " from  ORDERIN_TaxAc " & mqrystruct & " group by ORDERIN_TaxAc.invno,ORDERIN_TaxAc.PNO1 "
                End If

                If defactpno = 1 Then
                    ' ORDERIN account columns per product.
                    mqrystructpno = "Select ORDERIN_TaxAc.PNO1," & mqryactstr & " from  ORDERIN_TaxAc " & mqrystruct & " group by ORDERIN_TaxAc.PNO1 "
                End If

                If billsumryact = 1 Then
                    ' ORDERIN account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from  ORDERIN_TaxAc " & mqrystruct
                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "COMPANYORDER" Then

                ' COMPANYORDER account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ") and COMPANYORDER_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where COMPANYORDER_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single COMPANYORDER invoice; -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ") and COMPANYORDER_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where COMPANYORDER_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for COMPANYORDER account
                                ' totals.
                                mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ") and COMPANYORDER_TaxAc.pno1 in (" & prodnm & ") and COMPANYORDER_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where COMPANYORDER_TaxAc.invno in (" & billno & ") and COMPANYORDER_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defactinvpno = 1 Then
                    ' COMPANYORDER account columns per invoice and product.
                    mcmd = "Select COMPANYORDER_TaxAc.invno,COMPANYORDER_TaxAc.PNO1," & mqryactstr & " from  COMPANYORDER_TaxAc " & mqrystruct & " group by COMPANYORDER_TaxAc.invno,COMPANYORDER_TaxAc.PNO1 "
                End If

                If defactpno = 1 Then
                    ' COMPANYORDER account columns per product.
                    mqrystructpno = "Select COMPANYORDER_TaxAc.PNO1," & mqryactstr & " from  COMPANYORDER_TaxAc " & mqrystruct & " group by COMPANYORDER_TaxAc.PNO1 "
                End If
                If billsumryact = 1 Then
                    ' COMPANYORDER account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from  COMPANYORDER_TaxAc " & mqrystruct
                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "REPLACEIN" Then

                ' REPLACEIN account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ") and REPLACEIN_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where REPLACEIN_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single REPLACEIN invoice; -1 leaves out prodpos.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ") and REPLACEIN_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where REPLACEIN_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for REPLACEIN account
                                ' totals.
                                mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ") and REPLACEIN_TaxAc.pno1 in (" & prodnm & ") and REPLACEIN_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where REPLACEIN_TaxAc.invno in (" & billno & ") and REPLACEIN_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defactinvpno = 1 Then
                    ' REPLACEIN account columns per invoice and product.
                    mcmd = "Select REPLACEIN_TaxAc.invno,REPLACEIN_TaxAc.PNO1," & mqryactstr & " from  REPLACEIN_TaxAc " & mqrystruct & " group by REPLACEIN_TaxAc.invno,REPLACEIN_TaxAc.PNO1 "
                End If

                If defactpno = 1 Then
                    ' REPLACEIN account columns per product.
                    mqrystructpno = "Select REPLACEIN_TaxAc.PNO1," & mqryactstr & " from  REPLACEIN_TaxAc " & mqrystruct & " group by REPLACEIN_TaxAc.PNO1 "
                End If
                If billsumryact = 1 Then
                    ' REPLACEIN account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from  REPLACEIN_TaxAc " & mqrystruct
                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "REPLACEOUT" Then

                ' REPLACEOUT account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ") and REPLACEOUT_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where REPLACEOUT_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single REPLACEOUT invoice; prodpost other than -1 adds a position
                        ' condition.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ") and REPLACEOUT_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where REPLACEOUT_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for REPLACEOUT account
                                ' totals.
                                mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ") and REPLACEOUT_TaxAc.pno1 in (" & prodnm & ") and REPLACEOUT_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where REPLACEOUT_TaxAc.invno in (" & billno & ") and REPLACEOUT_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defactinvpno = 1 Then
                    ' REPLACEOUT account columns per invoice and product.
                    mcmd = "Select REPLACEOUT_TaxAc.invno,REPLACEOUT_TaxAc.PNO1," & mqryactstr & " from REPLACEOUT_TaxAc " & mqrystruct & " group by REPLACEOUT_TaxAc.invno,REPLACEOUT_TaxAc.PNO1 "
                End If
                If defactpno = 1 Then
                    ' REPLACEOUT account columns per product.
                    mqrystructpno = "Select REPLACEOUT_TaxAc.PNO1," & mqryactstr & " from REPLACEOUT_TaxAc " & mqrystruct & " group by REPLACEOUT_TaxAc.PNO1 "
                End If
                If billsumryact = 1 Then
                    ' REPLACEOUT account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from REPLACEOUT_TaxAc " & mqrystruct
                End If

            ElseIf UCase(LTrim(RTrim(invType))) = "CREDIT" Or UCase(LTrim(RTrim(invType))) = "CREDIT NOTE" Then
                ' Here both comparisons use the trimmed, upper-cased invType, so ' credit note '
                ' also reaches CREDIT_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ") and CREDIT_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where CREDIT_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single credit note; -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ") and CREDIT_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where CREDIT_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for CREDIT account totals.
                                mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ") and CREDIT_TaxAc.pno1 in (" & prodnm & ") and CREDIT_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where CREDIT_TaxAc.invno in (" & billno & ") and CREDIT_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defactinvpno = 1 Then
                    ' CREDIT account columns per invoice and product.
                    mcmd = "Select CREDIT_TaxAc.invno,CREDIT_TaxAc.PNO1," & mqryactstr & " from CREDIT_TaxAc " & mqrystruct & " group by CREDIT_TaxAc.invno,CREDIT_TaxAc.PNO1 "
                End If
                If defactpno = 1 Then
                    ' CREDIT account columns per product.
                    mqrystructpno = "Select CREDIT_TaxAc.PNO1," & mqryactstr & " from CREDIT_TaxAc " & mqrystruct & " group by CREDIT_TaxAc.PNO1 "
                End If
                If billsumryact = 1 Then
                    ' CREDIT account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from CREDIT_TaxAc " & mqrystruct
                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "DEBIT" Or UCase(LTrim(RTrim(invType))) = "DEBIT NOTE" Then
                ' Matches 'DEBIT' or 'DEBIT NOTE' after trimming and upper-casing; rows come from
                ' DEBIT_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ") and DEBIT_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where DEBIT_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single debit note; prodpost decides whether prodpos is filtered.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ") and DEBIT_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where DEBIT_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for DEBIT account totals.
                                mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ") and DEBIT_TaxAc.pno1 in (" & prodnm & ") and DEBIT_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where DEBIT_TaxAc.invno in (" & billno & ") and DEBIT_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defactinvpno = 1 Then
                    ' DEBIT account columns per invoice and product.
                    mcmd = "Select DEBIT_TaxAc.invno,DEBIT_TaxAc.PNO1," & mqryactstr & " from DEBIT_TaxAc " & mqrystruct & " group by DEBIT_TaxAc.invno,DEBIT_TaxAc.PNO1 "
                End If


                If defactpno = 1 Then
                    ' DEBIT account columns per product.
                    mqrystructpno = "Select DEBIT_TaxAc.PNO1," & mqryactstr & " from DEBIT_TaxAc " & mqrystruct & " group by DEBIT_TaxAc.PNO1 "
                End If
                If billsumryact = 1 Then
                    ' DEBIT account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from DEBIT_TaxAc " & mqrystruct
                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "QUOTATION" Then

                ' QUOTATION account branch, with the same filters as its structure counterpart.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ") and QUOTATION_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where QUOTATION_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single quotation; -1 means no position filter.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ") and QUOTATION_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where QUOTATION_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for QUOTATION account
                                ' totals.
                                mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ") and QUOTATION_TaxAc.pno1 in (" & prodnm & ") and QUOTATION_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where QUOTATION_TaxAc.invno in (" & billno & ") and QUOTATION_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If
                If defactinvpno = 1 Then
                    ' QUOTATION account columns per invoice and product.
                    mcmd = "Select QUOTATION_TaxAc.invno,QUOTATION_TaxAc.PNO1," & mqryactstr & " from QUOTATION_TaxAc " & mqrystruct & " group by QUOTATION_TaxAc.invno,QUOTATION_TaxAc.PNO1 "
                End If
                If defactpno = 1 Then
                    ' QUOTATION account columns per product.
                    mqrystructpno = "Select QUOTATION_TaxAc.PNO1," & mqryactstr & " from QUOTATION_TaxAc " & mqrystruct & " group by QUOTATION_TaxAc.PNO1 "
                End If
                If billsumryact = 1 Then
                    ' QUOTATION account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from QUOTATION_TaxAc " & mqrystruct

                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "SALERET" Then

                ' SALERET account branch, reading SaleReturn_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ") and SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single sale return; -1 leaves out prodpos.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ") and SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for SaleReturn account
                                ' totals.
                                mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ") and SaleReturn_TaxAc.pno1 in (" & prodnm & ") and SaleReturn_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.invno in (" & billno & ") and SaleReturn_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defactinvpno = 1 Then
                    ' SaleReturn account columns per invoice and product.
                    mcmd = "Select SaleReturn_TaxAc.invno,SaleReturn_TaxAc.PNO1," & mqryactstr & " from SaleReturn_TaxAc " & mqrystruct & " group by SaleReturn_TaxAc.invno,SaleReturn_TaxAc.PNO1 "
                End If

                If defactpno = 1 Then
                    ' SaleReturn account columns per product.
                    mqrystructpno = "Select SaleReturn_TaxAc.PNO1," & mqryactstr & " from SaleReturn_TaxAc " & mqrystruct & " group by SaleReturn_TaxAc.PNO1 "
                End If
                If billsumryact = 1 Then
                    ' SaleReturn account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from SaleReturn_TaxAc " & mqrystruct

                End If
            ElseIf UCase(LTrim(RTrim(invType))) = "PURRET" Then

                ' PURRET account branch, reading PurReturn_TaxAc.
                mqrystruct = ""
                If billno <> "" Then
                    If billno.Split(",").Length > 1 Then ' billno contained ",".
                        If billno <> "" And prodnm <> "" Then
                            mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ") and PurReturn_TaxAc.pno1 in (" & prodnm & ")"
                        ElseIf billno <> "" Then
                            mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ")"
                        ElseIf prodnm <> "" Then
                            mqrystruct = "where PurReturn_TaxAc.pno1 in (" & prodnm & ")"
                        End If
                    ElseIf billno.Split(",").Length = 1 Then ' billno does not contained ",".
                        ' A single purchase return; prodpost other than -1 adds a position
                        ' condition.
                        If prodpost = -1 Then
                            If billno <> "" And prodnm <> "" Then
                                mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ") and PurReturn_TaxAc.pno1 in (" & prodnm & ")"
                            ElseIf billno <> "" Then
                                mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ")"
                            ElseIf prodnm <> "" Then
                                mqrystruct = "where SaleReturn_TaxAc.pno1 in (" & prodnm & ")"
                            End If
                        Else
                            If billno <> "" And prodnm <> "" Then
                                ' Invoice, product and position filter for PurReturn account
                                ' totals.
                                mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ") and PurReturn_TaxAc.pno1 in (" & prodnm & ") and PurReturn_TaxAc.prodpos =" & prodpost
                            ElseIf billno <> "" Then
                                mqrystruct = "where PurReturn_TaxAc.invno in (" & billno & ") and PurReturn_TaxAc.prodpos =" & prodpost
                            ElseIf prodnm <> "" Then
                                mqrystruct = ""
                            End If
                        End If
                    End If
                Else
                    mqrystruct = ""
                End If

                If defactinvpno = 1 Then
                    ' PurReturn account columns per invoice and product.
                    mcmd = "Select PurReturn_TaxAc.invno,PurReturn_TaxAc.PNO1," & mqryactstr & " from PurReturn_TaxAc " & mqrystruct & " group by PurReturn_TaxAc.invno,PurReturn_TaxAc.PNO1 "
                End If

                If defactpno = 1 Then
                    ' PurReturn account columns per product.
                    mqrystructpno = "Select PurReturn_TaxAc.PNO1," & mqryactstr & " from PurReturn_TaxAc " & mqrystruct & " group by PurReturn_TaxAc.PNO1 "
                End If
                If billsumryact = 1 Then
                    ' PurReturn account summary row.
                    mqrypnosumry = "Select " & mqryactstr & " from PurReturn_TaxAc " & mqrystruct

                End If
            End If


            ' Runs the account query for invoice and product into mtemp2, replacing whatever table
            ' the caller passed.
            If defactinvpno = 1 Then
                mtemp2 = pmsFillTable(mcmd, asCon)
                ' Columns named after accounts get their dots back, e.g. Out@Tax9 becomes
                ' Out.Tax9. The [pcode_ON_AMT] and [pcode_PRCNT%] names carry a numeric prefix and
                ' contain no '@'.
                For Each mdat As DataColumn In mtemp2.Columns
                    mdat.ColumnName = mdat.ColumnName.Replace("@", ".")
                Next
                mSQLQuery = ""
            End If


            If defactpno = 1 Then
                ' Account columns per product go to mtemp4, with the same rename.
                mtemp4 = pmsFillTable(mqrystructpno, asCon)
                For Each mdat As DataColumn In mtemp4.Columns
                    mdat.ColumnName = mdat.ColumnName.Replace("@", ".")
                Next
                mSQLQuery = ""
            End If

            If billsumryact = 1 Then
                ' The one-row account summary goes to mtemp6; its account-name columns are renamed
                ' the same way.
                mtemp6 = pmsFillTable(mqrypnosumry, asCon)
                For Each mdat As DataColumn In mtemp6.Columns
                    mdat.ColumnName = mdat.ColumnName.Replace("@", ".")
                Next
                mSQLQuery = ""
            End If
        End If
    End Sub


End Class
