' Runs a data-entry screen for issue records stored in the MReceiptissue table: an issue number
' (Text1), an issue date (MaskEdBox1), a party code (Text2) whose name is looked up into Text7,
' two numeric fields (Text4, Text5) and a book number (Text8) that is only editable while Check3
' is ticked. On load the date is set to today and Text1 gets a new number for that date from
' SK_NewMultiIntSNo. The number is then checked and saved through shared SK_ helpers on every text
' change, on Escape and on validation, and Sk_GetMRCPIssueno runs after a successful save when
' Check2 is ticked. Command2 accepts, Command3 deletes and Command1 closes the form. Every handler
' starts with On Error Resume Next, so a failing statement is skipped and the handler carries on
' with the next one.
Option Strict Off
Option Explicit On
Imports DateFormatDll.Module1
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class SK_FrmMRCPIssue
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Ticking Check3 (CheckState 1) unlocks the book-number box and its label, and unticking locks
	''' them again. When the box is still blank, the user is asked to confirm. DefaultButton2 makes
	''' No the default answer, and only Yes moves focus into Text8.
	''' </summary>
	Private Sub Check3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check3.CheckStateChanged

		On Error Resume Next
		Dim msg1 As String = String.Empty

		If Check3.CheckState = 1 Then
			Text8.Enabled = True
			Label7.Enabled = True
			If LTrim(RTrim(Text8.Text)) = "" Then
				msg1 = "Are You Sure?" & Chr(13) & "Cancel The Book No."

				If MsgBox(msg1, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Book No") = MsgBoxResult.Yes Then
					Text8.Focus()
				End If
			End If
		Else
			Text8.Enabled = False
			Label7.Enabled = False

		End If

	End Sub

	''' <summary>
	''' Changes no keys. The character is converted to its code and back, and only a code of 0 is
	''' marked handled.
	''' </summary>
	Private Sub Check3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Check3.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	''' <summary>
	''' Command1 has CausesValidation set to False in Load, so this close runs even while the
	''' focused field would fail its Validating check.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		Me.Close()
	End Sub
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		On Error Resume Next
		' The focused command button turns red and goes back to green (OLE &HFF00, BGR order) on
		' Leave. The same pattern is repeated for every command button.
		Command1.BackColor = System.Drawing.Color.Red
	End Sub
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
		On Error Resume Next
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		On Error Resume Next
		' Shift is KeyData divided by &H10000, which moves the modifier bits down to 1 = Shift, 2
		' = Control and 4 = Alt.
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' Escape on any command button sends the user back to the issue number box.
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			Text1.Focus()
		End If
	End Sub
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		On Error Resume Next
		' Accepting is done entirely by Sk_AcceptMRCPIssueno. This form only triggers it.
		Sk_AcceptMRCPIssueno()
	End Sub
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
		Command2.BackColor = System.Drawing.Color.Red

	End Sub
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text1.Focus()
	End Sub
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		' Deletion is done entirely by Sk_DeleteMRCPIssueno.
		Sk_DeleteMRCPIssueno()
	End Sub
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		Command3.BackColor = System.Drawing.Color.Red

	End Sub
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then Text1.Focus()
	End Sub
	Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		On Error Resume Next
		Dim LRs As Object
		LRs.Combo2.Text = "MANAGEMENT(PERSONAL) 30"

	End Sub
	Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
		On Error Resume Next
		Command8.BackColor = System.Drawing.Color.Red
	End Sub
	Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
		On Error Resume Next
		' Color.Lime is the same full green that the other buttons get from FromOle(&HFF00).
		Command8.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub SK_FrmMRCPIssue_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		On Error Resume Next
		' Each typed character goes through RejectValidate together with Check1, the same checkbox
		' that SK_UnloadForm reads on close. A code of 0 afterwards suppresses the key.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call RejectValidate(KeyAscii, Check1)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub SK_FrmMRCPIssue_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		' The date is set first because the new issue number is generated for this date, passed as
		' the "Issuedate" value.
		MaskEdBox1.Text = VB6.Format(Today, "dd/MM/yyyy")
		Text1.Text = SK_NewMultiIntSNo("Issueno", "MReceiptissue", G_Con, MaskEdBox1.Text, "Issuedate")
		Command1.CausesValidation = False
		' Text1 and the date box start out of the tab order so that tabbing from the start skips
		' them. Text2_Enter puts both back once the user reaches the party field.
		Text1.TabStop = False
		MaskEdBox1.TabStop = False
	End Sub
	Private Sub SK_FrmMRCPIssue_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		On Error Resume Next
		' When SK_UnloadForm returns False, the closing routine stops here and the issue number is
		' not checked again through SK_CheckMultiIntSno.
		If SK_UnloadForm(Check1, "Reject ???") = False Then
			Exit Sub
		End If
		Call SK_CheckMultiIntSno(Text1, Text6, "Issueno", "pcode", "MReceiptissue", G_Con, "")
	End Sub
	Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
		On Error Resume Next
		TextSelect(Me.ActiveControl)
		MaskEdBox1.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Call Keyb(eventArgs)
		' Key 40 is Down arrow, which acts like Tab by moving to the next control. Key 27 is
		' Escape, which jumps to Text5.
		If KeyCode = 40 Then
			SendKeys.Send(vbTab)
		End If

		If KeyCode = 27 Then
			Text5.Focus()
		End If
	End Sub
	Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Enter (13) first runs Sk_Fulldate on the date box and then goes through the shared KeyF
		' and KeyValidate filters.
		If KeyAscii = 13 Then
			Call Sk_Fulldate(Me.ActiveControl)
		End If
		Call KeyF(eventArgs)
		KeyAscii = KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub MaskEdBox1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Leave
		On Error Resume Next
		MaskEdBox1.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		' A blank mask is allowed to pass. Text that is not a date and not blank cancels the move.
		' A real date cancels only when DateCheck returns 1, and it is reformatted through
		' DateFormat in either case.
		If Not IsDate(Me.ActiveControl.Text) Then
			If IsMaskDateBlank(Me.ActiveControl) Then
			Else
				Cancel = True
			End If
		Else
			Dim LN_Checkdate As Object
			LN_Checkdate = DateCheck(Me.ActiveControl)
			If LN_Checkdate = 1 Then
				Cancel = True
			End If
			Me.ActiveControl.Text = DateFormat(Me.ActiveControl)
		End If
		eventArgs.Cancel = Cancel
	End Sub
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		On Error Resume Next
		' Every change to the number runs three steps in order: check the number against pcode,
		' save it, and then fetch the record through Sk_GetMRCPIssueno.
		Call SK_CheckMultiIntSno(Text1, Text6, "Issueno", "pcode", "MReceiptissue", G_Con, "")
		Call SK_SavemultiIntSno(Text1, "Issueno", "MReceiptissue", G_Con, "")
		Call Sk_GetMRCPIssueno()
	End Sub
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		On Error Resume Next
		TextSelect(Me.ActiveControl)
		' Entering the number box always re-enables Command2 (accept).
		Command2.Enabled = True
		Text1.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		Dim DMax As Object
		' Escape here runs the same steps as Text1_Validating: refuse a number that
		' Sk_MultiIntNoCreatable rejects, and show DMax as the holder of that number. Otherwise
		' the number is saved, the record is fetched if Check2 is ticked (and Check2 is then
		' cleared), and focus moves to Command2.
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If Sk_MultiIntNoCreatable(Text1, "Issueno", "pcode", "MReceiptissue", G_Con, DMax, "", "") = False Then
				MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & DMax & " ???", MsgBoxStyle.Information)
				Text1.Focus()
				Exit Sub
			Else
				If Sk_SavemultiIntSno(Text1, "Issueno", "MReceiptissue", G_Con, "") = False Then
					Exit Sub
				Else
					If Check2.CheckState = 1 Then
						Call Sk_GetMRCPIssueno()
						Check2.CheckState = 0
					End If
					Command2.Focus()
				End If
			End If

		End If
	End Sub
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call KeyF(eventArgs)
		' Check2 is handed to SK_SerialNoValidate with each key. It is the flag that later decides
		' whether Sk_GetMRCPIssueno runs after a save.
		Call SK_SerialNoValidate(KeyAscii, Check2)
		KeyAscii = KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Help_Columns, Format_Columns, Col_Align As String
		' Sk_PrevMultiIntSno sees every key released in this box. It gets Date.MinValue and empty
		' filters, so it is not limited to a date.
		Sk_PrevMultiIntSno(KeyCode, Text1, "Issueno", "pcode", "MReceiptissue", G_Con, Date.MinValue, "", 0)
		' Insert (45) resets the date box to today. The mask is removed before the text is cleared
		' and put back before today's date is written in dd/MM/yyyy.
		If KeyCode = 45 Then
			MaskEdBox1.Mask = ""
			MaskEdBox1.Text = ""
			MaskEdBox1.Mask = "##/##/####"
			MaskEdBox1.Text = VB6.Format(Today, "dd/MM/yyyy")
		End If


		Help_Columns = String.Empty
		Format_Columns = String.Empty
		Col_Align = String.Empty
		' F2 (113) opens a pick list of existing issues. The six captions, widths and alignments
		' line up one-to-one with the six selected columns. The LEFT JOIN keeps issues whose pcode
		' has no party row, and these show with a blank name.
		If KeyCode = 113 Then
			Help_Columns = "NO,DATE,EXECUTIVE NAME,SERIES NAME,FROM NO,TO NO"
			Format_Columns = "1000,1100,3000,2000,1000,1000"
			Col_Align = "1,1,1,1,7,7"
			Dim aa As Object
			aa = "SELECT MReceiptissue.Issueno, Format(MReceiptissue.Issuedate,'dd/mm/yy'), party.pname, MReceiptissue.SeriesName, MReceiptissue.Fromno, MReceiptissue.Tono FROM MReceiptissue LEFT JOIN party ON MReceiptissue.Pcode = party.pcode Order By MReceiptissue.Issuedate,MReceiptissue.Issueno"
			Call Sk_MultiColSelectionWindow(Text1, aa, G_Con, Text1, Help_Columns, Format_Columns, Col_Align, 1, 0, Nothing, "LIST OF REGULAR CUSTOMERS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
		End If
	End Sub

	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		On Error Resume Next
		Text1.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim Dmax As Object

		' Leaving the box is blocked in two cases: the number cannot be created, in which case the
		' message names whoever DMax reports as holding it, or saving it fails.
		If Sk_MultiIntNoCreatable(Text1, "Issueno", "pcode", "MReceiptissue", G_Con, Dmax, "", "") = False Then
			MsgBox("Please Try Other No !!!" & vbCr & "No Reserved By " & Dmax & " ???", MsgBoxStyle.Information)
			Cancel = True

		Else
			If Sk_SavemultiIntSno(Text1, "Issueno", "MReceiptissue", G_Con, "") = False Then
				Cancel = True
			Else
				' After a successful save, a ticked Check2 loads the record and is then cleared,
				' so the load happens once per tick.
				If Check2.CheckState = 1 Then
					Call Sk_GetMRCPIssueno()
					Check2.CheckState = 0
				End If
			End If
		End If

		eventArgs.Cancel = Cancel
	End Sub
	Private Sub Text2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.DoubleClick
		On Error Resume Next
		Dim LRs As Object
		Dim Help_Columns, Format_Columns, Col_Align As String
		Help_Columns = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
		Format_Columns = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
		Col_Align = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
		' The party list shows only parties with accounttype 30, sorted by name. The outer joins
		' keep parties that have no district or group match. The 18 captions, widths and
		' alignments match the 18 selected columns.
		LRs = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype = (30) Order By Party.Pname"
		Call Sk_MultiColSelectionWindow(Text2, LRs, G_Con, Text3, Help_Columns, Format_Columns, Col_Align, 1, 0, Nothing, "LIST OF PARTY", 0, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
		' After the pick, the code is checked again so that Text7 shows the name of the chosen
		' party.
		Call SK_Strvalidate(Text2, Text7, "Pcode", "pname", "Party", G_Con, "")
	End Sub
	Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
		On Error Resume Next
		Dim Gstrdta As Object
		TextSelect(Me.ActiveControl)
		Text2.BackColor = System.Drawing.Color.Lime
		' Reaching the party field puts the issue number and date back into the tab order that
		' Load removed them from.
		If Text1.TabStop = False Then
			Text1.TabStop = True
		End If
		If MaskEdBox1.TabStop = False Then
			MaskEdBox1.TabStop = True
		End If
		If Gstrdta <> "" Then
			Text2.Text = Gstrdta
		End If
		Gstrdta = ""
	End Sub
	Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Call Keyb(eventArgs)

	End Sub
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Lowercase letters a to z (97 to 122) are turned to uppercase, so 98 ('b') becomes 66
		' ('B').
		If KeyAscii >= 97 And KeyAscii <= 122 Then
			KeyAscii = Asc(UCase(Chr(KeyAscii)))
		End If
		Dim Help_Columns, Format_Columns, Col_Align As String
		Help_Columns = String.Empty
		Format_Columns = String.Empty
		Col_Align = String.Empty
		If KeyAscii = 13 Then

			' On Enter, a blank code or one that SK_Strvalidate rejects opens the party list,
			' limited to accounttype 30. A valid code goes on through KeyF instead.
			If LTrim(RTrim(Text2.Text)) = "" Or Not SK_Strvalidate(Text2, Text7, "Pcode", "pname", "Party", G_Con, "") Then
				Help_Columns = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,DISTRICT,PINCODE,PHONE1,PHONE2,PHONE3,LST NO,CST NO,DL NO,FAX NO,EMAIL,GROUP UNDER,CONTACT PERSON"
				Format_Columns = "1000,3000,3000,3000,2000,2000,2000,2000,1500,1500,1500,2000,2000,2000,2000,2000,2000,3000"
				Col_Align = "1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1,1"
				Dim LRs As Object
				LRs = "Select Party.Pcode As Pcode , Party.Pname As Party , Party.Address1 As Ad1 , Party.Address2 As Ad2, Party.city As City,Party.state As State ,District.Districtname As Dist,Party.Pincode As Pin,Party.Phone1 As Ph1,Party.Phone2 As Ph2 , Party.Phone3 As Ph3,Party.bstno as Bstno,Party.cstno As Cstno,Party.dlno As dlno,Party.faxno As fax,Party.email As Email,groupaccount.groupname As Acc , Party.contactperson As Cperson From District Right Outer Join (Party Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) on Party.Partydistrict = District.Districtno Where Party.accounttype = (30) Order By Party.Pname"
				Call Sk_MultiColSelectionWindow(Text2, LRs, G_Con, Text3, Help_Columns, Format_Columns, Col_Align, 1, 0, Nothing, "LIST OF PARTY", 0, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
				Call SK_Strvalidate(Text2, Text7, "Pcode", "pname", "Party", G_Con, "")
			Else
				Call KeyF(eventArgs)
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
		On Error Resume Next
		Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
	End Sub
	Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		' A party code that SK_Strvalidate rejects keeps focus here. Otherwise the incoming Cancel
		' value is kept as it was.
		If Not SK_Strvalidate(Text2, Text7, "Pcode", "pname", "Party", G_Con, "") Then
			eventArgs.Cancel = True
			Exit Sub
		End If
		eventArgs.Cancel = Cancel
	End Sub
	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
		On Error Resume Next
		TextSelect(Me.ActiveControl)
		Text3.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Call Keyb(eventArgs)
		' F2 alone, Ctrl+F2, Alt+F2, Insert alone and Ctrl+D (68 with modifier 2) are passed to
		' GetNMaster for this field. All other keys only go through Keyb.
		If (KeyCode = 113 And Shift = 0) Or (KeyCode = 113 And Shift = 2) Or (KeyCode = 113 And Shift = 4) Or (KeyCode = 45 And Shift = 0) Or (KeyCode = 68 And Shift = 2) Then
			GetNMaster(KeyCode, eventArgs, Me, Text3)
		End If
	End Sub
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Letters are uppercased the same way as in Text2 before KeyF runs.
		If KeyAscii >= 97 And KeyAscii <= 122 Then
			KeyAscii = Asc(UCase(Chr(KeyAscii)))
		End If
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
		On Error Resume Next
		Text3.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
		On Error Resume Next
		TextSelect(Me.ActiveControl)
		Text4.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
		On Error Resume Next
		Call Keyb(eventArgs)
	End Sub
	Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call KeyF(eventArgs)
		KeyAscii = KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
		On Error Resume Next
		Text4.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		' Blank is allowed. Text that is not blank and not numeric, or any negative value,
		' cancels: "" passes, "abc" and "-5" are blocked, and "12" passes.
		If Not IsNumeric(Text4.Text) Then
			If Len(LTrim(RTrim(Text4.Text))) > 0 Then
				Cancel = True
			End If
		ElseIf Val(Text4.Text) < 0 Then
			Cancel = True

		End If
		eventArgs.Cancel = Cancel
	End Sub
	Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
		On Error Resume Next
		TextSelect(Me.ActiveControl)
		Text5.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
		On Error Resume Next
		Call Keyb(eventArgs)
	End Sub
	Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call KeyF(eventArgs)
		KeyAscii = KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
		On Error Resume Next
		Text5.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
		' Applies the same rules as Text4: blank or a non-negative number passes. Here Cancel is
		' read before the error handler is set up.
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If Not IsNumeric(Text5.Text) Then
			If Len(LTrim(RTrim(Text5.Text))) > 0 Then
				Cancel = True
			End If
		ElseIf Val(Text5.Text) < 0 Then
			Cancel = True

		End If
		eventArgs.Cancel = Cancel
	End Sub
	Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
		On Error Resume Next
		' Unlike the other text boxes, Text8 does not call TextSelect on entry.
		Text8.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
		On Error Resume Next
		Call Keyb(eventArgs)
	End Sub
	Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim SerMaxCode As String
		SerMaxCode = String.Empty
		' Enter builds a list source with rKGetSeriesNo1 and opens a selection window for Text8,
		' with Command2 passed as well.
		If KeyAscii = 13 Then
			SerMaxCode = rKGetSeriesNo1()

			Call jk_SelectionwindowTx_multi(Text8, SerMaxCode, "List Of Book No", Command2)
		End If

		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
		On Error Resume Next
		' Leaving Text8 sets OLE colour &HC0FFFF, the same colour Text2 gets on Leave, rather than
		' white.
		Text8.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

	End Sub
End Class
