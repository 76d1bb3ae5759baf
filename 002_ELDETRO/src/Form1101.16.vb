' Handles keyboard input, validation and focus for the outgoing-entry fields of Form1101. The
' discount box Text32 accepts a plain percentage, a compound "a+b" discount, or an M-prefixed
' value that is worked out against Text43 and Text8. Shortcut keys in Text32 derive a percentage
' from amounts in other fields. Text1 keeps the original compound expression, and
' asCheckSchemeOnLostFocus is shared by Text42's KeyPress and Leave handlers so the scheme routine
' runs once per exit. Each handler starts with On Error Resume Next, so a failing statement is
' skipped instead of raising an error.
Imports DateFormatDll

Partial Friend Class Form1101
    Inherits System.Windows.Forms.Form

    Public WithEvents Text222 As System.Windows.Forms.TextBox

#Region "Outgoing Entry"
#Region "Text32"
    ''' <summary>
    ''' Rewrites a compound "a+b" discount in Text32 as the single figure returned by MultiDisc.
    ''' Clears Text1 when the box holds non-numeric text that has no plus sign.
    ''' </summary>
    Private Sub Text32_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text32.TextChanged
        On Error Resume Next
        Dim multidisctext As String = String.Empty
        Dim IsInString As Integer
        Dim asConvertedVal As Double
        Dim convertedText As String = String.Empty
        ' VB's And evaluates both operands. The first branch applies only when the multidiscount
        ' parameter is non-zero and Text32 is not a tab stop. Otherwise only text that contains a
        ' plus sign is converted.
        If GetParameterDataTable("multidiscount", False, 0) <> 0 And Text32.TabStop = False Then
            convertedText = Text32.Text.Trim
            asConvertedVal = Val(Text32.Text)
            IsInString = InStr(convertedText, "+")
            ' Empty text and numeric zero ("0") both pass IsNumeric or fail the length test here,
            ' so Text1 is cleared only for non-blank text such as "abc".
            If IsInString = 0 And asConvertedVal = 0 Then
                If IsNumeric(Text32.Text) = False Then
                    If Text32.Text.Trim.Length > 0 Then
                        Me.Text1.Text = ""
                    End If
                End If
            Else
                If IsInString > 0 Then
                    convertedText = Text32.Text.Trim
                    multidisctext = convertedText
                    ' Assigning Text raises TextChanged again. The formatted result has no plus
                    ' sign, so the second pass changes nothing. "#######0.0###" keeps one to four
                    ' decimals: 14.5 becomes "14.5" and 7 becomes "7.0".
                    Text32.Text = Format(Val(MultiDisc(convertedText)), "#######0.0###")
                End If
            End If
        Else
            convertedText = Text32.Text.Trim
            ' This branch is entered only when the text holds a plus sign, so IsInString is
            ' positive and the conversion below is the path taken.
            If convertedText.Contains("+") Then
                asConvertedVal = Val(Text32.Text)
                IsInString = InStr(convertedText, "+")
                If IsInString = 0 And asConvertedVal = 0 Then
                    If IsNumeric(Text32.Text) = False Then
                        If Text32.Text.Trim.Length > 0 Then
                            Me.Text1.Text = ""
                        End If
                    End If
                Else
                    If IsInString > 0 Then
                        convertedText = Text32.Text.Trim
                        multidisctext = convertedText
                        Text32.Text = Format(Val(MultiDisc(convertedText)), "#######0.0###")
                    End If
                End If
            End If
        End If
        multidisctext = Nothing
        IsInString = Nothing
        asConvertedVal = Nothing
        convertedText = Nothing
    End Sub
    ''' <summary>
    ''' Each shortcut is tested by its own If, so one keystroke can match more than one block. Only
    ''' PageUp/PageDown check that Ctrl is not held.
    ''' </summary>
    Private Sub Text32_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text32.KeyDown
        On Error Resume Next
        Dim qty1 As Double
        Dim qty2, asFreeQty, Pamnt, Disc, HDiscVal As Double
        Dim dummy As Object
        Dim qtyt1, qtyt2, damt As Double
        Dim dummy1 As Object
        Dim OpenBrace As Integer
        Dim scriptToSplit As String = String.Empty
        Dim totSubtDisc As Double
        Dim asQty, asLastTotal, MisItem, asDiscntL, CGST, FinalAmt As Double
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown And Not eventArgs.Control Then
            ' The CancelEventArgs is created here and never read. Validation therefore only
            ' normalises the text (compound conversion, formatting) before Command1_Click runs.
            Text32_Validating(Text32, New System.ComponentModel.CancelEventArgs())
            Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp And Not eventArgs.Control Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
        ' Ctrl+D, Shift+F11 or Shift+Space expand an "a+b" entry into one equivalent discount, but
        ' only when the multidiscount parameter is set.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F11 And eventArgs.Shift) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.Space And eventArgs.Shift) Then
            If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                scriptToSplit = Text32.Text.Trim
                OpenBrace = InStr(scriptToSplit, "+")
                If OpenBrace > 0 Then
                    dummy1 = scriptToSplit.Trim.Length
                    ' The text is split at the first plus sign. Val stops at the next non-numeric
                    ' character, so "10+5+2" gives qtyt1 = 10 and qtyt2 = 5.
                    qtyt1 = Val(Mid(scriptToSplit, 1, OpenBrace - 1))
                    qtyt2 = Val(Mid(scriptToSplit, OpenBrace + 1, dummy1))
                    damt = 100
                    damt = damt - qtyt1
                    ' The two discounts are applied one after the other to a base of 100. For
                    ' "10+5": damt = 100 − 10 = 90, then 90 − 90×5/100 = 85.5. Text32 becomes
                    ' "14.50".
                    damt = damt - ((damt * qtyt2) / 100)
                    Text32.Text = Format(Val(100 - damt), "########0.00")
                    ' Text1 keeps the compound form so it can still be shown after Text32 holds
                    ' only the combined figure.
                    Text1.Text = qtyt1.ToString.Trim & "+" & qtyt2.ToString.Trim
                    Text1.Focus()
                Else
                    scriptToSplit = Text32.Text.Trim
                    OpenBrace = InStr(scriptToSplit, "+")
                    ' Inside this Else there is no plus sign, so Text1 is always cleared here.
                    If OpenBrace = 0 Then
                        Text1.Text = ""
                    End If
                End If
            End If
        End If
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.E And eventArgs.Control) Or (eventArgs.KeyCode = System.Windows.Forms.Keys.F12 And eventArgs.Shift) Then
            Pamnt = Val(Text8.Text)
            HDiscVal = Val(Text23.Text)
            totSubtDisc = Val(Text32.Text)

            ' Converts an amount typed in Text32 into a percentage of Text8 × Text23. For example,
            ' 20 / (50 × 4) × 100 = 10, shown as "10.00". If the product is zero, Double division
            ' gives an infinite or NaN value rather than an exception.
            Disc = ((totSubtDisc / (Pamnt * HDiscVal)) * 100)
            Text32.Text = Format(Val(Disc), "########0.00##")
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.G And eventArgs.Control Then
            ' Ctrl+G replaces Text32 with whatever Sk_MrpExcludingTax returns for Text43, Text8
            ' and the current Text32 text.
            dummy = Sk_MrpExcludingTax(Val(Text43.Text), Val(Text8.Text), Text32.Text, 1)
            Text32.Text = dummy
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F And eventArgs.Control Then
            ' Ctrl+F writes the item total (Text23 × Text8) to Text9. It then puts a percentage
            ' amount into Text10.
            asQty = Val(Text23.Text) * Val(Text8.Text) 'Item Total
            asLastTotal = Val(Text32.Text)  'Total After Discount
            Text9.Text = Format(asQty, "########0.00")
            ' Text12 + Text40 − Text4, rounded to two decimals by formatting it and converting
            ' back. For example, 100 + 10 − 5 = 105.00.
            asDiscntL = CDbl(Format(Val(Text12.Text) + Val(Text40.Text) - Val(Text4.Text), "########0.00")) 'Asdiscnt is Discount On Total Value
            MisItem = Val(Text15.Text)
            ' When Text11 is zero, Text10 is set to "0.0". Otherwise Text11 is taken as a
            ' percentage of Text15 when Text15 is non-zero, or else of the sum above. For example,
            ' 12% of 105 gives "12.60".
            If Val(Text11.Text) <> 0 Then
                If MisItem = 0 Then
                    FinalAmt = (asDiscntL * (Val(Text11.Text))) / 100
                Else
                    FinalAmt = (MisItem * (Val(Text11.Text))) / 100
                End If
                Text10.Text = Format(FinalAmt, "########0.00")
            Else
                Text10.Text = "0.0"
                FinalAmt = 0
            End If
            CGST = asDiscntL - FinalAmt
            CGST = CGST + Val(Text31.Text)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.I And eventArgs.Control Then
            If Text222.Visible Then
                ' CDbl raises an error on empty or non-numeric text. Under Resume Next the whole
                ' call is then skipped and nothing is saved.
                asSaveDiscountFromInvoice(CInt(Cutting(Me.TextParty)), Val(TextPrd.AccessibleDescription), CDbl(Text222.Text), Combo9.Text, CDbl(Text223.Text), True)
            Else
                asSaveDiscountFromInvoice(CInt(Cutting(Me.TextParty)), Val(TextPrd.AccessibleDescription), CDbl(Text32.Text), Combo9.Text, 0, False)
            End If
        End If
        ' Ctrl+F5 acts only while Command2 shows "&Modify", i.e. when an existing entry is being
        ' edited.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F5 And eventArgs.Control And Command2.Text = "&Modify" Then
            Call Rk_CashDisAfterBill(Me, "TOUT")
        End If
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Space And eventArgs.Control) Then
            If Val(Text43.Text) > 0 And Val(Text8.Text) > 0 Then
                Dim asDisc As Double = 0
                ' Gives how far Text43 lies above or below Text8, as a percentage of Text8. 120
                ' against 100 gives 20.00, and 80 against 100 gives −20.00. Both values must be
                ' positive, which also rules out dividing by zero.
                asDisc = ((Val(Text43.Text) - Val(Text8.Text)) / Val(Text8.Text)) * 100
                Text32.Text = Format(Val(asDisc), "#######0.00##")
            End If
        End If
        CGST = Nothing
        FinalAmt = Nothing
        MisItem = Nothing
        asDiscntL = Nothing
        asLastTotal = Nothing
        asQty = Nothing
        dummy = Nothing
        Disc = Nothing
        totSubtDisc = Nothing
        HDiscVal = Nothing
        Pamnt = Nothing
        damt = Nothing
        qtyt2 = Nothing
        qtyt1 = Nothing
        dummy1 = Nothing
        OpenBrace = Nothing
        scriptToSplit = Nothing
        qty1 = Nothing
        qty2 = Nothing
        asFreeQty = Nothing
    End Sub
    ''' <summary>
    ''' Limits typing in Text32 to digits, backspace, minus, a decimal point and M/m. An Enter that
    ''' follows a leading M is turned into an MRP-based discount.
    ''' </summary>
    Private Sub Text32_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text32.KeyPress
        On Error Resume Next
        ' KeyF gets the Enter key before the filter below marks it as handled.
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        ' A plus sign is not in the allowed set, so a typed "+" is suppressed here.
        Select Case Asc(eventArgs.KeyChar)
            Case Asc("0") To Asc("9")
                'allow all these digits 
            Case System.Windows.Forms.Keys.Back
                'allow backspace 
            Case Asc("-")
                'allow minus sign
            Case Asc(".")
                'allow decimal point 
            Case Asc("M")
                'allow M to calculat on MRP
            Case Asc("m")
                'allow m to calculat on MRP
            Case Else
                ' Enter (13) falls into this case, so the character itself is swallowed even
                ' though KeyF has already run.
                eventArgs.Handled = True
        End Select
        If Asc(eventArgs.KeyChar) = 13 Then
            If Mid(Text32.Text.Trim, 1, 1).ToUpper = "M" Then
                ' Everything after the M goes to calculateDiscountOnMRP together with Text43 and
                ' Text8, and the result replaces the text.
                Text32.Text = calculateDiscountOnMRP(Val(Text43.Text), Val(Text8.Text), Mid(Text32.Text.Trim, 2, Text32.Text.Trim.Length))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Public because the PageDown shortcut calls it directly. It converts a compound entry, then
    ''' holds focus on invalid text or on values outside −100 to 100.
    ''' </summary>
    Public Sub Text32_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text32.Validating
        On Error Resume Next
        Dim IsInString As Integer
        Dim convertedText As String = String.Empty
        convertedText = Text32.Text.Trim
        IsInString = InStr(convertedText, "+")
        If IsInString > 0 Then
            ' The original "a+b" text is copied to Text1 before MultiDisc's figure replaces it.
            ' The assignment also raises TextChanged.
            Text1.Text = Text32.Text
            Text32.Text = MultiDisc(convertedText)
        End If
        If IsNumeric(Text32.Text) = False Then
            ' A blank box passes: IsNumeric fails but the length check stops the cancel.
            If Text32.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            ' The bounds are inclusive, so exactly 100 or −100 is accepted.
            If Val(Text32.Text) > 100 Then
                eventArgs.Cancel = True
            Else
                If Val(Text32.Text) < -100 Then
                    eventArgs.Cancel = True
                Else
                    ' Keeps two to four decimals: "12.5" becomes "12.50" and "12.34567" becomes
                    ' "12.3457".
                    Text32.Text = Format(Val(Text32.Text), "########0.00##")
                End If
            End If
        End If
        IsInString = Nothing
        convertedText = Nothing
    End Sub
