' Finds the discount that applies to the party and product on a Form333 and writes it into the
' form's Text32 box. The party code, product code, company and group come from the form and from
' pms.Mytable8. They feed twelve SQL queries against the discount table, tried from most to least
' specific. The first query that returns rows supplies the range limits and the cash and credit
' rates. The function returns True only when Amount_Qty falls inside that range.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module Module333
    Public Function asGeneralQtyAmountDiscountPACK_180713(ByRef asFrm As Form333, ByRef Amount_Qty As Double, ByRef WhatToDo As Short) As Boolean
        ' Any runtime error skips to the next statement instead of ending the function, so a
        ' failed lookup leaves the variables at their initial zero values.
        On Error Resume Next
        Dim i As Integer
        Dim tmpstr As String = String.Empty
        Dim tmpstr1 As String = String.Empty
        Dim mytbl As DataTable
        Dim FromQty As Double = 0
        Dim ToQty As Double = 0
        Dim Cash As Double = 0
        Dim Credit As Double = 0
        Dim FromAmt As Double = 0
        Dim ToAmt As Double = 0
        Dim CashCredit As Integer
        Dim partycode As Integer
        Dim prodcode As Integer
        Dim company As Integer
        Dim groupname As New FixedLengthString(20)
        Dim singleCond As String
        ' Shared pms.less is reset to zero on every call, before any early exit.
        pms.less = 0
        If asFrm.Text36.Text = "Cash" Then
            CashCredit = 2
        Else
            CashCredit = 1 ''For Credit
        End If

        tmpstr = asFrm.TextParty.Text
        If tmpstr = "" Then asGeneralQtyAmountDiscountPACK_180713 = False : Exit Function
        ' The party code is the last space-separated token of the party text, e.g. "Ram Traders
        ' 105" gives i = 12 and partycode = 105. Text with no space makes i = 0, so Val reads the
        ' whole string.
        i = tmpstr.LastIndexOf(" ") + 1
        partycode = Val(tmpstr.Substring(i))
        tmpstr = asFrm.TextPrd.Text
        If tmpstr = "" Then asGeneralQtyAmountDiscountPACK_180713 = False : Exit Function
        i = Len(tmpstr)
        For i = Len(tmpstr) To 1 Step -1
            If Mid(tmpstr, i, 1) = " " Then Exit For
        Next
        ' The product code is read from AccessibleDescription, not from the visible product text.
        prodcode = Val(asFrm.TextPrd.AccessibleDescription)
        pms.Mytable8.Index = "product1"
        ' Company and group are looked up through the "product1" index. An unknown product returns
        ' False before any discount query runs.
        pms.Mytable8.Seek("=", prodcode)
        If pms.Mytable8.NoMatch <> True Then
            company = pms.Mytable8.Fields("company").Value
            groupname.Value = pms.Mytable8.Fields("groupname").Value
        Else
            asGeneralQtyAmountDiscountPACK_180713 = False : Exit Function
        End If
        '' WhatToDo  = 1 '' For VALUE
        Dim strcase As String = String.Empty
        ' WhatToDo = 1 matches on amount ranges, and any other value matches on quantity ranges.
        ' BETWEEN is inclusive at both ends.
        If WhatToDo = 1 Then
            strcase = " and " & Amount_Qty & " between fromamt and toamt"
        Else
            strcase = " and " & Amount_Qty & " between fromqty and toqty"
        End If
        Dim allQry As New List(Of String)
        ' The queries run from most to least specific: party with product, group, company or none;
        ' then the party's state with the same four; then global rows with the same four. Single
        ' quotes in the group name are doubled so the SQL literal stays intact.
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount where partycode = " & partycode.ToString.Trim & " and prodcode=" & LTrim(RTrim(Str(prodcode))) & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0" & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount where partycode = " & partycode.ToString.Trim & " and groupname='" & groupname.Value.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0" & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount where partycode = " & partycode.ToString.Trim & " and companycode=" & company.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0" & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount where partycode =" & partycode.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0" & strcase)
        ' The subquery finds the party's state through district, area and state. These rules need
        ' partycode = 0.
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & partycode.ToString.Trim & ") And partycode = 0  and prodcode=" & prodcode.ToString.Trim & " and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0" & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & partycode.ToString.Trim & ") And partycode = 0  and groupname='" & groupname.Value.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0" & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & partycode.ToString.Trim & ") And partycode = 0 and companycode=" & company.ToString.Trim & " and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0" & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount WHERE statecode in (select state.stateno from ((state left join area on state.stateno = area.stateno) left join district on area.areano = district.areano) left join party on district.districtno = party.partydistrict where party.pcode = " & partycode.ToString.Trim & ") And partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 and prodcode=0" & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount where partycode = 0 and companycode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0 and prodcode =" & prodcode.ToString.Trim & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount where partycode = 0 and groupname ='" & groupname.Value.Trim.Replace("'", "''") & "' and prodcode=0 and companycode=0 And Statecode =0" & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount where partycode = 0 and companycode =" & company.ToString.Trim & " and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0" & strcase)
        allQry.Add("select fromqty,toqty,fromamt,toamt,cash,credit from discount where partycode=0 and companycode=0 and prodcode=0 and LEN(LTRIM(RTRIM(groupname)))=0 And Statecode =0" & strcase)

        ' Only the first row of the first non-empty result is used. Broader rules are never
        ' consulted once a narrower one matches.
        For Each singleCond In allQry
            mytbl = pmsFillDataTable(singleCond, pms.G_Con.ConnectionString)
            If mytbl.Rows.Count > 0 Then
                FromQty = Val(mytbl.Rows(0)("fromQty").ToString())
                ToQty = Val(mytbl.Rows(0)("toQty").ToString())
                FromAmt = Val(mytbl.Rows(0)("fromAmt").ToString())
                ToAmt = Val(mytbl.Rows(0)("toAmt").ToString())
                Cash = Val(mytbl.Rows(0)("cash").ToString())
                Credit = Val(mytbl.Rows(0)("credit").ToString())
                Exit For
            End If
        Next
        tmpstr1 = String.Empty
        ' The payment mode is upper-cased, so "cash" and "CASH" both select the cash rate.
        tmpstr1 = UCase(asFrm.Text36.Text)

        If WhatToDo = 1 Then '' For VALUE
            ' A zero sum of the limits means no query matched. Text32 is then left unchanged and
            ' the function returns its default, False.
            If Val(FromAmt) + Val(ToAmt) > 0 Then
                ' Example: Amount_Qty 1500 with a row of fromamt 1000, toamt 5000, cash 2 and
                ' credit 1.5. For a "Cash" sale this puts 2 in Text32 and returns True.
                If Amount_Qty >= FromAmt And Amount_Qty <= ToAmt Then
                    Dim disc As Double
                    If UCase(tmpstr1) = "CASH" Then
                        disc = Cash
                    Else
                        disc = Credit
                    End If
                    asFrm.Text32.Text = disc
                    asGeneralQtyAmountDiscountPACK_180713 = True
                End If
            End If
        Else
            ' The quantity branch mirrors the amount branch, using fromqty and toqty instead.
            If Val(FromQty) + Val(ToQty) > 0 Then
                If Amount_Qty >= FromQty And Amount_Qty <= ToQty Then
                    Dim disc As Double
                    If UCase(tmpstr1) = "CASH" Then
                        disc = Cash
                    Else
                        disc = Credit
                    End If
                    asFrm.Text32.Text = disc
                    asGeneralQtyAmountDiscountPACK_180713 = True
                End If
            End If
        End If
    End Function
End Module
