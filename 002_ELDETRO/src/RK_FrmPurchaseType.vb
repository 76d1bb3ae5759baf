' Windows form for keeping rows of the PurchaseType table, keyed by an integer serial number in
' txtsno and edited through txtPurchaseType. On load, txtsno is filled from SK_NewMultiIntSNo.
' Every change to txtsno runs SK_CheckMultiIntSno, SK_SavemultiIntSno and Rk_GetPurchaseTypeno in
' that order, so the other fields follow the chosen number. Command1 runs Rk_AcceptPurchaseTypeno,
' Command2 runs Rk_DeletePurchaseTypeno after a Yes answer, Command3 closes the form, and Escape
' on any of the three sends focus back to txtsno. Check1 is state shared across handlers: it is
' passed to the key validation helpers, and the Escape and Validating paths reload the record and
' clear it when it is checked. Each handler uses On Error Resume Next, so a failing statement is
' skipped and the next one still runs.
Option Strict Off
Option Explicit On
Imports DateFormatDll
Friend Class RK_FrmPurchaseType
	Inherits System.Windows.Forms.Form
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		Call Rk_AcceptPurchaseTypeno()
	End Sub
	
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		On Error Resume Next
		' Focus and leave handlers for each button swap between two OLE colours, so the focused
		' button stands out.
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
	End Sub
	
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			txtsno.Focus()
		End If
	End Sub
	
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
		On Error Resume Next
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		On Error Resume Next
		Dim Msg As MsgBoxResult
		' The two style flags are added to give a question icon with Yes and No buttons; only Yes
		' leads to the delete call.
		Msg = MsgBox("Delete ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
		If Msg = MsgBoxResult.Yes Then
			Call Rk_DeletePurchaseTypeno()
		End If
		Msg = 0
	End Sub
	
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
	End Sub
	
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			txtsno.Focus()
		End If
	End Sub
	
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		Me.Close()
	End Sub
	
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
	End Sub
	
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			txtsno.Focus()
		End If
	End Sub
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub RK_FrmPurchaseType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		On Error Resume Next
		' Each key press the form receives is handed, as its character code, to RejectValidate
		' together with Check1.
		Call RejectValidate(Asc(eventArgs.KeyChar), Check1)
	End Sub
	
	Private Sub RK_FrmPurchaseType_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		' Assigning a new value to Text raises txtsno_TextChanged, so the check, save and load
		' sequence runs once during loading.
		txtsno.Text = SK_NewMultiIntSNo("Sno", "PurchaseType", G_Con, Nothing, "")
		' The serial field is left out of the tab order until txtPurchaseType is first entered,
		' which turns it back on.
		txtsno.TabStop = False
		' With validation off for Command3, clicking it does not raise txtsno_Validating, so the
		' form can close even when that handler would cancel.
		Command3.CausesValidation = False
	End Sub
	
	Private Sub txtPurchaseType_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPurchaseType.Enter
		On Error Resume Next
		Call TextSelect(txtPurchaseType)
		txtPurchaseType.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		If txtsno.TabStop = False Then
			txtsno.TabStop = True
		End If
	End Sub
	
	Private Sub txtpurchasetype_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPurchaseType.KeyDown
		On Error Resume Next
		' When the purchase type is empty, Escape jumps to Command3 (close); when it has text, it
		' jumps to Command1 (accept).
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If txtPurchaseType.Text = "" Then
				Command3.Focus()
			Else
				Command1.Focus()
			End If
		End If
		Call Keyb(eventArgs)
	End Sub
	
	Private Sub txtpurchasetype_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPurchaseType.KeyPress
		On Error Resume Next
		' Codes 97 to 122 are lowercase a to z and are replaced by their capitals, so typing "b"
		' (98) puts "B" (66) into the box.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
			eventArgs.KeyChar = ChrW(Asc(UCase(Chr(Asc(eventArgs.KeyChar)))))
		End If
		Call KeyF(eventArgs)
	End Sub
	
	Private Sub txtPurchaseType_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPurchaseType.Leave
		On Error Resume Next
		' The OLE value with the high bit set names a system colour, here the standard window
		' background, which replaces the focus colour.
		txtPurchaseType.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
	End Sub
	
	Private Sub txtsno_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtsno.TextChanged
		On Error Resume Next
		Call SK_CheckMultiIntSno(txtsno, Text1, "Sno", "", "PurchaseType", G_Con, "")
		Call SK_SavemultiIntSno(txtsno, "Sno", "PurchaseType", G_Con, "")
		Call Rk_GetPurchaseTypeno()
	End Sub
	
	Private Sub txtsno_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtsno.Enter
		On Error Resume Next
		Call TextSelect(txtsno)
		txtsno.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub txtsno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtsno.KeyDown
		On Error Resume Next
		Dim sCanc As String = String.Empty
		Dim yn As Boolean
		sCanc = My.Computer.Name
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			' The computer name is passed as the last known holder of the number. The number must
			' pass the creatable check and then be saved before focus can move on.
			yn = Sk_MultiIntNoCreatable(txtsno, "Sno", "", "PurchaseType", G_Con, sCanc, "", "")
			If yn = False Then
				txtsno.Focus()
				Exit Sub
			End If
			If SK_SavemultiIntSno(txtsno, "Sno", "PurchaseType", G_Con, "") = False Then Exit Sub
			' A checked Check1 means the record for the current number is loaded once and the flag
			' is cleared, the same step the Validating handler takes.
			If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
				Call Rk_GetPurchaseTypeno()
				Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			' Focus goes to Command1 only if the purchase type holds non-blank text after
			' trimming; otherwise it goes to Command3.
			If txtPurchaseType.Text.Trim <> "" Then
				Command1.Focus()
			Else
				Command3.Focus()
			End If
		End If
		sCanc = vbNullString
	End Sub
	
	Private Sub txtsno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtsno.KeyPress
		On Error Resume Next
		Call KeyF(eventArgs)
		Call SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check1)
		' The character is checked against Check1 first and then replaced by whatever code
		' KeyValidate returns for it.
		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
	End Sub
	
	Private Sub txtsno_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtsno.KeyUp
		On Error Resume Next
		Dim SQuery As String = String.Empty
		Dim strCols As String
		Dim stritmwid As String
		Dim stralign As String
		' Every key release is passed to SK_PrevMultiIntSno before the F2 check, so other keys are
		' handled there as well.
		Call SK_PrevMultiIntSno(eventArgs.KeyCode, txtsno, "Sno", "", "PurchaseType", G_Con, Date.MinValue, "", 0)
		strCols = String.Empty
		stritmwid = String.Empty
		stralign = String.Empty
		' F2 opens a two-column lookup of all purchase types ordered by Sno, with widths 500 and
		' 1690 matching the two names in strCols. The chosen value is written back into txtsno.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
			strCols = "SNO,PURCHASETYPE"
			stritmwid = "500,1690"
			stralign = "1,1"
			SQuery = "SELECT Sno,PurchaseType from PurchaseType Order by Sno"
			Call Sk_MultiColSelectionWindow(txtsno, SQuery, G_Con, txtsno, strCols, stritmwid, stralign, 1, 0, Nothing, "LIST OF PURCHASETYPE", 0, 1, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
		End If
		SQuery = vbNullString
		strCols = vbNullString
		stritmwid = vbNullString
		stralign = vbNullString
	End Sub
	
	Private Sub txtsno_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtsno.Leave
		txtsno.BackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
	End Sub
	
	Private Sub txtsno_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtsno.Validating
		On Error Resume Next
		Dim tsNo As String = String.Empty
		Dim yn As Boolean
		tsNo = My.Computer.Name
		' tsNo starts as this computer's name. The message below shows whatever tsNo holds after
		' the check, as the holder of the number.
		yn = Sk_MultiIntNoCreatable(txtsno, "Sno", "", "PurchaseType", G_Con, tsNo, "", "")
		If yn = False Then
			MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & tsNo & " ???", MsgBoxStyle.Information)
			' Cancelling keeps focus in txtsno until the user picks a number that passes both the
			' creatable check and the save.
			eventArgs.Cancel = True
			Exit Sub
		End If
		If SK_SavemultiIntSno(txtsno, "Sno", "PurchaseType", G_Con, "") = False Then
			eventArgs.Cancel = True
			Exit Sub
		End If
		If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
			Call Rk_GetPurchaseTypeno()
			Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		tsNo = vbNullString
	End Sub
	
	Private Sub RK_FrmPurchaseType_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		On Error Resume Next
		' SK_UnloadForm gets Check1 and the "Reject ???" prompt. The number check runs again only
		' when it returns True.
		If SK_UnloadForm(Check1, "Reject ???") Then
			Call SK_CheckMultiIntSno(txtsno, Text1, "Sno", "", "PurchaseType", G_Con, "")
		End If
		GC.Collect()
	End Sub
End Class
