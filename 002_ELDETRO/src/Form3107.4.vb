' Event handlers for one form's text boxes. Each box follows the same pattern: keystrokes go
' through shared helper routines, Enter paints the box lime, and Leave paints it white again.
' Validating handlers cancel the focus move when the text is bad. The form shares state across
' these handlers: the Command2 caption "&Modify" marks edit mode, UseDateInDMY picks the date
' layout, and KCount counts Enter presses in the remarks box. The document number box (Text5)
' reserves a serial and reloads the held record. In WinForms, Leave fires before Validating, so
' the expiry check on leaving Text21 runs before its date validation.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form3107
    Inherits System.Windows.Forms.Form

    Private Sub Text20_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        ' KeyValidate takes the key's character code, and its return value becomes the typed
        ' character. If any call raises an error, On Error Resume Next skips the assignment and
        ' the key passes through unchanged.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Selecting all on Enter means typing replaces the old value. The lime colour is undone by the
    ''' matching Leave handler.
    ''' </summary>
    Private Sub Text21_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.SelectAll()
        Text21.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text21_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text21_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text21_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text21.Leave
        On Error Resume Next
        Text21.BackColor = System.Drawing.Color.White
        ' If the text is not a date, CDate raises an error and the assignment is skipped, so the
        ' text stays as typed. A valid date is rewritten as dd/MM/yyyy, or as MM/yyyy when
        ' UseDateInDMY is off.
        Text21.Text = Format(CDate(Text21.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))

        Dim result As MsgBoxResult
        ' Non-date text skips every expiry check here and is left to Text21_Validating.
        If IsDate(Text21.Text) = False Then
        ElseIf CDate(Text21.Text) < Date.Now Then
            Text21.Focus()
            MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
        ElseIf CDate(Text21.Text) <= Today.AddDays(Val(GetParameterDataTable("nearexpirydays", False, 0))) Then
            ' When defaultmboxcancel is on, Cancel becomes the default button, so pressing Enter
            ' on the warning cancels.
            If GetParameterDataTable("defaultmboxcancel", False, 0) = True Then
                result = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2)
            Else
                result = MsgBox("Please Check The Expiry For This Batch !!! Expiry is " & Format(CDate(Text21.Text), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")), MsgBoxStyle.OkCancel)
            End If
            ' Cancel puts focus back on the expiry box, while OK lets the focus move on.
            If result = MsgBoxResult.Cancel Then
                Text21.Focus()
                Exit Sub
            End If
        End If
        result = Nothing
    End Sub
    Private Sub Text21_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        Dim IsBlank As Boolean
        If IsDate(Text21.Text) = False Then
            ' Non-date text is accepted only when the helper reports the masked date as blank.
            ' Anything else cancels validation and keeps focus here.
            IsBlank = DateFormatDll.Module1.IsMaskDateBlankExp(Text21, UseDateInDMY)
            If IsBlank = False Then
                eventArgs.Cancel = True
                Text21.Focus()
            End If
        End If
        IsBlank = False
    End Sub

    Private Sub Text23_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text23.Enter
        On Error Resume Next
        Text23.SelectAll()
        Dim Index As Integer = 0
        Text23.BackColor = System.Drawing.Color.Lime


        Index = 0

    End Sub
    Private Sub Text23_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)

        Dim AvlClosing As String = String.Empty
        ' PageDown triggers the same path as clicking Command1.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1_Click(Command1, New System.EventArgs())
        ' D without Shift calls SKP_ReturnCpack with the product id held in
        ' TextPrd.AccessibleDescription, and writes the returned value into Text51.
        If eventArgs.Shift = False And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            AvlClosing = PmsUtl.SKP_ReturnCpack(Val(TextPrd.AccessibleDescription), Text51, Text51.Text, Nothing, Nothing, "SALE")
            Text51.Text = AvlClosing
        End If
        ' M, with or without modifiers, opens the multi-unit panel. The call passes the quantity
        ' box, the unit and pack labels, dtMUnitHold and the names of related controls.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then
            Dim obj As New pmsClsMultiUnit_UC
            obj.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, TextPrd.AccessibleDescription, Text13.Text, dtMUnitHold, False, lblPack.Text, Text19.Name, TextPrd.Name, Text23.Name, "Q", Text78)
        End If
        AvlClosing = Nothing
    End Sub
    Private Sub Text23_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 68 Or Asc(eventArgs.KeyChar) = 100 Then eventSender(eventArgs.KeyChar) = 0
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Text23_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text23.Leave
        Text23.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text23_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next
        ' A blank quantity is allowed. Non-blank text must be numeric, and no range check is made
        ' here.
        If IsNumeric(Text23.Text) = False Then
            If Text23.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub
    Private Sub Text3_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text3.Validating
        On Error Resume Next
        ' Text3 accepts only the seven rate names below, compared after trimming. Any other text,
        ' including blank, cancels validation.
        If Text3.Text.Trim() = "PurchaseRate".Trim() Then Exit Sub
        If Text3.Text.Trim() = "NetRate".Trim() Then Exit Sub
        If Text3.Text.Trim() = "TradeRate".Trim() Then Exit Sub
        If Text3.Text.Trim() = "SaleRate".Trim() Then Exit Sub
        If Text3.Text.Trim() = "MSRRate".Trim() Then Exit Sub
        If Text3.Text.Trim() = "InstRate".Trim() Then Exit Sub
        If Text3.Text.Trim() = "MRP".Trim() Then Exit Sub
        eventArgs.Cancel = True
    End Sub
    Private Sub Text37_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text37.Enter
        On Error Resume Next
        Text37.SelectAll()
        Text37.BackColor = System.Drawing.Color.Lime
        ' Entering remarks resets Text5 and Text6 to white and turns their TabStop back on.
        Text6.BackColor = System.Drawing.Color.White
        Text5.BackColor = System.Drawing.Color.White

        TextPrd.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)

        If Text5.TabStop = False Then Text5.TabStop = True
        If Text6.TabStop = False Then Text6.TabStop = True
        ' In multiline mode, MaxLength 0 lifts the length limit, the Enter counter is reset, and
        ' the caret goes to the start. Otherwise, remarks are capped at 80 characters with the
        ' caret at the end.
        If RkCheckRemarksMultiline() = 1 Then
            Text37.MaxLength = 0
            KCount = 0
            Text37.SelectionStart = 0
        Else
            Text37.MaxLength = 80
            Text37.SelectionStart = Text37.Text.Length
        End If

    End Sub
    Private Sub Text37_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Text37.KeyDown
        On Error Resume Next
        ' Multiline mode skips every shortcut below, including Keyb.
        If RkCheckRemarksMultiline() = 1 Then Exit Sub
        ' F2, with or without modifiers, matches the first test on its own. Insert and Ctrl+D also
        ' open the GetNMaster lookup for this box.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text37)
        End If

        ' Shift+F2 also satisfies the test above, so it runs GetNMaster first and then
        ' SK_GetNarration_PMS.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            SK_GetNarration_PMS("hold", "remarks", Text37, Text37.SelectedText.Length, 0)
        End If
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text37_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        ' Codes 97–122 are the lowercase ASCII letters. Subtracting 32 turns them into capitals,
        ' so "a" (97) becomes "A" (65).
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        ' The apostrophe (code 39) is replaced with character code 0.
        If Asc(eventArgs.KeyChar) = 39 Then eventArgs.KeyChar = Chr(0)
        If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then eventSender(eventArgs.KeyChar) = Asc(eventArgs.KeyChar) - 32
        Dim j As Integer
        If RkCheckRemarksMultiline() = 1 Then
            ' Any character other than carriage return (13) resets the run of consecutive Enter
            ' presses.
            If (Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14) Then
                KCount = 0
            ElseIf (Asc(eventArgs.KeyChar) = 13) Then
                KCount = KCount + 1
                ' On the third Enter in a row, the loop below runs ten times (j counts from 10
                ' down to 1), and then focus jumps to Text3.
                If KCount = 3 Then
                    j = 10
                    Do
                        eventSender(eventArgs.KeyChar) = 8
                        j = j - 1
                    Loop Until j < 1
                    Text3.Focus()
                End If
            End If

        Else
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        j = 0
    End Sub
    Private Sub Text37_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text37.Leave
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.White
        ' Multiline remarks keep their text as typed and only move the caret to the start.
        ' Single-line remarks are trimmed on leaving.
        If RkCheckRemarksMultiline() = 1 Then
            Text37.SelectionStart = 0
            Exit Sub
        End If
        Text37.Text = Text37.Text.Trim
    End Sub
    Private Sub Text37_MouseDown(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text37.MouseDown
        On Error Resume Next
        Dim dlgFont As System.Windows.Forms.FontDialog
        Dim fntDlg As Object
        If RkCheckRemarksMultiline() = 1 Then
            If eventArgs.Button = 2 Then
                With fntDlg
                    .CancelError = True
                    .FontMustExist = True
                    .ShowEffects = True
                    .Font = FontChangeName(.Font, "MS Sans Serif")
                    .Font = FontChangeBold(.Font, False)
                    .Font = FontChangeSize(.Font, 12)
                    .ShowDialog()
                    ' Under On Error Resume Next, Err.Number is still 0 only if no statement in
                    ' the block raised an error. Only then are the dialog's font and colour
                    ' applied to the remarks box.
                    If Err.Number = 0 Then
                        Text37.SelectionFont = FontChangeName(Text37.SelectionFont, .Font.Name)
                        Text37.SelectionFont = FontChangeSize(Text37.SelectionFont, .Font.Size)
                        Text37.Font = FontChangeBold(Text37.SelectionFont, .Font.Bold)
                        Text37.SelectionFont = FontChangeItalic(Text37.SelectionFont, .Font.Italic)
                        Text37.SelectionFont = FontChangeUnderline(Text37.SelectionFont, .Font.Underline)
                        Text37.SelectionFont = FontChangeStrikeout(Text37.SelectionFont, .Font.Strikeout)
                        Text37.SelectionColor = .Color
                    End If
                End With
            End If
        End If
        dlgFont = Nothing
    End Sub
    Private Sub Text43_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text43.Enter
        On Error Resume Next
        Text43.SelectAll()
        Text43.BackColor = System.Drawing.Color.Lime
        ' In Modify mode, entering this box swaps MSHFlexGrid2 out and shows ListGrid.
        If Command2.Text = "&Modify" Then
            MSHFlexGrid2.Visible = False
            ListGrid.Visible = True
        End If
    End Sub
    Private Sub Text43_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Text43.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        ' PageDown here also triggers the Command1 path, the same as in the quantity box.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1_Click(Command1, New System.EventArgs())
    End Sub
    Private Sub Text43_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = eventSender(Asc(eventArgs.KeyChar))
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text43_Leave(eventSender As Object, eventArgs As EventArgs) Handles Text43.Leave
        On Error Resume Next
        Text43.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text43_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        On Error Resume Next
        ' A blank entry is allowed and negative numbers are rejected. Any other number is
        ' rewritten with two decimals, so "12.5" becomes "12.50" and ".5" becomes "0.50", since
        ' the format keeps one integer digit.
        If IsNumeric(Text43.Text) = False Then
            If Text43.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            If Val(Text43.Text) < 0 Then

                eventArgs.Cancel = True
            Else
                Text43.Text = Format(Val(Text43.Text), "########0.00")
            End If
        End If

    End Sub
    Public Sub Text5_TextChanged(eventSender As Object, eventArgs As EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        ' This runs on every text change, so each keystroke in the number box reloads the form.
        ' Outside Modify mode, JK_RejectAll is called first for this form's handle and Text78.
        If Command2.Text <> "&Modify" Then
            pmsessgballHold.JK_RejectAll(Text78.Text, "hold", CStr(Me.Handle.ToInt32), 1, Text5)
        End If
        ' The serial check and save run before HoldClear and HoldEditRead. The form handle is
        ' passed as a string to the check and as an integer to the save.
        SK_CheckMultiStrSnoDAO(Text5, Text78, "invno", "", "hold", Db, Me.Handle.ToInt32.ToString)
        SK_SavemultiStrSnoDAO(Text5, "invno", "hold", Db, Me.Handle.ToInt32)
        ' The form is cleared before the held record for the current number is read. That way,
        ' fields from a previous record do not linger when the new number has no data.
        HoldClear(Me)
        HoldEditRead(Text5.Text, pmsFrmOtherInfohold, Me)
    End Sub
    Private Sub Text5_Enter(eventSender As Object, eventArgs As EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
        Text43.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text5_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Dim LockUserName As String = String.Empty
        LockUserName = My.Computer.Name.ToString
        Dim BtName As String = String.Empty
        ' Only Escape acts here. It first checks whether the number can be reserved, and then
        ' saves the reservation.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' LockUserName starts as this computer's name. The warning shows whatever value it
            ' holds after the check call.
            If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable(Text5, "Invno", "", "hold", G_Con, LockUserName, "", Me.Handle.ToInt32.ToString) = False Then
                MsgBox("Please Try Other Reg No !!!" & vbCr & "Reg No Reserved By " & LockUserName & " ???", vbInformation)
                Text5.Focus()
            ElseIf Sk_Mod_Req_Globalfunction.SK_SavemultiIntSno(Text5, "Invno", "hold", G_Con, "") = True Then
                ' When ListGrid has more than one row, focus goes to its cell at row 1, column 0,
                ' painted lime. Check3 forces a fresh clear and reload first and is then unticked.
                ' Otherwise focus moves to the product box.
                If ListGrid.Rows > 1 Then
                    If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
                        HoldClear(Me)
                        HoldEditRead(Text5.Text, pmsFrmOtherInfohold, Me)
                        Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
                    End If
                    ListGrid.Row = 1
                    ListGrid.Col = 0
                    ListGrid.CellBackColor = System.Drawing.Color.Lime
                    ListGrid.Focus()
                    ListGrid.BringToFront()
                    Exit Sub
                End If
                TextPrd.Focus()
            End If
        End If
        LockUserName = Nothing
    End Sub
    Private Sub Text5_KeyPress(eventSender As Object, eventArgs As KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        ' The key is filtered by KeyValidate before the serial-number check and KeyF see it.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        SK_SerialNoValidate(eventSender.KeyChar, Check4)
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
End Class
