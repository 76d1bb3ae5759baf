' Connects the keyboard and focus events of the option checkboxes on the Sk_FrmPara settings form
' to one shared pattern. Each KeyDown handler passes its KeyEventArgs to Keyb, and each KeyPress
' handler passes its KeyPressEventArgs to KeyF, so Keyb and KeyF decide key behaviour for these
' checkboxes. Most Enter handlers write a two-line help text into Label5, the Leave handlers blank
' it again, and some Enter handlers switch SSTab1 to a given tab page. Apart from one Escape jump
' from chkStopOnCompanyTin to cmbDefPdestn, Label5.Text and SSTab1.SelectedIndex are the only form
' state these handlers change. WinForms raises Leave on the control that loses focus before Enter
' on the one that gains it, so the old text is blanked first and the new help text stays on
' screen.
Imports DateFormatDll

Partial Class Sk_FrmPara
    Inherits System.Windows.Forms.Form

    'UPGRADE_WARNING: Event chkPageejectReport.KeyDown may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkPageejectReport_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPageejectReport.KeyDown
        ' KeyCode holds only the key part of the event. Dividing KeyData by &H10000 moves the
        ' Shift, Control and Alt flags down to 1, 2 and 4. Example: Ctrl+Shift+Tab arrives as
        ' KeyData &H30009, which gives Shift 3 and KeyCode 9.
        Dim KeyCode As Short = eventArgs.KeyCode
        ' Integer division (\) drops the low 16 bits that hold the key code, so only the modifier
        ' flags remain. Every combination fits easily in a Short, since Shift+Control+Alt together
        ' give at most 7.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Resume Next starts after the two Dim lines, so it covers only the Keyb call. If Keyb
        ' raises an error it does not handle itself, control returns here and goes on to End Sub
        ' instead of surfacing as an exception from the checkbox event.
        On Error Resume Next
        ' Keyb receives the same KeyEventArgs object the checkbox raised. Any property Keyb sets
        ' on it, such as Handled or SuppressKeyPress, is what WinForms acts on once this handler
        ' returns.
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' KeyAscii turns the typed character into its code: 13 for Enter, 32 for Space, 97 for a
    ''' lower-case a. Only eventArgs is passed to KeyF, not this number.
    ''' </summary>
    Private Sub ChkPageejectReport_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPageejectReport.KeyPress
        ' Asc reads the character from eventArgs.KeyChar. The Dim runs before Resume Next is set,
        ' so only the following KeyF call has its errors suppressed.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkPageejectReport.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkPageejectReport_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPageejectReport.Leave
        ' Blanks the help area when focus leaves ChkPageejectReport. This Leave fires before the
        ' Enter of the control that takes focus, so any help text that control writes comes later
        ' and stays visible.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkPartyPrintName.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkPartyPrintName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPartyPrintName.Enter
        ' Errors are suppressed from the first statement. If GetIndex fails, Index keeps its
        ' default of 0 and the first help text below is shown.
        On Error Resume Next
        ' ChkPartyPrintName is a group of checkboxes addressed by index, and GetIndex returns the
        ' sender's position in that group. The position picks the help text; a position other than
        ' 0 or 1 leaves Label5 as it was.
        Dim Index As Integer = ChkPartyPrintName.GetIndex(eventSender)
        ' Each member of the group brings page 0 of SSTab1 to the front on focus, whatever its
        ' index, before the help text is chosen.
        SSTab1.SelectedIndex = 0
        ' Index 0 shows the party print name explanation. vbCr splits every help string into a
        ' title line ending in :-> and an explanation line.
        If Index = 0 Then
            ' In these texts -1 and 0 are the numeric values of True and False in Visual Basic,
            ' the two values the explanations refer to.
            Label5.Text = "PARTY PRINT NAME:->" & vbCr & "(-1) DURING PARTY NAME ENTRY EXTRA PARTY PRINTCOLUMNDISPLAY."
        ElseIf Index = 1 Then
            Label5.Text = "PRODUCT SELECTION GRID:->" & vbCr & "1,2,3 DURING SALE ENTRY (PARTICULARS) COMBO IN AUTO CURSUR BILING DEFINE."
        End If
        Index = 0
    End Sub

    ''' <summary>
    ''' The sender is not passed to Keyb, so nothing in this call tells Keyb which ChkPartyPrintName
    ''' member raised the key. Example: Shift+Tab arrives as KeyData &amp;H10009, so Shift is 1
    ''' here.
    ''' </summary>
    Private Sub ChkPartyPrintName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPartyPrintName.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub


    ''' <summary>
    ''' Key presses from every ChkPartyPrintName member reach KeyF through this one handler.
    ''' Backspace, for instance, gives KeyAscii 8.
    ''' </summary>
    Private Sub ChkPartyPrintName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPartyPrintName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    'UPGRADE_WARNING: Event chkPartyPrintName.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkPartyPrintName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPartyPrintName.Leave
        ' Leave looks up the index again, with errors suppressed, so members 0 and 1 are handled
        ' the same way as on Enter.
        On Error Resume Next
        Dim Index As Integer = ChkPartyPrintName.GetIndex(eventSender)
        ' Both branches blank Label5. An index outside 0 and 1 leaves the text unchanged, matching
        ' Enter, which wrote nothing for such an index.
        If Index = 0 Then
            Label5.Text = ""
        ElseIf Index = 1 Then
            Label5.Text = ""
        End If
        Index = 0
    End Sub
    'UPGRADE_WARNING: Event chkpartytaxretailconv.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkpartytaxretailconv_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkpartytaxretailconv.Enter
        ' chkpartytaxretailconv writes help text only and leaves SSTab1 on whichever page is
        ' currently selected.
        On Error Resume Next
        ' This text explains only the -1 setting and says nothing about 0, unlike several of the
        ' texts further down.
        Label5.Text = "PARTY TAX RETAIL CONV:->" & vbCr & "(-1) FOR TAX INVOICE & RETAIL INVOICE AUTO CONVERT FOR SERIES SALE ENTRY."
    End Sub
    ''' <summary>
    ''' For a plain key Shift is 0, because every key code is below &amp;H10000. Enter alone gives
    ''' KeyData 13, and 13 \ &amp;H10000 = 0.
    ''' </summary>
    Private Sub chkpartytaxretailconv_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkpartytaxretailconv.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Passes the press to KeyF. With Resume Next in force, an error inside KeyF is swallowed, and
    ''' the press keeps whatever state KeyF gave eventArgs.
    ''' </summary>
    Private Sub chkpartytaxretailconv_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkpartytaxretailconv.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkpartytaxretailconv.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkpartytaxretailconv_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkpartytaxretailconv.Leave
        ' Blanks the text chkpartytaxretailconv_Enter wrote, once focus moves to another control.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkPautonetcalculation.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkPautonetcalculation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPautonetcalculation.Enter
        ' Explains both the -1 and the 0 setting of ChkPautonetcalculation, the two-value form
        ' several later options also use. The tab page is not changed.
        On Error Resume Next
        Label5.Text = "P AUTO NET CALCULATION:->" & vbCr & "(-1) DURING PUR. ENTRY MANULA FILUP FOR NET RATE (0) FOR AUTO CALCULATE."
    End Sub
    ''' <summary>
    ''' Ctrl+Enter on ChkPautonetcalculation arrives as KeyData &amp;H2000D, so Shift is 2 and
    ''' KeyCode 13. Keyb sees the full event arguments either way.
    ''' </summary>
    Private Sub ChkPautonetcalculation_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPautonetcalculation.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' KeyF gets the KeyPressEventArgs for ChkPautonetcalculation. Typing the digit 1 here gives
    ''' KeyAscii 49.
    ''' </summary>
    Private Sub ChkPautonetcalculation_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPautonetcalculation.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    'UPGRADE_WARNING: Event ChkPautonetcalculation.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkPautonetcalculation_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPautonetcalculation.Leave
        ' Clears Label5 so the ChkPautonetcalculation explanation does not stay on screen once
        ' another control has focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkproductprintname.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkproductprintname_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkproductprintname.Enter
        ' chkproductprintname has the same kind of text as index 0 of ChkPartyPrintName. It is a
        ' single control, so it needs no GetIndex lookup and does not touch SSTab1.
        On Error Resume Next
        Label5.Text = "PRODUCT PRINT NAME:->" & vbCr & "(-1) DURING PRODUCT NAME ENTRY EXTRA PRODUCT PRINTCOLUMNDISPLAY."
    End Sub

    ''' <summary>
    ''' Alt combinations give Shift 4. Example: Alt+F4 arrives as KeyData &amp;H40073, so KeyCode is
    ''' 115 and Shift is 4.
    ''' </summary>
    Private Sub chkproductprintname_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkproductprintname.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' Passes chkproductprintname key presses to KeyF. Escape arriving as a character gives
    ''' KeyAscii 27.
    ''' </summary>
    Private Sub chkproductprintname_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkproductprintname.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    'UPGRADE_WARNING: Event chkproductprintname.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkproductprintname_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkproductprintname.Leave
        ' The empty text ends the product print name help when focus moves away.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkPstopOnPurrate.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkPstopOnPurrate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPstopOnPurrate.Enter
        ' ChkPstopOnPurrate shows its help text without changing the tab page. ChkStopOnPurTax
        ' further down selects page 3 as well.
        On Error Resume Next
        Label5.Text = "P STOP ON PURCHASE RATE:->" & vbCr & "(-1) DURING PUR. ENTRY IN STOP ON PUR.RATE COLUMN."
    End Sub
    ''' <summary>
    ''' Arrow keys carry no modifier: Down gives KeyCode 40 and Shift 0 before the event goes to
    ''' Keyb.
    ''' </summary>
    Private Sub ChkPstopOnPurrate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPstopOnPurrate.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub
    ''' <summary>
    ''' KeyAscii is assigned before Resume Next is set, so only the KeyF call runs with errors
    ''' suppressed.
    ''' </summary>
    Private Sub ChkPstopOnPurrate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPstopOnPurrate.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkPstopOnPurrate.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkPstopOnPurrate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPstopOnPurrate.Leave
        ' Removes the ChkPstopOnPurrate help when focus leaves it.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkPurMastCheck.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkPurMastCheck_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkPurMastCheck.Enter
        ' ChkPurMastCheck only selects page 3 of SSTab1 and writes no help text. Label5 keeps
        ' whatever the previous control's Leave left, which is empty when that control blanks it.
        On Error Resume Next
        SSTab1.SelectedIndex = 3

    End Sub
    ''' <summary>
    ''' Same Keyb forwarding for ChkPurMastCheck. Example: Shift+F2 gives KeyData &amp;H10071, so
    ''' Shift is 1 and KeyCode 113.
    ''' </summary>
    Private Sub ChkPurMastCheck_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPurMastCheck.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' KeyF receives the ChkPurMastCheck key presses through the unchanged event arguments.
    ''' </summary>
    Private Sub ChkPurMastCheck_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPurMastCheck.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    'UPGRADE_WARNING: Event ChkpurStopOnexp.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkpurStopOnexp_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkpurStopOnexp.Enter
        ' Help text only; ChkpurStopOnexp does not select a tab page itself.
        On Error Resume Next
        Label5.Text = "PUR STOP ON EXP:->" & vbCr & "(-1) DURING PUR. ENTRY IN STOP ON EXPIRY COLUMN."
    End Sub
    ''' <summary>
    ''' For ChkpurStopOnexp, Space gives KeyCode 32 and Shift 0 before Keyb is called.
    ''' </summary>
    Private Sub ChkpurStopOnexp_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkpurStopOnexp.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Typed characters for ChkpurStopOnexp go to KeyF; Space as a character gives KeyAscii 32.
    ''' </summary>
    Private Sub ChkpurStopOnexp_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkpurStopOnexp.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkpurStopOnexp.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkpurStopOnexp_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkpurStopOnexp.Leave
        ' Blanks Label5 when focus leaves ChkpurStopOnexp.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' ChkPurStoponrate passes its keys to Keyb like the rest. Tab alone gives KeyData 9, so
    ''' KeyCode is 9 and Shift 0.
    ''' </summary>
    Private Sub ChkPurStoponrate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkPurStoponrate.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' KeyPress for ChkPurStoponrate goes to KeyF like every other checkbox here.
    ''' </summary>
    Private Sub ChkPurStoponrate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkPurStoponrate.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkRate.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkRate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRate.Enter
        ' Writes the chkRate help text; no tab change is made here.
        On Error Resume Next
        Label5.Text = "STOPONRATE:->" & vbCr & "(-1) DURING SALE ENTRY IN STOP ON RATE COLUMN."
    End Sub
    ''' <summary>
    ''' Keyb is called under Resume Next, so an error inside Keyb cannot stop this chkRate handler
    ''' from returning normally.
    ''' </summary>
    Private Sub chkRate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkRate.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkRate key presses are passed to KeyF. A capital A gives KeyAscii 65.
    ''' </summary>
    Private Sub chkRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkRate.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    'UPGRADE_WARNING: Event chkRate.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkRate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRate.Leave
        ' Blanks the chkRate help once focus moves on.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkReplace.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkReplace_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkReplace.Enter
        ' Writes the chkReplace help text, with title and explanation again split by vbCr.
        On Error Resume Next
        Label5.Text = "STOPONREPLACE:->" & vbCr & "(-1) DURING SALE ENTRY IN STOP ON RPL COLUMN."
    End Sub
    ''' <summary>
    ''' Shift+Enter on chkReplace gives KeyData &amp;H1000D, so Shift is 1 and KeyCode 13.
    ''' </summary>
    Private Sub chkReplace_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkReplace.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkReplace key presses are passed to KeyF; KeyAscii is only computed locally.
    ''' </summary>
    Private Sub chkReplace_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkReplace.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    'UPGRADE_WARNING: Event chkReplace.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkReplace_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkReplace.Leave
        ' Clears the chkReplace help on Leave.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkSalesextrafield.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkSalesextrafield_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkSalesextrafield.Enter
        ' The ChkSalesextrafield text explains both -1 and 0 and leaves the tab page alone.
        On Error Resume Next
        Label5.Text = "SALES EXTRA FIELD:->" & vbCr & "(-1) DURING SALE ENTRY EXTRA COLUMN SHOW (0) FOR NOT SHOW."
    End Sub
    ''' <summary>
    ''' Any change Keyb makes to the shared KeyEventArgs is what ChkSalesextrafield sees afterwards.
    ''' </summary>
    Private Sub ChkSalesextrafield_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkSalesextrafield.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkSalesextrafield key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkSalesextrafield_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkSalesextrafield.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkSalesextrafield.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkSalesextrafield_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkSalesextrafield.Leave
        ' Blanks Label5 when leaving ChkSalesextrafield.
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Shows the chkSautoShQtyF2 help text, which explains both -1 and 0, without changing the tab
    ''' page.
    ''' </summary>
    Private Sub chkSautoShQtyF2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSautoShQtyF2.Enter
        On Error Resume Next
        Label5.Text = "SALE AUTO SHOW QTY F2:->" & vbCr & "(-1) DURING SALE ENNTRY DISPLAY FOR PARTY BACK RECORD (0) FOR NO SHOW."
    End Sub
    ''' <summary>
    ''' For chkSautoShQtyF2, the F2 key alone gives KeyCode 113 and Shift 0.
    ''' </summary>
    Private Sub chkSautoShQtyF2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkSautoShQtyF2.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkSautoShQtyF2 key presses are passed to KeyF. Enter as a character gives KeyAscii 13.
    ''' </summary>
    Private Sub chkSautoShQtyF2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkSautoShQtyF2.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    'UPGRADE_WARNING: Event chkSautoShQtyF2.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkSautoShQtyF2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSautoShQtyF2.Leave
        ' Clears the chkSautoShQtyF2 help when focus leaves.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkSBatch.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkSBatch_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSBatch.Enter
        ' chkSBatch writes its help text; Label5 is the only thing this Enter changes.
        On Error Resume Next
        Label5.Text = "SALE STOP ON BATCH:->" & vbCr & "(-1) DURING SALE ENTRY IN STOP ON BATCH TO PRINT COLUMN."
    End Sub
    ''' <summary>
    ''' Ctrl+Tab on chkSBatch gives KeyData &amp;H20009, so Shift is 2 and KeyCode 9.
    ''' </summary>
    Private Sub chkSBatch_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkSBatch.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkSBatch key presses are passed to KeyF.
    ''' </summary>
    Private Sub chkSBatch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkSBatch.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkSBatch.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkSBatch_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSBatch.Leave
        ' Blanks the chkSBatch help when focus leaves.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event Chkscrollexpiry.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Chkscrollexpiry_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkscrollexpiry.Enter
        ' Chkscrollexpiry help text; like most options, it leaves SSTab1 alone.
        On Error Resume Next
        Label5.Text = "SCROLL EXPIRY:->" & vbCr & "(-1) FOR SHOW FOR SCROLL IN SALE."
    End Sub
    ''' <summary>
    ''' For Chkscrollexpiry, Up arrow gives KeyCode 38 and Shift 0.
    ''' </summary>
    Private Sub Chkscrollexpiry_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Chkscrollexpiry.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Chkscrollexpiry key presses are passed to KeyF.
    ''' </summary>
    Private Sub Chkscrollexpiry_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Chkscrollexpiry.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event Chkscrollexpiry.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Chkscrollexpiry_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Chkscrollexpiry.Leave
        ' Clears Label5 as focus leaves Chkscrollexpiry.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' ChkSetfocusoninvno passes its keys to Keyb, but none of these handlers writes help text for
    ''' it. Label5 stays as the previous control's Leave left it.
    ''' </summary>
    Private Sub ChkSetfocusoninvno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkSetfocusoninvno.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkSetfocusoninvno key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkSetfocusoninvno_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkSetfocusoninvno.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' With no Handles clause, this runs only when code calls it directly. KeyCode and Shift arrive
    ''' ByRef next to the event arguments, and only the arguments are passed to Keyb.
    ''' </summary>
    Private Sub Chkshowcurrentbalance_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Key-press version of the same direct-call form. KeyAscii arrives ByRef and is not changed
    ''' here, so the caller gets back the value it sent; only eventArgs goes to KeyF.
    ''' </summary>
    Private Sub Chkshowcurrentbalance_KeyPress(ByRef KeyAscii As Short, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Alt+Enter on ChkShowPrintEditMode gives KeyData &amp;H4000D, so Shift is 4 and KeyCode 13.
    ''' </summary>
    Private Sub ChkShowPrintEditMode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkShowPrintEditMode.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkShowPrintEditMode key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkShowPrintEditMode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkShowPrintEditMode.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkshowSalePurDis.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkshowSalePurDis_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkshowSalePurDis.Enter
        ' ChkshowSalePurDis help text. This option and the next three show options each write
        ' their own text on Enter and blank it on Leave.
        On Error Resume Next
        Label5.Text = "SHOW SALE PURCHASE DIS:->" & vbCr & "(-1) DURING SALE ENTRY IN SHOW BATCH TABLE IN PUR.DIS.COLUMN."
    End Sub
    ''' <summary>
    ''' ChkshowSalePurDis keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkshowSalePurDis_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkshowSalePurDis.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkshowSalePurDis key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkshowSalePurDis_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkshowSalePurDis.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    'UPGRADE_WARNING: Event ChkshowSalePurDis.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkshowSalePurDis_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkshowSalePurDis.Leave
        ' Clears Label5 after ChkshowSalePurDis loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkShowSalePurNetDis.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkShowSalePurNetDis_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkShowSalePurNetDis.Enter
        ' This text differs from the ChkshowSalePurDis one only by the word NET in the title and
        ' in the column name.
        On Error Resume Next
        Label5.Text = "SHOW SALE PURCHASE NET DIS:->" & vbCr & "(-1) DURING SALE ENTRY IN SHOW BATCH TABLE IN PUR.NET DIS.COLUMN."
    End Sub
    ''' <summary>
    ''' ChkShowSalePurNetDis keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkShowSalePurNetDis_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkShowSalePurNetDis.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkShowSalePurNetDis key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkShowSalePurNetDis_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkShowSalePurNetDis.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkShowSalePurNetDis.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkShowSalePurNetDis_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkShowSalePurNetDis.Leave
        ' Clears Label5 when ChkShowSalePurNetDis loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkShSMargin.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkShSMargin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShSMargin.Enter
        ' Help text for chkShSMargin; SSTab1 is not touched.
        On Error Resume Next
        Label5.Text = "SHOW SALE MARGIN:->" & vbCr & "(-1) DURING SALE ENTRY IN SHOW BATCH TABLE IN SHOW MARGIN COLUMN."
    End Sub
    ''' <summary>
    ''' chkShSMargin keys are passed to Keyb, with Shift worked out the same way as above.
    ''' </summary>
    Private Sub chkShSMargin_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkShSMargin.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkShSMargin key presses are passed to KeyF.
    ''' </summary>
    Private Sub chkShSMargin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkShSMargin.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    'UPGRADE_WARNING: Event chkShSMargin.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkShSMargin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShSMargin.Leave
        ' Blanks the margin help when focus leaves chkShSMargin.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkShSPurDetail.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkShSPurDetail_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShSPurDetail.Enter
        ' Help text for chkShSPurDetail, the last of the four show options.
        On Error Resume Next
        Label5.Text = "SHOW SALE PURCHASE DETAIL:->" & vbCr & "(-1) DURING SALE ENTRY DISPLAY IN BATCH TABLE IN PURCHASE DETAIL."
    End Sub
    ''' <summary>
    ''' chkShSPurDetail keys are passed to Keyb.
    ''' </summary>
    Private Sub chkShSPurDetail_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkShSPurDetail.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkSPersSh_KeyDown sits between the chkShSPurDetail handlers but is for another checkbox
    ''' name and has no Handles clause. It passes only the event arguments to Keyb.
    ''' </summary>
    Private Sub chkSPersSh_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' Key-press version for chkSPersSh, also with no Handles clause. KeyAscii comes ByRef and goes
    ''' back to the caller unchanged.
    ''' </summary>
    Private Sub chkSPersSh_KeyPress(ByRef KeyAscii As Short, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' chkShSPurDetail key presses are passed to KeyF.
    ''' </summary>
    Private Sub chkShSPurDetail_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkShSPurDetail.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkShSPurDetail.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkShSPurDetail_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkShSPurDetail.Leave
        ' Blanks Label5 when chkShSPurDetail loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkStopOnAppbillSlip.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStopOnAppbillSlip_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStopOnAppbillSlip.Enter
        ' The ChkStopOnAppbillSlip help text explains both -1 and 0.
        On Error Resume Next
        Label5.Text = "STOP ON APP BILL SLIP:->" & vbCr & "(-1) DURING PACKINGSLIP/CHALLAN ENTRY STON ON BILLSLIP (0) FOR NO STOP."
    End Sub
    ''' <summary>
    ''' ChkStopOnAppbillSlip keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkStopOnAppbillSlip_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkStopOnAppbillSlip.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkStopOnAppbillSlip key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkStopOnAppbillSlip_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkStopOnAppbillSlip.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    ''' <summary>
    ''' Clears the ChkStopOnAppbillSlip help when focus moves away.
    ''' </summary>
    Private Sub ChkStopOnAppbillSlip_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStopOnAppbillSlip.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' ChkStoponBatchToPrint passes its keys to Keyb. None of these handlers writes help text for
    ''' it, though its Leave still blanks Label5.
    ''' </summary>
    Private Sub ChkStoponBatchToPrint_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkStoponBatchToPrint.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkStoponBatchToPrint key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkStoponBatchToPrint_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkStoponBatchToPrint.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub


    'UPGRADE_WARNING: Event ChkStoponBatchToPrint.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStoponBatchToPrint_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStoponBatchToPrint.Leave
        ' Clears whatever text is still shown when ChkStoponBatchToPrint loses focus, even though
        ' this control wrote none itself.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkStopOnbillingon.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStopOnbillingon_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStopOnbillingon.Enter
        ' ChkStopOnbillingon help text, explaining both -1 and 0.
        On Error Resume Next
        Label5.Text = "STOP ON BILLING ON:->" & vbCr & "(-1) DURING SALE ENTRY STOP ON BILLING ONCOLUMN(0) FOR NO STOP."
    End Sub
    ''' <summary>
    ''' ChkStopOnbillingon keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkStopOnbillingon_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkStopOnbillingon.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkStopOnbillingon key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkStopOnbillingon_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkStopOnbillingon.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkStopOnbillingon.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStopOnbillingon_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStopOnbillingon.Leave
        ' Blanks Label5 when ChkStopOnbillingon loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkstopOncompanypur.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkstopOncompanypur_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkstopOncompanypur.Enter
        ' ChkstopOncompanypur selects page 3 of SSTab1 and writes no help text.
        On Error Resume Next
        SSTab1.SelectedIndex = 3

    End Sub
    ''' <summary>
    ''' ChkstopOncompanypur keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkstopOncompanypur_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkstopOncompanypur.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    ''' <summary>
    ''' ChkstopOncompanypur key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkstopOncompanypur_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkstopOncompanypur.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkStopOnCompanyTin.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkStopOnCompanyTin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkStopOnCompanyTin.Enter
        ' chkStopOnCompanyTin selects page 4 of SSTab1 when it gains focus and writes no help
        ' text.
        On Error Resume Next
        SSTab1.SelectedIndex = 4

    End Sub
    ''' <summary>
    ''' Passes the key to Keyb like the others, then moves focus to cmbDefPdestn when Escape is
    ''' pressed, the only key test in these handlers.
    ''' </summary>
    Private Sub chkStopOnCompanyTin_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkStopOnCompanyTin.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
        ' 27 is the key code of Escape. KeyCode leaves out modifiers, so Shift+Escape (KeyData
        ' &H1001B) also matches, with Shift 1. The check runs after Keyb, and thanks to Resume
        ' Next it still runs if Keyb raised an error.
        If KeyCode = 27 Then

            ' Focus() moves input focus to cmbDefPdestn from inside KeyDown. If the combo cannot
            ' take focus, Focus returns False and focus stays on this checkbox.
            cmbDefPdestn.Focus()

        End If

    End Sub

    ''' <summary>
    ''' chkStopOnCompanyTin key presses are passed to KeyF.
    ''' </summary>
    Private Sub chkStopOnCompanyTin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkStopOnCompanyTin.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkStoponPartyAdd.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStoponPartyAdd_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStoponPartyAdd.Enter
        ' ChkStoponPartyAdd help text, explaining both -1 and 0.
        On Error Resume Next
        Label5.Text = "STOP ON PARTY ADDRESS:->" & vbCr & "(-1) DURING SALE ENTRY STOP ON PARTY ADDRESS (0) FOR NO STOP."
    End Sub
    ''' <summary>
    ''' ChkStoponPartyAdd keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkStoponPartyAdd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkStoponPartyAdd.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkStoponPartyAdd key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkStoponPartyAdd_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkStoponPartyAdd.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkStoponPartyAdd.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStoponPartyAdd_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStoponPartyAdd.Leave
        ' Blanks Label5 when ChkStoponPartyAdd loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkStopOnPurTax.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStopOnPurTax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStopOnPurTax.Enter
        ' Selects page 3 and then writes help text, so this checkbox both switches page and
        ' explains itself. ChkPurMastCheck and ChkstopOncompanypur only switch page.
        On Error Resume Next
        SSTab1.SelectedIndex = 3
        Label5.Text = "STOP ON PURCHASE TAX:->" & vbCr & "(-1) DURING PUR.ENTRY IN STOP ON TAX COLUMN."
    End Sub
    ''' <summary>
    ''' ChkStopOnPurTax keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkStopOnPurTax_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkStopOnPurTax.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkStopOnPurTax key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkStopOnPurTax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkStopOnPurTax.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkStopOnPurTax.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStopOnPurTax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStopOnPurTax.Leave
        ' Clears the text written on Enter. The page chosen there stays selected after focus
        ' leaves.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkStoponRsDisinsale.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStoponRsDisinsale_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStoponRsDisinsale.Enter
        ' ChkStoponRsDisinsale help text, explaining both -1 and 0.
        On Error Resume Next
        Label5.Text = "STOP ON RS DIS IN SALE:->" & vbCr & "(-1) DURING SALE ENTRY DISPLAY FOR RS DIS (0) FOR NOT DISPLY."
    End Sub
    ''' <summary>
    ''' ChkStoponRsDisinsale keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkStoponRsDisinsale_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkStoponRsDisinsale.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkStoponRsDisinsale key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkStoponRsDisinsale_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkStoponRsDisinsale.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkStoponRsDisinsale.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkStoponRsDisinsale_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkStoponRsDisinsale.Leave
        ' Blanks Label5 when ChkStoponRsDisinsale loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkstoponsaleaddress.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkstoponsaleaddress_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkstoponsaleaddress.Enter
        ' chkstoponsaleaddress help text, explaining both -1 and 0.
        On Error Resume Next
        Label5.Text = "STOP ON SALE ADDRESS:->" & vbCr & "(-1) DURING SALE ENNTRY STOP ON ADDRESS (0) FOR NOT STOP."
    End Sub
    ''' <summary>
    ''' chkstoponsaleaddress keys are passed to Keyb.
    ''' </summary>
    Private Sub chkstoponsaleaddress_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkstoponsaleaddress.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkstoponsaleaddress key presses are passed to KeyF.
    ''' </summary>
    Private Sub chkstoponsaleaddress_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkstoponsaleaddress.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkstoponsaleaddress.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkstoponsaleaddress_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkstoponsaleaddress.Leave
        ' Blanks Label5 when chkstoponsaleaddress loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkstopontax.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkstopontax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkstopontax.Enter
        ' chkstopontax help text, explaining only -1.
        On Error Resume Next
        Label5.Text = "STOP ON TAX:->" & vbCr & "(-1) DURING SALE ENTRY IN STOP ON TAX COULMAN."
    End Sub
    ''' <summary>
    ''' chkstopontax keys are passed to Keyb.
    ''' </summary>
    Private Sub chkstopontax_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkstopontax.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkstopontax key presses are passed to KeyF.
    ''' </summary>
    Private Sub chkstopontax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkstopontax.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkstopontax.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkstopontax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkstopontax.Leave
        ' Blanks Label5 when chkstopontax loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkStopOnTransferInTax.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkStopOnTransferInTax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkStopOnTransferInTax.Enter
        ' chkStopOnTransferInTax help text; the tab page is not changed.
        On Error Resume Next
        Label5.Text = "STOP ON TRANSFER IN TAX:->" & vbCr & "(-1) DURING TIN.ENTRY IN STOP ON TAX COLUMN."
    End Sub
    ''' <summary>
    ''' chkStopOnTransferInTax keys are passed to Keyb.
    ''' </summary>
    Private Sub chkStopOnTransferInTax_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkStopOnTransferInTax.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkStopOnTransferInTax key presses are passed to KeyF.
    ''' </summary>
    Private Sub chkStopOnTransferInTax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkStopOnTransferInTax.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkStopOnTransferInTax.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkStopOnTransferInTax_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkStopOnTransferInTax.Leave
        ' Blanks Label5 when chkStopOnTransferInTax loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChkTAutoNetCalculation.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkTAutoNetCalculation_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTAutoNetCalculation.Enter
        ' ChkTAutoNetCalculation only selects page 4. Among these handlers, chkStopOnCompanyTin
        ' and chkTinPostingInReport select that page too.
        On Error Resume Next
        SSTab1.SelectedIndex = 4

    End Sub
    ''' <summary>
    ''' ChkTAutoNetCalculation keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkTAutoNetCalculation_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkTAutoNetCalculation.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)

    End Sub

    ''' <summary>
    ''' ChkTAutoNetCalculation key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkTAutoNetCalculation_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkTAutoNetCalculation.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)


        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkTearOff.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkTearOff_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTearOff.Enter
        ' ChkTearOff help text, explaining both -1 and 0.
        On Error Resume Next
        Label5.Text = "TEAR OFF:->" & vbCr & "(-1) FOR PAPER ADJ IN CUTTER (0) FOR PAPER ADJ.IN HEAD."
    End Sub
    ''' <summary>
    ''' ChkTearOff keys are passed to Keyb.
    ''' </summary>
    Private Sub ChkTearOff_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChkTearOff.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChkTearOff key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChkTearOff_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChkTearOff.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChkTearOff.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChkTearOff_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChkTearOff.Leave
        ' Blanks Label5 when ChkTearOff loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event ChktearoffReport.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChktearoffReport_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChktearoffReport.Enter
        ' ChktearoffReport has the same explanation as ChkTearOff, plus a note that it applies
        ' during reports.
        On Error Resume Next
        Label5.Text = "TEAR OFF REPORT:->" & vbCr & "(-1) FOR PAPER ADJ IN CUTTER (0) FOR PAPER ADJ.IN HEAD.(DURING REPORT)."
    End Sub
    ''' <summary>
    ''' ChktearoffReport keys are passed to Keyb.
    ''' </summary>
    Private Sub ChktearoffReport_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ChktearoffReport.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' ChktearoffReport key presses are passed to KeyF.
    ''' </summary>
    Private Sub ChktearoffReport_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ChktearoffReport.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event ChktearoffReport.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub ChktearoffReport_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ChktearoffReport.Leave
        ' Blanks Label5 when ChktearoffReport loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkTinPostingInAccount.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkTinPostingInAccount_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTinPostingInAccount.Enter
        ' chkTinPostingInAccount help text, explaining both -1 and 0, with no tab change.
        On Error Resume Next
        Label5.Text = "TIN POSTING IN ACCOUNT:->" & vbCr & "(-1) FOR  TIN ENTRY IN POSTING ACCOUNT (0) FOR NO POSTING."
    End Sub
    ''' <summary>
    ''' chkTinPostingInAccount keys are passed to Keyb.
    ''' </summary>
    Private Sub chkTinPostingInAccount_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkTinPostingInAccount.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkTinPostingInAccount key presses are passed to KeyF.
    ''' </summary>
    Private Sub chkTinPostingInAccount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkTinPostingInAccount.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkTinPostingInAccount.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkTinPostingInAccount_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTinPostingInAccount.Leave
        ' Blanks Label5 when chkTinPostingInAccount loses focus.
        On Error Resume Next
        Label5.Text = ""
    End Sub
    'UPGRADE_WARNING: Event chkTinPostingInReport.Enter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkTinPostingInReport_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTinPostingInReport.Enter
        ' Selects page 4 before writing its text. It is the only page-4 handler here that also
        ' sets Label5.
        On Error Resume Next
        SSTab1.SelectedIndex = 4
        Label5.Text = "TIN POSTING IN REPORT:->" & vbCr & "(-1) FOR  TIN ENTRY IN POSTING REPORT (0) FOR NO POSTING."
    End Sub
    ''' <summary>
    ''' chkTinPostingInReport keys are passed to Keyb.
    ''' </summary>
    Private Sub chkTinPostingInReport_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkTinPostingInReport.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    ''' <summary>
    ''' chkTinPostingInReport key presses are passed to KeyF.
    ''' </summary>
    Private Sub chkTinPostingInReport_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles chkTinPostingInReport.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub
    'UPGRADE_WARNING: Event chkTinPostingInReport.Leave may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub chkTinPostingInReport_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkTinPostingInReport.Leave
        ' Blanks the TIN posting report help as focus moves on; page 4 stays selected.
        On Error Resume Next
        Label5.Text = ""
    End Sub
End Class
