' Applies a bill-wide cash discount percentage to every discountable line of a TIN sales bill and
' recomputes the tax, line totals and bill totals held on the form. The procedure asks for
' confirmation, then walks the item grid. For each row it looks up the product's no-discount flag
' and recalculates discount and tax through TaxCal_NET and pmsSetTaxDetails. The resulting
' discount and tax sums then feed the footer fields and the rounding.
Option Strict Off
Option Explicit On

Partial Module Module1201

    Public Sub CashDisAfterBillFormTIN(ByRef frmTIN As Object)

        ' this is valid only in Sales Retail and Bill by Bill Entry FOR TIN

        On Error Resume Next

        Dim twotaxamt As Double
        Dim twotaxper As Double
        Dim discamt As Single
        Dim discper, tcstaxable, tcsamt, tcsper As Double
        Dim diffDisc As Object
        Dim RsAccess As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim foundSrlNo As Integer
        Dim nodisc As Integer
        Dim iCounter As Integer
        Dim montot As Double
        Dim mrp As Double
        Dim qty As Double
        Dim discitem As Double
        Dim TaxCls As String = String.Empty
        Dim ItemTaxCls As String = String.Empty
        Dim finaltaxamt As Double
        Dim TaxStr As String
        Dim tbl1Discper_Amt As Double
        Dim NoDiscqty As Double
        Dim totdisc As Double
        Dim sales_rate As Double
        Dim qty123 As Double
        Dim oldTax As Double
        Dim oldTax2 As Double

        Dim consrate As Double

        Dim custtax As Double
        Dim Discst As Double

        Dim msgstr As String = String.Empty
        msgstr = Space(4) & "Are You Sure To Change Discount Structure ?"
        Dim Style1 = vbQuestion + vbYesNo
        Dim Response1 = MsgBox(msgstr, Style1)

        totdisc = 0
        Discst = 0

        If Response1 = vbYes Then
            ' Text37 holds the cash discount as a percentage. It is stored in a Single, while the
            ' other amounts are Doubles.
            discamt = Val(frmTIN.Text37.Text)

            mrp = 100
            discitem = 0
            If discamt <> 0 Then
                ' With mrp fixed at 100, discper equals discamt, so 5 gives 5. When discamt is 0,
                ' discper keeps its default of 0.
                discper = (discamt / 100) * mrp

            End If

            discitem = discper

            Mytable70.Index = "taxplan1"


            For iCounter = 1 To frmTIN.MSHFlexItemList.Rows - 1
                ' Per-row values are reset here, so a value from the previous row cannot carry
                ' into a row whose lookup fails.
                foundSrlNo = 0
                NoDiscqty = 0.0
                tbl1Discper_Amt = 0
                finaltaxamt = 0
                nodisc = 0

                RsAccess = Db.OpenRecordset("select product.nodiscount from product where pno1 = " & Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 38)).ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

                ' Only a non-empty nodiscount value is assigned. An empty or zero flag leaves the
                ' row on the discount path.
                If RsAccess.Fields("nodiscount").Value <> "" Then nodisc = RsAccess.Fields("nodiscount").Value
                If nodisc > 0 Then
                    ' A no-discount row keeps its existing discount (column 32) and tax (column
                    ' 34), but both still count toward the bill totals.
                    totdisc = totdisc + Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 32))
                    Discst = Discst + Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 34))
                Else


                    ItemTaxCls = frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 12)

                    qty = Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 32))


                    tcstaxable = Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 9))

                    ' qty is reused as the row's discount amount: column 9 times the percentage,
                    ' rounded to 2 decimals. For example, 200 at 5% gives 10.00.
                    qty = Format(tcstaxable * discitem / 100, "########0.00")

                    ' Column 29 overrides column 2 as the rate passed to tax calculation, but only
                    ' when it is non-zero.
                    If Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 29)) <> 0 Then
                        consrate = Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 29))
                    Else
                        consrate = Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 2))
                    End If

                    ' TaxStr is cleared for each row before the tax call. The same variable then
                    ' goes to pmsSetTaxDetails together with the row's columns 0, 38, 1 and 56.
                    TaxStr = String.Empty

                    finaltaxamt = TaxCal_NET(Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 3)), consrate, Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 4)), Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 5)), discamt, frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 12), 0, 0, 0, 0, Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 39)), 0, 0, TaxStr, True)

                    Call pmsSetTaxDetails(frmTIN.pmsFrmTaxDetail_TIN, "TIN", frmTIN.Text26.Text.Trim, frmTIN.Text45.Text, frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 0), frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 38),
                                          frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 1), frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 56), TaxStr)

                    'Tax Details

                    frmTIN.MSHFlexItemList.set_TextMatrix(iCounter, 34, Format(finaltaxamt, "########0.00"))

                    frmTIN.MSHFlexItemList.set_TextMatrix(iCounter, 32, Format(qty, "########0.00"))

                    frmTIN.MSHFlexItemList.set_TextMatrix(iCounter, 7, Format(discitem, "########0.00###"))

                    ' TaxCls is never assigned here, so column 33 is written as an empty string.
                    frmTIN.MSHFlexItemList.set_TextMatrix(iCounter, 33, TaxCls)
                    totdisc = totdisc + qty

                    Discst = Discst + finaltaxamt

                    qty123 = Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 3))
                    sales_rate = Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 4))
                    oldTax = Val(frmTIN.MSHFlexItemList.get_TextMatrix(iCounter, 5))

                    ' mrp now holds the row gross, quantity times rate.
                    mrp = ((qty123) * (sales_rate))
                    ' The net amount is divided back by the per-unit rate plus column 5. For
                    ' example, quantity 2 at rate 100 with column 5 at 0, tax 19 and discount 10
                    ' gives (200+19−10)/100 = 2.09. Column 17 then shows 209.00.
                    diffDisc = (((mrp) + (finaltaxamt) - (qty)) / ((sales_rate) + (oldTax)))
                    montot = Format(diffDisc, "########0.00##")
                    montot = Val(montot)
                    frmTIN.MSHFlexItemList.set_TextMatrix(iCounter, 16, Format(montot, "#######0.00##"))
                    frmTIN.MSHFlexItemList.set_TextMatrix(iCounter, 17, Format(montot * ((sales_rate) + (oldTax)), "#######0.00"))
                End If

            Next

            'Calculation Total

            mrp = Val(frmTIN.Text12.Text)
            ' Footer fields are read as plain numbers. A blank box reads as 0 through Val.
            oldTax2 = Val(frmTIN.Text25.Text)
            custtax = Val(frmTIN.Text10.Text)
            twotaxper = Val(frmTIN.Text63.Text)
            tcsamt = Val(frmTIN.txtKOTAmt.Text)
            tcsper = Val(frmTIN.Text44.Text)


            frmTIN.Text43.Text = Format(totdisc, "########0.00")
            frmTIN.Text42.Text = Format(Discst, "########0.00")


            twotaxamt = 0
            ' Bill total = Text12 − total discount + total tax − Text10 + Text25 + Text63 +
            ' txtKOTAmt + Text44, rounded to 2 decimals.
            twotaxamt = Format(mrp - totdisc + Discst - custtax + oldTax2 + twotaxper + tcsamt + tcsper, "########0.00")


            ' A RoundedValue of 1 or 2 shows the rounding difference in Text46. For example,
            ' 1234.56 rounded by RoundT to 1235 shows 0.44. Any other value shows 0.00.
            If GetParameterDataTable("RoundedValue", False, 0) = 0 Then
                frmTIN.Text46.Text = "0.00"
            ElseIf GetParameterDataTable("RoundedValue", False, 0) = 1 Then
                frmTIN.Text46.Text = Format(pms.RoundT(twotaxamt, "RoundedValue") - twotaxamt, "########0.00")
            ElseIf GetParameterDataTable("RoundedValue", False, 0) = 2 Then
                frmTIN.Text46.Text = Format(pms.RoundT(twotaxamt, "RoundedValue") - twotaxamt, "########0.00")
            Else
                frmTIN.Text46.Text = "0.00"
            End If

            ' Text14 always receives the RoundT result, even when Text46 shows 0.00.
            frmTIN.Text14.Text = Format(pms.RoundT(twotaxamt, "RoundedValue"), "########0.00")

        End If

        ' Locals are cleared and the recordset reference is released on both the Yes and No paths.
        twotaxamt = 0
        tcsper = 0
        tcsamt = 0
        twotaxper = 0
        custtax = 0
        oldTax2 = 0
        montot = 0
        diffDisc = Nothing
        oldTax = 0
        sales_rate = 0
        qty123 = 0
        tcstaxable = 0
        qty = 0
        RsAccess = Nothing
        nodisc = 0
        foundSrlNo = 0
        iCounter = 0
        discper = 0
        discitem = 0
        mrp = 0
        TaxCls = Nothing
        Discst = 0
        totdisc = 0
        Response1 = 0
        msgstr = Nothing
        Style1 = 0
        consrate = 0

    End Sub

End Module
