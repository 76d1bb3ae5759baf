' Focus and keystroke handling for the text boxes of a parameter form. On Enter a box selects its
' text, saves its background colour in the shared Bckcolor field as an OLE colour, turns lime and,
' for most boxes, shows a help text in Label5. On Leave it paints the saved colour back and
' usually empties Label5. Keys go to DateFormatDll.Module1.Keyb on KeyDown and KeyF on KeyPress,
' and some boxes then replace the typed character through KeyValidate or RkKeyvalidate. Because
' one Bckcolor serves every box, each box's Leave must run before another box's Enter overwrites
' it.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles TxtPurrateStyle clauses further down can attach its
    ''' Enter, KeyDown, KeyPress and Leave handlers. Assigning another TextBox to this field moves
    ''' all four handlers to that box.
    ''' </summary>
    Public WithEvents TxtPurrateStyle As System.Windows.Forms.TextBox

    Private Sub txtOSage2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOSage2.KeyDown
        ' Resume Next makes any error in the helper call pass silently, so a failure in Keyb
        ' cannot escape this handler.
        On Error Resume Next
        ' Keyb gets the live event arguments object, so any change it makes to it is what WinForms
        ' acts on after this handler returns.
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub txtOSage2_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOSage2.KeyPress
        On Error Resume Next
        ' KeyF runs before the validation line, so KeyValidate sees the character as KeyF left it,
        ' which may not be the one typed.
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' Asc turns the character into its code, KeyValidate maps that code and ChrW turns the
        ' result back into the character the box receives. If any step raises an error, Resume
        ' Next skips the assignment and KeyChar keeps the value KeyF left.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtOSage2_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtOSage2.Leave
        ' Restores the colour stored by the most recent Enter. This Leave has no error trap, so if
        ' the conversion throws, the exception leaves the handler and Label5 is not cleared.
        txtOSage2.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        ' Empties Label5 so no help text stays on screen once focus has moved on.
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Focus highlight for the third age-wise outstanding box. Pairs with txtOSage3_Leave, which
    ''' puts the saved colour back.
    ''' </summary>
    Private Sub txtOSage3_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtOSage3.Enter
        On Error Resume Next
        ' With all text selected, the first key typed after tabbing in replaces the whole value
        ' instead of adding to it.
        Call txtOSage3.SelectAll()
        ' The colour must be saved before it is changed to lime. In the other order Bckcolor would
        ' hold lime, and Leave would leave the box lime.
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOSage3.BackColor)
        txtOSage3.BackColor = System.Drawing.Color.Lime
        ' vbCr separates the caption from its explanation inside Label5.
        Label5.Text = "Age Wise Outstanding Days-3 :" & vbCr & "Costomer According For Set In Preiad In Ageoutstanding Days."
    End Sub
    Private Sub txtOSage3_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOSage3.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub txtOSage3_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOSage3.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' Same mapping as in the other numeric boxes: the character is first passed to KeyF, then
        ' replaced by the code KeyValidate returns.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtOSage3_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtOSage3.Leave
        ' No error trap here either, so a conversion error skips the Label5 line below.
        txtOSage3.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlight and help text for the purchase outstanding days box. Its Escape key also moves
    ''' focus away, which fires the Leave handler further down.
    ''' </summary>
    Private Sub txtOSDays_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtOSDays.Enter
        On Error Resume Next
        Call txtOSDays.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtOSDays.BackColor)
        txtOSDays.BackColor = System.Drawing.Color.Lime
        Label5.Text = "POUTSTANDING DAYS:->" & vbCr & "CUSTOMER ACCORDING FILUP FOR SHOW PURCHASE OUSTENDING DAYS."
    End Sub
    Private Sub txtOSDays_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOSDays.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        ' Escape is tested only after Keyb has seen the key. Moving focus to cmbDistStock raises
        ' this box's Leave, so its colour and Label5 are reset on the way out.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then cmbDistStock.Focus()
    End Sub
    Private Sub txtOSDays_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOSDays.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' Characters typed here pass through KeyF first and then through KeyValidate.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtOSDays_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtOSDays.Leave
        ' Restores the pre-Enter colour without an error trap.
        txtOSDays.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Caption text box. Its KeyPress below calls KeyF but not KeyValidate, so typed characters are
    ''' not remapped.
    ''' </summary>
    Private Sub TxtProdCasesName_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtProdCasesName.Enter
        On Error Resume Next
        Call TxtProdCasesName.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtProdCasesName.BackColor)
        TxtProdCasesName.BackColor = System.Drawing.Color.Lime
        ' The help text describes the box's contents. This handler only displays it and does not
        ' read or store the box's value.
        Label5.Text = "Caption In Product Cases :" & vbCr & "During Product Entry For Change Case Name."
    End Sub
    Private Sub TxtProdCasesName_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProdCasesName.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtProdCasesName_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdCasesName.KeyPress
        On Error Resume Next
        ' No KeyValidate step follows, so any character KeyF leaves in place reaches the box
        ' unchanged.
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtProdCasesName_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtProdCasesName.Leave
        ' This Leave traps errors, so even a failed colour conversion still lets the next line
        ' clear Label5.
        On Error Resume Next
        TxtProdCasesName.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Caption box handled the same way as TxtProdCasesName: full selection, lime highlight and
    ''' help text, with KeyPress limited to KeyF.
    ''' </summary>
    Private Sub TxtProdDpackName_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtProdDpackName.Enter
        On Error Resume Next
        Call TxtProdDpackName.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtProdDpackName.BackColor)
        TxtProdDpackName.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Caption In Product Dozen :" & vbCr & "During Product Entry For Change Pack Name."
    End Sub
    Private Sub TxtProdDpackName_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProdDpackName.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtProdDpackName_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdDpackName.KeyPress
        On Error Resume Next
        ' Text captions get no KeyValidate call, unlike the numeric setting boxes.
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtProdDpackName_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtProdDpackName.Leave
        On Error Resume Next
        TxtProdDpackName.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlight for the product selection setting. Its Leave restores the colour but, unlike most
    ''' boxes, does not empty Label5.
    ''' </summary>
    Private Sub TxtProdSelection_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtProdSelection.Enter
        On Error Resume Next
        Call TxtProdSelection.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtProdSelection.BackColor)
        TxtProdSelection.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Prod. Selection :" & vbCr & "It Is Used To Product Selection Box For Cursor Move To Which Column."
    End Sub
    Private Sub TxtProdSelection_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProdSelection.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtProdSelection_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdSelection.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' The typed character is replaced by the KeyValidate result after KeyF has run.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub TxtProdSelection_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtProdSelection.Leave
        On Error Resume Next
        ' Only the colour is restored. Label5 keeps this box's help text until another handler
        ' writes or clears it.
        TxtProdSelection.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' Caption box for the unit size name. It follows the same Enter and Leave pattern as the other
    ''' caption boxes.
    ''' </summary>
    Private Sub TxtProdUnitSizeName_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtProdUnitSizeName.Enter
        On Error Resume Next
        Call TxtProdUnitSizeName.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtProdUnitSizeName.BackColor)
        TxtProdUnitSizeName.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Caption In Product Unit Size :" & vbCr & "During Product Entry For Change Unitsize Name."
    End Sub
    Private Sub TxtProdUnitSizeName_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtProdUnitSizeName.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtProdUnitSizeName_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtProdUnitSizeName.KeyPress
        On Error Resume Next
        ' KeyF only; typed characters are not passed through KeyValidate.
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtProdUnitSizeName_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtProdUnitSizeName.Leave
        ' No error trap: if FromOle throws, Label5 keeps the unit size help text.
        TxtProdUnitSizeName.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Enter for the purchase rate style box. It shows no help text, so its Leave below has nothing
    ''' in Label5 to clear.
    ''' </summary>
    Private Sub TxtPurrateStyle_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtPurrateStyle.Enter
        On Error Resume Next
        Call TxtPurrateStyle.SelectAll()
        ' Each time this box gains focus, SSTab1 is switched to its first page (index 0),
        ' including when focus arrives from a control on another page.
        SSTab1.SelectedIndex = 0
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtPurrateStyle.BackColor)
        TxtPurrateStyle.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub TxtPurrateStyle_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPurrateStyle.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        ' After Keyb, Escape sends focus to chkStopOnCompanyTin, which triggers this box's Leave
        ' and restores its colour.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then chkStopOnCompanyTin.Focus()
    End Sub
    Private Sub TxtPurrateStyle_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPurrateStyle.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' The character is mapped through KeyValidate once KeyF has processed it.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub TxtPurrateStyle_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtPurrateStyle.Leave
        On Error Resume Next
        ' Only the colour is restored, matching the Enter handler, which wrote nothing to Label5.
        TxtPurrateStyle.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' Highlight and help for the automatic private mark setting. Keys pass through KeyF only.
    ''' </summary>
    Private Sub TxtPvtMarkAuto_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtPvtMarkAuto.Enter
        On Error Resume Next
        Call TxtPvtMarkAuto.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtPvtMarkAuto.BackColor)
        TxtPvtMarkAuto.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Auto Private Mark :" & vbCr & "It Is Used To Auto Generate Private Mark In Sale/Tout"
    End Sub
    Private Sub TxtPvtMarkAuto_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPvtMarkAuto.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtPvtMarkAuto_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPvtMarkAuto.KeyPress
        On Error Resume Next
        ' No KeyValidate step, so KeyF alone decides what reaches the box.
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtPvtMarkAuto_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtPvtMarkAuto.Leave
        On Error Resume Next
        TxtPvtMarkAuto.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' The report path box selects its text and turns lime but shows no help text, so its Leave
    ''' only restores the colour.
    ''' </summary>
    Private Sub TxtReportFilePath_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtReportFilePath.Enter
        On Error Resume Next
        Call TxtReportFilePath.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtReportFilePath.BackColor)
        TxtReportFilePath.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub TxtReportFilePath_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtReportFilePath.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtReportFilePath_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtReportFilePath.KeyPress
        On Error Resume Next
        ' Path characters are not passed through KeyValidate, so KeyF alone decides what reaches
        ' the box.
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtReportFilePath_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtReportFilePath.Leave
        On Error Resume Next
        TxtReportFilePath.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' Highlight for the purchase rounding mode box. The help text lists the values 0, 1 and 2.
    ''' </summary>
    Private Sub TxtRoundedvaluepur_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtRoundedvaluepur.Enter
        On Error Resume Next
        Call TxtRoundedvaluepur.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtRoundedvaluepur.BackColor)
        TxtRoundedvaluepur.BackColor = System.Drawing.Color.Lime
        ' This handler only displays the help text. The value later typed is not compared with 0,
        ' 1 or 2 here.
        Label5.Text = "ROUNDED VALUE PUR:->" & vbCr & "0,1,2 WORK FOR VALUE SHOW AS.1- FOR ACTUAL AMT,1- FOR (-,+) VALUE,2-FOR 0.2 IN CONVERT FOR RUPEES."
    End Sub
    Private Sub TxtRoundedvaluepur_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtRoundedvaluepur.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtRoundedvaluepur_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtRoundedvaluepur.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' Mapping through KeyValidate follows KeyF, as in the other numeric setting boxes.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub TxtRoundedvaluepur_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtRoundedvaluepur.Leave
        On Error Resume Next
        TxtRoundedvaluepur.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Enter also switches the tab control, like TxtPurrateStyle, but to page index 7 (the eighth
    ''' page) and without a help text.
    ''' </summary>
    Private Sub txtRptLessDis_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtRptLessDis.Enter
        On Error Resume Next
        Call txtRptLessDis.SelectAll()
        ' Page index 7 is brought to the front whenever this box gains focus.
        SSTab1.SelectedIndex = 7
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtRptLessDis.BackColor)
        txtRptLessDis.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtRptLessDis_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRptLessDis.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub txtRptLessDis_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRptLessDis.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' The typed character is replaced by the KeyValidate result after KeyF has run.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtRptLessDis_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtRptLessDis.Leave
        On Error Resume Next
        ' Only the colour is reset, since Enter wrote no help text.
        txtRptLessDis.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' Word box for reports. Its keys pass through KeyF only, and Leave clears the help text set
    ''' here.
    ''' </summary>
    Private Sub txTRptWord_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txTRptWord.Enter
        On Error Resume Next
        Call txTRptWord.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txTRptWord.BackColor)
        txTRptWord.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Tout Report Word :" & vbCr & "Customer According For Bill No Name Column For Changed Option In Reports."
    End Sub
    Private Sub txTRptWord_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txTRptWord.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub txTRptWord_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txTRptWord.KeyPress
        On Error Resume Next
        ' No KeyValidate call, so any text KeyF allows is accepted.
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub txTRptWord_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txTRptWord.Leave
        On Error Resume Next
        txTRptWord.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlight for the default party code. The help text says a value greater than zero selects a
    ''' default party automatically.
    ''' </summary>
    Private Sub TxtSaleDefPcode_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtSaleDefPcode.Enter
        On Error Resume Next
        Call TxtSaleDefPcode.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtSaleDefPcode.BackColor)
        TxtSaleDefPcode.BackColor = System.Drawing.Color.Lime
        Label5.Text = "DEFAULT PARTY CODE:->" & vbCr & "If You Enter Value Greater than Zero Then Special Default Party Name Auto Select"
    End Sub
    Private Sub TxtSaleDefPcode_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSaleDefPcode.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtSaleDefPcode_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtSaleDefPcode.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' The typed character is mapped through KeyValidate once KeyF has handled it.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub TxtSaleDefPcode_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtSaleDefPcode.Leave
        On Error Resume Next
        TxtSaleDefPcode.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    Private Sub txtshowcurrentbal_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
    End Sub
    Private Sub txtshowcurrentbal_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
        ' Escape goes to cmbDistStock, the same target as txtOSDays, once Keyb has seen the key.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then cmbDistStock.Focus()
    End Sub
    Private Sub txtshowcurrentbal_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' Uses RkKeyvalidate instead of KeyValidate for the character mapping;
        ' Txtshowtoutsaleperson does the same.
        eventArgs.KeyChar = ChrW(RkKeyvalidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtshowcurrentbal_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Label5.Text = ""
    End Sub
    Private Sub Txtshowsaleperson_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtshowsaleperson.KeyDown
    End Sub
    Private Sub Txtshowsaleperson_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtshowsaleperson.KeyPress
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Highlight for the sales person display setting. Its help text spans several vbCr-separated
    ''' lines, one for each listed value (0, -1 and 2).
    ''' </summary>
    Private Sub Txtshowtoutsaleperson_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Txtshowtoutsaleperson.Enter
        On Error Resume Next
        Call Txtshowtoutsaleperson.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(Txtshowtoutsaleperson.BackColor)
        Txtshowtoutsaleperson.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Display/Select Sale Person:->" & vbCr & "If Value=0 Then Not Show SaleShowPerson Textbox In Tout Entry." & vbCr & "If Value=-1 Then Invoice Wise SalesPerson Of Tout Entry." & vbCr & "If Value=2 Then Item Wise SalesPerson Of Tout Entry."
    End Sub
    Private Sub Txtshowtoutsaleperson_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtshowtoutsaleperson.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Txtshowtoutsaleperson_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtshowtoutsaleperson.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' Mapped through RkKeyvalidate rather than KeyValidate, after KeyF has run.
        eventArgs.KeyChar = ChrW(RkKeyvalidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Txtshowtoutsaleperson_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Txtshowtoutsaleperson.Leave
        On Error Resume Next
        ' Restores the saved colour under an error trap, so Label5 is cleared even if the
        ' conversion fails.
        Txtshowtoutsaleperson.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlight for the excise column setting. The help text lists 0, 1 and 2 and runs over two
    ''' vbCr-separated lines.
    ''' </summary>
    Private Sub TxtStoponpurexcise_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtStoponpurexcise.Enter
        On Error Resume Next
        Call TxtStoponpurexcise.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtStoponpurexcise.BackColor)
        TxtStoponpurexcise.BackColor = System.Drawing.Color.Lime
        Label5.Text = "STOP ON PUR EXCISE:->" & vbCr & "1 FOR PURCHASE ENTRY DISPLAY EXCESCOLUMN(2) FOR SALE ENTRY (0) FOR NOT DISPLAY SALE" & vbCr & "AND PURCHASE ENTRY."
    End Sub
    Private Sub TxtStoponpurexcise_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtStoponpurexcise.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtStoponpurexcise_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtStoponpurexcise.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' The character is mapped through KeyValidate after KeyF has run.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub TxtStoponpurexcise_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtStoponpurexcise.Leave
        ' No error trap here: a conversion error would skip clearing Label5.
        TxtStoponpurexcise.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlight for the batch display setting. The help text lists -1 and 2.
    ''' </summary>
    Private Sub Txttdiststock_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Txttdiststock.Enter
        On Error Resume Next
        Call Txttdiststock.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(Txttdiststock.BackColor)
        Txttdiststock.BackColor = System.Drawing.Color.Lime
        Label5.Text = "TDISTSTOCK:->" & vbCr & "(-1) FOR ALL BATCH SHOW,2-FOR ONLY STOCK BATCH SHOW."
    End Sub
    Private Sub Txttdiststock_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txttdiststock.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Txttdiststock_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txttdiststock.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' Characters are mapped through KeyValidate once KeyF has handled them.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub Txttdiststock_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Txttdiststock.Leave
        On Error Resume Next
        Txttdiststock.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlight for the report tear-space count. The help text gives 9 and 11 as values for two
    ''' printer types.
    ''' </summary>
    Private Sub txtTearSpaceReport_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtTearSpaceReport.Enter
        On Error Resume Next
        Call txtTearSpaceReport.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtTearSpaceReport.BackColor)
        txtTearSpaceReport.BackColor = System.Drawing.Color.Lime
        Label5.Text = "TEAR SPACE REPORT:->" & vbCr & "TVS PRINTER IN SPACE IN COUNT NUMBER (9) & EPSON (11)-(DURING REPORT)."
    End Sub
    Private Sub txtTearSpaceReport_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTearSpaceReport.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub txtTearSpaceReport_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTearSpaceReport.KeyPress
        On Error Resume Next
        Call DateFormatDll.Module1.KeyF(eventArgs)
        ' The typed character is replaced by the KeyValidate result after KeyF has run.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    Private Sub txtTearSpaceReport_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtTearSpaceReport.Leave
        On Error Resume Next
        txtTearSpaceReport.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' Highlight for the party detail setting. The help text says a value above 0 makes party taxes
    ''' and details come from the party's own record.
    ''' </summary>
    Private Sub TxtUsePartydetail_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtUsePartydetail.Enter
        On Error Resume Next
        Call TxtUsePartydetail.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtUsePartydetail.BackColor)
        TxtUsePartydetail.BackColor = System.Drawing.Color.Lime
        Label5.Text = "USE PARTY DETAIL:->" & vbCr & "IF VALUE IS GREATER THAN 0 THEN TAXES AND OTHER DETAILS OF PARTY WILL BE TAKEN FROM PARTY DETAIL."
    End Sub
    Private Sub TxtUsePartydetail_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtUsePartydetail.KeyDown
        On Error Resume Next
        Call DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub TxtUsePartydetail_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtUsePartydetail.KeyPress
        On Error Resume Next
        ' Only KeyF is applied; KeyValidate is not called for this box.
        Call DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub TxtUsePartydetail_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles TxtUsePartydetail.Leave
        ' Without an error trap, a conversion error here would leave the party detail help text in
        ' Label5.
        TxtUsePartydetail.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
End Class