#End Region

#Region "Text33"
    Private Sub Text33_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Enter
        On Error Resume Next
        Dim asLen As Integer
        asLen = Text33.Text.Trim.Length
        If asLen > 0 Then
            ' Selects from the start for the trimmed length. Typing then replaces the value,
            ' unless the text has leading spaces.
            Text33.SelectionStart = 0
            Text33.SelectionLength = asLen
        End If
        asLen = Nothing
    End Sub
    Private Sub Text33_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text33.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text33_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text33.Leave
        On Error Resume Next
        ' Each exit from Text33 hands the form to TransferOutCalTotal.
        Call TransferOutCalTotal(Me)
    End Sub
#End Region

#Region "Text35"
    Private Sub Text35_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Enter
        On Error Resume Next
        Dim asLen As Integer
        asLen = Text35.Text.Trim.Length
        If asLen > 0 Then
            Text35.SelectionStart = 0
            Text35.SelectionLength = asLen
        End If
        asLen = Nothing
    End Sub
    Private Sub Text35_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text35.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text35_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text35.Leave
        On Error Resume Next
        ' Same as Text33: leaving Text35 always calls TransferOutCalTotal.
        Call TransferOutCalTotal(Me)
    End Sub
    Private Sub Text35_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text35.Validating
        On Error Resume Next
        If IsNumeric(Text35.Text) = False Then
            ' Empty text is allowed, and any other non-numeric text keeps focus in the box.
            If Text35.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        End If
    End Sub
