' Handles events of a parameter-settings form. Most handlers either write a help text into Label5
' when a control gains focus or pass key presses on to KeyF; the numeric text boxes also replace
' each typed character with the code returned by KeyValidate. The txtvat box shares the Bckcolor
' field between its Enter and Leave handlers, saving its colour on Enter and restoring it on
' Leave, so the restore depends on Enter having run first. rK_EditParameter2 copies one grid row
' into Rk_FrmParameter, shows it modally, then resizes and reloads the grid and reselects the same
' row index. The multi-discount text box offers a fixed list of four styles through
' Sk_SelectionwindowTx, opened by the Enter key or by double-click.
Option Strict Off
Option Explicit On

Imports DateFormatDll.Module1
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds txtvat's back colour as an OLE colour integer between txtvat_Enter and txtvat_Leave.
    ''' It is typed Object and converted late, which Option Strict Off permits. Only txtvat_Enter
    ''' sets it.
    ''' </summary>
    Dim Bckcolor As Object

    Private Sub txtvat_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtvat.Enter
        ' With On Error Resume Next, a failing statement is skipped and the following ones still
        ' run, so the highlight and help text are applied even if one step fails; most handlers in
        ' this class start the same way.
        On Error Resume Next
        txtvat.SelectAll()
        ' Saves the current colour before it is overwritten with lime. ToOle turns the Color into
        ' an integer that FromOle in txtvat_Leave turns back, so the order must stay save first,
        ' then recolour.
        Bckcolor = System.Drawing.ColorTranslator.ToOle((txtvat.BackColor))
        txtvat.BackColor = System.Drawing.Color.Lime
        ' Help text for the VAT parameter; vbCr separates the lines shown in Label5, as in every
        ' help text below.
        Label5.Text = "Vat :" & vbCr & "If Vat=0 Then It Will Not Check Duplicate CstNo Of Party." & vbCr & "If Value Of Vat > 0 Then It Will Check Duplicate CstNo Of Party."
    End Sub

    Private Sub txtvat_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtvat.KeyDown
        On Error Resume Next
        ' KeyDown goes to Keyb with the full KeyEventArgs, while the KeyPress handlers throughout
        ' this class use KeyF instead.
        Keyb(eventArgs)
    End Sub

    Private Sub txtvat_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtvat.KeyPress
        On Error Resume Next
        ' KeyF receives the character as typed; it is only replaced on the next line, after KeyF
        ' has run.
        KeyF(eventArgs)
        ' Asc gives the character code, KeyValidate returns a code, and ChrW turns that back into
        ' the character the box receives. The same two steps are repeated for TxtAutosyncTime,
        ' TxtDefaultPrintSet, TxtPartyNameLength, TxtCheckMaxInvOfParty and TxtProductColumnSize.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtvat_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtvat.Leave
        ' Restores the colour saved by txtvat_Enter and clears the help text, so leaving the box
        ' undoes both changes made on entering it.
        txtvat.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    ''' <summary>
    ''' Opens the parameter dialog in modify mode for grid row rowjk, copying grid columns 0 to 3
    ''' into the name, first value, second value and used-name boxes. rowjk is passed ByRef but only
    ''' read. After the modal dialog returns, the grid is resized, reloaded by ReadParameter2, and
    ''' the cursor is put back on the same row index in column 0.
    ''' </summary>
    Private Sub rK_EditParameter2(ByRef rowjk As Short)
        ' The ampersand makes M the Alt access key of the button caption.
        Rk_FrmParameter.Command1.Text = "&Modify"
        Rk_FrmParameter.TxtfieldName.Text = Rk_FlexGrid1.get_TextMatrix(rowjk, 0).Trim
        ' Val reads only the leading number of the cell, so "12.5%" becomes 12.5 and an empty or
        ' non-numeric cell becomes 0 before being written back as text.
        Rk_FrmParameter.Txtfieldvalue1.Text = (Val(Rk_FlexGrid1.get_TextMatrix(rowjk, 1))).ToString
        Rk_FrmParameter.Txtfieldvalue2.Text = Rk_FlexGrid1.get_TextMatrix(rowjk, 2).Trim
        Rk_FrmParameter.TxtfieldUsedName.Text = Rk_FlexGrid1.get_TextMatrix(rowjk, 3).Trim
        ' The name box is disabled so that only the values can change while the row's field name
        ' stays fixed.
        Rk_FrmParameter.TxtfieldName.Enabled = False
        Rk_FrmParameter.Txtfieldvalue1.Focus()
        ' ShowDialog blocks here until the dialog is closed, so the reload below sees whatever the
        ' dialog saved.
        Rk_FrmParameter.ShowDialog()
        Rk_FrmParameter.Close()
        Rk_ResizeParaGrid()
        ' ReadParameter2 refills the grid after Rk_ResizeParaGrid, so the edited values appear in
        ' the grid once the dialog is gone.
        ReadParameter2()
        ' The row is restored by its index, not by field name; the grid is then brought to the
        ' front and focused so keyboard work continues there.
        Rk_FlexGrid1.Row = rowjk
        Rk_FlexGrid1.Col = 0
        Rk_FlexGrid1.BringToFront()
        Rk_FlexGrid1.Focus()
    End Sub

    ''' <summary>
    ''' Asks for confirmation. Only a Yes answer removes all child controls and closes the form; any
    ''' other answer leaves the form as it is.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim MSG As System.Windows.Forms.DialogResult
        MSG = MessageBox.Show("Are you sure?", "Close ???", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If MSG = System.Windows.Forms.DialogResult.Yes Then
            ' Controls are removed before Close, so the FormClosing handler runs on a form that no
            ' longer has child controls.
            Me.Controls.Clear()
            Me.Close()
        End If
        MSG = Nothing
    End Sub

    ''' <summary>
    ''' Forces a garbage collection on every close, whether it comes from Button1 or from any other
    ''' close path.
    ''' </summary>
    Private Sub Sk_FrmPara_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Call GC.Collect()
    End Sub


    ''' <summary>
    ''' Shows the KOT column help when _ChkPartyPrintName_2 gets focus; the check box value itself
    ''' is not read here.
    ''' </summary>
    Private Sub _ChkPartyPrintName_2_Enter(sender As Object, e As EventArgs) Handles _ChkPartyPrintName_2.Enter
        On Error Resume Next
        Label5.Text = "Show Kot :" & vbCr & "If ShowKot=False The CheckBox Then Kot Column Not Show." & vbCr & "If ShowKot= True The CheckBox Then Kot Column Show."

    End Sub

    ''' <summary>
    ''' This and the next two Enter handlers only describe where Tout Entry stops; none of them
    ''' reads the check box state.
    ''' </summary>
    Private Sub Chktostoponbatch_Enter(sender As Object, e As EventArgs) Handles Chktostoponbatch.Enter
        On Error Resume Next
        Label5.Text = "Check true The CheckBox To Stop On Batch  Column in Tout Entry"
    End Sub
    Private Sub Chktostoponcashcredit_Enter(sender As Object, e As EventArgs) Handles Chktostoponcashcredit.Enter
        On Error Resume Next
        Label5.Text = "Check true The CheckBox To Stop On Inv. Type Column in Tout Entry"
    End Sub

    Private Sub Chktostoponreplace_Enter(sender As Object, e As EventArgs) Handles Chktostoponreplace.Enter
        On Error Resume Next
        Label5.Text = "Check true The CheckBox To Stop On RPL Column in Tout Entry"
    End Sub

    Private Sub ChkPurStoponrate_Enter(sender As Object, e As EventArgs) Handles ChkPurStoponrate.Enter
        On Error Resume Next
        Label5.Text = "Check True The CheckBox To Stop On Rate Column In Purchase"
    End Sub

    Private Sub chkTransferInStop_Enter(sender As Object, e As EventArgs) Handles chkTransferInStop.Enter
        On Error Resume Next
        Label5.Text = "Check True The CheckBox To Stop On Rate Column In T.In"
    End Sub

    ''' <summary>
    ''' Clears the help panel when focus leaves ChkPurMastCheck. Help written by the other Enter
    ''' handlers, apart from txtvat's, stays until another Enter handler overwrites it.
    ''' </summary>
    Private Sub ChkPurMastCheck_Leave(sender As Object, e As EventArgs) Handles ChkPurMastCheck.Leave
        On Error Resume Next
        Label5.Text = ""
    End Sub


    Private Sub ChkAllowedAddMinApp_Enter(sender As Object, e As EventArgs) Handles ChkAllowedAddMinApp.Enter
        On Error Resume Next
        ' Displays the help only; whether the admin app link is active is not decided in this
        ' handler.
        Label5.Text = "Allow Use Admin App With Program :" & vbCr & "If Order Is Activated Then Order App Will Work And This Program Will Transfer The Data To Server For Utilisation By App And Will Get Data From Order App And Sink In This System."
    End Sub

    Private Sub ChkAllowOrderApp_Enter(sender As Object, e As EventArgs) Handles ChkAllowOrderApp.Enter
        On Error Resume Next
        ' The help describes the order app setting as 0 or 1, although the control is a check box.
        Label5.Text = "Allow Use Of Order App :" & vbCr & "If AllowApp=0  Then It Will Not Activate Pms Order App." & vbCr & "If Value Of AllowApp=1 Then It Will Activate Pms Order App."

    End Sub

    Private Sub ChkAllowECom_Enter(sender As Object, e As EventArgs) Handles ChkAllowECom.Enter
        On Error Resume Next
        Label5.Text = "Allow Use E Commerce With Program :" & vbCr & "If AllowECom=0 Then The  E Commerce  Will Not Activated." & vbCr & "If Value Of AllowECom=1 Then  The  E Commerce  Will  Activated With Program."

    End Sub


    Private Sub ChkUseSms_Enter(sender As Object, e As EventArgs) Handles ChkUseSms.Enter
        On Error Resume Next
        Label5.Text = "Use Sms With Program :" & vbCr & "If UseSms=0 Then The UseSms Will Not Activated." & vbCr & "If Value Of UseSms=1 Then The UseSms Will Activated."

    End Sub

    Private Sub ChkUseMail_Enter(sender As Object, e As EventArgs) Handles ChkUseMail.Enter
        On Error Resume Next
        Label5.Text = "Use Mail With Program :" & vbCr & "If UseMail=0 Then The UseMail Will Not Activated." & vbCr & "If UseMail=1 Then The UseMail Will Activated."
    End Sub

    Private Sub ChkUseMultiWindow_Enter(sender As Object, e As EventArgs) Handles ChkUseMultiWindow.Enter
        On Error Resume Next
        Label5.Text = "Use Multi Window With Program :" & vbCr & "If UseMultiWindow=0 Then Project Will Not Show A Form In MultiWindow." & vbCr & "If Value Of UseMultiWindow=1 Then Project Will Show A Form In MultiWindow."
    End Sub

    Private Sub ChkUseIeMail_Enter(sender As Object, e As EventArgs) Handles ChkUseIeMail.Enter
        On Error Resume Next
        Label5.Text = "Use IE Mail With Program :" & vbCr & "If UseIeMail=0 Then Mail Will Not Work With Import/Export." & vbCr & "If Value Of UseIeMail=1 Then Mail Will Work With Import/Export."

    End Sub

    Private Sub ChkSaleFromShop_Enter(sender As Object, e As EventArgs) Handles ChkSaleFromShop.Enter
        On Error Resume Next
        Label5.Text = "Sale From Shop :" & vbCr & "If SaleFromShop=0 Then It Will Not Show Sale Only From Shop Godown." & vbCr & "If Value Of SaleFromShop=1 Then It Will Show Sale Only From Shop Godown."

    End Sub

    Private Sub ChkShowSaleOtherInfo_Enter(sender As Object, e As EventArgs) Handles ChkShowSaleOtherInfo.Enter
        On Error Resume Next
        Label5.Text = "Show Sale Other Info :" & vbCr & "If ShowSaleOtherInfo=0 Then Other Info Button Will Not Show In Sale Entry." & vbCr & "If Value Of ShowSaleOtherInfo=1 Then Other Info Button Will Show In Sale Entry."

    End Sub

    Private Sub ChkFrequentMenuMax_Enter(sender As Object, e As EventArgs) Handles ChkFrequentMenuMax.Enter
        On Error Resume Next
        ' FrequentMenuMax uses two values: the first switches the menu on, and the second sets the
        ' maximum number of entries, with 10 used when the second is 0.
        Label5.Text = "Frequent Menu Max :" & vbCr & "If FrequentMenuMax=0 Then It Will Not Work." & vbCr & "If Value Of FrequentMenuMax=1 Then It Will Show Frequent Menu On Mdi Form And Value Of  Fieldvalue2 Uses For Maximum Limitation Of Frequent Menu To Show. By Default  10 Frequent Menu Will Show If Fieldvalue2 Is 0(Zero)."

    End Sub

    Private Sub TxtAutosyncTime_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtAutosyncTime.KeyPress
        On Error Resume Next
        KeyF(e)
        ' TxtAutosyncTime filters keys the same way as txtvat: KeyF first, then the character is
        ' replaced by KeyValidate's result.
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub

    Private Sub TxtAutosyncTime_Enter(sender As Object, e As EventArgs) Handles TxtAutosyncTime.Enter
        On Error Resume Next
        Label5.Text = "Auto Sync Time :" & vbCr & "It Is Used To Time Define For Upload Data On Server For Order/Admin App"
    End Sub

    Private Sub TxtDefaultPrintSet_Enter(sender As Object, e As EventArgs) Handles TxtDefaultPrintSet.Enter
        On Error Resume Next
        ' Selecting all text on Enter lets a new copy count typed over the old one replace it
        ' instead of being appended to it.
        TxtDefaultPrintSet.SelectAll()
        Label5.Text = "No Of Copies In Printing Entry Section For Windows Print :" & vbCr & "If Defaultprintset=[User Defined No Of Copy.] Then No Of Copy In  Window Print."
    End Sub

    Private Sub TxtDefaultPrintSet_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtDefaultPrintSet.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub


    Private Sub ChkPartyNameLength_Enter(sender As Object, e As EventArgs) Handles ChkPartyNameLength.Enter
        On Error Resume Next
        ' By the help's own example, a name "Alkem" with a second value of 3 is shown as "Alk"
        ' followed by dots.
        Label5.Text = "Party Name Length :" & vbCr & "If PartyNameLength=0 Then It Will Not Work." & vbCr & "If Value Of PartyNameLength = 1 And Fieldvalue2 =[Numeric Value] Then Party/Company Name Will Show Upto Maxlength." & vbCr & "E.g. If Company Name = Alkem And Filedvalue2=3 Then Company Name Will Show Alk..."

    End Sub

    Private Sub ChkPartyNameLength_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkPartyNameLength.KeyPress
        On Error Resume Next
        ' Check boxes and combo boxes pass keys only to KeyF, without KeyValidate, so their
        ' characters are not replaced after KeyF.
        KeyF(e)
    End Sub

    Private Sub TxtPartyNameLength_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPartyNameLength.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))

    End Sub

    Private Sub CmbCheckMaxInvOfParty_Enter(sender As Object, e As EventArgs) Handles CmbCheckMaxInvOfParty.Enter
        On Error Resume Next
        ' Three modes: 0 off, 1 alert only, 2 alert and stop. The daily invoice limit comes from
        ' the second value; for example, 5 allows five invoices a day for a party.
        Label5.Text = "Check Maximum Invoice Of Party :" & vbCr & "If CheckMaxInvOfParty =0 Then It Will Not Work." & vbCr & "If Value Of CheckMaxInvOfParty =1 Then It Will Only Alert Only That Total No Of Invoice Exceeded In A Day Of Current Party." & vbCr & "If Value Of CheckMaxInvOfParty =2 Then  It Will Alert As Well As Will Stop The Work (Inovice Will Not Be Made)." & vbCr & "Note: To Alert/Stop After Checking Maximum Invoice To Be Sold In A Day For Any Party. Fieldname1=CheckMaxInvOfParty  And Fieldvalue1=0/1/2 And Fiedvalue2=1 Or 2 Or 3 �.. (Upto Any Number). To Set Maximum No Of Invoice To Be Cheched Of A Party, Set No In Fieldvalue2. Suppose, Want To Allow Only 5 Inovice In Day For Party. Set Fieldvalue2=5."

    End Sub

    Private Sub CmbCheckMaxInvOfParty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbCheckMaxInvOfParty.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TxtCheckMaxInvOfParty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtCheckMaxInvOfParty.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub ChkScheme_Enter(sender As Object, e As EventArgs) Handles ChkScheme.Enter
        On Error Resume Next
        ' Scheme uses -1 rather than 1 for on, and the help says administrators and programmers
        ' bypass the 0 setting.
        Label5.Text = "Batch Browser With Scheme :" & vbCr & "If Scheme=0 Then The Scheme Will Not Show (If User Is Administrator Or Programmer The This Condition Will Be Avoided)." & vbCr & "If Value Of Scheme=-1 Then Scheme Will Be Displayed In Batch Browser For Administrator/Operator And Programmer Also."
    End Sub

    Private Sub ChkScheme_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkScheme.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub TxtProductColumnSize_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtProductColumnSize.KeyPress
        On Error Resume Next
        KeyF(e)
        e.KeyChar = ChrW(KeyValidate(Asc(e.KeyChar)))
    End Sub

    Private Sub TxtProductColumnSize_Enter(sender As Object, e As EventArgs) Handles TxtProductColumnSize.Enter
        On Error Resume Next
        ' By the help text, a width below 1 falls back to 10.
        Label5.Text = "Product Column Size For Product Selection Window :" & vbCr & "It Is Used To Set The Column Width For Product Name In Product Selection Window. If No Value Seted (E.G. <1 Then Default Value Treated As 10)."
    End Sub

    Private Sub ChkShowCompanyWiseProduct_Enter(sender As Object, e As EventArgs) Handles ChkShowCompanyWiseProduct.Enter
        On Error Resume Next
        Label5.Text = "Show Company Wise Product :" & vbCr & "If ShowCompanyWiseProduct=0 Then Product List Will Be Shown As Usual/All Product." & vbCr & "If Value Of ShowCompanyWiseProduct=1 Then  Programme Will Check If There Are Company Seted For Selected Invoice Party For Which Product Will Be Displayed. If Found Then Only Selected Companies Product Will Be Displayed." & vbCr & "Note: It May Take Time To Show Product List If Heavy Products Or On Server/Client Computer Work."
    End Sub

    Private Sub ChkShowCompanyWiseProduct_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowCompanyWiseProduct.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowProdSearchOpt_Enter(sender As Object, e As EventArgs) Handles ChkShowProdSearchOpt.Enter
        On Error Resume Next
        Label5.Text = "Advance Product Search Option With Product Selection Dailog :" & vbCr & "If ShowProdSearchOpt=0 Then Advance Search Option Will Not Show In Product Selection Dialog." & vbCr & "If Value Of ShowProdSearchOpt=1 Then Advance Search Option Will Show In Product Selection Dialog."
    End Sub

    Private Sub ChkShowProdSearchOpt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowProdSearchOpt.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub CmbCheckBatchPurDate_Enter(sender As Object, e As EventArgs) Handles CmbCheckBatchPurDate.Enter
        On Error Resume Next
        ' Modes 0, 1 and 2 concern batches whose purchase date is later than the sale date: 1
        ' alerts and allows the sale, and 2 alerts and blocks it.
        Label5.Text = "Check Batch Purchase Date :" & vbCr & "If CheckBatchPurDate=0 Then  It Will Work As Usual." & vbCr & "If Value Of CheckBatchPurDate=1 Then It Will Only Alert And Will Allow To Sale." & vbCr & "If Value Of CheckBatchPurDate=2 Then It Will Alert And Will Not Allow To Sale The Batches." & vbCr & "Note : To Allow/Not Allow Those Batches Which Purchase Date Is Newer/Greater Than The Sale Date. "
    End Sub

    Private Sub CmbCheckBatchPurDate_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbCheckBatchPurDate.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowRealTimeStock_Enter(sender As Object, e As EventArgs) Handles ChkShowRealTimeStock.Enter
        On Error Resume Next
        Label5.Text = "Show Real Time Stock :" & vbCr & "IF ShowRealTimeStock=0 Then Real Time Stock Will Not Be Shown." & vbCr & "IF Value Of ShowRealTimeStock=1 Then Real Time Stock Will Be Effect On Fquantity Field In Stock."
    End Sub

    Private Sub ChkShowRealTimeStock_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowRealTimeStock.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkUpdatepackconversion_Enter(sender As Object, e As EventArgs) Handles ChkUpdatepackconversion.Enter
        On Error Resume Next
        Label5.Text = "Update Pack Conversion :" & vbCr & "If UpdatePackConversion=0 Then If User Edited Item Which Was Converted From Pack In Sale Or Tout , Once Pack Will Be Updated." & vbCr & "If Value Of Updatepackconversion=1 Then If User Modify Sale Or Tout Bill Which Are Converted From Pack Entry Then Quantity Of The Pack Will Be Updated."
    End Sub

    Private Sub CmbQtyDetailOnF2_Enter(sender As Object, e As EventArgs) Handles CmbQtyDetailOnF2.Enter
        On Error Resume Next
        ' Four modes, 0 to 3, choose the source of the auto rate detail in sale entry; the items
        ' are long, which is why the drop-down is widened in the next handler.
        Label5.Text = "Quantity Detail On F2 :" & vbCr & "If QtyDetailOnF2=0 Then Do Not Show Auto Rate Detail In Sale Entry." & vbCr & "If Value Of QtyDetailOnF2=1 Then Sale Source In Sale And Tout." & vbCr & "If Value Of QtyDetailOnF2=2 Then Detail From The Very Latest Transaction Form Sale And Tout Last Transaction." & vbCr & "If Value Of QtyDetailOnF2=3 Then Sale Source In Sale Or Tout Source In Tout."

    End Sub

    ''' <summary>
    ''' Widens the drop-down list to fit its longest item but never makes it narrower than the combo
    ''' box. Each item is measured in the combo's font, then the vertical scroll bar width plus 8
    ''' pixels of margin are added. Example: a combo 150 wide, a longest item measuring 210 and a
    ''' scroll bar of 17 give 210 + 17 + 8 = 235; if every item measured under 125, the width would
    ''' stay 150.
    ''' </summary>
    Private Sub CmbQtyDetailOnF2_DropDown(sender As Object, e As EventArgs) Handles CmbQtyDetailOnF2.DropDown
        On Error Resume Next
        ' Declared as Object, so each item is turned into text with ToString before it is
        ' measured.
        Dim stringValue As Object
        Dim maxWidth As Integer = CmbQtyDetailOnF2.Width
        For Each stringValue In CmbQtyDetailOnF2.Items
            maxWidth = Math.Max(maxWidth, TextRenderer.MeasureText(stringValue.ToString(), CmbQtyDetailOnF2.Font).Width + SystemInformation.VerticalScrollBarWidth + 8)
        Next

        ' Set once after the loop, so it holds the largest width found across all items.
        CmbQtyDetailOnF2.DropDownWidth = maxWidth
    End Sub


    Private Sub CmbQtyDetailOnF2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbQtyDetailOnF2.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub CmbCheckSaleFreeQty_Enter(sender As Object, e As EventArgs) Handles CmbCheckSaleFreeQty.Enter
        On Error Resume Next
        ' CheckSaleFreeQty compares free quantity sold with free quantity received: 1 only alerts,
        ' and 2 alerts and stops the work.
        Label5.Text = "Check Sale Free Qty :" & vbCr & "If CheckSaleFreeQty=0 Then Sale Will Work As Usual." & vbCr & "If Value Of CheckSaleFreeQty=1 Then It Will Alert On That Free Quantity Is Exceed To Free Quantity Gain (In)." & vbCr & "If Value Of CheckSaleFreeQty=2 Then It Will Alert That Free Quantity Is Exceeded To Free Quantity Gain/In And Stop Work."

    End Sub

    Private Sub CmbCheckSaleFreeQty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbCheckSaleFreeQty.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkFinalStockDelete_Enter(sender As Object, e As EventArgs) Handles ChkFinalStockDelete.Enter
        On Error Resume Next
        ' With FinalStockDelete at 1, the help says stock is not deleted when logged in with the
        ' final user account.
        Label5.Text = "Final Stock Delete :" & vbCr & "If FinalStockDelete=0 Then It Will Not Work." & vbCr & "If Value Of FinalStockDelete=1 Then It Will Not  Delete Stock If User Login With Final User Account."
    End Sub

    Private Sub ChkFinalStockDelete_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkFinalStockDelete.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkAllowedAddMinApp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkAllowedAddMinApp.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkAllowOrderApp_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkAllowOrderApp.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkAllowECom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkAllowECom.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkUseSms_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkUseSms.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkUseMultiWindow_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkUseMultiWindow.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkUseMail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkUseMail.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkUseIeMail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkUseIeMail.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkSaleFromShop_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkSaleFromShop.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowSaleOtherInfo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowSaleOtherInfo.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkFrequentMenuMax_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkFrequentMenuMax.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkDisplayInfoBar_Enter(sender As Object, e As EventArgs) Handles ChkDisplayInfoBar.Enter
        On Error Resume Next
        Label5.Text = "Display Info Bar :" & vbCr & "If DisplayInfoBar=0 then Will Not Show Display Info Bar On Pms Screen." & vbCr & "If Value Of DisplayInfoBar=1 then Show Display Info Bar On Pms Screen."
    End Sub

    Private Sub ChkDisplayInfoBar_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkDisplayInfoBar.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkAdJustLock_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkAdJustLock.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkAdJustLock_Enter(sender As Object, e As EventArgs) Handles ChkAdJustLock.Enter
        On Error Resume Next
        ' AdJustLock at 1 means adjusted bills can no longer be modified.
        Label5.Text = "Lock The Adjusted Bill :" & vbCr & "If AdJustLock=0 Then Adjusted Bill Modify." & vbCr & "If Value Of AdJustLock=1 Then Adjusted Bill Can Not Modify."
    End Sub

    Private Sub Chkmasterlock_Enter(sender As Object, e As EventArgs) Handles Chkmasterlock.Enter
        On Error Resume Next
        Label5.Text = "Maste Lock :" & vbCr & "If MasterLock= False Then It Will Not User Lock With Product Wise Opening Stock In Product Master." & vbCr & "If Value Of MasterLock= True Then It Will User Lock With Product Wise Opening Stock In Product Master."
    End Sub

    Private Sub ChkProductOrder_Enter(sender As Object, e As EventArgs)
        On Error Resume Next
        Label5.Text = "Product Order :" & vbCr & "If ProductOrder=0 Then It Will Print Product As Entered By The User." & vbCr & "If Value Of ProductOrder=1 Then Product Will Print By Sorting On Product Name."
    End Sub

    Private Sub ChkProductOrder_KeyPress(sender As Object, e As KeyPressEventArgs)
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowProdQty_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkShowProdQty.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkShowProdQty_Enter(sender As Object, e As EventArgs) Handles ChkShowProdQty.Enter
        On Error Resume Next
        ' Values 0 and 1 both show current stock in the product selection box; only 2 hides it.
        Label5.Text = "Show Product Quantity :" & vbCr & "If ShowProdQty=0/1 then To Show Current Stock  In Product Selection Box." & vbCr & "If Value Of ShowProdQty=2 then To Not Show Current Stock  In Product Selection Box."
    End Sub


    Private Sub CmbDecimalUpTo_Enter(sender As Object, e As EventArgs) Handles CmbDecimalUpTo.Enter
        On Error Resume Next
        ' DecimalUpTo choices run from 2 to 6 decimal places, each with an example in the help
        ' text.
        Label5.Text = "Fill Number Of Digit After Decimal For  Calculation :" & vbCr & "If You Give Value (2) Then Calculation  Perform On Two Digit After  Decimal.(Eg. 12.23, 15.36 Etc)" & vbCr & "If You Give Value (3) Then Calculation  Perform On Three Digit After  Decimal.(Eg. 12.230, 15.361 Etc)" & vbCr & "If You Give Value (4) Then Calculation  Perform On Four Digit After  Decimal.(Eg. 12.2312, 15.3632 Etc)" & vbCr & "If You Give Value (5) Then Calculation  Perform On Five Digit After  Decimal.(Eg. 12.23124, 15.36327 Etc)" & vbCr & "If You Give Value (6) Then Calculation  Perform On Six Digit After  Decimal.(Eg. 12.231245, 15.363278 Etc)"
    End Sub

    Private Sub CmbDecimalUpTo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CmbDecimalUpTo.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkUpdatepackconversion_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ChkUpdatepackconversion.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub


    Private Sub _ChkPartyPrintName_3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _ChkPartyPrintName_3.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub _ChkPartyPrintName_3_Enter(sender As Object, e As EventArgs) Handles _ChkPartyPrintName_3.Enter
        On Error Resume Next
        ' Help for automatic bill adjustment, shown when _ChkPartyPrintName_3 gets focus.
        Label5.Text = "Allow User To Check Adjustment :" & vbCr & "If AdjustCheck= False The CheckBox Then Not Auto Adjusted Bill." & vbCr & "If AdjustCheck= True The CheckBox Then Auto Adjusted Bill."
    End Sub

    Private Sub _txtCommon_0_KeyPress(sender As Object, e As KeyPressEventArgs) Handles _txtCommon_0.KeyPress
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        ' Character code 13 is the Enter key. With text in the box it opens the multi-discount
        ' list; with an empty box the key goes to KeyF instead. Any other key gets no further
        ' handling and reaches the box as typed.
        If Asc(e.KeyChar) = 13 Then
            If _txtCommon_0.Text <> "" Then
                ' The four styles are passed as one comma-separated string, identical to the one
                ' in the double-click handler; both must change together when a style is added.
                SqlStr = "Multi Discount: OFF,Multi Discount: ON (2 Disc),Multi Discount: ON (3 Disc),Multi Discount: ON (4 Disc)"
                If _txtCommon_0.Text <> "Multi Discount: OFF" And _
                    _txtCommon_0.Text <> "Multi Discount: OFF" And _
                    _txtCommon_0.Text <> "Multi Discount: ON (2 Disc)" And _
                    _txtCommon_0.Text <> "Multi Discount: ON (2 Disc)" And _
                    _txtCommon_0.Text <> "Multi Discount: ON (3 Disc)" And _
                    _txtCommon_0.Text <> "Multi Discount: ON (3 Disc)" And _
                    _txtCommon_0.Text <> "Multi Discount: ON (4 Disc)" And _
                    _txtCommon_0.Text <> "Multi Discount: ON (4 Disc)" Then
                End If
                ' Uses the same title and arguments as the double-click path, including
                ' ChkAdJustLock as the last argument.
                Call Sk_SelectionwindowTx(_txtCommon_0, SqlStr, "MULTI DISCOUNT STYLE", ChkAdJustLock)
            Else
                Call KeyF(e)
            End If
        End If
        SqlStr = Nothing
    End Sub

    ''' <summary>
    ''' Double-click always opens the list, whatever the box holds. If the box is still blank
    ''' afterwards, it falls back to "Multi Discount: OFF", so a double-click does not leave it
    ''' empty.
    ''' </summary>
    Private Sub _txtCommon_0_DoubleClick(sender As Object, e As EventArgs) Handles _txtCommon_0.DoubleClick
        On Error Resume Next
        Dim SqlStr As String = String.Empty
        SqlStr = "Multi Discount: OFF,Multi Discount: ON (2 Disc),Multi Discount: ON (3 Disc),Multi Discount: ON (4 Disc)"
        Call Sk_SelectionwindowTx(_txtCommon_0, SqlStr, "MULTI DISCOUNT STYLE", ChkAdJustLock)
        If _txtCommon_0.Text.Trim = "" Then _txtCommon_0.Text = "Multi Discount: OFF"
        SqlStr = Nothing
    End Sub

    Private Sub _txtCommon_0_Enter(sender As Object, e As EventArgs) Handles _txtCommon_0.Enter
        On Error Resume Next
        ' Selecting all text on focus lets typing replace the current style text.
        _txtCommon_0.SelectAll()
        ' The numbered help lines follow the four list entries in order, and the number in each
        ' "ON" entry is how many discount boxes it opens.
        Label5.Text = "Multi Discount" & vbCr & "(1)Multi Discount: OFF:- Multi Discount box will not show." & vbCr & "(2)Multi Discount: ON (2 Disc):-Multi Discount will be open Two text Box." & vbCr & "(3)Multi Discount: ON (3 Disc):-Multi Discount will be open Three text Box." & vbCr & "(4)Multi Discount: ON (4 Disc):-Multi Discount will be open Four text Box."
    End Sub

End Class
