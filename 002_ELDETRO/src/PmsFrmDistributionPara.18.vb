' Routes the keyboard and focus events of this form's entry controls to a small set of shared
' helpers. Every KeyDown handler passes its event to Keyb and every KeyPress handler passes its
' event to KeyF. For most text boxes, the KeyPress handler then replaces the typed character with
' the one that KeyValidate returns for its character code. The GotFocus handlers select the box's
' whole text and paint it lime, and the LostFocus handlers paint it white again. Check boxes and a
' few text boxes skip the KeyValidate step. Every handler opens with On Error Resume Next, so a
' failing step is passed over and the remaining statements still run.
Imports DateFormatDll

Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form


#Region "Data Entry Events"




    ''' <summary>
    ''' Puts TxtBatchCol back to white when focus leaves it. White is hard-coded here, so after the
    ''' first focus change any other BackColor set at design time is lost.
    ''' </summary>
    Private Sub TxtBatchCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtBatchCol.LostFocus

        ' With On Error Resume Next, a runtime error in any later statement of this handler is
        ' skipped and execution moves on to the next statement, instead of propagating out of the
        ' event. The same line opens every handler below, so none of them can stop the form on an
        ' error.
        On Error Resume Next
        TxtBatchCol.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' This is the KeyPress template used by the filtered text boxes. KeyF sees the event first,
    ''' then the typed character is passed through KeyValidate and written back into e.KeyChar
    ''' before the TextBox inserts it.
    ''' </summary>
    Private Sub txtBatchPrintSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBatchPrintSize.KeyPress

        On Error Resume Next
        ' KeyF runs before the substitution, so it sees the key exactly as typed. Anything KeyF
        ' leaves in e.KeyChar is what KeyValidate receives on the next line.
        KeyF(e)
        ' Asc turns the character into its code, KeyValidate maps that code to another Integer,
        ' and ChrW turns the result back into a character. For example, a typed '7' gives 55. If
        ' KeyValidate returns 55, the box receives '7'; if it returns another value, that value's
        ' character is what appears instead. If KeyValidate raises an error, the resume-next rule
        ' leaves e.KeyChar as KeyF left it.
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' WinForms raises KeyDown before KeyPress for the same keystroke, so Keyb sees the key code
    ''' and modifiers before KeyF sees the character. Keys such as arrows or function keys raise
    ''' KeyDown but no KeyPress, so Keyb is the only helper that sees them.
    ''' </summary>
    Private Sub txtBatchPrintSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBatchPrintSize.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' Together with the matching LostFocus handler, this gives the box a lime highlight only while
    ''' it holds focus.
    ''' </summary>
    Private Sub txtBatchPrintSize_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatchPrintSize.GotFocus

        On Error Resume Next
        ' Selecting all text on entry means the first character typed replaces the whole existing
        ' value instead of being inserted at the caret. If the selection were removed, the user
        ' would have to clear the box by hand before typing.
        txtBatchPrintSize.SelectAll()
        ' The lime colour marks the active box. The LostFocus handler below restores white, so
        ' both handlers must be kept in step when the colours change.
        txtBatchPrintSize.BackColor = Color.Lime
    End Sub

    Private Sub txtBatchPrintSize_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBatchPrintSize.LostFocus

        On Error Resume Next
        txtBatchPrintSize.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' ChkMfg is a check box, so its KeyPress handler only calls KeyF. The character is not passed
    ''' through KeyValidate, and a check box does not store typed text anyway.
    ''' </summary>
    Private Sub ChkMfg_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkMfg.KeyPress

        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' KeyDown on the check box goes to Keyb, just as it does for the text boxes, so keys Keyb
    ''' handles behave the same whether a check box or a text box has focus.
    ''' </summary>
    Private Sub ChkMfg_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMfg.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' TxtMfgCol follows the filtered template: KeyF first, then the KeyValidate substitution. Its
    ''' input rules are therefore the same as those of the other Col boxes.
    ''' </summary>
    Private Sub TxtMfgCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMfgCol.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtMfgCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMfgCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Selects all text and turns TxtMfgCol lime on entry, in the same way as the other Col boxes.
    ''' </summary>
    Private Sub TxtMfgCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMfgCol.GotFocus

        On Error Resume Next
        TxtMfgCol.SelectAll()
        TxtMfgCol.BackColor = Color.Lime
    End Sub

    Private Sub TxtMfgCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMfgCol.LostFocus

        On Error Resume Next
        TxtMfgCol.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' TxtMfgPrintSize is filtered like the Col boxes. Each size box that has a KeyPress handler
    ''' here also calls KeyValidate.
    ''' </summary>
    Private Sub TxtMfgPrintSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMfgPrintSize.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtMfgPrintSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMfgPrintSize.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' The whole current size value is selected on entry, so typing a new number replaces it rather
    ''' than appending digits.
    ''' </summary>
    Private Sub TxtMfgPrintSize_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMfgPrintSize.GotFocus

        On Error Resume Next
        TxtMfgPrintSize.SelectAll()
        TxtMfgPrintSize.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Restores white once focus moves on, which closes the lime highlight that the GotFocus
    ''' handler above opened.
    ''' </summary>
    Private Sub TxtMfgPrintSize_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMfgPrintSize.LostFocus

        On Error Resume Next
        TxtMfgPrintSize.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Check-box KeyPress for ChkQty: only KeyF runs, and the key character is left as KeyF leaves
    ''' it.
    ''' </summary>
    Private Sub ChkQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkQty.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub

    ''' <summary>
    ''' Sends ChkQty key-downs to Keyb so that this control follows the same keyboard handling as
    ''' its Col box.
    ''' </summary>
    Private Sub ChkQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkQty.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' TxtQtyCol input is filtered. KeyF sees the raw character, and then the KeyValidate result
    ''' replaces it.
    ''' </summary>
    Private Sub TxtQtyCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtQtyCol.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtQtyCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtQtyCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' Highlights TxtQtyCol and selects its text. The order of the two statements does not matter,
    ''' because neither one reads the other's result.
    ''' </summary>
    Private Sub TxtQtyCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQtyCol.GotFocus

        On Error Resume Next
        TxtQtyCol.SelectAll()
        TxtQtyCol.BackColor = Color.Lime

    End Sub

    Private Sub TxtQtyCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtQtyCol.LostFocus

        On Error Resume Next
        TxtQtyCol.BackColor = Color.White

    End Sub
    ''' <summary>
    ''' The KeyDown handler is written here before the KeyPress handler, but the source order has no
    ''' effect: WinForms still raises KeyDown first, so Keyb runs before KeyF for each keystroke on
    ''' ChkMrp.
    ''' </summary>
    Private Sub ChkMrp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMrp.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub ChkMrp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkMrp.KeyPress

        On Error Resume Next
        KeyF(e)
    End Sub
    ''' <summary>
    ''' TxtMrpCol uses the filtered template. Its sibling TxtMrpStyle is filtered too, but
    ''' TxtMrpPrint is not.
    ''' </summary>
    Private Sub TxtMrpCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMrpCol.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtMrpCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMrpCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' The entry highlight for TxtMrpCol pairs with the white reset in the next handler.
    ''' </summary>
    Private Sub TxtMrpCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMrpCol.GotFocus

        On Error Resume Next
        TxtMrpCol.SelectAll()
        TxtMrpCol.BackColor = Color.Lime
    End Sub
    Private Sub TxtMrpCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMrpCol.LostFocus

        On Error Resume Next
        TxtMrpCol.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Unlike TxtMrpCol and TxtMrpStyle, TxtMrpPrint only calls KeyF. Whatever character KeyF
    ''' leaves in e.KeyChar goes into the box without passing through KeyValidate.
    ''' </summary>
    Private Sub TxtMrpPrint_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMrpPrint.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub

    Private Sub TxtMrpPrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMrpPrint.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' TxtMrpPrint still gets the select-all and lime highlight, so only its key filtering differs
    ''' from the other boxes.
    ''' </summary>
    Private Sub TxtMrpPrint_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMrpPrint.GotFocus

        On Error Resume Next
        TxtMrpPrint.SelectAll()
        TxtMrpPrint.BackColor = Color.Lime

    End Sub
    Private Sub TxtMrpPrint_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMrpPrint.LostFocus

        On Error Resume Next
        TxtMrpPrint.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' TxtMrpStyle applies the KeyValidate substitution after KeyF, like the Col and size boxes.
    ''' </summary>
    Private Sub TxtMrpStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMrpStyle.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtMrpStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMrpStyle.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' Selecting the whole style value on entry lets one keystroke replace it completely.
    ''' </summary>
    Private Sub TxtMrpStyle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMrpStyle.GotFocus

        On Error Resume Next
        TxtMrpStyle.SelectAll()
        TxtMrpStyle.BackColor = Color.Lime
    End Sub

    Private Sub TxtMrpStyle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMrpStyle.LostFocus

        On Error Resume Next
        TxtMrpStyle.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' ChkSaleRate is a check box, so it gets KeyF without the KeyValidate step, like the other
    ''' check boxes here.
    ''' </summary>
    Private Sub ChkSaleRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkSaleRate.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub
    Private Sub ChkSaleRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSaleRate.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' The sale-rate Col box is filtered through KeyValidate after KeyF, which matches every other
    ''' Col box in this region.
    ''' </summary>
    Private Sub TxtSaleRateCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSaleRateCol.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtSaleRateCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSaleRateCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Highlights TxtSaleRateCol on entry and selects its contents for overwrite.
    ''' </summary>
    Private Sub TxtSaleRateCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSaleRateCol.GotFocus

        On Error Resume Next
        TxtSaleRateCol.SelectAll()
        TxtSaleRateCol.BackColor = Color.Lime
    End Sub

    Private Sub TxtSaleRateCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSaleRateCol.LostFocus

        On Error Resume Next
        TxtSaleRateCol.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' TxtSaleRatePrint takes the unfiltered path: only KeyF runs, like the other Print boxes apart
    ''' from the size ones.
    ''' </summary>
    Private Sub TxtSaleRatePrint_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSaleRatePrint.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub

    Private Sub TxtSaleRatePrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSaleRatePrint.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' The select-all and lime highlight are applied even though the key filtering is lighter for
    ''' this box.
    ''' </summary>
    Private Sub TxtSaleRatePrint_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSaleRatePrint.GotFocus

        On Error Resume Next
        TxtSaleRatePrint.SelectAll()
        TxtSaleRatePrint.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' Restores TxtSaleRatePrint to white on exit.
    ''' </summary>
    Private Sub TxtSaleRatePrint_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtSaleRatePrint.LostFocus

        On Error Resume Next
        TxtSaleRatePrint.BackColor = Color.White

    End Sub


    ''' <summary>
    ''' Check-box KeyPress for ChkTradeRate calls KeyF only.
    ''' </summary>
    Private Sub ChkTradeRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkTradeRate.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub
    Private Sub ChkTradeRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkTradeRate.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' TxtTradeRateCol applies KeyF and then the KeyValidate substitution, so its character rules
    ''' match the other Col boxes.
    ''' </summary>
    Private Sub TxtTradeRateCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTradeRateCol.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub

    Private Sub TxtTradeRateCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTradeRateCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' Entry highlight and select-all for TxtTradeRateCol.
    ''' </summary>
    Private Sub TxtTradeRateCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTradeRateCol.GotFocus

        On Error Resume Next
        TxtTradeRateCol.SelectAll()
        TxtTradeRateCol.BackColor = Color.Lime
    End Sub
    Private Sub TxtTradeRateCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTradeRateCol.LostFocus

        On Error Resume Next
        TxtTradeRateCol.BackColor = Color.White

    End Sub
    ''' <summary>
    ''' TxtTradeRatePrint only calls KeyF. Its characters are not remapped by KeyValidate, unlike
    ''' those of TxtTradeRateCol.
    ''' </summary>
    Private Sub TxtTradeRatePrint_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtTradeRatePrint.KeyPress

        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub TxtTradeRatePrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtTradeRatePrint.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' Entry highlight for TxtTradeRatePrint. The LostFocus handler below resets it to white.
    ''' </summary>
    Private Sub TxtTradeRatePrint_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTradeRatePrint.GotFocus

        On Error Resume Next
        TxtTradeRatePrint.SelectAll()
        TxtTradeRatePrint.BackColor = Color.Lime

    End Sub

    Private Sub TxtTradeRatePrint_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtTradeRatePrint.LostFocus

        On Error Resume Next
        TxtTradeRatePrint.BackColor = Color.White

    End Sub


    ''' <summary>
    ''' ChkProductCode KeyPress forwards to KeyF only, with no character substitution.
    ''' </summary>
    Private Sub ChkProductCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkProductCode.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub


    Private Sub ChkProductCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkProductCode.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' TxtProductCodeCol uses the filtered template, so a character rejected or changed by
    ''' KeyValidate never reaches the box as typed.
    ''' </summary>
    Private Sub TxtProductCodeCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProductCodeCol.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub

    Private Sub TxtProductCodeCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProductCodeCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' Selects the whole product-code Col value and marks the box lime.
    ''' </summary>
    Private Sub TxtProductCodeCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductCodeCol.GotFocus

        On Error Resume Next
        TxtProductCodeCol.SelectAll()
        TxtProductCodeCol.BackColor = Color.Lime

    End Sub

    Private Sub TxtProductCodeCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductCodeCol.LostFocus

        On Error Resume Next
        TxtProductCodeCol.BackColor = Color.White

    End Sub


    ''' <summary>
    ''' TxtProductCodePrintSize is filtered like TxtMfgPrintSize and txtBatchPrintSize.
    ''' </summary>
    Private Sub TxtProductCodePrintSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProductCodePrintSize.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtProductCodePrintSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProductCodePrintSize.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' On entry, the size value is selected so that it can be replaced in one keystroke.
    ''' </summary>
    Private Sub TxtProductCodePrintSize_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductCodePrintSize.GotFocus

        On Error Resume Next
        TxtProductCodePrintSize.SelectAll()
        TxtProductCodePrintSize.BackColor = Color.Lime

    End Sub
    Private Sub TxtProductCodePrintSize_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductCodePrintSize.LostFocus

        On Error Resume Next
        TxtProductCodePrintSize.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' TxtProductCodeStyle goes through KeyValidate after KeyF, matching TxtMrpStyle and
    ''' TxtPrintMidStyle.
    ''' </summary>
    Private Sub TxtProductCodeStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProductCodeStyle.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtProductCodeStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProductCodeStyle.KeyDown

        On Error Resume Next
        Keyb(e)

    End Sub

    ''' <summary>
    ''' Entry highlight and select-all for TxtProductCodeStyle.
    ''' </summary>
    Private Sub TxtProductCodeStyle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductCodeStyle.GotFocus

        On Error Resume Next
        TxtProductCodeStyle.SelectAll()
        TxtProductCodeStyle.BackColor = Color.Lime
    End Sub
    Private Sub TxtProductCodeStyle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductCodeStyle.LostFocus

        On Error Resume Next
        TxtProductCodeStyle.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' TxtExpDateFormat skips KeyValidate, so only KeyF acts on each character. Any change to the
    ''' characters allowed in this box therefore has to happen in KeyF, not in KeyValidate.
    ''' </summary>
    Private Sub TxtExpDateFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExpDateFormat.KeyPress

        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub TxtExpDateFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExpDateFormat.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' Selecting the whole format text on entry lets the user type a new format over the old one.
    ''' </summary>
    Private Sub TxtExpDateFormat_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExpDateFormat.GotFocus

        On Error Resume Next
        TxtExpDateFormat.SelectAll()
        TxtExpDateFormat.BackColor = Color.Lime
    End Sub

    Private Sub TxtExpDateFormat_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExpDateFormat.LostFocus

        On Error Resume Next
        TxtExpDateFormat.BackColor = Color.White

    End Sub
    ''' <summary>
    ''' ChkMfgDate KeyPress calls KeyF only, like the other check boxes.
    ''' </summary>
    Private Sub ChkMfgDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkMfgDate.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub


    Private Sub ChkMfgDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMfgDate.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' TxtMfgDateCol takes the filtered path: KeyF first, then the KeyValidate substitution.
    ''' </summary>
    Private Sub TxtMfgDateCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMfgDateCol.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub
    Private Sub TxtMfgDateCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMfgDateCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Entry highlight for TxtMfgDateCol.
    ''' </summary>
    Private Sub TxtMfgDateCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMfgDateCol.GotFocus

        On Error Resume Next
        TxtMfgDateCol.SelectAll()
        TxtMfgDateCol.BackColor = Color.Lime
    End Sub
    Private Sub TxtMfgDateCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMfgDateCol.LostFocus

        On Error Resume Next
        TxtMfgDateCol.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' TxtMfgDatePrint is unfiltered: only KeyF is called on KeyPress.
    ''' </summary>
    Private Sub TxtMfgDatePrint_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMfgDatePrint.KeyPress

        On Error Resume Next
        KeyF(e)
    End Sub
    Private Sub TxtMfgDatePrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtMfgDatePrint.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Selects TxtMfgDatePrint's text and marks it lime until the LostFocus handler below restores
    ''' white.
    ''' </summary>
    Private Sub TxtMfgDatePrint_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMfgDatePrint.GotFocus

        On Error Resume Next
        TxtMfgDatePrint.SelectAll()
        TxtMfgDatePrint.BackColor = Color.Lime
    End Sub
    Private Sub TxtMfgDatePrint_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMfgDatePrint.LostFocus

        On Error Resume Next
        TxtMfgDatePrint.BackColor = Color.White

    End Sub

    ''' <summary>
    ''' ChkExpDate KeyPress forwards to KeyF only.
    ''' </summary>
    Private Sub ChkExpDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkExpDate.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub
    Private Sub ChkExpDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkExpDate.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' TxtExpDateCol is filtered through KeyValidate after KeyF, which is the same rule as
    ''' TxtMfgDateCol.
    ''' </summary>
    Private Sub TxtExpDateCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExpDateCol.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtExpDateCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExpDateCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' Entry highlight and select-all for TxtExpDateCol.
    ''' </summary>
    Private Sub TxtExpDateCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExpDateCol.GotFocus

        On Error Resume Next
        TxtExpDateCol.SelectAll()
        TxtExpDateCol.BackColor = Color.Lime

    End Sub

    Private Sub TxtExpDateCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExpDateCol.LostFocus

        On Error Resume Next
        TxtExpDateCol.BackColor = Color.White

    End Sub


    ''' <summary>
    ''' TxtExpDatePrint follows the unfiltered pattern of TxtMfgDatePrint: only KeyF is applied.
    ''' </summary>
    Private Sub TxtExpDatePrint_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtExpDatePrint.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub

    Private Sub TxtExpDatePrint_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtExpDatePrint.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub


    ''' <summary>
    ''' Selects TxtExpDatePrint's text on entry, so typing overwrites the whole value.
    ''' </summary>
    Private Sub TxtExpDatePrint_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExpDatePrint.GotFocus

        On Error Resume Next
        TxtExpDatePrint.SelectAll()
        TxtExpDatePrint.BackColor = Color.Lime
    End Sub

    Private Sub TxtExpDatePrint_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtExpDatePrint.LostFocus

        On Error Resume Next
        TxtExpDatePrint.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' TxtPrintMidStyle is filtered like the other Style boxes. No check box in this region is
    ''' paired with it.
    ''' </summary>
    Private Sub TxtPrintMidStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPrintMidStyle.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub

    Private Sub TxtPrintMidStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtPrintMidStyle.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Entry highlight for TxtPrintMidStyle. The LostFocus handler below resets it.
    ''' </summary>
    Private Sub TxtPrintMidStyle_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrintMidStyle.GotFocus

        On Error Resume Next
        TxtPrintMidStyle.SelectAll()
        TxtPrintMidStyle.BackColor = Color.Lime
    End Sub
    Private Sub TxtPrintMidStyle_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtPrintMidStyle.LostFocus

        On Error Resume Next
        TxtPrintMidStyle.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' ChkProductPrintName KeyPress calls KeyF only.
    ''' </summary>
    Private Sub ChkProductPrintName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkProductPrintName.KeyPress

        On Error Resume Next
        KeyF(e)

    End Sub
    Private Sub ChkProductPrintName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkProductPrintName.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' TxtProductPrintNameCol applies KeyF and then the KeyValidate substitution.
    ''' </summary>
    Private Sub TxtProductPrintNameCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProductPrintNameCol.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub

    Private Sub TxtProductPrintNameCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProductPrintNameCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Selects TxtProductPrintNameCol's contents and turns it lime while it has focus.
    ''' </summary>
    Private Sub TxtProductPrintNameCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductPrintNameCol.GotFocus

        On Error Resume Next
        TxtProductPrintNameCol.SelectAll()
        TxtProductPrintNameCol.BackColor = Color.Lime

    End Sub

    Private Sub TxtProductPrintNameCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductPrintNameCol.LostFocus

        On Error Resume Next
        TxtProductPrintNameCol.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' TxtProductPrintNamePrintSize is filtered like the other size boxes.
    ''' </summary>
    Private Sub TxtProductPrintNamePrintSize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProductPrintNamePrintSize.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub


    Private Sub TxtProductPrintNamePrintSize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProductPrintNamePrintSize.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' Entry highlight and select-all for TxtProductPrintNamePrintSize.
    ''' </summary>
    Private Sub TxtProductPrintNamePrintSize_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductPrintNamePrintSize.GotFocus

        On Error Resume Next
        TxtProductPrintNamePrintSize.SelectAll()
        TxtProductPrintNamePrintSize.BackColor = Color.Lime
    End Sub

    Private Sub TxtProductPrintNamePrintSize_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductPrintNamePrintSize.LostFocus

        On Error Resume Next
        TxtProductPrintNamePrintSize.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' ChkProdGroup KeyPress calls KeyF only.
    ''' </summary>
    Private Sub ChkProdGroup_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkProdGroup.KeyPress

        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkProdGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkProdGroup.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' TxtProdGroupCol uses the filtered template. The missing blank line after the header changes
    ''' nothing, because On Error Resume Next still runs before KeyF.
    ''' </summary>
    Private Sub TxtProdGroupCol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdGroupCol.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtProdGroupCol_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProdGroupCol.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Entry highlight for TxtProdGroupCol. The next handler restores white.
    ''' </summary>
    Private Sub TxtProdGroupCol_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProdGroupCol.GotFocus

        On Error Resume Next
        TxtProdGroupCol.SelectAll()
        TxtProdGroupCol.BackColor = Color.Lime
    End Sub
    Private Sub TxtProdGroupCol_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProdGroupCol.LostFocus

        On Error Resume Next
        TxtProdGroupCol.BackColor = Color.White
    End Sub


    ''' <summary>
    ''' TxtProdGroupPrintsize is filtered through KeyValidate after KeyF, like the other size boxes.
    ''' </summary>
    Private Sub TxtProdGroupPrintsize_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdGroupPrintsize.KeyPress

        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub

    Private Sub TxtProdGroupPrintsize_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProdGroupPrintsize.KeyDown

        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' On entry, selects all of TxtProdGroupPrintsize's text and marks the box lime.
    ''' </summary>
    Private Sub TxtProdGroupPrintsize_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProdGroupPrintsize.GotFocus

        On Error Resume Next
        TxtProdGroupPrintsize.SelectAll()
        TxtProdGroupPrintsize.BackColor = Color.Lime

    End Sub

#End Region


End Class
