' Event handlers for a layout editor that shows the properties of one selected design control in
' editor boxes and writes edits back to that control. The shared form fields Cont (a type code
' such as "LBL", "TXT", "MTXT", "CMB", "CMD", "MSK" or "MSH") and Ind (an index into that type's
' control array) hold the selection. Text5_Enter and Text24_Enter set both fields and fill the
' editor boxes, so they must run before any editor's Leave handler can target the right control.
' Left, top, height and width appear in twips and are converted to pixels when written back. Most
' handlers use On Error Resume Next, so a failed conversion or a bad index leaves the control
' unchanged without any message.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DateFormatDll

Partial Class Sk_FrmPartyQCmaster
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Sets FixedCols on the selected grid, only when Cont is "MSH"; with Cols = 3, an entry of 4
	''' shows the message and returns focus here, while 3 passes because the test is strictly
	''' less-than.
	''' </summary>
	Private Sub Text18_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Leave
		On Error Resume Next
		If Cont = "MSH" Then
			If MSHFlexGrid1(Ind).Cols < Val(Text18.Text) Then 'If FixedCols Is > Then Cols
				MsgBox("Fixed Cols Must Be Less Than Cols ???", MsgBoxStyle.Information)
				Text18.Focus()
			Else
				' Val reads only the leading number, so "2x" becomes 2 and "x" becomes 0.
				MSHFlexGrid1(Ind).FixedCols = CInt(Val(Text18.Text))
			End If
		End If
	End Sub
	''' <summary>
	''' Selects all text on entry so that typing replaces the old value.
	''' </summary>
	Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
		On Error Resume Next
		Text2.SelectAll()
	End Sub
	Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	''' <summary>
	''' After KeyF, codes 97 to 122 (a to z) are replaced by their uppercase form, so 'b' (98)
	''' arrives as 'B'.
	''' </summary>
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'a-z
			eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
		End If
		' Chr(Asc()) sends the character through the ANSI code page before it is accepted.
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
		On Error Resume Next
		Text20.SelectAll()
	End Sub
	Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		' The typed character is replaced by the code that KeyValidateQCmasterViewtext returns for
		' it.
		eventArgs.KeyChar = ChrW(KeyValidateQCmasterViewtext(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	''' <summary>
	''' Stores the Text20 string for the selected control in the list that matches its type, at item
	''' Ind - 1; control 3 maps to item 2. "LBL" and "CMD" have no list here, so nothing is stored
	''' for them.
	''' </summary>
	Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
		On Error Resume Next
		If Cont = "TXT" Then
			VB6.SetItemString(List12, Ind - 1, Text20.Text)
		End If
		If Cont = "MTXT" Then
			VB6.SetItemString(List18, Ind - 1, Text20.Text)
		End If
		If Cont = "CMB" Then
			VB6.SetItemString(List13, Ind - 1, Text20.Text)
		End If
		If Cont = "MSK" Then
			VB6.SetItemString(List14, Ind - 1, Text20.Text)
		End If
		If Cont = "MSH" Then
			VB6.SetItemString(List15, Ind - 1, Text20.Text)
		End If
	End Sub
	Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
		On Error Resume Next
		Text21.SelectAll()
	End Sub
	''' <summary>
	''' Same filter as Text3 and Text9: KeyF, then KeyValidate decides the character that is kept.
	''' </summary>
	Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	''' <summary>
	''' Writes the tab index back, except for labels. A value below 4, such as "3", is rejected and
	''' focus returns here. "5x" passes Val but CInt fails, so the resumed error leaves TabIndex
	''' unchanged.
	''' </summary>
	Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
		On Error Resume Next
		If Cont <> "LBL" Then
			If Val(Text21.Text) < 4 Then 'If TabIndex Is < 4 then throw a message
				MsgBox("TabIndex Must Be >= 4 ???", MsgBoxStyle.Information)
				Text21.Focus()
			Else
				If Cont = "TXT" Then
					Text5(Ind).TabIndex = CInt(Text21.Text)
				End If
				If Cont = "MTXT" Then
					Text24(Ind).TabIndex = CInt(Text21.Text)
				End If
				If Cont = "CMB" Then
					Combo1(Ind).TabIndex = CInt(Text21.Text)
				End If
				If Cont = "CMD" Then
					Command5(Ind).TabIndex = CInt(Text21.Text)
				End If
				If Cont = "MSK" Then
					MaskEdBox1(Ind).TabIndex = CInt(Text21.Text)
				End If
				If Cont = "MSH" Then
					MSHFlexGrid1(Ind).TabIndex = CInt(Text21.Text)
				End If
			End If
		End If
	End Sub
	''' <summary>
	''' Writes Text23 into the grid cell (P_Mrow, P_Mcol) only when P_Mrow is the last row; with
	''' Rows = 5, only row 4 is written live.
	''' </summary>
	Private Sub Text23_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.TextChanged
		On Error Resume Next
		If P_Mrow = MSHFlexGrid1(Ind).Rows - 1 Then
			MSHFlexGrid1(Ind).set_TextMatrix(P_Mrow, P_Mcol, Text23.Text)
		End If
	End Sub
	Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
		On Error Resume Next
		Text23.SelectAll()
	End Sub
	''' <summary>
	''' Hands each key to SK_MovetoQCMasterGrid together with the grid, this box and Picture5.
	''' </summary>
	Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
		On Error Resume Next
		SK_MovetoQCMasterGrid(eventArgs.KeyCode, MSHFlexGrid1(Ind), Text23, Picture5)
	End Sub
	''' <summary>
	''' Makes this multi-line text control the selection: hides Picture3 and Picture4, enables the
	''' string and tab-index editors, and sets Cont to "MTXT" and Ind so that later Leave handlers
	''' write to Text24(Index).
	''' </summary>
	Private Sub Text24_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Enter
		On Error Resume Next
		Dim Index As Integer = Text24.GetIndex(eventSender)
		Dim data As Object
		Dim A$ = ""
		Picture3.Visible = False
		Picture4.Visible = False
		Label17.Enabled = True
		Text20.Enabled = True
		Label18.Enabled = True
		Text21.Enabled = True
		A$ = Text24(Index).Name
		' DoDragDrop returns a DragDropEffects value, which then appears in brackets after the
		' control name in Combo2.
		data = Text24(Index).DoDragDrop(Index, DragDropEffects.Copy)
		Label6.Text = " Text"
		Combo2.Text = A$ & "(" & data & ")"
		Label13.Enabled = True
		Text14.Enabled = True
		Cont = "MTXT"
		Ind = Index
		Text14.Text = Text24(Index).TextAlign.ToString
		Text8.Text = Text24(Index).Text
		' Pixels are shown as twips; at 96 DPI one pixel is 15 twips, so Left = 20 pixels is shown
		' as 300.
		Text9.Text = VB6.PixelsToTwipsX(Text24(Index).Left).ToString
		Text10.Text = VB6.PixelsToTwipsY(Text24(Index).Top).ToString
		Text11.Text = VB6.PixelsToTwipsY(Text24(Index).Height).ToString
		Text12.Text = VB6.PixelsToTwipsX(Text24(Index).Width).ToString
		Text21.Text = Text24(Index).TabIndex.ToString
		' The stored string comes from List18 at Index - 1, the same slot that Text20_Leave writes
		' for "MTXT".
		Text20.Text = VB6.GetItemString(List18, Index - 1)
		Index = 0
		data = Nothing
		A$ = Nothing
	End Sub
	Private Sub Text24_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Leave
		Dim Index As Short = Text24.GetIndex(eventSender)
		Index = 0
	End Sub
	''' <summary>
	''' While the Button test passes, this marks a drag in progress, selects this index and starts a
	''' copy drag that carries the index as its data.
	''' </summary>
	Private Sub Text24_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text24.MouseMove
		On Error Resume Next
		Dim Index As Integer = Text24.GetIndex(eventSender)
		If eventArgs.Button = 1 Then
			MTxtDrag = True
			Ind = Index
			Text24(Index).DoDragDrop(Index, DragDropEffects.Copy)
		End If
		Index = 0
	End Sub
	''' <summary>
	''' Clears the drag flag that MouseMove set.
	''' </summary>
	Private Sub Text24_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text24.MouseUp
		On Error Resume Next
		MTxtDrag = False
	End Sub
	Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
		On Error Resume Next
		Text4.SelectAll()
	End Sub
	Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	''' <summary>
	''' Unlike Text2, this uppercases before KeyF, so KeyF receives the uppercase character.
	''' </summary>
	Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'a-z
			eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
		End If
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
		On Error Resume Next
		Text3.SelectAll()
	End Sub
	Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	''' <summary>
	''' Converts the twips entry to pixels for Top; 300 twips gives 20 pixels at 96 DPI. CSng fails
	''' on non-numeric text, and the resumed error leaves the control where it was.
	''' </summary>
	Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
		On Error Resume Next
		If Cont = "LBL" Then
			Label5(Ind).Top = CInt(VB6.TwipsToPixelsY(CSng(Text10.Text)))
		End If
		If Cont = "TXT" Then
			Text5(Ind).Top = CInt(VB6.TwipsToPixelsY(CSng(Text10.Text)))
		End If
		If Cont = "MTXT" Then
			Text24(Ind).Top = CInt(VB6.TwipsToPixelsY(CSng(Text10.Text)))
		End If
		If Cont = "CMB" Then
			Combo1(Ind).Top = CInt(VB6.TwipsToPixelsY(CSng(Text10.Text)))
		End If
		If Cont = "CMD" Then
			Command5(Ind).Top = CInt(VB6.TwipsToPixelsY(CSng(Text10.Text)))
		End If
		If Cont = "MSK" Then
			MaskEdBox1(Ind).Top = CInt(VB6.TwipsToPixelsY(CSng(Text10.Text)))
		End If
		If Cont = "MSH" Then
			MSHFlexGrid1(Ind).Top = CInt(VB6.TwipsToPixelsY(CSng(Text10.Text)))
		End If
	End Sub
	''' <summary>
	''' Same conversion for Height, but there is no "CMB" branch, so combo heights are not changed
	''' from here.
	''' </summary>
	Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
		On Error Resume Next
		If Cont = "LBL" Then
			Label5(Ind).Height = CInt(VB6.TwipsToPixelsY(CSng(Text11.Text)))
		End If
		If Cont = "TXT" Then
			Text5(Ind).Height = CInt(VB6.TwipsToPixelsY(CSng(Text11.Text)))
		End If
		If Cont = "MTXT" Then
			Text24(Ind).Height = CInt(VB6.TwipsToPixelsY(CSng(Text11.Text)))
		End If
		If Cont = "CMD" Then
			Command5(Ind).Height = CInt(VB6.TwipsToPixelsY(CSng(Text11.Text)))
		End If
		If Cont = "MSK" Then
			MaskEdBox1(Ind).Height = CInt(VB6.TwipsToPixelsY(CSng(Text11.Text)))
		End If
		If Cont = "MSH" Then
			MSHFlexGrid1(Ind).Height = CInt(VB6.TwipsToPixelsY(CSng(Text11.Text)))
		End If
	End Sub
	''' <summary>
	''' Width uses the X conversion, and each type branch is tested on its own against Cont.
	''' </summary>
	Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
		On Error Resume Next
		If Cont = "LBL" Then
			Label5(Ind).Width = CInt(VB6.TwipsToPixelsX(CSng(Text12.Text)))
		End If
		If Cont = "TXT" Then
			Text5(Ind).Width = CInt(VB6.TwipsToPixelsX(CSng(Text12.Text)))
		End If
		If Cont = "MTXT" Then
			Text24(Ind).Width = CInt(VB6.TwipsToPixelsX(CSng(Text12.Text)))
		End If
		If Cont = "CMB" Then
			Combo1(Ind).Width = CInt(VB6.TwipsToPixelsX(CSng(Text12.Text)))
		End If
		If Cont = "CMD" Then
			Command5(Ind).Width = CInt(VB6.TwipsToPixelsX(CSng(Text12.Text)))
		End If
		If Cont = "MSK" Then
			MaskEdBox1(Ind).Width = CInt(VB6.TwipsToPixelsX(CSng(Text12.Text)))
		End If
		If Cont = "MSH" Then
			MSHFlexGrid1(Ind).Width = CInt(VB6.TwipsToPixelsX(CSng(Text12.Text)))
		End If
	End Sub
	''' <summary>
	''' Sets TxtDrag; the Handles clause is absent, so this runs only when it is called directly.
	''' </summary>
	Private Sub Text5_DragOver(ByRef Index As Short, ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single, ByRef State As Short)
		TxtDrag = True
	End Sub
	''' <summary>
	''' Same flow as Text24_Enter, but it sets Cont to "TXT" and reads the stored string from List12
	''' at Index - 1.
	''' </summary>
	Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
		On Error Resume Next
		Dim Index As Integer = Text5.GetIndex(eventSender)
		Dim data As Object
		Dim A$ = ""
		Picture3.Visible = False
		Picture4.Visible = False
		Label17.Enabled = True
		Text20.Enabled = True
		Label18.Enabled = True
		Text21.Enabled = True
		A$ = Text5(Index).Name
		data = Text5(Index).DoDragDrop(Index, DragDropEffects.Copy)
		Label6.Text = " Text"
		Combo2.Text = A$ & "(" & data & ")"
		Label13.Enabled = True
		Text14.Enabled = True

		Text14.Text = Text5(Index).TextAlign.ToString
		' Cont and Ind are set before Text8 through Text21 are filled, so the selection is already
		' current when those boxes later lose focus.
		Cont = "TXT"
		Ind = Index
		Text8.Text = Text5(Index).Text
		Text9.Text = VB6.PixelsToTwipsX(Text5(Index).Left).ToString
		Text10.Text = VB6.PixelsToTwipsY(Text5(Index).Top).ToString
		Text11.Text = VB6.PixelsToTwipsY(Text5(Index).Height).ToString
		Text12.Text = VB6.PixelsToTwipsX(Text5(Index).Width).ToString
		Text21.Text = Text5(Index).TabIndex.ToString
		Text20.Text = VB6.GetItemString(List12, Index - 1)
		Index = 0
		data = Nothing
		A$ = Nothing
	End Sub
	Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
		Dim Index As Short = Text5.GetIndex(eventSender)
	End Sub
	''' <summary>
	''' Same drag start as Text24_MouseMove, but it sets TxtDrag.
	''' </summary>
	Private Sub Text5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text5.MouseMove
		On Error Resume Next
		Dim Index As Integer = Text5.GetIndex(eventSender)
		If eventArgs.Button = 1 Then
			TxtDrag = True
			Ind = Index
			Text5(Index).DoDragDrop(Index, DragDropEffects.Copy)
		End If
		Index = 0
	End Sub
	Private Sub Text5_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text5.MouseUp
		On Error Resume Next
		TxtDrag = False
	End Sub
	Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
		On Error Resume Next
		Text8.SelectAll()
	End Sub
	''' <summary>
	''' Writes Text8 to the caption or text of the selected control; grids have no branch here.
	''' </summary>
	Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
		On Error Resume Next
		If Cont = "LBL" Then
			Label5(Ind).Text = Text8.Text
		End If
		If Cont = "TXT" Then
			Text5(Ind).Text = Text8.Text
		End If
		If Cont = "MTXT" Then
			Text24(Ind).Text = Text8.Text
		End If
		If Cont = "CMB" Then
			Combo1(Ind).Text = Text8.Text
		End If
		If Cont = "CMD" Then
			Command5(Ind).Text = Text8.Text
		End If
		If Cont = "MSK" Then
			' For masked boxes, Text8 holds the mask. Mask and text are cleared first so that the
			' old content is gone before the new mask is applied.
			MaskEdBox1(Ind).Mask = ""
			MaskEdBox1(Ind).Text = ""
			MaskEdBox1(Ind).Mask = Text8.Text
		End If
	End Sub
	Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
		On Error Resume Next
		Text9.SelectAll()
	End Sub
	''' <summary>
	''' Filters keys through KeyF and then KeyValidate, as Text3 and Text21 do.
	''' </summary>
	Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	''' <summary>
	''' Sets Left from the twips entry using the X conversion; the other branches follow the same
	''' pattern as Text10_Leave.
	''' </summary>
	Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
		On Error Resume Next
		If Cont = "LBL" Then
			Label5(Ind).Left = CInt(VB6.TwipsToPixelsX(CSng(Text9.Text)))
		End If
		If Cont = "TXT" Then
			Text5(Ind).Left = CInt(VB6.TwipsToPixelsX(CSng(Text9.Text)))
		End If
		If Cont = "MTXT" Then
			Text24(Ind).Left = CInt(VB6.TwipsToPixelsX(CSng(Text9.Text)))
		End If
		If Cont = "CMB" Then
			Combo1(Ind).Left = CInt(VB6.TwipsToPixelsX(CSng(Text9.Text)))
		End If
		If Cont = "CMD" Then
			Command5(Ind).Left = CInt(VB6.TwipsToPixelsX(CSng(Text9.Text)))
		End If
		If Cont = "MSK" Then
			MaskEdBox1(Ind).Left = CInt(VB6.TwipsToPixelsX(CSng(Text9.Text)))
		End If
		If Cont = "MSH" Then
			MSHFlexGrid1(Ind).Left = CInt(VB6.TwipsToPixelsX(CSng(Text9.Text)))
		End If
	End Sub
	''' <summary>
	''' Scrolls Picture7 by moving it up by the scroll value in twips; a value of 1500 gives Top =
	''' -100 pixels at 96 DPI.
	''' </summary>
	Private Sub VScroll1_Change(ByVal newScrollValue As Integer)
		On Error Resume Next
		Picture7.Top = CInt(VB6.TwipsToPixelsY((0 - newScrollValue)))
	End Sub
	''' <summary>
	''' Only EndScroll forwards NewValue to HScroll1_Change, so the change is applied once when the
	''' thumb is released and not on every intermediate step.
	''' </summary>
	Private Sub HScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
		Select Case eventArgs.Type
			Case System.Windows.Forms.ScrollEventType.EndScroll
				HScroll1_Change(eventArgs.NewValue)
		End Select
	End Sub
End Class
