' Shows a help text in Label5 for each parameter control while it has focus, and searches the
' form's tab pages for controls whose caption contains a typed phrase. Every Enter handler writes
' a multi-line explanation of the setting's allowed values into the shared Label5, and the
' matching Leave handler clears it again. Most combo boxes also select their whole text on entry,
' and several pass key presses to KeyF. BtnSearch_Click walks the pages of SSTab1, highlights
' matching check boxes, labels and radio buttons in aqua and reports how many it found in
' lblCount.
Imports DateFormatDll

Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selecting all the text on entry means the first key typed replaces the whole value instead
    ''' of adding to it. On Error Resume Next skips any runtime error and runs the next statement.
    ''' </summary>
    Private Sub CmbSalesPerson_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbSalesPerson.Enter
        On Error Resume Next
        CmbSalesPerson.SelectAll()
        ' vbCr separates the lines of the help text. The text lists the meanings of 0, -1 and 2
        ' for this setting.
        Label5.Text = "Display/Select Sale Person: " & vbCr & _
        "If SalesPersonShow=0 Then Do Not Show SalesPerson Textbox In All Entry." & vbCr & _
        "If Value Of SalesPersonShow=-1 Then Invoice Wise SalesPerson Of Sale Entry." & vbCr & _
        "If Value Of SalesPersonShow=2 Then Item Wise SalesPerson Of Sale Entry."
    End Sub

    ''' <summary>
    ''' Clearing Label5 here stops this help text from staying on screen after focus has moved to a
    ''' control that has no Enter handler of its own.
    ''' </summary>
    Private Sub CmbSalesPerson_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbSalesPerson.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub


    ''' <summary>
    ''' X counts the matches. Each search starts it from zero, but it does not reset the aqua
    ''' highlight left by an earlier search.
    ''' </summary>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles BtnSearch.Click
        Dim X As Integer
        On Error Resume Next
        Dim SearchText As String = String.Empty
        ' Both sides of the match are lowercased, so the search ignores case. An empty search box
        ' matches every candidate control, because Contains("") is true for any string.
        SearchText = txtSearch.Text.ToLower
        Dim ctrlobj As Control
        ' ctrlobj holds the container whose controls are being scanned. It starts as each tab page
        ' in turn.
        For Each ctrl As TabPage In SSTab1.TabPages
            ctrlobj = ctrl
