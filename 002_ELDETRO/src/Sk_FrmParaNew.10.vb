' Handles focus and keyboard events for the text boxes on a parameter-setting form, plus a
' floating text box (txtMover) used to edit cells of the grid Rk_FlexGrid1 in place. Most boxes
' follow one cycle. On Enter the current back colour is saved in the shared field Bckcolor, the
' box turns lime, and a help text is usually shown in Label5. KeyDown and KeyPress pass the key to
' Keyb and KeyF, and some boxes also filter characters through KeyValidate. On Leave the saved
' colour is put back and the help line is cleared. txtMover writes its text into the current grid
' cell on arrow keys, Enter or leaving, then calls the parameter update and reload routines.
Imports DateFormatDll.Module1
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Restores the colour last stored in Bckcolor and blanks the help line in Label5. The value in
    ''' Bckcolor is correct only if the Enter handler for this same box ran last, which normal focus
    ''' order (Leave before the next Enter) provides.
    ''' </summary>
    Private Sub txtDec_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDec.Leave
        ' With On Error Resume Next a failing statement is skipped and the next one still runs. If
        ' the colour conversion throws, Label5 is still cleared and no exception leaves the
        ' handler.
        On Error Resume Next
        txtDec.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' SelectAll makes the first keystroke replace the whole value instead of appending to it.
    ''' </summary>
    Private Sub TxtDis1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis1.Enter
        On Error Resume Next
        TxtDis1.SelectAll()
        ' The current colour must be read before Lime is assigned. If the two lines were swapped,
        ' Lime would be saved and the Leave handler would leave the box lime.
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtDis1.BackColor)
        TxtDis1.BackColor = System.Drawing.Color.Lime

    End Sub
    ''' <summary>
    ''' Passes the full KeyEventArgs to Keyb, so Keyb can inspect or change the key, and nothing
    ''' else is done here.
    ''' </summary>
    Private Sub TxtDis1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDis1.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' Every character goes through two steps. First KeyF receives the event, and then the
    ''' character is replaced by whatever KeyValidate returns for its code. For example, typing "5"
    ''' passes 53 to KeyValidate, and the character written back is ChrW of the returned number.
    ''' </summary>
    Private Sub TxtDis1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtDis1.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' Asc gives the code in the system ANSI code page. For plain ASCII such as "A" (65) this
        ' matches the Unicode value.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Because KeyChar is overwritten, whatever KeyValidate returns fully decides what reaches
        ' the text box. KeyF's own changes to KeyChar are used only as the input to this step.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    ''' <summary>
    ''' Puts back the colour saved by TxtDis1_Enter. No help text is set on Enter for this box, so
    ''' Label5 is not touched.
    ''' </summary>
    Private Sub TxtDis1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis1.Leave
        On Error Resume Next
        TxtDis1.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' TxtDis2 to TxtDis5 repeat the TxtDis1 cycle exactly: save the colour, lime highlight, Keyb
    ''' and KeyF, KeyValidate filtering, and restore. A change to one of these boxes usually needs
    ''' the same change in the others to keep them behaving alike.
    ''' </summary>
    Private Sub TxtDis2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis2.Enter
        On Error Resume Next
        TxtDis2.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtDis2.BackColor)
        TxtDis2.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub TxtDis2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDis2.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub TxtDis2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtDis2.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    Private Sub TxtDis2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis2.Leave
        On Error Resume Next
        TxtDis2.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    Private Sub TxtDis3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis3.Enter
        On Error Resume Next
        TxtDis3.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtDis3.BackColor)
        TxtDis3.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub TxtDis3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDis3.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub TxtDis3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtDis3.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    Private Sub TxtDis3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis3.Leave
        On Error Resume Next
        TxtDis3.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    Private Sub TxtDis4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis4.Enter
        On Error Resume Next
        TxtDis4.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtDis4.BackColor)
        TxtDis4.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub TxtDis4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDis4.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub TxtDis4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtDis4.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    Private Sub TxtDis4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis4.Leave
        On Error Resume Next
        TxtDis4.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    Private Sub TxtDis5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis5.Enter
        On Error Resume Next
        TxtDis5.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtDis5.BackColor)
        TxtDis5.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub TxtDis5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDis5.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub TxtDis5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtDis5.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    Private Sub TxtDis5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis5.Leave
        On Error Resume Next
        TxtDis5.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' No Label5 help text is shown for this box, unlike most of the named parameter boxes below.
    ''' </summary>
    Private Sub TxtDiscountPrintName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDiscountPrintName.Enter
        On Error Resume Next
        TxtDiscountPrintName.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtDiscountPrintName.BackColor)
        TxtDiscountPrintName.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub TxtDiscountPrintName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDiscountPrintName.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' Only KeyF is called and KeyValidate is not applied, so this box accepts any character KeyF
    ''' lets through. This suits free text such as a printed caption.
    ''' </summary>
    Private Sub TxtDiscountPrintName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscountPrintName.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub TxtDiscountPrintName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDiscountPrintName.Leave
        On Error Resume Next
        TxtDiscountPrintName.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' The help line tells the user what to enter while this box has focus. The Leave handler
    ''' blanks it again.
    ''' </summary>
    Private Sub txtDrStVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDrStVal.Enter
        On Error Resume Next
        txtDrStVal.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtDrStVal.BackColor)
        txtDrStVal.BackColor = System.Drawing.Color.Lime
        Label5.Text = "ENTER DEBIT STOCK VALUE"
    End Sub
    ''' <summary>
    ''' Unlike its neighbours, this handler does not call Keyb. Instead it reselects the whole text
    ''' on every key down, so the next typed character replaces the current value.
    ''' </summary>
    Private Sub txtDrStVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDrStVal.KeyDown
        On Error Resume Next
        txtDrStVal.SelectAll()
        ' Escape sends focus to cmbDistStock, which triggers this box's Leave handler and restores
        ' its colour.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            cmbDistStock.Focus()
        End If
    End Sub
    Private Sub txtDrStVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDrStVal.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    Private Sub txtDrStVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDrStVal.Leave
        On Error Resume Next
        txtDrStVal.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    Private Sub txtExpDays_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtExpDays.Enter
        On Error Resume Next
        txtExpDays.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtExpDays.BackColor)
        txtExpDays.BackColor = System.Drawing.Color.Lime
        ' The 90 to 120 day range appears only in the help text. None of these handlers checks the
        ' value against it.
        Label5.Text = "No Of Days To Show Near Expiry Product :" & vbCr & "You Can Set Number Of Days Between 90 To 120 To Alert Message For Expiry Days Of Product."
    End Sub
    Private Sub txtExpDays_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtExpDays.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        ' Keyb runs first with the same event, and only then is Escape checked, so Keyb sees
        ' Escape before focus moves.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            cmbDistStock.Focus()
        End If
    End Sub
    Private Sub txtExpDays_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtExpDays.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    Private Sub txtExpDays_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtExpDays.Leave
        On Error Resume Next
        txtExpDays.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Help text is set on Enter and cleared on Leave, so Label5 always describes the box that has
    ''' focus.
    ''' </summary>
    Private Sub txTinRptWord_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txTinRptWord.Enter
        On Error Resume Next
        txTinRptWord.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txTinRptWord.BackColor)
        txTinRptWord.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Tin Report Word :" & vbCr & "Customer According For Tin No Name Column For Changed Option In Reports."
    End Sub
    Private Sub txTinRptWord_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txTinRptWord.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' Free-text field: KeyValidate is not applied, so letters and other characters pass as KeyF
    ''' leaves them.
    ''' </summary>
    Private Sub txTinRptWord_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txTinRptWord.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub txTinRptWord_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txTinRptWord.Leave
        On Error Resume Next
        txTinRptWord.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Same cycle as the other captioned boxes. The help line explains that this value replaces the
    ''' local tax caption.
    ''' </summary>
    Private Sub txtlocaltaxname_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtlocaltaxname.Enter
        On Error Resume Next
        txtlocaltaxname.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtlocaltaxname.BackColor)
        txtlocaltaxname.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Caption In Gst Tax Column :" & vbCr & "Company Creation For Change Local Tax Name (Bst),(Jst),(Ust) Etc."
    End Sub
    Private Sub txtlocaltaxname_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtlocaltaxname.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' No KeyValidate filtering is done, so a tax caption can contain letters and brackets.
    ''' </summary>
    Private Sub txtlocaltaxname_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtlocaltaxname.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    Private Sub txtlocaltaxname_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtlocaltaxname.Leave
        On Error Resume Next
        txtlocaltaxname.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    Private Sub txtMarginMsg_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMarginMsg.Enter
        On Error Resume Next
        txtMarginMsg.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtMarginMsg.BackColor)
        txtMarginMsg.BackColor = System.Drawing.Color.Lime
        ' The vbCr breaks split the help into three lines inside Label5.
        Label5.Text = "Message Show On Margin:->" & vbCr & _
                      "Type Message Which You Want When Margin Is Less Than Given Margin Percentage." & vbCr & _
                      "Eg. Very Less, Bahot Kam Hai Etc"
    End Sub
    Private Sub txtMarginMsg_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMarginMsg.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            cmbDistStock.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Only KeyF is applied, so the margin message can be any text.
    ''' </summary>
    Private Sub txtMarginMsg_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMarginMsg.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub
    ''' <summary>
    ''' This handler has no On Error Resume Next, so an exception from the colour conversion is not
    ''' suppressed here as it is in most handlers.
    ''' </summary>
    Private Sub txtMarginMsg_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMarginMsg.Leave
        txtMarginMsg.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    Private Sub TxtMedicinecode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtMedicinecode.Enter
        On Error Resume Next
        TxtMedicinecode.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtMedicinecode.BackColor)
        TxtMedicinecode.BackColor = System.Drawing.Color.Lime

        ' The help line is set here, but the Leave handler below does not clear it. The text stays
        ' until another handler changes Label5.
        Label5.Text = "Medicine Code :" & vbCr & "It Is Used To Show HSN No For Report."
    End Sub
    Private Sub TxtMedicinecode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtMedicinecode.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub TxtMedicinecode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtMedicinecode.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Restores only the colour and leaves Label5 as set on Enter.
    ''' </summary>
    Private Sub TxtMedicinecode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtMedicinecode.Leave
        On Error Resume Next
        TxtMedicinecode.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    Private Sub txtMinMargin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMinMargin.Enter
        On Error Resume Next
        txtMinMargin.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtMinMargin.BackColor)
        txtMinMargin.BackColor = System.Drawing.Color.Lime
        ' The margin is typed as a plain number, such as 2, 4 or 5, and the KeyPress handler
        ' filters it through KeyValidate.
        Label5.Text = "Fill Margin % Which You Want On Products." & vbCr & "Eg. 2, 4, 5 Etc"
    End Sub
    Private Sub txtMinMargin_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMinMargin.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            cmbDistStock.Focus()
        End If
    End Sub
    Private Sub txtMinMargin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMinMargin.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    ''' <summary>
    ''' Restores the colour and clears the help. The blank lines hold no other statements.
    ''' </summary>
    Private Sub txtMinMargin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMinMargin.Leave
        On Error Resume Next


        txtMinMargin.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""

    End Sub
    ''' <summary>
    ''' Commits the text of the floating editor into the current grid cell and moves the grid
    ''' cursor, then hides the editor and returns focus to the grid. Down or Enter moves one row
    ''' down, and Up moves one row up.
    ''' </summary>
    Private Sub txtMover_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles txtMover.KeyDown
        On Error Resume Next
        Dim K As Integer
        ' Or is not short-circuit in VB, but both sides are simple comparisons, so evaluating both
        ' has no side effects.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then

            ' K holds the current row before the grid's Row is changed. The text is written to
            ' that row before the move.
            K = Rk_FlexGrid1.Row
            ' Rows - 1 is the last row index. With Rows = 5 and Row = 2, the text goes into row 2
            ' and the cursor moves to row 3. With Row = 4, the cursor cannot move further.
            If K < Rk_FlexGrid1.Rows - 1 Then
                Rk_FlexGrid1.Text = txtMover.Text
                Rk_FlexGrid1.Row = K + 1
                txtMover.Text = ""
                txtMover.Visible = False
                Rk_FlexGrid1.Focus()
            Else
                Rk_FlexGrid1.Text = txtMover.Text
                Rk_FlexGrid1.Row = K
                txtMover.Text = ""
                txtMover.Visible = False
                Rk_FlexGrid1.Focus()
            End If
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Up Or eventArgs.KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Handles Up. The row is decreased only when K > 0, so with Row = 0 nothing is
            ' written, and the editor stays visible with its text.
            K = Rk_FlexGrid1.Row
            If K > 0 Then
                Rk_FlexGrid1.Text = txtMover.Text
                Rk_FlexGrid1.Row = K - 1
                txtMover.Text = ""
                txtMover.Visible = False
                Rk_FlexGrid1.Focus()
            End If
        End If
        ' Clearing K has no effect outside this handler, because K is a local variable.
        K = 0
    End Sub

    ''' <summary>
    ''' Chooses a character filter according to the parameter key stored in column 0 of the grid row
    ''' being edited. This lets different rows of the same grid accept different kinds of input.
    ''' </summary>
    Private Sub txtMover_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMover.KeyPress
        On Error Resume Next
        Dim strRowData As String = String.Empty
        Dim RowNo As Integer
        Dim ColNo As Integer

        ' With one row or fewer, no row is chosen and the typed character passes through without
        ' any filtering.
        If Rk_FlexGrid1.Rows > 1 Then
            RowNo = Rk_FlexGrid1.Row
            ColNo = Rk_FlexGrid1.Col
            ' The key is trimmed and upper-cased before comparing, so " productwtcaption " matches
            ' "PRODUCTWTCAPTION".
            strRowData = Rk_FlexGrid1.TextMatrix(RowNo, 0).Trim.ToUpper
            ' For this key the branch is empty, so every character is accepted unchanged.
            If strRowData = "PRODUCTWTCAPTION" Then
            ElseIf strRowData = "SHOWSTOCKFLDFORECOM" Then
                ' These two keys use rK_keyValidateNew from SK_ModParaNew instead of the general
                ' KeyValidate. The returned code replaces the typed character.
                eventArgs.KeyChar = ChrW(SK_ModParaNew.rK_keyValidateNew(Asc(eventArgs.KeyChar)))
            ElseIf strRowData = "OPRPARTY" Then
                eventArgs.KeyChar = ChrW(SK_ModParaNew.rK_keyValidateNew(Asc(eventArgs.KeyChar)))
            ElseIf (strRowData = "PRODUCTPNOSTYLE") Then
                ' Codes 97 to 122 are the lowercase letters a to z, which are turned into
                ' capitals. For example, "b" (98) becomes "B", while digits and symbols stay as
                ' typed.
                If (Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122) Then
                    eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
                End If
            Else
                ' Every other key falls back to the same KeyValidate filter used by the numeric
                ' text boxes.
                eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
            End If
        End If
        RowNo = 0
        ColNo = 0
        strRowData = Nothing
    End Sub

    ''' <summary>
    ''' Runs whenever the floating editor loses focus, including after the KeyDown handler hides it
    ''' and moves focus to the grid.
    ''' </summary>
    Private Sub txtMover_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtMover.Leave
        On Error Resume Next
        ' The text is written back only while the editor is still visible. After KeyDown has
        ' committed and hidden it, the cell is not written a second time.
        If txtMover.Visible Then
            ' Row 0 is never written from here, so the first grid row cannot be changed by leaving
            ' the editor.
            If Rk_FlexGrid1.Row > 0 Then
                Rk_FlexGrid1.Text = txtMover.Text
            End If
        End If

        ' The editor is hidden in every case, even when nothing was written.
        txtMover.Visible = False
        ' The parameter update runs first and the reload runs second, on every leave, whether or
        ' not a cell changed.
        Call SK_ModParaNew.RkAutoUpdatedParameter2New()
        Call GetParameter2DataTable("", True, 500, False)
    End Sub
    ''' <summary>
    ''' Besides the usual highlight, entering this box switches SSTab1 to page index 11 (the twelfth
    ''' tab, because indexes start at 0). This brings the box's tab into view when focus arrives
    ''' from another page.
    ''' </summary>
    Private Sub txtnonpharma_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtnonpharma.Enter
        On Error Resume Next
        txtnonpharma.SelectAll()
        SSTab1.SelectedIndex = 11
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtnonpharma.BackColor)
        txtnonpharma.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtnonpharma_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtnonpharma.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' Numeric-style input: KeyF is followed by the KeyValidate replacement.
    ''' </summary>
    Private Sub txtnonpharma_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtnonpharma.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    ''' <summary>
    ''' This Enter handler has no On Error Resume Next, so any exception in the selection or colour
    ''' lines is not suppressed here.
    ''' </summary>
    Private Sub TxtNoTearSpace_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtNoTearSpace.Enter
        TxtNoTearSpace.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtNoTearSpace.BackColor)
        TxtNoTearSpace.BackColor = System.Drawing.Color.Lime
        ' The help line suggests typical values, 9 or 11, depending on the printer.
        Label5.Text = "NO TEAR SPACE:->" & vbCr & "TVS PRINTER IN SPACE IN COUNT NUMBER (9) & EPSON (11)."

    End Sub
    Private Sub txtNoTearSpace_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtNoTearSpace.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    Private Sub txtNoTearSpace_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtNoTearSpace.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' AscW returns the Unicode code point, while the other boxes use the ANSI code from Asc.
        ' The two agree for ASCII characters but can differ for characters outside it.
        Dim KeyAscii As Short = AscW(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))

    End Sub
    ''' <summary>
    ''' Restores only the colour. No help text was set on Enter, so Label5 is not touched.
    ''' </summary>
    Private Sub txtnonpharma_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtnonpharma.Leave
        On Error Resume Next
        txtnonpharma.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' Has no error suppression and clears the help line set by TxtNoTearSpace_Enter.
    ''' </summary>
    Private Sub TxtNoTearSpace_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtNoTearSpace.Leave
        TxtNoTearSpace.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""

    End Sub
    ''' <summary>
    ''' The opening stock value box follows the same cycle as txtDrStVal, but its KeyDown calls Keyb
    ''' instead of reselecting the text.
    ''' </summary>
    Private Sub txtOpStVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOpStVal.Enter
        On Error Resume Next
        txtOpStVal.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOpStVal.BackColor)
        txtOpStVal.BackColor = System.Drawing.Color.Lime
        Label5.Text = "ENTER OPENING STOCK VALUE"
    End Sub
    Private Sub txtOpStVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOpStVal.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            cmbDistStock.Focus()
        End If
    End Sub
    Private Sub txtOpStVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOpStVal.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    ''' <summary>
    ''' This handler has no On Error Resume Next, unlike this box's other handlers.
    ''' </summary>
    Private Sub txtOpStVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOpStVal.Leave
        txtOpStVal.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Entering this box switches SSTab1 to page index 10 before highlighting, so the tab holding
    ''' the ageing periods is shown.
    ''' </summary>
    Private Sub txtOSage1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSage1.Enter
        On Error Resume Next
        txtOSage1.SelectAll()
        SSTab1.SelectedIndex = 10
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOSage1.BackColor)
        txtOSage1.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Age Wise Outstanding Days-1 :" & vbCr & _
                        "Costomer According For Set In Preiad In Ageoutstanding Days."
    End Sub
    Private Sub txtOSage1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOSage1.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        ' Escape sends focus back to TxtAppAutoconversion rather than cmbDistStock.
        If (eventArgs.KeyCode = System.Windows.Forms.Keys.Escape) Then
            TxtAppAutoconversion.Focus()
        End If
    End Sub
    Private Sub txtOSage1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOSage1.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(KeyAscii))
    End Sub
    ''' <summary>
    ''' Restores the colour saved on Enter and blanks Label5. There is no error suppression here.
    ''' </summary>
    Private Sub txtOSage1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSage1.Leave
        txtOSage1.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Second ageing period box. It saves the colour, highlights the box and shows its own help
    ''' text. Unlike txtOSage1, it does not change the SSTab1 page.
    ''' </summary>
    Private Sub txtOSage2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSage2.Enter
        On Error Resume Next
        txtOSage2.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOSage2.BackColor)
        txtOSage2.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Age Wise Outstanding Days-2 :" & vbCr & _
                       "Costomer According For Set In Preiad In Ageoutstanding Days."

    End Sub


End Class
