' Holds shared sale-screen settings as module-level flags, plus small helpers for DAO field
' writes, null-tolerant text and masked time parsing, and a routine that re-applies a single cash
' discount percentage to every line of a saved sale invoice. That routine reads the percentage
' from the form, rewrites each saledetail row's discount, tax, net rate and net amount, and
' rebuilds the invoice's tax-detail rows. It then recomputes the sale header's product-wise
' discount, tax, rounding and gross from the line sums. The order matters: header totals are only
' written after the detail loop has produced the summed discount and tax.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports ADODB
Imports Microsoft.Office.Interop.Access.Dao

Imports Ionic.Zip
Imports System.Reflection
Imports System.Runtime.CompilerServices
Partial Module Module7
    Public useRefundAmountSale As Boolean
    Public useSaleFromShop As Boolean
    Public saleStopOnDiscount As Boolean
    Public asRemoveProductFromFrequentQuantity As Integer
    Public asShowComapnyWiseProductInInvoice As Boolean
    Public asShowSoldProductInInvoice As Boolean


    Public mSaleRateCharge As Double


    Public pmsessgb As New pmsEssGbNet

    Public objRetBal As New pmsPartyInfo

    Private PopupMenuFrm1 As New PopupMenuFrm1


    Public dmStopSaleInvoicePara As Boolean
    Public dmAutoChangeRateOnMrpSalePara As Boolean
    Public dmChangeTaxPlanOnRate As Integer

    Public dmSaleShowTotalCase As Integer

    Public dmSaleBatchAuto As Integer
    Public dmStopSaleBeforePur As Integer

    Public OPENORDERIFSTOCKNILL As Integer
    Public LockStockForPrevOrder As Integer



    Public CREATEPRODIFNOTEXIST As Boolean

    Public SALECASHDISCSTYLE As Integer
    Public useBillSeriesForRetail As Boolean
    Public showSalesManAlways As Integer
    ''' <summary>
    ''' Writes a value into a DAO field only when the field exists and is flagged updatable, so
    ''' read-only or calculated fields are skipped instead of raising a COM error.
    ''' </summary>
    Private Sub dmTrySetDaoFieldValue(ByVal daoField As Microsoft.Office.Interop.Access.Dao.Field, ByVal newValue As Object)
        If daoField Is Nothing Then Return
        ' dbUpdatableField is a bit flag, so masking the Attributes value and comparing to zero
        ' tests just that bit.
        If ((daoField.Attributes And Microsoft.Office.Interop.Access.Dao.FieldAttributeEnum.dbUpdatableField) = 0) Then Return

        ' Both COM and general exceptions are swallowed, so callers get no signal whether the
        ' value was actually stored.
        Try
            daoField.Value = newValue
        Catch comEx As System.Runtime.InteropServices.COMException

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Turns Nothing and DBNull into the fallback (empty by default) and anything else into its
    ''' ToString text, letting callers trim or compare without null checks.
    ''' </summary>
    Private Function dmSafeText(ByVal value As Object, Optional ByVal fallbackValue As String = "") As String
        If value Is Nothing OrElse IsDBNull(value) Then Return fallbackValue
        Return value.ToString()
    End Function

    ''' <summary>
    ''' Parses a time typed into a masked box where unfilled positions show as underscores; for
    ''' example "__:__" reduces to ":" and is rejected, while "10:3_" becomes "10:3" and goes to
    ''' DateTime.TryParse.
    ''' </summary>
    Private Function TryParseMaskedTimeValue(ByVal rawValue As Object, ByRef parsedValue As DateTime) As Boolean
        Dim timeText As String = dmSafeText(rawValue).Trim()
        If timeText = "" Then Return False

        ' Underscores are stripped before any emptiness test, so a mask with no digits entered is
        ' treated as no value.
        timeText = timeText.Replace("_", "").Trim()
        If timeText = ":" OrElse timeText = "::" Then Return False
        ' Catches remnants such as ": " or " : " that hold only separators and spaces, returning
        ' False without calling TryParse.
        If timeText.Replace(":", "").Replace(" ", "").Trim() = "" Then Return False

        Return DateTime.TryParse(timeText, parsedValue)
    End Function
    Public dmSaleLoadFlag As Integer = 0
    Public prdWiseBillingOn As Integer = 0


    Public SalePartyFocusOnLoad As Integer = 0
    Public partyFoodLicName As String = ""

    Public SaleInvNoinProcess As Boolean = False

    Public saleDefSeries As Boolean = False
    Dim CustInfoObject As New pmsPartyProductInformation
    Public invnoRun As Boolean = False

    Public SHOWPRODRETURNINFOSALE As Boolean = False

    Public SHOWCREDITPROD As Boolean = False
    ''' <summary>
    ''' Applies the discount percentage shown on the sale form to every discountable line of the
    ''' invoice in Text5, recomputes tax and net figures per line, rebuilds the tax-detail rows, and
    ''' updates the sale header totals and rounding, then tells the user to reload the bill.
    ''' </summary>
    Public Sub CashDisAfterBill(ByRef asFrm As Object)
        ' Any runtime error continues at the next statement rather than aborting, so Flg can still
        ' be set after a step has failed.
        On Error Resume Next

        Dim dbsaleno As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim dbsaledetail As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sCashDisPer As Double
        Dim sCashDisAmount As Double
        Dim sDisAmount As Double
        Dim sTotalAmount As Double
        Dim sProdWiseDis As Double
        Dim sFrieght As Double
        Dim sCashDis As Double
        Dim sNetInvAmt As Double
        Dim sRoundingAmt As Double
        Dim ssql As String
        Dim invno As String
        Dim msg As String
        Dim ans As MsgBoxResult
        Dim taxper As String
        Dim discount As Double, MRP As Double
        Dim amount As Double
        Dim pdisc As Double = 0
        Dim pdicsAmount As Double
        Dim pdicsAmountt As Double
        Dim sproddis As Double = 0
        Dim sproddis1 As Double = 0
        Dim Flg As Boolean = False

        Dim sTaxPer As Double
        Dim sDisPer As Single

        Dim CashDisAmount As Double = 0

        Dim NetSheme As Double = 0
        Dim NoDisProdFlg As Integer = 0
        Dim NoDisTaxAmt As Double = 0
        Dim NoDisAmt As Double = 0
        Dim tmpProdPNo As Integer = 0

        Dim NoDisTaxableAmt As Double = 0
        Dim GrossAmount As Double = 0

        Dim sInvNo As String = String.Empty
        Dim strSql As String
        Dim gr As Double
        Dim gt As Double

        Dim ast As Double
        Dim asg As Double
        Dim asTotAmt As Double

        Dim asDisAmtProdWise As Double = 0
        Dim asQty As Double
        Dim asFreeQty As Double
        Dim asRate As Double
        Dim asDispAmount As Double
        Dim asDiscount1 As Double
        Dim asDiscount2 As Double
        Dim asDiscount3 As Double
        Dim asDiscount4 As Double
        Dim asProductPos As Integer

        ' Only acts while the form's second button reads "&Modify", and only after the user
        ' answers Yes to the confirmation.
        If asFrm.Command2.Text = "&Modify" Then
            Dim StringText As String
            Dim Style As MsgBoxStyle
            Style = vbYesNo + vbQuestion + vbDefaultButton1
            StringText = Space(4) & "Are You Sure To Change Discount Structure ?"
            ans = MsgBox(StringText, Style)
            sDisAmount = 0
            sTaxPer = 0
            Dim sql As String


            If ans = vbYes Then


                ' With multi-discount enabled, Text32 is first recalculated from the sale plan and
                ' the four discount inputs at indexes 4 to 7, so the percentage read below
                ' reflects those inputs.
                If GetParameterDataTable("multidiscount", False, 0) <> 0 Then

                    asFrm.Text32.Text = dmCalculateMultiDiscountBasedOnPlan(asFrm, asFrm.txtSalePlan.Text,
                                                                         Val(asFrm.txtDiscCommon(4).Text),
                                                                         Val(asFrm.txtDiscCommon(5).Text),
                                                                         Val(asFrm.txtDiscCommon(6).Text),
                                                                         Val(asFrm.txtDiscCommon(7).Text))
                End If

                sDisPer = Val(asFrm.Text32.Text)
                sNetInvAmt = 100
                CashDisAmount = 0

                CashDisAmount = 0
                sCashDisPer = 0
                If sDisPer <> 0 Then


                    ' Because sNetInvAmt is fixed at 100, this reduces to the entered percentage
                    ' itself; for example 5 gives (5 / 100) * 100 = 5.
                    sCashDisPer = (sDisPer / 100) * sNetInvAmt

                End If
                sCashDis = sCashDisPer

                pms.Mytable70.Index = "taxplan1"
                invno = asFrm.Text5.Text.Trim
                ' The invoice number is quoted with doubled apostrophes before being placed in the
                ' SQL text, here and in the detail and delete queries.
                dbsaleno = pms.Db.OpenRecordset("select total, frieght, cashdiscount, prodwisediscount, prodwisetax, roundedoff, gross from sale where invno='" & invno.Trim.Replace("'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)


                sql = "select pno1,discount, discountper, tax, taxper, amount, orgmrp, mrp, rate, quantity, freequantity, orgrate,batchno,ProductPos,NetRate,NetAmount,discount1,discount2,discount3,discount4,discount1Amt, discount2Amt,discount3Amt,discount4Amt,Dis1Conv,Dis2Conv,Dis3Conv,Dis4Conv from saledetail  where invno='" & invno.Trim.Replace("'", "''") & "' order by recpos"
                dbsaledetail = pms.Db.OpenRecordset(sql, RecordsetTypeEnum.dbOpenDynaset)

                If dbsaledetail.RecordCount > 0 Then
                    Dim pFrmTaxDetails As New pmsFrmTaxDetails
                    Dim Sql1 As String
                    ' Existing Sale_TaxAc rows for the invoice are deleted before the loop,
                    ' because the loop collects fresh tax details for every discountable line and
                    ' they are saved together afterwards.
                    Sql1 = "Delete * from Sale_TaxAc where invno='" & invno.Trim.Replace("'", "''") & "'"

                    pms.Db.Execute(Sql1)

                    Do While dbsaledetail.EOF = False

                        Dim dtable As Microsoft.Office.Interop.Access.Dao.Recordset
                        Dim bcd As Integer = 0
                        Dim cshamt As Double = 0
                        Dim Gstr As String
                        Dim GF As Double
                        Dim TotGF As Double = 0
                        Dim xt As Double = 0

                        Dim taxAm As Double = 0
                        Dim x As Double = 0
                        Dim cd As Double = 0
                        cd = 0
                        ' A product with a positive nodiscount value keeps its stored discount and
                        ' tax; those amounts are still added to the running sums so the header
                        ' totals stay complete.
                        dtable = pms.Db.OpenRecordset("select nodiscount from product where pno1 = " & dbsaledetail.Fields("pno1").Value.ToString.Trim, RecordsetTypeEnum.dbOpenDynaset)
                        If dtable.Fields("nodiscount").Value.ToString <> "" Then
                            cd = dtable.Fields("nodiscount").Value
                        End If

                        If cd > 0 Then

                            sDisAmount = sDisAmount + dbsaledetail.Fields("discount").Value
                            sTaxPer = sTaxPer + dbsaledetail.Fields("tax").Value
                        Else
                            taxper = dbsaledetail.Fields("taxper").Value
                            discount = dbsaledetail.Fields("discount").Value
                            amount = dbsaledetail.Fields("amount").Value

                            ' The new line discount is a percentage of the stored line amount,
                            ' rounded to two places; for example amount 1000 at 5 percent gives
                            ' 50.00.
                            discount = Format((amount * sCashDisPer / 100), "########0.00")

                            If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                                Dim dis1Amt As Double = Format((amount * Val(asFrm.txtDiscCommon(8).Text) / 100), "########0.00")
                                Dim dis2Amt As Double = Format((amount * Val(asFrm.txtDiscCommon(9).Text) / 100), "########0.00")
                                Dim dis3Amt As Double = Format((amount * Val(asFrm.txtDiscCommon(10).Text) / 100), "########0.00")
                                Dim dis4Amt As Double = Format((amount * Val(asFrm.txtDiscCommon(11).Text) / 100), "########0.00")

                            End If

                            ' Tax is based on the original MRP when one is stored, falling back to
                            ' the current MRP when orgmrp is zero.
                            If dbsaledetail.Fields("orgmrp").Value <> 0 Then
                                MRP = dbsaledetail.Fields("orgmrp").Value
                            Else
                                MRP = dbsaledetail.Fields("mrp").Value
                            End If
                            ' TaxCal_NET returns the line's tax amount for the new discount
                            ' percentage and fills Gstr, which is passed on to the tax-detail
                            ' record for this line.
                            xt = pms.TaxCal_NET(dbsaledetail.Fields("rate").Value, MRP, dbsaledetail.Fields("quantity").Value, dbsaledetail.Fields("freequantity").Value, sDisPer, dbsaledetail.Fields("taxper").Value, 0, 0, 0, 0, Val(dbsaledetail.Fields("orgrate").Value), 0, 0, Gstr, True)
                            Call mdlTaxDetails.pmsSetTaxDetails(pFrmTaxDetails, "SALE", invno.Trim, "", "", dbsaledetail.Fields("pno1").Value, dbsaledetail.Fields("batchno").Value, dbsaledetail.Fields("ProductPos").Value, Gstr)

                            dbsaledetail.Edit()
                            dbsaledetail.Fields("tax").Value = Format(xt, "########0.00")
                            dbsaledetail.Fields("discount").Value = Format(discount, "########0.00")
                            dbsaledetail.Fields("discountper").Value = Format(sCashDisPer, "########0.00###")


                            Dim cr As Double
                            Dim quan As Double
                            Dim qfree As Double
                            Dim pr As Double
                            cr = dbsaledetail.Fields("rate").Value
                            quan = dbsaledetail.Fields("quantity").Value
                            qfree = dbsaledetail.Fields("freequantity").Value
                            pr = cr * quan
                            Dim gn As Double
                            ' Net rate spreads the charged value over paid plus free units; for
                            ' example rate 100, quantity 10, free 2, tax 45 and discount 50 give
                            ' (1000 + 45 - 50) / 12 = 82.9166.
                            gn = (pr + xt - discount) / (quan + qfree)
                            Dim tnn As Double
                            ' Formatting to at most four decimals and reading back with Val rounds
                            ' the rate, so 82.9166… becomes 82.9167 and the net amount is 82.9167
                            ' * 12 = 995.0004 before DecimalUpto24Num.
                            tnn = Format(gn, "########0.00##")
                            tnn = Val(tnn)
                            dbsaledetail.Fields("NetRate").Value = pms.DecimalUpto24Num(tnn)
                            dbsaledetail.Fields("NetAmount").Value = pms.DecimalUpto24Num(tnn * (quan + qfree))
                            ' In multi-discount mode each line stores the four discount
                            ' percentages from inputs 4 to 7 and the four amounts from inputs 8 to
                            ' 11 exactly as shown on the form.
                            If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                                dbsaledetail.Fields("discount1").Value = Val(asFrm.txtDiscCommon(4).Text)
                                dbsaledetail.Fields("discount2").Value = Val(asFrm.txtDiscCommon(5).Text)
                                dbsaledetail.Fields("discount3").Value = Val(asFrm.txtDiscCommon(6).Text)
                                dbsaledetail.Fields("discount4").Value = Val(asFrm.txtDiscCommon(7).Text)
                                dbsaledetail.Fields("discount1Amt").Value = Val(asFrm.txtDiscCommon(8).Text)
                                dbsaledetail.Fields("discount2Amt").Value = Val(asFrm.txtDiscCommon(9).Text)
                                dbsaledetail.Fields("discount3Amt").Value = Val(asFrm.txtDiscCommon(10).Text)
                                dbsaledetail.Fields("discount4Amt").Value = Val(asFrm.txtDiscCommon(11).Text)

                            End If

                            ' sTaxPer accumulates tax amounts rather than percentages; it becomes
                            ' the header's prodwisetax.
                            sDisAmount = sDisAmount + discount


                            sTaxPer = sTaxPer + xt
                            dbsaledetail.Update()
                        End If
                        dbsaledetail.MoveNext()

                    Loop
                    ' Saves all tax details gathered during the loop in Modify mode, passing the
                    ' detail row count.
                    Call mdlTaxDetails.pmsSaveModifyTaxDetails(pFrmTaxDetails, "Modify", "SALE", invno.Trim, dbsaledetail.RecordCount)
                    pFrmTaxDetails.Close()
                    pFrmTaxDetails.Dispose()
                End If


                ' Total, freight and cash discount come from the stored header, so sCashDis here
                ' replaces the percentage assigned to it earlier.
                sNetInvAmt = dbsaleno.Fields("total").Value
                sFrieght = dbsaleno.Fields("frieght").Value
                sCashDis = dbsaleno.Fields("cashdiscount").Value

                dbsaleno.Edit()
                dbsaleno.Fields("prodwisediscount").Value = Format(sDisAmount, "########0.00")
                dbsaleno.Fields("prodwisetax").Value = Format(sTaxPer, "########0.00")
                sTotalAmount = 0
                sRoundingAmt = 0


                ' Gross before rounding is total minus product discount plus tax minus cash
                ' discount plus freight; for example 1000 - 50 + 45 - 0 + 10 = 1005.00.
                sTotalAmount = Format((sNetInvAmt - sDisAmount + sTaxPer - sCashDis + sFrieght), "########0.00")


                ' RoundedValue 1 and 2 both record the difference between RoundT's result and the
                ' unrounded total; any other setting records zero rounding.
                If pms.Mytable328.Fields("RoundedValue").Value = 0 Then
                    sRoundingAmt = CDbl("0.00")

                ElseIf pms.Mytable328.Fields("RoundedValue").Value = 1 Then

                    sRoundingAmt = Format(pms.RoundT(sTotalAmount, "RoundedValue") - sTotalAmount, "########0.00")


                ElseIf pms.Mytable328.Fields("RoundedValue").Value = 2 Then

                    sRoundingAmt = Format(pms.RoundT(sTotalAmount, "RoundedValue") - sTotalAmount, "########0.00")

                Else

                    sRoundingAmt = CDbl("0.00")

                End If
                dbsaleno.Fields("roundedoff").Value = sRoundingAmt
                ' Gross is always taken through RoundT, whichever branch above set the rounding
                ' amount.
                dbsaleno.Fields("gross").Value = Format(pms.RoundT(sTotalAmount, "RoundedValue"), "########0.00")

                dbsaleno.Update()

                Flg = True
            End If
        End If
        If Flg = True Then
            MsgBox("Discount has been Updated For All The Produts. Please Load Bill Again.")
            ' Clearing Text5 before writing the same invoice number back means the text is
            ' actually changed twice rather than left untouched.
            asFrm.Text5.Text = ""
            asFrm.Text5.Text = invno
            asFrm.Text5.Focus()
            asFrm.Text5.SelectAll()
        Else
            MsgBox("Discount Has Not Been Updated.")
            asFrm.Text5.Focus()

        End If

    End Sub
End Module
