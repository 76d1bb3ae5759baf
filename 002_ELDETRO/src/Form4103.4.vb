' Handles keyboard, mouse, focus and validation events for a replacement-out entry form. A set of
' parallel list boxes follows List1's selection row by row, and text boxes turn lime on entry and
' white on leave. Numeric and date fields are checked in Validating handlers that set Cancel to
' keep focus in the field. Enter in List1 or Text13 calls shared routines that take the form
' itself (ReplaceOutListProdAddUp, ReplaceOutGridAdd, DiscountMasterReplaceIn), and any text
' change in Text11 or Text12 reruns ReplaceOutCalTotal. Every handler runs under On Error Resume
' Next, so a failing statement is skipped and the rest of the handler still runs.
Imports systemColor = System.Drawing.Color
Imports System.Windows.Forms
Imports System.Drawing
Imports System
Imports DateFormatDll.Module1
Imports PMS.Sk_ModTorvotia
Imports ADODB
Imports System.ComponentModel
Imports PMS.Sk_ModColorDll
Imports pmsProject.pmsTools
Imports Microsoft.Office.Interop
Imports pmsClosing.clsCompanyPasswordEncryption
Imports pmsUCMultiUnit
Imports pmsClosing.clsEncryptDecrypt_string
Imports ICSharpCode.SharpZipLib.Zip
Imports Newtonsoft.Json
Imports pmsClosing.ModCommon
Imports pmsClosing.pmsClsMultiUnit_UC
Imports pmsGstDll.pmsBillWindowText
Imports PmsPartyModification.frmParty_modification
Imports PmsSmFullEss.clsSmFullEssFun
Imports PmsSmFullEss.pmsConvert
Imports pmsGstDll


