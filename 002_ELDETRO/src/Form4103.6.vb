' Handles focus, keystroke and validation events for the text boxes of a form. A box turns lime
' when entered and white when left, and most keystrokes pass through KeyF, often followed by
' KeyValidate. The Validating handlers reject non-blank non-numeric text unless the shared
' isFormClosing flag is set, and some also check a range and reformat the value. Text33 and Text35
' recompute totals through ReplaceOutCalTotal when left. Text37 behaves differently depending on
' RkCheckRemarksMultiline, using the form field KCount across events. Text42 turns an "a+b" entry
' into a share of the Text8 amount.
Imports Microsoft.Office.Interop
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll

Partial Friend Class Form4103
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Masked date box; its TextChanged handler keeps a long-date tooltip in step with what is
	''' typed.
	''' </summary>
	Public WithEvents Text6 As System.Windows.Forms.MaskedTextBox

	''' <summary>
	''' Accepts blank text, or a number from -100 to 100 inclusive; anything else sets Cancel so
	''' focus stays in the box. An accepted number is rewritten with two decimals, e.g. "7.5"
	''' becomes "7.50".
	''' </summary>
	Private Sub Text32_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text32.Validating
		On Error Resume Next
		' While the form is closing, validation is skipped so that bad text cannot keep the form
		' open.
		If isFormClosing Then
			eventArgs.Cancel = False
			Exit Sub
		End If

		If Not IsNumeric(Text32.Text) Then
			' Whitespace-only text counts as blank and is allowed.
			If Text32.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text32.Text) > 100 Then
				eventArgs.Cancel = True
			ElseIf Val(Text32.Text) < -100 Then
				eventArgs.Cancel = True
			Else
				' The pattern keeps at least one integer digit, so 0.5 is shown as "0.50".
				Text32.Text = Format(Val(Text32.Text), "########0.00")
			End If
		End If
		eventArgs.Cancel = eventArgs.Cancel
	End Sub
	Private Sub Text33_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text33.Enter
		On Error Resume Next
		Text33.SelectAll()
		Text33.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text33_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text33.KeyPress
		On Error Resume Next
		' KeyF sees the raw key first. The character is then replaced by the code KeyValidate
		' returns for it.
		Call KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub


	Private Sub Text33_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text33.Leave
		On Error Resume Next
		' Totals are recomputed on leaving the box, so other fields reflect the new value before
		' the user moves on.
		ReplaceOutCalTotal(Me)
		Text33.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text35_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text35.Enter
		On Error Resume Next
		Text35.SelectAll()
		Text35.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text35_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text35.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub


	Private Sub Text35_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text35.Leave
		On Error Resume Next
		ReplaceOutCalTotal(Me)
		Text35.BackColor = System.Drawing.Color.White
	End Sub
	''' <summary>
	''' Only numeric form is checked here: there is no range check and no reformatting, unlike
	''' Text32.
	''' </summary>
	Private Sub Text35_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text35.Validating
		On Error Resume Next
		If isFormClosing Then
			eventArgs.Cancel = False
			Exit Sub
		End If

		If Not IsNumeric(Text35.Text) Then
			If Text35.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
		eventArgs.Cancel = eventArgs.Cancel
	End Sub
	Private Sub Text37_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text37.Enter
		On Error Resume Next
		Text37.SelectAll()
		Text37.BackColor = System.Drawing.Color.Lime
		' In multiline remarks mode, the 80-character limit is lifted, KCount is reset so counting
		' of consecutive Enters restarts, and the caret goes to the start. Otherwise the caret
		' goes to the end of the existing text.
		If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
			Text37.MaxLength = 0
			KCount = 0
			Text37.SelectionStart = 0
		Else
			Text37.MaxLength = 80
			Text37.SelectionStart = Len(Text37.Text)
		End If
	End Sub
	Private Sub Text37_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
		On Error Resume Next
		' In multiline mode none of the lookup shortcuts apply; only Keyb runs.
		If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
		Else
			' Ctrl+D shows Combo7 and moves focus to it. Ctrl+D also meets the condition below, so
			' GetNMaster is called for it as well.
			If (eventArgs.Modifiers And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
				Combo7.Visible = True
				Combo7.Focus()
			End If
			' The test is true for F2 with any modifiers, for Insert, and for Ctrl+D.
			If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And (eventArgs.Modifiers And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And (eventArgs.Modifiers And System.Windows.Forms.Keys.Alt) = System.Windows.Forms.Keys.Alt) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And (eventArgs.Modifiers And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control) Then
				Call Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text37)
			End If

			' Shift+F2 first meets the F2 test above, so GetNMaster runs before the narration
			' lookup. The length of the current selection is passed along with the
			' "replaceout"/"remarks" keys.
			If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And (eventArgs.Shift) Then
				Call Sk_ModGlobalForDAO.SK_GetNarration_PMS("replaceout", "remarks", Text37, Len(Text37.SelectedText), 0)
			End If
		End If
		' Keyb runs in both modes, after any lookup.
		Call Keyb(eventArgs)
	End Sub


	Private Sub Text37_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
		On Error Resume Next
		' Lowercase letters a–z (codes 97–122) are uppercased by subtracting 32, e.g. 'a' 97
		' becomes 'A' 65.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
		End If
		' The apostrophe (code 39) is replaced with character code 0.
		If Asc(eventArgs.KeyChar) = 39 Then
			eventArgs.KeyChar = Chr(0)
		End If
		Dim np As Integer
		If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
			' Any key other than Enter (13) breaks the run, so only consecutive Enters are
			' counted.
			If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
				KCount = 0
			Else
				If Asc(eventArgs.KeyChar) = 13 Then
					KCount += 1
					' On the third Enter in a row, the key is turned into a backspace (code 8) and
					' focus jumps to txtPrd. KCount stays at 3 until the Enter handler resets it.
					If KCount = 3 Then
						For np = 10 To 1 Step -1
							eventArgs.KeyChar = Chr(8)
						Next np
						txtPrd.Focus()
					End If
				End If
			End If
		Else
			' In single-line mode the box follows the same KeyF handling as the other fields.
			Call KeyF(eventArgs)
		End If

		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
		np = 0
	End Sub


	Private Sub Text37_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text37.Leave
		On Error Resume Next
		Text37.BackColor = System.Drawing.Color.White
		' Multiline text is left as typed with the caret back at the start; single-line text has
		' surrounding spaces trimmed.
		If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
			Text37.SelectionStart = 0
		Else
			Text37.Text = Text37.Text.Trim
		End If
	End Sub
	''' <summary>
	''' In multiline mode a mouse press opens a font dialog preset to MS Sans Serif, size 12, not
	''' bold. CancelError is on, so cancelling raises an error, Err.Number is nonzero, and the font
	''' is left unchanged.
	''' </summary>
	Private Sub Text37_MouseDown(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text37.MouseDown
		On Error Resume Next
		Dim commondlg, CDC As Object
		If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
			With commondlg
				.CancelError = True
				.Flags = CDC.FontsConstants.cdlCFBoth
				.FontMustExist = True
				.ShowEffects = True
				.Font = VB6.FontChangeName(.Font, "MS Sans Serif")
				.Font = VB6.FontChangeBold(.Font, False)
				.Font = VB6.FontChangeSize(.Font, 12)
				.ShowDialog()
				' Name, size, bold, italic, underline, strikeout and colour are copied from the
				' dialog only when it closed without error.
				If Err.Number = 0 Then
					Text37.SelectionFont = VB6.FontChangeName(Text37.SelectionFont, .Font.Name)
					Text37.SelectionFont = VB6.FontChangeSize(Text37.SelectionFont, .Font.Size)
					Text37.Font = VB6.FontChangeBold(Text37.SelectionFont, .Font.Bold)
					Text37.SelectionFont = VB6.FontChangeItalic(Text37.SelectionFont, .Font.Italic)
					Text37.SelectionFont = VB6.FontChangeUnderline(Text37.SelectionFont, .Font.Underline)
					Text37.SelectionFont = VB6.FontChangeStrikeout(Text37.SelectionFont, .Font.Strikeout)
					Text37.SelectionColor = .Color
				End If
			End With
		End If
		commondlg = Nothing
		CDC = Nothing
	End Sub
	Private Sub Text4_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text4.Enter
		On Error Resume Next
		Text4.SelectAll()
		Text4.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text4_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub


	Private Sub Text4_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text4.Leave
		On Error Resume Next
		Text4.BackColor = System.Drawing.Color.White
	End Sub
	''' <summary>
	''' Blank or numeric text passes; there is no range check. LTrim(RTrim(...)) trims both ends, as
	''' Trim does elsewhere.
	''' </summary>
	Private Sub Text4_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
		On Error Resume Next
		If isFormClosing Then
			eventArgs.Cancel = False
			Exit Sub
		End If

		If Not IsNumeric(Text4.Text) Then
			If Len(LTrim(RTrim(Text4.Text))) > 0 Then
				eventArgs.Cancel = True
			End If
		End If
		eventArgs.Cancel = eventArgs.Cancel
	End Sub
	Private Sub Text40_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text40.Enter
		On Error Resume Next
		Text40.SelectAll()
		Text40.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text40_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text40.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub


	Private Sub Text40_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text40.Leave
		On Error Resume Next
		Text40.BackColor = System.Drawing.Color.White
	End Sub
	''' <summary>
	''' Same rule as Text4: any number or blank.
	''' </summary>
	Private Sub Text40_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text40.Validating
		On Error Resume Next
		If isFormClosing Then
			eventArgs.Cancel = False
			Exit Sub
		End If

		If Not IsNumeric(Text40.Text) Then
			If Text40.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
		eventArgs.Cancel = eventArgs.Cancel
	End Sub
	Private Sub Text41_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text41.Enter
		On Error Resume Next
		Text41.SelectAll()
		Text41.BackColor = System.Drawing.Color.Lime
	End Sub
	''' <summary>
	''' Unlike most fields, keystrokes here skip KeyValidate and only go through KeyF.
	''' </summary>
	Private Sub Text41_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text41.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub


	Private Sub Text41_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text41.Leave
		On Error Resume Next
		Text41.BackColor = System.Drawing.Color.White
	End Sub
	''' <summary>
	''' Accepts blank text or a number of zero or more, which is then reformatted by
	''' pms.DecimalUpto24. A negative value keeps focus in the box.
	''' </summary>
	Private Sub Text41_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text41.Validating
		On Error Resume Next
		If isFormClosing Then
			eventArgs.Cancel = False
			Exit Sub
		End If

		If Not IsNumeric(Text41.Text) Then
			If Text41.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text41.Text) < 0 Then
				eventArgs.Cancel = True
			Else
				Text41.Text = pms.DecimalUpto24(Text41)
			End If
		End If
		eventArgs.Cancel = eventArgs.Cancel
	End Sub
	Private Sub Text42_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text42.Enter
		On Error Resume Next
		Text42.SelectAll()
		' Entering this box zeroes Text19.
		Text19.Text = 0
		Text42.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text42_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text42.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub


	''' <summary>
	''' On Ctrl+D the form is first reset by FreeCalReplaceOut. An entry of the form "a+b" then
	''' splits the amount in Text8 in proportion a/(a+b). Text41 receives the original total and
	''' Text8 the share.
	''' </summary>
	Private Sub Text42_KeyUp(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text42.KeyUp
		On Error Resume Next
		Dim AmtCirculation, TotalBasic, PkgRate, Tqty, Tqty2, BasicAmt2 As Double
		Dim BasicAmtLen, PlusSignPos As Integer
		Dim BasicAmt As String = String.Empty
		Dim RSOutLets_DORLELIO As Access.Dao.Recordset
		If (eventArgs.Modifiers And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
			FreeCalReplaceOut(Me)
			With RSOutLets_DORLELIO
				If .RecordCount > 0 Then
					.MoveFirst()
				Else
				End If
			End With
			BasicAmt = Text42.Text.Trim
			' Blank input just moves focus on to Text8 with no calculation.
			If BasicAmt = "" Then Text8.Focus() : Exit Sub
			PlusSignPos = InStr(BasicAmt, "+")
			BasicAmtLen = BasicAmt.Trim.Length
			' Text before the plus sign is one quantity and text after it is the other; Val turns
			' each into a number.
			BasicAmt2 = Val(Mid(BasicAmt, 1, PlusSignPos - 1))
			Tqty2 = Val(Mid(BasicAmt, PlusSignPos + 1, BasicAmtLen))
			Tqty = BasicAmt2 + Tqty2
			PkgRate = Val(Text23.Text)
			TotalBasic = Val(Text8.Text)
			' Worked example: Text42 "10+2" and Text8 120 give Tqty 12 and AmtCirculation
			' 10*120/12 = 100. Text41 then shows 120 and Text8 shows 100.
			AmtCirculation = (BasicAmt2 * TotalBasic) / Tqty
			Text41.Text = pms.DecimalUpto24Num(TotalBasic)
			' The entry is written back in normalised "a+b" form built from the parsed numbers.
			Text42.Text = BasicAmt2.ToString.Trim & "+" & Tqty2.ToString.Trim
			Text8.Text = pms.DecimalUpto24Num(AmtCirculation)
			Text8.Focus()
		End If
		AmtCirculation = 0 : TotalBasic = 0 : PkgRate = 0 : Tqty = 0 : Tqty2 = 0 : BasicAmt2 = 0 : BasicAmtLen = 0 : PlusSignPos = 0 : BasicAmt = Nothing : RSOutLets_DORLELIO = Nothing
	End Sub


	Private Sub Text42_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text42.Leave
		On Error Resume Next
		' pms.SchemeCheck is given the box on every leave, whether or not Ctrl+D was used.
		pms.SchemeCheck(Text42)
		Text42.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text43_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text43.Enter
		On Error Resume Next
		Text43.SelectAll()
		Text43.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text43_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub


	Private Sub Text43_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text43.Leave
		On Error Resume Next
		Text43.BackColor = System.Drawing.Color.White
	End Sub
	''' <summary>
	''' Accepts blank text or a number of zero or more, shown with two decimals; a negative number
	''' keeps focus here.
	''' </summary>
	Private Sub Text43_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
		On Error Resume Next
		If isFormClosing Then
			eventArgs.Cancel = False
			Exit Sub
		End If

		If Not IsNumeric(Text43.Text) Then
			If Text43.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text43.Text) < 0 Then
				eventArgs.Cancel = True
			Else
				Text43.Text = Format(Val(Text43.Text), "########0.00")
			End If
		End If
		eventArgs.Cancel = eventArgs.Cancel
	End Sub
	Private Sub Text44_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text44.Enter
		On Error Resume Next
		Text44.SelectAll()
		Text44.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text44_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text44.KeyDown
		On Error Resume Next
		' Same trigger set as Text37 in single-line mode, but Ctrl+D only calls GetNMaster here;
		' no combo box is shown.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And (eventArgs.Modifiers And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And (eventArgs.Modifiers And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Insert) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And (eventArgs.Modifiers And System.Windows.Forms.Keys.Control) = System.Windows.Forms.Keys.Control) Then
			Call Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text44)
		End If
		' Shift+F2 runs GetNMaster through the F2 test above and then the narration lookup under
		' the "rdpermit" key.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And (eventArgs.Shift) Then
			Call Sk_ModGlobalForDAO.SK_GetNarration_PMS("replaceout", "rdpermit", Text44, Len(Text44.SelectedText), 0)
		End If
		Call Keyb(eventArgs)
	End Sub


	Private Sub Text44_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text44.KeyPress
		On Error Resume Next
		' Same uppercase and apostrophe handling as Text37, followed by KeyF.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
		End If
		If Asc(eventArgs.KeyChar) = 39 Then
			eventArgs.KeyChar = Chr(0)
		End If
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub


	Private Sub Text44_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text44.Leave
		On Error Resume Next
		Text44.BackColor = System.Drawing.Color.White
	End Sub
	''' <summary>
	''' Unlike most boxes, entering here does not select the existing text.
	''' </summary>
	Private Sub Text51_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text51.Enter
		On Error Resume Next
		Text51.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text51_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub


	Private Sub Text51_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text51.Leave
		On Error Resume Next
		Text51.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text52_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text52.Enter
		On Error Resume Next
		Text52.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text52_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text52.KeyPress
		On Error Resume Next
		' The order differs from the other fields: KeyValidate changes the character first, so
		' KeyF sees the changed key.
		eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
		Call KeyF(eventArgs)
	End Sub


	Private Sub Text52_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text52.Leave
		On Error Resume Next
		Text52.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text6_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles Text6.TextChanged
		On Error Resume Next
		' The tooltip shows the box's text formatted with the named "long date" format.
		ToolTip1.SetToolTip(Text6, Format(Text6.Text, "long date"))
	End Sub
	Private Sub Text6_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text6.Enter
		On Error Resume Next
		Text6.SelectAll()
		Text6.BackColor = System.Drawing.Color.Lime
	End Sub
	''' <summary>
	''' Only KeyF is applied here; there is no KeyValidate step.
	''' </summary>
	Private Sub Text6_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub Text6_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text6.Leave
		On Error Resume Next
		Text6.BackColor = System.Drawing.Color.White
	End Sub
End Class