#End Region

#Region "Text37"   'TOUT Remarks/Narration/Note
    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.Lime
        TextSelect(Text37)
        If Text37.Text.Trim.Length = 0 Then
            ' An empty remark is prefilled from the toutremarks field of Mytable327's current
            ' record. Text the user already typed is left as it is.
            Text37.Text = Mytable327.Fields("toutremarks").Value.ToString.Trim
        End If
    End Sub
    Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown And eventArgs.Shift Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextParty.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
        ' And binds tighter than Or. The condition is therefore F2 with any modifier, Insert, or
        ' Ctrl+D. The F2-with-modifier terms are already covered by plain F2.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control Or eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt Or eventArgs.KeyCode = System.Windows.Forms.Keys.Insert Or eventArgs.KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control Then
            GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text37)
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then
            ' Shift+F2 also satisfies the test above, so GetNMaster runs first and
            ' SK_GetNarration_PMS runs after it, on the same keystroke.
            SK_GetNarration_PMS("transferout", "remarks", Text37, Len(Text37.SelectedText), 0)
        End If
    End Sub

    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
            ' Lower-case letters are upper-cased by subtracting 32 from the code: 'a' (97) becomes
            ' 'A' (65).
            eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        End If
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
#End Region

#Region "Text4"
    Private Sub Text4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.TextChanged
        On Error Resume Next
        ' Val of blank or non-numeric Text14 is 0, so no recalculation happens until Text14 holds
        ' a non-zero number.
        If Val(Text14.Text) = 0 Then Exit Sub
        Call TransferOutCalTotal(Me)
    End Sub
    Private Sub Text4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Enter
        On Error Resume Next
        Call TextSelect(Text4)
        Text4.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text4.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        ' Blank is accepted, and only non-blank non-numeric text blocks leaving the box.
        If IsNumeric(Text4.Text) = False Then
            If Text4.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True

            End If
        End If
    End Sub
