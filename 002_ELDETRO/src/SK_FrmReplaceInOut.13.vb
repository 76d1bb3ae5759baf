' Lets a user overwrite the stored captions of labels on the replace in/out form, and handles the
' keyboard and highlighting for a few of its text boxes. Text79 acts as an inline editor: pressing
' Enter in it picks a label by the form-level MasCtrlName, asks for a yes/no confirmation and
' writes the typed text to the matching parameter2 row. Leaving Text79 hides it again. Text8
' recalculates totals on every change and is upper-cased as the user types, while Text88 is hidden
' with Escape.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports pmsc
Partial Friend Class SK_FrmReplaceInOut
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Handles Enter in Text79 and saves its text as the new caption of the label named in
	''' MasCtrlName. Each of the six label branches follows the same steps and differs only in the
	''' label, the parameter2 key and the control that gets focus next. Because of On Error Resume
	''' Next, a failed open or update does not stop the method; it moves on to the next line.
	''' </summary>
	Private Sub Text79_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text79.KeyPress
		On Error Resume Next
		Dim RsReplaceParam As ADODB.Recordset
		Dim RsReplaceParam2 As ADODB.Recordset
		Dim flg As Integer
		Dim MasValue As String
		Dim UsrMsg As MsgBoxResult
		Dim msg As String
		Dim Text As String
		Dim msgStyle As MsgBoxStyle
		RsReplaceParam = New ADODB.Recordset
		RsReplaceParam2 = New ADODB.Recordset
		Dim RecCnt As Integer = 0
		' Only Enter (character code 13) triggers a save. Any other key falls through to the
		' cleanup at the end, and the character is typed into the box as usual.
		If Asc(eventArgs.KeyChar) = 13 Then
			' MasCtrlName must be set elsewhere before Text79 is shown. If it matches none of the
			' six label names, nothing is saved.
			If MasCtrlName.Trim = "Label51" Then
				msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
				Text = Label51.Text.Trim
				' Mid from position 1 over the full length returns the whole text. For example, a
				' caption "Lr No" gives four spaces, then "Lr No !!! ", a carriage return and
				' "Update the LrNo.".
				msg = Space(4) & Mid(Text, 1, Len(Text)) & " !!! " & vbCr & "Update the LrNo."
				UsrMsg = MsgBox(msg, msgStyle)
				If UsrMsg = MsgBoxResult.Yes Then
					MasValue = Text79.Text
					' The row is found by the pair FieldName1 and FiledUsedName='Replaceout'. A
					' static cursor is opened so that RecordCount gives a real count for the check
					' below.
					RsReplaceParam2.Open("select * from parameter2 where FieldName1='LRNO' And FiledUsedName='Replaceout'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
					RecCnt = RsReplaceParam2.RecordCount
					' When the row already exists, FieldValue1 is set to 1 and FiledValue2 takes
					' the typed text. The label is then refreshed from the field before Update
					' commits the change.
					If RecCnt > 0 Then
						flg = 1
						RsReplaceParam2.Fields("FieldValue1").Value = Val(flg)
						RsReplaceParam2.Fields("FiledValue2").Value = MasValue
						Label51.Text = RsReplaceParam2.Fields("FiledValue2").Value
						RsReplaceParam2.Update()
					Else
						RsReplaceParam2.AddNew()
						RsReplaceParam2.Fields("FiledUsedName").Value = "Replaceout"
						RsReplaceParam2.Fields("FieldName1").Value = "LRNO"
						RsReplaceParam2.Update()
					End If
					RsReplaceParam2.Close()
					' Focus moves to the entry control that goes with the label just edited.
					' Leaving Text79 this way triggers its Leave handler, which hides it.
					Text39.Focus()
				End If
			ElseIf MasCtrlName.Trim = "Label38" Then
				msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
				Text = Label38.Text.Trim
				msg = Space(4) & Mid(Text, 1, Len(Text)) & " !!! " & vbCr & "Update the Transport."
				UsrMsg = MsgBox(msg, msgStyle)
				If UsrMsg = MsgBoxResult.Yes Then
					MasValue = Text79.Text
					' Same lookup as for LRNO, but keyed by TRANSPORT.
					RsReplaceParam2.Open("select * from parameter2 where FieldName1='TRANSPORT' And FiledUsedName='Replaceout'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
					RecCnt = RsReplaceParam2.RecordCount
					If RecCnt > 0 Then
						flg = 1
						RsReplaceParam2.Fields("FieldValue1").Value = Val(flg)
						RsReplaceParam2.Fields("FiledValue2").Value = MasValue
						Label38.Text = RsReplaceParam2.Fields("FiledValue2").Value
						RsReplaceParam2.Update()
					Else
						RsReplaceParam2.AddNew()
						RsReplaceParam2.Fields("FiledUsedName").Value = "Replaceout"
						RsReplaceParam2.Fields("FieldName1").Value = "TRANSPORT"
						RsReplaceParam2.Update()
					End If
					RsReplaceParam2.Close()
					Text35.Focus()
				End If
			ElseIf MasCtrlName.Trim = "Label39" Then
				msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
				Text = Label39.Text.Trim
				msg = Space(4) & Mid(Text, 1, Len(Text)) & " !!! " & vbCr & "Update the LrDate."
				UsrMsg = MsgBox(msg, msgStyle)
				If UsrMsg = MsgBoxResult.Yes Then
					MasValue = Text79.Text
					' The LRDATE row is saved the same way. Focus then goes to a masked edit box
					' instead of a text box.
					RsReplaceParam2.Open("select * from parameter2 where FieldName1='LRDATE' And FiledUsedName='Replaceout'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
					RecCnt = RsReplaceParam2.RecordCount
					If RecCnt > 0 Then
						flg = 1
						RsReplaceParam2.Fields("FieldValue1").Value = Val(flg)
						RsReplaceParam2.Fields("FiledValue2").Value = MasValue
						Label39.Text = RsReplaceParam2.Fields("FiledValue2").Value
						RsReplaceParam2.Update()
					Else
						RsReplaceParam2.AddNew()
						RsReplaceParam2.Fields("FiledUsedName").Value = "Replaceout"
						RsReplaceParam2.Fields("FieldName1").Value = "LRDATE"
						RsReplaceParam2.Update()
					End If
					RsReplaceParam2.Close()
					MaskEdBox7.Focus()
				End If
			ElseIf MasCtrlName.Trim = "Label28" Then
				msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
				Text = Label28.Text.Trim
				msg = Space(4) & Mid(Text, 1, Len(Text)) & " !!! " & vbCr & "Update the No Of Cases."
				UsrMsg = MsgBox(msg, msgStyle)
				If UsrMsg = MsgBoxResult.Yes Then
					MasValue = Text79.Text
					' The value for NOOFCASES is stored as text, just as Text79 holds it.
					RsReplaceParam2.Open("select * from parameter2 where FieldName1='NOOFCASES' And FiledUsedName='Replaceout'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
					RecCnt = RsReplaceParam2.RecordCount
					If RecCnt > 0 Then
						flg = 1
						RsReplaceParam2.Fields("FieldValue1").Value = Val(flg)
						RsReplaceParam2.Fields("FiledValue2").Value = MasValue
						Label28.Text = RsReplaceParam2.Fields("FiledValue2").Value
						RsReplaceParam2.Update()
					Else
						RsReplaceParam2.AddNew()
						RsReplaceParam2.Fields("FiledUsedName").Value = "Replaceout"
						RsReplaceParam2.Fields("FieldName1").Value = "NOOFCASES"
						RsReplaceParam2.Update()
					End If
					RsReplaceParam2.Close()
					Text25.Focus()
				End If
			ElseIf MasCtrlName.Trim = "Label32" Then
				msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
				Text = Label32.Text.Trim
				msg = Space(4) & Mid(Text, 1, Len(Text)) & " !!! " & vbCr & "Update the Chalan No."
				UsrMsg = MsgBox(msg, msgStyle)
				If UsrMsg = MsgBoxResult.Yes Then
					MasValue = Text79.Text
					' Same steps again, with the key CHALANNO.
					RsReplaceParam2.Open("select * from parameter2 where FieldName1='CHALANNO' And FiledUsedName='Replaceout'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
					RecCnt = RsReplaceParam2.RecordCount
					If RecCnt > 0 Then
						flg = 1
						RsReplaceParam2.Fields("FieldValue1").Value = Val(flg)
						RsReplaceParam2.Fields("FiledValue2").Value = MasValue
						Label32.Text = RsReplaceParam2.Fields("FiledValue2").Value
						RsReplaceParam2.Update()
					Else
						RsReplaceParam2.AddNew()
						RsReplaceParam2.Fields("FiledUsedName").Value = "Replaceout"
						RsReplaceParam2.Fields("FieldName1").Value = "CHALANNO"
						RsReplaceParam2.Update()
					End If
					RsReplaceParam2.Close()
					Text23.Focus()
				End If
			ElseIf MasCtrlName.Trim = "Label31" Then
				msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
				Text = Label31.Text.Trim
				msg = Space(4) & Mid(Text, 1, Len(Text)) & " !!! " & vbCr & "Update the Challan Date."
				UsrMsg = MsgBox(msg, msgStyle)
				If UsrMsg = MsgBoxResult.Yes Then
					MasValue = Text79.Text
					' The key here is CHALLANDATE. Focus then goes to the second masked edit box.
					RsReplaceParam2.Open("select * from parameter2 where FieldName1='CHALLANDATE' And FiledUsedName='Replaceout'", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
					RecCnt = RsReplaceParam2.RecordCount
					If RecCnt > 0 Then
						flg = 1
						RsReplaceParam2.Fields("FieldValue1").Value = Val(flg)
						RsReplaceParam2.Fields("FiledValue2").Value = MasValue
						Label31.Text = RsReplaceParam2.Fields("FiledValue2").Value
						RsReplaceParam2.Update()
					Else
						RsReplaceParam2.AddNew()
						RsReplaceParam2.Fields("FiledUsedName").Value = "Replaceout"
						RsReplaceParam2.Fields("FieldName1").Value = "CHALLANDATE"
						RsReplaceParam2.Update()
					End If
					RsReplaceParam2.Close()
					MaskEdBox8.Focus()
				End If
			End If
		End If
		' Every local is reset to Nothing on every path, whether or not a save happened.
		flg = Nothing
		MasValue = Nothing
		UsrMsg = Nothing
		msg = Nothing
		Text = Nothing
		msgStyle = Nothing
		RsReplaceParam = Nothing
		RsReplaceParam2 = Nothing
		RecCnt = Nothing
	End Sub
	''' <summary>
	''' Hides the inline editor whenever it loses focus, including after a confirmed save or a
	''' cancelled confirmation.
	''' </summary>
	Private Sub Text79_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text79.Leave
		On Error Resume Next
		Text79.Visible = False
	End Sub
	''' <summary>
	''' Any edit to Text8 reruns Sk_RplInProdTotal, with the whole form passed in, so the totals
	''' follow each keystroke.
	''' </summary>
	Private Sub Text8_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.TextChanged
		On Error Resume Next
		Sk_RplInProdTotal(Me)
	End Sub
	''' <summary>
	''' Selecting all the text lets typing replace the old value. The lime background marks the
	''' active field until the Leave handler resets it to white.
	''' </summary>
	Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
		On Error Resume Next
		Text8.SelectAll()
		Text8.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
		On Error Resume Next
		' Keyb runs first, and only then do PageUp and PageDown move focus: PageUp back to Text43
		' and PageDown ahead to Command4.
		DateFormatDll.Module1.Keyb(eventArgs)
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
			Text43.Focus()
		End If
		If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
			Command4.Focus()
		End If
	End Sub
	Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
		On Error Resume Next
		' Lowercase ASCII letters a–z are converted to uppercase before KeyF sees the key.
		If (Asc(eventArgs.KeyChar) >= Asc("a")) And (Asc(eventArgs.KeyChar) <= Asc("z")) Then
			eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
		End If
		DateFormatDll.Module1.KeyF(eventArgs)
	End Sub
	Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
		On Error Resume Next
		Text8.BackColor = System.Drawing.Color.White
	End Sub
	Private Sub Text88_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text88.Enter
		On Error Resume Next
		Text88.SelectAll()
	End Sub
	''' <summary>
	''' Escape hides Text88. Other keys leave it as it is.
	''' </summary>
	Private Sub Text88_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text88.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			Text88.Visible = False
		End If
	End Sub
End Class
