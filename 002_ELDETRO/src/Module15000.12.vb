' Loads one row of a purchase invoice's item grid back into the entry form's edit controls so that
' the line can be changed. The form is passed as a late-bound Object, so every control is resolved
' at run time. The method refuses to start if the invoice is in use elsewhere, if the row is
' empty, or if the row came from a purchase challan. Otherwise it takes the row's amounts out of
' the form totals and copies each column into its control. It then blanks the row except for
' columns 38, 60 and 61, and refreshes the multi-unit list, tax details, quantity totals and VAT
' display.
Imports PmsMGTReportNet4v2.MgtReport
Imports PmsEssReportNet4v2.EssReport
Imports PmsEssReportMNet4v2.EssReportM
Imports PmsEssReportRNet4v2.EssReportR


Imports PmsGuidSourceNet4v2.General
Imports System.Drawing.Printing
Imports Newtonsoft.Json
Imports System.Web.Script.Serialization
Imports System.IO.Compression
Imports DatenrV2.DatenR
Imports PmsEngToHinConverterNet4v2.PmsEngToHin
Imports pmsClsMultiUnit_UC.pmsClsMultiUnit_UC
Imports PmsPartyModificationNet4v2.PmsPartyMod
Imports Ionic.Zip
Imports PmsGstValidationDll.pmsGstVali.PmsGstValiModule
Imports zxing
Imports System.Web


