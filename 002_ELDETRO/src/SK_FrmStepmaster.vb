' Form for keeping the BMRSteps table, where each row has an integer Sno and a name Sname; Text1
' holds the Sno and Text2 the name. On load Text1 gets a new number from SK_NewMultiIntSNo.
' Setting it raises Text1_TextChanged, which checks and saves the number and then loads the record
' through GetBMRStepsno. Command2 accepts the record, Command3 deletes it and Command4 closes the
' form. Text1_Validating decides whether focus may leave the number field, and closing the form
' runs SK_CheckMultiIntSno once more.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Friend Class SK_FrmStepmaster
	Inherits System.Windows.Forms.Form
	
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		On Error Resume Next
		SK_ModStepmaster.AcceptBMRStepsno(Me)
	End Sub
	
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
		' OLE colours are stored as BGR, so &H80FF& gives orange for the focused button, and
		' &HFF00& in the Leave handlers gives green.
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
	End Sub
	
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division by &H10000 moves the modifier flags into the low bits: Shift+key gives
        ' 1, Control gives 2 and Alt gives 4.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			Text1.Focus()
		End If
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		SK_ModStepmaster.DeleteBMRStepsno(Me)
	End Sub
	
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			Text1.Focus()
		End If
	End Sub
	
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		
		On Error Resume Next
		
		Dim msg As String = String.Empty
		If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
			' With Option Strict Off the MsgBoxResult is stored as its number in text, so Yes
			' becomes "6".
			msg = MsgBox("Reject  !!!" & Chr(13) & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
			' The string is compared with the number 6, the Yes result, so only Yes closes the
			' form; No keeps it open.
			If msg = 6 Then
				Me.Close()
			End If
		Else
			Me.Close()
		End If
		
	End Sub
	
	Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
		On Error Resume Next
		Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	
	Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
		On Error Resume Next
		Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
	End Sub
	
	Private Sub Command4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			Text1.Focus()
		End If
	End Sub
	
	Private Sub SK_FrmStepmaster_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
		' When KeyAscii is 0 after the call, the key is marked handled and discarded.
		Call SK_Mod_Req_Globalfunction.RejectValidate(KeyAscii, Check1)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub SK_FrmStepmaster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        On Error Resume Next
        Dim Sk_con As New ADODB.Connection
		' PmsConMfg is the connection string. Under Resume Next a failed open or lookup is skipped
		' and the form still opens.
		Sk_con.Open(PmsConMfg)
		
		' Assigning a different Text raises Text1_TextChanged, which opens its own connection and
		' loads the record for this number.
		Text1.Text = SK_NewMultiIntSNo("Sno", "BMRSteps", Sk_con, Nothing)
		Sk_con.Close()
		
		' Close must stay clickable even when Text1_Validating cancels a focus change.
		Command4.CausesValidation = False
		' Text1 is left out of the tab order until Text2 first gets focus, and Text2_Enter
		' switches it back on.
		Text1.TabStop = False
	End Sub
	
	Private Sub SK_FrmStepmaster_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		Dim FlagExit As String = ""
        Dim Sk_con As New ADODB.Connection
		Sk_con.Open(PmsConMfg)
		' A fresh connection is opened here, and unlike most handlers this one has no Resume Next,
		' so an error opening the connection is raised.
		Call SK_CheckMultiIntSno(Text1, Text3, "Sno", "Sname", "BMRSteps", Sk_con)
		Sk_con.Close()
	End Sub
	
	Private Sub MSHFlexGrid3_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent)
	End Sub
	''' <summary>
	''' This runs on every edit of Text1. The number is checked before it is saved, and the
	''' connection is closed before the record is loaded.
	''' </summary>
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        Dim Sk_con As New ADODB.Connection
		Sk_con.Open(PmsConMfg)
		
		Call SK_CheckMultiIntSno(Text1, Text3, "Sno", "Sname", "BMRSteps", Sk_con)
		
		Call SK_SavemultiIntSno(Text1, "Sno", "BMRSteps", Sk_con)
		Sk_con.Close()
		
		GetBMRStepsno(Me)
		
	End Sub
	
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		On Error Resume Next
		Text1.SelectAll()
		Text1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
		
		If e.KeyCode = System.Windows.Forms.Keys.Escape Then
			' Escape hides the dgF2 lookup grid opened by F2. Focus then goes to Accept when a
			' name has been typed, and otherwise to Close.
			dgF2.Visible = 0
			If Trim(Text2.Text) <> "" Then
				Command2.Focus()
			Else
				Command4.Focus()
			End If
		End If
	End Sub
	
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
		' Lowercase letters are turned into capitals before KeyF sees the key; for example "b"
		' (98) becomes "B" (66).
		If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
			eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
		End If
		Call DateFormatDll.Module1.KeyF(eventArgs)
		
	End Sub
	
	Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim Sk_con As New ADODB.Connection
		Sk_con.Open(PmsConMfg)
		
		' Every key release, not only navigation keys, opens a connection and passes the key code
		' to SK_PrevMultiIntSno.
		Call SK_PrevMultiIntSno(KeyCode, Text1, "Sno", "Sname", "BMRSteps", Sk_con)
		
		Sk_con.Close()
		
		If KeyCode = System.Windows.Forms.Keys.F2 Then
			ShowBMRStepsnogrid(Me)
		End If
		
	End Sub
	
	Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		Text1.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        ' Cancel is copied to a local, and every path ends at EventExitSub, which writes it back.
        ' Setting it to True keeps focus in Text1.
        Dim Cancel As Boolean = eventArgs.Cancel
		Dim tmpName As String = String.Empty
		tmpName = My.Computer.Name
		' This check uses the shared G_Con and not a new connection. The message shows tmpName as
		' it stands after the call.
		If Not Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text1, "Sno", "Sname", "BMRSteps", G_Con, tmpName) Then
			MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & tmpName & " ???", MsgBoxStyle.Information)
			Cancel = True
			GoTo EventExitSub
		End If
		
		If Not (Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text1, "Sno", "BMRSteps", G_Con)) Then
			Cancel = True
			GoTo EventExitSub
		End If
		
		' When Check2 is ticked the record is loaded once more and the box is cleared, so a tick
		' causes only one extra reload.
		If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
			
			Call GetBMRStepsno(Me)
			Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
			
		End If
		
EventExitSub: 
		eventArgs.Cancel = Cancel
		
	End Sub
	
	Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
		On Error Resume Next
		Text2.SelectAll()
		' The first time Text2 is entered, Text1 goes back into the tab order.
		If Text1.TabStop = False Then
			Text1.TabStop = True
		End If
		Text2.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' Keyb is called for every key before the Escape check.
		Call DateFormatDll.Module1.Keyb(eventArgs)
		
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			If Trim(Text2.Text) <> "" Then
				Command2.Focus()
			Else
				Command4.Focus()
			End If
		End If
		
	End Sub
	
	Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' KeyAscii was captured before KeyF ran, and KeyChar is rewritten from it below. The
		' character kept therefore comes from the key as pressed, uppercased and filtered, and not
		' from any change KeyF makes. The order is the reverse of Text1_KeyPress.
		Call DateFormatDll.Module1.KeyF(eventArgs)
		If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
			KeyAscii = Asc(UCase(Chr(KeyAscii)))
		End If
		' A result of 0 means the character is refused, and the key is then marked handled.
		KeyAscii = Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
		' Only background colours change on focus; the white here matches the lime set in
		' Text2_Enter.
		Text2.BackColor = System.Drawing.Color.White
	End Sub
End Class