L0:
            For Each chkobj As Control In ctrlobj.Controls
                ' When a child has its own controls, ctrlobj switches to that child and the jump
                ' restarts the inner loop over that child's controls, from the first one.
                If chkobj.HasChildren Then
                    ctrlobj = chkobj
                    GoTo L0
                End If
                ' Only captioned controls of these three types are compared. Text boxes and combo
                ' boxes are never matched, even when their text contains the phrase.
                If TypeOf chkobj Is CheckBox Or TypeOf chkobj Is Label Or TypeOf chkobj Is RadioButton Then
                    Dim str As String = String.Empty
                    ' Removing "&" drops mnemonic markers before the match, so a caption of "&Cash
                    ' Billing" becomes "cash billing" and matches a search for "cash".
                    str = chkobj.Text.ToLower.Replace("&", "").Trim()
                    If str.Contains(SearchText) Then
                        ' Each match calls Focus in turn and gets an aqua background, so several
                        ' controls can be highlighted at once.
                        chkobj.Focus()
                        chkobj.BackColor = System.Drawing.Color.Aqua
                        X = X + 1
                    End If
                End If
            Next
        Next
        ' For example, three matching captions across all pages give "Total Object Found: 3".
        lblCount.Text = "Total Object Found: " + X.ToString()
    End Sub

    ''' <summary>
    ''' This handler follows the same show-on-enter pattern, with the meanings of 1, -1 and 0 for
    ''' this setting.
    ''' </summary>
    Private Sub CmbPmsAppSRateChange_Enter(sender As Object, e As EventArgs) Handles CmbPmsAppSRateChange.Enter
        CmbPmsAppSRateChange.SelectAll()
        Label5.Text = "Pms App Rate Change: " & vbCr &
        "If Pmsappsratechange=1 Then It Will Increase Rate Of Product." & vbCr &
        "If Value Of Pmsappsratechange=-1 Then It Will Decrease Rate Of Porduct." & vbCr &
        "If Value Of Pmsappsratechange=0 Then It Will Not Increase/Decrease Rate Of Porduct."
    End Sub

    Private Sub CmbPmsAppSRateChange_Leave(sender As Object, e As EventArgs) Handles CmbPmsAppSRateChange.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub


    Private Sub ChkUseExpDateInDMY_Enter(sender As Object, e As EventArgs) Handles ChkUseExpDateInDMY.Enter
        On Error Resume Next
        Label5.Text = "For Use Expiry Date in (dd/MM/yyyy) Formate: " & vbCr &
        "If UseExpDateInDMY=0 Then Expiry Date Will Not Show (dd/MM/yyyy) Formate In Pms App." & vbCr &
        "If Value Of UseExpDateInDMY=1 Then Expiry Date Will Show (dd/MM/yyyy) Formate In Pms App."
    End Sub

    Private Sub ChkUseExpDateInDMY_Leave(sender As Object, e As EventArgs) Handles ChkUseExpDateInDMY.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Each key press goes to KeyF with its event arguments, so this combo uses the same key
    ''' handling as the other combos in this file that do this.
    ''' </summary>
    Private Sub CmbPmsAppSRateChange_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbPmsAppSRateChange.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' The help lists 0, 2, 3 and 4 as values for this setting, where the number is how many
    ''' discount boxes open in purchase entry.
    ''' </summary>
    Private Sub Cmbdistlockpur_Enter(sender As Object, e As EventArgs) Handles Cmbdistlockpur.Enter
        On Error Resume Next
        Cmbdistlockpur.SelectAll()
        Label5.Text = "Use Multi Discount For Purchase :" & vbCr &
        "If DistLockPur=0 Then Multi Discount Box Will Not Work." & vbCr &
        "If Value Of DistLockPur=2 Then Multi Discount will be Open Two text Box." & vbCr &
        "If Value Of DistLockPur=3 Then Multi Discount will be Open Three text Box." & vbCr &
        "If Value Of DistLockPur=4 Then Multi Discount will be Open Four text Box." & vbCr &
        "Note:DistLockPur=2 Or 3 Is Using To Enable Multidiscount In Purchase Entry."
    End Sub

    Private Sub Cmbdistlockpur_Leave(sender As Object, e As EventArgs) Handles Cmbdistlockpur.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub Cmbdistlockpur_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Cmbdistlockpur.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' The help text covers the codes 1 to 4, which select the amount that the discount percentage
    ''' is worked back from when multi-discount is used.
    ''' </summary>
    Private Sub CmbMultiDiscConvCode_Enter(sender As Object, e As EventArgs) Handles CmbMultiDiscConvCode.Enter
        On Error Resume Next
        CmbMultiDiscConvCode.SelectAll()
        Label5.Text = "Caluculate discount Percent On Discount Amount :" & vbCr &
        "If MultiDiscConvCode=1 Then It Will Calculate Discount Rupees/Quantity." & vbCr &
        "If Value Of MultiDiscConvCode=2 Then It Will Calculate Discount Rupees." & vbCr &
        "If Value Of MultiDiscConvCode=3 ThenIt Will Calculate Discount After Tax/Qty." & vbCr &
        "If Value Of MultiDiscConvCode=4 Then It Will Calculate Discount After Tax." & vbCr &
        "Note:This Parmeter Is Using for calculate discount percentage on duiscount amount(using With Multidiscount)."
    End Sub

    Private Sub CmbMultiDiscConvCode_Leave(sender As Object, e As EventArgs) Handles CmbMultiDiscConvCode.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub CmbMultiDiscConvCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbMultiDiscConvCode.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' Check boxes have no text to select, so this handler and the other check-box Enter handlers
    ''' only set the help text.
    ''' </summary>
    Private Sub Chkgstcreditlessregparty_Enter(sender As Object, e As EventArgs) Handles Chkgstcreditlessregparty.Enter
        On Error Resume Next
        Label5.Text = "If GstCreditLessRegParty=0 Then It Will Not Work: " & vbCr &
        "If Value Of GstCreditlessregparty=1 Then less Credit show For Register Party."
    End Sub

    Private Sub Chkgstcreditlessregparty_Leave(sender As Object, e As EventArgs) Handles Chkgstcreditlessregparty.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' This pairs with the registered-party handler above; both describe a 0/1 flag.
    ''' </summary>
    Private Sub Chkgstcreditlessunregparty_Enter(sender As Object, e As EventArgs) Handles Chkgstcreditlessunregparty.Enter
        On Error Resume Next
        Label5.Text = "If GSTCREDITLESSUNREGPARTY=0 Then It Will Not Work.: " & vbCr &
        "If If GSTCREDITLESSUNREGPARTY=1less Credit  For UnRegister Party."
    End Sub

    Private Sub Chkgstcreditlessunregparty_Leave(sender As Object, e As EventArgs) Handles Chkgstcreditlessunregparty.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Values 0, 1 and 2 choose the rate that tax is calculated on, as the help text lists.
    ''' </summary>
    Private Sub CmbShowChargeWiseTax_Enter(sender As Object, e As EventArgs) Handles CmbShowChargeWiseTax.Enter
        On Error Resume Next
        CmbShowChargeWiseTax.SelectAll()
        Label5.Text = "If ShowChargeWiseTax=0 Then It Will Calculate SaleRate Wise Tax. :" & vbCr &
        "If Value Of ShowChargeWiseTax=1 Then It Will Calculate NetRate Wise Tax." & vbCr &
        "If Value Of ShowChargeWiseTax=2 Then It Will Calculate SaleRate-Disc Wise Tex."
    End Sub
    Private Sub CmbShowChargeWiseTax_Leave(sender As Object, e As EventArgs) Handles CmbShowChargeWiseTax.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    Private Sub CmbShowChargeWiseTax_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbShowChargeWiseTax.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' This shows the 0/1 meanings of the HSN/SAC alert flag while the check box has focus.
    ''' </summary>
    Private Sub ChkDisplayAlertForHsnSac_Enter(sender As Object, e As EventArgs) Handles ChkDisplayAlertForHsnSac.Enter
        On Error Resume Next
        Label5.Text = "Display Alert Message For Hsn/Sac: " & vbCr &
                        "If DisplayAlertForHsnSac=0 Then  Disable Message Alert On Produuct Selection During Sale / Purchase  When Hsn Is Blank." & vbCr &
                        "If Value Of DisplayAlertForHsnSac=1 Then Enable Message Alert On Produuct Selection During Sale / Purchase  When Hsn Is Blank."
    End Sub

    Private Sub ChkDisplayAlertForHsnSac_Leave(sender As Object, e As EventArgs) Handles ChkDisplayAlertForHsnSac.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' This describes the 0/1 meanings of the head-quarter requirement for the party master.
    ''' </summary>
    Private Sub CHKHEADQTRREQUIRED_Enter(sender As Object, e As EventArgs) Handles CHKHEADQTRREQUIRED.Enter
        On Error Resume Next
        Label5.Text = "HEADQTRREQUIRED: " & vbCr &
                        "If HEADQTRREQUIRED=0 Then  Head Quarter Name Is Not Required With Party In Party Master." & vbCr &
                        "If Value Of HEADQTRREQUIRED=1 Then Head Quarter Name Is Required With Party In Party Master."

    End Sub

    Private Sub CHKHEADQTRREQUIRED_Leave(sender As Object, e As EventArgs) Handles CHKHEADQTRREQUIRED.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' This combo does not call SelectAll on entry, so typing adds to the existing text instead of
    ''' replacing it. The help lists values 0 to 3.
    ''' </summary>
    Private Sub CmbCashBillingDisable_Enter(sender As Object, e As EventArgs) Handles CmbCashBillingDisable.Enter
        On Error Resume Next
        Label5.Text = "Cash Billing Disable :" & vbCr &
                        "If Cash Billing Disable=0 Then Cash Billing Is Enable for Both Sale And Transferout." & vbCr &
                        "If Cash Billing Disable=1 Then Cash Billing Is Disable for Sale." & vbCr &
                        "If Cash Billing Disable=2 Then Cash Billing Is Disable for Tout." & vbCr &
                        "If Cash Billing Disable=3 Then Cash billing is disabled for both Sale and TransferOut."
    End Sub
    ''' <summary>
    ''' Only this combo in the file also routes KeyDown, to Keyb, in addition to KeyPress.
    ''' </summary>
    Private Sub CmbCashBillingDisable_KeyDown(sender As Object, e As KeyEventArgs) Handles CmbCashBillingDisable.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub CmbCashBillingDisable_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbCashBillingDisable.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    ''' <summary>
    ''' Clearing Label5 here ends the help text shown by the Enter handler above.
    ''' </summary>
    Private Sub CmbCashBillingDisable_Leave(sender As Object, e As EventArgs) Handles CmbCashBillingDisable.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub

End Class
