' Event handlers for a stock replacement form's "replace in" and "replace out" entry fields. Most
' text boxes follow one pattern: on entry they select all and turn lime, on leave they turn white
' and many are reformatted to two decimals, KeyDown passes the key to Keyb and PageUp/PageDown
' jump focus, and KeyPress uppercases a–z before KeyF. Changes to the quantity, batch and discount
' boxes feed shared routines that take the whole form (Sk_GetReplOutGross, Sk_RplInProdTotal,
' Sk_GetRploutProductBatchdetail), so those routines read the other fields directly. The batch box
' Text56 builds a stock query from the product number in Text69 and opens a selection window. It
' also blocks focus from leaving until the batch passes Sk_ValidRoutStockBatchno. Every handler
' starts with On Error Resume Next, so a failing statement is skipped and the next one still runs.
Imports DateFormatDll

Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form

    Private Sub Text54_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text54.Enter
        ' Any error in a statement below is ignored and execution continues with the next line;
        ' the same rule holds in every handler in this file.
        On Error Resume Next
        ' Selecting all lets the first keystroke replace the old quantity. The lime colour marks
        ' the active field until the Leave handler sets it back to white.
        Text54.SelectAll()
        Text54.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text54_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text54.KeyDown
        On Error Resume Next
        ' Keyb sees the key before the focus shortcuts below, so it runs for PageUp, PageDown and
        ' M as well.
        Keyb(eventArgs)
        ' PageUp sends focus back to Text53 and PageDown forward to Command10; the other
        ' replace-out quantity-area boxes use the same pair.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
        ' The M key opens the multi-unit panel for the replace-out side, using the out-side
        ' controls and the out-side data table.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then
            Dim ObjMultiUnit As ELDETRO.pmsClsMultiUnit_UC = New ELDETRO.pmsClsMultiUnit_UC
            ' The quantity is captured before the panel loads because Text54 is passed to
            ' dmLoadMultiUnitPanel and may come back changed.
            Dim dblval As Double = Val(Text54.Text)
            ' Arguments are the quantity box, the strip location box, the out-side panel control,
            ' the out unit number, the product number from Text69 as a number, the batch in
            ' Text56, the table dtMUnitrplinoutout and the out pack label.
            ObjMultiUnit.dmLoadMultiUnitPanel(Text54, txtstriploacationout, PmsUCMultiUnit2, lblUnitNoOut.Text, Val(Text69.Text), Text56.Text, dtMUnitrplinoutout, False, lblpackout.Text)
            ' The old value is restored only when it was positive and the panel left the box at
            ' zero. For example, 5 before and "0" or blank after gives "5" again; 0 before leaves
            ' the box as the panel set it.
            If dblval > 0 Then
                If Val(Text54.Text) = 0 Then
                    Text54.Text = dblval.ToString
                End If
            End If
        End If
    End Sub

    Private Sub Text54_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text54.KeyPress
        On Error Resume Next
        ' Character codes 97 to 122 are lowercase a–z, so letters reach KeyF already uppercased;
        ' all other keys pass through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyF(eventArgs)
    End Sub

    Private Sub Text54_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text54.Leave
        On Error Resume Next

        ' Unlike the rate and discount boxes, the quantity is only recoloured here and is not
        ' reformatted on leave.
        Text54.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text54_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text54.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ' The tip is attached through the control's native handle with a balloon style; the two -1
        ' arguments are passed unchanged to ShowToolTip.
        ToolTipText = "Please Enter The Quantity."
        ShowToolTip(Text54.Handle.ToInt32, ToolTipText, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub

    Private Sub Text55_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.Enter
        On Error Resume Next
        Text55.SelectAll()
        Text55.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text55_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
    End Sub

    Private Sub Text55_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text55.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyF(eventArgs)
    End Sub

    Private Sub Text55_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text55.Leave
        On Error Resume Next
        Text55.BackColor = System.Drawing.Color.White
        ' Val keeps leading numeric text and Format forces two decimals. For example "12.5"
        ' becomes "12.50", "7X" becomes "7.00", "ABC" becomes "0.00" and 0.5 becomes "0.50",
        ' because the final "0" keeps one integer digit.
        Text55.Text = Format(Val(Text55.Text), "########0.00")
    End Sub

    Private Sub Text55_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text55.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ToolTipText = "Please Enter The M.R.P."
        ShowToolTip(Text55.Handle.ToInt32, ToolTipText, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub

    Private Sub Text56_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text56.TextChanged
        On Error Resume Next
        ' Each change to the batch text, including a value written by the selection window,
        ' reloads that batch's details onto the form.
        Call Sk_GetRploutProductBatchdetail(Me)
    End Sub

    Private Sub Text56_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text56.DoubleClick
        On Error Resume Next
        Dim StrSql As String
        StrSql = ""
        ' The query lists every stock batch whose numeric Pno1 matches the product number in
        ' Text69. Any single quote is doubled so the literal stays intact, for example O'K becomes
        ' O''K. The Val and Format calls run inside the SQL of the pms.G_Con connection.
        StrSql = "Select Batchno ,Quantity,Format(salerate,'########0.00') As Srate,Format(purchaserate,'########0.00') As Prate,Format(mrp,'########0.00') As Mrp," & _
                "Format(netrate,'########0.00') As Netrate From Stock Where Val(Pno1) = '" & Replace(Text69.Text, "'", "''") & "' Order By Batchno"
        ' The window writes the chosen batch into Text56 and receives Text54 as its next box; the
        ' last argument is Nothing here, whereas the Enter handler passes Text53.
        Call Sk_RplOutStockSelectionwindow(Me, Text56, StrSql, "PRODUCT STOCK DETAIL", pms.G_Con, Text54, Nothing)
        StrSql = Nothing
    End Sub

    Private Sub Text56_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text56.Enter
        On Error Resume Next
        Dim StrSql As String
        StrSql = ""
        Call TextSelect(Text56)
        ' Check10 is cleared every time the batch box is entered.
        Check10.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' Check11 acts as a one-shot flag. The list opens automatically only while it is
        ' unchecked, and the next step checks it, so re-entering Text56 does not reopen the list
        ' until Check11 is cleared again.
        If Check11.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            StrSql = "Select Batchno ,Quantity,Format(salerate,'########0.00') As Srate,Format(purchaserate,'########0.00') As Prate,Format(mrp,'########0.00') As Mrp," & _
                "Format(netrate,'########0.00') As Netrate From Stock Where Val(Pno1) = '" & Replace(Text69.Text, "'", "''") & "' Order By Batchno"
            Call Sk_RplOutStockSelectionwindow(Me, Text56, StrSql, "PRODUCT STOCK DETAIL", pms.G_Con, Text54, Text53)
        End If
        Check11.CheckState = System.Windows.Forms.CheckState.Checked
        StrSql = Nothing
    End Sub

    Private Sub Text56_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text56.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
    End Sub

    Private Sub Text56_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text56.KeyPress
        On Error Resume Next
        Dim StrSql As String
        StrSql = ""
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        ' The Enter key arrives as character code 13, which equals the Keys.Enter value used in
        ' this comparison.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            ' Both flags are computed before deciding, so the validity check runs even when the
            ' box is blank.
            Dim Doneall As Boolean = Text56.Text.Trim = ""
            Dim Valid As Boolean = Sk_ValidRoutStockBatchno(Text69.Text, Text56.Text)
            ' A blank or invalid batch reopens the stock list instead of passing the key on. Only
            ' a batch that Sk_ValidRoutStockBatchno accepts for the product in Text69 lets Enter
            ' reach KeyF.
            If Doneall Or Valid = False Then
                StrSql = "Select Batchno ,Quantity,Format(salerate,'########0.00') As Srate,Format(purchaserate,'########0.00') As Prate,Format(mrp,'########0.00') As Mrp," & _
                      "Format(netrate,'########0.00') As Netrate From Stock Where Val(Pno1) = '" & Replace(Text69.Text, "'", "''") & "' Order By Batchno"
                Call Sk_RplOutStockSelectionwindow(Me, Text56, StrSql, "PRODUCT STOCK DETAIL", pms.G_Con, Text54, Nothing)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        StrSql = Nothing
    End Sub

    Private Sub Text56_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text56.Leave
        On Error Resume Next
        ' Text56 is not turned lime on entry, and on leave it gets this fixed OLE colour rather
        ' than white.
        Text56.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text56_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text56.Validating
        On Error Resume Next
        ' If the check throws, the error is skipped and Valid keeps its default of False, so an
        ' error counts as an invalid batch.
        Dim Valid As Boolean = Sk_ValidRoutStockBatchno(Text69.Text, Text56.Text)
        If Valid = False Then
            ' Cancelling keeps focus in the batch box until a batch valid for the product is typed
            ' or picked from the list.
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text57_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text57.Enter
        On Error Resume Next
        ' The replace-in total box only selects its text on entry and gets no lime colour; on
        ' leave it receives the same OLE colour as the batch box.
        Text57.SelectAll()
    End Sub

    Private Sub Text57_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text57.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' PageUp goes back to Text39 and PageDown forward to Text53.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text39.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Text53.Focus()
    End Sub

    Private Sub Text57_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text57.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    Private Sub Text57_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text57.Leave
        On Error Resume Next
        Text57.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub Text57_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text57.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ToolTipText = "Rpl In Total."
        ShowToolTip(Text57.Handle.ToInt32, ToolTipText, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub

    Private Sub Text58_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text58.TextChanged
        On Error Resume Next
        ' The warning fires only while Check6 is unchecked, Text57 is positive and Text58 exceeds
        ' it. Check6 then records whether Text58 is above Text57, so each rise above the total
        ' warns once.
        If Check6.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            If Val(Text57.Text) > 0 Then
                If Val(Text58.Text) > Val(Text57.Text) Then
                    MsgBox("Please Check !!!" & Chr(13) & "RPL OUT > RPL IN ???", MsgBoxStyle.Information)
                End If
            End If
        End If
        ' Example with Text57 at 100: typing 1, 15 and 150 warns at 150 and checks Check6; typing
        ' 1500 gives no second message. Deleting back to 15 unchecks Check6, so rising above 100
        ' again warns again. If Text57 is 0, Check6 is still set but no message appears.
        If Val(Text58.Text) > Val(Text57.Text) Then
            Check6.CheckState = 1
        Else
            Check6.CheckState = 0
        End If

    End Sub

    Private Sub Text58_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text58.Enter
        On Error Resume Next
        Text58.SelectAll()
        Text58.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text58_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text58.KeyDown
        On Error Resume Next
        ' This box and the cash discount boxes below have no PageUp/PageDown shortcuts, only the
        ' shared Keyb handling.
        Keyb(eventArgs)
    End Sub

    Private Sub Text58_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text58.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyF(eventArgs)
    End Sub

    Private Sub Text58_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text58.Leave
        On Error Resume Next
        Text58.BackColor = System.Drawing.Color.White
        ' Writing the formatted text raises TextChanged again, so the replace-out versus
        ' replace-in comparison reruns on leave.
        Text58.Text = Format(Val(Text58.Text), "########0.00")
    End Sub

    Private Sub Text58_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text58.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ToolTipText = "Gross."
        ShowToolTip(Text58.Handle.ToInt32, ToolTipText, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub

    Private Sub Text59_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text59.Enter
        On Error Resume Next
        Text59.SelectAll()
        Text59.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text59_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text59.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text59_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text59.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyF(eventArgs)
    End Sub

    Private Sub Text59_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text59.Leave
        On Error Resume Next
        Text59.BackColor = System.Drawing.Color.White
        Text59.Text = Format(Val(Text59.Text), "########0.00")
    End Sub

    Private Sub Text6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.TextChanged
        On Error Resume Next
        ' Any change to the replace-in quantity, including the rewrite in Leave, recomputes the
        ' replace-in product total.
        Call Sk_RplInProdTotal(Me)
    End Sub

    Private Sub Text6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Enter
        On Error Resume Next
        Text6.SelectAll()
        Text6.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' PageUp moves to Text43 and PageDown to Command4 on the replace-in side.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text43.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command4.Focus()
        ' The F key converts the quantity in Text6 with Sk_ConvFactorQty, using the values of
        ' Text70, Text77 and Text2.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F Then
            Call Sk_ConvFactorQty(Text6, Text70.Text, Text77.Text, Text2.Text)
        End If
        ' The replace-in multi-unit panel gets Text23 as its target box, with the in-side location
        ' box, panel, unit label, product from Text70, batch from Text2, table dtMUnitrplinoutIn
        ' and pack label.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then
            Dim ObjMultiUnit As ELDETRO.pmsClsMultiUnit_UC = New ELDETRO.pmsClsMultiUnit_UC
            Dim dblval As Double = Val(Text6.Text)
            ObjMultiUnit.dmLoadMultiUnitPanel(Text23, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, Val(Text70.Text), Text2.Text, dtMUnitrplinoutIn, False, lblpack.Text)
            ' As on the out side, a positive quantity held before the panel opens is written back
            ' only if Text6 reads zero afterwards.
            If dblval > 0 Then
                If Val(Text6.Text) = 0 Then
                    Text6.Text = dblval.ToString
                End If
            End If
        End If
    End Sub

    Private Sub Text6_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text6.KeyPress
        On Error Resume Next
        ' KeyF runs first, then KeyValidate maps the character code and its result replaces the
        ' typed key; this box has no lowercase-to-uppercase step.
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text6_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text6.Leave
        On Error Resume Next
        Text6.BackColor = System.Drawing.Color.White
        ' Val converts the text and the Double is assigned back as text, so "0012" becomes "12",
        ' "3.50" becomes "3.5" and blank becomes "0". The assignment also raises TextChanged and
        ' recomputes the total.
        Text6.Text = Val(Text6.Text)
    End Sub

    Private Sub Text6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text6.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ToolTipText = "Please Enter The Quantity."
        ShowToolTip(Text6.Handle.ToInt32, ToolTipText, "REPLACE IN", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub

    Private Sub Text60_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text60.TextChanged
        On Error Resume Next
        ' Text60 through Text64 all call the same replace-out gross routine on every change, so
        ' any one of them can change the computed gross.
        Call Sk_GetReplOutGross(Me)
    End Sub

    Private Sub Text60_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text60.Enter
        On Error Resume Next
        Text60.SelectAll()
        Text60.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text60_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text60.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text60_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text60.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyF(eventArgs)
    End Sub

    Private Sub Text60_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text60.Leave
        On Error Resume Next
        Text60.BackColor = System.Drawing.Color.White
        ' Reformatting here raises TextChanged, so the gross is recomputed once more with the
        ' two-decimal value.
        Text60.Text = Format(Val(Text60.Text), "########0.00")
    End Sub

    Private Sub Text61_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text61.TextChanged
        On Error Resume Next
        Call Sk_GetReplOutGross(Me)
    End Sub

    Private Sub Text61_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text61.Enter
        On Error Resume Next
        Text61.SelectAll()
        Text61.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text61_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text61.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text61_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text61.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyF(eventArgs)
    End Sub

    Private Sub Text61_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text61.Leave
        On Error Resume Next
        Text61.BackColor = System.Drawing.Color.White
        Text61.Text = Format(Val(Text61.Text), "########0.00")
    End Sub

    Private Sub Text61_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text61.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ToolTipText = "Cash Discount."
        ShowToolTip(Text61.Handle.ToInt32, ToolTipText, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub

    Private Sub Text62_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text62.TextChanged
        On Error Resume Next
        Call Sk_GetReplOutGross(Me)
    End Sub

    Private Sub Text62_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text62.Enter
        On Error Resume Next
        Text62.SelectAll()
        Text62.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text62_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text62.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text62_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text62.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyF(eventArgs)
    End Sub

    Private Sub Text62_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text62.Leave
        On Error Resume Next
        Text62.BackColor = System.Drawing.Color.White
        Text62.Text = Format(Val(Text62.Text), "########0.00")
    End Sub

    Private Sub Text62_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text62.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ToolTipText = "Cash Discount Percent."
        ShowToolTip(Text62.Handle.ToInt32, ToolTipText, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub

    Private Sub Text63_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text63.TextChanged
        On Error Resume Next
        Call Sk_GetReplOutGross(Me)
    End Sub

    Private Sub Text63_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text63.Enter
        On Error Resume Next
        Text63.SelectAll()
        Text63.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text63_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text63.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Escape leaves the discount area for Command13 when MSHFlexGrid2 holds more than one row,
        ' or for Command12 when it has exactly one. With zero rows focus stays where it is.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            If MSHFlexGrid2.Rows > 1 Then
                Command13.Focus()
            End If
            If MSHFlexGrid2.Rows = 1 Then
                Command12.Focus()
            End If
        End If
    End Sub

    Private Sub Text63_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text63.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyF(eventArgs)
    End Sub

    Private Sub Text63_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text63.Leave
        On Error Resume Next
        Text63.BackColor = System.Drawing.Color.White
        Text63.Text = Format(Val(Text63.Text), "########0.00")
    End Sub

    Private Sub Text63_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text63.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ToolTipText = "Cash Discount On."
        ShowToolTip(Text63.Handle.ToInt32, ToolTipText, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub

    Private Sub Text64_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text64.TextChanged
        On Error Resume Next
        Call Sk_GetReplOutGross(Me)
    End Sub

    Private Sub Text64_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text64.Enter
        On Error Resume Next
        Text64.SelectAll()
        Text64.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text64_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text64.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text64_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text64.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        KeyF(eventArgs)
    End Sub

    Private Sub Text64_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text64.Leave
        On Error Resume Next
        Text64.BackColor = System.Drawing.Color.White
        ' Like the other discount boxes, the value is stored with two decimals, and the rewrite
        ' triggers one more gross calculation.
        Text64.Text = Format(Val(Text64.Text), "########0.00")
    End Sub

    Private Sub Text64_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text64.MouseMove
        On Error Resume Next
        Dim ToolTipText As String
        ToolTipText = ""
        ToolTipText = "Product Discount."
        ShowToolTip(Text64.Handle.ToInt32, ToolTipText, "REPLACE OUT", mdlToolTip.ToolTipStyleEnum.Tip_Balloon, mdlToolTip.ToolTipTypeEnum.Tip_Info, -1, -1)
        ToolTipText = Nothing
    End Sub


End Class
