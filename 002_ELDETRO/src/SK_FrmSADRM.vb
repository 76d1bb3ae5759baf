' Windows form for keeping a three-level tree of state, area and district records. Text boxes edit
' the stateno, areano and districtno entries, TreeView1 shows the hierarchy, and the buttons and a
' right-click popup (Picture1 with the Label10 array) start the insert, accept, delete and remove
' routines. Almost all data work is passed to SK_Modstateateadist1. The form itself routes events,
' sets the arrow-key focus order, filters keystrokes and remembers the last pressed tree node in
' Nodx. Check1 is shared state, toggled by Command4, that gates tree-click detail loading and
' dragging. Most handlers hide errors with On Error Resume Next, but the popup and tree mouse
' handlers retry after two seconds when the error text reports a lock or a failed update.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DateFormatDll

Friend Class SK_FrmSADRM
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to True only by TreeView1_MouseMove during a left-button drag in edit mode, and set back
    ''' to False by TreeView1_DragDrop; TreeView1_DragOver tests it.
    ''' </summary>
    Dim indrag As Boolean
    Dim Update_Renamed As Boolean
    ''' <summary>
    ''' Node under the last mouse-down in TreeView1, or Nothing when the press hit empty space. It
    ''' is typed Object, so .Key is resolved late under Option Strict Off. The popup menu, the
    ''' Label10 click and the drag check all read it.
    ''' </summary>
    Dim Nodx As Object
	''' <summary>
	''' Starts True and is cleared after the first resize, so ResizeSelectionFormjk runs at most
	''' once for each form instance.
	''' </summary>
	Dim AllowResize As Boolean = True

	
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        ' Each button click hides Frame10 before delegating, so the panel that Sk_Setsearchtext is
        ' given does not stay open over the result.
        Frame10.Visible = False
        SK_Modstateateadist1.SK_DeletePrevStateno()
    End Sub
	
	
	Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
		' Every button follows the same pair: red while it has focus, lime when focus leaves.
		' Mouse movement over the form or a frame also resets buttons to the &HFF00 value.
		Command1.BackColor = System.Drawing.Color.Red
	End Sub
	
	
	Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
		Command1.BackColor = System.Drawing.Color.Lime
	End Sub
	
	
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Frame10.Visible = False
        SK_Modstateateadist1.SK_AcceptNewStateno()
    End Sub
	
	
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		Command2.BackColor = System.Drawing.Color.Red
	End Sub
	
	
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		Command2.BackColor = System.Drawing.Color.Lime
	End Sub
	
	
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        Dim Response As MsgBoxResult

        On Error Resume Next
        Frame10.Visible = False
        ' The Yes/No and Question styles are added into one MsgBoxStyle. Only Yes closes the form;
        ' No leaves everything as it was.
        Response = MsgBox("Close ???" & ControlChars.Cr & "Are You Sure ?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Question, MsgBoxStyle))
        If Response = MsgBoxResult.Yes Then Me.Close()
        Response = 0
    End Sub
	
	
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		Command3.BackColor = System.Drawing.Color.Red
	End Sub
	
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		Command3.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		On Error Resume Next
        Frame10.Visible = False
        ' Check1 is the edit-mode flag that TreeView1_Click and TreeView1_MouseMove test. When the
        ' click checks it, the caption becomes "&NonEditable"; when it unchecks it, the caption
        ' becomes "&Editable".
        If Check1.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Check1.CheckState = System.Windows.Forms.CheckState.Checked
            Command4.Text = "&NonEditable"
        Else
            Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
            Command4.Text = "&Editable"
        End If
	End Sub
	
	
	Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
		Command4.BackColor = System.Drawing.Color.Red
	End Sub
	
	
	Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
		Command4.BackColor = System.Drawing.Color.Lime
	End Sub
	
	
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Frame10.Visible = False
        SK_Modstateateadist1.SK_DeletePrevAreano()
    End Sub
	
	
	Private Sub Command5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Enter
		Command5.BackColor = System.Drawing.Color.Red
	End Sub
	
	
	Private Sub Command5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Leave
		Command5.BackColor = System.Drawing.Color.Lime
	End Sub
	
	
    Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
        On Error Resume Next
        Frame10.Visible = False
        SK_Modstateateadist1.SK_AcceptAreaPermission()
    End Sub
	
	
	Private Sub Command6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Enter
		Command6.BackColor = System.Drawing.Color.Red
	End Sub
	
	
	Private Sub Command6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Leave
		Command6.BackColor = System.Drawing.Color.Lime
	End Sub
	
	
    Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click

        On Error Resume Next
        Frame10.Visible = False
        SK_Modstateateadist1.SK_DeletePrevDistrictno()
    End Sub
	
	
	Private Sub Command8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Enter
		Command8.BackColor = System.Drawing.Color.Red
	End Sub
	
	
	Private Sub Command8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Leave
		Command8.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command9_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Click
        On Error Resume Next
        Frame10.Visible = False

        ' Built from the current box contents with two spaces between them before
        ' SK_AcceptDistrictPermission runs. For example, Text5 "PUNE" and Text6 "12" give "PUNE
        ' 12".
        NewHqrNameFromMasterCalling = Text5.Text & "  " & Text6.Text

        SK_Modstateateadist1.SK_AcceptDistrictPermission()
    End Sub
	
	
	Private Sub Command9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Enter
		Command9.BackColor = System.Drawing.Color.Red
	End Sub
	
	
	Private Sub Command9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command9.Leave
		Command9.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub SK_FrmSADRM_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        ' Alt+R or Alt+F3 goes through Command3_Click, so the keyboard path gets the same close
        ' confirmation as the button.
        If eventArgs.Alt And (eventArgs.KeyCode = System.Windows.Forms.Keys.R Or eventArgs.KeyCode = System.Windows.Forms.Keys.F3) Then
            Command3_Click(Command3, New System.EventArgs())
        End If
    End Sub
	
	
	Private Sub SK_FrmSADRM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If AllowResize = True Then
            ' Resizing comes before SK_GetStateAreaDist, so loading works on the form at its final
            ' size.
            ResizeSelectionFormjk(Me, False, 0, 0)
            AllowResize = False
        End If
        SK_Modstateateadist1.SK_GetStateAreaDist()
        ' The three buttons that call the SK_DeletePrev routines start disabled on every load.
        Command1.Enabled = False
        Command5.Enabled = False
        Command8.Enabled = False
    End Sub
	
	Private Sub SK_FrmSADRM_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
		On Error Resume Next
		' Moving over the bare form resets all eight buttons, including the focused one. The red
		' focus colour therefore lasts only until the mouse next passes over the form.
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		
	End Sub
	
	''' <summary>
	''' Frame3, Frame4 and Frame5 reset the seven action buttons other than Command4. Frame6, Frame7
	''' and Frame8 each reset only one pair of buttons.
	''' </summary>
	Private Sub Frame3_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Frame4_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Frame5_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
		On Error Resume Next
		Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Frame6_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
		On Error Resume Next
		Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
		Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Frame7_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
		On Error Resume Next
		Command6.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command5.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
	Private Sub Frame8_MouseMove(ByRef Button As Short, ByRef Shift As Short, ByRef X As Single, ByRef Y As Single)
		On Error Resume Next
        Command9.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        Command8.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
    Private Sub Label10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label10.Click
        ' Errors go to errhand rather than being ignored, so the lock or update failures listed
        ' there are retried.
        On Error GoTo errhand


        ' Popup item index picks the action: 0 runs Sk_InsertNstate, 1 and 2 insert under the
        ' pressed node's Key, and 3 runs RemoveStateareaDist. The popup is hidden before each
        ' call.
        Select Case Label10.GetIndex(eventSender)
            Case 0
                Picture1.Visible = False
                SK_Modstateateadist1.Sk_InsertNstate()
            Case 1
                Picture1.Visible = False
                ' If Nodx is Nothing, reading Nodx.Key raises an error whose text matches neither
                ' retry phrase, so Resume Next skips the insert. TreeView1_MouseUp enables items 1
                ' and 2 only when Nodx is set.
                SK_Modstateateadist1.SK_InsertNewArea(Nodx.Key)
            Case 2
                Picture1.Visible = False
                SK_Modstateateadist1.SK_InsertNewDistrict(Nodx.Key)
            Case 3
                Picture1.Visible = False
                SK_Modstateateadist1.RemoveStateareaDist()
        End Select

        Exit Sub
errhand:
        ' A matching message makes the thread sleep 2000 ms and Resume rerun the failing
        ' statement. This repeats for as long as the error text still matches; any other error
        ' continues at the next statement.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next

    End Sub

	Private Sub Label10_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseMove
		Dim i As Integer
		Dim j As Integer
		
		On Error Resume Next
        j = Label10.GetIndex(eventSender)
		' All four labels are reset first so that only the hovered one, index j, ends up coloured
		' and underlined.
		For i = 0 To 3
            Label10(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Label10(i).Font = VB6.FontChangeUnderline(Label10(i).Font, False)
		Next i
        Label10(j).ForeColor = System.Drawing.ColorTranslator.FromOle(&H4080)
        Label10(j).Font = VB6.FontChangeUnderline(Label10(j).Font, True)
		i = 0
		j = 0
	End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        ' Text10 holds a mode letter, compared exactly and case-sensitively. "S", "A" and "D" send
        ' each grid keystroke to Sk_Setsearchtext aimed at Text1, Text4 or Text6; any other value
        ' ignores the key.
        If Text10.Text = "S" Then
            Sk_Setsearchtext(Me, Text1, Label1, eventArgs.keyAscii, Frame10, 0)
        End If
        If Text10.Text = "A" Then
            Sk_Setsearchtext(Me, Text4, Label1, eventArgs.keyAscii, Frame10, 0)
        End If
        If Text10.Text = "D" Then
            Sk_Setsearchtext(Me, Text6, Label1, eventArgs.keyAscii, Frame10, 0)
        End If
    End Sub
	
	Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
		On Error Resume Next
        ' Together with SelChange this moves a coloured cell along with the selection: the old
        ' cell is restored on leave and the new one is painted on selection change.
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
	End Sub
	
	Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
		On Error Resume Next
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
	
    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim i As Integer

        On Error Resume Next

        ' Moving over the popup's own background, outside any label, clears every label highlight.
        For i = 0 To 3
            Label10(i).ForeColor = System.Drawing.ColorTranslator.FromOle(&H80000012)
            Label10(i).Font = VB6.FontChangeUnderline(Label10(i).Font, False)
        Next i
        i = 0
    End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        ' Fires on every change, including the assignment in Text1_Enter, so SK_GetStateno also
        ' runs when a temporary number is filled in.
        SK_Modstateateadist1.SK_GetStateno()
    End Sub

    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next

        ' F2 in Text1 or Text2 opens Sk_StateGrid. Arrow keys give a fixed focus order of Text1,
        ' Text2, Text4, Text3, Text6, Text5, with Up going back along it.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            SK_Modstateateadist1.Sk_StateGrid()

        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text2.Focus()

    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress

        On Error Resume Next

        ' KeyF sees the raw character first. KeyValidate then returns the code that replaces the
        ' keystroke.
        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))


    End Sub

    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter

        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.Lime
        Frame10.Visible = False
        ' Val gives 0 for "" or "abc" and -2 for "-2", so those get a new number from
        ' SKP_NewIntTempNo. "7x" gives 7 and is kept as it is.
        If Val(Text1.Text) <= 0 Then
            Text1.Text = SKP_NewIntTempNo("stateno", "state")
        End If
        Text1.SelectAll()

    End Sub

    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        ' Passes the released key with the column names "Stateno" and "Statename" and "State" to
        ' SK_ShowPrevIntSno. Text4 and Text6 do the same with their own names.
        Call SK_ShowPrevIntSno(eventArgs.KeyCode, Me, "Stateno", "Statename", "State")

    End Sub

    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
		Text1.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter

        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.Lime
        Frame10.Visible = False
        Text2.SelectAll()
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            SK_Modstateateadist1.Sk_StateGrid()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Text1.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text4.Focus()
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress

        On Error Resume Next
        ' Lower-case a to z is upper-cased before KeyF and validateInvoicesKeyNumber see it, so
        ' typing "q" reaches both as "Q". Text3 and Text5 repeat this step.
        If (Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z")) Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(validateInvoicesKeyNumber(Asc(eventArgs.KeyChar)))

    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        Text2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.Lime
        Frame10.Visible = False
		Text3.SelectAll()  
    End Sub

    Private Sub Text3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 here opens Sk_AreaGrid, as it does from Text4. In the arrow order Text3 sits
            ' between Text4 and Text6.
            SK_Modstateateadist1.Sk_AreaGrid()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Text4.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text6.Focus()
    End Sub

    Private Sub Text3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress

        On Error Resume Next

        If (Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z")) Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(validateInvoicesKeyNumber(Asc(eventArgs.KeyChar)))

    End Sub

    Private Sub Text3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
		Text3.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        SK_Modstateateadist1.SK_GetAreano()
    End Sub

    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' Text4 belongs to the area level: F2 opens the area grid and Up and Down move to
            ' Text2 and Text3.
            SK_Modstateateadist1.Sk_AreaGrid()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Text2.Focus()

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text3.Focus()
    End Sub

    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress

        On Error Resume Next

        KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.Lime
        Frame10.Visible = False
        If Val(Text4.Text) <= 0 Then
            ' Same empty-or-non-positive rule as Text1, using the "areano" and "area" arguments.
            ' The assignment also fires Text4_TextChanged and so SK_GetAreano.
            Text4.Text = SKP_NewIntTempNo("areano", "area")
        End If
        Text4.SelectAll()

    End Sub

    Private Sub Text4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyUp
        On Error Resume Next
        ' The second name passed here is "stateno", whereas Text1 passes a name column.
        Call SK_ShowPrevIntSno(eventArgs.KeyCode, Me, "areano", "stateno", "Area")

    End Sub

    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
		Text4.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next

        Text5.BackColor = System.Drawing.Color.Lime
        Frame10.Visible = False
        Text5.SelectAll()
    End Sub

    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            ' Text5 is the last box in the arrow order, so only Up is handled and it moves to
            ' Text6.
            SK_Modstateateadist1.Sk_DistrictGrid()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then Text6.Focus()
    End Sub

    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next

        If (Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z")) Then
            eventArgs.KeyChar = UCase(Chr(Asc(eventArgs.KeyChar)))
        End If
        KeyF(eventArgs)

        ' Same upper-case, KeyF and validateInvoicesKeyNumber order as Text2 and Text3.
        eventArgs.KeyChar = ChrW(validateInvoicesKeyNumber(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
		Text5.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next

        SK_Modstateateadist1.SK_GetDistrictno()
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            SK_Modstateateadist1.Sk_DistrictGrid()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Text3.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then Text5.Focus()


    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next

        KeyF(eventArgs)
        ' District number keys go through KeyF and KeyValidate, the same as the stateno and areano
        ' boxes.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.Lime
        Frame10.Visible = False
        If Val(Text6.Text) <= 0 Then
            ' Same rule with "districtno" and "District". Assigning the text also runs
            ' SK_GetDistrictno through Text6_TextChanged.
            Text6.Text = SKP_NewIntTempNo("districtno", "District")
        End If
        Text6.SelectAll()
    End Sub

    Private Sub Text6_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyUp
        On Error Resume Next
        ' Passes "districtno" with "areano", so the district call mirrors the area one a level
        ' down.
        Call SK_ShowPrevIntSno(eventArgs.KeyCode, Me, "districtno", "areano", "District")

    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
		Text6.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub TreeView1_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs) Handles TreeView1.Click
        On Error Resume Next
        ' A mouse click loads node details only in edit mode, while Enter in TreeView1_KeyPress
        ' loads them whatever Check1 holds.
        If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
            SK_Modstateateadist1.SK_GetTreeviewItemdetail()
        End If
    End Sub

    Private Sub TreeView1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)
        On Error Resume Next
        ' Dropping ends the drag by clearing the flag that TreeView1_MouseMove set.
        indrag = False
    End Sub

    Private Sub TreeView1_DragOver(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single, ByRef State As Short)
        On Error Resume Next
        If indrag Then
        End If
    End Sub

    Private Sub TreeView1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TreeView1.Enter
        On Error Resume Next
        Frame10.Visible = False
    End Sub
	
    Private Sub TreeView1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TreeView1.KeyPress
        On Error Resume Next
        ' Character code 13 is the carriage return produced by Enter.
        If Asc(eventArgs.KeyChar) = 13 Then
            Call SK_Modstateateadist1.SK_GetTreeviewItemdetail()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub TreeView1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyUp

        On Error Resume Next
        ' Insert is handled on key release, not key press.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            SK_Modstateateadist1.SK_InsertSTARDST()
        End If


    End Sub
	
    Private Sub TreeView1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseDown
        On Error Resume Next

        ' GetNodeAt returns Nothing over empty space. TreeView1_MouseUp tests for that Nothing to
        ' offer only popup item 0.
        Nodx = TreeView1.GetNodeAt(eventArgs.X, eventArgs.Y)

    End Sub
	
	Private Sub TreeView1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseMove
		Dim nodo As String
		Dim nodx1 As String
        On Error GoTo ErrHand

        ' Both start empty so that a failing Nodx.Key read falls through Resume Next to the
        ' emptiness test with nodo still empty, which jumps to sLibreDrag.
        nodo = String.Empty
        nodx1 = String.Empty

        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        ' Any pointer movement over the tree hides the popup, so it closes once the mouse moves
        ' back over the tree after a right-click.
        Picture1.Visible = False
        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Left Then
            nodo = Nodx.Key

            If nodo = "" Then
                GoTo sLibreDrag
            End If

            ' The first character of the trimmed key is upper-cased before the test, so "s12" and
            ' "S12" both leave without starting a drag.
            nodx1 = Microsoft.VisualBasic.Left(Trim(Nodx.Key), 1)

            Select Case UCase(nodx1)

                Case "S"
                    GoTo sLibreDrag

            End Select

            ' Only non-"S" nodes in edit mode set indrag; with Check1 unchecked the drag is
            ' ignored.
            If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then indrag = True

            TreeView1.DrawMode = System.Windows.Forms.TreeViewDrawMode.Normal
        End If

sLibreDrag:
        nodo = Nothing
        nodx1 = Nothing
        Exit Sub
ErrHand:
        ' Same retry rule as Label10_Click: sleep 2000 ms and rerun the statement on a lock or
        ' update message, otherwise continue.
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next


    End Sub
	
    Private Sub TreeView1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        On Error GoTo ErrHand
        ' Only a right-button release opens the popup, and Nodx picks which items are enabled.
        ' Nothing enables only 0; "S" enables 0, 1 and 3; "A" enables 1, 2 and 3; "D" enables 2
        ' and 3.
        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            If Nodx Is Nothing Then
                Label10(0).Enabled = True
                Label10(1).Enabled = False
                Label10(2).Enabled = False
                Label10(3).Enabled = False
                ' The popup is placed from the release point, with 150 added to Y before the
                ' twips-to-pixels conversion and X converted unchanged. Each branch repeats this.
                Picture1.Top = VB6.TwipsToPixelsY(eventArgs.Y + 150)
                Picture1.Left = VB6.TwipsToPixelsX(eventArgs.X)
                Picture1.Visible = True
            Else
                ' There is no UCase here, unlike TreeView1_MouseMove. A key starting with a
                ' lower-case letter, or any letter other than S, A or D, matches no case and shows
                ' no popup.
                Select Case Microsoft.VisualBasic.Left(Trim(Nodx.Key), 1)

                    Case "S"
                        Label10(0).Enabled = True
                        Label10(1).Enabled = True
                        Label10(2).Enabled = False
                        Label10(3).Enabled = True
                        Picture1.Top = VB6.TwipsToPixelsY(eventArgs.Y + 150)
                        Picture1.Left = VB6.TwipsToPixelsX(eventArgs.X)
                        Picture1.Visible = True
                    Case "A"
                        Label10(0).Enabled = False
                        Label10(1).Enabled = True
                        Label10(2).Enabled = True
                        Label10(3).Enabled = True
                        Picture1.Top = VB6.TwipsToPixelsY(eventArgs.Y + 150)
                        Picture1.Left = VB6.TwipsToPixelsX(eventArgs.X)
                        Picture1.Visible = True
                    Case "D"
                        Label10(0).Enabled = False
                        Label10(1).Enabled = False
                        Label10(2).Enabled = True
                        Label10(3).Enabled = True
                        Picture1.Top = VB6.TwipsToPixelsY(eventArgs.Y + 150)
                        Picture1.Left = VB6.TwipsToPixelsX(eventArgs.X)
                        Picture1.Visible = True

                End Select
            End If
        End If
        Exit Sub
ErrHand:
        If Err.Description.Contains("currently locked by user") Or Err.Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If

        Resume Next

    End Sub
End Class
