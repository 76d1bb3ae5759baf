' Recalculates a purchase bill's per-line discount after the user confirms a change of discount
' structure. One percentage, taken from the discount plan, is applied to each grid row whose
' product is not flagged as no-discount. For each such row the net value is recomputed through
' TaxCal_NET, the tax details are refreshed, and the cost rate is rederived. Rows that are skipped
' keep their values but still count toward the totals. The summed discount and net amounts then
' feed the bill's grand total and round-off, which are written back to the form's text boxes.
Option Strict Off
Option Explicit On


Imports Microsoft.Office.Interop.Access
Partial Module Module15000

    Public Sub CashDisAfterBillFormPUR(ByVal frmpur As Object)
        ' Any failing statement is skipped and execution carries on. So if a product has no row in
        ' the product table, noDis stays at 0 and that line is treated as discountable.
        On Error Resume Next
        Dim ActualRetail As Double
        Dim vFrighT As Double
        Dim vVatTotal As Double
        Dim vCenVatTotal As Double
        Dim vStVatTotal As Double
        Dim vchCess As Double


        Dim vgrosstotal As Double
        Dim vItemTotal As Double

        Dim vnetdis As Double
        Dim vNetVat As Double
        Dim rec As Dao.Recordset
        Dim I As Integer
        Dim noDis As Integer
        Dim AfterTaxVal As Double
        Dim vQty As Double
        Dim vRate As Double
        Dim vItemQty As Double
        Dim vFreeQty As Double
        Dim vItemAmt As Double
        Dim vNetRate As Double
        Dim vCostRate As Double
        Dim vNetDisPc As String = String.Empty
        Dim NetAmount As Double
        Dim Netamounttax As Double

        vItemTotal = 0
        NetAmount = 0
        Dim msgg As String = String.Empty
        Dim MsGSTyle As MsgBoxStyle = MsgBoxStyle.Question Or MsgBoxStyle.YesNo
        msgg = Space(4) & "Are You Sure To Change Discount Structure ?"
        Dim X As MsgBoxResult

        ' Answering No leaves every grid cell and total untouched.
        X = MsgBox(msgg, MsGSTyle)
        vgrosstotal = 0
        NetAmount = 0

        If X = vbYes Then
            ActualRetail = 0
            vnetdis = 0

            ' Text37 receives the plan percentage worked out from the plan and four discount
            ' boxes, and is read back just below as the rate to apply.
            frmpur.Text37.Text = dmCalculateMultiDiscountBasedOnPlanPur(frmpur, frmpur.TextPPlan.Text, Val(frmpur.txtDiscCommon(4).Text), Val(frmpur.txtDiscCommon(5).Text), Val(frmpur.txtDiscCommon(6).Text), Val(frmpur.txtDiscCommon(7).Text))
            ' Builds the label stored in column 33 of each discounted row, for example 2 and 1.5
            ' give "2+1.5".
            vNetDisPc = LTrim(Str(Val(frmpur.Text222.Text))) + "+" + LTrim(Str(Val(frmpur.Text223.Text)))
            Dim vgstper As Single
            vgstper = Val(frmpur.Text37.Text)
            Dim vgstVal As Double
            Dim vBaseval As Double
            Dim vRetailPer As Double
            Dim vvatPer As Double
            ' A percentage of a base of 100 equals the percentage itself, so vvatPer ends up equal
            ' to vgstper, for example 2.5 stays 2.5.
            vBaseval = 100 : vgstVal = 0
            If vgstper = 0 Then
                vgstVal = 0
            Else
                vgstVal = (vgstper / 100) * vBaseval
            End If
            vvatPer = vgstVal
            Dim vDisAllow As String = String.Empty
            Dim vnewdis As Double
            Dim cgstVal As Double
            Dim cgstper As Single
            Mytable70.Index = "taxplan1"
            Dim RecPosDeatil As Integer
            Dim vVatPan As Single
            ' Row 0 of the grid is the header, so data rows start at 1.
            For RecPosDeatil = 1 To frmpur.MSHFlexItemList.Rows - 1
                noDis = 0
                vVatTotal = 0
                vCenVatTotal = 0
                vStVatTotal = 0
                vchCess = 0
                rec = db.OpenRecordset(Name:="select product.nodiscount from product where pno1 = " & Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 38)), Type:=Dao.RecordsetTypeEnum.dbOpenDynaset)
                If rec.Fields("nodiscount").Value <> "" Then
                    noDis = rec.Fields("nodiscount").Value
                End If

                ' No-discount rows keep their existing discount (column 32) and net (column 34),
                ' but are still added so the totals cover every row.
                If noDis > 0 Then

                    vgrosstotal += Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 32))
                    NetAmount += Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 34))
                Else
                    vDisAllow = frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 12)
                    vnewdis = Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 32))
                    vQty = Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 9))
                    ' Despite its name, vFrighT holds the row's discount: column 9 times the
                    ' percentage, rounded to two decimals by the Format round trip. For example
                    ' 1000 at 2.5 gives 25.00.
                    vFrighT = vQty * vvatPer / 100
                    vFrighT = Format(vFrighT, "########0.00")

                    ' Column 29 is used when it is nonzero, otherwise column 2.
                    If Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 29)) <> 0 Then
                        AfterTaxVal = Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 29))
                    Else
                        AfterTaxVal = Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 2))
                    End If
                    Dim Errmsg As String = String.Empty
                    ' The net value is recomputed from the rate (column 3), quantity (column 4),
                    ' free quantity (column 5), the percentage, and columns 12 and 39. Errmsg is
                    ' then passed on to pmsSetTaxDetails.
                    vnewdis = TaxCal_NET(Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 3)),
                                                       AfterTaxVal,
                                                       Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 4)),
                                                       Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 5)),
                                                       vgstper,
                                                       frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 12),
                                                       0, 0, 0, 0,
                                                       Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 39)),
                                                       0, 0, Errmsg, True
                                                       )

                    ' Refreshes the row's tax detail so it matches the recalculated net value
                    ' written just after.
                    Call pmsSetTaxDetails(frmpur.pmsFrmTaxDetail_PUR, "PUR", frmpur.Text26.Text.Trim, (frmpur.Text52.Text), frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 0), frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 38), frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 1), frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 60), Errmsg)
                    frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 34) = Format(vnewdis, "########0.00")
                    frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 32) = Format(vFrighT, "########0.00")
                    frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 7) = Format(vvatPer, "########0.00###")
                    frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 33) = vNetDisPc
                    vgrosstotal += vFrighT
                    NetAmount += vnewdis

                    vRate = Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 3))
                    vItemQty = Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 4))
                    vFreeQty = Val(frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 5))
                    vItemAmt = vRate * vItemQty
                    ' Spreads the amount plus net minus discount over paid and free quantity. For
                    ' example rate 10, quantity 100, free 0, net 50 and discount 25 give
                    ' (1000+50-25)/100 = 10.25.
                    vNetRate = (vItemAmt + vnewdis - vFrighT) / (vItemQty + vFreeQty)
                    ' The Format then Val pair rounds the cost rate to at most four decimals.
                    vCostRate = Format(vNetRate, "########0.00##")
                    vCostRate = Val(vCostRate)
                    frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 16) = Format(vCostRate, "#######0.00##")
                    ' Column 17 is the cost rate times total quantity, for example 10.25 × 100 =
                    ' 1025.00.
                    frmpur.MSHFlexItemList.TextMatrix(RecPosDeatil, 17) = Format(vCostRate * (vItemQty + vFreeQty), "#######0.00")
                End If

            Next
            Dim vAmt As Double

            ' The other bill-level amounts are read from the form as they stand; only the discount
            ' and net totals change here.
            Netamounttax = Val(frmpur.Text12.Text)
            Dim FrighT As Double
            Dim DiscountVal As Double
            Dim vCsTaxTotal As Double
            Dim vItmTaxTotal As Double
            Dim vtxtNoOfDec As Double
            Dim vPacK As Double
            Dim txtqty As Double
            Dim vAddTxtAmount As Double
            Dim vatper As Double
            Dim VatVal As Double
            FrighT = Val(frmpur.Text25.Text)

            DiscountVal = Val(frmpur.Text10.Text)
            vAddTxtAmount = Val(frmpur.Text63.Text)
            vCsTaxTotal = Val(frmpur.Text189.Text)
            vItmTaxTotal = Val(frmpur.Text44.Text)

            frmpur.Text43.Text = Format(vgrosstotal, "########0.00")
            frmpur.Text42.Text = Format(NetAmount, "########0.00")
            vAmt = 0
            ' The grand total starts from Text12, subtracts the discount total, adds the net
            ' total, subtracts Text10, and adds Text25, Text63, Text189 and Text44, rounded to two
            ' decimals.
            vAmt = Format(Netamounttax - vgrosstotal + NetAmount - DiscountVal + FrighT + vAddTxtAmount + vCsTaxTotal + vItmTaxTotal, "########0.00")

            ' When the RoundedValue setting is 1 or 2, the round-off is the rounded total minus
            ' the exact total. Any other setting shows 0.00.
            If Val(GetParameterDataTable("RoundedValue", False, 0)) = 0 Then
                frmpur.Text46.Text = "0.00"
            ElseIf Val(GetParameterDataTable("RoundedValue", False, 0)) = 1 Then

                frmpur.Text46.Text = Format(RoundT(vAmt, "RoundedValue") - vAmt, "########0.00")
            ElseIf Val(GetParameterDataTable("RoundedValue", False, 0)) = 2 Then
                frmpur.Text46.Text = Format(RoundT(vAmt, "RoundedValue") - vAmt, "########0.00")
            Else
                frmpur.Text46.Text = "0.00"
            End If
            ' The displayed total is always passed through RoundT, whatever the setting chosen
            ' above.
            frmpur.Text14.Text = Format(RoundT(vAmt, "RoundedValue"), "########0.00")

        End If

    End Sub

End Module
