' Works out the discount for the party and product on a sale-order form. It searches the cached
' discount table dtDiscount through a fixed ladder of filters, from the most specific match down
' to a catch-all, and writes the first matching row's rates into the form's discount boxes. Both
' functions first find the party row in PartyTableAll and the product row in Product. They then
' map the party's district to a state through the state, area and district tables, so state-wide
' rules can be tried. DiscountMasterSaleOrder applies flat rates and sets pms.less, while
' asGeneralQtyAmountDiscount_OrderIn only accepts rows whose amount or quantity slab contains the
' given value.
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports System.Security.Cryptography
Imports PMS
Imports System.Data.OleDb
Imports ELDETRO.KbModCommonForAll
Imports ELDETRO.Module7
Imports ELDETRO.modPurchase

Partial Module Module6001

    ''' <summary>
    ''' Returns 0 when the party box is empty, the party or product is not in the caches, the
    ''' product is flagged NODISCOUNT, or no discount row matches; otherwise its effect is left in
    ''' txtDisc, txtDiscCommon and pms.less. asFrm is late bound, so it must expose txtParty,
    ''' txtPartyNo, txtpno, txtDisc and the txtDiscCommon array.
    ''' </summary>
    Public Function DiscountMasterSaleOrder(ByVal asFrm As Object, Optional ByVal Invtype As String = "")
        ' With On Error Resume Next, a failing statement such as a DBNull column cast is skipped
        ' and the next line runs, so a bad row can leave earlier values in place instead of
        ' raising.
        On Error Resume Next
        Dim Salesrate As Double
        Dim Creditdiscount As Double
        Dim minrate As Double
        ' pms.less is cleared first so an early return leaves no less-by value from a previous
        ' item.
        pms.less = 0
        Dim mydataview1 As DataView
        Dim mydataview2 As DataView
        Dim sdate As Date
        Dim myinvsta As String
        Dim PartyName As String
        Dim PartyNo, pno As Long
        Dim discrate As Double
        Dim creditdays As Double
        Dim companyname As Long
        Dim groupname As String
        Dim amount_qty As Double
        Dim Counterno As Double
        Dim Partystateno, mystateno As Integer
        Dim cash As Double, credit As Double, credit2 As Double, credit3 As Double, credit4 As Double
        Dim RsDiscount As Double
        Dim DiscountAmount As Double
        Dim SettingMultiDiscount As Integer = 1
        Dim aqrysel As String
        Dim PartyDist As Integer
        Dim dtfront As DataTable
        Dim dtqty As DataTable
        Dim pnoKb As Object
        Dim lgState As Integer
        Dim dtMultiDiscount As DataTable
        Dim dttemp As DataTable
        PartyName = asFrm.txtParty.Text
        If PartyName = "" Then Return 0
        PartyNo = Val(asFrm.txtPartyNo.Text)
        ' When the cached party table is missing or empty, KbPartyThreadTsk is called before the
        ' table is filtered; the product cache gets the same treatment with JKProductThreadTsk.
        If PartyTableAll Is Nothing Then
            KbPartyThreadTsk(Nothing, "", 1, "", 0)
        Else
            If PartyTableAll.Rows.Count = 0 Then
                KbPartyThreadTsk(Nothing, "", 1, "", 0)
            End If
        End If

        If Product Is Nothing Then

            JKProductThreadTsk(Nothing, "", Nothing, "")
        Else
            If Product.Rows.Count = 0 Then
                JKProductThreadTsk(Nothing, "", Nothing, "")
            End If
        End If
        dtfront = New DataTable()
        dtfront = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" + PartyNo.ToString, "")
        If dtfront.Rows.Count = 0 Then
            dtfront.Dispose()
            Return 0
        End If
        pnoKb = Val(asFrm.txtpno.Text)
        dtqty = New DataTable()
        dtqty = pmsReturnDataFromDatatable(Product, "pno1=" + pnoKb.ToString, "")

        If dtqty.Rows.Count = 0 Then
            dtqty.Dispose()
            Return 0
        End If
        ' A product whose NODISCOUNT is above zero stops here, leaving txtDisc as it was.
        If dtqty.Rows(0)("NODISCOUNT") > 0 Then
            Return 0
        End If
        companyname = dtqty.Rows(0)("company")

        groupname = dtqty.Rows(0)("groupname")

        dtqty.Dispose()
        Dim myarry As Object
        Partystateno = 0
        PartyDist = Val(dtfront.Rows(0).Item("partydistrict").ToString)
        Dim mystr As String
        ' Follows district to area to state with left joins and keeps the first stateno; if the
        ' district is not found, Partystateno stays 0 and the four state-level tiers below are
        ' skipped.
        mystr = "SELECT state.stateno FROM ((state LEFT JOIN area ON state.stateno = area.stateno) LEFT JOIN district ON area.areano = district.areano) WHERE district.districtno=" + PartyDist.ToString
        Dim dttemp1 As DataTable
        dttemp1 = pmsFillDataTable(mystr, G_Con.ConnectionString)

        If dttemp1.Rows.Count > 0 Then
            Partystateno = dttemp1.Rows(0).Item("stateno")
        End If
        dttemp1.Dispose()


        Dim mydataview As New DataTable
        mydataview.Clear()
        ' Tier 1 of the ladder is a rule for this party and this exact product. Later tiers widen
        ' the key: party plus group, party plus company, party-wide, then the same four for the
        ' party's state, then the same four for everyone. The first tier with any row wins and
        ' only its first row is read. A rule row marks an unused key with 0 or an empty groupname,
        ' so each filter pins the other keys to those blanks to avoid picking a broader rule too
        ' early.
        mydataview = pmsReturnDataFromDatatable(dtDiscount, "partycode=" + PartyNo.ToString + " And prodcode=" + pnoKb.ToString.Trim + " And companycode=0 And len(trim(groupname))=0", "")
        If mydataview.Rows.Count > 0 Then GoTo nxt
        mydataview.Dispose()

        mydataview = New DataTable
        ' Single quotes in the group name are doubled so a name containing an apostrophe still
        ' forms a valid string literal inside the RowFilter expression.
        mydataview = pmsReturnDataFromDatatable(dtDiscount, "partycode = " + PartyNo.ToString.Trim + " And groupname ='" + groupname.Trim.Replace("'", "''") + "' and prodcode=0 and companycode=0", "")
        If mydataview.Rows.Count > 0 Then GoTo nxt
        mydataview.Dispose()

        mydataview = New DataTable
        mydataview = pmsReturnDataFromDatatable(dtDiscount, "partycode = " + PartyNo.ToString.Trim + " and companycode=" + companyname.ToString.Trim + " and LEN(TRIM(groupname))=0 and prodcode=0", "")
        If mydataview.Rows.Count > 0 Then GoTo nxt
        mydataview.Dispose()

        mydataview = New DataTable
        ' Only the party-wide tier also requires Statecode = 0.
        mydataview = pmsReturnDataFromDatatable(dtDiscount, "partycode =" + PartyNo.ToString.Trim + " And companycode =0 And prodcode=0 And LEN(TRIM(groupname))=0 And Statecode =0", "")
        If mydataview.Rows.Count > 0 Then GoTo nxt

        If Partystateno > 0 Then

            mydataview.Dispose()
            mydataview = New DataTable
            mydataview = pmsReturnDataFromDatatable(dtDiscount, "statecode=" + Partystateno.ToString + " and partycode = 0 " + " And prodcode=" + pnoKb.ToString.Trim + " And companycode=0 And LEN(TRIM(groupname))=0", "")
            If mydataview.Rows.Count > 0 Then GoTo nxt

        End If
        If Partystateno > 0 Then

            mydataview.Dispose()
            mydataview = New DataTable
            mydataview = pmsReturnDataFromDatatable(dtDiscount, "statecode=" + Partystateno.ToString + " and partycode = 0 " + " And groupname='" + groupname.ToString.Trim.Replace("'", "''") + "' and prodcode=0 and companycode=0", "")
            If mydataview.Rows.Count > 0 Then GoTo nxt

        End If
        If Partystateno > 0 Then

            mydataview.Dispose()
            mydataview = New DataTable
            mydataview = pmsReturnDataFromDatatable(dtDiscount, "statecode=" + Partystateno.ToString + " and partycode = 0 and companycode=" + companyname.ToString.Trim + " and LEN(TRIM(groupname))=0 and prodcode=0", "")
            If mydataview.Rows.Count > 0 Then GoTo nxt

        End If
        If Partystateno > 0 Then

            mydataview.Dispose()
            mydataview = New DataTable
            mydataview = pmsReturnDataFromDatatable(dtDiscount, "statecode=" + Partystateno.ToString + " and partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 and prodcode=0", "")
            If mydataview.Rows.Count > 0 Then GoTo nxt

        End If


        mydataview.Dispose()
        mydataview = New DataTable
        mydataview = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 And Statecode =0 and prodcode =" + pnoKb.ToString.Trim, "")
        If mydataview.Rows.Count > 0 Then GoTo nxt
        mydataview.Dispose()

        mydataview = New DataTable
        mydataview = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and groupname ='" + groupname.Trim.Replace("'", "''") + "' and prodcode=0 and companycode=0 And Statecode =0", "")
        If mydataview.Rows.Count > 0 Then GoTo nxt
        mydataview.Dispose()

        mydataview = New DataTable
        mydataview = pmsReturnDataFromDatatable(dtDiscount, "partycode = 0 and companycode =" + companyname.ToString.Trim + " and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0", "")
        If mydataview.Rows.Count > 0 Then GoTo nxt
        mydataview.Dispose()

        mydataview = New DataTable
        ' As a last resort, a row with every key blank applies to any party and product.
        mydataview = pmsReturnDataFromDatatable(dtDiscount, "partycode=0 and companycode=0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0", "")
        If mydataview.Rows.Count > 0 Then GoTo nxt
