' Handles keystrokes, focus changes and validation for a group of numeric and remark text boxes on
' Form3, most of them feeding its billing totals. Key handlers move focus with PageUp and PageDown
' or run shortcut calculations that write back into the boxes. Validating handlers keep focus in a
' box while it holds non-numeric text, and let it go when the form is closing. Leave and
' TextChanged handlers then call DistributionCalTotal(Me) to refresh totals. Settings come from
' the shared pms.Mytable328 record, and the asCheckSchemeOnLostFocus flag keeps Text42's scheme
' calculation from running twice.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Imports ADODB
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Dispatches the shortcut keys of Text32. Several blocks are checked in sequence, so one
    ''' keystroke can run more than one of them.
    ''' </summary>
    Private Sub Text32_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text32.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        Dim disrmrk, disrmrks As String
        Dim nposition As Integer
        Dim disamount, amount, discountitem, totamount, balcash As Double
        ' With Resume Next, a failing step such as a missing field is skipped and the remaining
        ' key checks still run.
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' Validation is run by hand with a fresh CancelEventArgs whose Cancel flag is never
            ' read afterwards, so Command1_Click runs even when the text would have been rejected.
            Text32_Validating(True, New System.ComponentModel.CancelEventArgs(False))
            Call Command1_Click(Command1, New System.EventArgs())
        End If
        Call DateFormatDll.Keyb(eventArgs)
        ' Ctrl+F rebuilds the line amount (Text23 × Text8 into Text9) and the percentage amount in
        ' Text10. Example: Text12=1000, Text40=50, Text4=50 gives a total of 1000; with Text11=5
        ' and Text55=0 the result is 1000 × 5 / 100 = 50, shown as "50.00".
        If KeyCode = System.Windows.Forms.Keys.F And eventArgs.Control = True Then
            amount = Val(Text23.Text) * Val(Text8.Text)
            discountitem = Val(Text32.Text)
            Text9.Text = Format(amount, "########0.00")
            ' Format returns a string, which Option Strict Off converts back into the Double, so
            ' the total is rounded to two decimals before use.
            totamount = Format(Val(Text12.Text) + Val(Text40.Text) - Val(Text4.Text), "########0.00")
            balcash = Val(Text55.Text)
            If Val(Text11.Text) <> 0 Then
                ' A non-zero Text55 replaces the computed total as the base of the percentage.
                If balcash = 0 Then
                    disamount = totamount * Val(Text11.Text) / 100
                Else
                    disamount = balcash * Val(Text11.Text) / 100
                End If
                Text10.Text = Format(disamount, "########0.00")
            Else
                Text10.Text = "0.0"
                disamount = 0
            End If
            amount = totamount - disamount
            amount = amount + Val(Text31.Text)
        End If
        ' And binds tighter than Or, so this means Ctrl+D, or F11, or Space with any modifiers.
        ' Ctrl+Space therefore also runs the block further down, whose result overwrites Text32.
        If KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True Or KeyCode = System.Windows.Forms.Keys.F11 Or KeyCode = System.Windows.Forms.Keys.Space Then
            ' When either multi-discount setting is on, the raw entry such as "10+5" is kept in
            ' Text1 and Text32 receives the single value MultiDisc returns. Otherwise Text1 is
            ' only cleared when the entry has no "+".
            If pms.Mytable328.Fields("multidiscount").Value <> 0 Or pms.Mytable328.Fields("BookMultiDiscount").Value = True Then
                disrmrks = Text32.Text.Trim
                disrmrk = disrmrks
                Text32.Text = MultiDisc(disrmrks)
                Text1.Text = disrmrk
            Else
                disrmrks = Text32.Text.Trim
                nposition = InStr(disrmrks, "+")
                If nposition = 0 Then Text1.Text = ""
            End If
        End If
        ' Ctrl+F5 runs only while Command2 shows the "&Modify" caption.
        If KeyCode = System.Windows.Forms.Keys.F5 And eventArgs.Control = True And Command2.Text = "&Modify" Then
            Call CashDisAfterBill(Me)
        End If
        ' Ctrl+E or F12 turns Text32 into a percentage of Text8 × Text23. Example: 50 / (10 × 10)
        ' × 100 = 50. A zero in either factor gives Double division, which does not raise, so a
        ' non-finite value is formatted.
        If KeyCode = System.Windows.Forms.Keys.E And eventArgs.Control = True Or KeyCode = System.Windows.Forms.Keys.F12 Then
            Dim csprice, ccprice, cprofit, pprice As Double
            pprice = Val(Text8.Text)
            ccprice = Val(Text23.Text)
            csprice = Val(Text32.Text)
            cprofit = (csprice / (pprice * ccprice)) * 100
            ' The pattern keeps two to four decimals, so 12.5 shows as "12.50" and 12.34567 as
            ' "12.3457".
            Text32.Text = Format(cprofit, "########0.00##")
        End If
        If KeyCode = System.Windows.Forms.Keys.G And eventArgs.Control = True Then
            ' The raw Text32 string is passed, not its Val, and the returned value goes through a
            ' Double before being written back as text.
            discountitem = Sk_MrpExcludingTax(Val(Text43.Text), Val(Text8.Text), Text32.Text, 1)
            Text32.Text = discountitem
        End If
        If KeyCode = System.Windows.Forms.Keys.I And eventArgs.Control = True Then
            ' The visibility of Text222 decides which value is saved: Text222 with Text223 and
            ' True, or Text32 with 0 and False. Both use the product code and the numeric Val of
            ' TextPrd.AccessibleDescription.
            If Text222.Visible = True Then
                asSaveDiscountFromInvoice(txtPcode.Text, Val(TextPrd.AccessibleDescription), Text222.Text, Combo9.Text, Text223.Text, True)
            Else
                asSaveDiscountFromInvoice(txtPcode.Text, Val(TextPrd.AccessibleDescription), Text32.Text, Combo9.Text, 0, False)
            End If
        End If
        ' D6 is the top-row 6 key; read-only boxes are left untouched.
        If eventArgs.Control = True And KeyCode = System.Windows.Forms.Keys.D6 Then
            If Text32.ReadOnly = False Then Text32.Text = calculateInclusiveDiscount(Me, Val(Text32.Text), 0)
        End If
        Dim Discount As Double
        If KeyCode = System.Windows.Forms.Keys.Space And eventArgs.Control = True Then
            ' Both guards keep Text8 from being zero as a divisor. Example: Text43=120 and
            ' Text8=100 give (120 − 100) / 100 × 100 = 20.
            If Val(Text43.Text) > 0 And Val(Text8.Text) > 0 Then
                Discount = 0
                Discount = ((Val(Text43.Text) - Val(Text8.Text)) / Val(Text8.Text)) * 100
                Text32.Text = Format(Discount, "#######0.00##")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Allows only digits, backspace, '-', '.', 'M' and 'm'; every other character is marked
    ''' handled and never reaches the box. '+' (43) is not in the list, so it cannot be typed here.
    ''' </summary>
    Private Sub Text32_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text32.KeyPress
        On Error Resume Next
        Dim disrmrk, disrmrks As String
        Select Case Asc(eventArgs.KeyChar)
            Case 48 To 57
            Case 8
            Case 45
            Case 46
            Case 77
            Case 109
            Case Else
                eventArgs.Handled = True
        End Select
        ' Enter is also marked handled by the Case Else above, but it is still acted on here.
        If Asc(eventArgs.KeyChar) = 13 Then
            ' A leading M marks the rest of the entry as a value for calculateDiscountOnMRP; "M5"
            ' passes "5" together with Text43 and Text8.
            If Mid(Text32.Text.Trim, 1, 1).ToUpper() = "M" Then
                Text32.Text = calculateDiscountOnMRP(Val(Text43.Text), Val(Text8.Text), Mid(Text32.Text.Trim, 2, Text32.Text.Trim.Length))
            End If
            If pms.Mytable328.Fields("BookMultiDiscount").Value = True Then
                disrmrks = Text32.Text.Trim
                ' A one-character entry is left as it is; longer entries go through MultiDisc, and
                ' the raw text is kept in Text1.
                If Len(disrmrks) > 1 Then
                    disrmrk = disrmrks
                    Text32.Text = MultiDisc(disrmrks)
                    Text1.Text = disrmrk
                End If
            End If
            Call DateFormatDll.KeyF(eventArgs)
        End If

    End Sub
    Private Sub Text32_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.Leave
        On Error Resume Next
        Text32.BackColor = System.Drawing.Color.White
        ' When the helper reports True, the flat-rate check and the total refresh are both
        ' skipped, but the colour reset above has already happened.
        If pmsStopRepeatedExecutionDoubleType(Text32, False, True) Then Exit Sub
        ' A flat rate in Text21 and a positive Text32 cannot both stand: Text32 is reset to "0.00"
        ' and focus is pulled back.
        If Val(Text21.Text) > 0 And Val(Text32.Text) > 0 Then
            MsgBox("Discount Can Not Because of Flat Rate")
            Text32.Text = "0.00"
            Text32.Focus()
            Exit Sub
        End If
        ' Totals are refreshed before the profit information, which is fed from them.
        Call DistributionCalTotal(Me)
        Call HotInformationProfit(Me, Nothing)
    End Sub
    ''' <summary>
    ''' Public because Text32_KeyDown calls it directly on PageDown, outside the normal focus-change
    ''' sequence.
    ''' </summary>
    Public Sub Text32_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text32.Validating
        On Error Resume Next
        ' While the form is closing, invalid text must not hold focus, or closing would be
        ' blocked.
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        Dim disrmrk, disrmrks As String
        Dim nposition As Integer
        Dim discountitem As Double
        ' Multi-discount path. A text with no "+" that evaluates to 0 is rejected only when it is
        ' non-empty and non-numeric ("abc" is rejected, "0" is kept) and Text1 is cleared. A "+"
        ' entry such as "10+5" is collapsed by MultiDisc. A plain number such as "10" passes
        ' unchanged, with no range check or formatting.
        If pms.Mytable328.Fields("multidiscount").Value <> 0 Then
            discountitem = Val(Text32.Text)
            disrmrks = Text32.Text.Trim
            nposition = InStr(disrmrks, "+")
            If nposition = 0 And discountitem = 0 Then
                'if data contain + then ignore data
                If IsNumeric(Text32.Text) = False Then
                    If Text32.Text.Trim.Length > 0 Then
                        Text1.Text = ""
                        eventArgs.Cancel = True
                        Exit Sub
                    End If
                End If
            Else
                'to parse data that contain +
                If nposition > 0 Then
                    disrmrks = Text32.Text.Trim
                    disrmrk = disrmrks
                    Text32.Text = MultiDisc(disrmrks)
                    Text1.Text = disrmrk
                End If
            End If
        Else
            ' Single-discount path. Empty text passes; numeric text must lie within −100 to 100
            ' inclusive and is then reformatted to two to four decimals.
            If IsNumeric(Text32.Text) = False Then
                If Text32.Text.Trim.Length > 0 Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            Else
                If Val(Text32.Text) > 100 Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                If Val(Text32.Text) < -100 Then
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                Text32.Text = Format(Val(Text32.Text), "########0.00##")
            End If
        End If

    End Sub
    Private Sub Text33_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Enter
        On Error Resume Next
        Text33.SelectAll()
    End Sub
    ''' <summary>
    ''' KeyF runs before any filtering, and Handled is set True for every key, so the TextBox does
    ''' not insert the typed character itself.
    ''' </summary>
    Private Sub Text33_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text33.KeyPress
        On Error Resume Next
        Call DateFormatDll.KeyF(eventArgs)
        eventArgs.Handled = True
        'special character remove
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
    End Sub
    Private Sub Text33_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text33.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' Focus moves on KeyUp here, unlike the boxes that react on KeyDown.
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command1.Focus()
        End If
    End Sub
    Private Sub Text33_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Leave
        On Error Resume Next
        ' Each exit from the box recomputes totals, whether or not the value changed.
        Call DistributionCalTotal(Me)
    End Sub
    Private Sub Text33_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text33.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        ' Empty text is accepted; any other non-numeric text keeps focus in the box. The value is
        ' not reformatted.
        If IsNumeric(Text33.Text) = False Then
            If Text33.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub Text35_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Enter
        On Error Resume Next
        Text35.SelectAll()
    End Sub
    Private Sub Text35_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text35.KeyPress
        On Error Resume Next
        Call DateFormatDll.KeyF(eventArgs)
    End Sub
    Private Sub Text35_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text35.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command1.Focus()
        End If
    End Sub
    Private Sub Text35_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Leave
        On Error Resume Next
        Call DistributionCalTotal(Me)
    End Sub
    Private Sub Text35_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text35.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        ' Same rule as Text33: blank or numeric text passes, and nothing else does.
        If IsNumeric(Text35.Text) = False Then
            If Text35.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        ' The box is filled only when empty, and only from a current, non-null disremarks field in
        ' pms.Mytable327, trimmed on both sides. Text the user already typed is never overwritten.
        If Len(Text37.Text) = 0 Then
            If Not pms.Mytable327 Is Nothing Then
                If Not (pms.Mytable327.EOF Or pms.Mytable327.BOF) Then
                    If Not IsDBNull(pms.Mytable327.Fields("disremarks").Value) Then
                        If Not IsDBNull(pms.Mytable327.Fields("disremarks").Value) Then
                            Text37.Text = LTrim(RTrim(pms.Mytable327.Fields("disremarks").Value))
                        End If
                    End If
                End If
            End If
        End If
        Text37.SelectAll()

        Text37.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        On Error Resume Next

        ' Direction is reversed here: PageDown goes forward to TextPrd and PageUp back to
        ' TextParty.
        If KeyCode = System.Windows.Forms.Keys.PageDown Then

            TextPrd.Focus()

        End If
        If KeyCode = System.Windows.Forms.Keys.PageUp Then

            TextParty.Focus()
        End If
        Call DateFormatDll.Keyb(eventArgs)
        ' The first clause alone matches F2 with any modifier, so the Control and Alt clauses add
        ' nothing. Insert and Ctrl+D also open GetNMaster.
        If KeyCode = System.Windows.Forms.Keys.F2 Or KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control = True Or KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt = True Or KeyCode = System.Windows.Forms.Keys.Insert Or KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control = True Then
            Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text37)

        End If
        ' Shift+F2 also matches the F2 clause above, so GetNMaster runs first and the narration
        ' lookup runs after it.
        If KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift = True Then
            Call SK_GetNarration_PMS("sale", "remarks", Text37, Len(Text37.SelectedText), 0)
        End If
    End Sub
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        ' Codes 97–122 are lowercase a–z; subtracting 32 gives the uppercase letter, so remarks
        ' are stored in capitals. This runs after the special-character filter.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        Call DateFormatDll.KeyF(eventArgs)
    End Sub
    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        ' Totals are recomputed only once Text14 holds a non-zero value, so editing this box on an
        ' empty line does nothing further.
        If Val(Text14.Text) = 0 Then Exit Sub
        Call DistributionCalTotal(Me)
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Text4.SelectAll()
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        Call DateFormatDll.KeyF(eventArgs)
    End Sub
    Private Sub Text4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' PageDown goes to Command2, not Command1 as Text32 and Text33 do.
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command2.Focus()
        End If
    End Sub
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        ' Blank or numeric text passes; nothing else is reformatted here.
        If IsNumeric(Text4.Text) = False Then
            If Text4.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub Text40_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.TextChanged
        On Error Resume Next
        ' Same Text14 guard as Text4: no recalculation while Text14 is zero or blank.
        If Val(Text14.Text) = 0 Then Exit Sub
        Call DistributionCalTotal(Me)
    End Sub
    Private Sub Text40_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.Enter
        On Error Resume Next
        Text40.SelectAll()
    End Sub
    Private Sub Text40_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text40.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        Call DateFormatDll.KeyF(eventArgs)
    End Sub
    Private Sub Text40_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text40.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command2.Focus()
        End If
    End Sub
    Private Sub Text40_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text40.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        ' Mirrors Text4_Validating.
        If IsNumeric(Text40.Text) = False Then
            If Text40.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        End If
    End Sub
    Private Sub Text41_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.Enter
        On Error Resume Next
        Text41.SelectAll()
    End Sub
    Private Sub Text41_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text41.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        Call DateFormatDll.KeyF(eventArgs)
    End Sub
    Private Sub Text41_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text41.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' Text41 sends PageDown to Command1 while Text4 and Text40 use Command2.
            Command1.Focus()
        End If
    End Sub
    Private Sub Text41_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text41.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        If IsNumeric(Text41.Text) = False Then
            If Text41.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        Else
            ' Negative numbers are rejected; accepted values get exactly two decimals, so 7
            ' becomes "7.00".
            If Val(Text41.Text) < 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
            Text41.Text = Format(Val(Text41.Text), "#########0.00")
        End If
    End Sub
    Private Sub Text42_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text42.Enter
        On Error Resume Next
        Call DateFormatDll.TextSelect(Text42)
    End Sub
    Private Sub Text42_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text42.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        Dim answer As Microsoft.VisualBasic.MsgBoxResult
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            ' A non-empty scheme entry is evaluated before saving. Clearing the flag first makes
            ' the Leave raised by the focus change skip a second evaluation.
            If Text42.Text.Trim.Length > 0 Then
                asCheckSchemeOnLostFocus = False
                asCheckAndCalculateScheme(False)
            End If
            ' Command1_Click runs even when Text42 is empty.
            Call Command1_Click(Command1, New System.EventArgs())
        End If
        Dim ctrlPointer As System.Windows.Forms.Control
        If KeyCode = System.Windows.Forms.Keys.F3 Then
            ctrlPointer = CType(Text42, System.Windows.Forms.Control)
            ' F3 toggles the MrpChangeonScheme setting between 0 and 1 in the shared settings
            ' record after a Yes answer, with No as the default button. Text22 is shown when the
            ' setting is on and hidden when it is off, and focus returns to Text42.
            If pms.Mytable328.Fields("MrpChangeonScheme").Value = 0 Then
                answer = MsgBox("Do You Want Activate Mrp Change On Scheme", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If answer = MsgBoxResult.Yes Then
                    pms.Mytable328.Edit()
                    pms.Mytable328.Fields("MrpChangeonScheme").Value = 1
                    pms.Mytable328.Update(1, False)
                    Text22.Visible = True
                    ctrlPointer.Focus()
                End If

            Else
                answer = MsgBox("Do You Want De-Activate Mrp Change On Scheme", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2)
                If answer = MsgBoxResult.Yes Then
                    pms.Mytable328.Edit()
                    pms.Mytable328.Fields("MrpChangeonScheme").Value = 0
                    pms.Mytable328.Update(1, False)
                    Text22.Visible = False
                    ctrlPointer.Focus()
                End If

            End If
        End If

    End Sub
    Private Sub Text42_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text42.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        ' Enter evaluates the scheme and clears the flag, so leaving the box right after Enter
        ' does not evaluate again.
        If Asc(eventArgs.KeyChar) = 13 Then
            asCheckSchemeOnLostFocus = False
            asCheckAndCalculateScheme(True)
        End If
    End Sub
    Private Sub Text42_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text42.Leave
        On Error Resume Next
        ' The flag decides whether the scheme is evaluated here and is always re-armed afterwards.
        ' Example: Enter evaluates and clears it, the next Leave skips and re-arms it, and a later
        ' exit without Enter evaluates again.
        If asCheckSchemeOnLostFocus = True Then
            asCheckAndCalculateScheme(True)
        End If
        asCheckSchemeOnLostFocus = True

    End Sub
    Private Sub Text43_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.TextChanged
        On Error Resume Next
        Dim halfvatper As String
        ' Text44 is filled from Text43 and the Combo10 rate only while Text44 is visible and still
        ' zero or blank; once it holds a non-zero value, later edits to Text43 leave it alone.
        If Text44.Visible = True Then
            halfvatper = Combo10.Text
            If Val(Text44.Text) = 0 Then Text44.Text = MrpOnExciseSale(halfvatper, Val(Text43.Text))
        End If

    End Sub
    Private Sub Text43_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Enter
        On Error Resume Next
        ' Entering this box resets the shared InsertKeyPressedOnProductBrowser marker to 0.
        InsertKeyPressedOnProductBrowser = 0

        Text43.SelectAll()

        Text43.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text43_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text43.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode

        On Error Resume Next
        ' Ctrl+D or Ctrl+F11 distributes Text43 to the other rates.
        If eventArgs.Control = True And KeyCode = System.Windows.Forms.Keys.D Or eventArgs.Control = True And KeyCode = System.Windows.Forms.Keys.F11 Then
            Call MrpToOtherRateDistribution(Me)
        End If
        If eventArgs.Control = True And KeyCode = System.Windows.Forms.Keys.W Then
            Call asSaleAutoUpdateWithCreateBatchMenthod(0)
        End If
        If KeyCode = System.Windows.Forms.Keys.PageUp Then
            TextPrd.Focus()
        End If
        ' Unlike Text32, Command1_Click is called without first running this box's validation.
        If KeyCode = System.Windows.Forms.Keys.PageDown Then
            Command1_Click(Command1, New System.EventArgs())
        End If
        Call DateFormatDll.Keyb(eventArgs)
    End Sub
    Private Sub Text43_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next
        ' Two filters are chained: KeyValidate sees the character already returned by
        ' KeyValidateSpecialChar.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        KeyAscii = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        Call DateFormatDll.KeyF(eventArgs)
    End Sub
    Private Sub Text43_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Leave
        On Error Resume Next
        Text43.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text43_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
            Exit Sub
        End If
        If IsNumeric(Text43.Text) = False Then
            If Text43.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
        Else
            ' Negative values are rejected; accepted ones are normalised to two decimals, so 99.5
            ' becomes "99.50".
            If Val(Text43.Text) < 0 Then
                eventArgs.Cancel = True
                Exit Sub
            End If
            Text43.Text = Format(Val(Text43.Text), "########0.00")
        End If

    End Sub
    Private Sub Text44_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text44.Enter
        On Error Resume Next
        Text44.SelectAll()
    End Sub
    Private Sub Text44_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text44.KeyPress
        On Error Resume Next
        Call DateFormatDll.KeyF(eventArgs)
    End Sub
End Class
