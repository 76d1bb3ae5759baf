' Keyboard and validation handlers for a set of entry boxes on the form, mostly the quantity box
' Text23, the amount boxes Text24 and Text31 and the discount box Text32. Text23 accepts letter
' prefixes: "O" sets an order quantity, while "A" and "N" turn an amount into a quantity through
' the two private helpers. A comma appends a scheme string and Escape strips it again. Edits to
' Text24 and Text31 feed DistributionCalTotal(Me), and settings read from pms.Mytable328 decide
' which branch each key takes. Entry handlers paint a box lime and leave handlers restore white.
Imports System.Math
Imports DateFormatDll.Module1
Imports ADODB
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports DAO = Microsoft.Office.Interop.Access.Dao
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its TabStop is tested before the tab stops of txtDiscCommon(4) to (7) are cleared in
    ''' Text23_KeyPress.
    ''' </summary>
    Public WithEvents _txtDiscCommon_4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' When checked, the multi-discount panel opens with focus on txtDiscCommon(0) instead of
    ''' txtDiscCommon(4).
    ''' </summary>
    Public WithEvents FirstFocusOnConv1MultiDiscountToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Shows the order quantity typed as "O&lt;number&gt;" in Text23.
    ''' </summary>
    Public WithEvents lblOrderQty As System.Windows.Forms.Label

    Private Sub Text23_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        ' After KeyValidateSpecialChar and the two letter filters below, the only letters left are
        ' A, N and O in either case. These are the prefixes used by the Enter, Validating and
        ' helper code.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        ' Chr(68) and Chr(100) are "D" and "d". Setting KeyChar to Chr(0) cancels the key.
        If eventArgs.KeyChar = Chr(68) Or eventArgs.KeyChar = Chr(100) Then
            eventArgs.KeyChar = Chr(0)
        End If
        ' Blocks B–M, P–Z, b–m and p–z, leaving A, N and O as the only letters allowed.
        If (eventArgs.KeyChar >= Chr(66) And eventArgs.KeyChar <= Chr(77)) Or (eventArgs.KeyChar >= Chr(80) And eventArgs.KeyChar <= Chr(90)) Or (eventArgs.KeyChar >= Chr(98) And eventArgs.KeyChar <= Chr(109)) Or (eventArgs.KeyChar >= Chr(112) And eventArgs.KeyChar <= Chr(122)) Then
            eventArgs.KeyChar = Chr(0)
        End If
        KeyAscii = Asc(eventArgs.KeyChar)
        asBlockCalcSign(KeyAscii)
        If eventArgs.KeyChar = Chr(13) Then
            ' ToUpper makes "o12" and "O12" both count as an order-quantity entry.
            If (Mid(Text23.Text, 1, 1)).ToUpper = "O" Then
                ' Val reads everything after the prefix. "O12" gives 12, while "O" or "Ox" gives 0
                ' and falls through to normal Enter handling.
                Dim OrdQty As Double : OrdQty = Val(Mid(Text23.Text, 2, Text23.Text.Length + 1))
                ' On a single-line If every colon-joined statement is conditional, so the label,
                ' the scheme change, the move and the early exit only happen when the quantity is
                ' positive.
                If OrdQty > 0 Then lblOrderQty.Text = OrdQty : DistributionSchemeChangeOrder(Me, OrdQty) : KeyF(eventArgs) : Exit Sub
            End If


            ' With automatic scheme sale on (-1), a non-blank Text42 and zero in both Text41 and
            ' Text21, Enter does not advance. Focus goes to Text42 instead.
            If pms.Mytable328.Fields("SchemeAutoSale").Value = -1 And Len(LTrim(RTrim(Text42.Text))) > 0 And Val(Text41.Text) = 0 And (pms.Mytable328.Fields("SchemeAutoSale").Value = -1 And Val(Text21.Text) = 0) Then
                If (pms.Mytable328.Fields("SchemeAutoSale").Value = False) Then
                    If Len(LTrim(RTrim(Text42.Text))) > 0 Then Text42.SelectionStart = 0 : Text42.SelectionLength = Len(LTrim(RTrim(Text42.Text)))
                    ' All three statements after Then run only when Text41 is positive. The value
                    ' moves into Text8 and both Text41 and Text42 are cleared.
                    If Val(Text41.Text) > 0 Then Text8.Text = Val(Text41.Text).ToString : Text41.Text = "" : Text42.Text = ""
                    Text19.Text = 0
                    Text42.Focus()
                    q1 = 1
                End If
                Text42.Focus()
            ElseIf Text19.TabStop = False And Text45.TabStop = False Then
                If pms.Mytable328.Fields("multidiscount").Value <> 0 Then
                    ' Without stop-on-discount, discount boxes 4 to 7 are removed from the tab
                    ' order so that tabbing skips them.
                    If saleStopOnDiscount = False And _txtDiscCommon_4.TabStop = True Then txtDiscCommon(4).TabStop = False : txtDiscCommon(5).TabStop = False : txtDiscCommon(6).TabStop = False : txtDiscCommon(7).TabStop = False
                    ' Both screen modes place Frame1(3) the same way. Its Y is 48 when
                    ' salespersonshow is 2 and 80 when it is -1 or 1, and any other value leaves
                    ' the frame where it is.
                    If pms.PMSFullScreen = False Then
                        If pms.Mytable328.Fields("salespersonshow").Value = 2 Then
                            Frame1(3).Location = New System.Drawing.Point(Text45.Location.X, 48)

                        ElseIf (pms.Mytable328.Fields("salespersonshow").Value = -1 Or pms.Mytable328.Fields("salespersonshow").Value = 1) Then
                            Frame1(3).Location = New System.Drawing.Point(Text45.Location.X, 80)
                        End If
                    Else
                        If pms.Mytable328.Fields("salespersonshow").Value = 2 Then
                            Frame1(3).Location = New System.Drawing.Point(Text45.Location.X, 48)

                        ElseIf (pms.Mytable328.Fields("salespersonshow").Value = -1 Or pms.Mytable328.Fields("salespersonshow").Value = 1) Then
                            Frame1(3).Location = New System.Drawing.Point(Text45.Location.X, 80)
                        End If
                    End If
                    Frame1(2).Visible = True
                    Frame1(3).Visible = True
                    Frame1(3).BringToFront()
                    ' Focus enters the panel only when saleStopOnDiscount is set. Otherwise the
                    ' panel is shown and KeyF moves on as usual.
                    If saleStopOnDiscount = True Then
                        If FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked Then
                            txtDiscCommon(0).Focus()
                        Else
                            txtDiscCommon(4).Focus()
                        End If

                    Else
                        KeyF(eventArgs)
                    End If
                Else
                    KeyF(eventArgs)
                End If
            Else
                KeyF(eventArgs)
            End If
        End If
        ' Chr(44) is a comma. It requests the scheme for the current product and batch and writes
        ' it after the quantity.
        If eventArgs.KeyChar = Chr(44) Then
            Dim str_prv As String : Dim str_bch As String = ""
            str_prv = Text23.Text
            Dim Free As Integer
            ' Free is passed to Sk_ProductScheme as 1 when fractional free calculation is enabled,
            ' otherwise 0.
            If pms.Mytable328.Fields("freecalculationinfraction").Value = True Then Free = 1 Else Free = 0
            ' When AutoSchemeSaleFrom is 2 the scheme comes from Sk_ProductScheme. Any other value
            ' reads the scheme column of the stock row that matches the product number and batch.
            If pms.Mytable328.Fields("AutoSchemeSaleFrom").Value = 2 Then
                Dim PrdAutoSchemeSale As Long = Val(TextPrd.AccessibleDescription)
                Dim Autoschemerate As Double
                str_bch = Sk_ProductScheme(PrdAutoSchemeSale, Autoschemerate, CDate(Text6.Text), Free, 1, txtPcode.Text)
            ElseIf pms.Mytable328.Fields("AutoSchemeSaleFrom").Value <> 2 Then
                Dim PrdAutoSchemeSale As Long = Val(TextPrd.AccessibleDescription)
                Dim BCh As String = Text13.Text
                Dim RS As DAO.Recordset = Nothing
                ' Single quotes in the batch are doubled so that the batch text stays inside the
                ' SQL string literal.
                RS = pms.Db.OpenRecordset("select stock.scheme as SS from stock where pno1=" & PrdAutoSchemeSale.ToString.Trim & " and batchno='" & BCh.Trim.Replace("'", "''") & "'", DAO.RecordsetTypeEnum.dbOpenDynaset)
                str_bch = RS.Fields("ss").Value
            End If
            ' A null database value becomes an empty string so that the Trim call below has a
            ' string to work on.
            If str_bch = Nothing Then str_bch = ""
            ' The comma key itself is cancelled. Earlier commas are removed and the text becomes
            ' quantity, comma, scheme. For example "5" with scheme "1+1" becomes "5,1+1", with
            ' "1+1" selected from position 2.
            If str_bch.ToString.Trim <> "" Then eventArgs.KeyChar = Chr(0) : Text23.Text = str_prv.Replace(",", "") & "," & str_bch : Text23.SelectionStart = Len(str_prv) + 1 : Text23.Select(str_prv.Length + 1, Text23.Text.Trim.Length)
        End If

        ' Chr(27) is Escape. It drops everything from the first comma on, keeping only the
        ' quantity.
        If eventArgs.KeyChar = Chr(27) Then
            Dim str_prv As String = Text23.Text
            Dim i_fnd As Integer = InStr(str_prv, ",")
            Dim igt As Integer
            If i_fnd > 0 Then
                ' The part before the comma passes through an Integer, so "5,1+1" gives 5 and any
                ' fractional quantity comes back as a whole number.
                igt = Mid(str_prv, 1, i_fnd - 1)
                Text23.Text = igt
                Text23.SelectionStart = Text23.Text.Trim.Length + 1

            End If

        End If
    End Sub

    ''' <summary>
    ''' For "N&lt;amount&gt;" the net rate is the rate plus the tax from pms.TaxCal_NET minus the
    ''' Text32 percent discount, and the quantity is the amount divided by that net rate. For
    ''' example, with rate 100, discount 10% and tax 5 the net rate is 95, so "N190" becomes 2.00.
    ''' </summary>
    Private Sub asGetNetRateAccordingToQuantiyInput_140713()
        ' A runtime error jumps to the end and leaves Text23 as it was.
        On Error GoTo ErrorHand
        If UCase(VB.Left(Trim(Text23.Text), 1)) = "N" Then
            Dim rq As Double = Val(Text8.Text) : Dim dsc As Double = ((Val(Text8.Text) * Val(Text32.Text)) / 100) : Dim msp As Double = Val(Text8.Text) : Dim rqmrp As Double = Val(Text43.Text) : Dim cgdiv As Double = 1 : Dim rdoff As Double = 0 : Dim spdivn As Single = Val(Text32.Text) : Dim taxable As String = Combo10.Text : Dim odclaim As Double = 0 : Dim ndcflag As Integer = 0 : Dim strdspl1 As Double = 0 : Dim strdspr2 As Double = 0 : Dim abc As Double = Val(Text41.Text)
            Dim catdisc As Double = 0 : Dim catgory As Double = 0 : Dim blankstr As String = ""
            Dim gettaxglobaltc As Double = pms.TaxCal_NET(msp, rqmrp, cgdiv, rdoff, spdivn, taxable, odclaim, ndcflag, strdspl1, strdspr2, abc, catdisc, catgory, blankstr, False)
            ' The format keeps at least two decimals and at most six.
            Dim cal1 As Double = rq + gettaxglobaltc - dsc : Dim RQ111 As Double = Val(Mid(Trim(Text23.Text), 2)) : Dim resd As String = Format(RQ111 / cal1, "#######0.00####") : Text23.Text = resd

        End If
