' Takes the selected row of the transfer-in item grid back into the form's entry fields so the
' line can be edited again, then blanks that row and refreshes every total. It stops at once when
' asCheckUsedInvoice reports the invoice as in use. Otherwise it copies each grid column into its
' text box, discount box or tax combo and recomputes the multi-discount. It may also rebuild the
' multi-unit list. Only columns 38, 56 and 57 survive the clearing, and in modify mode column 57
' becomes "D". The module-level curIndexTin and the discount settings dmTinDisFormat,
' dmTinDisDecimal and multiDiscountTIN are shared with the rest of the module.
Imports ADODB
Imports PmsGuidSourceNet4v2
Imports System.Data.SqlClient
Imports System.Net.Http
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.PowerPacks
Imports Newtonsoft.Json

Partial Module Module1201

    ''' <summary>
    ''' frmTIN is late-bound as Object, so every control and member name below is resolved only at
    ''' run time.
    ''' </summary>
    Public Sub dm_TINUPGridItem(ByRef frmTIN As Object) ''22SEP2008
        ' With this handler any failing statement is skipped and execution carries on with the
        ' next one, so a partly filled form is possible.
        On Error Resume Next
        Dim i As Integer, p As Double, x As Integer
        Dim strLockCon As String
        Dim Fld As Control

        With frmTIN
            ' The in-use key is "transferin" plus the invoice text, checked together with this
            ' window's handle.
            strLockCon = "transferin" & frmTIN.Text26.Text
            If asCheckUsedInvoice(strLockCon, frmTIN.Handle.ToInt32) Then Call MsgBox("Current Invoice is being used by another window or another user!" & Chr(13) & _
                    "Operation denied.", MsgBoxStyle.Information, "Invalid Operation") : Exit Sub

            ' curIndexTin is module-level, so the row chosen here stays visible to the module's
            ' other routines after this call.
            curIndexTin = .MSHFlexItemList.Row
            ' Column 33 can hold a two-part discount "a+b", split at the first "+"; for "5+2",
            ' InStr gives 3, so box 4 gets "5" and box 5 gets "2".
            If frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 33).ToString.Trim.Length > 0 Then
                p = Val(frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 26))
                i = InStr(frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 33), "+")
                If i > 0 Then
                    frmTIN.txtDiscCommon(4).Text = Mid(frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 33), 1, i - 1)
                    frmTIN.txtDiscCommon(5).Text = Mid(frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 33), i + 1)
                End If
                frmTIN.Text37.Text = frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 33)
            Else
                ' With no column-33 text, Text37 and discount box 4 fall back to column 7's
                ' numeric value; boxes 4 and 5 are reloaded below from columns 44 and 46.
                frmTIN.Text37.Text = Val(frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 7))
                frmTIN.txtDiscCommon(4).Text = Val(frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 7))
            End If

            ' Text14 is cleared even if the row turns out to be blank and the routine exits next.
            frmTIN.Text14.Text = ""
            With frmTIN
                ' A blank product code in column 0 marks an empty row, and leaving here keeps the
                ' grid row, the totals and the focus untouched.
                If .MSHFlexItemList.TextMatrix(curIndexTin, 0) = "" Then Exit Sub
                .TextPrd.AccessibleDescription = .MSHFlexItemList.TextMatrix(curIndexTin, 38)
                .TextPrd.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 0)

                .Text13.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 1)
                ' The "########0.00" mask always gives at least one integer digit and two
                ' decimals: 0.5 shows as "0.50", and a blank cell (Val gives 0) shows as "0.00".
                .Text23.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 2)), "########0.00")
                .Text8.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 3)), "########0.00")
                .Text22.Text = Val(.MSHFlexItemList.TextMatrix(curIndexTin, 4))
                .Text21.Text = Val(.MSHFlexItemList.TextMatrix(curIndexTin, 5))
                .Text66.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 6)), "########0.00")

                ' Format 1 keeps column 7 as a plain number, rounded when a decimal count is set:
                ' 7.126 with 2 decimals becomes 7.13. Any other format uses the fixed two-decimal
                ' mask.
                If dmTinDisFormat = 1 Then
                    If dmTinDisDecimal > 0 Then
                        .Text37.Text = Math.Round(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 7)), dmTinDisDecimal)
                    Else
                        .Text37.Text = Val(.MSHFlexItemList.TextMatrix(curIndexTin, 7))
                    End If
                Else
                    .Text37.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 7)), "########0.00")
                End If

                .Text1.Text = Val(.MSHFlexItemList.TextMatrix(curIndexTin, 8))
                .Text9.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 9)), "########0.00")  ''value
                .MaskEdBox2.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 10)
                .Text3.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 11)
                .Text49.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 12)
                .Text4.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 13)), "########0.00")
                .Text18.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 14)), "########0.00")
                .Text16.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 15)), "########0.00")
                .Text38.Text = Val(.MSHFlexItemList.TextMatrix(curIndexTin, 16))
                .Text41.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 17)), "########0.00")
                .Text51.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 18)
                .Text53.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 19)
                .txtExcise.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 20)
                .txtlessExForDisc.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 21)
                .Text88.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 22)
                .txtCstSuff.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 23)
                .Text90.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 24)
                .txtExciseAmt.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 25)
                .txtKmas.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 26)
                .txtKOT.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 27)
                .Text188.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 28)), "########0.00")
                .txtOrgMrp.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 29)), "########0.00")
                .Text95.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 30)), "########0.00")
                .Text96.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 31)
                .Text36.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 32)), "########0.00")
                .txtBatchTo.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 33)
                .Text35.Text = Format(Val(.MSHFlexItemList.TextMatrix(curIndexTin, 34)), "########0.00")
                .Text19.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 35)
                .Text24.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 36)
                .txtFalseScheme.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 37)
                .Text2.Text = pms.DecimalUpto24Num(.MSHFlexItemList.TextMatrix(curIndexTin, 39))
                .CmbTax(0).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 40)
                .CmbTax(1).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 41)
                .Label23(16).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 42)
                .Label23(17).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 43)
                .txtProdPack.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 42) '13OCT2007
                ' Text89 still holds its earlier contents here, because it is reloaded from column
                ' 58 only further down. A value with no "+" has no element 1, and that failing
                ' line is skipped.
                Dim tempDisCategory() = Split(.Text89.Text, "+")
                .Text222.Text = tempDisCategory(0)
                .Text223.Text = tempDisCategory(1)
                ' Columns 44 to 55 fill the twelve discount boxes in pairs, and boxes 4 to 7 then
                ' feed the multi-discount recalculation together with the plan text.
                .txtDiscCommon(4).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 44)
                .txtDiscCommon(12).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 45)
                .txtDiscCommon(5).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 46)
                .txtDiscCommon(13).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 47)
                .txtDiscCommon(6).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 48)
                .txtDiscCommon(14).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 49)
                .txtDiscCommon(7).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 50)
                .txtDiscCommon(15).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 51)
                .txtDiscCommon(0).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 52)
                .txtDiscCommon(1).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 53)
                .txtDiscCommon(2).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 54)
                .txtDiscCommon(3).Text = .MSHFlexItemList.TextMatrix(curIndexTin, 55)
                Call dmCalculateMultiDiscountBasedOnPlanPur(frmTIN, frmTIN.TextPPlan.Text, Val(frmTIN.txtDiscCommon(4).Text), Val(frmTIN.txtDiscCommon(5).Text), Val(frmTIN.txtDiscCommon(6).Text), Val(frmTIN.txtDiscCommon(7).Text))
                .txtProdPos.text = .MSHFlexItemList.TextMatrix(curIndexTin, 56)
                .Text89.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 58)
                .txtPrdDisc.Text = .MSHFlexItemList.TextMatrix(curIndexTin, 59)
                ' The multi-unit list is rebuilt only for sector 5 or when the form uses multiple
                ' units, keyed by the row's column 38, column 56 and product name.
                If pms.sectorId = 5 Or frmTIN.useMultiUnit = 1 Then
                    Dim pmsMultiUnit_TIN As New pmsClsMultiUnit_UC
                    pmsMultiUnit_TIN.dmAddUpMultiUnitList(frmTIN.PmsUCMultiUnit1, frmTIN.Text23, frmTIN.dtMUnitTIN, frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 38),
                    frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 56), frmTIN.MSHFlexItemList.TextMatrix(curIndexTin, 1), frmTIN.lblUnitNo.Text, frmTIN.txtStripBoxLocation, False, frmTIN.lblPack.Text, False, frmTIN.Text19.Name, frmTIN.Text8.Name, frmTIN.Text23.Name, frmTIN.Text6)
                End If

                ' Every cell of the row is blanked except columns 38, 56 and 57, which keep the
                ' row's key and status for the later save.
                For x = 0 To .MSHFlexItemList.Cols - 1
                    If x = 38 Or x = 56 Or x = 57 Then GoTo 100
                    .MSHFlexItemList.TextMatrix(curIndexTin, x) = ""
