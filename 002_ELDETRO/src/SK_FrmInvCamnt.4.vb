' Handles the menu, keyboard and change events of a payment-collection form that records how an
' invoice amount is received. The mode-of-payment box Text10 is the hub. Its change, double-click
' and key handlers pick a mode from a fixed list and validate it. They reject a second CASH row
' already in the payment grid, show the default-account panel, and decide which inputs are enabled
' and where focus goes next. Menu items toggle settings and persist them, either in the parameter2
' table or through asSaveCurrencyParameter. Amount boxes filter keystrokes through
' KeyValidateFixDouble and recompute balances when their text changes, while Escape and Page Down
' steer the user toward the OK button.
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports PmsPartyModificationNet4v2
Imports pmsCommonNet4v2.CommonClass
Imports pmsCommonNet4v2.CommonClass.PharmacyCalculationLogic
Imports ELDETRO.SK_ModSelection
Imports DateFormatDll

Partial Public Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Flips the menu check and stores the new state as 1 or 0 under the AUTOSHOWAMOUNTREFUND key
    ''' of parameter2. The lookup query decides between updating the existing row and inserting a
    ''' new one, so a later click rewrites the value instead of adding another row.
    ''' </summary>
    Private Sub mnuAutoShowAmountRefund_Click() Handles mnuAutoShowAmountRefund.Click
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        Dim TempRs As New ADODB.Recordset
        Dim SetVAl As String = String.Empty
        ' The check is flipped before the value is chosen, so SetVAl matches what the menu shows
        ' after the click: unchecked becomes checked and stores 1, checked becomes unchecked and
        ' stores 0.
        If mnuAutoShowAmountRefund.Checked = False Then
            mnuAutoShowAmountRefund.Checked = True
            SetVAl = "1"
        Else
            mnuAutoShowAmountRefund.Checked = False
            SetVAl = "0"
        End If
        SqlStr = "select * from parameter2 where fieldname1='AUTOSHOWAMOUNTREFUND'"
        TempRs.Open(SqlStr, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
        If TempRs.RecordCount > 0 Then
            SqlStr = "Update parameter2 set fieldvalue1=" & SetVAl & " where fieldname1='AUTOSHOWAMOUNTREFUND'"
        Else
            SqlStr = "insert into parameter2 (fieldname1,fieldvalue1)values('AUTOSHOWAMOUNTREFUND'," & SetVAl & ")"
        End If
        G_Con.Execute(SqlStr)
        TempRs.Close()
    End Sub
    ''' <summary>
    ''' Each currency-default handler here follows one pattern: toggle its own check, store its own
    ''' caption as CURRENCYDEFAULT, then let asSetObjCurrency apply that menu item to the form. The
    ''' caption is written in both branches, so clearing the check still stores this item's text.
    ''' </summary>
    Private Sub mnuBlank_Click() Handles mnuBlank.Click
        On Error Resume Next
        If mnuBlank.Checked = True Then
            mnuBlank.Checked = False
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuBlank.Text)
        Else
            mnuBlank.Checked = True
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuBlank.Text)
        End If
        asSetObjCurrency(Me, mnuBlank)
    End Sub
    ''' <summary>
    ''' Same toggle, save and apply sequence as mnuBlank, using the card item's caption as the
    ''' stored default.
    ''' </summary>
    Private Sub mnuCARD_Click() Handles mnuCARD.Click
        On Error Resume Next
        If mnuCARD.Checked = True Then
            mnuCARD.Checked = False
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuCARD.Text)
        Else
            mnuCARD.Checked = True
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuCARD.Text)
        End If
        asSetObjCurrency(Me, mnuCARD)
    End Sub
    ''' <summary>
    ''' Same toggle, save and apply sequence, using the cash item's caption.
    ''' </summary>
    Private Sub mnuCash_Click() Handles mnuCash.Click
        On Error Resume Next
        If mnuCash.Checked = True Then
            mnuCash.Checked = False
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuCash.Text)
        Else
            mnuCash.Checked = True
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuCash.Text)
        End If
        asSetObjCurrency(Me, mnuCash)
    End Sub

    ''' <summary>
    ''' Same toggle, save and apply sequence, using the cheque item's caption.
    ''' </summary>
    Private Sub mnuCheque_Click() Handles mnuCheque.Click
        On Error Resume Next
        If mnuCheque.Checked = True Then
            mnuCheque.Checked = False
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuCheque.Text)
        Else
            mnuCheque.Checked = True
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuCheque.Text)
        End If
        asSetObjCurrency(Me, mnuCheque)
    End Sub
    ''' <summary>
    ''' Same toggle, save and apply sequence, using the draft item's caption.
    ''' </summary>
    Private Sub mnuDraft_Click() Handles mnuDraft.Click
        On Error Resume Next
        If mnuDraft.Checked = True Then
            mnuDraft.Checked = False
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuDraft.Text)
        Else
            mnuDraft.Checked = True
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuDraft.Text)
        End If
        asSetObjCurrency(Me, mnuDraft)
    End Sub
    ''' <summary>
    ''' Same toggle, save and apply sequence, using the ECS item's caption.
    ''' </summary>
    Private Sub mnuECS_Click() Handles mnuECS.Click
        On Error Resume Next
        If mnuECS.Checked = True Then
            mnuECS.Checked = False
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuECS.Text)
        Else
            mnuECS.Checked = True
            asSaveCurrencyParameter("CURRENCYDEFAULT", mnuECS.Text)
        End If
        asSetObjCurrency(Me, mnuECS)
    End Sub
    ''' <summary>
    ''' Stores 1 under STOPONCURRENC when the menu becomes checked and 0 when it is cleared. Unlike
    ''' the currency-default items, this handler applies nothing to the form afterwards.
    ''' </summary>
    Private Sub mnuStopOnCurrencyDenomination_Click() Handles mnuStopOnCurrencyDenomination.Click
        On Error Resume Next
        If mnuStopOnCurrencyDenomination.Checked = True Then
            mnuStopOnCurrencyDenomination.Checked = False
            asSaveCurrencyParameter("STOPONCURRENC", 0)
        Else
            mnuStopOnCurrencyDenomination.Checked = True
            asSaveCurrencyParameter("STOPONCURRENC", 1)
        End If
    End Sub
    ''' <summary>
    ''' On GotFocus the active control is this box, so TextSelect acts on Text1 itself.
    ''' </summary>
    Private Sub Text1_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Text1.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Object
        KeyAscii = Asc(e.KeyChar)
        KeyF(e)
    End Sub

    Private Sub Text1_MouseMove(ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)
        On Error Resume Next
        Dim ToStr As Object
        ToStr = "Invoice No for which this currency box displayed."

    End Sub

    ''' <summary>
    ''' Runs on every edit of the mode box. A Tag of LOADMODE returns at once, so code that fills
    ''' the box while loading does not clear the reference fields or change the panels.
    ''' </summary>
    Private Sub Text10_Change(ByVal sender As Object, ByVal e As EventArgs) Handles Text10.TextChanged
        Dim normalizedMop As String
        Dim isVirtualMop As Boolean
        Dim hideDefaultAccountSelectorPanel As Boolean
        If CStr(Text10.Tag) = "LOADMODE" Then
            Exit Sub
        End If
        ' Empty mode: hide Picture1, clear the reference fields, disable the currency inputs and
        ' restore the default balance values.
        If LTrim(RTrim(Text10.Text)) = "" Then
            Picture1.Visible = False
            Text9.Text = ""
            MaskEdBox2.Text = ""
            Text8.Text = ""
            Text11.Text = ""
            mpEnableDisableCurrency(Me, 0)
            Call mpSetDefaultBalanceAndOther(Me)
        ElseIf LTrim(RTrim(Text10.Text)) = "C" Or LTrim(RTrim(Text10.Text)) = "CA" Or LTrim(RTrim(Text10.Text)) = "CAS" Or LTrim(RTrim(Text10.Text)) = "CASH" Then
            Picture1.Visible = False
            Text9.Text = ""
            MaskEdBox2.Text = ""
            Text8.Text = ""
            Text11.Text = ""
            EnableCashTrayForCurrentMode()
            Text10.Focus()
            pnlWalletDetail.Visible = False
        Else
            ' Any other text first disables the currency denomination inputs. WALLET and UPI then
            ' show the wallet panel, with its label and tooltips built from the proper-case form
            ' of the mode followed by " Name". Every other mode shows Picture1 instead.
            mpEnableDisableCurrency(Me, 0)
            If LTrim(RTrim(Text10.Text)) = "WALLET" Or LTrim(RTrim(Text10.Text)) = "UPI" Then
                Dim WalletProperForm As String = modinvamt.mpReturnProperCaseLetter(LTrim(RTrim(Text10.Text)))
                Dim NormTmp As Object
                NormTmp = WalletProperForm & " Name"
                lblWalletName.Text = NormTmp
                Picture1.Visible = False
                pnlWalletDetail.Visible = True
                ToolTip1.SetToolTip(txtWalletName, "Enter " & NormTmp)
                ToolTip1.SetToolTip(cmdCreateWallet, "Click Here To Create " & WalletProperForm & " .")
            Else
                Picture1.Visible = True
                pnlWalletDetail.Visible = False
            End If
            RefreshUpiQrPanel()

            ' The default pay amount is set before mpEnableDisableMopAccordingToMode decides which
            ' detail fields stay editable for the chosen mode.
            Call mpSetDefaultPayAmount(Me)
            Text10.Focus()
            mpEnableDisableMopAccordingToMode()
        End If
        ' Whatever branch ran above, the trimmed, upper-cased mode now decides the default-account
        ' selector. UPI and WALLET both disable and hide it. A form Tag of CURRENCY_VIEW_ONLY only
        ' disables it. For example, with that Tag and mode CHEQUE, the panel stays visible but its
        ' combo and button are disabled.
        normalizedMop = Trim(Text10.Text).ToUpperInvariant()
        isVirtualMop = (normalizedMop = "UPI" OrElse normalizedMop = "WALLET")
        hideDefaultAccountSelectorPanel = (isVirtualMop OrElse Convert.ToString(Me.Tag) = "CURRENCY_VIEW_ONLY")
        pnlDefAccountInfo.Enabled = Not hideDefaultAccountSelectorPanel
        cmbDefAcc.Enabled = Not hideDefaultAccountSelectorPanel
        btnDefaultAccount.Enabled = Not hideDefaultAccountSelectorPanel
        pnlDefAccountInfo.Visible = Not isVirtualMop
        ' An empty mode refreshes the account info with flag 0, the same call Escape makes while
        ' the account panel is open.
        If LTrim(RTrim(Text10.Text)) = "" Then
            ShowDefaultAccInfoMulti(Me, Text10.Text, 0)
        End If
        ' Cash tray and UPI QR state are recomputed last, so they reflect the panels set above.
        EnableCashTrayForCurrentMode()
        RefreshUpiQrPanel()
    End Sub

    ''' <summary>
    ''' Sets which detail inputs are editable for the current mode. CARD disables MaskEdBox2, Text11
    ''' and Text8 and caps Text9 at 4 characters. WALLET and UPI keep MaskEdBox2 but disable Text11
    ''' and Text8. Every other mode enables all three with a 30-character cap. The text is
    ''' upper-cased first, so "card" behaves like "CARD". The string MaxLength values are converted
    ''' to integers on assignment.
    ''' </summary>
    Public Sub mpEnableDisableMopAccordingToMode()
        If LTrim(RTrim(Text10.Text.ToUpper)) = "CARD" Then
            MaskEdBox2.Enabled = False
            Text11.Enabled = False
            Text8.Enabled = False
            Text9.MaxLength = "4"
        ElseIf LTrim(RTrim(Text10.Text.ToUpper)) = "WALLET" Or LTrim(RTrim(Text10.Text.ToUpper)) = "UPI" Then
            MaskEdBox2.Enabled = True
            Text11.Enabled = False
            Text8.Enabled = False
            Text9.MaxLength = "30"
        Else
            MaskEdBox2.Enabled = True
            Text11.Enabled = True
            Text8.Enabled = True
            Text9.MaxLength = "30"
        End If
    End Sub

    ''' <summary>
    ''' Double-click opens the selection window over the fixed list of seven modes and writes the
    ''' choice back into Text10. A duplicate cash choice stops here, after mpCheckDuplicateCash has
    ''' cleared the box. A valid non-cash mode disables the currency inputs and keeps focus on the
    ''' mode box. For cash, focus goes to the first denomination box Text5_0 only when the tray is
    ''' enabled and the currency-stop check passes; otherwise it goes to the amount.
    ''' </summary>
    Private Sub Text10_DblClick() Handles Text10.DoubleClick
        On Error Resume Next
        Dim dt As Object
        dt = "CASH,CHEQUE,DRAFT,ECS,CARD,WALLET,UPI"
        Sk_SelectionwindowTx(Text10, dt, "MOP LIST", Text10)
        If mpCheckDuplicateCash() = 1 Then Exit Sub
        If Sk_MOPValidate(Text10) = True Then
            ShowDefaultAccInfoMulti(Me, Text10.Text, 1)
            If LTrim(RTrim(Text10.Text)) <> "CASH" Then
                Call mpEnableDisableCurrency(Me, 0)
                Text10.Focus()
            Else
                EnableCashTrayForCurrentMode()
                If IsCashTrayOpenEnabled() AndAlso asCheckCurrencyStop(Me) Then
                    Text5_0.Focus()
                Else
                    txtAmount.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub Text10_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Text10.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Keyb runs before any special key is examined. Tab on CASH with automatic denomination
    ''' unchecked sends focus to that checkbox and suppresses the key, so the normal tab order is
    ''' skipped.
    ''' </summary>
    Private Sub Text10_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text10.KeyDown
        Dim Temp As String = String.Empty
        Keyb(e)
        If e.KeyCode = Keys.Tab AndAlso Text10.Text.ToUpper() = "CASH" AndAlso Not chkAutoCurrencyDeno.Checked Then
            chkAutoCurrencyDeno.Focus()
            e.SuppressKeyPress = True
            Exit Sub
        End If
        ' F11 fills the account combo for the current mode. When Temp is still non-empty after the
        ' call, the panel and combo are brought to the front and the dropdown opens, so the
        ' account can be picked by keyboard.
        If e.KeyCode = Keys.F11 Then
            Temp = Text10.Text
            Call mpAccDetailsCombo(Me, Temp)
            If LTrim(RTrim(Text10.Text)) <> "" Then ShowDefaultAccInfoMulti(Me, Text10.Text, 1)

            If Temp <> "" Then
                pnlDefAccountInfo.Visible = True
                pnlDefAccountInfo.BringToFront()
                cmbDefAcc.BringToFront()
                cmbDefAcc.Focus()
                lblDefAcc.Visible = False
                cmbDefAcc.DroppedDown = True
            End If
        End If
        ' Key code 113 is F2. It runs the same account lookup as F11 but shows the account label
        ' instead of opening the dropdown.
        If e.KeyCode = 113 Then
            Temp = Text10.Text
            Call mpAccDetailsCombo(Me, Temp)
            If LTrim(RTrim(Text10.Text)) <> "" Then ShowDefaultAccInfoMulti(Me, Text10.Text, 1)
            If Temp <> "" Then
                lblDefAcc.Visible = True
                lblDefAccCode.BringToFront()
            End If
        End If
        ' Escape first closes an open account panel. With the panel closed, an empty mode moves
        ' focus to Command4, cash moves it to the first denomination box, and any other mode moves
        ' it to OK.
        If e.KeyCode = Keys.Escape Then
            'For pressing escape key
            If pnlDefAccountInfo.Visible Then
                ShowDefaultAccInfoMulti(Me, Text10.Text, 0)
            Else
                If Text10.Text = "" Then
                    Me.Command4.Focus()
                Else
                    If Text10.Text.ToUpper = "CASH" Then
                        Text5_0.Focus()
                    Else
                        btnOk.Focus()
                    End If
                End If
            End If
        End If
        If (e.Control And e.KeyCode = Keys.A) Or e.KeyCode = Keys.F9 Then  'For pressing Control+A for showing receiving details in full
            ' The check avoids indexing an empty grid. Selecting cell 0 of the last row puts the
            ' focused grid on its final payment line.
            If dgvPaymentInfo.Rows.Count > 0 Then
                dgvPaymentInfo.ClearSelection()
                dgvPaymentInfo.Rows(dgvPaymentInfo.Rows.Count - 1).Cells(0).Selected = True
                dgvPaymentInfo.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 when the mode is CASH and the grid's DataTable already has a row whose MODE equals
    ''' the typed text. In that case it also shows a message, clears the box and refocuses it. Every
    ''' other path leaves the function's default result of 0, so callers carry on. Example: the grid
    ''' holds a CASH row and the user picks CASH again, so the result is 1 and the caller exits.
    ''' </summary>
    Function mpCheckDuplicateCash() As Integer
        On Error Resume Next
        Dim dtSource As New DataTable
        Dim dRows() As DataRow
        Dim AcVal As Object
        AcVal = 0
        dtSource = dgvPaymentInfo.DataSource
        Dim lvValue As Object
        lvValue = ""
        lvValue = Text10.Text
        If lvValue.ToString.ToUpper = "CASH" Then
            dRows = dtSource.Select("MODE='" & lvValue & "'")
            If dRows.Length > 0 Then
                AcVal = 1
            End If
            If AcVal = 1 Then
                MsgBox("Mode Cash Already Added.", MsgBoxStyle.Information, "Currency Box")
                Text10.Text = ""
                Text10.Focus()
                mpCheckDuplicateCash = 1
                Exit Function
            End If
        End If
    End Function

    ''' <summary>
    ''' Only Enter does any work. The lower-to-upper conversion changes only the local code used for
    ''' that test, not the typed character. An empty or invalid mode opens the selection list,
    ''' rejects duplicate cash, sets the default amount and validates again before routing focus. A
    ''' mode that is already valid skips the list.
    ''' </summary>
    Private Sub Text10_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Text10.KeyPress
        On Error Resume Next
        Dim KeyAscii As Object
        Dim ChkStr As Boolean
        KeyAscii = Asc(e.KeyChar)
        If (KeyAscii >= Asc("a")) And (KeyAscii <= Asc("z")) Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If KeyAscii <> 13 Then Exit Sub
        Dim bol As Boolean
        If LTrim(RTrim(Text10.Text)) <> "" Then
            bol = Sk_MOPValidate(Text10)
            ChkStr = If(bol, False, True)
        Else
            ChkStr = True
        End If
        If ChkStr = True Then
            Dim dt As Object
            dt = "CASH,CHEQUE,DRAFT,ECS,CARD,WALLET,UPI"
            Sk_SelectionwindowTx(Text10, dt, "MOP LIST", Text10)
            If mpCheckDuplicateCash() = 1 Then Exit Sub
            Call mpSetDefaultPayAmount(Me)
            bol = Sk_MOPValidate(Text10)
            ChkStr = If(bol, True, False)
            If ChkStr = True Then
                ShowDefaultAccInfoMulti(Me, Text10.Text, 1)
                If LTrim(RTrim(Text10.Text)) <> "CASH" Then
                    Call mpEnableDisableCurrency(Me, 0)
                    txtAmount.Focus()
                Else
                    EnableCashTrayForCurrentMode()
                    ' For cash, an unchecked automatic-denomination box takes focus first. Once it
                    ' is checked, the same tray-and-stop rule as the double-click handler picks
                    ' Text5_0 or the amount.
                    If Not chkAutoCurrencyDeno.Checked Then
                        chkAutoCurrencyDeno.Focus()
                    Else
                        If IsCashTrayOpenEnabled() AndAlso asCheckCurrencyStop(Me) Then
                            Text5_0.Focus()
                        Else
                            txtAmount.Focus()
                        End If
                    End If
                End If
            End If
        Else
            ' Already valid mode: refresh the account info, then route focus. Cash without
            ' automatic denomination goes to that checkbox. Otherwise the tray-and-stop condition
            ' sends focus to Text5_0, cash or an empty box goes to the amount, and any other mode
            ' hands the key to KeyF.
            ShowDefaultAccInfoMulti(Me, Text10.Text, 1)
            If Text10.Text = "CASH" AndAlso Not chkAutoCurrencyDeno.Checked Then
                chkAutoCurrencyDeno.Focus()
            ElseIf IsCashTrayOpenEnabled() AndAlso asCheckCurrencyStop(Me) Then
                Text5_0.Focus()
            ElseIf Text10.Text = "CASH" OrElse Text10.Text = "" Then
                txtAmount.Focus()
            Else
                KeyF(e)
            End If
        End If
    End Sub
    Private Sub Text10_MouseMove(ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)
        On Error Resume Next
        Dim tostr As Object
        tostr = "Mode of Payment. E.g Cash, Cheque etc."
    End Sub


    ''' <summary>
    ''' Validation runs again after focus leaves the box, which covers edits that never pressed
    ''' Enter or used the list. Its result is not used here.
    ''' </summary>
    Private Sub Text10_Validate(ByVal sender As Object, ByVal e As EventArgs) Handles Text10.Validated
        On Error Resume Next
        Sk_MOPValidate(Text10)
    End Sub
    Private Sub Text11_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Text11.GotFocus
        On Error Resume Next
        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' Escape moves to OK. Keys.Next is Page Down, which clicks OK directly and returns.
    ''' </summary>
    Private Sub Text11_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Text11.KeyDown
        On Error Resume Next
        Keyb(e)
        If e.KeyCode = Keys.Escape Then
            btnOk.Focus() 'For pressing escape key
        End If
        If e.KeyCode = Keys.Next Then
            btnOk.PerformClick()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' KeyF sees the key first. A lowercase letter is then replaced in e.KeyChar by its upper-case
    ''' form, so the box receives upper-case text.
    ''' </summary>
    Private Sub Text11_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Text11.KeyPress
        On Error Resume Next
        KeyF(e)
        If (Asc(e.KeyChar) >= Asc("a")) And (Asc(e.KeyChar) <= Asc("z")) Then e.KeyChar = CChar(e.KeyChar.ToString.ToUpper)
    End Sub
    Private Sub Text12_Change(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        txtAmtCollected.Text = Format(Val(txtAmtReceived.Text) + Val(lblTotAmtReceived.Text) - (Val(txtAmtRefund.Text) + Val(lblTotAmtRefund.Text)), "########0.00")
    End Sub
    Private Sub Text12_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtAmtRefund.GotFocus

        On Error Resume Next

        TextSelect(Me.ActiveControl)
    End Sub
    ''' <summary>
    ''' On the refund box, Escape moves focus to Command1 before Keyb runs, and Page Down clicks OK.
    ''' </summary>
    Private Sub Text12_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtAmtRefund.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Command1.Focus()
        End If
        Keyb(e)
        If e.KeyCode = Keys.Next Then
            btnOk.PerformClick()
        End If
    End Sub
    ''' <summary>
    ''' KeyValidateFixDouble gets the current text and the key code. A result of 0 marks the key as
    ''' handled, so the character is not inserted into the refund amount.
    ''' </summary>
    Private Sub Text12_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtAmtRefund.KeyPress
        On Error Resume Next
        Dim KeyAscii As Object
        KeyAscii = Asc(e.KeyChar)
        KeyF(e)
        If modinvamt.KeyValidateFixDouble(txtAmtRefund.Text, Asc(e.KeyChar)) = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub
    Private Sub Text12_MouseMove(ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)
        On Error Resume Next
        Dim ToStr As String = String.Empty
        ToStr = "Total amount returned to the customer."
    End Sub
    Private Sub Text2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtInvAmt.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The same numeric key filter guards the invoice amount, but here it runs before KeyF instead
    ''' of after.
    ''' </summary>
    Private Sub Text2_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtInvAmt.KeyPress
        On Error Resume Next
        If modinvamt.KeyValidateFixDouble(txtInvAmt.Text, Asc(e.KeyChar)) = 0 Then
            e.Handled = True
        End If
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Any change to the invoice amount recomputes the balance through SK_GetBalAmount on this
    ''' form.
    ''' </summary>
    Private Sub Text2_Change(ByVal sender As Object, ByVal e As EventArgs) Handles txtInvAmt.TextChanged
        On Error Resume Next
        SK_GetBalAmount(Me)
    End Sub

    Private Sub Text2_MouseMove(ByVal Button As Integer, ByVal Shift As Integer, ByVal X As Single, ByVal Y As Single)
        On Error Resume Next
        Dim tostr As Object
        tostr = "Invoice Total Amount for which the currency will be taken."
    End Sub

    Private Sub Text3_Change_301217(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        If Text10.Text.ToUpper = "CASH" Then
            If mnuAutoShowAmountRefund.Checked = True Then
                Dim TotalAmtCollect As Double = 0
                TotalAmtCollect = Val(txtInvAmt.Text) - Val(lblTotAmountCollected.Text)
                If Val(txtAmtRefund.Text) > 0 Then
                    TotalAmtCollect = TotalAmtCollect + Val(txtAmtRefund.Text)
                End If
                Dim CurrencyAmt As String
                CurrencyAmt = returnCurrencyAmtRecieved(Me)
                If Trim(txtAmtReceived.Text) = "" Then
                    If Val(CurrencyAmt) <> 0 Then
                        txtAmtReceived.Text = Format(Val(CurrencyAmt), "########0.00")
                    End If
                End If
                If Val(txtAmtReceived.Text) > Val(txtAmount.Text) Then
                    txtAmtRefund.Text = Format(Val(txtAmount.Text) - Val(txtAmtReceived.Text), "########0.00")
                Else
                    If Val(txtAmtReceived.Text) = Val(txtAmount.Text) Then
                        If Val(txtAmount.Text) > Val(TotalAmtCollect) Then
                            txtAmtRefund.Text = Format(Val(txtAmount.Text) - Val(TotalAmtCollect), "########0.00")
                        Else
                            txtAmtRefund.Text = "0"
                        End If
                    Else
                        If Val(txtAmtReceived.Text) < Val(txtAmount.Text) Then
                            txtAmtRefund.Text = "0"
                        End If
                    End If
                End If
                If Val(txtAmtRefund.Text) <= 0 Then
                    txtAmtRefund.Text = Val(txtAmtRefund.Text) * (-1)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each edit of the received amount recalculates the balance through mpCalculateBalance with
    ''' argument 0.
    ''' </summary>
    Private Sub Text3_Change(ByVal sender As Object, ByVal e As EventArgs) Handles txtAmtReceived.TextChanged
        mpCalculateBalance(0)
    End Sub
    Private Sub Text3_Change_old(ByVal sender As Object, ByVal e As EventArgs)
        On Error Resume Next
        If mnuAutoShowAmountRefund.Checked = True Then
            If Val(txtAmtReceived.Text) > Val(txtInvAmt.Text) Then
                txtAmtRefund.Text = Format(Val(txtInvAmt.Text) - Val(txtAmtReceived.Text), "########0.00")
            Else
                If Val(txtAmtReceived.Text) = Val(txtInvAmt.Text) Then
                    txtAmtRefund.Text = "0"
                Else
                    If Val(txtAmtReceived.Text) < Val(txtInvAmt.Text) Then
                        txtAmtRefund.Text = "0"
                    End If
                End If
            End If

            If Val(txtAmtRefund.Text) <= 0 Then
                txtAmtRefund.Text = Val(txtAmtRefund.Text) * (-1)
            End If
        End If
        If Val(txtAmtRefund.Text) < 0 Then
            txtAmtCollected.Text = Format(Val(txtAmtReceived.Text) - Val(txtAmtRefund.Text), "########0.00")
        Else
            txtAmtCollected.Text = Format(Val(txtAmtReceived.Text) - Val(txtAmtRefund.Text), "########0.00")
        End If
    End Sub
    Private Sub Text3_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtAmtReceived.KeyPress
        On Error Resume Next
        KeyF(e)
        If modinvamt.KeyValidateFixDouble(txtAmtReceived.Text, Asc(e.KeyChar)) = 0 Then
            e.Handled = True
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Escape moves to OK. Page Down or Enter sends cash entry to the automatic-denomination
    ''' checkbox, so that option is passed through before finishing, and sends any other mode
    ''' straight to OK.
    ''' </summary>
    Private Sub Text3_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtAmtReceived.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            btnOk.Focus()   'To be used for pressing escape key
        End If
        If e.KeyCode = Keys.Next OrElse e.KeyCode = Keys.Enter Then
            If Text10.Text.ToUpper = "CASH" Then
                chkAutoCurrencyDeno.Focus()
            Else
                btnOk.Focus()
            End If
        End If
    End Sub

End Class
