' Handles keyboard input and cash-denomination totals on an invoice payment form. There are two
' rows of count boxes: Text5_0 to Text5_10 for money received and Text55_0 to Text55_10 for the
' refund, each paired by index with a Label6_ multiplier. An accepted keystroke in a row sets that
' row's flag label to 1. The row's change routine then sums count × multiplier and writes the
' total into txtAmtReceived or txtAmtRefund only while the flag is 1, then clears it. Page Down
' and Page Up move between a received box and its refund box, and Escape returns to
' txtAmtReceived; edits to txtAmtCollected recompute the balance through SK_GetBalAmount.
Imports DateFormatDll.Module1
Partial Public Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    Private Sub Text3_LostFocus() Handles txtAmtReceived.LostFocus
        On Error Resume Next
        ' ToUpper makes the comparison ignore case, so "cash", "Cash" and "CASH" all match.
        If Text10.Text.ToUpper = "CASH" Then
        End If
    End Sub
    ''' <summary>
    ''' Takes the classic mouse-move parameters (button, shift state, coordinates) and has no
    ''' Handles clause; it only fills a local hint string.
    ''' </summary>
    Private Sub Text3_MouseMove(ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)
        On Error Resume Next
        Dim str As String = String.Empty
        str = "Total amount received from the customer."

    End Sub
    ''' <summary>
    ''' KeyValidateFixDouble receives both the text already typed and the new key code, so it can
    ''' judge the key against what is in the box; a result of 0 marks the key handled and it never
    ''' reaches txtAmtCollected.
    ''' </summary>
    Private Sub Text4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmtCollected.KeyPress
        If modinvamt.KeyValidateFixDouble(txtAmtCollected.Text, Asc(e.KeyChar)) = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' TextChanged fires on every keystroke and on any assignment from code, so SK_GetBalAmount
    ''' recomputes the balance each time; On Error Resume Next means an error inside that call does
    ''' not stop the form.
    ''' </summary>
    Private Sub Text4_Change(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmtCollected.TextChanged
        On Error Resume Next
        SK_GetBalAmount(Me)
    End Sub
    Private Sub Text4_MouseMove(ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)
        On Error Resume Next
        Dim str As String = String.Empty
        str = "Total amount collected from the customer."

    End Sub
    ''' <summary>
    ''' Rebuilds the refund total from the refund count boxes, using the same Label6_ multipliers as
    ''' the received row.
    ''' </summary>
    Private Sub Text55_Change()
        On Error Resume Next
        ' Total and ttal have no As clause, so they are late-bound; each pass through Val turns
        ' them into Double before the addition.
        Dim Total = 0
        Dim nstr
        Dim ttal = 0
        Total = 0
        ' Text13 is cleared and then rebuilt as a list of counts, each preceded by a space: counts
        ' 2, 0 and 1 in the first three boxes start it as " 2 0 1".
        Text13.Text = ""
        Dim I As Integer
        For I = 0 To 10
            Dim c = Me.Controls.Find("Text55_" & I, True)
            Dim d = Me.Controls.Find("Label6_" & I, True)
            Dim textbox = DirectCast(c(0), TextBox)
            Dim Label = DirectCast(d(0), Label)
            ' Val reads the leading number and gives 0 for empty or non-numeric text, so a blank
            ' count adds nothing to the total.
            nstr = Val(textbox.Text)
            Text13.Text = Text13.Text & " " & nstr
            ' With a count of 3 and a Label6_ text of 500, ttal is 1500, and the line below adds
            ' that to Total.
            ttal = (Val(textbox.Text) * Val(Label.Text))
            Total = Val(Total) + Val(ttal)
        Next

        ' The total is written only when a refund-row keystroke set the flag to 1, and the flag is
        ' reset to 0 afterwards. On later runs without a new keystroke, txtAmtRefund keeps its
        ' current value and is only reformatted; the String-to-1 comparison relies on late-bound
        ' conversion.
        If lblChCurrencyRef.Text = 1 Then
            ' "########0.00" keeps at least one integer digit and exactly two decimals: 1500
            ' becomes "1500.00" and 0 becomes "0.00".
            txtAmtRefund.Text = Format(Val(Total), "########0.00")
            lblChCurrencyRef.Text = 0
        End If
        ' Runs whether or not the flag was set, so the refund box always ends in two-decimal form;
        ' "12.5" becomes "12.50".
        txtAmtRefund.Text = Format(Val(txtAmtRefund.Text), "########0.00")
    End Sub
    Private Sub Text5_Change()
        On Error Resume Next
        Dim Total = 0
        Dim nstr
        Dim ttal = 0
        Text6.Text = ""
        Dim I As Integer
        For I = 0 To 10
            Dim c = Me.Controls.Find("Text5_" & I, True)
            Dim d = Me.Controls.Find("Label6_" & I, True)
            Dim textbox = DirectCast(c(0), TextBox)
            Dim Label = DirectCast(d(0), Label)
            nstr = Val(textbox.Text)
            Text6.Text = Text6.Text & " " & nstr
            ttal = (Val(textbox.Text) * Val(Label.Text))
            Total = Val(Total) + Val(ttal)
        Next
        ' lblChCurrencyRec is set to 1 by an accepted keystroke in any Text5_ box, so only such a
        ' keystroke lets the computed total replace txtAmtReceived.
        If lblChCurrencyRec.Text = 1 Then
            txtAmtReceived.Text = Format(Val(Total), "########0.00")
            lblChCurrencyRec.Text = 0
        End If
        ' Counts of 2 and 1 against multipliers of 500 and 100 give 1100, shown here as "1100.00".
        txtAmtReceived.Text = Format(Val(txtAmtReceived.Text), "########0.00")
    End Sub
    ''' <summary>
    ''' Index selects a hint for indexes 0 through 8; any other index, including 9 and 10, leaves
    ''' str unassigned.
    ''' </summary>
    Private Sub Text5_MouseMove(ByVal Index As Integer, ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)
        On Error Resume Next
        Dim str
        If Index = 0 Then
            str = "Total count of note for Rs 1000 received from the customer."
        ElseIf Index = 1 Then
            str = "Total count of note for Rs 500 received from the customer."
        ElseIf Index = 2 Then
            str = "Total count of note for Rs 100 received from the customer."
        ElseIf Index = 3 Then
            str = "Total count of note for Rs 50 received from the customer."
        ElseIf Index = 4 Then
            str = "Total count of note for Rs 20 received from the customer."
        ElseIf Index = 5 Then
            str = "Total count of note/coins for Rs 10 received from the customer."
        ElseIf Index = 6 Then
            str = "Total count of note/coins for Rs 5 received from the customer."
        ElseIf Index = 7 Then
            str = "Total count of note/coins for Rs 2 received from the customer."
        ElseIf Index = 8 Then
            str = "Total count of note/coins for Rs 1 received from the customer."
        End If
    End Sub

    ''' <summary>
    ''' Hands the form's ActiveControl, not sender, to TextSelect when the box gains focus.
    ''' </summary>
    Private Sub Text5_0_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_0.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Keyb(e) runs first and sees every key before the navigation tests. Key code 34 (Page Down)
    ''' jumps to the matching refund box Text55_0, and 27 (Escape) returns to txtAmtReceived.
    ''' </summary>
    Private Sub Text5_0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_0.KeyDown
        On Error Resume Next
        Keyb(e)
        ' This box uses one ElseIf chain, so at most one branch runs; Tab (9) leaves early and
        ' Enter (13) does nothing.
        If e.KeyCode = 34 Then
            Text55_0.Focus()
        ElseIf e.KeyCode = 27 Then
            txtAmtReceived.Focus()
        ElseIf e.KeyCode = 9 Then
            Exit Sub
        ElseIf e.KeyCode = 13 Then
        End If
    End Sub
    ''' <summary>
    ''' KeyF(e) runs before validation, and KeyValidateFixNum returning 0 suppresses the character.
    ''' Tab and Enter are only reached if the validator accepts them, and they exit without touching
    ''' the flag. Every other accepted character sets lblChCurrencyRec so the next Text5_Change
    ''' recomputes txtAmtReceived.
    ''' </summary>
    Private Sub Text5_0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_0.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            ' The flag lives in a label's Text, so the integer 1 is stored as the string "1",
            ' which Text5_Change then compares against 1.
            lblChCurrencyRec.Text = 1
        End If
    End Sub
    Private Sub Text5_1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_1.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Separate If blocks are used here instead of an ElseIf chain; because each tests a different
    ''' key code, at most one of them acts on a key.
    ''' </summary>
    Private Sub Text5_1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_1.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_1.Focus()
        End If
        ' The colon puts the focus call on the Then line, and the End If that follows makes this a
        ' block If.
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same rule as Text5_0's KeyPress; each of the eleven received boxes carries its own copy, so
    ''' a change to the rule has to be repeated in each one.
    ''' </summary>
    Private Sub Text5_1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_1.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Focus handling for the third received box; text selection is delegated to TextSelect as for
    ''' the others.
    ''' </summary>
    Private Sub Text5_2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_2.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Down links this box to Text55_2, keeping the index pairing between the two rows.
    ''' </summary>
    Private Sub Text5_2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_2.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_2.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Accepted characters here raise the received-row flag, just as in the boxes above.
    ''' </summary>
    Private Sub Text5_2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_2.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Gaining focus routes the active control through TextSelect.
    ''' </summary>
    Private Sub Text5_3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_3.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Down moves to Text55_3; Escape returns to txtAmtReceived.
    ''' </summary>
    Private Sub Text5_3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_3.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_3.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' A character rejected by KeyValidateFixNum is suppressed and leaves the flag unchanged.
    ''' </summary>
    Private Sub Text5_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_3.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Same focus behaviour for index 4.
    ''' </summary>
    Private Sub Text5_4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_4.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Keyb(e) is called before the Page Down and Escape tests, as in every KeyDown handler here.
    ''' </summary>
    Private Sub Text5_4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_4.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_4.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' An accepted key other than Tab or Enter marks the received total for recalculation.
    ''' </summary>
    Private Sub Text5_4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_4.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Focus handler for index 5.
    ''' </summary>
    Private Sub Text5_5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_5.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' This is the only KeyDown shown that also handles the Down arrow, in the extra test at the
    ''' end.
    ''' </summary>
    Private Sub Text5_5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_5.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_5.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
        ' Comparisons bind tighter than And, and And binds tighter than Or, so this reads
        ' (e.Control And KeyCode = 40) Or KeyCode = 40. The Down arrow (40) therefore moves to
        ' Text5_6 with or without Ctrl.
        If e.Control And e.KeyCode = 40 Or e.KeyCode = 40 Then Text5_6.Focus()
    End Sub
    ''' <summary>
    ''' Index 5 keypress, with the same filter-then-flag sequence.
    ''' </summary>
    Private Sub Text5_5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_5.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Focus handler for index 6.
    ''' </summary>
    Private Sub Text5_6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_6.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Down goes to Text55_6.
    ''' </summary>
    Private Sub Text5_6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_6.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_6.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Tab and Enter end the handler before the flag assignment.
    ''' </summary>
    Private Sub Text5_6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_6.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Focus handler for index 7.
    ''' </summary>
    Private Sub Text5_7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_7.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Down goes to Text55_7; Escape returns to txtAmtReceived.
    ''' </summary>
    Private Sub Text5_7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_7.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_7.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Validation and flagging for index 7.
    ''' </summary>
    Private Sub Text5_7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_7.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Focus handler for index 8.
    ''' </summary>
    Private Sub Text5_8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_8.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Down pairs this box with Text55_8.
    ''' </summary>
    Private Sub Text5_8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_8.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_8.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Validation and flagging for index 8.
    ''' </summary>
    Private Sub Text5_8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_8.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Focus handler for index 9.
    ''' </summary>
    Private Sub Text5_9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_9.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Down pairs this box with Text55_9.
    ''' </summary>
    Private Sub Text5_9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_9.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_9.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Validation and flagging for index 9.
    ''' </summary>
    Private Sub Text5_9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_9.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub


    ''' <summary>
    ''' Focus handler for the last received box, index 10.
    ''' </summary>
    Private Sub Text5_10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5_10.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Down from this box goes to Text55_9.
    ''' </summary>
    Private Sub Text5_10_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text5_10.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 34 Then
            Text55_9.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Validation and flagging for index 10, the highest index the total loops read.
    ''' </summary>
    Private Sub Text5_10_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text5_10.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRec.Text = 1
        End If
    End Sub

    ''' <summary>
    ''' Focus handler for the first refund box.
    ''' </summary>
    Private Sub Text55_0_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_0.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' In the refund row, Page Up (33) returns to the paired received box Text5_0. Page Down (34)
    ''' and Escape (27) both go to txtAmtReceived.
    ''' </summary>
    Private Sub Text55_0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_0.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 33 Then : Text5_0.Focus()
        End If
        If e.KeyCode = 34 Then : txtAmtReceived.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Uses the same filter as the received row but sets lblChCurrencyRef, so keys accepted here
    ''' drive txtAmtRefund through Text55_Change rather than the received total.
    ''' </summary>
    Private Sub Text55_0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_0.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            ' Stored as "1"; Text55_Change writes the computed refund total and resets the flag to
            ' 0.
            lblChCurrencyRef.Text = 1
        End If
    End Sub


    ''' <summary>
    ''' Focus handler for refund index 1.
    ''' </summary>
    Private Sub Text55_1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_1.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Up returns to Text5_1; Page Down and Escape lead to txtAmtReceived.
    ''' </summary>
    Private Sub Text55_1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_1.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 33 Then : Text5_1.Focus()
        End If
        If e.KeyCode = 34 Then : txtAmtReceived.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Refund-row keypress for index 1, which raises lblChCurrencyRef.
    ''' </summary>
    Private Sub Text55_1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_1.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRef.Text = 1
        End If
    End Sub


    ''' <summary>
    ''' Focus handler for refund index 2.
    ''' </summary>
    Private Sub Text55_2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_2.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Up returns to Text5_2.
    ''' </summary>
    Private Sub Text55_2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_2.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 33 Then : Text5_2.Focus()
        End If
        If e.KeyCode = 34 Then : txtAmtReceived.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Tab and Enter pass without touching the refund flag.
    ''' </summary>
    Private Sub Text55_2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_2.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRef.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Focus handler for refund index 3.
    ''' </summary>
    Private Sub Text55_3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_3.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Up returns to Text5_3.
    ''' </summary>
    Private Sub Text55_3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_3.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 33 Then : Text5_3.Focus()
        End If
        If e.KeyCode = 34 Then : txtAmtReceived.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Refund flagging for index 3.
    ''' </summary>
    Private Sub Text55_3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_3.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRef.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Focus handler for refund index 4.
    ''' </summary>
    Private Sub Text55_4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_4.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Up returns to Text5_4; both Page Down and Escape lead to txtAmtReceived.
    ''' </summary>
    Private Sub Text55_4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_4.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 33 Then : Text5_4.Focus()
        End If
        If e.KeyCode = 34 Then : txtAmtReceived.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Refund flagging for index 4.
    ''' </summary>
    Private Sub Text55_4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_4.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRef.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Focus handler for refund index 5.
    ''' </summary>
    Private Sub Text55_5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_5.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Up returns to Text5_5, the box whose Down-arrow shortcut leads on to Text5_6.
    ''' </summary>
    Private Sub Text55_5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_5.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 33 Then : Text5_5.Focus()
        End If
        If e.KeyCode = 34 Then : txtAmtReceived.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Refund flagging for index 5.
    ''' </summary>
    Private Sub Text55_5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55_5.KeyPress
        On Error Resume Next
        KeyF(e)
        If KeyValidateFixNum(Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        ElseIf Asc(e.KeyChar) = 9 Then
            Exit Sub
        ElseIf Asc(e.KeyChar) = 13 Then
            Exit Sub
        Else
            lblChCurrencyRef.Text = 1
        End If
    End Sub
    ''' <summary>
    ''' Focus handler for refund index 6.
    ''' </summary>
    Private Sub Text55_6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text55_6.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Page Up returns to Text5_6; Page Down and Escape lead to txtAmtReceived.
    ''' </summary>
    Private Sub Text55_6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55_6.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = 33 Then : Text5_6.Focus()
        End If
        If e.KeyCode = 34 Then : txtAmtReceived.Focus()
        End If
        If e.KeyCode = 27 Then : txtAmtReceived.Focus()
        End If
    End Sub

End Class
