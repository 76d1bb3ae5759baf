' Event handlers for a product stock-opening form. An in-grid editor box (Text21) checks the value
' typed for the current grid cell, choosing a lookup or duplicate check by column. A set of entry
' boxes selects their text on focus and sends keystrokes through shared key helpers. Some of them
' format to two decimals when left, and while the project type is "PMSR" and Check2 is unchecked
' they recompute Text16 through Sk_GetProdStockOpNetRate whenever an input changes. Every handler
' starts with On Error Resume Next, so a failing lookup, conversion or focus call is skipped
' silently instead of raised.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Sk_FrmProdStockOpening
	Inherits System.Windows.Forms.Form
#Region "Upgrade Support "
	''' <summary>
	''' Declared WithEvents so that the Handles clauses on the Text29 handlers below can attach to
	''' it.
	''' </summary>
	Public WithEvents Text29 As System.Windows.Forms.TextBox
#End Region

	''' <summary>
	''' In product-modification mode the editor stays visible, Picture2 is hidden and focus goes
	''' back to the grid. Otherwise the editor stays visible only while the grid's current column is
	''' 1, 26, 31, 32, 33 or 34, and is hidden for any other column.
	''' </summary>
	Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
		On Error Resume Next

		If RdbProductModification.Checked = True Then
			Text21.Visible = True
			Picture2.Visible = False
			MSHFlexGrid1.Focus()
		Else
			If MSHFlexGrid1.Col = 1 Or MSHFlexGrid1.Col = 31 Or MSHFlexGrid1.Col = 32 Or MSHFlexGrid1.Col = 33 Or MSHFlexGrid1.Col = 34 Or MSHFlexGrid1.Col = 26 Then
				Text21.Visible = True
			Else
				Text21.Visible = False
			End If
		End If
	End Sub

	''' <summary>
	''' Acts only in product-modification mode and branches on the grid's current column. Setting
	''' eventArgs.Cancel keeps focus in Text21 until the value passes. The sense differs by helper:
	''' for SK_Strvalidate, SK_SNamevalidate and JK_GSValidate a False result cancels, while for the
	''' duplicate checks in columns 0 and 1 a True result cancels.
	''' </summary>
	Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
		On Error Resume Next

		Dim Cancel As Boolean
		Dim i As Integer
		Dim txtRest As TextBox
		Dim ChkRst As TextBox
		If RdbProductModification.Checked = True Then


			i = MSHFlexGrid1.Row
			If MSHFlexGrid1.Col = 12 Then
				txtRest = Text21
				ChkRst = Text30
				' Column 12 is checked against the Unit table by Unitno/Unitname. The boxes go to
				' the helper through locals, which are then written back to Text30 and Text21.
				Cancel = SK_Strvalidate(txtRest, ChkRst, "Unitno", "Unitname", "Unit", pms.G_Con, "")
				Text30 = ChkRst
				Text21 = txtRest
				If Not Cancel Then
					eventArgs.Cancel = True
				End If
			ElseIf MSHFlexGrid1.Col = 9 Then
				txtRest = Text21
				' Columns 9 and 10 both check the typed name against Taxname in the Taxplan table.
				Cancel = SK_SNamevalidate(txtRest, "Taxname", "Taxplan", pms.G_Con)
				Text21 = txtRest
				If Not Cancel Then
					eventArgs.Cancel = True
				End If
			ElseIf MSHFlexGrid1.Col = 10 Then
				txtRest = Text21
				Cancel = SK_SNamevalidate(txtRest, "Taxname", "Taxplan", pms.G_Con)
				Text21 = txtRest
				If Not Cancel Then
					eventArgs.Cancel = True
				End If
			ElseIf MSHFlexGrid1.Col = 11 Then
				txtRest = Text21
				ChkRst = Text30
				' Column 11 looks up the Group table. It is bracketed because GROUP is a reserved
				' word in SQL.
				Cancel = SK_Strvalidate(txtRest, ChkRst, "Gno", "Groupname", "[Group]", pms.G_Con, "")
				Text30 = ChkRst
				Text21 = txtRest
				If Not Cancel Then
					eventArgs.Cancel = True
				End If


				''''''' CHECKING PARTY CODE '''''"""""""
			ElseIf MSHFlexGrid1.Col = 4 Then

				txtRest = Text21
				ChkRst = Text30
				' Column 4 checks the entry against the Party table by Pcode/pname, writing the
				' locals back the same way as column 12.
				Cancel = SK_Strvalidate(txtRest, ChkRst, "Pcode", "pname", "Party", pms.G_Con, "")
				Text30 = ChkRst
				Text21 = txtRest
				If Not Cancel Then
					eventArgs.Cancel = True
				End If

				''''''' CHECKING FOR DUPILCATION IN PRODUCT CODE '
			ElseIf MSHFlexGrid1.Col = 1 Then
				' Column 1 passes the typed code together with the current row's column 13 value.
				' A True result means a duplicate, so the edit is cancelled and a message is
				' shown.
				Cancel = SK_ModProduct.Sk_DuplicateProdCode(Text21.Text, MSHFlexGrid1.TextMatrix(i, 13))
				If Cancel = True Then
					eventArgs.Cancel = True
					MsgBox("Duplicate Product Code Not Allowed ???", MsgBoxStyle.Information)
				End If
			ElseIf MSHFlexGrid1.Col = 0 Then
				' Column 0 checks Pname in the Product table, also passing the row's column 13
				' value. A True result cancels the edit without showing any message.
				Cancel = SK_DplRecord("Pno1", "Pname", "Product", MSHFlexGrid1.TextMatrix(i, 13), (Text21.Text), pms.G_Con)
				If Cancel = True Then
					eventArgs.Cancel = True
				End If

			ElseIf MSHFlexGrid1.Col = 21 Then
				txtRest = Text21
				' Column 21 is checked by JK_GSValidate, and a False result cancels the edit.
				Cancel = JK_GSValidate(txtRest)
				If Cancel = False Then
					eventArgs.Cancel = True
				End If

			ElseIf MSHFlexGrid1.Col = 22 Then
				' Columns 22 through 27 all use the same Taxplan name check, but pass Text21
				' directly rather than through a local.
				Cancel = SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con)
				If Cancel = False Then
					eventArgs.Cancel = True
				End If
			ElseIf MSHFlexGrid1.Col = 23 Then
				Cancel = SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con)
				If Cancel = False Then
					eventArgs.Cancel = True
				End If
			ElseIf MSHFlexGrid1.Col = 24 Then
				Cancel = SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con)
				If Cancel = False Then
					eventArgs.Cancel = True
				End If

			ElseIf MSHFlexGrid1.Col = 25 Then
				Cancel = SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con)
				If Cancel = False Then
					eventArgs.Cancel = True
				End If

			ElseIf MSHFlexGrid1.Col = 26 Then
				Cancel = SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con)
				If Cancel = False Then
					eventArgs.Cancel = True
				End If

			ElseIf MSHFlexGrid1.Col = 27 Then
				Cancel = SK_SNamevalidate(Text21, "Taxname", "Taxplan", pms.G_Con)
				If Cancel = False Then
					eventArgs.Cancel = True
				End If

			ElseIf MSHFlexGrid1.Col = 28 Then
				' Column 28 accepts only a fixed set of category words, compared after trimming
				' and upper-casing, or a blank entry. For example, " nil rated " passes, while
				' "NIL" falls to the Else branch and is cancelled.
				If Text21.Text.Trim.ToUpper = "GST APPLICABLE" Then

				ElseIf Text21.Text.Trim.ToUpper = "NIL RATED" Then

				ElseIf Text21.Text.Trim.ToUpper = "EXEMPTED" Then

				ElseIf Text21.Text.Trim.ToUpper = "NON GST" Then

				ElseIf Text21.Text.Trim.ToUpper = "ZERO RATED" Then

				ElseIf Text21.Text.Trim = "" Then

				Else
					eventArgs.Cancel = True
				End If

			End If
		End If
		i = 0
	End Sub


	''' <summary>
	''' Any change to Text29 recomputes the net rate into Text16 while the project type is "PMSR"
	''' and Check2 is unchecked.
	''' </summary>
	Private Sub Text29_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.TextChanged
		On Error Resume Next

		If SK_ModProdStockOpening.asProjectType = "PMSR" Then
			' This parses as (Check2.CheckState = Unchecked) = True, so it is just the unchecked
			' test.
			If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked = True Then
				' The second argument is always the literal "0". The same twelve-argument call, in
				' this same order, is repeated in each recompute handler, so a change to the rate
				' inputs has to be made in every copy.
				Text16.Text = SK_ModProdStockOpening.Sk_GetProdStockOpNetRate(Text7.Text, "0", Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
			End If
		End If
	End Sub

	Private Sub Text29_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.Enter
		On Error Resume Next

		' Selecting everything on entry lets the first keystroke replace the whole value.
		Text29.SelectAll()
	End Sub

	Private Sub Text29_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text29.KeyDown
		On Error Resume Next

		' The KeyDown handling is delegated to the shared Keyb routine.
		Call DateFormatDll.Module1.Keyb(eventArgs)
	End Sub

	Private Sub Text29_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text29.KeyPress
		On Error Resume Next

		' KeyAscii is read before KeyF runs, and KeyValidate's result is then written back to
		' KeyChar. Any change KeyF makes to KeyChar is therefore overwritten by the filtered
		' original key.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call DateFormatDll.Module1.KeyF(eventArgs)
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub

	''' <summary>
	''' This uses the same recompute condition and call as the Text29 handler.
	''' </summary>
	Private Sub Text3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.TextChanged
		On Error Resume Next

		If SK_ModProdStockOpening.asProjectType = "PMSR" Then
			If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked = True Then
				Text16.Text = SK_ModProdStockOpening.Sk_GetProdStockOpNetRate(Text7.Text, "0", Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
			End If
		End If
	End Sub

	Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
		On Error Resume Next

		' Selects the whole text on entry so that typing replaces it.
		Text3.SelectAll()
	End Sub

	Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
		On Error Resume Next

		Call DateFormatDll.Module1.Keyb(eventArgs)
	End Sub

	Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
		On Error Resume Next

		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call DateFormatDll.Module1.KeyF(eventArgs)
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub

	Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
		On Error Resume Next

		Text4.SelectAll()
	End Sub

	Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
		On Error Resume Next

		' The KeyDown handling is delegated to the shared Keyb routine.
		Call DateFormatDll.Module1.Keyb(eventArgs)
	End Sub

	Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
		On Error Resume Next

		' Same pattern as the other boxes: KeyF runs, then KeyValidate's result replaces the key.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call DateFormatDll.Module1.KeyF(eventArgs)
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub

	''' <summary>
	''' Changes to Text5 also drive the Text16 recompute.
	''' </summary>
	Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
		On Error Resume Next

		If SK_ModProdStockOpening.asProjectType = "PMSR" Then
			If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked = True Then
				Text16.Text = SK_ModProdStockOpening.Sk_GetProdStockOpNetRate(Text7.Text, "0", Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
			End If
		End If
	End Sub

	Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
		On Error Resume Next

		Text5.SelectAll()
	End Sub

	Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
		On Error Resume Next

		Call DateFormatDll.Module1.Keyb(eventArgs)

		' Key code 27 is Escape, which returns focus to the grid after Keyb has run.
		If (eventArgs.KeyCode = 27) Then
			MSHFlexGrid1.Focus()
		End If
	End Sub

	Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
		On Error Resume Next

		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call DateFormatDll.Module1.KeyF(eventArgs)
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub

	Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
		On Error Resume Next

		' Val returns 0 for text that does not start with a number, so "abc" becomes "0.00" and
		' "12.5" becomes "12.50". Assigning Text5 here fires Text5_TextChanged again.
		Text5.Text = Format(Val(Text5.Text), "########0.00")
	End Sub

	Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
		On Error Resume Next

		Text6.SelectAll()
	End Sub

	Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
		On Error Resume Next

		Call DateFormatDll.Module1.Keyb(eventArgs)
	End Sub

	Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
		On Error Resume Next

		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call DateFormatDll.Module1.KeyF(eventArgs)
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub

	Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
		On Error Resume Next

		' Text6 is formatted the same way but does not feed the rate recompute.
		Text6.Text = Format(Val(Text6.Text), "########0.00")
	End Sub

	''' <summary>
	''' This uses the same recompute condition and call as the other inputs.
	''' </summary>
	Private Sub Text7_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.TextChanged
		On Error Resume Next

		If SK_ModProdStockOpening.asProjectType = "PMSR" Then
			If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then
				Text16.Text = SK_ModProdStockOpening.Sk_GetProdStockOpNetRate(Text7.Text, "0", Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
			End If
		End If

	End Sub

	Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
		On Error Resume Next

		Text7.SelectAll()
	End Sub

	Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
		On Error Resume Next

		Call DateFormatDll.Module1.Keyb(eventArgs)
	End Sub

	Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
		On Error Resume Next

		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call DateFormatDll.Module1.KeyF(eventArgs)
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub

	Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
		On Error Resume Next

		' The rate is recomputed before formatting. The formatting assignment below then fires
		' Text7_TextChanged, which recomputes again using the formatted value.
		If SK_ModProdStockOpening.asProjectType = "PMSR" Then
			If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then
				Text16.Text = SK_ModProdStockOpening.Sk_GetProdStockOpNetRate(Text7.Text, "0", Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
			End If
		End If

		Text7.Text = Format(Val(Text7.Text), "########0.00")
	End Sub

	Private Sub Text8_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.TextChanged
		On Error Resume Next

		If SK_ModProdStockOpening.asProjectType = "PMSR" Then
			If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked = True Then
				Text16.Text = SK_ModProdStockOpening.Sk_GetProdStockOpNetRate(Text7.Text, "0", Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
			End If
		End If
	End Sub

	''' <summary>
	''' Selects the whole text on entry so that typing replaces it.
	''' </summary>
	Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
		On Error Resume Next

		Text8.SelectAll()
	End Sub

	Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
		On Error Resume Next

		' The KeyDown handling is delegated to the shared Keyb routine.
		Call DateFormatDll.Module1.Keyb(eventArgs)
	End Sub

	Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
		On Error Resume Next

		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call DateFormatDll.Module1.KeyF(eventArgs)
		' Text8 filters keys through KeyValidateScheme instead of the global KeyValidate used by
		' the other boxes.
		KeyAscii = SK_ModProdStockOpening.KeyValidateScheme(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
	End Sub
End Class
