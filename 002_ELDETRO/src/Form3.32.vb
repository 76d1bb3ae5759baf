' Handles keyboard, focus, hover and validation events for an indexed group of discount boxes and
' for an inclusive-discount box on Form3. Boxes 0 to 3 take discount amounts. Each one feeds the
' percent box four places higher (0 to 4, 1 to 5, 2 to 6, 3 to 7), turning the amount into a
' percentage of Text8 times Text23. Percent boxes 4 to 7 are range-checked and then combined by
' dmCalculateMultiDiscountBasedOnPlan into Text32, after which DistributionCalTotal is called with
' the form. The inclusive-discount box rewrites Text8 from a stored base rate, Combo10's tax plan
' and Text43, and every handler runs under On Error Resume Next, so a failing statement is skipped
' and the handler carries on.
Imports DateFormatDll

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

#Region "Events"

    ''' <summary>
    ''' The percent-box block (4 to 7) and the amount-box block (0 to 3) act independently, while
    ''' Down is handled for any index. Some key tests overlap: Ctrl+Space also passes the plain
    ''' Space test, and Ctrl+Shift+F5 passes both F5 tests, so both branches run in order.
    ''' </summary>
    Private Sub txtDiscCommon_KeyDown(ByVal eventSender As Object, ByVal e As Windows.Forms.KeyEventArgs) Handles txtDiscCommon.KeyDown
        On Error Resume Next
        Dim Index As Short = txtDiscCommon.GetIndex(eventSender)

        Dim X1 As Double
        Dim Y1 As Double
        Dim Z1 As Double
        Dim A1 As Double = 0
        If Index = 4 Or Index = 5 Or Index = 6 Or Index = 7 Then
            ' Home jumps to txtDiscCode and records the originating index in its Tag.
            If e.KeyCode = Keys.Home Then
                txtDiscCode.Focus()
                txtDiscCode.Tag = Index
            End If
            ' Space treats the box's number as a total amount and replaces it with its percentage
            ' of Text8 times Text23. For example, 15 with Text8 200 and Text23 3 gives 15/600*100,
            ' shown as "2.50", because the format keeps two to four decimals.
            If e.KeyCode = Keys.Space Then
                Y1 = Val(Text8.Text)
                X1 = Val(Text23.Text)
                Z1 = Val(txtDiscCommon(Index).Text)
                A1 = (Z1 / (Y1 * X1)) * 100
                txtDiscCommon(Index).Text = Format(A1, "########0.00##")
            End If
            If e.KeyCode = Keys.PageUp Then
                TextPrd.Focus()
            End If
            If e.KeyCode = Keys.PageDown Then
                ' The Cancel flag set by the validation call is not examined, so Command1_Click
                ' runs whether or not the value passed.
                txtDiscCommon_Validating(txtDiscCommon.Item(Index), New System.ComponentModel.CancelEventArgs())
                Command1_Click(Command1, New System.EventArgs())
            End If
            ' Up goes to the amount box four places lower when it is visible; otherwise Keyb
            ' handles the key.
            If e.KeyCode = System.Windows.Forms.Keys.Up Then
                If Index = 4 Then
                    If txtDiscCommon(0).Visible = True Then txtDiscCommon(0).Focus() Else Keyb(e)
                ElseIf Index = 5 Then
                    If txtDiscCommon(1).Visible = True Then txtDiscCommon(1).Focus() Else Keyb(e)
                ElseIf Index = 6 Then
                    If txtDiscCommon(2).Visible = True Then txtDiscCommon(2).Focus() Else Keyb(e)
                ElseIf Index = 7 Then
                    If txtDiscCommon(3).Visible = True Then txtDiscCommon(3).Focus() Else Keyb(e)
                End If
            End If
            ' Ctrl+F5 recomputes Text32 from the four percent boxes and then runs
            ' DistributionCalTotal and CashDisAfterBill, the first two in the same order the Leave
            ' handler uses.
            If e.KeyCode = Keys.F5 And e.Control = True Then
                Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, CDbl(Val(txtDiscCommon(4).Text)), CDbl(Val(txtDiscCommon(5).Text)), CDbl(Val(txtDiscCommon(6).Text)), CDbl(Val(txtDiscCommon(7).Text)))
                Call DistributionCalTotal(Me)
                Call CashDisAfterBill(Me)
            End If
            ' Shift+F5 passes only the current box to CashDisAfterBillFormSingle.
            If e.KeyCode = Keys.F5 And e.Shift = True Then
                Call CashDisAfterBillFormSingle(Me, txtDiscCommon(Index), 1)
            End If
            If (e.KeyCode = Keys.D And e.Control = True) Or (e.KeyCode = Keys.F11) Then
                ' Ctrl+D or F11 applies MultiDisc to the trimmed text only when the setting record
                ' has multidiscount non-zero or BookMultiDiscount true.
                If pms.Mytable328.Fields("multidiscount").Value <> 0 Or pms.Mytable328.Fields("BookMultiDiscount").Value = True Then
                    Dim y3, X3
                    X3 = LTrim(RTrim(txtDiscCommon(Index).Text))
                    y3 = X3
                    txtDiscCommon(Index).Text = CStr(MultiDisc(X3))
                End If
            End If
            If e.KeyCode = Keys.I And e.Control = True Then
                If txtDiscCommon(Index).Visible = True Then
                    asSaveDiscountFromInvoice(CInt(txtPcode.Text), CInt(Val(TextPrd.AccessibleDescription)), CDbl(txtDiscCommon(4).Text), Combo9.Text, CDbl(txtDiscCommon(5).Text), True)
                Else
                    asSaveDiscountFromInvoice(CInt(txtPcode.Text), CInt(Val(TextPrd.AccessibleDescription)), CDbl(Text32.Text), Combo9.Text, 0, False)
                End If
            End If
            ' This runs after the plain Space branch has already converted the box. It overwrites
            ' the box with (Text43 - Text8) / Text8 * 100 only when both are positive, e.g. Text43
            ' 120 and Text8 100 give "20.00"; otherwise the Space conversion stays.
            If e.KeyCode = Keys.Space And e.Control = True Then
                If Val(Text43.Text) > 0 And Val(Text8.Text) > 0 Then
                    A1 = 0
                    A1 = (((Val(Text43.Text)) - (Val(Text8.Text))) / Val(Text8.Text)) * 100
                    txtDiscCommon(Index).Text = Format(A1, "#######0.00##")
                End If
            End If
            ' Ctrl+F treats the number as a per-unit amount. Multiplying by Text23 and then
            ' dividing by Text8 times Text23 leaves value/Text8*100, e.g. 5 with Text8 200 gives
            ' "2.50".
            If e.KeyCode = Keys.F And e.Control = True Then
                Y1 = Val(Text8.Text)
                X1 = Val(Text23.Text)
                Z1 = Val(txtDiscCommon(Index).Text)
                Z1 = Z1 * X1
                A1 = (Z1 / (Y1 * X1)) * 100
                txtDiscCommon(Index).Text = Format(A1, "########0.00##")
            End If
        End If

        ' Down moves from each amount box to its paired percent box; for other indexes it does
        ' nothing.
        If e.KeyCode = Keys.Down Then
            If Index = 0 Then txtDiscCommon(4).Focus()
            If Index = 1 Then txtDiscCommon(5).Focus()
            If Index = 2 Then txtDiscCommon(6).Focus()
            If Index = 3 Then txtDiscCommon(7).Focus()
        End If

        Dim X0 As Boolean
        Dim X As Integer
        X0 = False
        If Index = 0 Or Index = 1 Or Index = 2 Or Index = 3 Then
            If e.KeyCode = Keys.Home Then
                txtDiscCode.Focus()
                txtDiscCode.Tag = Index
            End If

            ' The Shift conversions run only when the amount box holds a non-zero number; X0
            ' records that one of them produced A1.
            If Val(txtDiscCommon(Index).Text) <> 0 Then
                ' Shift+3 scales the per-unit amount by Text23 before Sk_RateWithoutTax_250310
                ' adjusts it with Combo10's plan and Text43, then takes the percentage of Text8
                ' times Text23.
                If e.Shift = True And e.KeyCode = Keys.D3 Then 'Rate After Tax without Inc. Tax
                    Y1 = Val(Text8.Text)
                    X1 = Val(Text23.Text)
                    X = CInt(Index)
                    Z1 = Val(txtDiscCommon(Index).Text)
                    Z1 = Sk_RateWithoutTax_250310((Z1 * X1), Combo10.Text, Val(Text43.Text))
                    Z1 = Val(Z1)
                    A1 = (Z1 / (Y1 * X1)) * 100
                    X0 = True
                End If

                ' Shift+4 passes the amount unscaled, treating it as a total.
                If e.Shift = True And e.KeyCode = Keys.D4 Then 'Rate After Tax With Inc. Tax
                    Z1 = Sk_RateWithoutTax_250310(Val(txtDiscCommon(Index).Text), Combo10.Text, Val(Text43.Text))
                    Y1 = Val(Text8.Text)
                    X1 = Val(Text23.Text)
                    Z1 = Val(Z1)
                    A1 = (Z1 / (Y1 * X1)) * 100
                    X0 = True
                End If

                ' Shift+1 reads a per-unit amount: 5 with Text8 200 and Text23 3 gives 15/600*100
                ' = 2.5.
                If e.Shift = True And e.KeyCode = Keys.D1 Then
                    Y1 = Val(Text8.Text)
                    X1 = Val(Text23.Text)
                    Z1 = Val(txtDiscCommon(Index).Text)
                    Z1 = Z1 * X1
                    A1 = (Z1 / (Y1 * X1)) * 100
                    X0 = True
                End If

                ' Shift+2 reads a total amount: 15 with Text8 200 and Text23 3 also gives 2.5.
                If e.Shift = True And e.KeyCode = Keys.D2 Then
                    Y1 = Val(Text8.Text)
                    X1 = Val(Text23.Text)
                    Z1 = Val(txtDiscCommon(Index).Text)
                    A1 = (Z1 / (Y1 * X1)) * 100
                    X0 = True
                End If

                ' The result lands in the percent box at Index + 4, leaving the amount box
                ' unchanged.
                If X0 = True Then
                    If Index = 0 Then
                        txtDiscCommon(4).Text = Format(A1, "########0.00##")
                    Else
                        If Index = 1 Then
                            txtDiscCommon(5).Text = Format(A1, "########0.00##")
                        Else
                            If Index = 2 Then
                                txtDiscCommon(6).Text = Format(A1, "########0.00##")
                            Else
                                If Index = 3 Then
                                    txtDiscCommon(7).Text = Format(A1, "########0.00##")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Up from box 0 leaves the group for Text19. From boxes 1 to 3 it goes to the percent box
        ' of the previous pair (Index + 3) when visible, otherwise Keyb handles it.
        If e.KeyCode = System.Windows.Forms.Keys.Up Then
            If Index = 0 Then
                Text19.Focus()
            Else
                If Index = 1 Then
                    If txtDiscCommon(4).Visible = True Then txtDiscCommon(4).Focus() Else Keyb(e)
                ElseIf Index = 2 Then
                    If txtDiscCommon(5).Visible = True Then txtDiscCommon(5).Focus() Else Keyb(e)
                ElseIf Index = 3 Then
                    If txtDiscCommon(6).Visible = True Then txtDiscCommon(6).Focus() Else Keyb(e)
                End If
            End If
        End If

        ' Tab only shows a hint, and only for boxes 4 and 7.
        If e.KeyCode = Keys.Tab Then
            If Index = 4 Or Index = 7 Then MessageBox.Show("Please press Enter for move forward OR press KeyUp to go back.")
        End If
    End Sub

    Private Sub txtDiscCommon_KeyUp(ByVal eventSender As Object, ByVal e As Windows.Forms.KeyEventArgs) Handles txtDiscCommon.KeyUp
        On Error Resume Next
        Dim Index As Short = txtDiscCommon.GetIndex(eventSender)
    End Sub

    ' As Form1101's (Transfer Out): only digits, Back, '-', '.' and 'M' pass; Enter works out an
    ' "M" (or discount code 5) entry on the MRP and moves to the next visible percent box.
    Private Sub txtDiscCommon_KeyPress(ByVal eventSender As Object, ByVal e As Windows.Forms.KeyPressEventArgs) Handles txtDiscCommon.KeyPress
        On Error Resume Next
        Dim Index As Short = txtDiscCommon.GetIndex(eventSender)
        Dim KeyAscii As Short = Asc(e.KeyChar)
        Select Case KeyAscii
            ' Keys.D0 to D9 coincide with the character codes of the digits, which is why Keys
            ' members work as KeyAscii values here; 109 also lets a lowercase 'm' through.
            Case System.Windows.Forms.Keys.D0 To System.Windows.Forms.Keys.D9, System.Windows.Forms.Keys.Back, 45, 46, 77, 109
            Case Else
                e.Handled = True
        End Select
        ' Enter (13) is not in the allowed list, so its keystroke is already marked handled when
        ' the conversion below runs.
        If KeyAscii <> 13 Then Exit Sub
        Select Case Index
            Case 4, 5, 6, 7
                ' For "M10" the "M" is dropped and Val("10") = 10 is passed with Text43 and Text8.
                ' With no prefix, discount code 5 converts the plain number the same way.
                If Mid(Trim(txtDiscCommon(Index).Text), 1, 1).ToUpper = "M" Then
                    txtDiscCommon(Index).Text = calculateDiscountOnMRP(Val(Text43.Text), Val(Text8.Text), Val(Mid(Trim(txtDiscCommon(Index).Text), 2, Trim(txtDiscCommon(Index).Text).Length)))
                ElseIf Val(txtDiscCode.Text) = 5 Then
                    txtDiscCommon(Index).Text = calculateDiscountOnMRP(Val(Text43.Text), Val(Text8.Text), Val(txtDiscCommon(Index).Text))
                End If
                ' Index < 7 keeps Index + 1 within the group; an invisible next box leaves focus
                ' where it is.
                If Index < 7 AndAlso txtDiscCommon(Index + 1).Visible Then
                    txtDiscCommon(Index + 1).Focus()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Clears a stale percentage, validates and normalises percent boxes, and converts amount boxes
    ''' according to txtDiscCode. It then recomputes Text32 and calls DistributionCalTotal.
    ''' </summary>
    Public Sub txtDiscCommon_Leave(ByVal eventSender As Object, ByVal e As System.EventArgs) Handles txtDiscCommon.Leave
        On Error Resume Next
        Dim Index As Short = txtDiscCommon.GetIndex(eventSender)
        ' When an amount box had a non-zero Tag and is now zero or blank, the Tag is cleared and
        ' its paired percent box is reset, the integer 0 becoming "0".
        If Index = 0 Or Index = 1 Or Index = 2 Or Index = 3 Then
            If Not txtDiscCommon(Index).Tag Is Nothing Then
                If Val(txtDiscCommon(Index).Tag) <> 0 And Val(txtDiscCommon(Index).Text) = 0 Then
                    txtDiscCommon(Index).Tag = ""
                    txtDiscCommon(Index + 4).Text = 0
                End If
            End If
        End If
        txtDiscCommon(Index).BackColor = System.Drawing.Color.White
        ' When pmsStopRepeatedExecutionDoubleType returns True, the whole recalculation below,
        ' including Text32, is skipped.
        If pmsStopRepeatedExecutionDoubleType(txtDiscCommon(Index), False, True) Then Exit Sub

        If Index = 4 Or Index = 5 Or Index = 6 Or Index = 7 Then
            ' TabStop is cleared unless saleStopOnDiscount is set.
            If saleStopOnDiscount = False And txtDiscCommon(Index).TabStop = True Then txtDiscCommon(Index).TabStop = False
            If IsNumeric(txtDiscCommon(Index).Text) = False Then
                If Len(LTrim(RTrim(txtDiscCommon(Index).Text))) > 0 Then
                    MsgBox("Please Insert Numeric Value")
                    txtDiscCommon(Index).Focus()
                End If
            Else
                ' Values above 100 or below -100 get a message and focus back, but the text is
                ' still normalised below.
                If Val(txtDiscCommon(Index).Text) > 100 Then
                    MsgBox("Please Insert Num between 1 To 100 ")
                    txtDiscCommon(Index).Focus()
                Else
                    If Val(txtDiscCommon(Index).Text) < (-100) Then
                        MsgBox("Please Insert Num between -1 To -100 ")
                        txtDiscCommon(Index).Focus()
                    Else
                    End If
                End If
            End If
            ' Rewrites the text as Val's number: blank becomes "0", "5.50" becomes "5.5" and
            ' "12abc" becomes "12".
            txtDiscCommon(Index).Text = Val(txtDiscCommon(Index).Text).ToString
        End If

        Dim Z1 As Double

        Dim A1 As Double
        Dim Mul As Double
        Dim qty As Double
        Dim cq As Double

        If Index = 0 Or Index = 1 Or Index = 2 Or Index = 3 Then
            If IsNumeric(txtDiscCommon(Index).Text) = False Then
                If txtDiscCommon(Index).Text.Trim.Length > 0 Then
                    MsgBox("Please Enter Numeric Value")
                    txtDiscCommon(Index).Focus()
                End If
            Else
                ' Conversion happens only when both the amount and txtDiscCode are non-zero. Codes
                ' 1 to 4 match Shift+1 to Shift+4 in KeyDown; any other non-zero code leaves A1 at
                ' 0 and writes "0.00" to the paired percent box.
                If Val(txtDiscCommon(Index).Text) <> 0 And Val(txtDiscCode.Text) <> 0 Then
                    If Val(txtDiscCode.Text) = 3 Then
                        qty = Val(Text8.Text)
                        cq = Val(Text23.Text)
                        Dim X As Integer
                        X = CInt(Index)
                        Mul = Val(txtDiscCommon(Index).Text)
                        Z1 = Sk_RateWithoutTax_250310((Mul * cq), Combo10.Text, Val(Text43.Text))
                        Z1 = Val(Z1)
                        A1 = (Z1 / (qty * cq)) * 100
                    End If
                    If Val(txtDiscCode.Text) = 4 Then 'Rate After Tax With Inc. Tax
                        Z1 = Sk_RateWithoutTax_250310(Val(txtDiscCommon(Index).Text), Combo10.Text, Val(Text43.Text))
                        qty = Val(Text8.Text)
                        cq = Val(Text23.Text)
                        Mul = Val(Z1)
                        A1 = (Mul / (qty * cq)) * 100
                    End If
                    If Val(txtDiscCode.Text) = 1 Then
                        qty = Val(Text8.Text)
                        cq = Val(Text23.Text)
                        Mul = Val(txtDiscCommon(Index).Text)
                        Mul = Mul * cq
                        A1 = (Mul / (qty * cq)) * 100
                    End If
                    If Val(txtDiscCode.Text) = 2 Then
                        qty = Val(Text8.Text)
                        cq = Val(Text23.Text)
                        Mul = Val(txtDiscCommon(Index).Text)
                        A1 = (Mul / (qty * cq)) * 100
                    End If
                    If Index = 0 Then
                        txtDiscCommon(4).Text = Format(A1, "########0.00##")
                    Else
                        If Index = 1 Then
                            txtDiscCommon(5).Text = Format(A1, "########0.00##")
                        Else
                            If Index = 2 Then
                                txtDiscCommon(6).Text = Format(A1, "########0.00##")
                            Else
                                If Index = 3 Then
                                    txtDiscCommon(7).Text = Format(A1, "########0.00##")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Runs on each Leave that gets past the repeat check, so Text32 follows the four percent
        ' boxes after focus leaves a box.
        Text32.Text = dmCalculateMultiDiscountBasedOnPlan(Me, txtSalePlan.Text, CDbl(Val(txtDiscCommon(4).Text)), CDbl(Val(txtDiscCommon(5).Text)), CDbl(Val(txtDiscCommon(6).Text)), CDbl(Val(txtDiscCommon(7).Text)))
        Call DistributionCalTotal(Me)
    End Sub

    ''' <summary>
    ''' This handler is wired to MouseHover. Index 8 gets the multi-discount tip, but DiscNum stays
    ''' 0 for it, so its text reads "Multi Discount0".
    ''' </summary>
    Private Sub txtDiscCommon_MouseMove(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtDiscCommon.MouseHover
        On Error Resume Next
        Dim Index As Short = txtDiscCommon.GetIndex(eventSender)
        Dim toolStr As String
        Dim DiscNum As Short
        If Index = 4 Then
            DiscNum = 1
        ElseIf Index = 5 Then
            DiscNum = 2
        ElseIf Index = 6 Then
            DiscNum = 3
        ElseIf Index = 7 Then
            DiscNum = 4
        End If

        If Index = 4 Or Index = 5 Or Index = 6 Or Index = 7 Or Index = 8 Then
            ' RemoveAll clears the tips of every control on ToolTip1 before the percent-box tip is
            ' set; the amount-box tips below are set without clearing.
            ToolTip1.RemoveAll()
            toolStr = "Multi Discount" & CStr(DiscNum) & " percentage. " & Chr(13) & "1. From The Master Or User Can Modify. (For Discount See The Discount Master)." & Chr(13) & "2. Press CTRL+Sapcebar to generate Discount % of MRP-Sale Rate." & Chr(13) & Chr(13) & "Note: " & txtDiscCommon(Index).AccessibleDescription
            Call ToolTip1.SetToolTip(txtDiscCommon(Index), toolStr)
        End If

        If Index = 0 Or Index = 1 Or Index = 2 Or Index = 3 Then
            toolStr = "1.Press Shift+1 to calculate discount rupees/qty." & Chr(13) & "2.Press Shift+2 to calculate discount rupees." & Chr(13) & "3.Press Shift+3 to calculate discount after Tax/qty." & Chr(13) & "4.Press Shift+4 to calculate discount after Tax."
            Call ToolTip1.SetToolTip(txtDiscCommon(Index), toolStr)
        End If
    End Sub

    ''' <summary>
    ''' Keeps focus in a discount box by setting Cancel. Percent boxes reject non-numeric non-blank
    ''' text and values outside -100 to 100, while amount boxes reject only non-numeric non-blank
    ''' text, and blank text passes. While isFormClosing is set nothing is checked, so closing isn't
    ''' blocked.
    ''' </summary>
    Public Sub txtDiscCommon_Validating(ByVal eventSender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDiscCommon.Validating
        On Error Resume Next
        Dim Index As Short = txtDiscCommon.GetIndex(eventSender)
        If isFormClosing Then
            e.Cancel = False
            Exit Sub
        End If

        If Index = 4 Or Index = 5 Or Index = 6 Or Index = 7 Then
            If IsNumeric(txtDiscCommon(Index).Text) = False Then
                If txtDiscCommon(Index).Text.Trim.Length > 0 Then
                    e.Cancel = True
                End If
            Else
                If Val(txtDiscCommon(Index).Text) < (-100) Or Val(txtDiscCommon(Index).Text) > 100 Then
                    e.Cancel = True
                End If
            End If
        End If

        If Index = 0 Or Index = 1 Or Index = 2 Or Index = 3 Then
            If IsNumeric(txtDiscCommon(Index).Text) = False Then
                If txtDiscCommon(Index).Text.Trim.Length > 0 Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub
    Private Sub txtDoInclusiveDiscount_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtDoInclusiveDiscount.Enter
        On Error Resume Next
        txtDoInclusiveDiscount.SelectAll()
    End Sub
    ''' <summary>
    ''' PageDown runs Command1_Click, and every key goes on to Keyb before the rate recalculation is
    ''' considered.
    ''' </summary>
    Private Sub txtDoInclusiveDiscount_KeyDown(ByVal eventSender As Object, ByVal e As Windows.Forms.KeyEventArgs) Handles txtDoInclusiveDiscount.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.PageDown Then
            Command1_Click(Command1, New System.EventArgs())
        End If
        Keyb(e)
        Dim rate As Double
        Dim qty As Double
        Dim cQty As Double
        Dim taxplanname As String
        Dim tr As New ADODB.Recordset
        ' Ctrl+E, F12 or Space rewrites Text8 through the inclusive-after-discount calculation,
        ' but only while Text8 is editable.
        If (e.Control = True And e.KeyCode = Keys.E) Or e.KeyCode = Keys.F12 Or e.KeyCode = Keys.Space Then
            If Text8.ReadOnly = False Then
                ' txtCommon(2).Tag = 1 marks that a base rate was already taken. On the first run
                ' Text8 is copied silently into txtCommon(2) and Text8.Tag; afterwards a differing
                ' Text8 prompts first, with No as the default.
                If Val(txtCommon(2).Tag) = 1 Then
                    If Val(Text8.Text) <> Val(txtCommon(2).Text) Then
                        Dim msg As String = "Original Sale Rate is : " & txtCommon(2).Text & "." & Chr(13) & "Do you want to use New/Current/Changed/Entered Rate: " & Text8.Text & "  ?"
                        If MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Change Invoice Rate") = MsgBoxResult.Yes Then
                            txtCommon(2).Text = Text8.Text
                            Text8.Tag = Text8.Text
                        End If
                    End If
                Else
                    txtCommon(2).Text = Text8.Text
                    Text8.Tag = Text8.Text
                End If
                ' Trimming would move the caret, so its position is saved and restored.
                Dim intLength As Short = txtDoInclusiveDiscount.SelectionStart
                txtDoInclusiveDiscount.Text = Trim(txtDoInclusiveDiscount.Text)
                txtDoInclusiveDiscount.SelectionStart = intLength

                taxplanname = Combo10.Text
                If taxplanname = "" Then MsgBox("First Select The Tax Plan") : Exit Sub
                If TextPrd.Text = "" Then MsgBox("First Select The Product") : Exit Sub

                ' Starting from Text8.Tag rather than Text8.Text makes repeated presses recompute
                ' from the same base instead of the already rewritten Text8, unless the prompt
                ' above was answered Yes.
                If Val(Text8.Tag) > 0 Then
                    qty = Val(Text8.Tag)
                Else
                    qty = Val(Text8.Text)
                End If

                txtCommon(2).Tag = 1
                cQty = Val(Text43.Text)
                If qty > 0 Then
                    rate = qty
                    Dim qq As Short = 0
                    ' The filter already requires FIELDVALUE1 = 1, so any matching row switches
                    ' the recalculation on; with no row, Text8 is left unchanged.
                    Dim r() As DataRow = GetParameter2DataTable("fieldname1='SHOWINCAFTERDISCOUNT' AND FIELDVALUE1=1", False, 0, False)
                    qq = r.Length
                    Dim isIncludeTaxAfterDiscount As Short = 0
                    If qq > 0 Then
                        isIncludeTaxAfterDiscount = r(0)("fieldvalue1")
                    End If
                    If isIncludeTaxAfterDiscount = 1 Then
                        ' Uses Combo10's tax plan, Text43 and the trimmed discount, and the result
                        ' is formatted by pms.DecimalUpto24Num.
                        rate = Sk_RateWithoutTax_250310_InclusiveAfterDiscount(rate, taxplanname, cQty, Val(txtDoInclusiveDiscount.Text))
                        Text8.Text = pms.DecimalUpto24Num(rate)
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub txtDoInclusiveDiscount_KeyPress(ByVal eventSender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDoInclusiveDiscount.KeyPress
        On Error Resume Next
        ' Each typed character passes through KeyValidateSpecialChar, then KeyValidate, before
        ' KeyF sees it.
        e.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidateSpecialChar(Asc(e.KeyChar)))
        e.KeyChar = Chr(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(e.KeyChar)))
        KeyF(e)
    End Sub

#End Region

End Class
