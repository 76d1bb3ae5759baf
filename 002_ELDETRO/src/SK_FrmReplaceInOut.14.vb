' Event handlers for a replace-in/replace-out entry form. Text88 works as an editor for one of
' seven labels, chosen by MasCtrlName. Pressing Enter asks for confirmation, stores the typed text
' in a parameter2 row keyed by FieldName1 and FiledUsedName 'Replacein', and moves focus to the
' field that follows. The other boxes share one pattern: Enter selects all and turns the box lime,
' Leave restores its colour, KeyDown passes to Keyb, and KeyPress filters or uppercases the
' character before KeyF. The two billing-on boxes accept only one of seven rate names, which a
' selection window offers. Every handler begins with On Error Resume Next, so a runtime error
' skips that statement and execution carries on.
Imports DateFormatDll

Partial Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Handles Enter in the floating editor. Each of the seven branches repeats one pattern and
    ''' differs only in the label it reads, the parameter2 key it uses and the control that receives
    ''' focus.
    ''' </summary>
    Private Sub Text88_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text88.KeyPress
        On Error Resume Next
        Dim I As Integer
        Dim h As String = String.Empty
        Dim ans As Integer
        Dim LastPara As String = String.Empty
        Dim LnPara As String = String.Empty
        Dim style As MsgBoxStyle
        Dim Rs_param As New ADODB.Recordset
        Dim Rs_Ck As New ADODB.Recordset
        Dim Mcount As Integer = 0
        ' Character code 13 is carriage return, that is Enter. Any other key goes straight to the
        ' cleanup at the end and changes nothing.
        If Asc(eventArgs.KeyChar) = 13 Then
            If (MasCtrlName.Trim = "Label41") Then
                style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                LnPara = Label41.Text.Trim
                ' Mid from position 1 for Len characters returns the whole trimmed label text. For
                ' a label reading "Lr No" the prompt becomes four spaces, "Lr No !!! ", a line
                ' break, then "Update the LrNo.".
                LastPara = Space(4) & Mid(LnPara, 1, Len(LnPara)) & " !!! " & vbCr & "Update the LrNo."
                ans = MsgBox(LastPara, style)
                If ans = vbYes Then
                    h = Text88.Text
                    ' Cursor type 3 and lock type 2 are the ADO static cursor and pessimistic
                    ' lock. A static cursor is what makes RecordCount return a real count for the
                    ' check below.
                    Rs_Ck.Open("select * from parameter2 where FieldName1='LRNO' And FiledUsedName='Replacein'", pms.G_Con, 3, 2)
                    Mcount = Rs_Ck.RecordCount
                    ' When the keyed row exists, FieldValue1 is set to 1, FiledValue2 receives the
                    ' typed text, and the label is refreshed from the stored field. When no row
                    ' exists, only a new row with the two key columns is added: the typed text is
                    ' not written and the label keeps its old caption. A later Enter on the same
                    ' label then finds that row and stores the text.
                    If Mcount > 0 Then
                        I = 1
                        Rs_Ck.Fields("FieldValue1").Value = Val(I)
                        Rs_Ck.Fields("FiledValue2").Value = h
                        Label41.Text = Rs_Ck.Fields("FiledValue2").Value
                        Rs_Ck.Update()
                    Else
                        Rs_Ck.AddNew()
                        Rs_Ck.Fields("FiledUsedName").Value = "Replacein"
                        Rs_Ck.Fields("FieldName1").Value = "LRNO"
                        Rs_Ck.Update()
                    End If
                    ' The recordset is closed before focus moves, so the next branch or the next
                    ' key press always starts from a fresh Open.
                    Rs_Ck.Close()
                    Text30.Focus()
                End If
            ElseIf (MasCtrlName.Trim = "Label43") Then
                ' Same pattern as the LrNo branch, using key TRANSPORT and Label43, with Text31 as
                ' the next field.
                style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                LnPara = Label43.Text.Trim
                LastPara = Space(4) & Mid(LnPara, 1, Len(LnPara)) & " !!! " & vbCr & "Update the Transport."
                ans = MsgBox(LastPara, style)
                If ans = vbYes Then
                    h = Text88.Text
                    Rs_Ck.Open("select * from parameter2 where FieldName1='TRANSPORT' And FiledUsedName='Replacein'", pms.G_Con, 3, 2)
                    Mcount = Rs_Ck.RecordCount
                    If Mcount > 0 Then
                        I = 1
                        Rs_Ck.Fields("FieldValue1").Value = Val(I)
                        Rs_Ck.Fields("FiledValue2").Value = h
                        Label43.Text = Rs_Ck.Fields("FiledValue2").Value
                        Rs_Ck.Update()
                    Else
                        Rs_Ck.AddNew()
                        Rs_Ck.Fields("FiledUsedName").Value = "Replacein"
                        Rs_Ck.Fields("FieldName1").Value = "TRANSPORT"
                        Rs_Ck.Update()
                    End If
                    Rs_Ck.Close()
                    Text31.Focus()
                End If
            ElseIf (MasCtrlName.Trim = "Label42") Then
                ' Same pattern with key LRDATE and Label42. Focus then moves to the masked box
                ' MaskEdBox3.
                style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                LnPara = Label42.Text.Trim
                LastPara = Space(4) & Mid(LnPara, 1, Len(LnPara)) & " !!! " & vbCr & "Update the LrDate."
                ans = MsgBox(LastPara, style)
                If ans = vbYes Then
                    h = Text88.Text
                    Rs_Ck.Open("select * from parameter2 where FieldName1='LRDATE' And FiledUsedName='Replacein'", pms.G_Con, 3, 2)
                    Mcount = Rs_Ck.RecordCount
                    If Mcount > 0 Then
                        I = 1
                        Rs_Ck.Fields("FieldValue1").Value = Val(I)
                        Rs_Ck.Fields("FiledValue2").Value = h
                        Label42.Text = Rs_Ck.Fields("FiledValue2").Value
                        Rs_Ck.Update()
                    Else
                        Rs_Ck.AddNew()
                        Rs_Ck.Fields("FiledUsedName").Value = "Replacein"
                        Rs_Ck.Fields("FieldName1").Value = "LRDATE"
                        Rs_Ck.Update()
                    End If
                    Rs_Ck.Close()
                    MaskEdBox3.Focus()
                End If
            ElseIf (MasCtrlName.Trim = "Label45") Then
                ' Same pattern with key NOOFCASES and Label45. Focus then moves to Text33.
                style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                LnPara = Label45.Text.Trim
                LastPara = Space(4) & Mid(LnPara, 1, Len(LnPara)) & " !!! " & vbCr & "Update the No Of Cases."
                ans = MsgBox(LastPara, style)
                If ans = vbYes Then
                    h = Text88.Text
                    Rs_Ck.Open("select * from parameter2 where FieldName1='NOOFCASES' And FiledUsedName='Replacein'", pms.G_Con, 3, 2)
                    Mcount = Rs_Ck.RecordCount
                    If Mcount > 0 Then
                        I = 1
                        Rs_Ck.Fields("FieldValue1").Value = Val(I)
                        Rs_Ck.Fields("FiledValue2").Value = h
                        Label45.Text = Rs_Ck.Fields("FiledValue2").Value
                        Rs_Ck.Update()
                    Else
                        Rs_Ck.AddNew()
                        Rs_Ck.Fields("FiledUsedName").Value = "Replacein"
                        Rs_Ck.Fields("FieldName1").Value = "NOOFCASES"
                        Rs_Ck.Update()
                    End If
                    Rs_Ck.Close()
                    Text33.Focus()
                End If
            ElseIf (MasCtrlName.Trim = "Label44") Then
                ' Same pattern with key PVTMARK and Label44. Focus then moves to Text32.
                style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                LnPara = Label44.Text.Trim
                LastPara = Space(4) & Mid(LnPara, 1, Len(LnPara)) & " !!! " & vbCr & "Update the PvtMark."
                ans = MsgBox(LastPara, style)
                If ans = vbYes Then
                    h = Text88.Text
                    Rs_Ck.Open("select * from parameter2 where FieldName1='PVTMARK' And FiledUsedName='Replacein'", pms.G_Con, 3, 2)
                    Mcount = Rs_Ck.RecordCount
                    If Mcount > 0 Then
                        I = 1
                        Rs_Ck.Fields("FieldValue1").Value = Val(I)
                        Rs_Ck.Fields("FiledValue2").Value = h
                        Label44.Text = Rs_Ck.Fields("FiledValue2").Value
                        Rs_Ck.Update()
                    Else
                        Rs_Ck.AddNew()
                        Rs_Ck.Fields("FiledUsedName").Value = "Replacein"
                        Rs_Ck.Fields("FieldName1").Value = "PVTMARK"
                        Rs_Ck.Update()
                    End If
                    Rs_Ck.Close()
                    Text32.Focus()
                End If
            ElseIf (MasCtrlName.Trim = "Label46") Then
                ' Same pattern with key CLAIMDATE and Label46. Focus then moves to MaskEdBox4.
                style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                LnPara = Label46.Text.Trim
                LastPara = Space(4) & Mid(LnPara, 1, Len(LnPara)) & " !!! " & vbCr & "Update the Claim Date."
                ans = MsgBox(LastPara, style)
                If ans = vbYes Then
                    h = Text88.Text
                    Rs_Ck.Open("select * from parameter2 where FieldName1='CLAIMDATE' And FiledUsedName='Replacein'", pms.G_Con, 3, 2)
                    Mcount = Rs_Ck.RecordCount
                    If Mcount > 0 Then
                        I = 1
                        Rs_Ck.Fields("FieldValue1").Value = Val(I)
                        Rs_Ck.Fields("FiledValue2").Value = h
                        Label46.Text = Rs_Ck.Fields("FiledValue2").Value
                        Rs_Ck.Update()
                    Else
                        Rs_Ck.AddNew()
                        Rs_Ck.Fields("FiledUsedName").Value = "Replacein"
                        Rs_Ck.Fields("FieldName1").Value = "CLAIMDATE"
                        Rs_Ck.Update()
                    End If
                    Rs_Ck.Close()
                    MaskEdBox4.Focus()
                End If
            ElseIf (MasCtrlName.Trim = "Label47") Then
                ' Same pattern with key REFNOANDDATE and Label47. Focus then moves to Text34.
                style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                LnPara = Label47.Text.Trim
                LastPara = Space(4) & Mid(LnPara, 1, Len(LnPara)) & " !!! " & vbCr & "Update the RefNo&Date."
                ans = MsgBox(LastPara, style)
                If ans = vbYes Then
                    h = Text88.Text
                    Rs_Ck.Open("select * from parameter2 where FieldName1='REFNOANDDATE' And FiledUsedName='Replacein'", pms.G_Con, 3, 2)
                    Mcount = Rs_Ck.RecordCount
                    If Mcount > 0 Then
                        I = 1
                        Rs_Ck.Fields("FieldValue1").Value = Val(I)
                        Rs_Ck.Fields("FiledValue2").Value = h
                        Label47.Text = Rs_Ck.Fields("FiledValue2").Value
                        Rs_Ck.Update()
                    Else
                        Rs_Ck.AddNew()
                        Rs_Ck.Fields("FiledUsedName").Value = "Replacein"
                        Rs_Ck.Fields("FieldName1").Value = "REFNOANDDATE"
                        Rs_Ck.Update()
                    End If
                    Rs_Ck.Close()
                    Text34.Focus()
                End If
            End If
        End If
        ' Locals are reset and both recordset references are dropped whatever the key or branch,
        ' so no open recordset is kept by the form.
        I = 0
        h = vbNullString
        ans = 0
        LastPara = vbNullString
        LnPara = vbNullString
        style = vbOKOnly
        Rs_param = Nothing
        Rs_Ck = Nothing
        Mcount = 0
    End Sub

    ''' <summary>
    ''' Hiding the editor when it loses focus means it is visible only while it is being typed into.
    ''' </summary>
    Private Sub Text88_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text88.Leave
        On Error Resume Next
        Text88.Visible = False
    End Sub
    Private Sub Text9_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.TextChanged
        On Error Resume Next
        ' Every text change, including the reformat done in Text9_Leave, makes Sk_RplInProdTotal
        ' recalculate using the whole form.
        Sk_ModReplaceInOut.Sk_RplInProdTotal(Me)
    End Sub

    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()
        ' Lime marks the field that has focus. Text9_Leave sets it back to white.
        Me.Text9.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        ' Keyb handles the key first. PageUp (code 33) then jumps back to Text43, and PageDown
        ' (code 34) jumps forward to Command4.
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = 33 Then
            Text43.Focus()
        End If
        If eventArgs.KeyCode = 34 Then
            Command4.Focus()
        End If
    End Sub
    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        ' Codes 97 to 122 are the lowercase letters a to z, so typed letters are stored in
        ' uppercase. Digits and other characters pass through unchanged before KeyF sees the key.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        Call KeyF(eventArgs)
    End Sub
    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        Me.Text9.BackColor = System.Drawing.Color.White
        ' Val reads the leading number and ignores what follows, and the format forces two
        ' decimals. For example, "12.5" becomes "12.50", "7abc" becomes "7.00" and an empty box
        ' becomes "0.00".
        Text9.Text = Format(Val(Text9.Text), "########0.00")
    End Sub
    Private Sub txtbillingon_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbillingon.DoubleClick
        On Error Resume Next
        Dim SelecStr As String = String.Empty
        ' The seven permitted rate names are passed comma-separated to the selection window,
        ' together with its title and Text30. The Validating handler accepts exactly this same
        ' list.
        SelecStr = "SaleRate,PurchaseRate,NetRate,TradeRate,MSRRate,InstRate,MRP"
        Sk_ModSelection.Sk_SelectionwindowTx(txtbillingon, SelecStr, "BILLING ON LIST", Text30)
        SelecStr = vbNullString
    End Sub
    Private Sub txtbillingon_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbillingon.Enter
        On Error Resume Next
        txtbillingon.SelectAll()
        Me.txtbillingon.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtbillingon_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtbillingon.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub txtbillingon_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtbillingon.KeyPress
        On Error Resume Next
        ' Lowercase letters are uppercased first, so the list check in Validating and KeyF both
        ' receive the converted character.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        Dim SelecStr As String = String.Empty
        ' Enter on an empty box opens the rate list instead of moving on. With text present, KeyF
        ' handles the key. Keys other than Enter only go through the uppercase step above.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            If txtbillingon.Text.Trim = "" Then
                SelecStr = "SaleRate,PurchaseRate,NetRate,TradeRate,MSRRate,InstRate,MRP"
                Sk_ModSelection.Sk_SelectionwindowTx(txtbillingon, SelecStr, "BILLING ON LIST", Text30)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        SelecStr = vbNullString
    End Sub
    Private Sub txtbillingon_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtbillingon.Leave
        On Error Resume Next
        ' On leaving, the box gets this OLE colour rather than the white used by the numeric
        ' fields.
        Me.txtbillingon.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub txtbillingon_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtbillingon.Validating
        On Error Resume Next
        Dim Billname As String = String.Empty
        ' Both sides are uppercased, so the match ignores case. For example, "salerate" or
        ' "SALERATE" passes through the empty SaleRate branch and validation succeeds.
        Billname = txtbillingon.Text.Trim.ToUpper
        If Billname = "SaleRate".ToUpper Then
        ElseIf Billname = "PurchaseRate".ToUpper Then
        ElseIf Billname = "NetRate".ToUpper Then
        ElseIf Billname = "TradeRate".ToUpper Then
        ElseIf Billname = "MSRRate".ToUpper Then
        ElseIf Billname = "InstRate".ToUpper Then
        ElseIf Billname = "MRP".ToUpper Then
        ElseIf Billname = "" Then
            ' An empty box cancels validation without a message, so focus cannot leave until a
            ' rate name is entered.
            eventArgs.Cancel = True
        Else
            ' Any text that is not one of the seven names shows a message, cancels validation and
            ' puts focus back on the box.
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
            txtbillingon.Focus()
        End If
        eventArgs.Cancel = eventArgs.Cancel
        Billname = vbNullString
    End Sub
    Private Sub TxtFixQty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtFixQty.Enter
        On Error Resume Next
        TxtFixQty.SelectAll()
        Me.TxtFixQty.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub TxtFixQty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtFixQty.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub TxtFixQty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtFixQty.KeyPress
        On Error Resume Next
        ' KeyValidate receives the character code and its result replaces the typed key, so this
        ' box only ever receives what KeyValidate returns. KeyF then handles navigation.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
        Call KeyF(eventArgs)
    End Sub
    Private Sub TxtFixQty_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtFixQty.Leave
        On Error Resume Next
        Me.TxtFixQty.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub TxtFixQty_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TxtFixQty.MouseMove
        On Error Resume Next
        Dim Str As String = String.Empty
        Str = "Please Enter The Fix Qty."
        ' Each mouse move over the box shows a balloon tip of the information type, titled REPLACE
        ' OUT, attached to the box through its window handle.
        ShowToolTip(Me.TxtFixQty.Handle.ToInt32, Str, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        Str = vbNullString
    End Sub
    Private Sub txtFixrate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFixrate.Enter
        On Error Resume Next
        txtFixrate.SelectAll()
        Me.txtFixrate.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtFixrate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtFixrate.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub txtFixrate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFixrate.KeyPress
        On Error Resume Next
        ' Enter is turned into a Tab keystroke to move to the next control. Unlike TxtFixQty, this
        ' box does not call KeyF, so this is its only Enter navigation.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{tab}")
        End If
        ' KeyValidate runs after the Tab is queued, so it filters every key this box receives,
        ' Enter included.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtFixrate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFixrate.Leave
        On Error Resume Next
        Me.txtFixrate.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtFixrate_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtFixrate.MouseMove
        On Error Resume Next
        Dim Str As String = String.Empty
        Str = "Please Enter The Fix Rate."
        ' Same balloon tip as TxtFixQty, here asking for the fix rate.
        ShowToolTip(Me.txtFixrate.Handle.ToInt32, Str, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        Str = vbNullString
    End Sub
    Private Sub txtoutbillingon_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtoutbillingon.DoubleClick
        On Error Resume Next
        Dim SelecStr As String = String.Empty
        ' The out-side billing box offers the same seven rate names, passed to the selection
        ' window together with Text53.
        SelecStr = "SaleRate,PurchaseRate,NetRate,TradeRate,MSRRate,InstRate,MRP"
        Sk_ModSelection.Sk_SelectionwindowTx(txtoutbillingon, SelecStr, "BILLING ON LIST", Text53)
        SelecStr = vbNullString
    End Sub
    Private Sub txtoutbillingon_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtoutbillingon.Enter
        On Error Resume Next
        txtoutbillingon.SelectAll()
        ' Lime highlights focus in the same way as the other entry boxes.
        Me.txtoutbillingon.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtoutbillingon_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtoutbillingon.KeyDown
        On Error Resume Next
        ' The out-side billing box passes KeyDown to Keyb only. It has no page-key jumps like
        ' Text9.
        Call Keyb(eventArgs)
    End Sub
End Class
