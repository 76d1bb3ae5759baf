' Lets the user fill in columns 5 to 10 of the data rows in MSHFlexGrid1 through two editors:
' Text20 for amounts and text, and MaskEdBox3 for the date columns 9 and 10. Every handler reads
' the grid's current Row and Col to choose its rule. Each time the current cell changes, or the
' grid scrolls, the code passes the grid, Text20, Picture3 and MaskEdBox3 to SK_SetcursorBillDues.
' The arrow keys move between cells, and the date columns are completed and checked before their
' value is written back to the grid. Enter moves across a row and then down to column 5 of the
' next row. The three buttons set Text1 to 10, 0 or 20 and hide the form.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
''' <summary>
''' The form only hides, never closes itself, so after a button press the instance and Text1 still
''' exist for whatever code showed it.
''' </summary>
Friend Class Sk_FrmPartyDueBills
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Command1 puts "10" into Text1. Command1 also receives focus after Escape and after Enter on
	''' the last row.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		On Error Resume Next
		Text1.Text = "10"
		Me.Hide()
	End Sub
	
	''' <summary>
	''' Escape on any of the three buttons sends focus back to the grid. The grid's Enter handler
	''' then calls SK_SetcursorBillDues again for editable columns.
	''' </summary>
	Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			MSHFlexGrid1.Focus()
		End If
	End Sub
	
	''' <summary>
	''' Using FromOle, the focused button turns orange and turns green again on Leave. The editors
	''' and Picture3 are hidden so they do not stay over the grid while a button has focus.
	''' </summary>
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		On Error Resume Next
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
		Text20.Visible = False
		Picture3.Visible = False
	End Sub
	
	''' <summary>
	''' This puts back the normal green colour that Command1_Enter replaced.
	''' </summary>
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
		On Error Resume Next
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
	End Sub
	
	''' <summary>
	''' Command2 puts "0" into Text1. The Load handler turns off its CausesValidation, so it is the
	''' one button that can be clicked while an editor would fail validation.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		On Error Resume Next
		Text1.Text = "0"
		Me.Hide()
	End Sub
	
	''' <summary>
	''' This gives Command2 the same Escape handling as Command1: focus goes back to the grid.
	''' </summary>
	Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			MSHFlexGrid1.Focus()
		End If
	End Sub
	
	''' <summary>
	''' The focus colour and the hiding of the editors match Command1_Enter.
	''' </summary>
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
		Text20.Visible = False
		Picture3.Visible = False
	End Sub
	
	''' <summary>
	''' This puts back the green colour when Command2 loses focus.
	''' </summary>
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
	End Sub
	
	''' <summary>
	''' Command3 puts "20" into Text1 and hides the form, as the other two buttons do.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		Text1.Text = "20"
		Me.Hide()
	End Sub
	
	''' <summary>
	''' This gives Command3 the same Escape handling as the other buttons.
	''' </summary>
	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		On Error Resume Next
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
			MSHFlexGrid1.Focus()
		End If
	End Sub
	
	''' <summary>
	''' The focus colour and the hiding of the editors match the other buttons.
	''' </summary>
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF&)
		Text20.Visible = False
		Picture3.Visible = False
	End Sub
	
	''' <summary>
	''' This puts back the green colour when Command3 loses focus.
	''' </summary>
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00&)
	End Sub
	
	''' <summary>
	''' The load handler does only one thing.
	''' </summary>
	Private Sub Sk_FrmPartyDueBills_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		
		' With validation off, clicking Command2 does not raise Validating on Text20 or
		' MaskEdBox3. The user can therefore leave the form even when the current entry breaks the
		' amount, discount, payment-mode or date rules.
		Command2.CausesValidation = False
		
	End Sub
	
	''' <summary>
	''' The current grid cell mirrors the masked box on every keystroke, but only while the text
	''' parses as a date. A half-typed or invalid date leaves the cell blank rather than holding a
	''' partial value.
	''' </summary>
	Private Sub MaskEdBox3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.TextChanged
		If IsDate(MaskEdBox3.Text) Then
			MSHFlexGrid1.Text = MaskEdBox3.Text
		Else
			MSHFlexGrid1.Text = ""
		End If
	End Sub
	
	''' <summary>
	''' Grid tab stop is switched off while the date editor is active, so Tab moves to the next
	''' control rather than back into the grid.
	''' </summary>
	Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter
		On Error Resume Next
		TextSelect(MaskEdBox3)
		MSHFlexGrid1.TabStop = False
	End Sub
	
	''' <summary>
	''' Arrow keys commit the date in column 9 or 10 and then move the current cell, but only within
	''' rows 1 to Rows-1 and columns 5 to 10. If a check returns 1, the cell is cleared and focus
	''' stays in the box, with no move. A blank date is written back unchecked. Any runtime error
	''' jumps to the label, which resumes at the statement after the one that failed.
	''' </summary>
	Private Sub MaskEdBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown
		On Error GoTo validate
		Dim Flag As Integer
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
			' Column 9 is checked with DateCheckFinStart and column 10 with DateCheck. Apart from
			' that, the two branches are the same.
			If MSHFlexGrid1.Col = 9 Then
				' Sk_Fulldate runs before the blank test, so both the blank test and the date
				' check see the box as Sk_Fulldate leaves it.
				Sk_Fulldate(MaskEdBox3)
				If Not IsMaskDateBlank(MaskEdBox3) Then
                    Flag = pms.DateCheckFinStart(MaskEdBox3)
                    If Flag = 1 Then
                        MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        ' Row 0 is never entered, so rows start at 1. On row 1, Up still commits
                        ' the value but the cell does not move.
                        If MSHFlexGrid1.Row > 1 Then
                            MSHFlexGrid1.Row = MSHFlexGrid1.Row - 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    End If
                Else
                    MSHFlexGrid1.Text = MaskEdBox3.Text
                    If MSHFlexGrid1.Row > 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row - 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                End If
			ElseIf MSHFlexGrid1.Col = 10 Then 
				Sk_Fulldate(MaskEdBox3)
				If Not IsMaskDateBlank(MaskEdBox3) Then
                    Flag = pms.DateCheck(MaskEdBox3)
                    If Flag = 1 Then
                        MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        If MSHFlexGrid1.Row > 1 Then
                            MSHFlexGrid1.Row = MSHFlexGrid1.Row - 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    End If
                Else
                    MSHFlexGrid1.Text = MaskEdBox3.Text
                    If MSHFlexGrid1.Row > 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row - 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                End If
			Else
				' In the other columns, nothing is checked or written here. The cell just moves,
				' and SK_SetcursorBillDues is called for the new cell.
				If MSHFlexGrid1.Row > 1 Then
					MSHFlexGrid1.Row = MSHFlexGrid1.Row - 1
                    SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
				End If
			End If
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then 
			If MSHFlexGrid1.Col = 9 Then
				Sk_Fulldate(MaskEdBox3)
				If Not IsMaskDateBlank(MaskEdBox3) Then
                    Flag = pms.DateCheckFinStart(MaskEdBox3)
                    If Flag = 1 Then
                        MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        ' Rows is a count, so the last row is Rows-1. On that row, Down commits
                        ' the value without moving.
                        If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                            MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    End If
                Else
                    MSHFlexGrid1.Text = MaskEdBox3.Text
                    If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                End If
			ElseIf MSHFlexGrid1.Col = 10 Then 
				Sk_Fulldate(MaskEdBox3)
				If Not IsMaskDateBlank(MaskEdBox3) Then
                    Flag = pms.DateCheck(MaskEdBox3)
                    If Flag = 1 Then
                        MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                            MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    End If
                Else
                    MSHFlexGrid1.Text = MaskEdBox3.Text
                    If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                End If
			Else
				If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
					MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                    SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
				End If
			End If
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Left Then 
			If MSHFlexGrid1.Col = 9 Then
				Sk_Fulldate(MaskEdBox3)
				If Not IsMaskDateBlank(MaskEdBox3) Then
                    Flag = pms.DateCheckFinStart(MaskEdBox3)
                    If Flag = 1 Then
                        MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        ' Column 5 is the leftmost editable column. For example, Left from column
                        ' 9 moves to column 8, while Left from column 5 leaves the cell where it
                        ' is.
                        If MSHFlexGrid1.Col > 5 Then
                            MSHFlexGrid1.Col = MSHFlexGrid1.Col - 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    End If
                Else
                    MSHFlexGrid1.Text = MaskEdBox3.Text
                    If MSHFlexGrid1.Col > 5 Then
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col - 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                End If
			ElseIf MSHFlexGrid1.Col = 10 Then 
				Sk_Fulldate(MaskEdBox3)
				If Not IsMaskDateBlank(MaskEdBox3) Then
                    Flag = pms.DateCheck(MaskEdBox3)
                    If Flag = 1 Then
                        MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        If MSHFlexGrid1.Col > 5 Then
                            MSHFlexGrid1.Col = MSHFlexGrid1.Col - 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    End If
                Else
                    MSHFlexGrid1.Text = MaskEdBox3.Text
                    If MSHFlexGrid1.Col > 5 Then
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col - 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                End If
			Else
				If MSHFlexGrid1.Col > 5 Then
					MSHFlexGrid1.Col = MSHFlexGrid1.Col - 1
                    SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
				End If
			End If
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Right Then 
			If MSHFlexGrid1.Col = 9 Then
				Sk_Fulldate(MaskEdBox3)
				If Not IsMaskDateBlank(MaskEdBox3) Then
                    Flag = pms.DateCheckFinStart(MaskEdBox3)
                    If Flag = 1 Then
                        MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        ' Column 10 is the rightmost editable column. Right from column 9 moves to
                        ' column 10, and Right from column 10 only commits the date.
                        If MSHFlexGrid1.Col < 10 Then
                            MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    End If
                Else
                    MSHFlexGrid1.Text = MaskEdBox3.Text
                    If MSHFlexGrid1.Col < 10 Then
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                End If
			ElseIf MSHFlexGrid1.Col = 10 Then 
				Sk_Fulldate(MaskEdBox3)
				If Not IsMaskDateBlank(MaskEdBox3) Then
                    Flag = pms.DateCheck(MaskEdBox3)
                    If Flag = 1 Then
                        MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        If MSHFlexGrid1.Col < 10 Then
                            MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    End If
                Else
                    MSHFlexGrid1.Text = MaskEdBox3.Text
                    If MSHFlexGrid1.Col < 10 Then
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                End If
			Else
				If MSHFlexGrid1.Col < 10 Then
					MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                    SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
				End If
			End If
		ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then 
			' Escape hides both editors and parks focus on Command1. The date typed so far is not
			' checked.
			Picture3.Visible = False
			Text20.Visible = False
			Command1.Focus()
		End If
		' End becomes a Tab keystroke. Because the grid's tab stop is off while the box is active,
		' focus moves to the next control.
		If eventArgs.KeyCode = System.Windows.Forms.Keys.End Then
			System.Windows.Forms.SendKeys.Send(vbTab)
		End If
		Flag = 0
		Exit Sub
validate:
		Resume Next
	End Sub
	
	''' <summary>
	''' Enter advances through the row. The last editable column depends on the row's payment mode
	''' in column 7. For a CASH row, Cond is 7, so Enter at column 7 goes to column 5 of the next
	''' row and skips columns 8 to 10. For any other row, Cond is 10, so columns 5 to 9 step right
	''' and column 10 goes down.
	''' </summary>
	Private Sub MaskEdBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
		On Error GoTo valid
		Dim Flag As Integer
		Dim Temp As String = ""
		Dim Cond As Integer
		Dim Row As Integer
		If Asc(eventArgs.KeyChar) = 13 Then
			' The date is completed on every Enter, whatever the column. The column 9 branch below
			' calls Sk_Fulldate again before its check.
			Sk_Fulldate(MaskEdBox3)
		End If
		If Asc(eventArgs.KeyChar) = 13 Then
			Row = MSHFlexGrid1.Row
			' The comparison is exact and case-sensitive. Text20_KeyPress upper-cases typed
			' letters outside column 5, so a typed "cash" is stored as "CASH".
			If MSHFlexGrid1.get_TextMatrix(Row, 7) <> "CASH" Then
				Cond = 10
			Else
				Cond = 7
			End If
			If MSHFlexGrid1.Col < Val(Cond) Then
				' With an empty payment-mode cell, Enter opens the list of CASH, CHEQUE, DRAFT and
				' ECS instead of moving on, so column 7 cannot be passed blank this way.
				If MSHFlexGrid1.Col = 7 And Text20.Text.Trim = "" Then
					Temp = "CASH,CHEQUE,DRAFT,ECS"
					Sk_SelectionwindowTx(Text20, Temp, "MOP LIST", Text20)
				ElseIf MSHFlexGrid1.Col = 9 Then 
					Sk_Fulldate(MaskEdBox3)
					If Not IsMaskDateBlank(MaskEdBox3) Then
                        Flag = pms.DateCheckFinStart(MaskEdBox3)
                        If Flag = 1 Then
                            MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                        Else
                            MSHFlexGrid1.Text = MaskEdBox3.Text
                            MSHFlexGrid1.Row = MSHFlexGrid1.Row
                            MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                Else
                    MSHFlexGrid1.Row = MSHFlexGrid1.Row
                    MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                    SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                End If
            Else
                ' At or past Cond, only column 10 needs its date checked with DateCheck before the
                ' move down. On the last row the editors are hidden and Command1 takes focus,
                ' because there is no next row.
                If MSHFlexGrid1.Col = 10 Then
                    Sk_Fulldate(MaskEdBox3)
                    If Not IsMaskDateBlank(MaskEdBox3) Then
                        Flag = pms.DateCheck(MaskEdBox3)
                        If Flag = 1 Then
                            MSHFlexGrid1.Text = "" : MaskEdBox3.Focus()
                        Else
                            MSHFlexGrid1.Text = MaskEdBox3.Text
                            If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                                MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                                MSHFlexGrid1.Col = 5
                                SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                            Else
                                Picture3.Visible = False
                                Text20.Visible = False
                                Command1.Focus()
                            End If
                        End If
                    Else
                        MSHFlexGrid1.Text = MaskEdBox3.Text
                        If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                            MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                            MSHFlexGrid1.Col = 5
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        Else
                            Picture3.Visible = False
                            Text20.Visible = False
                            Command1.Focus()
                        End If
                    End If
                Else
                    ' This covers a CASH row at column 7 or later: no date is checked and the cell
                    ' goes to column 5 of the next row, or to Command1 after the last row.
                    If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                        MSHFlexGrid1.Col = 5
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    Else
                        Picture3.Visible = False
                        Text20.Visible = False
                        Command1.Focus()
                    End If
                End If
            End If
        End If
        Flag = 0
        Temp = Nothing
        Cond = 0
        Row = 0
        Exit Sub
valid:
        Resume Next
    End Sub
	
	''' <summary>
	''' Leaving the masked box is blocked only when it holds text that is neither a date nor blank,
	''' so an empty date can always be left. A valid date is rewritten into the form pms.DateFormat
	''' returns before focus moves.
	''' </summary>
	Private Sub MaskEdBox3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
		On Error Resume Next
		If IsDate(MaskEdBox3.Text) = False Then
			If Not IsMaskDateBlank(MaskEdBox3) Then
				eventArgs.Cancel = True
			End If
		Else
			MaskEdBox3.Text = pms.DateFormat(MaskEdBox3)
		End If
		eventArgs.Cancel = eventArgs.Cancel
	End Sub
	
	''' <summary>
	''' Columns 0 to 4 are read-only. Only cells from column 5 on call SK_SetcursorBillDues, both on
	''' EnterCell and when the grid gets focus.
	''' </summary>
	Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
		On Error Resume Next
		If MSHFlexGrid1.Col > 4 Then
            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
		End If
	End Sub
	
	Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
		On Error Resume Next
		If MSHFlexGrid1.Col > 4 Then
            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
		End If
	End Sub
	
	''' <summary>
	''' Key code 27 is Escape. From the grid, it moves focus to Command1.
	''' </summary>
	Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
		On Error Resume Next
        If eventArgs.keyCode = 27 Then '/* array grid escape key*/
            Command1.Focus()
        End If
	End Sub
	
	''' <summary>
	''' Enter in the grid calls SK_SetcursorBillDues only for the pay-amount column 5. For other
	''' columns, EnterCell has already made that call when the cell was reached.
	''' </summary>
	Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
		On Error Resume Next
		If eventArgs.keyAscii = 13 Then
			If MSHFlexGrid1.Col = 5 Then
                SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
			End If
		End If
	End Sub
	
	''' <summary>
	''' SK_SetcursorBillDues is called again on every scroll with the same current cell, so it runs
	''' against the grid's new scroll position.
	''' </summary>
	Private Sub MSHFlexGrid1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Scroll
		On Error Resume Next
        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
	End Sub
	
	''' <summary>
	''' Text20 writes through to the current grid cell on every change. Columns 5 and 6 are stored
	''' as numbers with two decimals: for example, "12.5" becomes "12.50", and text that Val reads
	''' as 0, such as "abc", becomes "0.00". Other columns get the raw text.
	''' </summary>
	Private Sub Text20_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.TextChanged
		On Error Resume Next
		If MSHFlexGrid1.Col = 5 Or MSHFlexGrid1.Col = 6 Then
            MSHFlexGrid1.Text = Format(Val(Text20.Text), "########0.00")
		Else
            MSHFlexGrid1.Text = Text20.Text
		End If
	End Sub
	
	''' <summary>
	''' Double-clicking the editor in the payment-mode column opens the same list that Enter opens.
	''' This handler has no error trap, unlike the others.
	''' </summary>
	Private Sub Text20_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.DoubleClick
		Dim Temp As String
		Temp = ""
		If MSHFlexGrid1.Col = 7 Then
			Temp = "CASH,CHEQUE,DRAFT,ECS"
			Sk_SelectionwindowTx(Text20, Temp, "MOP LIST", Text20)
		End If
		Temp = Nothing
	End Sub
	
	''' <summary>
	''' Like the date box, this turns off the grid's tab stop while Text20 is being edited.
	''' Text20_Leave turns it back on.
	''' </summary>
	Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
		On Error Resume Next
		TextSelect(Text20)
		MSHFlexGrid1.TabStop = False
	End Sub
	
	''' <summary>
	''' Arrow keys and Escape first enforce the row's limits. If either limit is broken, the value
	''' is reset and the cell does not move. If the value is within limits, the cell moves as in
	''' MaskEdBox3_KeyDown, staying within rows 1 to Rows-1 and columns 5 to 10.
	''' </summary>
	Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
		On Error GoTo textvalid
		Dim flag As Integer
		Dim row As Integer
		If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Or eventArgs.KeyCode = System.Windows.Forms.Keys.Left Or eventArgs.KeyCode = System.Windows.Forms.Keys.Right Then
            If (MSHFlexGrid1.Col = 7 And Text20.Text.Trim = "") Or (MSHFlexGrid1.Col = 7 And Sk_MOPValidate(Text20) = False) Then
                eventArgs.KeyCode.ToString()
            End If
            row = MSHFlexGrid1.Row
            ' The pay amount in column 5 may not exceed column 4 of the same row. For example, if
            ' column 4 holds 500 and 600 is typed, the message names 500.00, and Text20, and
            ' through TextChanged the cell, becomes 500.00.
            If MSHFlexGrid1.Col = 5 And Val(Text20.Text) > Val(MSHFlexGrid1.get_TextMatrix(row, 4)) Then
                MsgBox("Amount Cannot Be More Than " & Format(Val(MSHFlexGrid1.get_TextMatrix(row, 4)), "########0.00") & "", MsgBoxStyle.Information)
                Text20.Text = Format(Val(MSHFlexGrid1.get_TextMatrix(row, 4)), "########0.00")
                Text20.Focus()
            ElseIf MSHFlexGrid1.Col = 6 And Val(Text20.Text) > Val(MSHFlexGrid1.get_TextMatrix(row, 5)) Then
                MsgBox("Discount Cannot Be More Than " & Format(Val(MSHFlexGrid1.get_TextMatrix(row, 5)), "########0.00") & "", MsgBoxStyle.Information)
                Text20.Text = "0.00"
                Text20.Focus()
            Else
                If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
                    If MSHFlexGrid1.Row > 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row - 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
                    If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                        MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Left Then
                    If MSHFlexGrid1.Col > 5 Then
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col - 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Right Then
                    If MSHFlexGrid1.Col < 10 Then
                        MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                        SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                    End If
                ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                    Picture3.Visible = False
                    Text20.Visible = False
                    Command1.Focus()
                End If
            End If
        End If
        ' While the pay-amount column is current, the grid is scrolled fully left so the earlier
        ' columns stay visible next to it.
        If MSHFlexGrid1.Col = 5 Then
            MSHFlexGrid1.LeftCol = 0
        End If
        row = 0
        Exit Sub
textvalid:
        Resume Next
    End Sub
    ''' <summary>
    ''' Keystrokes are filtered before they reach the text. In column 5 each character goes through
    ''' KeyValidate, and in other columns lower-case letters are upper-cased. Enter then advances
    ''' the cell using the same CASH-dependent last column as the date box.
    ''' </summary>
    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error GoTo textvalid
        Dim Temp As String = ""
        Dim Cond As Integer
        Dim bal As Double
        Dim row As Integer
        If MSHFlexGrid1.Col = 5 Then '/* pay amount*/
            eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        Else
            If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
                eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar.ToString.ToUpper))
            End If
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter on a zero or empty pay amount moves straight to column 5 of the next row, and
            ' none of the other columns of that row are visited. On the last row, focus goes to
            ' Command1 instead.
            If MSHFlexGrid1.Col = 5 And Val(Text20.Text) = 0 Then
                If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                    MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                    MSHFlexGrid1.Col = 5
                    SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                Else
                    Picture3.Visible = False
                    Text20.Visible = False
                    Command1.Focus()
                End If
            Else
                ' The balance is column 2 minus column 3 of the current row, and Cond is 7 for a
                ' CASH row and 10 otherwise.
                row = MSHFlexGrid1.Row : bal = (Val(MSHFlexGrid1.get_TextMatrix(row, 2)) - Val(MSHFlexGrid1.get_TextMatrix(row, 3))) : If MSHFlexGrid1.get_TextMatrix(row, 7) <> "CASH" Then : Cond = 10 : Else : Cond = 7 : End If
                ' The balance is compared with the amount already in column 5, not with what is in
                ' Text20. For example, with 1000 in column 2, 400 in column 3 and 650 in column 5,
                ' the balance is 600, so the message names 600.00, Text20 is set to 600.00 and the
                ' cell does not move.
                If Val(bal) < Val(MSHFlexGrid1.get_TextMatrix(row, 5)) Then
                    MsgBox("Amount Cannot Be More Than " & Format(Val(bal), "########0.00") & "", MsgBoxStyle.Information)
                    Text20.Text = Format(Val(bal), "########0.00")
                    Text20.Focus()
                Else
                    If MSHFlexGrid1.Col < Val(Cond) Then
                        If MSHFlexGrid1.Col = 7 And Text20.Text.Trim = "" Then
                            Temp = "CASH,CHEQUE,DRAFT,ECS"
                            Sk_SelectionwindowTx(Text20, Temp, "MOP LIST", Text20)
                        Else
                            MSHFlexGrid1.Row = MSHFlexGrid1.Row
                            MSHFlexGrid1.Col = MSHFlexGrid1.Col + 1
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        End If
                    Else
                        If MSHFlexGrid1.Row < MSHFlexGrid1.Rows - 1 Then
                            MSHFlexGrid1.Row = MSHFlexGrid1.Row + 1
                            MSHFlexGrid1.Col = 5
                            SK_SetcursorBillDues(MSHFlexGrid1, Text20, Picture3, MaskEdBox3)
                        Else
                            Picture3.Visible = False
                            Text20.Visible = False
                            Command1.Focus()
                        End If
                    End If
                End If
            End If
        End If
        ' This keeps the grid scrolled to column 0 whenever the pay-amount column ends up current,
        ' as in Text20_KeyDown.
        If MSHFlexGrid1.Col = 5 Then
            MSHFlexGrid1.LeftCol = 0
        End If
        Temp = Nothing
        Cond = 0
        bal = 0
        row = 0
        Exit Sub