Partial Module Module15000


    ''' <summary>
    ''' Sets the module-level curIndex to the selected grid row. The same row is read and then
    ''' cleared, so a later save has to write the row back at that index.
    ''' </summary>
    Public Sub dm_UPGridItem(ByVal frmpur As Object)
        ' Any run-time error moves on to the next statement, so a control that fails to load does
        ' not stop the rest of the row from loading.
        On Error Resume Next

        Dim i As Integer
        Dim k As Integer
        Dim tempdec As Double
        Dim MyCtrl As Control


        Dim pct As Object = frmpur


        'Check used or not
        If asCheckUsedInvoice("purchase" & frmpur.Text26.Text, frmpur.Handle.ToInt32) = True Then
            MsgBox("Current Invoice is being used by another window or another user!" & Chr(13) & "Operation denied.", MsgBoxStyle.Information, "Invalid Operation")
            Exit Sub
        End If
        curIndex = pct.MSHFlexItemList.Row

        'Check Modify Item
        If pct.MSHFlexItemList.get_TextMatrix(curIndex, 0) = "" Then
            Exit Sub
        End If

        'save old entries
        Call dm_countItem(frmpur)

        'check item modify
        If pct.MSHFlexItemList.get_TextMatrix(curIndex, 41) <> "" And pct.MSHFlexItemList.get_TextMatrix(curIndex, 41) <> "0" Then 'part purchase
            MsgBox("Can't Edit, This product converted from Pur.Challan No: " & pct.MSHFlexItemList.get_TextMatrix(curIndex, 41) & vbCrLf & "First you have to delete pur. challan then you can modify.")
            curIndex = ""
            Exit Sub
        End If

        ' Takes this row's amount (column 9) and freight (column 40) out of the running totals.
        ' For example, Text12 = 1500 with column 9 = 250 leaves 1250, so the totals do not count
        ' the line while it is being edited.
        frmpur.Text12.Text = Val(frmpur.Text12.Text) - Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 9))
        frmpur.Text25.Text = Val(frmpur.Text25.Text) - Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 40))

        'Subtract value of modify Item
        If Len(LTrim(RTrim(pct.MSHFlexItemList.get_TextMatrix(curIndex, 33)))) > 0 Then
            tempdec = Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 26))
            i = InStr(pct.MSHFlexItemList.get_TextMatrix(curIndex, 33), "+")
            If i > 0 Then
                frmpur.Text222.Text = Mid(pct.MSHFlexItemList.get_TextMatrix(curIndex, 33), 1, i - 1)
                frmpur.Text223.Text = Mid(pct.MSHFlexItemList.get_TextMatrix(curIndex, 33), i + 1)
            End If
            ' Text37 is assigned again inside the With block below from column 7, so that later
            ' value is the one that remains.
            frmpur.Text37.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 33)
        Else
            frmpur.Text37.Text = Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 7))
            frmpur.Text222.Text = Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 7))
        End If


        ' Takes the row's columns 34, 25, 28 and 32 out of their matching totals, in the same way
        ' as the amount and freight above.
        frmpur.Text42.Text = Val(frmpur.Text42.Text) - Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 34))
        frmpur.Text63.Text = Val(frmpur.Text63.Text) - Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 25))
        frmpur.Text189.Text = Val(frmpur.Text189.Text) - Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 28))
        frmpur.Text43.Text = Val(frmpur.Text43.Text) - Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 32))

        frmpur.Text14.Text = ""

        With frmpur
            .TextPrd.AccessibleDescription = pct.MSHFlexItemList.get_TextMatrix(curIndex, 38)
            .TextPrd.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 0)
            .Text13.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 1)
            .Text13.ForeColor = Color.Black
            .Text13.Font = New Font("Microsoft Sans Serif ", 9.75)
            ' The "########0.00" format always shows two decimals, so 12.5 becomes "12.50".
            .Text23.Text = Format(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 2)), "########0.00")

            .Text8.Text = pms.DecimalUpto24Num(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 3)))
            .Text22.Text = Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 4))
            .Text21.Text = Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 5))
            .Text66.Text = Format(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 6)), "########0.00")
            ' When dmPurDisFormat is 1 and dmPurDisDecimal is positive, the discount is rounded to
            ' that many places, so 5.678 with 2 becomes 5.68. Any other format goes through
            ' DecimalUpto24Num.
            If dmPurDisFormat = 1 Then
                If dmPurDisDecimal > 0 Then
                    .Text37.Text = Math.Round(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 7)), dmPurDisDecimal)
                Else
                    .Text37.Text = Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 7))
                End If
            Else
                .Text37.Text = pms.DecimalUpto24Num(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 7)))
            End If

            .Text1.Text = Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 8))

            .Text9.Text = Format(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 9)), "########0.00")

            .MaskEdBox2.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 10)
            .Text3.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 11)

            .Combo10.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 12)

            .Text4.Text = pms.DecimalUpto24Num(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 13)))

            .Text18.Text = pms.DecimalUpto24Num(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 14)))
            .Text16.Text = pms.DecimalUpto24Num(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 15)))
            .Text38.Text = Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 16))
            .Text41.Text = pms.DecimalUpto24Num(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 17)))

            .Combo7.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 18)


            .Text50.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 19)

            .Text60.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 20)

            .Text49.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 21)
            .Text88.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 22)
            .Text61.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 23)
            .Text90.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 24)
            .Text62.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 25)
            .Text186.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 26)
            .Text187.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 27)
            .Text188.Text = pms.DecimalUpto24Num(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 28)))

            .Text488.Text = pms.DecimalUpto24Num(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 29)))
            .Text95.Text = pms.DecimalUpto24Num(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 30)))
            .Text96.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 31)
            .Text36.Text = Format(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 32)), "########0.00")

            .txtBatchTo.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 33)

            .Text35.Text = Format(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 34)), "########0.00")
            .Text19.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 35)
            .Text24.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 36)
            .Text65.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 37)
            .Text2.Text = pms.DecimalUpto24Num(pct.MSHFlexItemList.get_TextMatrix(curIndex, 39))
            .txtFrt.Text = Format(Val(pct.MSHFlexItemList.get_TextMatrix(curIndex, 40)), "########0.00")
            .CmbTax(0).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 42)
            .CmbTax(1).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 43)
            .Text89.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 44)
            .txtPrdDisc.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 45)

            ' Column 46 fills both Label23(16) and txtProdPack.
            .Label23(16).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 46)
            .Label23(17).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 47)
            .txtProdPack.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 46)
            ' The discount boxes are filled in pairs (4/12, 5/13, 6/14, 7/15) from columns 48 to
            ' 55, then boxes 0 to 3 from columns 56 to 59.
            .txtDiscCommon(4).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 48)
            .txtDiscCommon(12).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 49)
            .txtDiscCommon(5).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 50)
            .txtDiscCommon(13).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 51)
            .txtDiscCommon(6).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 52)
            .txtDiscCommon(14).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 53)
            .txtDiscCommon(7).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 54)
            .txtDiscCommon(15).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 55)
            .txtDiscCommon(0).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 56)
            .txtDiscCommon(1).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 57)
            .txtDiscCommon(2).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 58)
            .txtDiscCommon(3).Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 59)

            ' Runs only after boxes 4 to 7 are loaded, so the plan calculation works on this row's
            ' discounts and not on those of the previous line.
            Dim disper As Double = dmCalculateMultiDiscountBasedOnPlanPur(frmpur, frmpur.TextPPlan.Text, Val(frmpur.txtDiscCommon(4).Text), Val(frmpur.txtDiscCommon(5).Text), Val(frmpur.txtDiscCommon(6).Text), Val(frmpur.txtDiscCommon(7).Text))

            .txtProdPos.Text = pct.MSHFlexItemList.get_TextMatrix(curIndex, 60)
        End With
        ' The snapshot is taken while the controls hold the row's values and before the grid cells
        ' are blanked.
        CapturePurGridEditSnapshot(frmpur, curIndex)
        ' Every column is blanked except 38 (the product value also placed in
        ' TextPrd.AccessibleDescription), 60 (position) and 61 (row status), so the row keeps its
        ' place and identity while it is being edited.
        For k = 0 To (pct.MSHFlexItemList.Cols - 1)
            If k = 38 Or k = 60 Or k = 61 Then GoTo NextCtr
            pct.MSHFlexItemList.set_TextMatrix(curIndex, k, "")
