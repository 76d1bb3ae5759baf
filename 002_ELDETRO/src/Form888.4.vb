' Runs the journal entry screen's keyboard, mouse and click handlers. It adds debit and credit
' lines to MSHFlexGrid1, records invoice adjustments in paired list boxes, saves and prints or
' deletes a journal, and opens the account creation screen. The handlers share the mode value
' pms.Menu888 (8011, 8012 or 8013), the captions of Command1 and Command3, and the form-level
' gross amount that limits adjustments. Command7_Click sets the mode to 8013 for a delete and then
' resets it to 8011 with the "&Accept" captions. Every handler starts with On Error Resume Next,
' so a failing statement is skipped and the handler carries on.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports GlobalHelpNet4

Partial Friend Class Form888
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Escape (27) moves focus back. In modes 8012 and 8013 it goes to Text1. Otherwise the prodid
	''' field of pms.Mytable1000 decides: 1 goes to Text1, anything else to Text10.
	''' </summary>
	Private Sub Command2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 27 Then
			If pms.Menu888 = 8012 Or pms.Menu888 = 8013 Then
				Text1.Focus()
			Else
				If pms.Mytable1000.Fields("prodid").Value = 1 Then
					Text1.Focus()
				Else
					Text10.Focus()
				End If
			End If
		End If
		' KeyAscii is not changed above, so the key is written back as it came in and Handled
		' stays unset.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
		KeyAscii = 0
	End Sub
	
	Private Sub Command2_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Command2.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command2_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command2.MouseDown
		On Error Resume Next
		' MouseButtons.Left is &H100000, so integer division gives 1 for Left and 2 for Right
		' (&H200000). Multiplying by &H100000 below turns it back into the same flag.
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		' Forwards the press to the form's MouseDown handler with zero clicks and zero wheel
		' delta. The pixel-to-twip-to-pixel round trip passes the position through unchanged apart
		' from rounding.
		Form888_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
		
		Button = 0
		X = 0
		Y = 0
	End Sub
	
	Private Sub Command2_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command2.MouseMove
		On Error Resume Next
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		Button = 0
		X = 0
		Y = 0
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		Dim accno, Mfacno As Integer
		Dim JournalNo As String = String.Empty
		
		' This call runs before the Enabled check, so it also runs when the button is disabled.
		pmsessgballJournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "journal", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32, False)
		
		If Not Command3.Enabled Then Return
		' JournalCheck returning 2 rejects the entry, and nothing is saved or printed.
		Dim result As Integer = JournalCheck(Me)
		If result = 2 Then Return
		Dim style As Microsoft.VisualBasic.MsgBoxStyle = CType((Microsoft.VisualBasic.MsgBoxStyle.YesNo + Microsoft.VisualBasic.MsgBoxStyle.Question), Microsoft.VisualBasic.MsgBoxStyle)
		If MsgBox("Are You Sure", style) <> vbYes Then Return
		' JournalReceiptAdd fills this list, and WriteUserlog_Thread then writes it out together
		' with the journal number.
		Dim objWriteUserLog_Thread As New List(Of PmsUtl.UserLogModel)
		
		If pms.Menu888 = 8011 Then
			JournalNo = Text1.Text
		Else
			JournalNo = Text1.Text
		End If
		' "&Accept" on Command1 means the journal is a new entry, so JK_AcceptAll runs before the
		' save.
		If Command1.Text = "&Accept" Then
			pmsessgballJournal.JK_AcceptAll(Text1.Text, "journal", Me.Handle.ToInt32)
		End If
		If pms.Menu888 = 8011 Or pms.Menu888 = 8012 Or pms.Menu888 = 8013 Then
			JournalReceiptAdd(Me, objWriteUserLog_Thread)
			' The log action is 1 when Command1 reads Accept once the ampersand is removed, and 2
			' in every other case.
			PmsUtl.WriteUserlog_Thread(Me.Text, JournalNo, "", "", "", "", "", "", objWriteUserLog_Thread,
											IIf(Command1.Text.Replace("&", "") = "Accept", 1, 2), 5201)
			' When the invoiceformatselection parameter is False, the print layout comes from
			' pms.Mytable900. Otherwise the shared print dialog is opened for this journal number.
			If GetParameterDataTable("invoiceformatselection", False, 0) = False Then
				pms.Mytable900.MoveFirst()
				If pms.Mytable900.RecordCount > 0 Then
					pms.Mytable900.MoveFirst()
					' The loop stops on the first row whose trimmed, upper-cased recordname is
					' JOURNAL. The recordset stays on that row, and the next line reads that row.
					' An empty table leaves Mfacno at 0.
					While Not pms.Mytable900.EOF
						If pms.Mytable900.Fields("recordname").Value.ToString.Trim.ToUpper = "JOURNAL" Then Mfacno = 1
						If Mfacno = 1 Then Exit While
						pms.Mytable900.MoveNext()
					End While
				End If
				If Mfacno = 1 Then
					' invoiceprintno 4444 selects the half-page layout. For example, a value of 1
					' or 7 prints the general layout, which is also used when no JOURNAL row
					' exists.
					accno = pms.Mytable900.Fields("invoiceprintno").Value
					Select Case accno
						Case 1
							JournalPrintDosGeneral(Nothing)
						Case 4444
							JournalPrintDosGeneral4444Half(Nothing)
						Case Else
							JournalPrintDosGeneral(Nothing)
					End Select
				Else
					JournalPrintDosGeneral(Nothing)
				End If
			Else
				dorlelioShowPrintDialog("JOURNAL", "", "JOURNAL", JournalNo, "00", "", "", False)
			End If

			' Once printing is done the form is reloaded and both save buttons are disabled, so
			' the same journal cannot be accepted twice.
			JournalLoad(0, Me, "", Nothing)
			Command1.Enabled = False
			Command3.Enabled = False
			' In mode 8012 the saved number is put back into Text1 and Text1_Change is called, so
			' the stored journal is shown again.
			If pms.Menu888 = 8012 Then
				Text1.Text = JournalNo
				Text1_Change()
				Text1.Focus()
			End If

		End If
		
		accno = 0
		Mfacno = 0
		JournalNo = vbNullString
		style = MsgBoxStyle.OkOnly
		result = 0
	End Sub

	Private Sub Command3_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		Command3.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		On Error Resume Next
		DateFormatDll.Module1.Keyb(eventArgs)
	End Sub
	
	''' <summary>
	''' Same Escape routing as Command2_KeyPress.
	''' </summary>
	Private Sub Command3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
		On Error Resume Next
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 27 Then
			If pms.Menu888 = 8012 Or pms.Menu888 = 8013 Then
				Text1.Focus()
			Else
				If pms.Mytable1000.Fields("prodid").Value = 1 Then
					Text1.Focus()
				Else
					Text10.Focus()
				End If
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Command3_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Command3.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command3_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command3.MouseDown
		On Error Resume Next
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		Form888_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
		
		Button = 0
		X = 0
		Y = 0
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		On Error Resume Next
		Dim LastCount As Integer
		Dim j As Integer
		' A line needs a Dr/Cr side in Text58, an account in Text3, and a positive amount in
		' either Text4 or Text5.
		If (Text58.Text <> "" And Text3.Text <> "" And (Val(Text4.Text) > 0.0# Or Val(Text5.Text) > 0.0#)) Then
		Else
			MsgBox("Invalid Entry")
			Text58.Focus()
			Return
		End If
		' A Cr line must leave Text4 at zero and a Dr line must leave Text5 at zero, so Text4
		' holds the debit column and Text5 the credit column.
		If Text58.Text.Trim = "Cr" Then
			If Val(Text4.Text) > 0.0# Then
				MsgBox("Invalid Entry")
				Text4.Focus()
				Return
			End If
		ElseIf Text58.Text.Trim = "Dr" Then
			If Val(Text5.Text) > 0.0# Then
				MsgBox("Invalid Entry")
				Text5.Focus()
				Return
			End If
		End If
		' Text7 counts the lines entered. The grid grows only when that count reaches its row
		' count. For example, Text7 = 3 with Rows = 3 makes Rows 4, and the line is written to row
		' 3.
		If Val(Text7.Text) = MSHFlexGrid1.Rows Then
			MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
		End If
		LastCount = MSHFlexGrid1.Rows - 1
		MSHFlexGrid1.set_TextMatrix(LastCount, 0, Text58.Text)
		MSHFlexGrid1.set_TextMatrix(LastCount, 1, Text3.Text)
		MSHFlexGrid1.set_TextMatrix(LastCount, 2, Text4.Text)
		MSHFlexGrid1.set_TextMatrix(LastCount, 3, Text5.Text)
		' Text6 and Text8 keep running totals of the Text4 and Text5 columns.
		Text7.Text = CStr(Val(Text7.Text) + 1.0#)
		Text6.Text = CStr(Val(Text6.Text) + Val(Text4.Text))
		Text8.Text = CStr(Val(Text8.Text) + Val(Text5.Text))
		Text3.Text = ""
		Text4.Text = ""
		Text5.Text = ""
		Command4.Enabled = False
		Text58.Focus()
		SetBalanceJ(Me)
		' The side for the next line is chosen from the totals. For example, Text6 = 500 and Text8
		' = 200 preset "Cr"; equal totals preset "Dr".
		If (Val(Text6.Text) > Val(Text8.Text)) Then
			Text58.Text = "Cr"
		Else
			Text58.Text = "Dr"
		End If
		j = LastCount

		LastCount = 0
		SK_PrevMultiStrSnoDAO(0, Text1, "", "mno", "", "journal", pms.Db, Text2.Text, "mdate", 0, 0, 0, False, "")
		j = 0
		LastCount = 0
	End Sub
	
	Private Sub Command4_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
		On Error Resume Next
		Command4.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command4_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
		On Error Resume Next
		DateFormatDll.Module1.Keyb(eventArgs)
	End Sub
	
	Private Sub Command4_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
		On Error Resume Next
		Command4.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command4_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command4.MouseDown
		On Error Resume Next
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		Form888_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
		
		Button = 0
		X = 0
		Y = 0
	End Sub
	
	Private Sub Command5_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		On Error Resume Next
		Dim j As Integer
		Dim K As Integer
		Dim kk As Integer
		Dim a As Integer
		a = 0
		' The typed invoice number must exactly match one of Combo6's items.
		Dim ii As Integer = Combo6.Items.Count - 1
		For i As Integer = 0 To ii
			If Combo6.Text = VB6.GetItemString(Combo6, i) Then a = 1

		Next i
		If a = 0 Then
			MsgBox("Invoice No. Not Selected. " & Chr(13) & "Or Invoice Not Found")
			Combo6.Focus()
			Return
		End If
		' gross must be positive, and the new amount plus the amount already adjusted in Text16
		' must not exceed it. For example, gross 1000 with Text16 600 and Text17 500 gives 1100,
		' so Text17 is cut to 400 and the user must press again. A zero amount returns silently.
		If gross <= 0.0# Then
			MsgBox("For Adjustment Journal Voucher Should Be Ready")
			Return
			
		ElseIf gross < Val(Text17.Text) + Val(Text16.Text) Then
			Text17.Text = CStr(gross - Val(Text16.Text))
			MsgBox("Adjustment Amount Should Be Less")
			Return
		ElseIf Val(Text17.Text) = 0.0# Then
			Return
		End If
		K = List2.Items.Count
		j = 1
		kk = 0
		' The duplicate check moves List2's selection to each item in turn and reads its text, so
		' the selection ends on the last item.
		While (j <= K)
			List2.SelectedIndex = j - 1
			List2.SelectedIndex = j - 1
			If List2.Text = Combo6.Text Then
				kk = kk + 1
			End If

			j = j + 1
		End While
		If kk > 0 Then
			MsgBox("Duplicate Adjustment For Invoice")
			Return
		Else

			' List2 (invoice) and List1 (amount) are added to together, so entries at the same
			' index belong together. Text16 keeps their total to two decimals.
			List2.Items.Add((Combo6.Text))
			List1.Items.Add((Text17.Text))
			Text16.Text = Format(Val(Text16.Text) + Val(Text17.Text), "########0.00")
			' The mask is removed before the text is cleared and then set again, so the date box
			' starts empty with its ##/##/#### pattern.
			Text21.Mask = ""
			Text21.Text = ""
			Text21.Mask = "##/##/####"
			Text20.Text = ""
			Text19.Text = ""
			Text18.Text = ""
			Text17.Text = ""
			Combo6.Focus()
			kk = 0
			j = 0
			K = 0
			a = 0
		End If
	End Sub
	
	Private Sub Command5_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command5.KeyDown
		On Error Resume Next
		DateFormatDll.Module1.Keyb(eventArgs)
	End Sub
	
	Private Sub Command5_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command5.KeyPress
		On Error Resume Next
		DateFormatDll.Module1.KeyF(eventArgs)
	End Sub
	
	Private Sub Command5_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command5.MouseDown
		On Error Resume Next
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		Form888_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
	End Sub
	
	Private Sub Command6_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		On Error Resume Next
		Dim j As Integer
		Dim K As Integer
		Dim ii As Integer
		' Works the same way as Command5_Click for Combo2, List19/List20 and the Text47/Text48
		' totals. Combo2's text is not checked against its items here.
		If gross <= 0.0# Then
			MsgBox("For Adjustment Jounral Entry Should Be Ready")
			Return
			
		ElseIf gross < Val(Text47.Text) + Val(Text48.Text) Then
			Text47.Text = CStr(gross - Val(Text48.Text))
			MsgBox("Adjustment Amount Should Be Less")
			Return
		ElseIf Val(Text47.Text) = 0.0# Then
			Return
		End If
		K = List19.Items.Count
		j = 1
		ii = 0
		While (j <= K)
			List19.SelectedIndex = j - 1
			List19.SelectedIndex = j - 1
			If List19.Text = Combo2.Text Then
				ii = ii + 1
			End If

			j = j + 1
		End While
		If ii > 0 Then
			MsgBox("Duplicate Adjustment For Invoice")
			Return
		Else
			' List19 (invoice) and List20 (amount) stay paired by index, and Text48 holds their
			' total.
			List19.Items.Add((Combo2.Text))
			List20.Items.Add((Text47.Text))
			Text48.Text = Format(Val(Text48.Text) + Val(Text47.Text), "########0.00")
			Text9.Mask = ""
			Text9.Text = ""
			Text9.Mask = "##/##/####"
			Text27.Text = ""
			Text34.Text = ""
			Text46.Text = ""
			Text47.Text = ""
			Combo2.Focus()
			ii = 0
			j = 0
			K = 0
		End If
	End Sub
	
	Private Sub Command6_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command6.KeyDown
		On Error Resume Next
		DateFormatDll.Module1.Keyb(eventArgs)
	End Sub
	
	Private Sub Command6_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command6.KeyPress
		On Error Resume Next
		DateFormatDll.Module1.KeyF(eventArgs)
	End Sub
	
	Private Sub Command7_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
		On Error Resume Next
		Dim objWriteUserLog_Thread As New List(Of PmsUtl.UserLogModel)
		Dim style As MsgBoxStyle
		Dim msg, Title As String
		Dim answer As Integer
		
		pmsessgballJournal.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "journal", pms.Db, Text2.Text, "mdate", 0, 0, 0, Text78.Text, 0, "", Me.Handle.ToInt32, False)
		
		If Not Command7.Enabled Then Return
		' The delete mode is set before JournalCheck, so the check runs as a delete.
		pms.Menu888 = 8013
		Dim result As Integer = JournalCheck(Me)
		If result = 2 Then Return
		style = CType((Microsoft.VisualBasic.MsgBoxStyle.OkCancel + Microsoft.VisualBasic.MsgBoxStyle.Question), Microsoft.VisualBasic.MsgBoxStyle)
		Title = Command7.Text.Trim
		' Mid from position 2 drops the first character of the caption. For example, "&Delete"
		' becomes "Delete !!!".
		msg = Space(4) & Mid(Title, 2, Title.Length) & " !!! " & Chr(13) & "Are You Sure ?"
		answer = MsgBox(msg, style)
		' A return value of 1 is OK in the OkCancel box. Cancel leaves the journal untouched.
		If answer = 1 Then
			' The JK_DeleteAll step runs only for a journal that is already saved, shown by
			' Command1 no longer reading "&Accept".
			If Command1.Text <> "&Accept" Then
				pmsessgballJournal.JK_DeleteAll(Text1.Text, "journal", Me.Handle.ToInt32)

			End If
			pms.Menu888 = 8013
			JournalRecorddelete(Me, objWriteUserLog_Thread)
			' Logged with action 3, alongside 1 and 2 used for saves in Command3_Click.
			PmsUtl.WriteUserlog_Thread("Journal Delete", Text1.Text, "ACCOUNTS", "", "", "", "", "", objWriteUserLog_Thread, 3, 5201)
			' Text1 is cleared before the old number is put back, so the text really changes and
			' its change handling runs even though the value is the same.
			Dim V As String = Text1.Text
			Text1.Text = ""
			Text78.Text = V
			Text1.Text = V
			JournalClear(Me)
			' After a delete the form returns to new-entry mode 8011 with the Accept captions.
			pms.Menu888 = 8011
			Command1.Text = "&Accept"
			Command3.Text = "Accept &Print"
			Text1.Focus()
		End If
		answer = 0
		msg = vbNullString
		Title = vbNullString
		style = MsgBoxStyle.OkOnly
		result = 0
	End Sub
	
	Private Sub Command7_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command7.Enter
		On Error Resume Next
		Command7.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command7_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command7.KeyDown
		On Error Resume Next
		' Escape leaves the delete button and returns to the journal number box.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text1.Focus()
	End Sub
	
	Private Sub Command7_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command7.Leave
		On Error Resume Next
		Command7.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command7_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command7.MouseDown
		On Error Resume Next
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		Form888_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
	End Sub
	
	Private Sub Command7_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command7.MouseMove
		On Error Resume Next
		Dim msg As String = String.Empty

		msg = "Delete  Record"
	End Sub
	
	Private Sub Command8_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		On Error Resume Next
		pms.ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
		' Text23 is handed over in dorlelio.globalPartyCtr before the account creation screen
		' opens. The group is preset only after mnupartyent_Click has shown Form16.
		pms.PartyCre = 1
		
		pms.globalPartyCtr = Text23
		Dim VBGeneratedCallToHandleOnLoadForSubformOfMDIParent1 As Boolean = True
		pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
		
		
		Form16.Combo2.Text = "Management(Personal) 30"
		VBGeneratedCallToHandleOnLoadForSubformOfMDIParent1 = False
	End Sub
	
	Private Sub Command8_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
		On Error Resume Next
		Command8.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command8_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command8.KeyDown
		On Error Resume Next
		' Escape moves from this button back to Command1.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Command1.Focus()
	End Sub
	
	Private Sub Command8_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
		On Error Resume Next
		Command8.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command9_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
		On Error Resume Next
		pms.ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
		' Same hand-over as Command8_Click, but the new account goes into Text3, the line's
		' account box, and the group is preset to the sundry debtor entry.
		pms.PartyCre = 1
		
		pms.globalPartyCtr = Text3
		pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
		
		
		Form16.Combo2.Text = "PARTY(Sundry Deb) 1"
		Dim VBGeneratedCallToHandleOnLoadForSubformOfMDIParent1 As Boolean = True
		VBGeneratedCallToHandleOnLoadForSubformOfMDIParent1 = False
	End Sub
	
	Private Sub Command9_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
		On Error Resume Next
		Command9.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command9_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
		On Error Resume Next
		Command9.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command9_MouseDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command9.MouseDown
		On Error Resume Next
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		Form888_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
		
		Button = 0
		X = 0
		Y = 0
	End Sub
	
	Private Sub Form888_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		On Error Resume Next
		Dim KeyCode As Integer = eventArgs.KeyCode
		' F1 opens help only when Ctrl is not held.
		If Not eventArgs.Control Then
			If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then GlobalHelpLauncher.ShowCurrentHelp(Me)
		End If
		' Ctrl+D brings Frame2 to the front and focuses Combo5. Ctrl+E does the same with Frame6
		' and Combo7.
		If KeyCode = System.Windows.Forms.Keys.D AndAlso eventArgs.Control Then
			Frame2.BringToFront()
			Frame2.Visible = True
			Combo5.Focus()
		ElseIf KeyCode = System.Windows.Forms.Keys.E AndAlso eventArgs.Control Then
			Frame6.BringToFront()
			Frame6.Visible = True
			Combo7.Focus()
		End If
		
		' Alt+C or Alt+R moves focus to Command2.
		If eventArgs.Alt AndAlso (eventArgs.KeyCode = System.Windows.Forms.Keys.C OrElse eventArgs.KeyCode = System.Windows.Forms.Keys.R) Then
			Command2.Focus()
		End If
		KeyCode = 0
	End Sub
	
	Private Sub Form888_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
		On Error Resume Next
		' After each key release, a lookup flag stays set only while focus is in its own box:
		' ShowDRCR for Text58, ShowpaymentType for Text60 and Showpcode for Text23.
		If Me.ActiveControl.Name <> "Text58" Then ShowDRCR = False
		If Me.ActiveControl.Name <> "Text60" Then ShowpaymentType = False
		If Me.ActiveControl.Name <> "Text23" Then Showpcode = False
	End Sub

	Private Sub Form888_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The serial-number label's TextChanged handler is attached here at load time instead of
		' through a Handles clause.
		AddHandler lblJournalSno.TextChanged, AddressOf lblJournalSno_TextChanged
	End Sub
End Class
