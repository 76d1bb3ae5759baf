' A data-entry form for one parameter record: a field name, a used name and three value boxes,
' saved after the user confirms. Command1's trimmed caption picks the path: "&Accept" checks for
' an empty name, a duplicate and the RkFieldNameValue condition, then calls RkAddParameter2. Any
' other caption skips the duplicate check, calls rK_UpdateParameter2 and then
' GetParameter2DataTable. The text boxes and buttons change colour as focus enters and leaves
' them, and Escape moves focus between the boxes and the buttons. Both buttons end by hiding the
' form rather than closing it.
Option Strict Off
Option Explicit On
Imports PmsGstValidationDll.Module1
Imports DateFormatDll.DateConverter
Imports DateFormatDll.Module1
Imports System.Windows.Forms
Imports System.Drawing
Partial Friend Class Rk_FrmParameter
	Inherits System.Windows.Forms.Form
	
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' With On Error Resume Next, an error raised inside a save or reload call does not stop
		' the handler, so the form still reaches Me.Hide.
		On Error Resume Next
		
		Dim Yn As Integer
		Dim Mssg, Title As String
		Dim Style As MsgBoxStyle
		
		
		' Only the exact trimmed caption "&Accept" takes the add path; any other caption, whatever
		' it reads, takes the update path below.
		If Command1.Text.Trim = "&Accept" Then
			
			If TxtfieldName.Text.Trim = "" Then
				MsgBox("Please Enter The FieldName1.")
				TxtfieldName.Focus()
				Exit Sub
			End If
			' Only the add path checks for a duplicate name; the update branch has no such check.
			If RkDuplicateName() = True Then
				MsgBox("Duplicate FieldName1 Not Allowed.")
				TxtfieldName.Focus()
				Exit Sub
			End If
			' A True result here blocks saving and moves focus to the used-name box, with a prompt
			' to fill one of the other fields.
			If RkFieldNameValue() = True Then
				MsgBox("Please Enter the Any One Option FieldUsedName/FieldValue1/FieldValue2.")
				TxtfieldUsedName.Focus()
				Exit Sub
			End If

            Style = MsgBoxStyle.YesNo + MsgBoxStyle.Question

            Dim CmdText As String = Command1.Text.Trim
            ' Mid from position 2 drops the leading mnemonic ampersand: "&Accept" gives "Accept",
            ' so the prompt is four spaces, "Accept !!! ", a carriage return, then "Are You Sure
            ' ?". Mid accepts a length past the end and returns the rest of the string.
            Title = Space(4) & Mid(CmdText, 2, CmdText.Length) & " !!! " & vbCr & "Are You Sure ?"
            Yn = MsgBox(Title, Style)
			' Answering No saves nothing, but execution still falls through to Me.Hide at the end.
			If Yn = vbYes Then
                RkAddParameter2()
            End If
		Else
			' The update path repeats the empty-name check but not the duplicate check.
			If TxtfieldName.Text.Trim = "" Then
				MsgBox("Please Enter The FieldName1.")
				TxtfieldName.Focus()
				Exit Sub
			End If
			If RkFieldNameValue() = True Then
				MsgBox("Please Enter the Any One Option FieldUsedName/FieldValue1/FieldValue2.")
				TxtfieldUsedName.Focus()
				Exit Sub
			End If
            Style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
            Dim CmdText As String = Command1.Text.Trim
            Title = Space(4) & Mid(CmdText, 2, CmdText.Length) & " !!! " & vbCr & "Are You Sure ?"
            Yn = MsgBox(Title, Style)
			If Yn = vbYes Then
				' The update is written first, and GetParameter2DataTable runs only after it and
				' only on this path; the add path never calls it.
				Call rK_UpdateParameter2()

                GetParameter2DataTable("", True, 0, False)

            End If
		End If


        ' Validation failures leave through Exit Sub above and keep the form visible, while a
        ' confirmed Yes or No both end here and hide it.
        Yn = 0
        Mssg = Nothing
        Title = Nothing
        Style = Nothing
        Me.Hide()
	End Sub
	
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		On Error Resume Next
		' Buttons turn red while focused and lime when focus leaves, which is the reverse of the
		' text boxes' lime highlight.
		Command1.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		' Escape on either button sends focus back to the field-name box, so the user can cycle
		' between the boxes and the buttons.
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			TxtfieldName.Focus()
		End If
		
	End Sub
	
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
		On Error Resume Next
		Command1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		' Cancel only hides the form, so its controls keep their current text the next time it is
		' shown.
		Me.Hide()
	End Sub
	
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		Command3.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			TxtfieldName.Focus()
		End If
		
	End Sub
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Command3.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub TxtfieldName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtfieldName.Enter
		On Error Resume Next
		' Selecting all on entry makes the first keystroke replace the old text instead of adding
		' to it.
		TxtfieldName.SelectAll()
        TxtfieldName.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub TxtfieldName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtfieldName.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape jumps to the accept button when a field name has been typed, and otherwise to
            ' the cancel button. The same rule, keyed only on the field-name box, is repeated in
            ' every other text box.
            If TxtfieldName.Text <> "" Then
                Command1.Focus()
            Else
                Command3.Focus()
            End If
        End If
		
	End Sub
	
	Private Sub TxtfieldName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtfieldName.KeyPress
		On Error Resume Next
		' Here the key goes straight to KeyF; unlike the other boxes, no case change is applied to
		' the field name.
		KeyF(eventArgs)
	End Sub
	
	Private Sub TxtfieldName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtfieldName.Leave
		On Error Resume Next
		TxtfieldName.BackColor = System.Drawing.Color.White
	End Sub
	
    Private Sub TxtfieldUsedName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtfieldUsedName.Enter
        On Error Resume Next
        TxtfieldUsedName.SelectAll()
        TxtfieldUsedName.BackColor = System.Drawing.Color.Lime
    End Sub
	
	Private Sub TxtfieldUsedName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtfieldUsedName.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If TxtfieldName.Text <> "" Then
                Command1.Focus()
            Else
                Command3.Focus()
            End If
        End If
        ' Keyb sees every key, including Escape, after any focus change above has already
        ' happened.
        Keyb(eventArgs)
		
	End Sub
	
	Private Sub TxtfieldUsedName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtfieldUsedName.KeyPress
		On Error Resume Next
        ' The character is converted to its Asc code, passed through RkChangeToCase and rebuilt
        ' with ChrW before KeyF sees it, so KeyF receives the changed character.
        eventArgs.KeyChar = ChrW(RkChangeToCase(CShort(Asc(eventArgs.KeyChar))))
        KeyF(eventArgs)
	End Sub
	
	Private Sub TxtfieldUsedName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtfieldUsedName.Leave
		On Error Resume Next
        TxtfieldUsedName.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Txtfieldvalue1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtfieldvalue1.Enter
		On Error Resume Next
        Txtfieldvalue1.SelectAll()
		Txtfieldvalue1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Txtfieldvalue1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtfieldvalue1.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If TxtfieldName.Text <> "" Then
                Command1.Focus()
            Else
                Command3.Focus()
            End If
        End If
        Keyb(eventArgs)
		
	End Sub
	
	Private Sub Txtfieldvalue1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtfieldvalue1.KeyPress
		On Error Resume Next
		' Txtfieldvalue1 is the only box that filters keys through RkKeyvalidate instead of
		' RkChangeToCase.
		eventArgs.KeyChar = ChrW(RkKeyvalidate(CShort(Asc(eventArgs.KeyChar))))
        KeyF(eventArgs)
	End Sub
	
	Private Sub Txtfieldvalue1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtfieldvalue1.Leave
		On Error Resume Next
		Txtfieldvalue1.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub Txtfieldvalue2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtfieldvalue2.Enter
		On Error Resume Next
        Txtfieldvalue2.SelectAll()
		Txtfieldvalue2.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Txtfieldvalue2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtfieldvalue2.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If TxtfieldName.Text <> "" Then
                Command1.Focus()
            Else
                Command3.Focus()
            End If
        End If
        Keyb(eventArgs)
		
	End Sub
	
	Private Sub Txtfieldvalue2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtfieldvalue2.KeyPress
		On Error Resume Next
		' Txtfieldvalue2 uses the same case conversion as the used-name box.
		eventArgs.KeyChar = ChrW(RkChangeToCase(CShort(Asc(eventArgs.KeyChar))))
        KeyF(eventArgs)
	End Sub
	
	Private Sub Txtfieldvalue2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtfieldvalue2.Leave
		On Error Resume Next
		Txtfieldvalue2.BackColor = System.Drawing.Color.White
	End Sub
	
	Private Sub TxtfieldValue3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtfieldValue3.Enter
		On Error Resume Next
        TxtfieldValue3.SelectAll()
		TxtfieldValue3.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub TxtfieldValue3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtfieldValue3.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If TxtfieldName.Text <> "" Then
                Command1.Focus()
            Else
                Command3.Focus()
            End If
        End If
        Keyb(eventArgs)
		
	End Sub
	
	Private Sub TxtfieldValue3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtfieldValue3.KeyPress
		On Error Resume Next
		' TxtfieldValue3 follows the same pattern, but it is not part of the RkFieldNameValue
		' prompt, which names only the used name and values 1 and 2.
		eventArgs.KeyChar = ChrW(RkChangeToCase(CShort(Asc(eventArgs.KeyChar))))
		KeyF(eventArgs)
	End Sub
	
	Private Sub TxtfieldValue3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtfieldValue3.Leave
		On Error Resume Next
		TxtfieldValue3.BackColor = System.Drawing.Color.White
	End Sub

    Private Sub Rk_FrmParameter_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' This is the only handler without On Error Resume Next, so an exception here is not
        ' suppressed. It runs only on a real close, not when the buttons hide the form.
        GC.Collect()
    End Sub
End Class
