' Saves a sale invoice, either new or modified, after a chain of checks, then posts it, saves
' receipts and tax details, and prints it. Command2's caption picks the mode: "&Accept" for a new
' invoice and "&Modify" for an edit. Each check before the confirmation box can exit before
' anything is written. After the user answers Yes, the button handlers are removed and the work
' runs in this order: DistributionAdd, user log, loyalty, money receipt, tax details, dues
' adjustment, finding the print record, the print dialog, and the form reset. The currency checks
' can jump to RefreshLastInvoice, and every path that gets past the early exits ends at
' SaleBtnAddHandle.
Option Strict Off
Option Explicit On
imports PmsUtl 
Imports Microsoft.VisualBasic.Compatibility
Imports pmsCommonNet4v2
Imports Dao = Microsoft.Office.Interop.Access.Dao
Partial Friend Class Form3
	Inherits System.Windows.Forms.Form
	
	    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' Errors never stop the handler here: a failing statement is skipped and the next one
        ' runs. This way execution still reaches the last-invoice refresh and SaleBtnAddHandle
        ' after a failure part-way through the save.
        On Error Resume Next
        Dim dblPaidAmount As Double
        Dim IsCurrencyWork As Boolean
        Dim strPrintName As String
        Dim strPrintNameWin As String
        Dim adoPrint As Dao.Recordset
        Dim strStr As String
        Dim strInvno As String
        Dim strInvoiceType As Integer
        Dim strLocationType As String
        Dim lngPartyCode As Long
        Dim intRes As Short
        Dim strTempText As String
        Dim strMoneyId As String

        Dim ChequeNumber As String
        Dim ChequeDraftDate As String
        Dim ChequeBank As String
        Dim ChequeBranch As String

        Dim lastbillpaydetails() As String
        Dim strLastBillPayDetails As String
        Dim totalgivanAmt As Double

        Dim strSaleInvPrint As String
        ' The mode is matched here without regard to case and from either button, but later
        ' branches compare Command2.Text to "&Modify" or "&Accept" exactly. For example, a
        ' Command4 caption of "Modify &Print" with Command2 reading "&Accept" makes this True
        ' while the Accept branches still run. The value is passed to every LogSaleModifyStep call
        ' and to the print dialog.
        Dim isModifyFlow As Boolean = (String.Equals(Command2.Text, "&Modify", StringComparison.OrdinalIgnoreCase) _
                                        OrElse String.Equals(Command4.Text, "Modify &Print", StringComparison.OrdinalIgnoreCase))
        ' Only the entry trace uses this copy; every other trace passes isModifyFlow directly.
        Dim enableModifyTrace As Boolean = isModifyFlow

        LogSaleModifyStep(enableModifyTrace, "C4-000", "Command4_Click entered; rows=" & ListGrid.Rows.ToString() & ", invoiceType=" & Combo9.Text, "Command4_Click")

        LogSaleModifyStep(isModifyFlow, "C4-010", "START e-invoice validation", "Command4_Click")
        ' A True result from the e-invoice check stops the handler before the confirmation box, so
        ' nothing has been posted yet.
        If fnCheckEInvoice() Then
            LogSaleModifyStep(isModifyFlow, "C4-011", "Stopped by e-invoice validation", "Command4_Click")
            Return
        End If
        LogSaleModifyStep(isModifyFlow, "C4-012", "END e-invoice validation", "Command4_Click")

        ' A modification is refused for an invoice that came from a quotation, but only when
        ' pmsIxvalinEnt is set.
        If Command2.Text = "&Modify" And Sk_Mod_Req_Globalfunction.pmsIxvalinEnt Then
            If Trim(txtQuotNo.Text) <> "" Then
                LogSaleModifyStep(isModifyFlow, "C4-013", "Stopped: invoice was converted from quotation", "Command4_Click")
                MsgBox("Caution!!! You can not edit." & vbCr & "Sale Invoice which you want to edit has been converted from Quotation.")
                Exit Sub
            End If
        End If
        ' The tax-invoice check runs only while the series combo is visible. It tests the party's
        ' VAT or GST number against the chosen series, and the message names GSTIN or TIN VAT
        ' depending on pmsGSTActive.
        If Combo17.Visible = True Then
            If Module7.asBlockTaxInvoice(asPartyVatNo, Combo17.Text) = False Then
                LogSaleModifyStep(isModifyFlow, "C4-014", "Stopped: tax-invoice/GST validation failed", "Command4_Click")
                MsgBox("Sorry! You can not make INVOICE without Party's " & IIf(Not Sk_Mod_Req_Globalfunction.pmsGSTActive, "TIN VAT no.", "GSTIN."), vbInformation + vbOKOnly, "Distribution")
                TextParty.Focus()
                Exit Sub
            End If
        End If
        'PmsDrugLic
        lngPartyCode = txtPcode.Text
        LogSaleModifyStep(isModifyFlow, "C4-020", "START drug-licence validation; partyCode=" & Val(lngPartyCode).ToString(), "Command4_Click")
        ' With Option Strict Off, the party code text above converts implicitly; if that
        ' conversion fails, the assignment is skipped and the code stays 0. A result of 1 only
        ' warns and lets the save go on, while 2 blocks it and returns focus to the party box.
        intRes = Sk_Mod_Req_Globalfunction.asValidateDLNo(Val(lngPartyCode), Text6.Text)
        LogSaleModifyStep(isModifyFlow, "C4-021", "END drug-licence validation; result=" & intRes.ToString(), "Command4_Click")
        If intRes = 1 Then
            MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Invalid DL No")
        ElseIf intRes = 2 Then
            MsgBox("Can not proceed with selected party!" & Chr(13) & "DL No for selected party is expired!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Invalid DL No")
            TextParty.Focus()
            LogSaleModifyStep(isModifyFlow, "C4-022", "Stopped: expired drug licence", "Command4_Click")
            Exit Sub
        End If

        LogSaleModifyStep(isModifyFlow, "C4-030", "START food-licence validation", "Command4_Click")
        ' The food-licence check follows the same 1 = warn, 2 = block rule, and its messages use
        ' whatever licence label partyFoodLicName holds.
        intRes = Module7.dmValidateFoodLicNo(Val(lngPartyCode), Text6.Text)
        LogSaleModifyStep(isModifyFlow, "C4-031", "END food-licence validation; result=" & intRes.ToString(), "Command4_Click")
        If intRes = 1 Then
            MsgBox(Module7.partyFoodLicName & " for selected party is expired!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Invalid " & Module7.partyFoodLicName)
        ElseIf intRes = 2 Then
            MsgBox("Can not proceed with selected party!" & Chr(13) & Module7.partyFoodLicName & " for selected party is expired!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Invalid " & Module7.partyFoodLicName)
            TextParty.Focus()
            LogSaleModifyStep(isModifyFlow, "C4-032", "Stopped: expired food licence", "Command4_Click")
            Exit Sub
        End If

        ' A state code of "0", "00" or blank is refused. The state-name box is then re-enabled,
        ' put in the tab order, tinted and focused so the user can pick a state that has a code.
        If txtCommon(5).Text.Trim = "0" Or txtCommon(5).Text.Trim = "00" Or txtCommon(5).Text.Trim = "" Then
            MsgBox("State Name With Valid State Code Is Required.", vbInformation + vbOKOnly, "Invalid State Code")
            txtCommon(4).Enabled = True
            txtCommon(4).TabStop = True
            txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            txtCommon(4).Focus()
            LogSaleModifyStep(isModifyFlow, "C4-033", "Stopped: invalid state code", "Command4_Click")
            Exit Sub
        End If

        ' Answering No leaves Prodmodi_List at 1, so the next click asks again. Any other path
        ' resets it to 0 below, so the warning appears once per removal.
        If Prodmodi_List = 1 Then
            If MsgBox("Product Removed from List" & Chr(13) & " Continue ? ", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Prodmodi_List = 0

        LogSaleModifyStep(isModifyFlow, "C4-040", "START DistributionCheck", "Command4_Click")
        ' The check's result is kept in the form-level In_Distributioncheck field; only a value of
        ' 2 stops the save.
        In_Distributioncheck = DistributionCheck(Me, Sk_FrmFooter, frmSaleF5)
        LogSaleModifyStep(isModifyFlow, "C4-041", "END DistributionCheck; result=" & In_Distributioncheck.ToString(), "Command4_Click")
        If In_Distributioncheck = 2 Then
            LogSaleModifyStep(isModifyFlow, "C4-042", "Stopped: DistributionCheck rejected invoice", "Command4_Click")
            Exit Sub
        End If

        ' Neither margin mode stops the save. Mode 1 alerts only when the margin is at or below
        ' minimummargin. Mode 6 always shows it, using "Total Margin" as the text when
        ' marginmessage is null. Formatting to two places rounds the value, for example 12.3456
        ' becomes 12.35.
        If pms.Mytable328.Fields("saleprofitcontrol").Value = 1 Then
            Dim aaa As Double
            aaa = MarginOnBillShortAlert(Me)
            aaa = Format(Val(aaa), "########0.00")
            If aaa <= pms.Mytable328.Fields("minimummargin").Value Then
                MsgBox(pms.Mytable328.Fields("marginmessage").Value & "   :" & aaa.ToString & " " & "%")
            End If
        ElseIf pms.Mytable328.Fields("saleprofitcontrol").Value = 6 Then
            Dim aaa As Double
            aaa = MarginOnBillShortAlert(Me)
            aaa = Format(Val(aaa), "########0.00")
            MsgBox(IIf(IsDBNull(pms.Mytable328.Fields("marginmessage").Value), "Total Margin", pms.Mytable328.Fields("marginmessage").Value) & "   :" & aaa.ToString & " " & "%")
        End If
        

        ' The cash-billing restriction is checked only when the payment combo's selected item is
        ' exactly "Cash".
        If Combo9.SelectedItem = "Cash" Then
            If pms.CashBillingDisable(Me) Then
                MsgBox("Cash billing is restricted as per the PMS Control Panel settings.", MsgBoxStyle.Information, "Cash Billing Disable")
                Exit Sub
            End If
        End If
        
        Dim msgStyle As MsgBoxStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        LogSaleModifyStep(isModifyFlow, "C4-050", "Showing final Modify & Print confirmation", "Command4_Click")
        ' Answering No skips the whole save and goes straight to the last-invoice refresh.
        Dim msgResult As MsgBoxResult = MsgBox("Are You Sure", msgStyle, "Entry for Another Invoice")
        LogSaleModifyStep(isModifyFlow, "C4-051", "Confirmation closed; answer=" & msgResult.ToString(), "Command4_Click")
        If msgResult = MsgBoxResult.Yes Then
            LogSaleModifyStep(isModifyFlow, "C4-060", "START confirmed Modify & Print workflow", "Command4_Click")
            LogSaleModifyStep(isModifyFlow, "C4-061", "START removing Sale button handlers", "Command4_Click")
            ' The handlers are detached for the whole save and reattached at the end of the
            ' method. Every path from here, including the GoTo jumps, reaches that line.
            SaleBtnRemoveHandle()
            LogSaleModifyStep(isModifyFlow, "C4-062", "END removing Sale button handlers", "Command4_Click")
            If Command2.Text = "&Modify" Then
                ' upstackmodify later decides whether the print-engine configuration check runs
                ' before printing.
                pms.upstackmodify = True
            Else
                pms.upstackmodify = False
            End If
            If Command2.Text = "&Accept" Then
                strInvno = Text5.Text
                strInvoiceType = 1
                ' Only a new invoice is passed to JK_AcceptSale, together with this window's
                ' handle as a string.
                pmsessgb.JK_AcceptSale(Text5.Text, CStr(Me.Handle.ToInt32()))
            Else
                strInvno = Text5.Text
                strInvoiceType = 2
            End If

            ' These accumulators start empty; DistributionAdd receives them, and the receipt and
            ' dues-adjustment steps read them afterwards.
            totalgivanAmt = 0
            strLastBillPayDetails = ""
            LogSaleModifyStep(isModifyFlow, "C4-070", "START GST detail preparation", "Command4_Click")
            ' GST details are rebuilt for every new invoice, but on modification only when
            ' pmsIxvalinEnt is set.
            If Command2.Text = "&Accept" Then
                ' A new invoice always rebuilds its GST details, while a modification does so only
                ' when pmsIxvalinEnt is set.
                asSaleGSTINDetails()
            ElseIf Sk_Mod_Req_Globalfunction.pmsIxvalinEnt Then
                asSaleGSTINDetails()
            End If
            LogSaleModifyStep(isModifyFlow, "C4-071", "END GST detail preparation", "Command4_Click")

            Dim lstSaleModifyProductLog As New List(Of PmsUtl.UserLogModel)()
            LogSaleModifyStep(isModifyFlow, "C4-080", "START DistributionAdd; rows=" & ListGrid.Rows.ToString(), "Command4_Click")
            ' The invoice is posted here, before any currency check. The product log list it
            ' receives is later passed to WriteUserlog_Thread, and the paid amount and currency
            ' flag (0 and False before the call) decide the jumps that follow.
            Module7.DistributionAdd(Me, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo,
                                    dblPaidAmount, IsCurrencyWork, totalgivanAmt, Nothing, asPaidAmtFromF3, strLastBillPayDetails, frmSaleF5,
                                    lstSaleModifyProductLog, IsExAdjBoxOpen)
            LogSaleModifyStep(isModifyFlow, "C4-081", "END DistributionAdd; paidAmt=" & dblPaidAmount.ToString() & ", isCurrency=" & IsCurrencyWork.ToString() & ", productLogs=" & lstSaleModifyProductLog.Count.ToString(), "Command4_Click")


            ' When the currency box is mandatory (setting 2 or 3) and currency entry was not
            ' completed on a non-credit bill, the user log, loyalty, receipts, tax details and
            ' printing are all skipped, although DistributionAdd has already run.
            If ((pms.Mytable328.Fields("showcurrencybox").Value = 2 Or pms.Mytable328.Fields("showcurrencybox").Value = 3) And Not IsCurrencyWork And UCase(Trim(Combo9.Text)) <> "CREDIT") Then
                LogSaleModifyStep(isModifyFlow, "C4-082", "Leaving save flow: mandatory currency entry incomplete", "Command4_Click")
                GoTo RefreshLastInvoice
            End If
            LogSaleModifyStep(isModifyFlow, "C4-090", "START WriteUserlog_Thread", "Command4_Click")
            ' The second-to-last argument is 1 for Accept and 2 otherwise; the captions are
            ' compared with the ampersand removed.
            PmsUtl.WriteUserlog_Thread(Me.Text, strInvno, "SALE", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", lstSaleModifyProductLog, IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), 1101)
            LogSaleModifyStep(isModifyFlow, "C4-091", "END WriteUserlog_Thread", "Command4_Click")

            LogSaleModifyStep(isModifyFlow, "C4-100", "START loyalty update", "Command4_Click")
            asMakeListOfPendingLoyalty(IIf(Command2.Text = "&Accept", 1, 2))
            asInsertUpdateLoyaltyInTable()
            LogSaleModifyStep(isModifyFlow, "C4-101", "END loyalty update", "Command4_Click")

            ' This comparison is exact, unlike the upper-cased test above. A credit bill jumps out
            ' only when the paid amount differs from the Text14 total. For example, with setting 2
            ' and a total of 500, a payment of 500 continues and a payment of 300 leaves.
            If Combo9.Text = "Credit" Then
                If ((pms.Mytable328.Fields("showcurrencybox").Value = 2 Or pms.Mytable328.Fields("showcurrencybox").Value = 3) And dblPaidAmount <> Val(Text14.Text) And Not IsCurrencyWork) Then
                    LogSaleModifyStep(isModifyFlow, "C4-102", "Leaving save flow: credit currency validation incomplete", "Command4_Click")
                    GoTo RefreshLastInvoice
                End If
            Else
                If (pms.Mytable328.Fields("showcurrencybox").Value = 2 Or pms.Mytable328.Fields("showcurrencybox").Value = 3) And Not IsCurrencyWork Then
                    LogSaleModifyStep(isModifyFlow, "C4-103", "Leaving save flow: cash currency validation incomplete", "Command4_Click")
                    GoTo RefreshLastInvoice
                End If
            End If

            If Module7.useRefundAmountSale Then
                LogSaleModifyStep(isModifyFlow, "C4-110", "START refund journal update", "Command4_Click")
                Module7.JournalReceiptSaleFormAdd(Me, "")
                LogSaleModifyStep(isModifyFlow, "C4-111", "END refund journal update", "Command4_Click")
            End If
            ' The payment mode text from SK_FrmInvCamnt becomes a one-letter code: CASH C, CHEQUE
            ' H, DRAFT D, ECS E, CARD R, and any other text C. For code C the cheque fields are
            ' never read and stay Nothing when passed to the receipt.
            strLocationType = My.Forms.SK_FrmInvCamnt.Text10.Text

            If strLocationType = "CASH" Then
                strLocationType = "C"
            ElseIf strLocationType = "CHEQUE" Then
                strLocationType = "H"
            ElseIf strLocationType = "DRAFT" Then
                strLocationType = "D"
            ElseIf strLocationType = "ECS" Then
                strLocationType = "E"
            ElseIf strLocationType = "CARD" Then
                strLocationType = "R"
            Else
                strLocationType = "C"
            End If

            If strLocationType <> "C" Then
                ChequeNumber = My.Forms.SK_FrmInvCamnt.MaskEdBox2.Text
                ChequeBank = My.Forms.SK_FrmInvCamnt.Text9.Text
                ChequeDraftDate = My.Forms.SK_FrmInvCamnt.Text8.Text
                ChequeBranch = My.Forms.SK_FrmInvCamnt.Text11.Text
            End If
            LogSaleModifyStep(isModifyFlow, "C4-120", "START money-receipt update", "Command4_Click")
            Module7.MoneyReceiptSaleFormAdd(Me, dblPaidAmount, 0, IsCurrencyWork, strLocationType, ChequeBank, ChequeNumber, ChequeBranch, ChequeDraftDate, totalgivanAmt, False)
            LogSaleModifyStep(isModifyFlow, "C4-121", "END money-receipt update", "Command4_Click")

            LogSaleModifyStep(isModifyFlow, "C4-130", "START deleting zero-value collection rows", "Command4_Click")
            ' After the receipt is saved, collection rows of zero amount for this invoice are
            ' removed; quotes in the invoice number are doubled for the SQL string.
            pms.G_Con.Execute("delete * from rscollectiondetail where invno='" & Replace(Trim(Text5.Text), "'", "''") & "' and cAmount=0",, -1)
            LogSaleModifyStep(isModifyFlow, "C4-131", "END deleting zero-value collection rows", "Command4_Click")

            '[Tax]
            LogSaleModifyStep(isModifyFlow, "C4-140", "START saving Sale tax details", "Command4_Click")
            ' The mode word is the caption without its ampersand, in upper case: "ACCEPT" or
            ' "MODIFY". Sale tax details take the grid's row count, return tax details take
            ' Grid2's, and both tax forms are then reset.
            pmsSaveModifyTaxDetails(pmsFrmTaxDetail_SALE, Command2.Text.Replace("&", "").ToUpper(), "SALE", Text5.Text, ListGrid.Rows)
            LogSaleModifyStep(isModifyFlow, "C4-141", "END saving Sale tax details; START Sale Return tax details", "Command4_Click")
            pmsSaveModifyTaxDetails(frmSaleF5.pmsFrmTaxDetail_RETURN, Command2.Text.Replace("&", "").ToUpper(), "SALERET", Text5.Text, frmSaleF5.Grid2.Rows.Count)
            LogSaleModifyStep(isModifyFlow, "C4-142", "END saving Sale Return tax details", "Command4_Click")
            asResetSavedTaxDetailForms()
            '[Tax]

            If Command2.Text = "&Accept" Then
                ' Only for a new invoice: the details are star-separated into a flag, an amount
                ' and a bill reference. For "1*250*B7" the flag 1 triggers a dues receipt of 250
                ' against B7. A flag of 0 or less skips the adjustment.
                If strLastBillPayDetails <> "" Then
                    lastbillpaydetails = Split(strLastBillPayDetails, "*")
                    If Val(lastbillpaydetails(0)) > 0 Then
                        Dim runsqltexxt As String = ""
                        runsqltexxt = Module7.MoneyReceiptSaleForDuesAmountAdjustment(Me, IsCurrencyWork, strLocationType, ChequeBank,
                                                                                      ChequeNumber, ChequeBranch, ChequeDraftDate,
                                                                                      Val(lastbillpaydetails(1)), lastbillpaydetails(2))
                        If lastbillpaydetails(2) <> "" Then
                            Dim tempLbl As String
                            tempLbl = LabelShow(2).Text
                            ' The label control itself is passed to the DAO call, so its text
                            ' holds the bill reference only for that call and is restored
                            ' afterwards.
                            LabelShow(2).Text = lastbillpaydetails(2)
                            Sk_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO(runsqltexxt, LabelShow(2), SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, pms.Db, "&MODIFY")
                            LabelShow(2).Text = tempLbl
                        End If
                        ' The xxx rows keyed by "[money]" plus the returned receipt text are
                        ' removed once the adjustment is done.
                        pms.Db.Execute("delete from xxx where sno='[money]" + Replace(runsqltexxt, "'", "''") + "'",)
                    End If
                End If
            End If

            LogSaleModifyStep(isModifyFlow, "C4-150", "START preparing SMS", "Command4_Click")
            asPrepairSMSForSale()
            LogSaleModifyStep(isModifyFlow, "C4-151", "END preparing SMS", "Command4_Click")


            strPrintName = ""
            strPrintNameWin = ""
            strTempText = ""
            strMoneyId = ""
            LogSaleModifyStep(isModifyFlow, "C4-160", "START resolving print record from BillSeries", "Command4_Click")
            ' A new invoice finds its print record by the series chosen in the combo. A modified
            ' one uses the first BillSeriesSize minus one characters of the invoice number, so
            ' size 4 and "ABC00123" give "ABC". When no series matches, both names become
            ' "DISTRIBUTION".
            If Command2.Text = "&Accept" Then
                strStr = Combo17.Text.Trim
                adoPrint = pms.Db.OpenRecordset("select * from BillSeries where SeriesName" & "='" & Replace(strStr, "'", "''") & "'",
                                Dao.RecordsetTypeEnum.dbOpenDynaset, , )
                If adoPrint.RecordCount > 0 Then
                    strPrintName = LTrim(RTrim(UCase(adoPrint.Fields("PrintRecordName").Value)))
                    If (adoPrint.Fields("PrintRecordNameWin").Value <> "") Then
                        strPrintNameWin = adoPrint.Fields("PrintRecordNameWin").Value
                    End If
                Else
                    strPrintName = "DISTRIBUTION"
                    strPrintNameWin = "DISTRIBUTION"
                End If
            ElseIf Command2.Text = "&Modify" Then
                strStr = LTrim(RTrim(Text5.Text))
                strSaleInvPrint = pms.Mytable328.Fields("BillSeriesSize").Value
                strStr = Mid(strStr, 1, strSaleInvPrint - 1)
                adoPrint = pms.Db.OpenRecordset("select * from BillSeries where SeriesName" & "='" & Replace(strStr, "'", "''") & "'",
                           Dao.RecordsetTypeEnum.dbOpenDynaset, , )
                If adoPrint.RecordCount > 0 Then
                    strPrintName = adoPrint.Fields("PrintRecordName").Value.ToString().Trim().ToUpper()
                    If (adoPrint.Fields("PrintRecordNameWin").Value <> "") Then
                        strPrintNameWin = adoPrint.Fields("PrintRecordNameWin").Value
                    End If
                Else
                    strPrintName = "DISTRIBUTION"
                    strPrintNameWin = "DISTRIBUTION"
                End If
            End If
            LogSaleModifyStep(isModifyFlow, "C4-161", "END resolving print record; record=" & strPrintName & ", windowsRecord=" & strPrintNameWin, "Command4_Click")
            ' The print dialog gets "DISTRIBUTION" as its text argument and the invoice number as
            ' its money id.
            strTempText = "DISTRIBUTION"
            strMoneyId = strInvno
            If pms.upstackmodify Then

                ' This check reads the number after the last colon in the label. For the
                ' WINDOWCR13PRINT parameter it sets 0 when the value is "1", 1 when the row holds
                ' another value, and 2 when there is no row. That choice decides between update
                ' and insert.
                If Val(LabelShow(29).Text.Substring(LabelShow(29).Text.LastIndexOf(":") + 1)) >= 5 Then '5-4-20 '4-5-14 ' 3-2-12 ' 1-4-8 ' 0-3-5
                    Dim isTestData As Integer = 0 : Dim IsPrint13DbUpdateReq = False
                    Dim ParameterResult() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldname1='WINDOWCR13PRINT'", False, 0, False)
                    If ParameterResult.Length > 0 Then
                        If Not ParameterResult(0)("fieldvalue1").ToString().Equals("1") Then
                            isTestData = 1
                        End If
                    Else
                        isTestData = 2
                    End If

                    If isTestData > 0 Then
                        Dim crUpdateMode As Short = 0
                        Dim UpdateCRPrint = "Are you not able to print out.                                " & vbNewLine &
                                            "Start crystal 13 configuration to modulate print out." & vbNewLine & vbNewLine & vbNewLine &
                                            "This operation may take some time.                      "

                        If crUpdateMode = 1 Then ' modify component
                            Dim crConfUpdate As New JK_CrystalConfigurationUpdation
                            crConfUpdate.UpdateRpt13FromServer(True)
                            IsPrint13DbUpdateReq = crConfUpdate.SuccessOperation
                            crConfUpdate.UploadRpt9_OnServer() 'Upload Earlier crsytal 9 files temporary
                        Else
                            ' Unless crUpdateMode is 1, no configuration runs,
                            ' IsPrint13DbUpdateReq stays False, and the parameter table is left
                            ' untouched.
                            isTestData = 0
                        End If
                        If IsPrint13DbUpdateReq Then
                            If isTestData = 1 Then
                                pms.G_Con.Execute("update Parameter2 set FieldValue1=1 where fieldname1='WINDOWCR13PRINT'",, -1)
                            Else
                                pms.G_Con.Execute("insert into Parameter2 (fieldname1,FieldValue1)values('WINDOWCR13PRINT',1)",, -1)
                            End If
                        End If
                    End If
                End If
            End If
            LogSaleModifyStep(isModifyFlow, "C4-170", "START pmsShowPrintDialog", "Command4_Click")
            ' State code, mobile number and party name go to the dialog trimmed, along with the
            ' modify flag worked out at entry.
            Module3.dorlelioShowPrintDialog(strPrintName, strPrintNameWin, strTempText, strMoneyId,
                            txtCommon(5).Text.Trim,
                            txtMobileNo.Text.Trim, TextParty.Text.Trim, isModifyFlow)
            LogSaleModifyStep(isModifyFlow, "C4-171", "END pmsShowPrintDialog", "Command4_Click")
            ' After printing, the stored paid amount is cleared and the form is reinitialised. A
            ' new invoice also resets the return and footer forms. A modification instead blanks
            ' column 59 in every grid row and writes the saved invoice number back into Text5.
            asPaidAmtFromF3 = 0
            LogSaleModifyStep(isModifyFlow, "C4-180", "START DistributionLoad_Init", "Command4_Click")
            Module7.DistributionLoad_Init(Me, 0, pmsFrmDistributionObjectControls)
            LogSaleModifyStep(isModifyFlow, "C4-181", "END DistributionLoad_Init", "Command4_Click")
            If Command2.Text <> "&Modify" Then
                asResetSaleReturnAndFooterForms()
            End If
            If Command2.Text = "&Modify" Then
                For k As Integer = 0 To ListGrid.Rows - 1
                    ListGrid.set_TextMatrix(k, 59, "")
                Next k
                Text5.Text = strInvno
            End If
        Else
            LogSaleModifyStep(isModifyFlow, "C4-059", "User answered No; returning focus to product entry", "Command4_Click")
            TextPrd.Focus()
        End If
RefreshLastInvoice:
        ' This block runs on every path that reaches the label: after a completed save, a No
        ' answer, or a currency jump. The last-invoice panel is refreshed only when FLX1 has more
        ' than two members.
        If (FLX1.Count > 2) Then
            LogSaleModifyStep(isModifyFlow, "C4-190", "START last-invoice gross refresh", "Command4_Click")
            asLastInvGross.asShowLastFinishedInvoiceAndGross(pms.G_Con.ConnectionString(), _FLX1_2, "SALE", pms.LoginOperator, True)
            LogSaleModifyStep(isModifyFlow, "C4-191", "END last-invoice gross refresh", "Command4_Click")
        End If
        LogSaleModifyStep(isModifyFlow, "C4-999", "Command4_Click completed", "Command4_Click")
        ' This reattaches the handlers removed after confirmation. Early exits before the
        ' confirmation box never removed them, so they never pass through here.
        SaleBtnAddHandle()
    End Sub
End Class
