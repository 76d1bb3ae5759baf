' Gives each option control on this settings form context help: entering a check box or combo
' writes an explanation into Label5, and leaving clears it, so one label works as a shared help
' panel. Key presses are passed to KeyF, and most key downs to Keyb. cmbDistStock is the
' exception: its key down handles only Escape, which moves focus to TxBatchtoPrint. Two combos
' with long help texts enlarge Label5 and Shape1 and turn on Frame16 scrolling on Enter, then
' shrink them back on Leave, so each Enter must stay paired with its Leave. The currency combo is
' checked against three fixed choices, and the control arrays cmbDistLock and cmbProdOrder use
' GetIndex to choose help per element.
Imports DateFormatDll
Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when Chktostoponfree gets focus and puts its help into Label5. Chr(13) starts a new
    ''' line inside the label, so the heading and the explanation show on separate lines.
    ''' </summary>
    Private Sub Chktostoponfree_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponfree.Enter
        ' Every handler in this form begins this way, so a runtime error skips the failing
        ' statement and carries on, and no error reaches the user.
        On Error Resume Next
        Label5.Text = "TOUT STOP ON FREE:->" & Chr(13) & "Check true The CheckBox To Stop On Free Column in Tout Entry"

    End Sub

    ''' <summary>
    ''' Check boxes pass key downs to Keyb and key presses to KeyF. Navigation and key handling
    ''' therefore stay the same for every option on the page.
    ''' </summary>
    Private Sub Chktostoponfree_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponfree.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Hands the key press event to KeyF unchanged. Any handling, such as setting Handled, happens
    ''' inside KeyF.
    ''' </summary>
    Private Sub Chktostoponfree_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponfree.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the help panel when focus leaves. Without this, the text would stay on screen while
    ''' the next control, which may have no Enter handler, has focus.
    ''' </summary>
    Private Sub Chktostoponfree_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponfree.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' The help heading shows the setting name TSTOPONMASTER, while the text describes the Dis In%
    ''' column of Tout Entry.
    ''' </summary>
    Private Sub Chktostoponmaster_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponmaster.Enter
        On Error Resume Next
        Label5.Text = "TSTOPONMASTER:->" & Chr(13) & "Check true The CheckBox To Stop On Dis In% Column in Tout Entry"

    End Sub

    ''' <summary>
    ''' Same Keyb routing as the other check boxes.
    ''' </summary>
    Private Sub Chktostoponmaster_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponmaster.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Chktostoponmaster_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponmaster.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Pairs with Chktostoponmaster_Enter so that the master help text disappears on leaving.
    ''' </summary>
    Private Sub Chktostoponmaster_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponmaster.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for the check box that makes Tout Entry stop on the Master Tax column.
    ''' </summary>
    Private Sub Chktostoponmastertax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponmastertax.Enter
        On Error Resume Next
        Label5.Text = "TOUT STOP ON MASTER TAX:->" & Chr(13) & "Check true The CheckBox To Stop On Master Tax Column in Tout Entry"

    End Sub

    Private Sub Chktostoponmastertax_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponmastertax.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Chktostoponmastertax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponmastertax.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Blanks Label5 so that the master tax help does not carry over to the next field.
    ''' </summary>
    Private Sub Chktostoponmastertax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponmastertax.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for the rate stop option in Tout Entry, shown under the setting name TSTOPONRATE.
    ''' </summary>
    Private Sub Chktostoponrate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponrate.Enter
        On Error Resume Next
        Label5.Text = "TSTOPONRATE:->" & Chr(13) & "Check true The CheckBox To Stop On Rate Column in Tout Entry"

    End Sub

    Private Sub Chktostoponrate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponrate.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Chktostoponrate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponrate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the rate help when focus moves on.
    ''' </summary>
    Private Sub Chktostoponrate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponrate.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for stopping on the Remarks column in Tout Entry.
    ''' </summary>
    Private Sub Chktostoponremarks_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponremarks.Enter
        On Error Resume Next
        Label5.Text = "TOUT STOP ON REMARKS:->" & Chr(13) & "Check true The CheckBox To Stop On Remarks Column in Tout Entry"

    End Sub

    Private Sub Chktostoponremarks_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponremarks.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Chktostoponremarks_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponremarks.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the remarks help on leaving.
    ''' </summary>
    Private Sub Chktostoponremarks_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponremarks.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Chktostoponreplace has key handlers but no Enter or Leave handler. While it has focus,
    ''' Label5 stays as the previous control's Leave left it, which is blank for the controls that
    ''' clear it.
    ''' </summary>
    Private Sub Chktostoponreplace_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponreplace.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Chktostoponreplace_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponreplace.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Help for the tax column stop in Tout Entry.
    ''' </summary>
    Private Sub Chktostopontax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostopontax.Enter
        On Error Resume Next
        Label5.Text = "TSTOPONTAX:->" & Chr(13) & "Check true The CheckBox To Stop On Tax Column in Tout Entry"

    End Sub

    Private Sub Chktostopontax_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostopontax.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Chktostopontax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostopontax.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the tax help on leaving.
    ''' </summary>
    Private Sub Chktostopontax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostopontax.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' chkTransferInStop, like Chktostoponreplace, only routes keys, so it shows no help text of
    ''' its own.
    ''' </summary>
    Private Sub chkTransferInStop_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkTransferInStop.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkTransferInStop_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkTransferInStop.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' This option concerns the purchase rate column in T.In entry, not Tout Entry like the stop
    ''' options above.
    ''' </summary>
    Private Sub chktStoponTinRate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chktStoponTinRate.Enter
        'To Stop On Purchase rate Column  in Tin Entry
        On Error Resume Next
        Label5.Text = "TIN STOP ON TIN RATE:->" & Chr(13) & "Check True The CheckBox To Stop On Purchase Rate Column In T.In"
    End Sub

    Private Sub chktStoponTinRate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chktStoponTinRate.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chktStoponTinRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chktStoponTinRate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the T.In rate help.
    ''' </summary>
    Private Sub chktStoponTinRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chktStoponTinRate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' The help text here has three lines: a heading, then what the checked state does, then what
    ''' the unchecked state does.
    ''' </summary>
    Private Sub Chkuseexpdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkuseexpdate.Enter
        On Error Resume Next
        Label5.Text = "Show Expiry Date :" & Chr(13) & "If You Check True The Check Box Then Expiry Date Column Will Show." & Chr(13) & "If You Unchecked The Checkbox Then Expiry Date Column Will Not Show."

    End Sub

    Private Sub Chkuseexpdate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkuseexpdate.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Chkuseexpdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkuseexpdate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the expiry date help.
    ''' </summary>
    Private Sub Chkuseexpdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkuseexpdate.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' From here the chkV* check boxes each choose one value shown in the VVI menu during sale
    ''' entry. This one covers the MRP-to-sale-rate difference.
    ''' </summary>
    Private Sub chkVDiffMrpSale_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffMrpSale.Enter
        On Error Resume Next
        Label5.Text = "VVI DIFF MRP TO SALE:->" & Chr(13) & "Check True The CheckBox To Display MRP TO SALERATE  For VVI MENU During Sale Entry."

    End Sub

    Private Sub chkVDiffMrpSale_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVDiffMrpSale.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkVDiffMrpSale_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVDiffMrpSale.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the VVI MRP help.
    ''' </summary>
    Private Sub chkVDiffMrpSale_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffMrpSale.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for the sale-to-purchase difference shown in the VVI menu.
    ''' </summary>
    Private Sub chkVDiffSalePur_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffSalePur.Enter
        On Error Resume Next
        Label5.Text = "VVI DIFF SALE TO PURCHASE:->" & Chr(13) & "Check True The CheckBox To Display SALE TO PURCHASE  For VVI MENU During Sale Entry."

    End Sub

    Private Sub chkVDiffSalePur_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVDiffSalePur.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkVDiffSalePur_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVDiffSalePur.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the sale-to-purchase help.
    ''' </summary>
    Private Sub chkVDiffSalePur_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffSalePur.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for the trade-rate-to-sale-rate difference in the VVI menu.
    ''' </summary>
    Private Sub chkVDiffTradeSale_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffTradeSale.Enter
        On Error Resume Next
        Label5.Text = "VVI DIFF TRADE TO SALE:->" & Chr(13) & "Check True The CheckBox To Display TRADERATE TO SALERATE  For VVI MENU During Sale Entry."

    End Sub

    Private Sub chkVDiffTradeSale_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVDiffTradeSale.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkVDiffTradeSale_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVDiffTradeSale.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the trade-to-sale help.
    ''' </summary>
    Private Sub chkVDiffTradeSale_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffTradeSale.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for showing the margin percentage in the VVI menu.
    ''' </summary>
    Private Sub chkVMarginPer_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVMarginPer.Enter
        On Error Resume Next
        Label5.Text = "VVI MARGIN PER:->" & Chr(13) & "Check True The CheckBox To Display MARGIN %  For VVI MENU During Sale Entry."

    End Sub

    Private Sub chkVMarginPer_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVMarginPer.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkVMarginPer_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVMarginPer.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the margin help.
    ''' </summary>
    Private Sub chkVMarginPer_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVMarginPer.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for the purchase net discount column of the VVI menu.
    ''' </summary>
    Private Sub chkVPurDis_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVPurDis.Enter
        On Error Resume Next
        Label5.Text = "VVI PURCHASE DISCOUNT:->" & Chr(13) & "Check True The CheckBox To Display PUR. NET DISCOUNT  For VVI MENU During Sale Entry."

    End Sub

    Private Sub chkVPurDis_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVPurDis.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkVPurDis_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVPurDis.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the purchase discount help.
    ''' </summary>
    Private Sub chkVPurDis_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVPurDis.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' chkVPurNet has only key handlers and no help text, so the panel stays blank while it has
    ''' focus.
    ''' </summary>
    Private Sub chkVPurNet_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVPurNet.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkVPurNet_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVPurNet.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' This help text describes the option as (-1), the numeric value of True in Visual Basic,
    ''' rather than as a checked box.
    ''' </summary>
    Private Sub chkVPurNetDis_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVPurNetDis.Enter
        On Error Resume Next
        Label5.Text = "VVI PURCHASE NET DIS:->" & Chr(13) & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN PUR.NET DISCOUNT."

    End Sub

    Private Sub chkVPurNetDis_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVPurNetDis.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkVPurNetDis_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVPurNetDis.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the purchase net discount help.
    ''' </summary>
    Private Sub chkVPurNetDis_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVPurNetDis.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for showing the purchase rate in the VVI menu.
    ''' </summary>
    Private Sub ChkVPurrate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkVPurrate.Enter
        On Error Resume Next
        Label5.Text = "VVI PURCHASE RATE:->" & Chr(13) & "Check True The CheckBox To Display PUR. RATE  For VVI MENU During Sale Entry"

    End Sub

    Private Sub ChkVPurrate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkVPurrate.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub ChkVPurrate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkVPurrate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the purchase rate help.
    ''' </summary>
    Private Sub ChkVPurrate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkVPurrate.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for showing the sale net value in the VVI menu.
    ''' </summary>
    Private Sub chkVSaleNet_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVSaleNet.Enter
        On Error Resume Next
        Label5.Text = "VVI SALE NET:->" & Chr(13) & "Check True The CheckBox To Display SALENET For VVI MENU During Sale Entry."

    End Sub

    Private Sub chkVSaleNet_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVSaleNet.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkVSaleNet_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVSaleNet.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the sale net help.
    ''' </summary>
    Private Sub chkVSaleNet_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVSaleNet.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for showing the scheme in the VVI menu.
    ''' </summary>
    Private Sub chkVScheme_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVScheme.Enter
        On Error Resume Next
        Label5.Text = "VVI SCHEME:->" & Chr(13) & "Check True The CheckBox To Display SCHEME For VVI MENU During Sale Entry"

    End Sub

    Private Sub chkVScheme_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVScheme.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkVScheme_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVScheme.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the scheme help.
    ''' </summary>
    Private Sub chkVScheme_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVScheme.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help worded as (-1) to show and (0) to hide, matching how a checked box is stored as True.
    ''' </summary>
    Private Sub chkvvisalefalsescheme_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkvvisalefalsescheme.Enter
        On Error Resume Next
        Label5.Text = "VVI SALE FALSE SCHEME:->" & Chr(13) & "(-1) DURING SALE ENTRY DISPLAY FOR VVIFALSSCHEME SHOW (0) FOR NO SHOW."

    End Sub

    Private Sub chkvvisalefalsescheme_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkvvisalefalsescheme.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub chkvvisalefalsescheme_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkvvisalefalsescheme.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Clears the false scheme help.
    ''' </summary>
    Private Sub chkvvisalefalsescheme_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkvvisalefalsescheme.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' From here the settings are combos. On Enter, each combo selects its whole text so the first
    ''' key typed replaces the old value instead of adding to it.
    ''' </summary>
    Private Sub cmbAutoSchemeSale_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAutoSchemeSale.Enter
        On Error Resume Next
        cmbAutoSchemeSale.SelectAll()
        ' The help lists value 1, the latest scheme from invoices, and value 2, a lookup in the
        ' product scheme.
        Label5.Text = "Auto Scheme From Purchase Or Product Master :" & Chr(13) & "If AutoSchemeSaleFrom=1 Then Scheme Will Be Searched And Taken Lastest Scheme From Invoices (e.g. From Purchase Or Opening Product Stock Or Transferin)." & Chr(13) & "If Value Of AutoSchemeSaleFrom=2 Then Scheme Will Be Searched In Scheme For Product."

    End Sub

    ''' <summary>
    ''' The combos have no KeyDown handler, except cmbDistStock, so only KeyF sees their keys.
    ''' </summary>
    Private Sub cmbAutoSchemeSale_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbAutoSchemeSale.KeyPress

        On Error Resume Next
        KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Clears the auto scheme help.
    ''' </summary>
    Private Sub cmbAutoSchemeSale_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAutoSchemeSale.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help lists the three currency box choices that CmbCurrencyBox_Validating accepts.
    ''' </summary>
    Private Sub CmbCurrencyBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCurrencyBox.Enter
        On Error Resume Next
        CmbCurrencyBox.SelectAll()
        Label5.Text = "Currency Box" & Chr(13) & "(1)Don't Show:-Currency box will not show." & Chr(13) & "(2)Show (Not Mandatory):-Currency box will not appeared but it will not be mandatory." & Chr(13) & "(3)Show (Mandatory):-Currency box will be appeared and it will be mandatory."

    End Sub

    Private Sub CmbCurrencyBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCurrencyBox.KeyPress
        On Error Resume Next
        KeyF(e)

    End Sub

    ''' <summary>
    ''' Clears the currency help; Validating runs separately when focus tries to leave.
    ''' </summary>
    Private Sub CmbCurrencyBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCurrencyBox.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Accepts only the three fixed choices, compared without regard to case or surrounding spaces.
    ''' Setting e.Cancel keeps focus in the combo, so the user cannot leave until a valid choice is
    ''' entered.
    ''' </summary>
    Private Sub CmbCurrencyBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmbCurrencyBox.Validating
        On Error Resume Next
        Dim InputString As String = String.Empty
        ' Trims and lower-cases the entry, so " SHOW (MANDATORY) " becomes "show (mandatory)" and
        ' matches the third Case.
        InputString = CmbCurrencyBox.Text.Trim.ToLower
        Select Case InputString
            ' The three valid choices have empty Case bodies: they only stop the Case Else branch
            ' from running, and validation passes.
            Case "Don't Show".ToLower
            Case "Show (Not Mandatory)".ToLower
            Case "Show (Mandatory)".ToLower
            ' An empty or all-space entry is rejected silently: focus stays but no message
            ' appears.
            Case ""
                e.Cancel = True
            ' Any other text, for example "Yes", shows "Invalid Entry" and keeps focus in the
            ' combo.
            Case Else
                MsgBox("Invalid Entry")
                e.Cancel = True

        End Select
        ' Resets the local string. The outcome is already decided by e.Cancel.
        InputString = Nothing

    End Sub

    ''' <summary>
    ''' The print destination help has several lines, too many for the normal panel, so the panel is
    ''' enlarged first.
    ''' </summary>
    Private Sub cmbDefPdestn_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDefPdestn.Enter
        On Error Resume Next
        cmbDefPdestn.SelectAll()
        ' Grows Label5 and Shape1 together from 997x95 to 980x120, so the background shape still
        ' matches the label.
        Me.Label5.Size = New System.Drawing.Size(980, 120)
        Me.Shape1.Size = New System.Drawing.Size(980, 120)
        ' Scrolling on Frame16 lets the taller label be reached if it runs past the frame.
        Me.Frame16.AutoScroll = True
        ' Each line maps one DefaultPrintDestination value to the option pre-selected in the print
        ' dialog.
        Label5.Text = "Print Destination :->If DefaultPrintDestination=1 Then Print To Dos Printer Option Will Be Selected In Print Dialog." & Chr(13) & "If Value Of DefaultPrintDestination=2 Then Print To File Option Will Be Selected In Print Dialog." & Chr(13) & "If Value Of DefaultPrintDestination=3 Then Show Print Preview (DOS) Option Will Be Selected In Print Dialog." & Chr(13) & "If Value Of DefaultPrintDestination=4 Then Append To File Option Will Be Selected In Print Dialog." & Chr(13) & "If Value Of DefaultPrintDestination=5 Then Preview In Edit Mode (DOS) Option Will Be Selected In Print Dialog." & Chr(13) & "If Value Of DefaultPrintDestination=6 Then Windows Print Option Will Be Selected In Print Dialog." & Chr(13) & "If Value Of DefaultPrintDestination=7 Then Windows Print Option Will Be Selected In Print Dialog."

    End Sub

    Private Sub cmbDefPdestn_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbDefPdestn.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Undoes everything cmbDefPdestn_Enter changed. If the sizes here drift from those used by
    ''' cmbDistStock_Leave, the panel will look different depending on which combo was left last.
    ''' </summary>
    Private Sub cmbDefPdestn_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDefPdestn.Leave
        On Error Resume Next
        Label5.Text = ""
        ' Back to the normal 997x95 panel size that the other handlers assume.
        Me.Label5.Size = New System.Drawing.Size(997, 95)
        Me.Shape1.Size = New System.Drawing.Size(997, 95)
        ' Turns Frame16 scrolling off again to match the normal-size panel.
        Me.Frame16.AutoScroll = False

    End Sub

    ''' <summary>
    ''' Help for DefaultPrintMode: value 1 gives normal text and value 2 gives condensed text.
    ''' </summary>
    Private Sub cmbDefPmode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDefPmode.Enter
        On Error Resume Next
        cmbDefPmode.SelectAll()
        Label5.Text = "Default Print Mode :" & Chr(13) & "If DefaultPrintMode=1 Then Normal Text Print In Print Option." & Chr(13) & "If Value Of DefaultPrintMode=2 Then Condensed Text Print In Print Option."

    End Sub

    Private Sub cmbDefPmode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbDefPmode.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Clears the print mode help.
    ''' </summary>
    Private Sub cmbDefPmode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDefPmode.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' cmbDistLock is a control array. All its elements share these handlers, and GetIndex finds
    ''' the element that raised the event from the sender.
    ''' </summary>
    Private Sub cmbDistLock_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDistLock.Enter
        On Error Resume Next
        Dim Index As Short
        Index = cmbDistLock.GetIndex(eventSender)
        ' Selects the text of the element that actually got focus, not a fixed one.
        cmbDistLock(Index).SelectAll()
        ' Only element 1 has help text. Other elements get focus with the panel left as it was.
        If Index = 1 Then
            Label5.Text = "LOCK SALE DISCOUNT:->" & Chr(13) & "IF VALUE=3 THEN MANAGER AND OPERATOR GROUP TYPE LONGIN ARE NOT ALLOWED TO EDIT SALE DISCOUNT."
        End If
        Index = Nothing

    End Sub

    ''' <summary>
    ''' Index is read here, but every element passes its key press to KeyF the same way.
    ''' </summary>
    Private Sub cmbDistLock_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbDistLock.KeyPress
        On Error Resume Next
        Dim Index As Short
        Index = cmbDistLock.GetIndex(eventSender)
        KeyF(eventArgs)
        Index = Nothing

    End Sub

    ''' <summary>
    ''' Clears the panel only when element 1 loses focus, the only element whose Enter sets text.
    ''' </summary>
    Private Sub cmbDistLock_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDistLock.Leave
        On Error Resume Next
        Dim Index As Integer
        Index = cmbDistLock.GetIndex(eventSender)
        ' For other elements the panel is left as it was, so no text set by element 1 can remain
        ' after element 1's Leave.
        If Index = 1 Then
            Label5.Text = ""
        End If
        Index = Nothing

    End Sub

    ''' <summary>
    ''' The batch display help has the longest list on the page, so the panel grows even taller than
    ''' for the print destination.
    ''' </summary>
    Private Sub cmbDistStock_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDistStock.Enter
        On Error Resume Next
        cmbDistStock.SelectAll()
        ' Height 229, against 120 for cmbDefPdestn and 95 normally; Shape1 follows the label
        ' again.
        Me.Label5.Size = New System.Drawing.Size(980, 229)
        Me.Shape1.Size = New System.Drawing.Size(980, 229)
        Me.Frame16.AutoScroll = True
        ' Each line maps one DistStock value, from 0 to 14 with gaps, to which batches are shown
        ' and in what order.
        Label5.Text = "Batch Display Condition :" & Chr(13) & "If DistStock=1 Then It Will Show All Batch." & Chr(13) & "If Value Of DistStock=2 Then It Will Show Only Stock Batch." & Chr(13) & "If DistStock=0 Then It Will Show All Batch With All Stock Fields." & Chr(13) & "If Value Of DistStock=3 Then It Will Show All Batch Entdate With Accending Order." & Chr(13) & "If Value Of DistStock=4 Then It Will Show Only Stock Batch Entdate With Accending Order." & Chr(13) & "If Value Of DistStock=5 Then It Will Show All Batch Entdate With Decending Order." & Chr(13) & "If Value Of DistStock=6 Then It Will Show Only Stock Batch Entdate With Decending Order." & Chr(13) & "If Value Of DistStock=7 Then It Will Show All Batch Expdate With Accending Order." & Chr(13) & "If Value Of DistStock=8 Then It Will Show Only Stock Batch Expdate With Accending Order." & Chr(13) & "If Value Of DistStock=11 Then It Will Show All Batch Wise Accending Order." & Chr(13) & "If Value Of DistStock=12 Then It Will Show Only Stock Batch Wise Accending Order." & Chr(13) & "If Value Of DistStock=13 Then It Will Show All Without Expiry Batch." & Chr(13) & "If Value Of DistStock=14 Then It Will Show Positive Stock Without Expiry."


    End Sub

    ''' <summary>
    ''' This combo handles Escape itself instead of passing key downs to Keyb like the check boxes.
    ''' </summary>
    Private Sub cmbDistStock_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbDistStock.KeyDown
        On Error Resume Next
        ' Only Escape is acted on; all other keys fall through to KeyPress and KeyF.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Moving focus raises cmbDistStock_Leave, which shrinks the enlarged panel back before
            ' TxBatchtoPrint is active.
            TxBatchtoPrint.Focus()
        End If

    End Sub


    Private Sub cmbDistStock_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbDistStock.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Restores the panel after the batch help, using the same normal values as cmbDefPdestn_Leave.
    ''' </summary>
    Private Sub cmbDistStock_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDistStock.Leave
        On Error Resume Next
        Label5.Text = ""
        Me.Label5.Size = New System.Drawing.Size(997, 95)
        Me.Shape1.Size = New System.Drawing.Size(997, 95)
        Me.Frame16.AutoScroll = False

    End Sub

    ''' <summary>
    ''' cmbProdOrder is another control array, and elements 1, 3, 5 and 6 each have their own help
    ''' text.
    ''' </summary>
    Private Sub cmbProdOrder_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbProdOrder.Enter
        On Error Resume Next
        Dim Index As Integer
        ' GetIndex turns the sender into its element number, which drives the If chain below.
        Index = cmbProdOrder.GetIndex(eventSender)
        cmbProdOrder(Index).SelectAll()
        ' Elements without a branch, such as 2 or 4, set no text. For example, moving from element
        ' 3 to element 2 leaves the panel blank after element 3's Leave clears it.
        If Index = 1 Then
            Label5.Text = "DISPLAY INFO BAR:->" & Chr(13) & "(-1) DURING SCREAN FOR DISPLAY INFOBAR (0) FOR NO DISPALY."
        ElseIf Index = 3 Then
            Label5.Text = "IF YOU SELECT 1 THEN YOU ARE NOT ABLE TO EDIT INVOICE NUMBER."
        ElseIf Index = 5 Then
            Label5.Text = "If YOU PUT VALUE 1 THEN ADJUSTED BILL CAN NOT MODIFY. "
        ElseIf Index = 6 Then
            ' Element 6 has two lines of help: value 0 asks about changing MRP by scheme, and
            ' value 1 shows a text box for it.
            Label5.Text = "For Value Zero 0 it show Msg For Change MRP According To Scheme (Yes/No)" & Chr(13) & "IF YOU PUT VALUE 1 THEN SHOW THE TEXTBOX FOR CHANGE MRP ACCORDING TO SCHEME"
        End If
        Index = Nothing

    End Sub

    ''' <summary>
    ''' As with cmbDistLock, every element passes its key press to KeyF the same way.
    ''' </summary>
    Private Sub cmbProdOrder_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbProdOrder.KeyPress
        On Error Resume Next
        Dim Index As Short
        Index = cmbProdOrder.GetIndex(eventSender)
        KeyF(eventArgs)
        Index = Nothing

    End Sub

    ''' <summary>
    ''' Clears the panel only for the elements whose Enter wrote help. Other elements leave it
    ''' untouched.
    ''' </summary>
    Private Sub cmbProdOrder_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbProdOrder.Leave
        On Error Resume Next
        Dim Index As Integer
        Index = cmbProdOrder.GetIndex(eventSender)
        ' Each listed element has its own branch, although all of them blank the label.
        If Index = 1 Then
            Label5.Text = ""
        ElseIf Index = 3 Then
            Label5.Text = ""
        ElseIf Index = 5 Then
            Label5.Text = ""
        ElseIf Index = 6 Then
            Label5.Text = ""
        End If
        Index = Nothing

    End Sub

    ''' <summary>
    ''' Help for RoundedValue: 0 means no rounding, 1 standard rounding and 2 rounding up.
    ''' </summary>
    Private Sub cmbRndVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbRndVal.Enter
        On Error Resume Next
        cmbRndVal.SelectAll()
        Label5.Text = "Rounded Value In Outwards :" & Chr(13) & "If RoundedValue=0 Then For No Rounding." & Chr(13) & "If Value Of RoundedValue=1 Then For Standrad Rounding." & Chr(13) & "If Value Of RoundedValue=2 Then For Round Upper Side."

    End Sub

    Private Sub cmbRndVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbRndVal.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Clears the rounding help.
    ''' </summary>
    Private Sub cmbRndVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbRndVal.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for SaleProfitControl, whose listed values are 1, 4, 5 and 6; values 2 and 3 are not
    ''' described.
    ''' </summary>
    Private Sub cmbSpftCtrl_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpftCtrl.Enter
        On Error Resume Next
        cmbSpftCtrl.SelectAll()
        Label5.Text = "Show Profit Margin On Sale :" & Chr(13) & "If SaleProfitControl=1 Then Profit Margin Will Show In Sale." & Chr(13) & "If Value Of SaleProfitControl=4 Then Profit Margin Will Not Show In Sale." & Chr(13) & "If Value Of SaleProfitControl=5 Then Profit Margin Will Show For Admin In Sale." & Chr(13) & "If Value Of SaleProfitControl=6 Then Show Message On Profit Margin In Sale."

    End Sub

    Private Sub cmbSpftCtrl_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbSpftCtrl.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Clears the profit margin help.
    ''' </summary>
    Private Sub cmbSpftCtrl_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSpftCtrl.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for the option that shows the net rate in the batch selection grid of sale entry.
    ''' </summary>
    Private Sub cmbSshNetRate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSshNetRate.Enter
        On Error Resume Next
        cmbSshNetRate.SelectAll()
        Label5.Text = "SALE SHOW NET RATE:->" & Chr(13) & "1-FOR SHOW THE NET  RATE IN  BATCH SELECTION GRID IN SALE ENTRY."

    End Sub

    Private Sub cmbSshNetRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbSshNetRate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Clears the net rate help.
    ''' </summary>
    Private Sub cmbSshNetRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSshNetRate.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

    ''' <summary>
    ''' Help for the option that shows the purchase rate in the same batch selection grid.
    ''' </summary>
    Private Sub cmbSshPurRate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSshPurRate.Enter
        On Error Resume Next
        cmbSshPurRate.SelectAll()
        Label5.Text = "SALE SHOW PURCHASE RATE:->" & Chr(13) & "1-FOR SHOW THE PURCHASE  RATE IN  BATCH SELECTION GRID IN SALE ENTRY."
    End Sub

    Private Sub cmbSshPurRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbSshPurRate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)

    End Sub

    ''' <summary>
    ''' Clears the purchase rate help, the last Enter and Leave pair on this page.
    ''' </summary>
    Private Sub cmbSshPurRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbSshPurRate.Leave
        On Error Resume Next
        Label5.Text = ""

    End Sub

End Class
