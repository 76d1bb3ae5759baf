' Saves and prints a sale invoice from this form when Command18 is clicked, and gives the two
' command buttons their colour and mouse handling. Command18_Click checks the party and the state
' code, then saves the invoice through DistributionAdd. After that it writes the user log and
' loyalty records, the money receipt and the tax details, prints through a bill series or the
' saved default print record, and reinitialises the form. Command18.AccessibleDescription works as
' a busy flag: it is set to 1 while a save runs and reset to 0 by the validation exits that return
' focus and after printing. SaleBtnRemoveHandle and SaleBtnAddHandle bracket the whole save.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Management
Imports System.Runtime.InteropServices
Imports AxMicrosoft.Vbe.Interop.Forms
Imports pmsSml
Imports PmsMsgNet
Imports PMSWNET.SK_ModAdjustBill
Imports CrystalDecisions.Shared
Imports PmsUtl
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form3
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Party code of the invoice; Command18_Click converts it to Long and passes it as the key to
    ''' the DL number and food licence checks.
    ''' </summary>
    Public WithEvents txtPcode As System.Windows.Forms.TextBox
	Private Sub Command18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command18.Click
		' With On Error Resume Next, a failing step is skipped and the next line runs, so a failed
		' query or print does not stop the rest of the save; for example, non-numeric text in
		' txtPcode leaves mcode at 0.
		On Error Resume Next
        Dim c As Integer
        Dim PrintTable As String
        Dim PrintRecordname As String

        Dim y As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rsBillSeries As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim PrePrintNo As Integer
        Dim SNo As String

        Dim ChequeAmount As String
        Dim PrintFormName As String

        Dim mvarCreditCardNo As String
        Dim mvarCreditCardTransactionNo As String
        Dim mvarCreditCardType As String
        Dim ReceiptAmount As Double
        Dim IsValidate As Short
        Dim LastInv As String
        Dim mtfrmSaleTaxDetailSaved As Boolean
        Dim invDelvAddRecordData As List(Of UserLogModel)
        Dim tmpLicCode As String
        Dim gstr() As String
        ' An empty invoice number means there is nothing to save.
        If Text5.Text = "" Then
            Exit Sub
        End If
        ' A value of 1 means a save is already running, so a second click is ignored until the
        ' flag is reset to 0.
        If Val(Command18.AccessibleDescription) = 1 Then Exit Sub
        Command18.AccessibleDescription = 1
        ' The tax-invoice check on the party's VAT or GSTIN number applies only while the series
        ' combo is shown.
        If Combo17.Visible = True Then
            If asBlockTaxInvoice(asPartyVatNo, Combo17.Text) = False Then
                Command18.AccessibleDescription = 0
                MsgBox("Sorry! You can not make INVOICE without Party's " & IIf(pmsGSTActive = False, "TIN VAT no.", "GSTIN."), MsgBoxStyle.Information, "Distribution")
                TextParty.Focus()
                Exit Sub
            End If
        End If
        Dim mcode As Long
        mcode = txtPcode.Text
        ' A result of 1 only warns and the save goes on; 2 blocks the save and sends focus back to
        ' the party.
        IsValidate = asValidateDLNo(Val(mcode), Text6.Text)
        If IsValidate = 1 Then
            MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
        ElseIf IsValidate = 2 Then
            Command18.AccessibleDescription = 0
            MsgBox("Can not proceed with selected party!" & vbCr & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
            Command18.Enabled = True
            TextParty.Focus()
            Exit Sub
        End If

        ' Same two-level rule as the DL check, applied to the food licence, whose caption comes
        ' from partyFoodLicName.
        IsValidate = dmValidateFoodLicNo(Val(mcode), Text6.Text)
        If IsValidate = 1 Then
            MsgBox(partyFoodLicName & " for selected party is expired!", MsgBoxStyle.Information, "Invalid " & partyFoodLicName)
        ElseIf IsValidate = 2 Then
            Command18.AccessibleDescription = 0
            MsgBox("Can not proceed with selected party!" & vbCr & partyFoodLicName & " for selected party is expired!", MsgBoxStyle.Information, "Invalid " & partyFoodLicName)
            Command18.Enabled = True
            TextParty.Focus()
            Exit Sub
        End If
        ' A result of 2 from DistributionCheck stops the save and moves focus to the product
        ' entry.
        q = DistributionCheck(Me, Sk_FrmFooter, frmSaleF5)

        If q = 2 Then
            Command18.AccessibleDescription = 0
            TextPrd.Focus()
            Exit Sub
        End If
        ' A state code of "0", "00" or blank is rejected, and the state name box is enabled,
        ' highlighted and focused so a valid state can be picked.
        If txtCommon(5).Text.Trim() = "0" Or txtCommon(5).Text.Trim() = "00" Or txtCommon(5).Text.Trim = "" Then
            Command18.AccessibleDescription = 0
            MsgBox("State Name With Valid State Code Is Required.", MsgBoxStyle.Information, "Invalid State Code")
            txtCommon(4).Enabled = True
            txtCommon(4).TabStop = True
            txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            txtCommon(4).Focus()
            Exit Sub
        End If
        ' Cash invoices stop here when CashBillingDisable reports that cash billing is turned off.
        If Combo9.SelectedItem = "Cash" Then
            If CashBillingDisable(Me) Then
                MsgBox("Cash billing is restricted as per the PMS Control Panel settings.", MsgBoxStyle.Information, "Cash Billing Disable")
                Exit Sub
            End If
        End If
        ' Sale button handlers are detached for the whole save and reattached by SaleBtnAddHandle
        ' at the end, whether or not the receipt and print steps ran.
        Call SaleBtnRemoveHandle()
        If Command2.Text = "&Accept" Then
            ' SNo keeps the invoice number for logging and printing, and it restores Text5 after
            ' the form is reinitialised in Modify mode.
            SNo = Text5.Text
        Else
            SNo = Text5.Text
        End If
        ' The trimmed series name selects the billseries row that decides the print layout below.
        PrintRecordname = LTrim(RTrim(Combo17.Text))

        Dim DataReturnFromDistributionForDuesAdjConect As String
        Dim PaidAmountSpecial As Double = 0
        Dim PaymentDetailsSpecial As String = ""
        ' GSTIN details are refreshed on every new invoice, but on a modify only when
        ' pmsIxvalinEnt is set.
        If Command2.Text = "&Accept" Then
            asSaleGSTINDetails()
        ElseIf pmsIxvalinEnt Then
            asSaleGSTINDetails()
        End If
        pmsessgb.JK_AcceptSale(Text5.Text, Me.Handle.ToInt32)
        invDelvAddRecordData = New List(Of UserLogModel)
        ' The ReceiptAmount, tax-detail flag, special paid amount, payment details and log list
        ' passed here are the values the receipt, tax-detail and log steps below use.
        DistributionAdd(Me, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo, ReceiptAmount, mtfrmSaleTaxDetailSaved, _
                        PaidAmountSpecial, Nothing, asPaidAmtFromF3, _
                        PaymentDetailsSpecial, frmSaleF5, invDelvAddRecordData, _
                        IsExAdjBoxOpen)
        ' When showcurrencybox is 2 or 3, tax details are not saved and the payment is not credit,
        ' no log, receipt or print step runs; only the last-invoice display and handler restore
        ' follow.
        If (Mytable328.Fields.Item("showcurrencybox").Value = 2 Or Mytable328.Fields.Item("showcurrencybox").Value = 3) And mtfrmSaleTaxDetailSaved = False And UCase(Trim(Combo9.Text)) <> "CREDIT" Then
        Else
            ' The entry mode is Add when the button reads Accept once the ampersand is removed,
            ' and Edit otherwise.
            Call WriteUserlog_Thread(Me.Text, SNo, "SALE", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", invDelvAddRecordData, IIf(Command2.Text.Replace("&", "") = "Accept", UserLogEnumaration.EntryMode.Add, UserLogEnumaration.EntryMode.Edit), clsUserLogMode.SAVErecord)
            asMakeListOfPendingLoyalty(IIf(Command2.Text = "&Accept", 1, 2))
            asInsertUpdateLoyaltyInTable()
            Dim IsReceiptPending As Boolean = False
            ' On credit, a multi-currency receipt stays pending only when ReceiptAmount differs
            ' from the amount in Text14 and the tax details are not saved.
            If Combo9.Text = "Credit" Then
                ' If currency in credit amount changed at the time of Sale Modify and pmsActive User of Multi currency condition 
                If ((Mytable328.Fields.Item("showcurrencybox").Value = 2 Or Mytable328.Fields.Item("showcurrencybox").Value = 3) And ReceiptAmount <> Val(Text14.Text)) Then
                    If mtfrmSaleTaxDetailSaved = False Then
                        IsReceiptPending = True
                    End If
                End If
            Else
                If Mytable328.Fields.Item("showcurrencybox").Value = 2 Or Mytable328.Fields.Item("showcurrencybox").Value = 3 Then
                    If mtfrmSaleTaxDetailSaved = False Then
                        IsReceiptPending = True
                    End If
                End If
            End If
            If Not IsReceiptPending Then
                If useRefundAmountSale Then
                    JournalReceiptSaleFormAdd(Me, "")
                End If
                ' The payment mode text from the amount form maps to one-letter codes: CASH C,
                ' CHEQUE H, DRAFT D, ECS E, CARD R. Any other text, including blank, is treated as
                ' cash, so "UPI" would become C.
                Dim PaymentMode As String
                PaymentMode = SK_FrmInvCamnt.Text10.Text
                If PaymentMode = "CASH" Then
                    PaymentMode = "C"
                ElseIf PaymentMode = "CHEQUE" Then
                    PaymentMode = "H"
                ElseIf PaymentMode = "DRAFT" Then
                    PaymentMode = "D"
                ElseIf PaymentMode = "ECS" Then
                    PaymentMode = "E"
                ElseIf PaymentMode = "CARD" Then
                    PaymentMode = "R"
                Else
                    PaymentMode = "C"
                End If
                ' For cash, the cheque amount and card fields are not read from the amount form.
                If PaymentMode = "C" Then
                Else
                    ChequeAmount = SK_FrmInvCamnt.MaskEdBox2.Text
                    mvarCreditCardNo = SK_FrmInvCamnt.Text9.Text
                    mvarCreditCardTransactionNo = SK_FrmInvCamnt.Text8.Text
                    mvarCreditCardType = SK_FrmInvCamnt.Text11.Text
                End If
                Call MoneyReceiptSaleFormAdd(Me, ReceiptAmount, 0, mtfrmSaleTaxDetailSaved, PaymentMode, mvarCreditCardNo, ChequeAmount, mvarCreditCardType, mvarCreditCardTransactionNo, PaidAmountSpecial, False)
                ' Collection rows for this invoice with a zero amount are removed, with single
                ' quotes in the invoice number doubled for the SQL string.
                G_Con.Execute("delete * from rscollectiondetail where invno='" & Replace(Trim(Text5.Text), "'", "''") & "' and cAmount=0")
                ' Sale tax details come from the sale grid and return tax details from the return
                ' form's grid; both use ACCEPT or MODIFY, taken from the button caption with the
                ' ampersand removed.
                pmsSaveModifyTaxDetails(pmsFrmTaxDetail_SALE, Command2.Text.Replace("&", "").ToUpper, "SALE", Text5.Text, ListGrid.Rows)
                pmsSaveModifyTaxDetails(frmSaleF5.pmsFrmTaxDetail_RETURN, Command2.Text.Replace("&", "").ToUpper, "SALERET", Text5.Text, frmSaleF5.Grid2.Rows.Count)
                asResetSavedTaxDetailForms()
                If Command2.Text = "&Accept" Then
                    ' Only a new invoice can carry a dues adjustment. PaymentDetailsSpecial splits
                    ' on "*" into an amount check, an amount and a code, so "250*250*X1" makes an
                    ' adjustment receipt of 250 with code X1.
                    If PaymentDetailsSpecial <> "" Then
                        gstr = Split(PaymentDetailsSpecial, "*")
                        If Val(gstr(0)) > 0 Then
                            DataReturnFromDistributionForDuesAdjConect = ""
                            DataReturnFromDistributionForDuesAdjConect = MoneyReceiptSaleForDuesAmountAdjustment(Me, mtfrmSaleTaxDetailSaved, PaymentMode, mvarCreditCardNo, ChequeAmount, mvarCreditCardType, mvarCreditCardTransactionNo, Val(gstr(1)), gstr(2))
                            If gstr(2) <> "" Then
                                ' LabelShow(2) briefly holds the adjustment code for the save call
                                ' and then gets its previous text back.
                                tmpLicCode = LabelShow(2).Text
                                LabelShow(2).Text = gstr(2)
                                SK_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO(DataReturnFromDistributionForDuesAdjConect, LabelShow(2), ADJ_TYPE.ADJ_MRT, Db, "&MODIFY")
                                LabelShow(2).Text = tmpLicCode
                            End If
                            ' Work rows in xxx keyed by "[money]" plus the returned receipt value
                            ' are removed once the adjustment is saved.
                            Db.Execute("delete from xxx where sno='[money]" & Replace(DataReturnFromDistributionForDuesAdjConect, "'", "''") & "'")
                        End If

                    End If
                End If
                asPrepairSMSForSale()
                ' Defaults are one copy and no carbon-copy mode when no defaultprintset parameter
                ' exists.
                Dim PreviousPntSetval, CallStackDataforBill As Object
                PreviousPntSetval = 1
                CallStackDataforBill = 0
                Dim DtWindowsPrintingCustom() As DataRow = GetParameter2DataTable("FieldName1='defaultprintset'", False, 0, False)
                If DtWindowsPrintingCustom.Length > 0 Then
                    ' A FieldValue1 of 0 still gives one copy. A FiledValue2 of 2 turns on
                    ' carbon-copy printing, where each copy is a separate job.
                    PreviousPntSetval = IIf(Val(DtWindowsPrintingCustom(0)("FieldValue1").ToString) = 0, 1, DtWindowsPrintingCustom(0)("FieldValue1"))
                    If DtWindowsPrintingCustom(0)("FiledValue2") <> "" And IsDBNull(DtWindowsPrintingCustom(0)("FiledValue2")) = False Then
                        CallStackDataforBill = DtWindowsPrintingCustom(0)("FiledValue2")
                    End If
                End If

                Dim defautPrintPath As Object = 502, IsDefultPrint As Object = 0, IsDefultPreview As Object = 0
                Dim IsLastPrintingFromBill As Integer = 0
                ' A defaultprintdestination of 6 selects Windows custom printing; any other value
                ' goes to the quick print dialog.
                Dim ItemPrice As Integer = Val(Mytable328.Fields.Item("defaultprintdestination").Value)

                ' With a series name, the billseries row supplies the print record and the Windows
                ' form name, and a saved default print record replaces the form name. If no row
                ' matches, nothing is printed.
                If Len(PrintRecordname) > 0 Then
                    rsBillSeries = Db.OpenRecordset("select billseries.* from billseries where seriesname='" & Replace(PrintRecordname, "'", "''") & "' and billtype = 'SALE' ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rsBillSeries.RecordCount > 0 Then
                        rsBillSeries.MoveFirst()
                        PrintTable = rsBillSeries.Fields.Item("PrintRecordName").Value
                        PrintFormName = rsBillSeries.Fields.Item("PrintRecordNameWin").Value
                        Dim tmpPrinter As String = GetSavedDefaultPrintRecord("DISTRIBUTION", True)
                        If tmpPrinter <> "" Then PrintFormName = tmpPrinter
                        If ItemPrice = 6 Then
                            With y
                                If Not y Is Nothing Then
                                    LastInv = y.Fields.Item("headline10").Value
                                End If
                                ' In carbon-copy mode, temp3 is cleared and a single copy is
                                ' printed per pass, with a pause between passes, so a copy count
                                ' of 3 gives three jobs. Otherwise one call prints all copies.
                                If CallStackDataforBill = 2 Then ' Then Printing Carbon Copy in 2 Parts 
                                    For c = 1 To PreviousPntSetval
                                        Db.Execute("delete  from temp3")
                                        WindowsPrintingCustom(PrintFormName, PrintFormName, SNo, 0, 0, 1, "PRINTER", "", "", "", False, False)
                                        Threading.Thread.Sleep(FlotingReportButtonBusyMs)
                                    Next
                                Else
                                    WindowsPrintingCustom(PrintFormName, PrintFormName, SNo, 0, 0, PreviousPntSetval, "PRINTER", "", "", "", False, False)
                                End If
                            End With
                        Else
                            ' The quick print path reads the invoice print number of the series'
                            ' print record before opening the print dialog.
                            y = Db.OpenRecordset("select recordname,invoiceprintno,headline10 from distributionparameter where recordname ='" & Replace(PrintTable, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            mytable900.Seek("=", PrintTable)
                            PrePrintNo = y.Fields.Item("invoiceprintno").Value
                            PrintDialogPrint_QuickPrint("DISTRIBUTION", SNo, PrintTable, PreviousPntSetval)
                        End If
                    End If
                Else
                    If ItemPrice = 6 Then
                        ' Without a series, the "distribution" form is used unless a saved default
                        ' print record overrides it.
                        PrintFormName = "distribution"
                        Dim tmpPrinterName As String = GetSavedDefaultPrintRecord("DISTRIBUTION", True)
                        If tmpPrinterName <> "" Then PrintFormName = tmpPrinterName
                        If CallStackDataforBill = 2 Then
                            For c = 1 To PreviousPntSetval
                                Db.Execute("delete  from temp3")
                                WindowsPrintingCustom(PrintFormName, PrintFormName, SNo, 0, 0, 1, "PRINTER", "", "", "", False, False)
                                Threading.Thread.Sleep(FlotingReportButtonBusyMs)
                            Next
                        Else
                            WindowsPrintingCustom(PrintFormName, PrintFormName, SNo, 0, 0, PreviousPntSetval, "PRINTER", "", "", "", False, False)
                        End If
                    Else
                        PrintDialogPrint_QuickPrint("DISTRIBUTION", SNo, "DISTRIBUTION", PreviousPntSetval)
                    End If
                End If
                ' The busy flag is released and the amount form closed. The return and footer
                ' forms are reset only for a new invoice, then the form is reinitialised for the
                ' next entry.
                Command18.AccessibleDescription = 0
                Command18.Enabled = True
                SK_FrmInvCamnt.Close()
                If Command2.Text <> "&Modify" Then asResetSaleReturnAndFooterForms()
                DistributionLoad_Init(Me, 0, pmsFrmDistributionObjectControls)
                asPaidAmtFromF3 = 0

                ' After a modify, column 59 is cleared on every grid row and the invoice number is
                ' put back from SNo.
                If Command2.Text = "&Modify" Then
                    For i As Integer = 0 To ListGrid.Rows - 1
                        ListGrid.set_TextMatrix(i, 59, "")
                    Next
                    Text5.Text = SNo
                End If
            End If
        End If
        ' The last finished invoice and its gross are shown only when FLX1 holds more than two
        ' items.
        If FLX1.Count() > 2 Then
            asLastInvGross.asShowLastFinishedInvoiceAndGross(G_Con.ConnectionString, _FLX1_2, "SALE", LoginOperator, True)
        End If
        Call SaleBtnAddHandle()
    End Sub
    Private Sub Command18_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command18.Enter
        On Error Resume Next
        ' Red marks the focused save button; Leave sets it back to lime.
        Command18.BackColor = System.Drawing.Color.Red
    End Sub
	Private Sub Command18_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command18.Leave
		On Error Resume Next
		Command18.BackColor = System.Drawing.Color.Lime
	End Sub
	Private Sub Command18_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command18.MouseDown
		' Converts the .NET button value to a VB6 code (Left, &H100000, becomes 1) and the
		' position to twips, then rebuilds pixel arguments to forward the press to
		' Form3_MouseDown.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		
		On Error Resume Next
        Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
    End Sub

#Region "Handler Methods"
    Private Sub Command19_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command19.Click
        On Error Resume Next
        ' ProductCre is set to 1 before the product entry menu handler runs, marking it as opened
        ' from this form.
        ProductCre = 1
        MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
    End Sub
    Private Sub Command19_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command19.MouseDown
        ' Same conversion and forwarding to Form3_MouseDown as Command18_MouseDown.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)

        On Error Resume Next
        Form3_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
    End Sub
#End Region
End Class
