' Recalculates a purchase form's tax amounts and per-unit rates after a bill discount plan
' changes, but only once the user confirms. Each grid row whose product is not flagged nodiscount
' gets a fresh tax amount from the plan's percentage and a net amount from pms.TaxCal_NET. The
' JSON string passed into that call is then handed to mdlTaxDetails, and the row's per-unit rate
' is backed out of the new amounts. The row amounts are summed into the form's before and after
' tax boxes, then folded with other form amounts into a bill total rounded per the RoundedValue
' parameter.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access.Dao
Imports pmsCommonNet4v2

Partial Module Module1500
    Public Sub CashDisAfterBillFormCHA(ByVal frmpur As Object)

        ' Errors are skipped statement by statement, so a failing lookup or conversion leaves the
        ' affected variable at its prior value instead of stopping the recalculation.
        On Error Resume Next

        Dim t As Double
        Dim NT As Double
        Dim taxtotal As Double
        Dim TNetRate As Double
        Dim NewTotaldisc As Double
        Dim PreBilDisc As Double
        Dim othchg As Double
        Dim DiffAmt As Double
        Dim UnitPrice As Double
        Dim pcnt As Double
        Dim NetRate As Double
        Dim DiffRate As Double
        Dim DiffRateProd As Double
        Dim ProdLineDisc As Double
        Dim Prerate As Double
        Dim DiscAmt As Double
        Dim Prenorate As Double
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim NewTotalTax As Double
        Dim DivAmount As Double
        Dim stname As Double


        Dim store As Integer
        Dim j As Integer
        Dim i As Integer
        Dim prono As Double
        Dim disctable As String
        Dim TotalTax As Double
        Dim PreTotalTax As Double
        Dim prodtotaldiscount As Double
        Dim lnodiscount As Integer
        Dim CalcText As String
        Dim NewGstAmt As Double
        Dim ThirdBy2Json As String

        Dim TaxPer As String
        Dim TaxAmt As Double

        Dim Response As MsgBoxResult
        Dim Erp As MsgBoxStyle
        Dim Message As String = Space(4) & "Are You Sure To Change Discount Structure ?"

        Erp = MsgBoxStyle.Question + MsgBoxStyle.YesNo
        Response = MsgBox(Message, Erp)

        PreTotalTax = 0
        NewTotalTax = 0

        If Response = MsgBoxResult.Yes Then

            ' The plan's combined percentage comes from the plan code and four common discount
            ' boxes; it is shown in Text37 and read back as GstPer.
            frmpur.Text37.Text = dmCalculateMultiDiscountBasedOnPlanPur(frmpur, frmpur.TextPPlan.Text, Val(frmpur.txtDiscCommon(4).Text), Val(frmpur.txtDiscCommon(5).Text), Val(frmpur.txtDiscCommon(6).Text), Val(frmpur.txtDiscCommon(7).Text))
            Dim GstPer As Single = Val(frmpur.Text37.Text)

            ' With t at 100, taxtotal equals GstPer itself (18 gives 18), so NT holds the
            ' percentage; when GstPer is 0, taxtotal keeps its default 0.
            t = 100

            NT = 0
            If GstPer <> 0 Then
                taxtotal = GstPer / 100 * t
            End If
            NT = taxtotal
            pms.Mytable70.Index = "taxplan1"
            For i = 0 To frmpur.ListGrid.Rows - 1

                ' These are reset for each row so nothing carries over from the previous row,
                ' including when the product lookup below fails.
                lnodiscount = 0
                NetRate = 0
                DiscAmt = 0
                prodtotaldiscount = 0
                Dim TmpRs As Microsoft.Office.Interop.Access.Dao.Recordset
                TmpRs = pms.Db.OpenRecordset("select product.nodiscount from product where pno1 = " & Val(frmpur.ListGrid.get_TextMatrix(i, 38)), RecordsetTypeEnum.dbOpenDynaset)
                If TmpRs.Fields("nodiscount").Value <> "" Then
                    lnodiscount = TmpRs.Fields("nodiscount").Value
                End If

                ' Rows flagged nodiscount keep their grid values, but their existing amounts in
                ' columns 18 and 19 still count toward both totals.
                If (lnodiscount > 0) Then
                    PreTotalTax = PreTotalTax + Val(frmpur.ListGrid.get_TextMatrix(i, 18))
                    NewTotalTax = NewTotalTax + Val(frmpur.ListGrid.get_TextMatrix(i, 19))

                Else

                    TaxPer = frmpur.ListGrid.get_TextMatrix(i, 11)
                    NewGstAmt = Val(frmpur.ListGrid.get_TextMatrix(i, 18))
                    UnitPrice = Val(frmpur.ListGrid.get_TextMatrix(i, 9))
                    ' Tax is re-derived from the unit price and the percentage, replacing the
                    ' column 18 value read just above; for example, price 200 at 18 gives 36.00.
                    NewGstAmt = CDbl(Format(UnitPrice * NT / 100, "########0.00"))

                    prono = Val(frmpur.ListGrid.get_TextMatrix(i, 2))
                    NetRate = pms.TaxCal_NET(Val(frmpur.ListGrid.get_TextMatrix(i, 3)), prono, Val(frmpur.ListGrid.get_TextMatrix(i, 4)), Val(frmpur.ListGrid.get_TextMatrix(i, 5)), GstPer, frmpur.ListGrid.get_TextMatrix(i, 11), 0, 0, 0, 0, Val(frmpur.ListGrid.get_TextMatrix(i, 21)), 0, 0, ThirdBy2Json, True)

                    ' Stores this row's tax details under the CHA type, using the JSON string that
                    ' went through TaxCal_NET.
                    mdlTaxDetails.pmsSetTaxDetails(frmpur.pmsFrmTaxDetail_CHA, "CHA", frmpur.Text26.Text.Trim, frmpur.txtPname.Text, frmpur.ListGrid.get_TextMatrix(i, 0), frmpur.ListGrid.get_TextMatrix(i, 38), frmpur.ListGrid.get_TextMatrix(i, 1), frmpur.ListGrid.get_TextMatrix(i, 28), ThirdBy2Json)

                    frmpur.ListGrid.set_TextMatrix(i, 19, Format(NetRate, "########0.00"))
                    frmpur.ListGrid.set_TextMatrix(i, 18, Format(NewGstAmt, "########0.00"))
                    frmpur.ListGrid.set_TextMatrix(i, 7, Format(NT, "########0.00###"))

                    PreTotalTax = PreTotalTax + NewGstAmt
                    NewTotalTax = NewTotalTax + NetRate

                    Prerate = Val(frmpur.ListGrid.get_TextMatrix(i, 3))

                    Prenorate = Val(frmpur.ListGrid.get_TextMatrix(i, 4))

                    DiffRate = Val(frmpur.ListGrid.get_TextMatrix(i, 5))

                    ' The per-unit rate is backed out as (rate × col4 + net − tax) / (col4 +
                    ' col5): rate 50, col4 10, col5 2, net 30 and tax 20 give 510 / 12 = 42.50.
                    ' Column 16 then gets 42.50 × 12 = 510.00.
                    DiffAmt = Prerate * Prenorate
                    DiscAmt = (DiffAmt + NetRate - NewGstAmt) / (Prenorate + DiffRate)

                    ' Format limits the rate to at most four decimals before it is written to
                    ' column 15.
                    NetRate = CDbl(Format(DiscAmt, "########0.00##"))

                    NetRate = Val(NetRate)
                    frmpur.ListGrid.set_TextMatrix(i, 15, Format(NetRate, "#######0.00##"))
                    frmpur.ListGrid.set_TextMatrix(i, 16, Format(NetRate * (Prenorate + DiffRate), "#######0.00"))

                End If

            Next i

            pcnt = Val(frmpur.Text41.Text)

            DiscAmt = Val(frmpur.Text25.Text)

            ProdLineDisc = Val(frmpur.Text10.Text)

            PreBilDisc = Val(frmpur.Text63.Text)

            othchg = Val(frmpur.Text44.Text)

            frmpur.Text43.Text = Format(PreTotalTax, "########0.00")
            frmpur.Text42.Text = Format(NewTotalTax, "########0.00")

            NetRate = 0
            ' The bill total takes Text41, swaps the old tax total for the new one, subtracts
            ' Text10 and adds Text25, Text63 and Text44. Format rounds it to two decimals and the
            ' string is converted back to Double.
            NetRate = Format(pcnt - PreTotalTax + NewTotalTax - ProdLineDisc + DiscAmt + PreBilDisc + NewTotaldisc + othchg, "########0.00")

            ' Text46 shows the rounding difference only for RoundedValue modes 1 and 2; any other
            ' value shows 0.00.
            If Val(KbModCommonForAll.GetParameterDataTable("RoundedValue", False, 0)) = 0 Then
                frmpur.Text46.Text = "0.00"
            Else
                If Val(KbModCommonForAll.GetParameterDataTable("RoundedValue", False, 0)) = 1 Then
                    frmpur.Text46.Text = Format(pms.RoundT(NetRate, "RoundedValue") - NetRate, "########0.00")
                ElseIf Val(KbModCommonForAll.GetParameterDataTable("RoundedValue", False, 0)) = 2 Then
                    frmpur.Text46.Text = Format(pms.RoundT(NetRate, "RoundedValue") - NetRate, "########0.00")
                Else
                    frmpur.Text46.Text = "0.00"
                End If
            End If
            ' Text14 gets the RoundT result whatever the rounding mode.
            frmpur.Text14.Text = Format(pms.RoundT(NetRate, "RoundedValue"), "########0.00")


        End If
    End Sub

End Module
