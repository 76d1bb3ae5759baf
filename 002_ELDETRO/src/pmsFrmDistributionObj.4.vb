' Handles the focus, keyboard, mouse and timer events for the document-information text boxes on
' this form. Entering a field paints it lime and selects its text, and leaving it restores white.
' Key presses go through KeyValidateSpecialChar, and Enter is passed to KeyF. Lookup fields open
' Sk_Selectionwindow over a master table and then call SK_Strvalidate, so the chosen name is in
' the box before it is checked and its code is copied to a partner box. Clearing the delivery
' party or delivery state also clears the fields that depend on it, and two timers keep the date
' and time boxes current.
Imports Dao = Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll
Partial Friend Class pmsFrmDistributionObj
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Enter in this field either opens the transport list or moves on with KeyF. Other keys only
    ''' pass through the special-character filter.
    ''' </summary>
    Private Sub Text29_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text29.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32 'Convert to Uppercase
        End If
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        ' The filter is applied to the key as it was typed. KeyAscii is only used for the Enter
        ' tests in this handler.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        If KeyAscii = 13 Then
            Dim TxtChk As Boolean
            Dim PseudoTextSearch As String
            TxtChk = Text29.Text.Trim() <> ""
            ' VB's Or does not short-circuit, so SK_Strvalidate runs on every Enter. If the text
            ' is not blank, the list opens whatever the validation returns. If the text is blank,
            ' the list opens only when validation fails. Only a blank box that validates reaches
            ' KeyF. For example, "ABC" opens the list, while "" that validates moves on.
            If TxtChk Or SK_Strvalidate(Text29, Text29, "Sno", "transportname", "[TransportMaster]", G_Con, "") = False Then
                ' Distinct removes duplicate transport names from the pick list, and the rows are
                ' sorted by name.
                PseudoTextSearch = "Select Distinct TransPortName As B From [TransportMaster] Order By TransPortName"
                Sk_Selectionwindow(Text29, PseudoTextSearch, "LIST OF TransPortMaster", G_Con, Text26, 0)
                ' This must run after the selection window so that it checks the name just picked.
                ' Its result goes to TextBox1, not back into Text29.
                SK_Strvalidate(Text29, TextBox1, "Sno", "TransPortName", "[TransportMaster]", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
    End Sub
    Private Sub Text30_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Enter
        On Error Resume Next
        ' ActiveControl here is the box that just received focus. The lime colour marks the
        ' current field until Text30_Leave sets it back to white.
        ActiveControl.BackColor = System.Drawing.Color.Lime
        Text30.SelectAll()
    End Sub
    Private Sub Text30_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text30.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32 'Convert to Uppercase
        End If
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        ' DocumentInfoKeyValidate runs last, so it sees the character after the special-character
        ' filter has already replaced it.
        DocumentInfoKeyValidate(eventArgs)
    End Sub

    ''' <summary>
    ''' Each tick rewrites the date box as day, month, then four-digit year, so the box follows the
    ''' system date while the form stays open.
    ''' </summary>
    Private Sub Timer1_Timer() Handles Timer1.Tick
        On Error Resume Next
        txtRMDate.Text = Format(Today, "dd/MM/yyyy")
    End Sub

    Private Sub Timer2_Timer() Handles Timer2.Tick
        On Error Resume Next
        ' The time shown is ten minutes ahead of the clock, in 12-hour form with AM/PM. For
        ' example, at 14:55 the box shows "03:05 PM". Each tick refreshes it.
        txtRMTime.Text = Format(DateAdd(DateInterval.Minute, 10, Now), "hh:mm tt")

    End Sub
    Private Sub Text30_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text30.Leave
        On Error Resume Next
        Text30.BackColor = Color.White
    End Sub
    Private Sub txtAddressOfSupply_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddressOfSupply.Enter
        On Error Resume Next
        ' This handler colours the box by name rather than through ActiveControl, and the result
        ' is the same.
        txtAddressOfSupply.BackColor = System.Drawing.Color.Lime
        txtAddressOfSupply.SelectAll()
    End Sub

    Private Sub txtAddressOfSupply_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAddressOfSupply.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32 'Convert to Uppercase
        End If
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtAddressOfSupply_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddressOfSupply.Leave
        On Error Resume Next
        txtAddressOfSupply.BackColor = Color.White
    End Sub
    Private Sub txtBank_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBank.Enter
        On Error Resume Next
        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtBank.SelectAll()
    End Sub
    ''' <summary>
    ''' Maps function-key shortcuts on the given text box to narration lookups and saves. Each
    ''' lookup receives the caller label text, the box name, its current text and the length of its
    ''' selection, and the lookup result replaces the whole text of the box. Focus is then returned
    ''' to the box. A Nothing target exits at once.
    ''' </summary>
    Private Sub dmDocumentInfoNMasterKeyDown(ByVal txtTarget As System.Windows.Forms.TextBox, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        If txtTarget Is Nothing Then Exit Sub

        Dim KeyCode As Short = eventArgs.KeyCode
        ' Modifier flags sit above bit 16 of KeyData, so integer division by 65536 leaves them.
        ' Shift gives 1, Ctrl gives 2 and Alt gives 4. For example, Ctrl+F2 is 113 + &H20000 =
        ' 131185, and 131185 \ 65536 = 2. A combination such as Ctrl+Shift gives 3 and matches no
        ' branch.
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' 113 is F2. With Ctrl this calls NMasterCallForm_PMS, with Alt NMasterCallAll_PMS, and
        ' with no modifier NMasterCall_PMS.
        If KeyCode = 113 And Shift = 2 Then
            txtTarget.Text = NMasterCallForm_PMS(lblCallerForm.Text, txtTarget.Name, txtTarget.Text, Len(txtTarget.SelectedText))
            txtTarget.Focus()

            'SHOW ALL NARRATION
        ElseIf KeyCode = 113 And Shift = 4 Then
            txtTarget.Text = NMasterCallAll_PMS(lblCallerForm.Text, txtTarget.Name, txtTarget.Text, Len(txtTarget.SelectedText))
            txtTarget.Focus()

        ElseIf KeyCode = 113 And Shift = 0 Then
            txtTarget.Text = NMasterCall_PMS(lblCallerForm.Text, txtTarget.Name, txtTarget.Text, Len(txtTarget.SelectedText))
            txtTarget.Focus()

            'SAVE NARRATION
        ElseIf KeyCode = 45 And Shift = 0 Then
            ' Insert (45) saves the text under the caller label and box name. A blank or all-space
            ' box is ignored, so nothing empty is stored.
            If txtTarget.Text.Trim() = "" Then Exit Sub
            SK_Savenmasterdetail(lblCallerForm.Text, txtTarget.Name, txtTarget.Text)
            txtTarget.Focus()

        ElseIf KeyCode = 68 And Shift = 2 Then
            txtTarget.Text = NMasterCallAll_Master(lblCallerForm.Text, txtTarget.Name, txtTarget.Text, Len(txtTarget.SelectedText))
            txtTarget.Focus()
        End If

    End Sub
    ''' <summary>
    ''' One KeyDown handler serves the six address, place, bank and order boxes, so they all share
    ''' the same shortcut keys.
    ''' </summary>
    Private Sub dmDocumentInfoDictionary_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDeliveryAddress.KeyDown, txtPlaceOfDeliveryDiff.KeyDown, txtPlaceOfSupply.KeyDown, txtAddressOfSupply.KeyDown, txtBank.KeyDown, txtOrderBy.KeyDown
        On Error Resume Next
        ' The Object sender is converted to a TextBox for the call. Any error during the call is
        ' passed over by On Error Resume Next.
        dmDocumentInfoNMasterKeyDown(eventSender, eventArgs)
    End Sub
    Private Sub txtBank_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBank.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32 'Convert to Uppercase
        End If
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        ' The bank box gets the same filtering as the other plain fields. Its KeyDown is handled
        ' by the shared shortcut handler above.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtBank_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtBank.Leave
        On Error Resume Next
        txtBank.BackColor = Color.White
    End Sub

    Private Sub txtCaseIntact_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCaseIntact.Enter
        On Error Resume Next
        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtCaseIntact.SelectAll()
    End Sub
    Private Sub txtCaseIntact_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCaseIntact.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32 'Convert to Uppercase
        End If
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtCaseIntact_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCaseIntact.Leave
        On Error Resume Next
        txtCaseIntact.BackColor = Color.White
    End Sub
    Private Sub txtChallanDate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtChallanDate.Enter
        On Error Resume Next
        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtChallanDate.SelectAll()
    End Sub

    Private Sub txtChallanDate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtChallanDate.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32 'Convert to Uppercase
        End If
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        ' Unlike the plain handlers, this one writes the uppercased KeyAscii back into KeyChar, so
        ' typed letters do appear in capitals. For example, "a" (97) becomes 65, which is "A".
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A key code of 0 is marked Handled so the text box ignores it.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtChallanDate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtChallanDate.Leave
        On Error Resume Next
        txtChallanDate.BackColor = Color.White
    End Sub
    Private Sub txtChallanNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtChallanNo.Enter
        On Error Resume Next
        ActiveControl.BackColor = System.Drawing.Color.Lime
        txtChallanNo.SelectAll()
    End Sub
    Private Sub txtChallanNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtChallanNo.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32 'Convert to Uppercase
        End If
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtChallanNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtChallanNo.Leave
        On Error Resume Next
        txtChallanNo.BackColor = Color.White
    End Sub
    Private Sub txtDeliveryAddress_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeliveryAddress.Enter
        On Error Resume Next
        txtDeliveryAddress.BackColor = System.Drawing.Color.Lime
        txtDeliveryAddress.SelectAll()
    End Sub
    Private Sub txtDeliveryAddress_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDeliveryAddress.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            ' ToUpper returns a one-character string, which is narrowed back into the Char
            ' KeyChar.
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        ' Asc is read again after the uppercase step. Uppercasing cannot turn a letter into 13, so
        ' Enter detection is unaffected.
        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtDeliveryAddress_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeliveryAddress.Leave
        On Error Resume Next
        txtDeliveryAddress.BackColor = Color.White
    End Sub
    Private Sub txtDeliveryGSTIN_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeliveryGSTIN.Enter
        On Error Resume Next
        txtDeliveryGSTIN.SelectAll()
    End Sub

    Private Sub txtDeliveryParty_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeliveryParty.TextChanged
        On Error Resume Next
        ' Emptying the party name wipes the code, GSTIN, state, state code, address and pincode.
        ' This stops details of a previously chosen party from staying on the form. Any non-empty
        ' change leaves those fields as they are.
        If txtDeliveryParty.Text = "" Then
            txtDeliveryPartyCode.Text = ""
            txtDeliveryGSTIN.Text = ""
            txtDeliveryState.Text = ""
            txtDeliveryStateCode.Text = ""
            txtDeliveryAddress.Text = ""
            txtStatePincode.Text = ""
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Fills the delivery state, state code, GSTIN, address and pincode from the party whose code
    ''' is in txtDeliveryPartyCode. All five boxes are blanked first, so a party with no matching
    ''' row leaves them empty rather than stale.
    ''' </summary>
    Private Sub asDeliveryPartyDetail()
        On Error Resume Next
        txtDeliveryState.Text = ""
        txtDeliveryStateCode.Text = ""
        txtDeliveryGSTIN.Text = ""
        txtDeliveryAddress.Text = ""
        txtStatePincode.Text = ""
        Dim qrypty As String = String.Empty
        ' Val turns the code box into a number, so a blank or non-numeric code becomes 0. The left
        ' join keeps the party row even when its state code has no StateMaster entry, and in that
        ' case the state name is Null.
        qrypty = "Select party.bstno, party.address1, party.address2, party.city,party.pincode,statemaster.statename, party.statecode from party left join statemaster on party.statecode=statemaster.statecode where party.pcode=" & Val(txtDeliveryPartyCode.Text) & ""

        Dim Rs3 As Dao.Recordset
        Dim rowCount As Short
        Rs3 = Db.OpenRecordset(qrypty, Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' For a DAO dynaset, RecordCount is 0 when the query returns no rows and at least 1
        ' otherwise. Only the first row's values are copied.
        rowCount = Rs3.RecordCount
        If rowCount > 0 Then
            ' A Null column makes its assignment fail. On Error Resume Next skips only that line,
            ' so the other fields are still filled.
            txtDeliveryState.Text = Rs3.Fields("statename").Value
            txtDeliveryStateCode.Text = Rs3.Fields("statecode").Value
            txtDeliveryGSTIN.Text = Rs3.Fields("bstno").Value
            txtDeliveryAddress.Text = Rs3.Fields("address1").Value
            txtStatePincode.Text = Rs3.Fields("pincode").Value
        End If
        ' The recordset is closed whether or not a row was found.
        Rs3.Close()
    End Sub

    Private Sub txtDeliveryParty_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeliveryParty.DoubleClick
        On Error Resume Next
        asLoadPartyListForSaleDoc()
    End Sub
    Private Sub txtDeliveryParty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeliveryParty.Enter
        On Error Resume Next
        txtDeliveryParty.SelectAll()
    End Sub
    Private Sub txtDeliveryParty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDeliveryParty.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ' Enter with a name typed but no code picked opens the party list. Otherwise Enter
            ' moves to the next field through KeyF.
            If txtDeliveryParty.Text <> "" And txtDeliveryPartyCode.Text = "" Then
                asLoadPartyListForSaleDoc()
            Else
                KeyF(eventArgs)
            End If
        End If
    End Sub
    Private Sub txtDeliveryParty_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDeliveryParty.Validating
        On Error Resume Next
        ' Leaving the box with a name but no code opens the party list. Setting Cancel then keeps
        ' focus here, so the field cannot be left with an unresolved name.
        If txtDeliveryParty.Text <> "" And txtDeliveryPartyCode.Text = "" Then
            asLoadPartyListForSaleDoc()
            e.Cancel = True
        End If
    End Sub
    Private Sub txtDeliveryState_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeliveryState.TextChanged
        On Error Resume Next
        ' A state name of only spaces counts as blank and clears the state code too.
        If LTrim(RTrim(txtDeliveryState.Text)) = "" Then txtDeliveryStateCode.Text = ""
    End Sub
    ''' <summary>
    ''' Unlike the other handlers here, this one has no On Error Resume Next, so an error raised by
    ''' the lookup calls is not suppressed.
    ''' </summary>
    Private Sub txtDeliveryState_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeliveryState.DoubleClick
        Dim PseudoTextSearch As String = String.Empty
        PseudoTextSearch = "Select  StateName,StateCode  From [StateMaster]  Order By StateName"
        Sk_Selectionwindow(txtDeliveryState, PseudoTextSearch, "LIST OF STATE", G_Con, btnAccept, 0)
        ' Validation runs after the pick so that the state code box matches the name just chosen.
        SK_Strvalidate(txtDeliveryState, txtDeliveryStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "")
    End Sub
    Private Sub txtDeliveryState_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDeliveryState.Enter
        On Error Resume Next
        txtDeliveryState.SelectAll()
    End Sub
    Private Sub txtDeliveryState_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDeliveryState.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ 65536

        ' The computed KeyCode and Shift values are not used, and every key is handed to Keyb.
        Keyb(eventArgs)

    End Sub
    Private Sub txtDeliveryState_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDeliveryState.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim PseudoTextSearch As String = String.Empty
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            ' UCase of the character gives the same result as subtracting 32 for a to z.
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If

        If KeyAscii = 13 Then
            Dim TxtChk As Boolean = LTrim(RTrim(txtDeliveryState.Text)) <> ""
            ' This uses the same non-short-circuit test as Text29: a non-blank name opens the
            ' state list, and a blank name opens it only when validation fails. A blank name that
            ' validates moves on through KeyF.
            If TxtChk Or SK_Strvalidate(txtDeliveryState, txtDeliveryStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "") = False Then
                PseudoTextSearch = "Select  StateName,StateCode  From [StateMaster] Order By StateName"
                Sk_Selectionwindow(txtDeliveryState, PseudoTextSearch, "LIST OF STATE", G_Con, btnAccept, 0)
                SK_Strvalidate(txtDeliveryState, txtDeliveryStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If

        ' The uppercased code is written back before the filter, so the box receives capitals.
        eventArgs.KeyChar = Chr(KeyAscii)
        If (KeyAscii = 0) Then
            eventArgs.Handled = True
        End If
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtDeliveryState_Validating(ByVal eventSender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDeliveryState.Validating
        On Error Resume Next
        ' A non-blank state name that SK_Strvalidate rejects cancels the focus change. A blank
        ' name is allowed to leave.
        If LTrim(RTrim(txtDeliveryState.Text)) <> "" Then If SK_Strvalidate(txtDeliveryState, txtDeliveryStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "") = False Then e.Cancel = True
    End Sub
    Private Sub txtLoose_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLoose.Leave
        On Error Resume Next
        txtLoose.BackColor = Color.White
    End Sub
    Private Sub txtLoose_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtLoose.MouseMove
        On Error Resume Next
        Dim ToolTipMsg As String = String.Empty
        ' The tooltip text comes from the caption of txtLabel(10), so changing that label changes
        ' the hint. The -1, -1 arguments are passed to ShowToolTip as given.
        ToolTipMsg = "Enter " & txtLabel(10).Text & " "
        ShowToolTip(txtLoose.Handle.ToInt32, ToolTipMsg, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub
    Private Sub txtOrderBy_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOrderBy.Leave
        On Error Resume Next
        txtOrderBy.BackColor = Color.White
    End Sub
    Private Sub txtOrderBy_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtOrderBy.MouseMove
        On Error Resume Next
        ' This hint uses the caption of txtLabel(14).
        Dim ToolTipMsg As String = "Enter " & txtLabel(14).Text & " "
        ShowToolTip(txtOrderBy.Handle.ToInt32, ToolTipMsg, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub
    Private Sub txtOrderDate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOrderDate.Leave
        On Error Resume Next
        txtOrderDate.BackColor = Color.White
    End Sub
    Private Sub txtOrderNo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOrderNo.Leave
        On Error Resume Next
        txtOrderNo.BackColor = Color.White
    End Sub
    Private Sub txtOrderNo_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtOrderNo.MouseMove
        On Error Resume Next
        Dim ToolTipMsg As String = String.Empty
        ' This hint uses the caption of txtLabel(3).
        ToolTipMsg = "Enter " & txtLabel(3).Text & " "
        ShowToolTip(txtOrderNo.Handle.ToInt32, ToolTipMsg, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub
    Private Sub txtPlaceOfDeliveryDiff_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlaceOfDeliveryDiff.Enter
        On Error Resume Next
        txtPlaceOfDeliveryDiff.BackColor = System.Drawing.Color.Lime
        txtPlaceOfDeliveryDiff.SelectAll()

    End Sub
    Private Sub txtPlaceOfDeliveryDiff_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPlaceOfDeliveryDiff.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        If Asc(eventArgs.KeyChar) = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtPlaceOfDeliveryDiff_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlaceOfDeliveryDiff.Leave
        On Error Resume Next
        txtPlaceOfDeliveryDiff.BackColor = Color.White
    End Sub
    Private Sub txtPlaceOfDeliveryDiff_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtPlaceOfDeliveryDiff.MouseMove
        On Error Resume Next
        Dim ToolTipMsg As String = String.Empty
        ' This box is for a delivery place only when it differs from the place of supply, and the
        ' fixed hint says so.
        ToolTipMsg = "Delivery Place (In Case, If Place Of Supply Is Not Delivery Place)"
        ShowToolTip(txtPlaceOfDeliveryDiff.Handle.ToInt32, ToolTipMsg, "Document Information", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
    End Sub
    Private Sub txtPlaceOfSupply_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlaceOfSupply.Enter
        On Error Resume Next
        txtPlaceOfSupply.BackColor = System.Drawing.Color.Lime
        txtPlaceOfSupply.SelectAll()
    End Sub
    Private Sub txtPlaceOfSupply_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPlaceOfSupply.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ 65536

        ' Escape (27) jumps straight to btnAccept, skipping any remaining fields. Other keys are
        ' left to the shared shortcut handler and KeyPress.
        If KeyCode = 27 Then
            btnAccept.Focus()
        End If
    End Sub
    Private Sub txtPlaceOfSupply_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPlaceOfSupply.KeyPress
        On Error Resume Next
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then
            KeyAscii = KeyAscii - 32 'Convert to Uppercase
        End If
        If KeyAscii = 13 Then
            KeyF(eventArgs)
        End If
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtPlaceOfSupply_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlaceOfSupply.Leave
        On Error Resume Next
        txtPlaceOfSupply.BackColor = Color.White
    End Sub

End Class
