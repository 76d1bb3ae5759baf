' Runs a data-entry form for three numbered record types kept in the dsm, rsm and msr tables, each
' keyed by an integer serial box (Text1, Text4, Text10) with a date box (MaskEdBox2, MaskEdBox3,
' MaskEdBox5) that seeds new numbers. Entering a blank or zero serial box fills it from
' SK_NewMultiIntSNo, and every text change in a serial box runs the shared check, save and reload
' helpers against the G_Con connection. Leaving a serial box by Escape or an arrow key, or
' validating it, first asks Sk_MultiIntNoCreatable whether the number may be used, then saves it.
' A refused number brings a "Reserved By" message and pulls focus back. The grid sends typed keys
' into one serial box chosen by the mode letter in Text13, the focused box is shown lime until it
' loses focus, and every handler starts with On Error Resume Next, so a failing helper call is
' skipped and the handler carries on.
Option Strict Off
Option Explicit On

Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class SK_FrmDRAMSR
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Declared WithEvents so the Handles clauses below can attach to these boxes; Text9 and Text14
	''' are the second boxes that SK_CheckMultiIntSno receives alongside Text4 and Text10.
	''' </summary>
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents MaskEdBox3 As System.Windows.Forms.MaskedTextBox
	Public WithEvents Text6 As System.Windows.Forms.TextBox
	Public WithEvents Text5 As System.Windows.Forms.TextBox
	Public WithEvents Text14 As System.Windows.Forms.TextBox
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox

	''' <summary>
	''' Hides Frame10, the frame that the grid handler passes to Sk_Setsearchtext, selects the date
	''' text and marks the box lime as the active field.
	''' </summary>
	Private Sub MaskEdBox5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Enter
		On Error Resume Next
		
		Frame10.Visible = False
		Call TextSelect(MaskEdBox5)
		MaskEdBox5.BackColor = System.Drawing.Color.Lime
		Exit Sub
		Resume Next
	End Sub
	
	Private Sub MaskEdBox5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox5.KeyDown
		On Error Resume Next
		
		Call Keyb(eventArgs)
	End Sub
	
	Private Sub MaskEdBox5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox5.KeyPress
		On Error Resume Next
		
		' KeyF receives the key before the character is rebuilt from its character code.
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub MaskEdBox5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Leave
		On Error Resume Next
		
		' Rejects text that IsDate cannot read as a date, such as a half-filled mask, shows a
		' message and pulls focus back; the white background is restored either way.
		If Not IsDate(MaskEdBox5.Text) Then
			MsgBox("Not A Valid Date")
			MaskEdBox5.Focus()
		End If
		MaskEdBox5.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
		On Error Resume Next
		
		' Text13 holds a mode letter that picks which box receives the typed key: D for Text1, R
		' for Text4, A for Text6, M for Text10. The tests are separate Ifs, but one letter matches
		' at most one of them, and any other value does nothing. For example, with Text13 = "R", a
		' keypress sends its code to Sk_Setsearchtext together with Text4.
		If Text13.Text = "D" Then
			Call Sk_Setsearchtext(Me, Text1, Label1, eventArgs.keyAscii, Frame10, 0)
		End If
		If Text13.Text = "R" Then
			Call Sk_Setsearchtext(Me, Text4, Label1, eventArgs.keyAscii, Frame10, 0)
		End If
		If Text13.Text = "A" Then
			Call Sk_Setsearchtext(Me, Text6, Label1, eventArgs.keyAscii, Frame10, 0)
		End If
		If Text13.Text = "M" Then
			Call Sk_Setsearchtext(Me, Text10, Label1, eventArgs.keyAscii, Frame10, 0)
		End If
	End Sub
	
	Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
		On Error Resume Next
		
		' &H80000005 has the high bit set, which marks an OLE system colour index (5, the window
		' background), so the cell being left returns to the normal background.
		MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
	End Sub
	
	Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
		On Error Resume Next
		
		' &HFF00 is an OLE BGR value with only the green byte set, so the newly selected cell
		' turns green until LeaveCell resets it.
		MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
		Dim Index As Integer
		On Error Resume Next
		
		' Clears the underline on the five labels Label10(0) to Label10(4) whenever the pointer
		' moves over Picture1.
		For Index = 0 To 4
			Label10(Index).Font = VB6.FontChangeUnderline(Label10(Index).Font, False)
		Next Index
		Index = 0
	End Sub
	
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		On Error Resume Next
		
		' Runs on every keystroke, so typing 12 checks, saves and reloads first for 1 and then for
		' 12; dsmno, dsmname and dsm pick the columns and table, and Text8 is the paired box.
		Call SK_CheckMultiIntSno(Text1, Text8, "dsmno", "dsmname", "dsm", G_Con, "")
		Call SK_SavemultiIntSno(Text1, "dsmno", "dsm", G_Con, "")
		Call SK_GetDSMno()
	End Sub
	
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		Dim Temparea As String
		Dim retstr As Boolean
		On Error Resume Next
		Temparea = ""
		' F2 calls Sk_DSMGrid; it is tested on its own, so F2 never reaches the save logic below.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then Call Sk_DSMGrid()
		' Only Escape and Down commit the number here, while Text4 and Text10 also accept Up.
		' Temparea is passed to Sk_MultiIntNoCreatable and then shown in the message when the
		' number is refused.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
			retstr = SK_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text1, "dsmno", "dsmname", "dsm", G_Con, Temparea, "", "")
			If retstr = False Then
				MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & Temparea & " ???", MsgBoxStyle.Information)
				Text1.Focus()
			Else
				' The number is saved only after the creatable check passes; if the save returns
				' False, nothing further happens and focus stays put.
				retstr = SK_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text1, "dsmno", "dsm", G_Con, "")
				If retstr = True Then
					' Check4 is handed to SK_SerialNoValidate during KeyPress; when it is checked,
					' the record is reloaded once and the box is cleared, so the next commit does
					' not reload again.
					If Check4.CheckState = 1 Then
						Call SK_GetDSMno()
						Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
					End If
					If eventArgs.KeyCode = 45 Then
						MaskEdBox2.Mask = ""
						MaskEdBox2.Text = ""
						MaskEdBox2.Mask = "##/##/####"
						MaskEdBox2.Text = Format(Today, "dd/MM/yyyy")
					End If
					' Down moves on to the name box Text2; Escape skips ahead to Text4, the next
					' serial box.
					If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text2.Focus()
					If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text4.Focus()
				End If
			End If
		End If
		Temparea = vbNullString
	End Sub
	
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		On Error Resume Next
		
		Call KeyF(eventArgs)
		' KeyValidate filters the typed code first, so SK_SerialNoValidate and Check4 see the
		' filtered character; Text4_KeyPress runs these calls in a different order.
		eventArgs.KeyChar = ChrW(SK_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
		Call SK_Mod_Req_Globalfunction.SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check4)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		On Error Resume Next
		
		Frame10.Visible = False
		' Val gives 0 for blank or non-numeric text, and with Option Strict Off the string "0" is
		' compared as the number 0. So blank, "abc", "0" or "-3" all get a new number from
		' SK_NewMultiIntSNo, while "12" is kept. The MaskEdBox2 date and the dateofjoin column are
		' passed to the generator.
		If Val(Text1.Text) <= "0" Then Text1.Text = SK_NewMultiIntSNo("dsmno", "dsm", G_Con, MaskEdBox2.Text, "dateofjoin")
		Call TextSelect(Text1)
		Text1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
		On Error Resume Next
		
		' Key code 45 is Keys.Insert. The mask is cleared before the text so the box can be
		' emptied, then the date pattern is restored and filled with today's date as
		' day/month/four-digit year.
		If eventArgs.KeyCode = 45 Then
			MaskEdBox2.Mask = ""
			MaskEdBox2.Text = ""
			MaskEdBox2.Mask = "##/##/####"
			MaskEdBox2.Text = Format(Today, "dd/MM/yyyy")
		End If
		' Every key release goes to SK_PrevMultiIntSno with its key code, so that helper decides
		' which keys act; Date.MinValue, an empty string and 0 fill the remaining arguments.
		Call SK_PrevMultiIntSno(eventArgs.KeyCode, Text1, "dsmno", "dsmname", "dsm", G_Con, Date.MinValue, "", 0)
	End Sub
	
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		On Error Resume Next
		
		Text1.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
		On Error Resume Next
		
		Dim Temparea As String
		Dim retstr As Boolean
		Temparea = ""
		' Repeats the check-then-save sequence from KeyDown for focus changes made by mouse or
		' Tab. A refused number pulls focus back with Focus rather than setting eventArgs.Cancel.
		retstr = SK_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text1, "dsmno", "dsmname", "dsm", G_Con, Temparea, "", "")
		If retstr = False Then
			MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & Temparea & " ???", MsgBoxStyle.Information)
			Text1.Focus()
		Else
			retstr = SK_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text1, "dsmno", "dsm", G_Con, "")
			If retstr = True Then
				If Check4.CheckState = 1 Then
					Call SK_GetDSMno()
					Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
			End If
		End If
		Temparea = vbNullString
	End Sub
	
	Private Sub Text10_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.TextChanged
		On Error Resume Next
		
		' Same check, save and reload cycle as Text1, using the msr table with Text14 as the
		' paired box.
		Call SK_CheckMultiIntSno(Text10, Text14, "msrno", "msrname", "msr", G_Con, "")
		Call SK_SavemultiIntSno(Text10, "msrno", "msr", G_Con, "")
		Call SK_GetMSRno()
	End Sub
	
	Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
		On Error Resume Next
		
		Frame10.Visible = False
		' Same new-number rule as Text1, seeded from the MaskEdBox5 date.
		If Val(Text10.Text) <= "0" Then Text10.Text = SK_NewMultiIntSNo("msrno", "msr", G_Con, MaskEdBox5.Text, "dateofjoin")
		Call TextSelect(Text10)
		Text10.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
		Dim Temparea As String
		Dim retstr As Boolean
		On Error Resume Next
		Temparea = ""
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then Call Sk_MSRGrid()
		' Escape, Down and Up all commit the msr number. After a successful save, Up goes to
		' Text5, Down to the name box Text11 and Escape to Command3.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			retstr = SK_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text10, "msrno", "msrname", "msr", G_Con, Temparea, "", "")
			If retstr = False Then
				MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & Temparea & " ???", MsgBoxStyle.Information)
				Text10.Focus()
			Else
				retstr = SK_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text10, "msrno", "msr", G_Con, "")
				If retstr = True Then
					If Check4.CheckState = 1 Then
						Call SK_GetMSRno()
						Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
					End If
					If eventArgs.KeyCode = 45 Then
						MaskEdBox5.Mask = ""
						MaskEdBox5.Text = ""
						MaskEdBox5.Mask = "##/##/####"
						MaskEdBox5.Text = Format(Today, "dd/MM/yyyy")
					End If
					If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Text5.Focus()
					If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text11.Focus()
					If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Command3.Focus()
				End If
			End If
		End If
		Temparea = vbNullString
	End Sub
	
	Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
		On Error Resume Next
		
		Call KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(SK_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
		Call SK_Mod_Req_Globalfunction.SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check4)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text10_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyUp
		On Error Resume Next
		
		If eventArgs.KeyCode = 45 Then
			MaskEdBox5.Mask = ""
			MaskEdBox5.Text = ""
			MaskEdBox5.Mask = "##/##/####"
			MaskEdBox5.Text = Format(Today, "dd/MM/yyyy")
		End If
		' After Insert resets MaskEdBox5 to today, every release goes to SK_PrevMultiIntSno with
		' the strings msrno, asmno and msr as written.
		Call SK_PrevMultiIntSno(eventArgs.KeyCode, Text10, "msrno", "asmno", "msr", G_Con, Date.MinValue, "", 0)
	End Sub
	
	Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
		On Error Resume Next
		
		Text10.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
		On Error Resume Next
		
		Dim Temparea As String
		Dim retstr As Boolean
		Temparea = ""
		' Mirrors Text1_Validating for the msr number and the Text10 box.
		retstr = SK_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text10, "msrno", "msrname", "msr", G_Con, Temparea, "", "")
		If retstr = False Then
			MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & Temparea & " ???", MsgBoxStyle.Information)
			Text10.Focus()
		Else
			retstr = SK_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text10, "msrno", "msr", G_Con, "")
			If retstr = True Then
				If Check4.CheckState = 1 Then
					Call SK_GetMSRno()
					Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
			End If
		End If
		Temparea = vbNullString
	End Sub
	
	Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
		On Error Resume Next
		
		Frame10.Visible = False
		Call TextSelect(Text11)
		Text11.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
		On Error Resume Next
		
		' Text11 follows Text10 in the Up/Down focus chain; F2 calls the same Sk_MSRGrid as
		' Text10.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then Call Sk_MSRGrid()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Text10.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text7.Focus()
	End Sub
	
	Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
		On Error Resume Next
		
		eventArgs.KeyChar = ChrW(SK_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
		' Codes 97 to 122 are ASCII a to z, so lowercase letters become uppercase; for example, b
		' (98) becomes B (66). This happens after the special-character filter and before KeyF
		' sees the key.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
		On Error Resume Next
		
		Text11.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
		On Error Resume Next
		
		Frame10.Visible = False
		Call TextSelect(Text2)
		Text2.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
		On Error Resume Next
		
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then Call Sk_DSMGrid()
		' Text2 sits between Text1 and Text4 in the Up/Down focus chain.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Text1.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text4.Focus()
	End Sub
	
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		On Error Resume Next
		
		' Same filter, uppercase and KeyF order as Text11.
		eventArgs.KeyChar = ChrW(SK_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
		On Error Resume Next
		
		Text2.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
		On Error Resume Next
		
		Frame10.Visible = False
		Call TextSelect(Text3)
		Text3.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
		On Error Resume Next
		
		' Text3 sits between Text4 and Text6 in the focus chain; F2 calls Sk_RSMGrid.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then Call Sk_RSMGrid()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Text4.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text6.Focus()
	End Sub
	
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
		On Error Resume Next
		
		' Same filter, uppercase and KeyF order as Text2.
		eventArgs.KeyChar = ChrW(SK_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
		Call KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
		On Error Resume Next
		
		Text3.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
		On Error Resume Next
		
		' Check, save and reload cycle for the rsm table, with Text9 as the paired box.
		Call SK_CheckMultiIntSno(Text4, Text9, "rsmno", "rsmname", "rsm", G_Con, "")
		Call SK_SavemultiIntSno(Text4, "rsmno", "rsm", G_Con, "")
		Call SK_GetRSMno()
	End Sub
	
	Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
		Dim Temparea As String
		Dim retstr As Boolean
		On Error Resume Next
		Temparea = ""
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then Call Sk_RSMGrid()
		' Escape, Down and Up commit the rsm number. After a successful save, Up returns to Text2,
		' Down goes to Text3 and Escape to Text6.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			retstr = SK_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text4, "rsmno", "rsmname", "rsm", G_Con, Temparea, "", "")
			If retstr = False Then
				MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & Temparea & " ???", MsgBoxStyle.Information)
				Text4.Focus()
			Else
				retstr = SK_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text4, "rsmno", "rsm", G_Con, "")
				If retstr = True Then
					If Check4.CheckState = 1 Then
						Call SK_GetRSMno()
						Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
					End If
					If eventArgs.KeyCode = 45 Then
						MaskEdBox3.Mask = ""
						MaskEdBox3.Text = ""
						MaskEdBox3.Mask = "##/##/####"
						MaskEdBox3.Text = Format(Today, "dd/MM/yyyy")
					End If
					If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Text2.Focus()
					If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text3.Focus()
					If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text6.Focus()
				End If
			End If
		End If
	End Sub
	
	Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next
		
		' SK_SerialNoValidate sees the raw typed code here, before KeyF and KeyValidate change it,
		' unlike in Text1 and Text10.
		Call SK_Mod_Req_Globalfunction.SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check4)
		Call KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(SK_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
		On Error Resume Next
		
		Frame10.Visible = False
		' Blank or zero text gets a new rsm number seeded from the MaskEdBox3 date.
		If Val(Text4.Text) <= "0" Then Text4.Text = SK_NewMultiIntSNo("rsmno", "rsm", G_Con, MaskEdBox3.Text, "dateofjoin")
		Call TextSelect(Text4)
		Text4.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyUp
		On Error Resume Next
		
		If eventArgs.KeyCode = 45 Then
			MaskEdBox3.Mask = ""
			MaskEdBox3.Text = ""
			MaskEdBox3.Mask = "##/##/####"
			MaskEdBox3.Text = Format(Today, "dd/MM/yyyy")
		End If
		' After Insert resets MaskEdBox3, every release goes to SK_PrevMultiIntSno with rsmno,
		' dsmno and the rsm table.
		Call SK_PrevMultiIntSno(eventArgs.KeyCode, Text4, "rsmno", "dsmno", "rsm", G_Con, Date.MinValue, "", 0)
	End Sub
End Class
