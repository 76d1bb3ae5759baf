' Collects the details of an advance-payment entry: whether supply is inter-state and to which
' state, a product chosen from the catalogue or typed as a free description, the amount, and the
' tax plan. From these it derives the taxable amount, the tax amount and a tax breakdown label.
' Choosing a product sets txtProductCode, whose change handler reads the product's tax column and
' fills txtTaxPlan. The column is picked by lblInvType and the inter-state box, and a plan change
' then recomputes the figures through asSetTaxDetails and TaxCal. The code that shows the form
' shares lbfocus and Me.Tag with it: "jk" or "0" in lbfocus makes the next activation reset layout
' and focus, and a positive Tag lets Command2 hide the form without checks.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll
Partial Friend Class frmMoneyDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Switching mode always discards any chosen state, so a state picked for inter-state supply
    ''' cannot survive into a local entry or the reverse.
    ''' </summary>
    Private Sub cbInterState_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbInterState.Click
        On Error Resume Next
        If cbInterState.Checked = True Then
            txtPlaceOfSupply.Text = ""
            txtSupplyState.Text = ""
            txtSupplyStateCode.Text = ""
            Frame1.Visible = True
            ' Frame2 sits at 1260 twips while Frame1 is shown and at 360 while it is hidden;
            ' frmMoneyDetail_Activated uses the same two offsets, so change both places together.
            Frame2.Top = VB6.TwipsToPixelsY(1260)
            txtPlaceOfSupply.Focus()
        Else
            txtPlaceOfSupply.Text = ""
            txtSupplyState.Text = ""
            txtSupplyStateCode.Text = ""
            Frame1.Visible = False
            Frame2.Top = VB6.TwipsToPixelsY(360)
            txtProductName.Focus()
        End If
        ' The product's tax column depends on this checkbox (the Retail columns when checked), so
        ' the product-code handler is re-run by hand to pick the matching plan for the current
        ' product and recompute the amounts.
        txtProductCode_TextChanged(txtProductCode, New System.EventArgs())
    End Sub

    Private Sub cbInterState_KeyDownEvent(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbInterState.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub cbInterState_KeyPressEvent(ByVal eventSender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cbInterState.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Accepts the entry by hiding the form rather than closing it, so the instance and every field
    ''' value stay available to the code that showed it.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        ' A positive Tag skips every check and hides at once, leaving lbfocus and lblStatus
        ' exactly as the normal path does.
        If Val(Me.Tag) > 0 Then
            lbfocus.Text = "jk"
            lblStatus.Text = "0"
            Me.Hide()
            Exit Sub
        End If
        ' Checks apply only once a tax amount above zero exists; with a blank or zero tax amount
        ' the form hides without asking for a state or a product.
        If Val(txtTaxAmount.Text) > 0 Then
            ' LTrim(RTrim()) treats a box of spaces as empty, and the state is required only in
            ' inter-state mode, where the state fields are visible.
            If LTrim(RTrim(txtSupplyState.Text)) = "" And cbInterState.Checked = True Then
                MsgBox("You Must Select State Name.", MsgBoxStyle.Information)
                txtSupplyState.Focus()
                Exit Sub
            ElseIf LTrim(RTrim(txtProductName.Text)) = "" And LTrim(RTrim(txtProductDesc.Text)) = "" Then
                MsgBox("You Must Enter Either Product Name Or Product Description.", MsgBoxStyle.Information)
                txtProductName.Focus()
                Exit Sub
            ElseIf Val(txtTaxAmount.Text) = 0 Then
                MsgBox("You Must Enter Advance Payment Details.", MsgBoxStyle.Information)
                txtTaxPlan.Focus()
                Exit Sub
            End If
        End If
        ' "jk" in lbfocus makes frmMoneyDetail_Activated rebuild the layout and focus the first
        ' input the next time this form is activated.
        lbfocus.Text = "jk"
        lblStatus.Text = "0"
        Me.Hide()
    End Sub

    Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
        On Error Resume Next
        ' Command2 shows one OLE colour while it has focus and the other (&HFF00) once focus
        ' leaves, so the user can see that the button is selected.
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub

    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        Dim KeyValue As Integer = eventArgs.KeyCode

        Keyb(eventArgs)
        ' KeyCode 27 is Escape; from Command2 it sends focus back to the first input of the
        ' visible layout, the place of supply in inter-state mode and the product name otherwise.
        If KeyValue = 27 Then
            If cbInterState.Checked = False Then
                txtProductName.Focus()
            Else
                txtPlaceOfSupply.Focus()
            End If
        End If
    End Sub

    Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
        On Error Resume Next
        Command2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub

    ''' <summary>
    ''' Runs on every activation but acts only when lbfocus holds "0" or "jk"; clearing it
    ''' afterwards means later activations leave focus wherever the user had it until lbfocus is set
    ''' again.
    ''' </summary>
    Private Sub frmMoneyDetail_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        On Error Resume Next
        If lbfocus.Text = "0" Or lbfocus.Text = "jk" Then
            cbInterState.Focus()
            lbfocus.Text = ""
            If cbInterState.Checked = True Then
                Frame2.Top = VB6.TwipsToPixelsY(1260)
                Frame1.Visible = True
                txtPlaceOfSupply.Focus()
            Else
                Frame1.Visible = False
                Frame2.Top = VB6.TwipsToPixelsY(360)
                txtProductName.Focus()
            End If
        End If
    End Sub

    Private Sub frmMoneyDetail_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Focus set during Load may not take effect before the form is visible; the Shown handler
        ' makes the same call once the form is on screen.
        cbInterState.Focus()
    End Sub

    ''' <summary>
    ''' Text1 is the second control handed to SK_Strvalidate together with txtTaxPlan, and it is
    ''' blanked with the other tax fields when the plan is cleared.
    ''' </summary>
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        Text1.SelectAll()
        Text1.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        ' Unlike the other boxes, KeyF is called here only for Enter (13); any other key passes
        ' through unchanged.
        If KeyAscii = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        Text1.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Every non-blank edit of the amount recomputes the taxable amount and breakdown; blanking the
    ''' amount leaves the last figures on screen.
    ''' </summary>
    Private Sub txtAmount_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAmount.TextChanged
        On Error Resume Next
        If LTrim(RTrim(txtAmount.Text)) <> "" Then
            asSetTaxDetails()
        End If
    End Sub

    ''' <summary>
    ''' Each entry box selects its whole text on entry, so typing replaces the old value, and it
    ''' turns lime until focus leaves.
    ''' </summary>
    Private Sub txtAmount_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAmount.Enter
        On Error Resume Next
        txtAmount.SelectAll()
        txtAmount.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtAmount_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyDown
        On Error Resume Next

        Keyb(eventArgs)
    End Sub

    Private Sub txtAmount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAmount.KeyPress
        On Error Resume Next
        ' The key code is read before KeyF runs and written back afterwards, so the box receives
        ' the key as typed, upper-cased for a to z ('r' becomes 'R'); only a code of 0 is marked
        ' handled.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyF(eventArgs)
        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtAmount_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAmount.Leave
        On Error Resume Next
        txtAmount.BackColor = System.Drawing.Color.White

    End Sub

    Private Sub txtOnAmount_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOnAmount.Enter
        On Error Resume Next
        txtOnAmount.SelectAll()
        txtOnAmount.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtOnAmount_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOnAmount.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub txtOnAmount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOnAmount.KeyPress
        On Error Resume Next
        ' Same pattern as txtAmount: KeyF first, then a to z upper-cased and the character written
        ' back from the local copy.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyF(eventArgs)
        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtOnAmount_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOnAmount.Leave
        On Error Resume Next
        txtOnAmount.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtPlaceOfSupply_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlaceOfSupply.Enter
        On Error Resume Next
        txtPlaceOfSupply.SelectAll()
        txtPlaceOfSupply.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtPlaceOfSupply_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPlaceOfSupply.KeyDown
        On Error Resume Next
        Dim KeyValue As Integer = eventArgs.KeyCode

        Keyb(eventArgs)
        ' Escape jumps straight to Command2, giving the user a one-key route to finish the entry
        ' from this box.
        If KeyValue = 27 Then Command2.Focus()
    End Sub

    Private Sub txtPlaceOfSupply_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPlaceOfSupply.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyF(eventArgs)
        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtPlaceOfSupply_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPlaceOfSupply.Leave
        On Error Resume Next
        txtPlaceOfSupply.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Looks up the product whose code was just set, turns its stored tax name into the current
    ''' plan, and works out the taxable amount, tax amount and breakdown from txtAmount.
    ''' </summary>
    Private Sub txtProductCode_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProductCode.TextChanged
        On Error Resume Next
        Dim TaxType As Object
        Dim tmpValue As Object

        Dim taxatproduct As Double
        Dim formatedstring As String = String.Empty

        ' A blank or zero code, as after clearing the product name, blanks the plan, and
        ' txtTaxPlan_TextChanged then empties the amounts and Text1.
        If Val(txtProductCode.Text) > 0 Then
            ' Seek with "=" on the product1 index positions the recordset at the row whose key
            ' equals the numeric code; NoMatch is true when no such row exists.
            pms.Mytable8.Index = "product1"
            tmpValue = Val(txtProductCode.Text)
            pms.Mytable8.Seek("=", tmpValue)
            If Not pms.Mytable8.NoMatch Then
                ' Four columns are possible: SaleTaxRetail or PurTaxRetail in inter-state mode,
                ' SaleTax or PurchaseTax otherwise, with MRT and MJRL reading the sale columns and
                ' VHR the purchase ones; any other lblInvType leaves TaxType unset.
                If cbInterState.Checked = True Then
                    If lblInvType.Text = "MRT" Or lblInvType.Text = "MJRL" Then
                        TaxType = pms.Mytable8.Fields("SaleTaxRetail").Value
                    ElseIf lblInvType.Text = "VHR" Then
                        TaxType = pms.Mytable8.Fields("PurTaxRetail").Value
                    End If
                Else
                    If lblInvType.Text = "MRT" Or lblInvType.Text = "MJRL" Then
                        TaxType = pms.Mytable8.Fields("SaleTax").Value
                    ElseIf lblInvType.Text = "VHR" Then
                        TaxType = pms.Mytable8.Fields("PurchaseTax").Value
                    End If
                End If
            End If
            ' TaxType stays Nothing when the seek finds no row or the invoice type matches no
            ' branch; a Nothing string compares equal to "" in VB, so the block is skipped and the
            ' previous plan stays.
            If CStr(TaxType) <> "" Then
                ' Assigning the plan fires txtTaxPlan_TextChanged, so the amounts are computed
                ' there first and then again in the lines below.
                txtTaxPlan.Text = TaxType
                SK_Strvalidate(txtTaxPlan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "")
                Dim taxAmount As Double
                taxAmount = 0
                ' Sk_RateWithoutTax_250310 gets the amount twice plus the plan name; its result,
                ' passed through DecimalUpto24Num and back to Double, is the taxable amount TaxCal
                ' receives as its first two arguments.
                taxatproduct = Sk_RateWithoutTax_250310(Val(txtAmount.Text), txtTaxPlan.Text, Val(txtAmount.Text))
                formatedstring = DecimalUpto24Num(taxatproduct)
                taxatproduct = CDbl(formatedstring)
                ' "######0.00" gives two decimals and at least one integer digit: 1234.5 becomes
                ' "1234.50" and 0.256 becomes "0.26".
                txtOnAmount.Text = VB6.Format(taxatproduct, "######0.00")
                taxAmount = TaxCal(Val(CStr(taxatproduct)), Val(CStr(taxatproduct)), 1, 0, 0, txtTaxPlan.Text, 0, 0, 0, 0, 0, 0, 0)
                txtTaxAmount.Text = VB6.Format(taxAmount, "######0.00")
                ' txtOnAmount briefly shows the raw amount here; asSetTaxDetails on the next line
                ' writes the formatted taxable amount back into it.
                txtOnAmount.Text = txtAmount.Text
                asSetTaxDetails()

            End If
        Else
            txtTaxPlan.Text = ""
        End If
    End Sub

    Private Sub txtProductDesc_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProductDesc.Enter
        On Error Resume Next
        txtProductDesc.SelectAll()
        Me.ActiveControl.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtProductDesc_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtProductDesc.KeyDown
        On Error Resume Next
        Dim KeyValue As Integer = eventArgs.KeyCode

        Keyb(eventArgs)
        If KeyValue = 27 Then Command2.Focus()
    End Sub


    ''' <summary>
    ''' Free-text description entry. Once a catalogue product is chosen (code above 0) the
    ''' description is locked, just as a filled description locks the product name box.
    ''' </summary>
    Private Sub txtProductDesc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtProductDesc.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyF(eventArgs)
        If LTrim(RTrim(txtProductCode.Text)) <> "" And Val(txtProductCode.Text) > 0 Then
            ' InStr searches the text "13,8" for the key code's digits: Enter (13) and Backspace
            ' (8) are found and pass, while 'A' (65) is not found, is zeroed and so is marked
            ' handled below.
            If InStr("13,8", KeyAscii) = 0 Then
                KeyAscii = 0
            End If
        End If

        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtProductDesc_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProductDesc.Leave
        On Error Resume Next
        txtProductDesc.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtProductName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProductName.TextChanged
        On Error Resume Next
        ' Blanking the name clears the code, which chains through txtProductCode_TextChanged and
        ' txtTaxPlan_TextChanged to empty the plan, both amounts and Text1.
        If LTrim(RTrim(txtProductName.Text)) = "" Then
            txtProductCode.Text = ""
        End If
    End Sub

    Private Sub txtProductName_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProductName.DoubleClick
        On Error Resume Next
        ' A description already entered blocks the catalogue picker, so name and description are
        ' not both filled from here.
        If LTrim(RTrim(txtProductDesc.Text)) <> "" Then Exit Sub
        Dim TmpSelQry As String = String.Empty
        ' The picker's Tax column is aliased from the same column txtProductCode_TextChanged will
        ' read, so the tax shown in the list matches the plan that gets applied.
        If cbInterState.Checked = True Then
            If lblInvType.Text = "MRT" Or lblInvType.Text = "MJRL" Then
                TmpSelQry = " product.SaleTaxRetail as Tax"
            ElseIf lblInvType.Text = "VHR" Then
                TmpSelQry = " product.PurTaxRetail as Tax"
            End If
        Else
            If lblInvType.Text = "MRT" Or lblInvType.Text = "MJRL" Then
                TmpSelQry = " product.SaleTax as Tax"
            ElseIf lblInvType.Text = "VHR" Then
                TmpSelQry = " product.PurchaseTax as Tax"
            End If
        End If
        Dim strcolheader As String = String.Empty
        Dim strcolwdth As String = String.Empty
        Dim strcolvisible As String = String.Empty
        Dim strcolqry As String = String.Empty
        ' The eight headers, eight widths and eight visibility flags line up in order with the
        ' eight selected columns, so PRODPACK appears under HSNCODE; adding or dropping a column
        ' means editing all four strings.
        strcolheader = "NO,PRODUCT NAME,PNO,HSNCODE,TAX,PACKING,COMPANY,GROUP"
        strcolwdth = "1000,3000,1500,2000,1400,1000,4000,2000"
        strcolvisible = "1,1,1,1,1,1,1,1"
        ' The LEFT JOIN keeps products whose company code has no party row, listing them with an
        ' empty COMPANY instead of dropping them.
        strcolqry = "SELECT product.Pno1 AS Pno1, product.pname AS PRODUCT, product.Pno AS PNO, PRODUCT.PRODPACK," & TmpSelQry & ", Str(Product.pack1) + ' X ' + Str(Product.Pack2) AS PACKING, party.pname AS COMPANY, product.groupname AS groupname FROM (product LEFT JOIN party ON product.company = party.pcode) " & "  Order By product.pname "
        Sk_MultiColSelectionWindow(txtProductName, strcolqry, pms.G_Con, txtTaxPlan, strcolheader, strcolwdth, strcolqry, 1, 0, Nothing, "PDRODUCT DETAILS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
        ' The picked name is checked against product.pname with txtProductCode passed for the
        ' matching pno1; a new code there fires txtProductCode_TextChanged, which sets the plan
        ' and amounts.
        SK_Strvalidate(txtProductName, txtProductCode, "pno1", "pname", "product", G_Con, "")
    End Sub

    Private Sub txtProductName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtProductName.Enter
        On Error Resume Next
        txtProductName.SelectAll()
    End Sub

    Private Sub txtProductName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtProductName.KeyDown
        On Error Resume Next
        Dim KeyValue As Integer = eventArgs.KeyCode

        Keyb(eventArgs)
        If KeyValue = 27 Then Command2.Focus()
    End Sub

    ''' <summary>
    ''' Without a description, keys are upper-cased and Enter on an unrecognised name opens the same
    ''' product picker as a double-click; with a description, the name box takes no typed
    ''' characters.
    ''' </summary>
    Private Sub txtProductName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtProductName.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If LTrim(RTrim(txtProductDesc.Text)) <> "" Then
            ' With a description present only Enter and Backspace reach KeyF, and the jump on the
            ' next test then sends them to asdfg too, so the picker never opens in that case.
            If (InStr("13,8", KeyAscii)) = 0 Then KeyAscii = 0 : GoTo asdfg
            KeyF(eventArgs)
        End If
        If LTrim(RTrim(txtProductDesc.Text)) <> "" Then GoTo asdfg
        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        Dim TaxType As String = String.Empty
        Dim strcolheader As String = String.Empty
        Dim strcolwdth As String = String.Empty
        Dim strcolvisible As String = String.Empty
        Dim strcolqry As String = String.Empty
        If KeyAscii = 13 Then
            ' VB's And does not short-circuit, so SK_Strvalidate runs on every Enter even with an
            ' empty name; the picker opens only for a non-empty name that fails the check, and
            ' otherwise KeyF gets the Enter.
            If LTrim(RTrim(txtProductName.Text)) <> "" And Not SK_Strvalidate(txtProductName, txtProductCode, "pno1", "pname", "product", G_Con, "") Then
                If cbInterState.Checked = True Then
                    If lblInvType.Text = "MRT" Or lblInvType.Text = "MJRL" Then
                        TaxType = " product.SaleTaxRetail as Tax"
                    ElseIf lblInvType.Text = "VHR" Then
                        TaxType = " product.PurTaxRetail as Tax"
                    End If
                Else
                    If lblInvType.Text = "MRT" Or lblInvType.Text = "MJRL" Then
                        TaxType = " product.SaleTax as Tax"
                    ElseIf lblInvType.Text = "VHR" Then
                        TaxType = " product.PurchaseTax as Tax"
                    End If
                End If
                strcolheader = "NO,PRODUCT NAME,PNO,HSNCODE,TAX,PACKING,COMPANY,GROUP"
                strcolwdth = "1000,3000,1500,2000,1400,1000,4000,2000"
                strcolvisible = "1,1,1,1,1,1,1,1"
                strcolqry = "SELECT product.Pno1 AS Pno1, product.pname AS PRODUCT, product.Pno AS PNO, PRODUCT.PRODPACK," & TaxType & ", Str(Product.pack1) + ' X ' + Str(Product.Pack2) AS PACKING, party.pname AS COMPANY, product.groupname AS groupname FROM (product LEFT JOIN party ON product.company = party.pcode) " & "  Order By product.pname "
                Sk_MultiColSelectionWindow(txtProductName, strcolqry, pms.G_Con, txtTaxPlan, strcolheader, strcolwdth, strcolqry, 1, 0, Nothing, "PDRODUCT DETAILS", 0, 0, "", 0, Nothing, "", "", 0, "", 0, 0, False, "MS Sans Serif;10;0;0;0;1", "")
                SK_Strvalidate(txtProductName, txtProductCode, "pno1", "pname", "product", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
asdfg:
        ' Every path ends here: the possibly upper-cased or zeroed code is written back, and 0
        ' marks the key handled so it never reaches the box.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps focus in the name box while its text is rejected by SK_Strvalidate; an empty box may
    ''' lose focus.
    ''' </summary>
    Private Sub txtProductName_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtProductName.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        If LTrim(RTrim(txtProductName.Text)) <> "" Then
            If Not SK_Strvalidate(txtProductName, txtProductCode, "pno1", "pname", "product", G_Con, "") Then
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtSupplyState_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSupplyState.TextChanged
        On Error Resume Next
        ' Clearing the state name also clears its code, so a blank name does not keep an old state
        ' code beside it.
        If LTrim(RTrim(txtSupplyState.Text)) = "" Then
            txtSupplyStateCode.Text = ""
        End If
    End Sub

    Private Sub txtSupplyState_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSupplyState.DoubleClick
        On Error Resume Next
        Dim SelQry As String = String.Empty
        ' The list opens on double-click only when the box is empty; with a name already present
        ' the double-click does nothing.
        If LTrim(RTrim(txtSupplyState.Text)) = "" Then
            ' States listed in the company table are excluded, so only other states can be picked
            ' here.
            SelQry = "Select  StateName,StateCode  From [StateMaster] Where StateName not in ( select State from company)  Order By StateName"
            Sk_Selectionwindow(txtSupplyState, SelQry, "LIST OF STATE", G_Con, txtProductName, 0)
            SK_Strvalidate(txtSupplyState, txtSupplyStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "")
        End If
    End Sub

    Private Sub txtSupplyState_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSupplyState.Enter
        On Error Resume Next
        txtSupplyState.SelectAll()
    End Sub

    Private Sub txtSupplyState_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtSupplyState.KeyDown
        On Error Resume Next
        Dim KeyValue As Integer = eventArgs.KeyCode

        Keyb(eventArgs)
        If KeyValue = 27 Then Command2.Focus()
    End Sub

    Private Sub txtSupplyState_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSupplyState.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        Dim SelQry As String = String.Empty
        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        If KeyAscii = 13 Then
            ' Or does not short-circuit either, so SK_Strvalidate runs even for an empty box; an
            ' empty or unrecognised state opens the list, while a recognised one lets KeyF handle
            ' Enter.
            If LTrim(RTrim(txtSupplyState.Text)) = "" Or Not SK_Strvalidate(txtSupplyState, txtSupplyStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "") Then
                SelQry = "Select  StateName,StateCode  From [StateMaster] Where StateName not in ( select State from company)  Order By StateName"
                Sk_Selectionwindow(txtSupplyState, SelQry, "LIST OF STATE", G_Con, txtProductName, 0)
                SK_Strvalidate(txtSupplyState, txtSupplyStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "")
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtSupplyState_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtSupplyState.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        ' Same rule as the name box: non-empty text that SK_Strvalidate rejects keeps focus here.
        If LTrim(RTrim(txtSupplyState.Text)) <> "" Then
            If Not SK_Strvalidate(txtSupplyState, txtSupplyStateCode, "StateCode", "StateName", "[StateMaster]", G_Con, "") Then
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtTaxAmount_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTaxAmount.Enter
        On Error Resume Next
        txtTaxAmount.SelectAll()
        txtTaxAmount.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtTaxAmount_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTaxAmount.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub txtTaxAmount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTaxAmount.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        KeyF(eventArgs)
        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtTaxAmount_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTaxAmount.Leave
        On Error Resume Next
        txtTaxAmount.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub txtTaxPlan_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTaxPlan.TextChanged
        Dim taxableAmount As Double

        On Error Resume Next
        ' A blank plan empties every derived field; this is also where the chain started by
        ' clearing the product name ends.
        If LTrim(RTrim(txtTaxPlan.Text)) = "" Then
            txtOnAmount.Text = ""
            txtTaxAmount.Text = ""
            Text1.Text = ""
        Else
            ' Order matters: asSetTaxDetails rewrites txtOnAmount first, and TaxCal then reads
            ' that fresh value to produce the tax amount.
            asSetTaxDetails()
            taxableAmount = TaxCal(Val(txtOnAmount.Text), Val(txtOnAmount.Text), 1, 0, 0, txtTaxPlan.Text, 0, 0, 0, 0, 0, 0, 0)
            txtTaxAmount.Text = VB6.Format(taxableAmount, "######0.00")
        End If
    End Sub

    Private Sub txtTaxPlan_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTaxPlan.DoubleClick
        On Error Resume Next
        Dim selqry As String = String.Empty
        ' The plan list is filtered by applicablefor, 1 for MRT and MJRL and 2 for VHR; after
        ' picking, the amounts are recomputed from txtAmount as in txtProductCode_TextChanged.
        If lblInvType.Text = "MRT" Or lblInvType.Text = "MJRL" Then
            selqry = "Select distinct taxname As B From taxplan where applicablefor=1 Order By taxname"
        ElseIf lblInvType.Text = "VHR" Then
            selqry = "Select distinct taxname As B From taxplan where applicablefor=2 Order By taxname"
        End If
        Sk_Selectionwindow(txtTaxPlan, selqry, "TAX NAME LIST", G_Con, txtTaxPlan, 0)
        SK_Strvalidate(txtTaxPlan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "")
        Dim taxableAmount As Double
        taxableAmount = 0
        Dim formatedstring As String = String.Empty
        Dim taxatproduct As Double
        taxatproduct = Sk_RateWithoutTax_250310(Val(txtAmount.Text), txtTaxPlan.Text, Val(txtAmount.Text))
        formatedstring = DecimalUpto24Num(taxatproduct)
        taxatproduct = CDbl(formatedstring)
        txtOnAmount.Text = VB6.Format(taxatproduct, "######0.00")
        taxableAmount = TaxCal(Val(CStr(taxatproduct)), Val(CStr(taxatproduct)), 1, 0, 0, txtTaxPlan.Text, 0, 0, 0, 0, 0, 0, 0)
        txtTaxAmount.Text = VB6.Format(taxableAmount, "######0.00")
        txtOnAmount.Text = txtAmount.Text

        asSetTaxDetails()

    End Sub
    Private Sub txttaxplan_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTaxPlan.Enter
        On Error Resume Next
        txtTaxPlan.SelectAll()
    End Sub

    Private Sub txtTaxPlan_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTaxPlan.KeyDown
        On Error Resume Next
        Dim KeyValue As Integer = eventArgs.KeyCode

        Keyb(eventArgs)
        If KeyValue = 27 Then Command2.Focus()
    End Sub

    Private Sub txtTaxPlan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTaxPlan.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        Dim selqry As String = String.Empty
        If KeyAscii >= Asc("a") And KeyAscii <= Asc("z") Then
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
        End If
        If KeyAscii = 13 Then
            Dim taxableAmount As Double
            ' Enter on an empty or unrecognised plan opens the filtered plan list and recomputes;
            ' a recognised plan passes Enter to KeyF, since the amounts already followed the text
            ' through txtTaxPlan_TextChanged.
            If LTrim(RTrim(txtTaxPlan.Text)) = "" Or Not SK_Strvalidate(txtTaxPlan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "") Then
                If lblInvType.Text = "MRT" Or lblInvType.Text = "MJRL" Then
                    selqry = "Select distinct taxname As B From taxplan where applicablefor=1 Order By taxname"
                ElseIf lblInvType.Text = "VHR" Then
                    selqry = "Select distinct taxname As B From taxplan where applicablefor=2 Order By taxname"
                End If
                Sk_Selectionwindow(txtTaxPlan, selqry, "TAX NAME LIST", G_Con, txtTaxPlan, 0)
                SK_Strvalidate(txtTaxPlan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "")
                Dim formatedstring As String = String.Empty
                taxableAmount = 0
                Dim taxatproduct As Double
                taxatproduct = Sk_RateWithoutTax_250310(Val(txtAmount.Text), txtTaxPlan.Text, Val(txtAmount.Text))
                formatedstring = DecimalUpto24Num(taxatproduct)
                taxatproduct = CDbl(formatedstring)
                txtOnAmount.Text = VB6.Format(taxatproduct, "######0.00")
                taxableAmount = TaxCal(Val(CStr(taxatproduct)), Val(CStr(taxatproduct)), 1, 0, 0, txtTaxPlan.Text, 0, 0, 0, 0, 0, 0, 0)
                ' The longer "########0.00" mask prints the same two-decimal figure as
                ' "######0.00", because extra # placeholders never cut leading digits.
                txtTaxAmount.Text = VB6.Format(taxableAmount, "########0.00")
                txtOnAmount.Text = txtAmount.Text
                asSetTaxDetails()
            Else
                KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtTaxPlan_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtTaxPlan.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel

        ' Non-empty text that SK_Strvalidate rejects against taxplan keeps focus in the plan box;
        ' a blank plan may be left.
        If LTrim(RTrim(txtTaxPlan.Text)) <> "" Then
            If Not SK_Strvalidate(txtTaxPlan, Text1, "applicablefor", "taxname", "taxplan", G_Con, "") Then
                Cancel = True
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub


    ''' <summary>
    ''' Recomputes the taxable amount from txtAmount and the current plan, shows it in txtOnAmount
    ''' and puts the text returned by TaxCal_Details into lblTaxDetails. It has no error handler, so
    ''' a failure inside returns to the caller's On Error Resume Next, which continues after the
    ''' call.
    ''' </summary>
    Private Sub asSetTaxDetails()
        Dim TaxCalDetailsReturnString As String = String.Empty
        Dim formatedstring As String = String.Empty
        Dim taxatproduct As Double
        taxatproduct = Sk_RateWithoutTax_250310(Val(txtAmount.Text), txtTaxPlan.Text, Val(txtAmount.Text))
        formatedstring = DecimalUpto24Num(taxatproduct)
        taxatproduct = CDbl(formatedstring)
        txtOnAmount.Text = VB6.Format(taxatproduct, "######0.00")
        ' TaxCal_Details takes one trailing zero fewer than the TaxCal calls; the leading values
        ' (taxable amount twice, 1, 0, 0, plan) match, so the breakdown describes the same figure
        ' as txtTaxAmount.
        TaxCalDetailsReturnString = TaxCal_Details(Val(CStr(taxatproduct)), Val(CStr(taxatproduct)), 1, 0, 0, txtTaxPlan.Text, 0, 0, 0, 0, 0, 0)
        lblTaxDetails.Text = TaxCalDetailsReturnString
    End Sub


    Private Sub frmMoneyDetailJK_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        On Error Resume Next
        ' Puts focus on cbInterState once the form is displayed, matching the Load handler.
        cbInterState.Focus()
    End Sub


End Class
