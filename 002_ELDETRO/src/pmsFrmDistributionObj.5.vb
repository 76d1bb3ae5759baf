' Handles the document-information fields of a Windows Forms dialog. Text boxes turn lime on Enter
' and several turn white again on Leave; mouse-over shows a balloon tooltip built from a txtLabel
' caption; Enter is passed to KeyF to move on. Key presses go through KeyValidateSpecialChar, and
' the receipt date also goes through DocumentInfoKeyValidate. Validating handlers rewrite or
' reject the date and time, and check the supply state against [StateMaster] with SK_Strvalidate
' and Sk_Selectionwindow, copying it to the delivery state while Check1 is checked. The
' labourFocus flag links the Enter and Leave handlers of txtRMDate.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll
Partial Friend Class pmsFrmDistributionObj
    Inherits System.Windows.Forms.Form

    Private Sub txtPlaceOfSupply_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtPlaceOfSupply.MouseMove
        ' With On Error Resume Next, a failure while building or showing the tooltip is skipped
        ' and the handler just returns.
        On Error Resume Next
        Dim Msg As String = String.Empty
        ' The prompt is "Enter " plus the caption of txtLabel index 16 and a period; some other
        ' handlers end the prompt with a space instead.
        Msg = "Enter " & txtLabel(16).Text & "."
        Call ShowToolTip(txtPlaceOfSupply.Handle.ToInt32(), Msg, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtPrivateMark_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles txtPrivateMark.Leave
        On Error Resume Next
        ' Returns the box to white, undoing the lime colour set by txtPrivateMark_Enter.
        txtPrivateMark.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtPrivateMark_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtPrivateMark.MouseMove
        On Error Resume Next
        Dim Msg As String = String.Empty
        Msg = "Enter " & txtLabel(5).Text & " "
        Call ShowToolTip(txtPrivateMark.Handle.ToInt32(), Msg, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub
    Private Sub txtRDPermit_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles txtRDPermit.Leave
        On Error Resume Next
        txtRDPermit.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtRDPermit_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtRDPermit.MouseMove
        On Error Resume Next
        Dim Msg As String = String.Empty
        ' This tooltip takes its wording from txtLabel index 15.
        Msg = "Enter " & txtLabel(15).Text & " "
        Call ShowToolTip(txtRDPermit.Handle.ToInt32(), Msg, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    ''' <summary>
    ''' Escape leaves the receipt date: to the grid when Frame3 is shown, otherwise to the Accept
    ''' button. For the PURCHALLAN caller with pmsIxvalinEnt set, the grid cursor is first placed
    ''' on row 1, column 6.
    ''' </summary>
    Private Sub txtRMDate_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRMDate.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If Frame3.Visible = True Then
                If lblCallerForm.Text = "PURCHALLAN" Then
                    If pmsIxvalinEnt = True Then
                        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
                            If Frame3.Visible = True Then
                                MSHFlexGrid1.Row = 1
                                MSHFlexGrid1.Col = 6
                                MSHFlexGrid1.Focus()

                            Else
                                btnAccept.Focus()
                            End If
                        End If
                        ' Returning here stops the handler from falling through to the plain grid
                        ' focus below, so the row 1, column 6 position set above is kept.
                        Exit Sub
                    End If
                End If
                MSHFlexGrid1.Focus()
            Else
                btnAccept.Focus()
            End If
        End If
    End Sub

    Private Sub txtRMDate_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles txtRMDate.Leave
        On Error Resume Next
        txtRMDate.BackColor = System.Drawing.Color.White
        ' Clearing labourFocus means the next entry into txtRMDate stays in the field instead of
        ' being sent on to the grid by txtRMDate_Enter.
        labourFocus = False
    End Sub

    Private Sub txtRMTime_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles txtRMTime.Leave
        On Error Resume Next
        txtRMTime.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtSupplyState_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles txtSupplyState.TextChanged
        On Error Resume Next
        ' Blanking the supply state name also blanks its code, so the two boxes cannot hold a code
        ' without a name.
        If LTrim(RTrim(txtSupplyState.Text)) = "" Then
            txtSupplyStateCode.Text = ""
        End If
        ' A lookup runs only when a name is present and the code is still empty. Once a code is
        ' filled in, later edits to the name leave it unchanged until the name is cleared.
        If LTrim(RTrim(txtSupplyState.Text)) <> "" And LTrim(RTrim(txtSupplyStateCode.Text)) = "" Then
            ' The name is checked against the StateName and StateCode columns of [StateMaster]
            ' over G_Con, with txtSupplyStateCode passed as the box for the code.
            Call SK_Strvalidate(txtSupplyState, txtSupplyStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "")
        End If
        ' While Check1 is checked, every change to the supply state is copied, trimmed, into the
        ' delivery state name and code.
        If Check1.Checked = True Then
            txtDeliveryState.Text = txtSupplyState.Text.Trim
            txtDeliveryStateCode.Text = txtSupplyStateCode.Text.Trim
        End If
    End Sub
    Private Sub txtLabel_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtLabel.Enter
        ' txtLabel is a control array, and GetIndex gives the index of the box that raised the
        ' event.
        Dim Index As Short = txtLabel.GetIndex(eventSender)

        On Error Resume Next

        txtLabel(Index).SelectAll()
    End Sub
    Private Sub txtLabel_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabel.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim Index As Short = txtLabel.GetIndex(eventSender)

        On Error Resume Next
        If KeyAscii = 13 Then
            ' Enter sends focus to Command5 when this comparison holds; otherwise KeyF moves focus
            ' on as in the other fields.
            If Me.ActiveControl.ToString() = txtLabel(15).Text Then
                Command5.Focus()
            Else
                Call KeyF(eventArgs)
            End If
        End If
    End Sub
    Private Sub txtLoose_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtLoose.Enter
        On Error Resume Next
        ' ActiveControl is the box being entered, so it is the one that turns lime.
        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtLoose.SelectAll()
    End Sub
    Private Sub txtLoose_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLoose.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = KeyAscii - 32
        If KeyAscii = 13 Then Call KeyF(eventArgs)
        ' The typed character is replaced by the code KeyValidateSpecialChar returns for it.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtOrderBy_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtOrderBy.Enter
        On Error Resume Next
        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtOrderBy.SelectAll()
    End Sub
    Private Sub txtOrderBy_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOrderBy.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = KeyAscii - 32
        If KeyAscii = 13 Then Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub txtOrderDate_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtOrderDate.Enter
        On Error Resume Next
        ActiveControl.BackColor = System.Drawing.Color.Lime
        ' The DateFormatDll helper receives the active date box before its text is selected.
        Call DateFormatDllClass1_definst.TextSelect(ActiveControl)
        txtOrderDate.SelectAll()
    End Sub
    Private Sub txtOrderDate_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOrderDate.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = KeyAscii - 32
        If KeyAscii = 13 Then Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))

    End Sub

    Private Sub txtOrderNo_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtOrderNo.Enter
        On Error Resume Next
        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtOrderNo.SelectAll()
    End Sub
    Private Sub txtOrderNo_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOrderNo.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = KeyAscii - 32
        If KeyAscii = 13 Then Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtPrivateMark_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtPrivateMark.Enter
        On Error Resume Next
        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtPrivateMark.SelectAll()
    End Sub
    Private Sub txtPrivateMark_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPrivateMark.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = KeyAscii - 32
        If KeyAscii = 13 Then Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub txtRDPermit_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtRDPermit.Enter
        On Error Resume Next

        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtRDPermit.SelectAll()
    End Sub
    Private Sub txtRDPermit_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRDPermit.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = KeyAscii - 32
        If KeyAscii = 13 Then Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub txtRMDate_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtRMDate.Enter
        On Error Resume Next

        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtRMDate.SelectAll()
        ' When labourFocus is set, the date box does not keep focus. It goes to the grid if the
        ' txtGrd editor is hidden, otherwise to txtGrd. The colour and selection above are still
        ' applied first.
        If labourFocus = True Then
            If txtGrd.Visible = False Then
                MSHFlexGrid1.Focus()
            Else
                txtGrd.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Accepts only digits, '/', backspace (8) and carriage return (13). Any other character is
    ''' replaced by vbNullChar, so it is not entered. For example, InStr returns 0 for "a", which
    ''' equals False, so it is blocked; "5" gives a position above 0 and is kept. The function sets
    ''' no return value, so callers get 0.
    ''' </summary>
    Public Function DocumentInfoKeyValidate(ByVal Intkeyvalue As System.Windows.Forms.KeyPressEventArgs) As Integer
        On Error Resume Next
        Dim KeyPermit As String = String.Empty
        KeyPermit = "0123456789/" & Chr(8) & Chr(13)
        ' With Option Strict Off, False converts to 0 here, so the test means the character was
        ' not found.
        If InStr(KeyPermit, Intkeyvalue.KeyChar) = False Then Intkeyvalue.KeyChar = vbNullChar
    End Function

    Private Sub txtRMDate_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRMDate.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Enter is passed to KeyF before the filters run. The special-character filter runs next,
        ' and the date filter checks whatever character that filter leaves.
        If KeyAscii = 13 Then Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        Call DocumentInfoKeyValidate(eventArgs)

    End Sub
    Private Sub txtRMDate_Validating(eventSender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRMDate.Validating
        On Error Resume Next
        ' An empty box, or the empty mask "/  /", is accepted without any date check.
        If txtRMDate.Text.Trim = "" Then Exit Sub
        If LTrim(RTrim(txtRMDate.Text)) = "/  /" Then Exit Sub
        ' The masked text is rewritten by Sk_MaskDateConversion before IsDate tests it. A value
        ' that still is not a date keeps focus in the box, unless IsMaskDateBlank reports the mask
        ' as blank.
        txtRMDate.Text = Sk_MaskDateConversion(txtRMDate.Text)
        If IsDate(txtRMDate.Text) = False Then
            If IsMaskDateBlank(txtRMDate) = False Then
                e.Cancel = True
                txtRMDate.Focus()
            End If
        End If

    End Sub
    Private Sub txtRMTime_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtRMTime.Enter
        On Error Resume Next

        txtRMTime.BackColor = System.Drawing.Color.Lime
        txtRMTime.SelectAll()
    End Sub
    Private Sub txtRMTime_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRMTime.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = KeyAscii - 32
        If KeyAscii = 13 Then Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub txtRMTime_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtRMTime.Validating
        On Error Resume Next
        ' An empty box, or one holding only the ":" of the mask, is accepted unchanged.
        If txtRMTime.Text = "" Then Exit Sub
        If LTrim(RTrim(txtRMTime.Text)) = ":" Then Exit Sub
        If IsDate(txtRMTime.Text) = True Then
            ' A valid time is rewritten as 12-hour time with AM/PM; for example "14:30" becomes
            ' "02:30 PM". Anything IsDate rejects cancels validation, so focus stays in the box.
            txtRMTime.Text = Format(CDate(txtRMTime.Text), "hh:mm tt")
        Else
            eventArgs.Cancel = True
        End If

    End Sub
    Private Sub txtSupplyState_DoubleClick(eventSender As Object, eventArgs As System.EventArgs) Handles txtSupplyState.DoubleClick
        Dim TStr As String = String.Empty
        On Error Resume Next
        fcs = 1
        Dim previousControl As System.Windows.Forms.Control
        ' The control passed to the selection window as the previous control is Check1 when it is
        ' checked, otherwise txtDeliveryAddress.
        If Check1.Checked = True Then
            previousControl = Check1
        Else
            previousControl = txtDeliveryAddress
        End If
        ' The pick list shows every state from [StateMaster], sorted by name.
        TStr = "Select  StateName,StateCode  From [StateMaster]  Order By StateName"
        Call Sk_Selectionwindow(txtSupplyState, TStr, "LIST OF STATE", G_Con, previousControl, 0)
        ' After a choice is made, the name is checked again so that txtSupplyStateCode gets the
        ' matching code.
        Call SK_Strvalidate(txtSupplyState, txtSupplyStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "")
    End Sub

    Private Sub txtSupplyState_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles txtSupplyState.Enter
        On Error Resume Next

        txtSupplyState.BackColor = System.Drawing.Color.Lime
        txtSupplyState.SelectAll()
    End Sub
    Private Sub txtSupplyState_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSupplyState.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next

        ' Every key-down in the supply state box is handed to Keyb.
        Call Keyb(eventArgs)

    End Sub

    Private Sub txtSupplyState_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSupplyState.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Dim TStr As String = String.Empty
        ' Lower-case letters become upper case through UCase. The new code is written back to the
        ' event further down.
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
        Dim previousControl As System.Windows.Forms.Control
        If Check1.Checked = True Then
            previousControl = Check1
        Else
            previousControl = txtDeliveryAddress
        End If
        If KeyAscii = 13 Then
            ' Enter moves on with KeyF only when the name is filled in and SK_Strvalidate accepts
            ' it; otherwise the state list opens. Because And does not short-circuit,
            ' SK_Strvalidate also runs when the box is blank.
            If Not (LTrim(RTrim(txtSupplyState.Text)) <> "" And SK_Strvalidate(txtSupplyState, txtSupplyStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "") = True) Then
                fcs = 1
                TStr = "Select  StateName,StateCode  From [StateMaster] Order By StateName"
                Call Sk_Selectionwindow(txtSupplyState, TStr, "LIST OF STATE", G_Con, previousControl, 0)
                Call SK_Strvalidate(txtSupplyState, txtSupplyStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
        ' The possibly upper-cased character is written back, a code of 0 is marked as handled,
        ' and the special-character filter gets the last word.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))

    End Sub

    Private Sub txtSupplyState_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtSupplyState.MouseMove
        On Error Resume Next
        Dim Msg As String = String.Empty
        ' This tooltip takes its wording from txtLabel index 19.
        Msg = "Enter " & txtLabel(19).Text & "."
        Call ShowToolTip(txtSupplyState.Handle.ToInt32(), Msg, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub

    Private Sub txtSupplyState_Validating(eventSender As Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtSupplyState.Validating
        On Error Resume Next

        ' A blank supply state passes validation. A name that SK_Strvalidate rejects cancels
        ' validation, so focus stays in the box.
        If LTrim(RTrim(txtSupplyState.Text)) <> "" Then
            If SK_Strvalidate(txtSupplyState, txtSupplyStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "") = False Then
                eventArgs.Cancel = True
            End If
        End If

    End Sub

End Class
