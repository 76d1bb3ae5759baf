' Fills the purchase challan form and its additional-info form from the database, starting from a
' challan serial number. The header record from the challan table fills the form's text boxes. The
' party and each state or delivery party are then looked up by code. The challan's detail lines
' are written into the list grid, one row per stored line. The global flag editsw decides whether
' the form ends in edit mode (record found) or new-entry mode (not found). The code shares
' module-level state: the db connection, the indexed tables mytable3, mytable8 and mytable4, and
' flags such as pmsGSTActive, BatchWiseTaxPlan, UseDateInDMY and sectorId.
Option Strict Off
Option Explicit On
Partial Module Module1500
	
    ''' <summary>
    ''' Loads challan inv into myform and pmsFrmPURChaAddlInfo, then sets captions and buttons for
    ''' edit or entry. inv is turned into a string and used as the challan's sno key. The two info
    ''' forms are late-bound Objects, so their members are resolved only at run time.
    ''' </summary>
    Public Sub PurEditReadCha(ByRef myform As Form21, ByRef inv As Object, ByRef pmsFrmOInfoPurCha As Object, ByRef pmsFrmPURChaAddlInfo As Object)
		' Any statement that fails is skipped and the next one runs. For example, CStr or Format
		' on a DBNull field raises an error, the assignment is dropped, and that control keeps
		' whatever text it held before.
		On Error Resume Next
		
		Dim j As Integer
		Dim sno As String
		
		Dim chae As Microsoft.Office.Interop.Access.Dao.Recordset
		Dim chae1 As Microsoft.Office.Interop.Access.Dao.Recordset
		
		Dim editsw As Boolean
		
		
		
		' Selects the index used by the party Seek further down, so that mytable3.Seek("=", j)
		' matches on party code.
		mytable3.Index = "party1"
		
		sno = CStr(inv)
		
		' Stays False unless a challan row is found, so a missing sno leaves the form in new-entry
		' mode.
		editsw = False
		
		' Single quotes in sno are doubled so that a value such as 12'A stays inside the SQL
		' string literal.
		chae = db.OpenRecordset("select challan.* from challan where sno='" & Replace(sno, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
		' On a dynaset, RecordCount is above zero as soon as at least one row exists, so this
		' tests whether the challan exists.
		If chae.RecordCount > 0 Then
			
			editsw = True
			myform.Text26.Text = CStr(chae.Fields("sno").Value)
			myform.Text47.Text = CStr(chae.Fields("numberd").Value)
			myform.Text5.Text = CStr(chae.Fields("invno").Value)
			myform.Text6.Text = Format(chae.Fields("invdate").Value, "dd/MM/yyyy")
			myform.Text20.Text = CStr(chae.Fields("noitem").Value)
			myform.Text12.Text = Format(chae.Fields("total").Value, "########0.00")
			myform.Text15.Text = Format(chae.Fields("cashdiscountper").Value, "########0.00")
			myform.Text10.Text = Format(chae.Fields("cashdiscountamount").Value, "########0.00")
			myform.Text45.Text = Format(chae.Fields("cashdiscounton").Value, "########0.00")
			myform.Text14.Text = Format(chae.Fields("gross").Value, "########0.00")
			'Added on 17-9-09 for multiline remarks
			If RkCheckRemarksMultiline() = 1 Then
				myform.Text28.Text = CStr(chae.Fields("remarks2").Value)
			Else
				myform.Text28.Text = CStr(chae.Fields("remarks").Value)
			End If
			myform.Text42.Text = Format(chae.Fields("prodtax").Value, "########0.00")
			myform.Text63.Text = Format(chae.Fields("ExciseAmt").Value, "########0.00")
			
			myform.Text43.Text = Format(chae.Fields("proddis").Value, "########0.00")
			
			myform.TextPPlan.Text = CStr(chae.Fields("pplan").Value)
			
			' Only a stored 1 checks Option1; any other value checks Option2.
			If chae.Fields("message").Value = 1 Then
				myform.Option1.Checked = True
			Else
				myform.Option2.Checked = True
			End If
			
			' j holds the party code here and is reused further down as the grid row counter.
			j = chae.Fields("pcode").Value
			mytable3.Seek("=", j)
			' When no party matches, txtPname and txtPcode keep their previous text.
			If Not mytable3.NoMatch Then
				myform.txtPname.Text = mytable3.Fields("pname").Value
				myform.txtPcode.Text = mytable3.Fields("pcode").Value.ToString
			End If
			myform.Text29.Text = Format(chae.Fields("sdate").Value, "dd/MM/yyyy")
            ' A null challan date becomes an empty box; otherwise the date is shown as dd/MM/yyyy.
            pmsFrmPURChaAddlInfo.txtChallanDate.Text = IIf(Not IsDBNull(chae.Fields("challandate").Value), Format(chae.Fields("challandate").Value, "dd/MM/yyyy"), "")
            pmsFrmPURChaAddlInfo.txtChallanNo.Text = chae.Fields("challanno").Value
            pmsFrmPURChaAddlInfo.Text29.Text = chae.Fields("transport").Value
            pmsFrmPURChaAddlInfo.Text26.Text = chae.Fields("lrno").Value
            pmsFrmPURChaAddlInfo.Text30.Text = IIf(Not IsDBNull(chae.Fields("lrdate").Value), Format(chae.Fields("lrdate").Value, "dd/MM/yyyy"), "")
            pmsFrmPURChaAddlInfo.Text25.Text = chae.Fields("noofcases").Value
            pmsFrmPURChaAddlInfo.txtRDPermit.Text = chae.Fields("rdpermitno").Value
            ' The receipt date defaults to the header date and the time is cleared. If converting
            ' RmDate or RmTime below fails on a null, these defaults remain.
            pmsFrmPURChaAddlInfo.txtRMDate.Text = myform.Text29.Text
            pmsFrmPURChaAddlInfo.txtRMTime.Text = ""
            pmsFrmPURChaAddlInfo.txtRMDate.Text = Format(CDate(chae.Fields("RmDate").Value), "dd/MM/yyyy")
            ' 12-hour time with no separator, so a stored 14:05 shows as "0205 PM".
            pmsFrmPURChaAddlInfo.txtRMTime.Text = Format(CDate(chae.Fields("RmTime").Value), "hhmm tt")
            pmsFrmPURChaAddlInfo.txtOrderNo.Text = chae.Fields("orderno").Value
            pmsFrmPURChaAddlInfo.txtOrderDate.Text = Format(chae.Fields("orderdate").Value, "dd/MM/yyyy")
            pmsFrmPURChaAddlInfo.txtCaseIntact.Text = chae.Fields("Intactcase").Value
            pmsFrmPURChaAddlInfo.txtLoose.Text = chae.Fields("NonIntactcase").Value
            pmsFrmPURChaAddlInfo.txtPrivateMark.Text = chae.Fields("privatemark").Value
            pmsFrmPURChaAddlInfo.txtBank.Text = chae.Fields("bank").Value
            pmsFrmPURChaAddlInfo.txtOrderBy.Text = chae.Fields("SOrderBy").Value
            pmsFrmPURChaAddlInfo.txtDstring1.Text = chae.Fields("dstring1").Value
            pmsFrmPURChaAddlInfo.txtDstring2.Text = chae.Fields("dstring2").Value
			'/***]]]]] GST CHANGES [[[[[[
            '' Added on Nov 18 2011 for Delivery Address---start
            If pmsGSTActive Then
				' Place of supply, delivery details and the party's state are filled only when
				' pmsGSTActive is set.
				Dim chae2 As Microsoft.Office.Interop.Access.Dao.Recordset
                pmsFrmPURChaAddlInfo.txtPlaceOfSupply.Text = chae.Fields("PLACEOFSUPPLY").Value
                pmsFrmPURChaAddlInfo.txtSupplyStateCode.Text = chae.Fields("STATECODESUPPLY").Value
				' The state name is looked up only for a non-blank code. If statemaster has no
				' match, txtSupplyState keeps its old text.
				If Len(LTrim(RTrim(pmsFrmPURChaAddlInfo.txtSupplyStateCode.Text))) > 0 Then
					' Appending "" turns a null state code into an empty string before Replace
					' doubles any quotes.
					chae2 = db.OpenRecordset("Select  * from statemaster where statecode='" & Replace(chae.Fields("STATECODESUPPLY").Value & "", "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
					Dim Rcount As Integer
					Rcount = 0
                    Rcount = chae2.RecordCount
					If Rcount > 0 Then
                        pmsFrmPURChaAddlInfo.txtSupplyState.Text = chae2.Fields("statename").Value
					End If
					chae2.Close()
				End If
                pmsFrmPURChaAddlInfo.txtDeliveryAddress.Text = chae.Fields("ADDRESSOFDELIVERY").Value
                pmsFrmPURChaAddlInfo.txtDeliveryStateCode.Text = chae.Fields("DELIVERYSTATE").Value
                If pmsFrmPURChaAddlInfo.txtDeliveryStateCode.Text.ToString.Trim.Length > 0 Then
                    chae2 = db.OpenRecordset("Select  * from statemaster where statecode='" & Replace(pmsFrmPURChaAddlInfo.txtDeliveryStateCode.Text & "", "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
					Dim Rcount As Integer
					Rcount = 0
					Rcount = chae2.RecordCount
					If Rcount > 0 Then
                        pmsFrmPURChaAddlInfo.txtDeliveryState.Text = chae2.Fields("statename").Value
					End If
					chae2.Close()
				End If
                ' Cleared first so that, if the next assignment fails on a null, the box is left
                ' blank instead of showing a previous challan's party.
                pmsFrmPURChaAddlInfo.txtDeliveryPartyCode.Text = ""
                pmsFrmPURChaAddlInfo.txtDeliveryPartyCode.Text = chae.Fields("DELIVERYPARTYCODE").Value
                pmsFrmPURChaAddlInfo.txtDeliveryGSTIN.Text = chae.Fields("DELIVERYPARTYGSTIN").Value
				If Len(LTrim(RTrim(pmsFrmPURChaAddlInfo.txtDeliveryPartyCode.Text))) > 0 Then
					' Val makes the party code numeric for the unquoted SQL comparison. A
					' non-numeric code gives 0.
					chae2 = db.OpenRecordset("Select  * from party where pcode=" & Val(pmsFrmPURChaAddlInfo.txtDeliveryPartyCode.Text), Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
					Dim Rcount As Integer
					Rcount = 0
					Rcount = chae2.RecordCount
					If Rcount > 0 Then
                        pmsFrmPURChaAddlInfo.txtDeliveryParty.Text = chae2.Fields("pname").Value
					End If
					chae2.Close()
				End If
                ' Label23 items 12, 14 and 15 show the party's bstno, state name and state code.
                ' Each is blanked first so a failed read leaves it empty.
                myform.Label23.Item(12).Text = ""
                myform.Label23.Item(12).Text = chae.Fields("bstno").Value
                myform.Label23.Item(14).Text = ""
                myform.Label23.Item(15).Text = ""
                myform.Label23.Item(15).Text = LTrim(RTrim(chae.Fields("STATECODE").Value))
                ' Item 14 gets the state name only when the trimmed state code is non-empty and
                ' found in statemaster.
                If Len(LTrim(RTrim(chae.Fields("STATECODE").Value))) > 0 Then
                    chae2 = db.OpenRecordset("Select  * from statemaster where statecode='" & Replace(myform.Label23.Item(15).Text, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
					Dim Rcount As Integer
					Rcount = 0
					Rcount = chae2.RecordCount
					If Rcount > 0 Then
                        myform.Label23.Item(14).Text = chae2.Fields("statename").Value
					End If
					chae2.Close()
				End If
            End If
            '' Added on Nov 18 2011 for Delivery Address---end
            ''	'/***]]]]] GST CHANGES [[[[[[
			
			myform.Text25.Text = Format(chae.Fields("frieght").Value, "########0.00")
			myform.Text44.Text = Format(chae.Fields("otheradj").Value, "########0.00")
			myform.Text46.Text = Format(chae.Fields("roundedoff").Value, "########0.00")
			myform.Text11.Text = Format(chae.Fields("duedate").Value, "dd/MM/yyyy")
			myform.Text39.Text = Format(chae.Fields("invamt").Value, "########0.00")
			myform.Text33.Text = Format(chae.Fields("invamtother").Value, "########0.00")
			myform.Label43.Text = CStr(chae.Fields("con_inv").Value)
			myform.Label67.Text = CStr(chae.Fields("con_invTin").Value)
			' invoicetype 1 shows Cash and 2 shows Credit. Any other value leaves Combo9 as it
			' was.
			If chae.Fields("invoicetype").Value = 1 Then
				myform.Combo9.Text = "Cash"
			Else
				If chae.Fields("invoicetype").Value = 2 Then
					myform.Combo9.Text = "Credit"
				End If
			End If
			myform.Text67.Text = CStr(chae.Fields("cnoofitem").Value)
			myform.Text79.Text = Format(chae.Fields("camount").Value, "########0.00")
			myform.Text70.Text = Format(chae.Fields("cprodtax").Value, "########0.00")
			myform.Text78.Text = Format(chae.Fields("cproddiscount").Value, "########0.00")
			myform.Text666.Text = Format(chae.Fields("cgross").Value, "########0.00")
			
			' Setting Rows to 0 drops any earlier lines so that the loop below rebuilds the grid.
			' Cols is fixed at 55, so column indices run 0 to 54.
			myform.ListGrid.Rows = 0
			myform.ListGrid.Cols = 55
			
			' Columns 0, 1 and 15 are also given alignment 1. Column 27 (width 100) and column 38
			' (width 1, holding pno1) are kept almost invisible. Columns 30, 31, 36 and 37 get no
			' width here.
			myform.ListGrid.set_ColWidth(0, 3530)
			myform.ListGrid.set_ColAlignment(0, 1)
			myform.ListGrid.set_ColWidth(1, 1475)
			myform.ListGrid.set_ColAlignment(1, 1)
			myform.ListGrid.set_ColWidth(2, 1170)
			myform.ListGrid.set_ColWidth(3, 1290)
			myform.ListGrid.set_ColWidth(4, 1065)
			myform.ListGrid.set_ColWidth(5, 900)
			myform.ListGrid.set_ColWidth(6, 1065)
			myform.ListGrid.set_ColWidth(7, 825)
			myform.ListGrid.set_ColWidth(8, 900)
			myform.ListGrid.set_ColWidth(9, 1400)
			myform.ListGrid.set_ColWidth(10, 1000)
			myform.ListGrid.set_ColWidth(11, 1000)
			myform.ListGrid.set_ColWidth(12, 1000)
			myform.ListGrid.set_ColWidth(13, 1000)
			myform.ListGrid.set_ColWidth(14, 1000)
			myform.ListGrid.set_ColWidth(15, 1000)
			myform.ListGrid.set_ColAlignment(15, 1)
			myform.ListGrid.set_ColWidth(16, 1000)
			myform.ListGrid.set_ColWidth(17, 1000)
			myform.ListGrid.set_ColWidth(18, 1000)
			myform.ListGrid.set_ColWidth(19, 1000)
			myform.ListGrid.set_ColWidth(20, 1000)
			myform.ListGrid.set_ColWidth(21, 1000)
			myform.ListGrid.set_ColWidth(22, 1000)
			myform.ListGrid.set_ColWidth(23, 1000)
			myform.ListGrid.set_ColWidth(24, 1000)
			myform.ListGrid.set_ColWidth(25, 1000)
			myform.ListGrid.set_ColWidth(26, 1000)
			myform.ListGrid.set_ColWidth(27, 100)
			myform.ListGrid.set_ColWidth(28, 1000)
			myform.ListGrid.set_ColWidth(29, 1000)
			'BatchWise Tax Rate
			If BatchWiseTaxPlan = True Then
				' The batch-wise tax columns 32 and 33 are sized only when BatchWiseTaxPlan is on,
				' which matches the loop filling them only under the same flag.
				myform.ListGrid.set_ColWidth(32, 1000)
				myform.ListGrid.set_ColWidth(33, 1000)
			End If
			myform.ListGrid.set_ColWidth(34, 1000)
			myform.ListGrid.set_ColWidth(35, 1000)
			myform.ListGrid.set_ColWidth(38, 1)
			myform.ListGrid.set_ColWidth(52, 1000)
			myform.ListGrid.set_ColWidth(53, 1000)
			myform.ListGrid.set_ColWidth(54, 1000)
			Dim k As Integer
			' Columns 39 to 50 hold the four discount percentages, their amounts and the four
			' conversion values.
			For k = 39 To 50
				myform.ListGrid.set_ColWidth(k, 1000)
			Next 
			myform.ListGrid.set_ColWidth(51, 300)
			
			Dim gr1 As Integer
			
			
			' j restarts at 0 and now counts grid rows. Row j is always the row just added,
			' because Rows is raised by one before each line is written.
			j = 0
			' Ordering by productpos makes grid row order follow the stored line position, which
			' is also written to column 28.
			chae1 = db.OpenRecordset("select challandetail.* from challandetail where sno ='" & Replace(sno, "'", "''") & "' order by productpos", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
			
			' MoveFirst is called only when rows exist. For an empty result EOF is already true
			' and the loop body never runs.
			If chae1.RecordCount > 0 Then chae1.MoveFirst()
			Do While Not chae1.EOF
				
				myform.ListGrid.Rows = myform.ListGrid.Rows + 1
				
				chae1.Edit()
				
				gr1 = chae1.Fields("pno1").Value
				
				
				' The product is looked up by pno1 to build column 0 as name, three spaces, then
				' code, for example "PARACETAMOL   1042". If the product is missing, a message box
				' appears and column 0 stays empty, but the rest of the row is still filled.
				mytable8.Index = "product1"
				mytable8.Seek("=", gr1)
				If Not mytable8.NoMatch Then
					
					
					myform.ListGrid.set_TextMatrix(j, 0, mytable8.Fields("pname").Value & "   " & mytable8.Fields("pno1").Value.ToString)
					
					mytable4.Index = "unit1"
					mytable4.Seek("=", mytable8.Fields("unit").Value)
                Else
                    MsgBox("Not Found")
				End If
				
				myform.ListGrid.set_TextMatrix(j, 1, CStr(chae1.Fields("batchno").Value))
				myform.ListGrid.set_TextMatrix(j, 2, CStr(chae1.Fields("mrp").Value))
				' DecimalUpto24Num is applied to the purchase, trade, sale, inst and actual rates
				' in columns 3, 12, 13, 14 and 21. Other numbers are shown as CStr or fixed
				' two-decimal Format.
				myform.ListGrid.set_TextMatrix(j, 3, CStr(DecimalUpto24Num(chae1.Fields("purchaserate").Value)))
				myform.ListGrid.set_TextMatrix(j, 4, CStr(chae1.Fields("qtybilled").Value))
				myform.ListGrid.set_TextMatrix(j, 5, CStr(chae1.Fields("qtyfree").Value))
				myform.ListGrid.set_TextMatrix(j, 6, CStr(chae1.Fields("schdis").Value))
				myform.ListGrid.set_TextMatrix(j, 7, CStr(chae1.Fields("discountper").Value))
				myform.ListGrid.set_TextMatrix(j, 8, CStr(chae1.Fields("qtyrepl").Value))
				myform.ListGrid.set_TextMatrix(j, 9, Format(chae1.Fields("total").Value, "########0.00"))
				' UseDateInDMY picks a full dd/MM/yyyy expiry date; otherwise only MM/yyyy is
				' shown.
				myform.ListGrid.set_TextMatrix(j, 10, Format(chae1.Fields("expdate").Value, IIf(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy")))
				myform.ListGrid.set_TextMatrix(j, 11, CStr(chae1.Fields("taxper").Value))
				myform.ListGrid.set_TextMatrix(j, 12, CStr(DecimalUpto24Num(chae1.Fields("traderate").Value)))
				myform.ListGrid.set_TextMatrix(j, 13, CStr(DecimalUpto24Num(chae1.Fields("salerate").Value)))
				myform.ListGrid.set_TextMatrix(j, 14, CStr(DecimalUpto24Num(chae1.Fields("instrate").Value)))
				myform.ListGrid.set_TextMatrix(j, 15, CStr(Val(chae1.Fields("netrate").Value)))
				myform.ListGrid.set_TextMatrix(j, 16, Format(chae1.Fields("netamount").Value, "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 17, CStr(chae1.Fields("godownname").Value))
				myform.ListGrid.set_TextMatrix(j, 18, Format(chae1.Fields("discountamount").Value, "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 19, Format(chae1.Fields("tax").Value, "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 20, CStr(chae1.Fields("scheme").Value))
				myform.ListGrid.set_TextMatrix(j, 21, CStr(DecimalUpto24Num(chae1.Fields("actualrate").Value)))
				myform.ListGrid.set_TextMatrix(j, 22, CStr(chae1.Fields("packing").Value))
				myform.ListGrid.set_TextMatrix(j, 23, Format(chae1.Fields("excise").Value, "#######0.00"))
				myform.ListGrid.set_TextMatrix(j, 24, Format(chae1.Fields("cstsuffered").Value, "#######0.00##"))
				myform.ListGrid.set_TextMatrix(j, 25, Format(chae1.Fields("excisecstamt").Value, "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 26, CStr(chae1.Fields("falsescheme").Value))
				' EntryType is stored in column 27 as "1" for True and "0" for False. Neither
				' branch matches a null, so the cell is then left empty.
				If chae1.Fields("EntryType").Value = True Then
					myform.ListGrid.set_TextMatrix(j, 27, CStr(1))
				Else
					If chae1.Fields("EntryType").Value = False Then
						myform.ListGrid.set_TextMatrix(j, 27, CStr(0))
					End If
				End If
				myform.ListGrid.set_TextMatrix(j, 28, CStr(chae1.Fields("productpos").Value))
				myform.ListGrid.set_TextMatrix(j, 29, Format(chae1.Fields("mfgdate").Value, "MM/yyyy"))
				myform.ListGrid.set_TextMatrix(j, 30, Format(chae1.Fields("PRateWExcise").Value, "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 31, Format(chae1.Fields("FExcise").Value, "########0.00"))
				'BatchWise Tax Rate
				If BatchWiseTaxPlan = True Then
					myform.ListGrid.set_TextMatrix(j, 32, CStr(chae1.Fields("saleTax").Value))
					myform.ListGrid.set_TextMatrix(j, 33, CStr(chae1.Fields("toutTax").Value))
				End If
				myform.ListGrid.set_TextMatrix(j, 34, CStr(chae1.Fields("HSNCODE").Value))
                myform.ListGrid.set_TextMatrix(j, 35, CStr(chae1.Fields("TYPEOFHSNCODE").Value))
				myform.ListGrid.set_TextMatrix(j, 38, CStr(chae1.Fields("pno1").Value))
				
				
				' Null discount fields become "0.00" instead of raising an error: DBNull.ToString
				' gives "", and Val("") is 0.
				myform.ListGrid.set_TextMatrix(j, 39, Format(Val(chae1.Fields("discount1").Value.ToString), "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 40, Format(Val(chae1.Fields("discount1Amt").Value.ToString), "########0.00"))
				
				myform.ListGrid.set_TextMatrix(j, 41, Format(Val(chae1.Fields("discount2").Value.ToString), "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 42, Format(Val(chae1.Fields("discount2Amt").Value.ToString), "########0.00"))
				
				myform.ListGrid.set_TextMatrix(j, 43, Format(Val(chae1.Fields("discount3").Value.ToString), "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 44, Format(Val(chae1.Fields("discount3Amt").Value.ToString), "########0.00"))
				
				myform.ListGrid.set_TextMatrix(j, 45, Format(Val(chae1.Fields("discount4").Value.ToString), "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 46, Format(Val(chae1.Fields("discount4Amt").Value.ToString), "########0.00"))
				
				myform.ListGrid.set_TextMatrix(j, 47, Format(Val(chae1.Fields("Dis1Conv").Value.ToString), "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 48, Format(Val(chae1.Fields("Dis2Conv").Value.ToString), "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 49, Format(Val(chae1.Fields("Dis3Conv").Value.ToString), "########0.00"))
				myform.ListGrid.set_TextMatrix(j, 50, Format(Val(chae1.Fields("Dis4Conv").Value.ToString), "########0.00"))
				
				' ToString on these print fields turns a null into an empty cell.
				myform.ListGrid.set_TextMatrix(j, 52, chae1.Fields("BatchToPrint").Value.ToString)
				myform.ListGrid.set_TextMatrix(j, 53, chae1.Fields("BatchToPrint2").Value.ToString)
				myform.ListGrid.set_TextMatrix(j, 54, chae1.Fields("ProdDetail").Value.ToString)
				' The recordset moves before j is incremented, so the next pass writes the next
				' record into the next new row.
				chae1.MoveNext()
				
				j = j + 1
				
			Loop 
			
			myform.ListGrid.set_ColAlignment(0, 1)
			
			' Multi-unit data for this challan's sno is loaded into dtMUnitPurchl only for sector
			' 5 or when the form has useMultiUnit set to 1.
			If sectorId = 5 Or myform.useMultiUnit = 1 Then
				Dim dtMu As New pmsClsMultiUnit_UC
                dtMu.dmReadMultiUnit(myform.dtMUnitPurchl, myform.Text26.Text, 2201, 2, False)
			End If
			
		End If
		
		' The other-info form is read whenever its button is visible, whether or not a challan was
		' found, using the sno currently in Text26.
		If myform.cmdAddlInfo.Visible = True Then
            asReadOtherInfoForm(pmsFrmOInfoPurCha, myform.Text26.Text, "PURCHALAN", 1)
		End If
		
		' In edit mode the buttons become Modify and Delete becomes available. In entry mode
		' Delete stays disabled because there is no saved challan.
		If editsw = True Then
			myform.Command2.Text = "&Modify"
			myform.Command4.Text = "Modify &Print"
			myform.Text = "Challan Edit"
			myform.cmdDelete.Enabled = True
			' The product list in the additional-info form is built only when editing. The
			' routines used depend on pmsIxvalinEnt.
			If pmsIxvalinEnt = True Then
                JK_AddProductListInDocInfoGridStructure(pmsFrmPURChaAddlInfo)
                JK_AddProductListInDocInfo(myform, pmsFrmPURChaAddlInfo, "PURCHALLAN")
            Else
                dmAddProductListInDocInfoGridStructure(pmsFrmPURChaAddlInfo)
                dmAddProductListInDocInfo(myform, pmsFrmPURChaAddlInfo, "PURCHALLAN")
            End If
		Else
			'Date and Time Added Sept 09 2011
            pmsFrmPURChaAddlInfo.txtRMDate.Text = Format(Date.Now, "dd/MM/yyyy")
            ' New entries get the current date and time. The time here uses "hh:mm tt" with a
            ' colon, for example "02:05 PM".
            pmsFrmPURChaAddlInfo.txtRMTime.Text = Format(Date.Now, "hh:mm tt")
            myform.Text = "Challan Entry"
            myform.Command2.Text = "&Accept"
            myform.Command4.Text = "Accept && &Print"
			myform.cmdDelete.Enabled = False
		End If
		
		' The form is resized last, after all controls and grid columns have been set.
		asResizeForm(myform, True, 0, 0)
		
	End Sub
End Module
