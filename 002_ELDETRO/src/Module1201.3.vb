' Loads a saved purchase voucher into the purchase form for editing, keyed by the number typed in
' Text26. TransferInEditRead seeks the header row in Mytable1201 and copies its fields into frmTIN
' and the additional-info form. It looks up the party in Mytable3, then walks the detail table
' Mytable1202 to fill MSHFlexItemList, resolving product names through Mytable8. Next it reads
' adjustment rows from adjustvalue and, in multi-unit mode, appends unit text to the quantity
' cells of MSHFlexItemList and ListGrid2. The recordsets held by pms are shared state: each Index
' must be set before its Seek, and later lines read whatever record that Seek left current. When
' no header matches, the form is switched to new-entry captions instead.
Partial Module Module1201
    'TIN Read,Edit purpose
    Public Sub TransferInEditRead(ByRef frmTIN As Object, ByRef pmsFrmOInfoTIN As Object, ByRef pmsFrmTINAddlInfo As Object)
        ' Any statement that raises an error is skipped and execution continues with the next one.
        ' A missing field, or a null value assigned to a Text property, therefore leaves that
        ' control with its previous content rather than stopping the load.
        On Error Resume Next
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim PCode As Integer, MsPCode As Integer
        Dim vQty As String = String.Empty

        ' Seek on these recordsets uses the current Index, so both indexes are chosen before the
        ' header and party lookups below.
        pms.Mytable1201.Index = "purchase1"
        pms.Mytable3.Index = "party1"

        Dim LCntStr As String = String.Empty
        LCntStr = frmTIN.Text26.Text
        ' With no number typed there is nothing to look up, so the form is left untouched.
        If LCntStr = "" Then Exit Sub

        ' The key is the text before the first space, so an entry such as "125 ABC" still finds
        ' voucher 125. InStr returns 0 when there is no space.
        vQty = InStr(LCntStr, " ")
        Dim lint As Integer

        If vQty > 0 Then
            ' For "125 ABC", InStr gives 4, Mid takes the first 3 characters "125", and lint
            ' becomes 125.
            lint = Val(Mid(LCntStr, 1, vQty - 1))
        Else
            ' Without a space the whole text is converted to the integer key.
            lint = LCntStr
        End If

        ' Positions Mytable1201 on the header whose purchase1 index value equals lint. NoMatch
        ' below reports whether one was found.
        pms.Mytable1201.Seek("=", lint)

        Dim i As Integer

        If pms.Mytable1201.NoMatch = False Then

            ' Found: the form switches to edit mode. In the button captions, "&&" shows a literal
            ' ampersand and "&" before a letter marks the access key.
            frmTIN.Text = "T. Purchase Edit"
            frmTIN.Command2.Text = "&Modify"
            frmTIN.Command4.Text = "Modify && &Print"
            ' Writing the stored sno back replaces any trailing text typed after the number, so
            ' later calls that pass Text26.Text receive the plain voucher number.
            frmTIN.Text26.Text = pms.Mytable1201.Fields("sno").Value
            frmTIN.Text5.Text = pms.Mytable1201.Fields("invno").Value
            ' Dates are shown as day/month/year, for example 05/03/2021.
            frmTIN.Text6.Text = Format(pms.Mytable1201.Fields("invdate").Value, "dd/MM/yyyy")
            If IsDBNull(pms.Mytable1201.Fields("challandate").Value) = False Then
                pmsFrmTINAddlInfo.txtChallanDate.Text = Format(pms.Mytable1201.Fields("challandate").Value, "dd/MM/yyyy")
            Else
                ' A null challan date shows this blank date pattern instead of a formatted date.
                pmsFrmTINAddlInfo.txtChallanDate.Text = "  /  /    "
            End If
            pmsFrmTINAddlInfo.txtChallanNo.Text = pms.Mytable1201.Fields("challanno").Value
            frmTIN.Text20.Text = pms.Mytable1201.Fields("noitem").Value
            ' Val of ToString turns a null amount into 0, because a null converts to an empty
            ' string and Val of that is 0. The format then gives "0.00", and 1234.5 gives
            ' "1234.50".
            frmTIN.Text12.Text = Format(Val(pms.Mytable1201.Fields("total").Value.ToString), "########0.00")
            frmTIN.Text15.Text = Format(Val(pms.Mytable1201.Fields("cashdiscountper").Value.ToString), "########0.00")
            frmTIN.Text10.Text = Format(Val(pms.Mytable1201.Fields("cashdiscountamount").Value.ToString), "########0.00")
            frmTIN.txtTinCode.Text = pms.Mytable1201.Fields("PurType").Value
            ' The purchase type name is looked up through SK_CodeStr only when the stored code is
            ' positive. A zero or blank code leaves TextPType as it was.
            If Val(frmTIN.txtTinCode.Text) > 0 Then
                frmTIN.TextPType.Text = SK_CodeStr("PurchaseType", "Sno", CStr(Val(frmTIN.txtTinCode.Text)), "PurchaseType", pms.G_Con)
            End If

            frmTIN.Text14.Text = Format(Val(pms.Mytable1201.Fields("gross").Value.ToString), "########0.00")
            ' This format keeps at least one integer digit and two decimals, so 0.4 shows as
            ' "0.40".
            frmTIN.Text46.Text = Format(Val(pms.Mytable1201.Fields("roundedoff").Value.ToString), "#0.00")
            pmsFrmTINAddlInfo.Text29.Text = pms.Mytable1201.Fields("transport").Value
            pmsFrmTINAddlInfo.Text26.Text = pms.Mytable1201.Fields("lrno").Value
            If IsDBNull(pms.Mytable1201.Fields("lrdate").Value) = False Then
                pmsFrmTINAddlInfo.Text30.Text = Format(pms.Mytable1201.Fields("lrdate").Value, "dd/MM/yyyy")
            Else
                pmsFrmTINAddlInfo.Text30.Text = "  /  /    "
            End If

            frmTIN.txtDisOn.Text = Val(pms.Mytable1201.Fields("cashdiscounton").Value)
            pmsFrmTINAddlInfo.txtOrderNo.Text = pms.Mytable1201.Fields("orderno").Value
            frmTIN.TextOrd.Text = pms.Mytable1201.Fields("orderno").Value
            pmsFrmTINAddlInfo.Text25.Text = pms.Mytable1201.Fields("noofcases").Value
            pmsFrmTINAddlInfo.txtRDPermit.Text = pms.Mytable1201.Fields("rdpermitno").Value
            ' The remarks source depends on RkCheckRemarksMultiline: a result of 1 reads remarks2,
            ' any other value reads remarks.
            If RkCheckRemarksMultiline() = 1 Then
                frmTIN.Text28.Text = pms.Mytable1201.Fields("remarks2").Value
            Else
                frmTIN.Text28.Text = pms.Mytable1201.Fields("remarks").Value
            End If
            frmTIN.Text42.Text = Format(Val(pms.Mytable1201.Fields("prodtax").Value.ToString), "########0.00")
            frmTIN.Text43.Text = Format(Val(pms.Mytable1201.Fields("proddis").Value.ToString), "########0.00")
            frmTIN.Text39.Text = Format(Val(pms.Mytable1201.Fields("invamt").Value.ToString), "########0.00")
            frmTIN.Text33.Text = Format(Val(pms.Mytable1201.Fields("invamtother").Value.ToString), "########0.00")
            ' The two posting flags map straight onto Check1 and Check2.
            If pms.Mytable1201.Fields("postinginaccount").Value = True Then
                frmTIN.Check1.Checked = True
            Else
                frmTIN.Check1.Checked = False
            End If
            If pms.Mytable1201.Fields("postinginreport").Value = True Then
                frmTIN.Check2.Checked = True
            Else
                frmTIN.Check2.Checked = False
            End If
            ' Only a stored value of 1 selects Option1. Every other value, including 0, selects
            ' Option2.
            If pms.Mytable1201.Fields("message").Value = 1 Then
                frmTIN.Option1.Checked = True
            Else
                frmTIN.Option2.Checked = True
            End If

            ' The party code is read from the header and sought in Mytable3 through the party1
            ' index set earlier.
            MsPCode = pms.Mytable1201.Fields("pcode").Value
            pms.Mytable3.Seek("=", MsPCode)
            ' Code and name are filled only when the party exists. Otherwise Text47 and Text45
            ' keep their earlier content.
            If pms.Mytable3.NoMatch = False Then
                frmTIN.Text47.Text = pms.Mytable1201.Fields("pcode").Value
                frmTIN.Text45.Text = pms.Mytable3.Fields("pname").Value
            End If
            frmTIN.Text25.Text = Format(Val(pms.Mytable1201.Fields("frieght").Value.ToString), "########0.00")
            frmTIN.Text44.Text = Format(Val(pms.Mytable1201.Fields("otheradj").Value.ToString), "########0.00")
            frmTIN.Text11.Text = Format(pms.Mytable1201.Fields("duedate").Value, "dd/MM/yyyy")
            frmTIN.TextPPlan.Text = pms.Mytable1201.Fields("PPlan").Value
            frmTIN.Text29.Text = Format(pms.Mytable1201.Fields("sdate").Value, "dd/MM/yyyy")
            ' Invoice type 1 shows Cash and 2 shows Credit. Any other value leaves Text48
            ' unchanged.
            If pms.Mytable1201.Fields("invoicetype").Value = 1 Then
                frmTIN.Text48.Text = "Cash"
            ElseIf pms.Mytable1201.Fields("invoicetype").Value = 2 Then
                frmTIN.Text48.Text = "Credit"
            End If
            'Adjustment
            frmTIN.LabelAdj.Text = Sk_GetBillAdjDetailDAO(lint, SK_ModAdjustBill.ADJ_TYPE.ADJ_TIN, pms.Db, 1, frmTIN.Sk_AdjustGrid)

            ' These header fields form a second set of item count and totals. cnoofitem is checked
            ' again later to decide whether ListGrid2 gets multi-unit text.
            frmTIN.Text67.Text = pms.Mytable1201.Fields("cnoofitem").Value
            frmTIN.Text79.Text = Format(Val(pms.Mytable1201.Fields("camount").Value.ToString), "########0.00")
            frmTIN.Text70.Text = Format(Val(pms.Mytable1201.Fields("cprodtax").Value.ToString), "########0.00")
            frmTIN.Text78.Text = Format(Val(pms.Mytable1201.Fields("cproddiscount").Value.ToString), "########0.00")
            frmTIN.Text666.Text = Format(Val(pms.Mytable1201.Fields("cgross").Value.ToString), "########0.00")

            ' The stored INVNATURE value is converted by asConvertInvoiceNatureInNumber, with mode
            ' 2, before display.
            frmTIN.LabelShow(39).Text = asConvertInvoiceNatureInNumber(pms.Mytable1201.Fields("INVNATURE").Value, 2)

            '----------------------GetDetail  Tin...
            pms.Mytable1202.Index = "purchasedetail1"
            ' Positions the detail table on the first row whose purchasedetail1 key equals lint.
            ' Without a match the item grid is left as it was.
            pms.Mytable1202.Seek("=", lint)
            If pms.Mytable1202.NoMatch = False Then

                ' The grid height comes from the header's item count plus one header row, so
                ' noitem = 3 gives 4 rows, numbered 0 to 3.
                frmTIN.MSHFlexItemList.Rows = Val(frmTIN.Text20.Text) + 1
                ' Sixty columns, 0 to 59. Column 1 (batch), 38 (product code) and 56 (product
                ' position) are read back later as the multi-unit lookup keys.
                frmTIN.MSHFlexItemList.set_Cols(60)
                frmTIN.MSHFlexItemList.FixedRows = 1
                ' Row 0 is fixed and carries the captions. Item data starts at row 1.
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 0, "Product Info.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 1, "Batch No.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 2, "MRP")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 3, "Pur.Rate")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 4, "Qty.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 5, "Free")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 6, "S.Disc%")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 7, "Disc%")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 8, "Rpl")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 9, "Amount")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 10, "Mfg. Date")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 11, "Exp. Date")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 12, "Tax Plan")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 13, "T.Rate")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 14, "S.Rate")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 15, "Inst.Rate")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 16, "Net Rate")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 17, "Net Amount")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 18, "Godown")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 19, "Mfg.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 20, "Excise.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 21, "Less Per Excise")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 22, "P.Rate W. Excise")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 23, "CSC Suf.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 24, "F.EX.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 25, "Excise CST.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 26, "KOT Mas.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 27, "KOT")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 28, "KOT Amt.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 29, "Org. MRP")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 30, "New MRP")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 31, "New S.Rate")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 32, "Disc. Amt.")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 33, "Batch To Print")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 34, "TAX")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 35, "Scheme")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 36, "Packing")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 37, "False Scheme")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 38, "pno")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 39, "Actual Rate")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 40, "S.Tax")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 41, "Tout Tax")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 42, "HSNCode")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 43, "Prd Type")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 44, "Disc1%")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 45, "Disc1Amt")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 46, "Disc2%")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 47, "Disc2Amt")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 48, "Disc3%")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 49, "Disc3Amt")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 50, "Disc4%")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 51, "Disc4Amt")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 52, "Dis1Conv")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 53, "Dis2Conv")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 54, "Dis3Conv")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 55, "Dis4Conv")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 56, "ProdPos")
                ' Column 57 has no caption and is given a narrow width below.
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 57, "")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 58, "BatchToPrint2")
                frmTIN.MSHFlexItemList.set_TextMatrix(0, 59, "Product Desc")
                With frmTIN.MSHFlexItemList
                    ' Only these columns get explicit widths. The rest keep the grid's default
                    ' width.
                    .set_ColWidth(0, 3100)
                    .set_ColWidth(1, 1305)
                    .set_ColWidth(2, 1005)
                    .set_ColWidth(3, 910)
                    .set_ColWidth(4, 800)
                    .set_ColWidth(5, 780)
                    .set_ColWidth(6, 835)
                    .set_ColWidth(7, 790)
                    .set_ColWidth(8, 730)
                    .set_ColWidth(9, 1190)
                    .set_ColWidth(40, 1000)
                    .set_ColWidth(41, 1000)
                    .set_ColWidth(42, 1500)
                    .set_ColWidth(43, 1000)
                    ' Alignment value 1 is the flex grid's left-centre setting, applied to the
                    ' text-like columns.
                    .set_ColAlignment(42, 1)
                    .set_ColAlignment(43, 1)
                    .set_ColAlignment(0, 1)
                    .set_ColAlignment(1, 1)
                    .set_ColAlignment(18, 1)
                    .set_ColAlignment(19, 1)
                    .set_ColAlignment(7, 1)
                    .set_ColAlignment(16, 1)
                    ' Columns 44 to 55 hold the four discount percentages, their amounts and their
                    ' conversion values, all with the same width.
                    For i = 44 To 55
                        .set_ColWidth(i, 1000)
                    Next i
                    .set_ColWidth(56, 1200)
                    .set_ColWidth(57, 300)
                End With

                Dim varRow As Integer

                ' Data rows begin under the caption row and advance only when a detail row is
                ' copied.
                varRow = 1
                Do While pms.Mytable1202.EOF = False
                    ' The scan does not stop at the first row with another sno. Non-matching rows
                    ' are skipped and the loop runs on to the end of the table.
                    If pms.Mytable1202.Fields("sno").Value = lint Then

                        ' The product code picks the product row in Mytable8, whose name fills
                        ' column 0. The product's unit is then sought in Mytable4.
                        PCode = pms.Mytable1202.Fields("pno1").Value
                        pms.Mytable8.Index = "product1"
                        pms.Mytable8.Seek("=", PCode)
                        If pms.Mytable8.NoMatch = False Then
                            pms.Mytable4.Index = "unit1"
                            pms.Mytable4.Seek("=", pms.Mytable8.Fields("unit").Value)
                        End If

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 0, pms.Mytable8.Fields("pname").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 1, pms.Mytable1202.Fields("batchno").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 2, Format(Val(pms.Mytable1202.Fields("mrp").Value.ToString), "########0.00"))
                        ' The decimalupto parameter chooses how the purchase rate is shown. At 3
                        ' or more it goes through DecimalUpto24Num. Otherwise the format gives 2
                        ' to 6 decimals, so 12.5 shows "12.50" and 12.3456789 shows "12.345679".
                        If GetParameterDataTable("decimalupto", False, 0) >= 3 Then
                            frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 3, pms.DecimalUpto24Num(Val(pms.Mytable1202.Fields("purchaserate").Value.ToString)))
                        Else
                            frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 3, Format(Val(pms.Mytable1202.Fields("purchaserate").Value.ToString), "########0.00####"))
                        End If
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 4, pms.Mytable1202.Fields("qtybilled").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 5, pms.Mytable1202.Fields("qtyfree").Value)
                        ' This pattern allows 2 to 4 decimals, so 2.5 shows "2.50" and 2.125 shows
                        ' "2.125".
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 6, Format(Val(pms.Mytable1202.Fields("schdis").Value.ToString), "########0.00##"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 7, pms.Mytable1202.Fields("discountper").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 8, pms.Mytable1202.Fields("qtyrepl").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 9, Format(Val(pms.Mytable1202.Fields("total").Value.ToString), "########0.00"))
                        ' The manufacturing date is shown as month/year only.
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 10, Format(pms.Mytable1202.Fields("mfgdate").Value, "MM/yyyy"))
                        ' The expiry date shows the full day/month/year when UseDateInDMY is set,
                        ' and month/year otherwise.
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 11, Format(pms.Mytable1202.Fields("expdate").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 12, pms.Mytable1202.Fields("taxper").Value)

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 13, pms.DecimalUpto24Num(pms.Mytable1202.Fields("traderate").Value))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 14, pms.DecimalUpto24Num(pms.Mytable1202.Fields("salerate").Value))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 15, pms.DecimalUpto24Num(pms.Mytable1202.Fields("instrate").Value))

                        ' The net rate is the plain numeric value with no fixed decimals, so 12.50
                        ' shows as "12.5".
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 16, Val(pms.Mytable1202.Fields("netrate").Value.ToString))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 17, Format(Val(pms.Mytable1202.Fields("netamount").Value.ToString), "########0.00"))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 18, pms.Mytable1202.Fields("godownname").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 19, pms.Mytable1202.Fields("MfgBy").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 20, Format(Val(pms.Mytable1202.Fields("excise").Value.ToString), "########0.00"))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 21, Format(Val(pms.Mytable1202.Fields("LessPerExcise").Value.ToString), "########0.00"))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 22, pms.DecimalUpto24Num(Val(pms.Mytable1202.Fields("PRateWExcise").Value.ToString)))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 23, Format(Val(pms.Mytable1202.Fields("cstsuffered").Value.ToString), "########0.00##"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 24, Format(Val(pms.Mytable1202.Fields("fexcise").Value.ToString), "########0.00"))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 25, Format(Val(pms.Mytable1202.Fields("excisecstamt").Value.ToString), "########0.00"))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 26, Format(Val(pms.Mytable1202.Fields("kotmaster").Value.ToString), "########0.00##"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 27, Format(Val(pms.Mytable1202.Fields("kot").Value.ToString), "########0.00##"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 28, Format(Val(pms.Mytable1202.Fields("kotamount").Value.ToString), "########0.00##"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 29, Format(Val(pms.Mytable1202.Fields("orgmrp").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 30, Format(pms.Mytable1202.Fields("newmrp").Value, "########0.00"))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 31, pms.DecimalUpto24Num(Val(pms.Mytable1202.Fields("newsalerate").Value.ToString)))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 32, Format(Val(pms.Mytable1202.Fields("discountamount").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 33, pms.Mytable1202.Fields("batchtoprint").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 34, Format(Val(pms.Mytable1202.Fields("tax").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 35, pms.Mytable1202.Fields("scheme").Value)
                        ' Packing and FalseScheme may be null. In that case their cells are not
                        ' written and keep whatever they held.
                        If Not IsDBNull(pms.Mytable1202.Fields("packing").Value) Then
                            frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 36, pms.Mytable1202.Fields("packing").Value)
                        End If

                        If Not IsDBNull(pms.Mytable1202.Fields("FalseScheme").Value) Then
                            frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 37, pms.Mytable1202.Fields("FalseScheme").Value)
                        End If
                        ' The product code is kept in column 38 so the multi-unit step below can
                        ' match each grid row to its unit data.
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 38, pms.Mytable1202.Fields("pno1").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 39, pms.DecimalUpto24Num(Val(pms.Mytable1202.Fields("actualrate").Value.ToString)))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 40, pms.Mytable1202.Fields("saleTax").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 41, pms.Mytable1202.Fields("toutTax").Value)

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 42, pms.Mytable1202.Fields("HSNCODE").Value)
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 43, pms.Mytable1202.Fields("TYPEOFHSNCODE").Value)

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 44, Format(Val(pms.Mytable1202.Fields("discount1").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 45, Format(Val(pms.Mytable1202.Fields("discount1Amt").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 46, Format(Val(pms.Mytable1202.Fields("discount2").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 47, Format(Val(pms.Mytable1202.Fields("discount2Amt").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 48, Format(Val(pms.Mytable1202.Fields("discount3").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 49, Format(Val(pms.Mytable1202.Fields("discount3Amt").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 50, Format(Val(pms.Mytable1202.Fields("discount4").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 51, Format(Val(pms.Mytable1202.Fields("discount4Amt").Value.ToString), "########0.00"))

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 52, Format(Val(pms.Mytable1202.Fields("Dis1Conv").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 53, Format(Val(pms.Mytable1202.Fields("Dis2Conv").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 54, Format(Val(pms.Mytable1202.Fields("Dis3Conv").Value.ToString), "########0.00"))
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 55, Format(Val(pms.Mytable1202.Fields("Dis4Conv").Value.ToString), "########0.00"))

                        ' The product position in column 56 is the third key, after product code
                        ' and batch, for the multi-unit lookup.
                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 56, pms.Mytable1202.Fields("ProductPos").Value)

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 58, pms.Mytable1202.Fields("BatchToPrint2").Value)

                        frmTIN.MSHFlexItemList.set_TextMatrix(varRow, 59, pms.Mytable1202.Fields("ProdDetail").Value)
                        ' Only copied rows move the write position, so skipped detail rows leave
                        ' no gaps in the grid.
                        varRow = varRow + 1
                    End If
                    pms.Mytable1202.MoveNext()
                    ' The loop also tests EOF at the top. This exit stops it right after the last
                    ' MoveNext.
                    If pms.Mytable1202.EOF = True Then Exit Do
                Loop
            End If
            '----------------------GetDetail  Tin...

            TinReturnEditRead(frmTIN)
            asResizeForm(frmTIN, True, 0, 0)

            'Read Multi-Adjustment
            rs = pms.Db.OpenRecordset("select adjustvalue.tono,adjustvalue.amount from adjustvalue where fromno ='" & CStr(lint).Trim & "' and type =8 order by orderby", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' For a dynaset, RecordCount is nonzero as soon as any row exists, which is all this
            ' check needs. The query selected type 8 rows whose fromno is the voucher number as
            ' text, in orderby order.
            If rs.RecordCount > 0 Then
                frmTIN.Command5.Visible = True
                frmTIN.Timer1.Enabled = True
            Else
                frmTIN.Command5.Visible = False
                frmTIN.Timer1.Enabled = False
            End If
            If rs.RecordCount > 0 Then
                ' tono and amount are added side by side, so the same index in List27 and List26
                ' refers to one adjustment row.
                rs.MoveFirst()
                Do While Not rs.EOF
                    frmTIN.List27.Items.Add(rs.Fields("tono").Value)
                    frmTIN.List26.Items.Add(rs.Fields("amount").Value)
                    rs.MoveNext()
                Loop

                ' The header's adjustment total goes to Text54 only when adjustment rows exist.
                frmTIN.Text54.Text = pms.Mytable1201.Fields("adjustment").Value
            End If
            'Read Multi-EntryWise
            rs = pms.Db.OpenRecordset("select adjustvalue.type from adjustvalue where fromno ='" & CStr(lint).Trim & "' and type =9 order by orderby", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

            ' This check for type 9 rows runs after the type 8 one, so it decides the final
            ' visibility of Command5 and the state of Timer1.
            If rs.RecordCount > 0 Then
                frmTIN.Command5.Visible = True
                frmTIN.Timer1.Enabled = True
            Else
                frmTIN.Command5.Visible = False
                frmTIN.Timer1.Enabled = False
            End If

            ' Extra details are read into the other-info form only when its button is shown. The
            ' entry branch below applies the same rule.
            If frmTIN.cmdAddlInfo.Visible = True Then
                asReadOtherInfoForm(pmsFrmOInfoTIN, frmTIN.Text26.Text, "TIN", 1)
            End If

            ' Raises the item grid above overlapping controls on the form.
            frmTIN.MSHFlexItemList.BringToFront()

            ' Multi-unit text is added when sectorId is 5 or the form's useMultiUnit flag is 1.
            If pms.sectorId = 5 Or frmTIN.useMultiUnit = 1 Then
                Dim mMultiUnitTIN As New pmsClsMultiUnit_UC
                Dim strMultiUnit As String

                ' Loads this voucher's multi-unit data into dtMUnitTIN. The item rows are then
                ' matched against it.
                mMultiUnitTIN.dmReadMultiUnit(frmTIN.dtMUnitTIN, frmTIN.Text26.Text, 3201, 2, False)

                strMultiUnit = String.Empty
                Dim ind As Integer
                ' For each item row, the quantity, free and replacement cells (4, 5 and 8) get
                ' unit text from getTabStripQtyInfo, selected by "Q", "F" and "R". Each lookup is
                ' keyed on product code, batch and position.
                For ind = 1 To frmTIN.MSHFlexItemList.Rows - 1
                    strMultiUnit = mMultiUnitTIN.getTabStripQtyInfo(frmTIN.dtMUnitTIN, frmTIN.MSHFlexItemList.get_TextMatrix(ind, 38), frmTIN.MSHFlexItemList.get_TextMatrix(ind, 1), frmTIN.MSHFlexItemList.get_TextMatrix(ind, 56), "Q")
                    ' Val keeps only the leading number, so a cell that already carries unit text
                    ' is cut back to its number before the new text is appended. For example, "10"
                    ' becomes 10 followed by the returned text.
                    frmTIN.MSHFlexItemList.set_TextMatrix(ind, 4, Val(frmTIN.MSHFlexItemList.get_TextMatrix(ind, 4)) & strMultiUnit)

                    strMultiUnit = mMultiUnitTIN.getTabStripQtyInfo(frmTIN.dtMUnitTIN, frmTIN.MSHFlexItemList.get_TextMatrix(ind, 38), frmTIN.MSHFlexItemList.get_TextMatrix(ind, 1), frmTIN.MSHFlexItemList.get_TextMatrix(ind, 56), "F")
                    frmTIN.MSHFlexItemList.set_TextMatrix(ind, 5, Val(frmTIN.MSHFlexItemList.get_TextMatrix(ind, 5)) & strMultiUnit)

                    strMultiUnit = mMultiUnitTIN.getTabStripQtyInfo(frmTIN.dtMUnitTIN, frmTIN.MSHFlexItemList.get_TextMatrix(ind, 38), frmTIN.MSHFlexItemList.get_TextMatrix(ind, 1), frmTIN.MSHFlexItemList.get_TextMatrix(ind, 56), "R")
                    frmTIN.MSHFlexItemList.set_TextMatrix(ind, 8, Val(frmTIN.MSHFlexItemList.get_TextMatrix(ind, 8)) & strMultiUnit)
                Next

                ' The second list is only processed when the header's cnoofitem is above zero.
                If Val(frmTIN.Text67.Text) > 0 Then     'cnoofitem>0

                    Dim LSno As Integer, LTempStr As Integer
                    Dim LFstr As String = String.Empty

                    ' Loads the second set of multi-unit data into dtMUnitTIN_F5, which is
                    ' separate from the item grid's table.
                    mMultiUnitTIN.dmReadMultiUnit(frmTIN.dtMUnitTIN_F5, frmTIN.Text26.Text, 3202, 1, False)

                    For i = 0 To frmTIN.ListGrid2.Rows - 1
                        LFstr = frmTIN.ListGrid2.get_TextMatrix(i, 1)
                        ' An empty column 1 ends the whole procedure here, not just this loop.
                        If LFstr = "" Then Exit Sub
                        ' The key is the text after the last space. For "Item 42", LastIndexOf
                        ' gives 4, Substring(5) gives "42" and LSno is 42. A value with no space
                        ' gives index 0, so the whole text is used.
                        LTempStr = LFstr.LastIndexOf(" ") + 1
                        LSno = CInt(LFstr.Substring(LTempStr))
                        ' ListGrid2 rows are keyed by that number, column 2 and column 18. Only
                        ' quantity and free (cells 4 and 5) get unit text here.
                        strMultiUnit = mMultiUnitTIN.getTabStripQtyInfo(frmTIN.dtMUnitTIN_F5, LSno, frmTIN.ListGrid2.get_TextMatrix(i, 2), frmTIN.ListGrid2.get_TextMatrix(i, 18), "Q")
                        frmTIN.ListGrid2.set_TextMatrix(i, 4, Val(frmTIN.ListGrid2.get_TextMatrix(i, 4)) & strMultiUnit)

                        strMultiUnit = mMultiUnitTIN.getTabStripQtyInfo(frmTIN.dtMUnitTIN_F5, LSno, frmTIN.ListGrid2.get_TextMatrix(i, 2), frmTIN.ListGrid2.get_TextMatrix(i, 18), "F")
                        frmTIN.ListGrid2.set_TextMatrix(i, 5, Val(frmTIN.ListGrid2.get_TextMatrix(i, 5)) & strMultiUnit)
                    Next

                End If
            End If

        Else
            ' No header matches the number, so the form is set up for a new entry and keeps the
            ' number as typed.
            frmTIN.Text = "T. Purchase Entry"
            frmTIN.Command2.Text = "&Accept"
            frmTIN.Command4.Text = "Accept && &Print"

            ' A new entry has no bill adjustments to show, so the adjustment grid is hidden.
            frmTIN.Sk_AdjustGrid.Visible = False

            If frmTIN.cmdAddlInfo.Visible = True Then
                asReadOtherInfoForm(pmsFrmOInfoTIN, frmTIN.Text26.Text, "TIN", 1)
            End If

        End If

        frmTIN.List27.Items.Clear()
        frmTIN.List26.Items.Clear()
    End Sub

End Module
