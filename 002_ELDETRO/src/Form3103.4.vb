' Event handlers for a data-entry form that edits records of the "surplus" table. Text5 holds the
' record number and Text6 its date. TextPrd picks a product, and Text8, Text9 and Text51 hold the
' line detail for it. Text5's Escape, Validating and F2 paths each run the DAO helpers in the same
' order: check that the number can be taken by this form, then save it, then optionally reload an
' existing record. Product lookups pass through shared state: Text70's text is copied into
' TextPrd.AccessibleDescription, and the Leave, LostFocus and Validating handlers seek
' pms.Mytable8 with that key. Focused fields are painted lime and turned white again on leaving.
Imports DateFormatDll

Partial Class Form3103
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Escape runs the same chain as Text5_Validating. If the number cannot be created, a message
	''' is shown and focus stays in Text5. If it can be created and SK_SavemultiIntSnoDAO returns
	''' True, focus moves on: to List1 when it has rows, otherwise to TextPrd.
	''' </summary>
	Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
		On Error Resume Next
		Dim reservation As String = String.Empty
		' The machine name is passed as the reservation identity, and the same variable is shown
		' in the message when the number is refused.
		reservation = My.Computer.Name.ToString
		If eventArgs.KeyCode = Keys.Escape Then
			' The form's window handle, as a decimal string, is passed to every DAO helper here
			' and in the other Text5 handlers.
			If Sk_ModGlobalForDAO.Sk_MultiIntNoCreatableDAO(Text5, "Invno", "", "surplus", pms.Db, reservation, "", CStr(MyBase.Handle.ToInt32)) = False Then
				MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & reservation & " ???", MsgBoxStyle.Information)
				Text5.Focus()
			Else
				If Sk_ModGlobalForDAO.SK_SavemultiIntSnoDAO(Text5, "Invno", "surplus", pms.Db, CStr(MyBase.Handle.ToInt32)) = True Then
					' When Check3 is checked, the form is cleared and the record for Text5 is read
					' back. Check3 is then unchecked, so later Escape or Validating passes do not
					' reload over the user's edits.
					If (Check3.CheckState = CheckState.Checked) Then
						SurplusClear(Me)
						SurplusEditRead(Text5.Text, pmsFrmOtherInfoSurplus, Me)
						Check3.CheckState = CheckState.Unchecked
					End If
					If List1.Items.Count > 0 Then
						List1.Focus()
					Else
						TextPrd.Focus()
					End If
				End If
			End If
		End If
		reservation = Nothing
	End Sub
	
	Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		
	End Sub
	
	''' <summary>
	''' KeyUp makes sure Text6 holds a date, opens the record picker on F2, and resets the date on
	''' Insert. SK_PrevMultiStrSnoDAOAll is called for every key released.
	''' </summary>
	Private Sub Text5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyUp
		On Error Resume Next
		' Any value IsDate rejects, including an empty mask, is replaced by today's date in
		' dd/MM/yyyy form.
		If IsDate(Text6.Text) = False Then
			Text6.Text = Format(Today, "dd/MM/yyyy")
		End If
		Dim myreservation As String = String.Empty
		myreservation = My.Computer.Name.ToString
		Dim condstr1 As String = String.Empty
		Dim condstrformat As String
		Dim condstrwidth As String
		Dim condstralign As String
		If eventArgs.KeyCode = Keys.F2 Then
			
			pmsessgballSurplus.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text5, "", "Invno", "", "surplus", pms.Db, Text6.Text, "invdate", 0, 0, 0, Text78.Text, Nothing, "", CStr(Me.Handle.ToInt32), False)
		End If
		condstrformat = String.Empty
		condstrwidth = String.Empty
		condstralign = String.Empty
		If eventArgs.KeyCode = Keys.F2 Then
			' The three comma lists line up by position with the five selected columns. For
			' example, the third column (gross) gets width 2000 and align code 7, and the first
			' (INVNO) gets width 2000 and align code 1.
			condstrformat = "INVNO,DATE ,GROSS,NO. OF ITEMS,CALCULATION ON"
			condstrwidth = "2000,2000,2000,2000,2000"
			condstralign = "1,1,7,7,1"
			
			' The "comboascdsc" parameter picks the sort order. True lists the numbers ascending;
			' otherwise "invno desc" puts the highest numbers first.
			If (GetParameterDataTable("comboascdsc", False, 0) = True) Then
				' The gross value is formatted to two decimals in the query itself, so 1234.5
				' shows as 1234.50 in the picker.
				condstr1 = "SELECT SURPLUS.INVNO, format(SURPLUS.INVDATE,'dd/MM/yyyy') As INVDATE, format(SURPLUS.gross,'#########0.00'), SURPLUS.noitem, SURPLUS.calculationon FROM SURPLUS Order By invno,invdate"
			Else
				condstr1 = "SELECT SURPLUS.INVNO, format(SURPLUS.INVDATE,'dd/MM/yyyy') As INVDATE, format(SURPLUS.gross,'#########0.00'), SURPLUS.noitem, SURPLUS.calculationon FROM SURPLUS Order By invno desc ,invdate"
			End If
			
			' Text5 and Text6 are passed as the picker's target controls, and the window title is
			' "SURPLUS EXISTING RECORDS".
			Call Sk_MultiColSelectionWindow(Text5, condstr1, pms.G_Con, Text6, condstrformat, condstrwidth, condstralign, 0, 0, Nothing, "SURPLUS EXISTING RECORDS", 1, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
			' The picked number goes through the same creatable check as typed input. The user is
			' warned and sent back to Text5 if it is refused.
			If Sk_ModGlobalForDAO.Sk_MultiIntNoCreatableDAO(Text5, "invno", "", "surplus", pms.Db, myreservation, "", CStr(Me.Handle.ToInt32)) = False Then
				MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & myreservation & " ???", MsgBoxStyle.Information)
				Text5.Focus()
			End If
			
		End If
		
		' This call runs for every key, so on F2 it runs twice: once before the picker and once
		' after it, with whatever number the picker left in Text5.
		pmsessgballSurplus.SK_PrevMultiStrSnoDAOAll(Me, eventArgs.KeyCode, Text5, "", "Invno", "", "surplus", pms.Db, Text6.Text, "invdate", 0, 0, 0, Text78.Text, Nothing, "", CStr(Me.Handle.ToInt32), False)
		If eventArgs.KeyCode = Keys.Insert Then
			' The mask is removed before the text is cleared, so the box empties completely. The
			' ##/##/#### mask is then put back and today's date written in.
			Text6.Mask = ""
			Text6.Text = ""
			Text6.Mask = "##/##/####"
			Text6.Text = Format(Today, "dd/MM/yyyy")
			' JK_AcceptAll runs only when Insert is pressed on a blank or whitespace-only Text5.
			If Text5.Text.Trim.Length = 0 Then
				pmsessgballSurplus.JK_AcceptAll(Text5.Text, "surplus", CStr(Me.Handle.ToInt32))
			End If
		End If
		myreservation = vbNullString
		condstr1 = vbNullString
		condstrformat = vbNullString
		condstrwidth = vbNullString
		condstralign = vbNullString
	End Sub
	
	Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
		On Error Resume Next
		Text5.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' Cancelling keeps focus in Text5. That happens when the number is refused, when the save
	''' fails, or when the text is not numeric.
	''' </summary>
	Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
		On Error Resume Next
		Dim reservation As String = String.Empty
		reservation = My.Computer.Name.ToString
		If Sk_ModGlobalForDAO.Sk_MultiIntNoCreatableDAO(Text5, "invno", "", "surplus", pms.Db, reservation, "", CStr(MyBase.Handle.ToInt32)) = False Then
			MsgBox("Please Try Other Reg No !!!" & Chr(13) & "Reg No Reserved By " & reservation & " ???", MsgBoxStyle.Information)
			eventArgs.Cancel = True
		Else
			If Sk_ModGlobalForDAO.SK_SavemultiIntSnoDAO(Text5, "invno", "surplus", pms.Db, CStr(MyBase.Handle.ToInt32)) = False Then
				eventArgs.Cancel = True
			Else
				' The optional reload of an existing record runs only after the number has been
				' saved.
				If Check3.CheckState = -1 Then
					SurplusClear(Me)
					SurplusEditRead(Text5.Text, pmsFrmOtherInfoSurplus, Me)
					Check3.CheckState = CheckState.Unchecked
				End If
			End If
		End If
		' The index is set whatever the outcome of the checks above.
		pms.Mytable3103.Index = "sale1"
		' The numeric test runs last, so the creatable and save calls above see the raw text
		' first. A value such as "12a" still reaches them before it is rejected here.
		If Not IsNumeric(Text5.Text) Then
			eventArgs.Cancel = True
			Exit Sub
		End If
	End Sub
	
	Private Sub Text51_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Enter
		On Error Resume Next
		Text51.SelectAll()
		Text51.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text51_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
	End Sub
	
	Private Sub Text51_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Leave
		Text51.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
		On Error Resume Next
		' The tooltip shows the date typed in Text6 in long-date form.
		ToolTip1.SetToolTip(Text6, Format(Text6.Text, "long date"))
	End Sub
	
	Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
		On Error Resume Next
		Text6.SelectAll()
		Text6.BackColor = System.Drawing.Color.Lime
		' Entering the date box calls SK_PrevMultiIntSnoDAO with the current number and date,
		' keyed on the Invno and Invdate columns.
		Sk_ModGlobalForDAO.SK_PrevMultiIntSnoDAO(eventArgs, Text5, "Invno", "", "surplus", pms.Db, Text6.Text, "Invdate", 0)
	End Sub
	
	Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
	End Sub
	
	Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
		Text6.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' The text is normalised first. An unparseable date cancels only when the mask is not blank,
	''' so an empty date may be left. A parseable date is cancelled when DateCheck returns 1, and is
	''' rewritten through pms.DateFormat either way.
	''' </summary>
	Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
		On Error Resume Next
		Dim mdcy As Integer
		Dim mIsMaskDateblank As Boolean
		
		Text6.Text = PmsUtl.Sk_MaskDateConversion(Text6.Text)
		If Not IsDate(Text6.Text) Then
			mIsMaskDateblank = IsMaskDateBlank(Text6)
			If mIsMaskDateblank = False Then
				eventArgs.Cancel = True
				Text6.Focus()
			End If
		Else
			mdcy = pms.DateCheck(Text6)
			If mdcy = 1 Then
				eventArgs.Cancel = True
			End If
			Text6.Text = pms.DateFormat(Text6)
		End If
		mdcy = 0
		mIsMaskDateblank = False
	End Sub
	
	Private Sub Text70_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text70.TextChanged
		On Error Resume Next
		' TextPrd's AccessibleDescription carries the product key that the TextPrd Leave,
		' LostFocus and Validating handlers seek in Mytable8.
		TextPrd.AccessibleDescription = Text70.Text
	End Sub
	
	Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
		On Error Resume Next
		Text8.SelectAll()
		Text8.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		' Each typed character is replaced by whatever KeyValidate returns for its character code.
		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
	End Sub
	
	Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
		On Error Resume Next
		' Totals are recalculated on every exit from Text8, whether or not the value changed.
		SurplusCalTotal(Me)
		Text8.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' A blank Text8 is allowed and non-numeric text is rejected. A negative number is also
	''' rejected, so "-3" cancels. A valid number such as "5" is rewritten by pms.DecimalUpto24.
	''' </summary>
	Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
		On Error Resume Next
		If Not IsNumeric(Text8.Text) Then
			If Text8.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		Else
			If Val(Text8.Text) < 0 Then
				eventArgs.Cancel = True
			Else
				Text8.Text = pms.DecimalUpto24(Text8)
			End If
		End If
	End Sub
	
	Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
		On Error Resume Next
		Text9.SelectAll()
		Text9.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
	End Sub
	
	Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
		Text9.BackColor = System.Drawing.Color.White
	End Sub
	
	''' <summary>
	''' Text9 only needs to be blank or numeric; unlike Text8, it has no sign check and no
	''' reformatting.
	''' </summary>
	Private Sub Text9_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text9.Validating
		On Error Resume Next
		If Not IsNumeric(Text9.Text) Then
			If Text9.Text.Trim.Length > 0 Then
				eventArgs.Cancel = True
			End If
		End If
	End Sub
	
	''' <summary>
	''' Entering TextPrd clears the detail fields. Check8 acts as a one-shot gate: while it is
	''' unchecked, it is set, the grid is hidden, and the product browser opens once.
	''' </summary>
	Private Sub TextPrd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Enter
		On Error Resume Next
		TextPrd.SelectAll()
		TextPrd.BackColor = System.Drawing.Color.Lime
		Text13.Text = ""
		Text21.Text = ""
		Text43.Text = ""
		Text23.Text = ""
		Text8.Text = ""
		Text51.Text = ""
		Dim ff As Integer
		If Check8.CheckState = CheckState.Unchecked Then
			
			MSHFlexGrid2.Visible = False
			Check8.CheckState = CheckState.Checked
			' A product name passed from the master form is used once and then cleared, so it is
			' not reapplied on the next entry.
			If pms.NewProductNameFromMasterCalling <> "" Then
				TextPrd.Text = pms.NewProductNameFromMasterCalling
			End If
			pms.NewProductNameFromMasterCalling = ""
			Dim prodselectionall As String = String.Empty
			prodselectionall = GetParameterDataTable("prodselection", False, 0)
			ff = asBrowsProduct("SURPLUS", P_ProdForm, TextPrd, Text70, Text13, Nothing, P_PrdCount, 1, True, "", "SURPLUS", "", 0, JK_ProdForm, "")
			' A row is added to the grid only when asBrowsProduct returns 0.
			If ff = 0 Then
				SurplusGridAdd(Me)
			End If
			Check9.CheckState = CheckState.Checked
			
		End If
		ff = 0
		
	End Sub
	
	Private Sub TextPrd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextPrd.KeyDown
		On Error Resume Next
		' And binds tighter than Or, so this reads as (Ctrl+A) or F9. Either one moves to List1
		' and selects its first item.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.A And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
			List1.Focus()
			List1.SetSelected(0, True)
		End If
		Keyb(eventArgs)
		
	End Sub
	
	Private Sub TextPrd_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TextPrd.KeyPress
		On Error Resume Next
		Dim chk1 As Integer
		Dim er As String = String.Empty
		' On Enter, a blank TextPrd opens the product browser first. Both branches then resolve
		' the product name and add to the grid, and SurplusGridAdd is called once more after the
		' If.
		If Asc(eventArgs.KeyChar) = 13 Then
			If LTrim(RTrim(TextPrd.Text)) = "" Then
				chk1 = 1
				chk1 = GetParameterDataTable("prodselection", False, 0)
				Dim chk As Integer = asBrowsProduct("SURPLUS", P_ProdForm, TextPrd, Text70, Text13, Nothing, P_PrdCount, 1, True, "", "SURPLUS", "", 0, JK_ProdForm, "")
				er = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
				SurplusGridAdd(Me)
			Else
				
				er = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
				SurplusGridAdd(Me)
			End If
			SurplusGridAdd(Me)
		ElseIf Asc(eventArgs.KeyChar) = 27 Then
			If DrpCm = True Then
				DrpCm = False
			Else
				If List1.Items.Count > 0 Then
					Command2.Focus()
				Else
					Command3.Focus()
				End If
			End If
		End If
		er = vbNullString
		chk1 = 0
	End Sub
	
	Private Sub TextPrd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TextPrd.Leave
		Dim ff, pc, cs As String
		ff = String.Empty
		pc = String.Empty
		cs = String.Empty
		TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
		Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
		cs = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
		pc = TextPrd.Text
		' A blank product exits before the seek, leaving Text51 as TextPrd_Enter cleared it.
		If pc = "" Then
			Exit Sub
		End If
		ff = TextPrd.AccessibleDescription
		pms.Mytable8.Index = "product1"
		' The key is converted with Val before the seek. When the key is found, Text51 shows the
		' pack sizes, so pack1 10 and pack2 6 give "10 X 6".
		pms.Mytable8.Seek("=", Val(ff))
		If Not pms.Mytable8.NoMatch Then
			Text51.Text = pms.Mytable8.Fields("pack1").Value.ToString.Trim & " X " & pms.Mytable8.Fields("pack2").Value.ToString.Trim
		End If
		cs = vbNullString
		pc = vbNullString
		ff = vbNullString
	End Sub
	
	Private Sub TextPrd_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TextPrd.Validating
		On Error Resume Next
		
		Dim ff, pc, vd As String
		ff = String.Empty
		pc = String.Empty
		vd = String.Empty
		vd = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
		pms.Mytable8.Index = "product1"
		pc = TextPrd.Text.Trim
		If pc = "" Then
			Exit Sub
		End If
		ff = TextPrd.AccessibleDescription
		' When no product matches the key, "Invalid Entry" is shown and focus stays in TextPrd. A
		' blank TextPrd skips the seek.
		pms.Mytable8.Seek("=", ff)
		If pms.Mytable8.NoMatch Then
			MsgBox("Invalid Entry")
			eventArgs.Cancel = True
		Else
		End If
		ff = vbNullString
		pc = vbNullString
		vd = vbNullString
		
	End Sub
	
	Private Sub Command1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Leave
		On Error Resume Next
		Command1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	''' <summary>
	''' LostFocus repeats the TextPrd_Leave lookup, so Text51 is filled on both events.
	''' </summary>
	Private Sub TextPrd_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextPrd.LostFocus
		On Error Resume Next
		Dim ff, pc, cs As String
		ff = String.Empty
		pc = String.Empty
		cs = String.Empty
		TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
		Label14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0E0FF)
		
		cs = pms.ProductShowPno1PNameFindTxt(TextPrd, False)
		pc = TextPrd.Text
		If pc = "" Then
			Exit Sub
		End If
		ff = TextPrd.AccessibleDescription
		pms.Mytable8.Index = "product1"
		pms.Mytable8.Seek("=", Val(ff))
		If pms.Mytable8.NoMatch = False Then
			' Str puts a leading space before a positive number, and LTrim/RTrim strip it: Str(10)
			' gives " 10", which becomes "10".
			Text51.Text = LTrim(RTrim(Str(pms.Mytable8.Fields("pack1").Value))) & " X " & LTrim(RTrim(Str(pms.Mytable8.Fields("pack2").Value)))
		End If
		cs = vbNullString
		ff = vbNullString
		pc = vbNullString
	End Sub
	
	''' <summary>
	''' Several controls forward their KeyDown events unchanged to Keyb.
	''' </summary>
	Private Sub Text6_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
		On Error Resume Next
		Keyb(e)
	End Sub
	
	Private Sub cmdAddlInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdAddlInfo.KeyDown
		On Error Resume Next
		Keyb(e)
	End Sub
	
	Private Sub Text51_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text51.KeyDown
		On Error Resume Next
		Keyb(e)
	End Sub
	
	Private Sub Text13_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text13.TextChanged
	End Sub
	
	Private Sub Text13_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
		On Error Resume Next
		Keyb(e)
	End Sub
	
	Private Sub Text21_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
		On Error Resume Next
		Keyb(e)
	End Sub
	
	Private Sub Text43_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text43.KeyDown
		On Error Resume Next
		Keyb(e)
	End Sub
End Class
