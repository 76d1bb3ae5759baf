' Recalculates each discountable row of a bill item grid after the user changes one half of a
' two-part discount entry, then rebuilds the bill's discount, tax and rounded amount on the form.
' The routine walks the grid rows and checks each product's nodiscount flag in the database. For
' rows that take a discount, it rewrites the discount amount, tax and per-unit net figures using
' TaxCal_NET and pmsSetTaxDetails. Totals gathered in the loop are combined with other amounts
' read from the form's text boxes. Nothing on the form changes unless the user answers Yes to the
' confirmation prompt.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop

Partial Module Module1201
    ''' <summary>
    ''' frmTIN must expose MSHFlexItemList and the numbered text boxes used below. target supplies
    ''' the new discount number; OnTxtDis = 1 puts it before the plus sign, and any other value puts
    ''' it after.
    ''' </summary>
    Public Sub CashDisAfterBillFormSingleTIN(ByRef frmTIN As Object, ByRef target As Object, ByRef OnTxtDis As Integer)
        ' A failing statement, such as a missing product row or a non-numeric part in column 33,
        ' is skipped and the next statement runs, so the loop never stops early.
        On Error Resume Next
        Dim dblBillDiscount As Double
        Dim DblKKC As Double
        Dim dblAgeValue As Double
        Dim dblNoBillValue As Double
        Dim dblSchValue As Double
        Dim dblGodownDisPercentL As Double
        Dim dblFreeAmt As Double
        Dim dblNetVal As Double
        Dim dblValue As Double
        Dim dblDisPercent As Double
        Dim tmpIncluPer As Double
        Dim ItemRate As Double
        Dim curQty As Double
        Dim lngr As Integer
        Dim SalesPerAmt As Object
        Dim intFreeBet As Integer
        Dim OrgDblSalesAmt As Double
        Dim strTINY As String = ""
        Dim TINS As Integer
        Dim TINY As Integer
        Dim i As Integer
        Dim ws As Object
        Dim rstNoDis As Access.Dao.Recordset
        Dim NoDisFlag As Integer
        Dim countF As Integer
        Dim dblTotTaxProv As Double
        Dim dblTotValue As Double
        Dim intTemp As MsgBoxResult
        Dim sMsg As String
        Dim intStyle As Integer
        sMsg = ""
        intStyle = vbYesNo + vbQuestion

        sMsg = Space(4) & "Are You Sure To Change Discount Structure ?"
        intTemp = MsgBox(sMsg, intStyle)

        dblTotValue = 0
        dblTotTaxProv = 0

        Dim dblExciseAmt As Double
        Dim dblDisPerQty As Single
        Dim dblRate As Double
        Dim curGrossVal As Double
        Dim dblProduct As Double
        Dim dblCurTaxCalcu As Double
        Dim strVat_Cst As String = ""
        If intTemp = vbYes Then

            mytable70.Index = "taxplan1"

            ' The loop starts at grid row 1 and leaves row 0 untouched.
            For countF = 1 To frmTIN.MSHFlexItemList.Rows - 1

                NoDisFlag = 0
                rstNoDis = Db.OpenRecordset("select product.nodiscount from product where pno1 = " & Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 38)).ToString.Trim)

                If rstNoDis.Fields("nodiscount").Value <> "" Then
                    NoDisFlag = rstNoDis.Fields("nodiscount").Value
                End If

                ' A positive nodiscount value leaves the row as it is, but its existing amount
                ' (column 32) and tax (column 34) still count toward the totals.
                If NoDisFlag > 0 Then
                    dblTotValue = dblTotValue + Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 32))
                    dblTotTaxProv = dblTotTaxProv + Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 34))
                Else

                    ' Column 33 holds two numbers joined by a plus sign; "10+5" gives TINY 10 and
                    ' TINS 5.
                    ws = frmTIN.MSHFlexItemList.get_TextMatrix(countF, 33)
                    i = InStr(ws, "+")
                    If i > 0 Then
                        TINY = CInt(Mid(ws, 1, i - 1))
                        TINS = CInt(Mid(ws, i + 1))
                    End If

                    ' Only one half is replaced: with OnTxtDis = 1 and target 12, "10+5" becomes
                    ' "12+5", otherwise "10+12". Text37 shows the result, while column 33 is later
                    ' written back with its original text.
                    If OnTxtDis = 1 Then
                        frmTIN.Text37.Text = Val(target.Text).ToString().Trim + "+" + Val(TINS).ToString().Trim
                        strTINY = Val(target.Text).ToString().Trim + "+" + Val(TINS).ToString().Trim
                    Else
                        frmTIN.Text37.Text = Val(TINY).ToString().Trim + "+" + Val(target.Text).ToString().Trim
                        strTINY = Val(TINY).ToString().Trim + "+" + Val(target.Text).ToString().Trim
                    End If

                    ' Val stops reading at the plus sign, so only the first part becomes the
                    ' percent: "12+5" gives 12.
                    dblDisPerQty = Val(frmTIN.Text37.Text)
                    OrgDblSalesAmt = 100

                    intFreeBet = 0

                    If dblDisPerQty <> 0 Then
                        ' OrgDblSalesAmt is 100 here, so the expression reduces to the percent
                        ' itself. Storing it in an Integer rounds it, so 12.4 becomes 12.
                        intFreeBet = (dblDisPerQty / 100 * OrgDblSalesAmt)
                    End If

                    SalesPerAmt = intFreeBet
                    lngr = 0
                    dblRate = 0
                    curGrossVal = 0
                    dblCurTaxCalcu = 0
                    strVat_Cst = frmTIN.MSHFlexItemList.get_TextMatrix(countF, 12)
                    curQty = Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 32))

                    ItemRate = Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 9))

                    ' curQty now holds the row's discount amount. A rate of 250 (column 9) at 12
                    ' percent gives 30.00, which replaces column 32.
                    curQty = CStr(Format((ItemRate * SalesPerAmt) / 100, "########0.00"))

                    ' Column 29 is the excise amount when it is non-zero; otherwise column 2 is
                    ' used.
                    If Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 29)) <> 0 Then
                        dblExciseAmt = Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 29))
                    Else
                        dblExciseAmt = Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 2))
                    End If

                    Dim strTaxDescDetail As String
                    strTaxDescDetail = ""

                    ' strTaxDescDetail starts empty and is passed to TaxCal_NET, then to
                    ' pmsSetTaxDetails together with this row's identifying columns.
                    dblCurTaxCalcu = TaxCal_NET(Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 3)), dblExciseAmt, Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 4)), Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 5)), dblDisPerQty, frmTIN.MSHFlexItemList.get_TextMatrix(countF, 12), 0, 0, 0, 0, Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 39)), 0, 0, strTaxDescDetail, True)

                    pmsSetTaxDetails(frmTIN.pmsFrmTaxDetail_TIN, "TIN", frmTIN.Text26.Text.Trim, frmTIN.Text45.Text, frmTIN.MSHFlexItemList.get_TextMatrix(countF, 0), frmTIN.MSHFlexItemList.get_TextMatrix(countF, 38), frmTIN.MSHFlexItemList.get_TextMatrix(countF, 1), frmTIN.MSHFlexItemList.get_TextMatrix(countF, 56), strTaxDescDetail)

                    frmTIN.MSHFlexItemList.set_TextMatrix(countF, 34, Format(dblCurTaxCalcu, "########0.00"))
                    frmTIN.MSHFlexItemList.set_TextMatrix(countF, 32, Format(curQty, "########0.00"))
                    frmTIN.MSHFlexItemList.set_TextMatrix(countF, 7, Format(SalesPerAmt, "########0.00###"))
                    frmTIN.MSHFlexItemList.set_TextMatrix(countF, 33, ws)

                    dblTotValue = dblTotValue + curQty
                    dblTotTaxProv = dblTotTaxProv + dblCurTaxCalcu

                    tmpIncluPer = Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 3))
                    dblDisPercent = Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 4))
                    dblValue = Val(frmTIN.MSHFlexItemList.get_TextMatrix(countF, 5))

                    ' The net per unit is (column 3 × column 4 + tax − discount) / (column 4 +
                    ' column 5). With 100, 10, 0, tax 50 and discount 30 this gives (1000 + 50 −
                    ' 30) / 10 = 102.
                    OrgDblSalesAmt = tmpIncluPer * dblDisPercent

                    dblNetVal = (OrgDblSalesAmt + dblCurTaxCalcu - curQty) / (dblDisPercent + dblValue)

                    dblFreeAmt = CDbl(Format(dblNetVal, "########0.00##"))
                    dblFreeAmt = Val(dblFreeAmt)

                    frmTIN.MSHFlexItemList.set_TextMatrix(countF, 16, Format(dblFreeAmt, "#######0.00##"))
                    ' Multiplying the rounded per-unit figure back up gives 1020 for the example
                    ' above.
                    frmTIN.MSHFlexItemList.set_TextMatrix(countF, 17, Format(dblFreeAmt * (dblDisPercent + dblValue), "#######0.00"))

                End If

            Next countF

            ' The bill amount is Text12 minus the discount total plus the tax total, minus Text10,
            ' plus Text25, Text63, txtKOTAmt and Text44. With Text12 at 5000, discount 30, tax 50
            ' and the rest 0, the result is 5020.00.
            OrgDblSalesAmt = Val(frmTIN.Text12.Text)
            dblGodownDisPercentL = Val(frmTIN.Text25.Text)
            dblSchValue = Val(frmTIN.Text10.Text)
            dblNoBillValue = Val(frmTIN.Text63.Text)
            dblAgeValue = Val(frmTIN.txtKOTAmt.Text)
            DblKKC = Val(frmTIN.Text44.Text)

            ' Text43 includes the unchanged amounts of nodiscount rows as well as the newly
            ' computed discounts.
            frmTIN.Text43.Text = Format(dblTotValue, "########0.00")
            frmTIN.Text42.Text = Format(dblTotTaxProv, "########0.00")

            dblBillDiscount = 0
            dblBillDiscount = Format((OrgDblSalesAmt - dblTotValue + dblTotTaxProv - dblSchValue + dblGodownDisPercentL + dblNoBillValue + dblAgeValue + DblKKC), "########0.00")

            ''Start Provision Calculation

            If KbModCommonForAll.GetParameterDataTable("RoundedValue", False, 0) = 0 Then
                ' For RoundedValue 1 or 2, Text46 holds the rounding difference (the RoundT result
                ' minus the unrounded amount). For 0 or any other value it shows 0.00. Text14 then
                ' receives the rounded amount itself.
                frmTIN.Text46.Text = "0.00"
            ElseIf KbModCommonForAll.GetParameterDataTable("RoundedValue", False, 0) = 1 Then
                frmTIN.Text46.Text = Format(RoundT(dblBillDiscount, "RoundedValue") - dblBillDiscount, "########0.00")
            ElseIf KbModCommonForAll.GetParameterDataTable("RoundedValue", False, 0) = 2 Then
                frmTIN.Text46.Text = Format(RoundT(dblBillDiscount, "RoundedValue") - dblBillDiscount, "########0.00")
            Else
                frmTIN.Text46.Text = "0.00"
            End If

            ''end provision calculation

            frmTIN.Text14.Text = Format(RoundT(dblBillDiscount, "RoundedValue"), "########0.00")
        End If

        ' This point is reached on both the Yes and No paths; after a No answer, no grid cell or
        ' text box has been changed.
        dblBillDiscount = 0
        DblKKC = 0
        dblAgeValue = 0
        dblNoBillValue = 0
        dblSchValue = 0
        dblGodownDisPercentL = 0
        dblFreeAmt = 0
        dblNetVal = 0
        dblValue = 0
        dblDisPercent = 0
        tmpIncluPer = 0
        ItemRate = 0
        curQty = 0
        lngr = 0
        SalesPerAmt = Nothing
        intFreeBet = 0
        OrgDblSalesAmt = 0
        strTINY = Nothing
        TINS = 0
        TINY = 0
        i = 0
        ws = Nothing
        rstNoDis = Nothing
        NoDisFlag = 0
        countF = 0
        dblTotTaxProv = 0
        dblTotValue = 0
        intTemp = 0
        sMsg = Nothing
        intStyle = 0
        dblExciseAmt = 0
        dblDisPerQty = 0
        dblRate = 0
        curGrossVal = 0
        dblProduct = 0
        dblCurTaxCalcu = 0
        strVat_Cst = Nothing
    End Sub
End Module