ErrorHand:
    End Sub

    ''' <summary>
    ''' For "A&lt;amount&gt;" the quantity is the amount divided by the rate in Text8. For example,
    ''' "A250" at rate 100 gives 2.50, with up to five decimals.
    ''' </summary>
    Private Sub asValidateQuantityPerfixA()
        On Error GoTo ErrorHand
        If UCase(VB.Left(Trim(Text23.Text), 1)) = "A" Then
            Dim Diff_Qty As Double = 0 : Dim Cmb23 As Double = 0
            Diff_Qty = Val(Mid(Text23.Text.Trim.ToUpper, 2, Text23.Text.Trim.Length))
            Cmb23 = Diff_Qty / Val(Text8.Text)
            Text23.Text = Format(Cmb23, "#######0.00###")
        End If
ErrorHand:
    End Sub

    ''' <summary>
    ''' Blank text is accepted. Otherwise, unless the entry starts with A or N, a non-numeric or
    ''' negative value cancels leaving the box. Closing the form is never blocked.
    ''' </summary>
    Public Sub Text23_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
        Else
            If UCase(VB.Left(Trim(Text23.Text), 1)) <> "A" AndAlso UCase(VB.Left(Trim(Text23.Text), 1)) <> "N" Then
                If Not IsNumeric(Text23.Text) Then
                    If Text23.Text.Trim.Length > 0 Then eventArgs.Cancel = True
                Else
                    If Val(Text23.Text) < 0 Then eventArgs.Cancel = True
                End If
            End If
            ' A zero quantity clears the Prodmodi_List flag once it has been set to 1.
            If (Prodmodi_List = 1) Then
                If (Val(Text23.Text) = 0) Then Prodmodi_List = 0
            End If
        End If
    End Sub


    Private Sub Text24_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text24.Enter
        On Error Resume Next
        Text24.SelectAll()
        Text24.BackColor = System.Drawing.Color.Lime
        ' This call is paired with the one in Text24_Leave, whose result decides whether totals
        ' are recalculated on leave.
        pmsStopRepeatedExecutionDoubleType(Text24, True, False)
    End Sub

    Private Sub Text24_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text24.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If KeyCode = System.Windows.Forms.Keys.PageDown Then Command1_Click(Command1, New System.EventArgs())
        If KeyCode = System.Windows.Forms.Keys.Up Then Keyb(eventArgs)
        ' Ctrl+D or F11 recalculates with Text24 and Text59 at zero, then sets Text24 to the new
        ' Text16 minus the typed value. For example, Text16 1050 with input 50 gives 1000.00.
        If (eventArgs.Control And KeyCode = System.Windows.Forms.Keys.D) Or KeyCode = System.Windows.Forms.Keys.F11 Then
            Dim InPu As Double : InPu = Val(Text24.Text)
            Text24.Text = 0 : Text59.Text = 0
            DistributionCalTotal(Me)
            Text24.Text = InPu
            Text24.Text = Format(Val(Text16.Text) - Val(Text24.Text), "########0.00")
        End If

    End Sub

    Private Sub Text24_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        KeyAscii = Asc(eventArgs.KeyChar)
        ' Both key filters run in turn, each working on the character the previous one returned.
        eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        ' Enter moves to Text53, then Combo16, then Command1, whichever comes first in that order
        ' and is visible.
        If eventArgs.KeyChar = Chr(13) Then
            If Text53.Visible = True Then
                Text53.Focus()
            ElseIf Combo16.Visible = True Then
                Combo16.Focus()
            Else
                Command1.Focus()
            End If
        End If
    End Sub

    Private Sub Text24_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text24.Leave
        On Error Resume Next
        Text24.BackColor = System.Drawing.Color.FromArgb(CType(255, Integer), CType(255, Integer), CType(255, Integer))
        ' When the paired call reports true, the total recalculation is skipped.
        If pmsStopRepeatedExecutionDoubleType(Text24, False, True) Then GoTo LeavError
        DistributionCalTotal(Me)
