' Handles keyboard, focus and hover behaviour for the numeric rate boxes Text5 to Text9 and the
' discount-basis boxes txtdisc1 to txtdisc4 on Sk_FrmPurchasePlan, plus one helper that moves a
' list item back into two text boxes. Each box follows the same cycle: Enter paints it lime and
' selects its text, key events are handed to the shared Keyb and KeyF routines, and Leave restores
' its resting colour. The type boxes accept only a fixed set of words. That set is offered through
' Sk_SelectionwindowTx when the box is double-clicked, or when Enter is pressed on an empty or
' unrecognised value, and the Validating handlers expand abbreviations and refuse anything else.
' Most handlers trap errors and resume at the next statement, so a failing statement is skipped
' rather than stopping input.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Partial Friend Class Sk_FrmPurchasePlan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Entering the box highlights it lime and selects all its text, so the first keystroke
    ''' replaces the old value; every box below repeats this pattern.
    ''' </summary>
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.Lime
        Text5.SelectAll()
    End Sub

    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        ' Keyb receives each key-down for this box; Text6 to Text9 use the same pairing.
        Keyb(eventArgs)
    End Sub

    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        ' KeyF sees the key first.
        KeyF(eventArgs)
        ' The typed character is then replaced by whatever KeyValidate returns, so the character
        ' finally inserted is that result rather than the raw key.
        eventArgs.KeyChar = ChrW(KeyValidate(CShort(Asc(eventArgs.KeyChar))))
    End Sub

    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
        ' Val reads only the leading numeric part, so "12abc" shows as "12.00", empty or
        ' non-numeric text as "0.00", and "7.5" as "7.50". The format always keeps one digit
        ' before the point and two after it.
        Text5.Text = Format(VB.Val(Text5.Text), "########0.00")
    End Sub

    Private Sub Text5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.MouseHover
        On Error Resume Next
        Dim ToolTipString As String = String.Empty
        ' Although named MouseMove, this runs on MouseHover and registers the tooltip text again
        ' on every hover; the other hover handlers work the same way.
        ToolTipString = "Please Enter Trade Rate Percent(%) Sine."
        ToolTip1.SetToolTip(Me.Text5, ToolTipString)
        ToolTipString = Nothing
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.Lime
        Text6.SelectAll()
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' Unlike Text5, keys here pass through KeyValidatePurPlanRatecal and are rebuilt with Chr
        ' instead of ChrW. Text6_Leave does not reformat the text, so whatever this filter lets
        ' through stays as typed.
        eventArgs.KeyChar = Chr(KeyValidatePurPlanRatecal(CShort(Asc(eventArgs.KeyChar))))
    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        ' There is no error trap here; only the colour is reset.
        Text6.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.MouseHover
        On Error Resume Next
        Dim ToolTipString As String = String.Empty
        ToolTipString = "Please Enter Trade Rate +/- Sine."
        ToolTip1.SetToolTip(Me.Text6, ToolTipString)
        ToolTipString = Nothing
    End Sub

    Private Sub Text7_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.DoubleClick
        On Error Resume Next
        ' These rate types are repeated word for word in Text7_KeyPress, so the two lists must be
        ' changed together.
        Dim strSelFld As String = "PURCHASERATE,PURCHASENET,MRP,TRADERATE,INSTRATE,PRATE-DIS-SCH-EXDIS,PRATE+KOT+PMAR,PRATE+KOT,PRATE+PMAR,PNET+PMAR,SALERATE"
        ' Text6 is passed in the fourth argument, the same position where the discount boxes pass
        ' the box that follows them.
        Sk_SelectionwindowTx(Text7, strSelFld, "MOP LIST", Text6)
        strSelFld = Nothing
    End Sub

    Private Sub Text7_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Enter
        On Error Resume Next
        Text7.BackColor = System.Drawing.Color.Lime
        Text7.SelectAll()
    End Sub

    Private Sub Text7_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text7.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text7_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text7.KeyPress
        On Error GoTo Err_Handler
        ' Codes 97 to 122 are the lower-case letters a to z, so typed letters arrive upper-case,
        ' matching the upper-case choices tested on Enter.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
        End If
        Dim strSelFld As String
        ' Only Enter (code 13) is acted on; other keys are never passed to KeyF here, unlike in
        ' the numeric boxes.
        If Asc(eventArgs.KeyChar) = 13 Then
            ' An empty box, or one that Sk_RateTypeValidate rejects, reopens the picker; a
            ' recognised type lets KeyF process the Enter instead. Or evaluates both sides, so
            ' Sk_RateTypeValidate runs even when the box is empty.
            If Text7.Text.Trim = "" Or Sk_RateTypeValidate(Text7) = False Then
                strSelFld = "PURCHASERATE,PURCHASENET,MRP,TRADERATE,INSTRATE,PRATE-DIS-SCH-EXDIS,PRATE+KOT+PMAR,PRATE+KOT,PRATE+PMAR,PNET+PMAR,SALERATE"
                Sk_SelectionwindowTx(Text7, strSelFld, "MOP LIST", Text6)
            Else
                KeyF(eventArgs)
            End If
        End If
