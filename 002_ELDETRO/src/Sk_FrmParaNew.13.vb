' Shows help text and enforces input rules on the parameter settings screen. Each settings
' control's Enter handler writes that setting's explanation into Label5, which acts as one shared
' help panel, so the panel always describes the control that most recently gained focus. Many
' combo and text boxes also select their whole text on entry. Apart from the Escape handling in
' _txtCommon_0, KeyPress events go to KeyF and KeyDown events go to Keyb. Two Validating handlers
' keep focus in _txtCommon_0 and CmbMultiDiscount until the text is one of a fixed set of
' captions. Every handler starts with On Error Resume Next, so runtime errors are skipped
' silently.
Option Strict Off
Imports System.Math
Imports DateFormatDll.Module1
Partial Friend Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on _cmbDistLock_3_Enter can attach to it.
    ''' With WithEvents, the handler follows whichever control is assigned to this field, so
    ''' replacing the instance keeps the Enter handler wired.
    ''' </summary>
    Public WithEvents _cmbDistLock_3 As System.Windows.Forms.ComboBox

    ''' <summary>
    ''' Accepts the text when it equals one of the four multi-discount captions, or when the box is
    ''' empty. Any other text sets e.Cancel, which in WinForms keeps focus in the box and stops the
    ''' move to the next control. For example, "multi discount: on (3 disc)" passes. "Multi
    ''' Discount: ON (5 Disc)" is cancelled, and so is a correct caption with a trailing space.
    ''' </summary>
    Private Sub _txtCommon_0_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _txtCommon_0.Validating
        ' Runtime errors in this handler are skipped rather than shown to the user. The same line
        ' opens every handler in this class.
        On Error Resume Next
        ' ToUpper is applied to both the box text and the literal, so the match ignores case.
        ' Spacing, colons and parentheses must still match exactly.
        If _txtCommon_0.Text.ToUpper = "Multi Discount: OFF".ToUpper Then
            Exit Sub
        End If
        If _txtCommon_0.Text.ToUpper = "Multi Discount: ON (2 Disc)".ToUpper Then
            Exit Sub
        End If
        If _txtCommon_0.Text.ToUpper = "Multi Discount: ON (3 Disc)".ToUpper Then
            Exit Sub
        End If
        If _txtCommon_0.Text.ToUpper = "Multi Discount: ON (4 Disc)".ToUpper Then
            Exit Sub
        End If
        ' Empty text is allowed so the user can leave the box without picking a caption. The
        ' comparison is exact, so a box holding only spaces does not pass here and ends up
        ' cancelled.
        If _txtCommon_0.Text = "" Then
            Exit Sub
        End If

        ' Reached only when none of the checks above exited. The user stays in the box until it
        ' holds an accepted caption or is cleared.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Reacts only to Escape. When the box holds one of the four captions, in any letter case
    ''' because UCase is applied to both sides, focus jumps to cmdAcptPara. Leaving the box runs the
    ''' Validating handler above, which passes for these same captions, so the jump is not blocked.
    ''' </summary>
    Private Sub _txtCommon_0_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _txtCommon_0.KeyDown

        On Error Resume Next

        If e.KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Empty text is filtered out at this level, so Escape on an empty box leaves focus
            ' where it is. Text that matches none of the captions also keeps focus in place.
            If _txtCommon_0.Text <> "" Then
                If UCase(_txtCommon_0.Text) = UCase("Multi Discount: OFF") Then
                    cmdAcptPara.Focus()
                Else
                    If UCase(_txtCommon_0.Text) = UCase("Multi Discount: ON (2 Disc)") Then
                        cmdAcptPara.Focus()
                    Else
                        If UCase(_txtCommon_0.Text) = UCase("Multi Discount: ON (3 Disc)") Then
                            cmdAcptPara.Focus()
                        Else
                            If UCase(_txtCommon_0.Text) = UCase("Multi Discount: ON (4 Disc)") Then
                                cmdAcptPara.Focus()
                            Else
                                If _txtCommon_0.Text = "" Then
                                    cmdAcptPara.Focus()
                                Else
                                    Dim Cancel As Boolean = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each Enter handler below overwrites Label5 as a whole, so only the help for the current
    ''' control is ever shown. vbCr separates the heading line from the lines describing each stored
    ''' value.
    ''' </summary>
    Private Sub CmbDefaultCashcredit_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbDefaultCashcredit.Enter
        On Error Resume Next
        Label5.Text = "Default InvType(Cash/Credit) :" & vbCr & "If DefaultCashcredit=0 Then It Will Activate Default CREDIT In Inv. Type." & vbCr & "If Value Of DefaultCashcredit=-1 Then It Will Activate Default CASH In Inv. Type."
    End Sub
    ''' <summary>
    ''' Entering this check box only changes the help text. Its key events are handled further down
    ''' and go through KeyF and Keyb, like the other settings controls.
    ''' </summary>
    Private Sub ChkHideInvTime_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkHideInvTime.Enter
        On Error Resume Next
        Label5.Text = "Hide Invoice Time :" & vbCr & "If HideInvTime=0 Then InvTime Object Will  Be Show In Sale/Tout/Pack Entry." & vbCr & "If Value Of HideInvTime=1 Then InvTime Will Not  Be Show In Sale/Tout/Pack Entry."
    End Sub
    Private Sub ChkOpenOrderIfStockNill_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkOpenOrderIfStockNill.Enter
        On Error Resume Next
        Label5.Text = "Open Order If Stock Nill :" & vbCr & "If OpenOrderIfStockNill=0 Then It Will Work As Usual." & vbCr & "If Value Of OpenOrderIfStockNill=1 Then It Will Alert If Stock Qty Is Less Than The Entered Quantity With Yes/No Option." & vbCr & "If User Click On Yes Button Then Order Form Will Be Opened To Generate New Order."
    End Sub
    Private Sub ChkUseSimpleDiscount_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUseSimpleDiscount.Enter
        On Error Resume Next
        Label5.Text = "Use Simple Discount :" & vbCr & "If UseSimpleDiscount=0 Then Discount Will Not Be Calculated As Simple For Multi Discount." & vbCr & "If Value Of UseSimpleDiscount=1 Then Discount Will Be Calculated As Simple For Multi Discount E.G. 10% And 2% =12%."
    End Sub
    ''' <summary>
    ''' Entering _ChkPartyPrintName_4 shows the help for the back-dated invoice setting. That help
    ''' text, not the control name, describes what this box holds on this form.
    ''' </summary>
    Private Sub _ChkPartyPrintName_4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _ChkPartyPrintName_4.Enter
        On Error Resume Next
        Label5.Text = "Allow user To Make Invoice In Back Date :" & vbCr & "If AllowBkDateInvoice= False The CheckBox Then Not Allow Invoice Create In Back Date." & vbCr & "If AllowBkDateInvoice= True The CheckBox Then Allow Invoice Create In Back Date."
    End Sub
    ''' <summary>
    ''' The help is set as soon as the box gains focus, whether by mouse or by keyboard, so the user
    ''' sees it before changing the value.
    ''' </summary>
    Private Sub ChkLockSaleDiscount_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkLockSaleDiscount.Enter
        On Error Resume Next
        Label5.Text = "Lock The Sale Discount :" & vbCr & "If LockSaleDiscount=0 Then Manager And Operator Group Type Longin Are Allowed To Edit Sale Discount." & vbCr & "If LockSaleDiscount=3 Then Manager And Operator Group Type Longin Are Not Allowed To Edit Sale Discount."
    End Sub
    Private Sub ChkAutoSchemeSaleFrom_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Label5.Text = "Auto Scheme From Sale :" & vbCr & "If AutoSchemeSaleFrom=1 Then Scheme Will Be Searched And Taken Lastest Scheme From Invoices (e.g. From Purchase Or Opening Product Stock Or Transferin)." & vbCr & "If Value Of AutoSchemeSaleFrom=2 Then Scheme Will Be Searched In Scheme For Product."
    End Sub
    Private Sub ChkAllowSplCharInSeries_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkAllowSplCharInSeries.Enter
        On Error Resume Next
        Label5.Text = "Allow Use Special Character In Bill Series :" & vbCr & "If AllowSplCharInSeries=0 Then It Will Not Take Special Character Dash(-)  In Bill Series Entry." & vbCr & "If Value Of AllowSplCharInSeries=1 Then It Will Take Special Character Dash(-) In Bill Series Entry."
    End Sub
    ''' <summary>
    ''' Selects the whole combo text before updating the help, so the first keystroke replaces the
    ''' stored code instead of adding to it. This matters here because the setting has three
    ''' distinct values.
    ''' </summary>
    Private Sub CmbCompareMrpNetRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbCompareMrpNetRate.Enter
        On Error Resume Next

        CmbCompareMrpNetRate.SelectAll()
        Label5.Text = "Compare Mrp NetRate :" & vbCr & "If CompareMrpNetRate=0 Then It Will Work As Usual." & vbCr & "If Value Of CompareMrpNetRate=1 Then It Will Alert If Mrp < Netrate With Yes Not Option. If User Press Yes Then It Will Continue Else It Will Stop Work And Set Focus On Rate Box." & vbCr & "If Value Of CompareMrpNetRate=2 Then It Will Alert If Mrp<Netrate And Stock The Work Until Netrate Become Less To Mrp."
    End Sub
    Private Sub ChkCreateProdIfNotExist_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkCreateProdIfNotExist.Enter
        On Error Resume Next
        Label5.Text = "Create Product If Not Exist Barcode :" & vbCr & "If CreateProdIfNotExist=0 Or Record Not Found Then It Will Not Auto Show Product Creation Box. Product Not Present In Barcode Scan In Purchase Entry." & vbCr & "If Value Of CreateProdIfNotExist=1 Then It Will Auto Show Product Creation Box.Product Not Present In Barcode Scan In Purchase Entry."
    End Sub
    Private Sub ChkSaleShowPurchaseRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSaleShowPurchaseRate.Enter
        On Error Resume Next
        Label5.Text = "Show Purchase Rate In Batch Selection Grid :" & vbCr & "If You Uncheck The Checkbox Then Purchase Rate Will Not Show In  Batch Selection Grid In Sale Entry." & vbCr & "If You Check True The Checkbox Then Purchase Rate Will Show In  Batch Selection Grid In Sale Entry."
    End Sub
    Private Sub ChkSaleShowNetRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSaleShowNetRate.Enter
        On Error Resume Next
        Label5.Text = "Show Net Rate In Batch Selection Grid :" & vbCr & "If You Uncheck The Checkbox Then Net Rate Will Not Show In Batch Selection Grid In Sale Entry." & vbCr & "If You Check True The Checkbox Then Net Rate Will Show In  Batch Selection Grid In Sale Entry."
    End Sub
    Private Sub ChkBatchWiseTaxplan_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBatchWiseTaxplan.Enter
        On Error Resume Next
        Label5.Text = "Batch Wise Taxplan :" & vbCr & "If BatchWiseTaxplan=0 Then It Will Not Be Use With Tax Plan According To Batch Selection." & vbCr & "If Value Of BatchWiseTaxplan=1 Then It Will Be Use With Tax Plan According To Batch Selection."
    End Sub
    Private Sub ChkGroupWiseGross_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkGroupWiseGross.Enter
        On Error Resume Next
        Label5.Text = "Group Wise Gross :" & vbCr & "If GroupWiseGross=0 Then It Will Not Work." & vbCr & "If Value Of GroupWiseGross=1 Then It Will Check Product Group By Amount Limitation According To Invoice Wise, Day Wise And Month Wise."
    End Sub
    Private Sub ChkMonthWiseQty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMonthWiseQty.Enter
        On Error Resume Next
        Label5.Text = "Month Wise Qty :" & vbCr & "If MonthWiseQty=0 Then It Will Not Work." & vbCr & "If Value Of MonthWiseQty=1 Then It Will Check Quantity Limit Of Sale For A Product For Selected Party." & vbCr & "There Are Three Types Of Checking E.G. Inv Wise, Day Wise And Month Wise." & vbCr & "If User Try To Sale More The Limit Of Quantity Of The Product Then It Will Not Allowed For Access Sale Of Product Quantity (In Sale And Tout)." & vbCr & "In Case Of Packing Slip, It Will Check In Sale And Tout Table's Quantity."
    End Sub
    Private Sub ChkNotStopOnInvDate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNotStopOnInvDate.Enter
        On Error Resume Next
        Label5.Text = "Not Stop On InvDate :" & vbCr & "If NotStopOnInvDate=0 Then Cursor Will Be Stop On InvDate Object In Sale/Tout/Pack Entry." & vbCr & "If Value Of NotStopOnInvDate=1 Then Cursor Will Not Be Stop On InvDate Object In Sale/Tout/Pack Entry."
    End Sub
    Private Sub ChkSetfocusoninvno_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSetfocusoninvno.Enter
        On Error Resume Next
        Label5.Text = "Set Focus On Invno :" & vbCr & "If SetFocusOnInvno= False The CheckBox Then Cursor Will Not Focus On Sale Invoice." & vbCr & "If SetFocusOnInvno= False The CheckBox Then Cursor Will  Focus On Sale Invoice."
    End Sub
    ''' <summary>
    ''' Key presses in _cmbDistLock_0 go to KeyF, the same routine used by the other settings
    ''' controls in this class, so keyboard handling is shared.
    ''' </summary>
    Private Sub _cmbDistLock_0_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _cmbDistLock_0.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub
    ''' <summary>
    ''' Like the other multi-value combos, this one selects its text on entry so that a typed lock
    ''' code overwrites the old one. The help lists each lock value the setting can take.
    ''' </summary>
    Private Sub _cmbDistLock_0_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmbDistLock_0.Enter
        On Error Resume Next
        _cmbDistLock_0.SelectAll()
        Label5.Text = "Party Bill Lock :" & vbCr & "If DistLock=1 Then Credit Limit Will Not Check With Party." & vbCr & "If Value Of DistLock=2 Then It Will Show Message Credit Limit Of The Party Has Been Exceeded. Please Check It." & vbCr & "If Value Of DistLock=3 Then It Will Show Message Credit Limit Of The Party Has Been Exceeded. It Has Been Locked." & vbCr & "If Value Of DistLock=6 Then It Will Show Message Credit Limit Of The Party Has Been Exceeded. It Has Been Locked."
    End Sub
    Private Sub ChkBlockInvoiceIfNoVatFound_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBlockInvoiceIfNoVatFound.Enter
        On Error Resume Next
        Label5.Text = "Block Invoice If No Vat Found :" & vbCr & "If BlockInvoiceIfNoVatFound=0 Then It Will Not Work." & vbCr & "If Value Of BlockInvoiceIfNoVatFound=1 Then If Invoice Type Is Tax Invoice Of Selected Bill Series And Party Has No Tinvat No Then User Are Not Allowed To Make Invoice."
    End Sub
    Private Sub ChkShowAllOrderInSale_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkShowAllOrderInSale.Enter
        On Error Resume Next
        Label5.Text = "Show All Order In Sale :" & vbCr & "If ShowAllOrderInSale=0 Then It Will Work As It Is (Only Un-Converted Order In Will Be Displayed)." & vbCr & "If Value Of ShowAllOrderInSale=1 Then All The Order In List Will Be Displayed To Covert Even After They Are Converted Or Not."
    End Sub
    Private Sub ChkSaleShowPartyMessage_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSaleShowPartyMessage.Enter
        On Error Resume Next
        Label5.Text = "Sale Show Party Message :" & vbCr & "If SaleShowPartyMessage=0 Then Message Setted For The Party Will Not Be Displayed." & vbCr & "If Value Of SaleShowPartyMessage=1 Then Message Setted For The Party Will Be Displayed."
    End Sub
    ''' <summary>
    ''' Selects the text on entry because the setting takes one of several numeric codes. Typing a
    ''' single digit then replaces the previous choice outright.
    ''' </summary>
    Private Sub CmbShowPendingOrder_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbShowPendingOrder.Enter
        On Error Resume Next
        CmbShowPendingOrder.SelectAll()
        Label5.Text = "Show Pending Order In Sale :" & vbCr & "If ShowPendingOrder=0 Then No Task Will Be Executed." & vbCr & "If Value Of  ShowPendingOrder=1 Then It Will Show Only Pending Order." & vbCr & "If Value Of  ShowPendingOrder=2 Then It Will Show Only Pending Packing Slip." & vbCr & "If Value Of  ShowPendingOrder=3 Then It Will Show Both Pending Order And Packing Slip." & vbCr & "Note : In Both Case First Figure Is Order And Second Figure Is Pending Packing Slip. If User Click Any Of Them, Respective Dialog Will Be Appear Like F9 Or F12."
    End Sub
    ''' <summary>
    ''' Same pattern as the other multi-value combos: select all, then rewrite the shared help panel
    ''' with the meaning of each allowed value.
    ''' </summary>
    Private Sub cmbSaleFormStyle_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSaleFormStyle.Enter
        On Error Resume Next
        cmbSaleFormStyle.SelectAll()
        Label5.Text = "Sale Form Style :" & vbCr & "If SaleFormStyle=0 Then It Will Show Only Sale Entry." & vbCr & "If Value Of SaleFormStyle=1 Then It Will Show Only Quick Sale Entry." & vbCr & "If Value Of SaleFormStyle=2 Then It Will Show Both Classic Sale Entry And New Quick Sale Entry."
    End Sub
    Private Sub ChkNoMissingInvonClient_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNoMissingInvonClient.Enter
        On Error Resume Next
        Label5.Text = "No Missing Invoice On Client :" & vbCr & "If NoMissingInvonClient=0 Then It Will Not Work." & vbCr & "If Value Of NoMissingInvonClient=1 And Pms Running On Client  Then No Missing Invoices Will Be Chekced For Sale Entry."
    End Sub
    Private Sub ChkRaiseJournalInSale_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRaiseJournalInSale.Enter
        On Error Resume Next
        Label5.Text = "Raise Journal In Sale :" & vbCr & "If RaiseJournalInSale=0 Then It Will Not Work." & vbCr & "If  Value Of RaiseJournalInSale=0 Then It Will Take Refund Amount If Return Amount Is Greater  Than The Invoice Amount And This Refund Amount Will Be Added In New Journal."
    End Sub
    ''' <summary>
    ''' Besides selecting its text and showing help, this box is filled with lime while it is being
    ''' entered. TxtFrequentMenuMax below uses the same colour to mark the active entry field.
    ''' </summary>
    Private Sub txtOprParty_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOprParty.Enter
        On Error Resume Next
        txtOprParty.SelectAll()

        txtOprParty.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Operator With Party :" & vbCr & "If OprParty=0/1 And Fieldvalue2 =[Party Code Separated By Comma In Parameter2 Table] Then It Will Show Only Those Party In Sale Entry For Logged In User Which Are Seted In Parameter2 Table." & vbCr & "Note: To Set More Than One Party For Logged In User, Do The Same In Next Record."
    End Sub

    Private Sub ChkShowPendingQuotation_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkShowPendingQuotation.Enter
        On Error Resume Next
        Label5.Text = "Show Pending Quotation :" & vbCr & "If ShowPendingQuotation=0 Then It Will Not Be Shown." & vbCr & "If Value Of ShowPendingQuotation=1 Then It Will Show Pending Quotation Count."
    End Sub
    Private Sub ChkShowPackinSaleCtrlE_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkShowPackinSaleCtrlE.Enter
        On Error Resume Next
        Label5.Text = "Show Pack in Sale Whit Ctrl+E :" & vbCr & "If ShowPackinSaleCtrlE=0 Then It Will Work As Usual (Will Show Only Sale And Transferout Details Only)." & vbCr & "If Value Of ShowPackinSaleCtrlE=1 Then It Will Show Sale/Transferout With Packing Slip Details."
    End Sub
    Private Sub ChkShowOrdShift_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkShowOrdShift.Enter
        On Error Resume Next
        Label5.Text = "Show Order Shift :" & vbCr & "If ShowOrdShift=0 Then It Will Not Work." & vbCr & "If Value Of ShowOrdShift=1 Then A Option Near To Address Will Display To Set Morning Or Evening."
    End Sub
    ''' <summary>
    ''' Selects the text so that a newly typed code replaces the old one. The help lists each value
    ''' this combo accepts, with a note on what the feature shows.
    ''' </summary>
    Private Sub CmbLastInvGross_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbLastInvGross.Enter
        On Error Resume Next
        CmbLastInvGross.SelectAll()
        Label5.Text = "Last Invoice Gross In Sale :" & vbCr & "If LastInvGross=0 Then It Will Not Work." & vbCr & "If Value Of LastInvGross=1 Then Only Last 3 Invoice Details Will Be Displayed Without Any Conditions." & vbCr & "If Value Of LastInvGross=2 Then Last Invoice Of Current Login User (If User Is Salesperson) Will Be Displayed." & vbCr & "Note : To Show Just Last Invoices List With Invno, Gross, Party And Mobile No. While Showing This Feature, No Other Work Will Be Disturbed By Program"
    End Sub

    ''' <summary>
    ''' Follows the combo pattern of select-all plus help text. The last help line says where the
    ''' limit used by this setting is read from.
    ''' </summary>
    Private Sub CmbUseMonthlyGross_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbUseMonthlyGross.Enter
        On Error Resume Next
        CmbUseMonthlyGross.SelectAll()
        Label5.Text = "Use Monthly Gross :" & vbCr & "If UseMonthlyGross=0 Or Record Not Found Then Gross Value will Never Validate." & vbCr & "If Value Of UseMonthlyGross=1 Then it will show only Alert Message (Gross Limit Exceeded in Current Month)." & vbCr & "If Value Of UseMonthlyGross=2 Then it will alert and will Restrict User Not to Make Bill (If Invoice Gross Exceeded from Monthly Gross Limit)." & vbCr & "(Validation Of Monthly Gross Limit Value is being taken from Party Table Of Credit Limit)"
    End Sub

    ''' <summary>
    ''' This text box only updates the help on entry. It neither selects its text nor changes
    ''' colour.
    ''' </summary>
    Private Sub TxtCustInfo_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtCustInfo.Enter
        On Error Resume Next
        Label5.Text = "Customer Inforamation :" & vbCr & "If CustInfo=[1,1,1 In Enter Fieldvalue2] Then It Will Show The Lifting Facility In Sale Entry."
    End Sub
    ''' <summary>
    ''' Selects the combo text on entry. The help explains, for each value, how strictly a blank HSN
    ''' code is treated.
    ''' </summary>
    Private Sub CmbAskForEmptyHSN_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbAskForEmptyHSN.Enter
        On Error Resume Next
        CmbAskForEmptyHSN.SelectAll()
        Label5.Text = "Allow The Program Open With Blank HSN :" & vbCr & "If AskForEmptyHSN=0 Then Not Check HSN Code While Adding Product For Sale." & vbCr & " If Value Of AskForEmptyHSN=1 Then it will alert only for Blank hsn code." & vbCr & "If  Value Of AskForEmptyHSN=2 Then It Will Get Confirm From User End Whether To Continue Or Not." & vbCr & "If Value Of AskForEmptyHSN=3 Then It Will Stop Work For Current Product If HSN Code Not Found."
    End Sub

    Private Sub ChkSaleMrpStop_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSaleMrpStop.Enter
        On Error Resume Next
        Label5.Text = "Sale Mrp Stop :" & vbCr & "If SaleMrpStop=0 Then Cursor Will Not Stop On Mrp In Sale." & vbCr & "If Value Of SaleMrpStop=1 Then Cursor Will Stop On Mrp In Sale."
    End Sub
    ''' <summary>
    ''' Selects the text so that one typed digit replaces the stored choice. The help describes what
    ''' each value updates.
    ''' </summary>
    Private Sub CmbSaleAutoUpdateRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSaleAutoUpdateRate.Enter
        On Error Resume Next
        CmbSaleAutoUpdateRate.SelectAll()
        Label5.Text = "Sale Auto Update Rate :" & vbCr & "If SaleAutoUpdateRate=0 Or Record Not Found Then It Will Not Update Rate With Particular Batch From Sale Entry." & vbCr & "If Value Of SaleAutoUpdateRate=1 Then It Will Update Sale Rate, Mrp Rate, NetRate, TradeRate, PurchaseRate With Particular Batch By Pressing Ctrl+W On Rate And Mrp Object From Sale Entry." & vbCr & "If Value Of SaleAutoUpdateRate=2 Then It Will Update Rate Only Product Master." & vbCr & "If Value Of SaleAutoUpdateRate=3 then It Will Update Rate With Stock,Opening Stock And Product Master."
    End Sub
    Private Sub ChkAutoShowPrdetailsOnRate_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles ChkAutoShowPrdetailsOnRate.Enter
        On Error Resume Next
        Label5.Text = "Auto Show Product Details On Rate :" & vbCr & "If AutoShowPrdetailsOnRateSale=0 Then It Will Not Show Auto Party Product Wise Details as Focus Seted On Rate Box." & vbCr & "If Value Of AutoShowPrdetailsOnRateSale=1 Then  Show Auto Party Product Wise Details as Focus Seted On Rate Box."
    End Sub
    Private Sub ChkBaseRateOnTaxChange_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBaseRateOnTaxChange.Enter
        On Error Resume Next
        Label5.Text = "Base Rate On Tax Change :" & vbCr & "If BaseRateOnTaxChange=0 Then If You Make Sale Plan On Sale Rate To Set Tax Then User Changes the Tax Manualy But Base Amount Does Not Change." & vbCr & "If Value Of BaseRateOnTaxChange=1 Then If You Make Sale Plan On Sale Rate To Set Tax Then User Changes the Tax Manually But Base Amount Will Be Change."
    End Sub
    Private Sub ChkStopOnDiscount_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkStopOnDiscount.Enter
        On Error Resume Next
        Label5.Text = "Stop On Discount :" & vbCr & "If StopOnDiscount=0 Then Cursor Will Not Stop On Discount% Object." & vbCr & "If Value Of StopOnDiscount=1 Then Cursor Will  Stop On Discount% Object."
    End Sub
    Private Sub ChkStopOnSaleAmount_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkStopOnSaleAmount.Enter
        On Error Resume Next
        Label5.Text = "Stop On Sale Amount :" & vbCr & "If StopOnSaleAmount=0 Then Cursor Will Not Stop On Amount Object." & vbCr & "If Value Of StopOnSaleAmount=1 Then Cursor Will Stop On Amount Object And This Has Been Enabled To Auto Generate Rate If User Enter Only Quantity And Amount Sale Form."
    End Sub
    Private Sub ChkBatchToPrintMDisc_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkBatchToPrintMDisc.Enter
        On Error Resume Next
        Label5.Text = "Batch To Print Mdiscount :" & vbCr & "If BatchToPrintMDisc=0 Then Batchtoprint2 Option Will Not Be Displayed." & vbCr & "If Values BatchToPrintMDisc=1 Then Batchtoprint2 Option Will Be Displayed."
    End Sub
    Private Sub ChkLessExciseForDis_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkLessExciseForDis.Enter
        On Error Resume Next
        Label5.Text = "Less Excise For Discount :" & vbCr & "If LessExciseForDis=0 Then This Facility Will Be Disabled." & vbCr & "If Value Of LessExciseForDis=1 Then Less  Excise For Discount Option Will Be Enabled."
    End Sub
    Private Sub ChkStopOnRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkStopOnRate.Enter
        On Error Resume Next
        Label5.Text = "Stop On Rate For Sale :" & vbCr & "If StopOnRate=0 Then Cursor Will Not Stop On Sale Rate In Sale." & vbCr & "If Value Of StopOnRate=1 Then Cursor Will Stop On Sale Rate In Sale."
    End Sub
    Private Sub ChkMargineOnSaleValue_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkMargineOnSaleValue.Enter
        On Error Resume Next
        Label5.Text = "Show Margine On Sale Value In Sale :" & vbCr & "If MargineOnSaleValue=0 Then Sale Margin Information Will Be Displayed." & vbCr & "If Value Of MargineOnSaleValue=1 Then Sale Margin Will Be Displayed After Saleamount-Purchaseamount."
    End Sub
    ''' <summary>
    ''' Unlike most combos here, this handler does not call SelectAll. It only rewrites the help
    ''' text and leaves the text selection as the control sets it.
    ''' </summary>
    Private Sub CmbSaleMrpLock_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSaleMrpLock.Enter
        On Error Resume Next
        Label5.Text = "Sale Mrp Lock :" & vbCr & "If SaleMrpLock=0 Then Mrp Will Work As Usual." & vbCr & "If Value Of SaleMrpLock=1 Then Mrp Will Be Locked For Manager And Operator Type User." & vbCr & "If Value Of SaleMrpLock=2 Then  Mrp Will Be Locked For All Type."
    End Sub
    ''' <summary>
    ''' Selects the text on entry and shows help covering each source the setting can draw return
    ''' information from.
    ''' </summary>
    Private Sub CmbShowCreditProd_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbShowCreditProd.Enter
        On Error Resume Next
        CmbShowCreditProd.SelectAll()
        Label5.Text = "Show Credit Product In Sale :" & vbCr & "If ShowCreditProd=0 Then It Will Not Work." & vbCr & "If Value Of ShowCreditProd=1 Then It Will Show Return Information From Salereturn (F5)." & vbCr & "If Value Of ShowCreditProd=2 Then It Will Show Information From Credit Note." & vbCr & "If Value Of ShowCreditProd=3 Then It Will Show Information From Salesreturn (F5) And Credit Note." & vbCr & "If Value Of  ShowCreditProd=4 Then It Will Show Information From Replace In."
    End Sub
    ''' <summary>
    ''' Binds through the WithEvents field at the top of this class. The help shown here is for the
    ''' sale-rate lock, which is separate from the party bill lock described by _cmbDistLock_0.
    ''' </summary>
    Private Sub _cmbDistLock_3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmbDistLock_3.Enter
        On Error Resume Next
        _cmbDistLock_3.SelectAll()
        Label5.Text = "Lock Sale Rate :" & vbCr & "If LockSaleRate=0 Then Sale Rate Will Not Lock Of  Sale Entry." & vbCr & "If LockSaleRate=2 Then Sale Rate Will Lock With Modify Sale Entry." & vbCr & "If LockSaleRate=3 Then Not Any User Are Allowed Alter SaleRate Which Login Group Is Manager or Operator."
    End Sub
    Private Sub ChkStoponBatchToPrint_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkStoponBatchToPrint.Enter
        On Error Resume Next
        Label5.Text = "Stop On Batch To Print :" & vbCr & "If StopOnBatchToPrint= False The CheckBox Then Cursor Will Not Focus On Batch To Print Object." & vbCr & "If StopOnBatchToPrint= True The CheckBox Then Cursor Will Focus On Batch To Print Object."
    End Sub
    Private Sub ChkNoFreeIfSchemeDelete_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkNoFreeIfSchemeDelete.Enter
        On Error Resume Next
        Label5.Text = "No Free If Scheme Delete :" & vbCr & "If NoFreeIfSchemeDelete=0 Then The Free Quantity Will Be Given ( In Free Text Box) After Deleting The Scheme (In Scheme Text Box e.g. 10+1, 5+1 like). If User Do Not Delete/Omit The Scheme From The Scheme Text Box Then No Action Will Be Taken Place, Means Any Action Will Be Ignore And Scheme Will Not Work." & vbCr & "If Value Of NoFreeIfSchemeDelete=1 Then The Free Quantity Will Not Be Given ( In Free Text Box) After Deleting The Scheme (in Scheme Text Box e.g. 10+1, 5+1 like). If User Do Not Delete/Omit The Scheme From The Scheme Text Box Then No Action Will Be Taken Place, Means Any Action Will Be Ignore And Scheme Will Work."
    End Sub
    Private Sub chkVPurNet_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVPurNet.Enter
        On Error Resume Next
        Label5.Text = "Show Purchase Net in VVI Option :" & vbCr & "If VviPurchaseNet=False The CheckBox Then It Will Not Show Purchase Net On VVI Dialog." & vbCr & "If VviPurchaseNet=True The CheckBox Then It Will Show Purchase Net On VVI Dialog."
    End Sub
    ''' <summary>
    ''' Selects the contents and fills the box with lime on entry. TxtFrequentMenuMax_Leave sets the
    ''' colour back to white, so the highlight lasts only while the box has focus.
    ''' </summary>
    Private Sub TxtFrequentMenuMax_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFrequentMenuMax.Enter
        On Error Resume Next
        TxtFrequentMenuMax.SelectAll()

        TxtFrequentMenuMax.BackColor = System.Drawing.Color.Lime
        Label5.Text = "Maximum List Of Items In Frequent Menu :" & vbCr & "If FrequentMenuMax=0/1 Then It Will Show Frequent Menu On Mdi Form And Value Of  Fieldvalue2 Uses For Maximum Limitation Of Frequent Menu To Show." & vbCr & "By Default  10 Frequent Menu Will Show If Fieldvalue2 Is 0(Zero)."
    End Sub

    ''' <summary>
    ''' KeyPress goes to KeyF, and the KeyDown handler below goes to Keyb. CmbMultiDiscount,
    ''' ChkUsePartydetail, ChkHideInvTime and CmbDefaultCashcredit follow the same pairing, so
    ''' keyboard behaviour on all of them passes through these two routines.
    ''' </summary>
    Private Sub TxtFrequentMenuMax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtFrequentMenuMax.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    ''' <summary>
    ''' KeyDown is routed to Keyb, the partner of the KeyF call in the KeyPress handler above.
    ''' </summary>
    Private Sub TxtFrequentMenuMax_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtFrequentMenuMax.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Pairs with the Enter handler. Resetting to white here means only the focused box carries the
    ''' lime highlight.
    ''' </summary>
    Private Sub TxtFrequentMenuMax_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtFrequentMenuMax.Leave
        On Error Resume Next
        TxtFrequentMenuMax.BackColor = System.Drawing.Color.White
    End Sub
    ''' <summary>
    ''' Selects the combo text before showing help, so choosing by typing replaces the whole
    ''' caption. This matters because CmbMultiDiscount_Validating accepts only whole captions.
    ''' </summary>
    Private Sub CmbMultiDiscount_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbMultiDiscount.Enter
        On Error Resume Next
        CmbMultiDiscount.SelectAll()
        Label5.Text = "Multi Discount" & vbCr & "(1)Multi Discount: OFF:- Multi Discount box will not show." & vbCr & "(2)Multi Discount: ON (2 Disc):-Multi Discount will be open Two text Box." & vbCr & "(3)Multi Discount: ON (3 Disc):-Multi Discount will be open Three text Box." & vbCr & "(4)Multi Discount: ON (4 Disc):-Multi Discount will be open Four text Box."
    End Sub
    ''' <summary>
    ''' Same KeyF routing as the other settings controls. It runs before the Validating check that
    ''' decides whether focus may leave.
    ''' </summary>
    Private Sub CmbMultiDiscount_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbMultiDiscount.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub CmbMultiDiscount_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbMultiDiscount.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    ''' <summary>
    ''' Accepts only four captions. The combo text is upper-cased and compared with upper-case
    ''' literals, so "Use 2 Discount" passes as "USE 2 DISCOUNT". Unlike _txtCommon_0_Validating,
    ''' empty text is not accepted, so an empty combo keeps focus until one of the four is chosen.
    ''' Any caption added to this combo must also be added here, or selecting it will trap focus.
    ''' </summary>
    Private Sub CmbMultiDiscount_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CmbMultiDiscount.Validating
        On Error Resume Next
        If UCase(CmbMultiDiscount.Text) = "NO ACTIVATION" Then
            Exit Sub
        End If
        If UCase(CmbMultiDiscount.Text) = "USE 2 DISCOUNT" Then
            Exit Sub
        End If
        If UCase(CmbMultiDiscount.Text) = "USE 3 DISCOUNT" Then
            Exit Sub
        End If
        If UCase(CmbMultiDiscount.Text) = "USE 4 DISCOUNT" Then
            Exit Sub
        End If
        ' Reached when no caption matched, including empty or space-only text. Cancelling keeps
        ' focus on the combo.
        e.Cancel = True
    End Sub
    ''' <summary>
    ''' Help for the party-detail setting. The rule is stated as "greater than 0", so any positive
    ''' value counts as on.
    ''' </summary>
    Private Sub ChkUsePartydetail_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkUsePartydetail.Enter
        On Error Resume Next
        Label5.Text = "USE PARTY DETAIL:->" & vbCr & "IF VALUE IS GREATER THAN 0 THEN TAXES AND OTHER DETAILS OF PARTY WILL BE TAKEN FROM PARTY DETAIL."
    End Sub
    ''' <summary>
    ''' Routes through KeyF like the other settings controls, keeping Enter and key behaviour the
    ''' same for this check box.
    ''' </summary>
    Private Sub ChkUsePartydetail_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkUsePartydetail.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkUsePartydetail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkUsePartydetail.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' ChkHideInvTime gets the same KeyF and Keyb pair as the other settings controls. Its Enter
    ''' handler above supplies the help text.
    ''' </summary>
    Private Sub ChkHideInvTime_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkHideInvTime.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub ChkHideInvTime_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ChkHideInvTime.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' CmbDefaultCashcredit shares the common key routing. Unlike most combos here, its Enter
    ''' handler above does not select its text.
    ''' </summary>
    Private Sub CmbDefaultCashcredit_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CmbDefaultCashcredit.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

    Private Sub CmbDefaultCashcredit_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CmbDefaultCashcredit.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub
    ''' <summary>
    ''' Only KeyPress is routed for ChkOpenOrderIfStockNill in this class, and it goes to KeyF like
    ''' the other settings controls.
    ''' </summary>
    Private Sub ChkOpenOrderIfStockNill_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ChkOpenOrderIfStockNill.KeyPress
        On Error Resume Next
        KeyF(e)
    End Sub

End Class