LeavError:
    End Sub

    Private Sub Text3_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text3.Enter
        On Error Resume Next
        Text3.SelectAll()
        Text3.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text3.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        ' Keys.Next is the Page Down key.
        If KeyCode = System.Windows.Forms.Keys.Next Then TextPrd.Focus()
        ' Keyb gets every key, including the ones handled above.
        Keyb(eventArgs)
        ' The plain F2 test already covers Ctrl+F2 and Alt+F2. Shift+F2 also matches it, so
        ' GetNMaster runs before the narration lookup below.
        If KeyCode = System.Windows.Forms.Keys.F2 Or (KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Control) Or (KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Alt) Or KeyCode = System.Windows.Forms.Keys.Insert Or (KeyCode = System.Windows.Forms.Keys.D And eventArgs.Control) Then GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text3)
        If KeyCode = System.Windows.Forms.Keys.F2 And eventArgs.Shift Then SK_GetNarration_PMS("sale", "address2", Text3, Len(Text3.SelectedText), 0)
    End Sub

    Private Sub Text3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text3.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
        ' Lowercase a–z becomes uppercase by subtracting 32 from the character code.
        If eventArgs.KeyChar >= Chr(97) And eventArgs.KeyChar <= Chr(122) Then eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar) - 32)
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Totals are recalculated on every edit, not only when the box is left.
    ''' </summary>
    Private Sub Text31_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text31.TextChanged
        On Error Resume Next
        DistributionCalTotal(Me)
    End Sub

    Private Sub Text31_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text31.Enter
        On Error Resume Next
        Text31.SelectAll()
        Text31.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text31_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text31.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If KeyCode = System.Windows.Forms.Keys.PageDown Then Command4.Focus()
        Keyb(eventArgs)

    End Sub
    Private Sub Text31_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text31.KeyPress
        On Error Resume Next
        ' Minus (45) and plus (43) bypass both filters so that a signed value can be typed.
        If Not Asc(eventArgs.KeyChar) = 45 And Not Asc(eventArgs.KeyChar) = 43 Then
            Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
            eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(KeyAscii))
            KeyAscii = Asc(eventArgs.KeyChar)
            eventArgs.KeyChar = ChrW(KeyValidate(KeyAscii))
        End If
        KeyF(eventArgs)

    End Sub
    Private Sub Text31_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text31.Leave

        On Error Resume Next
        Text31.BackColor = System.Drawing.Color.FromArgb(CType(255, Integer), CType(255, Integer), CType(255, Integer))

    End Sub
    Private Sub Text31_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text31.Validating
        On Error Resume Next
        If isFormClosing Then
            eventArgs.Cancel = False
        ElseIf Not IsNumeric(Text31.Text) Then
            If Len(LTrim(RTrim(Text31.Text))) > 0 Then eventArgs.Cancel = True
        Else
            ' A numeric entry is rewritten with two decimals, so "12.5" becomes "12.50". A blank
            ' entry passes unchanged.
            Text31.Text = ("" & Format(Val(Text31.Text), "########0.00"))
        End If
    End Sub
    Private Sub Text32_TextChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text32.TextChanged
        On Error Resume Next
        ' Only when multi-discount is enabled and Text32 is out of the tab order is a "+" entry
        ' replaced by the single value from MultiDisc.
        If pms.Mytable328.Fields("multidiscount").Value <> 0 And Text32.TabStop = False Then
            Dim first_dis As String, strd As Object
            Dim sh As Integer, shdiv As Object
            strd = Text32.Text.Trim : shdiv = Val(Text32.Text)
            sh = InStr(strd, "+")
            If sh = 0 And shdiv = 0 Then
                If Not IsNumeric(Text32.Text) Then If Len(LTrim(RTrim(Text32.Text))) > 0 Then sh = True
            Else
                ' Writing Text32.Text here raises TextChanged again. The formatted number contains
                ' no "+", so the second pass makes no further change.
                If sh > 0 Then strd = Text32.Text.Trim : first_dis = strd : Text32.Text = ("" & Format(MultiDisc(strd), "#######0.0###"))
            End If


        End If
    End Sub
    Private Sub Text32_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text32.Enter
        On Error Resume Next
        Text32.SelectAll()
        Text32.BackColor = System.Drawing.Color.Lime
        ' The result of the call is not used here, because the method ends either way.
        If pmsStopRepeatedExecutionDoubleType(Text32, True, False) Then Exit Sub
    End Sub

End Class
