' Runs a keyboard-driven data-entry screen for claims, keyed by a claim number in Text1 and a date
' in MaskEdBox1, with a detail grid (MSHFlexGrid1) and buttons to accept, delete, print and close.
' A claim number is checked for this computer, saved and loaded whenever Text1 changes or is
' validated, and the check runs again when the form closes. The party is picked from a selection
' window into Text2, with its code in Text13. The purchase and transfer-in lookups filter on that
' code, and the product list filters on Text6 and Text17, so a party must be chosen before those
' lookups can return rows. Most work goes through shared helpers (DateFormatDll, the pms module,
' the SK_ routines). Focus events colour the active control, KeyDown and KeyPress pass keys to the
' date helpers, and Validating handlers cancel a focus move when a value does not resolve.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class SK_FrmClaimMaintenance
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Deletes the current claim only after a Yes/No confirmation. Chr(13) puts "Are you Sure ?" on
	''' its own line, and a No answer leaves everything untouched.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Click
        On Error Resume Next

        Dim intAnswer As MsgBoxResult

        intAnswer = MsgBox("Delete  !!!" & Chr(13) & "Are you Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)

        If intAnswer = MsgBoxResult.Yes Then
            Sk_DeleteClaimSno()
        End If

        intAnswer = Nothing

    End Sub
	
    ''' <summary>
    ''' Turns the button red while it has focus. The Leave handler restores green, so the two
    ''' handlers must stay paired or the colour will stick.
    ''' </summary>
    Private Sub Command1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Enter
        On Error Resume Next

        Command1.BackColor = Color.Red

    End Sub
	
    Private Sub Command1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command1.Leave
        On Error Resume Next

        ' FromOle reads the value as BGR, so &HFF00 gives pure green, the same shade as Color.Lime
        ' used for Command8.
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

    End Sub
	
    ''' <summary>
    ''' KeyData divided by &amp;H10000 leaves only the modifier bits (Shift 1, Control 2, Alt 4).
    ''' For Ctrl+A, KeyData is &amp;H20041, so Shift becomes 2. Escape sends focus back to the claim
    ''' number box.
    ''' </summary>
    Private Sub Command1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If

    End Sub
	
    ''' <summary>
    ''' Fills the claim detail grid on demand. The work happens entirely in SK_FillClaimDetailGrid.
    ''' </summary>
    Private Sub Command11_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command11.Click
        On Error Resume Next

        SK_FillClaimDetailGrid()

    End Sub
	
    Private Sub Command11_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command11.Enter
        On Error Resume Next

        ' &H80FF in BGR order is red FF, green 80, blue 00, an orange that sets this button apart
        ' from the red used by the others.
        Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)

    End Sub
	
    Private Sub Command11_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command11.Leave
        On Error Resume Next

        Command11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

    End Sub
	
    Private Sub Command11_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command11.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If

    End Sub
	
    ''' <summary>
    ''' Builds the confirmation text from the button's own caption, so renaming the caption changes
    ''' the prompt. Only a Yes answer reaches Sk_AcceptClaimSno.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Click
        On Error Resume Next

        Dim Msg As String = String.Empty
        Dim Title As String = String.Empty
        Dim Style As MsgBoxStyle = MsgBoxStyle.Question + MsgBoxStyle.YesNo

        Dim intAnswer As MsgBoxResult

        Title = Command2.Text.Trim

        ' Mid from position 2 drops the first character, which is the accelerator ampersand. For
        ' example, "&Accept" becomes "Accept", and the prompt reads "    Accept !!!" followed by
        ' "Are You Sure ?" on the next line.
        Msg = VB.Space(4) & Mid(Title, 2, Len(Title)) & " !!! " & Chr(13) & "Are You Sure ?"


        intAnswer = MsgBox(Msg, Style)

        If intAnswer = MsgBoxResult.Yes Then
            Sk_AcceptClaimSno()
        End If

        intAnswer = Nothing

        Msg = Nothing
        Title = Nothing
        Style = MsgBoxStyle.OkOnly

    End Sub
	
    Private Sub Command2_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Enter
        On Error Resume Next
        Command2.BackColor = Color.Red
    End Sub
	
    Private Sub Command2_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	
    Private Sub Command2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If

    End Sub
	
    ''' <summary>
    ''' Has no On Error handler, unlike its siblings, so a failure here surfaces instead of being
    ''' skipped. OK/Cancel is used because the question is whether to close the window.
    ''' </summary>
    Private Sub Command3_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command3.Click
        Dim Msg As String = String.Empty
        Dim Title As String = String.Empty
        Dim Style As MsgBoxStyle = MsgBoxStyle.Question + MsgBoxStyle.OkCancel

        Dim intAnswer As MsgBoxResult

        Title = Command3.Text.Trim

        Msg = VB.Space(4) & Mid(Title, 2, Len(Title)) & " !!! " & Chr(13) & "Close This Window."

        intAnswer = MsgBox(Msg, Style)

        If intAnswer = MsgBoxResult.Ok Then
            ' Turning off auto-validation first lets Close proceed even when the focused field
            ' would fail its Validating handler, which would otherwise cancel the focus change and
            ' keep the form open.
            Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If

        intAnswer = Nothing

        Msg = Nothing
        Title = Nothing
        Style = MsgBoxStyle.OkOnly

    End Sub
	
    Private Sub Command3_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command3.Enter
        On Error Resume Next

        Command3.BackColor = Color.Red

    End Sub
	
    Private Sub Command3_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command3.Leave
        On Error Resume Next

        Command3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

    End Sub
	
    Private Sub Command3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Text1.Focus()
        End If

    End Sub
	
    ''' <summary>
    ''' Accepts the claim and then optionally prints it. The prompt text is built from Command2's
    ''' caption, so it reads the same as the plain Accept button. Answering No exits before anything
    ''' else runs.
    ''' </summary>
    Private Sub Command4_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command4.Click
        On Error Resume Next

        Dim Msg As String = String.Empty
        Dim Title As String = String.Empty
        Dim Style As MsgBoxStyle = MsgBoxStyle.Question + MsgBoxStyle.YesNo

        Dim intAnswer As MsgBoxResult

        Dim CancelSno As Object

        Title = Command2.Text.Trim

        Msg = VB.Space(4) & Mid(Title, 2, Title.Length) & " !!! " & Chr(13) & "Are You Sure ?"

        intAnswer = MsgBox(Msg, Style)

        If intAnswer = MsgBoxResult.Yes Then
            Sk_AcceptClaimSno()
        Else
            Exit Sub
        End If

        ' Captures the claim number before anything can renumber Text1, so the print dialog
        ' receives the number that was just accepted.
        CancelSno = Text1.Text

        ' When the shared settings record says no invoice format selection, the print dialog is
        ' skipped and control jumps straight to the renumbering step at label 111.
        If pms.Mytable328.Fields("invoiceformatselection").Value = False Then
            GoTo 111
        End If

        ' Prepares the shared print dialog for a claim: the frame is shown, the tag and combo say
        ' "CLAIM", and Text5 carries the number. ShowDialog blocks until it closes.
        PrintDialog.Frame8.Visible = True

        PrintDialog.Tag = "CLAIM"
        PrintDialog.Text5.Text = CancelSno
        PrintDialog.Combo1.Text = "CLAIM"
        PrintDialog.ShowDialog()
111:
        ' Only in Accept mode is the next claim number generated, using the date in MaskEdBox1.
        ' Focus then moves to the party box, ready for a fresh entry.
        If Command2.Text = "&Accept" Then
            Text1.Text = SK_NewMultiIntSNo("Claimno", "Claim", pms.G_Con, MaskEdBox1.Text, "Claimdate")
            Text2.Focus()
        End If

        CancelSno = Nothing

        intAnswer = Nothing

        Msg = Nothing
        Title = Nothing
        Style = MsgBoxStyle.OkOnly

    End Sub
	
    ''' <summary>
    ''' Opens party entry through the main MDI menu handler. The two tab stops are switched off so
    ''' tabbing back skips the number and date. Text2_Enter turns them on again.
    ''' </summary>
    Private Sub Command8_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command8.Click
        On Error Resume Next

        ToChild(Me.Handle.ToInt32, Me.Handle.ToInt32)
        ' Sets the shared PartyCre flag to 1 before opening the party screen, then presets its
        ' Combo2 to the creditor group text shown.
        pms.PartyCre = 1
        Text1.TabStop = False
        MaskEdBox1.TabStop = False
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        Form16.Combo2.Text = "COMPANY(Sundry Cre) 2"

    End Sub
	
    Private Sub Command8_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command8.Enter
        On Error Resume Next

        Command8.BackColor = Color.Red

    End Sub
	
    Private Sub Command8_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Command8.Leave
        On Error Resume Next

        Command8.BackColor = System.Drawing.Color.Lime

    End Sub
	
    ''' <summary>
    ''' Every key pressed on the form passes its character code through RejectValidate together with
    ''' Check1, and the character is then written back unchanged.
    ''' </summary>
    Private Sub SK_FrmClaimMaintenance_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        On Error Resume Next

        Call RejectValidate(Asc(eventArgs.KeyChar), Check1)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
	
    ''' <summary>
    ''' Prepares the form through Sk_PrepareClaimMaintenanceForm. Tab order then starts on the claim
    ''' number, with the date box skipped until Text2 is entered.
    ''' </summary>
    Private Sub SK_FrmClaimMaintenance_Load(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MyBase.Load
        On Error Resume Next

        Text1.Text = Me.Focus()
        Call Sk_PrepareClaimMaintenanceForm()
        MaskEdBox1.TabStop = False
        Text1.TabStop = True

    End Sub
	
    ''' <summary>
    ''' Repeats the claim number check done in TextChanged, with the same table, columns and
    ''' connection, so the number's state is checked once more as the form goes away.
    ''' </summary>
    Private Sub SK_FrmClaimMaintenance_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

        SK_CheckMultiIntSno(Text1, Text11, "Claimno", "Pcode", "Claim", pms.G_Con, "")

        Exit Sub

    End Sub
	
    ''' <summary>
    ''' Selects the existing text through the shared helper so typing replaces it, and marks the
    ''' field lime while focused.
    ''' </summary>
    Private Sub MaskEdBox1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MaskEdBox1.Enter
        On Error Resume Next

        Call DateFormatDll.Module1.TextSelect(MaskEdBox1)
        MaskEdBox1.BackColor = Color.Lime

    End Sub
	
    ''' <summary>
    ''' Forwards every key to the shared Keyb helper, which handles key navigation for all the entry
    ''' fields on this form.
    ''' </summary>
    Private Sub MaskEdBox1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
	
    ''' <summary>
    ''' On Enter, Sk_Fulldate expands the typed date before KeyF handles the same key, so the order
    ''' of these two calls matters.
    ''' </summary>
    Private Sub MaskEdBox1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress
        On Error Resume Next


        If Asc(eventArgs.KeyChar) = 13 Then

            Call Sk_Fulldate(MaskEdBox1)

        End If

        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
	
    Private Sub MaskEdBox1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MaskEdBox1.Leave
        MaskEdBox1.BackColor = System.Drawing.Color.White
    End Sub
	
    ''' <summary>
    ''' Accepts either a blank mask or a real date. A non-date that is not blank cancels the focus
    ''' change. A real date is also rejected when pms.DateCheck returns 1, and is otherwise
    ''' rewritten through pms.DateFormat.
    ''' </summary>
    Private Sub MaskEdBox1_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox1.Validating
        ' Cancel starts from the incoming value and is written back at the end, so the flag is
        ' preserved even if an error skips a step under Resume Next.
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next


        If Not IsDate(MaskEdBox1.Text) Then

            If Not DateFormatDll.Module1.IsMaskDateBlank(MaskEdBox1) Then

                Cancel = True

            End If

        Else

            Dim DateValid As Integer = pms.DateCheck(MaskEdBox1)
            If DateValid = 1 Then
                Cancel = True
            End If

            ' Normalisation runs even when DateCheck rejected the date, so the text is reformatted
            ' while focus stays in the box.
            MaskEdBox1.Text = pms.DateFormat(MaskEdBox1)

        End If
        eventArgs.Cancel = Cancel

        Exit Sub

    End Sub
	
    Private Sub MaskEdBox2_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MaskEdBox2.Enter
        On Error Resume Next

        Call DateFormatDll.Module1.TextSelect(MaskEdBox2)
        MaskEdBox2.BackColor = Color.Lime

    End Sub
	
    ''' <summary>
    ''' After the shared key handling, Escape jumps to a button chosen by Text4. A value of 0 (or
    ''' text Val reads as 0, such as empty) goes to Close, and a positive value goes to Accept. A
    ''' negative value moves focus nowhere.
    ''' </summary>
    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        Call DateFormatDll.Module1.Keyb(eventArgs)

        If KeyCode = System.Windows.Forms.Keys.Escape Then

            If Val(Text4.Text) = 0 Then
                Command3.Focus()
            End If

            If Val(Text4.Text) > 0 Then
                Command2.Focus()
            End If

        End If

    End Sub
	
    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = 13 Then
            Call Sk_Fulldate(MaskEdBox2)
        End If

        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
	
    Private Sub MaskEdBox2_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MaskEdBox2.Leave

        MaskEdBox2.BackColor = System.Drawing.Color.White

    End Sub
	
    ''' <summary>
    ''' Uses the same rules as MaskEdBox1: blank or a real date passes, and a date DateCheck marks
    ''' with 1 is refused.
    ''' </summary>
    Private Sub MaskEdBox2_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next

        If Not IsDate(MaskEdBox2.Text) Then

            If Not DateFormatDll.Module1.IsMaskDateBlank(MaskEdBox2) Then

                Cancel = True

            End If

        Else

            Dim DateValid As Integer = pms.DateCheck(MaskEdBox2)

            If DateValid = 1 Then
                Cancel = True
            End If

            MaskEdBox2.Text = pms.DateFormat(MaskEdBox2)

        End If

        eventArgs.Cancel = Cancel

        Exit Sub

    End Sub
	
    ''' <summary>
    ''' A double-click on the detail grid removes the selected item through
    ''' SK_RemoveClaimdetailgridItem.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next

        SK_RemoveClaimdetailgridItem()

    End Sub
	
    ''' <summary>
    ''' Enter (key code 13) on the grid removes the current item, the same as a double-click.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent

        On Error Resume Next
        If eventArgs.keyAscii = 13 Then

            SK_RemoveClaimdetailgridItem()

        End If

    End Sub
	
    ''' <summary>
    ''' Row 0 is the header, so only data rows are highlighted yellow. LeaveCell and Leave restore
    ''' white under the same Row &gt; 0 rule.
    ''' </summary>
    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.EnterCell

        On Error Resume Next

        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = Color.Yellow
        End If

    End Sub
	
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next

        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = Color.Yellow
        End If

    End Sub
	
    ''' <summary>
    ''' Bit 2 of shift is the Ctrl flag. Ctrl+A (code 65) or F9 (code 120) returns to the product
    ''' box, matching the Ctrl+A/F9 key that Text7 uses to enter the grid. Escape (27) moves to
    ''' Accept.
    ''' </summary>
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next

        Dim Control = (eventArgs.shift And 2) > 0

        ' And binds tighter than Or, so this reads as (Ctrl and A) or F9. F9 works with or without
        ' modifiers.
        If (Control And eventArgs.keyCode = 65) Or eventArgs.keyCode = 120 Then
            Text7.Focus()
        End If

        If eventArgs.keyCode = 27 Then
            Command2.Focus()
        End If

    End Sub
	
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row > 0 Then
            MSHFlexGrid1.CellBackColor = System.Drawing.Color.White
        End If
    End Sub
	
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next

        If MSHFlexGrid1.Row > 0 Then

            MSHFlexGrid1.CellBackColor = Color.White

        End If

    End Sub
	
    Private Sub MSHFlexGrid3_EnterCell(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid3.EnterCell
        On Error Resume Next
        ' Highlights the current cell of the search grid in green, using the same BGR value as the
        ' buttons.
        MSHFlexGrid3.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	
    ''' <summary>
    ''' Each key typed in the search grid is handed to Sk_Setsearchtext, along with the claim number
    ''' box, Label9 and Frame4, which carry the search state.
    ''' </summary>
    Private Sub MSHFlexGrid3_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid3.KeyPressEvent
        On Error Resume Next
        Call Sk_Setsearchtext(Me, Text1, Label9, eventArgs.keyAscii, Frame4, 0)
    End Sub
	
    Private Sub MSHFlexGrid3_LeaveCell(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid3.LeaveCell
        On Error Resume Next
        ' &H80000005 has its high bit set, so FromOle treats it as a system colour index, the
        ' window background, rather than an RGB value.
        MSHFlexGrid3.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub
	
    ''' <summary>
    ''' Runs on every text change, including each typed character and the clear-and-restore done in
    ''' KeyUp. The number is checked, saved, then loaded, in that order, so the load sees the saved
    ''' number.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        SK_CheckMultiIntSno(Text1, Text11, "Claimno", "Pcode", "Claim", pms.G_Con, "")
        SK_SavemultiIntSno(Text1, "Claimno", "Claim", pms.G_Con, "")
        Sk_GetClaimSno()
    End Sub
	
    Private Sub Text1_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text1.Enter
        On Error Resume Next
        Call DateFormatDll.Module1.TextSelect(Text1)
        Text1.BackColor = Color.Lime
    End Sub
	
    ''' <summary>
    ''' Escape acts like a commit: the number must pass the creatable check for this computer name
    ''' and then save. Only then is the claim reloaded if Check2 is set, and focus moves on to the
    ''' product box.
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        Dim COMPUTERNAME As String = String.Empty
        COMPUTERNAME = My.Computer.Name.ToString()

        If KeyCode = System.Windows.Forms.Keys.Escape Then

            ' A False result shows which computer name was used in the check and keeps focus in
            ' Text1, so the user can type another number.
            If Sk_MultiIntNoCreatable(Text1, "Claimno", "Pcode", "Claim", pms.G_Con, COMPUTERNAME, "", "") = False Then
                MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & COMPUTERNAME & " ???", MsgBoxStyle.Information)
                Text1.Focus()
                Exit Sub
            End If

            If SK_SavemultiIntSno(Text1, "Claimno", "Claim", pms.G_Con, "") = False Then
                Exit Sub
            End If

            ' Check2 acts as a one-shot flag. Its state is passed to SK_SerialNoValidate from
            ' KeyPress, and here it triggers a single reload of the claim before being cleared.
            If Check2.CheckState = 1 Then
                Call Sk_GetClaimSno()
                Check2.CheckState = 0
            End If

            Text7.Focus()

        End If

        COMPUTERNAME = Nothing

    End Sub
	
    ''' <summary>
    ''' Each character passes through KeyF, then KeyValidate, whose returned code replaces it. The
    ''' result is then given to SK_SerialNoValidate with Check2.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next

        Call DateFormatDll.Module1.KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        Call SK_SerialNoValidate(Asc(eventArgs.KeyChar), Check2)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
	
    ''' <summary>
    ''' Every key release first goes to SK_PrevMultiIntSno with the number, date and the Claimdate
    ''' column, which can change Text1 for browsing keys.
    ''' </summary>
    Private Sub Text1_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Dim msg As String
        Call SK_PrevMultiIntSno(KeyCode, Text1, "Claimno", "Pcode", "Claim", pms.G_Con, MaskEdBox1.Text, "Claimdate", 0)

        msg = Text1.Text

        ' Clearing and restoring the same text forces TextChanged to fire, so the check, save and
        ' load run on the current number even if the helper left it unchanged.
        Text1.Text = ""
        Text1.Text = msg


        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Then
            Call Sk_ShowClaimSnogrid()
        End If

        ' Insert stamps today's date into the claim date as dd/MM/yyyy, the same layout the
        ' queries on this form use for dates.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Then
            MaskEdBox1.Text = VB.Format(VB.DateAndTime.Today, "dd/MM/yyyy")
        End If

        msg = Nothing

    End Sub
	
    Private Sub Text1_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text1.Leave
        Text1.BackColor = System.Drawing.Color.White
    End Sub
	
    ''' <summary>
    ''' Repeats the Escape checks in Text1_KeyDown as a validation. A failed creatable check or a
    ''' failed save cancels the focus move, and the GoTo skips the Check2 reload.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        Dim COMPUTERNAME As String = String.Empty
        COMPUTERNAME = My.Computer.Name.ToString()
        If Sk_MultiIntNoCreatable(Text1, "Claimno", "Pcode", "Claim", pms.G_Con, COMPUTERNAME, "", "") = False Then
            MsgBox("Please Try Other No !!!" & Chr(13) & "No Reserved By " & COMPUTERNAME & " ???", MsgBoxStyle.Information)
            Cancel = True
            GoTo EventExitSub
        End If

        If SK_SavemultiIntSno(Text1, "Claimno", "Claim", pms.G_Con, "") = False Then
            Cancel = True
            GoTo EventExitSub
        End If

        If Check2.CheckState = 1 Then
            Call Sk_GetClaimSno()
            Check2.CheckState = 0
        End If

' Both the failure paths and the normal path arrive here, so eventArgs.Cancel is always written
' back.
EventExitSub:
        eventArgs.Cancel = Cancel
        COMPUTERNAME = Nothing
    End Sub
	
    Private Sub Text10_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text10.Enter
        On Error Resume Next

        Call DateFormatDll.Module1.TextSelect(Text10)
        Text10.BackColor = Color.Lime
    End Sub
	
    Private Sub Text10_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
	
    ''' <summary>
    ''' Characters go through KeyF and then KeyValidate, the same filter Text1 uses but without the
    ''' serial number step.
    ''' </summary>
    Private Sub Text10_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next

        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
	
    ''' <summary>
    ''' Reformats the amount to two decimals on exit. For example, "12.5" becomes "12.50", and text
    ''' Val cannot read, such as "abc", becomes "0.00".
    ''' </summary>
    Private Sub Text10_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text10.Leave
        On Error Resume Next

        Text10.Text = VB.Format(Val(Text10.Text), "########0.00")
        Text10.BackColor = System.Drawing.Color.White

    End Sub
	
    ''' <summary>
    ''' Opens a picker of purchase and transfer-in documents for the party whose code is in Text13.
    ''' The chosen invoice goes into Text14, and SK_ValidPurRefInvno then checks it.
    ''' </summary>
    Private Sub Text14_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text14.DoubleClick
        On Error Resume Next

        Dim query As String = String.Empty
        Dim query1 As String = String.Empty
        Dim query2 As String = String.Empty
        Dim STit As String = String.Empty
        Dim Swid As String = String.Empty
        Dim Sjus As String = String.Empty
        ' The three strings are parallel comma lists, one entry per query column (nine each). A
        ' width of 1 all but hides SNO and CDATE, and GROSS and PAID get a different alignment
        ' code than the other columns.
        STit = "SNO,NO,DATE,INV NO,INV DATE,GROSS,PAID,REMARKS,CDATE"
        Swid = "1,2000,1200,2000,1200,1500,1500,4000,1"
        Sjus = "1,1,1,1,1,7,7,1,1"

        ' Val(Text13.Text) is numeric, so the concatenated filter cannot carry quotes. A blank or
        ' non-numeric party code becomes 0.
        query = "SELECT purchase.invno As Sno, purchase.type + '-' + Purchase.Sno As Type, Format(purchase.sdate,'dd/MM/yyyy') As Sdate, purchase.invno, Format(purchase.invdate,'dd/MM/yyyy') As Invdate, Format(purchase.gross,'########0.00') As Gross, Format(purchase.paid,'########0.00') As Paid, purchase.remarks As Remarks , Purchase.Sdate As Cdate FROM purchase Where Val(Purchase.Pcode) = '" & Val(Text13.Text) & "'"
        query1 = "SELECT Transferin.sno As Sno, Transferin.type + '-' + Transferin.Sno As Type, Format(Transferin.sdate,'dd/MM/yyyy') As Sdate, Transferin.invno, Format(Transferin.invdate,'dd/MM/yyyy') As Invdate, Format(Transferin.gross,'########0.00') As Gross, Format(Transferin.paid,'########0.00') As Paid, Transferin.remarks As Remarks , Transferin.Sdate As Cdate FROM Transferin Where Val(Transferin.Pcode) = '" & Val(Text13.Text) & "'"
        ' UNION merges both sources and drops duplicate rows. Sorting by the raw Sdate (Cdate)
        ' keeps the order chronological, which the dd/MM/yyyy display text would not.
        query2 = query & " UNION " & query1 & " Order By Cdate,Sno"

        ' The fourth argument, Text7, is passed as the control that follows the selection.
        Call Sk_MultiColSelectionWindow(Text14, query2, pms.G_Con, Text7, STit, Swid, Sjus, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

        Call SK_ValidPurRefInvno(Text14)

        query = Nothing
        query1 = Nothing
        query2 = Nothing
        STit = Nothing
        Swid = Nothing
        Sjus = Nothing

    End Sub

	
    Private Sub Text14_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text14.Enter
        On Error Resume Next

        Call DateFormatDll.Module1.TextSelect(Text14)
        Text14.BackColor = Color.Lime

    End Sub
	
    Private Sub Text14_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text14.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
	
    ''' <summary>
    ''' Lowercase letters (97 to 122) are upper-cased first. On Enter, an empty or unresolved
    ''' invoice opens the same picker as a double-click, and a valid one lets KeyF advance.
    ''' </summary>
    Private Sub Text14_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        Dim query2 As String = String.Empty
        Dim query1 As String = String.Empty
        Dim query As String = String.Empty

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper

        Dim STit As String = String.Empty
        Dim Swid As String = String.Empty
        Dim Sjus As String = String.Empty

        If Asc(eventArgs.KeyChar) = 13 Then

            ' Because of Or, an empty box opens the picker without calling the validator first,
            ' and a non-empty box opens it only when validation fails.
            If Text14.Text.Trim = "" Or Not SK_ValidPurRefInvno(Text14) Then

                STit = "SNO,NO,DATE,INV NO,INV DATE,GROSS,PAID,REMARKS,CDATE"
                Swid = "1,2000,1200,2000,1200,1500,1500,4000,1"
                Sjus = "1,1,1,1,1,7,7,1,1"

                query = "SELECT purchase.invno As Sno, purchase.type + '-' + Purchase.Sno As Type, Format(purchase.sdate,'dd/MM/yyyy') As Sdate, purchase.invno, Format(purchase.invdate,'dd/MM/yyyy') As Invdate, Format(purchase.gross,'########0.00') As Gross, Format(purchase.paid,'########0.00') As Paid, purchase.remarks As Remarks , Purchase.Sdate As Cdate FROM purchase Where Val(Purchase.Pcode) = '" & Val(Text13.Text) & "'"
                query1 = "SELECT Transferin.sno As Sno, Transferin.type + '-' + Transferin.Sno As Type, Format(Transferin.sdate,'dd/MM/yyyy') As Sdate, Transferin.invno, Format(Transferin.invdate,'dd/MM/yyyy') As Invdate, Format(Transferin.gross,'########0.00') As Gross, Format(Transferin.paid,'########0.00') As Paid, Transferin.remarks As Remarks , Transferin.Sdate As Cdate FROM Transferin Where Val(Transferin.Pcode) = '" & Val(Text13.Text) & "'"
                query2 = query & " UNION " & query1 & " Order By Cdate,Sno"

                Call Sk_MultiColSelectionWindow(Text14, query2, pms.G_Con, Text7, STit, Swid, Sjus, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

                Call SK_ValidPurRefInvno(Text14)
            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If

        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        query = Nothing
        query1 = Nothing
        query2 = Nothing
        STit = Nothing
        Swid = Nothing
        Sjus = Nothing

    End Sub
	
    Private Sub Text14_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text14.Leave

        Text14.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

    End Sub
	
    ''' <summary>
    ''' Focus cannot leave Text14 until SK_ValidPurRefInvno accepts its text.
    ''' </summary>
    Private Sub Text14_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not SK_ValidPurRefInvno(Text14) Then
            Cancel = True
            GoTo EventExitSub
        End If

EventExitSub:
        eventArgs.Cancel = Cancel
    End Sub
	
    Private Sub Text15_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text15.Enter
        On Error Resume Next


        Call DateFormatDll.Module1.TextSelect(Text15)

    End Sub
	
    Private Sub Text15_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text15.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next


        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
	
    Private Sub Text15_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text15.KeyPress
        On Error Resume Next


        Call DateFormatDll.Module1.KeyF(eventArgs)

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub
	
    ''' <summary>
    ''' Works like the Text14 picker, but the first column is the document's serial number rather
    ''' than its invoice number. The result goes into Text6, which the product list queries filter
    ''' on.
    ''' </summary>
    Private Sub Text16_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text16.DoubleClick
        On Error Resume Next

        Dim query2 As String = String.Empty
        Dim query1 As String = String.Empty
        Dim query As String = String.Empty
        Dim STit As String = String.Empty
        Dim Swid As String = String.Empty
        Dim Sjus As String = String.Empty
        STit = "SNO,NO,DATE,INV NO,INV DATE,GROSS,PAID,REMARKS,CDATE"
        Swid = "1,2000,1200,2000,1200,1500,1500,4000,1"
        Sjus = "1,1,1,1,1,7,7,1,1"
        query = "SELECT purchase.sno As Sno, purchase.type + '-' + Purchase.Sno As Type, Format(purchase.sdate,'dd/MM/yyyy') As Sdate, purchase.invno, Format(purchase.invdate,'dd/MM/yyyy') As Invdate, Format(purchase.gross,'########0.00') As Gross, Format(purchase.paid,'########0.00') As Paid, purchase.remarks As Remarks , Purchase.Sdate As Cdate FROM purchase Where Val(Purchase.Pcode) = '" & Val(Text13.Text) & "'"
        query1 = "SELECT Transferin.sno As Sno, Transferin.type + '-' + Transferin.Sno As Type, Format(Transferin.sdate,'dd/MM/yyyy') As Sdate, Transferin.invno, Format(Transferin.invdate,'dd/MM/yyyy') As Invdate, Format(Transferin.gross,'########0.00') As Gross, Format(Transferin.paid,'########0.00') As Paid, Transferin.remarks As Remarks , Transferin.Sdate As Cdate FROM Transferin Where Val(Transferin.Pcode) = '" & Val(Text13.Text) & "'"
        query2 = query & " UNION " & query1 & " Order By Cdate,Sno"
        Call Sk_MultiColSelectionWindow(Text6, query2, pms.G_Con, Text7, STit, Swid, Sjus, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        Call SK_ValidPurReceiveSno(Text6)
        query2 = Nothing
        query1 = Nothing
        query = Nothing
        STit = Nothing
        Swid = Nothing
        Sjus = Nothing

    End Sub

	
    Private Sub Text16_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text16.Enter
        On Error Resume Next

        Call DateFormatDll.Module1.TextSelect(Text16)
        Text16.BackColor = Color.Lime

    End Sub
	
    Private Sub Text16_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text16.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
	
    ''' <summary>
    ''' Upper-cases letters, and on Enter opens the serial number picker when Text16 is empty or
    ''' fails SK_ValidPurReceiveSno. The picked value lands in Text6 and is validated there.
    ''' </summary>
    Private Sub Text16_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text16.KeyPress
        On Error Resume Next
        Dim query2 As String = String.Empty
        Dim query1 As String = String.Empty
        Dim query As String = String.Empty

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper

        Dim STit As String = String.Empty
        Dim Swid As String = String.Empty
        Dim Sjus As String = String.Empty

        If Asc(eventArgs.KeyChar) = 13 Then

            If Text16.Text.Trim = "" Or Not SK_ValidPurReceiveSno(Text16) Then

                STit = "SNO,NO,DATE,INV NO,INV DATE,GROSS,PAID,REMARKS,CDATE"
                Swid = "1,2000,1200,2000,1200,1500,1500,4000,1"
                Sjus = "1,1,1,1,1,7,7,1,1"
                query = "SELECT purchase.sno As Sno, purchase.type + '-' + Purchase.Sno As Type, Format(purchase.sdate,'dd/MM/yyyy') As Sdate, purchase.invno, Format(purchase.invdate,'dd/MM/yyyy') As Invdate, Format(purchase.gross,'########0.00') As Gross, Format(purchase.paid,'########0.00') As Paid, purchase.remarks As Remarks , Purchase.Sdate As Cdate FROM purchase Where Val(Purchase.Pcode) = '" & Val(Text13.Text) & "'"
                query1 = "SELECT Transferin.sno As Sno, Transferin.type + '-' + Transferin.Sno As Type, Format(Transferin.sdate,'dd/MM/yyyy') As Sdate, Transferin.invno, Format(Transferin.invdate,'dd/MM/yyyy') As Invdate, Format(Transferin.gross,'########0.00') As Gross, Format(Transferin.paid,'########0.00') As Paid, Transferin.remarks As Remarks , Transferin.Sdate As Cdate FROM Transferin Where Val(Transferin.Pcode) = '" & Val(Text13.Text) & "'"
                query2 = query & " UNION " & query1 & " Order By Cdate,Sno"
                Call Sk_MultiColSelectionWindow(Text6, query2, pms.G_Con, Text7, STit, Swid, Sjus, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                Call SK_ValidPurReceiveSno(Text6)

            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If

        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        query2 = Nothing
        query1 = Nothing
        query = Nothing
        STit = Nothing
        Swid = Nothing
        Sjus = Nothing

    End Sub
	
    Private Sub Text16_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text16.Leave

        Text16.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

    End Sub
	
    ''' <summary>
    ''' Validation checks Text6, the box the Text16 picker fills, and a failure keeps focus in
    ''' Text16.
    ''' </summary>
    Private Sub Text16_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text16.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next
        If Not SK_ValidPurReceiveSno(Text6) Then
            Cancel = True
        End If

        eventArgs.Cancel = Cancel
    End Sub
	
    Private Sub Text18_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text18.Enter
        On Error Resume Next

        Call DateFormatDll.Module1.TextSelect(Text18)
        Text18.BackColor = Color.Lime

    End Sub
	
    ''' <summary>
    ''' After the shared key handling, the key is given to NMasterCall with the current selection
    ''' and the settledmatter field of Claimdetail.
    ''' </summary>
    Private Sub Text18_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text18.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        Call DateFormatDll.Module1.Keyb(eventArgs)

        Call NMasterCall(eventArgs, Me, Text18, pms.G_Con, Text18.SelectionStart, Text18.SelectionLength, "settledmatter", "Claimdetail", "")

    End Sub
	
    ''' <summary>
    ''' Letters are upper-cased after KeyF has seen the original character. The apostrophe check
    ''' sits inside the lowercase branch.
    ''' </summary>
    Private Sub Text18_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text18.KeyPress
        On Error Resume Next

        Call DateFormatDll.Module1.KeyF(eventArgs)

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then

            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper

            If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)

        End If

    End Sub
	
    Private Sub Text18_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text18.Leave

        Text18.BackColor = System.Drawing.Color.White

    End Sub
	
    Private Sub Text19_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text19.Enter
        On Error Resume Next
        Call DateFormatDll.Module1.TextSelect(Text19)
        Text19.BackColor = Color.Lime
    End Sub
	
    Private Sub Text19_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        Call DateFormatDll.Module1.Keyb(eventArgs)


    End Sub
	
    ''' <summary>
    ''' The amount box filters characters through KeyF and KeyValidate, and is rounded to two
    ''' decimals on Leave, the same as Text10.
    ''' </summary>
    Private Sub Text19_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next

        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
	
    Private Sub Text19_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text19.Leave
        On Error Resume Next

        ' For example, "7" is shown as "7.00", and an empty box as "0.00".
        Text19.Text = VB.Format(Val(Text19.Text), "########0.00")
        Text19.BackColor = System.Drawing.Color.White

    End Sub
	
    ''' <summary>
    ''' Opens a party picker over all parties, with their account group joined in. A LEFT JOIN keeps
    ''' parties that have no matching group. The choice is then validated so that Text13 receives
    ''' the party code.
    ''' </summary>
    Private Sub Text2_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text2.DoubleClick
        On Error Resume Next

        Dim rs As Object
        Dim Title As String = String.Empty
        Dim Swid As String = String.Empty
        Dim Sjus As String = String.Empty

        Title = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
        Swid = "1000,3000,3000,3000,2000,2000,2000"
        Sjus = "1,1,1,1,1,1,1"

        ' The query is held in an Object variable but is only ever a string, passed on as the
        ' selection source.
        rs = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Order By party.pname"

        Call Sk_MultiColSelectionWindow(Text2, rs, pms.G_Con, Text14, Title, Swid, Sjus, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

        Call SK_Strvalidate(Text2, Text13, "Pcode", "Pname", "Party", pms.G_Con, "")

        rs = Nothing
        Title = Nothing
        Swid = Nothing
        Sjus = Nothing

    End Sub
	
    ''' <summary>
    ''' The tab stops that Command8 switched off are restored here. A party name left in the shared
    ''' NewPartyNameRplInOutFromMasterCalling is copied in once, and the variable is then cleared so
    ''' it cannot be applied twice.
    ''' </summary>
    Private Sub Text2_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text2.Enter
        On Error Resume Next
        Call DateFormatDll.Module1.TextSelect(Text2)
        If Not Text1.TabStop Then Text1.TabStop = True
        If Not MaskEdBox1.TabStop Then MaskEdBox1.TabStop = True
        If NewPartyNameRplInOutFromMasterCalling <> "" Then
            Text2.Text = NewPartyNameRplInOutFromMasterCalling
        End If
        NewPartyNameRplInOutFromMasterCalling = ""
        Text2.BackColor = Color.Lime
    End Sub
	
    Private Sub Text2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next


        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
	
    ''' <summary>
    ''' Upper-cases letters. On Enter, an empty box or a name that SK_Strvalidate cannot match in
    ''' Party opens the party picker, while a matching name lets KeyF move on.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        Dim Sname As String = String.Empty
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper
        Dim Title As String = String.Empty
        Dim Swid As String = String.Empty
        Dim Sjus As String = String.Empty

        If Asc(eventArgs.KeyChar) = 13 Then

            If Text2.Text.Trim = "" Or Not SK_Strvalidate(Text2, Text13, "Pcode", "Pname", "Party", pms.G_Con, "") Then
                Title = "P.CODE,PARTY NAME,ADDRESS1,ADDRESS2,CITY,STATE,GROUP UNDER"
                Swid = "1000,3000,3000,3000,2000,2000,2000"
                Sjus = "1,1,1,1,1,1,1"

                Sname = "SELECT party.pcode, party.pname, party.address1, party.address2, party.city, party.state, groupaccount.groupname FROM party LEFT JOIN groupaccount ON party.accounttype = groupaccount.groupaccno Order By party.pname"

                Call Sk_MultiColSelectionWindow(Text2, Sname, pms.G_Con, Text14, Title, Swid, Sjus, 1, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")

                Call SK_Strvalidate(Text2, Text13, "Pcode", "Pname", "Party", pms.G_Con, "")
            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If

        End If

        Sname = Nothing
        Title = Nothing
        Swid = Nothing
        Sjus = Nothing
    End Sub
	
    Private Sub Text2_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text2.Leave

        Text2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

    End Sub
	
    ''' <summary>
    ''' Focus cannot leave the party box until its name resolves to a Pcode. The same call also
    ''' refreshes Text13, which later queries depend on.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next

        If Not SK_Strvalidate(Text2, Text13, "Pcode", "Pname", "Party", pms.G_Con, "") Then
            Cancel = True
        End If


        eventArgs.Cancel = Cancel
    End Sub
	
    Private Sub Text3_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text3.Enter
        On Error Resume Next

        Call DateFormatDll.Module1.TextSelect(Text3)

    End Sub
	
    Private Sub Text3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
	
    Private Sub Text3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
	
    Private Sub Text4_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text4.Enter
        On Error Resume Next


        Call DateFormatDll.Module1.TextSelect(Text4)

    End Sub
	
    Private Sub Text4_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next


        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
	
    Private Sub Text4_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next


        Call DateFormatDll.Module1.KeyF(eventArgs)

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper

    End Sub
	
    Private Sub Text5_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text5.Enter
        Text5.BackColor = Color.Lime
    End Sub
	
    ''' <summary>
    ''' Escape goes back to the second date. Shift+F2 additionally pulls a remark from the Claim
    ''' table's Remarks column via SK_GetNarration_PMS.
    ''' </summary>
    Private Sub Text5_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            Call MaskEdBox2.Focus()
        End If

        ' And binds tighter than Or, so the condition is any F2 (plain or with Shift, Ctrl or
        ' Alt), Insert, or Ctrl+D, and each of these calls GetNMaster.
        If KeyCode = System.Windows.Forms.Keys.F2 Or KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Or KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or KeyCode = System.Windows.Forms.Keys.Insert Or KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            Call GetNMaster(KeyCode, eventArgs, Me, Text5)
        End If


        If KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then

            Call SK_GetNarration_PMS("Claim", "Remarks", Text5, Len(Text5.SelectedText), 0)

        End If

    End Sub
	
    ''' <summary>
    ''' Upper-cases letters. Enter is counted in Tag, and only the fourth Enter in a row is passed
    ''' to KeyF, while earlier ones stay with the text box. Starting from an empty Tag, Enters raise
    ''' it to 1, 2 and 3, and the next one resets it to 0 and calls KeyF.
    ''' </summary>
    Private Sub Text5_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then

            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper

            If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)

        End If

        If Asc(eventArgs.KeyChar) = 13 Then
            If Val(Text5.Tag) = 3 Then
                Text5.Tag = 0
                Call DateFormatDll.Module1.KeyF(eventArgs)
            Else
                Text5.Tag = Val(Text5.Tag) + 1
            End If
        End If
    End Sub
	
    ''' <summary>
    ''' On exit, Sk_ResetMultiLineText is applied to Text4, not Text5, before the colour is reset.
    ''' </summary>
    Private Sub Text5_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text5.Leave
        On Error Resume Next

        Call Sk_ResetMultiLineText(Text4)

        Text5.BackColor = System.Drawing.Color.White

    End Sub
	
    ''' <summary>
    ''' Lists the distinct product names found on the purchase or transfer-in document given by
    ''' serial number Text6 and type Text17. The choice goes into Text7, and validation puts the
    ''' product number in Text12.
    ''' </summary>
    Private Sub Text7_DoubleClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text7.DoubleClick
        On Error Resume Next
        Dim Sname As String = String.Empty
        ' Single quotes are doubled before the text is embedded in the SQL literal, so a name
        ' containing an apostrophe still forms valid SQL. The columns are trimmed on both sides so
        ' padding does not block a match.
        Sname = "Select Distinct Product.Pname As B From Purchase " & _
        "INNER JOIN (Purchasedetail INNER JOIN Product on Purchasedetail.Pno1 = Product.Pno1) on Purchase.Sno = Purchasedetail.Sno Where Ltrim(Rtrim(Purchase.Sno)) = '" & Replace(Text6.Text, "'", "''") & "' " & _
        "And Ltrim(rtrim(Purchase.Type)) = '" & Replace(Text17.Text, "'", "''") & "' " & _
        "UNION " & _
        "Select Distinct Product.Pname As B From Transferin " & _
        "INNER JOIN (Transferindetail INNER JOIN Product On Transferindetail.Pno1 = Product.Pno1) " & _
        "On Transferin.Sno = Transferindetail.Sno Where Ltrim(Rtrim(Transferin.Sno)) = '" & Replace(Text6.Text, "'", "''") & "' " & _
        "And Ltrim(rtrim(Transferin.Type)) = '" & Replace(Text17.Text, "'", "''") & "' Order By B"
        Call Sk_Selectionwindow(Text7, Sname, "PRODUCT LIST", pms.G_Con, Text9, 0)
        Call SK_Strvalidate(Text7, Text12, "Pno1", "Pname", "Product", pms.G_Con, "Pno")
        Sname = Nothing
    End Sub
	
    Private Sub Text7_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text7.Enter
        On Error Resume Next


        Call DateFormatDll.Module1.TextSelect(Text7)

        Text7.BackColor = Color.Lime
    End Sub
	
    ''' <summary>
    ''' Ctrl+A or F9 enters the detail grid at row 1, column 1 only when the grid has a data row
    ''' (Rows &gt; 1) and the product box is empty or valid. Escape moves on to remarks under the
    ''' same product rule.
    ''' </summary>
    Private Sub Text7_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Shift holds the modifier bits from KeyData, so a value of 2 means Ctrl. Because And
        ' binds before Or, F9 works with any modifiers.
        If (Shift And 2) > 0 And KeyCode = System.Windows.Forms.Keys.A Or KeyCode = System.Windows.Forms.Keys.F9 Then

            If MSHFlexGrid1.Rows > 1 Then
                If Text7.Text.Trim = "" Or SK_Strvalidate(Text7, Text12, "Pno1", "Pname", "Product", pms.G_Con, "Pno") Then
                    MSHFlexGrid1.Focus()
                    MSHFlexGrid1.Row = 1
                    MSHFlexGrid1.Col = 1
                    MSHFlexGrid1.CellBackColor = Color.Yellow
                End If
            End If
        End If

        Call DateFormatDll.Module1.Keyb(eventArgs)
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            If Text7.Text.Trim = "" Or SK_Strvalidate(Text7, Text12, "Pno1", "Pname", "Product", pms.G_Con, "Pno") Then
                Text5.Focus()
            End If

        End If
    End Sub
	
    ''' <summary>
    ''' On Enter, an empty or unmatched product opens the list for the current document. A product
    ''' that matches lets KeyF advance.
    ''' </summary>
    Private Sub Text7_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next

        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.Trim

        Dim rs As String = String.Empty

        If Asc(eventArgs.KeyChar) = 13 Then

            If Text7.Text.Trim = "" Or Not SK_Strvalidate(Text7, Text12, "Pno1", "Pname", "Product", pms.G_Con, "Pno") Then
                rs = "Select Distinct Product.Pname As B From Purchase " & _
            "INNER JOIN (Purchasedetail INNER JOIN Product on Purchasedetail.Pno1 = Product.Pno1) on Purchase.Sno = Purchasedetail.Sno Where Ltrim(Rtrim(Purchase.Sno)) = '" & Replace(Text6.Text, "'", "''") & "' " & _
            "And Ltrim(rtrim(Purchase.Type)) = '" & Replace(Text17.Text, "'", "''") & "' " & _
            "UNION " & _
            "Select Distinct Product.Pname As B From Transferin " & _
            "INNER JOIN (Transferindetail INNER JOIN Product On Transferindetail.Pno1 = Product.Pno1) " & _
            "On Transferin.Sno = Transferindetail.Sno Where Ltrim(Rtrim(Transferin.Sno)) = '" & Replace(Text6.Text, "'", "''") & "' " & _
            "And Ltrim(rtrim(Transferin.Type)) = '" & Replace(Text17.Text, "'", "''") & "' Order By B"
                Call Sk_Selectionwindow(Text7, rs, "PRODUCT LIST", pms.G_Con, Text9, 0)
                Call SK_Strvalidate(Text7, Text12, "Pno1", "Pname", "Product", pms.G_Con, "Pno")
            Else
                Call DateFormatDll.Module1.KeyF(eventArgs)
            End If

        End If

        rs = Nothing
    End Sub
	
    Private Sub Text7_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text7.Leave

        Text7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

    End Sub
	
    ''' <summary>
    ''' Focus stays in the product box until SK_Strvalidate finds the name in Product.
    ''' </summary>
    Private Sub Text7_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text7.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        On Error Resume Next

        If Not SK_Strvalidate(Text7, Text12, "Pno1", "Pname", "Product", pms.G_Con, "Pno") Then
            Cancel = True
            GoTo EventExitSub
        End If

EventExitSub:
        eventArgs.Cancel = Cancel
    End Sub
	
    Private Sub Text9_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text9.Enter
        On Error Resume Next


        Call DateFormatDll.Module1.TextSelect(Text9)
        Text9.BackColor = Color.Lime

    End Sub
	
    ''' <summary>
    ''' Like Text18, but NMasterCall is given the matter field of claimdetail.
    ''' </summary>
    Private Sub Text9_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next


        Call DateFormatDll.Module1.Keyb(eventArgs)
        Call NMasterCall(eventArgs, Me, Text9, pms.G_Con, Text9.SelectionStart, Text9.SelectionLength, "matter", "claimdetail", "")

    End Sub
	
    Private Sub Text9_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next

        Call DateFormatDll.Module1.KeyF(eventArgs)


        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then

            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar)).ToString.ToUpper

            If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)

        End If


    End Sub
	
    Private Sub Text9_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Text9.Leave

        Text9.BackColor = System.Drawing.Color.White

    End Sub
	
	
    ''' <summary>
    ''' Command4 uses GotFocus and LostFocus rather than Enter and Leave, with the same red and
    ''' green pair as the other buttons.
    ''' </summary>
    Private Sub Command4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command4.GotFocus
        On Error Resume Next
        Command4.BackColor = Color.Red

    End Sub
	
    Private Sub Command4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command4.LostFocus
        On Error Resume Next
        Command4.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    ''' <summary>
    ''' F1 without Ctrl opens context help for this form. Alt+R or Alt+F3 goes through
    ''' Command3_Click, so closing still asks for confirmation.
    ''' </summary>
    Private Sub SK_FrmClaimMaintenance_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Control = True And e.KeyCode = Keys.F1 Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If
        If e.Alt = True And (e.KeyCode = Keys.R Or e.KeyCode = Keys.F3) Then
            Command3_Click(Command3, New System.EventArgs())
        Else

        End If
    End Sub

    ''' <summary>
    ''' Forces a full garbage collection as the form closes. The close is never cancelled here.
    ''' </summary>
    Private Sub SK_FrmClaimMaintenance_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        GC.Collect()
    End Sub

End Class
