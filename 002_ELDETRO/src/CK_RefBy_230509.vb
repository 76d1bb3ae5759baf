' Maintains rows of the "doctor" table on the shared connection G_Con, keyed by the serial column
' "sno". Text1 holds the serial number. Every change to it runs the serial check, the serial save
' and the record search, so choosing a serial from the F2 window or the DG1 grid reloads the form.
' Accept runs the fill check and then adds the record, Delete removes the row for the current
' serial and clears the form, and Reject closes the form, which triggers the close-time serial
' check. Most fields follow one pattern: lime when entered, white when left, KeyF and Keyb on
' keys, and lower-case a–z turned to capitals.
Imports ADODB
Imports DateFormatDll.Module1
Imports System.ComponentModel
Partial Friend Class CK_RefBy_230509
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Saves only when CK_RefByCheckFillAll_230509 returns exactly 1; any other value leaves the
    ''' form as it is. Hide, unlike Close, does not raise FormClosed, so hiding the form skips the
    ''' serial check in the close handler. When chkCallMaster is unchecked the form stays open for
    ''' the next entry.
    ''' </summary>
    Private Sub ACCEPTcmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ACCEPTcmd.Click
        ' With On Error Resume Next, a runtime error in any step skips to the next statement, so a
        ' failed add still reaches the chkCallMaster test.
        On Error Resume Next
        If CK_RefByCheckFillAll_230509() = 1 Then
            Ck_RefByAddRecord_230509()
            If chkCallMaster.Checked = True Then
                Me.Hide()
            End If
        End If
    End Sub
    Private Sub Check2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.Enter
        Check2.BackColor = System.Drawing.Color.Lime
    End Sub
    ''' <summary>
    ''' Keyb receives the raw key event, as it does in the KeyDown handlers of the other fields.
    ''' </summary>
    Private Sub Check2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Check2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.Leave
        On Error Resume Next
        ' Restores the checkbox's resting colour, which differs from the plain white used by the
        ' text boxes.
        Check2.BackColor = System.Drawing.ColorTranslator.FromOle(&HD7FDEF)
    End Sub
    Private Sub DELETEcmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DELETEcmd.Click
        On Error Resume Next
        ' Only a truly empty string counts as missing here; a serial of spaces goes on to the
        ' confirmation prompt.
        If Text1.Text = "" Then
            MsgBox("Please Enter the Serial Number" & vbCrLf & "     to delete the record", MsgBoxStyle.Information, "Enter SL No.")
            Text1.Focus()
        Else
            ' The delete and the form clear run only on a Yes answer, and the row is deleted
            ' before the fields are cleared.
            If (MsgBox("    Delete!!!!" & vbCr + vbLf & "Are you sure? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete....") = MsgBoxResult.Yes) Then
                RefByDelRec_230509()
                CK_ClearRefByAllField_230509()
            End If
        End If
        ' Focus returns to the serial box whatever path was taken, including after a No answer.
        Text1.Focus()
    End Sub
    Private Sub CK_RefBy_230509_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        ' Asc gives the character code of the pressed key, narrowed to Short, which RejectValidate
        ' takes along with Check3.
        Dim keyascii As Short = Asc(eventArgs.KeyChar)
        RejectValidate(keyascii, Check3)
    End Sub
    Private Sub RefByAllRecordGrid_230509_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent)
        On Error Resume Next
        ' Key code 27 is Escape, which sends the user from the grid back to the serial box.
        If eventArgs.keyCode = 27 Then
            Text1.Focus()
        End If
    End Sub
    Private Sub CK_RefBy_230509_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Seeds the serial box with the value SK_NewMultiIntSNo returns for column "sno" of
        ' "doctor". Setting Text1.Text raises Text1_TextChanged, so the check, save and search
        ' steps run for this value during load.
        Text1.Text = SK_NewMultiIntSNo("sno", "doctor", G_Con, Nothing, "")
        CK_ShowRefByRecInGrid_230509()
        ' A control with CausesValidation off does not make the control losing focus raise
        ' Validating. This lets the user click Reject even when Text1_Validating would cancel and
        ' hold focus.
        REJECTcmd.CausesValidation = False
        ' Applies the language setting to the print-name box once at load; TxtprintName_KeyDown
        ' can apply it again later.
        asSetLanguageToObject(TxtprintName)
    End Sub
    Private Sub CK_RefBy_230509_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' The serial check runs only when SK_UnloadForm, given Check1 and the "Reject ???" prompt,
        ' returns True.
        If SK_UnloadForm(Check1, "Reject ???") Then
            SK_CheckMultiIntSno(Text1, Text3, "sno", "", "doctor", G_Con, "")
        End If
    End Sub
    Private Sub REJECTcmd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles REJECTcmd.Click
        On Error Resume Next
        ' The close happens only on a Yes answer. Close raises FormClosed, which runs the serial
        ' check above.
        If (MsgBox("    Reject!!!!" & vbCr + vbLf & "Are you sure? ", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Reject...") = MsgBoxResult.Yes) Then
            Me.Close()
        End If
    End Sub
    ''' <summary>
    ''' Fires on every edit of the serial box, including a single typed digit and each programmatic
    ''' assignment from load, F2 or the grid. The check runs first, then the save, and the search
    ''' for the matching record runs last.
    ''' </summary>
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next
        SK_CheckMultiIntSno(Text1, Text3, "sno", "", "doctor", G_Con, "")
        SK_SavemultiIntSno(Text1, "sno", "doctor", G_Con, "")
        CK_SearchRefBySlRecord_230509()
    End Sub
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        ' Selecting all on entry means the next typed key replaces the whole serial instead of
        ' adding to it.
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        ' KeyF sees the key first; SK_SerialNoValidate then gets the key's character code and
        ' Check1.
        KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        SK_SerialNoValidate(KeyAscii, Check1)
    End Sub
    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        ' The key code goes to SK_PrevMultiIntSno after the key is released. The Date.MinValue,
        ' empty-string and zero arguments fill parameters this form does not use.
        SK_PrevMultiIntSno(KeyCode, Text1, "sno", "", "doctor", G_Con, Date.MinValue, "", 0)
    End Sub
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        Text1.BackColor = System.Drawing.Color.White

    End Sub
    ''' <summary>
    ''' Setting Cancel keeps focus in the serial box. This happens when the number is not creatable
    ''' for this computer's name, or when the save returns False; the first failure exits, so the
    ''' save is not tried after a failed creatable check.
    ''' </summary>
    Private Sub Text1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text1.Validating
        On Error Resume Next
        If Sk_MultiIntNoCreatable(Text1, "sno", "", "doctor", G_Con, My.Computer.Name, "", "") = False Then
            eventArgs.Cancel = True
            Exit Sub
        End If
        If SK_SavemultiIntSno(Text1, "sno", "doctor", G_Con, "") = False Then
            eventArgs.Cancel = True
            Exit Sub
        End If
        ' Check1 is cleared only after both checks pass.
        If (Check1.CheckState = System.Windows.Forms.CheckState.Checked) Then
            Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub
    Private Sub Text10_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Leave
        Text10.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text11_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Enter
        On Error Resume Next
        Text11.BackColor = System.Drawing.Color.Lime
        Text11.SelectAll()
    End Sub
    Private Sub Text11_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Val reads leading digits, so "150" gives 150 and "12ab" gives 12. Only values above 120
        ' raise the message. Because this runs on KeyDown, it sees the text as it was before the
        ' pressed key is inserted.
        If Val(Text11.Text) > 120 Then
            MsgBox("Prescription validation Day cann't be More than 90 Days")
            Text11.Focus()
            Text11.BackColor = System.Drawing.Color.Lime
            ' Selects the text of the active control, normally Text11 after the Focus call, so the
            ' next entry overwrites the value.
            TextSelect(Me.ActiveControl)
            Exit Sub
        Else

        End If
    End Sub
    Private Sub Text11_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text11_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text11.Leave
        On Error Resume Next
        Text11.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.BackColor = System.Drawing.Color.Lime
        Text12.SelectAll()
    End Sub
    Private Sub Text12_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text12.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Keyb has already received the event; this Return test has no statements in its body.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
        End If
    End Sub
    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        On Error Resume Next
        Text12.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        ' Runs the pattern matching after each change to the name field, including the
        ' upper-casing done in Text2_KeyPress.
        CK_RefByPatternMatching_230509()
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Passes the field's current selection start and length, with column "Pname" of table
        ' "Doctor", so NMasterCall works on the part of the name the user has marked.
        NMasterCall(eventArgs, Me, Text2, G_Con, Text2.SelectionStart, Text2.SelectionLength, "Pname", "Doctor", "")

        ' Both sides of the VB And are evaluated, and only Ctrl+F2 together passes. The length of
        ' the selected text goes to SK_GetNarration_PMS with table "doctor" and column "pname".
        If eventArgs.KeyCode = Keys.F2 And eventArgs.Control Then
            SK_GetNarration_PMS("doctor", "pname", Text2, Len(Text2.SelectedText), 0)
        End If
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' Codes 97 to 122 are the lower-case letters a–z. For example, "m" (109) becomes "M".
        ' Digits, spaces and capitals are outside the range and pass through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'a-z
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If

    End Sub
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        Text2.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
        Text4.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Same master lookup as the name field, but on column "Specname".
        NMasterCall(eventArgs, Me, Text4, G_Con, Text4.SelectionStart, Text4.SelectionLength, "Specname", "Doctor", "")
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        Text4.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)

        ' Master lookup on column "Address1" of "Doctor", using Text5's own selection.
        NMasterCall(eventArgs, Me, Text5, G_Con, Text5.SelectionStart, Text5.SelectionLength, "Address1", "Doctor", "")
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        Text5.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Master lookup on column "Address2".
        NMasterCall(eventArgs, Me, Text6, G_Con, Text6.SelectionStart, Text6.SelectionLength, "Address2", "Doctor", "")
    End Sub
    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'a-z
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
    End Sub
    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        Text6.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.SelectAll()
        Text7.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Master lookup on column "City".
        NMasterCall(eventArgs, Me, Text7, G_Con, Text7.SelectionStart, Text7.SelectionLength, "City", "Doctor", "")
    End Sub
    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'a-z
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
    End Sub
    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        Text7.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.SelectAll()
        Text8.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        ' Unlike the other text fields, Text8 makes no master lookup on KeyDown; it only passes
        ' the key to Keyb.
        Keyb(eventArgs)

    End Sub
    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'a-z
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
    End Sub
    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        Text8.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()
        Text9.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Master lookup on column "Qualification".
        NMasterCall(eventArgs, Me, Text9, G_Con, Text9.SelectionStart, Text9.SelectionLength, "Qualification", "Doctor", "")
    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        Text9.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text10_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text10.Enter
        On Error Resume Next

        Text10.SelectAll()
        Text10.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text10_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text10.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Enter moves focus to Text12 first. NMasterCall still gets Text10 and the selection
        ' values read from Text10 when the call is made.
        If eventArgs.KeyCode = Keys.Enter Then
            Text12.Focus()
        End If
        NMasterCall(eventArgs, Me, Text10, G_Con, Text10.SelectionStart, Text10.SelectionLength, "RegNo", "Doctor", "")
    End Sub
    Private Sub ACCEPTcmd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ACCEPTcmd.Enter
        On Error Resume Next
        ' The focused button turns red and goes back to lime when it loses focus. Delete and
        ' Reject follow the same pattern.
        ACCEPTcmd.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub ACCEPTcmd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ACCEPTcmd.Leave
        On Error Resume Next
        ACCEPTcmd.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub DELETEcmd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DELETEcmd.Enter
        On Error Resume Next
        DELETEcmd.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub DELETEcmd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DELETEcmd.Leave
        On Error Resume Next
        DELETEcmd.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub REJECTcmd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles REJECTcmd.Enter
        On Error Resume Next
        REJECTcmd.BackColor = System.Drawing.Color.Red
    End Sub
    Private Sub REJECTcmd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles REJECTcmd.Leave
        On Error Resume Next
        REJECTcmd.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Dim sSQl As String

        ' Escape runs the creatable check without leaving the box. A failure prompts for a new
        ' number and keeps focus in the serial box; a success goes on to the save.
        If eventArgs.KeyCode = Keys.Escape Then
            If Sk_MultiIntNoCreatable(Text1, "sno", "", "doctor", G_Con, My.Computer.Name, "", "") = False Then
                MsgBox("Please Select New No")
                Text1.Focus()
            Else
                If SK_SavemultiIntSno(Text1, "sno", "doctor", G_Con, "") = True Then
                    If (Check1.CheckState = System.Windows.Forms.CheckState.Checked) Then
                    End If
                End If
            End If
        End If

        ' Plain F2, without Ctrl, opens the selection window. It opens only when the serial is
        ' blank after trimming, or when SK_StrSnoExist reports it missing; an existing serial does
        ' nothing. VB's Or evaluates both tests, so SK_StrSnoExist is called even for a blank box.
        If eventArgs.KeyCode = Keys.F2 And Not eventArgs.Control Then
            If LTrim(RTrim(Text1.Text)) = "" Or SK_StrSnoExist(Text1, "sno", "doctor", G_Con) = False Then
                sSQl = "Select * from doctor"

                ' Lists every doctor row. The header string names nine columns, while only two
                ' widths are given ("1000,1400"). Text1 is passed both as the field the window
                ' opens from and as its target, so a pick lands in the serial box and raises
                ' TextChanged.
                Sk_MultiColSelectionWindow(Text1, sSQl, G_Con, Text1, "SL NO, REF NAME,ADDRESS1,ADDRESS2,CITY,PHONE,QUALIFICATION,REG.NO,SPECIALIZATION", "1000,1400", "", 0, 0, Nothing, "", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
            End If
        End If

    End Sub
    Private Sub TxtprintName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtprintName.Enter
        On Error Resume Next
        TxtprintName.SelectAll()
        TxtprintName.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub TxtprintName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtprintName.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' The language is applied again on a key press only when CheckLanguagePms returns 1.
        If CheckLanguagePms() = 1 Then
            asSetLanguageToObject(TxtprintName)
        End If
    End Sub
    Private Sub TxtprintName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtprintName.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' Same a–z upper-casing as the other name fields: "r" (114) becomes "R".
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then 'a-z
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
    End Sub
    Private Sub TxtprintName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtprintName.Leave
        On Error Resume Next
        TxtprintName.BackColor = System.Drawing.Color.White
    End Sub


    ''' <summary>
    ''' This handler and the three below it have no On Error Resume Next, so an exception from KeyF
    ''' leaves the handler instead of being skipped.
    ''' </summary>
    Private Sub Text4_KeyPress_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        KeyF(e)
        ' Upper-cases a–z keys on Text4 as the other fields do; a key typed as "k" (107) arrives
        ' as "K".
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = e.KeyChar.ToString().ToUpper()
        End If
    End Sub

    Private Sub Text9_KeyPress_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        KeyF(e)
        ' Same upper-casing for Text9.
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = e.KeyChar.ToString().ToUpper()
        End If
    End Sub

    Private Sub Text10_KeyPress_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text10.KeyPress
        KeyF(e)
        ' Same upper-casing for Text10.
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = e.KeyChar.ToString().ToUpper()
        End If
    End Sub
    Private Sub Text5_KeyPress_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        KeyF(e)
        ' Same upper-casing for Text5.
        If (Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122) Then
            e.KeyChar = e.KeyChar.ToString().ToUpper()
        End If
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only box passes. Non-numeric text such as "ab" cancels and holds
    ''' focus. A numeric value passes unless it is below zero, so "30" and "0" pass and "-5" is
    ''' refused.
    ''' </summary>
    Private Sub Text11_Validating(sender As Object, e As CancelEventArgs) Handles Text11.Validating
        If Not IsNumeric(Text11.Text) Then
            If Text11.Text.Trim.Length > 0 Then
                e.Cancel = True
            End If
        Else
            If Val(Text11.Text) < 0 Then
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same rule as Text11: blank or any non-negative number passes, for example "15". Non-numeric
    ''' text such as "x1" or a negative value such as "-2" cancels and holds focus.
    ''' </summary>
    Private Sub Text12_Validating(sender As Object, e As CancelEventArgs) Handles Text12.Validating
        If Not IsNumeric(Text12.Text) Then
            If Text12.Text.Trim.Length > 0 Then
                e.Cancel = True
            End If
        Else
            If Val(Text12.Text) < 0 Then
                e.Cancel = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Routes Check2's key presses through KeyF like the text fields.
    ''' </summary>
    Private Sub Check2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Check2.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub DG1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DG1.CellDoubleClick
        On Error Resume Next
        ' Copies the clicked row's Column1 value into the serial box, which raises TextChanged and
        ' loads that record. A header double-click gives row index -1; the resulting error is
        ' skipped by On Error Resume Next.
        Text1.Text = DG1.Rows(e.RowIndex).Cells.Item("Column1").Value
    End Sub
    Private Sub DG1_KeyDown(sender As Object, e As KeyEventArgs) Handles DG1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            ' Enter loads the current row the same way as a double-click. Handled is set so the
            ' grid does not also act on the Enter key.
            Text1.Text = DG1.Rows(DG1.CurrentCell.RowIndex).Cells.Item("Column1").Value
            e.Handled = True
        End If
    End Sub
End Class
