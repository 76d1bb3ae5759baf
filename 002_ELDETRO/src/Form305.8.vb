' Keyboard and validation handlers for several entry fields on Form305. Each field highlights in
' lime on entry, forces letters to upper case and sends its keys to KeyF or Keyb; PageUp and
' PageDown jump between fields. Text52 changes its behaviour with RkCheckRemarksMultiline, and its
' Enter handler must reset the shared KCount counter before KeyPress counts Enter presses. In
' Text8, Ctrl+D reads past sale lines for the chosen party and product from the database into
' MSHFlexGrid1, and F12 or Space replaces the entered rate with a rate worked out by
' Sk_RateWithoutTax_250310.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll
Partial Friend Class Form305
	Inherits System.Windows.Forms.Form
	Public WithEvents Text54 As System.Windows.Forms.TextBox
	Public WithEvents Text53 As System.Windows.Forms.TextBox
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents Text25 As System.Windows.Forms.TextBox
	''' <summary>
	''' A RichTextBox, which lets Text52 switch between a capped single-line mode and a multiline
	''' mode.
	''' </summary>
	Public WithEvents Text52 As System.Windows.Forms.RichTextBox

	Private Sub Text52_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.Enter
		On Error Resume Next
		TextSelect(Text52)
		Text52.BackColor = System.Drawing.Color.Lime
		' In multiline mode MaxLength is 0 rather than 80 and KCount restarts, so the three-Enter
		' exit in KeyPress counts only presses made since the field gained focus. Single-line mode
		' caps the text at 80 characters and puts the caret at the end.
		If RkCheckRemarksMultiline = 1 Then
			Text52.MaxLength = 0
			KCount = 0
			Text52.SelectionStart = 0
		Else
			Text52.MaxLength = 80
			Text52.SelectionStart = Len(Text52.Text)
		End If
	End Sub
	
	Private Sub Text52_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text52.KeyDown
		On Error Resume Next
		If RkCheckRemarksMultiline = 1 Then Exit Sub
		' And binds tighter than Or, so every F2 term reduces to plain F2. F2 with any modifier,
		' Insert or Ctrl+D calls GetNMaster, so Shift+F2 also runs the narration lookup on the
		' next line.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = True Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text52)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True Then SK_GetNarration_PMS("sample", "remarks2", Text52, Len(Text52.SelectedText), 0)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then TextPrd.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text29.Focus()
	End Sub
	
	Private Sub Text52_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text52.KeyPress
		On Error Resume Next
		' Lower-case a to z become upper case by subtracting 32; for example 'a' (97) becomes 'A'
		' (65). An apostrophe (39) is swallowed.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		If Asc(eventArgs.KeyChar) = 39 Then eventArgs.Handled = True
		Dim kr As Integer
		If RkCheckRemarksMultiline = 1 Then
			' Only code 13 (Enter) lies strictly between 12 and 14. Each Enter adds to KCount and
			' any other key sets it back to 0, so only a third Enter in a row moves focus to
			' Text53.
			If Asc(eventArgs.KeyChar) > 12 And Asc(eventArgs.KeyChar) < 14 Then
				If Asc(eventArgs.KeyChar) = 13 Then
					KCount = KCount + 1
					If KCount = 3 Then
						For kr = 10 To 1 Step -1
							Chr(Asc(eventArgs.KeyChar) = 8)
						Next kr
						Text53.Focus()
					End If
				End If
			Else
				KCount = 0
			End If
		Else
			KeyF(eventArgs)
		End If
		kr = 0
	End Sub
	
	Private Sub Text52_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.Leave
		On Error Resume Next
		' Multiline text is kept as typed, with the caret back at the start. Single-line text
		' loses its leading and trailing spaces.
		If RkCheckRemarksMultiline = 1 Then
			Text52.SelectionStart = 0
		Else
			Text52.Text = Trim(Text52.Text)
		End If
	End Sub
	
	Private Sub Text52_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text52.MouseDown
		On Error Resume Next
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
	End Sub
	
	Private Sub Text53_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text53.Enter
		On Error Resume Next
		TextSelect(Text53)
		Text53.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text53_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text53.KeyDown
		On Error Resume Next
		' Works like Text52's F2, Insert and Ctrl+D handling, but it has no multiline check and
		' uses the "promocycle" narration key on Shift+F2.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = 4 Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text53)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True Then SK_GetNarration_PMS("sample", "promocycle", Text53, Len(Text53.SelectedText), 0)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then TextPrd.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text29.Focus()
	End Sub
	
	Private Sub Text53_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text53.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		KeyF(eventArgs)
	End Sub
	
	Private Sub Text54_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text54.Enter
		On Error Resume Next
		TextSelect(Text54)
		Text54.BackColor = System.Drawing.Color.Lime
		' An empty field stays empty on entry. Filled text is replaced only when the pvtmarkauto
		' parameter is 2, using the party from Combo2 (through Cutting), Text5 and Text25.
		If Trim(Text54.Text).Length > 0 Then
			If GetParameterDataTable("pvtmarkauto", False, 0) = 2 Then Text54.Text = PvtMarkAutoCal(Cutting(Combo2), Text5.Text, Text25.Text)
		End If
	End Sub
	
	Private Sub Text54_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text54.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
		' Ctrl+D or F11 recalculates the value whatever the pvtmarkauto parameter says, after Keyb
		' has seen the key.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True Or eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then Text54.Text = PvtMarkAutoCal(Cutting(Combo2), Text5.Text, Text25.Text)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then TextPrd.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text29.Focus()
	End Sub
	
	Private Sub Text54_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text54.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		KeyF(eventArgs)
	End Sub

	Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
		On Error Resume Next
		ToolTip1.SetToolTip(Text6, String.Format(Text6.Text, "long date"))
	End Sub

	Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
		On Error Resume Next
		TextSelect(Text6)
		Text6.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub
	
	Private Sub Text6_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
		On Error Resume Next
		Dim jx As Integer
		Dim IsBlank As Boolean
		' Text is normalised by Sk_MaskDateConversion before it is checked.
		Text6.Text = Sk_MaskDateConversion(Text6.Text)
		' A non-date blocks leaving the field only when the mask is not blank, so an empty date is
		' allowed. A real date is still reformatted by DateFormat even when DateCheck returns 1
		' and blocks leaving.
		If Not IsDate(Text6.Text) Then
			IsBlank = IsMaskDateBlank(Text6)
			If Not IsBlank Then
				eventArgs.Cancel = True
				Text6.Focus()
			End If
		Else
			jx = DateCheck(Text6)
			If jx = 1 Then
				eventArgs.Cancel = True
			End If
			Text6.Text = DateFormat(Text6)
		End If
		jx = 0
		IsBlank = False
	End Sub

	Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
		On Error Resume Next
		TextSelect(Text7)
	End Sub
	
	Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
	End Sub
	
	Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		KeyF(eventArgs)
	End Sub
	
	Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
		On Error Resume Next
		TextSelect(Text8)
		Text8.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
		On Error Resume Next
		Dim Str2, Str1 As String : Dim i As Integer, RamRs As Recordset
		Dim J, TC, TTC As Double
		Dim j1 As Integer
		Dim PCode, PNo As Integer
		Str1 = "" : Str2 = ""
		If eventArgs.Control = True And eventArgs.KeyCode = Keys.D Then
			' The party code is the last space-separated token of Combo2. For example, "ABC
			' TRADERS 105" has its last space at index 11, so Substring(12) gives 105. The product
			' number comes from TextPrd the same way.
			Str1 = Combo2.Text.Trim
			If Str1 = "" Then MsgBox("First Select The Party") : Exit Sub
			i = Str1.LastIndexOf(" ") + 1
			PCode = CInt(Str1.Substring(i))
			Str2 = TextPrd.Text.Trim
			If Str2 = "" Then MsgBox("First Select The Product") : Exit Sub
			i = Str2.LastIndexOf(" ") + 1
			PNo = CInt(Str2.Substring(i))
			Dim str As String = String.Empty
			' Selects sale lines for product pno1 whose invoice number belongs to a sale for that
			' party, with the newest invoice first.
			str = "select saledetail.* from saledetail " & _
				"where (invno in (select sale.invno from sale where pcode =" _
				+ PCode.ToString.Trim & ") and pno1=" + PNo.ToString.Trim + ") " & _
				"order by invno desc"
			RamRs = Db.OpenRecordset(str, RecordsetTypeEnum.dbOpenDynaset)
			j1 = 1
			' With no matching lines the handler leaves before showing the grid, so Text8 stays
			' editable.
			If RamRs.RecordCount > 0 Then
				RamRs.MoveFirst()
			Else
				Exit Sub
			End If
			Text8.ReadOnly = True
			MSHFlexGrid1.Visible = True
			MSHFlexGrid1.Focus()
			' Sets up eight columns with headings in row 0; each record then fills the next row,
			' starting at row 1.
			MSHFlexGrid1.Cols = 8
			MSHFlexGrid1.Rows = 2
			MSHFlexGrid1.Row = 0
			MSHFlexGrid1.Col = 0
			MSHFlexGrid1.Text = "Inv No."
			MSHFlexGrid1.set_TextMatrix(0, 1, "Inv Date")
			MSHFlexGrid1.set_TextMatrix(0, 2, "Batch No.")
			MSHFlexGrid1.set_TextMatrix(0, 3, "Qty")
			MSHFlexGrid1.set_TextMatrix(0, 4, "Free")
			MSHFlexGrid1.set_TextMatrix(0, 5, "Rate")
			MSHFlexGrid1.set_TextMatrix(0, 6, "Amount")
			MSHFlexGrid1.set_TextMatrix(0, 7, "Dis%")
			Do While RamRs.EOF = False
				MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
				MSHFlexGrid1.Row = j1
				MSHFlexGrid1.set_TextMatrix(j1, 0, RamRs.Fields("invno").Value)
				' The invoice date comes from Mytable305, positioned by Seek on the same invoice
				' number, not from the detail recordset.
				Mytable305.Seek("=", RamRs.Fields("invno").Value)
				MSHFlexGrid1.set_TextMatrix(j1, 1, String.Format(Mytable305.Fields("invdate").Value, "dd/MM/yyyy"))
				' A null batch number is shown as an empty cell.
				If IsDBNull(RamRs.Fields("batchno").Value) Then
					MSHFlexGrid1.set_TextMatrix(j1, 2, "")
				Else
					MSHFlexGrid1.set_TextMatrix(j1, 2, RamRs.Fields("batchno").Value)
				End If
				MSHFlexGrid1.set_TextMatrix(j1, 3, RamRs.Fields("quantity").Value)
				MSHFlexGrid1.set_TextMatrix(j1, 4, RamRs.Fields("freequantity").Value)
				MSHFlexGrid1.set_TextMatrix(j1, 5, String.Format(RamRs.Fields("rate").Value, "dd/MM/yyyy"))
				MSHFlexGrid1.set_TextMatrix(j1, 6, String.Format(RamRs.Fields("amount").Value, "########0.00"))
				MSHFlexGrid1.set_TextMatrix(j1, 7, String.Format(RamRs.Fields("Discountper").Value, "########0.00"))
				j1 = j1 + 1
				RamRs.MoveNext()
			Loop
		End If

		If eventArgs.KeyCode = Keys.F12 Or eventArgs.KeyCode = Keys.Space Then
			Str1 = Combo10.Text
			' Needs a tax plan in Combo10 and a product. A rate of zero or less leaves the text
			' unchanged. Each early exit skips Keyb and the PageUp and PageDown handling below.
			If Str1 = "" Then MsgBox("First Select The Tax Plan") : Exit Sub
			Str2 = TextPrd.Text
			If Str2 = "" Then MsgBox("First Select The Product") : Exit Sub
			J = Val(Text8.Text)
			' TC is the value in Text43, passed to the rate calculation with the tax plan name.
			TC = Val(Text43.Text)
			If J <= 0 Then Exit Sub
			TTC = J
			TTC = Sk_RateWithoutTax_250310(TTC, Str1, TC)
			' Text8 is overwritten with the calculated rate, formatted by DecimalUpto24Num.
			Text8.Text = DecimalUpto24Num(TTC)
		End If
		Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			' PageDown runs the validation by hand with a new CancelEventArgs and then calls
			' Command1_Click. The Cancel flag is not read back, so Command1_Click runs whatever
			' the validation decided.
			Text8_Validating(Text8, New System.ComponentModel.CancelEventArgs())
			Command1_Click(Command1, New System.EventArgs())
		End If
		J = 0 : TC = 0 : TTC = 0 : i = 0 : RamRs = Nothing : j1 = 0 : PCode = 0 : PNo = 0 : Str2 = Nothing : Str1 = Nothing
	End Sub
	
	Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub
	
	Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
		On Error Resume Next
		' Totals are recalculated each time focus leaves the rate field.
		SampleCalTotal(Me)
	End Sub
	
	Private Sub Text8_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
		On Error Resume Next
		' Blank text passes, non-numeric text such as "abc" blocks leaving, and a negative number
		' such as "-3" blocks leaving. Any other number is reformatted by DecimalUpto24.
		If Not IsNumeric(Text8.Text) Then
			If Trim(Text8.Text).Length > 0 Then eventArgs.Cancel = True
		Else
			If Val(Text8.Text) < 0 Then
				eventArgs.Cancel = True
			Else
				Text8.Text = DecimalUpto24(Text8)
			End If
		End If
	End Sub
	
	Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
		On Error Resume Next
		TextSelect(Text9)
		Text9.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
		On Error Resume Next
		Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text5.Focus()
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1.Focus()
	End Sub
	
	Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
		On Error Resume Next
		KeyF(eventArgs)
	End Sub
	
	Private Sub Text9_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
		On Error Resume Next
		' Only non-blank, non-numeric text blocks leaving. Unlike Text8, negative numbers are
		' accepted and the value is not reformatted.
		If Not IsNumeric(Text9.Text) Then
			If Trim(Text9.Text).Length > 0 Then eventArgs.Cancel = True
		End If
	End Sub

End Class
