' Wires keyboard and focus events for the form's option checkboxes, combo boxes and one text box.
' Every KeyPress handler passes its KeyPressEventArgs to KeyF and every KeyDown handler passes its
' KeyEventArgs to Keyb, so key handling for all these controls is decided by those two shared
' routines rather than per control. Enter handlers write a multi-line help text for the focused
' parameter into Label5, which acts as one shared help panel, and the matching Leave handlers
' blank it again. CmbTDistStock alone enlarges Label5 and Shape1 and turns on scrolling in Frame16
' while it has focus, then restores the small size on Leave. Every handler begins with On Error
' Resume Next, so a failure inside it is ignored and the handler's remaining statements still run.
#Region " Imports "

Option Strict Off
Option Explicit On

Imports DateFormatDll.Module1
Imports VB = Microsoft.VisualBasic
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Management

#End Region

Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' KeyDown fires before KeyPress for the same keystroke, so Keyb sees the raw key code first.
    ''' That includes keys that never produce a character, such as arrows, Enter's key code or
    ''' function keys.
    ''' </summary>
    Private Sub ChkOpenOrderIfStockNill_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkOpenOrderIfStockNill.KeyDown
        ' Any exception thrown inside Keyb is swallowed here and the handler just ends. No message
        ' is shown and nothing is logged, so a fault in the shared routine shows only as a key
        ' that seems to do nothing.
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Character keys reach KeyF only after the KeyDown handler below has run. If Keyb sets
    ''' SuppressKeyPress on its KeyEventArgs, this event is not raised at all for that keystroke.
    ''' </summary>
    Private Sub ChkNotStopOnInvDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkNotStopOnInvDate.KeyPress
        On Error Resume Next
        ' KeyF receives the same event object the checkbox will act on afterwards. Whatever it
        ' sets, such as Handled or KeyChar, decides what the control does with the character.
        KeyF(e)
    End Sub

    Private Sub ChkNotStopOnInvDate_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkNotStopOnInvDate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Gaining focus replaces whatever help another control left in Label5. vbCr, a lone carriage
    ''' return, is the line break used in every help string here, giving a caption line followed by
    ''' one line per value.
    ''' </summary>
    Private Sub ChkLockInvNo_Enter(sender As Object, e As EventArgs) Handles ChkLockInvNo.Enter
        On Error Resume Next
        Label5.Text = "Lock Invoice Number :" & vbCr & "If LockInvNo=0 Then You Are Able To Edit Invoice Number." & vbCr & "If Value Of LockInvNo=1 Then You Are Not Able To Edit Invoice Number."
    End Sub

    ''' <summary>
    ''' Same KeyF/Keyb pairing as the other option controls, so the lock-invoice checkbox responds
    ''' to the keyboard exactly as the rest do.
    ''' </summary>
    Private Sub ChkLockInvNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkLockInvNo.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkLockInvNo_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkLockInvNo.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The leading underscore and numeric suffix are part of the field name this Handles clause
    ''' binds to. If the control is renamed, this clause must change with it or the class no longer
    ''' compiles.
    ''' </summary>
    Private Sub _ChkPartyPrintName_4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _ChkPartyPrintName_4.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub _ChkPartyPrintName_4_KeyDown(sender As Object, e As KeyEventArgs) Handles _ChkPartyPrintName_4.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The discount-lock checkbox forwards typed characters like its neighbours; only the shared
    ''' routine decides whether a character changes anything.
    ''' </summary>
    Private Sub ChkLockSaleDiscount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkLockSaleDiscount.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkLockSaleDiscount_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkLockSaleDiscount.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Two vbCr breaks split the text into three lines in Label5: the caption, the meaning of 0 and
    ''' the meaning of 1.
    ''' </summary>
    Private Sub ChkMrpChangeOnScheme_Enter(sender As Object, e As EventArgs) Handles ChkMrpChangeOnScheme.Enter
        On Error Resume Next
        Label5.Text = "Change Mrp According To Scheme :" & vbCr & "If MrpChangeOnScheme=0 Then Show Message For Change  MRP According To Scheme(Yes/No)." & vbCr & "If Value Of MrpChangeOnScheme=1 Then Show The Textbox For Change MRP According To Scheme."
    End Sub

    Private Sub ChkMrpChangeOnScheme_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkMrpChangeOnScheme.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkMrpChangeOnScheme_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkMrpChangeOnScheme.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' For a combo box, arrow keys change the selected item through the control's own key
    ''' processing and never raise KeyPress. KeyF therefore sees only the characters typed into the
    ''' combo, not item navigation.
    ''' </summary>
    Private Sub CmbCompareMrpNetRate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbCompareMrpNetRate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Key events for the create-product checkbox follow the common pattern: characters go to KeyF,
    ''' key codes go to Keyb.
    ''' </summary>
    Private Sub ChkCreateProdIfNotExist_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkCreateProdIfNotExist.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkCreateProdIfNotExist_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkCreateProdIfNotExist.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The Handles clause, not the method's name or position, ties this code to
    ''' ChkBatchWiseTaxplan. Any event whose signature matches could be added to the same clause.
    ''' </summary>
    Private Sub ChkBatchWiseTaxplan_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkBatchWiseTaxplan.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkBatchWiseTaxplan_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkBatchWiseTaxplan.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkGroupWiseGross_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkGroupWiseGross.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkGroupWiseGross_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkGroupWiseGross.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkMonthWiseQty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkMonthWiseQty.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkMonthWiseQty_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkMonthWiseQty.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Like the other combos here, CmbLastInvGross forwards only KeyPress to the shared routine.
    ''' </summary>
    Private Sub CmbLastInvGross_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbLastInvGross.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowOrdShift_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowOrdShift.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowOrdShift_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkShowOrdShift.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' A failure in KeyF is hidden by Resume Next here just as in every other handler, so the key
    ''' is simply treated as processed by whatever ran before the error.
    ''' </summary>
    Private Sub ChkBlockInvoiceIfNoVatFound_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkBlockInvoiceIfNoVatFound.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkBlockInvoiceIfNoVatFound_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkBlockInvoiceIfNoVatFound.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkShowAllOrderInSale_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowAllOrderInSale.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowAllOrderInSale_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkShowAllOrderInSale.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkSaleShowPartyMessage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkSaleShowPartyMessage.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkSaleShowPartyMessage_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkSaleShowPartyMessage.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Monthly-gross combo: typed characters go to KeyF; there is no help text attached to its
    ''' focus events here.
    ''' </summary>
    Private Sub CmbUseMonthlyGross_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbUseMonthlyGross.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub CmbShowPendingOrder_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbShowPendingOrder.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' The sale-form-style combo is lowercase-prefixed (cmb rather than Cmb); the Handles clause
    ''' must match that spelling exactly as the field is declared.
    ''' </summary>
    Private Sub cmbSaleFormStyle_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbSaleFormStyle.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkNoMissingInvonClient_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkNoMissingInvonClient.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkNoMissingInvonClient_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkNoMissingInvonClient.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkRaiseJournalInSale_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkRaiseJournalInSale.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkRaiseJournalInSale_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkRaiseJournalInSale.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The text box uses the same pair of routines as the checkboxes. Whatever KeyF does with
    ''' e.KeyChar also applies to typed text here, and setting Handled would keep the character out
    ''' of the box.
    ''' </summary>
    Private Sub txtOprParty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtOprParty.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' In a text box, Keyb sees editing keys such as Delete and the arrows, which never reach KeyF.
    ''' </summary>
    Private Sub txtOprParty_KeyDown(sender As Object, e As KeyEventArgs) Handles txtOprParty.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' When focus moves away, the background always returns to white, whatever colour the box had
    ''' while it was being edited.
    ''' </summary>
    Private Sub txtOprParty_Leave(sender As Object, e As EventArgs) Handles txtOprParty.Leave
        On Error Resume Next
        txtOprParty.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' The pending-quotation checkbox is wired to the same shared key routines as the other sale
    ''' options.
    ''' </summary>
    Private Sub ChkShowPendingQuotation_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowPendingQuotation.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowPendingQuotation_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkShowPendingQuotation.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkShowPackinSaleCtrlE_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowPackinSaleCtrlE.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowPackinSaleCtrlE_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkShowPackinSaleCtrlE.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The run of stop-on checkboxes that follows (MRP, rate, discount, sale amount) is wired
    ''' identically. Any difference in their keyboard behaviour has to come from KeyF and Keyb, not
    ''' from these handlers.
    ''' </summary>
    Private Sub ChkSaleMrpStop_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkSaleMrpStop.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkSaleMrpStop_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkSaleMrpStop.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkStopOnRate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkStopOnRate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkStopOnRate_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkStopOnRate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkStopOnDiscount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkStopOnDiscount.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkStopOnDiscount_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkStopOnDiscount.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkStopOnSaleAmount_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkStopOnSaleAmount.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkStopOnSaleAmount_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkStopOnSaleAmount.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' HSN combo: only typed characters are forwarded, via KeyF.
    ''' </summary>
    Private Sub CmbAskForEmptyHSN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbAskForEmptyHSN.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' The auto-update-rate combo follows the combo pattern: a KeyPress forward to KeyF and no
    ''' focus handlers.
    ''' </summary>
    Private Sub CmbSaleAutoUpdateRate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbSaleAutoUpdateRate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkBaseRateOnTaxChange_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkBaseRateOnTaxChange.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkBaseRateOnTaxChange_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkBaseRateOnTaxChange.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkBatchToPrintMDisc_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkBatchToPrintMDisc.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkBatchToPrintMDisc_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkBatchToPrintMDisc.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkMargineOnSaleValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkMargineOnSaleValue.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkMargineOnSaleValue_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkMargineOnSaleValue.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The sale MRP-lock combo forwards typed characters only. Its pack and transfer-out
    ''' counterparts further down also show help text on Enter.
    ''' </summary>
    Private Sub CmbSaleMrpLock_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbSaleMrpLock.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub CmbShowCreditProd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbShowCreditProd.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub _ChkPartyPrintName_2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _ChkPartyPrintName_2.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub _ChkPartyPrintName_2_KeyDown(sender As Object, e As KeyEventArgs) Handles _ChkPartyPrintName_2.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The suffix _3 is part of the control's field name; the handler binds to that one field
    ''' alone.
    ''' </summary>
    Private Sub _cmbDistLock_3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _cmbDistLock_3.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkNoFreeIfSchemeDelete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkNoFreeIfSchemeDelete.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkNoFreeIfSchemeDelete_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkNoFreeIfSchemeDelete.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkCheckAppChar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkCheckAppChar.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkCheckAppChar_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkCheckAppChar.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Gives the packing-slip batch-character option three lines of help. The Leave handler below
    ''' blanks Label5 again.
    ''' </summary>
    Private Sub ChkCheckAppChar_Enter(sender As Object, e As EventArgs) Handles ChkCheckAppChar.Enter
        On Error Resume Next
        Label5.Text = "Check Batch Character In Packing For Conversion :" & vbCr & "If CheckAppChar=0 Then It Will Not Check Character Define AppChar Parameter In Packing Slip." & vbCr & "If Value Of  CheckAppChar=1 Then It Will Check Character Define AppChar Parameter In Packing Slip."
    End Sub

    ''' <summary>
    ''' Blanking on Leave keeps this help from staying on screen beside a control it does not
    ''' describe.
    ''' </summary>
    Private Sub ChkCheckAppChar_Leave(sender As Object, e As EventArgs) Handles ChkCheckAppChar.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' The help for this checkbox is worded in True/False rather than 0/1, matching a checkbox's
    ''' checked state.
    ''' </summary>
    Private Sub ChkAppDefBillSlip_Enter(sender As Object, e As EventArgs) Handles ChkAppDefBillSlip.Enter
        On Error Resume Next
        Label5.Text = "Defaut Option For Sale Challan Product To Bill :" & vbCr & "If AppDefBillSlip= False The CheckBox Then Default Sale Challan Will Not Converted In Sale." & vbCr & "If AppDefBillSlip= True The CheckBox Then Default Sale Challan Will Converted In Sale."
    End Sub

    Private Sub ChkAppDefBillSlip_Leave(sender As Object, e As EventArgs) Handles ChkAppDefBillSlip.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkAppAutoConversion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkAppAutoConversion.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkAppAutoConversion_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkAppAutoConversion.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' This help documents -1 and 0 rather than 1 and 0. In VB, True converts to the integer -1, so
    ''' -1 is the numeric form of a checked state.
    ''' </summary>
    Private Sub ChkAppAutoConversion_Enter(sender As Object, e As EventArgs) Handles ChkAppAutoConversion.Enter
        On Error Resume Next
        Label5.Text = "Allow Auto Conversion To Sale/Tout :" & vbCr & "(-1) FOR AUTO CONVERT FOR BILL DURING PACKING CHALLAN/SLIP (0) FOR NO CON."
    End Sub

    Private Sub ChkPackShowPartyMessage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkPackShowPartyMessage.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkPackShowPartyMessage_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkPackShowPartyMessage.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Same party-message help as the transfer-out and purchase versions further down, with the
    ''' parameter name changed.
    ''' </summary>
    Private Sub ChkPackShowPartyMessage_Enter(sender As Object, e As EventArgs) Handles ChkPackShowPartyMessage.Enter
        On Error Resume Next
        Label5.Text = "Show Party Message From Message Remarks :" & vbCr & "If PackShowPartyMessage=0 Then Message Setted For The Party Will Not Be Displayed." & vbCr & "If Value Of PackShowPartyMessage=1 Then Message Setted For The Party Will Be Displayed."
    End Sub

    ''' <summary>
    ''' Declared after the PackShowPartyMessage handlers, but the Handles clause binds it to
    ''' ChkAppAutoConversion, so its position in the class has no effect.
    ''' </summary>
    Private Sub ChkAppAutoConversion_Leave(sender As Object, e As EventArgs) Handles ChkAppAutoConversion.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkPackShowPartyMessage_Leave(sender As Object, e As EventArgs) Handles ChkPackShowPartyMessage.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkPackMrpStop_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkPackMrpStop.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkPackMrpStop_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkPackMrpStop.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Stop-on-MRP help for packing; ChkToutMrpStop_Enter shows the transfer-out equivalent.
    ''' </summary>
    Private Sub ChkPackMrpStop_Enter(sender As Object, e As EventArgs) Handles ChkPackMrpStop.Enter
        On Error Resume Next
        Label5.Text = "Stop On Mrp :" & vbCr & "If PackMrpStop=0 Then Cursor Will Not Stop On Mrp In Packing Slip." & vbCr & "If Value Of PackMrpStop=1 Then Cursor Will Stop On Mrp In  Packing Slip."
    End Sub

    Private Sub ChkPackMrpStop_Leave(sender As Object, e As EventArgs) Handles ChkPackMrpStop.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub CmbPackMrplock_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbPackMrplock.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Four lines in Label5: the caption, then one line each for values 0, 1 and 2, from no lock to
    ''' a lock for every user type.
    ''' </summary>
    Private Sub CmbPackMrplock_Enter(sender As Object, e As EventArgs) Handles CmbPackMrplock.Enter
        On Error Resume Next
        Label5.Text = "Mrp lock :" & vbCr & "If PackMrplock=0 Then Mrp Will Work As Usual." & vbCr & "If Value Of PackMrplock=1 Then Mrp Will Be Locked For Manager And Operator Type User." & vbCr & "If Value Of PackMrplock=2 Then  Mrp Will Be Locked For All Type."
    End Sub

    Private Sub CmbPackMrplock_Leave(sender As Object, e As EventArgs) Handles CmbPackMrplock.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Unlike CmbTDistStock and the purchase combos, this handler does not call SelectAll, so any
    ''' existing text is not selected on entry.
    ''' </summary>
    Private Sub CmbDefaultCashCreditTout_Enter(sender As Object, e As EventArgs) Handles CmbDefaultCashCreditTout.Enter
        On Error Resume Next
        Label5.Text = "Default Trans. Type(Cash/Credit) :" & vbCr & "If DefaultCashCreditTout=0 Then To Show Bydefault 'CREDIT' In Inv. Type in Tout Entry." & vbCr & "If Value Of DefaultCashCreditTout=1 Then To Show Bydefault 'CASH' in Inv.Type in Tout Entry."
    End Sub

    Private Sub CmbDefaultCashCreditTout_Leave(sender As Object, e As EventArgs) Handles CmbDefaultCashCreditTout.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub CmbDefaultCashCreditTout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbDefaultCashCreditTout.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' The transfer-out stop-on-date checkbox uses the common key forwarding plus a help/blank pair
    ''' on Enter and Leave.
    ''' </summary>
    Private Sub ChkToutStopOnDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkToutStopOnDate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkToutStopOnDate_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkToutStopOnDate.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkToutStopOnDate_Enter(sender As Object, e As EventArgs) Handles ChkToutStopOnDate.Enter
        On Error Resume Next
        Label5.Text = "Stop On InvDate For Tout :" & vbCr & "If ToutStopOnDate=0 Then Cursor Will Not Stop On Inv Date In Transfer Out." & vbCr & "If Value Of ToutStopOnDate=1 Then Cursor Will Stop On Inv Date In  Transfer Out."
    End Sub

    Private Sub ChkToutStopOnDate_Leave(sender As Object, e As EventArgs) Handles ChkToutStopOnDate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' The help wording matches ChkPackShowPartyMessage_Enter; keep the two in step if either
    ''' changes.
    ''' </summary>
    Private Sub ChkToutShowPartyMessage_Enter(sender As Object, e As EventArgs) Handles ChkToutShowPartyMessage.Enter
        On Error Resume Next
        Label5.Text = "Show Party Message From Message And Remarks :" & vbCr & "If ToutShowPartyMessage=0 Then Message Setted For The Party Will Not Be Displayed." & vbCr & "If Value Of ToutShowPartyMessage=1 Then Message Setted For The Party Will Be Displayed."
    End Sub

    Private Sub ChkToutShowPartyMessage_Leave(sender As Object, e As EventArgs) Handles ChkToutShowPartyMessage.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkToutShowPartyMessage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkToutShowPartyMessage.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkToutShowPartyMessage_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkToutShowPartyMessage.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' KeyDown is declared before KeyPress here, but the event order at run time stays KeyDown
    ''' first, then KeyPress.
    ''' </summary>
    Private Sub ChkRaiseJournalInTout_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkRaiseJournalInTout.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkRaiseJournalInTout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkRaiseJournalInTout.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkRaiseJournalInTout_Enter(sender As Object, e As EventArgs) Handles ChkRaiseJournalInTout.Enter
        On Error Resume Next
        Label5.Text = "Tout Save In Negative :" & vbCr & "If RaiseJournalInTout=0 Then It Will Work As Usual." & vbCr & "If  Value Of RaiseJournalInTout=0 Then It Will Take Refund Amount If Return Amount Is Greater  Than The Invoice Amount And This Refund Amount Will Be Added In New Journal."
    End Sub

    Private Sub ChkRaiseJournalInTout_Leave(sender As Object, e As EventArgs) Handles ChkRaiseJournalInTout.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' The transfer-out MRP stop checkbox forwards keys and shows help like its packing
    ''' counterpart.
    ''' </summary>
    Private Sub ChkToutMrpStop_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkToutMrpStop.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkToutMrpStop_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkToutMrpStop.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkToutMrpStop_Enter(sender As Object, e As EventArgs) Handles ChkToutMrpStop.Enter
        On Error Resume Next
        Label5.Text = "Stop On Mrp :" & vbCr & "If ToutMrpStop=0 Then Cursor Will Not Stop On Mrp In Transfer Out." & vbCr & "If Value Of ToutMrpStop=1 Then Cursor Will Stop On Mrp In  Transfer Out. "
    End Sub

    Private Sub ChkToutMrpStop_Leave(sender As Object, e As EventArgs) Handles ChkToutMrpStop.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkStopOnRsDisInTout_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkStopOnRsDisInTout.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkStopOnRsDisInTout_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkStopOnRsDisInTout.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The help string has double spaces after '=0' and 'Invisible'; Label5 shows them as typed.
    ''' </summary>
    Private Sub ChkStopOnRsDisInTout_Enter(sender As Object, e As EventArgs) Handles ChkStopOnRsDisInTout.Enter
        On Error Resume Next
        Label5.Text = "Stop On Rs Discount :" & vbCr & "If StopOnRsDisInTout=0  Then Rs Qty Dis(rs), Dis(amt) Will Be Invisible  On Sale Entry." & vbCr & "If Value Of StopOnRsDisInTout=1 Then It Will Be Visible To Work."
    End Sub

    Private Sub ChkStopOnRsDisInTout_Leave(sender As Object, e As EventArgs) Handles ChkStopOnRsDisInTout.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub cmbToutMrpLock_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbToutMrpLock.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Mirrors CmbPackMrplock_Enter for transfer out, with the same three values 0 to 2.
    ''' </summary>
    Private Sub cmbToutMrpLock_Enter(sender As Object, e As EventArgs) Handles cmbToutMrpLock.Enter
        On Error Resume Next
        Label5.Text = "Mrp Lock :" & vbCr & "If ToutMrpLock=0 Then Mrp Will Work As Usual." & vbCr & "If Value Of ToutMrpLock=1 Then Mrp Will Be Locked For Manager And Operator Type User." & vbCr & "If Value Of ToutMrpLock=2 Then  Mrp Will Be Locked For All Type."
    End Sub

    Private Sub cmbToutMrpLock_Leave(sender As Object, e As EventArgs) Handles cmbToutMrpLock.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkExpToPrint_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkExpToPrint.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkExpToPrint_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkExpToPrint.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' This help uses 0 for hide and -1 for show, the same True-as-minus-one convention as
    ''' ChkAppAutoConversion.
    ''' </summary>
    Private Sub ChkExpToPrint_Enter(sender As Object, e As EventArgs) Handles ChkExpToPrint.Enter
        On Error Resume Next
        Label5.Text = "ExpToPrint Object Hide/Show :" & vbCr & "If ExpToPrint=0 Then Hide The Exptoprint Textbox In Transfer Out." & vbCr & "If Value Of ExpToPrint=-1 Then Show The ExpToPrint TextBox In  Transfer Out."
    End Sub

    Private Sub ChkExpToPrint_Leave(sender As Object, e As EventArgs) Handles ChkExpToPrint.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub CmbTDistStock_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbTDistStock.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' The batch-display help is far longer than the others, so this handler resizes the shared
    ''' help panel before filling it, and CmbTDistStock_Leave undoes the resize.
    ''' </summary>
    Private Sub CmbTDistStock_Enter(sender As Object, e As EventArgs) Handles CmbTDistStock.Enter
        On Error Resume Next
        ' Selecting the current text means the first typed character replaces the whole value
        ' instead of being inserted next to it.
        CmbTDistStock.SelectAll()
        ' Grows the panel from the 991x95 size restored on Leave to 980x229: 134 pixels taller and
        ' 11 narrower. This gives room for the fourteen lines below, the caption plus thirteen
        ' value lines.
        Label5.Size = New Size(980, 229)
        ' Shape1 takes the same size as Label5, so the two stay aligned while the panel is
        ' enlarged.
        Shape1.Size = New Size(980, 229)
        ' With AutoScroll on, Frame16 shows scroll bars if the enlarged label extends past its
        ' visible area, so the lower value lines can still be reached.
        Frame16.AutoScroll = True

        ' The listed values run 0 to 8 and then 11 to 14; 9 and 10 do not appear in the help.
        Label5.Text = "Batch Display Condition :" & vbCr & "If TDistStock=1 Then It Will Show All Batch." & vbCr & "If Value Of TDistStock=2 Then It Will Show Only Stock Batch." & vbCr & "If TDistStock=0 Then It Will Show All Batch With All Stock Fields." & vbCr & "If Value Of TDistStock=3 Then It Will Show All Batch Entdate With Accending Order." & vbCr & "If Value Of TDistStock=4 Then It Will Show Only Stock Batch Entdate With Accending Order." & vbCr & "If Value Of TDistStock=5 Then It Will Show All Batch Entdate With Decending Order." & vbCr & "If Value Of TDistStock=6 Then It Will Show Only Stock Batch Entdate With Decending Order." & vbCr & "If Value Of TDistStock=7 Then It Will Show All Batch Expdate With Accending Order." & vbCr & "If Value Of TDistStock=8 Then It Will Show Only Stock Batch Expdate With Accending Order." & vbCr & "If Value Of TDistStock=11 Then It Will Show All Batch Wise Accending Order." & vbCr & "If Value Of TDistStock=12 Then It Will Show Only Stock Batch Wise Accending Order." & vbCr & "If Value Of TDistStock=13 Then It Will Show All Without Expiry Batch." & vbCr & "If Value Of TDistStock=14 Then It Will Show Positive Stock Without Expiry."
    End Sub

    Private Sub CmbTDistStock_Leave(sender As Object, e As EventArgs) Handles CmbTDistStock.Leave
        On Error Resume Next
        ' The text is blanked before the resize, so the long help never appears in the shrunken
        ' panel.
        Label5.Text = ""
        ' This hard-codes 991x95 as the normal panel size. If Label5's designed size changes, this
        ' number must change too, or the panel snaps to this size after the first visit to
        ' CmbTDistStock.
        Label5.Size = New Size(991, 95)
        Shape1.Size = New Size(991, 95)
        ' Scrolling is turned off once the panel is back to its small size.
        Frame16.AutoScroll = False
    End Sub

    Private Sub CmbLockInvnoPur_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbLockInvnoPur.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Both lines that mention 3 count it as covering purchase and transfer in together. In the
    ''' help's scheme, 1 = purchase, 2 = transfer in and 3 = 1 + 2 = both.
    ''' </summary>
    Private Sub CmbLockInvnoPur_Enter(sender As Object, e As EventArgs) Handles CmbLockInvnoPur.Enter
        On Error Resume Next
        ' As with CmbTDistStock, the whole current value is selected so a single keystroke
        ' replaces it.
        CmbLockInvnoPur.SelectAll()
        Label5.Text = "Lock Invno Purchase/Transfer In :" & vbCr & "If LockInvnoPur=0 Then Bill No Will Not Be Lock In Purchase/Transferin Entry." & vbCr & "If Value Of LockInvnoPur=1 Or 3 Then Bill No Will  Be Lock In Purchase Entry If Sale Invlock Is True." & vbCr & "If Value Of LockInvnoPur=2 Or 3 Then Bill No Will  Be Lock In Transfer In Entry If Sale Invlock Is True."
    End Sub

    Private Sub CmbLockInvnoPur_Leave(sender As Object, e As EventArgs) Handles CmbLockInvnoPur.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Purchase-side version of the party-message help; the Leave handler below blanks it.
    ''' </summary>
    Private Sub ChkPurShowPartyMessage_Enter(sender As Object, e As EventArgs) Handles ChkPurShowPartyMessage.Enter
        On Error Resume Next
        Label5.Text = "Show Party Message From Message And Remarks :" & vbCr & "If PurShowPartyMessage=0 Then Message Setted For The Party Will Not Be Displayed." & vbCr & "If Value Of PurShowPartyMessage=1 Then Message Setted For The Party Will Be Displayed."
    End Sub

    Private Sub ChkPurShowPartyMessage_Leave(sender As Object, e As EventArgs) Handles ChkPurShowPartyMessage.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkPurShowPartyMessage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkPurShowPartyMessage.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkPurShowPartyMessage_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkPurShowPartyMessage.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The purchase default uses values 1 and 2 for cash and credit, whereas
    ''' CmbDefaultCashCreditTout's help uses 0 and 1.
    ''' </summary>
    Private Sub CmbDefaultCashCreditPur_Enter(sender As Object, e As EventArgs) Handles CmbDefaultCashCreditPur.Enter
        On Error Resume Next
        ' Selecting the text on entry lets a single typed digit overwrite the stored choice.
        CmbDefaultCashCreditPur.SelectAll()
        Label5.Text = "Default InvType(Cash/Credit) :" & vbCr & "If DefaultCashCreditPur=1  Then It Will Be Show Cash On Pur. Type In Purchase Entry." & vbCr & "If Value Of DefaultCashCreditPur=2  Then It Will Be Show Credit On Pur. Type In Purchase Entry."
    End Sub

    Private Sub CmbDefaultCashCreditPur_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbDefaultCashCreditPur.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub CmbDefaultCashCreditPur_Leave(sender As Object, e As EventArgs) Handles CmbDefaultCashCreditPur.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' The auto-adjustment checkbox forwards keys to the same two shared routines as every other
    ''' option.
    ''' </summary>
    Private Sub ChkShowAdj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowAdj.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowAdj_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkShowAdj.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The help makes the button depend on two settings together: ShowAdj = 1 and Fieldvalue3 = 1.
    ''' With ShowAdj = 0 the button is not shown, whatever Fieldvalue3 holds.
    ''' </summary>
    Private Sub ChkShowAdj_Enter(sender As Object, e As EventArgs) Handles ChkShowAdj.Enter
        On Error Resume Next
        Label5.Text = "Show Auto Adjustment Button :" & vbCr & "If ShowAdj=0 Then Adjustment Button Will Not Show In Purchase Entry." & vbCr & "If Value Of ShowAdj=1  And Fieldvalue3 = 1 Then Adjustment Button Will Show Automatically In Purchase Entry."
    End Sub

End Class
