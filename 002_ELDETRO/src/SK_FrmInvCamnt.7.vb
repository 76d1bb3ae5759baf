' Handles amount entry for an invoice collection form. The amount being taken is capped at what is
' still outstanding and is copied into the received field. Collected and refund values are then
' worked out from it, from running totals kept in labels (lblTotAmountCollected,
' lblTotAmtReceived, lblTotAmtRefund) and, for cash, from denomination counts multiplied by their
' face values. Text10's text selects the payment mode ("CASH", "UPI", "WALLET" or empty), and most
' branches depend on it. Typing in txtAmount runs mpCalculateBalance, and any write to
' txtAmtRefund then recomputes txtAmtCollected through Text12_TextChanged. The cash, bank and
' per-mode default-account combos either restore or save an account code from key and focus
' events.
Imports System.Data.OleDb
Imports PmsEssReport2Net4V2
Imports pmsCommonNet4v2.General_Fun
Imports DateFormatDll.Module1
Partial Public Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clamps the typed amount to the outstanding balance, which is the invoice amount minus the
    ''' total already collected plus any positive refund. For example, invoice 1000, collected 300
    ''' and refund 0 give 700, so a typed 900 becomes "700". In cash mode with auto denominations
    ''' checked, the denomination fields are cleared and refilled through modinvamt for the clamped
    ''' amount.
    ''' </summary>
    Private Sub txtAmount_LostFocus(sender As Object, e As EventArgs) Handles txtAmount.LostFocus
        On Error Resume Next
        Dim strAmount As String = String.Empty
        Dim dblAmount As Double = 0
        Dim arrAccInfo As String = String.Empty
        Dim dtStock As New DataTable()

        dblAmount = Val(txtInvAmt.Text) - Val(lblTotAmountCollected.Text)

        'If changes made on refund amount take it into amt calculation 
        If Val(txtAmtRefund.Text) > 0 Then
            dblAmount = dblAmount + Val(txtAmtRefund.Text)
        End If

        'check for recieve amt
        If Val(txtAmount.Text) > Val(dblAmount) Then
            txtAmount.Text = Format(dblAmount, "########0")
        End If

        'cash
        If Text10.Text = "CASH" Then
            If chkAutoCurrencyDeno.Checked Then
                modinvamt.clearAllDenomiation(Me) 'clear all fields
                modinvamt.AmountAutoFill(Me, CInt(Val(txtAmount.Text))) 'fill denominations based on amount
            End If
        End If

    End Sub
    ''' <summary>
    ''' Each edit recalculates with src = 1, so the received field mirrors the amount before
    ''' RefreshUpiQrPanel runs.
    ''' </summary>
    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged
        On Error Resume Next
        mpCalculateBalance(1)
        Call RefreshUpiQrPanel()
    End Sub
    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired elsewhere. In cash mode it copies the amount
    ''' into received. When received equals the amount and exceeds the outstanding balance, the
    ''' excess becomes the refund. For example, outstanding 700 and amount 1000 give a refund of
    ''' "300.00"; otherwise the refund is "0".
    ''' </summary>
    Private Sub txtAmount_TextChanged1(sender As Object, e As EventArgs)
        On Error Resume Next
        If Text10.Text.ToUpper = "CASH" Then
            txtAmtReceived.Text = txtAmount.Text
            If mnuAutoShowAmountRefund.Checked Then
                Dim dblAmount As Double = 0
                dblAmount = Val(txtInvAmt.Text) - Val(lblTotAmountCollected.Text)
                If Val(txtAmtRefund.Text) > 0 Then
                    dblAmount = dblAmount + Val(txtAmtRefund.Text)
                End If
                'check for recieve amt
                If (Val(txtAmtReceived.Text) > Val(txtAmount.Text)) Then
                    txtAmtRefund.Text = Format(Val(txtAmount.Text) - Val(txtAmtReceived.Text), "########0.00")
                ElseIf Val(txtAmtReceived.Text) = Val(txtAmount.Text) Then
                    If Val(txtAmount.Text) > Val(dblAmount) Then
                        txtAmtRefund.Text = Format(Val(txtAmount.Text) - Val(dblAmount), "########0.00")
                    Else
                        txtAmtRefund.Text = "0"
                    End If
                ElseIf Val(txtAmtReceived.Text) < Val(txtAmount.Text) Then
                    txtAmtRefund.Text = "0"
                End If
                'show refund -ve
                If Val(txtAmtRefund.Text) <= 0 Then
                    txtAmtRefund.Text = Val(txtAmtRefund.Text) * -1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Focused buttons turn red and revert to lime on LostFocus; the same pattern repeats for
    ''' Command1, cmdMakeEMI and btnDuesAdj below.
    ''' </summary>
    Private Sub btnOk_GotFocus(sender As Object, e As EventArgs) Handles btnOk.GotFocus
        On Error Resume Next
        btnOk.BackColor = Color.Red
    End Sub

    Private Sub btnOk_KeyDown(sender As Object, e As KeyEventArgs) Handles btnOk.KeyDown
        On Error Resume Next
        ' Escape on OK moves focus to Command4 rather than closing anything.
        If e.KeyCode = Keys.Escape Then
            Command4.Focus()
        End If

    End Sub

    Private Sub btnOk_LostFocus(sender As Object, e As EventArgs) Handles btnOk.LostFocus
        On Error Resume Next
        btnOk.BackColor = Color.Lime
    End Sub

    Private Sub Command1_GotFocus(sender As Object, e As EventArgs) Handles Command1.GotFocus
        On Error Resume Next
        Command1.BackColor = Color.Red
    End Sub
    Private Sub cmdMakeEMI_GotFocus(sender As Object, e As EventArgs) Handles cmdMakeEMI.GotFocus
        On Error Resume Next
        cmdMakeEMI.BackColor = Color.Red
    End Sub
    Private Sub cmdMakeEMI_LostFocus(sender As Object, e As EventArgs) Handles cmdMakeEMI.LostFocus
        On Error Resume Next
        cmdMakeEMI.BackColor = Color.Lime
    End Sub

    Private Sub Command1_LostFocus(sender As Object, e As EventArgs) Handles Command1.LostFocus
        On Error Resume Next
        Command1.BackColor = Color.Lime
    End Sub

    Private Sub btnDuesAdj_GotFocus(sender As Object, e As EventArgs) Handles btnDuesAdj.GotFocus
        On Error Resume Next
        btnDuesAdj.BackColor = Color.Red
    End Sub

    Private Sub btnDuesAdj_LostFocus(sender As Object, e As EventArgs) Handles btnDuesAdj.LostFocus
        On Error Resume Next
        btnDuesAdj.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Runs on every refund change, including changes made by mpCalculateBalance, so collected
    ''' always follows the latest refund. With no mode, collected is received minus refund. Any mode
    ''' other than empty or CASH leaves collected untouched.
    ''' </summary>
    Private Sub Text12_TextChanged(sender As Object, e As EventArgs) Handles txtAmtRefund.TextChanged
        On Error Resume Next
        If (Text10.Text.ToUpper = "") Then
            txtAmtCollected.Text = Format(Val(txtAmtReceived.Text) - Val(txtAmtRefund.Text), "########0.00")
        ElseIf (Text10.Text.ToUpper = "CASH") Then
            ' In new-entry mode (lblEditMode 0) with a blank amount and earlier payment rows in
            ' the grid, collected shows only the running total and ignores the refund fields.
            If Val(lblEditMode.Text) = 0 And Trim(txtAmount.Text) = "" Then
                If Not dgvPaymentInfo.DataSource Is Nothing Then
                    If dgvPaymentInfo.Rows.Count > 0 Then
                        txtAmtCollected.Text = Format(Val(lblTotAmountCollected.Text), "########0.00")
                        Exit Sub
                    End If
                End If
            End If
            ' Collected equals this entry's received plus earlier received, minus this refund plus
            ' earlier refunds. For example, 500 + 300 - (50 + 0) gives "750.00".
            txtAmtCollected.Text = Format(Val(txtAmtReceived.Text) + Val(lblTotAmtReceived.Text) - (Val(txtAmtRefund.Text) + Val(lblTotAmtRefund.Text)), "########0.00")
        End If
    End Sub
    ''' <summary>
    ''' Recomputes received, collected and refund for cash payments; other modes are left alone. src
    ''' = 1 means the call came from an amount edit and copies the amount into received.
    ''' </summary>
    Sub mpCalculateBalance(Optional src As Integer = 0)
        On Error Resume Next
        If (Text10.Text.ToUpper = "CASH") Then
            ' Same early exit as the refund handler: when only earlier grid payments exist and
            ' nothing is typed, both fields show the stored totals.
            If Val(lblEditMode.Text) = 0 And Trim(txtAmount.Text) = "" Then
                If Not dgvPaymentInfo.DataSource Is Nothing Then
                    If dgvPaymentInfo.Rows.Count > 0 Then
                        txtAmtCollected.Text = Format(Val(lblTotAmountCollected.Text), "########0.00")
                        txtAmtRefund.Text = Format(Val(lblTotAmtRefund.Text), "########0.00")
                        Exit Sub
                    End If
                End If
            End If
            If Text10.Text.ToUpper <> "" Then
                If src = 1 Then
                    txtAmtReceived.Text = txtAmount.Text
                End If
            End If
            ' The refund and collected logic only runs while the auto-show-refund menu item is
            ' checked.
            If mnuAutoShowAmountRefund.Checked Then
                If Val(txtAmtReceived.Text) + Val(lblTotAmtReceived.Text) < Val(txtInvAmt.Text) Then
                    txtAmtRefund.Text = 0
                End If
                If Val(txtAmtReceived.Text) + Val(lblTotAmtReceived.Text) <> Val(txtAmtCollected.Text) Then
                    ' Collected is set here, but the refund writes below re-trigger
                    ' Text12_TextChanged, which overwrites collected with the refund-aware figure.
                    txtAmtCollected.Text = Val(txtAmtReceived.Text) + Val(lblTotAmtReceived.Text)
                End If
                Dim dblChkAmt As Object = Val(txtInvAmt.Text) - Val(lblTotAmountCollected.Text)
                If Val(txtAmtRefund.Text) > 0 Then
                    dblChkAmt = dblChkAmt + Val(txtAmtRefund.Text)
                End If
                ' Denomination total reported by modinvamt for the currency counts. It is used
                ' only to fill received when received is blank and the total is non-zero.
                Dim targetCurAmt As String = modinvamt.returnCurrencyAmtRecieved(Me)
                Dim intAmount As Object = Val(txtInvAmt.Text)
                ' Total received is captured before the possible fill at 167. The refund
                ' comparison below therefore uses the pre-fill value.
                Dim dblTotalReceived As Object = Val(lblTotAmtReceived.Text) + Val(txtAmtReceived.Text)
                If Trim(txtAmtReceived.Text) = "" Then
                    If Not Val(targetCurAmt) = 0 Then
                        txtAmtReceived.Text = Format(Val(dblTotalReceived) + Val(targetCurAmt), "########0.00")
                    End If
                End If
                ' The refund is the total received minus the invoice amount. For example, 0
                ' earlier plus 1200 now against an invoice of 1000 gives "200.00"; an equal or
                ' lower total gives "0.00".
                If Val(dblTotalReceived) > Val(intAmount) Then
                    txtAmtRefund.Text = Format(Val(dblTotalReceived) - Val(intAmount), "########0.00")
                    'REFUND = RECEIVED - AMOUNT
                ElseIf Val(dblTotalReceived) = Val(intAmount) Then
                    txtAmtRefund.Text = "0.00"
                ElseIf Val(dblTotalReceived) < Val(intAmount) Then
                    txtAmtRefund.Text = "0.00"
                End If
                'show refund -ve
                If Val(txtAmtRefund.Text) <= 0 Then
                    txtAmtRefund.Text = Val(txtAmtRefund.Text) * -1
                End If


            End If
        End If

    End Sub
    ''' <summary>
    ''' Escape discards the combo choice: it reselects the code saved in lblDefaultCashAccCode,
    ''' shows its description, and hides the placeholder "SELECT" as blank. F11 instead persists the
    ''' selected value under DEFAULTCASHACCOUNT and records it as the new saved code. Both paths
    ''' send the combo behind other controls and return focus to Text10.
    ''' </summary>
    Private Sub cmbCash_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbCash.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Dim strCode As Object = lblDefaultCashAccCode.Text
            Dim strDesc As String = String.Empty
            cmbCash.SendToBack()
            cmbCash.SelectedValue = strCode
            Dim dRowv As DataRowView = CType(cmbCash.SelectedItem, DataRowView)
            Dim desc As Object = dRowv("text").ToString()
            If (desc.ToString.ToUpper <> "SELECT") Then
                lblDefaultCashAccInfo.Text = desc
            Else
                lblDefaultCashAccInfo.Text = ""
            End If
            Text10.Focus()
            lblDefaultCashAccInfo.Visible = True
        End If

        If e.KeyCode = Keys.F11 Then
            Dim strCode As Object = cmbCash.SelectedValue.ToString()
            Dim strDesc As String = String.Empty
            modinvamt.mpSaveAccInfo("DEFAULTCASHACCOUNT", strCode)
            cmbCash.SendToBack()
            Dim dRowv As DataRowView = CType(cmbCash.SelectedItem, DataRowView)
            Dim desc As Object = dRowv("text").ToString()
            If (desc.ToString.ToUpper <> "SELECT") Then
                lblDefaultCashAccInfo.Text = desc
            Else
                lblDefaultCashAccInfo.Text = ""
            End If
            lblDefaultCashAccCode.Text = strCode
            Text10.Focus()
            lblDefaultCashAccInfo.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Bank counterpart of the cash combo handler: Escape restores lblDefaultBankAccCode, while F11
    ''' saves the selection under DEFAULTBANKACCOUNT and updates that label.
    ''' </summary>
    Private Sub cmbBank_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbBank.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Dim strCode As Object = lblDefaultBankAccCode.Text
            Dim strDesc As String = String.Empty
            cmbBank.SendToBack()
            cmbBank.SelectedValue = strCode
            Dim dRowv As DataRowView = CType(cmbBank.SelectedItem, DataRowView)
            Dim desc As Object = dRowv("text").ToString()
            If (desc.ToString.ToUpper <> "SELECT") Then
                lblDefaultBankAccInfo.Text = desc
            Else
                lblDefaultBankAccInfo.Text = ""
            End If
            Text10.Focus()
            lblDefaultBankAccInfo.Visible = True
        End If
        If e.KeyCode = Keys.F11 Then
            Dim strCode As Object = cmbBank.SelectedValue.ToString()
            Dim strDesc As String = String.Empty = ""
            modinvamt.mpSaveAccInfo("DEFAULTBANKACCOUNT", strCode)
            cmbBank.SendToBack()
            Dim dRowv As DataRowView = CType(cmbBank.SelectedItem, DataRowView)
            Dim desc As Object = dRowv("text").ToString()
            If (desc.ToString.ToUpper <> "SELECT") Then
                lblDefaultBankAccInfo.Text = desc
            Else
                lblDefaultBankAccInfo.Text = ""
            End If
            lblDefaultBankAccCode.Text = strCode
            Text10.Focus()
            lblDefaultBankAccInfo.Visible = True

        End If
    End Sub
    ''' <summary>
    ''' Leaving the bank combo without F11 reverts it to the saved bank code, so an unsaved
    ''' selection is never kept.
    ''' </summary>
    Private Sub cmbBank_LostFocus(sender As Object, e As EventArgs) Handles cmbBank.LostFocus
        On Error Resume Next
        Dim strCode As Object = lblDefaultBankAccCode.Text
        Dim strDesc As String = String.Empty
        cmbBank.SendToBack()
        cmbBank.SelectedValue = strCode
        Dim dRowv As DataRowView = CType(cmbBank.SelectedItem, DataRowView)
        Dim desc As Object = dRowv("text").ToString()
        If (desc.ToString.ToUpper <> "SELECT") Then
            lblDefaultBankAccInfo.Text = desc
        Else
            lblDefaultBankAccInfo.Text = ""
        End If
        Text10.Focus()
        lblDefaultCashAccInfo.Visible = True

    End Sub
    ''' <summary>
    ''' Leaving the cash combo reverts it to the saved cash code in the same way.
    ''' </summary>
    Private Sub cmbCash_LostFocus(sender As Object, e As EventArgs) Handles cmbCash.LostFocus
        On Error Resume Next
        Dim strCode As Object = lblDefaultCashAccCode.Text
        Dim strDesc As String = String.Empty
        cmbCash.SendToBack()
        cmbCash.SelectedValue = strCode
        Dim dRowv As DataRowView = CType(cmbCash.SelectedItem, DataRowView)
        Dim desc As Object = dRowv("text").ToString()
        If (desc.ToString.ToUpper <> "SELECT") Then
            lblDefaultCashAccInfo.Text = desc
        Else
            lblDefaultCashAccInfo.Text = ""
        End If
        Text10.Focus()
        lblDefaultCashAccInfo.Visible = True
    End Sub
    Private Sub Text12_Leave(sender As Object, e As EventArgs) Handles txtAmtRefund.Leave
        txtAmtRefund.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Raises the refund to the denomination total when it is lower and never lowers it. For
    ''' example, a typed 100 against denominations worth 150 becomes "150.00"; any value is then
    ''' formatted to two decimals.
    ''' </summary>
    Sub mpFillRefundAmt()
        On Error Resume Next
        Dim dblrefamt As Double = Val(txtAmtRefund.Text)
        Dim dblChkAmt As Double = mpCalculateRefundAmt()
        If dblrefamt < dblChkAmt Then
            txtAmtRefund.Text = dblChkAmt
        End If
        txtAmtRefund.Text = Format(Val(txtAmtRefund.Text), "########0.00")

    End Sub
    ''' <summary>
    ''' Sums the eleven rows 0 to 10 as the count in Text55_i times the face value in Label6_i,
    ''' searching nested containers. For example, a count of 2 on a row labelled 500 adds 1000. The
    ''' counts are also listed space-separated in Text13, and the total is returned as a string.
    ''' </summary>
    Function mpCalculateRefundAmt() As String
        On Error Resume Next

        Dim dblActual As Object = 0
        Dim dblBest As Object
        Dim dblTrans As Object = 0

        dblActual = 0
        Text13.Text = ""
        For i As Integer = 0 To 10
            Dim objtxt As Object = Me.Controls.Find("Text55_" & i, True)
            Dim objlbl As Object = Me.Controls.Find("Label6_" & i, True)
            Dim text1 As Object = CType(objtxt(0), TextBox)
            Dim label3 As Object = CType(objlbl(0), Label)
            dblBest = Val(text1.Text)
            Text13.Text = Text13.Text & " " & dblBest
            dblTrans = Val(text1.Text) * Val(label3.Text)
            dblActual = Val(dblActual) + Val(dblTrans)
        Next
        Return dblActual
    End Function
    ''' <summary>
    ''' Same raise-only rule as mpFillRefundAmt, applied to the received field using the
    ''' received-side denominations.
    ''' </summary>
    Sub mpFillPayAmtCash()
        On Error Resume Next
        Dim dblrefamt As Double = Val(txtAmtReceived.Text)
        Dim dblChkAmt As Double = mpCalculatePayAmtCash()
        If dblrefamt < dblChkAmt Then
            txtAmtReceived.Text = dblChkAmt
        End If
        txtAmtReceived.Text = Format(Val(txtAmtReceived.Text), "########0.00")
    End Sub
    ''' <summary>
    ''' Same eleven-row sum as mpCalculateRefundAmt, but it reads counts from Text5_i against the
    ''' shared Label6_i face values and echoes them into Text6.
    ''' </summary>
    Function mpCalculatePayAmtCash() As String
        On Error Resume Next

        Dim dblActual As Object = 0
        Dim dblBest As Object
        Dim dblTrans As Object = 0

        Text6.Text = ""
        For i As Integer = 0 To 10
            Dim objtxt As Object = Me.Controls.Find("Text5_" & i, True)
            Dim objlbl As Object = Me.Controls.Find("Label6_" & i, True)
            Dim text1 As Object = CType(objtxt(0), TextBox)
            Dim label3 As Object = CType(objlbl(0), Label)
            dblBest = Val(text1.Text)
            Text6.Text = Text6.Text & " " & dblBest
            dblTrans = Val(text1.Text) * Val(label3.Text)
            dblActual = Val(dblActual) + Val(dblTrans)
        Next
        Return dblActual
    End Function
    ''' <summary>
    ''' On leaving received, the field is raised to the value of the counted cash notes if that is
    ''' higher.
    ''' </summary>
    Private Sub Text3_Leave(sender As Object, e As EventArgs) Handles txtAmtReceived.Leave
        On Error Resume Next
        'calculate available balance 
        mpFillPayAmtCash()
        txtAmtReceived.BackColor = Color.White
    End Sub
    Private Sub txtAmount_Leave(sender As Object, e As EventArgs) Handles txtAmount.Leave
        On Error Resume Next
        ' Reformats the amount with no decimal places, so 250.6 becomes "251".
        txtAmount.Text = Format(Val(txtAmount.Text), "########0")
        txtAmount.BackColor = Color.White
    End Sub

    Private Sub Command1_KeyDown(sender As Object, e As KeyEventArgs) Handles Command1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Text10.Focus()
        End If
    End Sub

    Private Sub Text10_Enter(sender As Object, e As EventArgs) Handles Text10.Enter
        On Error Resume Next
        Text10.BackColor = Color.Lime
    End Sub

    Private Sub Text10_Leave(sender As Object, e As EventArgs) Handles Text10.Leave
        Text10.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' UPI and WALLET both hide and disable the default-account controls. A Tag of
    ''' "CURRENCY_VIEW_ONLY" only disables them, leaving the panel visible but read-only.
    ''' </summary>
    Private Sub SK_FrmInvCamnt_ShownKeepDefaultAccount(sender As Object, e As EventArgs) Handles Me.Shown
        Dim strMode As String = Trim(Text10.Text).ToUpperInvariant()
        Dim blnHideDefaultAccount As Boolean = (strMode = "UPI") Or (strMode = "WALLET")
        Dim forceDisableDefaultAccount As Boolean = blnHideDefaultAccount Or Convert.ToString(Me.Tag) = "CURRENCY_VIEW_ONLY"
        pnlDefAccountInfo.Enabled = Not forceDisableDefaultAccount
        cmbDefAcc.Enabled = Not forceDisableDefaultAccount
        btnDefaultAccount.Enabled = Not forceDisableDefaultAccount
        pnlDefAccountInfo.Visible = Not blnHideDefaultAccount
    End Sub
    ''' <summary>
    ''' Double-clicking either account label behaves like pressing F11 in Text10, except in
    ''' view-only mode.
    ''' </summary>
    Private Sub lblDefAcc_DoubleClick(sender As Object, e As EventArgs) Handles lblDefAcc1.DoubleClick, lblDefAcc.DoubleClick
        On Error Resume Next
        If Convert.ToString(Me.Tag) = "CURRENCY_VIEW_ONLY" Then Exit Sub
        Text10_KeyDown(Text10, New KeyEventArgs(Keys.F11))
    End Sub
    ''' <summary>
    ''' Closing the info view asks modinvamt to redisplay the default account for the current mode,
    ''' passing 0, and then shows the panel again.
    ''' </summary>
    Private Sub lblPnlInfoClose_Click(sender As Object, e As EventArgs) Handles lblPnlInfoClose.Click
        On Error Resume Next
        modinvamt.ShowDefaultAccInfo(Me, Text10.Text, 0)
        pnlDefAccountInfo.Visible = True
    End Sub
    ''' <summary>
    ''' A selection counts as valid only when its "text" is not "SELECT" and its code is numerically
    ''' non-zero. Otherwise the labels reset to "0" and blank.
    ''' </summary>
    Private Sub mpSyncSelectedDefAccount(Optional saveAsDefault As Boolean = False)
        On Error Resume Next
        Dim strCode As String = "0"
        If cmbDefAcc.SelectedValue IsNot Nothing Then
            strCode = Trim(CStr(cmbDefAcc.SelectedValue))
        End If
        Dim strDesc As String = String.Empty
        Dim drv As DataRowView = TryCast(cmbDefAcc.SelectedItem, DataRowView)
        If drv IsNot Nothing Then
            strDesc = drv("text").ToString()
        End If
        If strDesc.ToUpper <> "SELECT" AndAlso Val(strCode) <> 0 Then
            lblDefAccCode.Text = strCode
            lblDefAcc.Text = strDesc
            ' Saving requires a mode, and the key is built from it. For example, mode "card" saves
            ' under DEFAULTCARDACCOUNT.
            If saveAsDefault AndAlso Trim(Text10.Text) <> "" Then
                modinvamt.mpSaveAccInfoMulti("DEFAULT" & Trim(Text10.Text).ToUpper & "ACCOUNT", strCode)
            End If
        Else
            lblDefAccCode.Text = "0"
            lblDefAcc.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Escape reselects the code already held in lblDefAccCode and syncs without saving, which
    ''' undoes browsing. F11 or Enter syncs and saves the current selection as the mode's default.
    ''' </summary>
    Public Sub mpSaveAccDetails(e As KeyEventArgs, mode As String)
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            Dim strCode As Object = lblDefAccCode.Text
            Dim strDesc As String = String.Empty
            cmbDefAcc.BringToFront()
            cmbDefAcc.SelectedValue = strCode
            mpSyncSelectedDefAccount()
            Text10.Focus()
            lblDefAcc.Visible = True
        End If
        If e.KeyCode = Keys.F11 Or e.KeyCode = Keys.Enter Then
            cmbDefAcc.BringToFront()
            mpSyncSelectedDefAccount(True)
            Text10.Focus()
            lblDefAcc.Visible = True
        End If
    End Sub
    Private Sub cmbDefAcc_KeyDown(sender As Object, e As KeyEventArgs) Handles cmbDefAcc.KeyDown
        Call mpSaveAccDetails(e, Text10.Text)
    End Sub
    ''' <summary>
    ''' Committing a choice with the mouse or leaving the combo (next handler) also saves it as the
    ''' default.
    ''' </summary>
    Private Sub cmbDefAcc_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbDefAcc.SelectionChangeCommitted
        mpSyncSelectedDefAccount(True)
    End Sub

    Private Sub cmbDefAcc_Leave(sender As Object, e As EventArgs) Handles cmbDefAcc.Leave
        mpSyncSelectedDefAccount(True)
    End Sub

    ''' <summary>
    ''' Reacts only while the combo has focus, so index changes that happen while focus is elsewhere
    ''' leave the labels alone. It updates the labels without saving.
    ''' </summary>
    Private Sub cmbDefAcc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDefAcc.SelectedIndexChanged
        If cmbDefAcc.Focused Then mpSyncSelectedDefAccount()
    End Sub
    Private Sub txtWalletName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtWalletName.KeyDown
        Keyb(e)
    End Sub

End Class
