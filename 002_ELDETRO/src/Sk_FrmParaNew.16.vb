' Provides keyboard, focus and help-text behaviour for the option controls of a settings form.
' Every checkbox, combo box and text box sends KeyPress to DateFormatDll.Module1.KeyF, and every
' checkbox and text box also sends KeyDown to Keyb. The option controls with an Enter handler
' write a description of their option's coded values into the shared Label5, and their Leave
' handler blanks it. The three text boxes also turn lime while focused and white afterwards, and
' one of them filters typed characters through rStockFldForEcomValidate. A label click opens a
' help PDF kept in the startup folder, and every routine begins with On Error Resume Next, so a
' failing statement is skipped and the rest still runs.
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The KeyPress arguments go to the shared KeyF routine, which may read or change the
    ''' keystroke. The same one-line forwarding is repeated for every control on this form, so
    ''' changing KeyF changes typing behaviour on all options at once.
    ''' </summary>
    Private Sub ChkStockUpdatePrevYear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkStockUpdatePrevYear.KeyPress
        ' With On Error Resume Next, an exception raised inside KeyF is swallowed here instead of
        ' propagating out of the event handler.
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    ''' <summary>
    ''' KeyDown goes to the companion routine Keyb. KeyDown fires before KeyPress for the same
    ''' physical key, so Keyb sees a key before KeyF does.
    ''' </summary>
    Private Sub ChkStockUpdatePrevYear_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkStockUpdatePrevYear.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' Label5 is one help panel shared by all option controls. Whichever control gains focus
    ''' overwrites it with a description of what each stored value of its option means.
    ''' </summary>
    Private Sub ChkStockUpdatePrevYear_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStockUpdatePrevYear.Enter
        On Error Resume Next
        ' vbCr separates the option heading from the text for value 0 and the text for value 1, so
        ' all three parts fit in the one label.
        Label5.Text = "Update Stock Rates Prevous Year During Repair Database :" & vbCr & "If StockUpdatePrevYear=0 Then It Will Not Used Update Rate From Previous Year To Current Year One Time With Repair Database." & vbCr & "If Value Of StockUpdatePrevYear=1 Then It Will Used Update Rate From Previous Year To Current Year One Time With Repair Database."
    End Sub

    ''' <summary>
    ''' Blanking on Leave means no description stays on screen after this checkbox loses focus,
    ''' unless the next control's Enter handler writes its own.
    ''' </summary>
    Private Sub ChkStockUpdatePrevYear_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkStockUpdatePrevYear.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Same KeyF forwarding as the other checkboxes. No per-control key logic exists in this form.
    ''' </summary>
    Private Sub ChkCompanyOrderFormStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkCompanyOrderFormStyle.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkCompanyOrderFormStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkCompanyOrderFormStyle.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' The description covers a two-state option: 0 keeps the plain purchase order form and 1
    ''' switches to the batch-wise one.
    ''' </summary>
    Private Sub ChkCompanyOrderFormStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCompanyOrderFormStyle.Enter
        On Error Resume Next
        Label5.Text = "Purchase Order Form Style :" & vbCr & "If CompanyOrderFormStyle=0 Then It Will Not Show Batch Wise Purchase Order Form." & vbCr & "If Value Of CompanyOrderFormStyle=1 Then It Will Show Batch Wise Purchase Order Form."
    End Sub

    ''' <summary>
    ''' Identical clearing step to every other Leave handler. If one is removed, that control's text
    ''' stays in Label5 until another control's Enter replaces it.
    ''' </summary>
    Private Sub ChkCompanyOrderFormStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCompanyOrderFormStyle.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkTaxplanStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkTaxplanStyle.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkTaxplanStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkTaxplanStyle.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' The help text ties the option to whether a TaxInqQty object appears on the tax plan form, so
    ''' the setting affects layout rather than stored data.
    ''' </summary>
    Private Sub ChkTaxplanStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTaxplanStyle.Enter
        On Error Resume Next
        Label5.Text = "Taxplan Style :" & vbCr & "If TaxplanStyle=0 Then TaxInqQty Object Will Not Be Show On Taxplan Form." & vbCr & "If Value Of TaxplanStyle=1 Then TaxInqQty Object Will Be Show On Taxplan Form."
    End Sub

    Private Sub ChkTaxplanStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkTaxplanStyle.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkMenualEntSaleOrdNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkMenualEntSaleOrdNo.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkMenualEntSaleOrdNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkMenualEntSaleOrdNo.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' This option concerns where the cursor stops in sale order entry, that is, focus flow over
    ''' order number, date and manual number, according to the help text.
    ''' </summary>
    Private Sub ChkMenualEntSaleOrdNo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMenualEntSaleOrdNo.Enter
        On Error Resume Next
        Label5.Text = "Show Menual Entry No In Sale Order :" & vbCr & "If MenualEntSaleOrdNo=0 Then Cursor Will Not Be Stopped On Order No,Date,Menual No Etc." & vbCr & "If Value Of MenualEntSaleOrdNo=1 Then Cursor Will Be Stopped On Order No,Date,Menual No Etc."
    End Sub

    Private Sub ChkMenualEntSaleOrdNo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkMenualEntSaleOrdNo.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' The combo box holds a coded option with three documented values (0, 1, 2), unlike the
    ''' two-state checkboxes.
    ''' </summary>
    Private Sub CmbManualOrderStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbManualOrderStyle.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    ''' <summary>
    ''' Selecting all text on entry makes the next typed value replace the old code instead of being
    ''' appended. For example, typing 2 over a shown 1 gives 2, not 12.
    ''' </summary>
    Private Sub CmbManualOrderStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbManualOrderStyle.Enter
        On Error Resume Next
        CmbManualOrderStyle.SelectAll()
        ' Value 1 asks the user to confirm a duplicate manual order, value 2 refuses it, and 0
        ' applies no check, as the text describes.
        Label5.Text = "Manual Order Style In Sale Order :" & vbCr & "If ManualOrderStyle=0 Then It Will Not Work." & vbCr & "If Value Of ManualOrderStyle=1 Then Message Will Show Duplicate Manual Order Found !! Do Want To Continue ??(Y/N)." & vbCr & "If Value Of ManualOrderStyle=2 Then Duplicate Manual Order Will Not Allowed."
    End Sub

    Private Sub CmbManualOrderStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbManualOrderStyle.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkOrdInPartyType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkOrdInPartyType.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkOrdInPartyType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOrdInPartyType.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkOrdInPartyType_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOrdInPartyType.Enter
        On Error Resume Next
        Label5.Text = "Order In Party Type :" & vbCr & "If OrdInPartyType=0 Then It Will Not Show Saletype Name According To Party In Sale Order." & vbCr & "If Value Of OrdInPartyType=1 Then It Will Show Saletype Name According To Party In Sale Order."
    End Sub

    Private Sub ChkOrdInPartyType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOrdInPartyType.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Product code style uses four codes (0 to 3), and this combo and TxtProductPnoStyle describe
    ''' the same option.
    ''' </summary>
    Private Sub CmbProductPnoStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbProductPnoStyle.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    ''' <summary>
    ''' The four-line description is duplicated verbatim in TxtProductPnoStyle_Enter, so both
    ''' controls show the same help. Edit both strings together if the meaning of a code changes.
    ''' </summary>
    Private Sub CmbProductPnoStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProductPnoStyle.Enter
        On Error Resume Next
        CmbProductPnoStyle.SelectAll()
        Label5.Text = "Product Pno Style :" & vbCr & "If Productpnostyle= 0 Then P.Code Will Not Essential." & vbCr & "If Value Of Productpnostyle= 1 Then P.Code Will Be Essential." & vbCr & "If Value Of Productpnostyle=2 Then Barcode Auto Genrated In Product Entry." & vbCr & "If Value Of  Productpnostyle=3 Then Different Format Barcode Auto Generated In Product Entry."
    End Sub

    Private Sub CmbProductPnoStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProductPnoStyle.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Text boxes get the same KeyF and Keyb forwarding as checkboxes. This one has no character
    ''' filter, so any key KeyF lets through reaches the box.
    ''' </summary>
    Private Sub TxtProductPnoStyle_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProductPnoStyle.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub TxtProductPnoStyle_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProductPnoStyle.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' Entry selects all text and colours the box lime so the focused field stands out. The Leave
    ''' handler below must stay paired with this one, or the highlight remains after focus moves.
    ''' </summary>
    Private Sub TxtProductPnoStyle_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductPnoStyle.Enter
        On Error Resume Next
        TxtProductPnoStyle.SelectAll()
        ' The highlight is undone by setting Color.White explicitly in Leave, not by restoring a
        ' saved colour.
        TxtProductPnoStyle.BackColor = Color.Lime
        Label5.Text = "Product Pno Style :" & vbCr & "If Productpnostyle= 0 Then P.Code Will Not Essential." & vbCr & "If Value Of Productpnostyle= 1 Then P.Code Will Be Essential." & vbCr & "If Value Of Productpnostyle=2 Then Barcode Auto Genrated In Product Entry." & vbCr & "If Value Of  Productpnostyle=3 Then Different Format Barcode Auto Generated In Product Entry."
    End Sub

    ''' <summary>
    ''' Blanks the shared help label and returns the box to white, undoing both visual changes made
    ''' on Enter.
    ''' </summary>
    Private Sub TxtProductPnoStyle_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductPnoStyle.Leave
        On Error Resume Next
        Label5.Text = ""
        TxtProductPnoStyle.BackColor = Color.White
    End Sub

    Private Sub ChkProductWtCaption_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkProductWtCaption.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkProductWtCaption_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkProductWtCaption.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' ProductWtCaption is shown through a checkbox and TxtProductWtCaption. Both write the same
    ''' description: the checkbox holds the on/off state and the text box the caption, per the help
    ''' text.
    ''' </summary>
    Private Sub ChkProductWtCaption_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkProductWtCaption.Enter
        On Error Resume Next
        Label5.Text = "Product weight Caption Change :" & vbCr & "If ProductWtCaption=0 Then User Can Not Change Weight Caption Of Product Entry." & vbCr & "If Value Of ProductWtCaption=1 Then User Can Change Weight Caption Of Product Entry. Now User Can Edit The Caption With TextBox."
    End Sub

    Private Sub ChkProductWtCaption_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkProductWtCaption.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Same lime highlight and select-all behaviour as the other text boxes. Typing replaces the
    ''' whole caption unless the user moves the caret first.
    ''' </summary>
    Private Sub TxtProductWtCaption_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductWtCaption.Enter
        On Error Resume Next
        TxtProductWtCaption.SelectAll()
        TxtProductWtCaption.BackColor = Color.Lime
        Label5.Text = "Product weight Caption Change :" & vbCr & "If ProductWtCaption=0 Then User Can Not Change Weight Caption Of Product Entry." & vbCr & "If Value Of ProductWtCaption=1 Then User Can Change Weight Caption Of Product Entry. Now User Can Edit The Caption With TextBox."
    End Sub

    ''' <summary>
    ''' Restores white and clears the help, mirroring TxtProductWtCaption_Enter.
    ''' </summary>
    Private Sub TxtProductWtCaption_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtProductWtCaption.Leave
        On Error Resume Next
        Label5.Text = ""
        TxtProductWtCaption.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' No character filter is applied to the caption, so free text is accepted apart from anything
    ''' KeyF changes.
    ''' </summary>
    Private Sub TxtProductWtCaption_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtProductWtCaption.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub TxtProductWtCaption_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtProductWtCaption.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' Weight format flag. The help text says value 1 lets the product weight box accept four
    ''' digits after the decimal point.
    ''' </summary>
    Private Sub ChkProductWtFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkProductWtFormat.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkProductWtFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkProductWtFormat.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkProductWtFormat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkProductWtFormat.Enter
        On Error Resume Next
        ' The description is long enough that Label5 must be sized to wrap it. The text itself has
        ' only three vbCr breaks.
        Label5.Text = "Product Weight Format :" & vbCr & "If ProductWtFormat=0 Then  After Dot It Will Not Take Four Digit No In Weight Textbox In Product Product Entry." & vbCr & "If Value Of ProductWtFormat=1 Then After Dot It Will Take Four Digit No In Weight Textbox In Product Product Entry."
    End Sub

    Private Sub ChkProductWtFormat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkProductWtFormat.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Cases format flag, handled exactly like the weight format checkbox above it.
    ''' </summary>
    Private Sub ChkProductCsFormat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkProductCsFormat.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkProductCsFormat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkProductCsFormat.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkProductCsFormat_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkProductCsFormat.Enter
        On Error Resume Next
        ' Value 0 is described only as not working, so 1 is the sole active setting for
        ' four-decimal case quantities.
        Label5.Text = "Product Cs Point Format In Product :" & vbCr & "If ProductCsFormat=0 Then It Will Not Work." & vbCr & "If Value Of ProductCsFormat=1 Then After Dot It Will Take Four Digit No In Cases Textbox In Product Entry."
    End Sub

    Private Sub ChkProductCsFormat_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkProductCsFormat.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub


    ''' <summary>
    ''' Batch update flag. The help text says value 1 lets an edited existing batch be carried into
    ''' all entries that already used it.
    ''' </summary>
    Private Sub ChkUpdateExistBatch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkUpdateExistBatch.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkUpdateExistBatch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkUpdateExistBatch.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkUpdateExistBatch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUpdateExistBatch.Enter
        On Error Resume Next
        Label5.Text = "Update Exist Batch In Product :" & vbCr & "If UpdateExistBatch=0 Then It Will Not Work." & vbCr & "If Value Of UpdateExistBatch=1 Then User Can Modify The Existing Batch To Update All Transacted Entry Section."
    End Sub

    Private Sub ChkUpdateExistBatch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUpdateExistBatch.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Balance quantity flag for the replace in-out screen, with the usual KeyF and Keyb
    ''' forwarding.
    ''' </summary>
    Private Sub ChkUseBalanceQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkUseBalanceQty.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkUseBalanceQty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkUseBalanceQty.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkUseBalanceQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUseBalanceQty.Enter
        On Error Resume Next
        ' The text shown is the string below as written, and Label5 displays it unchanged.
        Label5.Text = "Use Balance Qty In Replace In-Out :" & vbCr & "If UseBalanceQty=0 Then It Will Not Work." & vbCr & "If Value Of UpdateExistBatch=1 Then User Can Modify The Existing Batch To Update All Transacted Entry Section."
    End Sub

    Private Sub ChkUseBalanceQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUseBalanceQty.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Stock entry delete flag. Value 1 exposes a delete button in stock entry, per the
    ''' description.
    ''' </summary>
    Private Sub ChkDeleteAllStockEntry_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkDeleteAllStockEntry.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkDeleteAllStockEntry_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkDeleteAllStockEntry.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkDeleteAllStockEntry_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDeleteAllStockEntry.Enter
        On Error Resume Next
        Label5.Text = "Delete All Stock Entry UnTransacted :" & vbCr & "If DeleteAllStockEntry=0 Then It Will Not Work." & vbCr & "If Value Of DeleteAllStockEntry=1 Then It Will Show The Delete Button In Stock Entry."
    End Sub

    Private Sub ChkDeleteAllStockEntry_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkDeleteAllStockEntry.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Checkbox half of the e-commerce stock field option. TxtShowStockFldForECom carries the extra
    ''' field value, and both controls show the same description.
    ''' </summary>
    Private Sub ChkShowStockFldForECom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkShowStockFldForECom.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkShowStockFldForECom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkShowStockFldForECom.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkShowStockFldForECom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkShowStockFldForECom.Enter
        On Error Resume Next
        ' The description refers to a second field value written as a list of 0/1 pairs, which is
        ' why a separate text box accompanies the checkbox.
        Label5.Text = "Show Stock Fields For E Commerce :" & vbCr & "If ShowStockFldForECom=0 Then It Will Not Work." & vbCr & "If Value Of ShowStockFldForECom=1 And Fieldvalue2=[1,1/0,0] Then It Will Show Column Batchdisplay Name,Batch Size,Batch Color,Batch Length,Batch Weight,Batch Description1,Batch Description2,Batch Description3,Batch Description4,Batch Description5 And Batch Image In Stock Entry(New)."
    End Sub

    Private Sub ChkShowStockFldForECom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkShowStockFldForECom.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' KeyF runs before the filter, so the filter judges whatever character KeyF leaves in
    ''' e.KeyChar. The filtered code is then written back, replacing the typed character.
    ''' </summary>
    Private Sub TxtShowStockFldForECom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtShowStockFldForECom.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
        ' Asc gives the character code, rStockFldForEcomValidate returns it unchanged or as 0, and
        ' ChrW turns it back into a character. For example, "1" (49) stays "1", while "5" (53)
        ' becomes ChrW(0).
        e.KeyChar = ChrW(rStockFldForEcomValidate(Asc(e.KeyChar)))
    End Sub

    ''' <summary>
    ''' Returns the key code if its character is 0, 1, comma, backspace or carriage return, and 0
    ''' otherwise. The parameter is ByRef and is overwritten with the same result, but the caller
    ''' passes the expression Asc(...), so only the return value reaches it.
    ''' </summary>
    Function rStockFldForEcomValidate(ByRef Intkeyvalue As Short) As Short
        On Error Resume Next
        Dim StrAllowedChar As String = String.Empty
        ' Backspace and carriage return are in the allowed set so deleting and pressing Enter keep
        ' their codes while other keys are turned into code 0.
        StrAllowedChar = "01," & vbBack & vbCr
        ' InStr gives the 1-based position of the character, or 0 when absent. A comma (44) is
        ' found at position 3 and kept, while "a" (97) gives 0 and is replaced.
        If InStr(StrAllowedChar, Chr(Intkeyvalue)) = 0 Then
            Intkeyvalue = 0
        End If
        ' Assigning to the function name sets the return value. Because Intkeyvalue was already
        ' zeroed for a rejected key, the result is either the original code or 0.
        rStockFldForEcomValidate = Intkeyvalue
    End Function

    ''' <summary>
    ''' KeyDown is not filtered. Only KeyPress carries characters, so Keyb sees every key unchanged.
    ''' </summary>
    Private Sub TxtShowStockFldForECom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtShowStockFldForECom.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' Same lime highlight and select-all as the other text boxes, with the e-commerce description
    ''' repeated from the checkbox.
    ''' </summary>
    Private Sub TxtShowStockFldForECom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShowStockFldForECom.Enter
        On Error Resume Next
        TxtShowStockFldForECom.SelectAll()
        TxtShowStockFldForECom.BackColor = Color.Lime
        Label5.Text = "Show Stock Fields For E Commerce :" & vbCr & "If ShowStockFldForECom=0 Then It Will Not Work." & vbCr & "If Value Of ShowStockFldForECom=1 And Fieldvalue2=[1,1/0,0] Then It Will Show Column Batchdisplay Name,Batch Size,Batch Color,Batch Length,Batch Weight,Batch Description1,Batch Description2,Batch Description3,Batch Description4,Batch Description5 And Batch Image In Stock Entry(New)."
    End Sub

    ''' <summary>
    ''' Clears the help text and resets the colour, undoing both visual changes made on Enter.
    ''' </summary>
    Private Sub TxtShowStockFldForECom_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtShowStockFldForECom.Leave
        On Error Resume Next
        Label5.Text = ""
        TxtShowStockFldForECom.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Loose product flag. Value 1 adds a loose checkbox to product entry, per the description.
    ''' </summary>
    Private Sub ChkLooseProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkLooseProduct.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkLooseProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkLooseProduct.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkLooseProduct_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkLooseProduct.Enter
        On Error Resume Next
        Label5.Text = "Loose Product :" & vbCr & "If LooseProduct=0 Then Loose CheckBox Will Not Show With Product Entry." & vbCr & "If Value Of LooseProduct=1 Then Loose CheckBox Will Show With Product Entry."
    End Sub

    Private Sub ChkLooseProduct_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkLooseProduct.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Sale order batch flag. Value 1 lists products batch by batch in sale order entry.
    ''' </summary>
    Private Sub ChkSaleOrderBatch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkSaleOrderBatch.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkSaleOrderBatch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkSaleOrderBatch.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkSaleOrderBatch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSaleOrderBatch.Enter
        On Error Resume Next
        Label5.Text = "Batch Wise Sale Order :" & vbCr & "If SaleOrderBatch=0 Then It Will Not Work." & vbCr & "If Value Of SaleOrderBatch=1 Then It Will Show Batch Wise Product In Sale Order Entry."
    End Sub

    Private Sub ChkSaleOrderBatch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkSaleOrderBatch.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Purchase order batch flag. It is separate from CompanyOrderFormStyle, which changes the form
    ''' style rather than the per-product batch selection.
    ''' </summary>
    Private Sub ChkCompanyOrderBatch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkCompanyOrderBatch.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkCompanyOrderBatch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkCompanyOrderBatch.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkCompanyOrderBatch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCompanyOrderBatch.Enter
        On Error Resume Next
        Label5.Text = "Purchase Order Batch Wise :" & vbCr & "If CompanyOrderBatch=0 Then It Will Not Show Batch Wise Selection Product Wise In Purchase Company Order Entry." & vbCr & "If Value Of CompanyOrderBatch=1 Then It Will Show Batch Wise Selection Product Wise In Purchase Company Order Entry."
    End Sub

    Private Sub ChkCompanyOrderBatch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkCompanyOrderBatch.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Product detail flag. It controls whether a ProductDetail button appears in product master
    ''' entry.
    ''' </summary>
    Private Sub ChkShowProductDetail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkShowProductDetail.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkShowProductDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkShowProductDetail.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkShowProductDetail_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkShowProductDetail.Enter
        On Error Resume Next
        Label5.Text = "Show Product Detail In Product Master :" & vbCr & "If ShowProductDetail=0 Then ProductDetail Button Will Not Show In Product Master Entry." & vbCr & "If Value Of ShowProductDetail=1 Then ProductDetail Button Will Show In Product Master Entry."
    End Sub

    Private Sub ChkShowProductDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkShowProductDetail.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Breakage and expiry flag. Value 1 makes a debit entry marked as breakage or expiry reduce
    ''' stock.
    ''' </summary>
    Private Sub ChkLessQtyOnBkgExp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkLessQtyOnBkgExp.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkLessQtyOnBkgExp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkLessQtyOnBkgExp.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkLessQtyOnBkgExp_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkLessQtyOnBkgExp.Enter
        On Error Resume Next
        Label5.Text = "Less Qty On Breakage Expiry With Debit Entry :" & vbCr & "If LessQtyOnBkgExp=0 Then It Will Not Work." & vbCr & "If Value Of LessQtyOnBkgExp=1 Then Stock Will Be Less With Breakage Expiry Option in Debit Entry."
    End Sub

    Private Sub ChkLessQtyOnBkgExp_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkLessQtyOnBkgExp.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' The meaning is inverted compared with most flags here: 0 keeps the cursor stopping on the
    ''' in-tax and out-tax fields, and 1 skips them.
    ''' </summary>
    Private Sub ChkNoStopCurTinToutTaxProd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkNoStopCurTinToutTaxProd.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkNoStopCurTinToutTaxProd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkNoStopCurTinToutTaxProd.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkNoStopCurTinToutTaxProd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNoStopCurTinToutTaxProd.Enter
        On Error Resume Next
        Label5.Text = "No Stop CurSor Tin/Tout Tax Object In Prodcut :" & vbCr & "If NoStopCurTinToutTaxProd=0 Then Cursor Will Be Stop In Tin-Tax And Out-tax In Product Entry." & vbCr & "If Value Of NoStopCurTinToutTaxProd=1 Then Cursor Will Not Stop In Tin-Tax And Tin-Out In Product Entry."
    End Sub

    Private Sub ChkNoStopCurTinToutTaxProd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkNoStopCurTinToutTaxProd.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' This Enter handler is declared before its key handlers, unlike the others. Declaration order
    ''' does not matter, since each Handles clause wires its event independently.
    ''' </summary>
    Private Sub ChkOpeningSchemeCheck_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpeningSchemeCheck.Enter
        On Error Resume Next
        ' Value 1 builds a scheme from the entered opening quantity and opening free quantity when
        ' a product has free quantity but no scheme.
        Label5.Text = "Opening Scheme Check In Product/Stock Entry :" & vbCr & "If OpeningSchemeCheck=0 Then It Will Not Work." & vbCr & "If Value Of OpeningSchemeCheck=1 Then If No Scheme Given While Making The Product And Free Quantity Found Then The Schme Will Be Made Using Entered Op.Qty And Op.Free In Product And Stock Entry Form."
    End Sub

    Private Sub ChkOpeningSchemeCheck_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkOpeningSchemeCheck.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub ChkOpeningSchemeCheck_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkOpeningSchemeCheck.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkOpeningSchemeCheck_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkOpeningSchemeCheck.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    ''' <summary>
    ''' Credit quantity check combo. Its documented codes are 0, -1 and 2, so a negative value is a
    ''' valid setting.
    ''' </summary>
    Private Sub CmbCheckCreditQty_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCheckCreditQty.Enter
        On Error Resume Next
        ' Select-all lets a typed "-1" replace the current code whole. For example, selecting over
        ' "2" and typing "-1" leaves "-1".
        CmbCheckCreditQty.SelectAll()
        Label5.Text = "Check Credit Qty With Credit Entry :" & vbCr & "If CheckCreditQty=0 then It Will Not Work." & vbCr & "If Value Of Checkcreditqty=-1 Then Salesreturn Qty Will Not Accept More Than Sold Qty." & vbCr & "If Value Of Checkcreditqty=2 Then Salesreturn Qty Will Accept More Than Sold Qty But Alert Message Will Show."
    End Sub

    Private Sub CmbCheckCreditQty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCheckCreditQty.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Key forwarding for this combo is declared after its Enter and Leave handlers. It is still a
    ''' plain pass-through to KeyF.
    ''' </summary>
    Private Sub CmbCheckCreditQty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCheckCreditQty.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub


    ''' <summary>
    ''' Quotation batch flag. Here 0 keeps batch-wise selection in quotation entry and 1 turns it
    ''' off, the reverse of the batch flags above.
    ''' </summary>
    Private Sub ChkQuotationWithOutBatch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkQuotationWithOutBatch.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkQuotationWithOutBatch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkQuotationWithOutBatch.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkQuotationWithOutBatch_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkQuotationWithOutBatch.Enter
        On Error Resume Next
        Label5.Text = "Quotation WithOut Batch :" & vbCr & "If QuotationWithOutBatch=0 Then Batch Wise Selection With Quotation Entry." & vbCr & "If Value Of QuotationWithOutBatch=1 Then Without Batch Wise Selection With Quotation Entry."
    End Sub

    Private Sub ChkQuotationWithOutBatch_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkQuotationWithOutBatch.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' The lower-case control name is matched by Handles regardless of case, because Visual Basic
    ''' identifiers are case-insensitive.
    ''' </summary>
    Private Sub chkUseTaxBreak_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkUseTaxBreak.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub chkUseTaxBreak_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkUseTaxBreak.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub chkUseTaxBreak_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseTaxBreak.Enter
        On Error Resume Next
        ' Tax break is described as a plain on/off facility: 0 disables it and 1 enables it.
        Label5.Text = "Use Tax Break :" & vbCr & "If UseTaxBreak=0 Then Tax Break Facility Will Not Work." & vbCr & "If Value Of UseTaxBreak=1 Then Tax Break Will Be Work."
    End Sub

    Private Sub chkUseTaxBreak_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkUseTaxBreak.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Lock flag for modifying product master. Value 1 locks the batch and quantity objects when a
    ''' product is edited.
    ''' </summary>
    Private Sub ChkBatchAndQtyLock_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkBatchAndQtyLock.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkBatchAndQtyLock_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkBatchAndQtyLock.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkBatchAndQtyLock_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBatchAndQtyLock.Enter
        On Error Resume Next
        Label5.Text = "Batch And Qty Lock In Case Of Modify Product Master :" & vbCr & "If BatchAndQtyLock=0 Then Batch And Qty Object  Will Not Locked For Product Master." & vbCr & "If Value Of BatchAndQtyLock=1 Then Batch And Qty Object Will  Locked For Product Master."
    End Sub

    Private Sub ChkBatchAndQtyLock_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkBatchAndQtyLock.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Duplicate breakage product combo, another three-code option (0, 1, 2) using the same
    ''' select-all pattern as the other combos.
    ''' </summary>
    Private Sub CmbAllowDupBreakeProd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbAllowDupBreakeProd.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub CmbAllowDupBreakeProd_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbAllowDupBreakeProd.Enter
        On Error Resume Next
        ' Select-all before the help text is written means a single keystroke replaces the stored
        ' code, such as typing 2 over 0.
        CmbAllowDupBreakeProd.SelectAll()
        Label5.Text = "Allow Duplicate Breakage Product :" & vbCr & "If AllowDupBreakeProd=0 Then No Any Restriction For Duplicate Product In Breakage Entry." & vbCr & "If Value Of AllowDupBreakeProd=1 Then To Show The Message Duplicate Product If You Yes Then It Will Take Duplicate Product." & vbCr & "If Value Of AllowDupBreakeProd=2 Then Not Take Duplicate Product In Breakage Entry."
    End Sub

    Private Sub CmbAllowDupBreakeProd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbAllowDupBreakeProd.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Poldari flag, using the standard KeyF and Keyb forwarding.
    ''' </summary>
    Private Sub ChkUsePoldari_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkUsePoldari.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    Private Sub ChkUsePoldari_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkUsePoldari.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub ChkUsePoldari_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUsePoldari.Enter
        On Error Resume Next
        ' The formula in the text is poldari rate per piece times batch-wise quantity. For
        ' example, a rate of 2 on 50 pieces gives an amount of 100.
        Label5.Text = "Use Product Wise Poldari In Sale :" & vbCr & "If UsePoldari=0 Then It Will Not Work." & vbCr & "If Value Of UsePoldari=1 Then It Will Work With Pc (Piece) Wise Poldari (Poldariamount=Poldari Rate Pc Wise X Batch Wise Quantity)."
    End Sub

    Private Sub ChkUsePoldari_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkUsePoldari.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Opens the help PDF stored beside the executable through the shell's file association. If
    ''' Process.Start fails, for example because no program is registered for PDF files, On Error
    ''' Resume Next swallows the error and the click does nothing.
    ''' </summary>
    Private Sub lblCallHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblCallHelp.Click
        On Error Resume Next
        Dim tempPath As String = String.Empty
        ' Application.StartupPath has no trailing separator, so the file name is appended with a
        ' leading backslash.
        tempPath = Application.StartupPath + "\Help For PMS Control Panel.pdf"
        ' When the PDF is not in the startup folder, the handler returns without any message.
        If System.IO.File.Exists(tempPath) = True Then
            System.Diagnostics.Process.Start(tempPath)
        End If
    End Sub
    ''' <summary>
    ''' Current balance combo. Its keystrokes go to KeyF only, like the other combo boxes.
    ''' </summary>
    Private Sub CmbCurrentbal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbCurrentbal.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub

    ''' <summary>
    ''' The documented codes are -1, 0 and 1: -1 shows the balance only on Ctrl+W in the party box,
    ''' while 1 also shows it when that box loses focus.
    ''' </summary>
    Private Sub CmbCurrentbal_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCurrentbal.Enter
        On Error Resume Next
        ' Select-all lets "-1" be typed over an existing "1" without producing "1-1".
        CmbCurrentbal.SelectAll()
        Label5.Text = "Show Current Balance :" & vbCr & "If CurrentBalance=0 Then Not Show CurrentBalance Sale/Tout Entry." & vbCr & "If Value Of CurrentBalance=-1 And Press Ctrl+W On Party Textbox Then Show The Currentbalance Of Sale/Tout Entry." & vbCr & "If Value Of CurrentBalance=1 And Press Ctrl+W Or Lost Focus On Party Textbox Then Show The Currentbalance Of Sale/Tout Entry."
    End Sub

    Private Sub CmbCurrentbal_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCurrentbal.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Sales person combo, with KeyPress forwarded to KeyF like every other combo on the form.
    ''' </summary>
    Private Sub CmbSalesPerson_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbSalesPerson.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
    End Sub
End Class
