' Handles the per-field events of Form305's entry boxes, mostly by passing keystrokes to the
' shared DateFormatDll helpers and then applying rules for each field. Validating handlers reject
' non-blank text that is not numeric, with extra range rules on Text23 and Text32. PageUp and
' PageDown move focus between the current field, TextPrd, Text29 and Command1. Several numeric
' fields call SampleCalTotal(Me) on a text change, a keystroke or on leaving, so the form's total
' logic reruns as their values move. Text30 holds a date that, on leave, is combined with the
' party's credit days to fill Text18. Text37's remarks behave as single-line or multiline
' depending on RkCheckRemarksMultiline.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form305
	Inherits System.Windows.Forms.Form
	
	Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
		On Error Resume Next
		' Comparison binds tighter than And, so this reads as Control And (KeyCode = D): Ctrl+D
		' sets Text19 to 0 and jumps to Text42.
		If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
			Text19.Text = 0
			Text42.Focus()
		End If
		' Every key, including the Ctrl+D handled above, still reaches the shared Keyb handler
		' before the page keys are checked.
		DateFormatDll.Keyb(eventArgs)
		
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If
		
		' PageDown runs the field's own Validating handler directly with a fresh CancelEventArgs
		' and then the Command1 click handler, so the action can be driven from this box without
		' the mouse.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Text23_Validating(Text23, New System.ComponentModel.CancelEventArgs(False))
			Call Command1_Click(Command1, New System.EventArgs())
		End If
		
	End Sub
	
	Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
		On Error Resume Next
		' KeyPress fires before the typed character reaches Text, so SampleCalTotal here works
		' from the box's previous contents; the character is then handed to KeyF.
		SampleCalTotal(Me)
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
		On Error Resume Next
		' Leaving Text23 reruns SampleSchemeChange on the whole form.
		SampleSchemeChange(Me)
	End Sub
	
	Private Sub Text23_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
		On Error Resume Next
		' Blank is allowed; non-blank text must be numeric and not negative. Example: "" passes,
		' "12" passes, while "abc" and "-5" set Cancel and keep focus in the box.
		If Not IsNumeric(Text23.Text) Then
			If Text23.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text23.Text) < 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text24_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text24)
	End Sub
	
	Private Sub Text24_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text24.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
	End Sub
	
	Private Sub Text24_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
		On Error Resume Next
		' Lower-case ASCII letters are shifted down by 32 to upper case before KeyF sees them,
		' e.g. 'b' (98) becomes 'B' (66); other characters pass unchanged.
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text25)
		Text25.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text25_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text25.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
		' PageDown jumps ahead to TextPrd and PageUp back to Text29; Text26 and Text30 use the
		' same pair.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			TextPrd.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Text29.Focus()
		End If
	End Sub
	
	Private Sub Text25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
		On Error Resume Next
		' Same upper-casing rule as Text24.
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
			eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
		End If
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text25_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text25.Validating
		On Error Resume Next
		' Only non-blank, non-numeric text cancels here, so unlike Text23 negative numbers are
		' accepted.
		If Not IsNumeric(Text25.Text) Then
			If Text25.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text26_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text26)
		Text26.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text26_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			TextPrd.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Text29.Focus()
		End If
	End Sub
	
	Private Sub Text26_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text26.KeyPress
		On Error Resume Next
		' Same upper-casing rule as Text24.
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text27_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text27)
	End Sub
	
	Private Sub Text27_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text27.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text28_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text28.Validating
		On Error Resume Next
		If Not IsNumeric(Text28.Text) Then
			If Text28.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text29_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text29)
		Text29.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text29_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text29.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
		' And binds tighter than Or, so the match is F2 with or without modifiers, Insert unless
		' Shift is held, or Ctrl+D; GetNMaster then gets the key code, the event, the form and
		' Text29 as its target box.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert And Not eventArgs.Shift Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
			GetNMaster((eventArgs.KeyCode), eventArgs, Me, Text29)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			TextPrd.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Combo2.Focus()
		End If
		' Escape returns to MSHFlexList when Command2's caption is "&Modify", otherwise to
		' TextPrd; the comparison uses the full caption including the accelerator ampersand.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If Command2.Text = "&Modify" Then
				MSHFlexList.Focus()
			Else
				TextPrd.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text29_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text29.KeyPress
		On Error Resume Next
		' Same upper-casing rule as Text24.
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text3)
	End Sub
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text30_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text30)
		Text30.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text30_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text30.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			TextPrd.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Text29.Focus()
		End If
	End Sub
	
	Private Sub Text30_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text30.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text30_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Leave
		On Error Resume Next
		Dim pcode As Integer
		Dim NewP As Integer
		Dim s1 As String
		s1 = String.Empty
		' The party record is located through index "party1", keyed by the number that follows the
		' last space in Combo2's text.
		pms.Mytable3.Index = "party1"
		s1 = Combo2.Text
		' With no party chosen the handler leaves Text18 as it is.
		If s1 = "" Then Exit Sub
		' Example: "SOME PARTY 57" has its last space at index 10, so NewP is 11 and Substring
		' gives "57", converted to 57. With no space LastIndexOf returns -1, NewP is 0 and the
		' whole text is taken as the code.
		NewP = s1.LastIndexOf(" ") + 1
		pcode = s1.Substring(NewP)
		pms.Mytable3.Seek("=", pcode)
		' A matched party with positive credit days gives Text18 the Text30 date moved forward by
		' that many days, e.g. 30 credit days place Text18 thirty days after Text30.
		If Not pms.Mytable3.NoMatch And pms.Mytable3.Fields("creditdays").Value > 0 Then
			Text18.Text = String.Format(CDate(Text30.Text).AddDays(Val(pms.Mytable3.Fields("creditdays").Value)), "dd/MM/yyyy")
			
		Else
			If Text30.Text.Trim <> "/  /" OrElse Text30.Text.Trim <> "" Then
				' Without a match, or with zero credit days, Text18 takes Text30's own date with
				' nothing added.
				Text18.Text = String.Format(CDate(Text30.Text).AddDays(0), "dd/MM/yyyy")
			End If
		End If
		pcode = 0
		NewP = 0
		s1 = Nothing
	End Sub
	
	Private Sub Text30_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text30.Validating
		On Error Resume Next
		Dim test As Integer
		Dim Chk As Boolean
		' The typed text is converted through PmsUtl.Sk_MaskDateConversion first, and the
		' converted text replaces what the user typed before any test runs.
		Text30.Text = PmsUtl.Sk_MaskDateConversion(Text30.Text)
		' Text that is not a date is accepted only when IsMaskDateBlank reports the mask as empty;
		' otherwise Cancel is set and focus is pulled back to Text30.
		If IsDate(Text30.Text) = False Then
			Chk = DateFormatDll.IsMaskDateBlank(Text30)
			If Chk = False Then
				eventArgs.Cancel = True
				Text30.Focus()
			End If
		Else
			' A real date is still rejected when pms.DateCheck returns 1, and in both outcomes the
			' text is rewritten through pms.DateFormat.
			test = pms.DateCheck(Text30)
			If test = 1 Then
				eventArgs.Cancel = True
			End If
			Text30.Text = pms.DateFormat(Text30)
		End If
		test = 0
		Chk = False
	End Sub
	
	Private Sub Text31_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.TextChanged
		On Error Resume Next
		' TextChanged also fires when code sets Text, so the total reruns on programmatic changes
		' as well as typing.
		SampleCalTotal(Me)
	End Sub
	
	Private Sub Text31_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text31)
	End Sub
	
	Private Sub Text31_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text31.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
	End Sub
	
	Private Sub Text31_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text31.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text31_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.Leave
		On Error Resume Next
	End Sub
	
	Private Sub Text31_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text31.Validating
		On Error Resume Next
		' Same blank-or-numeric rule as Text25.
		If Not IsNumeric(Text31.Text) Then
			If Text31.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text32_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text32)
		Text32.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text32_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text32.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
		' PageUp goes back to TextPrd; PageDown validates Text32 and runs Command1_Click, as
		' Text23 does.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If
		
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Text32_Validating(Text32, New System.ComponentModel.CancelEventArgs(False))
			Command1_Click(Command1, New System.EventArgs())
		End If
	End Sub
	
	Private Sub Text32_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text32.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text32_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Leave
		On Error Resume Next
		' Text32 feeds the total only when focus leaves it.
		SampleCalTotal(Me)
	End Sub
	
	Private Sub Text32_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text32.Validating
		On Error Resume Next
		' Blank passes, other text must be numeric within -100 to 100 inclusive, and accepted
		' values are reformatted with at least two and at most four decimals. Example: "12.5"
		' becomes "12.50", "3.14159" becomes "3.1416", while "150" and "-100.5" cancel.
		If Not IsNumeric(Text32.Text) Then
			If Text32.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text32.Text) > 100 Then
				eventArgs.Cancel = True
			Else
				If Val(Text32.Text) < -100 Then
					eventArgs.Cancel = True
				Else
					Text32.Text = Format(Val(Text32.Text), "########0.00##")
				End If
			End If
		End If
	End Sub
	
	Private Sub Text33_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text33)
		Text33.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text33_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text33.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
		' PageUp returns to TextPrd; PageDown only focuses Command1 without clicking it, and
		' Text35 behaves the same way.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Command1.Focus()
		End If
	End Sub
	
	Private Sub Text33_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text33.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text33_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Leave
		On Error Resume Next
		' Unlike Text31, Text4 and Text40, which recalculate on every change, Text33 updates the
		' total only on leave.
		SampleCalTotal(Me)
	End Sub
	
	Private Sub Text33_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text33.Validating
		On Error Resume Next
		If Not IsNumeric(Text33.Text) Then
			If Text33.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text34_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text34.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text34)
	End Sub
	
	Private Sub Text34_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text34.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text35_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text35)
		Text35.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text35_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text35.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Command1.Focus()
		End If
	End Sub
	
	Private Sub Text35_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text35.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text35_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Leave
		On Error Resume Next
		' Text35 also updates the total only on leave.
		SampleCalTotal(Me)
	End Sub
	
	Private Sub Text35_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text35.Validating
		On Error Resume Next
		' Same blank-or-numeric rule as Text25.
		If Not IsNumeric(Text35.Text) Then
			If Text35.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text36_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text36.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text36)
	End Sub
	
	Private Sub Text36_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text36.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text36_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text36.Validating
		On Error Resume Next
		' Same blank-or-numeric rule as Text25.
		If Not IsNumeric(Text36.Text) Then
			If Text36.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text37)
		Text37.BackColor = System.Drawing.Color.Lime
		' In multiline mode the box has no length limit (MaxLength 0), the Enter counter KCount
		' restarts and the caret goes to the start. Otherwise an empty box is prefilled with the
		' trimmed sampleremarks field of pms.Mytable327, capped at 80 characters, with the caret
		' placed after the text.
		If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
			Text37.MaxLength = 0
			KCount = 0
			Text37.SelectionStart = 0
		Else
			If (Text37.Text.Trim.Length = 0) Then
				Text37.Text = pms.Mytable327.Fields("sampleremarks").Value.ToString.Trim
			End If
			Text37.MaxLength = 80
			Text37.SelectionStart = Text37.Text.Length
		End If
	End Sub
	
	Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
		On Error Resume Next
		' In multiline mode the keys go straight to the TextBox, with no lookup and no PageUp or
		' PageDown jumps.
		If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
			Exit Sub
		End If
		' Same precedence as in Text29, except that Insert triggers the lookup even with Shift
		' held.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
			GetNMaster((eventArgs.KeyCode), eventArgs, Me, Text37)
		End If
		' Shift+F2 also satisfies the plain F2 test above, so GetNMaster runs first and
		' SK_GetNarration_PMS second, which is passed the length of the current selection.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
			Call SK_GetNarration_PMS("sample", "remarks", Text37, Len(Text37.SelectedText), 0)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			TextPrd.Focus()
		End If
		
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Text29.Focus()
		End If
	End Sub
	
	Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
		On Error Resume Next
		' Same upper-casing rule as Text24, applied before the multiline check.
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		If Asc(eventArgs.KeyChar) = 39 Then
			Chr(CInt(Asc(eventArgs.KeyChar) = Keys.None))
		End If
		Dim i As Integer
		' KCount counts consecutive Enter keys (code 13), and any other character resets it to 0;
		' on the third Enter in a row focus moves to Text52. KCount is also reset whenever the box
		' is entered, so the count never carries over between visits.
		If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
			If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
				KCount = 0
			Else
				If Asc(eventArgs.KeyChar) = 13 Then
					KCount = KCount + 1
					If KCount = 3 Then
						For i = 10 To 1 Step -1
							Chr(CInt(Asc(eventArgs.KeyChar) = Keys.Back))
						Next
						Text52.Focus()
					End If
				End If
			End If
		Else
			' Single-line remarks hand the character to KeyF like the other boxes.
			DateFormatDll.KeyF(eventArgs)
		End If
		i = 0
	End Sub
	
	Private Sub Text37_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Leave
		On Error Resume Next
		' A multiline box only has its caret moved back to the start, keeping any blank lines; a
		' single-line box has surrounding spaces trimmed.
		If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline() = 1 Then
			Text37.SelectionStart = 0
			Exit Sub
		Else
			Text37.Text = Text37.Text.Trim
		End If
	End Sub
	
	Private Sub Text37_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text37.MouseDown
		On Error Resume Next
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
	End Sub
	
	Private Sub text38_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text38.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text38)
	End Sub
	
	Private Sub text38_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text38.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text38_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text38.Validating
		On Error Resume Next
		' Same blank-or-numeric rule as Text25.
		If Not IsNumeric(Text38.Text) Then
			If Text38.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text39_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text39.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text39)
	End Sub
	
	Private Sub Text39_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text39.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text39_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text39.Validating
		On Error Resume Next
		' Same blank-or-numeric rule as Text25.
		If Not IsNumeric(Text39.Text) Then
			If Text39.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
		On Error Resume Next
		' Text4 recalculates the total on every change and follows the same blank-or-numeric rule
		' as Text25 on leaving.
		SampleCalTotal(Me)
	End Sub
	
	Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text4)
	End Sub
	
	Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
	End Sub
	
	Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next
		DateFormatDll.KeyF(eventArgs)
	End Sub
	
	Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
		On Error Resume Next
		If Not IsNumeric(Text4.Text) Then
			If Text4.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	Private Sub Text40_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.TextChanged
		On Error Resume Next
		' Text40 recalculates the total on every change; its keys otherwise pass only through the
		' shared Keyb and KeyF handlers.
		SampleCalTotal(Me)
	End Sub
	
	Private Sub Text40_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.Enter
		On Error Resume Next
		DateFormatDll.TextSelect(Text40)
	End Sub
	
	Private Sub Text40_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text40.KeyDown
		On Error Resume Next
		DateFormatDll.Keyb(eventArgs)
	End Sub
End Class
