' Gives each option on the parameter form a short help text and keyboard handling. When a control
' gains focus, its Enter handler writes an explanation into Label5, and its Leave handler blanks
' Label5 again, so the label only describes the option in use. Key presses are handed to the
' form's Keyb routine (KeyDown) and KeyF routine (KeyPress), except where a control acts on a key
' itself: Escape jumps to txTRptWord, and Return moves the tab strip on. Some Enter handlers also
' switch SSTab1 to the page holding the control, so keyboard focus and the visible page stay
' together. The ChkOption handlers at the end serve many boxes through long Handles lists; one of
' them picks the help text by the sender's Name. CmbCurrencyBox is validated against three fixed
' texts.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the help for chkTinStopOnExp into Label5 while the box has focus; chkTinStopOnExp_Leave
    ''' clears it again, so Label5 only ever holds the help of the focused option.
    ''' </summary>
    Private Sub chkTinStopOnExp_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTinStopOnExp.Enter
        ' On Error Resume Next skips any run-time error on a later line, so a focus change never
        ' raises an error from this handler; every handler in this file opens the same way.
        On Error Resume Next
        ' vbCr splits the label into a caption line and an explanation line. In these help texts
        ' (-1) is the number VB uses for True and (0) the one for False, so they read as checked
        ' versus unchecked.
        Label5.Text = "TIN STOP ON EXP:->" & vbCr & "(-1) DURING TIN ENTRY IN STOP ON EXPIRY COLUMN."
    End Sub

    ''' <summary>
    ''' Forwards the whole KeyEventArgs to Keyb, so any key navigation or suppression for this box
    ''' comes from that shared routine, not from here.
    ''' </summary>
    Private Sub chkTinStopOnExp_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkTinStopOnExp.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' Forwards the KeyPressEventArgs to KeyF; if KeyF marks the event Handled, the check box does
    ''' not process the character itself.
    ''' </summary>
    Private Sub chkTinStopOnExp_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkTinStopOnExp.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Blanking on Leave matters because the next control may set no help of its own. The old
    ''' control's Leave runs before the new control's Enter, so a fresh help text is not wiped out.
    ''' </summary>
    Private Sub chkTinStopOnExp_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTinStopOnExp.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Help for the TOUT net-rate option: checked means the net rate is filled in by hand during
    ''' entry, unchecked means it is worked out automatically.
    ''' </summary>
    Private Sub Chktoautonetcalculation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktoautonetcalculation.Enter
        On Error Resume Next
        Label5.Text = "TOUT NET CALCULATION:->" & vbCr & "(-1) DURING TIN. ENTRY MANULA FILUP FOR NET RATE (0) FOR AUTO CALCULATE."
    End Sub
    ''' <summary>
    ''' Same key routing as the other boxes: KeyDown to Keyb, KeyPress to KeyF.
    ''' </summary>
    Private Sub Chktoautonetcalculation_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktoautonetcalculation.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktoautonetcalculation_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktoautonetcalculation.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktoautonetcalculation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktoautonetcalculation.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Help for the F2 quantity display in TOUT entry: checked shows the party's back records,
    ''' unchecked shows nothing.
    ''' </summary>
    Private Sub Chktoautoshowqtyf2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktoautoshowqtyf2.Enter
        On Error Resume Next
        Label5.Text = "TOUT AUTO SHOW QTY F2:->" & vbCr & "(-1) DURING TOUT ENNTRY DISPLAY FOR PARTY BACK RECORD (0) FOR NO SHOW."
    End Sub
    Private Sub Chktoautoshowqtyf2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktoautoshowqtyf2.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktoautoshowqtyf2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktoautoshowqtyf2.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktoautoshowqtyf2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktoautoshowqtyf2.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' The caption text is shown exactly as written in the string; only the explanation line
    ''' describes the TOUT stop on the cash/credit column.
    ''' </summary>
    Private Sub Chktodefaultcashcredittout_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktodefaultcashcredittout.Enter
        On Error Resume Next
        Label5.Text = "TSTOPONCASHCREDIT:->" & vbCr & "(-1) DURING TOUT ENTRY IN STOP ON CASH/CREDIT COLUMN."
    End Sub
    Private Sub Chktodefaultcashcredittout_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktodefaultcashcredittout.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktodefaultcashcredittout_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktodefaultcashcredittout.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktodefaultcashcredittout_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktodefaultcashcredittout.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Checked shows the master in the VVI menu during TOUT entry, and unchecked hides it;
    ''' chkHotInfo carries the same choice for sale entry in ChkOption_Enter.
    ''' </summary>
    Private Sub Chktohotinfo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktohotinfo.Enter
        On Error Resume Next
        Label5.Text = "TOUT HOT INFO:->" & vbCr & "(-1) FOR MASTER IN VVI MENU DISPLAY (0) FOR NO DISPLAY IN TOUT ENTRY."
    End Sub
    Private Sub Chktohotinfo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktohotinfo.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktohotinfo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktohotinfo.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktohotinfo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktohotinfo.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' The two posting options, account and report, follow the same rule: checked (-1) posts the
    ''' TOUT entry, unchecked (0) does not post it.
    ''' </summary>
    Private Sub Chktopostinginaccount_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktopostinginaccount.Enter
        On Error Resume Next
        Label5.Text = "TOUT POSTING IN ACCOUNT:->" & vbCr & "(-1) FOR  TOUT ENTRY IN POSTING ACCOUNT (0) FOR NO POSTING."
    End Sub
    Private Sub Chktopostinginaccount_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktopostinginaccount.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktopostinginaccount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktopostinginaccount.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktopostinginaccount_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktopostinginaccount.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub Chktopostinginreport_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktopostinginreport.Enter
        On Error Resume Next
        Label5.Text = "TOUT POSTING IN REPORT:->" & vbCr & "(-1) FOR  TOUT ENTRY IN POSTING REPORT (0) FOR NO POSTING."
    End Sub
    Private Sub Chktopostinginreport_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktopostinginreport.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktopostinginreport_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktopostinginreport.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktopostinginreport_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktopostinginreport.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Checked makes sale entry calculate the scheme automatically. cmbAutoSchemeSale sets where
    ''' that scheme is looked up.
    ''' </summary>
    Private Sub Chktoschemeautosale_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktoschemeautosale.Enter
        On Error Resume Next
        Label5.Text = "SCHEME AUTO SALE:->" & vbCr & "(-1) DURING SALE ENTRY SCHEME AUTO CALCULATE (0) FOR NO CALCULATE."
    End Sub
    Private Sub Chktoschemeautosale_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktoschemeautosale.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktoschemeautosale_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktoschemeautosale.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Brings SSTab1 page 2 to the front, the same page that Chktostoponmaster_Enter selects.
    ''' Label5 is not touched here.
    ''' </summary>
    Private Sub ChktoShowtoutsalesperson_GotFocus()
        On Error Resume Next
        SSTab1.SelectedIndex = 2
    End Sub
    ''' <summary>
    ''' KeyCode and Shift are not read; only eventArgs is passed on to Keyb.
    ''' </summary>
    Private Sub ChktoShowtoutsalesperson_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' KeyAscii is not read; only eventArgs goes to KeyF, as in the other KeyPress handlers.
    ''' </summary>
    Private Sub ChktoShowtoutsalesperson_KeyPress(ByRef KeyAscii As Short, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Clears the help that Chktoschemeautosale_Enter wrote.
    ''' </summary>
    Private Sub Chktoschemeautosale_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktoschemeautosale.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Focus on Chktostoponbatch leaves Label5 as it is; only its keys are routed, to Keyb and
    ''' KeyF.
    ''' </summary>
    Private Sub Chktostoponbatch_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponbatch.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostoponbatch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponbatch.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Covers the stop on the batch-to-print column in TOUT entry. Chktostoponbatch, just above,
    ''' has key routing only.
    ''' </summary>
    Private Sub Chktostoponbatchtoprint_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponbatchtoprint.Enter
        On Error Resume Next
        Label5.Text = "TOUT STOP ON BATCH TO PRINT:->" & vbCr & "(-1) DURING TOUT ENTRY IN STOP ON BATCH TO PRINT COLUMN."
    End Sub
    Private Sub Chktostoponbatchtoprint_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponbatchtoprint.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostoponbatchtoprint_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponbatchtoprint.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktostoponbatchtoprint_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponbatchtoprint.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Only key routing for Chktostoponcashcredit: KeyDown to Keyb, KeyPress to KeyF; Label5 is
    ''' left unchanged when it gains focus.
    ''' </summary>
    Private Sub Chktostoponcashcredit_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponcashcredit.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostoponcashcredit_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponcashcredit.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' The TOUT stop options from here on share one help pattern: checked (-1) stops the cursor on
    ''' the named column during TOUT entry.
    ''' </summary>
    Private Sub Chktostoponextrafield_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponextrafield.Enter
        On Error Resume Next
        Label5.Text = "TOUT STOP ON EXTRA FIELD:->" & vbCr & "(-1) DURING TOUT ENTRY IN STOP EXTRA  COLUMN."
    End Sub
    Private Sub Chktostoponextrafield_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponextrafield.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostoponextrafield_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponextrafield.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktostoponextrafield_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponextrafield.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Checked stops on the free-quantity column during TOUT entry.
    ''' </summary>
    Private Sub Chktostoponfree_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponfree.Enter
        On Error Resume Next
        Label5.Text = "TOUT STOP ON FREE:->" & vbCr & "(-1) DURING TOUT ENTRY IN STOP ON FREE COLUMN."
    End Sub
    Private Sub Chktostoponfree_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponfree.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostoponfree_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponfree.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktostoponfree_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponfree.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Selects SSTab1 page 2 before writing the help, so the page holding this box comes into view
    ''' when keyboard focus arrives from another page.
    ''' </summary>
    Private Sub Chktostoponmaster_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponmaster.Enter
        On Error Resume Next
        SSTab1.SelectedIndex = 2
        Label5.Text = "TSTOPONMASTER:->" & vbCr & "(-1) DURING TOUT ENTRY IN STOP ON DIS IN %  COLUMN."
    End Sub
    Private Sub Chktostoponmaster_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponmaster.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostoponmaster_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponmaster.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktostoponmaster_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponmaster.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Checked stops on the master-tax column during TOUT entry; chkMstTax carries the same choice
    ''' for sale entry.
    ''' </summary>
    Private Sub Chktostoponmastertax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponmastertax.Enter
        On Error Resume Next
        Label5.Text = "TOUT STOP ON MASTER TAX:->" & vbCr & "(-1) DURING TOUT ENTRY IN STOP ON MASTER TAX  COLUMN."
    End Sub
    Private Sub Chktostoponmastertax_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponmastertax.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostoponmastertax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponmastertax.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktostoponmastertax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponmastertax.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Checked stops on the rate column during TOUT entry.
    ''' </summary>
    Private Sub Chktostoponrate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponrate.Enter
        On Error Resume Next
        Label5.Text = "TSTOPONRATE:->" & vbCr & "(-1) DURING TOUT ENTRY IN STOP ON RATE COLUMN."
    End Sub
    Private Sub Chktostoponrate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponrate.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostoponrate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponrate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktostoponrate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponrate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Checked stops on the remarks column during TOUT entry.
    ''' </summary>
    Private Sub Chktostoponremarks_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponremarks.Enter
        On Error Resume Next
        Label5.Text = "TOUT STOP ON REMARKS:->" & vbCr & "(-1) DURING TOUT ENTRY IN STOP REMARKS COLUMN."
    End Sub
    Private Sub Chktostoponremarks_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostoponremarks.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostoponremarks_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostoponremarks.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktostoponremarks_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostoponremarks.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Chktostoponreplace routes keys only; its focus does not change Label5.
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
    ''' Checked stops on the tax column during TOUT entry.
    ''' </summary>
    Private Sub Chktostopontax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostopontax.Enter
        On Error Resume Next
        Label5.Text = "TSTOPONTAX:->" & vbCr & "(-1) DURING TOUT ENTRY IN STOP ON TAX COULMAN."
    End Sub
    Private Sub Chktostopontax_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chktostopontax.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chktostopontax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chktostopontax.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chktostopontax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chktostopontax.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' chkTransferInStop routes keys only; its focus does not change Label5.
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
    ''' Covers TIN entry rather than TOUT entry: checked stops on the purchase-rate column.
    ''' </summary>
    Private Sub chktStoponTinRate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chktStoponTinRate.Enter
        On Error Resume Next
        Label5.Text = "TIN STOP ON TIN RATE:->" & vbCr & "(-1) DURING TIN  ENTRY IN STOP ON PUR.RATE COLUMN."
    End Sub
    Private Sub chktStoponTinRate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chktStoponTinRate.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chktStoponTinRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chktStoponTinRate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub chktStoponTinRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chktStoponTinRate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Checked shows the expiry column and unchecked hides it. chkTinStopOnExp only matters for the
    ''' stop on that column in TIN entry.
    ''' </summary>
    Private Sub Chkuseexpdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkuseexpdate.Enter
        On Error Resume Next
        Label5.Text = "USE EXP DATE:->" & vbCr & "(-1) FOR SHOW EXPIRYCOLUMN(0) FOR NO SHOW EXPIRY COLUMN."
    End Sub
    Private Sub Chkuseexpdate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkuseexpdate.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Chkuseexpdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkuseexpdate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub Chkuseexpdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkuseexpdate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' The chkV boxes from here on each choose one figure that the VVI menu shows during sale
    ''' entry; this one is the gap from MRP to sale rate.
    ''' </summary>
    Private Sub chkVDiffMrpSale_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffMrpSale.Enter
        On Error Resume Next
        Label5.Text = "VVI DIFF MRP TO SALE:->" & vbCr & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN MRP TO SALERATE."
    End Sub
    Private Sub chkVDiffMrpSale_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVDiffMrpSale.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chkVDiffMrpSale_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVDiffMrpSale.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub chkVDiffMrpSale_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffMrpSale.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' VVI figure: the gap from sale rate to purchase rate.
    ''' </summary>
    Private Sub chkVDiffSalePur_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffSalePur.Enter
        On Error Resume Next
        Label5.Text = "VVI DIFF SALE TO PURCHASE:->" & vbCr & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN SALE TO PURCHASE."
    End Sub
    Private Sub chkVDiffSalePur_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVDiffSalePur.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chkVDiffSalePur_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVDiffSalePur.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub chkVDiffSalePur_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffSalePur.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' VVI figure: the gap from trade rate to sale rate.
    ''' </summary>
    Private Sub chkVDiffTradeSale_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffTradeSale.Enter
        On Error Resume Next
        Label5.Text = "VVI DIFF TRADE TO SALE:->" & vbCr & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN TRADERATE TO SALE RATE."
    End Sub
    Private Sub chkVDiffTradeSale_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVDiffTradeSale.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chkVDiffTradeSale_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVDiffTradeSale.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub chkVDiffTradeSale_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVDiffTradeSale.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' VVI figure: the margin percentage. Chkdiffmarginamount in ChkOption_Enter offers the margin
    ''' as an amount instead.
    ''' </summary>
    Private Sub chkVMarginPer_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVMarginPer.Enter
        On Error Resume Next
        Label5.Text = "VVI MARGIN PER:->" & vbCr & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN MAGIN%."
    End Sub
    Private Sub chkVMarginPer_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVMarginPer.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chkVMarginPer_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVMarginPer.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub chkVMarginPer_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVMarginPer.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' VVI figure: the purchase discount.
    ''' </summary>
    Private Sub chkVPurDis_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVPurDis.Enter
        On Error Resume Next
        Label5.Text = "VVI PURCHASE DISCOUNT:->" & vbCr & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN DISCOUNT."
    End Sub
    Private Sub chkVPurDis_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVPurDis.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chkVPurDis_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVPurDis.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub chkVPurDis_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVPurDis.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' chkVPurNet routes keys only; its focus does not change Label5, unlike chkVPurNetDis below.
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
    ''' VVI figure: the purchase net discount.
    ''' </summary>
    Private Sub chkVPurNetDis_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVPurNetDis.Enter
        On Error Resume Next
        Label5.Text = "VVI PURCHASE NET DIS:->" & vbCr & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN PUR.NET DISCOUNT."
    End Sub
    Private Sub chkVPurNetDis_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVPurNetDis.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chkVPurNetDis_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVPurNetDis.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub chkVPurNetDis_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVPurNetDis.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' VVI figure: the purchase rate.
    ''' </summary>
    Private Sub ChkVPurrate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkVPurrate.Enter
        On Error Resume Next
        Label5.Text = "VVI PURCHASE RATE:->" & vbCr & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN PUR.RATE."
    End Sub
    Private Sub ChkVPurrate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkVPurrate.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub ChkVPurrate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkVPurrate.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub ChkVPurrate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkVPurrate.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' VVI figure: the sale net rate.
    ''' </summary>
    Private Sub chkVSaleNet_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVSaleNet.Enter
        On Error Resume Next
        Label5.Text = "VVI SALE NET:->" & vbCr & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN SALENET."
    End Sub
    Private Sub chkVSaleNet_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVSaleNet.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chkVSaleNet_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVSaleNet.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub chkVSaleNet_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVSaleNet.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' VVI figure: the scheme.
    ''' </summary>
    Private Sub chkVScheme_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVScheme.Enter
        On Error Resume Next
        Label5.Text = "VVI SCHEME:->" & vbCr & "(-1) DURING SALE ENTRY DISPLY FOR VVI MENU IN SCHEME."
    End Sub
    Private Sub chkVScheme_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkVScheme.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chkVScheme_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkVScheme.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub chkVScheme_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkVScheme.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Brings SSTab1 page 10 forward on Enter, because the KeyPress handler of this box moves on to
    ''' page 11 rather than calling KeyF.
    ''' </summary>
    Private Sub chkvvisalefalsescheme_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkvvisalefalsescheme.Enter
        On Error Resume Next
        SSTab1.SelectedIndex = 10
        Label5.Text = "VVI SALE FALSE SCHEME:->" & vbCr & "(-1) DURING SALE ENTRY DISPLAY FOR VVIFALSSCHEME SHOW (0) FOR NO SHOW."
    End Sub
    Private Sub chkvvisalefalsescheme_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkvvisalefalsescheme.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub chkvvisalefalsescheme_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkvvisalefalsescheme.KeyPress
        ' Keys are not passed to KeyF here. Asc of the character is compared with Keys.Return
        ' (13): pressing Enter gives 13 = 13 and switches SSTab1 to page 11. Any other key, Space
        ' included, is left to the check box's default handling. KeyDown still goes to Keyb first.
        On Error Resume Next
        If (Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Return) Then
            SSTab1.SelectedIndex = 11
        End If
    End Sub
    Private Sub chkvvisalefalsescheme_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkvvisalefalsescheme.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' SelectAll on Enter means the first typed character replaces the whole current value instead
    ''' of being appended to it.
    ''' </summary>
    Private Sub cmbAutoSchemeSale_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAutoSchemeSale.Enter
        On Error Resume Next
        cmbAutoSchemeSale.SelectAll()
        ' Value 1 takes the latest scheme found on invoices such as purchase, opening stock or
        ' transfer-in; value 2 takes the scheme set up for the product.
        Label5.Text = "AUTO SCHEME SALE FROM:->" & vbCr & "IF VALUE=1 THEN SCHEME WILL BE SEARCHED AND TAKEN LASTEST SCHEME FROM INVOICES(e.g FROM PURCHASE OR OPENING PRODUCT STOCK OR TRANSFERIN)." & vbCr & "IF VALUE=2 THEN SCHEME WILL BE SEARCHED IN SCHEME FOR PRODUCT."
    End Sub
    Private Sub cmbAutoSchemeSale_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbAutoSchemeSale.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub cmbAutoSchemeSale_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAutoSchemeSale.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' The three choice names in this help, without the (1) to (3) numbers, are the only texts
    ''' CmbCurrencyBox_Validating accepts, so a renamed choice has to be changed there as well.
    ''' </summary>
    Private Sub CmbCurrencyBox_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbCurrencyBox.Enter
        On Error Resume Next
        CmbCurrencyBox.SelectAll()
        Label5.Text = "Currency Box" & vbCr & "(1)Don't Show:-Currency box will not show." & vbCr & "(2)Show (Not Mandatory):-Currency box will not appeared but it will not be mandatory." & vbCr & "(3)Show (Mandatory):-Currency box will be appeared and it will be mandatory."
    End Sub
    Private Sub CmbCurrencyBox_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles CmbCurrencyBox.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub CmbCurrencyBox_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmbCurrencyBox.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Runs when focus tries to leave the combo. Setting Cancel keeps focus in the combo until one
    ''' of the three accepted texts, in any case and with any outer blanks, is entered.
    ''' </summary>
    Private Sub CmbCurrencyBox_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles CmbCurrencyBox.Validating
        On Error Resume Next
        Dim CurrencyText As String = String.Empty
        ' Trim and ToLower make the test ignore case and outer blanks: " SHOW (MANDATORY) "
        ' becomes "show (mandatory)" and matches the third branch.
        CurrencyText = CmbCurrencyBox.Text.Trim().ToLower
        ' The three accepted texts have empty branches; they only let validation pass and change
        ' nothing.
        If CurrencyText = "Don't Show".ToLower Then
        ElseIf CurrencyText = "Show (Not Mandatory)".ToLower Then
        ElseIf CurrencyText = "Show (Mandatory)".ToLower Then
        ElseIf CurrencyText = "" Then
            ' An empty or all-blank text (for example "   ", which trims to "") cancels without
            ' any message, so the box cannot be left empty.
            eventArgs.Cancel = True
        Else
            ' Any other text, such as "show" or "mandatory", gets a message box and keeps focus.
            ' Partial names are not completed to a choice.
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        CurrencyText = Nothing
    End Sub
    ''' <summary>
    ''' SelectAll, then page 5: the page holding cmbDefPdestn comes forward with its current value
    ''' selected, ready to be overwritten.
    ''' </summary>
    Private Sub cmbDefPdestn_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDefPdestn.Enter
        On Error Resume Next
        cmbDefPdestn.SelectAll()
        SSTab1.SelectedIndex = 5
        ' The values 1 to 7 pick which print option is selected by default.
        Label5.Text = "DEFAULT PRINT DESTIONATION:->" & vbCr & "1,2,3,4,5,6,7 FOR DEFAULT SALECT PRINT OPTION IN CUSTOMER CHOISE."
    End Sub
    Private Sub cmbDefPdestn_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbDefPdestn.KeyDown
        On Error Resume Next
        ' Escape moves focus to txTRptWord. No key is sent to Keyb from this combo, and every
        ' other key is left to the combo's default handling.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            txTRptWord.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Characters typed into the combo still go through KeyF, like those of the check boxes.
    ''' </summary>
    Private Sub cmbDefPdestn_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbDefPdestn.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub cmbDefPdestn_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDefPdestn.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ' The help these options show on Enter, as the same options of Sk_FrmParaNew show it.
    Private Sub ChkAppBillSlipDeleteafterconv_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppBillSlipDeleteafterconv.Enter
        ' These option-specific Enter handlers, down to chkMaster_Enter, pair with the shared
        ' ChkOption_Leave, which blanks Label5 for them, and with ChkOption_KeyDown and
        ' ChkOption_KeyPress for their keys.
        On Error Resume Next
        Label5.Text = "APP BILL SLIP DELETE AFTER CONV:->" & vbCr & "Check True The CheckBox To Delete Bill After Conversion in PackingSlip/Challan Entry" ' ver 2.1
    End Sub
    Private Sub ChkAppShowBillSlipOption_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppShowBillSlipOption.Enter
        On Error Resume Next
        Label5.Text = "APP SHOW BILL SLIP OPTION:->" & vbCr & "Check True The CheckBox To Display BillSlip in PackingSlip/Challan Entry"
    End Sub
    Private Sub ChkAppShowCashDiscount_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppShowCashDiscount.Enter
        On Error Resume Next
        Label5.Text = "APP SHOW CASH DISCOUNT:->" & vbCr & "Check True The CheckBox To Display Cash Discount Column in PackingSlip/Challan Entry" ' ver 2.1
    End Sub
    Private Sub ChkAppShowdiscountRs_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppShowdiscountRs.Enter
        On Error Resume Next
        ' Checked shows the rupee discount column in PackingSlip/Challan entry, next to the cash
        ' discount column of the option above.
        Label5.Text = "APP SHOW DISCOUNT RS:->" & vbCr & "Check True The CheckBox To Display Rs Dis Column in PackingSlip/Challan Entry" ' ver 2.1
    End Sub
    Private Sub ChkApprateshowautoonqty_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkApprateshowautoonqty.Enter
        On Error Resume Next
        ' Checked (-1) shows the product's last transaction detail while the packing slip is being
        ' entered.
        Label5.Text = "SHOW AUTO RATE ON QTY:->" & vbCr & "IF VALUE=-1 THEN SHOW THE LAST TRANSACTION DETAIL OF PRODUCT IN PACKING SLIP ENTRY." ' ver 2.1
    End Sub
    Private Sub ChkAutoAdjustment_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoAdjustment.Enter
        On Error Resume Next
        ' Checked picks the bill numbers automatically in Money Receipt entry.
        Label5.Text = "Auto Adjustment Of Bills In Money Receipt :" & vbCr & "Check True The Checkbox For Auto Selection (Bill No) In Money Receipt Entry."
    End Sub
    Private Sub ChkAutoSelectionMR_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoSelectionMR.Enter
        On Error Resume Next
        ' Checked picks the debit side automatically in Money Receipt entry.
        Label5.Text = "Auto Selection Debit Account Side Type In Money Receipt : " & vbCr & "Check True The Checkbox For Auto Selection (Dr) In Money Receipt Entry."
    End Sub
    Private Sub ChkAutoSelectionVR_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAutoSelectionVR.Enter
        On Error Resume Next
        ' Checked picks the account side automatically in Voucher entry.
        Label5.Text = "Auto Selection Credit Account Side Type In Voucher :" & vbCr & "Check True The Checkbox For Auto Selection (Dr) In Voucher Entry."
    End Sub
    Private Sub chkCcredit_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkCcredit.Enter
        On Error Resume Next
        ' Sale-entry stop on the cash/credit column; Chktodefaultcashcredittout carries the stop
        ' for TOUT entry.
        Label5.Text = "STOPONCASHCREDIT:->" & vbCr & "Check true the Checkbox for Stop On Cash/Credit Column in Sale Entry"
    End Sub
    Private Sub chkMaster_Enter(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles chkMaster.Enter
        On Error Resume Next
        ' Same explanation as Chktostoponmaster but for sale entry; unlike that handler it does
        ' not change the SSTab1 page.
        Label5.Text = "STOPONMASTER:->" & vbCr & "(-1) DURING SALE ENTRY IN STOP ON DIS IN %  COLUMN."
    End Sub

    ' The help the other options show on Enter, as the same options of Sk_FrmParaNew show it.
    Private Sub ChkOption_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkChallanshowbillslipoption.Enter,
            ChkGodNegative.Enter, ChkGodown.Enter,
            ChkInvoiceFormatSelection.Enter, ChkPageejectReport.Enter, Chkcomboascdec.Enter,
            Chkdefaultmboxcancel.Enter, Chkdiffmarginamount.Enter, Chkfreecalculationinfraction.Enter,
            ChkmessageboxonschemeRNI.Enter, chkDefCcredit.Enter, chkDifSaleNetPurNet.Enter, chkDiffMrpTrade.Enter,
            chkDisTotal.Enter, chkFree.Enter, chkHotInfo.Enter, chkMstTax.Enter, chkOrderQty.Enter,
            chknegativebilling.Enter
        ' One handler serves every box in its Handles list: eventSender is cast to Control and its
        ' Name picks the help. Names are compared as exact strings, so renaming a box in the
        ' designer, or adding one to the list without a matching Case, leaves Label5 unchanged on
        ' Enter.
        On Error Resume Next
        Select Case CType(eventSender, Control).Name
            Case "ChkChallanshowbillslipoption" : Label5.Text = "CHALLAN SHOW BILL SLIP OPTION:->" & vbCr & "Check True The CheckBox To Dislay BillSlip in  Purchase Challan Entry"
            ' Checked allows negative billing per godown; unchecked stops it.
            Case "ChkGodNegative" : Label5.Text = "GOD NEGATIVE:->" & vbCr & "CHECK TRUE THE CHECKBOX TO ALLOW NEGATIVE BILLING GODOWN WISE." & vbCr & "UNCHECK THE CHECK BOX TO STOP NEGATIVE BILLING GODOWN WISE "
            Case "ChkGodown" : Label5.Text = "GODOWN:->" & vbCr & "CHECK TRUE THE CHECKBOX TO SHOW THE GODOWN NAME IN ALL ENTRY SECTION." & vbCr & "UNCHECK THE CHECKBOX FOR NOT SHOW THE GODOWN NAME IN ENTRY SECTION"
            Case "ChkInvoiceFormatSelection" : Label5.Text = "INVOICE FORMATE SELECTION:->" & vbCr & "CHECK TRUE THE CHECKBOX FOR SHOW INVOICE FORMAT SELECTION."
            ' In this help (0) means full-page printout in every report section and (-1) limited
            ' printout.
            Case "ChkPageejectReport" : Label5.Text = "PAGE EJECT REPORT:->" & vbCr & "(O) FOR ALL REPORT SECTION FULL PAGE PRINT OUT (-1) FOR LIMITED PRINT."
            ' Checked lists records in ascending order in every entry; unchecked lists them in
            ' descending order.
            Case "Chkcomboascdec" : Label5.Text = "COMBOASCDSC:->" & vbCr & "IF YOU CHECK TRUE THE CHECKBOX THEN RECORD SHOW IN ASCENDING ORDER IN ALL ENTRY." & vbCr & "IF YOU UNCHECKED THE CHECKBOX THEN RECORD SHOW IN DECENDING ORDER IN ALL ENTRY."
            Case "Chkdefaultmboxcancel" : Label5.Text = "DEFAULT MBOX CANCEL:->" & vbCr & "IF YOU CHECK TRUE THE CHECKBOX THEN ALL ENTRY MESSAGE BOX DEFAULT SELECT FOR CANCEL COLUMN"
            Case "Chkdiffmarginamount" : Label5.Text = "VVI MARGIN AMOUNT:->" & vbCr & "Check True The CheckBox To Display MARGIN AMOUNT  For VVI MENU During Sale Entry."
            Case "Chkfreecalculationinfraction" : Label5.Text = "FREE CALCULATION IN FRACTION:->" & vbCr & "IF YOU CHECK TRUE THE CHECKBOX THEN FREE QTY CALCULATE IN FRACTION." & vbCr & "IF YOU UNCHECK THE CHECKBOX THEN FREE QTY NOT  CALCULATE IN FRACTION."
            Case "ChkmessageboxonschemeRNI" : Label5.Text = "MESSAGEBOX ON SCHEMERNI:->" & vbCr & "IF YOU CHECK TRUE THE CHECKBOX THEN MESSAGE DISPLAY IN SCHEME."
            ' Checked makes CASH the default invoice type; unchecked makes it CREDIT.
            Case "chkDefCcredit" : Label5.Text = "DEFAULT CASH CREDIT:->" & vbCr & "Check True The Checkbox For bydefault CASH in Inv.Type." & vbCr & "Uncheck The CheckBox For Bydefault CREDIT in Inv.Type."
            Case "chkDifSaleNetPurNet" : Label5.Text = "VVI DIFF SALENET TO PURCHASENET:->" & vbCr & "Check True The CheckBox To Display SALENET TO PURCHASENET  For VVI MENU During Sale Entry."
            Case "chkDiffMrpTrade" : Label5.Text = "VVI DIFF MRP TO TRADE:->" & vbCr & "Check True The CheckBox To Display MRP TO TRADERATE  For VVI MENU During Sale Entry."
            ' Explains the three-discount bill setting that is called for with (-1).
            Case "chkDisTotal" : Label5.Text = "DISCOUNT ON TOTAL:->" & vbCr & "BILL SETTING IN THREE DISCOUNT CALL FOR (-1)."
            Case "chkFree" : Label5.Text = "STOP ON FREE:->" & vbCr & "Check true the Checkbox for Stop On FREE Column in Sale Entry"
            Case "chkHotInfo" : Label5.Text = "HOT INFO:->" & vbCr & "(-1) FOR MASTER IN VVI MENU DISPLAY (0) FOR NO DISPLAY IN SALE ENTRY."
            Case "chkMstTax" : Label5.Text = "STOP ON MASTER TAX:->" & vbCr & "Check true the Checkbox for Stop On Master Tax Column in Sale Entry"
            Case "chkOrderQty" : Label5.Text = "STOPONORDERQTY:->" & vbCr & "(-1) DURING DISTRIBUTION SALE ENTRY IN STOP ON ORDER COLUMN."
            ' Checked allows selling a product whose stock is zero.
            Case "chknegativebilling" : Label5.Text = "NEGATIVEBILLING:->" & vbCr & "Check True CheckBox to Allow to Sale The Product which have Zero Stock"
        End Select
    End Sub

    ''' <summary>
    ''' The shared key and Leave handling of the options above, for the options that have no
    ''' handlers of their own: KeyDown goes to Keyb, KeyPress to KeyF, and Leave blanks the help.
    ''' </summary>
    Private Sub ChkOption_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkAppBillSlipDeleteafterconv.KeyDown, ChkAppBillSlipMultiWindow.KeyDown, ChkAppDefBillSlip.KeyDown,
            ChkAppShowBillSlipOption.KeyDown, ChkAppShowCashDiscount.KeyDown, ChkAppShowdiscountRs.KeyDown,
            ChkApprateshowautoonqty.KeyDown, ChkAutoAdjustment.KeyDown, ChkAutoSelectionMR.KeyDown,
            ChkAutoSelectionVR.KeyDown, ChkChallanshowbillslipoption.KeyDown, ChkCustomHeadReport.KeyDown,
            ChkGodNegative.KeyDown, ChkGodown.KeyDown, ChkInvoiceFormatSelection.KeyDown,
            ChkMultiuser.KeyDown, ChkNonmovingProduct.KeyDown, Chkcomboascdec.KeyDown,
            Chkdefaultmboxcancel.KeyDown, Chkdiffmarginamount.KeyDown, Chkfreecalculationinfraction.KeyDown,
            Chkmasterlock.KeyDown, ChkmessageboxonschemeRNI.KeyDown, chkCcredit.KeyDown,
            chkDefCcredit.KeyDown, chkDifSaleNetPurNet.KeyDown, chkDiffMrpTrade.KeyDown, chkDisTotal.KeyDown,
            chkFree.KeyDown, chkHotInfo.KeyDown, chkMaster.KeyDown, chkMstTax.KeyDown, chkOrderQty.KeyDown,
            chkbookmultidiscount.KeyDown, chkdiststoponscheme.KeyDown, chknegativebilling.KeyDown
        ' A box listed here must not also get its own KeyDown handler. VB runs every handler bound
        ' to an event, so Keyb would then see each key twice.
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub ChkOption_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkAppBillSlipDeleteafterconv.KeyPress, ChkAppBillSlipMultiWindow.KeyPress,
            ChkAppDefBillSlip.KeyPress, ChkAppShowBillSlipOption.KeyPress, ChkAppShowCashDiscount.KeyPress,
            ChkAppShowdiscountRs.KeyPress, ChkApprateshowautoonqty.KeyPress, ChkAutoAdjustment.KeyPress,
            ChkAutoSelectionMR.KeyPress, ChkAutoSelectionVR.KeyPress, ChkChallanshowbillslipoption.KeyPress,
            ChkCustomHeadReport.KeyPress, ChkGodNegative.KeyPress, ChkGodown.KeyPress,
            ChkInvoiceFormatSelection.KeyPress, ChkMultiuser.KeyPress, ChkNonmovingProduct.KeyPress,
            Chkcomboascdec.KeyPress, Chkdefaultmboxcancel.KeyPress, Chkdiffmarginamount.KeyPress,
            Chkfreecalculationinfraction.KeyPress, Chkmasterlock.KeyPress, ChkmessageboxonschemeRNI.KeyPress,
            chkCcredit.KeyPress, chkDefCcredit.KeyPress, chkDifSaleNetPurNet.KeyPress,
            chkDiffMrpTrade.KeyPress, chkDisTotal.KeyPress, chkFree.KeyPress, chkHotInfo.KeyPress,
            chkMaster.KeyPress, chkMstTax.KeyPress, chkOrderQty.KeyPress, chkbookmultidiscount.KeyPress,
            chkdiststoponscheme.KeyPress, chknegativebilling.KeyPress
        ' Holds the same 36 boxes as ChkOption_KeyDown; a box added to one list belongs in the
        ' other too, so that both its key events are handled alike.
        On Error Resume Next
        KeyF(eventArgs)
    End Sub
    Private Sub ChkOption_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkAppBillSlipDeleteafterconv.Leave, ChkAppShowBillSlipOption.Leave, ChkAppShowCashDiscount.Leave,
            ChkAppShowdiscountRs.Leave, ChkApprateshowautoonqty.Leave, ChkAutoAdjustment.Leave,
            ChkAutoSelectionMR.Leave, ChkAutoSelectionVR.Leave, ChkChallanshowbillslipoption.Leave,
            ChkGodNegative.Leave, ChkGodown.Leave, ChkInvoiceFormatSelection.Leave, Chkcomboascdec.Leave,
            Chkdefaultmboxcancel.Leave, Chkdiffmarginamount.Leave, Chkfreecalculationinfraction.Leave,
            ChkmessageboxonschemeRNI.Leave, chkCcredit.Leave, chkDefCcredit.Leave, chkDifSaleNetPurNet.Leave,
            chkDiffMrpTrade.Leave, chkDisTotal.Leave, chkFree.Leave, chkHotInfo.Leave, chkMaster.Leave,
            chkMstTax.Leave, chkOrderQty.Leave, chknegativebilling.Leave
        ' The list follows the boxes that write help on Enter, not the key-routed ones.
        ' ChkMultiuser, Chkmasterlock and the other boxes that write nothing to Label5 are not in
        ' it.
        On Error Resume Next
        Label5.Text = ""
    End Sub
End Class