' Reached either by a match or by falling through; in the fall-through case mydataview holds the
' empty result of the catch-all filter, so the check below returns 0.
nxt:

        If mydataview.Rows.Count = 0 Then
            Return 0
        End If
        ' The matched row's lessby value goes to the shared pms.less, which callers can read after
        ' this function returns.
        pms.less = mydataview.Rows(0)("lessby")
        cash = mydataview.Rows(0)("cash")
        credit = mydataview.Rows(0)("credit")
        credit2 = mydataview.Rows(0)("credit2")
        credit3 = mydataview.Rows(0)("credit3")
        credit4 = mydataview.Rows(0)("credit4")

        RsDiscount = mydataview.Rows(0)("rsdis")
        DiscountAmount = mydataview.Rows(0)("disamt")

        dtDiscount.Dispose()

        ' SettingMultiDiscount is fixed at 1 above, so the credit column fills txtDiscCommon(4); a
        ' value of 2 would put the cash column there instead. Boxes 5 to 7 take credit2 to credit4
        ' either way.
        If Mytable328.Fields("MultiDiscount").Value <> 0 Then
            If SettingMultiDiscount = 2 Then
                asFrm.txtDiscCommon(4).Text = cash.ToString.Trim
                asFrm.txtDiscCommon(5).Text = credit2.ToString.Trim
                asFrm.txtDiscCommon(6).Text = credit3.ToString.Trim
                asFrm.txtDiscCommon(7).Text = credit4.ToString.Trim
            Else
                asFrm.txtDiscCommon(4).Text = credit.ToString.Trim
                asFrm.txtDiscCommon(5).Text = credit2.ToString.Trim
                asFrm.txtDiscCommon(6).Text = credit3.ToString.Trim
                asFrm.txtDiscCommon(7).Text = credit4.ToString.Trim
            End If
            ' The four box values are combined by dmCalculateMultiDiscountBasedOnPlan into the
            ' single figure shown in txtDisc.
            asFrm.txtDisc.Text = dmCalculateMultiDiscountBasedOnPlan(asFrm, "", Val(asFrm.txtDiscCommon(4).Text), Val(asFrm.txtDiscCommon(5).Text), Val(asFrm.txtDiscCommon(6).Text), Val(asFrm.txtDiscCommon(7).Text))
        Else
            ' Without multi-discount only one rate is shown: credit when the setting is 1, cash
            ' when it is 2.
            If SettingMultiDiscount = 1 Then asFrm.txtDisc.Text = credit
            If SettingMultiDiscount = 2 Then asFrm.txtDisc.Text = cash

        End If
    End Function

    ''' <summary>
    ''' Looks up a slab discount for the item on a Form6001 order. WhatToDo 1 matches Amount_Qty
    ''' against fromamt and toamt, and any other value matches it against fromqty and toqty. Returns
    ''' True only when a matching row's rate was written to the form; every early exit leaves False.
    ''' </summary>
    Public Function asGeneralQtyAmountDiscount_OrderIn(ByVal asFrm As Form6001, ByVal Amount_Qty As Double, ByVal WhatToDo As Integer) As Boolean
        On Error Resume Next
        Dim Salesrate As Double
        Dim Creditdiscount As Double
        Dim minrate As Double
        pms.less = 0
        Dim mydataview1 As DataView
        Dim mydataview2 As DataView
        Dim sdate As Date
        Dim Itemname As String
        Dim pno, PartyNo As Integer
        Dim discrate As Double
        Dim creditdays As Double
        Dim companyname As Integer
        Dim groupname As String
        Dim Counterno As Double
        Dim Partystateno, mystateno As Integer
        Dim aqrysel As String
        Dim PartyDist As Integer
        Dim prodcode, state As Integer
        Dim dt As DataTable
        Dim lgState As Integer
        Itemname = asFrm.txtPrdName.Text
        If Itemname = "" Then Exit Function

        pno = Val(asFrm.txtpno.Text)
        PartyNo = Val(asFrm.txtPartyNo.Text)
        ' An empty discount table ends the search at once.
        If dtDiscount.Rows.Count = 0 Then Exit Function

        Dim dvparty As New DataView
        ' The filter is set on PartyTableAll's shared DefaultView and is not cleared, so it stays
        ' applied to that view after this function returns; the later dvparty = Nothing only drops
        ' the reference.
        dvparty = PartyTableAll.DefaultView
        dvparty.RowFilter = "pcode=" & PartyNo
        If dvparty.Count = 0 Then
            dvparty.Dispose()
            Exit Function
        End If
        PartyDist = Val(dvparty(0)("partydistrict").ToString)

        Dim dvPno As New DataView
        ' A separate DataView over Product is used here, so its filter does not touch Product's
        ' default view.
        Product.TableName = "Product"
        dvPno.Table = Product
        dvPno.RowFilter = "pno1=" & pno
        If dvPno.Count = 0 Then
            dvPno.Dispose()
            Exit Function
        End If
        companyname = dvPno(0)("company")
        groupname = dvPno(0)("groupname")
        dvPno.Dispose()

        Partystateno = 0
        aqrysel = "SELECT state.stateno FROM ((state LEFT JOIN area ON state.stateno = area.stateno) LEFT JOIN district ON area.areano = district.areano) WHERE district.districtno=" + PartyDist.ToString
        Dim dttemp As DataTable
        dttemp = pmsFillDataTable(aqrysel, G_Con.ConnectionString)

        If dttemp.Rows.Count > 0 Then
            Partystateno = dttemp.Rows(0).Item("stateno")
        End If
        dttemp.Dispose()


        Dim strQtyAmt As String
        ' Example: WhatToDo 1 and Amount_Qty 5000 give " and (5000>=fromamt and 5000<=toamt) and
        ' cash+credit >0", so only slabs covering 5000 with a non-zero cash or credit rate are
        ' candidates.
        If WhatToDo = 1 Then
            strQtyAmt = " and (" + Amount_Qty.ToString + ">=fromamt and " + Amount_Qty.ToString + "<=toamt)"
        Else
            strQtyAmt = " and (" + Amount_Qty.ToString + ">=fromqty and " + Amount_Qty.ToString + "<=toqty)"
        End If
        strQtyAmt = strQtyAmt + " and cash+credit >0"


        Dim dv As New DataView
        dv = dtDiscount.DefaultView
        ' Uses the same twelve-tier ladder as DiscountMasterSaleOrder with the slab clause
        ' appended to each filter. It runs on dtDiscount's DefaultView, whose filter stays set
        ' after return. The state tiers are not guarded here, so when Partystateno is 0 they look
        ' for statecode 0 rows.
        aqrysel = "partycode = " + PartyNo.ToString.Trim + " And prodcode = " + pno.ToString.Trim + " And companycode = 0 And len(trim(GroupName)) = 0 " + strQtyAmt
        dv.RowFilter = aqrysel
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "partycode = " + PartyNo.ToString.Trim + " and groupname='" + groupname.Replace("'", "''") + "' and prodcode=0 and companycode=0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "partycode = " + PartyNo.ToString.Trim + " and companycode=" + companyname.ToString.Trim + " and LEN(TRIM(groupname))=0 and prodcode=0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "partycode =" + PartyNo.ToString.Trim + " and companycode =0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "statecode=" + Partystateno.ToString + " And partycode = 0  and prodcode=" + pno.ToString.Trim + " and companycode=0 and LEN(TRIM(groupname))=0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "statecode=" + Partystateno.ToString + " And partycode = 0  and groupname='" + groupname.Replace("'", "''") + "' and prodcode=0 and companycode=0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "statecode=" + Partystateno.ToString + "  And partycode = 0 and companycode=" + companyname.ToString.Trim + " and LEN(TRIM(groupname))=0 and prodcode=0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "statecode=" + Partystateno.ToString + " And partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 and prodcode=0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 And Statecode =0 and prodcode =" + pno.ToString.Trim + " " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "partycode = 0 and groupname ='" + groupname.Replace("'", "''") + "' and prodcode=0 and companycode=0 And Statecode =0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "partycode = 0 and companycode =" + companyname.ToString.Trim + " and prodcode=0 and LEN(trim(groupname))=0 And Statecode =0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        dv.RowFilter = "partycode=0 and companycode=0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0 " + strQtyAmt
        If dv.Count > 0 Then GoTo nxt
        ' No tier matched, so the function returns False with the form unchanged.
        Exit Function
nxt:
        Dim qty1, qty2, amt1, amt2, qty As Double
        qty1 = dv(0)("fromQty")
        qty2 = dv(0)("toQty")
        amt1 = dv(0)("fromAmt")
        amt2 = dv(0)("toAmt")
        Dim cash As Double = dv(0)("cash")
        Dim credit As Double = dv(0)("credit")
        ' myinvsta is fixed to CREDIT, so the credit column is the rate taken in both branches
        ' below.
        Dim myinvsta As String = "CREDIT"

        If WhatToDo = 1 Then
            ' Re-checks the slab in code and also requires a non-zero range. For example,
            ' Amount_Qty 0 can pass the filter on a 0-to-0 slab, but amt1 + amt2 = 0 then leaves
            ' txtDisc alone and the result False.
            If amt1 + amt2 > 0 Then
                If Amount_Qty >= amt1 And Amount_Qty <= amt2 Then
                    If UCase(myinvsta) = "CASH" Then
                        qty = dv(0)("cash")
                    Else
                        qty = dv(0)("credit")
                    End If
                    ' In multi-discount mode only box 4 is replaced; boxes 5 to 7 keep whatever
                    ' they held and still feed the combined discount.
                    If Mytable328.Fields("multidiscount").Value <> 0 Then
                        asFrm.txtDiscCommon(4).Text = qty.ToString
                        asFrm.txtDisc.Text = dmCalculateMultiDiscountBasedOnPlan(asFrm, "", Val(asFrm.txtDiscCommon(4).Text), Val(asFrm.txtDiscCommon(5).Text), Val(asFrm.txtDiscCommon(6).Text), Val(asFrm.txtDiscCommon(7).Text))
                    Else
                        asFrm.txtDisc.Text = qty.ToString
                    End If
                    asGeneralQtyAmountDiscount_OrderIn = True
                End If
            End If
        Else
            ' The quantity branch mirrors the amount branch, using fromQty and toQty as the slab
            ' bounds.
            If qty1 + qty2 > 0 Then
                If Amount_Qty >= qty1 And Amount_Qty <= qty2 Then
                    If UCase(myinvsta) = "CASH" Then
                        qty = dv(0)("cash")
                    Else
                        qty = dv(0)("credit")
                    End If
                    If Mytable328.Fields("multidiscount").Value <> 0 Then
                        asFrm.txtDiscCommon(4).Text = qty.ToString
                        asFrm.txtDisc.Text = dmCalculateMultiDiscountBasedOnPlan(asFrm, "", Val(asFrm.txtDiscCommon(4).Text), Val(asFrm.txtDiscCommon(5).Text), Val(asFrm.txtDiscCommon(6).Text), Val(asFrm.txtDiscCommon(7).Text))
                    Else
                        asFrm.txtDisc.Text = qty.ToString
                    End If
                    asGeneralQtyAmountDiscount_OrderIn = True
                End If
            End If
        End If

        dvparty = Nothing

    End Function

End Module
