' Reapplies a changed cash discount to each discountable row of a purchase bill's item grid, then
' rebuilds the bill totals. After a Yes/No confirmation, each row's "a+b" discount string in
' column 33 has one side replaced by the value typed in target. The row's discount amount, tax
' (from pms.TaxCal_NET) and net unit rate are then recomputed, and the tax breakdown is passed to
' mdlTaxDetails.pmsSetTaxDetails. Row discounts and taxes are summed into the form's total boxes,
' and the grand total is built from those sums plus the form's other charge boxes and rounded
' through pms.RoundT.
Imports pmsCommonnet4v2.pmsCommon
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop.Access
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Web.UI

Partial Module Module15000
    ''' <summary>
    ''' OnTxtDis = 1 puts target's text in the part before "+"; any other value puts it in the part
    ''' after. frmpur is late-bound, so a missing control or grid column only shows up at run time.
    ''' </summary>
    Sub CashDisAfterBillFormSinglePUR(ByVal frmpur As Object, ByVal target As Object, ByVal OnTxtDis As Integer)
        ' A runtime error moves on to the next statement. For example, if the product query
        ' returns no row, reading nodiscount fails, intNoDis keeps the 0 set for that row, and the
        ' row is repriced as discountable.
        On Error Resume Next

        Dim fgtotfreight As Double
        Dim fgtotOctroi As Double
        Dim fggodowntran As Double
        Dim fgTotalBillAmt As Double

        Dim C As Double, dblAmount As Double

        Dim stRefNo As String = String.Empty
        Dim stTask As String = String.Empty
        Dim stDis As String = String.Empty

        Dim iPos As Integer
        Dim stddis As String = String.Empty
        Dim dblQty As Double
        Dim rs As Dao.Recordset

        Dim intNoDis As Integer
        Dim fglinedis As Double, fgbilldis As Double
        Dim myq As MsgBoxResult

        Dim dblDiscountAmt As Double
        Dim StrTaxPlan As String = String.Empty
        Dim j As Integer
        Dim dblRate As Double, dblTotAmt As Double
        Dim dblRateLoop As Double, dblTotAmtLoop As Double
        Dim sngBDis As Single
        Dim varBookAmount As Double
        Dim dblBDA As Double
        Dim stTaxCalcDetails As String = String.Empty
        Dim intShowTaxCalcDetails As Integer
        Dim dblPdis As Double
        myq = MsgBox("    Are You Sure To Change Discount Structure ?" _
            , MsgBoxStyle.Question + _
            MsgBoxStyle.YesNo)
        ' These sums cover every grid row, including rows whose stored values are left unchanged.
        Dim mTotalAmt = 0.0, mTotalTax As Double = 0.0
        If myq = MsgBoxResult.Yes Then
            pms.Mytable70.Index = "taxplan1"
            For j = 1 To frmpur.MSHFlexItemList.Rows - 1
                intNoDis = 0
                rs = pms.Db.OpenRecordset("select product.nodiscount from product where pno1 = " & Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 38)), Dao.RecordsetTypeEnum.dbOpenDynaset)
                If Val(rs.Fields("nodiscount").Value.ToString) <> "" Then intNoDis = Val(rs.Fields("nodiscount").Value.ToString)
                ' Rows whose product is flagged nodiscount keep their stored discount (column 32)
                ' and tax (column 34), and those values still count toward the totals.
                If intNoDis > 0 Then
                    mTotalAmt += Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 32))
                    mTotalTax += Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 34))
                Else

                    stDis = frmpur.MSHFlexItemList.get_TextMatrix(j, 33)

                    ' stRefNo and stTask are declared outside the loop. A row whose column 33 has
                    ' no "+" therefore reuses the parts split from an earlier row, or empty
                    ' strings if no earlier row was split.
                    iPos = InStr(stDis, "+", CompareMethod.Binary)
                    If iPos > 0 Then
                        stRefNo = Mid(stDis, 1, iPos - 1)
                        stTask = Mid(stDis, iPos + 1)
                    End If


                    If OnTxtDis = 1 Then
                        frmpur.Text37.Text = target.Text.ToString.Trim + "+" + stTask.Trim
                        stddis = target.Text.ToString.Trim + "+" + stTask.Trim

                    Else
                        frmpur.Text37.Text = stRefNo.Trim + "+" + target.Text.ToString.Trim
                        stddis = stRefNo.Trim + "+" + target.Text.ToString.Trim
                    End If

                    ' Val stops at the first character that cannot continue a number, so only the
                    ' part before "+" becomes the percentage: "5+2" gives 5. Text37 ends up
                    ' holding the last repriced row's string.
                    sngBDis = Val(frmpur.Text37.Text)


                    ' With dblRate fixed at 100, fgbilldis equals sngBDis, so the line discount is
                    ' the same percentage.
                    dblRate = 100
                    fgbilldis = 0.0
                    If sngBDis <> 0 Then fgbilldis = (sngBDis / 100) * dblRate
                    fglinedis = fgbilldis

                    varBookAmount = 0.0
                    intShowTaxCalcDetails = 0
                    dblPdis = 0.0
                    dblBDA = 0.0

                    StrTaxPlan = frmpur.MSHFlexItemList.get_TextMatrix(j, 12)
                    dblDiscountAmt = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 32))
                    dblQty = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 9))

                    ' Example: column 9 = 200 with a 5 percent discount gives 200 * 5 / 100 =
                    ' 10.00. This replaces the value just read from column 32.
                    dblDiscountAmt = Format(dblQty * fglinedis / 100, "########0.00")
                    ' Column 29 is the amount passed to the tax calculation when it is nonzero;
                    ' otherwise column 2 is used.
                    If Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 29)) = 0 Then
                        dblAmount = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 2))
                    Else
                        dblAmount = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 29))
                    End If
                    stTaxCalcDetails = String.Empty

                    Dim dblRate1 As Double = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 3))
                    Dim dblTotAmt1 As Double = dblAmount
                    Dim dblRate3 As Double = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 4))
                    Dim dblTotAmt3 As Double = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 5))
                    Dim sngBasicDis As Single = sngBDis
                    Dim StrTaxPlan1 As String = StrTaxPlan
                    Dim varPTD As Double = 0.0
                    Dim intPTDFlg As Integer = 0
                    Dim varPCS As Double = 0.0
                    Dim varFree As Double = 0.0
                    ' The returned tax goes to column 34. stTaxCalcDetails, emptied just before,
                    ' is then passed to pmsSetTaxDetails along with Text26, Text52 and the row's
                    ' columns 0, 38, 1 and 60.
                    dblBDA = pms.TaxCal_NET(dblRate1, dblTotAmt1, dblRate3, dblTotAmt3, sngBasicDis, StrTaxPlan1, varPTD, intPTDFlg, varPCS, varFree, Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 39)), 0.0, 0.0, stTaxCalcDetails, True)
                    Call mdlTaxDetails.pmsSetTaxDetails(frmpur.pmsFrmTaxDetail_PUR, "PUR", CStr(frmpur.Text26.Text.Trim), CStr(frmpur.Text52.Text), CStr(frmpur.MSHFlexItemList.get_TextMatrix(j, 0)), CInt(frmpur.MSHFlexItemList.get_TextMatrix(j, 38)), _
                     CStr(frmpur.MSHFlexItemList.get_TextMatrix(j, 1)), CInt(frmpur.MSHFlexItemList.get_TextMatrix(j, 60)), stTaxCalcDetails)
                    frmpur.MSHFlexItemList.set_TextMatrix(j, 34, Format(dblBDA, "########0.00"))


                    frmpur.MSHFlexItemList.set_TextMatrix(j, 32, Format(dblDiscountAmt, "########0.00"))
                    frmpur.MSHFlexItemList.set_TextMatrix(j, 7, Format(fglinedis, "########0.00###"))

                    frmpur.MSHFlexItemList.set_TextMatrix(j, 33, stddis)

                    mTotalTax = mTotalTax + dblBDA
                    mTotalAmt = mTotalAmt + dblDiscountAmt

                    ' dblQty and dblRateLoop are reused here for columns 4 and 5. The net unit
                    ' rate spreads gross (column 3 times column 4) plus tax minus discount over
                    ' columns 4 and 5 together. Example: 10 * 100 = 1000, tax 18, discount 10 and
                    ' column 5 = 0 give 1008 / 100 = 10.08.
                    dblRate = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 3))
                    dblQty = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 4))
                    dblRateLoop = Val(frmpur.MSHFlexItemList.get_TextMatrix(j, 5))

                    dblTotAmt = dblRate * dblQty
                    dblTotAmtLoop = (dblTotAmt + dblBDA - dblDiscountAmt) / (dblQty + dblRateLoop)
                    ' Format followed by Val rounds the rate to at most four decimals, so column
                    ' 17 is computed from the rounded rate: 10.08 * 100 = 1008.00.
                    dblTotAmtLoop = Format(dblTotAmtLoop, "########0.00##")
                    dblTotAmtLoop = Val(dblTotAmtLoop)
                    frmpur.MSHFlexItemList.set_TextMatrix(j, 16, Format(dblTotAmtLoop, "#######0.00##"))

                    frmpur.MSHFlexItemList.set_TextMatrix(j, 17, Format(dblTotAmtLoop * (dblQty + dblRateLoop), "#######0.00"))
                End If
            Next
            dblAmount = Val(frmpur.Text12.Text)
            dblTotAmt = Val(frmpur.Text25.Text)
            C = Val(frmpur.Text10.Text)
            fgtotOctroi = Val(frmpur.Text63.Text)
            fggodowntran = Val(frmpur.Text189.Text)
            fgtotfreight = Val(frmpur.Text44.Text)
            frmpur.Text43.Text = Format(mTotalAmt, "########0.00")
            frmpur.Text42.Text = Format(mTotalTax, "########0.00")

            fgTotalBillAmt = 0.0
            ' Text10 is the only extra box subtracted; Text25, Text63, Text189 and Text44 are
            ' added. Example: Text12 = 5000, discount total 100, tax total 450, Text10 = 50 and
            ' zeros elsewhere give 5300.00.
            fgTotalBillAmt = Format((dblAmount - mTotalAmt + mTotalTax - C + dblTotAmt + fgtotOctroi + fggodowntran + fgtotfreight), "########0.00")

            ' Text46 shows the rounding difference only when the godown parameter is nonzero and
            ' RoundedValue is 1 or 2; otherwise it shows 0.00.
            If Val(GetParameterDataTable("godown", False, 0)) = 0 Then
                frmpur.Text46.Text = "0.00"
            Else
                If Val(GetParameterDataTable("RoundedValue", False, 0)) = 1 Then
                    frmpur.Text46.Text = Format(pms.RoundT(fgTotalBillAmt, "RoundedValue") - fgTotalBillAmt, "########0.00")
                Else
                    If Val(GetParameterDataTable("RoundedValue", False, 0)) = 2 Then
                        frmpur.Text46.Text = Format(pms.RoundT(fgTotalBillAmt, "RoundedValue") - fgTotalBillAmt, "########0.00")
                    Else
                        frmpur.Text46.Text = "0.00"
                    End If
                End If
            End If

            ' Text14 receives the RoundT result even when Text46 shows 0.00.
            frmpur.Text14.Text = Format(pms.RoundT(fgTotalBillAmt, "RoundedValue"), "########0.00")
        End If
    End Sub
End Module
