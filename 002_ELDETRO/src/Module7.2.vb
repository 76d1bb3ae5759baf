' Asks the user to confirm, then recomputes a bill's line discounts from a combined cash-discount
' percentage and rewrites the grid and the bill totals. The percentage comes from
' dmCalculateMultiDiscountBasedOnPlan, using the sale plan and four discount fields, and is turned
' into an amount per 100 of gross. Each grid row whose product is not flagged nodiscount gets a
' new tax figure, a TaxCal_NET result, a copy of the common discount fields, and a new rate and
' line value. Flagged rows keep their figures but still count toward the totals. The totals then
' set the net amount, whose rounding depends on the RoundedValue field of Mytable328.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access
Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Partial Module Module7
    Public Sub CashDisAfterBillForm(ByRef asFrm As Object)
        ' Under On Error Resume Next, a failing step such as a missing product row or an
        ' unreadable grid cell is skipped, and the loop goes on with whatever values the variables
        ' already hold.
        On Error Resume Next
        Dim MktCharges As Double
        Dim BadDebtsPer As Double
        Dim Vat As Double
        Dim VatPer As Double
        Dim AdditionalTax As Double
        Dim SalePrice As Double
        Dim SalePriceInclVat As Double
        Dim BadDebtsAmt As Double
        Dim rs1 As Dao.Recordset
        Dim GrossVal As Double
        Dim CashAmt As Double
        Dim TotDiscVatApp As Double
        Dim CashPer As Single
        Dim Taxrate As String
        Dim Tradeper As Double
        Dim SummaryTrType As String
        Dim Cess As Double
        Dim TotCess As Double
        Dim ExCessAmt As Double
        Dim MQty As Double
        Dim MQty1 As Double
        Dim MQty2 As Double
        Dim NoDiscount As Object
        Dim VatCalculation As Double
        Dim GridVal As Object
        Dim I As Integer
        Dim r As Integer
        Dim Msg1 As String
        Dim Amt As Object
        Msg1 = Space(4) & "Are You Sure To Change Discount Structure ?"
        Amt = MsgBox(Msg1, vbYesNo + vbQuestion)
        TotDiscVatApp = 0
        TotCess = 0
        If Amt = vbYes Then
            ' Text32 holds the combined percentage, and CashPer is read back from that field so
            ' the value shown and the value used agree.
            asFrm.Text32.Text = dmCalculateMultiDiscountBasedOnPlan(asFrm, asFrm.txtSalePlan.Text, Val(asFrm.txtDiscCommon(4).Text), Val(asFrm.txtDiscCommon(5).Text), Val(asFrm.txtDiscCommon(6).Text), Val(asFrm.txtDiscCommon(7).Text))
            CashPer = Val(asFrm.Text32.Text)
            GrossVal = 100
            VatCalculation = 0
            If CashPer = 0 Then GoTo NoData
            ' The discount is expressed on a gross of 100, so CashPer 5 gives Vat = 5 / 100 * 100
            ' = 5.
            Vat = CashPer / 100 * GrossVal
