' Form event handlers route clicks and keys to module routines. Load calls Sk_LoadRecycleBin;
' Command6 and Combo1 call Sk_GetRecycleBin; Command1 calls Sk_DeleteRecycle and Command2 calls
' Sk_RestoreRecycle. The handlers also check two masked date boxes and a record-type text box
' whose values come from the Rectype column of the DeleRec table, and drive the flex grid with
' click, key and type-ahead selection. Every handler begins with On Error Resume Next, so a
' failing call is skipped and the handler carries on.
Imports VB = Microsoft.VisualBasic
Friend Class Sk_FrmRecycleBin
	Inherits System.Windows.Forms.Form
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		Sk_DeleteRecycle()
	End Sub
	''' <summary>
	''' Escape from any of the three buttons sends focus back to the first date box, so the keyboard
	''' loop runs date box, grid, Command2 or Command3, and back.
	''' </summary>
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then MaskEdBox1.Focus()
	End Sub
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		On Error Resume Next
        ' Each button takes one colour while it has focus and another when it loses it, so the
        ' focused button can be seen; the same pair is used for all four buttons.
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
		On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		On Error Resume Next
		Sk_RestoreRecycle()
	End Sub
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then MaskEdBox1.Focus()
	End Sub
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		Me.Close()
	End Sub
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then MaskEdBox1.Focus()
	End Sub
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		On Error Resume Next
		Sk_GetRecycleBin()
	End Sub
	Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
		On Error Resume Next
        Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
	End Sub
	Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
		On Error Resume Next
        Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Sk_FrmRecycleBin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		On Error Resume Next
		' Check1 is wrapped in parentheses, so it goes as a value argument; KeyAscii is a local
		' copy, and nothing here writes it back to eventArgs.KeyChar.
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Sk_Mod_Req_Globalfunction.RejectValidate(KeyAscii, (Check1))
	End Sub
	Private Sub Sk_FrmRecycleBin_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		Sk_LoadRecycleBin()
	End Sub
	Private Sub Sk_FrmRecycleBin_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		On Error Resume Next
	End Sub
    Private Sub MaskEdBox1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.Enter
		On Error Resume Next
		MaskEdBox1.SelectAll()
	End Sub
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
		On Error Resume Next
		DateFormatDll.Module1.Keyb(eventArgs)
		' Escape moves forward to the grid's first data cell (row 1, column 1) only when Rows > 1,
		' that is, when at least one row sits below the header row; an empty grid sends focus to
		' the Close button instead.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			If MSHFlexGrid1.Rows > 1 Then
				MSHFlexGrid1.Row = 1
				MSHFlexGrid1.Col = 1
				MSHFlexGrid1.Focus()
			Else
				Command3.Focus()
			End If
		End If
	End Sub
	Private Sub MaskEdBox1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
		On Error Resume Next
		' Enter is handed to Sk_Fulldate before KeyF runs. Then every character, Enter included,
		' goes through KeyValidate, and its result replaces the typed character.
		If Asc(eventArgs.KeyChar) = 13 Then Sk_Fulldate(MaskEdBox1)
		DateFormatDll.Module1.KeyF(eventArgs)
		eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
	End Sub
    Private Sub MaskEdBox1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
		On Error Resume Next
		Dim ValDat As Integer
		' Text that is not a date cancels the leave unless IsMaskDateBlank reports the mask empty,
		' so a blank box may be left but partial input may not. A real date is also passed to
		' pms.DateCheck, and a return of 1 keeps focus in the box. Either way the text is
		' rewritten through pms.DateFormat.
		If Not IsDate(MaskEdBox1.Text) Then
            If Not DateFormatDll.Module1.IsMaskDateBlank(MaskEdBox1) Then eventArgs.Cancel = True
		Else
			ValDat = pms.DateCheck(MaskEdBox1)
            If ValDat = 1 Then eventArgs.Cancel = True
            MaskEdBox1.Text = pms.DateFormat(MaskEdBox1)
        End If
        ValDat = 0
    End Sub
	Private Sub MaskEdBox2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Enter
		On Error Resume Next
		MaskEdBox2.SelectAll()
	End Sub
    ''' <summary>
    ''' Unlike the first date box, this box has no Escape branch beyond what Keyb does, so Escape
    ''' here does not move focus to the grid.
    ''' </summary>
    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then Sk_Fulldate(MaskEdBox2)
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub MaskEdBox2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        On Error Resume Next
        Dim ValDat As Integer
        ' Same rule as the first date box: blank passes, a non-date is refused, and a date that
        ' DateCheck returns 1 for holds focus while the text is still reformatted.
        If Not IsDate(MaskEdBox2.Text) Then
            If Not DateFormatDll.Module1.IsMaskDateBlank(MaskEdBox2) Then eventArgs.Cancel = True
        Else
            ValDat = pms.DateCheck(MaskEdBox2)
            If ValDat = 1 Then eventArgs.Cancel = True
            MaskEdBox2.Text = pms.DateFormat(MaskEdBox2)
        End If
        ValDat = 0
    End Sub
	Private Sub MSHFlexGrid1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.ClickEvent
		On Error Resume Next
		' Clicks on column 0 do nothing. On a data row the click is passed on as key code 32, the
		' same code Space sends through KeyDownEvent; on the header row (MouseRow 0) code 114 is
		' passed instead.
		If MSHFlexGrid1.MouseCol > 0 Then
			If MSHFlexGrid1.MouseRow > 0 Then
				SK_RecycleSelection(Me, 32, (MSHFlexGrid1))
			Else
                SK_RecycleSelection(Me, 114, (MSHFlexGrid1))
			End If
		End If
	End Sub
	Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
		On Error Resume Next
		' Label4 is cleared each time the current cell changes, here and in RowColChange, so
		' type-ahead text shown there belongs only to the cell where it was typed.
		Label4.Text = ""
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
		On Error Resume Next
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
		On Error Resume Next
		' Every key, Escape included, goes to SK_RecycleSelection first; after that Escape moves
		' focus to the Restore button.
		SK_RecycleSelection(Me, eventArgs.keyCode, (MSHFlexGrid1))
		If eventArgs.keyCode = 27 Then Command2.Focus()
	End Sub
	Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
		On Error Resume Next
		' Enter (13), Space (32) and Escape (27) are kept out of the type-ahead search because
		' KeyDownEvent already handles them. Any other character is added through
		' Sk_Setsearchtext, which gets Text2, Label4 and Frame2.
		If eventArgs.keyAscii <> 13 And eventArgs.keyAscii <> 32 And eventArgs.keyAscii <> 27 Then Sk_Setsearchtext(Me, (Text2), (Label4), eventArgs.keyAscii, (Frame2), 0)
	End Sub
	Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
		On Error Resume Next
        ' Leaving a cell or the grid puts the cell back to a different colour from the one set on
        ' EnterCell, Enter and SelChange, so only the active cell stays marked.
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
	End Sub
	Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
		On Error Resume Next
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
	End Sub
	Private Sub MSHFlexGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.RowColChange
		On Error Resume Next
		Label4.Text = ""
	End Sub
	Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
		On Error Resume Next
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	Private Sub Text1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.DoubleClick
		On Error Resume Next
		Dim StrSql As String = String.Empty
		' The same DISTINCT Rectype query is used here and on Enter in Text1_KeyPress, so
		' double-clicking and pressing Enter on a bad value open the same list.
		StrSql = "Select Distinct Rectype As B From DeleRec Order By Rectype"
		Sk_Selectionwindow((Text1), StrSql, "LOCATION LIST", pms.G_Con, (Command6), 0)
		StrSql = Nothing
	End Sub
	Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
		On Error Resume Next
		Text1.SelectAll()
	End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		On Error Resume Next
		Dim StrSql As String = String.Empty
		' Lower-case a to z (97 to 122) are turned into upper case before any other check, so
		' codes typed in Text1 are always upper case.
		If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(UCase(Chr(Asc(eventArgs.KeyChar)))))
		If Asc(eventArgs.KeyChar) = 13 Then
            ' On Enter, a blank box or a value SK_SNamevalidate rejects against Delerec.rectype
            ' opens the pick list. A value it accepts is passed on to KeyF instead.
            If Text1.Text.Trim = "" Or Not SK_SNamevalidate((Text1), "rectype", "Delerec", pms.G_Con) Then

                StrSql = "Select Distinct Rectype As B From DeleRec Order By Rectype"

                Sk_Selectionwindow((Text1), StrSql, "LOCATION LIST", pms.G_Con, (Command6), 0)
            Else
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
		End If
		StrSql = Nothing
	End Sub
	Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
		On Error Resume Next
		' A value SK_SNamevalidate rejects keeps focus in Text1, so the form cannot be left with a
		' record type it does not accept.
		If Not SK_SNamevalidate((Text1), "rectype", "Delerec", pms.G_Con) Then eventArgs.Cancel = True
    End Sub
	Private Sub Combo1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combo1.SelectedIndexChanged
		On Error Resume Next
		' Changing the combo selection reloads the grid at once. If rows came back (Rows > 1), the
		' grid is raised above other controls and given focus; otherwise focus stays on the combo
		' so another choice can be made.
		Sk_GetRecycleBin()
		If MSHFlexGrid1.Rows > 1 Then
            MSHFlexGrid1.BringToFront()
            MSHFlexGrid1.Focus()
        Else
			Combo1.Focus()
		End If
	End Sub
End Class