Partial Friend Class Form4103
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Keeps sixteen other list boxes and listposition on the same row as List1. KeyDown arrives
	''' before List1 moves its own selection, so id is still the old row and the others are set one
	''' step ahead: from row 2, Down puts them all on row 3. At the last row, id + 1 is out of
	''' range; the error is skipped and those lists stay put. At row 0, Up sets -1, which clears
	''' their selection.
	''' </summary>
	Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
		On Error Resume Next
		Dim id As Integer
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
			id = List1.SelectedIndex
			List3.SelectedIndex = id + 1
			List7.SelectedIndex = id + 1
			List4.SelectedIndex = id + 1
			List2.SelectedIndex = id + 1
			List5.SelectedIndex = id + 1
			List8.SelectedIndex = id + 1
			List9.SelectedIndex = id + 1
			List10.SelectedIndex = id + 1
			List13.SelectedIndex = id + 1
			List11.SelectedIndex = id + 1
			List12.SelectedIndex = id + 1
			List16.SelectedIndex = id + 1
			List15.SelectedIndex = id + 1
			List17.SelectedIndex = id + 1
			List6.SelectedIndex = id + 1
			List21.SelectedIndex = id + 1
            listposition.SelectedIndex = id + 1
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			id = List1.SelectedIndex
			List3.SelectedIndex = id - 1
			List7.SelectedIndex = id - 1
			List4.SelectedIndex = id - 1
			List2.SelectedIndex = id - 1
			List5.SelectedIndex = id - 1
			List8.SelectedIndex = id - 1
			List9.SelectedIndex = id - 1
			List10.SelectedIndex = id - 1
			List13.SelectedIndex = id - 1
			List11.SelectedIndex = id - 1
			List12.SelectedIndex = id - 1
			List16.SelectedIndex = id - 1
			List15.SelectedIndex = id - 1
			List17.SelectedIndex = id - 1
			List6.SelectedIndex = id - 1
			List21.SelectedIndex = id - 1
            listposition.SelectedIndex = id - 1
		End If
		' And binds tighter than Or, so this reads (Ctrl And A) Or F9: Ctrl+A, or F9 on its own,
		' sends focus to txtPrd.
		If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.A Or eventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
			txtPrd.Focus()
		End If
		id = 0
	End Sub
	''' <summary>
	''' Enter (13) hands the selected row to ReplaceOutListProdAddUp. Escape (27) moves on to
	''' Command2 when the list has rows and to Command3 when it is empty.
	''' </summary>
	Private Sub List1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles List1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Then
			ReplaceOutListProdAddUp(Me)
		ElseIf KeyAscii = 27 Then 
			If List1.Items.Count > 0 Then
				Command2.Focus()
			Else
				Command3.Focus()
			End If
		End If
		' KeyAscii is never changed here, so the key passes through unless it was already Chr(0).
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
	End Sub
	''' <summary>
	''' The balloon tip is rebuilt and shown again on every mouse move over the list.
	''' </summary>
	Private Sub List1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles List1.MouseMove
		On Error Resume Next
		Dim tipStr As String = String.Empty
		tipStr = "1.Double Click Or Enter To Select The Product For Modification" & vbCr & " 2.Up & Down Arrow Key To Move" & vbCr & " 3. Press F9 Or Ctrl+A -To Cursor Move Up Or Down."
		ShowToolTip(List1.Handle.ToInt32, tipStr, "Replacement Out Entry", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
		tipStr = Nothing
	End Sub
	''' <summary>
	''' Escape with no modifier hides MSHFlexGrid1 and unlocks the entry controls. Each block below
	''' that finds its control locked also unlocks every control checked after it. The later checks
	''' then find nothing to do, so focus lands on the first locked control in the order txtPrd,
	''' txtParty, Text8, Combo10.
	''' </summary>
	Private Sub MSHFlexGrid1_KeyUpEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyUpEvent) Handles MSHFlexGrid1.KeyUpEvent
		Dim KeyCode As Short = eventArgs.keyCode
		Dim Shift As Short = eventArgs.shift
		On Error Resume Next
		If KeyCode = 27 And Shift = 0 Then
			If txtPrd.Enabled = False Then
				txtPrd.Enabled = True
				txtPrd.Focus()
				If txtParty.Enabled = False Then
					txtParty.Enabled = True
				End If
				If Text8.ReadOnly = True Then
					Text8.ReadOnly = False
				End If
				If Combo10.Enabled = False Then
					Combo10.Enabled = True
				End If
			End If
			If txtParty.Enabled = False Then
				txtParty.Enabled = True
				txtParty.Focus()
				If txtPrd.Enabled = False Then
					txtPrd.Enabled = True
				End If
				If Text8.ReadOnly = True Then
					Text8.ReadOnly = False
				End If
				If Combo10.Enabled = False Then
					Combo10.Enabled = True
				End If
			End If
			If Text8.ReadOnly = True Then
				Text8.ReadOnly = False
				Text8.Focus()
				If txtPrd.Enabled = False Then
					txtPrd.Enabled = True
				End If
				If txtParty.Enabled = True Then
					txtParty.Enabled = True
				End If
				If Combo10.Enabled = False Then
					Combo10.Enabled = True
				End If
			End If
			If Combo10.Enabled = False Then
				Combo10.Enabled = True
				Combo10.Focus()
				If txtPrd.Enabled = False Then
					txtPrd.Enabled = True
				End If
				If txtParty.Enabled = True Then
					txtParty.Enabled = True
				End If
				If Combo10.Enabled = False Then
					Combo10.Enabled = True
				End If
			End If
			MSHFlexGrid1.Visible = False
		End If
	End Sub
	''' <summary>
	''' Each Enter handler selects the whole text so typing replaces it, and marks the field lime;
	''' the matching Leave handler sets it back to white.
	''' </summary>
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		On Error Resume Next
		Text1.SelectAll()
		Text1.BackColor = systemColor.Lime
	End Sub
	''' <summary>
	''' KeyAscii is read before KeyF runs and written back afterwards, so any change KeyF makes to
	''' KeyChar is overwritten. A Handled flag that KeyF sets stays in place.
	''' </summary>
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		On Error Resume Next
		Text1.BackColor = systemColor.White
	End Sub
	Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
		On Error Resume Next
		Text10.SelectAll()
		Text10.BackColor = systemColor.Lime
	End Sub
	Private Sub Text10_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		KeyF(eventArgs)
		' If KeyValidate returns 0, the character becomes Chr(0) and is marked handled, so the key
		' is dropped.
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
		On Error Resume Next
		Text10.BackColor = systemColor.White
	End Sub
	Private Sub Text10_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text10.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
        ' While the form is closing, the handler exits before assigning eventArgs.Cancel, so the
        ' field cannot hold focus and block the close.
        If isFormClosing = True Then Cancel = False : Exit Sub
		' Blank or whitespace-only text passes; any other text that is not numeric cancels and
		' keeps focus in the field.
		If IsNumeric(Text10.Text) = False Then
			If Text10.Text.Trim.Length > 0 Then Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	Private Sub Text11_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.TextChanged
		On Error Resume Next
		' Totals are recalculated on every keystroke, not only when the field is left.
		ReplaceOutCalTotal(Me)
	End Sub
	Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
		On Error Resume Next
		Text11.SelectAll()
		Text11.BackColor = systemColor.Lime
	End Sub
	Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		KeyF(eventArgs)
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
		On Error Resume Next
		Text11.BackColor = systemColor.White
	End Sub
	Private Sub Text11_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text11.MouseMove
		On Error Resume Next
		Dim tipStr As String = String.Empty
		tipStr = "Cash Discount In Percent For Calculation On (Net Amount + Tax Prod. Wise - Dis. Prod. Wise) "
		ShowToolTip(Text11.Handle.ToInt32, tipStr, "Replacement Out Entry", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
		tipStr = Nothing
	End Sub
	''' <summary>
	''' Accepts blank text or a number from -100 to 100 inclusive, then rewrites it with two
	''' decimals. For example, "12.5" becomes "12.50", and blank becomes "0.00" because Val("") is
	''' 0. A value such as 150 cancels and is left unformatted.
	''' </summary>
	Private Sub Text11_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text11.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If IsNumeric(Text11.Text) = False Then
			If Text11.Text.Trim.Length > 0 Then
				Cancel = True
				GoTo zz
			End If
		End If
		If Val(Text11.Text) > 100 Then
			Cancel = True
			GoTo zz
		End If
		If Val(Text11.Text) < -100 Then
			Cancel = True
			GoTo zz
		End If
		Text11.Text = Format(Val(Text11.Text), "########0.00")
zz: 
		eventArgs.Cancel = Cancel
	End Sub
	Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
		On Error Resume Next
		ReplaceOutCalTotal(Me)
	End Sub
	Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
		On Error Resume Next
		Text12.SelectAll()
		' When Text9 holds a positive amount, focus jumps on to Command1, so this field is
		' skipped.
		If Val(Text9.Text) > 0 Then Command1.Focus()
		Text12.BackColor = systemColor.Lime
	End Sub
	Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		KeyF(eventArgs)
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
		On Error Resume Next
		Text12.BackColor = systemColor.White
	End Sub
	Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
        If isFormClosing = True Then Cancel = False : Exit Sub
		If IsNumeric(Text12.Text) = False Then
			If Text12.Text.Trim.Length > 0 Then Cancel = True
		End If
		eventArgs.Cancel = Cancel
	End Sub
	Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
		On Error Resume Next
		Text13.SelectAll()
		' An empty Text13 sends the user back to txtPrd, so this field is reached only after a
		' product is picked.
		If Text13.Text.Trim.Length = 0 Then txtPrd.Focus()
		Text13.BackColor = systemColor.Lime
	End Sub
	Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		Dim tmp As String = String.Empty
		Dim id As Integer
		
		' Lowercase a–z (97–122) is shifted to uppercase by subtracting 32: "b" (98) becomes "B"
		' (66).
		If KeyAscii >= 97 And KeyAscii <= 122 Then
			KeyAscii = KeyAscii - 32
		End If
		
		' Double quote, apostrophe, comma and backquote are set to 0, so they are discarded at the
		' write-back below.
		If KeyAscii = 34 Or KeyAscii = 39 Or KeyAscii = 44 Or KeyAscii = 96 Then
			KeyAscii = 0
		End If
		Dim Facility7 As Object
		' With no product chosen, every key goes straight to the write-back and no row is added.
		If txtPrd.Text = "" Then
			GoTo n
		End If
		If KeyAscii = 13 Then
			If txtPrd.Text = "" Then
				txtParty.Focus()
				GoTo n
			End If
			
			' Enter adds the row with ReplaceOutGridAdd first. The discount from
			' DiscountMasterReplaceIn is then shown in Text14 with two decimals, and the product
			' record fills in the tax and rate fields.
			ReplaceOutGridAdd(Me)
			
			Facility7 = DiscountMasterReplaceIn(Me)
			Text14.Text = Format(Val(Facility7), "########0.00")
			tmp = txtPrd.Text.Trim
			If tmp = "" Then GoTo n
			' The product number comes from txtPno, not txtPrd. The record is found by seeking the
			' "Product1" index for that number, and nothing is filled when no record matches.
			id = Val(txtPno.Text)
			pms.Mytable8.Index = "Product1"
			pms.Mytable8.Seek("=", id)
			If Not pms.Mytable8.NoMatch = True Then
					Combo10.Text = pms.Mytable8.Fields("saletax").Value
					Text43.Text = pms.Mytable8.Fields("mrp").Value
					' Val turns the sale rate text into a number, so text that is not numeric
					' gives 0.
					Text8.Text = Val(pms.Mytable8.Fields("salerate").Value.ToString)
			End If
		End If
' All paths end here, so the uppercase or discarded character takes effect even when the Enter
' logic was skipped.
n: 
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
		id = 0
		tmp = Nothing
		id = 0
		Facility7 = Nothing
	End Sub
	Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
		On Error Resume Next
		Text13.BackColor = systemColor.White
	End Sub
	Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
		On Error Resume Next
		Text14.SelectAll()
	End Sub
	Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		KeyF(eventArgs)
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
		On Error Resume Next
		Text14.BackColor = systemColor.White
	End Sub
	Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
		If IsNumeric(Text14.Text) = False Then
			If Text14.Text.Trim.Length > 0 Then
				Cancel = True
			End If
		End If
		eventArgs.Cancel = Cancel
	End Sub
	Private Sub Text16_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Enter
		On Error Resume Next
		Text16.SelectAll()
		Text16.BackColor = systemColor.Lime
	End Sub
	Private Sub Text16_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
		On Error Resume Next
		' And binds tighter than Or, so F2 on its own already matches and any F2 combination,
		' Shift+F2 included, reaches GetNMaster. Insert and Ctrl+D do as well.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
			GetNMaster(eventArgs.KeyCode, eventArgs, Me, ActiveControl)
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
			' Shift+F2 also opens the narration lookup keyed by "replaceout" and "bank". It passes
			' Text16 and the length of its selected text, so this runs after GetNMaster for the
			' same key.
			SK_GetNarration_PMS("replaceout", "bank", Text16, Len(Text16.SelectedText), 0)
		End If
		' Keyb runs for every key, matched or not.
		Keyb(eventArgs)
	End Sub
	Private Sub Text16_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' Unlike Text13, only the apostrophe is stripped here; commas and double quotes are kept.
		' Letters are still forced to uppercase.
		If KeyAscii >= 97 And KeyAscii <= 122 Then
			KeyAscii = KeyAscii - 32
		End If
		If KeyAscii = 39 Then
			KeyAscii = 0
		End If
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text16_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text16.Leave
		On Error Resume Next
		Text16.BackColor = systemColor.White
	End Sub
	Private Sub Text17_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Enter
		On Error Resume Next
		Text17.SelectAll()
		Text17.BackColor = systemColor.Lime
	End Sub
	Private Sub Text17_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text17.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text17_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text17.Leave
		On Error Resume Next
		Text17.BackColor = systemColor.White
	End Sub
	Private Sub Text17_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text17.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
        If isFormClosing = True Then Cancel = False : Exit Sub
		Dim iStatus As Integer
		Dim msgText As String = String.Empty
		Dim DtHolStat As Boolean
		' The masked entry is converted to a date string before IsDate checks it.
		Text17.Text = Sk_MaskDateConversion(Text17.Text)
		msgText = Format(Text6.Text, "")
		
		' Text6's text is passed to SK_DateHolidayType before the date is checked.
		SK_DateHolidayType(msgText)
		If Not IsDate(Text17.Text) Then
			' An entry that is not a date is still accepted when IsMaskDateBlank reports the mask
			' as blank; otherwise the handler cancels and refocuses.
			DtHolStat = IsMaskDateBlank(Text17)
			If Not DtHolStat Then
				Cancel = True
				Text17.Focus()
			End If
		Else
			' A real date then goes through pms.DateCheck, where a status of 1 cancels. The text
			' is rewritten with pms.DateFormat whether or not it was cancelled.
			iStatus = pms.DateCheck(Text17)
			If iStatus = 1 Then Cancel = True
			Text17.Text = pms.DateFormat(Text17)
		End If
		eventArgs.Cancel = Cancel
		iStatus = 0
		DtHolStat = False
		msgText = Nothing
	End Sub
	Private Sub Text18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Enter
		On Error Resume Next
		Text18.SelectAll()
		Text18.BackColor = systemColor.Lime
	End Sub
	Private Sub Text18_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub Text18_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text18.Leave
		On Error Resume Next
		Text18.BackColor = systemColor.White
	End Sub
	Private Sub Text18_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text18.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		On Error Resume Next
        If isFormClosing = True Then Cancel = False : Exit Sub
		Dim DtHolStat As Boolean
		Dim msgText As String = String.Empty
		Text18.Text = Sk_MaskDateConversion(Text18.Text)
		msgText = Format(Text18.Text, "")
		
		SK_DateHolidayType(msgText)
		' As for Text17, an entry that is not a date is rejected unless the mask is blank.
		If Not IsDate(Text18.Text) Then
			DtHolStat = IsMaskDateBlank(Text18)
			If Not DtHolStat Then
				Cancel = True
				Text18.Focus()
			End If
		Else
			If Not IsMaskDateBlank(Text18) And Not IsMaskDateBlank(Text18) Then
				If CDate(Text18.Text) > CDate(Text18.Text) Then
                    MsgBox("          Please Check !!!" & vbCr & "Due Date Is Less Than Inv. Date.", MsgBoxStyle.OkOnly)
					Cancel = True
					GoTo vvv
				End If
				' A date that is not blank is rewritten in the standard display format; a blank
				' mask is left as typed.
				Text18.Text = pms.DateFormat(Text18)
			End If
		End If
vvv: 
		eventArgs.Cancel = Cancel
		DtHolStat = False
		msgText = Nothing
	End Sub
	Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
		On Error Resume Next
		Text19.SelectAll()
		Text19.BackColor = systemColor.Lime
	End Sub
	Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		On Error Resume Next
		' Here KeyValidate runs before KeyF, the reverse of the other numeric fields.
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii)
		KeyF(eventArgs)
		eventArgs.KeyChar = Chr(KeyAscii)
		If eventArgs.KeyChar = Chr(0) Then
			eventArgs.Handled = True
		End If
		' In sector 5, or when multi-unit is on, a digit key loads the multi-unit panel for the
		' product in txtPno. A key that KeyValidate turned into Chr(0) is not numeric and never
		' reaches the panel.
		If pms.sectorId = 5 Or useMultiUnit = 1 Then
			If IsNumeric(eventArgs.KeyChar) = True Then
				Dim check As String = String.Empty
				Dim productId As Integer = 0
				productId = Val(txtPno.Text)
				Dim multiUnit As New pmsClsMultiUnit_UC
                check = multiUnit.dmLoadMultiUnitPanelForRetail(Text19, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), productId, Text13.Text, dtMUnitrplout, False, lblpack.Text, Text8.Name, Text23.Name, Text19.Name, "F", txtMUnitShow)
				' A "Y" result marks the key handled, so the digit goes to the panel and is not
				' typed into Text19.
				If check = "Y" Then
					eventArgs.Handled = True
				End If
			End If
		End If
	End Sub
	
	Private Sub Text19_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyUp
		On Error Resume Next
		Dim bnos As Integer
		If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
			' Ctrl+D acts only when Val(Text19) + Val(Text23) is not a whole number, for example
			' 2.5 + 1 = 3.5.
			If Val(Text19.Text) + Val(Text23.Text) - Int(Val(Text19.Text) + Val(Text23.Text)) <> 0 Then
				' bnos is an Integer, so the fractional part of Text19 is rounded to a whole
				' number when stored.
				bnos = Val(Text19.Text) - Int(Val(Text19.Text))
				If bnos > 0 Then
					Text23.Text = Val(Text23.Text) + 1 - bnos
				End If
			End If
		End If
		bnos = 0
	End Sub
	Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
		On Error Resume Next
		Text19.BackColor = systemColor.White
	End Sub
End Class
