' Handles keyboard, focus and validation events for the rate and scheme text boxes of a sale entry
' form. Text76 and Text8 share a rule: Ctrl+E, Shift+F12 or Space turns the entered rate into a
' rate without tax through Sk_RateWithoutTax_250310, using the chosen tax plan and an entry-rate
' value from another box. Text8's key handler also pulls earlier rates and discounts from the
' F2/F3 panels, divides a rate by units per case, and derives a discount percentage from a stock
' rate. Every handler except Text8_TextChanged uses On Error Resume Next, so a failing step is
' skipped and the rest still runs.
Option Strict Off
Option Explicit On
imports customerTrackingDll.Form.customerTracking
Imports PmsEngToHinConverterNet4v2.PmsOffice.PmsInMemoryEngToHinConverter
Imports pmsGstCalculationDll.pmsGstCalandGeneral
Imports System.Windows.Forms
Imports DateFormatDll
Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Grid shown in asFrameF2 by asLoadSaleQtyF2. Text8's F3 branch reads fixed cells from it: row
	''' 1 col 2 scheme, row 2 col 2 rate, row 4 col 2 discount string, row 0 col 6 tax plan, row 1
	''' col 6 entry value.
	''' </summary>
	Public WithEvents asGridQtyF2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid

	Private Sub Text76_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text76.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim dRate As Double
		Dim dEntryRate As Double
		Dim dFormerEntryRate As Double
		Dim TaxPlan As String
		Dim TempItemDesc As String
		On Error Resume Next
		dRate = 0
		dEntryRate = 0
		dFormerEntryRate = 0
		TaxPlan = vbNullString
		TempItemDesc = vbNullString
		If KeyCode = System.Windows.Forms.Keys.Up Then
			keyb(eventArgs)
		End If
		' And binds tighter than Or, so this reads as (Ctrl and E) or (Shift and F12) or Space
		' alone.
		If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.E Or eventArgs.Shift And KeyCode = System.Windows.Forms.Keys.F12 Or KeyCode = System.Windows.Forms.Keys.Space Then
			TaxPlan = Combo14.Text
			If TaxPlan = "" Then
				MsgBox("First Select The Tax Plan")
				Exit Sub
			End If
			TempItemDesc = Combo8.Text
			If TempItemDesc = "" Then
				MsgBox("First Select The Product")
				Exit Sub
			End If
			' Val reads only a leading number, so text such as "abc" gives 0 and the check below
			' leaves the box unchanged.
			dFormerEntryRate = Val(Text76.Text)
			dEntryRate = Val(Text62.Text)
			If dFormerEntryRate <= 0 Then Exit Sub
			dRate = dFormerEntryRate
			dRate = Sk_RateWithoutTax_250310(dRate, TaxPlan, dEntryRate)
			Text76.Text = pms.DecimalUpto24Num(dRate)
		End If
		dRate = 0
		dEntryRate = 0
		dFormerEntryRate = 0
		TaxPlan = vbNullString
		TempItemDesc = vbNullString


	End Sub
	''' <summary>
	''' Enter is handed to KeyF. The key is marked handled only when its code is 0.
	''' </summary>
	Private Sub Text76_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text76.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then
			KeyF(eventArgs)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If

	End Sub
	Private Sub Text76_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text76.Leave
		On Error Resume Next
		ToutReturnCalAdd(Me, "")
		' Rewrites the box to two decimals on leaving, e.g. "12.5" becomes "12.50" and a blank box
		' becomes "0.00".
		Text76.Text = Format(Val(Text76.Text), "########0.00")

	End Sub
	''' <summary>
	''' Cancelling keeps focus in the box. Non-numeric text that is not blank, or a negative number,
	''' is rejected. A blank box passes. A valid number is reformatted, e.g. "7" becomes "7.00".
	''' </summary>
	Private Sub Text76_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text76.Validating
		On Error Resume Next
		If Not IsNumeric(Text76.Text) Then
			If Text76.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text76.Text) < 0 Then
				eventArgs.Cancel = True
			Else
				Text76.Text = Format(Val(Text76.Text), "########0.00")
			End If
		End If

	End Sub
	Private Sub Text77_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text77.Enter
		On Error Resume Next
		Call TextSelect(Text77)

	End Sub
	Private Sub Text77_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text77.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.Up Then
			keyb(eventArgs)
		End If

	End Sub
	Private Sub Text77_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text77.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then
			KeyF(eventArgs)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If

	End Sub
	Private Sub Text77_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text77.Leave
		On Error Resume Next
		' The scheme text is checked before the totals are recalculated by ToutReturnCalAdd.
		Call pms.SchemeCheck(Text77)
		Call ToutReturnCalAdd(Me, "")
	End Sub
	Private Sub Text8_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.TextChanged
		Dim myResultingText As Boolean

		If Not myResultingText Then

			' The inclusive-rate recalculation runs only when no sale plan is shown or entered. It
			' receives the tax plan, this rate box, the product code held in
			' TextPrd.AccessibleDescription, the batch box, the party box and the Text43 value.
			If txtSalePlan.Visible = False Or txtSalePlan.Text = "" Then
				Module10.SaleRateInclusiveRateSale(Combo10.Text, Text8, Val(TextPrd.AccessibleDescription), Text13, TextParty, Val(Text43.Text), Nothing, "", 0)


			End If


		End If
		myResultingText = False

	End Sub
	Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim dNoofCase As Double
		Dim IntSaleRate As Integer
		Dim TSql As String
		Dim Temp As String
		Dim TaxPlan As String
		Dim rsItem As Microsoft.Office.Interop.Access.Dao.Recordset
		Dim dFrmMrp As Double
		Dim dCurrentMRP As Double
		Dim dFormerSaleRate As Double
		Dim dEntryRate As Double
		Dim nBatchno As String
		Dim TempItemDesc As String
		Dim dQty As Double
		Dim dItemCode As Object
		Dim iCnt As Integer
		Dim i As Integer
		Dim Answer As MsgBoxResult
		On Error Resume Next
		nBatchno = vbNullString
		TempItemDesc = vbNullString
		Dim asMsg As String
		Dim asDpt As String
		Dim asCDisct1 As String
		Dim asTaxPlan As String
		Dim asEntValue(2) As String
		Dim vTmpSaleRate As Object
		Dim vTmpSaleRateF2 As Object
		If eventArgs.Shift And KeyCode = System.Windows.Forms.Keys.F2 Then IntSaleRate = vTmpSaleRateF2(TextPrd.AccessibleDescription, Text13.Text, 1)
		If eventArgs.Shift And KeyCode = System.Windows.Forms.Keys.F3 Then IntSaleRate = vTmpSaleRate(TextPrd.AccessibleDescription, Text13.Text, 2)
		If eventArgs.Shift And KeyCode = System.Windows.Forms.Keys.F6 Then IntSaleRate = vTmpSaleRate(TextPrd.AccessibleDescription, Text13.Text, 3)
		' A positive rate from the Shift+F2/F3/F6 lookups is written back with two decimals.
		If IntSaleRate > 0 Then
			Text8.Text = Format(IntSaleRate, "########0.00")
		End If
		' eventArgs.Shift = 0 means Shift is not held, so plain F11 or Ctrl+D opens the quantity
		' details captioned with product and party.
		If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.D Or eventArgs.Shift = 0 And KeyCode = System.Windows.Forms.Keys.F11 Then
			Dim pLoadF11Values As New clsPmsFormInformations
			pLoadF11Values.pmsLoad_CTRL_D_TOUT_Qty(Me, "Product: " & TextPrd.Text & " For Party: " & TextParty.Text)


		End If
		If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.E Or eventArgs.Shift And KeyCode = System.Windows.Forms.Keys.F12 Or KeyCode = System.Windows.Forms.Keys.Space Then
			If Frame10.Visible = True Then Frame10.Visible = False
			If asFrameF2.Visible = True Then asFrameF2.Visible = False
			' A read-only rate box is never converted.
			If Not Text8.ReadOnly Then
				' A Tag of 1 on txtCommon(2) marks that an original invoice rate is already
				' stored. If the entered rate differs, the user is asked (default No) whether to
				' replace it. Otherwise the entered rate simply becomes the original.
				If Val(txtCommon(2).Tag) = 1 Then
					If Not Val(Text8.Text) = Val(txtCommon(2).Text) Then
						Temp = "Original Sale Rate is : " & txtCommon(2).Text & "." & vbCr & "Do you want to use New/Current/Changed/Entered Rate: " & Text8.Text & "  ?"
						If MsgBox(Temp, MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo, "Change Invoice Rate") = MsgBoxResult.Yes Then
							txtCommon(2).Text = Text8.Text
							Text8.Tag = Text8.Text
						End If
					End If
				Else
					txtCommon(2).Text = Text8.Text
					Text8.Tag = Text8.Text
				End If
				TaxPlan = Combo10.Text
				If TaxPlan = "" Then
					MsgBox("First Select The Tax Plan")
					Exit Sub
				End If
				TempItemDesc = TextPrd.Text
				If TempItemDesc = "" Then
					MsgBox("First Select The Product")
					Exit Sub
				End If
				' Text8.Tag holds the rate as it was before conversion. A repeated press therefore
				' converts from that stored rate, not from the already converted value shown in
				' the box.
				If Val(Text8.Tag) > 0 Then
					dFormerSaleRate = Val(Text8.Tag)
				Else
					dFormerSaleRate = Val(Text8.Text)
				End If
				txtCommon(2).Tag = 1
				dEntryRate = Val(Text43.Text)
				If dFormerSaleRate <= 0 Then Exit Sub
				dCurrentMRP = dFormerSaleRate
				dCurrentMRP = Sk_RateWithoutTax_250310(dCurrentMRP, TaxPlan, dEntryRate)
				Text8.Text = pms.DecimalUpto24Num(dCurrentMRP)
			End If
		End If
		' Ctrl+F divides the rate by the "noofcase" field of the product found in pms.Mytable8.
		' For example, 120 with 12 per case gives 10. A zero or missing count leaves the box
		' unchanged.
		If eventArgs.Control And KeyCode = System.Windows.Forms.Keys.F Then
			TempItemDesc = TextPrd.Text
			If TempItemDesc = "" Then
				MsgBox("First Select The Product")
				Exit Sub
			End If
			dItemCode = Val(TextPrd.AccessibleDescription)
			dQty = Format(Val(Text8.Text), "########0.00")
			With pms.Mytable8
				.Seek("=", dItemCode)
				If Not .NoMatch Then
					Dim dDiv As Double
					dNoofCase = .Fields("noofcase").Value
					If dNoofCase > 0 Then
						dDiv = dQty / dNoofCase
						' Rounds to at most four decimals, e.g. 100 / 3 becomes 33.3333.
						dDiv = CDbl(Format(Val(dDiv), "########0.00##"))
						Text8.Text = pms.DecimalUpto24Num(Val(dDiv))
					End If
				End If
			End With
		End If

		' eventArgs.KeyCode.F2 reaches the shared member Keys.F2, so this matches F2 with any
		' modifiers. It hides the other quantity panel before loading the grid.
		If KeyCode = eventArgs.KeyCode.F2 Then
			PmsSaleQuantityF2F3.Visible = False
			Call asLoadSaleQtyF2(Me, asFrameF2, asGridQtyF2, "toutautoshowqtyf2", Text8, eventArgs)
		End If


		asMsg = String.Empty
		asDpt = String.Empty
		asCDisct1 = String.Empty
		asTaxPlan = String.Empty
		asEntValue(0) = String.Empty
		' Not applies to Control before And, so this is F3 without Ctrl. It applies either the
		' grid values or the PmsSaleQuantityF2F3 panel values.
		If Not eventArgs.Control And KeyCode = System.Windows.Forms.Keys.F3 Then
			If asFrameF2.Visible = True Then
				' The grid's "No Scheme" marker counts as no scheme.
				If asGridQtyF2.TextMatrix(1, 2) = "No Scheme" Then
					asMsg = ""
				Else
					asMsg = asGridQtyF2.TextMatrix(1, 2)
				End If
				asDpt = asGridQtyF2.TextMatrix(2, 2)
				asCDisct1 = asGridQtyF2.TextMatrix(4, 2)
				asTaxPlan = asGridQtyF2.TextMatrix(0, 6)
				asEntValue(0) = asGridQtyF2.TextMatrix(1, 6)
				' A stored entry value that differs from Text43 needs confirmation. A blank stored
				' value never asks.
				If Not Val(Text43.Text) = Val(asEntValue(0)) And Not asEntValue(0) = "" Then
					Answer = MsgBox("Previous Mrp is Different from Current Mrp! " & vbCr & " Continue ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
					If Answer = MsgBoxResult.Yes Then
						If Val(asDpt) > 0 Then Text8.Text = pms.DecimalUpto24Num(asDpt)
						If asTaxPlan.Trim.Length > 0 Then Combo10.Text = asTaxPlan
						' Only a scheme containing "+" is copied into Text42, which then takes
						' focus.
						If InStr(asMsg, "+") > 0 Then
							Text42.Text = asMsg : Text42.Focus()
						End If
					End If
				Else
					If Val(asDpt) > 0 Then Text8.Text = pms.DecimalUpto24Num(asDpt)
					If asTaxPlan.Trim.Length > 0 Then Combo10.Text = asTaxPlan
					If InStr(asMsg, "+") > 0 Then
						Text42.Text = asMsg : Text42.Focus()
					End If
				End If
				pnlDiscConv.Visible = True : pnlMultiDisc.Visible = True
				pnlMultiDisc.BringToFront()
				' The discount string is split on "+". Two to four parts fill txtDiscCommon(4)
				' onward in order: "5+2+1" fills 4, 5 and 6 and leaves 7 as it was. One part, or
				' more than four, fills none.
				If Split(asCDisct1, "+").Length = 2 Then
					txtDiscCommon(4).Text = Split(asCDisct1, "+").GetValue(0)
					txtDiscCommon(5).Text = Split(asCDisct1, "+").GetValue(1)
				Else
					If Split(asCDisct1, "+").Length = 3 Then
						txtDiscCommon(4).Text = Split(asCDisct1, "+").GetValue(0)
						txtDiscCommon(5).Text = Split(asCDisct1, "+").GetValue(1)
						txtDiscCommon(6).Text = Split(asCDisct1, "+").GetValue(2)
					Else
						If Split(asCDisct1, "+").Length = 4 Then
							txtDiscCommon(4).Text = Split(asCDisct1, "+").GetValue(0)
							txtDiscCommon(5).Text = Split(asCDisct1, "+").GetValue(1)
							txtDiscCommon(6).Text = Split(asCDisct1, "+").GetValue(2)
							txtDiscCommon(7).Text = Split(asCDisct1, "+").GetValue(3)
						End If
					End If
				End If
				' The combined discount for the sale plan goes into Text32 only when the grid gave
				' a discount string.
				If Not asCDisct1 = "" Then
					Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, Val(txtDiscCommon(4).Text), Val(txtDiscCommon(5).Text), Val(txtDiscCommon(6).Text), Val(txtDiscCommon(7).Text))
				End If
				asFrameF2.Visible = False
				' Leaving here skips the Page Down, Up and asCreateBatchTOUT handling below for
				' this key press.
				Exit Sub
			Else
				If PmsSaleQuantityF2F3.Visible = True Then
					Text8.Text = PmsSaleQuantityF2F3.lblRate.Text
					Combo10.Text = PmsSaleQuantityF2F3.lblTaxPlan.Text
					If Not PmsSaleQuantityF2F3.lblScheme.Text.ToUpper = "NO SCHEME" Then
						Text42.Text = PmsSaleQuantityF2F3.lblScheme.Text
					End If
					txtDiscCommon(4).Text = Val(PmsSaleQuantityF2F3.lblDis1.Text)
					txtDiscCommon(5).Text = Val(PmsSaleQuantityF2F3.lblDis2.Text)
					txtDiscCommon(6).Text = Val(PmsSaleQuantityF2F3.lblDis3.Text)
					txtDiscCommon(7).Text = Val(PmsSaleQuantityF2F3.lblDis4.Text)
					Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, Val(txtDiscCommon(4).Text), Val(txtDiscCommon(5).Text), Val(txtDiscCommon(6).Text), Val(txtDiscCommon(7).Text))
					PmsSaleQuantityF2F3.Visible = False
				End If
			End If
		End If

		' Shift+G compares the entered rate with the batch's stored rate and expresses the
		' shortfall as a discount percentage.
		If eventArgs.Shift And KeyCode = System.Windows.Forms.Keys.G Then
			If Frame10.Visible = True Then Frame10.Visible = False
			If asFrameF2.Visible = True Then asFrameF2.Visible = False
			TempItemDesc = TextPrd.Text
			If TempItemDesc = "" Then
				MsgBox("First Select The Product")
				Exit Sub
			End If
			Dim Loopcnt As Integer
			Loopcnt = Len(TempItemDesc)
			For i = Loopcnt To 1 Step -1
				If Mid(TempItemDesc, i, 1) = " " Then
					Exit For
				End If
			Next
			dItemCode = Val(TextPrd.AccessibleDescription)
			nBatchno = Text13.Text.Trim()
			' The stock column read is named in Combo25, or SaleRate when that box is empty. Any
			' "]" is removed from the column name, and quotes in the batch number are doubled.
			If Combo25.Text.Trim.Length = 0 Then
				asEntValue(0) = "SaleRate"
			Else
				asEntValue(0) = Combo25.Text.Trim
			End If
			TSql = "select stock.[" & Replace(asEntValue(0), "]", "") & "] as StockRate from stock where pno1 = " & dItemCode.ToString.Trim & " And Batchno ='" & Replace(nBatchno, "'", "''") & "'"
			rsItem = pms.Db.OpenRecordset(TSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)

			Dim dMrpPercent As Double
			iCnt = 0
			' Any count above zero means the product/batch row was found.
			iCnt = rsItem.RecordCount
			If iCnt > 0 Then
				rsItem.MoveFirst()
				dFrmMrp = Val(rsItem.Fields("StockRate").Value)
				dQty = Val(Format(Val(Text8.Text), "########0.00"))
				' Only a rate below the stock rate is converted. For example, stock 200 and
				' entered 150 give a difference of 50, so 25% goes into Text32, Text8 becomes 200
				' and Text28 keeps 150. An equal or higher rate clears Text28.
				If Not Val(dQty) = Val(dFrmMrp) And Val(dQty) < Val(dFrmMrp) Then
					dFormerSaleRate = dFrmMrp - dQty
					If dFormerSaleRate > 0 Then
						dMrpPercent = Format(Val((dFormerSaleRate / dFrmMrp * 100)), "########0.00##")
						Text32.Text = dMrpPercent
						Text8.Text = pms.DecimalUpto24Num(dFrmMrp)
						Text28.Text = pms.DecimalUpto24Num(dQty)
					End If
				Else
					Text28.Text = ""
				End If
			End If
		End If
		' Page Down without Ctrl validates the rate and then runs Command1's click as if the user
		' pressed it.
		If KeyCode = System.Windows.Forms.Keys.Next And Not eventArgs.Control Then
			Call Text8_Validating(Text8, New System.ComponentModel.CancelEventArgs(False))
			Call Command1_Click(Command1, New System.EventArgs())
		End If

		If KeyCode = System.Windows.Forms.Keys.Prior And Not eventArgs.Control Then TextPrd.Focus()

		If KeyCode = System.Windows.Forms.Keys.Up Then
			keyb(eventArgs)
		End If
		' Pending UI messages are processed before asCreateBatchTOUT receives the Shift state and
		' key code.
		Application.DoEvents()
		asCreateBatchTOUT(eventArgs.Shift, eventArgs.KeyCode, True)
		dQty = 0
		dNoofCase = 0
		IntSaleRate = 0
		TSql = vbNullString
		Temp = vbNullString
		Answer = 0
		TaxPlan = vbNullString
		rr = Nothing
		dFrmMrp = 0
		iCnt = 0
		dCurrentMRP = 0
		dFormerSaleRate = 0
		dEntryRate = 0
		dItemCode = Nothing
		nBatchno = vbNullString
		TempItemDesc = vbNullString
		i = 0
		asMsg = vbNullString
		asDpt = vbNullString
		asCDisct1 = vbNullString
		asTaxPlan = vbNullString
		asEntValue(0) = vbNullString
		End Sub

End Class
