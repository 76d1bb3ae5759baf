' Event handlers for a sample-invoice entry form, covering quantity, rate and free-scheme boxes, a
' date box and the invoice-number box Text5. Most boxes follow one pattern: Enter selects the text
' and turns it lime, KeyPress goes through KeyF, KeyDown through Keyb, PageUp and PageDown jump to
' TextPrd or Command1, and Validating rejects non-blank non-numeric text before reformatting.
' Text5 drives loading: a new number releases the lock on the one held in Text91, locks the new
' one, then clears the form and refills it from the stored record. selectHQtr then seeks
' Mytable305 to pick the record's headquarters district in Combo7.
Imports CrystalDecisions.CrystalReports.Engine
Imports PmsGstValidationDll.clsGstValidation
Imports ADODB
Imports Microsoft.Office.Interop
Imports DateFormatDll
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports ELDETRO.Module1400
Partial Friend Class Form305
	Inherits System.Windows.Forms.Form

	Private Sub Text40_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text40.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub

	''' <summary>
	''' Blank text passes validation, and non-blank non-numeric text cancels it so focus stays here.
	''' Numbers are kept as typed, with no range check or reformatting.
	''' </summary>
	Private Sub Text40_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text40.Validating
		On Error Resume Next
		If Not IsNumeric(Text40.Text) Then
			If Text40.Text.Trim.Length > 0 Then eventArgs.Cancel = True
			Return
		End If

	End Sub

	Private Sub Text41_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text41.Enter
		On Error Resume Next
		Call TextSelect(Text41)

		Text41.BackColor = System.Drawing.Color.Lime

	End Sub

	''' <summary>
	''' Keyb runs first. PageUp then returns to TextPrd and PageDown jumps to Command1.
	''' </summary>
	Private Sub Text41_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text41.KeyDown
		On Error Resume Next
		Call Keyb(eventArgs)

		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Command1.Focus()
		End If

	End Sub

	Private Sub Text41_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text41.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text41_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text41.Validating
		On Error Resume Next
		If Not IsNumeric(Text41.Text) Then
			If Text41.Text.Trim.Length > 0 Then eventArgs.Cancel = True
			Return
		End If

		' Negative values are refused. Any other number is rewritten through DecimalUpto24 before
		' focus leaves.
		If Val(Text41.Text) < 0 Then
			eventArgs.Cancel = True
		Else
			Text41.Text = DecimalUpto24(Text41)
		End If

	End Sub

	Private Sub Text42_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text42.Enter
		On Error Resume Next
		Call TextSelect(Text42)

		Text42.BackColor = System.Drawing.Color.Lime
		' Each time the scheme box gets focus, Text19 is reset to 0.
		Text19.Text = 0
	End Sub

	Private Sub Text42_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text42.KeyDown
		On Error Resume Next
		Dim rssample As Microsoft.Office.Interop.Access.Dao.Recordset

		Dim FreeMrp, FreeQty, ActualQty, RateinPack, Mrp, Qty As Double
		Dim len As Integer
		Dim free As String = String.Empty
		Dim freeq As Integer
		' Ctrl+D reads the scheme as "paid+free" and turns the rate in Text8 into an effective
		' rate. For "10+2" with Text8 = 120: freeq = 3, FreeQty = 10, FreeMrp = 2, ActualQty = 12,
		' and RateinPack = 10*120/12 = 100. Text41 receives 120 and Text8 receives 100.
		If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
			FreeCalSample(Me)
			If rssample.RecordCount > 0 Then
				rssample.MoveFirst()
			Else
			End If
			free = Text42.Text
			' An empty scheme sends focus to Text8 and exits before Keyb and the PageUp/PageDown
			' checks run.
			If free = "" Then
				Text8.Focus()
				Exit Sub
			Else
				freeq = InStr(free, "+")
				len = free.Trim.Length
				FreeQty = Val(Mid(free, 1, freeq - 1))
				FreeMrp = Val(Mid(free, freeq + 1, len))
				ActualQty = FreeQty + FreeMrp
				Mrp = Val(Text23.Text)
				Qty = Val(Text8.Text)
				RateinPack = (FreeQty * Qty) / ActualQty
				Text41.Text = DecimalUpto24Num(Qty)
				' The scheme is rewritten from the parsed numbers, so spacing typed around the two
				' parts is dropped.
				Text42.Text = FreeQty.ToString & "+" & FreeMrp.ToString.Trim
				Text8.Text = DecimalUpto24Num(RateinPack)
				Text8.Focus()
			End If
		End If
		Call Keyb(eventArgs)

		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Command1.Focus()
		End If

		FreeMrp = 0 : FreeQty = 0 : ActualQty = 0 : RateinPack = 0 : Mrp = 0 : Qty = 0
		len = 0 : freeq = 0
		free = Nothing
		rssample = Nothing
	End Sub

	Private Sub Text42_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text42.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text42_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text42.Leave
		On Error Resume Next
		SchemeCheck(Text42)

	End Sub

	Private Sub Text43_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text43.Enter
		On Error Resume Next
		Call TextSelect(Text43)

		Text43.BackColor = System.Drawing.Color.Lime

	End Sub

	Private Sub Text43_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text43.KeyDown
		On Error Resume Next
		Call Keyb(eventArgs)

		' Ctrl+D hands the form to MrpToOtherRateSample after Keyb has already seen the key.
		If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
			MrpToOtherRateSample(Me)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If

		' Validating is called directly so the value is formatted before Command1_Click runs. The
		' fresh CancelEventArgs is not inspected afterwards.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Text43_Validating(Text43, New System.ComponentModel.CancelEventArgs())
			Command1_Click(Command1, New System.EventArgs())
		End If

	End Sub

	Private Sub Text43_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text43_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
		On Error Resume Next
		If Not IsNumeric(Text43.Text) Then
			If Text43.Text.Trim.Length > 0 Then eventArgs.Cancel = True
			Return
		End If

		If Val(Text43.Text) < 0 Then
			eventArgs.Cancel = True
		Else
			' Format gives two decimals with no grouping. For example, 5 becomes "5.00" and
			' 1234.567 becomes "1234.57".
			Text43.Text = Format(Val(Text43.Text), "########0.00")
		End If
	End Sub

	Private Sub Text44_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text44.Enter
		On Error Resume Next
		Call TextSelect(Text44)

		Text44.BackColor = System.Drawing.Color.Lime

	End Sub

	Private Sub Text44_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text44.KeyDown
		On Error Resume Next
		Call Keyb(eventArgs)

		' The direction is the reverse of the other boxes: PageDown goes to TextPrd and PageUp to
		' Text29.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			TextPrd.Focus()
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Text29.Focus()
		End If

	End Sub

	Private Sub Text44_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text44.KeyPress
		On Error Resume Next
		' ASCII codes 97 to 122 (a to z) are shifted down by 32 to upper case before KeyF sees the
		' key. All other characters pass unchanged.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text45_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text45.Enter
		On Error Resume Next
		Call TextSelect(Text45)

		Text45.BackColor = System.Drawing.Color.Lime

	End Sub

	Private Sub Text45_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text45.KeyDown
		On Error Resume Next
		Call Keyb(eventArgs)

		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			TextPrd.Focus()
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Text45_Validating(Text45, New System.ComponentModel.CancelEventArgs())
			Command1_Click(Command1, New System.EventArgs())
		End If

	End Sub

	Private Sub Text45_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text45.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text45_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text45.Validating
		On Error Resume Next
		If Not IsNumeric(Text45.Text) Then
			If Text45.Text.Trim.Length > 0 Then eventArgs.Cancel = True
			Return
		End If

		' Passing the text through Val normalises it, so "007" becomes "7".
		Text45.Text = Val(Text45.Text).ToString
	End Sub

	Private Sub Text46_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text46.Enter
		On Error Resume Next
		Call TextSelect(Text46)

	End Sub

	Private Sub Text46_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text46.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text47_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text47.Enter
		On Error Resume Next
		Call TextSelect(Text47)

	End Sub

	Private Sub Text47_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text47.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text49_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text49.Enter
		On Error Resume Next
		Call TextSelect(Text49)

	End Sub

	Private Sub Text49_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text49.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text49_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text49.Validating
		On Error Resume Next
		If Not IsNumeric(Text49.Text) Then
			If Text49.Text.Trim.Length > 0 Then eventArgs.Cancel = True
			Return
		End If

	End Sub

	Private Sub Text5_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles Text5.TextChanged
		On Error Resume Next
		If Text5.Text.Trim = "" Then Exit Sub

		' Text91 holds the last invoice number this form claimed. If the user has switched to a
		' different number, every reservation held on the old one under this window handle is
		' released first.
		If Text91.Text.Trim.Length > 0 Then
			If UCase(Text91.Text.Trim) <> UCase(Text5.Text.Trim) Then
				pmsessgballSample.JK_RejectAll(Text91.Text, "sample", Me.Handle.ToInt32, 1, Nothing)
			End If
		End If

		' The lock result is not checked here, unlike in KeyDown and Validating. Text91 is updated
		' afterwards, and the form is cleared before the stored invoice is read back into it.
		Call SampleEnsureFullInvoiceLock(Me)
		Text91.Text = Text5.Text.Trim
		Call SampleClear(Me, True)
		Call SampleEditRead(Me, pmsFrmOtherInfoSamDist)
		Call asResizeForm(Me, True, 0, 0)
		Call Sk_ModGlobalForDAO.Sk_SetModifyRights(Me, 0, False, Date.MinValue, "", "", False)
		Call System.Windows.Forms.Application.DoEvents()

		' Passing True lets Binddistrictname treat Combo7 accordingly while the record is freshly
		' loaded.
		Call selectHQtr(True)

		Call System.Windows.Forms.Application.DoEvents()
	End Sub
	''' <summary>
	''' Finds the invoice in Mytable305 through index sale1 and reads its headqtr value, with null
	''' treated as 0. It then rebinds the district list and looks up the district's name. Combo7 is
	''' selected on the first item that matches, ignoring case. If nothing matches, or any exception
	''' is raised, Combo7 is left unchanged.
	''' </summary>
	Public Sub selectHQtr(Optional combo7True As Boolean = False)
		Try

			Dim tempstr As String = String.Empty
			Dim tempHeadQtr As String
			' chk is a shared variable, so it also ends up holding the current invoice number.
			chk = Text5.Text
			tempstr = chk
			tempHeadQtr = 0
			Mytable305.Index = "sale1"
			Mytable305.Seek("=", tempstr)
			If Mytable305.NoMatch = False Then
				If IsDBNull(Mytable305.Fields("headqtr").Value) = False Then
					tempHeadQtr = Mytable305.Fields("headqtr").Value
				Else
					tempHeadQtr = 0
				End If
				Call Binddistrictname(Me, combo7True)  ' to show list of district
				Dim dt As DataTable = pmsFillDataTable("Select * from district order by districtname Asc", G_Con.ConnectionString)
				Dim dr() As DataRow
				' The district number is compared as quoted text in the DataTable filter.
				dr = dt.Select("districtno ='" & tempHeadQtr & "'")
				If dr.Length > 0 Then
					' The item text is built as name, three spaces, number. For example, "NORTH"
					' and 5 give "NORTH   5", which must match the Combo7 list text exactly, apart
					' from case.
					Dim headQtrName As String = dr(0).Item("districtname").ToString.Trim + "   " + dr(0).Item("districtno").ToString.Trim
					Dim j As Double = 0
					If Combo7.Items.Count > 0 Then
						For j = 0 To Combo7.Items.Count - 1
							If UCase(VB6.GetItemString(Combo7, CInt(j))) = UCase(headQtrName) Then
								Combo7.SelectedIndex = CInt(j)
								System.Windows.Forms.Application.DoEvents()
								Exit For
							End If
						Next
					End If
				Else
				End If
			End If
		Catch ex As Exception

		End Try
	End Sub
	Private Sub Text5_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text5.Enter
		On Error Resume Next
		Call TextSelect(Text5)

		Text5.BackColor = System.Drawing.Color.Lime
		selectHQtr()
	End Sub

	Private Sub Text5_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
		On Error Resume Next
		Dim tempName As String = String.Empty

		' And binds tighter than Or, so this fires on Ctrl+D or on F11 alone. Either key replaces
		' Text5 with the number from SKP_NewLRNo.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F11 Then
			Text5.Text = SKP_NewLRNo(Text5.Text, "invno", "Sample")
		End If

		' Escape confirms the number. A blank number, a number reserved by another user (named
		' through tempName), or a failed invoice lock all keep focus in Text5. On success, Text91
		' takes the number and focus moves to Combo2.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If Trim(Text5.Text) = "" Then
				MsgBox("Sorry! Invoice No is required!", MsgBoxStyle.Critical, "Invalid Inv No") : Text5.Focus()
			Else

				If Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Text5, "invno", "", "sample", Db, tempName, "", Me.Handle.ToInt32) = False Then
					MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & tempName & " ???", vbInformation)
					Text5.Focus()
				Else
					If Not SampleEnsureFullInvoiceLock(Me) Then
						Text5.Focus()
					Else
						Text91.Text = Text5.Text.Trim
						Combo2.Focus()
					End If
				End If
			End If
		End If

	End Sub

	Private Sub Text5_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
		On Error Resume Next
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
		End If
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text5_KeyUp(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyUp
		On Error Resume Next
		Dim tempName As String = String.Empty
		Dim tempStrRet As String = String.Empty

		Dim sTsql As String = String.Empty

		Dim fldList As String
		Dim sTstr As String
		Dim Tname As String

		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
			pmsessgballSample.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text5, "", "invno", "", "sample", Db, Text6.Text, "invdate", 0, 0, 0, Text91.Text, 0, "",
			Me.Handle.ToInt32, False)
		End If

		If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
			' The mask is cleared before the text, so the empty value is accepted. It is then
			' restored and today's date is written as dd/MM/yyyy.
			Text6.Mask = ""
			Text6.Text = ""
			Text6.Mask = "##/##/####"
			Text6.Text = Format(Today, "dd/MM/yyyy")
		End If


		fldList = "" : sTstr = "" : Tname = ""
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then ' Choose Invoice No Title
			' Each of the three comma lists has six entries, one for each column that sTsql
			' returns.
			fldList = "INVNO,INV.DATE,MGT. PERSONAL,GROSS,NO. OF ITEMS,TOTAL AMT"

			sTstr = "1000,1200,2500,1500,800,1500"

			Tname = "1,1,1,7,7,7"

			' The comboascdsc setting chooses the sort direction. val(INVNO) sorts numerically, so
			' "9" comes before "10".
			If Mytable328.Fields("comboascdsc").Value = True Then ' Inv No Ascending And Descending
				sTsql = "SELECT  SAMPLE.INVNO,format(SAMPLE.INVDATE,'dd/MM/yyyy') as INVDATE,PARTY.PNAME, format(SAMPLE.gross,'#########0.00'), SAMPLE.noitem, format(SAMPLE.TOTAL,'#########0.00')  FROM SAMPLE left join party on SAMPLE.pcode = party.pcode order by val(INVNO) asc"
			Else
				sTsql = "SELECT  SAMPLE.INVNO,format(SAMPLE.INVDATE,'dd/MM/yyyy') as INVDATE,PARTY.PNAME, format(SAMPLE.gross,'#########0.00'), SAMPLE.noitem, format(SAMPLE.TOTAL,'#########0.00')  FROM SAMPLE left join party on SAMPLE.pcode = party.pcode order by val(INVNO) DESC"
			End If

			tempStrRet = Sk_ModSelection.Sk_MultiColSelectionWindow(Text5, sTsql, G_Con, Text6, fldList, sTstr, Tname, 0, 0, Nothing, "SAMPLE INVOICE SELECTION", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 1, False, "MS Sans Serif;10;0;0;0;1", "")

			' After a pick from the selection window, the chosen number is checked again for a
			' reservation by someone else.
			If Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Text5, "invno", "", "sample", Db, tempName, "", "") = False Then
				MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & tempName & " ???", vbInformation)
				Text5.Focus()
			End If
		End If

		' This runs on every key released, not only F2, so F2 reaches it a second time.
		pmsessgballSample.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text5, "", "invno", "", "sample", Db, Text6.Text, "invdate", 0, 0, 0, Text91.Text, 0, "",
			Me.Handle.ToInt32, False)

		tempName = Nothing
		tempStrRet = Nothing
		sTsql = Nothing


		fldList = Nothing : sTstr = Nothing : Tname = Nothing

		System.Windows.Forms.Application.DoEvents()

		' The headquarters district in Combo7 is refreshed after every key release in Text5.
		selectHQtr()
	End Sub

	Private Sub Text5_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text5.Leave
		On Error Resume Next
		' In Accept mode the number is meant to be new. If a saved record already has it, the user
		' is told and focus moves to Text26.
		If Command2.Text = "&Accept" Then
			Mytable305.Index = "sale1"
			Mytable305.Seek("=", Text5.Text.Trim())
			If Mytable305.NoMatch = False Then MsgBox("Rec. No. Already Exist ") : Text26.Focus()
		End If

		Call System.Windows.Forms.Application.DoEvents()
		selectHQtr()
	End Sub

	Private Sub Text5_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
		On Error Resume Next
		' P_Cl receives the name of whoever holds the reservation. On failure, Accept mode
		' requests another number from JK_NewMultiSeriesNo_All, while other modes only set
		' Text5.Tag to "1".
		If Sk_ModGlobalForDAO.Sk_MultiStrNoCreatableDAO(Text5, "invno", "", "sample", Db, P_Cl, "", Me.Handle.ToInt32) = False Then
			MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & P_Cl & " ???", vbInformation) : eventArgs.Cancel = True
			If Command2.Text.ToUpper = "&ACCEPT" Then
				pmsessgballSample.JK_NewMultiSeriesNo_All(Text5, "", Text6.Text, Text91.Text, "sample", "invno", "invdate", False, 0,
				Me.Handle.ToInt32, 0)
			Else
				Text5.Tag = "1"
			End If
		Else
			' A number that is free still needs the full invoice lock. Without the lock validation
			' is cancelled, and with it Text91 records the number as claimed.
			If Not SampleEnsureFullInvoiceLock(Me) Then eventArgs.Cancel = True : Return
			Text91.Text = Text5.Text.Trim
		End If


	End Sub

	Private Sub Text50_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text50.Enter
		On Error Resume Next
		Call TextSelect(Text50)

	End Sub

	Private Sub Text50_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text50.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub

	Private Sub Text50_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text50.Validating
		On Error Resume Next
		Dim DCode As Integer
		Dim LockDoneNow As Boolean

		' Text that is not a date passes only when IsMaskDateBlank reports the mask is empty. A
		' real date is checked by DateCheck, where code 1 cancels, and is reformatted through
		' DateFormat in either case.
		If Not IsDate(Text50.Text) Then
			LockDoneNow = IsMaskDateBlank(Text50)
			If Not LockDoneNow Then
				eventArgs.Cancel = True
				Text50.Focus()
			End If
		Else
			DCode = DateCheck(Text50)
			If DCode = 1 Then eventArgs.Cancel = True
			Text50.Text = DateFormat(Text50)
		End If

		DCode = 0 : LockDoneNow = False
	End Sub

	Private Sub Text51_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text51.KeyDown
		On Error Resume Next
		Call Keyb(eventArgs)

	End Sub

	Private Sub Text51_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)

	End Sub
End Class
