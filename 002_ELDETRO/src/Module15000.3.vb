' Fills a purchase entry form and its companion forms from one stored purchase invoice, or readies
' them for a new entry when no stored invoice is found. A blank invoice number, or one the header
' Seek on pms.Mytable cannot find, takes the new-entry path: "Entry" captions, today's dates and a
' fresh remark time. A found invoice has its header copied into controls on frmpur and
' pmsFrmPURAddlInfo, along with its party and, when GST is active, its state names. Its item lines
' then fill frmpur.MSHFlexItemList from purchasedetail in ProductPos order, and its reverse-charge
' lines and totals fill pmsFrmRevChargePUR. All reads go through the shared pms tables and
' database, whose Seek indexes must be set before each lookup, and a runtime error anywhere only
' skips the failing statement.
Partial Module Module15000
    ''' <summary>
    ''' frmpur is the purchase form being filled and PurNo the invoice key (the sno of the header
    ''' row). P_FrmExAdj is passed only to the footer-detail reader. The three other forms receive
    ''' additional info, other info and reverse-charge data. Every parameter is late bound, so
    ''' control names are resolved only at run time.
    ''' </summary>
    Public Sub PurEditRead(ByVal frmpur, ByVal PurNo, ByVal P_FrmExAdj, pmsFrmPURAddlInfo, pmsFrmOInfoPUR, pmsFrmRevChargePUR)
        ' With this in force, a failing field read or lookup skips just that statement. The
        ' control it would have set keeps its earlier text, and loading goes on with the next
        ' statement, so a partly filled form can result rather than an error.
        On Error Resume Next
        Dim R_Total As Double
        Dim R_TotTax As Double
        Dim procode As Integer
        Dim Tmp As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim S, S1, FK As String
        Dim InvNature As String
        Dim i1a As Integer
        Dim strTransMode As String
        Dim TmpRecSet As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim QpCnt As Integer
        FK = ""
        S = ""
        S1 = ""
        ' DAO Seek on a table-type recordset uses whichever index is current. purchase1 lets the
        ' header Seek below match on the invoice key, and party1 lets the party Seek match on the
        ' party code.
        pms.Mytable.Index = "purchase1"
        pms.Mytable3.Index = "party1"


        FK = PurNo

        ' A blank number means a brand-new invoice. The remark date is copied from Text29 as it
        ' stands on arrival, before Text29 and Text6 are set to today, and the remark time is the
        ' current clock time in 12-hour form with AM/PM.
        If FK = "" Then
            pmsFrmPURAddlInfo.txtRMDate.Text = frmpur.Text29.Text
            pmsFrmPURAddlInfo.txtRMTime.Text = Format(Date.Now(), "hh:mm tt")

            frmpur.Text = "Purchase Entry"
            frmpur.Command2.Text = "&Accept"
            frmpur.Command4.Text = "Accept && &Print"
            frmpur.Text29.Text = Format(Today, "dd/MM/yyyy")
            frmpur.Text6.Text = Format(Today, "dd/MM/yyyy")
        Else

            S = FK
            ' Free selection is used while the grid is refilled. Selection switches to whole-row
            ' once the item lines are loaded.
            frmpur.MSHFlexItemList.SelectionMode = MSHierarchicalFlexGridLib.SelectionModeSettings.flexSelectionFree
            ' This is an exact-match Seek on the purchase1 index. NoMatch decides between edit
            ' mode and the new-entry fallback at the end of this branch.
            pms.Mytable.Seek("=", S)
            If Not (pms.Mytable.NoMatch) Then
                ' The captions switch to Modify, so the accept buttons rewrite the existing
                ' invoice instead of adding one. Later code can tell the two modes apart by
                ' Command2's text.
                frmpur.Text = "Purchase Edit"
                frmpur.Command2.Text = "&Modify"
                frmpur.Command4.Text = "Modify && &Print"

                frmpur.Text26.Text = pms.Mytable.Fields("sno").Value
                frmpur.Text47.Text = pms.Mytable.Fields("numberd").Value

                frmpur.Text5.Text = pms.Mytable.Fields("invno").Value
                frmpur.Text6.Text = Format(pms.Mytable.Fields("invdate").Value, "dd/MM/yyyy")

                If Not IsDBNull(pms.Mytable.Fields("challandate").Value) Then
                    pmsFrmPURAddlInfo.txtChallanDate.Text = Format(pms.Mytable.Fields("challandate").Value, "dd/MM/yyyy")
                End If
                pmsFrmPURAddlInfo.txtChallanNo.Text = pms.Mytable.Fields("challanno").Value
                frmpur.Text20.Text = pms.Mytable.Fields("noitem").Value
                ' Numeric fields go through ToString and Val, so a null becomes an empty string
                ' and then 0. "########0.00" always gives two decimals, with no grouping: a stored
                ' total of 1234.5 shows as 1234.50.
                frmpur.Text12.Text = Format(Val(pms.Mytable.Fields("total").Value.ToString), "########0.00")
                frmpur.Text15.Text = Format(Val(pms.Mytable.Fields("cashdiscountper").Value.ToString), "########0.00")
                frmpur.Text10.Text = Format(Val(pms.Mytable.Fields("cashdiscountamount").Value.ToString), "########0.00")
                frmpur.Text45.Text = Format(Val(pms.Mytable.Fields("cashdiscounton").Value.ToString), "########0.00")
                frmpur.Text14.Text = Format(Val(pms.Mytable.Fields("gross").Value.ToString), "########0.00")
                pmsFrmPURAddlInfo.Text29.Text = pms.Mytable.Fields("transport").Value
                frmpur.Text48.Text = pms.Mytable.Fields("PurType").Value
                ' The purchase type name is looked up only for a positive code. A type of 0 or
                ' blank leaves TextPType as it was.
                If Val(frmpur.Text48.Text) > 0 Then
                    frmpur.TextPType.Text = SK_CodeStr("PurchaseType", "Sno", CStr(Val(frmpur.Text48.Text)), "PurchaseType", pms.G_Con)
                End If
                pmsFrmPURAddlInfo.Text26.Text = pms.Mytable.Fields("lrno").Value
                frmpur.TextOrd.Text = pms.Mytable.Fields("orderno").Value
                If Not IsDBNull(pms.Mytable.Fields("lrdate").Value) Then
                    pmsFrmPURAddlInfo.Text30.Text = Format(CDate(pms.Mytable.Fields("lrdate").Value), "dd/MM/yyyy")
                End If
                If IsDBNull(pms.Mytable.Fields("noofcases").Value) Then
                    pmsFrmPURAddlInfo.Text25.Text = ""
                Else
                    pmsFrmPURAddlInfo.Text25.Text = pms.Mytable.Fields("noofcases").Value.ToString
                End If
                pmsFrmPURAddlInfo.txtRDPermit.Text = pms.Mytable.Fields("rdpermitno").Value
                frmpur.Text28.Text = pms.Mytable.Fields("remarks").Value

                frmpur.Text42.Text = Format(Val(pms.Mytable.Fields("prodtax").Value.ToString), "########0.00")
                frmpur.Text63.Text = Format(Val(pms.Mytable.Fields("ExciseAmt").Value.ToString), "########0.00")
                ' KOT amount keeps two to four decimals with this format, so 12.3456 stays 12.3456
                ' while 12.3 shows as 12.30.
                frmpur.Text189.Text = Format(Val(pms.Mytable.Fields("kotAmt").Value.ToString), "########0.00##")
                frmpur.Text43.Text = Format(Val(pms.Mytable.Fields("proddis").Value.ToString), "########0.00")
                ' A message flag of 1 selects Option1; any other value selects Option2.
                If pms.Mytable.Fields("message").Value = 1 Then
                    frmpur.Option1.Checked = True
                Else
                    frmpur.Option2.Checked = True
                End If
                ' The header's party code is used to Seek the party table through the party1
                ' index. Only on a match are the code, name and remaining party details filled by
                ' pmsPurchasePartyDetailFill.
                procode = pms.Mytable.Fields("pcode").Value

                pms.Mytable3.Seek("=", procode)
                If Not (pms.Mytable3.NoMatch) Then
                    frmpur.Text51.Text = pms.Mytable3.Fields("pcode").Value.ToString.Trim
                    frmpur.Text52.Text = pms.Mytable3.Fields("pname").Value
                    Call pmsPurchasePartyDetailFill(frmpur, procode)
                End If
                frmpur.Text25.Text = Format(Val(pms.Mytable.Fields("frieght").Value.ToString), "########0.00")
                frmpur.Text44.Text = Format(Val(pms.Mytable.Fields("otheradj").Value.ToString), "########0.00")

                frmpur.Text46.Text = Format(Val(pms.Mytable.Fields("roundedoff").Value.ToString), "########0.00")

                If Not IsDBNull(pms.Mytable.Fields("duedate").Value) Then
                    frmpur.Text11.Text = Format(pms.Mytable.Fields("duedate").Value, "dd/MM/yyyy")
                End If

                frmpur.Text29.Text = Format(pms.Mytable.Fields("sdate").Value, "dd/MM/yyyy")
                frmpur.Text39.Text = Format(Val(pms.Mytable.Fields("invamt").Value.ToString), "########0.00")
                frmpur.Text33.Text = Format(Val(pms.Mytable.Fields("invamtother").Value.ToString), "########0.00")

                ' The invoice-nature label is shown only when the field is not null. Its text is
                ' the result of asConvertInvoiceNatureInNumber with mode 2, so for a null nature
                ' the label keeps its earlier visibility and text.
                frmpur.TextPPlan.Text = pms.Mytable.Fields("pplan").Value
                If Not IsDBNull(pms.Mytable.Fields("invnature").Value) Then
                    InvNature = pms.Mytable.Fields("invnature").Value.ToString

                    frmpur.LabelShow(39).Text = (asConvertInvoiceNatureInNumber(InvNature, 2)).ToString

                    frmpur.LabelShow(39).Visible = True
                End If
                ' Invoice type 1 is shown as Cash and 2 as Credit. Any other value leaves the
                ' combo text unchanged.
                If pms.Mytable.Fields("invoicetype").Value = 1 Then
                    frmpur.Combo9.Text = "Cash"
                ElseIf pms.Mytable.Fields("invoicetype").Value = 2 Then
                    frmpur.Combo9.Text = "Credit"
                End If
                frmpur.Text67.Text = pms.Mytable.Fields("cnoofitem").Value
                frmpur.Text79.Text = Format(Val(pms.Mytable.Fields("camount").Value.ToString), "########0.00")
                frmpur.Text70.Text = Format(Val(pms.Mytable.Fields("cprodtax").Value.ToString), "########0.00")
                frmpur.Text78.Text = Format(Val(pms.Mytable.Fields("cproddiscount").Value.ToString), "########0.00")
                frmpur.Text666.Text = Format(Val(pms.Mytable.Fields("cgross").Value.ToString), "########0.00")
                ' The adjustment summary label comes from SK_GetBillAdjDetailDAO, called for this
                ' invoice key with the purchase adjustment type on the shared database.
                frmpur.LabelAdj.Text = SK_GetBillAdjDetailDAO(FK, SK_ModAdjustBill.ADJ_TYPE.ADJ_PUR, pms.Db, 0, Nothing)
                ' These labels on the reverse-charge form take the header's stored reverse-charge
                ' totals. Total amount, tax and product discount are reset to 0 further down and
                ' rebuilt from the detail rows. Excise, cash discount, freight, other adjustment
                ' and rounding keep these stored values and feed the gross computed there.
                pmsFrmRevChargePUR.lbltotAmt.text = Format(Val(pms.Mytable.Fields("RevTotalAmt").Value.ToString), "########0.00")
                pmsFrmRevChargePUR.lbltaxamt.text = Format(Val(pms.Mytable.Fields("Revprodtax").Value.ToString), "########0.00")
                pmsFrmRevChargePUR.lblexcisecs.text = Format(Val(pms.Mytable.Fields("RevExciseAmt").Value.ToString), "########0.00")
                pmsFrmRevChargePUR.lblproddisc.text = Format(Val(pms.Mytable.Fields("Revproddis").Value.ToString), "########0.00")
                pmsFrmRevChargePUR.lbldiscounton.text = Format(Val(pms.Mytable.Fields("Revcashdiscounton").Value.ToString), "########0.00")
                pmsFrmRevChargePUR.lbldiscpercent.text = Format(Val(pms.Mytable.Fields("Revcashdiscountper").Value.ToString), "########0.00")
                pmsFrmRevChargePUR.lblcashdiscamt.text = Format(Val(pms.Mytable.Fields("revcashdiscountamount").Value.ToString), "########0.00")
                pmsFrmRevChargePUR.lblroundedoff.text = Format(Val(pms.Mytable.Fields("revroundedoff").Value.ToString), "########0.00")
                pmsFrmRevChargePUR.lblotherAdj.text = Format(Val(pms.Mytable.Fields("revotheradj").Value.ToString), "########0.00")
                pmsFrmRevChargePUR.lblfrieght.text = Format(Val(pms.Mytable.Fields("revfrieght").Value.ToString), "########0.00")
                ' The remark date and time are first set from the invoice date and a blank time.
                ' If reading the stored RmDate or RmTime raises an error, that assignment is
                ' skipped and these fallback values stay.
                pmsFrmPURAddlInfo.txtRMDate.Text = frmpur.Text29.Text
                pmsFrmPURAddlInfo.txtRMTime.Text = ""

                pmsFrmPURAddlInfo.txtRMDate.Text = Format(pms.Mytable.Fields("RmDate").Value, "dd/MM/yyyy")
                pmsFrmPURAddlInfo.txtRMTime.Text = Format(pms.Mytable.Fields("RmTime").Value, "hh:mm tt")
                pmsFrmPURAddlInfo.txtOrderNo.Text = pms.Mytable.Fields("orderno").Value
                frmpur.TextOrd.Text = pms.Mytable.Fields("orderno").Value
                If Not IsDBNull(pms.Mytable.Fields("orderdate").Value) Then
                    pmsFrmPURAddlInfo.txtOrderDate.Text = Format(pms.Mytable.Fields("orderdate").Value, "dd/MM/yyyy")
                End If
                If IsDBNull(pms.Mytable.Fields("Intactcase").Value) Then
                    pmsFrmPURAddlInfo.txtCaseIntact.Text = ""
                Else
                    pmsFrmPURAddlInfo.txtCaseIntact.Text = pms.Mytable.Fields("Intactcase").Value.ToString
                End If
                If IsDBNull(pms.Mytable.Fields("NonIntactcase").Value) Then
                    pmsFrmPURAddlInfo.txtLoose.Text = ""
                Else
                    pmsFrmPURAddlInfo.txtLoose.Text = pms.Mytable.Fields("NonIntactcase").Value.ToString
                End If
                pmsFrmPURAddlInfo.txtPrivateMark.Text = pms.Mytable.Fields("privatemark").Value
                pmsFrmPURAddlInfo.txtBank.Text = pms.Mytable.Fields("bank").Value
                pmsFrmPURAddlInfo.txtOrderBy.Text = pms.Mytable.Fields("SOrderBy").Value
                pmsFrmPURAddlInfo.txtDstring1.Text = pms.Mytable.Fields("dstring1").Value
                pmsFrmPURAddlInfo.txtDstring2.Text = pms.Mytable.Fields("dstring2").Value
                strTransMode = ""
                ' The transport mode number maps 1 to Road, 2 to Rail, 3 to Air and 4 to Ship. Any
                ' other value, including null (which Val reads as 0), leaves the mode blank.
                If Val(pms.Mytable.Fields("TransModeNo").Value.ToString) = 1 Then
                    strTransMode = "Road"
                ElseIf Val(pms.Mytable.Fields("TransModeNo").Value.ToString) = 2 Then
                    strTransMode = "Rail"
                ElseIf Val(pms.Mytable.Fields("TransModeNo").Value.ToString) = 3 Then
                    strTransMode = "Air"
                ElseIf Val(pms.Mytable.Fields("TransModeNo").Value.ToString) = 4 Then
                    strTransMode = "Ship"
                End If
                pmsFrmPURAddlInfo.txtTransMode.Text = strTransMode
                pmsFrmPURAddlInfo.txtDistance.Text = pms.Mytable.Fields("PartyDistanceInKM").Value
                pmsFrmPURAddlInfo.txtVehicleNO.Text = pms.Mytable.Fields("VehicleNo").Value

                ' The GST fields and the state-name lookups run only when pmsGSTActive is set.
                ' Otherwise the supply, delivery and party state controls keep whatever they held.
                If pmsGSTActive = True Then
                    pmsFrmPURAddlInfo.txtPlaceOfSupply.Text = pms.Mytable.Fields("PLACEOFSUPPLY").Value
                    pmsFrmPURAddlInfo.txtSupplyStateCode.Text = pms.Mytable.Fields("STATECODESUPPLY").Value
                    If pmsFrmPURAddlInfo.txtSupplyStateCode.Text.ToString.Trim.Length > 0 Then
                        ' The state code is embedded as a quoted literal with each apostrophe
                        ' doubled, so a code containing one still forms a valid string literal.
                        ' RecordCount is nonzero when the query found a row, and only then is the
                        ' state name copied.
                        TmpRecSet = pms.Db.OpenRecordset("Select statename from statemaster where statecode='" & Replace(pms.Mytable.Fields("STATECODESUPPLY").Value.ToString, "'", "''") & "'")
                        QpCnt = 0
                        QpCnt = TmpRecSet.RecordCount
                        If QpCnt > 0 Then
                            pmsFrmPURAddlInfo.txtSupplyState.Text = TmpRecSet.Fields("statename").Value
                        End If
                        TmpRecSet.Close()
                    End If
                    pmsFrmPURAddlInfo.txtDeliveryAddress.Text = pms.Mytable.Fields("ADDRESSOFDELIVERY").Value
                    pmsFrmPURAddlInfo.txtDeliveryStateCode.Text = pms.Mytable.Fields("DELIVERYSTATE").Value
                    If pmsFrmPURAddlInfo.txtDeliveryStateCode.Text.ToString.Trim.Length > 0 Then
                        ' The delivery state name is looked up the same way, but the code is taken
                        ' back from the text box just filled rather than from the field.
                        TmpRecSet = pms.Db.OpenRecordset("Select  statename from statemaster where statecode='" & Replace(CStr(pmsFrmPURAddlInfo.txtDeliveryStateCode.Text), "'", "''") & "'")
                        QpCnt = 0
                        QpCnt = TmpRecSet.RecordCount
                        If QpCnt > 0 Then
                            pmsFrmPURAddlInfo.txtDeliveryState.Text = TmpRecSet.Fields("statename").Value
                        End If
                        TmpRecSet.Close()
                    End If
                    ' The delivery party code is cleared first so that, if the field read fails,
                    ' the box is blank rather than holding the previous invoice's code.
                    pmsFrmPURAddlInfo.txtDeliveryPartyCode.Text = ""
                    pmsFrmPURAddlInfo.txtDeliveryPartyCode.Text = pms.Mytable.Fields("DELIVERYPARTYCODE").Value
                    pmsFrmPURAddlInfo.txtDeliveryGSTIN.Text = pms.Mytable.Fields("DELIVERYPARTYGSTIN").Value
                    If Len(LTrim(RTrim(pmsFrmPURAddlInfo.txtDeliveryPartyCode.Text))) > 0 Then
                        ' The party code is turned into a number with Val and compared unquoted. A
                        ' non-numeric code becomes 0, and the name is filled only if a party with
                        ' that number exists.
                        TmpRecSet = pms.Db.OpenRecordset("Select pname from party where pcode=" & Val(pmsFrmPURAddlInfo.txtDeliveryPartyCode.Text))
                        QpCnt = 0
                        QpCnt = TmpRecSet.RecordCount
                        If QpCnt > 0 Then
                            pmsFrmPURAddlInfo.txtDeliveryParty.Text = TmpRecSet.Fields("pname").Value
                        End If
                        TmpRecSet.Close()
                    End If
                    ' Labels 12, 14 and 15 are blanked before they are refilled. A failed read
                    ' then leaves them empty instead of showing the previous invoice's GST number,
                    ' state name or state code.
                    frmpur.Label23(12).Text = ""
                    frmpur.Label23(12).Text = pms.Mytable.Fields("bstno").Value
                    frmpur.Label23(14).Text = ""
                    frmpur.Label23(15).Text = ""
                    frmpur.Label23(15).Text = pms.Mytable.Fields("STATECODE").Value.ToString.Trim
                    If pms.Mytable.Fields("STATECODE").Value.ToString.Trim.Length > 0 Then
                        TmpRecSet = pms.Db.OpenRecordset("Select statename from statemaster where statecode='" & Replace(CStr(frmpur.Label23(15).Text), "'", "''") & "'")
                        QpCnt = 0
                        QpCnt = TmpRecSet.RecordCount
                        If QpCnt > 0 Then
                            frmpur.Label23(14).Text = TmpRecSet.Fields("statename").Value
                        End If
                        TmpRecSet.Close()
                    End If
                End If
                ' A null reverse-charge basis unticks the box and hides the gross amount. A value
                ' of 1 ticks it; any other non-null value unticks it. The gross amount is shown
                ' and filled only while the box is ticked.
                If IsDBNull(pms.Mytable.Fields("ReverseChargeBasis").Value) Then
                    frmpur.cbReverserChargeBasis.Checked = False
                    frmpur.txtReverseBasisGross.Text = ""
                    frmpur.txtReverseBasisGross.Visible = False
                Else
                    If pms.Mytable.Fields("ReverseChargeBasis").Value = 1 Then
                        frmpur.cbReverserChargeBasis.Checked = True
                    Else
                        frmpur.cbReverserChargeBasis.Checked = False
                    End If
                    If pms.Mytable.Fields("ReverseChargeBasis").Value = 1 Then
                        frmpur.cbReverserChargeBasis.Checked = True
                    Else
                        frmpur.cbReverserChargeBasis.Checked = False
                    End If
                    If frmpur.cbReverserChargeBasis.Checked = True Then
                        frmpur.txtReverseBasisGross.Visible = True
                        frmpur.txtReverseBasisGross.Text = pms.Mytable.Fields("ReverseChargeBasisamount").Value
                    Else
                        frmpur.txtReverseBasisGross.Visible = False
                        frmpur.txtReverseBasisGross.Text = ""
                    End If
                End If
                ' Detail rows are only loaded when the purchasedetail1 index finds at least one
                ' row for this key. When none is found, the grid is left exactly as it was.
                pms.Mytable1.Index = "purchasedetail1"
                pms.Mytable1.Seek("=", S)

                If Not (pms.Mytable1.NoMatch) Then
                    ' The detail query left-joins product, so a line whose product row is missing
                    ' still appears, with a null name. Lines come back in ProductPos order, which
                    ' fixes the grid row order.
                    Tmp = pms.Db.OpenRecordset("select pd.*,p.pname from purchasedetail as pd left join product as p on pd.pno1=p.pno1  where pd.sno ='" & Replace(S, "'", "''") & "' order by pd.ProductPos asc ")
                    ' The grid is sized from the header's stored item count plus one header row. A
                    ' count of 3 gives 4 rows, and item rows start at index 1.
                    frmpur.MSHFlexItemList.Rows = Val(frmpur.Text20.Text) + 1
                    ' There are 62 columns, indexed 0 to 61. Column 41 gets no caption here; it
                    ' later holds the pack number and is given a width of 1. The batch column's
                    ' caption comes from pms.batchName.
                    frmpur.MSHFlexItemList.set_Cols(62)
                    frmpur.MSHFlexItemList.FixedRows = 1
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 0, "Product Info.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 1, pms.batchName)
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 2, "MRP")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 3, "Pur. Rate")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 4, "Qty.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 5, "Free")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 6, "S.Disc%")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 7, "Disc%")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 8, "Rpl")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 9, "Amount")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 10, "Mfg. Date")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 11, "Exp. Date")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 12, "Tax Plan")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 13, "T.Rate")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 14, "S.Rate")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 15, "Inst.Rate")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 16, "Net Rate")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 17, "Net Amount")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 18, "Godown")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 19, "Mfg.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 20, "Excise.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 21, "Less Per Excise")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 22, "P.Rate W. Excise")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 23, "CSC Suf.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 24, "F.EX.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 25, "Excise CST.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 26, "KOT Mas.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 27, "KOT")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 28, "KOT Amt.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 29, "Org. MRP")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 30, "New MRP")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 31, "New S. Rate")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 32, "Disc. Amt.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 33, "Batch To Print")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 34, "TAX")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 35, "Scheme")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 36, "Packing")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 37, "False Scheme")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 38, "pno")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 39, "Actual Rate")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 40, "Frt.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 42, "S.Tax")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 43, "Tout Tax")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 44, "Batch To")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 45, "Prd. Info.")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 46, "HSNCode")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 47, "Prd Type")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 48, "Disc1%")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 49, "Disc1Amt")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 50, "Disc2%")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 51, "Disc2Amt")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 52, "Disc3%")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 53, "Disc3Amt")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 54, "Disc4%")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 55, "Disc4Amt")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 56, "Dis1Conv")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 57, "Dis2Conv")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 58, "Dis3Conv")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 59, "Dis4Conv")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 60, "ProdPos")
                    frmpur.MSHFlexItemList.set_TextMatrix(0, 61, "")

                    frmpur.MSHFlexItemList.SelectionMode = MSHierarchicalFlexGridLib.SelectionModeSettings.flexSelectionByRow
                    frmpur.MSHFlexItemList.BackColorSel = Color.Lime
                    With frmpur.MSHFlexItemList
                        ' These widths and left alignments apply to the visible columns. Columns
                        ' whose width is not set here keep the grid's current width.
                        .set_ColWidth(0, 3595)
                        .set_ColWidth(1, 1525)
                        .set_ColWidth(2, 1165)
                        .set_ColWidth(3, 1315)
                        .set_ColWidth(4, 1045)
                        .set_ColWidth(5, 750)
                        .set_ColWidth(6, 820)
                        .set_ColWidth(7, 850)
                        .set_ColWidth(8, 600)
                        .set_ColWidth(9, 1760)

                        .set_ColWidth(16, 1100)
                        .set_ColWidth(17, 1200)
                        .set_ColWidth(41, 1)
                        .set_ColWidth(42, 1000)
                        .set_ColWidth(43, 1000)
                        .set_ColWidth(44, 1500)
                        .set_ColWidth(45, 1500)
                        .set_ColWidth(46, 1500)
                        .set_ColWidth(47, 1500)
                        ' The discount percent, amount and conversion columns 48 to 59 all share
                        ' one width.
                        For i1a = 48 To 59
                            .set_ColWidth(i1a, 1000)
                        Next

                        .set_ColWidth(60, 1200)
                        .set_ColWidth(61, 300)
                        .set_ColAlignment(0, 1)
                        .set_ColAlignment(1, 1)
                        .set_ColAlignment(18, 1)
                        .set_ColAlignment(12, 1)
                        .set_ColAlignment(19, 1)
                        .set_ColAlignment(45, 1)
                        .set_ColAlignment(16, 1)
                    End With
                    Dim opy3 As Integer
                    ' opy3 is the next grid row to write. It starts under the header row and
                    ' advances only when a record is actually placed.
                    opy3 = 1
                    Do While Not Tmp.EOF
                        ' Only records whose sno equals the invoice key are written, so each
                        ' placed line takes the next row in ProductPos order.
                        If Tmp.Fields("sno").Value = S Then
                            procode = Tmp.Fields("pno1").Value

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 0, Tmp.Fields("pname").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 1, Tmp.Fields("batchno").Value)

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 2, Format(Tmp.Fields("mrp").Value, "########0.00"))
                            ' The decimalupto setting picks the rate format. At 3 or more,
                            ' pms.DecimalUpto24Num formats the rate. Otherwise "########0.00####"
                            ' keeps two to six decimals, so 12.5 shows as 12.50 and 12.345678
                            ' keeps all six decimals.
                            If KbModCommonForAll.GetParameterDataTable("decimalupto", False, 0) >= 3 Then
                                frmpur.MSHFlexItemList.set_TextMatrix(opy3, 3, pms.DecimalUpto24Num(Val(Tmp.Fields("purchaserate").Value).ToString))
                            Else
                                frmpur.MSHFlexItemList.set_TextMatrix(opy3, 3, Format(Val(Tmp.Fields("purchaserate").Value.ToString), "########0.00####"))
                            End If

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 4, Tmp.Fields("qtybilled").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 5, Tmp.Fields("qtyfree").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 6, Format(Tmp.Fields("schdis").Value, "########0.00##"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 7, Tmp.Fields("discountper").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 8, Tmp.Fields("qtyrepl").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 9, Format(Val(Tmp.Fields("total").Value.ToString), "########0.00"))
                            ' Null dates become empty cells. The manufacture date always shows as
                            ' month and year, while the expiry date shows with its day when
                            ' pms.UseDateInDMY is set.
                            If IsDBNull(Tmp.Fields("mfgdate").Value) Then
                                frmpur.MSHFlexItemList.set_TextMatrix(opy3, 10, "")
                            Else
                                frmpur.MSHFlexItemList.set_TextMatrix(opy3, 10, Format(CDate(Tmp.Fields("mfgdate").Value), "MM/yyyy"))
                            End If
                            If IsDBNull(Tmp.Fields("expdate").Value) Then
                                frmpur.MSHFlexItemList.set_TextMatrix(opy3, 11, "")
                            Else
                                frmpur.MSHFlexItemList.set_TextMatrix(opy3, 11, Format(CDate(Tmp.Fields("expdate").Value), If(pms.UseDateInDMY = True, "dd/MM/yyy", "MM/yyyy")))
                            End If
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 12, Tmp.Fields("taxper").Value)

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 13, pms.DecimalUpto24Num(Val(Tmp.Fields("traderate").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 14, pms.DecimalUpto24Num(Val(Tmp.Fields("salerate").Value.ToString)))

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 15, pms.DecimalUpto24Num(Val(Tmp.Fields("instrate").Value.ToString)))
                            ' The net rate is written as the bare Val result with no formatting,
                            ' unlike the neighbouring rate columns.
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 16, Val(Tmp.Fields("netrate").Value.ToString))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 17, Format(Val(Tmp.Fields("netamount").Value.ToString), "########0.00"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 18, Tmp.Fields("godownname").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 19, Tmp.Fields("MfgBy").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 20, Format(Val(Tmp.Fields("excise").Value.ToString), "########0.00"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 21, Format(Val(Tmp.Fields("LessPerExcise").Value.ToString), "########0.00"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 22, pms.DecimalUpto24Num(Val(Tmp.Fields("PRateWExcise").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 23, Format(Val(Tmp.Fields("cstsuffered").Value.ToString), "########0.00##"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 24, Format(Val(Tmp.Fields("fexcise").Value.ToString), "########0.00"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 25, Format(Val(Tmp.Fields("excisecstamt").Value.ToString), "########0.00"))

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 26, Format(Val(Tmp.Fields("kotmaster").Value.ToString), "########0.00##"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 27, Format(Val(Tmp.Fields("kot").Value.ToString), "########0.00##"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 28, Format(Val(Tmp.Fields("kotamount").Value.ToString), "########0.00##"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 29, Format(Val(Tmp.Fields("orgmrp").Value.ToString), "########0.00"))


                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 30, Format(Val(Tmp.Fields("newmrp").Value.ToString), "########0.00"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 31, pms.DecimalUpto24Num(Val(Tmp.Fields("newsalerate").Value.ToString)))

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 32, Format(Tmp.Fields("discountamount").Value, "########0.00"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 33, Tmp.Fields("batchtoprint").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 34, Format(Val(Tmp.Fields("tax").Value.ToString), "########0.00"))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 35, Tmp.Fields("scheme").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 36, Tmp.Fields("packing").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 37, Tmp.Fields("FalseScheme").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 38, Tmp.Fields("pno1").Value)

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 39, pms.DecimalUpto24Num(Val(Tmp.Fields("actualrate").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 40, pms.DecimalUpto24Num(Val(Tmp.Fields("OtherCharge").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 41, Tmp.Fields("PackNo").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 42, Tmp.Fields("saletax").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 43, Tmp.Fields("touttax").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 44, Tmp.Fields("BatchToPrint2").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 45, Tmp.Fields("ProdDetail").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 46, Tmp.Fields("HSNCODE").Value)
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 47, Tmp.Fields("TYPEOFHSNCODE").Value)

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 48, pms.DecimalUpto24Num(Val(Tmp.Fields("discount1").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 49, pms.DecimalUpto24Num(Val(Tmp.Fields("discount1Amt").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 50, pms.DecimalUpto24Num(Val(Tmp.Fields("discount2").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 51, pms.DecimalUpto24Num(Val(Tmp.Fields("discount2Amt").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 52, pms.DecimalUpto24Num(Val(Tmp.Fields("discount3").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 53, pms.DecimalUpto24Num(Val(Tmp.Fields("discount3Amt").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 54, pms.DecimalUpto24Num(Val(Tmp.Fields("discount4").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 55, pms.DecimalUpto24Num(Val(Tmp.Fields("discount4Amt").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 56, pms.DecimalUpto24Num(Val(Tmp.Fields("Dis1Conv").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 57, pms.DecimalUpto24Num(Val(Tmp.Fields("Dis2Conv").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 58, pms.DecimalUpto24Num(Val(Tmp.Fields("Dis3Conv").Value.ToString)))
                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 59, pms.DecimalUpto24Num(Val(Tmp.Fields("Dis4Conv").Value.ToString)))

                            frmpur.MSHFlexItemList.set_TextMatrix(opy3, 60, Tmp.Fields("ProductPos").Value)
                            ' Setting TopRow to the row just written scrolls the grid so the most
                            ' recent line stays in view while loading.
                            frmpur.MSHFlexItemList.TopRow = opy3
                            opy3 = opy3 + 1
                        End If
                        Tmp.MoveNext()
                        ' The loop ends either through the EOF test at its top or through this
                        ' check, which exits as soon as MoveNext passes the last record.
                        If Tmp.EOF = True Then Exit Do
                    Loop
                    Call Tmp.Close()
                    ' The Amount column width depends on the row count. With more than six rows
                    ' (the header plus at least six items) it narrows to 1560; with fewer it is
                    ' 1760.
                    If (frmpur.MSHFlexItemList.Rows > 6) Then
                        frmpur.MSHFlexItemList.set_ColWidth(9, 1560)
                    ElseIf (frmpur.MSHFlexItemList.Rows < 7) Then
                        frmpur.MSHFlexItemList.set_ColWidth(9, 1760)
                    End If
                End If



                ' The + is evaluated before &, so the amounts are summed first. A total of 1000.00
                ' and excise of 50.00 give the text "Total(Ex+Amt)= 1050".
                frmpur.lblTTlExAndAmt.Text = "Total(Ex+Amt)= " & Val(frmpur.Text12.Text) + Val(frmpur.Text63.Text)
                ' The footer reader still runs with P_FrmExAdj, the invoice key and the invoice
                ' date. Its returned text is replaced at once by the stored other-adjustment
                ' value, so Text44 always ends up holding the header's otheradj formatted to two
                ' decimals.
                frmpur.Text44.Text = Sk_ModFooterdetail.Sk_GetFooterDetail(P_FrmExAdj, frmpur.Text26.Text, frmpur.Text29.Text, "PUR", 1)
                frmpur.Text44.Text = Format(Val(pms.Mytable.Fields("otheradj").Value.ToString), "########0.00")
                ' Once the header and items are in place, PurReturnEditRead runs on the same form.
                Call PurReturnEditRead(frmpur)

                ' Other info is read only while the second Command24 button is visible, using the
                ' invoice key and the PUR type.
                If frmpur.Command24(1).Visible = True Then
                    Call asReadOtherInfoForm(pmsFrmOInfoPUR, frmpur.Text26.Text, "PUR", 1)
                End If
                With pmsFrmRevChargePUR
                    .lblCallerForm.text = "PUR"
                    ' Total, tax, product discount and gross are zeroed so the loop below can
                    ' accumulate them from the detail rows. If the invoice has no reverse-charge
                    ' rows they stay 0.
                    .lbltotAmt.text = 0
                    .lbltaxamt.text = 0
                    .lblproddisc.text = 0
                    .lblGross.text = 0
                    S1 = ""
                    QpCnt = 0
                    ' The reverse-charge rows are filtered by invoice key and the PUR invoice
                    ' type. The key's apostrophes are doubled as in the other queries.
                    S1 = "select * from purrevchargedetail where sno='" & Replace(S, "'", "''") & "' and invtype='PUR'"
                    TmpRecSet = pms.Db.OpenRecordset(S1)
                    QpCnt = TmpRecSet.RecordCount
                    If QpCnt > 0 Then
                        ' The UID label takes the value from the first matching record only.
                        .Label6.text = TmpRecSet.Fields("UID").Value
                        Do While Not TmpRecSet.EOF
                            If TmpRecSet.Fields("sno").Value = S Then
                                ' Each record first grows the grid by one row and then writes into
                                ' the row that was last before growing. Suppose the grid arrives
                                ' with a header and one blank row. The first item is then written
                                ' to row 1 with rows set to 3, and the second to row 2 with rows
                                ' set to 4. The extra trailing row is removed after the loop.
                                QpCnt = .RkFlexGrid.rows
                                .RkFlexGrid.rows = QpCnt + 1
                                procode = TmpRecSet.Fields("pno1").Value
                                pms.Mytable8.Index = "product1"
                                ' The product name comes from a Seek on the product1 index of
                                ' pms.Mytable8 by the line's product number.
                                pms.Mytable8.Seek("=", procode)
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 0, pms.Mytable8.Fields("pname").Value)
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 13, TmpRecSet.Fields("invtype").Value)
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 12, TmpRecSet.Fields("pno1").Value)
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 6, TmpRecSet.Fields("taxplan").Value)
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 10, Format(Val(TmpRecSet.Fields("taxamt").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 1, TmpRecSet.Fields("batchno").Value)
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 4, Format(Val(TmpRecSet.Fields("quantity").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 5, Format(Val(TmpRecSet.Fields("freequantity").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 3, Format(Val(TmpRecSet.Fields("purchaserate").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 2, TmpRecSet.Fields("ProdPack").Value)
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 7, Format(Val(TmpRecSet.Fields("discountper").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 8, TmpRecSet.Fields("scheme").Value)
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 9, Format(Val(TmpRecSet.Fields("total").Value.ToString), "########0.00"))
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 11, Format(Val(TmpRecSet.Fields("discountamount").Value.ToString), "########0.00"))

                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 14, TmpRecSet.Fields("mrp").Value)
                                .RkFlexGrid.set_Textmatrix(QpCnt - 1, 15, TmpRecSet.Fields("UIDNO").Value)

                                ' Running totals are built from the formatted amount, tax and
                                ' discount cells of the row just written. Val reads them back as
                                ' numbers.
                                .lbltotAmt.Text = Val(.lbltotAmt.Text) + Val(.RkFlexGrid.get_Textmatrix(QpCnt - 1, 9))
                                .lbltaxamt.text = Val(.lbltaxamt.text) + Val(.RkFlexGrid.get_Textmatrix(QpCnt - 1, 10))
                                .lblproddisc.text = Val(.lblproddisc.text) + Val(.RkFlexGrid.get_Textmatrix(QpCnt - 1, 11))
                            End If
                            TmpRecSet.MoveNext()
                            If TmpRecSet.EOF = True Then Exit Do
                        Loop

                        ' Dropping the trailing blank row leaves the header plus one row per item.
                        ' The item count is therefore rows minus one: a grid left with 3 rows
                        ' shows "ITEMS:2".
                        .RkFlexGrid.rows = .RkFlexGrid.rows - 1
                        S1 = .RkFlexGrid.rows - 1
                        .Label13.Text = "ITEMS:" & Val(S1)
                        .lbltotAmt.Text = Format(Val(.lbltotAmt.Text), "###0.00")
                        .lbltaxamt.text = Format(Val(.lbltaxamt.text), "###0.00")
                        .lblproddisc.text = Format(Val(.lblproddisc.text), "###0.00")
                        ' The gross is amount plus tax, excise, freight and other adjustment,
                        ' minus product and cash discounts. The last four come from the header
                        ' values loaded earlier. For example, 1000 + 50 + 0 + 20 + 0 − (10 + 5)
                        ' gives 1055, which pms.RoundT then rounds using the RoundedValuePur
                        ' setting before two-decimal formatting.
                        R_TotTax = Val(.lblproddisc.text) + Val(.lblcashdiscamt.text)
                        R_Total = Val(.lbltotAmt.Text) + Val(.lbltaxamt.text) + Val(.lblexcisecs.text) + Val(.lblfrieght.text) + Val(.lblotherAdj.text) - R_TotTax
                        .lblGross.text = Format(pms.RoundT(R_Total, "RoundedValuePur"), "########0.00")
                    End If
                    TmpRecSet.Close()
                End With
            Else
                ' A number that is not found is handled like a new invoice, with new-entry
                ' captions and today's dates. Unlike the blank-number path, this path also loads
                ' footer detail and, when its button is visible, other info for the number in
                ' Text26.
                pmsFrmPURAddlInfo.txtRMDate.Text = frmpur.Text29.Text
                pmsFrmPURAddlInfo.txtRMTime.Text = Format(Date.Now(), "hh:mm tt")

                frmpur.Text = "Purchase Entry"
                frmpur.Command2.Text = "&Accept"
                frmpur.Command4.Text = "Accept && &Print"
                frmpur.Text29.Text = Format(Today, "dd/MM/yyyy")
                If frmpur.Command2.Text = "&Accept" Then
                    frmpur.Text6.Text = Format(Today, "dd/MM/yyyy")
                End If
                frmpur.Text44.Text = Sk_ModFooterdetail.Sk_GetFooterDetail(P_FrmExAdj, frmpur.Text26.Text, frmpur.Text29.Text, "PUR", 1)
                If frmpur.Command24(1).Visible = True Then
                    Call asReadOtherInfoForm(pmsFrmOInfoPUR, frmpur.Text26.Text, "PUR", 1)
                End If
            End If
            ' Any non-blank number leads to a resize here, whether or not its invoice was found. A
            ' blank number skips this call.
            Call asResizeForm(frmpur, True, 0, 0)
        End If
    End Sub
End Module
