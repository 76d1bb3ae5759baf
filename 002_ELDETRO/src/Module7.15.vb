' Loads the selected row of a distribution/sale grid back into the form's entry controls for
' editing, then blanks that row in the grid. The form is passed late-bound as Object, so its
' controls are found by name at run time. Shared settings are read from the Mytable328 record.
' After the row is loaded and cleared, the method refreshes the stock adjustment, tax accounts,
' line totals, item information and multi-unit list, in that order.
Option Strict Off
Option Explicit On
Imports Ionic.Zip
Imports ADODB
Partial Module Module7
	''' <summary>
	''' Works on the row in asFrm.ListGrid.Row and does nothing when column 0 of that row is empty.
	''' Under On Error Resume Next a failing statement is skipped and the rest still run, so a
	''' missing control or field leaves the matching value unset instead of stopping the load.
	''' </summary>
	Public Sub DistributionListProdAddUp(ByRef asFrm As Object)
		On Error Resume Next
		Dim i, b As Integer
		Dim ProdCode As Object
		Dim TotalDistributionQty As Double
		Dim col As Integer
		Dim objMultiUnit As pmsClsMultiUnit_UC
		Dim j As Integer
		j = 0
		' modiqty is reset first, so an empty row leaves it at zero.
		modiqty = 0
		i = asFrm.ListGrid.Row

		If asFrm.ListGrid.get_TextMatrix(i, 0).ToString.Trim.Length > 0 Then
			' Quantity is the sum of columns 4, 5 and 6 through Val, so blank or non-numeric cells
			' count as 0; for example "10", "2" and "" give 12.
			TotalDistributionQty = Val(asFrm.ListGrid.get_TextMatrix(i, 4)) + Val(asFrm.ListGrid.get_TextMatrix(i, 5)) + Val(asFrm.ListGrid.get_TextMatrix(i, 6))

			' Passes the product id from column 23 and the pack from column 1 with the row's total
			' quantity, before any cell is cleared.
			asUpdateFakeStockQuantity(CInt(Val(asFrm.ListGrid.get_TextMatrix(i, 23))), asFrm.ListGrid.get_TextMatrix(i, 1), TotalDistributionQty, 1)

			asFrm.Text27.Text = Val(asFrm.ListGrid.Row)

			asFrm.txtProdPos.Text = asFrm.ListGrid.get_TextMatrix(i, 24)
			ProdCode = asFrm.ListGrid.get_TextMatrix(i, 23)
			' The product id is kept here because the later Seek on Mytable8 reads it back after
			' the grid row has been blanked.
			asFrm.TextPrd.AccessibleDescription = asFrm.ListGrid.get_TextMatrix(i, 23)
			asFrm.TextPrd.Text = asFrm.ListGrid.get_TextMatrix(i, 0) 'code
			asFrm.Text19.Text = Val(asFrm.ListGrid.get_TextMatrix(i, 5))
			asFrm.Text13.Text = asFrm.ListGrid.get_TextMatrix(i, 1) 'pack
			asFrm.Text23.Text = Val(asFrm.ListGrid.get_TextMatrix(i, 4)) ' issue qty
			asFrm.Text17.Text = asFrm.ListGrid.get_TextMatrix(i, 11) ' rate
			asFrm.Text8.Text = asFrm.ListGrid.get_TextMatrix(i, 3) 'cost
			asFrm.Text8.Tag = asFrm.Text8.Text
			asFrm.txtCommon(2).Text = asFrm.Text8.Text
			asFrm.txtCommon(2).Tag = 1
			asFrm.Text16.Text = asFrm.ListGrid.get_TextMatrix(i, 10) 'Mrp
			asFrm.Text9.Text = asFrm.ListGrid.get_TextMatrix(i, 8) ' disc Rate
			asFrm.Text32.Text = asFrm.ListGrid.get_TextMatrix(i, 7) ' GST Info
			asFrm.Text15.Text = asFrm.ListGrid.get_TextMatrix(i, 12) 'CUR STOCK
			asFrm.Text28.Text = asFrm.ListGrid.get_TextMatrix(i, 22) ' Newtax
			asFrm.Text1.Text = asFrm.ListGrid.get_TextMatrix(i, 17)
			asFrm.Text59.Text = asFrm.ListGrid.get_TextMatrix(i, 13) 'disc code
			asFrm.Text53.Text = asFrm.ListGrid.get_TextMatrix(i, 25) 'DISC 2
			asFrm.Text33.Text = asFrm.ListGrid.get_TextMatrix(i, 14)
			asFrm.Combo10.Text = asFrm.ListGrid.get_TextMatrix(i, 9)
			asFrm.Combo16.Text = asFrm.ListGrid.get_TextMatrix(i, 15) 'Lbrand
			asFrm.Text35.Text = asFrm.ListGrid.get_TextMatrix(i, 16)
			asFrm.Text54.Text = asFrm.ListGrid.get_TextMatrix(i, 26)
			asFrm.Text44.Text = asFrm.ListGrid.get_TextMatrix(i, 27)
			asFrm.Text44.Text = asFrm.ListGrid.get_TextMatrix(i, 27)
			' The value left in Text44 is Val of column 27, set by this last of three assignments,
			' so the box holds a number rather than the raw text.
			asFrm.Text44.Text = Val(asFrm.ListGrid.get_TextMatrix(i, 27))
			asFrm.Text34.Text = Val(asFrm.ListGrid.get_TextMatrix(i, 33))
			asFrm.Textprddetail.Text = asFrm.ListGrid.get_TextMatrix(i, 34)
			' Frame8 is shown only when column 34 has detail text.
			If asFrm.Textprddetail.Text <> "" Then
				asFrm.Frame8.Visible = True
			Else
				asFrm.Frame8.Visible = False
			End If
			asFrm.Text24.Text = asFrm.ListGrid.get_TextMatrix(i, 28)
			asFrm.Text43.Text = asFrm.ListGrid.get_TextMatrix(i, 2)
			asFrm.Text22.Text = asFrm.ListGrid.get_TextMatrix(i, 29)
			asFrm.Text42.Text = asFrm.ListGrid.get_TextMatrix(i, 21)
			asFrm.Text41.Text = asFrm.ListGrid.get_TextMatrix(i, 18)
			asFrm.Text21.Text = asFrm.ListGrid.get_TextMatrix(i, 19)
			asFrm.Text45.Text = Val(asFrm.ListGrid.get_TextMatrix(i, 6))
			asFrm.Text224.Text = asFrm.ListGrid.get_TextMatrix(i, 30)
			asFrm.Text225.Text = asFrm.ListGrid.get_TextMatrix(i, 31)
			asFrm.Label14.Text = asFrm.ListGrid.get_TextMatrix(i, 32)
			asFrm.Text51.Text = asFrm.ListGrid.get_TextMatrix(i, 20)
			asFrm.Text51.Tag = asFrm.ListGrid.get_TextMatrix(i, 42)
			asSetSalePolDari(asFrm, asFrm.ListGrid.get_TextMatrix(i, 43))
			asFrm.Label300.Text = Sk_RateWithTax(Val(asFrm.Text8.Text), asFrm.Combo10.Text, Val(asFrm.Text43.Text))
			' Column 37 fills txtBatchToPrint2 whenever multidiscount is on. It also fills it when
			' the cell is non-empty, and in that case the box is made visible.
			If Mytable328.Fields("multidiscount").Value <> 0 Then
				asFrm.txtBatchToPrint2.Text = asFrm.ListGrid.get_TextMatrix(i, 37)
			End If
			If asFrm.ListGrid.get_TextMatrix(i, 37) <> "" Then
				asFrm.txtBatchToPrint2.Text = asFrm.ListGrid.get_TextMatrix(i, 37)
				asFrm.txtBatchToPrint2.Visible = True
			End If
			If Mytable328.Fields("salespersonshow").Value = 2 Then
				asFrm.Combo18.Text = asFrm.ListGrid.get_TextMatrix(i, 38)
			End If

			asFrm.txtDoInclusiveDiscount.Text = asFrm.ListGrid.get_TextMatrix(i, 41)


			asFrm.txtCommon(6).Text = asFrm.ListGrid.get_TextMatrix(i, 44)

			asFrm.txtCommon(6).Tag = asFrm.ListGrid.get_TextMatrix(i, 45)

			' Frame1(3) is placed at Text45's X position, at Y 48 when salespersonshow is 2 and at
			' Y 80 when it is -1 or 1. Any other value leaves its position unchanged, and both
			' screen modes use the same positions.
			If Mytable328.Fields("multidiscount").Value <> 0 Then
				If PMSFullScreen = False Then
					If Mytable328.Fields("salespersonshow").Value = 2 Then
						asFrm.Frame1(3).Location = New Point(asFrm.Text45.Location.X, 48)
					ElseIf Mytable328.Fields("salespersonshow").Value = -1 Or Mytable328.Fields("salespersonshow").Value = 1 Then
						asFrm.Frame1(3).Location = New Point(asFrm.Text45.Location.X, 80)
					End If
				Else
					If Mytable328.Fields("salespersonshow").Value = 2 Then
						asFrm.Frame1(3).Location = New Point(asFrm.Text45.Location.X, 48)
					ElseIf Mytable328.Fields("salespersonshow").Value = -1 Or Mytable328.Fields("salespersonshow").Value = 1 Then
						asFrm.Frame1(3).Location = New Point(asFrm.Text45.Location.X, 80)
					End If

				End If
				asFrm.Frame1(3).Visible = True
				asFrm.Frame1(2).Visible = True
				asFrm.Frame1(3).BringToFront()
			End If
			asFrm.txtDiscCommon(4).Text = asFrm.ListGrid.get_TextMatrix(i, 46) 'discount1
			asFrm.txtDiscCommon(12).Text = asFrm.ListGrid.get_TextMatrix(i, 47) 'discount2
			asFrm.txtDiscCommon(5).Text = asFrm.ListGrid.get_TextMatrix(i, 48) 'discount3
			asFrm.txtDiscCommon(13).Text = asFrm.ListGrid.get_TextMatrix(i, 49) 'discount4
			asFrm.txtDiscCommon(6).Text = asFrm.ListGrid.get_TextMatrix(i, 50) 'discount5
			asFrm.txtDiscCommon(14).Text = asFrm.ListGrid.get_TextMatrix(i, 51) 'discount6
			asFrm.txtDiscCommon(7).Text = asFrm.ListGrid.get_TextMatrix(i, 52) 'discount7
			asFrm.txtDiscCommon(15).Text = asFrm.ListGrid.get_TextMatrix(i, 53) 'discount8
			asFrm.txtDiscCommon(0).Text = asFrm.ListGrid.get_TextMatrix(i, 54) 'discount9
			asFrm.txtDiscCommon(1).Text = asFrm.ListGrid.get_TextMatrix(i, 55) 'discount10
			asFrm.txtDiscCommon(2).Text = asFrm.ListGrid.get_TextMatrix(i, 56) 'discount11
			asFrm.txtDiscCommon(3).Text = asFrm.ListGrid.get_TextMatrix(i, 57) 'discount12
			asFrm.txtQuotNoDe.Text = asFrm.ListGrid.get_TextMatrix(i, 58)

			asFrm.txtExpPrint.Text = asFrm.ListGrid.get_TextMatrix(i, 60)
			asFrm.lblOrderQty.Text = asFrm.ListGrid.get_TextMatrix(i, 61)

			' modiqty, which is not declared here, gets the same three-column total as
			' TotalDistributionQty.
			modiqty = Val(asFrm.ListGrid.get_TextMatrix(i, 4)) + Val(asFrm.ListGrid.get_TextMatrix(i, 5)) + Val(asFrm.ListGrid.get_TextMatrix(i, 6))
			asFrm.Text14.Text = ""
			' Every column except 23, 24 and 59 is blanked, so the product id, position and status
			' flag survive. The multi-unit call at the end reads columns 23 and 24 from this row.
			For b = 0 To asFrm.ListGrid.get_Cols - 1
				If b = 23 Or b = 24 Or b = 59 Then
				Else
					asFrm.ListGrid.set_TextMatrix(i, b, "")
				End If
			Next

			' In modify mode the status in column 59 becomes "D" when it was blank or "M"; any
			' other value is kept.
			If asFrm.Command2.Text = "&Modify" Then
				If asFrm.ListGrid.get_TextMatrix(i, 59).ToString.Trim = "" Or asFrm.ListGrid.get_TextMatrix(i, 59).ToString.Trim = "M" Then
					asFrm.ListGrid.set_TextMatrix(i, 59, "D")
				End If
			End If

			' Uses txtProdPos, copied from column 24 above, as the row position for tax account
			' removal.
			pmsSetTaxDetails_Remove_Account(asFrm.pmsFrmTaxDetail_SALE, CInt(asFrm.txtProdPos.Text)) 'added for tax account multicurrency

			Call asCalculateSaleListGrid(asFrm)
			' Focus goes to cost (Text8) when stoponrate is set and to issue quantity (Text23)
			' otherwise. In modify mode with nonpharma above 0 and stoponbatchtoprint set, Text1
			' receives focus last and so wins.
			If Mytable328.Fields("stoponrate").Value = True Then
				asFrm.Text8.Focus()
			Else
				asFrm.Text23.Focus()
			End If
			If asFrm.Command2.Text = "&Modify" And Mytable328.Fields("nonpharma").Value > 0 Then
				If Mytable328.Fields("stoponbatchtoprint").Value = True Then
					asFrm.Text1.Focus()
				End If
			End If


			' Looks up the product by id in index product1; when there is no match, lblTotCases(0)
			' keeps its earlier text.
			Mytable8.Index = "product1"
			Mytable8.Seek("=", Val(asFrm.TextPrd.AccessibleDescription))
			If Mytable8.NoMatch = False Then asFrm.lblTotCases(0).Text = Val(Mytable8.Fields("noofcase").Value)

			Call asLoadItemInformtion(asFrm)

			' When a row follows and its column 35 is non-empty, that whole following row is
			' cleared as well.
			If asFrm.ListGrid.Rows > i + 1 Then
				If Trim(CType(asFrm.ListGrid.get_TextMatrix(i + 1, 35), String)) <> "" Then
					For col = 0 To asFrm.ListGrid.get_Cols - 1
						asFrm.ListGrid.set_TextMatrix(i + 1, col, "")
					Next
				End If
			End If
			' Totals, tax classification and hot information run only after this row and any
			' following row have been cleared.
			Call TotalQtyCalList_Grid(3, asFrm.Label19, asFrm.ListGrid, dmSaleShowTotalCase)

			Call DistributionCalTotal(asFrm)
			Call SaleTaxClassification(asFrm)
			If Mytable328.Fields("hotinfo").Value = True Then
				Call DistributionHotInformation(asFrm, False)
			End If
			' A new multi-unit helper receives the product id and position from the preserved
			' columns 23 and 24, the trimmed pack text, and the names of the quantity, cost and
			' issue boxes.
			objMultiUnit = New pmsClsMultiUnit_UC()
			objMultiUnit.dmAddUpMultiUnitList(asFrm.PmsUCMultiUnit1, asFrm.Text23, _
											   asFrm.dtMUnitSale, _
											   asFrm.ListGrid.get_TextMatrix(i, 23), _
											   asFrm.ListGrid.get_TextMatrix(i, 24), _
											   asFrm.Text13.Text.trim, _
											   asFrm.lblUnitNo.Text, asFrm.txtStripBoxLocation, _
											   False, asFrm.lblPack.Text, False, _
											   asFrm.Text19.Name, asFrm.Text8.Name, asFrm.Text23.Name, asFrm._txtCommon_4)
		End If
	End Sub

End Module
