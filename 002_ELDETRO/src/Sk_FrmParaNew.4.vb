' Gives each checkbox on this settings form two things: a help text shown while it has focus, and
' shared keyboard handling. Entering a checkbox writes a heading and an explanation into Label5.
' Leaving it empties Label5. Because every checkbox shares that one label, its text reflects
' whichever Enter or Leave handler ran last. KeyDown handlers pass their KeyEventArgs to
' DateFormatDll.Module1.Keyb, and KeyPress handlers pass their KeyPressEventArgs to
' DateFormatDll.Module1.KeyF, so key behaviour lives in that module rather than here. Every
' handler begins with On Error Resume Next, so a failing statement is skipped and the handler
' carries on; one checkbox adds an Escape jump to a combo box, and one focus handler changes the
' selected page of SSTab1.
Option Strict Off
Option Explicit On

Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

#Region "Designer-injected controls"

#End Region

    ''' <summary>
    ''' Declared without a Handles clause, so this declaration alone subscribes it to no event; it
    ''' runs only if attached with AddHandler or called directly with both arguments. It makes the
    ''' same KeyF call as every bound KeyPress handler below, so a change to that routine reaches
    ''' all of them at once.
    ''' </summary>
    Private Sub Chkshowcurrentbalance_KeyPress(ByRef KeyAscii As Short, ByVal eventArgs As KeyPressEventArgs)
        ' With On Error Resume Next, an exception raised inside KeyF is swallowed and the Sub just
        ' returns. The caller never learns of the failure, so check changes to KeyF by running the
        ' form rather than by expecting an error here.
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkShowPrintEditMode has only key handlers in this class and no Enter or Leave. Focusing it
    ''' leaves Label5 showing whatever the previously focused control wrote or cleared.
    ''' </summary>
    Private Sub ChkShowPrintEditMode_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkShowPrintEditMode.KeyDown
        On Error Resume Next
        ' The pairing is fixed across the form: KeyDown goes to Keyb and KeyPress goes to KeyF.
        ' Keep that pairing when adding a checkbox so its keys behave like its neighbours'.
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkShowPrintEditMode_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkShowPrintEditMode.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Enter and Leave work as a pair around the shared Label5. Enter writes a heading ending in
    ''' ":-&gt;", then vbCr, then the explanation; Leave empties the label again.
    ''' </summary>
    Private Sub ChkshowSalePurDis_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkshowSalePurDis.Enter
        On Error Resume Next
        ' The "(-1)" wording matches the integer values VB gives True and False (CInt(True) is -1,
        ' CInt(False) is 0), which is how these help texts express the two checkbox states.
        Label5.Text = "SHOW SALE PURCHASE DIS:->" & vbCr & "(-1) DURING SALE ENTRY IN SHOW BATCH TABLE IN PUR.DIS.COLUMN."
    End Sub

    Private Sub ChkshowSalePurDis_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkshowSalePurDis.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkshowSalePurDis_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkshowSalePurDis.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clearing on Leave keeps this explanation from staying on screen after focus moves on.
    ''' Without it, the text would stay until some other Enter handler overwrote it.
    ''' </summary>
    Private Sub ChkshowSalePurDis_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkshowSalePurDis.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkShowSalePurNetDis_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkShowSalePurNetDis.Enter
        On Error Resume Next
        ' Only the string differs from the previous checkbox's Enter handler. To change a help
        ' text, edit the literal here; nothing else reads it.
        Label5.Text = "SHOW SALE PURCHASE NET DIS:->" & vbCr & "(-1) DURING SALE ENTRY IN SHOW BATCH TABLE IN PUR.NET DIS.COLUMN."
    End Sub

    Private Sub ChkShowSalePurNetDis_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkShowSalePurNetDis.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkShowSalePurNetDis_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkShowSalePurNetDis.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkShowSalePurNetDis_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkShowSalePurNetDis.Leave
        On Error Resume Next
        ' The empty string is what every Leave handler writes, so an empty Label5 is the resting
        ' state between focused checkboxes.
        Label5.Text = ""
    End Sub

    Private Sub chkShSMargin_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkShSMargin.Enter
        On Error Resume Next
        ' The heading before ":->" is what the user sees first. Keep the ":->" plus vbCr layout
        ' when editing so this text looks like the others.
        Label5.Text = "SHOW SALE MARGIN:->" & vbCr & "(-1) DURING SALE ENTRY IN SHOW BATCH TABLE IN SHOW MARGIN COLUMN."
    End Sub

    Private Sub chkShSMargin_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkShSMargin.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkShSMargin_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkShSMargin.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkShSMargin_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkShSMargin.Leave
        On Error Resume Next
        ' The label is emptied here regardless of which control set its current text. A quick Tab
        ' from one checkbox to another therefore ends with the new control's Enter text, not an
        ' empty label.
        Label5.Text = ""
    End Sub

    Private Sub chkShSPurDetail_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkShSPurDetail.Enter
        On Error Resume Next
        ' This text is phrased as an instruction to check the box rather than in the -1/0 form.
        ' The handler behaves the same either way; only the displayed words differ.
        Label5.Text = "SHOW SALE PURCHASE DETAIL:->" & vbCr & "Check The Checkbox True To Display Purchase Detail in Batch Table in Sale Entry"
    End Sub

    Private Sub chkShSPurDetail_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkShSPurDetail.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkShSPurDetail_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkShSPurDetail.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Also declared without a Handles clause. A direct caller must pass KeyCode and Shift by
    ''' reference before eventArgs, yet only eventArgs reaches Keyb, so values placed in KeyCode or
    ''' Shift do not affect what Keyb receives.
    ''' </summary>
    Private Sub chkSPersSh_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short, ByVal eventArgs As KeyEventArgs)
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Same shape as the other unbound KeyPress handler: KeyAscii comes first by reference, and
    ''' eventArgs alone is forwarded to KeyF.
    ''' </summary>
    Private Sub chkSPersSh_KeyPress(ByRef KeyAscii As Short, ByVal eventArgs As KeyPressEventArgs)
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Pairs with chkShSPurDetail_Enter further up even though it sits after the chkSPersSh
    ''' handlers; the position of the Sub in the class has no effect on when it runs.
    ''' </summary>
    Private Sub chkShSPurDetail_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkShSPurDetail.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkStopOnAppbillSlip_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStopOnAppbillSlip.Enter
        On Error Resume Next
        ' The text names the PackingSlip/Challan entry as the place this setting applies, unlike
        ' most texts here, which name Sale Entry.
        Label5.Text = "STOP ON APP BILL SLIP:->" & vbCr & "Check True The CheckBox To Stop On BillSlip in PackingSlip/Challan Entry"
    End Sub

    Private Sub ChkStopOnAppbillSlip_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkStopOnAppbillSlip.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkStopOnAppbillSlip_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkStopOnAppbillSlip.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkStopOnAppbillSlip_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStopOnAppbillSlip.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' ChkStoponBatchToPrint gets keyboard handling and a Leave handler but no Enter handler in
    ''' this class, so focusing it writes nothing into Label5.
    ''' </summary>
    Private Sub ChkStoponBatchToPrint_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkStoponBatchToPrint.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkStoponBatchToPrint_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkStoponBatchToPrint.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkStoponBatchToPrint_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStoponBatchToPrint.Leave
        On Error Resume Next
        ' Because no Enter for this checkbox writes text, leaving it simply empties whatever
        ' another control left in Label5.
        Label5.Text = ""
    End Sub

    Private Sub ChkStopOnbillingon_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStopOnbillingon.Enter
        On Error Resume Next
        ' The wording "Check true the Checkbox" recurs in several texts. It is user-facing, so any
        ' rewording shows directly on the form.
        Label5.Text = "STOP ON BILLING ON:->" & vbCr & "Check true the Checkbox for Stop On Billing On Column in Sale Entry"
    End Sub

    Private Sub ChkStopOnbillingon_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkStopOnbillingon.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkStopOnbillingon_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkStopOnbillingon.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkStopOnbillingon_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStopOnbillingon.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub chkCcredit_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkCcredit.Enter
        On Error Resume Next
        ' The heading "STOPONCASHCREDIT" is run together without spaces, unlike most headings
        ' here; it is still plain display text with no effect on behaviour.
        Label5.Text = "STOPONCASHCREDIT:->" & vbCr & "Check true the Checkbox for Stop On Cash/Credit Column in Sale Entry"
    End Sub

    Private Sub chkCcredit_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkCcredit.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkCcredit_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkCcredit.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkCcredit_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkCcredit.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub chkMaster_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkMaster.Enter
        On Error Resume Next
        ' Uses the same -1 convention as the other "(-1) DURING SALE ENTRY" texts on this form.
        Label5.Text = "STOPONMASTER:->" & vbCr & "(-1) DURING SALE ENTRY IN STOP ON DIS IN %  COLUMN."
    End Sub

    Private Sub chkMaster_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkMaster.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkMaster_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkMaster.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkMaster_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkMaster.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub chkSBatch_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkSBatch.Enter
        On Error Resume Next
        ' The heading mentions batch and the text names the "Batch To Print" column of Sale Entry,
        ' so editors should keep the two consistent if either changes.
        Label5.Text = "SALE STOP ON BATCH:->" & vbCr & "Check true the Checkbox for Stop On Batch To Print Column in Sale Entry"
    End Sub

    Private Sub chkSBatch_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkSBatch.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkSBatch_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkSBatch.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkSBatch_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkSBatch.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub chkRate_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkRate.Enter
        On Error Resume Next
        ' Like the other Stop On texts, it names the Sale Entry column the setting refers to, so
        ' the user can tie the checkbox to a screen.
        Label5.Text = "STOPONRATE:->" & vbCr & "Check true the Checkbox for Stop On Rate Column in Sale Entry"
    End Sub

    Private Sub chkRate_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkRate.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkRate_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkRate.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkRate_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkRate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' This Enter text has no "heading:-&gt;" line, and no Leave handler for ChkstopOncompanypur
    ''' exists in this class. The text therefore stays on Label5 after focus moves on, until another
    ''' control's Enter or Leave replaces it.
    ''' </summary>
    Private Sub ChkstopOncompanypur_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkstopOncompanypur.Enter
        On Error Resume Next
        Label5.Text = "Check True The CheckBox To Stop On Company In Purchase"
    End Sub

    Private Sub ChkstopOncompanypur_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkstopOncompanypur.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkstopOncompanypur_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkstopOncompanypur.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Same as the purchase variant above: there is no heading, and no Leave handler clears the
    ''' text when this checkbox loses focus.
    ''' </summary>
    Private Sub chkStopOnCompanyTin_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkStopOnCompanyTin.Enter
        On Error Resume Next
        Label5.Text = "Check True The CheckBox To Stop On Company In T.In"
    End Sub

    Private Sub chkStopOnCompanyTin_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkStopOnCompanyTin.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        ' Keyb runs before this check. KeyEventArgs.KeyCode is read-only, so the test sees the key
        ' actually pressed whatever Keyb did with the event. Under On Error Resume Next, even an
        ' exception inside Keyb still lets this check run.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape sends focus to cmbDefPdestn, a fixed backward target for this checkbox. Focus
            ' returns False and moves nothing if the combo box cannot take focus, for example
            ' while it is hidden or disabled.
            cmbDefPdestn.Focus()
        End If
    End Sub

    Private Sub chkStopOnCompanyTin_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkStopOnCompanyTin.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkStoponPartyAdd_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStoponPartyAdd.Enter
        On Error Resume Next
        ' The text points at the Party Address column of Sale Entry; the separate sale-address
        ' checkbox below has its own, longer text.
        Label5.Text = "STOP ON PARTY ADDRESS:->" & vbCr & "Check true the Checkbox for Stop On Party Address Column in Sale Entry"
    End Sub

    Private Sub ChkStoponPartyAdd_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkStoponPartyAdd.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkStoponPartyAdd_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkStoponPartyAdd.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkStoponPartyAdd_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStoponPartyAdd.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkStopOnPurTax_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStopOnPurTax.Enter
        On Error Resume Next
        ' Purchase-side counterpart of the sale tax text further down; the two checkboxes are
        ' independent and each clears Label5 on its own Leave.
        Label5.Text = "STOP ON PURCHASE TAX:->" & vbCr & "Check True The CheckBox To Stop On Tax Column In Purchase"
    End Sub

    Private Sub ChkStopOnPurTax_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkStopOnPurTax.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkStopOnPurTax_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkStopOnPurTax.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkStopOnPurTax_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStopOnPurTax.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkStoponRsDisinsale_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStoponRsDisinsale.Enter
        On Error Resume Next
        ' The trailing space inside this literal is shown as-is and has no other effect.
        Label5.Text = "STOP ON RS DIS IN SALE:->" & vbCr & "Check True the Checkbox for DISPLAY FOR RS DIS in Sale Entry "
    End Sub

    Private Sub ChkStoponRsDisinsale_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkStoponRsDisinsale.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkStoponRsDisinsale_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkStoponRsDisinsale.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkStoponRsDisinsale_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkStoponRsDisinsale.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub chkstoponsaleaddress_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkstoponsaleaddress.Enter
        On Error Resume Next
        ' Two vbCr separators give three lines: the heading, what checking does, and what
        ' unchecking does.
        Label5.Text = "STOP ON SALE ADDRESS:->" & vbCr & "Check True The CheckBox To Stop On Address In Sale Entry." & vbCr & "Uncheck The CheckBox For Not Stop On Address."
    End Sub

    Private Sub chkstoponsaleaddress_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkstoponsaleaddress.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkstoponsaleaddress_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkstoponsaleaddress.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkstoponsaleaddress_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkstoponsaleaddress.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub chkstopontax_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkstopontax.Enter
        On Error Resume Next
        ' The sale-side tax text; compare ChkStopOnPurTax and chkStopOnTransferInTax, which carry
        ' the same pattern for purchase and transfer-in.
        Label5.Text = "STOP ON TAX:->" & vbCr & "Check true the Checkbox for Stop On Tax Column in Sale Entry"
    End Sub

    Private Sub chkstopontax_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkstopontax.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkstopontax_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkstopontax.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkstopontax_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkstopontax.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' "T.In" matches the abbreviation used by the other transfer-in texts, chkStopOnCompanyTin and
    ''' chkTinStopOnExp.
    ''' </summary>
    Private Sub chkStopOnTransferInTax_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkStopOnTransferInTax.Enter
        On Error Resume Next
        Label5.Text = "STOP ON TRANSFER IN TAX:->" & vbCr & "Check True The CheckBox To Stop On Tax Column In T.In"
    End Sub

    Private Sub chkStopOnTransferInTax_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkStopOnTransferInTax.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkStopOnTransferInTax_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkStopOnTransferInTax.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' System.EventArgs is the same type as the EventArgs written elsewhere, so this signature
    ''' matches the other Leave handlers exactly.
    ''' </summary>
    Private Sub chkStopOnTransferInTax_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles chkStopOnTransferInTax.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub


    ''' <summary>
    ''' ChkTAutoNetCalculation has key handlers only, so focusing it never changes Label5.
    ''' </summary>
    Private Sub ChkTAutoNetCalculation_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkTAutoNetCalculation.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkTAutoNetCalculation_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkTAutoNetCalculation.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkTearOff_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkTearOff.Enter
        On Error Resume Next
        ' Both states are spelled out in one line: -1 for the cutter and 0 for the head, following
        ' the VB True/False integer convention.
        Label5.Text = "TEAR OFF:->" & vbCr & "(-1) FOR PAPER ADJ IN CUTTER (0) FOR PAPER ADJ.IN HEAD."
    End Sub

    Private Sub ChkTearOff_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChkTearOff.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChkTearOff_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChkTearOff.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChkTearOff_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChkTearOff.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChktearoffReport_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChktearoffReport.Enter
        On Error Resume Next
        ' Same two values as the tear-off text above, with a note that this one applies during
        ' reports, so the two checkboxes are set independently.
        Label5.Text = "TEAR OFF REPORT:->" & vbCr & "(-1) FOR PAPER ADJ IN CUTTER (0) FOR PAPER ADJ.IN HEAD.(DURING REPORT)."
    End Sub

    Private Sub ChktearoffReport_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles ChktearoffReport.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub ChktearoffReport_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles ChktearoffReport.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub ChktearoffReport_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ChktearoffReport.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub chkTinPostingInAccount_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTinPostingInAccount.Enter
        On Error Resume Next
        ' -1 means the entry is posted to the account and 0 means no posting, so the text
        ' documents both states of the checkbox.
        Label5.Text = "TIN POSTING IN ACCOUNT:->" & vbCr & "(-1) FOR  TIN ENTRY IN POSTING ACCOUNT (0) FOR NO POSTING."
    End Sub

    Private Sub chkTinPostingInAccount_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkTinPostingInAccount.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkTinPostingInAccount_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkTinPostingInAccount.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkTinPostingInAccount_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTinPostingInAccount.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub


    Private Sub chkTinPostingInReport_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTinPostingInReport.Enter
        On Error Resume Next
        ' Report-side twin of the account posting text above; keep the two wordings parallel when
        ' editing either.
        Label5.Text = "TIN POSTING IN REPORT:->" & vbCr & "(-1) FOR  TIN ENTRY IN POSTING REPORT (0) FOR NO POSTING."
    End Sub

    Private Sub chkTinPostingInReport_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkTinPostingInReport.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkTinPostingInReport_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkTinPostingInReport.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkTinPostingInReport_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTinPostingInReport.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub chkTinStopOnExp_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTinStopOnExp.Enter
        On Error Resume Next
        ' Names the Expiry column in transfer-in entry as the field this checkbox makes the cursor
        ' stop on.
        Label5.Text = "TIN STOP ON EXP:->" & vbCr & "Check True The CheckBox To Stop On Expiry Column In T.In"
    End Sub

    Private Sub chkTinStopOnExp_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles chkTinStopOnExp.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub chkTinStopOnExp_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles chkTinStopOnExp.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub chkTinStopOnExp_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkTinStopOnExp.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub


    Private Sub Chktoautonetcalculation_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktoautonetcalculation.Enter
        On Error Resume Next
        ' This text maps checked to manual net-rate entry and unchecked to automatic calculation,
        ' one state per line after each vbCr.
        Label5.Text = "TOUT NET CALCULATION:->" & vbCr & "Check True The CheckBox For Manual Filup Net Rate During Tin. Entry." & vbCr & "Uncheck The CheckBox For Auto Calculate Net Rate During Tin. Entry."
    End Sub

    Private Sub Chktoautonetcalculation_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktoautonetcalculation.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktoautonetcalculation_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktoautonetcalculation.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktoautonetcalculation_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktoautonetcalculation.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub Chktoautoshowqtyf2_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktoautoshowqtyf2.Enter
        On Error Resume Next
        ' Checked shows the party's earlier records during Tout entry and unchecked hides them;
        ' each state has its own line.
        Label5.Text = "TOUT AUTO SHOW QTY F2:->" & vbCr & "Check True The CheckBox To Display Party Back Record During Tout Entry." & vbCr & "Uncheck The CheckBox For Not Show Party Back Record During Tout Entry."
    End Sub

    Private Sub Chktoautoshowqtyf2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktoautoshowqtyf2.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktoautoshowqtyf2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktoautoshowqtyf2.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktoautoshowqtyf2_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktoautoshowqtyf2.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub Chktodefaultcashcredittout_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktodefaultcashcredittout.Enter
        On Error Resume Next
        ' Here the two states pick the default invoice type, CASH when checked and CREDIT when
        ' unchecked, rather than a stop position.
        Label5.Text = "TSTOPONCASHCREDIT:->" & vbCr & "Check True The CheckBox To Show Bydefault CASH in Inv.Type in Tout Entry." & vbCr & "UnCheck The CheckBox To Show Bydefault CREDIT In Inv. Type in Tout Entry."
    End Sub

    Private Sub Chktodefaultcashcredittout_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktodefaultcashcredittout.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktodefaultcashcredittout_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktodefaultcashcredittout.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktodefaultcashcredittout_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktodefaultcashcredittout.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub Chktohotinfo_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktohotinfo.Enter
        On Error Resume Next
        ' The -1/0 wording tells the user whether the VVI menu master is displayed in Tout entry.
        Label5.Text = "TOUT HOT INFO:->" & vbCr & "(-1) FOR MASTER IN VVI MENU DISPLAY (0) FOR NO DISPLAY IN TOUT ENTRY."
    End Sub

    Private Sub Chktohotinfo_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktohotinfo.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktohotinfo_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktohotinfo.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktohotinfo_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktohotinfo.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub Chktopostinginaccount_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktopostinginaccount.Enter
        On Error Resume Next
        ' Account-side posting text for Tout entry; the report-side one follows, and each control
        ' clears Label5 on its own Leave.
        Label5.Text = "TOUT POSTING IN ACCOUNT:->" & vbCr & "Check The CheckBox True to Show Posting In Account Column In Tout Entry"
    End Sub

    Private Sub Chktopostinginaccount_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktopostinginaccount.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktopostinginaccount_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktopostinginaccount.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktopostinginaccount_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktopostinginaccount.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub Chktopostinginreport_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktopostinginreport.Enter
        On Error Resume Next
        ' Keeps the same sentence form as the account variant so the two read alike on screen.
        Label5.Text = "TOUT POSTING IN REPORT:->" & vbCr & "Check The CheckBox True to Show Posting In Report Column In Tout Entry"
    End Sub

    Private Sub Chktopostinginreport_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktopostinginreport.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktopostinginreport_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktopostinginreport.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktopostinginreport_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktopostinginreport.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub Chktoschemeautosale_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktoschemeautosale.Enter
        On Error Resume Next
        ' The two lines after the heading describe checked (scheme calculated automatically) and
        ' unchecked (not calculated).
        Label5.Text = "SCHEME AUTO SALE:->" & vbCr & "Check True The CheckBox For Auto Calculate Scheme During Sale Entry." & vbCr & "Uncheck The CheckBox For Not Calculate Scheme During Sale Entry"
    End Sub

    Private Sub Chktoschemeautosale_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktoschemeautosale.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktoschemeautosale_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktoschemeautosale.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Declared without a Handles clause. When wired, it switches SSTab1 to page index 2 each time
    ''' the checkbox gains focus, so the page holding the checkbox comes into view; any error from
    ''' the assignment is skipped.
    ''' </summary>
    Private Sub ChktoShowtoutsalesperson_GotFocus()
        On Error Resume Next
        SSTab1.SelectedIndex = 2
    End Sub

    ''' <summary>
    ''' Unbound like the other ByRef-style handlers: a caller must pass KeyCode and Shift, but only
    ''' eventArgs is handed to Keyb.
    ''' </summary>
    Private Sub ChktoShowtoutsalesperson_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short, ByVal eventArgs As KeyEventArgs)
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Forwards eventArgs to KeyF just as the bound KeyPress handlers do; KeyAscii does not take
    ''' part in the call.
    ''' </summary>
    Private Sub ChktoShowtoutsalesperson_KeyPress(ByRef KeyAscii As Short, ByVal eventArgs As KeyPressEventArgs)
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Pairs with Chktoschemeautosale_Enter above; the salesperson handlers between them do not
    ''' affect Label5.
    ''' </summary>
    Private Sub Chktoschemeautosale_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktoschemeautosale.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Chktostoponbatch has only key handlers, so Label5 keeps whatever another control left there.
    ''' </summary>
    Private Sub Chktostoponbatch_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktostoponbatch.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktostoponbatch_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktostoponbatch.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktostoponbatchtoprint_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktostoponbatchtoprint.Enter
        On Error Resume Next
        ' The help text names the Batch To Print column of Tout entry, the Tout counterpart of the
        ' sale-side batch text set by chkSBatch.
        Label5.Text = "TOUT STOP ON BATCH TO PRINT:->" & vbCr & "Check true The CheckBox To Stop On Batch To Print  Column in Tout Entry"
    End Sub

    Private Sub Chktostoponbatchtoprint_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktostoponbatchtoprint.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktostoponbatchtoprint_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktostoponbatchtoprint.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktostoponbatchtoprint_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktostoponbatchtoprint.Leave
        On Error Resume Next
        ' Clears the label set by Chktostoponbatchtoprint_Enter so this explanation does not
        ' linger on the next control.
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Chktostoponcashcredit gets keyboard handling only; the cash/credit explanation shown to the
    ''' user comes from Chktodefaultcashcredittout instead.
    ''' </summary>
    Private Sub Chktostoponcashcredit_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktostoponcashcredit.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktostoponcashcredit_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktostoponcashcredit.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktostoponextrafield_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktostoponextrafield.Enter
        On Error Resume Next
        ' The text speaks of showing the Extra Field column in Tout entry, even though the
        ' control's name says stop on.
        Label5.Text = "TOUT STOP ON EXTRA FIELD:->" & vbCr & "Check true The CheckBox To Show Extra Field Column in Tout Entry"
    End Sub

    Private Sub Chktostoponextrafield_KeyDown(ByVal eventSender As Object, ByVal eventArgs As KeyEventArgs) Handles Chktostoponextrafield.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

    Private Sub Chktostoponextrafield_KeyPress(ByVal eventSender As Object, ByVal eventArgs As KeyPressEventArgs) Handles Chktostoponextrafield.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Chktostoponextrafield_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Chktostoponextrafield.Leave
        On Error Resume Next
        ' Last Leave handler in the class; like all the others it restores Label5 to its empty
        ' resting state.
        Label5.Text = ""
    End Sub

End Class