100:
                Next
                ' In modify mode a row whose status is blank or "M" becomes "D"; any other status
                ' code is left as it was.
                If .Command2.Text = "&Modify" Then
                    If .MSHFlexItemList.TextMatrix(curIndexTin, 57).ToString.Trim = "" Or .MSHFlexItemList.TextMatrix(curIndexTin, 57).ToString.Trim = "M" Then
                        .MSHFlexItemList.TextMatrix(curIndexTin, 57) = "D"
                    End If
                End If

                ' With more than one discount level, the extra discount frame is placed just right
                ' of the original-MRP box and below Frame1, then shown on top.
                If multiDiscountTIN > 1 Then
                    frmTIN._Frame1_3.Left = frmTIN.txtOrgMrp.Left + 40
                    frmTIN._Frame1_3.Top = frmTIN.Frame1.Bottom - 65
                    frmTIN._Frame1_3.BringToFront()
                    frmTIN._Frame1_3.Visible = True
                End If
                ' The quantity summary label is rebuilt from the grid after the row was blanked,
                ' so the removed line no longer counts.
                Call DM_TRANSFERIN_TotalQtyCalList_Grid(3, .lblQtyDesc, frmTIN.MSHFlexItemList)
                pmsSetTaxDetails_Remove_Account(frmTIN.pmsFrmTaxDetail_TIN, .txtProdPos.text)
            End With
            ' A positive plan value sends focus to the control after the product box; otherwise
            ' focus goes to Text23.
            If CDbl(frmTIN.TextPPlan.Text.ToString.Trim) > 0 Then
                Fld = Sk_GetNextControl(frmTIN.TextPrd)
                Fld.Focus()
            Else
                frmTIN.Text23.Focus()
            End If
        End With
        ' Item count and column totals are recomputed only after the clearing, so every sum below
        ' leaves out the row that was taken back.
        Call dm_TINcountItem(frmTIN)
        ' Each total sums one grid column (28, 9, 34, 25 and 32) through dm_SumGridValue, always
        ' passing column 38 as the second column.
        frmTIN.txtKOTAmt.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 28, 38, True)
        frmTIN.Text12.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 9, 38, True)
        frmTIN.Text42.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 34, 38, True)
        frmTIN.Text63.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 25, 38, True)
        frmTIN.Text43.Text = dm_SumGridValue(frmTIN.MSHFlexItemList, 32, 38, True)
    End Sub

End Module
