' Keyboard, hover, focus and validation handlers for the discount boxes and a few other entry
' boxes on the form. The txtDiscCommon array pairs boxes 0–3 with percentage boxes 4–7: Shift+1 to
' Shift+4 in a lower box turn an amount into a percentage in its partner, and Up and Down arrows
' move between the pairs. Many conversions divide by the product of Text8 and Text23, and several
' compare Text43 with Text8. After a change, TransferOutCalTotal(Me) recomputes totals from the
' form's fields. Enter handlers paint a box lime and select its text, and Leave handlers paint it
' white again.
Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form

	Private Sub txtDiscCommon_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDiscCommon.KeyDown
		' With On Error Resume Next, a failing statement is skipped and the handler goes on with
		' the next one. A single key press can therefore run several of the independent If blocks
		' below.
		On Error Resume Next
		Dim Index As Short = txtDiscCommon.GetIndex(eventSender)
		Dim nm As Integer
		Dim ass As Double
		Dim dmdoerror As Double
		' This first Select only handles the percentage boxes 4–7. The lower boxes 0–3 are handled
		' by the second Select further down.
		Select Case Index
			Case 4, 5, 6, 7
				' Key code 36 is Home. It hands focus to txtDiscCode and records in its Tag which
				' discount box it came from.
				If eventArgs.KeyCode = 36 Then
					txtDiscCode.Focus()
					txtDiscCode.Tag = Index
				End If
                ' Space converts the amount typed into the box into a percentage of the rate times
                ' the quantity. Example: rate 200, quantity 5 and amount 50 give 50 / 1000 × 100 =
                ' 5.00.
                If eventArgs.KeyCode = 32 Then
                    Dim P_BasicAmount, P_Quant, P_Rate, P_Per, P_Disc As Double
                    P_BasicAmount = Val(Text8.Text)
                    P_Quant = Val(Text23.Text)
                    P_Disc = Val(Me.txtDiscCommon.Item(Index).Text)
                    P_Per = (P_Disc / (P_BasicAmount * P_Quant)) * 100
                    ' The format always shows at least two and at most four decimals, so 12.5
                    ' becomes 12.50 and 3.14159 becomes 3.1416.
                    Me.txtDiscCommon.Item(Index).Text = Format(P_Per, "########0.00##")
                End If
                ' Key code 33 (PageUp) jumps back to the product box.
                If eventArgs.KeyCode = 33 Then TextPrd.Focus()
				' Key code 34 (PageDown) validates the current box first and then runs
				' Command1_Click. The Cancel result of that validation is not checked before the
				' click handler runs.
				If eventArgs.KeyCode = 34 Then
					txtDiscCommon_Validating(txtDiscCommon.Item(Index), New System.ComponentModel.CancelEventArgs(False))
					Command1_Click(Command1, New System.EventArgs())
				End If
				' Up moves from each percentage box to its partner lower box (4→0, 5→1, 6→2, 7→3)
				' if that box is visible. Otherwise the key goes to the shared Keyb helper.
				If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
					If Index = 4 Then
						If txtDiscCommon.Item(0).Visible Then
							txtDiscCommon.Item(0).Focus()
						Else
							DateFormatDll.Module1.Keyb(eventArgs)
						End If
					ElseIf Index = 5 Then 
						If txtDiscCommon.Item(1).Visible Then
							txtDiscCommon.Item(1).Focus()
						Else
							DateFormatDll.Module1.Keyb(eventArgs)
						End If
					ElseIf Index = 6 Then 
						If txtDiscCommon.Item(2).Visible Then
							txtDiscCommon.Item(2).Focus()
						Else
							DateFormatDll.Module1.Keyb(eventArgs)
						End If
					ElseIf Index = 7 Then 
						If txtDiscCommon.Item(3).Visible Then
							txtDiscCommon.Item(3).Focus()
						Else
							DateFormatDll.Module1.Keyb(eventArgs)
						End If
					End If
				End If
                ' Ctrl+F5 fills Text32 from the sale plan and the four percentages in boxes 4–7.
                ' Text32 is set before the totals are recomputed and the after-bill cash discount
                ' is applied, so both of those steps see the new value.
                If eventArgs.KeyCode = Keys.F5 And eventArgs.Control = True Then
                    Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, Val(txtDiscCommon.Item(4).Text), Val(txtDiscCommon.Item(5).Text), Val(txtDiscCommon.Item(6).Text), Val(txtDiscCommon.Item(7).Text))
                    Call TransferOutCalTotal(Me)
                    Call Rk_CashDisAfterBill(Me, "TOUT")
                End If

                If eventArgs.KeyCode = Keys.F5 And eventArgs.Shift = True Then
                    CashDisAfterBillFormSingle(Me, Me.txtDiscCommon.Item(Index), 1)
                End If

                If eventArgs.KeyCode = Keys.I And eventArgs.Control = True Then
                    If txtDiscCommon.Item(Index).Visible = True Then
                        Sk_Mod_Req_Globalfunction.asSaveDiscountFromInvoice(DateFormatDll.Module1.Cutting(TextParty), Val(TextPrd.AccessibleDescription), txtDiscCommon.Item(4).Text, Combo9.Text, txtDiscCommon.Item(5).Text, True)
                    Else
                        Sk_Mod_Req_Globalfunction.asSaveDiscountFromInvoice(DateFormatDll.Module1.Cutting(TextParty), Val(TextPrd.AccessibleDescription), Text32.Text, Combo9.Text, 0, False)
                    End If
                End If

                ' Ctrl+Space writes how far Text43 is above Text8, as a percentage of Text8.
                ' Example: 120 against 100 gives 20.00. It only runs when both values are
                ' positive, so there is never a division by zero here.
                If eventArgs.KeyCode = Keys.Space And eventArgs.Control = True Then
                    If Val(Text43.Text) > 0 And Val(Text8.Text) > 0 Then
                        Dim dmdper As Double = 0
                        dmdper = ((Val(Text43.Text) - Val(Text8.Text)) / Val(Text8.Text)) * 100
                        txtDiscCommon.Item(Index).Text = Format(dmdper, "#######0.00##")
                    End If
                End If

                ' Ctrl+F multiplies a per-unit amount by the quantity and then divides by rate
                ' times quantity. The quantity cancels out, so 10 per unit on a rate of 200 gives
                ' 5.00 for any quantity above zero.
                If eventArgs.KeyCode = Keys.F And eventArgs.Control = True Then
                    Dim P_BasicAmount, P_Quant, P_Per, P_Disc As Double
                    P_BasicAmount = Val(Text8.Text)
                    P_Quant = Val(Text23.Text)
                    P_Disc = Val(Me.txtDiscCommon.Item(Index).Text)
                    P_Disc = P_Disc * P_Quant
                    P_Per = (P_Disc / (P_BasicAmount * P_Quant)) * 100
                    Me.txtDiscCommon.Item(Index).Text = Format(P_Per, "########0.00##")
                End If

			Case Else
				
		End Select
        ' And binds tighter than Or, so this block runs for Ctrl+D, or for F11 (code 122) with or
        ' without modifiers. It applies to every index, not only to 4–7.
        If eventArgs.KeyCode = 68 And eventArgs.Control = True Or eventArgs.KeyCode = 122 Then
            ' The trimmed text is only replaced by the MultiDisc result when either of the two
            ' multi-discount parameters is set.
            If GetParameterDataTable("multidiscount", False, 0) <> 0 Or GetParameterDataTable("BookMultiDiscount", False, 0) = True Then
                Dim nn, CH_BT As Object
                CH_BT = (txtDiscCommon.Item(Index).Text).Trim
                nn = CH_BT
                txtDiscCommon.Item(Index).Text = MultiDisc(CH_BT)
            End If
        End If
		' dhh records whether one of the Shift+digit conversions below produced a value in ass
		' that must be copied into the partner percentage box.
		Dim dhh As Boolean
		dhh = False
		Select Case Index
			Case 0, 1, 2, 3
                ' Home in a lower box also hands focus to txtDiscCode and remembers the source
                ' index in its Tag.
                If eventArgs.KeyCode = Keys.Home Then
                    txtDiscCode.Focus()
                    txtDiscCode.Tag = Index
                End If
                ' The Shift conversions only run when the lower box holds a non-zero value. An
                ' empty box or a zero leaves the partner box untouched.
                If Val(txtDiscCommon.Item(Index).Text) <> 0 Then
                    ' Shift+3 (code 51) takes the per-unit amount times the quantity and passes it
                    ' through Sk_RateWithoutTax_250310 with the Combo10 text and Text43. It then
                    ' expresses the returned value as a percentage of rate times quantity.
                    If eventArgs.Shift = True And eventArgs.KeyCode = 51 Then
                        Dim P_BasicAmount, pquant As Object
                        P_BasicAmount = Val(Text8.Text)
                        pquant = Val(Text23.Text)
                        ass = Val(txtDiscCommon.Item(Index).Text) * pquant
                        Dim R As Object
                        R = Val(Text43.Text)
                        nm = Index
                        Dim BG_WT As Object
                        BG_WT = ass
                        Dim PP_Tax As Object
                        PP_Tax = Combo10.Text
                        ass = Sk_RateWithoutTax_250310(BG_WT, PP_Tax, R)
                        Combo10.Text = PP_Tax
                        dmdoerror = ass
                        dmdoerror = Val(dmdoerror)
                        ass = (dmdoerror / (P_BasicAmount * pquant)) * 100
                        dhh = True
                    End If
                    ' Shift+4 (code 52) does the same as Shift+3 but treats the typed value as a
                    ' total amount, so it is not multiplied by the quantity first.
                    If eventArgs.Shift = True And eventArgs.KeyCode = 52 Then
                        Dim XYZ As Object
                        XYZ = Val(txtDiscCommon.Item(Index).Text)
                        Dim PTAX As Object
                        PTAX = Combo10.Text
                        Dim BG_WT As Object
                        BG_WT = Val(Text43.Text)
                        dmdoerror = Sk_RateWithoutTax_250310(XYZ, PTAX, BG_WT)
                        Combo10.Text = PTAX
                        Dim P_BasicAmount, pquant As Object
                        P_BasicAmount = Val(Text8.Text)
                        pquant = Val(Text23.Text)
                        ass = Val(dmdoerror / (P_BasicAmount * pquant)) * 100
                        dhh = True
                    End If
                    ' Shift+1 (code 49) treats the value as a per-unit amount, so the quantity
                    ' cancels out. Example: 10 on a rate of 200 gives 5.00.
                    If eventArgs.Shift = True And eventArgs.KeyCode = 49 Then
                        Dim P_BasicAmount, pquant As Object
                        P_BasicAmount = Val(Text8.Text)
                        pquant = Val(Text23.Text)
                        ass = (Val(txtDiscCommon.Item(Index).Text) * pquant)
                        ass = (ass / (P_BasicAmount * pquant)) * 100
                        dhh = True
                    End If
                    ' Shift+2 (code 50) treats the value as a total amount. Example: 50 on rate
                    ' 200 and quantity 5 gives 50 / 1000 × 100 = 5.00.
                    If eventArgs.Shift = True And eventArgs.KeyCode = 50 Then
                        Dim P_BasicAmount, pquant As Object
                        P_BasicAmount = Val(Text8.Text)
                        pquant = Val(Text23.Text)
                        ass = Val(txtDiscCommon.Item(Index).Text)
                        ass = (ass / (P_BasicAmount * pquant)) * 100
                        dhh = True
                    End If
                    ' Each lower box writes its result into the box four positions higher, which
                    ' is the same pairing the Down arrow uses.
                    If dhh = True Then
                        If Index = 0 Then
                            txtDiscCommon.Item(4).Text = Format(ass, "########0.00##")
                        ElseIf Index = 1 Then 
                            txtDiscCommon.Item(5).Text = Format(ass, "########0.00##")
                        ElseIf Index = 2 Then 
                            txtDiscCommon.Item(6).Text = Format(ass, "########0.00##")
                        ElseIf Index = 3 Then 
                            txtDiscCommon.Item(7).Text = Format(ass, "########0.00##")
                        End If
                    End If
                End If
			Case Else
				
		End Select
		' Down moves from a lower box to its partner percentage box. It has no effect in boxes
		' 4–7.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
			If Index = 0 Then
				txtDiscCommon.Item(4).Focus()
			End If
			If Index = 1 Then
				txtDiscCommon.Item(5).Focus()
			End If
			If Index = 2 Then
				txtDiscCommon.Item(6).Focus()
			End If
			If Index = 3 Then
				txtDiscCommon.Item(7).Focus()
			End If
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			' From box 0, Up goes to Text45 or Text19, whichever is first found to be a tab stop,
			' and otherwise to Text23. Boxes 1–3 go up to the percentage box of the previous
			' column, or fall back to Keyb when that box is hidden.
			If Index = 0 Then
				If Text45.TabStop = True Then
					Text45.Focus()
				ElseIf Text19.TabStop = True 
					Text19.Focus()
				Else
					Text23.Focus()
				End If
			End If
			If Index = 1 Then
				If txtDiscCommon.Item(4).Visible Then
					txtDiscCommon.Item(4).Focus()
				Else
					DateFormatDll.Module1.Keyb(eventArgs)
				End If
			End If
			If Index = 2 Then
				If txtDiscCommon.Item(5).Visible Then
					txtDiscCommon.Item(5).Focus()
				Else
					DateFormatDll.Module1.Keyb(eventArgs)
				End If
			End If
			If Index = 3 Then
				If txtDiscCommon.Item(6).Visible Then
					txtDiscCommon.Item(6).Focus()
				Else
					DateFormatDll.Module1.Keyb(eventArgs)
				End If
			End If
		End If
        ' Tab in the first or last percentage box only shows a message. It does not cancel the Tab
        ' key itself.
        If eventArgs.KeyCode = Keys.Tab Then
            If Index = 4 Or Index = 7 Then
                MessageBox.Show("Please press Enter for move forward OR press KeyUp to go back.")
            End If
        End If
	End Sub
	
	
	Private Sub txtDiscCommon_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDiscCommon.KeyPress
		Dim Index As Short = txtDiscCommon.GetIndex(eventSender)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Only digits, backspace, '-', '.' and 'M' or 'm' reach the box. Any other character,
		' including Enter, is marked Handled, but the logic below still sees the original
		' KeyAscii.
		Select Case KeyAscii
			Case System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.D9, System.Windows.Forms.Keys.Back, 45, 46, 77, 109
			Case Else
				eventArgs.Handled = True
		End Select
		
		Dim StopOnDiscount As Boolean = False
		' The STOPONDISCOUNT parameter rows are read on every key press.
		Dim dsstopondiscount() As DataRow = GetParameter2DataTable("FIELDNAME1='STOPONDISCOUNT' AND FIELDVALUE1>0", False, 0, False)
		
		If dsstopondiscount.Length > 0 Then
			StopOnDiscount = True
		End If
		
		Select Case Index
			Case 4, 5, 6, 7
                If KeyAscii = 13 Then
                    ' On Enter, text starting with M is treated as M followed by a number.
                    ' Everything after the M (for example 10 from "M10") is passed to
                    ' calculateDiscountOnMRP together with Text43 and Text8, and the result
                    ' replaces the text.
                    If Mid(Trim(txtDiscCommon.Item(Index).Text), 1, 1).ToUpper = "M" Then
                        Me.txtDiscCommon.Item(Index).Text = calculateDiscountOnMRP(Val(Me.Text43.Text), Val(Me.Text8.Text), Val(Mid(Trim(txtDiscCommon.Item(Index).Text), 2, Trim(txtDiscCommon.Item(Index).Text).Length)))
                    ElseIf Val(txtDiscCode.Text) = 5 Then
                        txtDiscCommon.Item(Index).Text = calculateDiscountOnMRP(Val(Me.Text43.Text), Val(Me.Text8.Text), Val(txtDiscCommon.Item(Index).Text))
                    End If
                End If

                ' Enter moves forward through the boxes 4→5→6→7. If the next box is hidden, focus
                ' stays in the current box, and box 7 always keeps focus.
                If KeyAscii = 13 Then
                    If Index = 4 Then
                        txtDiscCommon.Item(5).Focus()

                    ElseIf Index = 5 Then
                        If txtDiscCommon.Item(6).Visible Then
                            txtDiscCommon.Item(6).Focus()
                        Else
                            txtDiscCommon.Item(5).Focus()
                        End If
                    ElseIf Index = 6 Then
                        If txtDiscCommon.Item(7).Visible Then
                            txtDiscCommon.Item(7).Focus()
                        Else
                            txtDiscCommon.Item(6).Focus()
                        End If
                    ElseIf Index = 7 Then
                        txtDiscCommon.Item(7).Focus()
                    End If
                End If

			Case Else
				
		End Select
		
	End Sub
	
	
	''' <summary>
	''' This handler is wired to MouseHover, not MouseMove. The tooltip is rebuilt each time the
	''' pointer rests over a box.
	''' </summary>
	Private Sub txtDiscCommon_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtDiscCommon.MouseHover
		On Error Resume Next
		Dim Index As Integer = txtDiscCommon.GetIndex(eventSender)
		Dim mess As String = String.Empty
		
		Dim Disc As Integer
		' The percentage boxes 4–7 are numbered 1–4 in the tooltip. Any other index leaves Disc at
		' 0.
		Select Case Index
			Case 4
				Disc = 1
			Case 5
				Disc = 2
			Case 6
				Disc = 3
			Case 7
				Disc = 4
		End Select
		
		
		Select Case Index
			Case 4, 5, 6, 7, 8
				' The note at the end of the tooltip comes from the box's AccessibleDescription,
				' so each box can carry its own extra text.
				mess = "Multi Discount" & Disc & " percentage. " & vbCr & "1. From The Master Or User Can Modify. (For Discount See The Discount Master)." & vbCr & "2. Press CTRL+Sapcebar to generate Discount % of MRP-Sale Rate." & vbCrLf & vbCrLf & "Note: " & txtDiscCommon.Item(Index).AccessibleDescription
				ToolTip1.SetToolTip(txtDiscCommon.Item(Index), mess)
			Case Else
				
		End Select
		
		
		Select Case Index
			Case 0, 1, 2, 3
				' The lower boxes get a tooltip listing the four Shift+digit conversions that the
				' KeyDown handler performs.
				mess = "1.Press Shift+1 to calculate discount rupees/qty." & vbCr & "2.Press Shift+2 to calculate discount rupees." & vbCr & "3.Press Shift+3 to calculate discount after Tax/qty." & vbCr & _
				"4.Press Shift+4 to calculate discount after Tax."
				ToolTip1.SetToolTip(txtDiscCommon.Item(Index), mess)
			Case Else
				
		End Select
		
		Index = 0
		Disc = 0
		
	End Sub
	''' <summary>
	''' This handler is public, and the PageDown branch calls it directly before Command1_Click. A
	''' cancel keeps focus in the box when the call comes from the normal Validating event.
	''' </summary>
	Public Sub txtDiscCommon_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDiscCommon.Validating
		On Error Resume Next
		Dim Index As Integer = txtDiscCommon.GetIndex(eventSender)
		Select Case Index
			Case 4, 5, 6, 7
				' A value of zero in a percentage box is accepted without further checks. Any
				' other value must be numeric and between -100 and 100 inclusive.
				If Val(txtDiscCommon.Item(Index).Text) = 0 Then Exit Sub
				If Not IsNumeric(txtDiscCommon.Item(Index).Text) Then
					eventArgs.Cancel = True
				ElseIf Val(txtDiscCommon.Item(Index).Text) > 100 Then 
					eventArgs.Cancel = True
				ElseIf Val(txtDiscCommon.Item(Index).Text) < -100 Then 
					eventArgs.Cancel = True
				End If
			Case Else
				
		End Select
        ' The lower boxes have no range limit but must hold a numeric value. Empty text is not
        ' numeric, so an empty lower box also cancels validation.
        If Index = 0 Or Index = 1 Or Index = 2 Or Index = 3 Then
            If Not IsNumeric(txtDiscCommon.Item(Index).Text) Then eventArgs.Cancel = True : Exit Sub
        End If
		Index = 0
	End Sub

	Private Sub txtExcise_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtExcise.Enter
		On Error Resume Next
        ' TextSelect is applied to the box as it gains focus, before it is painted lime.
        DateFormatDll.Module1.TextSelect(txtExcise)
        txtExcise.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtExcise_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtExcise.KeyPress
        On Error Resume Next
        ' Enter (13) is handed to the shared KeyF helper.
        If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub txtExcise_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtExcise.Leave
        On Error Resume Next
        txtExcise.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtExcise_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtExcise.Validating
        On Error Resume Next
        ' An empty box is accepted and left unchanged, but non-empty text that is not numeric is
        ' rejected. A negative number also cancels, and any other value is rewritten with two to
        ' four decimals, so "12.5" becomes "12.50".
        If Not IsNumeric(txtExcise.Text) Then
            If txtExcise.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        ElseIf Val(txtExcise.Text) < 0 
            eventArgs.Cancel = True
        Else
            txtExcise.Text = Format(Val(txtExcise.Text), "########0.00##")
        End If
    End Sub

    Private Sub txtRefundAmount_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtRefundAmount.Enter
        On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtRefundAmount)
        txtRefundAmount.BackColor = Color.Lime
    End Sub

    Private Sub txtRefundAmount_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtRefundAmount.Leave
        On Error Resume Next
        txtRefundAmount.BackColor = System.Drawing.Color.White
    End Sub
	
	Private Sub txtRsQty_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtRsQty.Enter
		On Error Resume Next
        DateFormatDll.Module1.TextSelect(txtRsQty)
        ' The Enter call uses (True, False) and the Leave call uses (False, True). Leave checks
        ' the result to decide whether to skip the totals recalculation.
        Call pmsStopRepeatedExecutionDoubleType(txtRsQty, True, False)
        txtRsQty.BackColor = System.Drawing.Color.Lime
    End Sub
	
	Private Sub txtRsQty_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRsQty.KeyDown
		On Error Resume Next
        If eventArgs.KeyCode = 33 Then TextPrd.Focus()
        ' PageDown (34) submits through Command1_Click without a separate validation step.
        If eventArgs.KeyCode = 34 Then Command1_Click(Command1, New System.EventArgs())
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            DateFormatDll.Module1.Keyb(eventArgs)
        End If
        ' Both Ctrl+D and Shift+F11 trigger this block. The current value is saved, txtRsQty and
        ' Text56 are set to zero, and the totals are recomputed with those zeros. The saved value
        ' is then put back with two decimals, for example 3 becomes 3.00. Totals are not
        ' recomputed again after the restore.
        If eventArgs.Control = True And eventArgs.KeyCode = Keys.D Or _
            eventArgs.Shift = True And eventArgs.KeyCode = Keys.F11 Then
            Dim dmd As Double = 0
            dmd = Val(Me.txtRsQty.Text)
            Me.txtRsQty.Text = "0"
            Me.Text56.Text = "0"
            Call TransferOutCalTotal(Me)
            Me.txtRsQty.Text = dmd
            Me.txtRsQty.Text = Format(Val(Me.txtRsQty.Text), "########0.00")
            dmd = 0
        End If

    End Sub
	
	
    Private Sub txtRsQty_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRsQty.KeyPress
		On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then DateFormatDll.Module1.KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
	
	Private Sub txtRsQty_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtRsQty.Leave
		On Error Resume Next
		txtRsQty.BackColor = System.Drawing.Color.White
        ' When the helper returns True, leaving the box does not recompute the totals.
        If pmsStopRepeatedExecutionDoubleType(txtRsQty, False, True) = True Then Exit Sub
        Call TransferOutCalTotal(Me)
    End Sub
	
	Private Sub Text222_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text222.Enter
		On Error Resume Next
        DateFormatDll.Module1.TextSelect(Text222)
        Text222.BackColor = Color.Lime
    End Sub
	
	
	Private Sub Text222_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text222.KeyDown
		On Error Resume Next
        Dim Cutvariable, ch_Cutvariable As String
        Cutvariable = String.Empty
        ch_Cutvariable = String.Empty
        Dim XYZ, per, P_BasicAmount, pquant, P_Rate As Double
        ' Shift+Space turns the amount in Text222 into a percentage of rate times quantity.
        ' Example: 30 on rate 150 and quantity 2 gives 10.00.
        If eventArgs.KeyCode = 32 And eventArgs.Shift = True Then
            P_BasicAmount = Val(Text8.Text)
            pquant = Val(Text23.Text)
            P_Rate = Val(Text222.Text)
            per = (P_Rate / (P_BasicAmount * pquant)) * 100
            Text222.Text = Format(per, "########0.00##")
        End If

        If eventArgs.KeyCode = 33 Then TextPrd.Focus()
        ' PageDown runs Text222_Validating and then Command1_Click, in that order, on one line.
        If eventArgs.KeyCode = 34 Then Text222_Validating(Text222, New System.ComponentModel.CancelEventArgs(False)) : Call Command1_Click(Command1, New System.EventArgs())
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            DateFormatDll.Module1.Keyb(eventArgs)
        End If

        ' Ctrl+F5 opens the after-bill cash discount for the whole form. Shift+F5 opens it for
        ' Text222 alone.
        If eventArgs.KeyCode = Keys.F5 And eventArgs.Control = True Then
            CashDisAfterBillForm(Me)
        End If
        If eventArgs.KeyCode = Keys.F5 And eventArgs.Shift = True Then
            CashDisAfterBillFormSingle(Me, Me.Text222, 1)
        End If

        ' Ctrl+D or Shift+F11 pass the trimmed text to MultiDisc when either multi-discount
        ' parameter is set. Cutvariable only holds a copy and is cleared at the end.
        If eventArgs.KeyCode = 68 And eventArgs.Control = True Or eventArgs.KeyCode = Keys.F11 And eventArgs.Shift = True Then
            If GetParameterDataTable("multidiscount", False, 0) <> 0 Or GetParameterDataTable("BookMultiDiscount", False, 0) = True Then
                ch_Cutvariable = Text222.Text.Trim
                Cutvariable = ch_Cutvariable
                Text222.Text = MultiDisc(ch_Cutvariable)
            End If
        End If

        ' Ctrl+I (code 73) saves Text222 and Text223 with flag 1 while Text222 is visible.
        ' Otherwise it saves Text32 with 0 and flag 0.
        If eventArgs.KeyCode = 73 And eventArgs.Control = True Then

            If Text222.Visible = True Then
                Sk_Mod_Req_Globalfunction.asSaveDiscountFromInvoice(DateFormatDll.Module1.Cutting(TextParty), Val(TextPrd.AccessibleDescription), Val(Text222.Text), Combo9.Text, Val(Text223.Text), 1)
            Else
                Sk_Mod_Req_Globalfunction.asSaveDiscountFromInvoice(DateFormatDll.Module1.Cutting(TextParty), Val(TextPrd.AccessibleDescription), Val(Text32.Text), Combo9.Text, 0, 0)
            End If

        End If

        If eventArgs.KeyCode = Keys.Space And eventArgs.Control = True Then
            If Val(Text43.Text) > 0 And Val(Text8.Text) > 0 Then
                Dim dmdper As Double = 0
                dmdper = ((Val(Text43.Text) - Val(Text8.Text)) / Val(Text8.Text)) * 100
                Text222.Text = Format(dmdper, "#######0.00##")
            End If
        End If
		Cutvariable = vbNullString
		ch_Cutvariable = vbNullString
	End Sub
	
	Private Sub Text222_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text222.KeyPress
		On Error Resume Next
		' Enter goes to KeyF. Any other character moves focus to Text224 if it holds a positive
		' value, or else to Text225 if that one does, because Text224 is checked last and takes
		' the focus.
		If Asc(eventArgs.KeyChar) = 13 Then
            DateFormatDll.Module1.KeyF(eventArgs)
        ElseIf Asc(eventArgs.KeyChar) Then 
            If Val(Text225.Text) > 0 Then
                Text225.Focus()
            End If
            If Val(Text224.Text) > 0 Then
                Text224.Focus()
            End If
        End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text222_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text222.Leave
		On Error Resume Next
        ' Non-numeric or out-of-range text shows a message and returns focus before the totals
        ' run. The box then stays lime, and Text32 is not rebuilt.
        If Not IsNumeric(Text222.Text) Then
            If Text222.Text.Trim.Length > 0 Then
                MsgBox("Please Insert Numeric Value")
                Text222.Focus()
                Exit Sub
            End If
        ElseIf Val(Text222.Text) > 100 Then 
            MsgBox("Please Insert Num between 1-100 ")
            Text222.Focus()
            Exit Sub
        ElseIf Val(Text222.Text) < -100 Then 
            MsgBox("Please Insert Num between 1-100 ")
            Text222.Focus()
            Exit Sub
        Else
            ' Text32 is built from both fields as "first+second", for example 10 and 5 give
            ' "10+5". Empty Text222 is not numeric but passes the length test, so it reaches the
            ' lines below without rebuilding Text32.
            Text32.Text = Val(Text222.Text).ToString.Trim & "+" & Val(Text223.Text).ToString.Trim
        End If
        ' Normalising through Val turns the text into a plain number, so "07.50" becomes "7.5" and
        ' empty text becomes "0". This happens before the totals are recomputed.
        Text222.Text = Val(Text222.Text)
        Call TransferOutCalTotal(Me)
        Text222.BackColor = Color.White
    End Sub
End Class
