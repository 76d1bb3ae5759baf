' Handles keyboard, focus and validation events for the patient, age, diagnosis, prescription,
' follow-up and mobile-number boxes of a prescription form, plus an in-cell editor for the
' MSFLEXOther grid. Typed text is upper-cased and filtered as it arrives, and F2-family keys hand
' the box to shared lookup routines. Three Enter presses in a row leave the multi-line diagnosis
' and prescription boxes. On leaving those boxes, each line is matched against a master table and
' the matching serial numbers are gathered into txtListDiag or txtListPrecaution. The grid editor
' pairs txtOtherMove for column 1 with comboDiag for column 0, and the two DM_Setcursor functions
' place each one over the current cell.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports MSHierarchicalFlexGridLib
Imports DateFormatDll

Partial Friend Class kfrm150708
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' F3 opens a multi-column patient picker; other keys fall through to Keyb and the shared
	''' master/narration lookups.
	''' </summary>
	Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
		On Error Resume Next
		Dim MaintStr As String = String.Empty
		Dim OrderbyField As String
		Dim ViewName As String
		Dim ReturnField As String

		If eventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
			' ViewName, OrderbyField and ReturnField are comma-separated lists of nine entries
			' each, one per column in the SELECT below, so adding or removing a column means
			' editing all four strings together.
			ViewName = "PATIENT NO.,PATIENT NAME,FATHER/HUSBAND NAME,SEX,ADDRESS,CITY,AGE,WEIGHT,REG.NO."
			OrderbyField = "1300,3000,3000,600,3000,1500,550,800,1500"
			ReturnField = "7,1,1,1,1,1,7,7,1"
			MaintStr = "SELECT patientno,patientname,fatherhusbandname,sex,address,city,age,weight,regno from patient order by patientno asc"
			Sk_ModSelection.Sk_MultiColSelectionWindow(Text6, MaintStr, pms.G_Con, Text26, ViewName, OrderbyField, ReturnField, 1, 0, Nothing, "LIST OF PATIENTS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
			' Text12 is read only after the picker returns: "OLD" loads the chosen patient's
			' details, and "NEW" empties Text6 and keeps focus there.
			If Text12.Text = "OLD" Then
				K_ShowPatient()
			End If
			If Text12.Text = "NEW" Then
				Text6.Text = ""
				Text6.Focus()
				Exit Sub
			End If
		End If
		Keyb(eventArgs)
		' And binds tighter than Or, so this matches plain F2, Insert and Ctrl+D. Any F2 with a
		' modifier is caught by the first "KeyCode = F2" term anyway.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
			Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text6)
		End If

		' Shift+F2 also satisfies the plain F2 test above, so it reaches GetNMaster first and then
		' this narration lookup on doctorprescription.patientname.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
			Sk_ModGlobalForDAO.SK_GetNarration_PMS("doctorprescription", "patientname", Text6, Len(Text6.SelectedText), 0)
		End If
	End Sub

	Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
		On Error Resume Next
		' Upper-casing runs before KeyF and before the special-character filter, so both of those
		' see the capitalised character.
		eventArgs.KeyChar = ChrW(ChangeToUCase(Asc(eventArgs.KeyChar)))
		KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
	End Sub

	Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
		On Error Resume Next
		Text6.BackColor = System.Drawing.Color.White
	End Sub

	Private Sub Text6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text6.MouseMove
	End Sub

	''' <summary>
	''' Only copies the Cancel flag and never writes it back, so Text6 never blocks focus from
	''' leaving.
	''' </summary>
	Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
	End Sub

	Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
		On Error Resume Next
		TextSelect(Text7)
		Text7.BackColor = System.Drawing.Color.Lime
		' The age check runs on entering Text7. If Text5 holds a value above 101, a message is
		' shown and focus goes back to Text5 before anything is typed here.
		If Val(Text5.Text) > 101 Then
			MsgBox("Patient's Age can not be Greater than 100")
			Text5.Focus()
			Text5.BackColor = System.Drawing.Color.Lime
		End If
	End Sub

	Private Sub Text7_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text7.MouseMove
	End Sub

	Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub

	Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub

	Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
		On Error Resume Next
		Text7.BackColor = System.Drawing.Color.White
	End Sub

	''' <summary>
	''' A blank box passes. Non-numeric text such as "ABC" and negative numbers such as "-3" cancel
	''' and keep focus in Text7; "12.5" passes.
	''' </summary>
	Private Sub Text7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text7.Validating
		On Error Resume Next
		Dim Cancel As Boolean = eventArgs.Cancel
		If Not IsNumeric(Text7.Text) Then
			If Len(LTrim(RTrim(Text7.Text))) > 0 Then
				Cancel = True
			End If
		Else
			If Val(Text7.Text) < 0 Then
				Cancel = True
			End If
		End If
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub Text8_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.DoubleClick
		On Error Resume Next
		Label36_Click(Label36, New System.EventArgs())
	End Sub

	Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
		On Error Resume Next
		' Puts the caret at the end so new diagnosis lines are appended rather than replacing the
		' selection.
		Text8.SelectionStart = Len(Text8.Text)
	End Sub

	Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
		On Error Resume Next
		' Escape leaves the multi-line box for Text18, End jumps ahead to Text9, and Alt+L or a
		' double-click opens the Label36 list.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			Text18.Focus()
			TextSelect(Text8)
			Text18.BackColor = System.Drawing.Color.Lime
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.End Then
			Text9.Focus()
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
			Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text8)
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
			Sk_ModGlobalForDAO.SK_GetNarration_PMS("doctorprescription", "diagnosis", Text8, Len(Text8.SelectedText), 0)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.L And eventArgs.Alt Then
			Label36_Click(Label36, New System.EventArgs())
		End If
	End Sub

	Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
		On Error Resume Next
		Dim Counter As Integer
		Dim Count4 As Integer
		eventArgs.KeyChar = ChrW(ChangeToUCase(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
		' Any character other than carriage return (13) resets the shared KCount, so only
		' consecutive Enter presses count.
		If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
			KCount = 0
			Exit Sub
		End If
		' Each Enter still inserts its line break. On the third in a row, focus moves to Text9 and
		' the counter restarts; for example, "A", Enter, Enter, Enter gives 0, 1, 2, 3.
		If Asc(eventArgs.KeyChar) = 13 Then
			KCount = KCount + 1
			If KCount = 3 Then
				For Count4 = 12 To 1 Step -1
					Counter = 8
				Next Count4
				Text9.Focus()
				KCount = 0
			End If
		End If
	End Sub

	Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
		On Error Resume Next
		' An empty box returns at once and leaves txtListDiag holding whatever it had before.
		If Text8.Text = "" Then Exit Sub
		Dim i As Integer
		Dim j As Integer
		Dim dtDiagDoneMaster As New DataTable
		Dim strDiagnosis As String
		Dim strStrDiagDone As String
		Dim strdiagnosis1() As String
		strStrDiagDone = String.Empty

		strStrDiagDone = "select sno,sname from DiagDoneMaster"
		dtDiagDoneMaster = pmsFillDataTable(strStrDiagDone, pms.ADOStrcnn)
		' Each CRLF-separated line must equal an sname value exactly; trailing spaces or partial
		' text do not match.
		strdiagnosis1 = Split(Text8.Text, vbCrLf)
		' Every line is compared against every master row. If the lines are "FEVER" and "COLD" and
		' their rows carry sno 4 and 9, the result is "4,9". A repeated line, or two rows with the
		' same sname, adds its sno more than once. Unmatched lines add nothing.
		For j = 0 To UBound(strdiagnosis1)
			For i = 0 To dtDiagDoneMaster.Rows.Count - 1
				If strdiagnosis1(j) = dtDiagDoneMaster.Rows(i)("sname").ToString Then
					If strDiagnosis <> "" Then
						strDiagnosis = strDiagnosis & "," & dtDiagDoneMaster.Rows(i)("sno").ToString
					Else
						strDiagnosis = dtDiagDoneMaster.Rows(i)("sno").ToString
					End If
				End If
			Next i
		Next
		' When no line matches, strDiagnosis is still Nothing, so txtListDiag ends up empty.
		txtListDiag.Text = strDiagnosis
	End Sub

	Private Sub Text8_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text8.MouseMove
	End Sub

	Private Sub Text9_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.DoubleClick
		On Error Resume Next
		Label37_Click(Label37, New System.EventArgs())
	End Sub

	Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
		On Error Resume Next
		Text9.SelectionStart = Len(Text9.Text)
	End Sub

	''' <summary>
	''' Mirrors the Text8 key handling, but here End and Escape both lead to Text18, and Alt+L opens
	''' the Label37 list.
	''' </summary>
	Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			Text18.Focus()
			TextSelect(Text9)
			Text18.BackColor = System.Drawing.Color.Lime
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.End Then
			Text18.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
			Sk_ModGlobalForDAO.GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text9)
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
			Sk_ModGlobalForDAO.SK_GetNarration_PMS("doctorprescription", "prescription", Text9, Len(Text9.SelectedText), 0)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.L And eventArgs.Alt Then
			Label37_Click(Label37, New System.EventArgs())
		End If
	End Sub

	Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
		On Error Resume Next
		Dim Counter As Integer
		Dim Count4 As Integer
		' Unlike Text8, no special-character filter is applied here, only upper-casing.
		eventArgs.KeyChar = ChrW(ChangeToUCase(Asc(eventArgs.KeyChar)))
		' Shares KCount with Text8's handler. Any non-Enter key resets it, and three Enters in a
		' row move focus to Text18.
		If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
			KCount = 0
			Exit Sub
		End If
		If Asc(eventArgs.KeyChar) = 13 Then
			KCount = KCount + 1
			If KCount = 3 Then
				For Count4 = 12 To 1 Step -1
					Counter = 8
				Next Count4
				Text18.Focus()
				KCount = 0
			End If
		End If
	End Sub

	''' <summary>
	''' Uses the same line-by-line matching as Text8_Leave, but against PrecautionMaster, and writes
	''' the comma-joined sno values to txtListPrecaution.
	''' </summary>
	Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
		On Error Resume Next
		If Text9.Text = "" Then Exit Sub
		Dim i As Integer
		Dim j As Integer
		Dim dtPrecautionMaster As New DataTable
		Dim strPresription As String
		Dim strStrPrecaution As String
		Dim strprescriptions() As String

		strStrPrecaution = String.Empty

		strStrPrecaution = "select sno,sname from PrecautionMaster"
		dtPrecautionMaster = pmsFillDataTable(strStrPrecaution, pms.ADOStrcnn)
		strprescriptions = Split(Text9.Text, vbCrLf)
		For j = 0 To UBound(strprescriptions)
			For i = 0 To dtPrecautionMaster.Rows.Count - 1
				' The sname cell is compared without ToString; with Option Strict Off the
				' comparison is late-bound.
				If strprescriptions(j) = dtPrecautionMaster.Rows(i)("sname") Then
					If strPresription <> "" Then
						strPresription = strPresription & "," & dtPrecautionMaster.Rows(i)("sno").ToString
					Else
						strPresription = dtPrecautionMaster.Rows(i)("sno").ToString
					End If
				End If
			Next i
		Next
		txtListPrecaution.Text = strPresription
	End Sub

	Private Sub Text9_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text9.MouseMove
	End Sub

	Private Sub txtageIntext_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtageIntext.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub

	Private Sub txtageIntext_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtageIntext.KeyPress
		' Enter is turned into a Tab so focus moves to the next control in tab order. This handler
		' has no error trap.
		If Asc(eventArgs.KeyChar) = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
	End Sub

	''' <summary>
	''' Places P_Nbox just below the grid's current cell and loads it with that cell's text. It does
	''' nothing unless the grid has more than one row. The return value is never assigned, and
	''' callers here ignore it.
	''' </summary>
	Public Function DM_SetcursorForOtherDetailEdit(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.TextBox, ByRef P_Container As System.Windows.Forms.PictureBox) As Object
		On Error Resume Next
		Dim sCol As Integer, sRow As Integer
		If P_Tgt.Rows > 1 Then
			P_Nbox.MaxLength = 0
			P_Nbox.BackColor = System.Drawing.Color.Lime
			P_Container.BackColor = System.Drawing.Color.Lime
			Dim iCol As Integer, iRow As Integer
			iCol = P_Tgt.Col
			iRow = P_Tgt.Row
			If P_Container.Visible Then
				P_Tgt.set_TextMatrix(sRow, sCol, P_Nbox.Text)
			End If
			sRow = iRow
			sCol = iCol
			P_Tgt.Row = sRow
			P_Tgt.Col = sCol
			P_Nbox.Text = P_Tgt.get_TextMatrix(sRow, sCol)
			TextSelect(P_Nbox)

			' Grid cell metrics are in twips and the text box is in pixels. The box is dropped 80
			' twips below the cell's bottom edge and shifted 20 twips left.
			P_Nbox.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
			P_Nbox.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.CellHeight + 80)
			P_Nbox.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft - 20)
			P_Nbox.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
			' Converts the four pixel values to twips and back, then applies them in a single
			' SetBounds call.
			P_Nbox.SetBounds(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Nbox.Left)), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Nbox.Top)), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Nbox.Width)), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Nbox.Height)))
			P_Nbox.Visible = True
			P_Nbox.Focus()
		End If
	End Function

	''' <summary>
	''' Selects the comboDiag item whose text equals the current cell and places the combo below
	''' that cell. If several items match, the last one wins; if none match, the previous selection
	''' stays.
	''' </summary>
	Public Function DM_SetcursorForCombo(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As System.Windows.Forms.ComboBox) As Object
		On Error Resume Next
		Dim I As Short
		Dim sCol As Integer, sRow As Integer
		If P_Tgt.Rows > 1 Then
			sCol = P_Tgt.Col
			sRow = P_Tgt.Row
			For I = 0 To P_Nbox.Items.Count - 1
				If VB6.GetItemString(P_Nbox, I) = P_Tgt.get_TextMatrix(sRow, sCol) Then
					P_Nbox.SelectedIndex = I
				End If
			Next I
			P_Nbox.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
			' The offsets here are 100 twips down and 30 twips left, slightly larger than those
			' used for the text editor.
			P_Nbox.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + P_Tgt.CellHeight + 100)
			P_Nbox.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft - 30)
			P_Nbox.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight)
			P_Nbox.SetBounds(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Nbox.Left)), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Nbox.Top)), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Nbox.Width)), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Nbox.Height)))
			P_Nbox.Visible = True
			P_Nbox.Focus()
		End If
	End Function

	Private Sub txtConsultAfter_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtConsultAfter.TextChanged
		On Error Resume Next
		' The literal is MaskEdBox1's empty "##/##/####" mask, meaning no start date has been
		' entered.
		If MaskEdBox1.Text <> "  /  /    " Then
			Dim Tmpdate As Date
			Tmpdate = CDate(MaskEdBox1.Text)
			' The follow-up date is the start date plus the typed number of days; for example, 7
			' gives the date a week later. Non-numeric text gives Val 0, which keeps the same
			' date.
			MaskEdBox2.Text = DateAdd(DateInterval.Day, Val(txtConsultAfter.Text), Tmpdate)
			DTPicker2.Value = MaskEdBox2.Text
		Else
			' The mask is removed before clearing and then restored, so the box goes back to its
			' blank date pattern.
			MaskEdBox2.Mask = ""
			MaskEdBox2.Text = ""
			MaskEdBox2.Mask = "##/##/####"
		End If
	End Sub

	Private Sub txtConsultAfter_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtConsultAfter.Enter
		On Error Resume Next
		txtConsultAfter.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub txtConsultAfter_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtConsultAfter.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
			System.Windows.Forms.SendKeys.Send("{tab}")
		End If
	End Sub

	Private Sub txtConsultAfter_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtConsultAfter.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyValidate(KeyAscii)
	End Sub

	Private Sub txtConsultAfter_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtConsultAfter.KeyUp
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text4.Focus()
	End Sub

	Private Sub txtConsultAfter_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtConsultAfter.Leave
		On Error Resume Next
		txtConsultAfter.BackColor = System.Drawing.Color.White
	End Sub

	Private Sub Txtmobileno_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtmobileno.Enter
		On Error Resume Next
		Txtmobileno.BackColor = System.Drawing.Color.Lime
		' When Enter fires, ActiveControl is Txtmobileno itself, so this selects its text.
		TextSelect(Me.ActiveControl)
	End Sub

	Private Sub Txtmobileno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtmobileno.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub

	Private Sub txtMobileNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtmobileno.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) = 13 Then System.Windows.Forms.SendKeys.Send("{tab}")
	End Sub

	Private Sub Txtmobileno_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtmobileno.Leave
		On Error Resume Next
		Txtmobileno.BackColor = System.Drawing.Color.White
	End Sub

	Private Sub Txtmobileno_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Txtmobileno.MouseMove
	End Sub

	Private Sub txtOtherMove_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOtherMove.Enter
		On Error Resume Next
		' Resets NMasterFlag and hides comboDiag so only one cell editor shows at a time.
		NMasterFlag = False
		comboDiag.Visible = False
		TextSelect(txtOtherMove)
	End Sub

	''' <summary>
	''' There is no error trap here, so an error in a grid call is raised to the caller instead of
	''' being skipped.
	''' </summary>
	Private Sub txtOtherMove_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOtherMove.KeyDown
		Dim iRow As Integer
		Dim icol As Integer
		Dim iRows As Integer
		Dim iLen As Integer
		iRows = MSFLEXOther.Rows
		icol = MSFLEXOther.Col
		iRow = MSFLEXOther.Row
		iLen = Len(txtOtherMove.Text)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
			' Enter only commits from column 1. Column 0 must already hold a diagnosis; otherwise
			' the user is sent back to the combo.
			If icol = 1 Then
				If Trim(MSFLEXOther.get_TextMatrix(MSFLEXOther.Row, 0)) = "" Then
					MsgBox("Please select diagnosis name.")
					MSFLEXOther.Col = 0
					MSFLEXOther.Focus()
					DM_SetcursorForCombo(MSFLEXOther, comboDiag)
					txtOtherMove.Visible = False
					Exit Sub
				End If
				MSFLEXOther.set_TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col, txtOtherMove.Text)
				txtOtherMove.Visible = False
				' Pressing Enter on the last row appends a new row. Either way the cursor moves
				' down one row and returns to column 0 with the combo editor.
				If iRow = (iRows - 1) Then
					MSFLEXOther.Rows = iRows + 1
					MSFLEXOther.Row = (iRow + 1)
				Else
					MSFLEXOther.Row = (iRow + 1)
				End If
				MSFLEXOther.Col = 0
				DM_SetcursorForCombo(MSFLEXOther, comboDiag)
			End If
		End If
		' Non-empty text is saved before moving. Up never goes above row 1, so row 0 is never
		' edited.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			If txtOtherMove.Text <> "" Then
				MSFLEXOther.set_TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col, txtOtherMove.Text)
			End If
			If iRow <> 1 Then
				iRow = iRow - 1
			End If
			MSFLEXOther.Row = iRow
			DM_SetcursorForOtherDetailEdit(MSFLEXOther, txtOtherMove, Picture1)
		End If
		' Down stays put on the last row instead of adding a row; only Enter grows the grid.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
			iRow = MSFLEXOther.Row
			If iRow = (MSFLEXOther.Rows - 1) Then
			Else
				iRow = iRow + 1
			End If
			If txtOtherMove.Text <> "" Then
				MSFLEXOther.set_TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col, txtOtherMove.Text)
			End If
			MSFLEXOther.Row = iRow
			DM_SetcursorForOtherDetailEdit(MSFLEXOther, txtOtherMove, Picture1)
		End If
		' Escape hides the editor without saving its text and returns focus to the grid.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			txtOtherMove.Visible = False
			MSFLEXOther.Focus()
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape And txtOtherMove.Visible = False Then
			System.Windows.Forms.SendKeys.Send("{tab}")
		End If
		If txtOtherMove.Visible = True Then
			If NMasterFlag = True Then Exit Sub
		End If
	End Sub

	Private Sub txtOtherMove_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOtherMove.KeyPress
		On Error Resume Next
		eventArgs.KeyChar = ChrW(ChangeToUCase(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
		' Enter also commits non-empty text to the cell at the grid's current Row and Col, using
		' the key after it has been upper-cased and filtered.
		If Asc(eventArgs.KeyChar) = 13 Then
			If txtOtherMove.Text <> "" Then
				MSFLEXOther.set_TextMatrix(MSFLEXOther.Row, MSFLEXOther.Col, txtOtherMove.Text)
			End If
		End If
	End Sub
End Class
