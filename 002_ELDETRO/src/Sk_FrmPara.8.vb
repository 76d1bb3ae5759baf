' Handles the focus, keyboard and validation events for the input fields of a parameter-settings
' form. Each text field follows the same cycle. On Enter it selects its text, stores its current
' back color in the shared Bckcolor field as an OLE integer and paints itself lime. On Leave it
' restores that color, and some fields also write a description into Label5 and clear it again.
' Key downs go through Keyb and key presses through KeyF; numeric-style fields also pass each
' typed character through KeyValidate. The first txtCommon element holds one of four
' multi-discount styles, chosen in a selection window and enforced in Validating, while txtMover
' writes its text into Rk_FlexGrid1 and moves the grid's row.
Option Strict Off
Option Explicit On

Imports DateFormatDll.Module1
Partial Friend Class Sk_FrmPara
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Enter in the multi-discount box opens a selection list when the box already holds text and
    ''' hands the key to KeyF when it is empty; other keys, and other txtCommon elements, are
    ''' ignored here.
    ''' </summary>
    Private Sub txtCommon_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCommon.KeyPress
        ' With On Error Resume Next a failing line is skipped and the handler carries on, so
        ' errors from helper calls never leave the event; the same applies in every handler below
        ' that starts this way.
        On Error Resume Next
        ' txtCommon is a control array; GetIndex maps the sender back to its position, and only
        ' element 0 is handled in this file.
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        Dim mname As String = String.Empty
        If Index = 0 Then
            ' Character code 13 is the carriage return produced by the Enter key.
            If Asc(eventArgs.KeyChar) = 13 Then
                If txtCommon(0).Text <> "" Then
                    ' Comma-separated list of four entries; they must stay identical to the
                    ' strings accepted in txtCommon_Validating, or a value picked here would be
                    ' refused when focus leaves the box.
                    mname = "Multi Discount: OFF,Multi Discount: ON (2 Disc),Multi Discount: ON (3 Disc),Multi Discount: ON (4 Disc)"
                    If txtCommon(0).Text <> "Multi Discount: OFF" And txtCommon(0).Text <> "Multi Discount: OFF" And txtCommon(0).Text <> "Multi Discount: ON (2 Disc)" And txtCommon(0).Text <> "Multi Discount: ON (2 Disc)" And txtCommon(0).Text <> "Multi Discount: ON (3 Disc)" And txtCommon(0).Text <> "Multi Discount: ON (3 Disc)" And txtCommon(0).Text <> "Multi Discount: ON (4 Disc)" And txtCommon(0).Text <> "Multi Discount: ON (4 Disc)" Then

                    End If
                    ' Passes the box itself, not just its text, to the selection helper, together
                    ' with the option list, the window caption and chkDisTotal.
                    Call Sk_SelectionwindowTx(txtCommon(0), mname, "MULTI DISCOUNT STYLE", chkDisTotal)
                Else
                    ' Reached only when the box is empty, so in that case Enter goes to KeyF
                    ' instead of opening the list.
                    Call KeyF(eventArgs)
                End If
            End If
        End If
        Index = Nothing
        mname = Nothing
    End Sub

    ''' <summary>
    ''' MouseMove fires repeatedly while the pointer moves, so ShowToolTip is called again for each
    ''' movement event over element 0.
    ''' </summary>
    Private Sub txtCommon_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtCommon.MouseMove
        On Error Resume Next
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        Dim Str1 As String = String.Empty
        If Index = 0 Then
            Str1 = "Press Enter or Click to open of Multi Discount For Selection."
            ' The control's window handle is narrowed to a 32-bit integer before it is passed to
            ' ShowToolTip.
            ShowToolTip(txtCommon(0).Handle.ToInt32, Str1, "Parameter", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        End If
        Index = Nothing
        Str1 = Nothing
    End Sub

    ''' <summary>
    ''' Restricts the multi-discount box to the four listed styles or to empty text.
    ''' </summary>
    Private Sub txtCommon_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCommon.Validating
        On Error Resume Next
        Dim Index As Integer = txtCommon.GetIndex(eventSender)
        If Index = 0 Then
            ' Both sides are upper-cased, so case is ignored: "multi discount: on (3 disc)"
            ' passes, while "ON (3 Disc)" falls through to the Else. Spaces are not trimmed, so
            ' "Multi Discount: OFF " with a trailing space is refused.
            If txtCommon(0).Text.ToUpper = "Multi Discount: OFF".ToUpper Then
            ElseIf txtCommon(0).Text.ToUpper = "Multi Discount: ON (2 Disc)".ToUpper Then
            ElseIf txtCommon(0).Text.ToUpper = "Multi Discount: ON (3 Disc)".ToUpper Then
            ElseIf txtCommon(0).Text.ToUpper = "Multi Discount: ON (4 Disc)".ToUpper Then
            ElseIf txtCommon(0).Text = "" Then
            Else
                ' Setting Cancel keeps focus in the box until its text matches one of the accepted
                ' values or is cleared.
                eventArgs.Cancel = True
            End If
        End If
        Index = Nothing
    End Sub

    Private Sub txtCrStVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCrStVal.Enter
        On Error Resume Next
        ' Selecting all text means the first typed character replaces the old value instead of
        ' being appended to it.
        txtCrStVal.SelectAll()
        ' Bckcolor is one field shared by every text box in this file, so it holds only the color
        ' saved by the most recent Enter. Restoring the right color on Leave relies on each Leave
        ' running before the next field's Enter overwrites it.
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtCrStVal.BackColor)
        txtCrStVal.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtCrStVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCrStVal.KeyDown
        On Error Resume Next
        ' Keyb runs first, so it sees every key, Escape included, before focus is moved.
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape sends focus to cmbDistStock; txtDec, txtDrStVal, txtExpDays, txtMarginMsg and
            ' txtMinMargin do the same, while the discount, tax-name, TIN-word and code fields do
            ' not.
            cmbDistStock.Focus()
        End If
    End Sub

    Private Sub txtCrStVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCrStVal.KeyPress
        On Error Resume Next
        ' KeyF runs before the filter. The character code then goes through KeyValidate, and
        ' whatever code it returns, converted by ChrW, is the character the box actually receives.
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtCrStVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCrStVal.Leave
        On Error Resume Next
        ' FromOle reverses the ToOle conversion made in txtCrStVal_Enter.
        txtCrStVal.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub

    Private Sub txtDec_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDec.Enter
        On Error Resume Next
        txtDec.SelectAll()
        ' Focusing this field also switches SSTab1 to its first tab, index 0.
        SSTab1.SelectedIndex = 0
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtDec.BackColor)
        txtDec.BackColor = System.Drawing.Color.Lime
        ' vbCr splits the heading from the description inside Label5; txtDec_Leave clears the
        ' label again.
        Label5.Text = "DICIMALUPTO:->" & vbCr & "CUSTOMER ACCORDING FOR FILUP IN DISIT IN DICIMAL IN CALCULTION EFFECTIVE."
    End Sub

    Private Sub txtDec_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDec.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            cmbDistStock.Focus()
        End If
    End Sub

    Private Sub txtDec_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDec.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtDec_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDec.Leave
        On Error Resume Next
        txtDec.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        ' Clearing Label5 stops one field's description from staying visible while another field
        ' has focus; fields that never set Label5 leave it untouched.
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' TxtDis1 to TxtDis5 share one pattern: highlight on Enter, Keyb on key down, KeyF plus
    ''' KeyValidate on key press, and a color restore on Leave. None of them moves focus on Escape
    ''' or uses Label5.
    ''' </summary>
    Private Sub TxtDis1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis1.Enter
        On Error Resume Next
        TxtDis1.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtDis1.BackColor)
        TxtDis1.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub TxtDis1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtDis1.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtDis1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtDis1.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub TxtDis1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis1.Leave
        On Error Resume Next
        TxtDis1.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub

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
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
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
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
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
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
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
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub TxtDis5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDis5.Leave
        On Error Resume Next
        TxtDis5.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub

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

    Private Sub TxtDiscountPrintName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtDiscountPrintName.KeyPress
        On Error Resume Next
        ' Unlike the numeric fields, this field skips KeyValidate, so typed characters reach the
        ' box after KeyF alone; txTinRptWord, txtlocaltaxname, txtMarginMsg and TxtMedicinecode
        ' behave the same way.
        Call KeyF(eventArgs)

    End Sub

    Private Sub TxtDiscountPrintName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtDiscountPrintName.Leave
        On Error Resume Next
        TxtDiscountPrintName.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub

    Private Sub txtDrStVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDrStVal.Enter
        On Error Resume Next
        txtDrStVal.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtDrStVal.BackColor)
        txtDrStVal.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtDrStVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDrStVal.KeyDown
        On Error Resume Next
        ' Unlike its sibling fields, this handler re-selects the whole text on every key down and
        ' does not call Keyb; Escape still moves focus to cmbDistStock.
        txtDrStVal.SelectAll()
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            cmbDistStock.Focus()
        End If
    End Sub

    Private Sub txtDrStVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDrStVal.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtDrStVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDrStVal.Leave
        On Error Resume Next
        txtDrStVal.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub

    Private Sub txtExpDays_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtExpDays.Enter
        On Error Resume Next
        txtExpDays.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtExpDays.BackColor)
        txtExpDays.BackColor = System.Drawing.Color.Lime
        ' Sets the Label5 description for this field; txtExpDays_Leave clears it.
        Label5.Text = "NEAR EXPIRY DAYS:->" & vbCr & "COSTOMER ACCORDING FOR SET IN BEFORE SHOW EXPIRY IN DAY(90-120)."
    End Sub

    Private Sub txtExpDays_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtExpDays.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            cmbDistStock.Focus()
        End If
    End Sub

    Private Sub txtExpDays_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtExpDays.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub

    Private Sub txtExpDays_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtExpDays.Leave
        On Error Resume Next
        txtExpDays.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    Private Sub txTinRptWord_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txTinRptWord.Enter
        On Error Resume Next
        txTinRptWord.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txTinRptWord.BackColor)
        txTinRptWord.BackColor = System.Drawing.Color.Lime
        Label5.Text = "TIN REPORT WORD:->" & vbCr & "CUSTOMER ACCORDING FOR TIN NO NAMECOLUMNFOR CHANGED OPTION IN REPORTS."
    End Sub

    Private Sub txTinRptWord_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txTinRptWord.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub txTinRptWord_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txTinRptWord.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub txTinRptWord_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txTinRptWord.Leave
        On Error Resume Next
        txTinRptWord.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    Private Sub txtlocaltaxname_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtlocaltaxname.Enter
        On Error Resume Next
        txtlocaltaxname.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtlocaltaxname.BackColor)
        txtlocaltaxname.BackColor = System.Drawing.Color.Lime
        ' Label5 is overwritten by whichever field was entered last, so only one description is
        ' shown at a time.
        Label5.Text = "LOCAL TAX NAME:->" & vbCr & "COMPANY CREATION FOR CHANGE LOCAL TAX NAME (BST),(JST),(UST) ETC."
    End Sub

    Private Sub txtlocaltaxname_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtlocaltaxname.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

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
        Label5.Text = "MARGIN MESSAGE:->" & vbCr & "COSTOMER TYPE FOR WRITE MESSAGE AS->GATA LGA,LOSS."
    End Sub

    Private Sub txtMarginMsg_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMarginMsg.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            cmbDistStock.Focus()
        End If
    End Sub

    Private Sub txtMarginMsg_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMarginMsg.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)

    End Sub

    Private Sub txtMarginMsg_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMarginMsg.Leave
        ' This handler has no On Error Resume Next, so an error while restoring the color or
        ' clearing Label5 would leave the Leave event instead of being skipped.
        txtMarginMsg.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    Private Sub TxtMedicinecode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtMedicinecode.Enter
        On Error Resume Next
        TxtMedicinecode.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtMedicinecode.BackColor)
        TxtMedicinecode.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub TxtMedicinecode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtMedicinecode.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtMedicinecode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtMedicinecode.KeyPress
        On Error Resume Next
        ' Free-text field: only KeyF sees the key, and no character filter is applied.
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxtMedicinecode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtMedicinecode.Leave
        On Error Resume Next
        TxtMedicinecode.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub

    Private Sub txtMinMargin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMinMargin.Enter
        On Error Resume Next
        txtMinMargin.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtMinMargin.BackColor)
        txtMinMargin.BackColor = System.Drawing.Color.Lime
        Label5.Text = "MINIMUM MARGIN:->" & vbCr & "COSTOMER CHOICE FOR MARGIN % TO FILUP."
    End Sub

    Private Sub txtMinMargin_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMinMargin.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            cmbDistStock.Focus()
        End If

    End Sub

    Private Sub txtMinMargin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMinMargin.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
        ' Same KeyValidate filter as the other numeric fields, so each typed character can be
        ' replaced before it reaches the box.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtMinMargin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMinMargin.Leave
        On Error Resume Next
        txtMinMargin.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' txtMover edits a cell of Rk_FlexGrid1. Down or Return writes its text to the grid and moves
    ''' one row down, and Up writes it and moves one row up. In each case the editor is emptied and
    ''' hidden, and focus goes back to the grid.
    ''' </summary>
    Private Sub txtMover_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMover.KeyDown
        On Error Resume Next
        Dim rowIntMover As Integer
        ' Return is caught by this first branch, so the ElseIf below is reached only for Up.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            rowIntMover = Rk_FlexGrid1.Row
            ' Rows - 1 is the last row index. With Rows = 5, Row 3 moves to 4; Row 4 is already
            ' the last, so the Else branch writes the text and stays on row 4.
            If rowIntMover < Rk_FlexGrid1.Rows - 1 Then
                ' The text is written while Row still holds the row being edited, and only then is
                ' Row advanced.
                Rk_FlexGrid1.Text = txtMover.Text
                Rk_FlexGrid1.Row = rowIntMover + 1
                txtMover.Text = ""
                txtMover.Visible = False
                Rk_FlexGrid1.Focus()
            Else
                Rk_FlexGrid1.Text = txtMover.Text
                ' Reassigning the same row keeps the grid on its last row after the text is
                ' written.
                Rk_FlexGrid1.Row = rowIntMover
                txtMover.Text = ""
                txtMover.Visible = False
                Rk_FlexGrid1.Focus()
            End If
        ElseIf eventArgs.KeyCode = System.Windows.Forms.Keys.Up Or eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            rowIntMover = Rk_FlexGrid1.Row
            ' At row 0 nothing happens: the text is not written and the editor stays visible with
            ' its content. For example, Row = 1 writes the text and moves to 0, while Row = 0
            ' leaves everything as it is.
            If rowIntMover > 0 Then
                Rk_FlexGrid1.Text = txtMover.Text
                Rk_FlexGrid1.Row = rowIntMover - 1
                txtMover.Text = ""
                txtMover.Visible = False
                Rk_FlexGrid1.Focus()
            End If
        End If
        rowIntMover = Nothing
    End Sub
End Class