textvalid:
        Resume Next
    End Sub
    ''' <summary>
    ''' This turns the grid's tab stop back on, which Text20_Enter turned off.
    ''' </summary>
    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        MSHFlexGrid1.TabStop = True
    End Sub
    ''' <summary>
    ''' This checks the same amount and discount limits as Text20_KeyDown, and also requires an
    ''' accepted payment mode in column 7. If a check fails, Cancel keeps focus in Text20. Command2
    ''' has CausesValidation off, so this handler does not run when Command2 is clicked.
    ''' </summary>
    Private Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        Dim amount As Double
        On Error GoTo valid
        Dim row As Integer

        row = MSHFlexGrid1.Row

        If MSHFlexGrid1.Col = 5 And Val(Text20.Text) > Val(MSHFlexGrid1.get_TextMatrix(row, 4)) Then
            MsgBox("Amount Cannot Be More Than " & Format(Val(MSHFlexGrid1.get_TextMatrix(row, 4)), "########0.00") & "", MsgBoxStyle.Information)
            Text20.Text = Format(Val(MSHFlexGrid1.get_TextMatrix(row, 4)), "########0.00")
            Text20.Focus()
            eventArgs.Cancel = True
        ElseIf MSHFlexGrid1.Col = 6 And Val(Text20.Text) > Val(MSHFlexGrid1.get_TextMatrix(row, 5)) Then
            MsgBox("Discount Cannot Be More Than " & Format(Val(MSHFlexGrid1.get_TextMatrix(row, 5)), "########0.00") & "", MsgBoxStyle.Information)
            Text20.Text = "0.00"
            Text20.Focus()
            eventArgs.Cancel = True
        Else
            ' Column 7 must be non-empty and must also pass Sk_MOPValidate. Either failure gives
            ' the same prompt.
            If (MSHFlexGrid1.Col = 7 And Text20.Text = "") Or (MSHFlexGrid1.Col = 7 And Sk_MOPValidate(Text20) = False) Then
                MsgBox("Please Enter Mode of Payment ???", MsgBoxStyle.Information)
                Text20.Focus()
                eventArgs.Cancel = True
            End If
        End If
        ' This bill adjustment check runs after the checks above, even when one of them has
        ' already cancelled. It only shows a message and never sets Cancel. The message shows
        ' Text2 as the previous value and amount, after the call, as the new one.
        If Sk_ValidBillAdjAmt(MSHFlexGrid1, Val(Text2.Text), Val(Text20.Text), amount) = False Then
            MsgBox("Previous Value : " & Format(Val(Text2.Text), "########0.00") & " New Value: " & Format(Val(amount), "########0.00") & "", MsgBoxStyle.Information)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        amount = 0
        row = 0
        Exit Sub
valid:
        Resume Next
    End Sub
    ''' <summary>
    ''' Closing the form forces a garbage collection.
    ''' </summary>
    Private Sub Sk_FrmPartyDueBills_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        GC.Collect()
    End Sub
End Class