#End Region

#Region "Text40"
    Private Sub Text40_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.Enter
        On Error Resume Next
        Call TextSelect(Text40)
        Text40.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text40_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text40.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text40_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text40.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text40_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text40.Leave
        On Error Resume Next
        Text40.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text40_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text40.Validating
        On Error Resume Next
        ' Same rule as Text4: blank passes, and other non-numeric text holds focus.
        If IsNumeric(Text40.Text) = False Then
            If Text40.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub
#End Region

#Region "Text41"  'MainDisc
    Private Sub Text41_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.Enter
        On Error Resume Next
        Call TextSelect(Text41)
        Text41.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text41_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text41.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text41_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text41.Leave
        On Error Resume Next
        Text41.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text41_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text41.Validating
        On Error Resume Next
        If IsNumeric(Text41.Text) = False Then
            If Text41.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        Else
            ' Negative values are rejected. Zero and above are reformatted by DecimalUpto24.
            If Val(Text41.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text41.Text = DecimalUpto24(Text41)
            End If
        End If
    End Sub
#End Region

#Region "Text42"
    Private Sub Text42_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text42.Enter
        On Error Resume Next
        Call TextSelect(Text42)
        Text42.BackColor = System.Drawing.Color.Lime
        ' Text19 is reset to "0" on every entry into Text42.
        Text19.Text = "0"
    End Sub
    Private Sub Text42_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text42.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
    End Sub
    Private Sub Text42_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text42.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Clearing the flag before running the scheme stops the Leave that follows Enter from
            ' running it a second time.
            asCheckSchemeOnLostFocus = False
            asCheckAndCalulateSchemeTout()
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    Private Sub Text42_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text42.Leave
        On Error Resume Next
        Text42.BackColor = System.Drawing.Color.White
        ' Runs the scheme only when Enter did not already run it, then sets the flag back to True
        ' for the next visit.
        If asCheckSchemeOnLostFocus = True Then
            asCheckAndCalulateSchemeTout()
        End If
        asCheckSchemeOnLostFocus = True
    End Sub
#End Region

#Region "Text43"
    Private Sub Text43_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Enter
        On Error Resume Next
        Call TextSelect(Text43)
        ' Resets InsertKeyPressedOnProductBrowser to 0 each time Text43 gets focus.
        InsertKeyPressedOnProductBrowser = 0
        Text43.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text43_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text43.KeyDown
        On Error Resume Next
        If (eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D) Or (eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.F11) Then
            ' Ctrl+D or Shift+F11 hand the whole form to MrpToOtherRateTransferOut.
            MrpToOtherRateTransferOut(Me)
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown And eventArgs.Shift Then
            Command1.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
        ' Every key reaches asCreateBatchTOUT. CShort of the Shift flag gives −1 when Shift is
        ' held and 0 when it is not.
        asCreateBatchTOUT(CShort(eventArgs.Shift), eventArgs.KeyCode, True)
    End Sub
    Private Sub Text43_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        ' A null character is swallowed, and all other keys pass through unchanged.
        If Asc(eventArgs.KeyChar) = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Text43_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Leave
        On Error Resume Next
        Text43.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text43_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        On Error Resume Next
        If IsNumeric(Text43.Text) = False Then
            If Text43.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            ' Blank passes and negative values hold focus. Valid input is shown with exactly two
            ' decimals, for example "45" becomes "45.00".
            If Val(Text43.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text43.Text = Format(Val(Text43.Text), "########0.00")
            End If
        End If
    End Sub
#End Region

#Region "Text45"
    Private Sub Text45_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text45.Enter
        On Error Resume Next
        ' pmsStopRepeatedExecutionDoubleType is called before the text is selected and
        ' highlighted.
        pmsStopRepeatedExecutionDoubleType(Text45, True, False)
        Call TextSelect(Text45)
        Text45.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text45_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text45.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown And Not eventArgs.Control Then
            ' Mirrors Text32: runs Text45's validating handler with a throwaway CancelEventArgs,
            ' then Command1_Click. PageUp returns focus to TextPrd.
            Text45_Validating(Text45, New System.ComponentModel.CancelEventArgs())
            Command1_Click(Command1, New System.EventArgs())
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp And Not eventArgs.Control Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
    End Sub

#End Region
#End Region
End Class
