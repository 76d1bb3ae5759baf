' A Windows Forms screen for keeping records in the GroupAccount table, keyed by the number in
' Text1. On load, Text1 gets a new number from SK_NewMultiIntSNo. Each change to that number, and
' each Escape or validation on it, is passed to the shared SK_ helpers on groupaccno, which check
' and save the number and then fill the form through SK_GetPrevGroupAccountno. Command2 accepts
' the record, Command1 deletes it after a usage check against the party table, and Command3 closes
' the form. MSHFlexGrid2 is a search grid whose target box depends on the mode letter kept in
' Text6. Every handler starts with On Error Resume Next, so a failing step is skipped silently and
' the following statements still run.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class SK_frmGroupAccountmaster
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Makes the resize in the Load handler run only once per form instance, because it is cleared
    ''' after the first call.
    ''' </summary>
    Dim AllowResize As Boolean = True
	
    Private Sub Combo1_GotFocus()
        On Error Resume Next
        Dim Ctrl As Object = Me.ActiveControl
        DateFormatDll.Module1.TextSelect(Ctrl)
        Me.ActiveControl = Ctrl
    End Sub

    Private Sub Combo1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        DateFormatDll.Module1.KeyF(CType(eventArgs, System.Windows.Forms.KeyPressEventArgs))
    End Sub
	
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        Dim REC As New ADODB.Recordset
        Dim ans As MsgBoxResult
        Dim counter As Integer = 0
        Dim tmpStr As String = String.Empty

        ' Val turns the box text into a number before it goes into the SQL. It stops at the first
        ' non-digit, so "12ab" gives 12, and empty text gives 0.
        tmpStr = "select accounttype from party where " & _
                  "accounttype=" & Val(Text1.Text)


        REC.Open(tmpStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
        ' Only a positive count blocks the delete. Any other value falls through to the Yes/No
        ' confirmation below.
        counter = REC.RecordCount
        If counter > 0 Then
            ans = VB.MsgBox("Can Not Delete Group Account." & vbCr & "  " & _
                "Transactions Exists !", MsgBoxStyle.MsgBoxSetForeground Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)
            Text1.Focus()
            ' The recordset is closed on both the blocking path and the normal path before
            ' anything else happens.
            If REC IsNot Nothing Then REC.Close()
            Exit Sub
        End If
        If REC IsNot Nothing Then REC.Close()


        ' SK_DeleteGroupAccountno runs only when the user answers Yes; No leaves the record
        ' untouched.
        ans = VB.MsgBox("Delete ???" & VB.vbCr & "A" & "re You Sure ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question)
        If ans = MsgBoxResult.Yes Then
            SK_DeleteGroupAccountno(Me)
        End If
        ans = CType(Nothing, MsgBoxResult)
        REC = Nothing
        counter = 0
        tmpStr = Nothing
    End Sub
    ''' <summary>
    ''' All three buttons turn red while they have focus and lime when they lose it, so the user can
    ''' see which action Enter will trigger.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        SK_AcceptGroupAccountno(Me)
    End Sub
    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.Color.Lime
    End Sub
	
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        ' Turning off automatic validation keeps Text1's Validating check from cancelling focus
        ' changes while the form closes.
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.Close()
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Red
    End Sub
    ''' <summary>
    ''' Escape on any of the three buttons sends the user back to the number box.
    ''' </summary>
    Private Sub Command1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub SK_frmGroupAccountmaster_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        On Error Resume Next
        ' When the form previews keys, every key press is passed to RejectValidate together with
        ' Check1. Check1 is the same box later given to SK_UnloadForm when the form is closing.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        RejectValidate(KeyAscii, Check1)
    End Sub
    Private Sub SK_frmGroupAccountmaster_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        If AllowResize = True Then
            ResizeSelectionFormjk(Me, False, 0, 0)
            AllowResize = False
        End If
        ' The form's fixed background is set in code rather than taken from the designer.
        Me.BackColor = System.Drawing.Color.FromArgb(255, 224, 192)
        ' Gets the next groupaccno for GroupAccount, and assigning it fires Text1_TextChanged,
        ' which runs the check, save and load chain.
        Text1.Text = CStr(SK_NewMultiIntSNo("groupaccno", "GroupAccount", G_Con, Nothing, ""))
        ' Text1 stays out of the tab order until the user reaches Text2, where Text2_Enter turns
        ' its tab stop back on.
        Text1.TabStop = False
        ' Delete starts disabled. Nothing in this form enables it, and pressing Insert in Text1
        ' disables it again.
        Command1.Enabled = False
    End Sub
    Private Sub SK_frmGroupAccountmaster_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' The same check call that opens Text1_TextChanged runs again once the form has closed. It
        ' does not run if FormClosing cancels the close.
        SK_CheckMultiIntSno(Text1, Text3, "groupaccno", "groupname", "GroupAccount", G_Con, "")
    End Sub
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        ' SET THE ALPHA SEARCH PROPERTY
        On Error Resume Next
        ' Text6 holds the search mode. "G" is set by F2 in Text1 or Text2, and the grid's typed
        ' search then goes into Text1. "U" is set by Enter on an empty Text4, and the search then
        ' goes into Text5, whose TextChanged handler fills Text4 with the matching name.
        If Text6.Text = "G" Then
            Sk_Setsearchtext(Me, Text1, Label11, eventArgs.keyAscii, Frame6, 0)
        End If

        If Text6.Text = "U" Then
            Sk_Setsearchtext(Me, Text5, Label11, eventArgs.keyAscii, Frame6, 0)
        End If
    End Sub

    Private Sub MSHFlexGrid2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.LeaveCell
        On Error Resume Next
        ' Restores the cell to the OLE system window colour (&H80000005) as the cursor leaves it.
        MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub
    Private Sub MSHFlexGrid2_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.SelChange
        On Error Resume Next
        ' OLE colours are stored as BGR, so &HFF00 marks the newly selected cell pure green.
        MSHFlexGrid2.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        ' The order matters: the number is checked against groupname first, then saved, and only
        ' then is the form filled from the stored record.
        SK_CheckMultiIntSno(Text1, Text3, "groupaccno", "groupname", "GroupAccount", G_Con, "")
        SK_SavemultiIntSno(Text1, "groupaccno", "GroupAccount", G_Con, "")
        SK_GetPrevGroupAccountno(Me)
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        ' The machine name is passed to the creatability check and shown in its failure message.
        Dim ComputerName As String = My.Computer.Name.ToString
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then

            ' Escape repeats the same creatable-then-save sequence as Text1_Validating. On
            ' failure, focus stays in Text1.
            If Sk_MultiIntNoCreatable(Text1, "groupaccno", "groupname", "GroupAccount", G_Con, ComputerName, "", "") = False Then
                MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & ComputerName & " ???", MsgBoxStyle.Information)
                Text1.Focus()
                Exit Sub
            End If
            If SK_SavemultiIntSno(Text1, "groupaccno", "GroupAccount", G_Con, "") = True Then
                ' When Check2 is ticked, the record is reloaded once and the box is cleared so it
                ' will not reload again. Check2 is handed to SK_SerialNoValidate on every key
                ' press in Text1.
                If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                    SK_GetPrevGroupAccountno(Me)
                    Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
                ' Focus goes to Close (Command3) when no name has been entered yet, and to Accept
                ' (Command2) otherwise.
                If Text2.Text = "" Then
                    Command3.Focus()
                Else
                    Command2.Focus()
                End If
            End If
        End If
        ComputerName = Nothing


    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        ' KeyF receives the event arguments first, so KeyChar is read again afterwards. This makes
        ' KeyValidate see any change made earlier, and its result replaces the typed character.
        DateFormatDll.Module1.KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        SK_SerialNoValidate(KeyAscii, Check2)
        KeyAscii = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
    End Sub
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Every key release is passed to SK_PrevMultiIntSno with the minimum date, an empty string
        ' and zero as its extra arguments.
        SK_PrevMultiIntSno(KeyCode, Text1, "groupaccno", "groupname", "GroupAccount", G_Con, System.DateTime.MinValue, "", 0)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Text6.Text = "G"
            Sk_GroupAccountGrid(Me)
        End If
        ' Insert disables Delete, so a number being newly entered cannot be deleted.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            Command1.Enabled = False
        End If

    End Sub

    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        On Error Resume Next
        Text1.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        Dim ComputerName As String = My.Computer.Name.ToString
        ' Setting Cancel keeps focus in Text1 until the number is both creatable for this machine
        ' and saved successfully.
        If Sk_MultiIntNoCreatable(Text1, "groupaccno", "groupname", "GroupAccount", G_Con, ComputerName, "", "") = False Then
            MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & ComputerName & " ???", MsgBoxStyle.Information)
            eventArgs.Cancel = True


            Exit Sub
        End If
        If SK_SavemultiIntSno(Text1, "groupaccno", "GroupAccount", G_Con, "") = False Then

            eventArgs.Cancel = True

            Exit Sub
        Else
            If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                SK_GetPrevGroupAccountno(Me)
                Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
        ComputerName = Nothing
    End Sub

    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        ' Once the user reaches the name box, Text1 rejoins the tab order so Shift+Tab can go back
        ' to it.
        If Text1.TabStop = False Then
            Text1.TabStop = True
        End If
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Text6.Text = "G"
            Sk_GroupAccountGrid(Me)
        End If
        ' The F2 grid check runs before Keyb, so the grid opens whatever Keyb does with the key.
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text2.Text = "" Then
                Command3.Focus()
            Else
                Command2.Focus()
            End If

        End If
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        ' Only the letters a to z are upper-cased before KeyF sees the key, so typing "b" enters
        ' "B"; digits and symbols pass unchanged.
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString().ToUpper())
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
        Text4.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text2.Text = "" Then
                Command3.Focus()
            Else
                Command2.Focus()
            End If
        End If
    End Sub

    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        ' On Enter (13) with an empty Text4, the grid opens in "U" mode and KeyF is skipped. KeyF
        ' runs only for Enter with text present; other keys are left alone.
        If Asc(eventArgs.KeyChar) = 13 Then
            If Text4.Text = "" Then
                Text6.Text = "U"
                Sk_GroupAccountGrid(Me)
                Exit Sub
            End If
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
    End Sub

    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        ' Empty or zero text leaves Text4 unchanged. A number such as 7 is passed, with the name
        ' and key columns and the table, to SK_CodeStr, and the result is shown in Text4.
        If Val(Text5.Text) > 0 Then
            Text4.Text = CStr(SK_CodeStr("groupname", "groupaccno", CStr(Val(Text5.Text)), "[groupaccount]", G_Con))
        End If
    End Sub

    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        ' Text5 never keeps focus; entering it moves focus straight on to Text4.
        Text4.Focus()
    End Sub

    Private Sub SK_frmGroupAccountmaster_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        On Error Resume Next
        ' F1 without Ctrl shows help. Alt+R or Alt+F3 runs the same handler as the Close button.
        If (e.Control = False) And (e.KeyCode = Keys.F1) Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)

        End If
        If e.Alt = True And (e.KeyCode = Keys.R Or e.KeyCode = Keys.F3) Then
            Command3_Click(Command3, New System.EventArgs)
            Exit Sub
        Else
        End If
    End Sub
    Private Sub SK_frmGroupAccountmaster_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        On Error Resume Next
        ' SK_UnloadForm decides, using Check1 and the prompt text, whether closing goes ahead. A
        ' False result cancels the close.
        If SK_UnloadForm(Check1, "Close ???") = False Then
            e.Cancel = True
        Else
        End If
        ' The garbage collection runs whether or not the close was cancelled.
        System.GC.Collect()

    End Sub
End Class
