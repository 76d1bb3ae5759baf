' Saves a bill print layout under a record name and shows hover help for each print option of that
' layout. The Accept handler checks that an invoice type and a record name are filled in and asks
' the user to confirm. It then passes the trimmed record name to seven RK_...Add routines in a
' fixed order. When Frame4 is visible and default_checkbox is ticked, it also looks up a bill code
' for the invoice type and passes two values derived from that code to mkm_updateBillSeries. Every
' other handler shares the status label tssMsg: a MouseHover writes a bracketed caption and a
' description into it, and the matching MouseLeave puts back the idle text "Help", so only the
' control under the pointer has its help on show.
Partial Public Class PmsFrmDistributionPara
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the user presses Accept. Under On Error Resume Next, any statement that raises is
    ''' skipped and the next one runs. A failing save step therefore does not stop the later steps,
    ''' and nothing reports the failure to the user. The only early exits are the two empty-field
    ''' checks and a No answer at the confirmation prompt.
    ''' </summary>
    Private Sub ButtonAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAccept.Click
        On Error Resume Next
        ' Bills and billserial are filled only in the Frame4 branch below; Curbtn, Msg and btn
        ' exist only to build and show the confirmation prompt.
        Dim Bills As String = String.Empty
        Dim billserial As String = String.Empty
        Dim Curbtn As String = String.Empty
        Dim Msg As String = String.Empty
        Dim btn As String = String.Empty
        ' Trim makes a blank or whitespace-only field count as empty. The invoice type is checked
        ' before the record name, so when both are empty only the invoice message appears. Each
        ' failed check moves focus to the box at fault and leaves before any save call runs.
        If TextInvoiceType.Text.Trim = "" Then
            MsgBox("Please Select Invoce Type") : TextInvoiceType.Focus() : Exit Sub
        End If
        ' The record name is the key handed to every save call below, so an empty name must be
        ' rejected before any of them runs.
        If TextReCordName.Text.Trim = "" Then
            MsgBox("Please Enter Record Name") : TextReCordName.Focus() : Exit Sub
        End If
        ' vbYesNo (4) plus vbQuestion (32) gives 36: a box with Yes and No buttons and a question
        ' icon. Such a box can only return vbYes or vbNo, so the test below has just two outcomes.
        btn = vbYesNo + vbQuestion
        ' The prompt is built from the button's current caption rather than a fixed word, so the
        ' confirmation text follows whatever caption the button shows at that moment.
        Curbtn = ButtonAccept.Text.Trim
        ' Mid from position 2 drops the first character, which is the & mnemonic marker, and a
        ' length that runs past the end just returns the rest of the string. For the caption
        ' "&Accept", the prompt becomes four spaces, then "Accept !!! ", a carriage return, and
        ' "Are You Sure ?".
        Msg = Space(4) & Mid(Curbtn, 2, Curbtn.Length) & " !!! " & vbCr & "Are You Sure ?"
        ' Only an explicit No aborts here; a Yes answer falls through to the saves.
        If MsgBox(Msg, btn) = vbNo Then Exit Sub
        ' The save calls run strictly in this order: the control entry first, then header, the
        ' three middle parts, footer and other. Only the control call also gets the button
        ' caption, passed untrimmed with its & marker. Each call receives the same trimmed record
        ' name, so spaces the user typed around the name never reach any of them.
        RK_BillControlAdd(TextReCordName.Text.Trim, ButtonAccept.Text)
        RK_BillHeaderAdd(TextReCordName.Text.Trim)
        RK_BillMiddle1Add(TextReCordName.Text.Trim)
        RK_BillMiddle2Add(TextReCordName.Text.Trim)
        RK_BillMiddle3Add(TextReCordName.Text.Trim)
        RK_BillFooterAdd(TextReCordName.Text.Trim)
        ' RK_OtherAdd is the last save step; the bill-series update below runs only after all
        ' seven calls have been made.
        RK_OtherAdd(TextReCordName.Text.Trim)
        ' The bill-series update needs both conditions: Frame4 must be shown and default_checkbox
        ' must be ticked. If either one is off, only the seven RK_ calls above take effect for
        ' this Accept.
        If Frame4.Visible = True Then
            If default_checkbox.Checked = True Then
                ' Both values start empty again here. If a lookup below raises, On Error Resume
                ' Next skips its assignment, so the variable stays empty when it is passed to
                ' mkm_updateBillSeries.
                Bills = ""
                billserial = ""
                Dim Billcode As String = String.Empty
                ' The invoice type goes here without Trim, unlike the emptiness check above, so
                ' any spaces around it reach RK_getBillcode as typed. Both lookups on the next
                ' lines work from this one Billcode.
                Billcode = RK_getBillcode(TextInvoiceType.Text)
                ' Bills is taken from mkm_getDosPrint and billserial from mkm_getBillType, both
                ' keyed by the same code, so they always describe the same invoice type.
                Bills = mkm_getDosPrint(Billcode)
                billserial = mkm_getBillType(Billcode)
                ' Argument order matters: the mkm_getBillType value goes first and the
                ' mkm_getDosPrint value second, the reverse of the order in which they were
                ' fetched.
                mkm_updateBillSeries(billserial, Bills)
            End If
        End If
        ' The test is exact and case-sensitive on the whole caption, including the & marker. Only
        ' the caption "&Accept" leads to RK_DosClear. With any other caption, nothing in this
        ' method clears the form, and focus returns to the record name box for the next entry.
        If ButtonAccept.Text = "&Accept" Then
            Call RK_DosClear()
        Else
            TextReCordName.Focus()
        End If
    End Sub
    ''' <summary>
    ''' This handler and the next are wired both to the label and to the TextExpDateFormat box, so
    ''' pointing at the caption or at the input shows the same format help. MouseHover fires once
    ''' the pointer has rested over the control for a moment, not on every movement.
    ''' </summary>
    Private Sub Label41_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label41.MouseHover, TextExpDateFormat.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Exp Date Format]==>Difine To Expiry Date Print EXP-DD/MM/YY-MM/YY."
    End Sub
    ''' <summary>
    ''' Restores "Help", the idle text that every leave handler in this class writes, so the status
    ''' strip always comes back to the same state whichever control was hovered last.
    ''' </summary>
    Private Sub Label41_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label41.MouseLeave, TextExpDateFormat.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Like the expiry-date pair, the quantity-format help covers both the label and its
    ''' TextQtyFormat box through one Handles list. Hovering either control shows the same text.
    ''' </summary>
    Private Sub Label42_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label42.MouseHover, TextQtyFormat.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Qty Format]==>Difine To Qty Format In Print EXP-########0.00 ."
    End Sub
    ''' <summary>
    ''' Paired with the hover above through the same two controls. If a control is removed from one
    ''' Handles list it must also be removed from the other; otherwise its help text would stay on
    ''' screen, or "Help" would appear with no help shown first.
    ''' </summary>
    Private Sub Label42_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label42.MouseLeave, TextQtyFormat.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' From here on, most pairs belong to a single check box. Each hover text follows the pattern
    ''' [caption]==&gt;description, and the bracketed caption lets the user match the message to the
    ''' box under the pointer.
    ''' </summary>
    Private Sub ChkboxSerialNo_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxSerialNo.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Serial No]==>To Print Serial No For Product /Items In Printing."
    End Sub
    ''' <summary>
    ''' Every leave handler writes the same literal "Help". Changing the idle text means editing
    ''' each one, since no shared constant exists in this class.
    ''' </summary>
    Private Sub ChkboxSerialNo_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxSerialNo.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The product name and product code boxes have separate pairs, so each shows its own help even
    ''' though the two texts differ only in the field named.
    ''' </summary>
    Private Sub ChkboxProductName_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxProductName.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Product Name]==>To Show Product Name In Printing."
    End Sub
    Private Sub ChkboxProductName_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxProductName.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The pattern holds here: the hover writes the field-specific text and the leave restores the
    ''' idle text.
    ''' </summary>
    Private Sub ChkboxProductCode_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxProductCode.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Product Code]==>To Show Product Code In Printing."
    End Sub
    Private Sub ChkboxProductCode_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxProductCode.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The HSN box uses the Chk prefix rather than Chkbox; the Handles clause is what connects
    ''' handler and control, so it must match the control's actual name exactly.
    ''' </summary>
    Private Sub ChkProductHsn_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProductHsn.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Product HSN]==>To Show Product HSN In Printing."
    End Sub
    Private Sub ChkProductHsn_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkProductHsn.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Each hover writes the whole status text at once, replacing anything there before, so a hover
    ''' on a new control always overwrites the previous help even if no leave event came in between.
    ''' </summary>
    Private Sub ChkboxMfg_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMfg.MouseHover
        On Error Resume Next
        tssMsg.Text = "[MFG]==>To Show MFG In Printing."
    End Sub
    Private Sub ChkboxMfg_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMfg.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The packing box follows the same single-control hover and leave pairing as the boxes around
    ''' it.
    ''' </summary>
    Private Sub ChkboxPacking_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxPacking.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Packing]==>To Show Packing In Printing."
    End Sub
    Private Sub ChkboxPacking_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxPacking.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Batch No and Batch To Print have separate boxes and separate help texts, so the two settings
    ''' can be told apart while hovering.
    ''' </summary>
    Private Sub ChkboxBatchNo_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxBatchNo.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Batch No]==>To Show Batch No In Printing."
    End Sub
    Private Sub ChkboxBatchNo_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxBatchNo.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The leave handler just below resets the text exactly like every other leave handler here.
    ''' </summary>
    Private Sub ChkboxBatchtoPrint_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxBatchtoPrint.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Batch To Print]==>To Show Batch To Print In Printing."
    End Sub
    Private Sub ChkboxBatchtoPrint_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxBatchtoPrint.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The quantity-related boxes that follow (Quantity, Free, Rpl, Pack Qty, Piece Qty, Tot Qty)
    ''' each have their own hover and leave pair. The help only names the field being printed.
    ''' </summary>
    Private Sub ChkboxQuantity_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxQuantity.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Quantity]==>To Show Quantity In Printing."
    End Sub
    Private Sub ChkboxQuantity_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxQuantity.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxFree_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxFree.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Free]==>To Show Free In Printing."
    End Sub
    Private Sub ChkboxFree_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxFree.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The caption Rpl appears in the help exactly as the control name has it; the text adds no
    ''' further description.
    ''' </summary>
    Private Sub ChkboxRpl_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxRpl.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Rpl]==>To Show Rpl In Printing."
    End Sub
    Private Sub ChkboxRpl_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxRpl.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Pack Qty and Piece Qty sit on controls with different prefixes (Chkbox and Chk). The Handles
    ''' clauses follow each control's own name.
    ''' </summary>
    Private Sub ChkboxPackQty_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxPackQty.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Pack Qty]==>To Show Pack Qty In Printing."
    End Sub
    Private Sub ChkboxPackQty_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxPackQty.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Same pairing as the neighbouring quantity boxes; only the bracketed caption and the field
    ''' named in the text differ.
    ''' </summary>
    Private Sub ChkPieceQty_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPieceQty.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Piece Qty]==>To Show Piece Qty In Printing."
    End Sub
    Private Sub ChkPieceQty_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkPieceQty.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxTotQty_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTotQty.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Tot Qty]==>To Show Tot Qty In Printing."
    End Sub
    Private Sub ChkboxTotQty_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTotQty.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Rack, MFG Date and EXP Date each get plain show-in-printing help. The expiry format itself
    ''' is described separately by the Label41 pair near the top.
    ''' </summary>
    Private Sub ChkboxRack_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxRack.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Rack]==>To Show Rack In Printing."
    End Sub
    Private Sub ChkboxRack_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxRack.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxMfgDate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMfgDate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[MFG Date]==>To Show MFG Date In Printing."
    End Sub
    Private Sub ChkboxMfgDate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMfgDate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The EXP Date box and the Exp To Print box below are separate settings with separate help
    ''' texts.
    ''' </summary>
    Private Sub ChkboxExpDate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxExpDate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[EXP Date]==>To Show EXP Date In Printing."
    End Sub
    Private Sub ChkboxExpDate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxExpDate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The control name is in lower case (Chkboxexptoprint); the Handles clauses must spell it the
    ''' same way the control is declared.
    ''' </summary>
    Private Sub Chkboxexptoprint_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chkboxexptoprint.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Exp To Print]==>To Show Exp To Print In Printing."
    End Sub
    Private Sub Chkboxexptoprint_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chkboxexptoprint.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The rate boxes that follow (MRP, Sale Rate, Trade Rate, Inst. Rate, Tax Rate, Case Rate, Net
    ''' Sale Rate) each show a single-line description of the printed rate.
    ''' </summary>
    Private Sub ChkboxMrp_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMrp.MouseHover
        On Error Resume Next
        tssMsg.Text = "[MRP]==>To Show MRP In Printing."
    End Sub
    Private Sub ChkboxMrp_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMrp.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxSaleRate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxSaleRate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Sale Rate]==>To Show Sale Rate In Printing."
    End Sub
    Private Sub ChkboxSaleRate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxSaleRate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxTradeRate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTradeRate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Trade Rate]==>To Show Trade Rate In Printing."
    End Sub
    Private Sub ChkboxTradeRate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTradeRate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The help caption reads "Inst. Rate" while the control is named ChkboxInterestRate; the user
    ''' sees only the caption text.
    ''' </summary>
    Private Sub ChkboxInterestRate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxInterestRate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Inst. Rate]==>To Show Inst. Rate In Printing."
    End Sub
    Private Sub ChkboxInterestRate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxInterestRate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxTaxRate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTaxRate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Tax Rate]==>To Show Tax Rate In Printing."
    End Sub
    Private Sub ChkboxTaxRate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTaxRate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Case Rate and Net Sale Rate use the Chk prefix, like the discount, amount and flat rate
    ''' boxes that follow.
    ''' </summary>
    Private Sub ChkCaseRate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCaseRate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Case Rate]==>To Show Case Rate In Printing."
    End Sub
    Private Sub ChkCaseRate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCaseRate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkNetSaleRate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNetSaleRate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Net Sale Rate]==>To Show Net Sale Rate In Printing."
    End Sub
    Private Sub ChkNetSaleRate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNetSaleRate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' ChkDiscountRate and ChkboxDiscountAmt further down both describe "Discount 1", and the two
    ''' trade-discount boxes describe "Discount 2". This numbering matches the separate Discount 3
    ''' and Discount 4 boxes later, so renaming a discount means editing all of these texts
    ''' together.
    ''' </summary>
    Private Sub ChkDiscountRate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscountRate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Discount Rate]==>To Show Discount 1 In Printing."
    End Sub
    Private Sub ChkDiscountRate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscountRate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Amount Rate and Flat Rate follow the same single-control hover and leave pattern.
    ''' </summary>
    Private Sub ChkAmountRate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAmountRate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Amount Rate]==>To Show Amount Rate In Printing."
    End Sub
    Private Sub ChkAmountRate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAmountRate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkFlatRate_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkFlatRate.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Flat Rate]==>To Show Flat Rate In Printing."
    End Sub
    Private Sub ChkFlatRate_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkFlatRate.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The amount boxes that follow (MRP Total, Net Sale Amt, T.Rate Amount, Tax Amount, Free Amt,
    ''' Margin Amt, Tot Margin Amt) each show a one-line description of the printed total.
    ''' </summary>
    Private Sub ChkboxMRPTotal_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMRPTotal.MouseHover
        On Error Resume Next
        tssMsg.Text = "[MRP Total]==>To Show MRP Total In Printing."
    End Sub
    Private Sub ChkboxMRPTotal_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMRPTotal.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxNetSaleAmt_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxNetSaleAmt.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Net Sale Amt]==>To Show Net Sale Amt In Printing."
    End Sub
    Private Sub ChkboxNetSaleAmt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxNetSaleAmt.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The caption "T.Rate Amount" is written with its dot in the help text, exactly as the user
    ''' sees it on screen.
    ''' </summary>
    Private Sub ChkboxTRateAmount_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTRateAmount.MouseHover
        On Error Resume Next
        tssMsg.Text = "[T.Rate Amount]==>To Show T.Rate Amount In Printing."
    End Sub
    Private Sub ChkboxTRateAmount_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTRateAmount.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxTaxAmount_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTaxAmount.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Tax Amount]==>To Show Tax Amount In Printing."
    End Sub
    Private Sub ChkboxTaxAmount_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTaxAmount.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxFreeAmt_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxFreeAmt.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Free Amt]==>To Show Free Amt In Printing."
    End Sub
    Private Sub ChkboxFreeAmt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxFreeAmt.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Margin Amt and Tot Margin Amt are distinct boxes with distinct help, so a per-line value and
    ''' a total can be told apart while hovering.
    ''' </summary>
    Private Sub ChkboxMarginAmt_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMarginAmt.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Margin Amt]==>To Show Margin Amt In Printing."
    End Sub
    Private Sub ChkboxMarginAmt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxMarginAmt.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxTotMarginAmt_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTotMarginAmt.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Tot Margin Amt]==>To Show Tot Margin Amt In Printing."
    End Sub
    Private Sub ChkboxTotMarginAmt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTotMarginAmt.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Weight and Unit are the last plain field boxes before the Label93 print-style help.
    ''' </summary>
    Private Sub ChkboxWeight_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxWeight.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Weight]==>To Show Weight In Printing."
    End Sub
    Private Sub ChkboxWeight_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxWeight.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkUnit_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUnit.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Unit]==>To Show Unit In Printing."
    End Sub
    Private Sub ChkUnit_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUnit.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Label93's pair is tied only to the label, with no input box in its Handles list, unlike the
    ''' format labels near the top. Only hovering the caption shows the print-width help.
    ''' </summary>
    Private Sub Label93_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label93.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Print Mid Style]==>To Show 1 Then Up To 87 Character,2 Then Up To 127 Character And 3 Then Up To 80 Character Print In Printing."
    End Sub
    Private Sub Label93_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label93.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The boxes that follow (Interest Dis Bill, ProdComp, Dispertot, Composition) show their
    ''' captions as the control names spell them, without further explanation.
    ''' </summary>
    Private Sub ChkboxInterestDisBill_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxInterestDisBill.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Interest Dis Bill]==>To Show Interest Dis Bill In Printing."
    End Sub
    Private Sub ChkboxInterestDisBill_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxInterestDisBill.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxProdComp_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxProdComp.MouseHover
        On Error Resume Next
        tssMsg.Text = "[ProdComp]==>To Show ProdComp In Printing."
    End Sub
    Private Sub ChkboxProdComp_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxProdComp.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub Chkboxdispertot_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chkboxdispertot.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Dispertot]==>To Show Dispertot In Printing."
    End Sub
    Private Sub Chkboxdispertot_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Chkboxdispertot.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxComposition_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxComposition.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Composition]==>To Show Composition In Printing."
    End Sub
    Private Sub ChkboxComposition_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxComposition.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' This box and ChkDiscountRate above both describe "Discount 1", as noted there.
    ''' </summary>
    Private Sub ChkboxDiscountAmt_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxDiscountAmt.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Discount Amt]==>To Show Discount 1 In Printing."
    End Sub
    Private Sub ChkboxDiscountAmt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxDiscountAmt.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The trade-discount pair describes "Discount 2" as a rate here and as an amount in the next
    ''' pair.
    ''' </summary>
    Private Sub ChkboxTradeDiscount_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTradeDiscount.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Trade Discount]==>To Show Discount 2 In Printing."
    End Sub
    Private Sub ChkboxTradeDiscount_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTradeDiscount.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxTradeDisAmt_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTradeDisAmt.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Trade Dis Amt]==>To Show Discount 2 Amt In Printing."
    End Sub
    Private Sub ChkboxTradeDisAmt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxTradeDisAmt.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Discount RS and Discount RS Qty have separate boxes and separate help texts.
    ''' </summary>
    Private Sub ChkboxDiscountRS_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxDiscountRS.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Discount RS]==>To Show Discount RS In Printing."
    End Sub
    Private Sub ChkboxDiscountRS_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxDiscountRS.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxDiscountRsqty_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxDiscountRsqty.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Discount RS Qty]==>To Show Discount RS Qty In Printing."
    End Sub
    Private Sub ChkboxDiscountRsqty_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxDiscountRsqty.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The stock and packing boxes that follow (Godown, Short, Cases, Pack Inv, Private Mark,
    ''' Leakage) each get a plain show-in-printing description.
    ''' </summary>
    Private Sub ChkboxGodown_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxGodown.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Godown]==>To Show Godown In Printing."
    End Sub
    Private Sub ChkboxGodown_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxGodown.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxShort_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxShort.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Short]==>To Show Short In Printing."
    End Sub
    ''' <summary>
    ''' Does the same reset as the other leave handlers, but without On Error Resume Next, so an
    ''' exception from this assignment is not suppressed inside this handler.
    ''' </summary>
    Private Sub ChkboxShort_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxShort.MouseLeave
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxCases_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxCases.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Cases]==>To Show Cases In Printing."
    End Sub
    Private Sub ChkboxCases_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxCases.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Pack Inv and Private Mark keep the single-control pairing used by the boxes around them.
    ''' </summary>
    Private Sub ChkboxPackInv_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxPackInv.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Pack Inv]==>To Show Pack Inv In Printing."
    End Sub
    Private Sub ChkboxPackInv_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxPackInv.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxPrivateMark_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxPrivateMark.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Private Mark]==>To Show Private Mark In Printing."
    End Sub
    Private Sub ChkboxPrivateMark_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxPrivateMark.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkboxLeakage_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxLeakage.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Leakage]==>To Show Leakage In Printing."
    End Sub
    Private Sub ChkboxLeakage_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxLeakage.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Dis For Net and Sales Man are the last plain field boxes before the tax group.
    ''' </summary>
    Private Sub ChkboxDisForNet_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxDisForNet.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Dis For Net]==>To Show Dis For Net In Printing."
    End Sub
    Private Sub ChkboxDisForNet_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxDisForNet.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkSalesMan_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSalesMan.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Sales Man]==>To Show Sales Man In Printing."
    End Sub
    Private Sub ChkSalesMan_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSalesMan.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The CGST, SGST and IGST boxes each come as a percentage box (TaxPer) and an amount box
    ''' (Tax). The help texts follow that split, with the Per text naming the percentage and the
    ''' other naming the amount.
    ''' </summary>
    Private Sub ChkCGSTTaxPer_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCGSTTaxPer.MouseHover
        On Error Resume Next
        tssMsg.Text = "[CGST Tax Per]==>To Show CGST Tax Per In Printing."
    End Sub
    Private Sub ChkCGSTTaxPer_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCGSTTaxPer.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkCGSTTax_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCGSTTax.MouseHover
        On Error Resume Next
        tssMsg.Text = "[CGST Tax]==>To Show CGST Tax In Printing."
    End Sub
    Private Sub ChkCGSTTax_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCGSTTax.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' SGST repeats the CGST layout: percentage pair first, amount pair second.
    ''' </summary>
    Private Sub ChkSGSTTaxPer_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSGSTTaxPer.MouseHover
        On Error Resume Next
        tssMsg.Text = "[SGST Tax Per]==>To Show SGST Tax Per In Printing."
    End Sub
    Private Sub ChkSGSTTaxPer_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSGSTTaxPer.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkSGSTTax_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSGSTTax.MouseHover
        On Error Resume Next
        tssMsg.Text = "[SGST Tax]==>To Show SGST Tax In Printing."
    End Sub
    Private Sub ChkSGSTTax_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSGSTTax.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' IGST completes the tax trio with the same percentage-then-amount order.
    ''' </summary>
    Private Sub ChkIGSTTaxPer_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkIGSTTaxPer.MouseHover
        On Error Resume Next
        tssMsg.Text = "[IGST Tax Per]==>To Show IGST Tax Per In Printing."
    End Sub
    Private Sub ChkIGSTTaxPer_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkIGSTTaxPer.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkIGSTTax_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkIGSTTax.MouseHover
        On Error Resume Next
        tssMsg.Text = "[IGST Tax]==>To Show IGST Tax In Printing."
    End Sub
    Private Sub ChkIGSTTax_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkIGSTTax.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Taxable Amt sits between the GST boxes and the cess boxes. The caption keeps its mixed case,
    ''' TaxAble, exactly as written.
    ''' </summary>
    Private Sub ChkTaxableAmt_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTaxableAmt.MouseHover
        On Error Resume Next
        tssMsg.Text = "[TaxAble Amt]==>To Show TaxAble Amt In Printing."
    End Sub
    Private Sub ChkTaxableAmt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkTaxableAmt.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The Cess and Specificcess boxes repeat the percentage and amount split used for the GST
    ''' boxes above.
    ''' </summary>
    Private Sub ChkCessTaxPer_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCessTaxPer.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Cess Tax Per]==>To Show Cess Tax Per In Printing."
    End Sub
    Private Sub ChkCessTaxPer_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCessTaxPer.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkCessTax_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCessTax.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Cess Tax]==>To Show Cess Tax In Printing."
    End Sub
    Private Sub ChkCessTax_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCessTax.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The Specificcess caption is shown exactly as the control name spells it.
    ''' </summary>
    Private Sub ChkSpecificcessTaxPer_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSpecificcessTaxPer.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Specificcess Tax Per]==>To Show Specificcess Tax Per In Printing."
    End Sub
    Private Sub ChkSpecificcessTaxPer_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSpecificcessTaxPer.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkSpecificcessTax_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSpecificcessTax.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Specificcess Tax]==>To Show Specificcess Tax In Printing."
    End Sub
    Private Sub ChkSpecificcessTax_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSpecificcessTax.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Discount 3 and Discount 4 each have a Per box and an Amt box, extending the Discount 1 and
    ''' Discount 2 numbering used by the earlier discount help texts.
    ''' </summary>
    Private Sub ChkDiscount3Per_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscount3Per.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Discount 3 Per]==>To Show Discount 3 Per In Printing."
    End Sub
    Private Sub ChkDiscount3Per_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscount3Per.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkDiscount3Amt_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscount3Amt.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Discount 3 Amt]==>To Show Discount 3 Amt In Printing."
    End Sub
    Private Sub ChkDiscount3Amt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscount3Amt.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Discount 4 follows the same Per-then-Amt order as Discount 3.
    ''' </summary>
    Private Sub ChkDiscount4Per_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscount4Per.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Discount 4 Per]==>To Show Discount 4 Per In Printing."
    End Sub
    Private Sub ChkDiscount4Per_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscount4Per.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    Private Sub ChkDiscount4Amt_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscount4Amt.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Discount 4 Amt]==>To Show Discount 4 Amt In Printing."
    End Sub
    Private Sub ChkDiscount4Amt_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkDiscount4Amt.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The help describes a 0 or 1 value for the actual-rate setting. This handler only shows the
    ''' text; nothing in this class reads or checks what is entered.
    ''' </summary>
    Private Sub Label12_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Actual Rate Scheme]==>If Value is 1 Then Salerate Will Be Current Rate. And If Value Is 0 (Zero) Then Rate Will Be Origanal Rate(OrgRate)."
    End Sub
    Private Sub Label12_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Label9's help explains that the setting is a column position for the tax total. The text is
    ''' only displayed; no value is validated here.
    ''' </summary>
    Private Sub Label9_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Tax Total Col]==>Position Of Columns Where Tax Total Will Be Printed."
    End Sub
    Private Sub Label9_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Label11 describes a print caption for the net discount value, so its setting is text rather
    ''' than a number.
    ''' </summary>
    Private Sub Label11_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Net Disc Value Print]==>Set Print Caption For Net Disc Value For Printing Text."
    End Sub
    Private Sub Label11_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The custom footer box has its own pair, separate from the footer size and footer line labels
    ''' that follow.
    ''' </summary>
    Private Sub ChkboxCustomFooter_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxCustomFooter.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Custom Footer]==>To Show Custom Footer In Printing."
    End Sub
    Private Sub ChkboxCustomFooter_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkboxCustomFooter.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Like the format labels at the top, this pair also covers the TextFooterSize box, so the
    ''' line-count help appears when hovering the caption or the input.
    ''' </summary>
    Private Sub Label73_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label73.MouseHover, TextFooterSize.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Footer Size]==>Size Of The Footer.(No Of Lines Of The Footer)"
    End Sub
    Private Sub Label73_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label73.MouseLeave, TextFooterSize.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' Label74 is tied only to the label. Its help describes the footer section as a whole rather
    ''' than a single value.
    ''' </summary>
    Private Sub Label74_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label74.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Footer Line]=>Details Of Footer Section Of Dos Bill Setting."
    End Sub
    Private Sub Label74_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label74.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
    ''' <summary>
    ''' The codes listed in this help are only described here; nothing in this class reads or checks
    ''' them. This pair also covers the TextPageWithoutHeader box, so the same text appears over the
    ''' caption and the input.
    ''' </summary>
    Private Sub Label82_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label82.MouseHover, TextPageWithoutHeader.MouseHover
        On Error Resume Next
        tssMsg.Text = "[Page Without Header]=>Page Without Header= 0 Then Footer Print Every Page.,1 Then Footer On Last Page.,2 Then Header On Every Page.,4 Then Footer on Last page.,5 Then Continue With Page Total.,6 Then Only Page Wise Totaling Footer In Last Page."
    End Sub
    ''' <summary>
    ''' The final leave handler restores "Help" for both controls in its Handles list, ending the
    ''' same hover and leave pattern used throughout the class.
    ''' </summary>
    Private Sub Label82_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label82.MouseLeave, TextPageWithoutHeader.MouseLeave
        On Error Resume Next
        tssMsg.Text = "Help"
    End Sub
End Class