Err_Line:
        strSelFld = Nothing
        Exit Sub
' After an error, execution resumes at the statement following the failing one and then falls
' through to the Err_Line cleanup and exit.
Err_Handler:
        Resume Next
    End Sub

    Private Sub Text7_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.Leave
        ' FromOle reads &HC0FFFF in blue-green-red order, giving red FF, green FF and blue C0, a
        ' pale yellow. All four discount boxes use the same resting colour.
        Text7.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text7_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text7.MouseHover
        On Error Resume Next
        Dim ToolTipString As String = String.Empty
        ToolTipString = "Please Enter Trade Rate Type."
        ToolTip1.SetToolTip(Me.Text7, ToolTipString)
        ToolTipString = Nothing
    End Sub

    Private Sub Text8_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Enter
        On Error Resume Next
        Text8.BackColor = System.Drawing.Color.Lime
        Text8.SelectAll()
    End Sub

    Private Sub Text8_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text8.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text8_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text8.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' Text8 follows Text5 exactly: same KeyValidate filter and the same two-decimal reformat
        ' on leave.
        eventArgs.KeyChar = ChrW(KeyValidate(CShort(Asc(eventArgs.KeyChar))))
    End Sub

    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        Text8.BackColor = System.Drawing.Color.White
        Text8.Text = Format(VB.Val(Text8.Text), "########0.00")
    End Sub

    Private Sub Text8_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.MouseHover
        On Error Resume Next
        Dim ToolTipString As String = String.Empty
        ToolTipString = "Please Enter Inst Rate Percent(%) Sine."
        ToolTip1.SetToolTip(Me.Text8, ToolTipString)
        ToolTipString = Nothing
    End Sub

    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.BackColor = System.Drawing.Color.Lime
        Text9.SelectAll()
    End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' Text9 mirrors Text6, with the same filter and no reformat on leave.
        eventArgs.KeyChar = Chr(KeyValidatePurPlanRatecal(CShort(Asc(eventArgs.KeyChar))))
    End Sub
    ''' <summary>
    ''' Takes the selected list entry back out for editing. Its display text goes to P_Nbox, its
    ''' item data to P_Sbox, the entry is removed, and focus moves to P_Nbox. It returns Nothing
    ''' every time, so callers get no success signal.
    ''' </summary>
    Public Function SK_RemovePPlanSplListItem(ByRef P_list As ListBox, ByRef P_Nbox As TextBox, ByRef P_Sbox As TextBox) As Object
        On Error Resume Next
        Dim intCtr As Integer
        ' With no selection, SelectedIndex is -1. RemoveAt(-1) then throws, On Error Resume Next
        ' skips it, and the list is left unchanged.
        intCtr = P_list.SelectedIndex
        P_Nbox.Text = VB6.GetItemString(P_list, intCtr)
        P_Sbox.Text = VB6.GetItemData(P_list, intCtr)
        ' Removal happens only after both text boxes have been filled, so the values are copied
        ' while the index still points at the entry.
        P_list.Items.RemoveAt(intCtr)
        P_Nbox.Focus()
        intCtr = 0
        SK_RemovePPlanSplListItem = Nothing
    End Function
    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        Text9.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text9_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.MouseHover
        On Error Resume Next
        Dim ToolTipString As String = String.Empty
        ToolTipString = "Please Enter Inst Rate +/- Sine."
        ToolTip1.SetToolTip(Me.Text9, ToolTipString)
        ToolTipString = Nothing
    End Sub

    Private Sub txtdisc1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc1.DoubleClick
        On Error Resume Next
        Dim strSelFld As String = String.Empty
        ' BASE is the only choice offered for the first discount.
        strSelFld = "BASE"
        Sk_SelectionwindowTx(txtdisc1, strSelFld, "LIST Of DISCOUNT1", txtdisc2)
        strSelFld = Nothing
    End Sub

    Private Sub txtdisc1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc1.Enter
        On Error Resume Next
        txtdisc1.SelectAll()
        txtdisc1.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtdisc1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtdisc1.KeyPress
        On Error GoTo Err_Handler
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
        End If
        Dim strSelFld As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            ' On Enter, anything other than exactly BASE, including an empty box, opens the
            ' picker; once BASE is present, Enter goes to KeyF.
            If txtdisc1.Text.Trim = "" Or txtdisc1.Text.Trim <> "BASE" Then
                strSelFld = "BASE"
                Sk_SelectionwindowTx(txtdisc1, strSelFld, "LIST Of DISCOUNT1", txtdisc2)
            Else
                KeyF(eventArgs)
            End If
        End If
Err_Line:
        strSelFld = Nothing
        Exit Sub
Err_Handler:
        Resume Next
    End Sub

    Private Sub txtdisc1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc1.Leave
        txtdisc1.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub txtdisc1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc1.MouseHover
        On Error Resume Next
        Dim ToolTipString As String = String.Empty
        ToolTipString = "Please Enter Discount1."
        ToolTip1.SetToolTip(Me.txtdisc1, ToolTipString)
        ToolTipString = Nothing
    End Sub

    Private Sub txtdisc1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtdisc1.Validating
        On Error GoTo Err_Handler
        Dim ValidateMessage As String = String.Empty
        Dim Strtype As String = String.Empty
        Strtype = txtdisc1.Text.Trim.ToUpper
        ' Strtype is upper-cased first, so prefixes such as "b" or "Bas" are completed to BASE,
        ' while "BASX" stays as typed and fails below.
        If Strtype = "B" Or Strtype = "BA" Or Strtype = "BAS" Then
            txtdisc1.Text = "BASE"
        End If
        ValidateMessage = txtdisc1.Text.Trim.ToUpper
        ' Only BASE or an empty box passes. Anything else shows a message and sets Cancel, which
        ' keeps focus in the box until the entry is corrected or cleared.
        If ValidateMessage = "BASE".ToUpper Then
        ElseIf ValidateMessage = "" Then
        Else
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
Err_Line:
        ValidateMessage = Nothing
        Strtype = Nothing
        Exit Sub
Err_Handler:
        Resume Next
    End Sub

    Private Sub txtdisc2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc2.DoubleClick
        Dim strSelFld As String = String.Empty
        ' The second discount offers AFTER ALL in addition to BASE.
        strSelFld = "BASE,AFTER ALL"
        Sk_SelectionwindowTx(txtdisc2, strSelFld, "LIST Of DISCOUNT2", txtdisc3)
        strSelFld = Nothing
    End Sub

    Private Sub txtdisc2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc2.Enter
        On Error Resume Next
        txtdisc2.SelectAll()
        txtdisc2.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtdisc2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtdisc2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
        End If
        Dim strSelFld As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            ' The parentheses group the two inequality tests, so the picker opens when the box is
            ' empty or when it matches neither allowed value.
            If txtdisc2.Text.Trim = "" Or (txtdisc2.Text.Trim <> "BASE" And txtdisc2.Text.Trim <> "AFTER ALL") Then
                strSelFld = "BASE,AFTER ALL"
                Sk_SelectionwindowTx(txtdisc2, strSelFld, "LIST Of DISCOUNT2", txtdisc3)
            Else
                KeyF(eventArgs)
            End If
        End If
        ' If the key character is 0 after the calls above, Handled is set so that no character is
        ' inserted.
        If Asc(eventArgs.KeyChar) = 0 Then
            eventArgs.Handled = True
        End If
        strSelFld = Nothing
    End Sub

    Private Sub txtdisc2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc2.Leave
        txtdisc2.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub txtdisc2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc2.MouseHover
        On Error Resume Next
        Dim ToolTipString As String = String.Empty
        ToolTipString = "Please Enter Discount2."
        ToolTip1.SetToolTip(Me.txtdisc2, ToolTipString)
        ToolTipString = Nothing
    End Sub

    Private Sub txtdisc2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtdisc2.Validating
        On Error GoTo Err_Handler
        Dim ValidateMessage As String = String.Empty
        Dim Strtype As String = String.Empty
        Strtype = txtdisc2.Text.Trim.ToUpper
        ' Prefixes of BASE are completed, and prefixes of AFTER ALL from "A" to "AFTER AL" are
        ' completed on the next branch. Trimming means "AFTER " is tested as "AFTER".
        If Strtype = "B" Or Strtype = "BA" Or Strtype = "BAS" Then
            txtdisc2.Text = "BASE"
        ElseIf Strtype = "A" Or Strtype = "AF" Or Strtype = "AFT" Or Strtype = "AFTE" Or Strtype = "AFTER" Or Strtype = "AFTER A" Or Strtype = "AFTER AL" Then
            txtdisc2.Text = "AFTER ALL"
        End If
        ValidateMessage = txtdisc2.Text.Trim
        ' This test uses the trimmed text without upper-casing it. A value that reaches here in
        ' lower case, such as "base", is therefore refused, whereas txtdisc1 and txtdisc3
        ' upper-case it first.
        If ValidateMessage = UCase("BASE") Then
        ElseIf ValidateMessage = UCase("AFTER ALL") Then
        ElseIf ValidateMessage = "" Then
        Else
            MsgBox("Invalid Entry")
            ' Cancel keeps focus in txtdisc2 after the message, as in txtdisc1.
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
Err_Line:
        ValidateMessage = Nothing
        Strtype = Nothing
        Exit Sub
Err_Handler:
        Resume Next
    End Sub

    Private Sub txtdisc3_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc3.DoubleClick
        Dim strSelFld As String = String.Empty
        ' The third discount adds AFTER DISC1 to the choices.
        strSelFld = "BASE,AFTER DISC1,AFTER ALL"
        Sk_SelectionwindowTx(txtdisc3, strSelFld, "LIST Of DISCOUNT3", txtdisc4)
        strSelFld = Nothing
    End Sub

    Private Sub txtdisc3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc3.Enter
        On Error Resume Next
        txtdisc3.SelectAll()
        txtdisc3.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtdisc3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtdisc3.KeyPress
        On Error GoTo Err_Handler
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
        End If
        Dim strSelFld As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            ' On Enter, the three listed words are accepted as they stand; anything else, or an
            ' empty box, reopens the picker.
            If txtdisc3.Text.Trim = "" Or (txtdisc3.Text.Trim <> "BASE" And txtdisc3.Text.Trim <> "AFTER ALL" And txtdisc3.Text.Trim <> "AFTER DISC1") Then
                strSelFld = "BASE,AFTER DISC1,AFTER ALL"
                Sk_SelectionwindowTx(txtdisc3, strSelFld, "LIST Of DISCOUNT3", txtdisc4)
            Else
                KeyF(eventArgs)
            End If
        End If
Err_Line:
        strSelFld = Nothing
        Exit Sub
Err_Handler:
        Resume Next
    End Sub

    Private Sub txtdisc3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc3.Leave
        txtdisc3.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub txtdisc3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc3.MouseHover
        On Error Resume Next
        Dim ToolTipString As String = String.Empty
        ToolTipString = "Please Enter Discount3."
        ToolTip1.SetToolTip(Me.txtdisc3, ToolTipString)
        ToolTipString = Nothing
    End Sub

    Private Sub txtdisc3_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtdisc3.Validating
        On Error GoTo Err_Handler
        Dim ValidateMessage As String = String.Empty
        Dim Strtype As String = String.Empty
        Strtype = txtdisc3.Text.Trim.ToUpper
        If Strtype = "B" Or Strtype = "BA" Or Strtype = "BAS" Then
            txtdisc3.Text = "BASE"
        ElseIf Strtype = "A" Or Strtype = "AF" Or Strtype = "AFT" Or Strtype = "AFTE" Or Strtype = "AFTER" Or Strtype = "AFTER A" Or Strtype = "AFTER AL" Then
            txtdisc3.Text = "AFTER ALL"
        ElseIf Strtype = "A" Or Strtype = "AF" Or Strtype = "AFT" Or Strtype = "AFTE" Or Strtype = "AFTER" Or Strtype = "AFTER D" Or Strtype = "AFTER DI" Or Strtype = "AFTER DIS" Or Strtype = "AFTER DISC" Then
            txtdisc3.Text = "AFTER DISC1"
        End If
        ValidateMessage = txtdisc3.Text.Trim.ToUpper
        ' After the expansion, the text is upper-cased and compared with the three choices; an
        ' empty box is also allowed.
        If ValidateMessage = UCase("BASE") Then
        ElseIf ValidateMessage = UCase("AFTER DISC1") Then
        ElseIf ValidateMessage = UCase("AFTER ALL") Then
        ElseIf ValidateMessage = "" Then
        Else
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
Err_Line:
        ValidateMessage = Nothing
        Strtype = Nothing
        Exit Sub
Err_Handler:
        Resume Next
    End Sub

    Private Sub txtdisc4_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc4.DoubleClick
        Dim strSelFld As String = String.Empty
        ' The fourth discount adds AFTER DISC2, and Command2 rather than another text box takes
        ' the fourth argument.
        strSelFld = "BASE,AFTER DISC1,AFTER DISC2,AFTER ALL"
        Sk_SelectionwindowTx(txtdisc4, strSelFld, "LIST Of DISCOUNT4", Command2)
        strSelFld = Nothing
    End Sub

    Private Sub txtdisc4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc4.Enter
        On Error Resume Next
        txtdisc4.SelectAll()
        txtdisc4.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtdisc4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtdisc4.KeyPress
        On Error GoTo Err_Handler
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
        End If
        Dim strSelFld As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            ' On Enter, four exact words are accepted; an empty box or any other text opens the
            ' picker.
            If txtdisc4.Text.Trim = "" Or (txtdisc4.Text.Trim <> "BASE" And txtdisc4.Text.Trim <> "AFTER ALL" And txtdisc4.Text.Trim <> "AFTER DISC1" And txtdisc4.Text.Trim <> "AFTER DISC2") Then
                strSelFld = "BASE,AFTER DISC1,AFTER DISC2,AFTER ALL"
                Sk_SelectionwindowTx(txtdisc4, strSelFld, "LIST Of DISCOUNT4", Command2)
            Else
                KeyF(eventArgs)
            End If
        End If
        ' Same zero-character check as in txtdisc2: a key character of 0 is marked handled so
        ' nothing is inserted.
        If Asc(eventArgs.KeyChar) = 0 Then
            eventArgs.Handled = True
        End If
Err_Line:
        strSelFld = Nothing
        Exit Sub
Err_Handler:
        Resume Next
    End Sub

    Private Sub txtdisc4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc4.Leave
        ' The resting colour is the same pale yellow as the other discount boxes.
        txtdisc4.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub txtdisc4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtdisc4.MouseHover
        On Error Resume Next
        Dim ToolTipString As String = String.Empty
        ToolTipString = "Please Enter Discount4."
        ToolTip1.SetToolTip(Me.txtdisc4, ToolTipString)
        ToolTipString = Nothing
    End Sub
End Class
