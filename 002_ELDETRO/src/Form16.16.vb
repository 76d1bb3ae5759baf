' Drives the editing behaviour of a master-entry form. Three detail grids (extra adjustments,
' company-for-product, operator-wise credit limit) send a chosen row back into their text boxes
' for editing, store that row's index in a hidden text box, and blank the row's cells. Command
' buttons open related master or entry forms, either through SK_MasterForm or by setting pms flags
' and then calling an MDIForm1 menu handler. Key handlers move focus between fields and grids.
' Validating handlers check depreciation, two masked dates against the financial-year limits in
' pms.Mytable1000, and the GSTIN, which must pass checkGSTIN and then one of two format
' validators.
Imports DateFormatDll

Partial Friend Class Form16
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the current extra-adjustment row into TxtAccount, TxtAccountno, Txtdisc and TxtAmount
    ''' (grid columns 0 to 3) and stores the row index in txtcindexparticularS. It then blanks the
    ''' four cells, so the row stays in the grid as an empty row instead of being removed. Focus
    ''' goes to TxtAccount so the user can edit the values straight away.
    ''' </summary>
    Sub rKExtraAdjAddUp()
        On Error Resume Next
        Dim tmpcntr As Integer = 0
        Dim cindex As Integer = 0
        cindex = DgExtraAdjDetail.CurrentRow.Index
        ' An empty first cell marks an unused row. In that case nothing is copied or cleared.
        If DgExtraAdjDetail.Item(0, cindex).Value.ToString = "" Then Exit Sub
        txtcindexparticularS.Text = ""
        ' The Integer index is implicitly converted to text, so the third row is stored as "2".
        txtcindexparticularS.Text = cindex
        If IsDBNull(DgExtraAdjDetail.Item(0, cindex).Value) = False Then TxtAccount.Text = DgExtraAdjDetail.Item(0, cindex).Value
        If IsDBNull(DgExtraAdjDetail.Item(1, cindex).Value) = False Then TxtAccountno.Text = DgExtraAdjDetail.Item(1, cindex).Value
        If IsDBNull(DgExtraAdjDetail.Item(2, cindex).Value) = False Then Txtdisc.Text = DgExtraAdjDetail.Item(2, cindex).Value
        If IsDBNull(DgExtraAdjDetail.Item(3, cindex).Value) = False Then TxtAmount.Text = DgExtraAdjDetail.Item(3, cindex).Value
        ' The cells are cleared only after all values have been copied out. Clearing first would
        ' load empty strings into the text boxes.
        For tmpcntr = 0 To 3
            DgExtraAdjDetail.Item(tmpcntr, cindex).Value = ""
        Next
        TxtAccount.Focus()
    End Sub
    Private Sub DgExtraAdjDetail_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgExtraAdjDetail.CellDoubleClick
        On Error Resume Next
        rKExtraAdjAddUp()
    End Sub
    Private Sub DgExtraAdjDetail_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DgExtraAdjDetail.KeyPress
        On Error Resume Next
        ' Enter (character 13) on the grid loads the row, the same as a double-click.
        If Asc(e.KeyChar) = 13 Then rKExtraAdjAddUp()
    End Sub
    ''' <summary>
    ''' Same pattern as rKExtraAdjAddUp, but for two columns. Column 1 (the number) is the emptiness
    ''' check and goes to TxtCompanyForProductNo, column 0 goes to TxtCompanyForporduct, and the row
    ''' index is stored in txtcindexparticularP.
    ''' </summary>
    Sub rKCompanyForProductAddUp()
        On Error Resume Next
        Dim tmpcntr As Integer = 0
        Dim cindex As Integer = 0
        cindex = DgCompanyForProduct.CurrentRow.Index
        If DgCompanyForProduct.Item(1, cindex).Value.ToString = "" Then Exit Sub
        txtcindexparticularP.Text = ""
        txtcindexparticularP.Text = cindex
        If IsDBNull(DgCompanyForProduct.Item(1, cindex).Value) = False Then TxtCompanyForProductNo.Text = DgCompanyForProduct.Item(1, cindex).Value
        If IsDBNull(DgCompanyForProduct.Item(0, cindex).Value) = False Then TxtCompanyForporduct.Text = DgCompanyForProduct.Item(0, cindex).Value
        For tmpcntr = 0 To 1
            DgCompanyForProduct.Item(tmpcntr, cindex).Value = ""
        Next
        TxtCompanyForporduct.Focus()
    End Sub
    Private Sub DgCompanyForProduct_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgCompanyForProduct.CellDoubleClick
        On Error Resume Next
        rKCompanyForProductAddUp()
    End Sub
    ''' <summary>
    ''' Enter for this grid is handled in DgCompanyForProduct_KeyDown, which suppresses the
    ''' KeyPress, so this handler does nothing.
    ''' </summary>
    Private Sub DgCompanyForProduct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DgCompanyForProduct.KeyPress
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Loads an operator credit-limit row: column 0 is the name, column 1 the operator number and
    ''' column 2 the credit limit. The row index is stored in txtcindexparticularA. All three cells
    ''' are then blanked.
    ''' </summary>
    Sub rKOperatorWiseCreditLimitAddUp()
        On Error Resume Next
        Dim tmpcntr As Integer = 0
        Dim cindex As Integer = 0
        cindex = DgoperatorWiseCreditLimit.CurrentRow.Index
        ' Unlike the other two grids, this check compares the cell value directly with "" instead
        ' of calling ToString first.
        If DgoperatorWiseCreditLimit.Item(0, cindex).Value = "" Then Exit Sub
        txtcindexparticularA.Text = ""
        txtcindexparticularA.Text = cindex
        If IsDBNull(DgoperatorWiseCreditLimit.Item(2, cindex).Value) = False Then TxtCreditLimit.Text = DgoperatorWiseCreditLimit.Item(2, cindex).Value
        If IsDBNull(DgoperatorWiseCreditLimit.Item(1, cindex).Value) = False Then TxtOperatorNo.Text = DgoperatorWiseCreditLimit.Item(1, cindex).Value
        If IsDBNull(DgoperatorWiseCreditLimit.Item(0, cindex).Value) = False Then TxtOperatorName.Text = DgoperatorWiseCreditLimit.Item(0, cindex).Value
        For tmpcntr = 0 To 2
            DgoperatorWiseCreditLimit.Item(tmpcntr, cindex).Value = ""
        Next
        TxtOperatorName.Focus()
    End Sub
    Private Sub DgoperatorWiseCreditLimit_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DgoperatorWiseCreditLimit.CellDoubleClick
        On Error Resume Next
        rKOperatorWiseCreditLimitAddUp()
    End Sub
    Private Sub DgoperatorWiseCreditLimit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DgoperatorWiseCreditLimit.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = 13 Then rKOperatorWiseCreditLimitAddUp()
    End Sub
    Private Sub Command10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command10.Click
        On Error Resume Next
        ' A conversion object is created and given the shared pms connection and table before the
        ' sale-type form is opened with TxtSaleType as its target.
        Dim objConversion As New PmsConversionNet4.Main()
        objConversion.G_conJK = pms.G_Con
        objConversion.Mytable328JK = pms.Mytable328
        Dim mysaletype As New PmsConversionNet4.FrmSaletype
        SK_G_Mod_Globalfunction.SK_MasterForm(TxtSaleType, mysaletype, 1)
    End Sub
    Private Sub Command11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command11.Click
        On Error Resume Next
        ' Opens the invoice-series master through the shared helper, with TxtBillSeries as the
        ' field it works with.
        SK_G_Mod_Globalfunction.SK_MasterForm(TxtBillSeries, My.Forms.SK_FrmInvseries, 1)
    End Sub
    Private Sub Command12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command12.Click
        On Error Resume Next
        ' Each click creates and shows a new, modeless group master instance. Focus is placed on
        ' TxtGroup before the new form is shown.
        Dim rkgroup As New SK_frmGroupmaster
        rkgroup.BringToFront()
        TxtGroup.Focus()
        rkgroup.Show()
    End Sub
    Private Sub Command13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command13.Click
        On Error Resume Next
        ' The ProductCre flag and the target control globalPrdCtr are set before the MDI menu
        ' handler runs, so both are in place when it executes.
        pms.ProductCre = 1
        pms.globalPrdCtr = TxtProduct
        pms.MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
    End Sub
    Private Sub Command14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command14.Click
        On Error Resume Next
        SK_G_Mod_Globalfunction.SK_MasterForm(TxtTaxPlan, My.Forms.Form19, 1)
    End Sub
    Private Sub Command15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command15.Click
        On Error Resume Next
        ' Same sequence as Command13 for party entry: the flag and TxtAccount as target are set,
        ' the tab is switched to TabPage1, and the menu handler is called last.
        pms.PartyCre = 1
        pms.globalPartyCtr = Me.TxtAccount
        Me.General.SelectedTab = Me.TabPage1
        pms.MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())

    End Sub
    Private Sub TxtDepreciation_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDepreciation.GotFocus
        On Error Resume Next
        TxtDepreciation.BackColor = Color.Lime
        TxtDepreciation.SelectAll()
    End Sub
    Private Sub TxtDepreciation_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtDepreciation.LostFocus
        On Error Resume Next
        TxtDepreciation.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' A blank entry is allowed. Text that is not numeric, or a negative number, cancels validation
    ''' and keeps focus in the box. A valid value is rewritten with two decimals, so "7" becomes
    ''' "7.00" and ".5" becomes "0.50" because the format requires one integer digit.
    ''' </summary>
    Private Sub TxtDepreciation_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TxtDepreciation.Validating
        On Error Resume Next
        If Not IsNumeric(TxtDepreciation.Text) Then
            If TxtDepreciation.Text.Trim.Length > 0 Then
                e.Cancel = True
                Exit Sub
            End If
        Else
            ' The colon makes the Exit Sub part of the Then branch, so formatting happens only for
            ' values that are zero or greater.
            If Val(TxtDepreciation.Text) < 0 Then e.Cancel = True : Exit Sub Else TxtDepreciation.Text = Format(Val(TxtDepreciation.Text), "########0.00")
        End If
    End Sub
    Private Sub TxtDepreciation_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtDepreciation.KeyDown
        On Error Resume Next
        ' Key handling is passed to the shared Keyb routine.
        Keyb(e)
    End Sub
    Private Sub TxtDepreciation_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDepreciation.KeyPress
        On Error Resume Next
        ' Enter moves focus to txtPartyRankName.
        If Asc(e.KeyChar) = 13 Then
            txtPartyRankName.Focus()
        End If
    End Sub
    Private Sub TxtGroup_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtGroup.KeyDown
        On Error Resume Next
        ' Escape and PageDown both move forward to TxtCompanyForporduct, and PageUp moves back to
        ' TxtPartyWiseProduct.
        If e.KeyCode = Keys.Escape Then TxtCompanyForporduct.Focus()
        If e.KeyCode = Keys.PageDown Then TxtCompanyForporduct.Focus()
        If e.KeyCode = Keys.PageUp Then TxtPartyWiseProduct.Focus()
        ' And binds more tightly than Or, so this reads as (F9 without Shift) or (Ctrl+A).
        ' Shift+F9 does not switch to the grid.
        If Not e.Shift And e.KeyCode = Keys.F9 Or (e.Control And e.KeyCode = Keys.A) Then
            DgProductWiseTaxPlan.Focus()
            ' Selects the first cell so keyboard work starts at the top. If the grid has no rows,
            ' Rows(0) raises an error, which On Error Resume Next skips.
            DgProductWiseTaxPlan.Rows(0).Cells(0).Selected = True
        End If
    End Sub
    Private Sub TxtCompanyForporduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtCompanyForporduct.KeyDown
        On Error Resume Next
        ' Escape and PageDown go forward to TxtAccount, and PageUp goes back to TxtGroup.
        If e.KeyCode = Keys.Escape Then TxtAccount.Focus()
        If e.KeyCode = Keys.PageDown Then TxtAccount.Focus()
        If e.KeyCode = Keys.PageUp Then TxtGroup.Focus()
        If Not e.Shift And e.KeyCode = Keys.F9 Or (e.Control And e.KeyCode = Keys.A) Then
            DgCompanyForProduct.Focus()
            DgCompanyForProduct.Rows(0).Cells(0).Selected = True
        End If
    End Sub
    Private Sub TxtOperatorName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtOperatorName.KeyDown
        On Error Resume Next
        ' Escape and PageDown go to Command1, and PageUp goes back to TxtAccount.
        If e.KeyCode = Keys.Escape Then Command1.Focus()
        If e.KeyCode = Keys.PageDown Then Command1.Focus()
        If e.KeyCode = Keys.PageUp Then TxtAccount.Focus()
        If Not e.Shift And e.KeyCode = Keys.F9 Or (e.Control And e.KeyCode = Keys.A) Then
            DgoperatorWiseCreditLimit.Focus()
            DgoperatorWiseCreditLimit.Rows(0).Cells(0).Selected = True
        End If
    End Sub

    Private Sub DgPartyWiseProductRate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgPartyWiseProductRate.KeyDown
        ' F9 or Ctrl+A inside the grid returns focus to its entry field, the reverse of the
        ' field's own F9/Ctrl+A jump into the grid. The same toggle is used for each grid below.
        If (e.Control And e.KeyCode = Keys.A) Or (Not e.Shift And e.KeyCode = Keys.F9) Then
            TxtPartyWiseProduct.Focus()
        End If
    End Sub
    Private Sub DgProductWiseTaxPlan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgProductWiseTaxPlan.KeyDown
        On Error Resume Next
        If (e.Control And e.KeyCode = Keys.A) Or (Not e.Shift And e.KeyCode = Keys.F9) Then
            TxtGroup.Focus()
        End If
    End Sub
    Private Sub DgCompanyForProduct_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgCompanyForProduct.KeyDown
        On Error Resume Next
        If (e.Control And e.KeyCode = Keys.A) Or (Not e.Shift And e.KeyCode = Keys.F9) Then
            TxtCompanyForporduct.Focus()
        End If
        If e.KeyCode = Keys.Return Then
            ' Suppressing the key press stops Enter from also reaching KeyPress, so the row is
            ' loaded once from this handler.
            e.SuppressKeyPress = True
            rKCompanyForProductAddUp()
        End If
    End Sub
    Private Sub DgExtraAdjDetail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgExtraAdjDetail.KeyDown
        On Error Resume Next
        If (e.Control And e.KeyCode = Keys.A) Or (Not e.Shift And e.KeyCode = Keys.F9) Then
            TxtAccount.Focus()
        End If
    End Sub
    Private Sub DgoperatorWiseCreditLimit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DgoperatorWiseCreditLimit.KeyDown
        On Error Resume Next
        If (e.Control And e.KeyCode = Keys.A) Or (Not e.Shift And e.KeyCode = Keys.F9) Then
            TxtOperatorName.Focus()
        End If
    End Sub
    Private Sub TxtSaleType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSaleType.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim msgval As DialogResult = Nothing
        ' Closing happens only after the user confirms with Yes. Controls are cleared from the
        ' form before it closes.
        msgval = MessageBox.Show("Are you sure?", "Close ???", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If msgval = DialogResult.Yes Then
            Controls.Clear()
            Me.Close()
        End If
        msgval = Nothing
    End Sub
    Private Sub Button1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.GotFocus
        On Error Resume Next
        ' The close button is shown red while it has focus and lime otherwise.
        Button1.BackColor = Color.Red
    End Sub
    Private Sub Button1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.LostFocus
        On Error Resume Next
        Button1.BackColor = Color.Lime
    End Sub
    Private Sub TxtMsrInfo_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtMsrInfo.TextChanged
        On Error Resume Next
        ' Once the text is emptied, the linked number in txtmsrno is cleared as well. TextChanged,
        ' LostFocus and Leave all repeat this check, so an old number does not remain with a blank
        ' name.
        If TxtMsrInfo.Text = "" Then txtmsrno.Text = ""
    End Sub
    Private Sub TxtMsrInfo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMsrInfo.LostFocus
        On Error Resume Next
        If TxtMsrInfo.Text = "" Then txtmsrno.Text = ""
    End Sub
    Private Sub TxtMsrInfo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtMsrInfo.Leave
        On Error Resume Next
        If TxtMsrInfo.Text = "" Then txtmsrno.Text = ""
    End Sub
    Private Sub TxtHeadQtr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtHeadQtr.TextChanged
        On Error Resume Next
        ' Same pairing for the head-quarter name and txtheadqtrNo.
        If TxtHeadQtr.Text = "" Then txtheadqtrNo.Text = ""
    End Sub
    Private Sub TxtHeadQtr_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHeadQtr.LostFocus
        On Error Resume Next
        If TxtHeadQtr.Text = "" Then txtheadqtrNo.Text = ""
    End Sub
    Private Sub TxtHeadQtr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtHeadQtr.Leave
        On Error Resume Next
        If TxtHeadQtr.Text = "" Then txtheadqtrNo.Text = ""
    End Sub
    ''' <summary>
    ''' A date that does not parse and is not a blank mask (checked by IsMaskDateBlank) cancels
    ''' validation with a message. A non-blank date is then checked against two limits. The lower
    ''' limit is the financial-year start from Mytable1000 "yearfrom" minus 100 years, so a year
    ''' starting in year Y gives a limit 100 years before Y. The upper limit is the "yearto" value.
    ''' </summary>
    Private Sub MaskedDateofBirth_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaskedDateofBirth.Validating
        On Error Resume Next
        Dim blnNotValidDate As Boolean
        Dim dtFinYearStartDate As Date
        If Not IsDate(MaskedDateofBirth.Text) Then
            blnNotValidDate = IsMaskDateBlank(MaskedDateofBirth)
            If blnNotValidDate = False Then
                e.Cancel = True
                MsgBox("Not a Valid Date ???", MsgBoxStyle.Exclamation)
            End If
        End If
        dtFinYearStartDate = Nothing
        ' Removing the slashes and trimming treats a mask that shows only separators as empty, so
        ' a blank field skips both range checks.
        If MaskedDateofBirth.Text.Replace("/", "").Trim <> "" Then
            dtFinYearStartDate = Convert.ToDateTime(pms.Mytable1000.Fields("yearfrom").Value).AddYears(-100)
            If CDate(MaskedDateofBirth.Text) < dtFinYearStartDate Then
                MsgBox("The D.O.B Date Must Be Hundred Year Before  Financial Year")
                e.Cancel = True
                MaskedDateofBirth.Focus()
            End If
        End If
        If MaskedDateofBirth.Text.Replace("/", "").Trim <> "" Then
            ' AddYears(0) leaves "yearto" unchanged. The variable is reused as the upper limit
            ' even though its name refers to the start date.
            dtFinYearStartDate = Convert.ToDateTime(pms.Mytable1000.Fields("yearto").Value).AddYears(0)
            If CDate(MaskedDateofBirth.Text) > dtFinYearStartDate Then
                MsgBox("               PLEASE !!!" & Chr(13) & "Date In Range Of Financial Year.")
                e.Cancel = True
                MaskedDateofBirth.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same parse check and 100-year lower limit as the date of birth. This field has no upper
    ''' limit against "yearto".
    ''' </summary>
    Private Sub MaskedImportantDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaskedImportantDate.Validating
        On Error Resume Next
        Dim blnNotValidDate As Boolean
        Dim dtFinYearStartDate As Date
        If Not IsDate(MaskedImportantDate.Text) Then
            blnNotValidDate = IsMaskDateBlank(MaskedImportantDate)
            If blnNotValidDate = False Then
                e.Cancel = True
                MsgBox("Not a Valid Date ???", MsgBoxStyle.Exclamation)
            End If
        End If
        dtFinYearStartDate = Nothing
        If MaskedImportantDate.Text.Replace("/", "").Trim <> "" Then
            dtFinYearStartDate = Convert.ToDateTime(pms.Mytable1000.Fields("yearfrom").Value).AddYears(-100)
            If CDate(MaskedImportantDate.Text) < dtFinYearStartDate Then
                MsgBox("The Import Date Must Be Hundred Year Before  Financial Year")
                e.Cancel = True
                MaskedImportantDate.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Filters a key press down to digits, the decimal point, Backspace (8) and Enter (13). Any
    ''' other character is replaced with Chr(0) so it is not entered. For example, "-" is blocked,
    ''' so a negative sign cannot be typed.
    ''' </summary>
    Sub KeyValidateRk(ByRef Intkeyvalue As KeyPressEventArgs)

        On Error Resume Next
        Dim intKey As String = String.Empty


        intKey = "0123456789." & Chr(8) & Chr(13)

        If InStr(intKey, Intkeyvalue.KeyChar) = 0 Then Intkeyvalue.KeyChar = Chr(0)

    End Sub
    Private Sub Text14_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        ' While isApplyingGstBrowserResult is set, the GSTIN is accepted without any checks.
        If isApplyingGstBrowserResult Then
            e.Cancel = False
            Exit Sub
        End If

        Dim GSTRESULT As Boolean
        ' checkGSTIN runs first. If the user answers No to one of its prompts, validation is
        ' cancelled before the format checks.
        GSTRESULT = checkGSTIN()
        If GSTRESULT = False Then
            e.Cancel = True
            Exit Sub
        End If
        GSTRESULT = IsValidGstNo(Text14.Text)
        ' The number is accepted if either IsValidGstNo or
        ' PmsGstValidationDll.CommonMod.VerifyGSTNo approves it. Only when both reject it is the
        ' error shown and focus kept.
        If GSTRESULT = True Or PmsGstValidationDll.CommonMod.VerifyGSTNo(Text14.Text) = True Then
            e.Cancel = False
        Else
            MessageBox.Show("Invalid GST NO.")
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Returns False only when the user answers No to a warning, and returns True otherwise. For
    ''' the two registered party types, each result code from GSTNOChecking produces its own
    ''' warning. For unregistered, end-user or UIN types, any non-empty GSTIN prompts for
    ''' confirmation. Other party types, and codes with no branch, return True without a prompt.
    ''' DefaultButton2 makes No the default answer, so pressing Enter declines.
    ''' </summary>
    Function checkGSTIN() As Boolean
        On Error Resume Next
        Dim txt As String = String.Empty

        Text14.BackColor = Color.White

        ' The state number and PAN are passed with the GSTIN. The messages below map the codes: 1
        ' is blank, 2 is not 15 characters, 3 is a state-code mismatch, 4 is a PAN mismatch, and 5
        ' to 7 concern characters 13 to 15.
        Dim GSTResult As Integer = Module881.GSTNOChecking(Text14.Text.Trim, txtstateno.Text.Trim, Txtpancadno.Text)

        If TxtPartyType.Text.Trim = "REGULAR(REGISTERED)" Or TxtPartyType.Text.Trim = "COMPOSITION(REGISTERED)" Then
            If GSTResult = 1 Then
                txt = "You Have Selected REGULAR(REGISTERED) Or COMPOSITION(REGISTERED)." & vbCr & vbCr & "GSTIN Is Blank." & vbCr & vbCr & "Do You Want To Continue?"
                If MsgBox(txt, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            ElseIf GSTResult = 2 Then
                txt = "GSTIN Must Have 15 Character." & vbCr & vbCr & "Do You Want To Continue?"
                If MsgBox(txt, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            ElseIf GSTResult = 3 Then
                txt = "State Code Is Mismatching. First 2 Character Of GSTIN Is State Code." & vbCr & vbCr & "Do You Want To Continue?"
                If MsgBox(txt, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            ElseIf GSTResult = 4 Then
                ' Substring(2, 10) takes characters 3 to 12 of the trimmed GSTIN, which is the
                ' part compared with the PAN, and shows it in the message.
                txt = "Entered PAN NO Not Matching With GSTIN Character From 3 To 12 e.g." & Text14.Text.Trim.Substring(2, 10) & "." & vbCr & vbCr & "Do You Want To Continue?"
                If MsgBox(txt, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            ElseIf GSTResult = 5 Then
                txt = "13th Charecter Should Be Number (0-9)." & vbCr & vbCr & "Do You Want To Continue?"
                If MsgBox(txt, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            ElseIf GSTResult = 6 Then
                txt = "14th Charecter Should Be Z." & vbCr & vbCr & "Do You Want To Continue?"
                If MsgBox(txt, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            ElseIf GSTResult = 7 Then
                txt = "Last(15th) Character Should Be 0-9 Or A-Z." & vbCr & vbCr & "Do You Want To Continue?"
                If MsgBox(txt, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            End If
        ElseIf TxtPartyType.Text.Trim = "UNREGISTERED" Or TxtPartyType.Text.Trim = "END USER" Or TxtPartyType.Text.Trim = "UIN" Then
            If Text14.Text.Trim.Length > 0 Then
                txt = "You Have Selected Party Type As " & TxtPartyType.Text & "," & vbCr & "You Have Entered GSTIN No." & vbCr & vbCr & "Do You Want To Continue?"
                If MsgBox(txt, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "GSTIN") = MsgBoxResult.No Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function
    Private Sub Text14_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text14.LostFocus
        On Error Resume Next
        ' Resets the highlight colour when focus leaves the GSTIN box.
        Text14.BackColor = Color.White
    End Sub
    Private Sub checkSupplier_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkSupplier.GotFocus
        On Error Resume Next
        ' The supplier check box is light green while focused. LostFocus restores its normal
        ' colour.
        checkSupplier.BackColor = Color.LightGreen
    End Sub
    Private Sub checkSupplier_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkSupplier.LostFocus
        On Error Resume Next
        checkSupplier.BackColor = Color.FromArgb(255, 224, 192)
    End Sub
End Class
