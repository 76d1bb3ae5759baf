' Handles keyboard, focus and change events for text boxes on a Windows Forms screen that records
' product replacements in and out. Most numeric boxes select their text and turn lime on entry,
' pass keys to Keyb and KeyF, and turn white and normalise their value on leave. Edits to Text65
' and Text66 recompute through Sk_GetReplOutGross, Text70 reloads product detail, and Text69 fills
' the tax and discount boxes. Text77 takes a Replaceout invoice number, chosen from a list
' filtered by the code in Text71 and checked by Sk_RplOutnoValidate. Every handler uses On Error
' Resume Next, so a failing step is skipped and the handler carries on.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports DateFormatDll
Partial Friend Class SK_FrmReplaceInOut
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Text79 has only Enter and KeyDown handlers here, and Escape hides it.
	''' </summary>
	Public WithEvents Text79 As System.Windows.Forms.TextBox
	''' <summary>
	''' Read by Text69_TextChanged as a tax override when the stoponmastertax parameter is on.
	''' </summary>
	Friend WithEvents MstrTaxCombo1 As System.Windows.Forms.TextBox
	''' <summary>
	''' Read by Text69_TextChanged as a discount override when the stoponmaster parameter is on.
	''' </summary>
	Public WithEvents txtmstrDisc1 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs on every change, including the reformat done in Text65_Leave, so the gross is
    ''' recomputed again after leaving the box.
    ''' </summary>
    Private Sub Text65_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text65.TextChanged
        On Error Resume Next
        Sk_GetReplOutGross(Me)
    End Sub

	Private Sub Text65_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text65.Enter
		On Error Resume Next
		Text65.SelectAll()
		Text65.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Text65_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text65.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub

	Private Sub Text65_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text65.KeyPress
		On Error Resume Next
		
		' Codes 97 to 122 are lowercase a to z, so typing "a" reaches KeyF as "A".
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
		KeyF(eventArgs)
	End Sub

	Private Sub Text65_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text65.Leave
		On Error Resume Next
		Text65.BackColor = System.Drawing.Color.White
		' Val reads only the leading number and Format forces two decimals, so "12.5x" becomes
		' "12.50" and an empty box becomes "0.00".
		Text65.Text = Format(Val(Text65.Text), "########0.00")
	End Sub

	Private Sub Text66_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text66.TextChanged
		On Error Resume Next
		Sk_GetReplOutGross(Me)
    End Sub

	Private Sub Text66_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text66.Enter
		On Error Resume Next
		Text66.SelectAll()
		Text66.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Text66_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text66.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub

	Private Sub Text66_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text66.KeyPress
		On Error Resume Next
		
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
		KeyF(eventArgs)
	End Sub

	Private Sub Text66_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text66.Leave
		On Error Resume Next
		Text66.BackColor = System.Drawing.Color.White
		Text66.Text = Format(Val(Text66.Text), "########0.00")
    End Sub

	Private Sub Text69_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text69.TextChanged
		On Error Resume Next
		' The override is used only when the parameter is on and the master tax box is not blank.
		' Otherwise SALETAX is looked up for the product number in Val(Text69), which is 0 if
		' Text69 is not numeric.
		If GetParameterDataTable("stoponmastertax", False, 0) = True And MstrTaxCombo1.Text.Trim <> "" Then
			Text46.Text = MstrTaxCombo1.Text.Trim
		Else
			Text46.Text = SK_CodeStr("SALETAX", "Pno1", CStr(Val(Text69.Text)), "Product", pms.G_Con)
		End If
		' Text48 is overwritten only for a positive master discount, so "5.5" gives "5.5", while
		' zero or blank leaves Text48 unchanged.
		If GetParameterDataTable("stoponmaster", False, 0) = True And Val(txtmstrDisc1.Text.Trim) > 0 Then
			Text48.Text = Val(txtmstrDisc1.Text.Trim).ToString
		End If
	End Sub

	Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
		On Error Resume Next
		Text7.SelectAll()
		Text7.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
		' Key codes 33 and 34 are Page Up and Page Down, which jump focus back to Text43 or
		' forward to Command4.
		If (eventArgs.KeyCode = 33) Then
			Text43.Focus()
		End If
		If (eventArgs.KeyCode = 34) Then
			Command4.Focus()
		End If
	End Sub

	Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
		' KeyF runs first, then the typed character is replaced by the code KeyValidate returns
		' for it.
		eventArgs.KeyChar = ChrW(KeyValidate((Asc(eventArgs.KeyChar))))
	End Sub

	Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
		On Error Resume Next
		Text7.BackColor = System.Drawing.Color.White
		' Keeps only the numeric value, so "3 pcs" becomes "3" and an empty box becomes "0".
		Text7.Text = CStr(Val(Text7.Text))
	End Sub
	Private Sub Text7_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text7.MouseMove
		On Error Resume Next
		Dim lstr_Message As String = String.Empty
		lstr_Message = "Please Enter The Free Qty."
		' The balloon is re-shown on each mouse move over the box.
		mdlToolTip.ShowToolTip(CInt(Text7.Handle.ToInt32), lstr_Message, "REPLACE IN", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
		lstr_Message = Nothing
	End Sub
	Private Sub Text70_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text70.TextChanged
		On Error Resume Next
		Sk_GetRplInProductDetail(Me)
	End Sub

	Private Sub Text76_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text76.Enter
		On Error Resume Next
		Text76.SelectAll()
		Text76.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Text76_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text76.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub

	Private Sub Text76_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text76.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub

	Private Sub Text76_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text76.Leave
		On Error Resume Next
		Text76.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text76_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text76.MouseMove
		On Error Resume Next
		Dim lstr_Message As String = String.Empty
		lstr_Message = "Please Enter The Packing."
		mdlToolTip.ShowToolTip(CInt(Text76.Handle.ToInt32), lstr_Message, "REPLACE IN", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
		lstr_Message = Nothing
	End Sub
	Private Sub Text77_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text77.TextChanged
		On Error Resume Next
		' Zero, blank or non-numeric text hides Frame13. Blank text also resets txtTfixqty,
		' TxtTfixrate and Label97 to "0".
		If Val(Text77.Text) = 0 Then Frame13.Visible = False

		If Text77.Text = "" Then
			txtTfixqty.Text = 0
			TxtTfixrate.Text = 0
			Label97.Text = 0
		End If
	End Sub

	Private Sub Text77_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text77.DoubleClick
		On Error Resume Next
		Dim lstr_sel_sql As String = String.Empty

		' Val keeps the SQL numeric, so non-numeric text in Text71 lists invoices for code 0.
		lstr_sel_sql = "Select Invno As B From Replaceout Where Pcode = (" & Val(Text71.Text) & ") Order by Invno"

		' The selection window writes the chosen invoice number into Text77, which is then
		' validated.
		Call Sk_Selectionwindow(Text77, lstr_sel_sql, "IN NO LIST", pms.G_Con, Text77, 0)

		Call Sk_RplOutnoValidate(Me, Text77)
		lstr_sel_sql = Nothing
    End Sub

	Private Sub Text77_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text77.Enter
		On Error Resume Next
		Text77.SelectAll()
		Frame13.Visible = False
	End Sub

	Private Sub Text77_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text77.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
		' Ctrl+D shows the product grid for the entered invoice, but only when its number is above
		' zero.
		If eventArgs.Control And eventArgs.KeyCode = Keys.D Then
			If Val(Text77.Text) > 0 Then
				Call Sk_ShowRplOutSnoProductGrid(Me, Text77.Text)
			End If
		End If
	End Sub

	Private Sub Text77_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text77.KeyPress
		On Error Resume Next
		Dim lstr_sel_sql As String = String.Empty

		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper

		If Asc(eventArgs.KeyChar) = 13 Then
			' Despite its name, the flag is true when the box is blank.
			Dim lblnNumeric = (Text77.Text.Trim = "")
			' VB's Or does not short-circuit, so Sk_RplOutnoValidate runs even for a blank box. A
			' blank or invalid entry opens the list and validates the pick, while a valid one lets
			' KeyF handle Enter.
			If (lblnNumeric) Or Not (Sk_RplOutnoValidate(Me, Text77)) Then
				lstr_sel_sql = "Select Invno As B From Replaceout Where Pcode = (" & Val(Text71.Text) & ") Order by Invno"
				Call Sk_Selectionwindow(Text77, lstr_sel_sql, "IN NO LIST", pms.G_Con, Text77, 0)

				Call Sk_RplOutnoValidate(Me, Text77)
			Else
				KeyF(eventArgs)
			End If
		End If
		lstr_sel_sql = Nothing
	End Sub

	Private Sub Text77_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text77.Leave
		On Error Resume Next
		' Unlike the other boxes this one returns to a fixed OLE colour rather than white.
		Text77.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
	End Sub

	Private Sub Text77_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text77.Validating
		' Setting Cancel when validation fails keeps focus in Text77 until a valid invoice number
		' is entered.
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If Not Sk_RplOutnoValidate(Me, Text77) Then Cancel = True
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub Text78_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text78.Enter
		On Error Resume Next
		Text78.SelectAll()
		Text78.BackColor = System.Drawing.Color.Lime
	End Sub

	Private Sub Text78_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text78.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub

	Private Sub Text78_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text78.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub

	Private Sub Text78_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text78.Leave
		On Error Resume Next
		Text78.BackColor = System.Drawing.Color.White
	End Sub

	Private Sub Text79_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text79.Enter
		On Error Resume Next
		' No colour change here, unlike the other boxes.
		Text79.SelectAll()
	End Sub

	Private Sub Text79_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text79.KeyDown
		On Error Resume Next
		
		' Escape hides the box instead of passing the key to Keyb.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text79.Visible = False
	End Sub

End Class
