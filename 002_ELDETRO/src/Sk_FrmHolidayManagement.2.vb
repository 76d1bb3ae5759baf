' Handles the events of the holiday management form: confirmation buttons that save, accept, clear
' or close, date entry boxes that are checked and reformatted as they lose focus, and contact-book
' fields that share one Escape path back to a grid. Every handler starts with On Error Resume
' Next, so a failing call skips to the next statement instead of stopping the form. Focus is shown
' by colour: Enter handlers set a highlight and Leave handlers restore the normal colour. Escape
' moves focus along fixed routes between controls, and the date boxes only give up focus once
' their text is a valid date or blank. The form Load handler sets up which buttons are visible and
' which skip validation.
Imports DateFormatDll

Partial Friend Class Sk_FrmHolidayManagement
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		On Error Resume Next
		' The entry fields are cleared before the prompt, so they are emptied whether the user
		' answers Yes or No.
		TxtMessage.Text = ""
		TxtName.Text = ""
		TxtAddress.Text = ""
		TxtContactNo.Text = ""
		' The mask is removed before the text is cleared and then put back, so the box ends up
		' showing only the empty "##/##/####" pattern.
		MaskEdBox6.Mask = ""
		MaskEdBox6.Text = ""
		MaskEdBox6.Mask = "##/##/####"

		Dim MyAns As MsgBoxResult
		Dim MyMsg As String = String.Empty
		Dim Mytitle As String = String.Empty
		' The enum values add as flags, so the prompt gets both Yes/No buttons and the question
		' icon.
		Dim mystyle As MsgBoxStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
		Mytitle = Command6.Text.Trim

		' Mid from position 2 drops the first character of the button caption. For a caption such
		' as "&Save" this gives "    Save !!! ", then a carriage return, then "Are You Sure ?".
		MyMsg = Space(4) + Mid(Mytitle, 2, Mytitle.Length) + " !!! " + Chr(13) + "Are You Sure ?"

		MyAns = MsgBox(MyMsg, mystyle)
		' Only Yes saves. The argument 1 is passed to the save routine unchanged.
		If MyAns = MsgBoxResult.Yes Then
			JK_SaveSpecialDateEntry(1)
		End If
		MyAns = Nothing
		MyMsg = Nothing
		Mytitle = Nothing
		mystyle = Nothing
	End Sub
	Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
		On Error Resume Next
		' Focus highlight. The matching Leave handler restores the other OLE colour, and Command7,
		' Command8 and Command9 use the same pair.
		Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	Private Sub Command6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command6.KeyDown
		On Error Resume Next
		' Escape from this button returns focus to the date box on the third tab.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			MaskEdBox6.Focus()
		End If
	End Sub
	Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
		On Error Resume Next
		Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
		On Error Resume Next
		' Runs without a prompt, unlike the other action buttons on this form.
		SK_ClearMettingDetail()
	End Sub
	Private Sub Command7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Enter
		On Error Resume Next
		Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	Private Sub Command7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command7.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			MaskEdBox1.Focus()
		End If
	End Sub
	Private Sub Command7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Leave
		On Error Resume Next
		Command7.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Command7_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command7.MouseMove
		' Empty handler.
		On Error Resume Next
	End Sub
	Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		On Error Resume Next
		Dim MyAns As MsgBoxResult
		Dim MyMsg As String = String.Empty
		Dim Mytitle As String = String.Empty
		Dim mystyle As MsgBoxStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question

		Mytitle = Command8.Text.Trim

		MyMsg = Space(4) + Mid(Mytitle, 2, Mytitle.Length) + " !!! " + Chr(13) + "Are You Sure ?"

		MyAns = MsgBox(MyMsg, mystyle)
		' On Yes, the reminder detail is accepted first and the meeting head detail second, in
		' this fixed order.
		If MyAns = MsgBoxResult.Yes Then
			JK_AcceptReminderDetail()
			Sk_AcceptMeetingHeaddetail()
		End If
		MyAns = Nothing
		MyMsg = Nothing
		Mytitle = Nothing
		mystyle = Nothing
	End Sub
	Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
		On Error Resume Next
		Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	Private Sub Command8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command8.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			MaskEdBox1.Focus()
		End If
	End Sub
	Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
		On Error Resume Next
		Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Command8_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseMove
		On Error Resume Next
	End Sub
	''' <summary>
	''' One handler serves Command9, Command10 and Command3. The caption always comes from Command9,
	''' whichever of the three was clicked.
	''' </summary>
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click, Command10.Click, Command3.Click
		On Error Resume Next
		Dim MyAns As MsgBoxResult
		Dim MyMsg As String = String.Empty
		Dim Mytitle As String = String.Empty
		Dim mystyle As MsgBoxStyle = MsgBoxStyle.OkCancel + MsgBoxStyle.Question

		Mytitle = Command9.Text.Trim

		' Same caption trimming as the other prompts, but the second line asks to close the window
		' and the buttons are OK/Cancel.
		MyMsg = Space(4) + Mid(Mytitle, 2, Mytitle.Length) + " !!! " + Chr(13) + "Close This Window."

		MyAns = MsgBox(MyMsg, mystyle)
		If MyAns = MsgBoxResult.Ok Then
			' Automatic validation is turned off before Close. Otherwise the Validating handlers
			' of the date boxes could cancel validation of the focused control, and WinForms would
			' then refuse to close the form.
			Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
			Me.Close()
		End If
		mystyle = Nothing
		MyMsg = Nothing
		Mytitle = Nothing
		MyAns = Nothing
	End Sub
	Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
		On Error Resume Next
		Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	''' <summary>
	''' Also handles Command11, so Escape from either button goes to MaskEdBox6.
	''' </summary>
	Private Sub Command9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command9.KeyDown, Command11.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			MaskEdBox6.Focus()
		End If
	End Sub
	Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
		On Error Resume Next
		Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub contactno_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles contactno_TXT.Enter
		On Error Resume Next
		contactno_TXT.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub contactno_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles contactno_TXT.KeyPress
		On Error Resume Next
		' KeyF runs before the Escape test, so any change it makes to the key is already in place
		' when the code checks for 27.
		KeyF(eventArgs)
		' Escape (27) leaves contact editing: it runs the lost-focus and clear routines, hides
		' Frame16, shows Frame18 and puts focus on MSHFlexGrid5. The other contact fields and the
		' delete button repeat the same steps.
		If Asc(eventArgs.KeyChar) = 27 Then
			mkm_Lost_Focus()
			mkm_contactbook_clear()
			Frame16.Visible = False
			Frame18.Visible = True
			MSHFlexGrid5.Focus()
		End If
		' The key code goes through KeyValidateOnlyNumeric, and whatever code it returns replaces
		' the typed character, so this field and the fax field get numeric filtering.
		eventArgs.KeyChar = ChrW(KeyValidateOnlyNumeric(Asc(eventArgs.KeyChar)))
		' Converts the character to its ANSI code and back before it reaches the text box.
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

	End Sub
	Private Sub contactno_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles contactno_TXT.Leave
		On Error Resume Next
		contactno_TXT.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub contacttype_COMBO_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles contacttype_COMBO.Enter
		On Error Resume Next
		contacttype_COMBO.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub contacttype_COMBO_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles contacttype_COMBO.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		' Same Escape exit as the contact number field. No numeric filter runs here.
		If Asc(eventArgs.KeyChar) = 27 Then
			mkm_Lost_Focus()
			mkm_contactbook_clear()
			Frame16.Visible = False
			Frame18.Visible = True
			MSHFlexGrid5.Focus()
		End If

		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

	End Sub
	Private Sub contacttype_COMBO_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles contacttype_COMBO.Leave
		On Error Resume Next
		contacttype_COMBO.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub delete_BTN_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles delete_BTN.Click
		On Error Resume Next
		Dim MyAns As MsgBoxResult
		Dim MyMsg As String = String.Empty
		Dim Mytitle As String = String.Empty
		Dim mystyle As MsgBoxStyle
		' The lost-focus routine runs before the prompt, so it runs even when the user answers No.
		Call mkm_Lost_Focus()

		mystyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
		Mytitle = delete_BTN.Text.Trim

		MyMsg = Space(4) + Mid(Mytitle, 2, Mytitle.Length) + " !!! " + Chr(13) + "Are You Sure ?"

		MyAns = MsgBox(MyMsg, mystyle)
		' On Yes the contact is deleted and the view switches back to the grid frame. On No,
		' Frame16 stays visible.
		If MyAns = MsgBoxResult.Yes Then
			mkm_delete_contact_detail()
			Frame16.Visible = False
			Frame18.Visible = True
			MSHFlexGrid5.Focus()
		End If
		MyAns = Nothing
		MyMsg = Nothing
		Mytitle = Nothing
		mystyle = Nothing
	End Sub
	Private Sub delete_BTN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles delete_BTN.Enter
		On Error Resume Next
		' Unlike the command buttons, this button turns red on focus and goes back to Lime when it
		' loses focus.
		delete_BTN.BackColor = System.Drawing.Color.Red
	End Sub
	Private Sub delete_BTN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles delete_BTN.KeyPress
		On Error Resume Next
		' Same Escape exit as the contact fields. KeyF is not called for this button.
		If Asc(eventArgs.KeyChar) = 27 Then
			mkm_Lost_Focus()
			mkm_contactbook_clear()
			Frame16.Visible = False
			Frame18.Visible = True
			MSHFlexGrid5.Focus()
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub delete_BTN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles delete_BTN.Leave
		On Error Resume Next
		delete_BTN.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub district_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles district_TXT.Enter
		On Error Resume Next
		district_TXT.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub district_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles district_TXT.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		If Asc(eventArgs.KeyChar) = 27 Then
			mkm_Lost_Focus()
			mkm_contactbook_clear()
			Frame16.Visible = False
			Frame18.Visible = True
			MSHFlexGrid5.Focus()
		End If

		' Each typed character is upper-cased, so the district is always stored in capitals.
		eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))

	End Sub
	Private Sub district_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles district_TXT.Leave
		On Error Resume Next
		district_TXT.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub email_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles email_TXT.Enter
		On Error Resume Next
		email_TXT.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub email_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles email_TXT.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		If Asc(eventArgs.KeyChar) = 27 Then
			mkm_Lost_Focus()
			mkm_contactbook_clear()
			Frame16.Visible = False
			Frame18.Visible = True
			MSHFlexGrid5.Focus()

		End If
		' The email field gets the Escape exit and the ANSI round trip, but no case change or
		' numeric filter.
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub email_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles email_TXT.Leave
		On Error Resume Next
		email_TXT.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub fax_TXT_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fax_TXT.Enter
		On Error Resume Next
		fax_TXT.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub fax_TXT_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles fax_TXT.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		If Asc(eventArgs.KeyChar) = 27 Then
			mkm_Lost_Focus()
			mkm_contactbook_clear()
			Frame16.Visible = False
			Frame18.Visible = True
			MSHFlexGrid5.Focus()

		End If
		' Same numeric filtering as the contact number field.
		eventArgs.KeyChar = ChrW(KeyValidateOnlyNumeric(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub fax_TXT_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles fax_TXT.Leave
		On Error Resume Next
		fax_TXT.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Sk_FrmHolidayManagement_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		On Error Resume Next
		' Each time the form is activated, focus goes to the first date box of the current tab: 0
		' gives MaskEdBox1, 1 gives MaskEdBox4, 2 gives MaskEdBox6. Any other index leaves focus
		' where it is.
		Select Case SSTab1.SelectedIndex
			Case 0
				MaskEdBox1.Focus()
			Case 1
				MaskEdBox4.Focus()
			Case 2
				MaskEdBox6.Focus()
		End Select
	End Sub
	Private Sub Sk_FrmHolidayManagement_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		On Error Resume Next
		' The form gets keystrokes before its controls only when KeyPreview is on. Each key code
		' is passed to RejectValidate together with Check2.
		Call RejectValidate(Asc(eventArgs.KeyChar), Check2)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub Sk_FrmHolidayManagement_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		' Preparation runs first, so the button and text settings below apply on top of whatever
		' it sets.
		SK_PrepareHolidayManagementForm()
		' Command3 and Command10 do not cause validation, so clicking them to close does not first
		' run the Validating handler of a date box that holds bad input.
		Command3.CausesValidation = False
		Command10.CausesValidation = False
		Command10.Visible = False
		Command3.Visible = True
		' "1" is written before the SK_Strvalidate call, so that call sees it in Text1. Text6, the
		' groupaccno, groupname and groupaccount names and the connection G_Con go in with it.
		Text1.Text = "1"
		SK_Strvalidate(Text1, Text6, "groupaccno", "groupname", "groupaccount", G_Con, "")

	End Sub
	Private Sub Sk_FrmHolidayManagement_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		On Error Resume Next
	End Sub
	Private Sub ListView1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ListView1.KeyDown
		On Error Resume Next
		' Escape from the list moves focus to Text10.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			Text10.Focus()
		End If
	End Sub
	Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
		On Error Resume Next
		' Keyb runs before the Escape test.
		Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			' On Escape, the current grid cell is set to row 1, column 1 before focus moves to the
			' grid, so the grid opens on that cell.
			MSHFlexGrid2.Row = 1
			MSHFlexGrid2.Col = 1
			MSHFlexGrid2.Focus()
		End If

	End Sub
	Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
		On Error Resume Next
		' On Enter (13), Sk_Fulldate runs before KeyF sees the key.
		If Asc(eventArgs.KeyChar) = 13 Then
			Sk_Fulldate(MaskEdBox1) '-----here in this maskedbox we use sk_fulldate because when we enter 3/1/2007 after radiobutoon its came like as 03/01/2007
		End If
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
		On Error Resume Next
		Dim result As Integer
		' A box that fails IsDate keeps focus unless IsMaskDateBlank accepts it, so the user can
		' leave it empty or with a valid date, nothing in between. For example, "31/02/2007" is
		' not a date in either day/month order, so Cancel is set.
		If Not IsDate(MaskEdBox1.Text) Then
			If Not IsMaskDateBlank(MaskEdBox1) Then
				eventArgs.Cancel = True
			End If
		Else
			' A text that passes IsDate still goes to DateCheck, and a return of 1 keeps focus.
			' Because result starts at 0, an error inside DateCheck is skipped and the box is
			' accepted.
			result = DateCheck(MaskEdBox1)
			If result = 1 Then
				eventArgs.Cancel = True
			End If
			' The text is rewritten through DateFormat even when Cancel was just set, so the user
			' sees the formatted form while focus stays here.
			MaskEdBox1.Text = DateFormat(MaskEdBox1)
		End If
		result = 0
	End Sub
	Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
		On Error Resume Next
		' Selecting all text on entry means the next typing replaces the whole date instead of
		' inserting into the mask.
		MaskEdBox2.SelectAll()
		MaskEdBox2.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			' Escape moves from this box to MaskEdBox3.
			MaskEdBox3.Focus()
		End If
	End Sub
	Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
		On Error Resume Next
		' Same Enter handling as MaskEdBox1, but this handler has no ANSI round trip after KeyF.
		If Asc(eventArgs.KeyChar) = 13 Then
			Sk_Fulldate(MaskEdBox2) '-----here in this maskedbox we use sk_fulldate because when we enter 3/1/2007 after radiobutoon its came like as 03/01/2007
		End If
		KeyF(eventArgs)
	End Sub
	Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
		On Error Resume Next
		MaskEdBox2.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
		On Error Resume Next
		Dim result As Integer
		' Same blank-or-valid rule as MaskEdBox1.
		If Not IsDate(MaskEdBox2.Text) Then
			If Not IsMaskDateBlank(MaskEdBox2) Then
				eventArgs.Cancel = True
			End If
		Else
			' Unlike the other date boxes, a valid date is not rewritten through DateFormat here,
			' so the box keeps the text as typed or as Sk_Fulldate left it.
			result = DateCheck(MaskEdBox2)
			If result = 1 Then
				eventArgs.Cancel = True
			End If
		End If
		result = 0
	End Sub
	Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter
		On Error Resume Next
		MaskEdBox3.SelectAll()
		MaskEdBox3.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub MaskEdBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			' Escape moves to Command10, one of the close buttons that skip validation.
			Command10.Focus()
		End If
	End Sub
	Private Sub MaskEdBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			Sk_Fulldate(MaskEdBox3) '-----here in this maskedbox we use sk_fulldate because when we enter 3/1/2007 after radiobutoon its came like as 03/01/2007
		End If
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub MaskEdBox3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Leave
		On Error Resume Next
		MaskEdBox3.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub MaskEdBox3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
		On Error Resume Next
		Dim result As Integer
		' Same check as MaskEdBox1, including the DateFormat rewrite.
		If Not IsDate(MaskEdBox3.Text) Then
			If Not IsMaskDateBlank(MaskEdBox3) Then
				eventArgs.Cancel = True
			End If
		Else
			result = DateCheck(MaskEdBox3)
			If result = 1 Then
				eventArgs.Cancel = True
			End If
			MaskEdBox3.Text = DateFormat(MaskEdBox3)
		End If
		result = 0
	End Sub
	Private Sub MaskEdBox4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Enter
		On Error Resume Next
		MaskEdBox4.SelectAll()
		MaskEdBox4.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub MaskEdBox4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox4.KeyDown
		On Error Resume Next
		' Keyb runs first, then Escape moves to MaskEdBox2.
		Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			MaskEdBox2.Focus()
		End If
	End Sub
	Private Sub MaskEdBox4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox4.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			Sk_Fulldate(MaskEdBox4) '-----here in this maskedbox we use sk_fulldate because when we enter 3/1/2007 after radiobutoon its came like as 03/01/2007
		End If
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub MaskEdBox4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Leave
		On Error Resume Next
		MaskEdBox4.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub MaskEdBox4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox4.Validating
		On Error Resume Next
		Dim result As Integer
		' Same blank-or-valid rule and reformatting as MaskEdBox1.
		If Not IsDate(MaskEdBox4.Text) Then
			If Not IsMaskDateBlank(MaskEdBox4) Then
				eventArgs.Cancel = True
			End If
		Else
			result = DateCheck(MaskEdBox4)
			If result = 1 Then
				eventArgs.Cancel = True
			End If
			MaskEdBox4.Text = DateFormat(MaskEdBox4)
		End If
		result = 0
	End Sub
	Private Sub MaskEdBox5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Enter
		On Error Resume Next
		MaskEdBox5.SelectAll()
		MaskEdBox5.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub MaskEdBox5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox5.KeyDown
		On Error Resume Next
		' Only Keyb is called. This box has no Escape route of its own.
		Keyb(eventArgs)
	End Sub
	Private Sub MaskEdBox5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox5.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then
			Sk_Fulldate(MaskEdBox5) '-----here in this maskedbox we use sk_fulldate because when we enter 3/1/2007 after radiobutoon its came like as 03/01/2007
		End If
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

	End Sub
	Private Sub MaskEdBox5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Leave
		On Error Resume Next
		MaskEdBox5.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub MaskEdBox5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox5.Validating
		On Error Resume Next
		Dim result As Integer
		' Same check and DateFormat rewrite as the other date boxes.
		If Not IsDate(MaskEdBox5.Text) Then
			If Not IsMaskDateBlank(MaskEdBox5) Then
				eventArgs.Cancel = True
			End If
		Else
			result = DateCheck(MaskEdBox5)
			If result = 1 Then
				eventArgs.Cancel = True
			End If
			MaskEdBox5.Text = DateFormat(MaskEdBox5)
		End If
		result = 0
	End Sub
	Private Sub MaskEdBox6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox6.Enter
		On Error Resume Next
		' Entering MaskEdBox6 selects its whole text, so new typing replaces the date. This box is
		' also where focus goes after Escape from Command6, Command9 and Command11.
		MaskEdBox6.SelectAll()
		MaskEdBox6.BackColor = System.Drawing.Color.Lime
	End Sub
#End Region
End Class
