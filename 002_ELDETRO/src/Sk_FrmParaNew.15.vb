' Adds keyboard routing and inline help to a settings form covering purchase, transfer-in,
' printing, money receipt, collection, sale order and quotation options. The controls follow a
' shared pattern. KeyPress handlers pass the event to KeyF and KeyDown handlers pass it to Keyb.
' Enter handlers write a description of the setting's values into the shared Label5, and Leave
' handlers clear it, so the help follows focus. Several numeric text boxes also replace each typed
' character with the code returned by KeyValidate, and CmbProductOrder is the one control here
' that resizes Label5 and Shape1 and toggles scrolling on Frame16, undoing it on Leave.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DateFormatDll
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The typed character goes to KeyF and nothing else runs afterwards, so unlike the numeric
    ''' boxes further down, this box's characters are not passed through KeyValidate.
    ''' </summary>
    Private Sub TxtShowAdj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShowAdj.KeyPress
        ' On Error Resume Next swallows any runtime error raised inside KeyF or later statements,
        ' so a failing helper never surfaces as an error dialog during typing; every handler with
        ' a body in this file opens this way.
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' KeyDown fires for keys that produce no character, such as arrows, function keys and Enter,
    ''' so routing it to Keyb lets those keys reach shared handling that KeyPress alone would never
    ''' see.
    ''' </summary>
    Private Sub TxtShowAdj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShowAdj.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Only the character stream is routed for this combo; the selection done on Enter decides
    ''' whether typed characters replace or extend the current code.
    ''' </summary>
    Private Sub CmbRoundedValuePur_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbRoundedValuePur.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Selecting all text on entry makes the first key typed overwrite the stored code instead of
    ''' appending to it, so typing 2 over an existing 1 leaves 2 rather than 12.
    ''' </summary>
    Private Sub CmbRoundedValuePur_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbRoundedValuePur.Enter
        On Error Resume Next
        CmbRoundedValuePur.SelectAll()
        ' The help text names three codes for rounding inward values: 0 for none, 1 for standard
        ' and 2 for rounding up. vbCr separates each code's sentence. The text is a literal, so it
        ' has to be edited by hand whenever the accepted codes change.
        Label5.Text = "Rounded Value In Inwards :" & vbCr & "If RoundedValue=0 Then For No Rounding" & vbCr & "If Value Of RoundedValue=1 Then For Standrad Rounding" & vbCr & "If Value Of RoundedValue=2 Then For Round Upper Side."
    End Sub

    ''' <summary>
    ''' Clearing on Leave pairs with the Enter handler above. Without it, the rounding help would
    ''' stay visible beside whichever control gets focus next, if that control writes no text of its
    ''' own.
    ''' </summary>
    Private Sub CmbRoundedValuePur_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbRoundedValuePur.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub CmbPurRateStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbPurRateStyle.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    ''' <summary>
    ''' Same select-all-on-entry rule as the rounding combo, so a single digit typed after tabbing
    ''' in replaces the whole previous style code.
    ''' </summary>
    Private Sub CmbPurRateStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPurRateStyle.Enter
        On Error Resume Next
        CmbPurRateStyle.SelectAll()
        ' Codes for this setting start at 1 rather than 0. Per the text, 1 shows the actual rate
        ' and 2 shows the rate including excise in the batch-selection dialog.
        Label5.Text = "Purchase Rate Style During Batch Selection :" & vbCr & "If PurRateStyle=1 Then Show Actual Rate On VVI Dialog." & vbCr & "If Value Of PurRateStyle=2 Then Show Purchase With Excise Rate On VVI Dialog."
    End Sub

    Private Sub CmbPurRateStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPurRateStyle.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkPurDisFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkPurDisFormat.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    ''' <summary>
    ''' Check boxes are also wired to Keyb, so keyboard navigation keys behave the same on check
    ''' boxes as on text and combo boxes.
    ''' </summary>
    Private Sub ChkPurDisFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkPurDisFormat.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' A check box has no text to select, so its Enter handler only writes help. The note in the
    ''' text points the user to FieldValue2 for a custom number of decimal places.
    ''' </summary>
    Private Sub ChkPurDisFormat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPurDisFormat.Enter
        On Error Resume Next
        Label5.Text = "Purchase Discount Format :" & vbCr & "If PurDisFormat=0 Then It Will Not Use Number Of Decimal Place In Purchase Discount." & vbCr & "If Value Of PurDisFormat=1 Then It Will Use Number Of Decimal Place In Purchase Discount." & vbCr & "Note : If You Want To Set Custom Decimal Fraction Then Enter Number In  FieldValue2."
    End Sub

    Private Sub ChkPurDisFormat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPurDisFormat.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' The handler runs in two steps. KeyF runs first, then the current e.KeyChar is validated, so
    ''' any change KeyF makes to the character is what KeyValidate receives.
    ''' </summary>
    Private Sub TxtPurDisFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPurDisFormat.KeyPress
        On Error Resume Next
        KeyF(e)
        ' Asc gives the typed character's code (53 for "5"). KeyValidate's integer result is
        ' turned back into a character with ChrW and written into e.KeyChar, so the box receives
        ' that character instead of the raw key. If this line raises an error, On Error Resume
        ' Next skips the assignment and the original character stays.
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtPurDisFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPurDisFormat.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkPurRateDiff_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkPurRateDiff.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub ChkPurRateDiff_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkPurRateDiff.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' The help describes a 0/1 switch. 1 makes purchase entry compute the difference between the
    ''' new purchase rate and the previous purchase rate.
    ''' </summary>
    Private Sub ChkPurRateDiff_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPurRateDiff.Enter
        On Error Resume Next
        Label5.Text = "PRate Difference From Previous Prate :" & vbCr & "If PurRateDiff=0 Then It Will Not Calculate The Purchase Rate Difference From Previous Purchase Rate In Purchase Entry." & vbCr & "If Value Of PurRateDiff=1 Then It Will Calculate The Purchase Rate Difference From Previous Purchase Rate In Purchase Entry."
    End Sub

    Private Sub ChkPurRateDiff_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkPurRateDiff.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Label5 is rewritten on every Enter rather than set once, because every Leave handler empties
    ''' it.
    ''' </summary>
    Private Sub ChkShowMfgDatePur_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkShowMfgDatePur.Enter
        On Error Resume Next
        Label5.Text = "Show Mfg Date :" & vbCr & "If ShowMfgDatePur=0 Then  Mfg. Date Will Be Hide In Purchase/Transfer In Entry." & vbCr & "If Value Of ShowMfgDatePur=1 Then  Mfg. Date Will Be Show In Purchase/Transfer In Entry."
    End Sub

    Private Sub ChkShowMfgDatePur_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkShowMfgDatePur.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkShowMfgDatePur_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkShowMfgDatePur.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub ChkShowMfgDatePur_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkShowMfgDatePur.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' This Enter handler sets help text only; it does not change the check box's state.
    ''' </summary>
    Private Sub ChkMfg_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMfg.Enter
        On Error Resume Next
        ' This help quotes -1, not 1, as the showing value. -1 is the integer value of True in
        ' Visual Basic, while the neighbouring check boxes describe their on state as 1.
        Label5.Text = "Mfg Name Hide/Show In Purchase/TransferIn :" & vbCr & "If Mfg=0 Then Hide The Mfg Textbox In Purchase/Transferin." & vbCr & "If Value Of Mfg=-1 Then Show The Mfg TextBox In  Purchase/Transferin."
    End Sub
    Private Sub ChkMfg_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMfg.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkMfg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkMfg.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkMfg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMfg.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkChallanAutoConversion_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkChallanAutoConversion.Enter
        On Error Resume Next
        ' This help is worded in terms of the check state (True) rather than a numeric code like
        ' the surrounding settings.
        Label5.Text = "Allow Auto Conversion To Purchase/TransferIn :" & vbCr & "If Check= True Then For Auto Convert For Bill During Purchase Challan."
    End Sub

    Private Sub ChkChallanAutoConversion_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkChallanAutoConversion.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Typed characters on this check box go through the same KeyF route as the others.
    ''' </summary>
    Private Sub ChkChallanAutoConversion_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkChallanAutoConversion.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub txtDirectLabourCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDirectLabourCharge.Enter
        On Error Resume Next
        ' Selecting all lets a new charge be typed straight over the old one without first
        ' deleting it.
        txtDirectLabourCharge.SelectAll()
        ' Both labour-charge boxes show this identical string, because it explains the direct and
        ' indirect values as a pair. Editing one copy without the other would make the two boxes
        ' disagree.
        Label5.Text = "Direct Or Indirect Labour Charge In Purchase Challan :" & vbCr & "If DirectOrIndirectLbCharge=[Enter Direct Labour Charge(FieldValue1)] Or DirectOrIndirectLbCharge=[Enter InDirect Labour Charge(FieldValue2)] Then It Will Work With Labour Charge According To Selection Of Labour Type Either Direct Or Indirect."
    End Sub
    Private Sub txtDirectLabourCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDirectLabourCharge.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub txtDirectLabourCharge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDirectLabourCharge.KeyPress
        On Error Resume Next
        KeyF(e)
        ' Labour charges use the same KeyValidate substitution as the discount-format box, so
        ' whatever characters KeyValidate maps apply equally to both charge boxes.
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub txtDirectLabourCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDirectLabourCharge.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Mirrors the direct labour box step for step: it selects all, shows the shared help, clears
    ''' it on leave, and filters keys through KeyValidate.
    ''' </summary>
    Private Sub txtInDirectLabourCharge_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInDirectLabourCharge.Enter
        On Error Resume Next
        txtInDirectLabourCharge.SelectAll()
        Label5.Text = "Direct Or Indirect Labour Charge In Purchase Challan :" & vbCr & "If DirectOrIndirectLbCharge=[Enter Direct Labour Charge(FieldValue1)] Or DirectOrIndirectLbCharge=[Enter InDirect Labour Charge(FieldValue2)] Then It Will Work With Labour Charge According To Selection Of Labour Type Either Direct Or Indirect."
    End Sub
    Private Sub txtInDirectLabourCharge_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInDirectLabourCharge.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub txtInDirectLabourCharge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInDirectLabourCharge.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub txtInDirectLabourCharge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInDirectLabourCharge.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' This is the transfer-in version of the party-message switch. The credit and debit check
    ''' boxes later in the file use the same 0/1 wording, changing only the entry type named in the
    ''' heading.
    ''' </summary>
    Private Sub ChkTinShowPartyMessage_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTinShowPartyMessage.Enter
        On Error Resume Next
        Label5.Text = "Show Party Message From Message And Remarks :" & vbCr & "If TinShowPartyMessage=0 Then Message Setted For The Party Will Not Be Displayed." & vbCr & "If Value Of TinShowPartyMessage=1 Then Message Setted For The Party Will Be Displayed."
    End Sub
    Private Sub ChkTinShowPartyMessage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTinShowPartyMessage.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkTinShowPartyMessage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkTinShowPartyMessage.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub ChkTinShowPartyMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkTinShowPartyMessage.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub


    Private Sub CmbDefaultCashCreditTin_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbDefaultCashCreditTin.Enter
        On Error Resume Next
        ' As with the other combos, selecting all on entry means typing 1 or 2 replaces the whole
        ' invoice-type code.
        CmbDefaultCashCreditTin.SelectAll()
        ' Per the help, code 1 selects Cash and code 2 selects Credit as the default type shown in
        ' transfer-in entry.
        Label5.Text = "Default InvType(Cash/Credit) :" & vbCr & "If DefaultCashCreditTin=1  Then It Will Be Show Cash On Tin. Type In Transfer In Entry." & vbCr & "If Value Of DefaultCashCreditPur=2  Then It Will Be Show Credit On Tin. Type In Transfer In Entry."
    End Sub

    Private Sub CmbDefaultCashCreditTin_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbDefaultCashCreditTin.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub CmbDefaultCashCreditTin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbDefaultCashCreditTin.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub CmbDefaultCashCreditTin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbDefaultCashCreditTin.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' This pair of key handlers plus the Enter/Leave pair below give the transfer-in discount
    ''' check box the same wiring as its purchase counterpart.
    ''' </summary>
    Private Sub ChkTinDisFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkTinDisFormat.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkTinDisFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkTinDisFormat.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub ChkTinDisFormat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTinDisFormat.Enter
        On Error Resume Next
        ' This string is identical to the one shown by TxtTinDisFormat. Tabbing from the check box
        ' to the number box clears the label on Leave and then restores the same text on Enter, so
        ' the help appears continuous.
        Label5.Text = "TransferIn Discount Format :" & vbCr & "If TinDisFormat=0 Then It Will Not Use Number Of Decimal Place In TransferIn Discount." & vbCr & "If Value Of TinDisFormat=1 Then It Will Use Number Of Decimal Place In TransferIn Discount." & vbCr & "Note : If You Want To Set Custom Decimal Fraction Then Enter Number In FieldValue2."
    End Sub

    Private Sub ChkTinDisFormat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTinDisFormat.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Selecting all on entry lets a new decimal count, for example 3, replace a previous 2 with
    ''' one keystroke.
    ''' </summary>
    Private Sub TxtTinDisFormat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTinDisFormat.Enter
        On Error Resume Next
        TxtTinDisFormat.SelectAll()
        Label5.Text = "TransferIn Discount Format :" & vbCr & "If TinDisFormat=0 Then It Will Not Use Number Of Decimal Place In TransferIn Discount." & vbCr & "If Value Of TinDisFormat=1 Then It Will Use Number Of Decimal Place In TransferIn Discount." & vbCr & "Note : If You Want To Set Custom Decimal Fraction Then Enter Number In FieldValue2."
    End Sub

    Private Sub TxtTinDisFormat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTinDisFormat.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub TxtTinDisFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTinDisFormat.KeyPress
        On Error Resume Next
        KeyF(e)
        ' The same substitution rule as the purchase discount box applies, so both discount-format
        ' boxes accept the same characters.
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtTinDisFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTinDisFormat.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub ChkExportToExcelWithCompanyInfo_CheckedChanged(sender As Object, e As EventArgs) Handles ChkExportToExcelWithCompanyInfo.CheckedChanged

    End Sub

    ''' <summary>
    ''' Parameters without ByVal are still passed by value, which is the Visual Basic default. These
    ''' shorter signatures therefore behave like the ByVal handlers above.
    ''' </summary>
    Private Sub ChkExportToExcelWithCompanyInfo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkExportToExcelWithCompanyInfo.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkExportToExcelWithCompanyInfo_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkExportToExcelWithCompanyInfo.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkExportToExcelWithCompanyInfo_Enter(sender As Object, e As EventArgs) Handles ChkExportToExcelWithCompanyInfo.Enter
        On Error Resume Next
        ' Per the help, 0 exports only the report contents and 1 adds the company information
        ' above them in the Excel file.
        Label5.Text = "Export To Excel With Company Information :" & vbCr & "If ExportToExcelWithCompanyInfo=0 Then It Will Show Only Current Report Contents." & vbCr & "If Value Of ExportToExcelWithCompanyInfo=1 Then It Will Show Company Information On Top Of The Excel File With Current Report Contents."
    End Sub

    Private Sub ChkExportToExcelWithCompanyInfo_Leave(sender As Object, e As EventArgs) Handles ChkExportToExcelWithCompanyInfo.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Key-down events in this box reach Keyb like every other editable control.
    ''' </summary>
    Private Sub TxtDefaultPrintSet_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDefaultPrintSet.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Clearing here blanks Label5 whatever it currently holds, so leaving this box never carries
    ''' stale help onto the next control.
    ''' </summary>
    Private Sub TxtDefaultPrintSet_Leave(sender As Object, e As EventArgs) Handles TxtDefaultPrintSet.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' This Enter handler changes layout as well as text, and every layout change must be undone in
    ''' CmbProductOrder_Leave.
    ''' </summary>
    Private Sub CmbProductOrder_Enter(sender As Object, e As EventArgs) Handles CmbProductOrder.Enter
        On Error Resume Next
        ' Select-all comes first so the combo's text is ready to be overwritten even if a later
        ' layout statement fails and is skipped.
        CmbProductOrder.SelectAll()
        ' Eight lines of help need more height than the normal 95 pixels. Label5 grows to 980x130,
        ' and Shape1 is given the same size so the two keep matching bounds.
        Label5.Size = New Size(980, 130)
        Shape1.Size = New Size(980, 130)
        ' AutoScroll lets Frame16 show scroll bars when the enlarged label extends beyond its
        ' visible area, so the lower lines stay reachable.
        Frame16.AutoScroll = True
        ' The doubled quote is an escaped quote character inside the string. The codes listed are
        ' 0, 1, 3, 4, 5, 6, 8 and 10, and each selects a different sort key for printed products.
        Label5.Text = "Product Order In Printing : ""If ProductOrder=0 Then It Will Print Product As Entered By The User." & vbCr & "If Value Of ProductOrder=1 Then Product Will Print By Sorting On Product Name." & vbCr & "If Value Of ProductOrder=3 Then Product Will Print Group By Sorting On Product Name." & vbCr & "If Value Of ProductOrder=4 Then Product Will Print By Sorting On Godown Name." & vbCr & "If Value Of ProductOrder=5 Then Product Will Print By Sorting On Rack Name." & vbCr & "If Value Of ProductOrder=6 Then Product Will Print By Sorting On Company Name." & vbCr & "If Value Of ProductOrder=8 Then Product Will Print By Sorting On Tax Name." & vbCr & "If Value Of ProductOrder=10 Then Product Will Print By Sorting On Group Name."
    End Sub

    ''' <summary>
    ''' Leave reverses every change made on Enter. It must restore the same values the rest of the
    ''' form expects, because no other handler in this file resets the label size.
    ''' </summary>
    Private Sub CmbProductOrder_Leave(sender As Object, e As EventArgs) Handles CmbProductOrder.Leave
        On Error Resume Next
        Label5.Text = ""
        ' 997x95 is the size both controls return to. Setting Label5 and Shape1 to the same
        ' numbers keeps them aligned, as they were before the enlargement.
        Label5.Size = New Size(997, 95)
        Shape1.Size = New Size(997, 95)
        ' Turning AutoScroll off again removes the scroll bars added for the long product-order
        ' help.
        Frame16.AutoScroll = False
    End Sub

    Private Sub CmbProductOrder_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbProductOrder.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TxtDefaultBatchSize_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDefaultBatchSize.KeyPress
        On Error Resume Next
        KeyF(e)
        ' The batch size is typed through the same KeyValidate substitution, so only characters
        ' that KeyValidate passes through reach the box.
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtDefaultBatchSize_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtDefaultBatchSize.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub TxtDefaultBatchSize_Enter(sender As Object, e As EventArgs) Handles TxtDefaultBatchSize.Enter
        On Error Resume Next
        ' Selecting all means that typing 50 after tabbing in replaces, for example, a previous 25
        ' instead of producing 2550.
        TxtDefaultBatchSize.SelectAll()
        Label5.Text = "Default Batch Size For Windows Print : " & vbCr & "If Defaultbatchsize=[To Set The Size] Then For Separate Separate Batch Wise Quantity."
    End Sub

    Private Sub TxtDefaultBatchSize_Leave(sender As Object, e As EventArgs) Handles TxtDefaultBatchSize.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub _ChkPartyPrintName_0_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _ChkPartyPrintName_0.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub _ChkPartyPrintName_0_KeyDown(sender As Object, e As KeyEventArgs) Handles _ChkPartyPrintName_0.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Unlike the other entries, this help is written in capitals and as an instruction: checking
    ''' the box displays the party print-name column.
    ''' </summary>
    Private Sub _ChkPartyPrintName_0_Enter(sender As Object, e As EventArgs) Handles _ChkPartyPrintName_0.Enter
        On Error Resume Next
        Label5.Text = "PARTY PRINT NAME:->" & vbCr & "CHECK TRUE THE CHECKBOX TO DISPLAY PARTY PRINT NAME COLUMN."
    End Sub

    Private Sub _ChkPartyPrintName_0_Leave(sender As Object, e As EventArgs) Handles _ChkPartyPrintName_0.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkRestrictMoneyWithOutAdj_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkRestrictMoneyWithOutAdj.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkRestrictMoneyWithOutAdj_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkRestrictMoneyWithOutAdj.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Help for a 0/1 switch. Per the text, with 1 the money receipt cannot be saved unless an
    ''' adjustment exists, and the quoted message is what the user sees.
    ''' </summary>
    Private Sub ChkRestrictMoneyWithOutAdj_Enter(sender As Object, e As EventArgs) Handles ChkRestrictMoneyWithOutAdj.Enter
        On Error Resume Next
        Label5.Text = "Restrict Entry WithOut Adjustment :" & vbCr & "If RestrictMoneyWithOutAdj=0 Then It Will Not Work." & vbCr & "If Value Of RestrictMoneyWithOutAdj=1 Then It Will Show Message 'You Can Not Save Money Receipt Without Adjustment' And Restrict Saving Of Money Receipt."
    End Sub

    Private Sub ChkRestrictMoneyWithOutAdj_Leave(sender As Object, e As EventArgs) Handles ChkRestrictMoneyWithOutAdj.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkUseTimeMrt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkUseTimeMrt.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkUseTimeMrt_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkUseTimeMrt.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkUseTimeMrt_Enter(sender As Object, e As EventArgs) Handles ChkUseTimeMrt.Enter
        On Error Resume Next
        ' With UseTimeMrt at 1, per the text, a time field appears in money receipt entry; at 0 it
        ' is not shown.
        Label5.Text = "Use Time In Money Reciept :" & vbCr & "If UseTimeMrt=0 Then Time Object Will Not Show In Money Receipt." & vbCr & "If Value Of UseTimeMrt=1 Then Time Object Will Show  In Money Receipt."
    End Sub

    Private Sub ChkUseTimeMrt_Leave(sender As Object, e As EventArgs) Handles ChkUseTimeMrt.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkShowAdjBillSalesWise_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowAdjBillSalesWise.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowAdjBillSalesWise_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkShowAdjBillSalesWise.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkShowAdjBillSalesWise_Enter(sender As Object, e As EventArgs) Handles ChkShowAdjBillSalesWise.Enter
        On Error Resume Next
        ' The help says that setting 1 groups the adjustment list by salesman; 0 leaves it
        ' ungrouped.
        Label5.Text = "Show Adustment Bill SalesMan Wise :" & vbCr & "If ShowAdjBillSalesWise=0 Then It Will Not Be Show Adjustment List Salesman Wise." & vbCr & "If Value Of ShowAdjBillSalesWise=1 Then It Will Be Show Adjustment List Salesman Wise."
    End Sub

    Private Sub ChkShowAdjBillSalesWise_Leave(sender As Object, e As EventArgs) Handles ChkShowAdjBillSalesWise.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkShowPrevAdjJournal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowPrevAdjJournal.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowPrevAdjJournal_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkShowPrevAdjJournal.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkShowPrevAdjJournal_Enter(sender As Object, e As EventArgs) Handles ChkShowPrevAdjJournal.Enter
        On Error Resume Next
        ' Per the text, 1 shows earlier adjustment details of the same bill inside the journal
        ' voucher; 0 omits them.
        Label5.Text = "Show Previous Adjment Journal :" & vbCr & "If ShowPrevAdjJournal=0 Then It Will Not Show Adjustment Details Of Previous Detail Of Same Bill In Journal Voucher." & vbCr & "If ShowPrevAdjJournal=1 Then It Will Show Adjustment Details Of Previous Detail Of Same Bill In Journal Voucher."
    End Sub

    Private Sub ChkShowPrevAdjJournal_Leave(sender As Object, e As EventArgs) Handles ChkShowPrevAdjJournal.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub CmbDlNoChecking_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbDlNoChecking.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' This combo holds a three-level code, so it gets select-all like the other combos, and a
    ''' single typed digit sets the level.
    ''' </summary>
    Private Sub CmbDlNoChecking_Enter(sender As Object, e As EventArgs) Handles CmbDlNoChecking.Enter
        On Error Resume Next
        CmbDlNoChecking.SelectAll()
        ' The three levels escalate. 0 skips the licence check. 1 checks and only warns. 2 checks
        ' and stops further processing when the party's licence has expired. So a party with an
        ' expired licence is blocked only at 2.
        Label5.Text = "Dl Number Checking For Party :" & vbCr & "If DlNoChecking=0 Then Dl Will Not Be  Checked For Party." & vbCr & "If Value Of DlNoChecking=1 Then DL Will Be Checked And Only Alert Message Will Be Shown." & vbCr & "If Value Of DlNoChecking=2 Then DL Will Be Checked And No Further Execution Will Be Taken For Expired DL No Of The Party."
    End Sub

    Private Sub CmbDlNoChecking_Leave(sender As Object, e As EventArgs) Handles CmbDlNoChecking.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkCreditShowPartyMessage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkCreditShowPartyMessage.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkCreditShowPartyMessage_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkCreditShowPartyMessage.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkCreditShowPartyMessage_Enter(sender As Object, e As EventArgs) Handles ChkCreditShowPartyMessage.Enter
        On Error Resume Next
        ' Wording matches the transfer-in and debit versions except for the entry type. Keep the
        ' three strings in step if the message feature changes.
        Label5.Text = "Show Party Message From Message And Remarks For Credit Entry :" & vbCr & "If CreditShowPartyMessage=0 Then Message Setted For The Party Will Not Be Displayed." & vbCr & "If Value Of CreditShowPartyMessage=1 Then Message Setted For The Party Will Be Displayed."
    End Sub

    Private Sub ChkCreditShowPartyMessage_Leave(sender As Object, e As EventArgs) Handles ChkCreditShowPartyMessage.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkDebitShowPartyMessage_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkDebitShowPartyMessage.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkDebitShowPartyMessage_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkDebitShowPartyMessage.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkDebitShowPartyMessage_Enter(sender As Object, e As EventArgs) Handles ChkDebitShowPartyMessage.Enter
        On Error Resume Next
        ' This is the debit-entry counterpart of the credit message switch just above, with
        ' identical 0/1 meanings.
        Label5.Text = "Show Party Message From Message And Remarks For Debit Entry :" & vbCr & "If DebitShowPartyMessage=0 Then Message Setted For The Party Will Not Be Displayed." & vbCr & "If Value Of DebitShowPartyMessage=1 Then Message Setted For The Party Will Be Displayed."
    End Sub

    Private Sub ChkDebitShowPartyMessage_Leave(sender As Object, e As EventArgs) Handles ChkDebitShowPartyMessage.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkAutoOldCollection_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkAutoOldCollection.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkAutoOldCollection_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkAutoOldCollection.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkAutoOldCollection_Enter(sender As Object, e As EventArgs) Handles ChkAutoOldCollection.Enter
        On Error Resume Next
        ' This setting has the opposite sense to most switches here. Per the text, 0 fills the
        ' collection or adjustment amount automatically and 1 stops the automatic fill.
        Label5.Text = "Adjustement Amount Zero With Auto Old Collection Option In Bill Wise Collection Entry :" & vbCr & "IF Value Of AutoOldCollection=0 Then In Bill wise Collection Etnry/Modify Collection Amt or Adjustment Amt Take Auto." & vbCr & "IF AutoOldCollection=1 Then In Bill Wise Collection Etnry/Modify Collection Amt or Adjustment Amt Will Not Take Auto."
    End Sub

    Private Sub ChkAutoOldCollection_Leave(sender As Object, e As EventArgs) Handles ChkAutoOldCollection.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkClearDuesInBillCol_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkClearDuesInBillCol.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkClearDuesInBillCol_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkClearDuesInBillCol.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkClearDuesInBillCol_Enter(sender As Object, e As EventArgs) Handles ChkClearDuesInBillCol.Enter
        On Error Resume Next
        ' Per the help, with 1 the collection amount column starts blank in bill-wise collection
        ' entry.
        Label5.Text = "Clear Dues In Bill Column In Bill Wise Collection Entry :" & vbCr & "If ClearDuesInBillCol=0 Then It Will Not Show Coll Amt(Column) Is Blank In Bill Wise Collection Entry." & vbCr & "If Value Of ClearDuesInBillCol=1 Then It Will Show Coll Amt(Column) Is Blank In Bill Wise Collection Entry."
    End Sub

    Private Sub ChkClearDuesInBillCol_Leave(sender As Object, e As EventArgs) Handles ChkClearDuesInBillCol.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkCsWiseRplInOut_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkCsWiseRplInOut.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkCsWiseRplInOut_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkCsWiseRplInOut.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkCsWiseRplInOut_Enter(sender As Object, e As EventArgs) Handles ChkCsWiseRplInOut.Enter
        On Error Resume Next
        ' Per the text, 0 leaves replacement in/out entry unchanged and 1 makes it
        ' company/supplier-wise.
        Label5.Text = "Company Supplier Wise RplInOut :" & vbCr & "If CsWiseRplInOut=0 Then It Will Not Work." & vbCr & "If Value Of CsWiseRplInOut=1 Then It Will Show Company/Supplier Wise Rpl In-Out Entry."
    End Sub

    Private Sub ChkCsWiseRplInOut_Leave(sender As Object, e As EventArgs) Handles ChkCsWiseRplInOut.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkSaleOrderFvName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkSaleOrderFvName.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkSaleOrderFvName_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkSaleOrderFvName.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkSaleOrderFvName_Enter(sender As Object, e As EventArgs) Handles ChkSaleOrderFvName.Enter
        On Error Resume Next
        ' Per the text, 1 adds factory and vehicle names to the order details in sale order entry.
        Label5.Text = "Show Factory/Vehicle Name With SaleOrder :" & vbCr & "If SaleOrderFvName=0 Then It Will Not Show Factory Name And Vehicle Name In Orderdetail In Sale Order." & vbCr & "If Value Of SaleOrderFvName=1 Then It Will Show Factory Name And Vehicle Name In Orderdetail In Sale Order."
    End Sub

    Private Sub ChkSaleOrderFvName_Leave(sender As Object, e As EventArgs) Handles ChkSaleOrderFvName.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkShowQuotationSeries_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowQuotationSeries.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowQuotationSeries_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkShowQuotationSeries.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkShowQuotationSeries_Enter(sender As Object, e As EventArgs) Handles ChkShowQuotationSeries.Enter
        On Error Resume Next
        ' Per the help, 1 shows the quotation series in quotation entry and 0 does nothing.
        Label5.Text = "Show Quotation Series In Quotation :" & vbCr & "If ShowQuotationSeries=0 Then It Will Not Work." & vbCr & "If Value Of ShowQuotationSeries=1 Then It Will Show Quotation Series Of Quotation Entry."
    End Sub

    Private Sub ChkShowQuotationSeries_Leave(sender As Object, e As EventArgs) Handles ChkShowQuotationSeries.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkQuotSomeOptionHide_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkQuotSomeOptionHide.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkQuotSomeOptionHide_KeyDown(sender As Object, e As KeyEventArgs) Handles ChkQuotSomeOptionHide.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkQuotSomeOptionHide_Enter(sender As Object, e As EventArgs) Handles ChkQuotSomeOptionHide.Enter
        On Error Resume Next
        ' Per the text, 1 hides the salesperson and extra sales field controls in quotation entry.
        ' Like every other help string here, it is cleared again by the matching Leave handler
        ' below.
        Label5.Text = "Hide Quotation Additional Field Like lr No,lr Date Etc :" & vbCr & "If QuotSomeOptionHide=0 Then It Will Not Work." & vbCr & "If Value Of QuotSomeOptionHide=1 Then It Will Salesperson  And Salesextrafield Control Hide In Quotation Entry."
    End Sub

    Private Sub ChkQuotSomeOptionHide_Leave(sender As Object, e As EventArgs) Handles ChkQuotSomeOptionHide.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
End Class
