' Handles the sale invoice form's grid double-clicks, its activation and its keyboard shortcuts.
' Double-clicking the invoice grid opens a past invoice, copies its items or opens it in a new MDI
' child window, depending on the button chosen and on UseMultiWindow. The item grid pulls a
' party's pending orders or packs into ListGrid. Activation resets per-entry flags unless a
' floating report is in use. Function keys call shared helpers with this form, ListGrid and
' frmSaleF5 for returns, margins, currency and template import, and every key release rechecks the
' product selection.
Imports System.IO
Imports System.Runtime.InteropServices

Imports System.Windows.Forms
Imports System.Text
Imports pmsCommonNet4v2
Imports ELDETRO.ModuleCtrl_Sk_Security
Imports ELDETRO.ModSk
Imports ELDETRO.mdlSale
Imports ELDETRO.K_Mod_OPT_GROUP_FUNCTION
Imports ELDETRO.New_Mod_F_KEY_DIS_TAX
Imports ELDETRO.ModuleCtrl_SK_ModGrid
Imports ELDETRO.ModuleCtrl_Mod_Invoice
Imports ELDETRO.Invoice_Module
Imports ELDETRO.Mod_Invoice_Edit
Imports ELDETRO.ModuleCtrl_sk_Edit



Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Receives the value returned by Sk_GetPartyOrderDetail_100710_Grid when an item-grid cell
    ''' containing "ORD" is double-clicked.
    ''' </summary>
    Public WithEvents TextOrd As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Passed to pmsShowCurrencyBox when Alt+F3 opens the currency box.
    ''' </summary>
    Public WithEvents txtMobileNo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Brought to the front on F4, but only when it is already visible and Frame2 was hidden.
    ''' </summary>
    Public WithEvents PmsSaleQuantityF2F3 As pmsSaleQuantityF2F3Detail

    Private Sub FLX1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FLX1.DblClick
        ' Resume Next lets any failing step, such as a cast on an empty cell, be skipped while the
        ' handler keeps going.
        On Error Resume Next
        ' The FLX1 grids share this handler, and the index decides the branch: 0 is invoices, 1 is
        ' invoice items, 5 is vouchers.
        Dim index As Short = FLX1.GetIndex(eventSender)
        'INV GRID PAGE => FILL ITEMS IN DISTRIBUTION AS PER SELECTION
        Dim varCurrRow As Short, varAllPos As Short
        Dim strRefMsg As String
        Dim varSaleForm As Object
        Dim varPurType As Integer
        'msg on top parameters
        Dim varMsgBoxStyle As AS_mdlCustomMsgBox.enmMsgBoxImage
        Dim varMsgBoxModality As AS_mdlCustomMsgBox.enmMsgBoxType
        Dim varMsgBoxPrompt As String
        Dim varMsgButtonCount As Short
        Dim varMsgButtonNames As String
        Dim varUserChoice As Short, varMsgReturnText As String
        'msg on top parameters
        If index = 0 Then 'invoice grid
            ' GRID INVOICE FLEX ON DOUBLE CLICK
            varCurrRow = FLX1(0).Row 'CURRENT ROW IN GRID
            ' A row with no invoice number in column 0 offers nothing to open or import.
            If FLX1(0).TextMatrix(varCurrRow, 0).Trim = "" Then Exit Sub 'IF FIRST COLUMN OF INV NO IS EMPTY THEN EXIT

            ' Single-window mode shows three buttons, so choice 1 is open, 2 is add all items and
            ' 3 is close.
            If UseMultiWindow = False Then
                strRefMsg = "What do you want to do with INV NO: " & FLX1(0).TextMatrix(varCurrRow, 0) & " ? " & vbNewLine _
                        & "1. Click OPEN to view/Edit." & vbNewLine _
                        & "2. Click ADD ALL ITEMS to import all products." & vbNewLine _
                        & "3. Click CLOSE to cancel operation."

                varMsgButtonNames = "OPEN,ADD ALL ITEMS,CLOSE"
                varMsgBoxStyle = enmMsgBoxImage.MsgInformation
                varMsgBoxModality = enmMsgBoxType.MsgOnTop
                varMsgBoxPrompt = ""
                varMsgButtonCount = 1
                varMsgReturnText = ""
                varUserChoice = AS_ShowCustomeMsgBox_150711(strRefMsg, varMsgButtonNames, varMsgBoxStyle, varMsgBoxModality, varMsgBoxPrompt, varMsgButtonCount, varMsgReturnText)
            Else
                ' Multi-window mode shows four buttons: 1 open, 2 add all items, 3 open in new, 4
                ' close.
                strRefMsg = "What do you want to do with INV NO: " & FLX1(0).TextMatrix(varCurrRow, 0) & " ? " & vbNewLine _
                       & "1. CLICK OPEN to view/Edit." & vbNewLine _
                       & "2. Click ADD ALL ITEMS to view in new window." & vbNewLine _
                       & "3. Click OPEN IN NEW to view in new window." & vbNewLine _
                       & "4. Click CLOSE to cancel operation"
                '4 button option

                varMsgReturnText = "OPEN,ADD ALL ITEMS,OPEN IN NEW,CLOSE"
                varMsgBoxStyle = enmMsgBoxImage.MsgInformation
                varMsgBoxModality = enmMsgBoxType.MsgOnTop
                varMsgBoxPrompt = ""
                varMsgButtonCount = 1
                varMsgButtonNames = ""
                ' In this branch the captions travel in varMsgReturnText as the second argument,
                ' so the returned number follows the four-caption order.
                varUserChoice = AS_ShowCustomeMsgBox_150711(strRefMsg, varMsgReturnText, varMsgBoxStyle, varMsgBoxModality, varMsgBoxPrompt, varMsgButtonCount, varMsgButtonNames)
                'customized design msg box
            End If

            ' The close button's number depends on the mode, so cancellation is checked separately
            ' for each layout.
            If UseMultiWindow = False Then
                If varUserChoice = 3 Then
                    Exit Sub
                End If
            Else
                If varUserChoice = 4 Then
                    Exit Sub
                End If
            End If

            If varUserChoice = 1 Then 'IF OPEN

                ' Opening another invoice discards unsaved rows, so the user confirms only when
                ' ListGrid already holds items.
                If ListGrid.Rows > 0 Then
                    strRefMsg = "Item found in current invoice, It will remove unsaved items from invoice. " & vbCr & "Continue ?"
                    If MsgBox(strRefMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Sale Invoice") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                ' Writing the number into Text5 is what leads the form to the chosen invoice;
                ' focus then moves to product entry.
                Text5.Text = FLX1(0).TextMatrix(varCurrRow, 0) ' SET INVOICE NO FROM FLX1 ARRAY GRID
                TextPrd.Focus()
            End If
            If UseMultiWindow Then 'IN CASE OF OPEN IN NEW
                ' Choice 3 means "open in new" only in multi-window mode, which is why it is
                ' tested inside this branch.
                If varUserChoice = 3 Then 'IF OPEN IN NEW

                    If UseMultiWindow = True Then

                        ' A separate Form3 becomes a child of MDIForm1, leaving the current
                        ' invoice in this window untouched.
                        varSaleForm = New Form3
                        '' SALE FORM LOAD IN MDI PARENT FORM1
                        varSaleForm.MdiParent = pms.MDIForm1
                        ' INVOICE FORM OPEN IN NEW TAB

                    Else
                        strRefMsg = "Item found in current invoice, It will remove unsaved items from invoice. " & vbCr & "Continue ?"
                        If MsgBox(strRefMsg, MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Sale Invoice") = MsgBoxResult.No Then
                            Exit Sub
                        End If
                        varSaleForm = Me
                    End If

                    ' The new form receives sale-menu rights and distribution initialisation
                    ' before its invoice number is set, so the number is written into an
                    ' initialised form.
                    Call PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(pms.MDIForm1.mnusaleent, varSaleForm, 0, 0)
                    varSaleForm.AccessibleDescription = "1"
                    Call DistributionLoad_Init(varSaleForm, 1, pmsFrmDistributionObjectControls)

                    '' set data on new tab form Text

                    varSaleForm.Text5.Text = FLX1(0).TextMatrix(varCurrRow, 0) ' SET INVOICE NO FROM FLX1 ARRAY GRID
                    varSaleForm.TextPrd.Focus()

                End If
            End If
            ' Add all items loads the invoice's items into this form through
            ' asLoadInvoiceFromInvAndTemplatesForSale.
            If varUserChoice = 2 Then
                Dim invno As String
                invno = FLX1(0).TextMatrix(varCurrRow, 0)
                asLoadInvoiceFromInvAndTemplatesForSale(Me, invno, frmSaleF5, pmsFrmTaxDetail_SALE)
                TextPrd.Focus()
            End If
        End If
        If index = 1 Then 'invoice item grid
            Dim DefaultSearchText As String = "" 'for better search text 
            Dim varCurrRow2, varCurrCol2 As Short

            varCurrRow2 = FLX1(1).Row
            varCurrCol2 = FLX1(1).Col
            DefaultSearchText = FLX1(1).TextMatrix(varCurrRow2, varCurrCol2)
            varAllPos = 0
            ' Binary compare makes these searches case-sensitive, so "ord" or "pack" in lower case
            ' matches neither branch.
            varAllPos = InStr(DefaultSearchText, "ALL", CompareMethod.Binary)

            ' ORD is tested first, so a cell containing both "ORD" and "PACK" loads order details.
            If InStr(DefaultSearchText, "ORD", CompareMethod.Binary) > 0 Then
                ' Purchase type is 1 for a cash sale and 2 for anything else, with case and spaces
                ' ignored; for example " cash " gives 1.
                If Combo9.Text.Trim.ToUpper = "CASH" Then
                    varPurType = 1
                Else
                    varPurType = 2
                End If

                TextOrd.Text = Sk_GetPartyOrderDetail_100710_Grid(Me, txtPcode.Text, CDate(Text6.Text), varPurType, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, "SALE", Combo18, 0, Combo25.Text, pmsFrmTaxDetail_SALE, Nothing)
            ElseIf InStr(DefaultSearchText, "PACK", CompareMethod.Binary) > 0 Then
                If Combo9.Text.Trim.ToUpper = "CASH" Then
                    varPurType = 1
                Else
                    varPurType = 2
                End If
                ' The pack loader takes the party code derived from TextParty's text and the date
                ' re-formatted as dd/MM/yyyy, whereas the order loader takes txtPcode and a Date
                ' value.
                P_GetPartyPackDetail_210511_Grid(Me, asGetSalePartyCode(TextParty.Text), Format(CDate(Text6.Text), "dd/MM/yyyy"), varPurType, Text20, Text12, Text40, Text4, Text52, Text14, ListGrid, ConvGrid, Text5, "SALE", 1, Nothing)
            End If
        End If
        If index = 5 Then 'vouchers grid
            pms.MDIForm1.mnuquotatintosaletout_Click(Nothing, New System.EventArgs)
        End If
    End Sub

    Private Sub Form3_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        ' The error label only resumes, so a failing step here is skipped rather than aborting
        ' activation.
        On Error GoTo ErrHandler

        UpdateCurrencyBoxButtonVisibility()
        EnsureFlotingReportButton()
        ' The floating report button is created and placed before the checks below, so its
        ' visibility and bounds are current.
        PositionFlotingReportButtons()

        Dim mouseOverFloatingButton As Boolean = False
        If Not btnFlotingReport Is Nothing AndAlso btnFlotingReport.Visible Then
            ' True only while the left mouse button is held over the visible floating button, i.e.
            ' activation caused by clicking it.
            mouseOverFloatingButton =
                btnFlotingReport.RectangleToScreen(btnFlotingReport.ClientRectangle).
                Contains(Control.MousePosition) AndAlso
                (Control.MouseButtons And MouseButtons.Left) = MouseButtons.Left
        End If

        ' While a floating report is open, busy or being clicked, the reset below is skipped so
        ' the sale entry keeps its state.
        If flotingReportOpenedByButton OrElse flotingReportButtonBusy OrElse mouseOverFloatingButton Then
            GlobalErrorHandler.LogMessage("Sale activation preserved while floating report is open.", "Form3_Activated", "pmsdistribution.vb")
            Exit Sub
        End If

        Dim lstrActivationTrace As New System.Text.StringBuilder()

        ' After a new party is created from the master, focus returns to the party box, and none
        ' of the flag resets below run.
        If Not String.IsNullOrEmpty(NewPartyNameFromMasterCalling) Then
            TextParty.Focus()
            Exit Sub
        End If
        '*******Key Event Activation
        lstrActivationTrace.Append("1: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)

        ' These per-entry flags are cleared on each activation that passes the checks above;
        ' PartyChBox is also cleared in KeyUp.
        CheckPrBth = 0
        lval = 0
        Check8.Checked = False
        PartyChBox = False

        ' With a default product code configured and both product and Text13 filled, focus jumps
        ' ahead to Text23.
        If Val(Mytable328.Fields("saledefpcode").Value.ToString) > 0 Then
            If TextPrd.Text.Trim <> "" And Text13.Text.Trim <> "" Then
                Text23.Focus()
            End If
        End If

        '' Common - Show Messages on form. Messages to read...
        Dim pmsFormInf As New clsPmsFormInformations
        ' Displays pending delayed-invoice messages each time the form becomes active.
        pmsFormInf.asDelayedInvoiceOnForm()
        '*******Key Event Activation

        lstrActivationTrace.Append("2: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbNewLine)
        Exit Sub
ErrHandler:
        Resume Next
    End Sub

    Private Sub Form3_KeyDown(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Resume Next keeps one failing shortcut from blocking the checks for later keys in the
        ' same press.
        On Error Resume Next
        Dim varProdDisTaxResult As Object
        Dim i As Integer
        '*******F1 Condition
        If (Not EventArgs.Control And (EventArgs.KeyCode = System.Windows.Forms.Keys.F1)) Then
            GlobalHelpLauncher.ShowCurrentHelp(Me)
        End If
        ' Alt+F5 remembers the active control in TempCtrl before showing the product discount and
        ' tax comparison for ListGrid.
        If (EventArgs.Alt And EventArgs.KeyCode = System.Windows.Forms.Keys.F5) Then
            TempCtrl = Me.ActiveControl()
            varProdDisTaxResult = Sk_ShowProdDisTax_Grid(Me, ListGrid)     'F5 comparison from manually entry
        End If

        If EventArgs.KeyCode = System.Windows.Forms.Keys.F5 And EventArgs.Control = False And EventArgs.Alt = False And EventArgs.Shift = False Then
            Dim varF5ReturnAmount As Double = 0
            ' Tabbing out of Text5 first lets the invoice number field finish its own handling
            ' before the return screen opens.
            If Text5.Focused Then System.Windows.Forms.SendKeys.Send("{TAB}") : Application.DoEvents()
            ' The return screen is skipped while getF5ReturnLock contains "SALE", leaving the
            ' returned amount at 0.
            If ModFunctions.getF5ReturnLock.Contains("SALE") = False Then
                varF5ReturnAmount = mdlReturnF5.PmsCallReturnF5(Me, frmSaleF5, Text5.Text, Val(TextParty.AccessibleDescription), "SALE", Combo9.Text.Trim, TextParty.Text.Trim, Command2.Text, Text6.Text, Combo17.Text, txtCommon(5).Text)
            End If
            'modified on 26.02.2016
            Dim varnorMoRe As Integer
            If frmSaleF5.rbmrpmr.Checked = True Then
                varnorMoRe = 1
            Else
                varnorMoRe = 0
            End If

            Dim vartotalsale As Double = 0
            ' Totals column 2 times column 6 over every row, rounding to two decimals at each
            ' step; rows 3×12.50 and 2×4.25 give 37.50 then 46.00.
            For i = 0 To ListGrid.Rows - 1
                vartotalsale = Val(Format(vartotalsale + Val(ListGrid.TextMatrix(i, 2)) * Val(ListGrid.TextMatrix(i, 6)), "########0.00"))
            Next
            ' modified on 26.02.2016
            If frmSaleF5.cbPosting.CheckState <> CheckState.Checked Then ' before 01.06.2016
                Text31.Text = Format((Val(varF5ReturnAmount) * -1), "########0.00")
                ExAText.Text = Sk_ModFooterdetail.Sk_AddSRetToFooterDetailForSale(Sk_FrmFooter, frmSaleF5, 0, varnorMoRe, vartotalsale)
            Else
                Text31.Text = "0.00"
                ExAText.Text = Sk_ModFooterdetail.Sk_AddSRetToFooterDetailForSale(Sk_FrmFooter, frmSaleF5, 1, varnorMoRe, vartotalsale)
            End If
        End If

        '01.06.2016
        If EventArgs.Alt And EventArgs.KeyCode = System.Windows.Forms.Keys.F3 Then
            ' Alt+F3 is left to product entry while TextPrd holds text; this exit also skips the
            ' Button1 step at the end.
            If Me.ActiveControl.Name = "TextPrd" Then
                If TextPrd.Text.Trim.Length > 0 Then
                    Exit Sub
                End If
            End If
            Dim varPmsSkInvoice As New SK_ModInvAmnt
            Dim varXObj As Double
            varXObj = varPmsSkInvoice.pmsShowCurrencyBox(G_Con, Trim(Text5.Text), Val(Text14.Text), Mytable328.Fields("showCurrencyBox").Value, "SALE", varXObj, Val(txtPcode.Text), txtMobileNo.Text, IIf(Command2.Text = "&Accept", True, False), 0, 0, "", False)
        End If
        '01.06.2016



        If EventArgs.KeyCode = System.Windows.Forms.Keys.F8 And EventArgs.Control = False Then
            TempCtrl = Me.ActiveControl()
            ' saleprofitcontrol 1 or 2 allows the margin view for any operator; 5 allows it only
            ' when oprGroup is "admin", and any other value shows nothing.
            If mytable328.Fields("saleprofitcontrol").Value = 1 Or mytable328.Fields("saleprofitcontrol").Value = 2 Then
                MarginOnBill(Me, frmSaleF5) 'F8 comparison
            ElseIf mytable328.Fields("saleprofitcontrol").Value = 5 Then
                If oprGroup = "admin" Then
                    MarginOnBill(Me, frmSaleF5) 'F8 comparison
                End If
            End If
        End If
        ' Ctrl+F8 shows the short margin view under the same rules, then returns focus to the
        ' control saved in TempCtrl.
        If EventArgs.Control And EventArgs.KeyCode = System.Windows.Forms.Keys.F8 Then
            TempCtrl = Me.ActiveControl()
            If mytable328.Fields("saleprofitcontrol").Value = 1 Or mytable328.Fields("saleprofitcontrol").Value = 2 Then
                MarginOnBillShort(Me, frmSaleF5) 'F8 comparison
            ElseIf mytable328.Fields("saleprofitcontrol").Value = 5 Then
                If oprGroup = "admin" Then
                    MarginOnBillShort(Me, frmSaleF5) 'F8 comparison
                End If
            End If
            TempCtrl.Focus()
        End If
        If EventArgs.KeyCode = System.Windows.Forms.Keys.F4 Then
            ' F4 toggles Frame2: when hidden, hot information is loaded and the quantity panel is
            ' raised; when shown, Frame2 is hidden.
            If Frame2.Visible = False Then
                dmLoadHotInformationNow()
                If PmsSaleQuantityF2F3.Visible = True Then
                    PmsSaleQuantityF2F3.BringToFront()  ' f4 key press
                End If
            Else
                If Frame2.Visible = True Then Frame2.Visible = False
            End If
        End If

        Dim fsoFilePath As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObjectClass
        Dim prc As New pmsCommonNet4.pmsProcessClass
        Dim pid As Short
        Dim pmsCommonAppWorkInProgress As Boolean
        Dim fsoOutFile As IWshRuntimeLibrary.FileSystemObject = New IWshRuntimeLibrary.FileSystemObjectClass
        Dim xmldoc As New pmsCommonNet4.xmlUtility
        Dim xmloutputresult As String, xmlppt() As String
        If EventArgs.Control And EventArgs.KeyCode = System.Windows.Forms.Keys.F9 Then
            ' Template import needs pmsCommonApp.exe beside the application and runs only while
            ' Command2 reads "&Accept" and a party is entered.
            If Not fsoFilePath.FileExists(My.Application.Info.DirectoryPath & "\pmsCommonApp.exe") Then fsoFilePath = Nothing : Exit Sub
            If Command2.Text <> "&Accept" Then Exit Sub
            Dim varPtexty As String
            varPtexty = TextParty.Text
            If varPtexty = "" Then Exit Sub

            Dim varPtextLenght As Integer
            Dim varPtextPosition As Integer
            Dim varPtextOrdNo As Integer
            varPtextLenght = Len(varPtexty)
            ' Scans backwards to the last space: "RAM TRADERS 12" gives order number 12 and party
            ' "RAM TRADERS"; with no space, the whole text goes to Val and the party name becomes
            ' empty.
            For varPtextPosition = varPtextLenght To 1 Step -1
                If Mid(varPtexty, varPtextPosition, 1) = " " Then Exit For
            Next
            varPtextOrdNo = Val(Mid(varPtexty, varPtextPosition + 1, Len(varPtexty)))
            varPtexty = Trim(Mid(varPtexty, 1, varPtextPosition))
            'call invoice importing from Invoice Template code
            'begin invoice template call
            Dim xpmsCommonAppArguments As String

            ' The helper receives the INVTEMPLATE command, the party, the order number and the
            ' connection string, all joined with "|PMS|".
            xpmsCommonAppArguments = My.Application.Info.DirectoryPath & "\pmsCommonApp.exe" & " " _
            & ">>INVTEMPLATE" & "|PMS|" & varPtexty & "|PMS|" & CStr(varPtextOrdNo) & "|PMS|" & G_Con.ConnectionString
            ' The form stays disabled while the hidden process runs; the loop pumps messages until
            ' the process ends, then re-enables the form.
            Me.Enabled = False
            pid = Shell(xpmsCommonAppArguments, AppWinStyle.Hide, False, -1)
            Do
                pmsCommonAppWorkInProgress = False
                pmsCommonAppWorkInProgress = prc.CheckIfProcessIsRunning(pid)
                If pmsCommonAppWorkInProgress = True Then
                    Application.DoEvents()
                Else
                    Exit Do
                End If
            Loop

            Me.Enabled = True
            ' The helper reports its result through xmlInvoiceTemplate.xml; without that file or
            ' with an empty result, nothing is loaded.
            If Not fsoOutFile.FileExists(My.Application.Info.DirectoryPath & "\xmlInvoiceTemplate.xml") Then Exit Sub
            prc = Nothing
            'read file
            xmloutputresult = xmldoc.asReadXMLFileForSaleTemplate(My.Application.Info.DirectoryPath & "\xmlInvoiceTemplate.xml")
            xmldoc = Nothing
            'end invoice template call
            If xmloutputresult = "" Then Exit Sub
            xmlppt = Split(xmloutputresult, "|PMS|", , CompareMethod.Binary)
            ' The first field picks the action: INV or TEMPLATE loads the invoice named in field
            ' 1, while ITEMS clears ListGrid and loads items from fields 2 to 6.
            If xmlppt(0) = "INV" Or xmlppt(0) = "TEMPLATE" Then
                asLoadInvoiceFromInvAndTemplatesForSale(Me, xmlppt(1), frmSaleF5, pmsFrmTaxDetail_SALE)
            ElseIf xmlppt(0) = "ITEMS" Then
                'add items
                If ListGrid.Rows > 0 Then
                    ListGrid.Rows = 0
                End If
                ' Here the cash test compares "Cash" exactly, unlike the trimmed upper-case test
                ' used for the grid loaders.
                asLoadItemsForSale(Me, xmlppt(2), xmlppt(3), varPtextOrdNo, Text6.Text, ListGrid, IIf(Combo9.Text = "Cash", 1, 2), Val(xmlppt(4)), Val(xmlppt(5)), Val(xmlppt(6)))
            End If

        End If

        ' Alt+R or Alt+F3 reveals Button1; every other key combination rechecks the product
        ' selection instead.
        If (EventArgs.Alt And (EventArgs.KeyCode = System.Windows.Forms.Keys.R Or EventArgs.KeyCode = System.Windows.Forms.Keys.F3)) Then
            Button1.Visible = True
        Else
            Sk_RevalidateProdSelection(Me, TextPrd, Check8)
        End If
    End Sub
    Private Sub Form3_KeyUp(ByVal eventSender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        On Error Resume Next


        ' Every key release rechecks the product selection, and PartyChBox is cleared once focus
        ' is outside the party box.
        Sk_RevalidateProdSelection(Me, TextPrd, Check8)
        If Me.ActiveControl.Name <> TextParty.Name Then PartyChBox = False
    End Sub

End Class
