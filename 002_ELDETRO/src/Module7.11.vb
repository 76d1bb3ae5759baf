' Looks up the discount rate that applies to the product and party chosen on a sales form, and
' writes it into the form's discount box. Party, product and discount data come from the shared
' tables PartyTableAll, Product and dtDiscount. The product row gives the company code and group
' name. A fixed series of RowFilter tiers on dtDiscount then runs from the most specific rule to
' the most general, and the first tier with a row wins. That row's cash or credit rate is written
' to Text32, either directly or through dmCalculateMultiDiscountBasedOnPlan when the multidiscount
' setting in pms.Mytable328 is nonzero.
Imports System.Data.OleDb
Imports ELDETRO.clsGeneralFunction
Imports pmsPR
Imports CrystalDecisions.CrystalReports.Engine

Partial Module Module7
    ''' <summary>
    ''' Returns True only when a tier matches and Amount_Qty lies inside that row's band; every
    ''' early Exit Function leaves False. WhatToDo = 1 compares against amount bands, and any other
    ''' value compares against quantity bands.
    ''' </summary>
    Public Function asGeneralQtyAmountDiscount_180713(ByVal asFrm As Object, ByVal Amount_Qty As Double, ByVal WhatToDo As Integer) As Boolean
        ' Under On Error Resume Next, a failing statement, such as a late-bound form member or a
        ' missing column, carries on at the next statement instead of raising.
        On Error Resume Next
        ' pms.less is reset to 0 on every call, before any exit check.
        pms.less = 0
        Dim Prodstring As String
        If asFrm.TextPrd.Text = "" Then Exit Function
        ' Codes come from the text boxes' AccessibleDescription; Val turns empty or non-numeric
        ' text into 0.
        Dim Prdcode As Integer = Val(asFrm.TextPrd.AccessibleDescription)
        Dim partycode As Integer = Val(asFrm.TextParty.AccessibleDescription)
        Dim CompanyCode As Integer
        Dim GrpName As String
        Dim MyAdp As New System.Data.OleDb.OleDbDataAdapter
        If dtDiscount.Rows.Count = 0 Then
            Exit Function
        End If
        Dim Mydist As Integer = 0
        Dim MyPDv As New DataView
        MyPDv = PartyTableAll.DefaultView
        ' The filter is set on PartyTableAll's shared DefaultView, not on a private view, and it
        ' is not cleared afterwards.
        MyPDv.RowFilter = "pcode=" & Val(asFrm.TextParty.AccessibleDescription) & ""
        If MyPDv.Count = 0 Then
            MyPDv.Dispose()
            Exit Function
        End If
        Mydist = Val(MyPDv.Item(0).Item("partydistrict").ToString)
        Prdcode = Val(asFrm.TextPrd.AccessibleDescription)
        Dim Mydvp As New DataView
        Product.TableName = "Product"
        ' The product row supplies CompanyCode and GrpName, which the company and group tiers
        ' below use.
        Mydvp.Table = Product
        Mydvp.RowFilter = "pno1=" & Prdcode & ""
        If Mydvp.Count = 0 Then
            Mydvp.Dispose()
            Exit Function
        End If

        CompanyCode = Mydvp.Item(0).Item("company")
        GrpName = Mydvp.Item(0).Item("groupname")
        Mydvp.Dispose()
        '** State Check 
        Dim partystate As Integer = 0
        partystate = asFrm.partyState

        Dim StrAmtQty As String
        If WhatToDo = 1 Then
            ' Example: Amount_Qty 1500 with WhatToDo = 1 gives " and (1500>=fromamt and
            ' 1500<=toamt)".
            StrAmtQty = " and (" & Amount_Qty.ToString & ">=fromamt and " & Amount_Qty.ToString & "<=toamt)"
        Else
            StrAmtQty = " and (" & Amount_Qty.ToString & ">=fromqty and " & Amount_Qty.ToString & "<=toqty)"
        End If
        ' Rows whose cash and credit rates are both zero never match.
        StrAmtQty = StrAmtQty & " and cash+credit >0"
        Dim Mydv1 As New DataView
        Mydv1 = dtDiscount.DefaultView
        ' Tiers run in this order: party with product, party with group, party with company, then
        ' party-wide with statecode 0. Next come state with product, group, company and
        ' state-wide, then global (party 0, state 0) product, group, company and catch-all. A zero
        ' or empty column means "any" for that dimension, and the first tier with a row jumps to
        ' FndDisc.
        Prodstring = "partycode = " & partycode.ToString.Trim & " And prodcode = " & Prdcode.ToString.Trim & " And companycode = 0 And len(trim(GroupName)) = 0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc
        Mydv1.RowFilter = ""

        ' Single quotes are doubled so the group name can sit inside the filter's string literal.
        Prodstring = "partycode = " & partycode.ToString.Trim & " and groupname='" & Replace(GrpName, "'", "''") & "' and prodcode=0 and companycode=0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc
        Mydv1.RowFilter = ""

        Prodstring = "partycode = " & partycode.ToString.Trim & " and companycode=" & CompanyCode.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc

        Mydv1.RowFilter = ""

        Prodstring = "partycode =" & partycode.ToString.Trim & " and companycode =0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc

        Mydv1.RowFilter = ""
        ' Rows with partycode 0 and statecode equal to the party's state are state-level rules.
        Prodstring = "statecode=" & partystate.ToString & " And partycode = 0  and prodcode=" & Prdcode.ToString.Trim & " and companycode=0 and LEN(TRIM(groupname))=0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc

        Mydv1.RowFilter = ""
        Prodstring = "statecode=" & partystate.ToString & " And partycode = 0  and groupname='" & Replace(GrpName, "'", "''") & "' and prodcode=0 and companycode=0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc

        Mydv1.RowFilter = ""
        Prodstring = "statecode=" & partystate.ToString & "  And partycode = 0 and companycode=" & CompanyCode.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc

        Mydv1.RowFilter = ""
        Prodstring = "statecode=" & partystate.ToString & " And partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 and prodcode=0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc

        Mydv1.RowFilter = ""

        Prodstring = "partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 And Statecode =0 and prodcode =" & Prdcode.ToString.Trim & " " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc

        Mydv1.RowFilter = ""
        Prodstring = "partycode = 0 and groupname ='" & Replace(GrpName, "'", "''") & "' and prodcode=0 and companycode=0 And Statecode =0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc

        Mydv1.RowFilter = ""
        Prodstring = "partycode = 0 and companycode =" & CompanyCode.ToString.Trim & " and prodcode=0 and LEN(trim(groupname))=0 And Statecode =0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc

        Mydv1.RowFilter = ""
        Prodstring = "partycode=0 and companycode=0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0 " & StrAmtQty
        Mydv1.RowFilter = Prodstring
        If Mydv1.Count > 0 Then GoTo FndDisc
        ' No tier matched, so the form is left unchanged and the result stays False.
        Exit Function
FndDisc:

        Dim FromQty As Double = 0
        Dim ToQty As Double = 0
        Dim Fromamt As Double = 0
        Dim Toamt As Double = 0
        Dim CashAmt As Double = 0
        Dim CreditAmt As Double = 0
        Dim CashOrCreditStr As String
        ' Only the first row of the matching tier is read; when rows overlap, the view's order
        ' decides.
        FromQty = Mydv1.Item(0).Item("fromQty")
        ToQty = Mydv1.Item(0).Item("toQty")
        Fromamt = Mydv1.Item(0).Item("fromAmt")
        Toamt = Mydv1.Item(0).Item("toAmt")
        CashAmt = Mydv1.Item(0).Item("cash")
        CreditAmt = Mydv1.Item(0).Item("credit")
        ' Any text other than "CASH" in any letter case, including empty text, selects the credit
        ' rate.
        CashOrCreditStr = UCase(asFrm.Combo9.Text)

        If WhatToDo = 1 Then
            ' The band is checked again on the row's values. Example: a row with fromamt 0 and
            ' toamt 0 passes the filter for an amount of 0, but Fromamt + Toamt = 0, so nothing is
            ' set.
            If Fromamt + Toamt > 0 Then
                If (Amount_Qty >= Fromamt And Amount_Qty <= Toamt) Then

                    If UCase(CashOrCreditStr) = "CASH" Then
                        CashAmt = Mydv1.Item(0).Item("cash")
                    Else
                        CashAmt = Mydv1.Item(0).Item("credit")
                    End If
                    ' Tag 1 on Text32 marks that this lookup set the discount.
                    asFrm.Text32.tag = 1
                    ' When multidiscount is nonzero, the rate goes into _txtDiscCommon_4. Text32
                    ' then gets the result of dmCalculateMultiDiscountBasedOnPlan, called with the
                    ' sale plan and txtDiscCommon(4) through (7).
                    If pms.Mytable328.Fields("multidiscount").Value <> 0 Then
                        asFrm._txtDiscCommon_4.Text = CashAmt.ToString
                        asFrm.Text32.Text = dmCalculateMultiDiscountBasedOnPlan(asFrm, asFrm.txtSalePlan.Text, Val(asFrm.txtDiscCommon(4).Text), Val(asFrm.txtDiscCommon(5).Text), Val(asFrm.txtDiscCommon(6).Text), Val(asFrm.txtDiscCommon(7).Text))
                    Else
                        asFrm.Text32.Text = CashAmt.ToString
                    End If
                    asGeneralQtyAmountDiscount_180713 = True

                End If
            End If
        Else
            ' The quantity branch mirrors the amount branch, using the fromQty and toQty bounds.
            If FromQty + ToQty > 0 Then
                If (Amount_Qty >= FromQty And Amount_Qty <= ToQty) Then


                    If UCase(CashOrCreditStr) = "CASH" Then
                        CashAmt = Mydv1.Item(0).Item("cash")
                    Else
                        CashAmt = Mydv1.Item(0).Item("credit")
                    End If
                    asFrm.Text32.tag = 1
                    If pms.Mytable328.Fields("multidiscount").Value <> 0 Then
                        asFrm._txtDiscCommon_4.Text = CashAmt.ToString
                        asFrm.Text32.Text = dmCalculateMultiDiscountBasedOnPlan(asFrm, asFrm.txtSalePlan.Text, Val(asFrm.txtDiscCommon(4).Text), Val(asFrm.txtDiscCommon(5).Text), Val(asFrm.txtDiscCommon(6).Text), Val(asFrm.txtDiscCommon(7).Text))
                    Else
                        asFrm.Text32.Text = CashAmt.ToString
                    End If
                    asGeneralQtyAmountDiscount_180713 = True

                End If
            End If
        End If
        ' Only the local reference is cleared; the DefaultView's RowFilter set earlier stays in
        ' place.
        MyPDv = Nothing
    End Function
End Module