NoData:
            VatCalculation = Vat
            Mytable70.Index = "taxplan1"
            For r = 0 To asFrm.ListGrid.Rows - 1
                I = 0
                MktCharges = 0
                Tradeper = 0
                SalePriceInclVat = 0
                NoDiscount = 0
                With Db
                    ' Column 23 holds the product number used to look up the nodiscount flag, and
                    ' Val turns it into a number before it is put into the query text.
                    rs1 = .OpenRecordset("select product.nodiscount from product where pno1 = " & Val(asFrm.ListGrid.TextMatrix(r, 23)).ToString.Trim, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rs1.Fields("nodiscount").Value <> "" Then
                        NoDiscount = rs1.Fields("nodiscount").Value
                    End If
                End With
                ' Rows with a positive flag keep their existing column 14 and column 16 values,
                ' which are only added to the two totals.
                If NoDiscount > 0 Then
                    TotDiscVatApp = TotDiscVatApp + Val(asFrm.ListGrid.TextMatrix(r, 14))
                    TotCess = TotCess + Val(asFrm.ListGrid.TextMatrix(r, 16))
                Else
                    Taxrate = asFrm.ListGrid.TextMatrix(r, 9)
                    AdditionalTax = Val(asFrm.ListGrid.TextMatrix(r, 14))
                    VatPer = Val(asFrm.ListGrid.TextMatrix(r, 8))
                    ' Column 8 is scaled by the per-100 discount, so column 8 at 12 with
                    ' VatCalculation 5 gives 12 * 5 / 100 = 0.60.
                    AdditionalTax = Format(VatPer * VatCalculation / 100, "########0.00")
                    ' A non-zero column 29 takes the place of column 2 as the second TaxCal_NET
                    ' argument.
                    If Val(asFrm.ListGrid.TextMatrix(r, 29)) <> 0 Then
                        Cess = Val(asFrm.ListGrid.TextMatrix(r, 29))
                    Else
                        Cess = Val(asFrm.ListGrid.TextMatrix(r, 2))
                    End If
                    ' TaxCal_NET takes columns 3, 4, 5, 9 and 18 together with CashPer, and its
                    ' result goes to column 16 and into TotCess.
                    SalePriceInclVat = TaxCal_NET(Val(asFrm.ListGrid.TextMatrix(r, 3)), Cess, Val(asFrm.ListGrid.TextMatrix(r, 4)), Val(asFrm.ListGrid.TextMatrix(r, 5)), CashPer, asFrm.ListGrid.TextMatrix(r, 9), 0, 0, 0, 0, Val(asFrm.ListGrid.TextMatrix(r, 18)), 0, 0, "", False)
                    asFrm.ListGrid.TextMatrix(r, 16) = Format(SalePriceInclVat, "########0.00")
                    asFrm.ListGrid.TextMatrix(r, 14) = Format(AdditionalTax, "########0.00")
                    asFrm.ListGrid.TextMatrix(r, 7) = Format(VatCalculation, "########0.00###")
                    asFrm.ListGrid.TextMatrix(r, 17) = SummaryTrType
                    asFrm.ListGrid.TextMatrix(r, 30) = "0"
                    asFrm.ListGrid.TextMatrix(r, 31) = "0"
                    asFrm.ListGrid.TextMatrix(r, 46) = Val(asFrm.txtDiscCommon(4).Text) '= Trade
                    asFrm.ListGrid.TextMatrix(r, 47) = Val(asFrm.txtDiscCommon(12).Text) '=bd
                    asFrm.ListGrid.TextMatrix(r, 48) = Val(asFrm.txtDiscCommon(5).Text) '= cd
                    asFrm.ListGrid.TextMatrix(r, 49) = Val(asFrm.txtDiscCommon(13).Text) '=dd
                    asFrm.ListGrid.TextMatrix(r, 50) = Val(asFrm.txtDiscCommon(6).Text) '=qd for multi disc
                    asFrm.ListGrid.TextMatrix(r, 51) = Val(asFrm.txtDiscCommon(14).Text)
                    asFrm.ListGrid.TextMatrix(r, 52) = Val(asFrm.txtDiscCommon(7).Text) '=vd
                    asFrm.ListGrid.TextMatrix(r, 53) = Val(asFrm.txtDiscCommon(15).Text)
                    asFrm.ListGrid.TextMatrix(r, 54) = Val(asFrm.txtDiscCommon(0).Text) '=hd
                    asFrm.ListGrid.TextMatrix(r, 55) = Val(asFrm.txtDiscCommon(1).Text) '= sc
                    asFrm.ListGrid.TextMatrix(r, 56) = Val(asFrm.txtDiscCommon(2).Text) '= AddD1 for multi disc
                    asFrm.ListGrid.TextMatrix(r, 57) = Val(asFrm.txtDiscCommon(3).Text)
                    TotDiscVatApp = TotDiscVatApp + AdditionalTax
                    TotCess = TotCess + SalePriceInclVat
                    MQty = Val(asFrm.ListGrid.TextMatrix(r, 3))
                    MQty1 = Val(asFrm.ListGrid.TextMatrix(r, 4))
                    MQty2 = Val(asFrm.ListGrid.TextMatrix(r, 5))
                    ' GrossVal is reused here as the line gross, column 3 times column 4, so its
                    ' earlier value of 100 no longer applies.
                    GrossVal = MQty * MQty1
                    ' Columns 13 and 25 are added to AdditionalTax only after it has been written
                    ' to column 14 and summed, so they change the rate below and nothing else.
                    If Val(asFrm.ListGrid.TextMatrix(r, 13)) <> 0 Or Val(asFrm.ListGrid.TextMatrix(r, 25)) <> 0 Then
                        AdditionalTax = Format(Val(AdditionalTax) + Val(asFrm.ListGrid.TextMatrix(r, 13)) + Val(asFrm.ListGrid.TextMatrix(r, 25)), "#######0.00")
                    End If
                    ' The line amount is spread over the quantities in columns 4 and 5 together,
                    ' so columns 3 = 10, 4 = 6, 5 = 0, a TaxCal_NET result of 2 and AdditionalTax
                    ' of 3 give (60 + 2 - 3) / 6 = 9.83.
                    CashAmt = (GrossVal + SalePriceInclVat - AdditionalTax) / (MQty1 + MQty2)
                    GridVal = Format(CashAmt, "########0.00##")
                    ' Passing the rate through Format and back through Val limits it to four
                    ' decimals, so column 11 is the shown rate times the quantity.
                    GridVal = Val(GridVal)
                    asFrm.ListGrid.TextMatrix(r, 10) = Format(GridVal, "#######0.00##")
                    asFrm.ListGrid.TextMatrix(r, 11) = Format(GridVal * (MQty1 + MQty2), "#######0.00")
                End If
            Next
            GrossVal = Val(asFrm.Text12.Text)
            ExCessAmt = Val(asFrm.Text31.Text)
            BadDebtsPer = Val(asFrm.Text10.Text)
            BadDebtsAmt = Val(asFrm.ExAText.Text)
            asFrm.Text4.Text = Format(TotDiscVatApp, "########0.00")
            asFrm.Text40.Text = Format(TotCess, "########0.00")
            SalePrice = 0
            ' The net amount is Text12 minus the tax total, plus the TotCess total, minus Text10,
            ' plus Text31, plus ExAText.
            SalePrice = Format(GrossVal - TotDiscVatApp + TotCess - BadDebtsPer + ExCessAmt + BadDebtsAmt, "########0.00")
            ' When RoundedValue is 1 or 2, Text52 shows the gap between RoundT's result and the
            ' net amount; any other value shows 0.00.
            If Mytable328.Fields("RoundedValue").Value = 0 Then
                asFrm.Text52.Text = "0.00"
            ElseIf Mytable328.Fields("RoundedValue").Value = 1 Then
                asFrm.Text52.Text = Format(RoundT(SalePrice, "RoundedValue") - SalePrice, "########0.00")
            ElseIf Mytable328.Fields("RoundedValue").Value = 2 Then
                asFrm.Text52.Text = Format(RoundT(SalePrice, "RoundedValue") - SalePrice, "########0.00")
            Else
                asFrm.Text52.Text = "0.00"
            End If
            ' Text14 receives the RoundT result whichever branch set Text52.
            asFrm.Text14.Text = Format(RoundT(SalePrice, "RoundedValue"), "########0.00")
        End If
    End Sub
End Module
