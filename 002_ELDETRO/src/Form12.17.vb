' Event handlers for the text boxes of this partial form, run by the user moving through the
' fields with the keyboard. Most boxes share a pattern: gaining focus selects all text and paints
' the box green, losing focus paints it white, and keys are forwarded to the shared helpers Keyb,
' KeyF and KeyValidate. Validating handlers set Cancel for bad numeric input, which keeps focus in
' that box. Leaving Text8, Text9 or txtRpl passes the form to CreditCalAdd. Choosing a state
' writes it to the Party table and relabels the supply type. Every handler starts with On Error
' Resume Next, so a failing step is skipped and the rest still runs.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System.Collections.Generic
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop.Word
Imports ADODB
Imports DateFormatDll

Partial Friend Class Form12
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Receives the code that SK_Strvalidate finds for the name in txtSalesPer, using the pcode and
	''' pname columns of the party table.
	''' </summary>
	Public WithEvents Text57 As System.Windows.Forms.TextBox
	Public WithEvents txtRpl As System.Windows.Forms.TextBox
	Public WithEvents txtreasonofreturn As System.Windows.Forms.TextBox


	''' <summary>
	''' Only a carriage return is handed to KeyF, but every key goes to KeyValidate. If KeyValidate
	''' leaves KeyAscii at zero, the keystroke is swallowed.
	''' </summary>
	Private Sub Text8_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then Call KeyF(eventArgs)
		Call KeyValidate(KeyAscii)
		' The box is reset to white on each keystroke, not only on LostFocus.
		Me.Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Text8_LostFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text8.LostFocus
		On Error Resume Next
		' Leaving the box passes the form to CreditCalAdd, so changes made here are reprocessed
		' before focus settles elsewhere.
		Call CreditCalAdd(Me, "")
		Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
	End Sub
	Public Sub Text8_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
		Dim cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		' A blank box passes, because the Trim length check lets it through. Non-blank text that
		' IsNumeric rejects cancels validation and keeps focus here.
		If Not IsNumeric(Text8.Text) Then
			If Len(Text8.Text.Trim) > 0 Then
				cancel = True
			End If
		End If

		eventArgs.Cancel = cancel
	End Sub

	Private Sub Text9_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text9.GotFocus
		On Error Resume Next
		Text9.SelectionStart = 0
		Text9.SelectionLength = Len(Text9.Text)
		' FromOle reads &HFF00 as BGR, so this is pure green. The LostFocus handlers restore white
		' with &HFFFFFF.
		Text9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub

	Private Sub Text9_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		On Error Resume Next
		Call Keyb(eventArgs)
		If KeyCode = System.Windows.Forms.Keys.PageDown Then
			' PageDown runs validation by hand for its reformatting side effect, then fires
			' Command1_Click. The Cancel flag of the throwaway event args is never read, so
			' Command1_Click runs even if validation failed.
			Call Text9_Validating(eventSender, New System.ComponentModel.CancelEventArgs(False))

			Call Command1_Click(Command1, New System.EventArgs())
		End If
		If KeyCode = System.Windows.Forms.Keys.Escape Then

			' Escape goes to Command2 when ListGrid3 has more than one row, otherwise to Command3.
			If ListGrid3.Rows > 1 Then
				Command2.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub

	Private Sub Text9_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then Call KeyF(eventArgs)
		Call KeyValidate(KeyAscii)

		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Text9_LostFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text9.LostFocus
		On Error Resume Next
		Call CreditCalAdd(Me, "")

		Text9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
	End Sub

	Public Sub Text9_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
		Dim cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If Not IsNumeric(Text9.Text) Then
			If Len(Text9.Text.Trim) > 0 Then
				cancel = True
			End If
		Else
			' Negative numbers cancel. Zero and positive values are rewritten through
			' DecimalUpto24, which is passed the box itself.
			If Val(Text9.Text) < 0 Then
				cancel = True
			Else
				Text9.Text = DecimalUpto24(Text9)
			End If
		End If

		eventArgs.Cancel = cancel
	End Sub

	Private Sub Timer1_Tick(eventSender As System.Object, eventArgs As System.EventArgs) Handles Timer1.Tick
		On Error Resume Next
		' Cycles Command5 through red, blue and magenta on each tick. Magenta and any other colour
		' fall to the last branch and return to red. A white button takes one lime step before
		' joining the cycle.
		Call Randomize()

		If Command5.BackColor = System.Drawing.Color.Red Then
			Command5.BackColor = System.Drawing.Color.Blue
		Else
			If Command5.BackColor = System.Drawing.Color.Blue Then
				Command5.BackColor = System.Drawing.Color.Magenta
			Else
				If Command5.BackColor = System.Drawing.Color.White Then
					Command5.BackColor = System.Drawing.Color.Lime
				Else
					Command5.BackColor = System.Drawing.Color.Red
				End If
			End If
		End If

	End Sub

	Private Sub txtAddress1_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAddress1.GotFocus
		On Error Resume Next
		txtAddress1.SelectionStart = 0
		txtAddress1.SelectionLength = Len(txtAddress1.Text)
		txtAddress1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		On Error Resume Next
	End Sub

	Private Sub txtAddress1_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAddress1.KeyDown
		Dim ShiftCtl As Short = eventArgs.Shift
		Dim KeyCode As Short = eventArgs.KeyCode
		On Error Resume Next
		Call Keyb(eventArgs)
		' Plain F2 already satisfies the first test, so the Ctrl+F2 and Alt+F2 clauses add
		' nothing. In effect F2 with any modifier, Insert, or Ctrl+D calls GetNMaster with this
		' form and this box.
		If KeyCode = (System.Windows.Forms.Keys.F2) Or (KeyCode = (System.Windows.Forms.Keys.F2) And eventArgs.Control) Or (KeyCode = (System.Windows.Forms.Keys.F2) And eventArgs.Alt) Or (KeyCode = (System.Windows.Forms.Keys.Insert)) Or (KeyCode = (System.Windows.Forms.Keys.D) And eventArgs.Control) Then Call GetNMaster(KeyCode, eventArgs, Me, txtAddress1)
		' Comparison binds tighter than And, so this is (KeyCode = F2) And Shift. Shift+F2
		' therefore reaches both GetNMaster above and this narration lookup for field address1.
		If KeyCode = (System.Windows.Forms.Keys.F2) And ShiftCtl Then Call SK_GetNarration_PMS("CREDIT", "address1", Text2, Len(txtAddress1.SelectedText), 0)
	End Sub

	Private Sub txtAddress1_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAddress1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' Lowercase a–z (97–122) is uppercased, then the result is written back into KeyChar, so
		' the box only ever receives capitals.
		If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = Asc(Chr(KeyAscii).ToString.ToUpper)
		If KeyAscii = 13 Then Call KeyF(eventArgs)
		KeyAscii = (Asc(Chr(KeyAscii).ToString.ToUpper))
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtAddress1_LostFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAddress1.LostFocus
		On Error Resume Next
		txtAddress1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
	End Sub

	Private Sub txtAddress2_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAddress2.GotFocus
		On Error Resume Next
		txtAddress2.SelectionStart = 0
		txtAddress2.SelectionLength = Len(txtAddress2.Text)
		txtAddress2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub

	Private Sub txtAddress2_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAddress2.KeyDown
		Dim ShiftCtl As Short = eventArgs.Shift
		Dim KeyCode As Short = eventArgs.KeyCode
		On Error Resume Next

		Call Keyb(eventArgs)
		If KeyCode = (System.Windows.Forms.Keys.F2) Or (KeyCode = (System.Windows.Forms.Keys.F2) And eventArgs.Control) Or (KeyCode = (System.Windows.Forms.Keys.F2) And eventArgs.Alt) Or (KeyCode = (System.Windows.Forms.Keys.Insert)) Or (KeyCode = (System.Windows.Forms.Keys.D) And eventArgs.Control) Then Call GetNMaster(KeyCode, eventArgs, Me, txtAddress2)
		' Same as in txtAddress1, but the narration lookup is for field address2.
		If KeyCode = (System.Windows.Forms.Keys.F2) And ShiftCtl Then Call SK_GetNarration_PMS("CREDIT", "address2", Text2, Len(txtAddress2.SelectedText), 0)
	End Sub

	Private Sub txtAddress2_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAddress2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next

		If KeyAscii = 13 Then Call KeyF(eventArgs)
		' Here Enter is handed to KeyF before the case conversion. The order is reversed in
		' txtAddress1.
		If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = Asc(Chr(KeyAscii).ToString.ToUpper)

		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtAddress2_LostFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtAddress2.LostFocus
		On Error Resume Next
		txtAddress2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
	End Sub

	Private Sub txtCommon_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtCommon.DoubleClick
		' txtCommon is a control array. Index 4 holds the state name and index 5 the matching
		' state code.
		Dim Index As Short = txtCommon.GetIndex(eventSender)
		Dim S As String = String.Empty
		On Error Resume Next

		If Index = 4 Then
			S = "select Distinct Statename from  StateMaster order by statename"
			' Opens a picker listing the distinct state names from StateMaster. SK_Strvalidate is
			' then called with the name box and the code box, which index 5 is expected to
			' receive.
			Call Sk_Selectionwindow(txtCommon.Item(4), S, "LIST OF STATE", G_Con, Text22, 0)
			Call SK_Strvalidate(txtCommon.Item(4), txtCommon.Item(5), "StateCode", "statename", "StateMaster", G_Con, "")
			' The Party update runs only once a code has been resolved. An unresolved name leaves
			' the table and the labels untouched.
			If txtCommon(5).Text <> "" Then
				Dim cmdParty As New ADODB.Command
				cmdParty.ActiveConnection = G_Con
				cmdParty.CommandText = "Update Party Set Statecode=? , [state]=? where pcode=?"
				cmdParty.Parameters.Append(cmdParty.CreateParameter("Statecode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtCommon(5).Text.Trim))
				cmdParty.Parameters.Append(cmdParty.CreateParameter("state", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtCommon(4).Text.Trim))
				' pcode is sent as adDouble because Val returns a Double. A blank or non-numeric
				' Text42 gives 0, so the update targets pcode 0.
				cmdParty.Parameters.Append(cmdParty.CreateParameter("pcode", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, Val(Text42.Text.Trim)))
				cmdParty.Execute()
				' The chosen code is compared with the statecode field of Mytable1000. A match
				' means intra-state, otherwise inter-state. Label65 being non-blank marks the
				' supply as registered. For example, a matching code with an empty Label65 gives
				' "Un-Registered State Supply".
				If Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
					LabelShow.Item(36).Text = "Intra-State Supply"
					If Label65.Text <> "" Then
						LabelShow.Item(34).Text = "Registered State Supply"
					Else
						LabelShow.Item(34).Text = "Un-Registered State Supply"
					End If
				Else
					LabelShow.Item(36).Text = "Inter-State Supply"

					If Label65.Text <> "" Then
						LabelShow.Item(34).Text = "Registered Inter-State Supply"
					Else
						LabelShow.Item(34).Text = "Un-Registered Inter-State Supply"
					End If
				End If
			End If
		End If
		S = Nothing
	End Sub


	Private Sub txtCommon_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCommon.KeyPress
		Dim Index As Short = txtCommon.GetIndex(eventSender)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim S As String = String.Empty
		On Error Resume Next

		If Index = 4 Then
			' Only the state name box (index 4) gets any key handling. Keystrokes in the other
			' array members pass through unchanged.
			If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = Asc(eventArgs.KeyChar.ToString)
		End If

		If Index = 4 Then
			If KeyAscii = 13 Then
				' Enter opens the state picker when the name is blank or fails lookup. A name that
				' already validates is handed to KeyF instead.
				If txtCommon.Item(4).Text.Trim = "" Or SK_Strvalidate(txtCommon.Item(4), txtCommon.Item(5), "StateCode", "StateName", "StateMaster", G_Con, "") = False Then
					S = "select Distinct Statename from  StateMaster order by statename"
					Call Sk_Selectionwindow(txtCommon.Item(4), S, "LIST OF STATE", G_Con, Text22, 0)
					Call SK_Strvalidate(txtCommon.Item(4), txtCommon.Item(5), "StateCode", "statename", "StateMaster", G_Con, "")
					If txtCommon(5).Text <> "" Then
						Dim cmdParty As New ADODB.Command
						cmdParty.ActiveConnection = G_Con
						' Same Party update and label logic as in txtCommon_DoubleClick. A change
						' to one must be copied to the other.
						cmdParty.CommandText = "Update Party Set Statecode=? , [state]=? where pcode=?"
						cmdParty.Parameters.Append(cmdParty.CreateParameter("Statecode", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtCommon(5).Text.Trim))
						cmdParty.Parameters.Append(cmdParty.CreateParameter("state", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, txtCommon(4).Text.Trim))
						cmdParty.Parameters.Append(cmdParty.CreateParameter("pcode", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, Val(Text42.Text.Trim)))
						cmdParty.Execute()
						If Mytable1000.Fields("statecode").Value = txtCommon(5).Text Then
							LabelShow.Item(36).Text = "Intra-State Supply"
							If Label65.Text <> "" Then
								LabelShow.Item(34).Text = "Registered State Supply"
							Else
								LabelShow.Item(34).Text = "Un-Registered State Supply"
							End If
						Else
							LabelShow.Item(36).Text = "Inter-State Supply"

							If Label65.Text <> "" Then
								LabelShow.Item(34).Text = "Registered Inter-State Supply"
							Else
								LabelShow.Item(34).Text = "Un-Registered Inter-State Supply"
							End If
						End If
					End If
				Else
					Call KeyF(eventArgs)
				End If
			End If
		End If
		S = Nothing
	End Sub

	Private Sub txtCommon_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCommon.Validating
		Dim Index As Short = txtCommon.GetIndex(eventSender)
		Dim cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If Index = 4 Then
			' A state name that SK_Strvalidate cannot match cancels validation, so focus cannot
			' leave the name box with an unknown state.
			If SK_Strvalidate(txtCommon.Item(4), txtCommon.Item(5), "StateCode", "statename", "StateMaster", G_Con, "") = False Then cancel = True
		End If

		eventArgs.Cancel = cancel
	End Sub

	Private Sub txtPrdDisc_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtPrdDisc.GotFocus
		On Error Resume Next
		txtPrdDisc.SelectionStart = 0
		txtPrdDisc.SelectionLength = Len(txtPrdDisc.Text)
		txtPrdDisc.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		' AccessibleDescription is reused as a counter of consecutive Enter presses, see the
		' KeyPress handler. Gaining focus restarts it at zero.
		txtPrdDisc.AccessibleDescription = 0
	End Sub

	Private Sub txtPrdDisc_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrdDisc.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		On Error Resume Next

		' End closes Frame15 and jumps to Command1. Escape closes it and returns to Text23.
		If KeyCode = (System.Windows.Forms.Keys.End) Then
			Frame15.Visible = False
			Command1.Focus()
		End If

		If KeyCode = (System.Windows.Forms.Keys.Escape) Then
			Frame15.Visible = False
			Text23.Focus()
		End If
		Dim objDaatnrv2 As New PmsEngToHinConverterNet4.main

		' F9 opens the converter dialog. The box is replaced only when the returned text is
		' non-blank, so cancelling the dialog keeps the current text.
		If KeyCode = (System.Windows.Forms.Keys.F9) Then
			objDaatnrv2.ShowRegistrationFormDialog("http://converter.example/fl/enTohiConvertor.aspx")
			If LTrim(RTrim(objDaatnrv2.getHindiText)) <> "" Then
				txtPrdDisc.Text = objDaatnrv2.getHindiText
			End If
			txtPrdDisc.Focus()
		End If
	End Sub

	Private Sub txtPrdDisc_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPrdDisc.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' Lowercase letters become capitals by subtracting 32, and an apostrophe (39) becomes
		' Chr(0).
		If KeyAscii >= 97 And KeyAscii <= 122 Then eventArgs.KeyChar = Chr(KeyAscii - 32)
		If KeyAscii = 39 Then eventArgs.KeyChar = Chr(0)
		' The counter uses the key as typed. Three Enters in a row count 1, 2, 3, then reset to 0,
		' close Frame15 and move to Text40. Any other key between them starts the count again.
		If KeyAscii = 13 Then
			txtPrdDisc.AccessibleDescription = Val(txtPrdDisc.AccessibleDescription) + 1
			If Val(txtPrdDisc.AccessibleDescription) = 3 Then
				txtPrdDisc.AccessibleDescription = 0
				Frame15.Visible = False
				Text40.Focus()
			End If
		Else
			txtPrdDisc.AccessibleDescription = 0
		End If

	End Sub

	Private Sub txtPrdDisc_LostFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtPrdDisc.LostFocus
		On Error Resume Next
		txtPrdDisc.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
	End Sub

	Private Sub txtreasonofreturn_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtreasonofreturn.GotFocus
		On Error Resume Next
		txtreasonofreturn.SelectionStart = 0
		txtreasonofreturn.SelectionLength = Len(txtreasonofreturn.Text)
		txtreasonofreturn.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub

	Private Sub txtreasonofreturn_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtreasonofreturn.KeyDown
		On Error Resume Next
		' Every key goes to Keyb. The box has no hotkeys of its own.
		Call Keyb(eventArgs)
	End Sub

	Private Sub txtreasonofreturn_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtreasonofreturn.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' Same uppercase and Enter handling as the address boxes.
		If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = Asc(Chr(KeyAscii).ToString.ToUpper)
		If KeyAscii = 13 Then Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtreasonofreturn_LostFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtreasonofreturn.LostFocus
		On Error Resume Next
		txtreasonofreturn.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
	End Sub

	Private Sub txtRpl_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtRpl.GotFocus
		On Error Resume Next
		txtRpl.SelectionStart = 0
		txtRpl.SelectionLength = Len(txtRpl.Text)
		txtRpl.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub

	Private Sub txtRpl_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRpl.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.PageDown Then

			' PageDown validates and then submits through Command1_Click, as in Text9_KeyDown. The
			' Cancel result is not checked before submitting.
			Call txtRpl_Validating(eventSender, New System.ComponentModel.CancelEventArgs(False))

			Call Command1_Click(Command1, New System.EventArgs())

		End If
		' In this handler Keyb runs after the PageDown branch. Text9 calls it first.
		Call Keyb(eventArgs)
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If ListGrid3.Rows > 1 Then
				Command2.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub

	Private Sub txtRpl_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRpl.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' KeyF is called for every keystroke here, not only for Enter as in the other boxes.
		Call KeyF(eventArgs)
		' When sectorId is 5 or useMultiUnit is 1, a digit opens the multi-unit panel for retail.
		' If the panel reports "Y", the digit is swallowed, since the panel takes over entry of
		' the quantity.
		If sectorId = 5 Or useMultiUnit = 1 Then

			Dim vMultiUnit As String = String.Empty
			If IsNumeric(eventArgs.KeyChar) Then
				Dim objMutlidUnit As New pmsClsMultiUnit_UC
				vMultiUnit = objMutlidUnit.dmLoadMultiUnitPanelForRetail(txtRpl, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), Val(Text45.Text), Text13.Text, dtMUnitcdt, False, lblpack.Text, Text24.Name, Text14.Name, txtRpl.Name, "R", Text78)
				If vMultiUnit = "Y" Then
					KeyAscii = 0
				End If
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtRpl_LostFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtRpl.LostFocus
		On Error Resume Next
		Call CreditCalAdd(Me, "")
		txtRpl.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
	End Sub

	Public Sub txtRpl_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtRpl.Validating
		Dim cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		' The text is first passed to SK_NetQty with the value of Text45. The range checks below
		' act on what SK_NetQty returns.
		txtRpl.Text = SK_NetQty(Val(Text45.Text), txtRpl.Text)
		If Not IsNumeric(txtRpl.Text) Then
			If Len(txtRpl.Text.Trim) > 0 Then
				cancel = True
			End If
		Else

			' Accepted values run from 0 to 999999. Anything above or any negative cancels, and
			' blank text passes. For example, 12.5 becomes "12.50", 0.5 becomes "0.50", and
			' 1000000 cancels.
			If Val(txtRpl.Text) > 999999 Then
				cancel = True
			Else
				If Val(txtRpl.Text) < -100 Then
					cancel = True
				Else
					If Val(txtRpl.Text) < 0 Then
						cancel = True
					Else

						txtRpl.Text = Format(Val(txtRpl.Text), "########0.00")
					End If
				End If
			End If
		End If

		eventArgs.Cancel = cancel
	End Sub

	Private Sub txtSalesPer_DoubleClick(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtSalesPer.DoubleClick
		On Error Resume Next
		Dim S As String = String.Empty

		' The picker opens only when the box is blank or its name fails lookup against the party
		' table. A valid name leaves Text57 as it is.
		If txtSalesPer.Text.Trim = "" Or SK_Strvalidate(txtSalesPer, Text57, "pcode", "pname", "[party]", G_Con, "") = False Then
			' Only parties with accounttype 30 are offered in the list.
			S = "Select  pname,pcode  From [party] where accounttype=30 Order By pname"
			Call Sk_Selectionwindow(txtSalesPer, S, "Party LIST", G_Con, Command1, 0)
			Call SK_Strvalidate(txtSalesPer, Text57, "pcode", "pname", "[party]", G_Con, "")
		End If
		S = Nothing

	End Sub
	Private Sub txtSalesPer_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles txtSalesPer.GotFocus
		On Error Resume Next
		Dim S As String = String.Empty
		' A name left in NewPartyNameRplInOutFromMasterCalling is taken into the box once and then
		' cleared, so the next focus does not reuse it.
		If NewPartyNameRplInOutFromMasterCalling <> "" Then
			txtSalesPer.Text = NewPartyNameRplInOutFromMasterCalling
			NewPartyNameRplInOutFromMasterCalling = ""
		End If
		' When focusFlagCRD is set, this focus event only clears the flag. There is no picker and
		' no select-all.
		If focusFlagCRD Then
			focusFlagCRD = False
		Else
			' The automatic picker opens only while ShowSalesPer is False. Setting it True here
			' stops it reopening on later focus events until ShowSalesPer is reset.
			If ShowSalesPer = False Then
				ShowSalesPer = True

				If txtSalesPer.Text.Trim = "" Or SK_Strvalidate(txtSalesPer, Text57, "pcode", "pname", "[party]", G_Con, "") = False Then
					S = "Select  pname,pcode  From [party] where accounttype=30 Order By pname"
					Call Sk_Selectionwindow(txtSalesPer, S, "Party LIST", G_Con, Command1, 0)
					Call SK_Strvalidate(txtSalesPer, Text57, "pcode", "pname", "[party]", G_Con, "")
				End If
			End If

			txtSalesPer.SelectionStart = 0
			txtSalesPer.SelectionLength = Len(txtSalesPer.Text)
			S = Nothing
		End If
	End Sub

End Class
