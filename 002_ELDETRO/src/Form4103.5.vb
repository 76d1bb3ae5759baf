' Handles focus, keystrokes and validation for the text boxes of Form4103. Every Enter handler
' paints its box lime and every Leave handler paints it white, so the focused field stands out.
' Several KeyPress handlers upper-case letters and drop apostrophes before handing the event to
' the shared KeyF helper, and numeric fields also pass through KeyValidate. Each Validating
' handler first checks isFormClosing so that focus can leave while the form shuts, and then
' rejects malformed numbers or dates. Text23, Text31 and Text32 call ReplaceOutCalTotal to
' recompute totals, and Text21 warns about expired or near-expiry dates using settings read from
' pms.Mytable328.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports System.Data
Imports System.Runtime
Imports PmsCommonNet4v2
Imports DateFormatDll
Partial Friend Class Form4103
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These are declared WithEvents so that the Handles clauses below can bind to them. Text30 and
    ''' Text22 are MaskedTextBoxes, which is why their validators treat the text as a masked date.
    ''' </summary>
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text30 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text22 As System.Windows.Forms.MaskedTextBox

    ''' <summary>
    ''' Blank text is accepted, any other non-numeric text is rejected, and negative numbers are
    ''' rejected.
    ''' </summary>
    Private Sub Text19_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        ' While the form is closing, validation is skipped and Cancel is forced to False, so focus
        ' can leave a half-filled field without being trapped.
        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        If Not IsNumeric(Text19.Text) Then
            ' An empty or all-space field passes, which lets the user leave it blank.
            If Not Text19.Text.Trim.Length = 0 Then
                eventArgs.Cancel = True
            End If
        Else
            ' IsNumeric("-5") is true and Val gives -5, so Cancel is set. "0" passes because the
            ' test is strictly less than zero.
            If (Val(Text19.Text) < 0) Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        ' Selecting all on entry lets the first keystroke replace the old value. The lime colour
        ' is undone by the matching Leave handler, and the same pair repeats for every field
        ' below.
        Text2.SelectAll()
        Text2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        ' Codes 97 to 122 are ASCII lowercase a to z, and subtracting 32 gives the uppercase
        ' letter, so 'b' (98) becomes 'B' (66).
        If Asc(eventArgs.KeyChar) > 96 And Asc(eventArgs.KeyChar) < 123 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        ' Code 39 is the apostrophe. Replacing it with Chr(0) swallows the key, so a single quote
        ' never reaches the text.
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
        ' KeyF runs after the case change and quote removal, so it sees the adjusted character.
        KeyF(eventArgs)
        ' The character is passed through Asc and Chr, which map it through the system ANSI code
        ' page.
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text2_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text20_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        ' Unlike most fields here, Text20 is only highlighted on entry, and its text is not
        ' selected.
        Text20.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        ' No case or quote filtering is applied to Text20, only KeyF.
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text20_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text21_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.SelectAll()
        Text21.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text21_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text21_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
        On Error Resume Next
        Text21.BackColor = System.Drawing.Color.White
        ' On leaving, the text is parsed as a date and rewritten as dd/MM/yyyy when
        ' pms.UseDateInDMY is set, otherwise as MM/yyyy.
        Text21.Text = Format(CDate(Text21.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
        Dim vMess As MsgBoxResult = 0
        ' Text that is not a date skips every expiry check.
        If IsDate(Text21.Text) = False Then
        ElseIf CDate(Text21.Text) < Date.Now Then
            Text21.Focus()
            MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
        ElseIf CDate(Text21.Text) <= Today.AddDays(Val(pms.Mytable328.Fields("nearexpirydays").Value.ToString)) Then
            ' When defaultmboxcancel is true, DefaultButton2 makes Cancel the default button, so
            ' pressing Enter cancels. A null or false value leaves OK as the default.
            If Not IsDBNull(pms.Mytable328.Fields("defaultmboxcancel").Value) Then
                If pms.Mytable328.Fields("defaultmboxcancel").Value = True Then
                    vMess = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2)
                Else
                    vMess = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel)
                End If
            Else
                vMess = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel)
            End If
            ' Cancel returns focus to the date for correction, and OK accepts it as entered.
            If vMess = MsgBoxResult.Cancel Then
                Text21.Focus()
                Exit Sub
            End If
        End If
        vMess = CType(0, MsgBoxResult)
    End Sub

    Private Sub Text21_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If

        Dim IsEmpty11 As Boolean
        ' Text that is not a date is accepted only when IsMaskDateBlankExp reports the mask as
        ' blank for the current date order; otherwise the user is kept in the field.
        If Not IsDate(CType(Text21, System.Windows.Forms.MaskedTextBox).Text) Then
            IsEmpty11 = IsMaskDateBlankExp(Text21, pms.UseDateInDMY)
            If IsEmpty11 = False Then
                eventArgs.Cancel = True
                Text21.Focus()
            End If
        Else
            ' A valid date is handed to PmsUtl.Sk_ValidMSKDateMMYY, and Cancel stays false on this
            ' path.
            PmsUtl.Sk_ValidMSKDateMMYY(Text21)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        IsEmpty11 = False
        Exit Sub

    End Sub
    Private Sub Text22_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text22.Enter
        On Error Resume Next

        Text22.SelectAll()
        ' Text22 gets the same highlight as the other fields, but its Leave handler has no On
        ' Error Resume Next.
        Text22.BackColor = Color.Lime

    End Sub
    Private Sub Text22_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text22_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text22.Leave
        Text22.BackColor = Color.White

    End Sub
    Private Sub Text22_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text22.Validating
        On Error Resume Next
        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        Dim IsEmpty11 As Boolean
        Dim strDateType As String = String.Empty
        Dim intRet As Integer
        ' The text is normalised by Sk_MaskDateConversion before any check, so IsDate and
        ' DateCheck see the converted form.
        Text22.Text = PmsUtl.Sk_MaskDateConversion(Text22.Text)
        ' Format with an empty format string returns the text as a string. It is passed to
        ' SK_DateHolidayType before validity is known, so this also runs for blank or invalid
        ' input.
        strDateType = Format(Text22.Text, "")
        pms.SK_DateHolidayType(strDateType)
        If Not IsDate(CType(Text22, System.Windows.Forms.MaskedTextBox).Text) Then
            ' A blank mask is allowed; partly typed, invalid text cancels and refocuses.
            IsEmpty11 = IsMaskDateBlank(Text22)
            If IsEmpty11 = False Then
                eventArgs.Cancel = True
                Text22.Focus()
            End If
        Else
            intRet = CInt(pms.DateCheck(Text22))
            ' Only a DateCheck result of 1 rejects the date; any other result accepts it.
            If intRet = 1 Then
                eventArgs.Cancel = True
            End If

            ' The text is rewritten through pms.DateFormat even when DateCheck returned 1, so a
            ' rejected date is still shown in that format.
            CType(Text22, System.Windows.Forms.MaskedTextBox).Text = CType(pms.DateFormat(Text22), String)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        IsEmpty11 = False
        intRet = 0
        strDateType = Nothing
    End Sub
    Private Sub Text23_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Text23.SelectAll()
        Dim I As Integer
        I = 0
        ' On entry, a positive Text41 value is copied into Text8. For example, "5" sets Text8 to
        ' 5, while "0" or blank leaves Text8 unchanged. Text19 is cleared every time Text23 gains
        ' focus.
        If Val(Text41.Text) > 0 Then Text8.Text = Val(Text41.Text)
        Text19.Text = ""
        Text23.BackColor = System.Drawing.Color.Lime
        I = 0
    End Sub

    Private Sub Text23_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        Dim strChkdetails As String = String.Empty
        ' The D key asks SKP_ReturnCpack for details, using the number in txtPno, this box and the
        ' current Text51 text, and the result replaces Text51.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            strChkdetails = PmsUtl.SKP_ReturnCpack(Val(txtPno.Text), Text23, Text51.Text, Nothing, Nothing, "SALE")
            Text51.Text = strChkdetails
        End If

        ' Keyb runs after the D handling and before the M handling, on every key.
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then
            Dim intPno As Integer = 0
            intPno = Val(txtPno.Text)
            ' The quantity is saved before the multi-unit panel loads, because the panel receives
            ' Text23 and may write to it.
            Dim dblQty As Double = Val(Text23.Text)
            Dim objPMSU As New PmsClsMultiUnit_UC

            objPMSU.dmLoadMultiUnitPanel(Text23, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, intPno, Text13.Text, _
            dtMUnitrplout, False, lblpack.Text)

            ' If the panel leaves zero where there was a quantity, the old value is restored. For
            ' example, 12 before and "0" after gives back "12". If the old value was 0, whatever
            ' the panel wrote stays.
            If dblQty > 0 AndAlso Val(Text23.Text) = 0 Then
                Text23.Text = dblQty.ToString
            End If
        End If
        strChkdetails = Nothing
    End Sub
    Private Sub Text23_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next

        ' Keys.D is 68, the code for 'D', and 68 + 32 is 100, the code for 'd'. Both are swallowed
        ' so the D shortcut handled in KeyDown never types a letter into the field.
        If Asc(eventArgs.KeyChar) = Keys.D Or Asc(eventArgs.KeyChar) = Keys.D + 32 Then
            eventArgs.KeyChar = Chr(0)

        End If
        ' KeyPress fires before the character is inserted, so ReplaceOutCalTotal sees the text as
        ' it was before this keystroke.
        ReplaceOutCalTotal(Me)
        KeyF(eventArgs)
        ' The character goes through KeyF first and then KeyValidate.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text23_KeyUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyUp
        On Error Resume Next
        ' Ctrl+D sets Text19 to "0" on release and moves to Text42. KeyDown's D branch does not
        ' check Control, so it has also already run for the same key.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            Text19.Text = "0"
            Text42.Focus()
        End If
    End Sub
    Private Sub Text23_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next
        ' ReplaceOutSchemeChange runs on every exit from Text23, whether or not the value changed.
        ReplaceOutSchemeChange(Me)
        Text23.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text23_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next
        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        ' This follows the same numeric rule as Text19: blank passes, while non-numeric text or a
        ' negative value cancels.
        If Not IsNumeric(Text23.Text) Then
            If Not Text23.Text.Trim.Length = 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If (Val(Text23.Text) < 0) Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text24_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text24.Enter
        On Error Resume Next
        Text24.SelectAll()
        Text24.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text24_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
        On Error Resume Next
        ' Text24 uses the same upper-case and apostrophe filter as Text2.
        If Asc(eventArgs.KeyChar) > 96 And Asc(eventArgs.KeyChar) < 123 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text24_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text24.Leave
        On Error Resume Next
        Text24.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text25_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text25.Enter
        On Error Resume Next
        Text25.SelectAll()
        Text25.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text25_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) > 96 And Asc(eventArgs.KeyChar) < 123 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
        KeyF(eventArgs)
        ' Text25 also passes the already upper-cased character through KeyValidate after KeyF.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text25_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text25.Leave
        On Error Resume Next
        Text25.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text25_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text25.Validating
        On Error Resume Next
        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        ' Text25 uses the same blank-or-non-negative-number rule as Text19 and Text23.
        If Not IsNumeric(Text25.Text) Then
            If Not Text25.Text.Trim.Length = 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If (Val(Text25.Text) < 0) Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text26_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text26.Enter
        On Error Resume Next
        Text26.SelectAll()
        Text26.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text26_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text26.KeyPress
        On Error Resume Next
        ' Text26 uses the same upper-case and apostrophe filter, without KeyValidate.
        If Asc(eventArgs.KeyChar) > 96 And Asc(eventArgs.KeyChar) < 123 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text26_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text26.Leave
        On Error Resume Next
        Text26.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text29_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text29.Enter
        On Error Resume Next
        Text29.SelectAll()
        Text29.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text29_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text29.KeyDown
        On Error Resume Next
        'on the keydown we check the control key that is pressed.
        If eventArgs.KeyCode = Keys.F2 Or eventArgs.KeyCode = Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = Keys.Insert Or eventArgs.KeyCode = Keys.D And eventArgs.Control Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text29)
        End If
        ' Shift+F2 also satisfies the first test, so GetNMaster runs first, and then
        ' SK_GetNarration_PMS runs with "replaceout", "transport" and the length of the selected
        ' text.
        If eventArgs.KeyCode = Keys.F2 And eventArgs.Shift Then
            SK_GetNarration_PMS("replaceout", "transport", Text29, Len(Text29.SelectedText), 0)
        End If
        ' Keyb runs after both lookups, for every key.
        Keyb(eventArgs)
    End Sub
    Private Sub Text29_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text29.KeyPress
        On Error Resume Next
        ' Text29 uses the same upper-case and apostrophe filter.
        If Asc(eventArgs.KeyChar) > 96 And Asc(eventArgs.KeyChar) < 123 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text29_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text29.Leave
        On Error Resume Next
        Text29.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text3_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        ' Text3 uses the same upper-case and apostrophe filter.
        If Asc(eventArgs.KeyChar) > 96 And Asc(eventArgs.KeyChar) < 123 Then eventArgs.KeyChar = ChrW(Asc(eventArgs.KeyChar) - 32)
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text3_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text3.Leave
        On Error Resume Next
        Text3.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text30_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text30.Enter
        On Error Resume Next
        Text30.SelectAll()
        Text30.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text30_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text30.KeyPress
        On Error Resume Next
        ' Text30 is a masked date, so only KeyF is applied to keys, with no case or quote
        ' filtering.
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text30_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text30.Leave
        On Error Resume Next
        Text30.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub Text30_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text30.Validating
        On Error Resume Next
        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If

        Dim IsEmpty11 As Boolean
        Dim strDateType As String = String.Empty

        ' As in Text22, the text is converted first and then passed to SK_DateHolidayType before
        ' it is validated.
        Text30.Text = PmsUtl.Sk_MaskDateConversion(Text30.Text)

        strDateType = Format(Text30.Text, "")
        pms.SK_DateHolidayType(strDateType)

        If Not IsDate(CType(Text30, System.Windows.Forms.MaskedTextBox).Text) Then
            ' A blank mask is accepted; anything else that is not a date cancels and refocuses.
            IsEmpty11 = IsMaskDateBlank(Text30)
            If IsEmpty11 = False Then
                eventArgs.Cancel = True
                Text30.Focus()
            End If
        Else
            If Not IsMaskDateBlank(Text30) And Not IsMaskDateBlank(Text30) Then
                If CDate(Text30.Text) > CDate(Text30.Text) Then
                    MsgBox("          Please Check !!!" & Chr(13) & "Due Date Is Less Than Inv. Date.")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                ' A valid, non-blank date is rewritten through pms.DateFormat, and Cancel stays
                ' false, unlike Text22, which has no DateCheck step here.
                Text30.Text = CType(pms.DateFormat(Text30), String)
            End If
        End If
        IsEmpty11 = False
        strDateType = Nothing
    End Sub

    Private Sub Text31_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text31.TextChanged
        On Error Resume Next
        ' Totals are recomputed on every text change, including changes made by code as well as by
        ' typing.
        ReplaceOutCalTotal(Me)
    End Sub
    Private Sub Text31_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text31.Enter
        On Error Resume Next
        Text31.SelectAll()
        Text31.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text31_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text31.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' Text31 applies KeyF before KeyValidate, the same order as Text23 and Text25.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text31_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text31.Leave
        On Error Resume Next
        Text31.BackColor = System.Drawing.Color.White

    End Sub
    Private Sub Text31_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text31.Validating
        On Error Resume Next
        If isFormClosing = True Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        ' Only non-blank, non-numeric text is rejected. There is no negative check, so "-3" is
        ' accepted here, unlike Text19, Text23 and Text25.
        If Not IsNumeric(Text31.Text) Then
            If Not Text31.Text.Trim.Length = 0 Then
                eventArgs.Cancel = True
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub
    Private Sub Text32_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text32.Enter
        On Error Resume Next
        Text32.SelectAll()
        Text32.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text32_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text32.KeyPress
        On Error Resume Next
        ' Text32 applies KeyValidate before KeyF, the reverse of the other numeric fields.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text32_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text32.Leave
        On Error Resume Next
        ' Totals are recomputed when focus leaves Text32 rather than on each keystroke.
        ReplaceOutCalTotal(Me)
        Text32.BackColor = System.Drawing.Color.White
    End Sub
End Class
