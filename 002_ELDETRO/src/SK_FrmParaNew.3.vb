' Shows a short help text for each option checkbox of this settings form while it has focus, and
' sends every key event from those boxes to shared helpers. Enter handlers write a heading and
' explanation into Label5, Leave handlers blank it, and KeyDown and KeyPress handlers pass their
' event arguments to Keyb and KeyF in DateFormatDll.Module1. Label5 is the only state the handlers
' share, so it holds the text of the last Enter unless a later Leave has cleared it. This depends
' on Windows Forms raising the outgoing control's Leave before the incoming control's Enter; in
' the other order each new text would be wiped at once.
Imports CrystalDecisions.CrystalReports.Engine
Imports Newtonsoft.Json
Imports System.Drawing.Printing
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Word
Imports System.Management

Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised whenever focus lands on the box, whether by Tab, mouse or code, so the help appears
    ''' however the user arrives; it does not depend on the box's Checked value.
    ''' </summary>
    Private Sub ChkChallanshowbillslipoption_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkChallanshowbillslipoption.Enter
        ' With On Error Resume Next a runtime error skips to the next statement; here a failed
        ' assignment leaves Label5 with its earlier text instead of raising an exception to the
        ' form.
        On Error Resume Next
        ' vbCr, a carriage return, separates the heading ending in ':->' from the sentence below
        ' it; most Enter handlers on this form use this heading-then-explanation layout.
        Label5.Text = "CHALLAN SHOW BILL SLIP OPTION:->" & vbCr & "Check True The CheckBox To Dislay BillSlip in  Purchase Challan Entry"
    End Sub
    ''' <summary>
    ''' The KeyEventArgs object raised by the control goes to Keyb as is, so whatever Keyb does with
    ''' it applies to this box's key handling exactly as it does for every other box here.
    ''' </summary>
    Private Sub ChkChallanshowbillslipoption_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkChallanshowbillslipoption.KeyDown
        On Error Resume Next
        ' Keyb is called from every KeyDown handler on the form, so a change in it alters keyboard
        ' behaviour for all these boxes at once.
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' KeyPress supplies a KeyPressEventArgs, which carries the typed character rather than a key
    ''' code and modifiers, hence the separate helper KeyF instead of Keyb.
    ''' </summary>
    Private Sub ChkChallanshowbillslipoption_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkChallanshowbillslipoption.KeyPress
        On Error Resume Next
        ' KeyF is likewise shared by every KeyPress handler here, so typed characters are treated
        ' the same on all option boxes.
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Leave runs as focus moves away; blanking the text stops this box's help from staying on
    ''' screen beside a control that sets no help of its own.
    ''' </summary>
    Private Sub ChkChallanshowbillslipoption_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkChallanshowbillslipoption.Leave
        On Error Resume Next
        ' An empty string is written rather than hiding the label, so the next Enter handler only
        ' has to overwrite Text.
        Label5.Text = ""
    End Sub
    Private Sub Chkcomboascdec_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkcomboascdec.Enter
        On Error Resume Next
        ' One message covers both states, checked for ascending order and unchecked for
        ' descending, so the text is right whatever the box currently holds.
        Label5.Text = "COMBOASCDSC:->" & vbCr & "IF YOU CHECK TRUE THE CHECKBOX THEN RECORD SHOW IN ASCENDING ORDER IN ALL ENTRY." & vbCr & "IF YOU UNCHECKED THE CHECKBOX THEN RECORD SHOW IN DECENDING ORDER IN ALL ENTRY."
    End Sub
    Private Sub Chkcomboascdec_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkcomboascdec.KeyDown
        On Error Resume Next
        ' Same forwarding as every KeyDown handler; nothing specific to sort order happens on a
        ' key press.
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Chkcomboascdec_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkcomboascdec.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Chkcomboascdec_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkcomboascdec.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Unlike its neighbours, this Enter handler writes no help text.
    ''' </summary>
    Private Sub ChkCustomHeadReport_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkCustomHeadReport.Enter
        ' Only the error setting is present, so focusing this box leaves Label5 as it was;
        ' arriving from a box whose Leave just ran, that means a blank label.
        On Error Resume Next

    End Sub
    ''' <summary>
    ''' Keys still go through Keyb even though the box shows no help, so its keyboard behaviour
    ''' matches the other option boxes.
    ''' </summary>
    Private Sub ChkCustomHeadReport_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkCustomHeadReport.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkCustomHeadReport_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkCustomHeadReport.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Chkdefaultmboxcancel_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkdefaultmboxcancel.Enter
        On Error Resume Next
        ' Per the text, a checked box makes Cancel the preselected choice in message boxes across
        ' all entry screens; the handler only displays this and never reads Checked.
        Label5.Text = "DEFAULT MBOX CANCEL:->" & vbCr & "IF YOU CHECK TRUE THE CHECKBOX THEN ALL ENTRY MESSAGE BOX DEFAULT SELECT FOR CANCEL COLUMN"
    End Sub
    Private Sub Chkdefaultmboxcancel_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkdefaultmboxcancel.KeyDown
        On Error Resume Next
        ' Forwarded like the rest; the cancel-default option has no key handling of its own.
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Chkdefaultmboxcancel_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkdefaultmboxcancel.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Chkdefaultmboxcancel_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkdefaultmboxcancel.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub chkDefCcredit_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDefCcredit.Enter
        On Error Resume Next
        ' Checked stands for CASH and unchecked for CREDIT as the default invoice type; two vbCr
        ' breaks give a three-line label, the heading then one line per state.
        Label5.Text = "DEFAULT CASH CREDIT:->" & vbCr & "Check True The Checkbox For bydefault CASH in Inv.Type." & vbCr & "Uncheck The CheckBox For Bydefault CREDIT in Inv.Type."
    End Sub
    Private Sub chkDefCcredit_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkDefCcredit.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkDefCcredit_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkDefCcredit.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkDefCcredit_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDefCcredit.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub Chkdiffmarginamount_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkdiffmarginamount.Enter
        On Error Resume Next
        ' First of three VVI texts (margin amount, MRP to trade rate, sale net to purchase net)
        ' that share the wording 'For VVI MENU During Sale Entry' and differ only in the value
        ' named.
        Label5.Text = "VVI MARGIN AMOUNT:->" & vbCr & "Check True The CheckBox To Display MARGIN AMOUNT  For VVI MENU During Sale Entry."
    End Sub
    Private Sub Chkdiffmarginamount_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkdiffmarginamount.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Chkdiffmarginamount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkdiffmarginamount.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Chkdiffmarginamount_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkdiffmarginamount.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub chkDiffMrpTrade_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDiffMrpTrade.Enter
        On Error Resume Next
        ' Same pattern as the margin text above, here naming the MRP to trade rate difference.
        Label5.Text = "VVI DIFF MRP TO TRADE:->" & vbCr & "Check True The CheckBox To Display MRP TO TRADERATE  For VVI MENU During Sale Entry."
    End Sub
    Private Sub chkDiffMrpTrade_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkDiffMrpTrade.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkDiffMrpTrade_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkDiffMrpTrade.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkDiffMrpTrade_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDiffMrpTrade.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub chkDifSaleNetPurNet_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDifSaleNetPurNet.Enter
        On Error Resume Next
        ' Third VVI text; its Leave handler below clears the label just as the other two do.
        Label5.Text = "VVI DIFF SALENET TO PURCHASENET:->" & vbCr & "Check True The CheckBox To Display SALENET TO PURCHASENET  For VVI MENU During Sale Entry."
    End Sub
    Private Sub chkDifSaleNetPurNet_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkDifSaleNetPurNet.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkDifSaleNetPurNet_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkDifSaleNetPurNet.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkDifSaleNetPurNet_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDifSaleNetPurNet.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub chkDisTotal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDisTotal.Enter
        On Error Resume Next
        ' The -1 here is the Visual Basic numeric value of True (CInt(True) is -1, CInt(False) is
        ' 0), so '(-1)' reads as 'checked'; the HOT INFO, STOPONORDERQTY, PAGE EJECT and P AUTO
        ' NET texts use the same convention.
        Label5.Text = "DISCOUNT ON TOTAL:->" & vbCr & "BILL SETTING IN THREE DISCOUNT CALL FOR (-1)."
    End Sub
    Private Sub chkDisTotal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkDisTotal.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkDisTotal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkDisTotal.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkDisTotal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDisTotal.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Key routing is wired but no Enter text, so the help area stays as the previous control's
    ''' Leave left it while this box has focus.
    ''' </summary>
    Private Sub chkdiststoponscheme_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkdiststoponscheme.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkdiststoponscheme_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkdiststoponscheme.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkFree_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFree.Enter
        On Error Resume Next
        ' The stop-on texts here (FREE, Master Tax and RPL for sale, rate and expiry for purchase)
        ' each describe whether entry stops on one particular column.
        Label5.Text = "STOP ON FREE:->" & vbCr & "Check true the Checkbox for Stop On FREE Column in Sale Entry"
    End Sub
    Private Sub chkFree_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkFree.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkFree_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkFree.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkFree_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkFree.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub Chkfreecalculationinfraction_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkfreecalculationinfraction.Enter
        On Error Resume Next
        ' Three-line text: the heading, the checked case where free quantity is calculated in
        ' fractions, and the unchecked case where it is not.
        Label5.Text = "FREE CALCULATION IN FRACTION:->" & vbCr & "IF YOU CHECK TRUE THE CHECKBOX THEN FREE QTY CALCULATE IN FRACTION." & vbCr & "IF YOU UNCHECK THE CHECKBOX THEN FREE QTY NOT  CALCULATE IN FRACTION."
    End Sub
    Private Sub Chkfreecalculationinfraction_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkfreecalculationinfraction.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Chkfreecalculationinfraction_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkfreecalculationinfraction.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Chkfreecalculationinfraction_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkfreecalculationinfraction.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkGodNegative_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkGodNegative.Enter
        On Error Resume Next
        ' This godown-wise text differs from chknegativebilling_Enter, whose text speaks of
        ' selling zero-stock products without any mention of godowns.
        Label5.Text = "GOD NEGATIVE:->" & vbCr & "CHECK TRUE THE CHECKBOX TO ALLOW NEGATIVE BILLING GODOWN WISE." & vbCr & "UNCHECK THE CHECK BOX TO STOP NEGATIVE BILLING GODOWN WISE "
    End Sub
    Private Sub ChkGodNegative_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkGodNegative.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkGodNegative_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkGodNegative.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkGodNegative_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkGodNegative.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkGodown_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkGodown.Enter
        On Error Resume Next
        ' Per the text, the box decides whether the godown name is shown in all entry sections;
        ' both states are spelled out on separate lines.
        Label5.Text = "GODOWN:->" & vbCr & "CHECK TRUE THE CHECKBOX TO SHOW THE GODOWN NAME IN ALL ENTRY SECTION." & vbCr & "UNCHECK THE CHECKBOX FOR NOT SHOW THE GODOWN NAME IN ENTRY SECTION"
    End Sub
    Private Sub ChkGodown_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkGodown.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkGodown_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkGodown.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkGodown_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkGodown.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub chkHotInfo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHotInfo.Enter
        On Error Resume Next
        ' Here -1 means the master display in the VVI menu and 0 means nothing is displayed during
        ' sale entry.
        Label5.Text = "HOT INFO:->" & vbCr & "(-1) FOR MASTER IN VVI MENU DISPLAY (0) FOR NO DISPLAY IN SALE ENTRY."
    End Sub
    Private Sub chkHotInfo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkHotInfo.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkHotInfo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkHotInfo.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkHotInfo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkHotInfo.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkInvoiceFormatSelection_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkInvoiceFormatSelection.Enter
        On Error Resume Next
        ' A single line under the heading; per the text, checking the box offers the invoice
        ' format choice.
        Label5.Text = "INVOICE FORMATE SELECTION:->" & vbCr & "CHECK TRUE THE CHECKBOX FOR SHOW INVOICE FORMAT SELECTION."
    End Sub
    Private Sub ChkInvoiceFormatSelection_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkInvoiceFormatSelection.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkInvoiceFormatSelection_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkInvoiceFormatSelection.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkInvoiceFormatSelection_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkInvoiceFormatSelection.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Chkmasterlock, like ChkMultiuser, ChkNonmovingProduct, ChkSetfocusoninvno,
    ''' chkdiststoponscheme and ChkPurStoponrate, has only key handlers here, so none of them
    ''' changes Label5.
    ''' </summary>
    Private Sub Chkmasterlock_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkmasterlock.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Chkmasterlock_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkmasterlock.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkmessageboxonschemeRNI_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkmessageboxonschemeRNI.Enter
        On Error Resume Next
        ' Per the text, checking the box makes a message appear for schemes.
        Label5.Text = "MESSAGEBOX ON SCHEMERNI:->" & vbCr & "IF YOU CHECK TRUE THE CHECKBOX THEN MESSAGE DISPLAY IN SCHEME."
    End Sub
    Private Sub ChkmessageboxonschemeRNI_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkmessageboxonschemeRNI.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkmessageboxonschemeRNI_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkmessageboxonschemeRNI.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkmessageboxonschemeRNI_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkmessageboxonschemeRNI.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub chkMstTax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMstTax.Enter
        On Error Resume Next
        ' Same stop-on pattern as chkFree, applied to the Master Tax column of sale entry.
        Label5.Text = "STOP ON MASTER TAX:->" & vbCr & "Check true the Checkbox for Stop On Master Tax Column in Sale Entry"
    End Sub
    Private Sub chkMstTax_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkMstTax.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkMstTax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkMstTax.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkMstTax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkMstTax.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub chkMultiDis_GotFocus()
        On Error Resume Next
        ' The text says the two discount modes exclude each other: while multi-discount is on,
        ' normal discount does not apply.
        Label5.Text = "MULTI DISCOUNT:->" & vbCr & "IT IS USE TO ACTIVATE MULTIDISCOUNT ON INVOICE." & vbCr & "IF MULTIDISCOUNT OPTION IS ON THEN NORMAL DISCOUNT WILL NOT WORK."
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are taken ByRef, but the body neither reads nor assigns them; only
    ''' eventArgs is forwarded to Keyb.
    ''' </summary>
    Private Sub chkMultiDis_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' KeyAscii is likewise untouched; eventArgs goes to KeyF as in the other KeyPress handlers.
    ''' </summary>
    Private Sub chkMultiDis_KeyPress(ByRef KeyAscii As Short, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Blanks Label5 the same way the Leave handlers do, as the counterpart of
    ''' chkMultiDis_GotFocus.
    ''' </summary>
    Private Sub chkMultiDis_LostFocus()
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Key events only; no help text for ChkMultiuser is set here.
    ''' </summary>
    Private Sub ChkMultiuser_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkMultiuser.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkMultiuser_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkMultiuser.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chknegativebilling_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chknegativebilling.Enter
        On Error Resume Next
        ' Per the text, checking the box allows selling a product whose stock is zero.
        Label5.Text = "NEGATIVEBILLING:->" & vbCr & "Check True CheckBox to Allow to Sale The Product which have Zero Stock"
    End Sub
    Private Sub chknegativebilling_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chknegativebilling.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chknegativebilling_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chknegativebilling.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chknegativebilling_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chknegativebilling.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Forwarded like every other box, so Keyb and KeyF see key events from all option checkboxes,
    ''' including those without help text.
    ''' </summary>
    Private Sub ChkNonmovingProduct_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkNonmovingProduct.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkNonmovingProduct_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkNonmovingProduct.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkOrderQty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOrderQty.Enter
        On Error Resume Next
        ' The text names the stop-on-order column of distribution sale entry, with -1 as the
        ' checked value.
        Label5.Text = "STOPONORDERQTY:->" & vbCr & "(-1) DURING DISTRIBUTION SALE ENTRY IN STOP ON ORDER COLUMN."
    End Sub
    Private Sub chkOrderQty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkOrderQty.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkOrderQty_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkOrderQty.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkOrderQty_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkOrderQty.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkPageejectReport_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPageejectReport.Enter
        On Error Resume Next
        ' Pairs the other value with full-page printing in every report section and -1 with
        ' limited printing.
        Label5.Text = "PAGE EJECT REPORT:->" & vbCr & "(O) FOR ALL REPORT SECTION FULL PAGE PRINT OUT (-1) FOR LIMITED PRINT."
    End Sub
    Private Sub ChkPageejectReport_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPageejectReport.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkPageejectReport_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPageejectReport.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkPageejectReport_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPageejectReport.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkPartyPrintName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPartyPrintName.Enter
        On Error Resume Next
        ' GetIndex gives the position of eventSender within the ChkPartyPrintName control array,
        ' letting one handler serve every element while each index gets its own help.
        Dim Index As Integer = ChkPartyPrintName.GetIndex(eventSender)
        ' Index 0 sets nothing. Example: focus moves from element 1 to element 0; Leave for 1
        ' blanks the label, then Enter for 0 changes nothing, so the label ends blank.
        If Index = 0 Then

        ElseIf Index = 1 Then
            ' Element 1's text refers to settings 1, 2 and 3 for the particulars combo used during
            ' sale entry.
            Label5.Text = "PRODUCT SELECTION GRID:->" & vbCr & "1,2,3 DURING SALE ENTRY (PARTICULARS) COMBO IN AUTO CURSUR BILING DEFINE."
        End If
        ' Nothing assigned to an Integer stores 0, the type's default value.
        Index = Nothing
    End Sub
    Private Sub ChkPartyPrintName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPartyPrintName.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkPartyPrintName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPartyPrintName.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkPartyPrintName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPartyPrintName.Leave
        On Error Resume Next
        ' The index is looked up again because Leave receives its own sender, and the array's
        ' event is shared by all its elements.
        Dim Index As Integer = ChkPartyPrintName.GetIndex(eventSender)
        ' Both branches clear the label, so elements 0 and 1 end the same way; any other index
        ' matches neither test and Label5 keeps its text.
        If Index = 0 Then

            Label5.Text = ""
        ElseIf Index = 1 Then


            Label5.Text = ""
        End If
        Index = Nothing
    End Sub
    Private Sub chkpartytaxretailconv_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkpartytaxretailconv.Enter
        On Error Resume Next
        ' This heading ends in ':' rather than ':->'; per the text, checking the box converts
        ' between tax and retail invoices automatically in series sale entry.
        Label5.Text = "Party Tax Retail Conversion :" & vbCr & "Check True The CheckBox To Auto Convert Tax Invoice & Retail Invoice For Series Sale Entry"
    End Sub

    Private Sub chkpartytaxretailconv_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkpartytaxretailconv.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkpartytaxretailconv_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkpartytaxretailconv.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkpartytaxretailconv_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkpartytaxretailconv.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkPautonetcalculation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPautonetcalculation.Enter
        On Error Resume Next
        ' Per this text, the checked value -1 means the net rate is filled in by hand during
        ' purchase entry and 0 means it is calculated automatically.
        Label5.Text = "P AUTO NET CALCULATION:->" & vbCr & "(-1) DURING PUR. ENTRY MANULA FILUP FOR NET RATE (0) FOR AUTO CALCULATE."
    End Sub
    Private Sub ChkPautonetcalculation_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPautonetcalculation.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkPautonetcalculation_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPautonetcalculation.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkPautonetcalculation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPautonetcalculation.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub chkproductprintname_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkproductprintname.Enter
        On Error Resume Next
        ' Per the text, the box adds an extra product print column while product names are
        ' entered.
        Label5.Text = "Product Print Name :" & vbCr & "Check True The CheckBox To  Display Extra Product PrintColumn During Product Name Entry"
    End Sub
    Private Sub chkproductprintname_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkproductprintname.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkproductprintname_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkproductprintname.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkproductprintname_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkproductprintname.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkPstopOnPurrate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPstopOnPurrate.Enter
        On Error Resume Next
        ' Purchase-side stop-on text for the rate column; ChkPurStoponrate below has key handling
        ' only and shows no text.
        Label5.Text = "P STOP ON PURCHASE RATE:->" & vbCr & "Check True The CheckBox To Stop On Purchase Rate In Purchase"
    End Sub
    Private Sub ChkPstopOnPurrate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPstopOnPurrate.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkPstopOnPurrate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPstopOnPurrate.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkPstopOnPurrate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPstopOnPurrate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkPurMastCheck_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPurMastCheck.Enter
        On Error Resume Next
        ' There is no 'NAME:->' heading here, so the label shows only this sentence about updating
        ' the master rate in purchase.
        Label5.Text = "Check True The CheckBox To Update Master Rate In Purchase"
    End Sub
    Private Sub ChkPurMastCheck_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPurMastCheck.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkPurMastCheck_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPurMastCheck.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkpurStopOnexp_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkpurStopOnexp.Enter
        On Error Resume Next
        ' Purchase-side stop-on text for the expiry column.
        Label5.Text = "PUR STOP ON EXP:->" & vbCr & "Check True The CheckBox To Stop On Expiry Column In Purchase"
    End Sub
    Private Sub ChkpurStopOnexp_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkpurStopOnexp.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkpurStopOnexp_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkpurStopOnexp.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkpurStopOnexp_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkpurStopOnexp.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkPurStoponrate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPurStoponrate.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkPurStoponrate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPurStoponrate.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkReplace_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkReplace.Enter
        On Error Resume Next
        ' RPL column stop-on text for sale entry, in the same form as chkFree and chkMstTax.
        Label5.Text = "STOPONREPLACE:->" & vbCr & "Check true the Checkbox for Stop On RPL Column in Sale Entry."
    End Sub
    Private Sub chkReplace_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkReplace.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkReplace_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkReplace.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkReplace_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkReplace.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkSalesextrafield_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkSalesextrafield.Enter
        On Error Resume Next
        ' Per the text, checking the box shows an extra column in sale entry.
        Label5.Text = "SALES EXTRA FIELD:->" & vbCr & "Check True The Checkbox To Show Extra Column in Sale Entry"
    End Sub
    Private Sub ChkSalesextrafield_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkSalesextrafield.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkSalesextrafield_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkSalesextrafield.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub ChkSalesextrafield_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkSalesextrafield.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub chkSautoShQtyF2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSautoShQtyF2.Enter
        On Error Resume Next
        ' The heading names 'QTY F2' while the two lines describe showing or hiding the party's
        ' back record during sale entry; both states are shown together.
        Label5.Text = "SALE AUTO SHOW QTY F2:->" & vbCr & "Check True The CheckBox To Display Party Back Record During Sale Entry." & vbCr & "Uncheck The CheckBox For Not Show Party Back Record During Sale Entry"
    End Sub
    Private Sub chkSautoShQtyF2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkSautoShQtyF2.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub chkSautoShQtyF2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkSautoShQtyF2.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub chkSautoShQtyF2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSautoShQtyF2.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub Chkscrollexpiry_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkscrollexpiry.Enter
        On Error Resume Next
        ' Another mixed-case text with a ':' heading; per it, checking the box lets the scroll in
        ' sale show expiry products.
        Label5.Text = "Allow Expiry Product Scrolling :" & vbCr & "If You Check True The Check Box Then Scroll In Sale Will Show"
    End Sub
    Private Sub Chkscrollexpiry_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkscrollexpiry.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Chkscrollexpiry_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkscrollexpiry.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Chkscrollexpiry_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkscrollexpiry.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub ChkSetfocusoninvno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkSetfocusoninvno.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub ChkSetfocusoninvno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkSetfocusoninvno.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Same shape as chkMultiDis_KeyDown: KeyCode and Shift are not used, and eventArgs goes to
    ''' Keyb.
    ''' </summary>
    Private Sub Chkshowcurrentbalance_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub

End Class
