' Drives keyboard, focus and tooltip behaviour for the text boxes of the replace-out entry area,
' plus Text5, whose handlers point at other controls. Each box follows one pattern: Enter selects
' all and paints it lime, Leave paints it white and may reformat numbers, KeyPress uppercases
' letters before KeyF, and KeyDown calls Keyb and then moves focus on PageUp or PageDown. Changes
' to Text48 and Text51 recompute the product total through Sk_RplOutProdTotal. Text53 holds the
' product, and a change to it looks up the Product row whose pno1 equals the number in Text69,
' then fills the pack and unit labels.
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll
Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form

    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox10 As System.Windows.Forms.MaskedTextBox
    Public WithEvents txtPrdDisc1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Stays hidden until Ctrl+D is pressed in Text47.
    ''' </summary>
    Public WithEvents Frame15A As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Shown as pack1 and pack2 joined by " X ", so a row with 10 and 12 displays "10 X 12".
    ''' </summary>
    Public WithEvents lblpackout As System.Windows.Forms.Label
    ''' <summary>
    ''' Filled from the unit column of the same Product row as lblpackout.
    ''' </summary>
    Public WithEvents lblUnitNoOut As System.Windows.Forms.Label

#Region "Replace OUT"
    ''' <summary>
    ''' Keyb runs first, so the generic key handling happens before the section's own navigation.
    ''' PageUp goes back to the product box Text53, and PageDown jumps to Command10.
    ''' </summary>
    Private Sub Text47_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text47.KeyDown
        ' With On Error Resume Next, a failure in Keyb or a Focus call is skipped silently and the
        ' remaining key checks still run.
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
        ' Comparison binds tighter than And, so this reads as Control And (KeyCode = D) and fires
        ' only on Ctrl+D, revealing Frame15A and moving the cursor into txtPrdDisc1.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            Frame15A.Visible = True
            txtPrdDisc1.Focus()
            Exit Sub
        End If
    End Sub
    Private Sub Text47_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text47.KeyPress
        On Error Resume Next
        ' Codes 97 to 122 are ASCII a to z, so 'b' (98) becomes 'B' before KeyF sees it. Digits,
        ' punctuation and non-ASCII letters pass through unchanged.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        KeyF(eventArgs)
    End Sub
    Private Sub Text47_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text47.Leave
        On Error Resume Next
        ' Only the colour is restored here; the batch text is not reformatted.
        Text47.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text47_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text47.MouseMove
        On Error Resume Next
        Dim sMsg As String = String.Empty
        sMsg = "Please Enter The Batch To Print."
        ' The tooltip is keyed to the native window handle, so it attaches to this box alone. The
        ' -1 arguments are passed through unchanged.
        ShowToolTip(Text47.Handle.ToInt32, sMsg, "REPLACE OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        sMsg = Nothing
    End Sub

    Private Sub Text48_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles Text48.TextChanged
        On Error Resume Next
        ' Runs on every keystroke, and also when Leave reformats the text. Each run recomputes the
        ' row total from the current contents of the form.
        Sk_RplOutProdTotal(Me)
    End Sub
    Private Sub Text48_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text48.Enter
        On Error Resume Next
        Text48.SelectAll()
        Text48.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text48_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text48.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
    End Sub
    Private Sub Text48_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text48.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        KeyF(eventArgs)
    End Sub
    Private Sub Text48_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text48.Leave
        On Error Resume Next
        Text48.BackColor = System.Drawing.Color.White
        ' Val reads the leading number and stops at the first invalid character, and Format pads
        ' it to two decimals. "12.5" becomes "12.50", "12x3" becomes "12.00", and empty or "abc"
        ' becomes "0.00". Assigning Text raises TextChanged again, so the total is recalculated
        ' with the formatted value.
        Text48.Text = Format(Val(Text48.Text), "########0.00")
    End Sub

    Private Sub Text49_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text49.Enter
        On Error Resume Next
        Text49.SelectAll()
        Text49.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text49_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text49.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
    End Sub
    Private Sub Text49_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text49.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        KeyF(eventArgs)
    End Sub
    Private Sub Text49_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text49.Leave
        On Error Resume Next
        ' Unlike Text48, Text51 and Text52, the free quantity is left as typed, with no
        ' two-decimal formatting.
        Text49.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text49_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text49.MouseMove
        On Error Resume Next
        Dim sMsg As String = String.Empty
        sMsg = "Please Enter The Free Quantity."
        ShowToolTip(Text49.Handle.ToInt32, sMsg, "REPLACE OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        sMsg = Nothing
    End Sub

    Private Sub Text5_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text5_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Text5 navigates between Text43 and Command4, not the Text53/Command10 pair used by the
        ' replace-out boxes.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text43.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command4.Focus()
    End Sub
    Private Sub Text5_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        KeyF(eventArgs)
    End Sub
    Private Sub Text5_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = System.Drawing.Color.White
        Text5.Text = Format(Val(Text5.Text), "########0.00")
    End Sub
    Private Sub Text5_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text5.MouseMove
        On Error Resume Next
        Dim sMsg As String = String.Empty
        sMsg = "Please Enter The Amount."
        ' This tooltip's title reads "REPLACE IN", matching Text5's separate navigation targets.
        ShowToolTip(Text5.Handle.ToInt32, sMsg, "REPLACE IN", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        sMsg = Nothing
    End Sub

    Private Sub Text50_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text50.Enter
        On Error Resume Next
        Text50.SelectAll()
        Text50.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text50_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text50.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
    End Sub
    Private Sub Text50_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text50.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        KeyF(eventArgs)
    End Sub
    Private Sub Text50_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text50.Leave
        On Error Resume Next
        Text50.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text50_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text50.MouseMove
        On Error Resume Next
        Dim sMsg As String = String.Empty
        sMsg = "Please Enter The Scheme."
        ShowToolTip(Text50.Handle.ToInt32, sMsg, "REPLACE OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        sMsg = Nothing
    End Sub

    Private Sub Text51_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles Text51.TextChanged
        On Error Resume Next
        ' Rate edits feed the same total recalculation as Text48. This includes the clearing done
        ' when the product box gains focus.
        Sk_RplOutProdTotal(Me)
    End Sub
    Private Sub Text51_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text51.Enter
        On Error Resume Next
        Text51.SelectAll()
        Text51.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text51_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text51.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
    End Sub
    Private Sub Text51_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text51.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        KeyF(eventArgs)
    End Sub
    Private Sub Text51_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text51.Leave
        On Error Resume Next
        Text51.BackColor = System.Drawing.Color.White
        ' Reformatting here raises Text51_TextChanged, so the total is recomputed once more with
        ' the two-decimal value.
        Text51.Text = Format(Val(Text51.Text), "########0.00")
    End Sub
    Private Sub Text51_MouseMove(eventSender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text51.MouseMove
        On Error Resume Next
        Dim sMsg As String = String.Empty
        sMsg = "Please Enter The Rate."
        ShowToolTip(Text51.Handle.ToInt32, sMsg, "REPLACE OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        sMsg = Nothing
    End Sub
    Private Sub Text52_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text52.Enter
        On Error Resume Next
        Text52.SelectAll()
        Text52.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text52_KeyDown(eventSender As Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text52.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
    End Sub
    Private Sub Text52_KeyPress(eventSender As Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text52.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        End If
        KeyF(eventArgs)
    End Sub
    Private Sub Text52_Leave(eventSender As Object, eventArgs As System.EventArgs) Handles Text52.Leave
        On Error Resume Next
        Text52.BackColor = System.Drawing.Color.White
        ' Same two-decimal formatting as the other amount boxes; "7" becomes "7.00".
        Text52.Text = Format(Val(Text52.Text), "########0.00")
    End Sub
    Private Sub Text53_TextChanged(eventSender As Object, eventArgs As System.EventArgs) Handles Text53.TextChanged

        On Error Resume Next
        ' When the product text is emptied, the stored product number in Text69 is cleared too, so
        ' a later lookup cannot reuse a stale number.
        If Text53.Text.Trim = "" Then
            Text69.Text = ""
        End If
        ' Command9 is reachable by Tab only while no product text is present; once something is
        ' typed, Tab skips it.
        If Text53.Text.Trim = "" Then
            Command9.TabStop = True
        Else
            Command9.TabStop = False
        End If

        Dim strprd As String = String.Empty
        Dim pnovalue As Integer
        Dim temp As String = String.Empty
        Dim RS As New DataTable
        Dim tda As New OleDb.OleDbDataAdapter
        ' The connection is opened before the empty check, so the early exit below must close it.
        Dim adoCn As New OleDb.OleDbConnection(ADOStrcnn)
        adoCn.Open()

        Dim Counter As Integer = 0

        temp = Text53.Text.Trim
        If temp = "" Then
            adoCn.Close()
            Exit Sub
        End If
        ' The lookup key comes from Text69, not from the typed text. CInt(Val(...)) turns an empty
        ' or non-numeric Text69 into 0. This query runs on every change to Text53.
        pnovalue = CInt(Val(Text69.Text))

        ' Because pnovalue is an Integer, only digits and possibly a minus sign reach the SQL
        ' text.
        strprd = "Select * from Product where pno1=" & pnovalue & ""
        tda = New OleDb.OleDbDataAdapter(strprd, adoCn)
        tda.Fill(RS)
        Counter = RS.Rows.Count
        ' Only the first matching row is used. When nothing matches, both labels keep whatever
        ' they showed before.
        If Counter > 0 Then
            lblpackout.Text = RS.Rows(0).Item("pack1").ToString & " X " & RS.Rows(0).Item("pack2").ToString
            lblUnitNoOut.Text = RS.Rows(0).Item("unit").ToString
        End If
        ' The adapter and table are disposed and the connection closed on the normal path. Under
        ' Resume Next these lines still run after a failed query.
        tda.Dispose()
        RS.Dispose()
        adoCn.Close()

        strprd = Nothing
        pnovalue = 0
        temp = Nothing
    End Sub
    Private Sub Text53_DoubleClick(eventSender As Object, eventArgs As System.EventArgs) Handles Text53.DoubleClick
        On Error Resume Next
        ' The Text53, Text69 and Text56 controls themselves are handed to the selection window
        ' together with pms.G_Con and the values 0 and 1.
        Call Sk_ProdSelectionWindow(Text53, Text69, pms.G_Con, Text56, 0, 1)
    End Sub
    Private Sub Text53_Enter(eventSender As Object, eventArgs As System.EventArgs) Handles Text53.Enter
        On Error Resume Next
        Dim sMsg As String = String.Empty
        Text53.SelectAll()
        If sMsg <> "" Then Text53.Text = sMsg
        sMsg = ""

        ' Entering the product box wipes the dependent entry fields. Clearing Text51 raises its
        ' TextChanged handler, so the total is recomputed for the empty rate.
        Text56.Text = ""
        Text55.Text = ""
        Text51.Text = ""
        MaskEdBox10.Text = ""


    End Sub
#End Region
End Class
