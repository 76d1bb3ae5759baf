' Handles the keyboard, focus and validation events of one partial form, which holds several
' masked date boxes, five flex grids and a two-page tab control. MaskEdBox2 takes a batch expiry.
' Its Leave handler reformats the text and warns about past or near expiry, then Validating checks
' the month/year mask. MaskEdBox3 to 8 are full dates that Sk_Fulldate fills on Enter and that
' DateCheck and DateFormat check and rewrite on Validating. Grids 1 and 2 pass Enter or a
' double-click to shared row-removal routines, grids 3 and 4 pass keystrokes to Sk_Setsearchtext,
' and grid 5 turns Enter into Tab. Each handler begins with On Error Resume Next, so a failing
' statement is skipped and the handler carries on.
Imports System.ComponentModel
Imports DateFormatDll
Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Page keys jump between fixed fields: PageUp goes back to Text43 and PageDown goes on to
    ''' Command4.
    ''' </summary>
    Private Sub MaskEdBox2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox2.KeyDown
        ' Any error from Keyb or from Focus is skipped, and the handler goes on to the next
        ' statement.
        On Error Resume Next

        ' Keyb sees every key before the page-key checks, so whatever it does with PageUp or
        ' PageDown happens first.
        Keyb(eventArgs)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text43.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command4.Focus()
        End If
        Exit Sub
    End Sub

    Private Sub MaskEdBox2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox2.KeyPress
        On Error Resume Next

        ' KeyF gets every character typed into the expiry box, and this handler adds nothing of
        ' its own.
        KeyF(eventArgs)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox2.Leave
        ' WinForms raises Leave before Validating, so the text this handler rewrites is the text
        ' that MaskEdBox2_Validating and Sk_MaskValidateMMYY check.
        On Error Resume Next
        On Error Resume Next
        MaskEdBox2.BackColor = System.Drawing.Color.White
        ' The expiry is reformatted to day/month/year or month/year depending on UseDateInDMY. If
        ' CDate cannot parse the text, the error is skipped and the text stays as typed.
        MaskEdBox2.Text = Format(CDate(MaskEdBox2.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
        Dim ToDate As MsgBoxResult
        ' If the text is not a date, no expiry check runs and the handler ends.
        If (Not IsDate(MaskEdBox2.Text)) Then

        Else
            ' An expiry before Now always gives a plain OK message, with focus already set back on
            ' the box. No choice is offered, so the user must change the date or move on.
            If CDate(MaskEdBox2.Text) < Now Then
                MaskEdBox2.Focus()
                MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(MaskEdBox2.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
            Else
                ' The near-expiry window is today plus the nearexpirydays parameter, read through
                ' Val. For example, with 90 days set, an expiry 60 days ahead raises the OK/Cancel
                ' prompt and one 120 days ahead passes silently. A non-numeric parameter gives Val
                ' 0, so only dates up to today would match.
                If CDate(MaskEdBox2.Text) <= Today.AddDays(Val(GetParameterDataTable("nearexpirydays", False, 0).ToString())) Then
                    ' When defaultmboxcancel is True, Cancel is the default button, so pressing
                    ' Enter on the prompt cancels instead of accepting the batch.
                    If GetParameterDataTable("defaultmboxcancel", False, 0) = True Then
                        ToDate = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(MaskEdBox2.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2)
                    Else
                        ToDate = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(MaskEdBox2.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel)
                    End If
                    ' Cancel returns focus to the box so the expiry can be retyped. OK leaves the
                    ' date as it is and lets focus move on.
                    If ToDate = MsgBoxResult.Cancel Then
                        MaskEdBox2.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If
        ToDate = Nothing
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox2_Validating(ByVal eventSender As Object, ByVal eventArgs As CancelEventArgs) Handles MaskEdBox2.Validating
        ' Validating can keep focus in the expiry box by setting Cancel; an empty mask is let
        ' through.
        On Error Resume Next

        ' With spaces removed, an untouched mask leaves only its separators: "//" in
        ' day/month/year mode and "/" in month/year mode. That counts as blank and is accepted.
        If MaskEdBox2.Text.Replace(" ", "") = If(UseDateInDMY, "//", "/") Then
            Exit Sub
        End If

        ' Sk_MaskValidateMMYY gets the box after Leave has reformatted it. A False result cancels
        ' validation, so focus cannot leave until the value passes.
        If Sk_MaskValidateMMYY(MaskEdBox2) = False Then
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel

        Exit Sub
    End Sub

    ''' <summary>
    ''' Entering a full-date box selects all its text and shows it in lime. The matching Leave
    ''' handler resets it to white.
    ''' </summary>
    Private Sub MaskEdBox3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Enter
        On Error Resume Next
        MaskEdBox3.SelectAll()
        MaskEdBox3.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    Private Sub MaskEdBox3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox3.KeyDown
        On Error Resume Next

        ' Same key order as the expiry box: Keyb first, then PageUp goes to Text30 and PageDown to
        ' Text43.
        Keyb(eventArgs)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text30.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Text43.Focus()
        End If

        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox3.KeyPress
        ' Enter (character 13) triggers Sk_Fulldate on this box before KeyF handles the same
        ' keystroke.
        On Error Resume Next

        If Asc(eventArgs.KeyChar) = 13 Then
            ' Sk_Fulldate runs before validation, so the value it leaves in the box is what
            ' MaskEdBox3_Validating later tests with IsDate.
            Sk_Fulldate(MaskEdBox3)
        End If

        KeyF(eventArgs)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox3.Leave
        ' Only the focus colour is reset on leaving. All checking of full-date boxes is done in
        ' Validating, not here.
        On Error Resume Next

        MaskEdBox3.BackColor = System.Drawing.Color.White
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox3.Validating
        ' The full-date rule: text that is neither a date nor a blank mask is rejected. A valid
        ' date is rejected when DateCheck returns 1, and is rewritten through DateFormat either
        ' way.
        On Error Resume Next
        Dim DateRes As Object

        ' IsMaskDateBlank decides whether non-date text is an empty mask. Only non-blank non-dates
        ' cancel, so the field can be left empty.
        If (Not IsDate(MaskEdBox3.Text)) Then
            If IsMaskDateBlank(MaskEdBox3) = False Then
                eventArgs.Cancel = True
            End If
        Else
            ' DateRes is declared as Object here and compared with 1 by value. Any DateCheck
            ' result other than 1 lets focus leave.
            DateRes = DateCheck(MaskEdBox3)
            If DateRes = 1 Then
                eventArgs.Cancel = True
            End If
            ' The text is rewritten through DateFormat even when validation has just been
            ' cancelled, so the user sees the reformatted value while focus stays in the box.
            MaskEdBox3.Text = DateFormat(MaskEdBox3)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        DateRes = Nothing
        Exit Sub
    End Sub

    Private Sub MaskEdBox4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Enter
        On Error Resume Next
        ' Same focus highlight as MaskEdBox3: select all, lime background.
        MaskEdBox4.SelectAll()
        MaskEdBox4.BackColor = System.Drawing.Color.Lime
        On Error Resume Next

    End Sub

    Private Sub MaskEdBox4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox4.KeyDown
        On Error Resume Next
        ' Same page-key jumps as MaskEdBox3: Text30 on PageUp, Text43 on PageDown.
        Keyb(eventArgs)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text30.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Text43.Focus()
        End If

        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox4.KeyPress
        On Error Resume Next

        ' Same as MaskEdBox3: Sk_Fulldate on Enter, then KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox4)
        End If

        KeyF(eventArgs)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox4.Leave
        On Error Resume Next
        MaskEdBox4.BackColor = System.Drawing.Color.White
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox4.Validating
        ' Same rule as MaskEdBox3_Validating, with DateRes as an Integer.
        On Error Resume Next
        Dim DateRes As Integer

        If (Not IsDate(MaskEdBox4.Text)) Then
            If IsMaskDateBlank(MaskEdBox4) = False Then
                eventArgs.Cancel = True
            End If
        Else
            DateRes = DateCheck(MaskEdBox4)
            If DateRes = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox4.Text = DateFormat(MaskEdBox4)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        DateRes = Nothing
        Exit Sub
    End Sub

    Private Sub MaskEdBox5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Enter
        On Error Resume Next
        ' MaskEdBox5 follows the same enter, key and leave pattern as MaskEdBox3 and 4.
        MaskEdBox5.SelectAll()
        MaskEdBox5.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    Private Sub MaskEdBox5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text30.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Text43.Focus()
        End If

        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox5.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox5)
        End If

        KeyF(eventArgs)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox5.Leave
        On Error Resume Next
        MaskEdBox5.BackColor = System.Drawing.Color.White
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox5.Validating
        ' Same rule as MaskEdBox3_Validating, but the DateCheck result is kept as a string and
        ' turned back into a number for the comparison.
        On Error Resume Next
        Dim DateRes As String = String.Empty

        If (Not IsDate(MaskEdBox5.Text)) Then
            If IsMaskDateBlank(MaskEdBox5) = False Then
                eventArgs.Cancel = True
            End If
        Else
            DateRes = DateCheck(MaskEdBox5)
            ' CDbl turns the stored result back into a number, so a result of 1 still cancels, the
            ' same as in the other date boxes. A string CDbl cannot convert raises an error that
            ' is skipped, and Cancel stays unchanged.
            If CDbl(DateRes) = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox5.Text = DateFormat(MaskEdBox5)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        DateRes = Nothing
        Exit Sub
    End Sub

    Private Sub MaskEdBox6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox6.Enter
        On Error Resume Next
        MaskEdBox6.SelectAll()
        MaskEdBox6.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    Private Sub MaskEdBox6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox6.KeyDown
        On Error Resume Next
        ' MaskEdBox6 passes keys only to Keyb, with no PageUp/PageDown jumps, unlike the other
        ' date boxes.
        Keyb(eventArgs)

        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox6.KeyPress
        On Error Resume Next

        ' Same as the other full-date boxes: Sk_Fulldate on Enter, then KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox6)
        End If

        KeyF(eventArgs)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox6.Leave
        On Error Resume Next
        MaskEdBox6.BackColor = System.Drawing.Color.White
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox6.Validating
        ' Same blank, DateCheck and DateFormat rule as MaskEdBox3_Validating.
        On Error Resume Next
        Dim DateRes As Integer

        If (Not IsDate(MaskEdBox6.Text)) Then
            If IsMaskDateBlank(MaskEdBox6) = False Then
                eventArgs.Cancel = True
            End If
        Else
            DateRes = DateCheck(MaskEdBox6)
            If DateRes = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox6.Text = DateFormat(MaskEdBox6)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        DateRes = Nothing
        Exit Sub
    End Sub

    Private Sub MaskEdBox7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox7.Enter
        On Error Resume Next
        MaskEdBox7.SelectAll()
        MaskEdBox7.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    Private Sub MaskEdBox7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox7.KeyDown
        On Error Resume Next

        ' MaskEdBox7 and 8 use a second pair of page-key targets: Text39 on PageUp and Text53 on
        ' PageDown.
        Keyb(eventArgs)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text39.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Text53.Focus()
        End If

        Exit Sub
    End Sub

    Private Sub MaskEdBox7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox7.KeyPress
        On Error Resume Next
        ' Enter runs Sk_Fulldate on MaskEdBox7 before KeyF sees the key.
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox7)
        End If

        KeyF(eventArgs)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox7.Leave
        On Error Resume Next
        MaskEdBox7.BackColor = System.Drawing.Color.White
        Exit Sub
    End Sub

    Private Sub MaskEdBox7_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox7.Validating
        ' Same validation rule as the other full-date boxes.
        On Error Resume Next
        Dim DateRes As Integer

        If (Not IsDate(MaskEdBox7.Text)) Then
            If IsMaskDateBlank(MaskEdBox7) = False Then
                eventArgs.Cancel = True
            End If
        Else
            DateRes = DateCheck(MaskEdBox7)
            If DateRes = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox7.Text = DateFormat(MaskEdBox7)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        DateRes = Nothing
        Exit Sub
    End Sub

    Private Sub MaskEdBox8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox8.Enter
        On Error Resume Next
        MaskEdBox8.SelectAll()
        MaskEdBox8.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    Private Sub MaskEdBox8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MaskEdBox8.KeyDown
        On Error Resume Next

        ' Same page-key targets as MaskEdBox7.
        Keyb(eventArgs)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then
            Text39.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then
            Text53.Focus()
        End If

        Exit Sub
    End Sub

    Private Sub MaskEdBox8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox8.KeyPress
        On Error Resume Next
        ' Enter runs Sk_Fulldate on MaskEdBox8 before KeyF.
        If Asc(eventArgs.KeyChar) = 13 Then
            Sk_Fulldate(MaskEdBox8)
        End If

        KeyF(eventArgs)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox8.Leave
        On Error Resume Next
        MaskEdBox8.BackColor = System.Drawing.Color.White
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles MaskEdBox8.Validating
        ' Same validation rule as the other full-date boxes.
        On Error Resume Next
        Dim DateRes As Integer

        If (Not IsDate(MaskEdBox8.Text)) Then
            If IsMaskDateBlank(MaskEdBox8) = False Then
                eventArgs.Cancel = True
            End If
        Else
            DateRes = DateCheck(MaskEdBox8)
            If DateRes = 1 Then
                eventArgs.Cancel = True
            End If
            MaskEdBox8.Text = DateFormat(MaskEdBox8)
        End If
        eventArgs.Cancel = eventArgs.Cancel
        DateRes = Nothing
        Exit Sub
    End Sub

    Private Sub MaskEdBox9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox9.Enter
        ' MaskEdBox9 only gets the focus colours here. It has no key handling or validation in
        ' this file.
        On Error Resume Next
        MaskEdBox9.SelectAll()
        MaskEdBox9.BackColor = System.Drawing.Color.Lime
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MaskEdBox9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox9.Leave
        On Error Resume Next
        MaskEdBox9.BackColor = System.Drawing.Color.White
        Exit Sub
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        On Error Resume Next

        ' Removing a row is left to the shared routine Sk_RemoveReplInnodetailGridItem, which gets
        ' the whole form. A double-click and Enter (MSHFlexGrid1_KeyPressEvent) both end up here.
        Sk_RemoveReplInnodetailGridItem(Me)

        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        ' Row 0 is skipped, so the top row, normally the fixed heading row, keeps its own colour.
        If MSHFlexGrid1.Row <> 0 Then
            ' &HC0FFFF is an OLE colour in blue-green-red order, turned into a .NET Color by
            ' ColorTranslator. SelChange uses the same colour, and LeaveCell and Leave set the
            ' cell back.
            MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&HC0FFFF)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        ' Shift holds the modifier bits of the ActiveX key event, not only the Shift key, so Ctrl
        ' is tested against VB6.CtrlConstants.ctrlMask.
        Dim Shift As Integer = eventArgs.shift

        Dim CtrlDown As Object

        CtrlDown = (Shift And VB6.CtrlConstants.ctrlMask) > 0

        ' VB's And binds tighter than Or, so this reads as (A with exactly Ctrl) or (F9 with no
        ' modifiers). Either one sends focus to Text43.
        If eventArgs.keyCode = System.Windows.Forms.Keys.A And eventArgs.shift = VB6.CtrlConstants.ctrlMask Or eventArgs.keyCode = System.Windows.Forms.Keys.F9 And eventArgs.shift = 0 Then
            Text43.Focus()
        End If
        ' Escape leaves the grid for Text15.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Text15.Focus()
        End If

        CtrlDown = Nothing
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        ' keyAscii 13 is Enter, which removes the current row the same way as a double-click.
        If eventArgs.keyAscii = 13 Then
            Sk_RemoveReplInnodetailGridItem(Me)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        If MSHFlexGrid1.Row <> 0 Then
            ' &H80000005 is the OLE system-colour code for the window background, so a cell the
            ' cursor leaves goes back to the normal theme colour instead of a fixed white.
            MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&H80000005)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Leave
        On Error Resume Next
        ' Leaving the whole grid also clears the highlight on the current cell, again leaving row
        ' 0 alone.
        If MSHFlexGrid1.Row <> 0 Then
            MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&H80000005)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
        On Error Resume Next
        ' Each selection change paints the new current cell, and LeaveCell has already reset the
        ' one before it.
        If MSHFlexGrid1.Row <> 0 Then
            MSHFlexGrid1.CellBackColor = ColorTranslator.FromOle(&HC0FFFF)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid2_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.DblClick
        On Error Resume Next

        ' The second grid has its own removal routine, Sk_RemoveReplOutdetailGridItem. It is
        ' reached by a double-click and by Enter in MSHFlexGrid2_KeyPressEvent.
        Sk_RemoveReplOutdetailGridItem(Me)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Enter
        On Error Resume Next
        ' Same row-0 guard and highlight colour as MSHFlexGrid1.
        If MSHFlexGrid2.Row <> 0 Then
            MSHFlexGrid2.CellBackColor = ColorTranslator.FromOle(&HC0FFFF)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid2_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid2.KeyDownEvent
        On Error Resume Next
        Dim Shift As Integer = eventArgs.shift

        Dim CtrlDown As Object

        CtrlDown = (Shift And VB6.CtrlConstants.ctrlMask) > 0

        ' Same key test as MSHFlexGrid1 (Ctrl+A or plain F9), but focus goes to Text53.
        If eventArgs.keyCode = System.Windows.Forms.Keys.A And eventArgs.shift = VB6.CtrlConstants.ctrlMask Or eventArgs.keyCode = System.Windows.Forms.Keys.F9 And eventArgs.shift = 0 Then
            Text53.Focus()
        End If
        ' Escape from this grid goes to Text63.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Text63.Focus()
        End If

        CtrlDown = Nothing
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        On Error Resume Next
        ' Enter removes the current row, the same as a double-click.
        If eventArgs.keyAscii = 13 Then
            Sk_RemoveReplOutdetailGridItem(Me)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid2_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.LeaveCell
        On Error Resume Next
        ' Resets to the system window colour, skipping row 0.
        If MSHFlexGrid2.Row <> 0 Then
            MSHFlexGrid2.CellBackColor = ColorTranslator.FromOle(&H80000005)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.Leave
        On Error Resume Next
        ' Resets the current cell's colour when focus leaves the grid.
        If MSHFlexGrid2.Row <> 0 Then
            MSHFlexGrid2.CellBackColor = ColorTranslator.FromOle(&H80000005)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid2_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid2.SelChange
        On Error Resume Next
        ' Paints the newly selected cell unless it is in row 0.
        If MSHFlexGrid2.Row <> 0 Then
            MSHFlexGrid2.CellBackColor = ColorTranslator.FromOle(&HC0FFFF)
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid3_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid3.KeyPressEvent
        On Error Resume Next
        ' Each character typed in grid 3 goes to Sk_Setsearchtext together with Text1, Label63 and
        ' Frame6. The search text is built there, not in this grid.
        Sk_Setsearchtext(Me, Text1, Label63, eventArgs.keyAscii, Frame6, 0)
        Exit Sub
    End Sub

    Private Sub MSHFlexGrid3_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.LeaveCell
        On Error Resume Next
        ' Grids 3 to 5 have no row-0 guard, so any cell, the top row included, is reset or
        ' painted.
        MSHFlexGrid3.CellBackColor = ColorTranslator.FromOle(&H80000005)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid3_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid3.SelChange
        On Error Resume Next
        ' &HFF00 is green in OLE blue-green-red order. The search grids mark the selected cell in
        ' green, not pale yellow.
        MSHFlexGrid3.CellBackColor = ColorTranslator.FromOle(&HFF00)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid4_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid4.KeyPressEvent
        On Error Resume Next
        ' Grid 4 uses the same search routine with its own box, label and frame: Text37, Label80
        ' and Frame11.
        Sk_Setsearchtext(Me, Text37, Label80, eventArgs.keyAscii, Frame11, 0)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid4_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid4.LeaveCell
        On Error Resume Next
        ' Resets the cell the cursor leaves to the system window colour.
        MSHFlexGrid4.CellBackColor = ColorTranslator.FromOle(&H80000005)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid4_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid4.SelChange
        On Error Resume Next
        ' Marks the selected cell in green, as in grid 3.
        MSHFlexGrid4.CellBackColor = ColorTranslator.FromOle(&HFF00)
        Exit Sub
    End Sub

    Private Sub MSHFlexGrid5_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid5.EnterCell
        On Error Resume Next
        ' The cell is reset when the cursor enters it. The green marking comes only from
        ' SelChange.
        MSHFlexGrid5.CellBackColor = ColorTranslator.FromOle(&H80000005)
        Exit Sub
    End Sub

    Private Sub MSHFlexGrid5_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid5.KeyDownEvent
        On Error Resume Next
        ' Escape hides Frame13, the frame around this grid, and returns focus to Text77.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            Frame13.Visible = False
            Text77.Focus()
        End If
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid5_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid5.KeyPressEvent
        On Error Resume Next
        If eventArgs.keyAscii = 13 Then
            ' Enter is turned into a Tab keystroke with SendKeys, so focus moves to the next
            ' control in tab order instead of changing the grid.
            SendKeys.Send("{TAB}")
        End If

        Exit Sub
    End Sub

    Private Sub MSHFlexGrid5_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid5.LeaveCell
        On Error Resume Next
        ' Resets the colour of the cell the cursor leaves.
        MSHFlexGrid5.CellBackColor = ColorTranslator.FromOle(&H80000005)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid5.Leave
        On Error Resume Next
        ' Resets the current cell when focus leaves grid 5.
        MSHFlexGrid5.CellBackColor = ColorTranslator.FromOle(&H80000005)
        Exit Sub
    End Sub

    '-----------------------------------------*
    Private Sub MSHFlexGrid5_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid5.SelChange
        On Error Resume Next
        ' Marks the selected cell green, like the search grids.
        MSHFlexGrid5.CellBackColor = ColorTranslator.FromOle(&HFF00)
        Exit Sub
    End Sub

    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        On Error Resume Next
        ' A Static local keeps its value between calls and is set from the current tab only on the
        ' first call.
        Static LastTab As Integer = SSTab1.SelectedIndex

        ' Page 0 shows Picture1 and focuses Text1, and page 1 shows Picture3 and focuses Text37.
        ' Those are the search boxes of grids 3 and 4. Any other index changes nothing.
        Select Case SSTab1.SelectedIndex
            Case 0
                Picture3.Visible = False
                Picture1.Visible = True
                Text1.Focus()
            Case 1
                Picture1.Visible = False
                Picture3.Visible = True
                Text37.Focus()

        End Select
        ' The index is stored after the switch, so while the Select runs, LastTab still holds the
        ' tab that was selected before.
        LastTab = SSTab1.SelectedIndex
        Exit Sub
    End Sub
End Class