NextCtr:
        Next

        ' Only when the button caption is "&Modify" is a row whose status is blank or "M" switched
        ' to "D". Other status values are left as they are.
        If pct.Command2.Text = "&Modify" Then
            If pct.MSHFlexItemList.get_TextMatrix(curIndex, 61).ToString.Trim = "" Or pct.MSHFlexItemList.get_TextMatrix(curIndex, 61).ToString.Trim = "M" Then pct.MSHFlexItemList.set_TextMatrix(curIndex, 61, "D")
        End If
        Dim MUopbj As New pmsClsMultiUnit_UC
        With MUopbj
            ' Rebuilds the multi-unit list from the product and position that have just been
            ' loaded into the controls.
            .dmAddUpMultiUnitList(pct.PmsUCMultiUnit1, pct.Text22, pct.dtMUnitPUR, pct.TextPrd.AccessibleDescription, pct.txtProdPos.Text, pct.Text13.Text, pct.lblUnitNo.Text, pct.txtStripBoxLocation, False, pct.Text24.Text, False, pct.Text21.Name, pct.Text8.Name, pct.Text22.Name, pct.txtMUnitShow)
        End With

        ' Unless multiDiscountPUR is 1, frame 3 is placed just right of Text19 and just below the
        ' first frame, brought to the front, and shown together with frame 2.
        If multiDiscountPUR <> 1 Then
            pct.Frame1(3).Left = pct.Text19.Left + 40
            pct.Frame1(3).Top = pct._Frame1_0.Bottom - 50
            pct.Frame1(3).BringToFront()
            pct.Frame1(3).Visible = True
            pct.Frame1(2).Visible = True
        End If

        ' Column 9 is narrower (1515) when the grid has more than five rows and wider (1715)
        ' otherwise. The two branches together cover every row count.
        If pct.MSHFlexItemList.Rows > 5 Then
            pct.MSHFlexItemList.set_ColWidth(9, 1515)
        ElseIf pct.MSHFlexItemList.Rows < 6 Then
            pct.MSHFlexItemList.set_ColWidth(9, 1715)
        End If

        ' Removes the tax detail entry for this row's position, taken from txtProdPos as it was
        ' loaded above.
        mdlTaxDetails.pmsSetTaxDetails_Remove_Account(frmpur.pmsFrmTaxDetail_PUR, pct.txtProdPos.text)

        ' With a purchase plan set, focus goes to whatever control the plan puts after the product
        ' box. If that control is Command19, focus goes to Text23 instead, which is also the
        ' target when there is no plan.
        If frmpur.TextPPlan.Text.ToString.Trim.Length > 0 Then
            With frmpur
                MyCtrl = Sk_ModPurchasePlan.Sk_GetNextControl(.TextPrd)

                If MyCtrl.Name = "Command19" Then
                    frmpur.Text23.Focus()
                Else
                    MyCtrl.Focus()
                End If
            End With
        Else
            frmpur.Text23.Focus()
        End If

        ' Because "+" binds tighter than "&", the two values are added before the text is joined,
        ' so 100 and 18 display as "Ex+Amt= 118".
        pct.lblExAndAmt.Text = "Ex+Amt= " & Val(pct.Text9.Text) + Val(pct.Text62.Text)
        pct.lblTTlExAndAmt.Text = "Total(Ex+Amt)= " & Val(pct.Text12.Text) + Val(pct.Text63.Text)


        ' Mode 3 recomputes the quantity summary from the grid now that this row is blank.
        DM_PURCHASE_TotalQtyCalList_Grid(3, pct.lblQtyDesc, pct.MSHFlexItemList, pct.ListGrid2)
        ' Clears only the local reference. The form itself stays in use through frmpur for the
        ' calls that follow.
        pct = Nothing
        Call dm_countItem(frmpur)

        dmShowVATDetail(frmpur)

    End Sub


End Module
