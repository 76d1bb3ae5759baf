' Key and focus handlers for the text boxes on the parameter form, plus the in-grid editor box
' txtMover. Each plain box follows the same cycle. Enter selects the text, may switch SSTab1 to
' the box's page, stores the box's current back colour in the shared Bckcolor field as an OLE
' integer, paints the box lime and may show help text in Label5. KeyDown and KeyPress pass the key
' arguments to DateFormatDll.Module1.Keyb and KeyF, and most boxes then replace the typed
' character through KeyValidate. Leave restores the colour saved in Bckcolor and clears Label5.
' This works because WinForms raises Leave on the old box before Enter on the new one, so one
' field is enough to hold the colour.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Sk_FrmPara
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Chooses a character filter for the floating editor from the key held in column 0 of the
	''' grid's current row, then writes the filtered character back into KeyChar. Only the row
	''' matters here: C is read but no branch uses it.
	''' </summary>
	Private Sub txtMover_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMover.KeyPress
		On Error Resume Next
		Dim I, C As Integer
		Dim KRemark As String
		KRemark = ""
        ' With one row or fewer, nothing is filtered and the keystroke reaches txtMover exactly as
        ' typed.
        If Rk_FlexGrid1.Rows > 1 Then
            I = Rk_FlexGrid1.Row
            C = Rk_FlexGrid1.Col
            ' The key is trimmed and upper-cased before the comparisons below, so a cell holding "
            ' oprparty " still matches "OPRPARTY". Because On Error Resume Next is active, an
            ' out-of-range row or column does not stop the handler: KRemark keeps whatever value
            ' it had and falls through the chain.
            KRemark = Rk_FlexGrid1.get_TextMatrix(I, 0).Trim().ToUpper()
            ' This branch is empty on purpose, so a row keyed PRODUCTWTCAPTION lets every
            ' character through untouched, including characters the default KeyValidate branch
            ' would change.
            If KRemark = "PRODUCTWTCAPTION" Then
            ElseIf KRemark = "SHOWSTOCKFLDFORECOM" Then
                ' Rows keyed SHOWSTOCKFLDFORECOM use rK_keyValidate in place of KeyValidate. Its
                ' return code becomes the new KeyChar, so whatever code it returns for a key is
                ' what appears in the box.
                eventArgs.KeyChar = ChrW(rK_keyValidate(Asc(eventArgs.KeyChar)))
            ElseIf KRemark = "OPRPARTY" Then
                ' Rows keyed OPRPARTY use rkeyValidateNew. As above, the function's returned code
                ' replaces the typed character.
                eventArgs.KeyChar = ChrW(rkeyValidateNew(Asc(eventArgs.KeyChar)))
            ElseIf KRemark = "PRODUCTPNOSTYLE" Then
                ' Only the ASCII range a to z is upper-cased here, so typing "b" produces "B".
                ' Digits, symbols and letters outside that range pass through unchanged, and no
                ' further validation is applied.
                If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
            Else
                ' Every key not named above, including an empty KRemark, falls to the general
                ' KeyValidate filter.
                eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
            End If

        End If
		I = 0
		C = 0
		KRemark = vbNullString
	End Sub
	
	''' <summary>
	''' Hides the editor, saves the edited parameter values, then reloads the parameter table, in
	''' that order. The reload therefore reads what RkAutoUpdatedParameter2 has just written, and
	''' swapping the two calls would reload the old values.
	''' </summary>
	Private Sub txtMover_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMover.Leave
        On Error Resume Next
        ' Hiding first keeps the floating box from staying over the grid even when a later call
        ' fails, since On Error Resume Next lets execution continue past it.
        txtMover.Visible = False

        RkAutoUpdatedParameter2()
        ' The arguments are passed exactly as they stand. The meaning of each is defined inside
        ' KbModCommonForAll, which is not part of this form.
        KbModCommonForAll.GetParameter2DataTable("", True, 300, False)
    End Sub

    ''' <summary>
    ''' Enter handler for txtnonpharma, following the common highlight cycle. It also brings tab
    ''' page index 10 to the front, so the box is visible when focus reaches it from another page.
    ''' </summary>
    Private Sub txtnonpharma_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtnonpharma.Enter
        On Error Resume Next
        txtnonpharma.SelectAll()
        SSTab1.SelectedIndex = 10
        ' The colour is saved before the box is painted lime. Reversing these two lines would save
        ' lime, and Leave would then leave the box lime.
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtnonpharma.BackColor)
        txtnonpharma.BackColor = System.Drawing.Color.Lime
    End Sub


    Private Sub txtnonpharma_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtnonpharma.KeyDown
        On Error Resume Next
        ' Keyb receives the KeyEventArgs itself, so anything it sets on them, such as Handled or a
        ' changed key, takes effect for this box.
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    ''' <summary>
    ''' KeyF runs first and sees the original character. KeyValidate then receives whatever KeyF
    ''' left in KeyChar, and its returned code becomes the final character.
    ''' </summary>
    Private Sub txtnonpharma_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtnonpharma.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    ''' <summary>
    ''' This Enter handler has no On Error statement, unlike most of the others. Any failure while
    ''' selecting, recolouring or setting Label5 is therefore raised to the caller instead of being
    ''' skipped.
    ''' </summary>
    Private Sub TxtNoTearSpace_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtNoTearSpace.Enter
        TxtNoTearSpace.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtNoTearSpace.BackColor)
        TxtNoTearSpace.BackColor = System.Drawing.Color.Lime
        ' Label5 acts as a shared help panel. vbCr puts the explanation on a second line under the
        ' caption, and the Leave handler clears it.
        Label5.Text = "NO TEAR SPACE:->" & vbCr & "TVS PRINTER IN SPACE IN COUNT NUMBER (9) & EPSON (11)."
    End Sub
    Private Sub txtNoTearSpace_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtNoTearSpace.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)


    End Sub
    Private Sub txtNoTearSpace_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtNoTearSpace.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' AscW is used here where the other handlers use Asc. AscW returns the UTF-16 code of the
        ' character, while Asc converts through the current ANSI code page, so the two can give
        ' different numbers for non-ASCII keys.
        eventArgs.KeyChar = ChrW(KeyValidate(AscW(eventArgs.KeyChar)))

    End Sub
    Private Sub txtnonpharma_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtnonpharma.Leave
        On Error Resume Next
        ' FromOle turns the integer saved on Enter back into a Color. If Enter had failed before
        ' storing it, Bckcolor would still hold the previous box's colour.
        txtnonpharma.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)

    End Sub

    ''' <summary>
    ''' Clearing Label5 here means help text is shown only while a box that sets it has focus.
    ''' </summary>
    Private Sub TxtNoTearSpace_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtNoTearSpace.Leave
        TxtNoTearSpace.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""


    End Sub
    Private Sub txtOpStVal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOpStVal.Enter
        On Error Resume Next

        txtOpStVal.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOpStVal.BackColor)
        txtOpStVal.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Keyb is called first, and the Escape test comes after it. If Keyb changes the key data, the
    ''' test sees the changed KeyCode.
    ''' </summary>
    Private Sub txtOpStVal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOpStVal.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

        ' Escape sends focus back to cmbDistStock, giving keyboard-only backward navigation out of
        ' this box.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            cmbDistStock.Focus()
        End If

    End Sub
    Private Sub txtOpStVal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOpStVal.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)

        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub

    Private Sub txtOpStVal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOpStVal.Leave
        txtOpStVal.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)

    End Sub
    ''' <summary>
    ''' Brings tab page index 7 to the front. txtOSage3 uses the same page, while txtOSage2 does not
    ''' switch pages on Enter.
    ''' </summary>
    Private Sub txtOSage1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSage1.Enter
        On Error Resume Next
        txtOSage1.SelectAll()
        SSTab1.SelectedIndex = 7
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOSage1.BackColor)
        txtOSage1.BackColor = System.Drawing.Color.Lime
        Label5.Text = "OUTSTANDING AGE1:->" & vbCr & "COSTOMER ACCORDING FOR SET IN PREIAD IN AGEOUTSTANDING DAYS."
    End Sub

    Private Sub txtOSage1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOSage1.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

        ' Escape steps back to TxtAppAutoconversion.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            TxtAppAutoconversion.Focus()
        End If

    End Sub
    Private Sub txtOSage1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOSage1.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub txtOSage1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSage1.Leave
        txtOSage1.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' txtOSage2 leaves SSTab1 on whatever page is current, so its Enter handler only highlights
    ''' the box and shows help.
    ''' </summary>
    Private Sub txtOSage2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSage2.Enter
        On Error Resume Next
        txtOSage2.SelectAll()

        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOSage2.BackColor)
        txtOSage2.BackColor = System.Drawing.Color.Lime
        Label5.Text = "OUTSTANDING AGE2:->" & vbCr & "COSTOMER ACCORDING FOR SET IN PREIAD IN AGEOUTSTANDING DAYS."
    End Sub
    Private Sub txtOSage2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOSage2.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    Private Sub txtOSage2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOSage2.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub txtOSage2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSage2.Leave
        txtOSage2.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""

    End Sub
    ''' <summary>
    ''' Same pattern as txtOSage1, using tab page index 7 and its own help caption.
    ''' </summary>
    Private Sub txtOSage3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSage3.Enter
        On Error Resume Next
        txtOSage3.SelectAll()
        SSTab1.SelectedIndex = 7
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOSage3.BackColor)
        txtOSage3.BackColor = System.Drawing.Color.Lime
        Label5.Text = "OUTSTANDING AGE3:->" & vbCr & "COSTOMER ACCORDING FOR SET IN PREIAD IN AGEOUTSTANDING DAYS."
    End Sub
    Private Sub txtOSage3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOSage3.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)


    End Sub
    Private Sub txtOSage3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOSage3.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub txtOSage3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSage3.Leave
        txtOSage3.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' This Enter handler does not change tabs. It highlights the box and shows help text for the
    ''' days value.
    ''' </summary>
    Private Sub txtOSDays_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSDays.Enter
        On Error Resume Next
        txtOSDays.SelectAll()

        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOSDays.BackColor)
        txtOSDays.BackColor = System.Drawing.Color.Lime
        Label5.Text = "POUTSTANDING DAYS:->" & vbCr & "CUSTOMER ACCORDING FILUP FOR SHOW PURCHASE OUSTENDING DAYS."
    End Sub
    Private Sub txtOSDays_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOSDays.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

        ' As with txtOpStVal, Escape returns focus to cmbDistStock.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            cmbDistStock.Focus()
        End If

    End Sub
    Private Sub txtOSDays_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOSDays.KeyPress
        On Error Resume Next

        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub txtOSDays_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtOSDays.Leave
        txtOSDays.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""

    End Sub
    ''' <summary>
    ''' Highlights the box and shows the help text for the case-name setting. No tab switch is made.
    ''' </summary>
    Private Sub TxtProdCasesName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdCasesName.Enter
        On Error Resume Next
        TxtProdCasesName.SelectAll()

        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtProdCasesName.BackColor)
        TxtProdCasesName.BackColor = System.Drawing.Color.Lime
        Label5.Text = "PROD CASES NAME:->" & vbCr & "DURING PRODUCT ENTRY FOR CHANGE CASE NAME."
    End Sub
    Private Sub TxtProdCasesName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProdCasesName.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    ''' <summary>
    ''' Only KeyF is applied here and KeyValidate is not called, so any character KeyF leaves in
    ''' KeyChar is accepted into this name field.
    ''' </summary>
    Private Sub TxtProdCasesName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdCasesName.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)


    End Sub
    Private Sub TxtProdCasesName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdCasesName.Leave
        On Error Resume Next
        TxtProdCasesName.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""


    End Sub
    ''' <summary>
    ''' Same highlight and help cycle as TxtProdCasesName, with a caption for the pack name.
    ''' </summary>
    Private Sub TxtProdDpackName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdDpackName.Enter
        On Error Resume Next
        TxtProdDpackName.SelectAll()

        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtProdDpackName.BackColor)
        TxtProdDpackName.BackColor = System.Drawing.Color.Lime
        Label5.Text = "PROD DPACK NAME:->" & vbCr & "DURING PRODUCT ENTRY FOR CHANGE PACK NAME."
    End Sub
    Private Sub TxtProdDpackName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProdDpackName.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)


    End Sub
    ''' <summary>
    ''' Like the other name boxes, this one skips KeyValidate, so characters pass after KeyF alone.
    ''' </summary>
    Private Sub TxtProdDpackName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdDpackName.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)


    End Sub
    Private Sub TxtProdDpackName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdDpackName.Leave
        On Error Resume Next
        TxtProdDpackName.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""

    End Sub
    ''' <summary>
    ''' Highlight only. No tab change and no help text are set, so Label5 keeps whatever text it
    ''' currently shows.
    ''' </summary>
    Private Sub TxtProdSelection_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdSelection.Enter
        On Error Resume Next
        TxtProdSelection.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtProdSelection.BackColor)
        TxtProdSelection.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub TxtProdSelection_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProdSelection.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    Private Sub TxtProdSelection_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdSelection.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' This box applies KeyValidate after KeyF, like the numeric-style boxes.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub TxtProdSelection_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdSelection.Leave
        On Error Resume Next
        TxtProdSelection.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)

    End Sub
    ''' <summary>
    ''' Highlight and help text for the unit-size name setting.
    ''' </summary>
    Private Sub TxtProdUnitSizeName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdUnitSizeName.Enter
        On Error Resume Next
        TxtProdUnitSizeName.SelectAll()

        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtProdUnitSizeName.BackColor)
        TxtProdUnitSizeName.BackColor = System.Drawing.Color.Lime
        Label5.Text = "PROD UNIT SIZE NAME:->" & vbCr & "DURING PRODUCT ENTRY FOR CHANGE UNITSIZE NAME."
    End Sub
    Private Sub TxtProdUnitSizeName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProdUnitSizeName.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)


    End Sub
    ''' <summary>
    ''' Only KeyF is applied, with no KeyValidate call, as in the other product-name boxes.
    ''' </summary>
    Private Sub TxtProdUnitSizeName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdUnitSizeName.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    ''' <summary>
    ''' This Leave handler has no On Error statement, so a failure while restoring the colour or
    ''' clearing Label5 is raised instead of being skipped.
    ''' </summary>
    Private Sub TxtProdUnitSizeName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtProdUnitSizeName.Leave
        TxtProdUnitSizeName.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""


    End Sub
    ''' <summary>
    ''' Brings tab page index 3 to the front before highlighting the box.
    ''' </summary>
    Private Sub TxtPurrateStyle_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPurrateStyle.Enter
        On Error Resume Next
        TxtPurrateStyle.SelectAll()
        SSTab1.SelectedIndex = 3
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtPurrateStyle.BackColor)
        TxtPurrateStyle.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub TxtPurrateStyle_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPurrateStyle.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)


        ' Escape moves focus back to chkStopOnCompanyTin.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            chkStopOnCompanyTin.Focus()
        End If

    End Sub
    Private Sub TxtPurrateStyle_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPurrateStyle.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub TxtPurrateStyle_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPurrateStyle.Leave
        On Error Resume Next
        TxtPurrateStyle.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)

    End Sub
    ''' <summary>
    ''' Highlight only, with no help text and no tab switch.
    ''' </summary>
    Private Sub TxtPvtMarkAuto_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPvtMarkAuto.Enter
        On Error Resume Next
        TxtPvtMarkAuto.SelectAll()

        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtPvtMarkAuto.BackColor)
        TxtPvtMarkAuto.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub TxtPvtMarkAuto_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPvtMarkAuto.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    ''' <summary>
    ''' No KeyValidate call follows, so characters are limited only by what KeyF does.
    ''' </summary>
    Private Sub TxtPvtMarkAuto_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPvtMarkAuto.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    Private Sub TxtPvtMarkAuto_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPvtMarkAuto.Leave
        On Error Resume Next
        TxtPvtMarkAuto.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)

    End Sub
    ''' <summary>
    ''' Highlight only. The path text is typed freely, because the KeyPress handler below calls KeyF
    ''' but not KeyValidate.
    ''' </summary>
    Private Sub TxtReportFilePath_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtReportFilePath.Enter
        On Error Resume Next
        TxtReportFilePath.SelectAll()

        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtReportFilePath.BackColor)
        TxtReportFilePath.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub TxtReportFilePath_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtReportFilePath.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    ''' <summary>
    ''' KeyValidate is skipped here, so characters that a path can contain are not passed through
    ''' the general filter.
    ''' </summary>
    Private Sub TxtReportFilePath_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtReportFilePath.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    Private Sub TxtReportFilePath_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtReportFilePath.Leave
        On Error Resume Next
        TxtReportFilePath.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)

    End Sub
    ''' <summary>
    ''' The help text shown here lists the accepted codes 0, 1 and 2 for the purchase rounding
    ''' setting.
    ''' </summary>
    Private Sub TxtRoundedvaluepur_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRoundedvaluepur.Enter
        On Error Resume Next
        TxtRoundedvaluepur.SelectAll()

        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtRoundedvaluepur.BackColor)
        TxtRoundedvaluepur.BackColor = System.Drawing.Color.Lime
        Label5.Text = "ROUNDED VALUE PUR:->" & vbCr & "0,1,2 WORK FOR VALUE SHOW AS.1- FOR ACTUAL AMT,1- FOR (-,+) VALUE,2-FOR 0.2 IN CONVERT FOR RUPEES."
    End Sub
    Private Sub TxtRoundedvaluepur_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtRoundedvaluepur.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    Private Sub TxtRoundedvaluepur_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtRoundedvaluepur.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' Characters are filtered through KeyValidate. Nothing in this handler checks that the
        ' value entered is one of the listed codes.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub TxtRoundedvaluepur_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRoundedvaluepur.Leave
        On Error Resume Next
        TxtRoundedvaluepur.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""

    End Sub
    ''' <summary>
    ''' Brings tab page index 6 to the front. txTRptWord shares this page.
    ''' </summary>
    Private Sub txtRptLessDis_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRptLessDis.Enter
        On Error Resume Next
        txtRptLessDis.SelectAll()
        SSTab1.SelectedIndex = 6
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtRptLessDis.BackColor)
        txtRptLessDis.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtRptLessDis_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRptLessDis.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    Private Sub txtRptLessDis_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRptLessDis.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    Private Sub txtRptLessDis_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRptLessDis.Leave
        On Error Resume Next
        txtRptLessDis.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)

    End Sub
    ''' <summary>
    ''' Also uses tab page index 6, and shows help text about the report word setting.
    ''' </summary>
    Private Sub txTRptWord_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txTRptWord.Enter
        On Error Resume Next
        txTRptWord.SelectAll()
        SSTab1.SelectedIndex = 6
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txTRptWord.BackColor)
        txTRptWord.BackColor = System.Drawing.Color.Lime
        Label5.Text = "TOUT REPORT WORD:->" & vbCr & "CUSTOMER ACCORDING FOR BILL NO NAMECOLUMNFOR CHANGED OPTION IN REPORTS."
    End Sub
    Private Sub txTRptWord_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txTRptWord.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

        ' Escape moves focus to txtOSage1, whose own Enter handler then switches the tab to page
        ' index 7.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            txtOSage1.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Free text is allowed: only KeyF runs, with no KeyValidate call.
    ''' </summary>
    Private Sub txTRptWord_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txTRptWord.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)


    End Sub
    Private Sub txTRptWord_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txTRptWord.Leave
        On Error Resume Next
        txTRptWord.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""


    End Sub
    ''' <summary>
    ''' Highlights the box and shows help text for the default party code used during sale entry.
    ''' </summary>
    Private Sub TxtSaleDefPcode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSaleDefPcode.Enter
        On Error Resume Next
        TxtSaleDefPcode.SelectAll()

        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtSaleDefPcode.BackColor)
        TxtSaleDefPcode.BackColor = System.Drawing.Color.Lime
        Label5.Text = "DEFAULT PARTY CODE:->" & vbCr & "DURING SALE ENTRY SPECIAL DEFAULT PARTY NAME AUTO SELECT.IN PARTY NO."

    End Sub
    Private Sub TxtSaleDefPcode_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSaleDefPcode.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)

    End Sub
    Private Sub TxtSaleDefPcode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtSaleDefPcode.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' The party code goes through KeyValidate after KeyF, the same way as the other
        ' numeric-style settings.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))

    End Sub
    ''' <summary>
    ''' Restores the saved colour and clears Label5, completing the cycle begun in
    ''' TxtSaleDefPcode_Enter.
    ''' </summary>
    Private Sub TxtSaleDefPcode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSaleDefPcode.Leave
        On Error Resume Next
        TxtSaleDefPcode.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""

    End Sub

End Class
