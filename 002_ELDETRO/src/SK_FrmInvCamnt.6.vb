' Handles keyboard, mouse and timer events for a payment entry form that has two indexed rows of
' denomination boxes, a payment-mode field, a collections grid and an OK button. Edits in the
' Text5_n and Text55_n boxes each go to one shared change routine per row, and the key handlers
' move focus between the boxes, txtAmtReceived and btnOk using PageUp, PageDown, Enter and Escape.
' Most of the real work is passed to modinvamt, with the form itself as the argument. When the
' form's Tag is "CURRENCY_VIEW_ONLY", grid edits and deletes are blocked. btnOk first checks the
' parameter2 table for a default account for the chosen mode before it accepts the amount.
Imports DateFormatDll
Partial Public Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

#Region "For Denomination"

    ''' <summary>
    ''' Keystroke filter shared by every Text55_n box. KeyF runs first and may change e, and then
    ''' KeyValidateFixNum decides whether the character is allowed. A result of 0 swallows the key.
    ''' Tab (9) and Enter (13) pass through untouched. Any other accepted character sets
    ''' lblChCurrencyRef to 1.
    ''' </summary>
    Private Sub Text55_6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_6.KeyPress
        On Error Resume Next
        Call KeyF(e)

        If modinvamt.KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        Else
            ' Tab and Enter exit before the label is set, so moving between boxes does not set
            ' lblChCurrencyRef.
            If Asc(e.KeyChar) = 9 Then Exit Sub
            If Asc(e.KeyChar) = 13 Then Exit Sub
            lblChCurrencyRef.Text = 1

        End If

    End Sub

    ''' <summary>
    ''' Selecting the text on entry lets a typed count replace the old value instead of adding to
    ''' it.
    ''' </summary>
    Private Sub Text55_7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_7.GotFocus
        On Error Resume Next
        modinvamt.TextSelect(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' PageUp goes back to the Text5 box with the same index, here 7. PageDown and Escape both jump
    ''' straight to txtAmtReceived and skip the remaining Text55 boxes.
    ''' </summary>
    Private Sub Text55_7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_7.KeyDown
        On Error Resume Next
        ' Keyb gets the event before the focus checks below, so any shared key handling it does
        ' happens first.
        Call Keyb(e)


        If e.KeyCode = Windows.Forms.Keys.PageUp Then
            Text5_7.Focus()
        End If
        If e.KeyCode = Windows.Forms.Keys.PageDown Then
            Me.txtAmtReceived.Focus()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.txtAmtReceived.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Same filter as Text55_6. Rejected keys are swallowed, and any accepted key other than Tab or
    ''' Enter sets lblChCurrencyRef to 1.
    ''' </summary>
    Private Sub Text55_7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_7.KeyPress
        On Error Resume Next
        Call KeyF(e)
        If modinvamt.KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        Else
            If Asc(e.KeyChar) = 9 Then Exit Sub
            If Asc(e.KeyChar) = 13 Then Exit Sub
            lblChCurrencyRef.Text = 1


        End If
    End Sub

    Private Sub Text55_8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_8.GotFocus
        On Error Resume Next
        modinvamt.TextSelect(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Same navigation as Text55_7, paired with Text5_8 for PageUp.
    ''' </summary>
    Private Sub Text55_8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_8.KeyDown
        On Error Resume Next
        Call Keyb(e)


        If e.KeyCode = Windows.Forms.Keys.PageUp Then
            Text5_8.Focus()
        End If
        If e.KeyCode = Windows.Forms.Keys.PageDown Then
            Me.txtAmtReceived.Focus()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.txtAmtReceived.Focus()
        End If
    End Sub

    Private Sub Text55_8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_8.KeyPress
        On Error Resume Next
        Call KeyF(e)
        If modinvamt.KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        Else
            If Asc(e.KeyChar) = 9 Then Exit Sub
            If Asc(e.KeyChar) = 13 Then Exit Sub
            lblChCurrencyRef.Text = 1
        End If

    End Sub

    Private Sub Text55_9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_9.GotFocus
        On Error Resume Next
        modinvamt.TextSelect(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Same navigation as Text55_7, paired with Text5_9 for PageUp.
    ''' </summary>
    Private Sub Text55_9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_9.KeyDown
        On Error Resume Next
        Call Keyb(e)

        If e.KeyCode = Windows.Forms.Keys.PageUp Then
            Text5_9.Focus()
        End If
        If e.KeyCode = Windows.Forms.Keys.PageDown Then
            Me.txtAmtReceived.Focus()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.txtAmtReceived.Focus()
        End If
    End Sub

    Private Sub Text55_9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_9.KeyPress
        On Error Resume Next
        Call KeyF(e)
        If modinvamt.KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        Else
            If Asc(e.KeyChar) = 9 Then Exit Sub
            If Asc(e.KeyChar) = 13 Then Exit Sub
            lblChCurrencyRef.Text = 1
        End If
    End Sub

    Private Sub Text55_10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_10.GotFocus
        On Error Resume Next
        modinvamt.TextSelect(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' This is the last box in the row, so PageDown, Enter and Escape go to btnOk instead of
    ''' txtAmtReceived. Enter is handled only here among the Text55 key-down handlers shown.
    ''' </summary>
    Private Sub Text55_10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_10.KeyDown
        On Error Resume Next
        Call Keyb(e)


        If e.KeyCode = Windows.Forms.Keys.PageUp Then
            Text5_10.Focus()
        End If
        If e.KeyCode = Windows.Forms.Keys.PageDown Or e.KeyCode = Keys.Enter Then
            Me.btnOk.Focus()
        End If
        If e.KeyCode = Keys.Escape Then
            Me.btnOk.Focus()
        End If

    End Sub

    Private Sub Text55_10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_10.KeyPress
        On Error Resume Next

        Call KeyF(e)

        If modinvamt.KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        Else
            If Asc(e.KeyChar) = 9 Then Exit Sub
            If Asc(e.KeyChar) = 13 Then Exit Sub
            lblChCurrencyRef.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Takes the box index as an explicit parameter and matches indexes 0 to 8 against the
    ''' denomination texts below, from 1000 down to 1. Any other index leaves str unset.
    ''' </summary>
    Private Sub Text55_MouseMove(ByVal Index As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)
        On Error Resume Next
        Dim str As Object

        If Index = 0 Then
            str = "Total count of note for Rs 1000 returned to the customer."
        ElseIf Index = 1 Then
            str = "Total count of note for Rs 500 returned to the customer."
        ElseIf Index = 2 Then
            str = "Total count of note for Rs 100 returned to the customer."
        ElseIf Index = 3 Then
            str = "Total count of note for Rs 50 returned to the customer."
        ElseIf Index = 4 Then
            str = "Total count of note for Rs 20 returned to the customer."
        ElseIf Index = 5 Then
            str = "Total count of note/coins for Rs 10 returned to the customer."
        ElseIf Index = 6 Then
            str = "Total count of note/coins for Rs 5 returned to the customer."
        ElseIf Index = 7 Then
            str = "Total count of note/coins for Rs 2 returned to the customer."
        ElseIf Index = 8 Then
            str = "Total count of note/coins for Rs 1 returned to the customer."
        End If


    End Sub
#End Region

    Private Sub Text8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text8.GotFocus
        On Error Resume Next
        modinvamt.TextSelect(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Escape only moves focus to btnOk. PageDown presses it through PerformClick, which runs the
    ''' full btnOk_Click check and accept path.
    ''' </summary>
    Private Sub Text8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        Call Keyb(e)


        If e.KeyCode = Keys.Escape Then Me.btnOk.Focus()
        If e.KeyCode = Windows.Forms.Keys.PageDown Then
            Me.btnOk.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Maps lowercase ASCII 97–122 onto uppercase, so for example 'b' (98) becomes 'B' (66).
    ''' </summary>
    Private Sub Text8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        Call KeyF(e)

        Dim KeyAscii As Object = Asc(e.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If

    End Sub

    Private Sub Text8_MouseMove(ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)

        On Error Resume Next
        Dim str As Object
        str = "Mode of Payment Pay."

    End Sub

    Private Sub Text9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text9.GotFocus
        On Error Resume Next
        modinvamt.TextSelect(Me.ActiveControl)
    End Sub

    ''' <summary>
    ''' Same keys as Text8: Escape moves focus to OK, and PageDown presses OK.
    ''' </summary>
    Private Sub Text9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Call Keyb(e)


        If e.KeyCode = Keys.Escape Then Me.btnOk.Focus()
        If e.KeyCode = Windows.Forms.Keys.PageDown Then
            Me.btnOk.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Uppercases the typed letter and writes it back to e.KeyChar. For example, 'q' (113) arrives
    ''' in the box as 'Q' (81).
    ''' </summary>
    Private Sub Text9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        Call KeyF(e)

        Dim KeyAscii As Object = Asc(e.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If

        ' When the mode in Text10 is CHEQUE, the key goes through KeyValidateFixNum and its return
        ' value becomes the character. A result of 0, the value the Text55 handlers treat as
        ' rejected, would be written back as ChrW(0).
        If Trim(Text10.Text).ToUpper = "CHEQUE" Then
            KeyAscii = modinvamt.KeyValidateFixNum(KeyAscii)
        End If
        ' ChrW writes the possibly changed code back into the event, so the box receives the
        ' uppercased or validated character instead of the original one.
        e.KeyChar = ChrW(KeyAscii)

    End Sub

    Private Sub Text9_MouseMove(ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)

        On Error Resume Next
        Dim str As Object
        str = "No of the Cheque/Draft etc."
    End Sub

    ''' <summary>
    ''' Runs only while Label15 reads "To Refund". Each tick grows Label5's bold font by one point,
    ''' and a size above 14 first drops back to 12. Starting at 12, the ticks give 13, 14, 15, and
    ''' then 13 again, so the label keeps pulsing between 13 and 15 points.
    ''' </summary>
    Private Sub Timer1_Timer() Handles Timer1.Tick
        On Error Resume Next
        If Label15.Text = "To Refund" Then
            ' The reset happens before the +1, so the font never stays above 15. A size of 15
            ' resets to 12 and then becomes 13 on the same tick.
            If Label5.Font.Size > 14 Then
                Label5.Font = New Font(Label5.Font.Name, 12, FontStyle.Bold)
            End If
            Label5.Font = New Font(Label5.Font.Name, Label5.Font.Size + 1, FontStyle.Bold)
        End If
    End Sub

    ''' <summary>
    ''' KeyF runs first. KeyValidateFixDouble receives the current text and the key code, but its
    ''' result is only stored in result and nothing uses it here, so no key is rejected by this
    ''' handler.
    ''' </summary>
    Private Sub txtDues_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDues.KeyPress
        On Error Resume Next
        Call KeyF(e)

        Dim result As Object = modinvamt.KeyValidateFixDouble(Me.txtDues.Text, Asc(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Form-level keys: F3 asks modinvamt to accept the amount, and Escape closes the form only
    ''' when the ShowCurrencyBox parameter equals 1.
    ''' </summary>
    Private Sub SK_FrmInvCamnt_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.F11 Then
            ' In view-only mode, F11 leaves the handler before the F3 and Escape checks.
            If Convert.ToString(Me.Tag) = "CURRENCY_VIEW_ONLY" Then
                Exit Sub
            End If
        End If

        If e.KeyCode = Keys.F3 Then
            modinvamt.SK_AcceptInvAmount(Me)
        End If

        ' The parameter is read again on every key press instead of being cached, so a change to
        ' ShowCurrencyBox applies to the next key.
        If KbModCommonForAll.GetParameterDataTable("ShowCurrencyBox", False, 0) = 1 Then
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the F3 and Escape actions for KeyPress. Unlike KeyDown, the parameter is tested for
    ''' a nonzero value rather than for equality with 1.
    ''' </summary>
    Private Sub SK_FrmInvCamnt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        On Error Resume Next
        If e.KeyChar.Equals(Keys.F3) Then
            modinvamt.SK_AcceptInvAmount(Me)
        End If
        If KbModCommonForAll.GetParameterDataTable("ShowCurrencyBox", False, 0) Then
            If e.KeyChar.Equals(Keys.Escape) Then
                Me.Close()
            End If
        End If
    End Sub
    Sub ShowToolTip(control As Object, msg As String, Optional header As String = "")
    End Sub
#Region " New Text5 "
    ''' <summary>
    ''' Every Text5_n box, 0 through 10, calls the same Text5_Change routine. An edit in any box
    ''' follows the same path, and adding a box means wiring its TextChanged here too.
    ''' </summary>
    Private Sub Text5_0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_0.TextChanged
        On Error Resume Next

        Call Text5_Change()

    End Sub
    Private Sub Text5_1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_1.TextChanged
        On Error Resume Next
        Call Text5_Change()

    End Sub

    Private Sub Text5_2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_2.TextChanged
        On Error Resume Next
        Call Text5_Change()


    End Sub

    Private Sub Text5_3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_3.TextChanged
        On Error Resume Next
        Call Text5_Change()

    End Sub

    Private Sub Text5_4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_4.TextChanged
        On Error Resume Next
        Call Text5_Change()

    End Sub

    Private Sub Text5_5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_5.TextChanged
        On Error Resume Next
        Call Text5_Change()

    End Sub

    Private Sub Text5_6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_6.TextChanged
        On Error Resume Next
        Call Text5_Change()

    End Sub

    Private Sub Text5_7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_7.TextChanged
        On Error Resume Next
        Call Text5_Change()

    End Sub
    Private Sub Text5_8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_8.TextChanged
        On Error Resume Next

        Call Text5_Change()

    End Sub


    Private Sub Text5_9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_9.TextChanged
        On Error Resume Next

        Call Text5_Change()

    End Sub


    Private Sub Text5_10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_10.TextChanged
        On Error Resume Next

        Call Text5_Change()

    End Sub
#End Region
#Region " New Text55 "
    ''' <summary>
    ''' The Text55_n boxes, 0 through 10, mirror the Text5 group but share Text55_Change instead.
    ''' </summary>
    Private Sub Text55_0_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_0.TextChanged
        On Error Resume Next
        Call Text55_Change()
    End Sub

    Private Sub Text55_1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_1.TextChanged
        On Error Resume Next
        Call Text55_Change()
    End Sub

    Private Sub Text55_2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_2.TextChanged
        On Error Resume Next
        Call Text55_Change()
    End Sub

    Private Sub Text55_3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_3.TextChanged
        On Error Resume Next
        Call Text55_Change()
    End Sub

    Private Sub Text55_4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_4.TextChanged
        On Error Resume Next
        Call Text55_Change()

    End Sub

    Private Sub Text55_5_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_5.TextChanged
        On Error Resume Next
        Call Text55_Change()

    End Sub

    Private Sub Text55_6_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_6.TextChanged
        On Error Resume Next
        Call Text55_Change()

    End Sub

    Private Sub Text55_7_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_7.TextChanged
        On Error Resume Next
        Call Text55_Change()

    End Sub

    Private Sub Text55_8_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_8.TextChanged
        On Error Resume Next

        Call Text55_Change()

    End Sub

    Private Sub Text55_9_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_9.TextChanged
        On Error Resume Next

        Call Text55_Change()

    End Sub

    Private Sub Text55_10_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_10.TextChanged
        On Error Resume Next

        Call Text55_Change()

    End Sub
#End Region
    ''' <summary>
    ''' Right-click on the frame closes any open settings menu and reopens it 10 pixels in from the
    ''' frame's Left and Top values. Closing first makes the menu reappear at the new spot instead
    ''' of staying where it was.
    ''' </summary>
    Private Sub Frame1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Frame1.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuSettings.Close()
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If mnuSettings.Visible Then mnuSettings.Close()
            ' The offset uses Frame1's Left and Top, which are measured in the frame's parent, but
            ' Show takes the point relative to Frame1 itself, so the menu appears inside the frame
            ' at a spot that depends on where the frame sits.
            mnuSettings.Show(Frame1, Frame1.Left + 10, Frame1.Top + 10)
        End If


    End Sub

    Private Sub Frame2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Frame2.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuSettings.Close()
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If mnuSettings.Visible Then mnuSettings.Close()
            mnuSettings.Show(Frame2, Frame2.Left + 10, Frame2.Top + 10)

        End If
    End Sub

    Private Sub Frame3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Frame3.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuSettings.Close()
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If mnuSettings.Visible Then
                mnuSettings.Close()
            End If
            mnuSettings.Show(Frame3, Frame3.Left + 10, Frame3.Top + 10)

        End If
    End Sub

    ''' <summary>
    ''' Frame4 only closes the settings menu on right-click and never shows it, so right-clicking
    ''' here just dismisses an open menu.
    ''' </summary>
    Private Sub Frame4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Frame4.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuSettings.Close()
        End If


    End Sub

    ''' <summary>
    ''' The same close-then-show pattern as the frames, anchored to the form at its own Left and Top
    ''' plus 10.
    ''' </summary>
    Private Sub SK_FrmInvCamnt_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuSettings.Close()
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If mnuSettings.Visible Then
                mnuSettings.Close()
            End If
            mnuSettings.Show(Me, Left + 10, Top + 10)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds or re-shows the payment grid through mpShowPayGrid whenever the multiple-payment
    ''' check box changes.
    ''' </summary>
    Private Sub chkAcceptMulti_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        On Error Resume Next
        modinvamt.mpShowPayGrid(Me)

    End Sub

    ''' <summary>
    ''' Same settings-menu behaviour as the frames, anchored to Picture1.
    ''' </summary>
    Private Sub Picture1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuSettings.Close()
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            If mnuSettings.Visible Then
                mnuSettings.Close()
            End If
            mnuSettings.Show(Picture1, Picture1.Left + 10, Picture1.Top + 10)

        End If
    End Sub

    ''' <summary>
    ''' Same settings-menu behaviour as the frames, anchored to Picture2.
    ''' </summary>
    Private Sub Picture2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Picture2.MouseDown
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Right Then
            mnuSettings.Close()
        End If


        If e.Button = Windows.Forms.MouseButtons.Right Then
            If mnuSettings.Visible Then
                mnuSettings.Close()
            End If
            mnuSettings.Show(Picture2, Picture2.Left + 10, Picture2.Top + 10)
        End If
    End Sub

    ''' <summary>
    ''' Grid keys: Ctrl+Delete removes the selected collection rows after a confirmation, Enter
    ''' edits the current row, a plain Delete does nothing, and Escape sends focus to a field chosen
    ''' by the payment mode. After those checks, Ctrl+A or F9 jumps to the mode field Text10.
    ''' </summary>
    Private Sub dgvPaymentInfo_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvPaymentInfo.KeyDown
        On Error Resume Next
        If e.Control AndAlso e.KeyCode = Keys.Delete Then
            ' The key is suppressed before the view-only check, so even in view-only mode the grid
            ' never acts on Ctrl+Delete itself.
            e.SuppressKeyPress = True
            e.Handled = True


            If Convert.ToString(Me.Tag) = "CURRENCY_VIEW_ONLY" Then
                Exit Sub
            End If
            ' Collects distinct row indexes and leaves out the new-row placeholder, so
            ' mpDeleteSelectedCollections receives each real row once. For example, selecting rows
            ' 2 and 4 plus the blank new row gives the list {2, 4}.
            Dim selectedRows = New List(Of Integer)()

            For Each r As DataGridViewRow In dgvPaymentInfo.SelectedRows
                If Not r.IsNewRow AndAlso r.Index >= 0 AndAlso Not selectedRows.Contains(r.Index) Then selectedRows.Add(r.Index)
            Next

            ' If no rows are selected, the row holding the current cell is used instead. If there
            ' is no current row either, nothing is deleted and no prompt appears.
            If selectedRows.Count = 0 AndAlso dgvPaymentInfo.CurrentRow IsNot Nothing Then selectedRows.Add(dgvPaymentInfo.CurrentRow.Index)
            If selectedRows.Count = 0 Then Return

            Dim prompt As String = "Are you sure you want to delete the selected transaction details?" & vbCr & "This action cannot be undone."
            ' vbDefaultButton2 makes No the default answer, so pressing Enter on the prompt
            ' cancels the delete.
            Dim result = MsgBox(prompt, vbDefaultButton2 + vbQuestion + vbYesNo, "Delete Transaction Details")

            If (result = MsgBoxResult.No) Then Exit Sub

            modinvamt.mpDeleteSelectedCollections(Me, selectedRows)
            Exit Sub
        ElseIf e.KeyCode = Keys.Enter Then
            If Convert.ToString(Me.Tag) <> "CURRENCY_VIEW_ONLY" Then
                ' With no current row, index 0 is passed, so Enter edits the first row. The final
                ' argument 0 is passed as-is to mpEditCollection.
                Dim rowIndex As Integer = If(dgvPaymentInfo.CurrentRow IsNot Nothing, dgvPaymentInfo.CurrentRow.Index, 0)
                modinvamt.mpEditCollection(Me, rowIndex, 0)
            End If

            Exit Sub
        ElseIf e.KeyCode = Keys.Delete Then
            e.SuppressKeyPress = True
            e.Handled = True
            Exit Sub
        ElseIf e.KeyCode = Keys.Escape Then
            ' In view-only mode, Escape always goes to Command1. Otherwise CASH goes to
            ' txtAmtReceived, a blank mode goes to Command4, and any other mode goes to btnOk.
            If Convert.ToString(Me.Tag) = "CURRENCY_VIEW_ONLY" Then Command1.Focus() : Exit Sub
            If Text10.Text.ToUpper() = "CASH" Then
                txtAmtReceived.Focus() : Exit Sub
            End If
            If Trim(Text10.Text) = "" Then
                Command4.Focus() : Exit Sub
            End If
            Me.btnOk.Focus()
        End If

        If Convert.ToString(Me.Tag) <> "CURRENCY_VIEW_ONLY" Then
            ' And binds tighter than Or, so this reads as (Ctrl and A) or F9. F9 alone is enough,
            ' but A without Ctrl is not.
            If e.Control And e.KeyCode = Keys.A Or e.KeyCode = Keys.F9 Then
                Text10.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Navigation depends on the mode in Text10. For CASH, PageDown goes to OK only when automatic
    ''' denomination is checked and otherwise stops on that check box so it can be set. For other
    ''' modes, PageDown presses OK at once.
    ''' </summary>
    Private Sub txtAmount_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyDown
        On Error Resume Next
        Call Keyb(e)

        If Trim(Text10.Text.ToUpper()) = "CASH" Then
            If e.KeyCode = Keys.Escape Then Me.txtAmtReceived.Focus()
            If e.KeyCode = Windows.Forms.Keys.PageDown Then
                If chkAutoCurrencyDeno.Checked Then
                    Me.btnOk.Focus()
                Else
                    Me.chkAutoCurrencyDeno.Focus()
                End If

            End If
        Else
            If e.KeyCode = Keys.Escape Then Me.btnOk.Focus()
            If e.KeyCode = Windows.Forms.Keys.PageDown Then
                Me.btnOk.PerformClick()
            End If
        End If
    End Sub

    Private Sub txtAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        On Error Resume Next
        ' Enter moves focus to the next field for the mode: CASH goes to OK or the
        ' auto-denomination check box, CHEQUE, DRAFT, ECS and CARD go to the number box Text9, and
        ' WALLET and UPI go to txtWalletName. Any other mode stays put.
        If Asc(e.KeyChar) = 13 Then
            If Trim(Text10.Text.ToUpper()) = "CASH" Then
                If chkAutoCurrencyDeno.Checked Then
                    Me.btnOk.Focus()
                Else
                    Me.chkAutoCurrencyDeno.Focus()
                End If
            ElseIf Trim(Text10.Text.ToUpper()) = "CHEQUE" Then
                Text9.Focus()
            ElseIf Trim(Text10.Text.ToUpper()) = "DRAFT" Then
                Text9.Focus()
            ElseIf Trim(Text10.Text.ToUpper()) = "ECS" Then
                Text9.Focus()
            ElseIf Trim(Text10.Text.ToUpper()) = "CARD" Then
                Text9.Focus()
            ElseIf Trim(Text10.Text.ToUpper()) = "WALLET" Then
                txtWalletName.Focus()
            ElseIf Trim(Text10.Text.ToUpper()) = "UPI" Then
                txtWalletName.Focus()
            End If
        End If
        ' Runs for every key, Enter included, after the focus moves above. A result of 0 from
        ' KeyValidateFixDouble, which sees both the current text and the key, swallows the key.
        If modinvamt.KeyValidateFixDouble(txtAmount.Text, Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub

    ''' <summary>
    ''' A blank mode, WALLET or UPI skips the default-account check. Any other mode with no default
    ''' account set asks the user. Yes opens the default-account panel and stops there without
    ''' accepting, while No falls through to the normal accept path.
    ''' </summary>
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMode As String
        Dim booWalletUpi As Boolean
        On Error Resume Next
        strMode = Text10.Text
        If LTrim(RTrim(strMode)) <> "" Then
            ' The test uses the untrimmed text, so "UPI " with a trailing space does not count as
            ' UPI and still gets the default-account check.
            booWalletUpi = If(strMode.ToUpper() = "WALLET" Or strMode.ToUpper() = "UPI", True, False)
            If Not booWalletUpi Then
                If mpCheckDefaultAccount(strMode) = False Then
                    Dim strQuestion As String = String.Empty
                    Dim strResponse As String = String.Empty
                    Dim retVal As Integer
                    Dim style As Integer
                    Dim title As String
                    style = MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton1 Or MsgBoxStyle.Question
                    strQuestion = "Default A/C Not Set For Mode " + modinvamt.mpReturnProperCaseLetter(strMode) + " Do You Want To Set?"
                    retVal = MsgBox(strQuestion, style, title)
                    If retVal = MsgBoxResult.Yes Then

                        ' Fills the account list for this mode, loads existing default-account
                        ' details when Text10 is non-blank, and then shows pnlDefAccountInfo in
                        ' front with its combo on top. lblDefAcc is hidden, presumably so the
                        ' combo can be used in its place.
                        modinvamt.mpAccDetailsCombo(Me, strMode)
                        If Text10.Text.Trim() <> "" Then modinvamt.ShowDefaultAccInfoMulti(Me, Text10.Text, 1)
                        If strMode <> "" Then
                            pnlDefAccountInfo.Visible = True
                            pnlDefAccountInfo.BringToFront()
                            cmbDefAcc.BringToFront()
                            lblDefAcc.Visible = False
                        End If
                        ' Stops before ShowDefaultAccInfo and SK_AcceptInvAmountOk, so the amount
                        ' is not accepted until the user presses OK again once the account is set.
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Reached when the mode is blank, WALLET or UPI, has a default account, or the user
        ' answered No. The default-account details are shown with flag 0 before the accept call,
        ' unlike the flag 1 used on the set-up path.
        modinvamt.ShowDefaultAccInfo(Me, Text10.Text, 0)
        If modinvamt.SK_AcceptInvAmountOk(Me) = False Then
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when parameter2 has a row for "DEFAULT" + mode + "ACCOUNT" and that row's
    ''' fieldvalue1 is nonzero. For example, mode "Card" looks up DEFAULTCARDACCOUNT. It opens its
    ''' own connection from pms.G_Con's connection string and has no error trap of its own.
    ''' </summary>
    Function mpCheckDefaultAccount(mode As String) As Boolean
        Dim OLE_Con As New OleDb.OleDbConnection
        Dim OLE_Cmd As OleDb.OleDbCommand
        Dim OLE_Data As OleDb.OleDbDataReader
        OLE_Con.ConnectionString = pms.G_Con.ConnectionString
        ' State 0 is ConnectionState.Closed. A new connection always starts closed, so Open is
        ' always called here.
        If OLE_Con.State = 0 Then
            OLE_Con.Open()
        End If
        Dim strSql As String = String.Empty
        Dim OLE_Cmdtemp As New OleDb.OleDbCommand
        Dim strAccName As String = String.Empty
        ' ucase makes the match on fieldname1 case-insensitive. The key is also uppercased in
        ' code, so "cash" and "CASH" find the same row.
        strSql = "select fieldvalue1 from parameter2 where ucase(fieldname1)=?"
        OLE_Cmd = New OleDb.OleDbCommand(strSql, OLE_Con)
        ' OleDb binds parameters by position to the ? marker, so the name "@fieldname1" has no
        ' effect on the match.
        OLE_Cmd.Parameters.AddWithValue("@fieldname1", "DEFAULT" + mode.ToUpper + "ACCOUNT")
        OLE_Data = OLE_Cmd.ExecuteReader
        If OLE_Data.HasRows Then

            ' Only the first matching row is read. If several rows share the name, the others are
            ' ignored.
            OLE_Data.Read()
            Dim aAcc As Object = 0
            ' Val reads the leading number and returns 0 for blank or non-numeric text, so an
            ' empty or text-only fieldvalue1 counts as no account. For example, "17" gives True
            ' and "" gives False.
            aAcc = Val(OLE_Data.Item("fieldvalue1"))
            If aAcc = 0 Then
                Return False
            End If
            Return True
        Else
            Return False
        End If
    End Function
End Class
