' Handles the entry, key and validation events for the invoice-number box (Text5) and several
' amount boxes on a sale form. Text5_Leave and Text5_Validating both check the typed number
' against the "sale" data and the Combo17 prefix, call the series helpers, and then set the button
' states. They share the SaleInvNoinProcess flag: while it is True both return early, and each
' resets it to False when it finishes normally. The amount boxes Text53 and Text55 fill a computed
' value when Space is pressed, reject non-numeric text on validation, and recalculate totals
' through DistributionCalTotal.
Imports System.Windows.Forms
Imports DateFormatDll

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Command7 is one of the buttons disabled by both Text5 handlers when Frame6.Tag is 1.
    ''' </summary>
    Public WithEvents Command7 As System.Windows.Forms.Button
    ''' <summary>
    ''' Text55 takes an amount that Space-key shortcuts derive from Text12, Text4 and Text40.
    ''' </summary>
    Public WithEvents Text55 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Runs only after form setup is complete, when no product name is pending and no invoice check
    ''' is in progress; it looks up the typed number in Mytable5 through the "sale1" index before
    ''' refreshing the series number and the button states.
    ''' </summary>
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        ' Errors resume at the following statement, so a failed seek or field read does not stop
        ' the remaining steps.
        On Error GoTo ErrL
        Dim M_billSeries As String

        If Not saleFormInitializationComplete Then Exit Sub
        ' A pending product name from the master sends focus back to the product box and skips
        ' every invoice check.
        If NewProductNameFromMasterCalling <> "" Then
            TextPrd.Focus()
            Exit Sub
        End If
        If SaleInvNoinProcess = True Then Exit Sub
        With Me
            ' With Command2 showing "&Accept", an existing number only warns and refocuses; the
            ' handler does not exit, so the steps below still run.
            If Command2.Text = "&Accept" Then
                Mytable5.Index = "sale1"
                Mytable5.Seek("=", LTrim(RTrim(Text5.Text)))
                If Not Mytable5.NoMatch Then
                    MsgBox("Rec. No. Already Exist ")
                    Text5.Focus()
                End If
            End If
            ' The seek is repeated outside the Accept branch so Mytable5 is positioned on the
            ' typed number in every mode.
            Mytable5.Index = "sale1"
            Mytable5.Seek("=", LTrim(RTrim(Text5.Text)))
            ' Check2 is cleared each time this code is reached.
            If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
                Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
            If Not Mytable5.NoMatch Then
            End If

            If Command2.Text = "&Accept" Then
                ' A bookno above zero shows Text707 with the value Sk_CheckDtBSize returns for the
                ' number and the billseriessize field; otherwise Text707 is hidden.
                If Mytable328.Fields("bookno").Value > 0 Then
                    Text707.Visible = True
                    M_billSeries = Sk_CheckDtBSize(Text5.Text, Mytable328.Fields("billseriessize").Value)
                    Text707.Text = M_billSeries
                Else
                    Text707.Visible = False
                End If
            End If
            Dim DbRnd As New pmsEssGbNet

            Dim lngCheckInvInvalid As Integer
            lngCheckInvInvalid = 0

            ' A non-zero result clears the number, keeps focus on it and exits before
            ' SaleInvNoinProcess is reset below.
            lngCheckInvInvalid = DbRnd.asCheckInvalidInvoices(Combo17.Text, Text5.Text)
            If lngCheckInvInvalid <> 0 Then
                Text5.Text = ""
                Text5.Focus()
                Exit Sub
            End If

            ' A visible Combo17 passes its text as the prefix with flag 1; a hidden one passes an
            ' empty prefix with flag 0.
            If Combo17.Visible = True Then
                SK_PrevMultiStrSnoDAO_SALE(Me, 0, Text5, Combo17.Text, "Invno", "", "sale", Db, Text6.Text, "Invdate", 1, 0, 0, Text78.Text, Val(Text20.Text))
            Else
                SK_PrevMultiStrSnoDAO_SALE(Me, 0, Text5, "", "Invno", "", "sale", Db, Text6.Text, "Invdate", 0, 0, 0, Text78.Text, Val(Text20.Text))
            End If

            ' Command18 follows Command2's enabled state.
            If Command2.Enabled = True Then
                Command18.Enabled = True
            Else
                Command18.Enabled = False
            End If

            ' A Frame6.Tag of 1 disables all listed buttons, overriding the Command18 setting just
            ' made.
            If Val(Frame6.Tag) = 1 Then
                Command1.Enabled = False
                Command2.Enabled = False
                Command4.Enabled = False
                Command7.Enabled = False
                Command10.Enabled = False
                Command17.Enabled = False
                Command18.Enabled = False
            End If
            SaleInvNoinProcess = False
        End With
        Exit Sub
ErrL:
        Resume Next
    End Sub
    ''' <summary>
    ''' Cancelling keeps focus in Text5. Example: with prefix "AB", "AB0" splits into "" and "0",
    ''' the second part equals 0, and the entry is rejected.
    ''' </summary>
    Public Sub Text5_Validating(ByVal eventSender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error GoTo ErrL
        If Text5.Text.Trim = "0" Then
            MessageBox.Show("Invalid Inv No. Zero (0) Can Not Accept.")
            e.Cancel = True
            Exit Sub
        End If
        If Combo17.Text.Length > 0 Then
            ' Element 1 is the text after the first occurrence of the prefix; it is compared
            ' numerically with 0.
            If Split(Text5.Text.Trim, Combo17.Text).Length > 1 Then
                If Split(Text5.Text.Trim, Combo17.Text).GetValue(1) = 0 Then
                    MessageBox.Show("Invalid Inv No. Zero (0) Can Not Accept.")
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' Without the prefix combo, the number must be numeric or empty at this point.
        If Combo17.Visible = False Then
            If Not IsNumeric(Text5.Text.Trim) Then
                If Not Text5.Text.Trim = "" Then
                    MessageBox.Show("Invalid Inv No.")
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

        If Combo17.Visible = True Then
            If Not Text5.Text.Trim = "" Then
                If Not Combo17.Text.Trim = "" Then
                    ' Text equal to the prefix alone means no number follows it.
                    If Combo17.Text.Trim = Text5.Text.Trim Then
                        MsgBox("Sorry! Invoice No Is Required!" & Chr(13) & "Please Press Insert Button To Get The Invoice No!", MsgBoxStyle.Critical, "Invalid Inv No")
                        Text5.Focus()
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Validation never blocks while the form is closing.
        If isFormClosing Then
            e.Cancel = False
        Else
            If SaleInvNoinProcess = True Then
                e.Cancel = False
                Exit Sub
            End If

            ' When dmSaleLoadFlag is 0, only the checks above apply.
            If dmSaleLoadFlag = 0 Then
                Exit Sub
            End If
            Dim FuncReturn As Short
            Dim M_flag As Boolean
            Dim M_serl As Object
            Dim M_Msg As String

            M_flag = False

            ' Empty text passed the earlier checks but is rejected here.
            If Not Len(LTrim(RTrim(Text5.Text))) > 0 Then
                MsgBox("Sorry! Invoice No is required!" & Chr(13) & "Please Press Insert button to get the Invoice No!", MsgBoxStyle.Critical, "Invalid Inv No")
                Text5.Focus()
                e.Cancel = True
                Exit Sub
            End If
            If Combo17.Visible = True Then
                ' Any positive result from KeyValidateSale cancels.
                FuncReturn = KeyValidateSale(Combo17.Text, Text5.Text)
                If FuncReturn > 0 Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If

            ' When the number cannot be created, the message shows M_serl as it stands after the
            ' call. In Accept mode, Text78 is marked "1" and JK_NewMultiSeriesNo_SeriesSALE is
            ' called on Text5 with e.Cancel still True, and the handler carries on. In other
            ' modes, Text5.Tag is set to "1" and the handler exits.
            If Sk_MultiStrNoCreatableDAO(Text5, "invno", "", "sale", Db, M_serl, "", Me.Handle.ToInt32()) = False Then
                MsgBox("Please Try Other Inv No !!!" & Chr(13) & "Inv No (" & Text5.Text.Trim & ") Reserved By " & M_serl & " ???", MsgBoxStyle.Information)
                e.Cancel = True
                If Command2.Text.ToUpper = "&ACCEPT" Then
                    Text78.AccessibleDescription = "1"
                    pmsessgb.JK_NewMultiSeriesNo_SeriesSALE(Text5, Combo17.Text, Text6.Text, Text78.Text, 0, Me.Handle.ToInt32(), False)
                Else
                    Text5.Tag = "1"
                    Exit Sub
                End If

            Else
                ' When SK_SavemultiStrSnoDAO returns False, the distribution controls and the
                ' return form are cleared and reloaded for the typed number.
                If SK_SavemultiStrSnoDAO(Text5, "invno", "sale", Db, Me.Handle.ToInt32()) = False Then
                    DistributionClear(Me)
                    Rk_ReturnClear(frmSaleF5)
                    Call Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                    Call DistributionEditRead(Me, Text5.Text, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo, frmSaleF5)
                End If
            End If
            ' A Tag of "1" triggers the same clear-and-reload; nothing in this handler resets Tag,
            ' so it reloads again on each later validation.
            If Text5.Tag IsNot Nothing Then
                If Text5.Tag = "1" Then
                    DistributionClear(Me)
                    Rk_ReturnClear(frmSaleF5)
                    Call Distribution_DistControlClear(pmsFrmDistributionObjectControls)
                    Call DistributionEditRead(Me, Text5.Text, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo, frmSaleF5)
                End If
            End If
            If Combo17.Visible = True Then
                SK_PrevMultiStrSnoDAO_SALE(Me, 0, Text5, Combo17.Text, "Invno", "", "sale", Db, Text6.Text, "Invdate", 1, 0, 0, Text78.Text, Val(Text20.Text))
            Else
                SK_PrevMultiStrSnoDAO_SALE(Me, 0, Text5, "", "Invno", "", "sale", Db, Text6.Text, "Invdate", 0, 0, 0, Text78.Text, Val(Text20.Text))
            End If

            If Command2.Enabled = True Then
                Command18.Enabled = True
            Else
                Command18.Enabled = False
            End If

            If Val(Frame6.Tag) = 1 Then
                Command1.Enabled = False
                Command2.Enabled = False
                Command4.Enabled = False
                Command7.Enabled = False
                Command10.Enabled = False
                Command17.Enabled = False
                Command18.Enabled = False
            End If

            ' The space check runs last; cancelling here still lets SaleInvNoinProcess be reset
            ' below.
            If dmValidateSpaceBetweenInvoiceNo(Text5.Text) Then
                MessageBox.Show("Space not allowed in Invoice no.")
                e.Cancel = True

            End If
            SaleInvNoinProcess = False
        End If
        Exit Sub
ErrL:
        Resume Next
    End Sub

    Private Sub Text51_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text51.Enter
        On Error Resume Next
        Text51.SelectAll()


    End Sub

    ''' <summary>
    ''' KeyF runs first, then Handled is set True before the character is remapped; a handled
    ''' KeyPress is not inserted into the TextBox.
    ''' </summary>
    Private Sub Text51_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
        On Error Resume Next
        Call KeyF(e)
        e.Handled = True
        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))

    End Sub

    Private Sub Text51_KeyUp(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text51.KeyUp
        On Error Resume Next
        ' PageUp returns to the product box and PageDown moves to Command1.
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1.Focus()


    End Sub

    Private Sub Text52_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text52.Enter
        On Error Resume Next
        Text52.SelectAll()

    End Sub

    Private Sub Text52_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text52.KeyPress
        On Error Resume Next
        Call KeyF(e)


    End Sub

    Private Sub Text52_KeyUp(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text52.KeyUp
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then Command2.Focus()


    End Sub

    Private Sub Text53_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text53.Enter
        On Error Resume Next
        ' The True/False arguments here pair with the False/True call in Text53_Leave, which skips
        ' the total recalculation when that call returns True.
        pmsStopRepeatedExecutionDoubleType(Text53, True, False)
        Text53.SelectAll()
        Text53.BackColor = System.Drawing.Color.Lime

    End Sub

    ''' <summary>
    ''' Space replaces the percentage in Text53 with an amount of the net line value. Example: qty
    ''' 10, rate 50 and discount 10 give a deduction of 50 and a net value of 450, so 12 becomes
    ''' 54.00.
    ''' </summary>
    Private Sub Text53_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text53.KeyDown
        Dim Text53b As Double
        Dim Text53qty As Double
        Dim Text53rate As Double
        Dim Text53it As Double
        Dim Text53db As Double
        Dim Text53dp As Double
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        ' PageDown runs Command1's click handler directly instead of moving focus to it.
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then Command1_Click(Command1, New System.EventArgs())
        Keyb(e)
        If e.KeyCode = Keys.Space Then
            Text53qty = Val(Text8.Text)
            Text53rate = Val(Text23.Text)
            Text53dp = Val(Text32.Text)

            Text53db = (Text53qty * Text53rate * Text53dp) / 100
            Text53it = (Text53qty * Text53rate) - Text53db

            Text53b = Val(Text53.Text)
            Text53.Text = Format((Text53it * Text53b) / 100, "########0.00")

        End If
    End Sub

    Private Sub Text53_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text53.KeyPress
        On Error Resume Next
        ' The character passes through both key filters before KeyF.
        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
        Call KeyF(e)


    End Sub

    Private Sub Text53_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text53.Leave
        On Error Resume Next
        Text53.BackColor = System.Drawing.Color.White
        If pmsStopRepeatedExecutionDoubleType(Text53, False, True) Then Exit Sub
        Call DistributionCalTotal(Me)

    End Sub

    ''' <summary>
    ''' Non-numeric, non-empty text keeps focus; numeric text is reformatted to two decimals; empty
    ''' text passes.
    ''' </summary>
    Private Sub Text53_Validating(ByVal eventSender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text53.Validating
        On Error Resume Next
        If isFormClosing Then
            e.Cancel = False
        Else
            If Not IsNumeric(Text53.Text) Then
                If Text53.Text.Trim.Length > 0 Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Text53.Text = Format(Val(Text53.Text), "########0.00")
            End If
        End If
    End Sub

    Private Sub Text55_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.TextChanged
        On Error Resume Next
        ' Totals are recalculated only when Text14 is non-zero.
        If Val(Text14.Text) = 0 Then
            Exit Sub
        End If
        Call DistributionCalTotal(Me)
    End Sub

    Private Sub Text55_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.Enter
        On Error Resume Next
        Text55.SelectAll()
        Text55.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Text55_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text55.KeyDown
        On Error Resume Next
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then TextPrd.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then Command4.Focus()
        Keyb(e)
        ' Plain Space fills Text12, Shift+Space fills Text12 minus Text4, and Ctrl+Space fills
        ' that plus Text40. Example: 1000, 200 and 50 give 1000.00, 800.00 and 850.00.
        ' Ctrl+Shift+Space matches no branch and fills nothing.
        If e.Control = False And e.Shift = False And e.KeyCode = Keys.Space Then
            Text55.Text = Format(Val(Text12.Text), "##########0.00")
        ElseIf e.Shift = True And e.Control = False And e.KeyCode = Keys.Space Then
            Text55.Text = Format(Val(Text12.Text) - Val(Text4.Text), "##########0.00")
        ElseIf e.Control = True And e.Shift = False And e.KeyCode = Keys.Space Then
            Text55.Text = Format(Val(Text12.Text) - Val(Text4.Text) + Val(Text40.Text), "##########0.00")
        End If

    End Sub

    Private Sub Text55_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text55.KeyPress
        On Error Resume Next
        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
        Call KeyF(e)

    End Sub

    Private Sub Text55_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.Leave
        On Error Resume Next
        Text55.BackColor = System.Drawing.Color.White

    End Sub

    ''' <summary>
    ''' Follows the same rule as Text53_Validating: non-numeric, non-empty text keeps focus, numeric
    ''' text is reformatted, and empty text passes.
    ''' </summary>
    Private Sub Text55_Validating(ByVal eventSender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text55.Validating
        On Error Resume Next
        If isFormClosing Then
            e.Cancel = False
        Else
            If Not IsNumeric(Text55.Text) Then
                If Text55.Text.Trim.Length > 0 Then
                    e.Cancel = True
                    Exit Sub
                End If
            Else
                Text55.Text = Format(Val(Text55.Text), "########0.00")
            End If
        End If
    End Sub
    Private Sub Text56_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text56.Enter
        On Error Resume Next
        Text56.SelectAll()

    End Sub

    Private Sub Text56_KeyDown(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text56.KeyDown
        On Error Resume Next
        ' Only PageDown navigates from this box; it returns to the product box.
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then TextPrd.Focus()
        Keyb(e)


    End Sub

    Private Sub Text56_KeyPress(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text56.KeyPress
        On Error Resume Next
        Call KeyF(e)

    End Sub

End Class
