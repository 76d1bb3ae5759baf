' Handles the sale form's action button, which saves an edited invoice or accepts a new one. A
' chain of checks runs first: quotation origin, party tax number, drug and food licences, removed
' products, cash billing, DistributionCheck and state code. Any of these can stop the save with a
' message, and then a margin alert and a Yes/No confirmation follow. On Yes the button handlers
' are unhooked and the form is passed to DistributionAdd. The user log, loyalty, money receipts,
' dues adjustments, collection rows and tax details are then written, and the form is
' reinitialised. Every path past the confirmation ends at SkipSale, which writes the step
' timestamps, reattaches the handlers and releases any queued user log.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form3
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' The caption of Command2 picks the mode: "&amp;Modify" edits the invoice already in Text5,
	''' and "&amp;Accept" takes the other branches. sTime, q, Prodmodi_List and asPaidAmtFromF3 are
	''' shared with the rest of the form because they are not declared here.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        ' With Resume Next, a statement that raises an error is skipped and execution moves on. A
        ' failing database call therefore does not stop later steps, and the timing log and
        ' handler restore at the end still run.
        On Error Resume Next

        ' This comparison ignores case, but the branch tests further down compare the caption with
        ' = against the exact text. The flag is passed as the first argument of every
        ' LogSaleModifyStep call.
        Dim traceOn As Boolean = String.Equals(Command2.Text, "&Modify", StringComparison.OrdinalIgnoreCase)
        LogSaleModifyStep(traceOn, "C2-000", "Command2_Click entered; rows=" & ListGrid.Rows.ToString() & ", invoiceType=" & Combo9.Text, "Command2_Click")
        Dim userLogItem As PmsUtl.UserLogWorkItem = Nothing

        Dim K As Double, Prlen As Long
        Dim asMoney As Double
        Dim Cr As Boolean
        Dim OprChkFlag As Short

        Dim msg2 As String
        Dim Style As MsgBoxStyle, Msg As Integer
        Dim wtyp As String
        Dim invno As String, chkstk As Integer
        Dim i As Integer

        Dim lstraccunt, lstrpaymod As String

        Dim chkqut, chkcaj As String

        Dim MaMi As Double
        Dim dTotalAmountForTCS As Double
        Dim tempString As String
        Dim RmkUpdtStr As String

        ' sTime collects a numbered timestamp at each stage. It is written to SALE_ACCEPT_LOG.txt
        ' at the end, so the file shows how long each stage of the last click took.
        sTime = "1: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

        LogSaleModifyStep(traceOn, "C2-010", "Starting quotation and tax-invoice validation", "Command2_Click")

        ' With pmsIxvalinEnt, an invoice that came from a quotation (quotation number present)
        ' cannot be modified.
        If Command2.Text = "&Modify" And Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then
            If Trim(txtQuotNo.Text) <> "" Then
                LogSaleModifyStep(traceOn, "C2-011", "Stopped: invoice was converted from quotation", "Command2_Click")
                msg2 = "Caution!!! You can not edit." & Chr(13) & "Sale Invoice which you want to edit has been converted from Quotation."
                MsgBox(msg2)
                Exit Sub
            End If
        End If

        ' The tax-invoice rule is checked only while Combo17 is shown. The message names the TIN
        ' VAT number or the GSTIN depending on pmsGSTActive.
        If Combo17.Visible = True Then
            If asBlockTaxInvoice(asPartyVatNo, Combo17.Text) = False Then
                LogSaleModifyStep(traceOn, "C2-012", "Stopped: tax-invoice/GST validation failed", "Command2_Click")
                MsgBox("Sorry! You can not make INVOICE without Party's " & IIf(Sk_Mod_Req_Globalfunction.pmsGSTActive = False, "TIN VAT no.", "GSTIN."), MsgBoxStyle.Information, "Distribution")
                TextParty.Focus()
                Exit Sub
            End If
        End If

        LogSaleModifyStep(traceOn, "C2-019", "Quotation and tax-invoice validation completed", "Command2_Click")

        sTime = sTime & vbCrLf & "2: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

        ' The party code is kept in the party box's AccessibleDescription. If that text is not
        ' numeric, CLng raises an error, Resume Next skips the assignment, and Prlen keeps its
        ' default of 0 for both licence checks.
        Prlen = CLng(TextParty.AccessibleDescription)

        LogSaleModifyStep(traceOn, "C2-020", "START drug-licence validation; partyCode=" & Val(Prlen).ToString(), "Command2_Click")
        OprChkFlag = asValidateDLNo(Val(Prlen), Text6.Text)
        LogSaleModifyStep(traceOn, "C2-021", "END drug-licence validation; result=" & OprChkFlag.ToString(), "Command2_Click")
        ' A result of 1 only warns and lets the save go on. A result of 2 blocks the save and puts
        ' focus back on the party box. Any other value passes silently.
        If OprChkFlag = 1 Then
            MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
        ElseIf OprChkFlag = 2 Then
            MsgBox("Can not proceed with selected party!" & Chr(13) & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
            TextParty.Focus()
            LogSaleModifyStep(traceOn, "C2-022", "Stopped: expired drug licence", "Command2_Click")
            Exit Sub
        End If

        sTime = sTime & vbCrLf & "3: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

        LogSaleModifyStep(traceOn, "C2-030", "START food-licence validation", "Command2_Click")
        OprChkFlag = dmValidateFoodLicNo(Val(Prlen), Text6.Text)
        LogSaleModifyStep(traceOn, "C2-031", "END food-licence validation; result=" & OprChkFlag.ToString(), "Command2_Click")
        If OprChkFlag = 1 Then
            ' The licence label is partyFoodLicName when it is not blank and "Food License"
            ' otherwise. It is used in both the message and the title, and 1 and 2 mean the same
            ' as for the drug licence.
            MsgBox(IIf(partyFoodLicName.Trim = "", "Food License", partyFoodLicName) & " for selected party is expired!", MsgBoxStyle.Information, "Invalid " & IIf(partyFoodLicName.Trim = "", "Food License", partyFoodLicName))
        ElseIf OprChkFlag = 2 Then
            MsgBox("Can not proceed with selected party!" & Chr(13) & IIf(partyFoodLicName.Trim = "", "Food License", partyFoodLicName) & " for selected party is expired!", MsgBoxStyle.Information, "Invalid " & IIf(partyFoodLicName.Trim = "", "Food License", partyFoodLicName))
            TextParty.Focus()
            LogSaleModifyStep(traceOn, "C2-032", "Stopped: expired food licence", "Command2_Click")
            Exit Sub
        End If
        sTime = sTime & vbCrLf & "4: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        LogSaleModifyStep(traceOn, "C2-040", "Starting removed-product and cash-billing validation", "Command2_Click")

        ' A value of 1 means products were taken off the list. Answering No stops the save and
        ' focuses the product box, or Text23 if the product box already has text. Answering Yes
        ' clears the flag, and it is cleared again just below on every path that goes on.
        If Prodmodi_List = 1 Then
            If MsgBox("Product has been removed from the list!" & Chr(13) & Chr(13) & "Continue ? ", MsgBoxStyle.Question + MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Product Removal") = MsgBoxResult.No Then
                If TextPrd.Text = "" Then
                    TextPrd.Focus()
                Else
                    Text23.Focus()
                End If
                LogSaleModifyStep(traceOn, "C2-041", "Stopped: user rejected removed-product warning", "Command2_Click")
                Exit Sub
            Else
                Prodmodi_List = 0
            End If
        End If
        If Combo9.SelectedItem = "Cash" Then
            If pms.CashBillingDisable(Me) = True Then
                MsgBox("Cash billing is restricted as per the PMS Control Panel settings.", vbInformation, "Cash Billing Disable")
                LogSaleModifyStep(traceOn, "C2-042", "Stopped: cash billing is disabled", "Command2_Click")
                Exit Sub
            End If
        End If
        Prodmodi_List = 0

        sTime = sTime & vbCrLf & "5: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        LogSaleModifyStep(traceOn, "C2-050", "START DistributionCheck", "Command2_Click")
        ' The result is stored in the shared q, and 2 means DistributionCheck rejected the
        ' invoice. The state code check runs only when q is not 2.
        q = DistributionCheck(Me, Sk_FrmFooter, frmSaleF5)
        LogSaleModifyStep(traceOn, "C2-051", "END DistributionCheck; result=" & q.ToString(), "Command2_Click")
        sTime = sTime & vbCrLf & "6: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        If q = 2 Then
            LogSaleModifyStep(traceOn, "C2-052", "Stopped: DistributionCheck rejected invoice", "Command2_Click")
            Exit Sub
        ElseIf txtCommon(5).Text.Trim = "0" Or txtCommon(5).Text.Trim = "00" Or txtCommon(5).Text.Trim = "" Then
            MsgBox("State Name With Valid State Code Is Required.", MsgBoxStyle.Information, "Invalid State Code")
            txtCommon(4).Enabled = True
            txtCommon(4).TabStop = True
            txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            txtCommon(4).Focus()
            LogSaleModifyStep(traceOn, "C2-053", "Stopped: invalid state code", "Command2_Click")
            Exit Sub
        End If

        LogSaleModifyStep(traceOn, "C2-059", "Invoice validation completed", "Command2_Click")

        ' Control 1 shows the margin only when it is at or below minimummargin. Control 6 always
        ' shows it. Other values skip the margin step.
        If pms.Mytable328.Fields("saleprofitcontrol").Value = 1 Then
            LogSaleModifyStep(traceOn, "C2-060", "START margin calculation; control=1", "Command2_Click")
            MaMi = MarginOnBillShortAlert(Me)
            LogSaleModifyStep(traceOn, "C2-061", "END margin calculation; margin=" & MaMi.ToString(), "Command2_Click")
            ' The margin is rounded to two decimals through Format before it is compared or shown.
            ' For example, 12.3456 becomes "12.35" and then 12.35. A DBNull marginmessage falls
            ' back to a fixed label.
            MaMi = Format(Val(MaMi), "########0.00")
            If MaMi <= pms.Mytable328.Fields("minimummargin").Value Then
                MsgBox(IIf(IsDBNull(pms.Mytable328.Fields("marginmessage").Value) = True, "Total Margine", pms.Mytable328.Fields("marginmessage").Value) & "   :" & MaMi.ToString & " %")
            End If
        ElseIf pms.Mytable328.Fields("saleprofitcontrol").Value = 6 Then
            LogSaleModifyStep(traceOn, "C2-062", "START margin calculation; control=6", "Command2_Click")
            MaMi = MarginOnBillShortAlert(Me)
            LogSaleModifyStep(traceOn, "C2-063", "END margin calculation; margin=" & MaMi.ToString(), "Command2_Click")
            MaMi = Format(Val(MaMi), "########0.00")
            MsgBox(IIf(IsDBNull(pms.Mytable328.Fields("marginmessage").Value) = True, "Total Margin", pms.Mytable328.Fields("marginmessage").Value) & "   :" & MaMi.ToString & " %")
        End If

        sTime = sTime & vbCrLf & "7 (Alert Start): " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        Style = MsgBoxStyle.Question + MsgBoxStyle.YesNo
        Dim modifyBtn As String = Command2.Text.Trim
        ' Mid from position 2 drops the leading ampersand of the caption. "&Modify" gives four
        ' spaces, then "Modify !!! ", then a carriage return and "Are You Sure ?".
        msg2 = Space(4) & Mid(modifyBtn, 2, Len(modifyBtn)) & " !!! " & Chr(13) & "Are You Sure ?"
        LogSaleModifyStep(traceOn, "C2-070", "Showing final Modify confirmation", "Command2_Click")
        Msg = MsgBox(msg2, Style)
        LogSaleModifyStep(traceOn, "C2-071", "Confirmation closed; answer=" & Msg.ToString(), "Command2_Click")
        sTime = sTime & vbCrLf & "7-0 (Alert Start): " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        If Msg = MsgBoxResult.Yes Then

            LogSaleModifyStep(traceOn, "C2-080", "START confirmed Modify workflow", "Command2_Click")
            LogSaleModifyStep(traceOn, "C2-081", "START removing Sale button handlers", "Command2_Click")
            ' The handlers are removed before any saving starts. SaleBtnAddHandle after SkipSale
            ' puts them back on every path that gets past the confirmation.
            SaleBtnRemoveHandle()
            LogSaleModifyStep(traceOn, "C2-082", "END removing Sale button handlers", "Command2_Click")

            If Command2.Text = "&Modify" Then
                pms.upstackmodify = True
            Else
                pms.upstackmodify = False
            End If
            ' Only Accept calls JK_AcceptSale, passing the invoice number and the form's window
            ' handle. Both branches keep the invoice number in invno, which Modify later writes
            ' back to Text5.
            If Command2.Text = "&Accept" Then
                invno = Text5.Text
                chkstk = 1
                pmsessgb.JK_AcceptSale(Text5.Text, Me.Handle.ToInt32)
            Else
                invno = Text5.Text
                chkstk = 2
            End If

            ' K starts at zero before it is handed to DistributionAdd and MoneyReceiptSaleFormAdd.
            K = 0
            sTime = sTime & vbCrLf & "7-1: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

            RmkUpdtStr = ""
            LogSaleModifyStep(traceOn, "C2-090", "START GST detail preparation", "Command2_Click")
            If Command2.Text = "&Accept" Then
                asSaleGSTINDetails()
            Else

                ' On Modify, GST details are rebuilt only when the new total in Text14 is above
                ' the stored GROSS of this invoice. With pmsIxvalinEnt they are always rebuilt.
                ' For example, stored 1000 and new 1200 rebuilds; new 900 rebuilds only with the
                ' flag.
                pms.Mytable5.Index = "sale1"
                tempString = Text5.Text.Trim
                pms.Mytable5.Seek("=", tempString)
                ' A DAO Seek on the "sale1" index sets NoMatch when no row has this invoice
                ' number. In that case only the pmsIxvalinEnt flag can trigger the GST rebuild.
                If pms.Mytable5.NoMatch = False Then
                    dTotalAmountForTCS = pms.Mytable5.Fields("GROSS").Value
                    If Val(Text14.Text) > dTotalAmountForTCS Then
                        asSaleGSTINDetails()
                    Else
                        If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then asSaleGSTINDetails()
                    End If
                Else
                    If Sk_Mod_Req_Globalfunction.pmsIxvalinEnt = True Then asSaleGSTINDetails()
                End If
            End If
            LogSaleModifyStep(traceOn, "C2-091", "END GST detail preparation", "Command2_Click")

            ' The list is handed to DistributionAdd, and its count is logged afterwards as
            ' productLogs. It then goes into the user-log work item.
            Dim sale_pmsUserLogs As New System.Collections.Generic.List(Of PmsUtl.UserLogModel)
            LogSaleModifyStep(traceOn, "C2-100", "START DistributionAdd; rows=" & ListGrid.Rows.ToString(), "Command2_Click")
            ' asMoney, Cr and RmkUpdtStr are read after this call. They drive the currency checks,
            ' the money receipt amount and the dues adjustment below.
            Call DistributionAdd(Me, Sk_FrmFooter, pmsFrmDistributionObjectControls, pmsFrmOtherInfo, asMoney, Cr, K, Nothing, asPaidAmtFromF3, RmkUpdtStr, frmSaleF5, sale_pmsUserLogs, IsExAdjBoxOpen)
            LogSaleModifyStep(traceOn, "C2-101", "END DistributionAdd; paidAmt=" & asMoney.ToString() & ", isCurrency=" & Cr.ToString() & ", productLogs=" & sale_pmsUserLogs.Count.ToString(), "Command2_Click")
            ' With currency box setting 2 or 3, a non-credit invoice whose currency entry is not
            ' complete (Cr False) skips everything below and falls through to SkipSale. No user
            ' log is queued in that case.
            If ((pms.Mytable328.Fields("showcurrencybox").Value = 2 Or pms.Mytable328.Fields("showcurrencybox").Value = 3) And Cr = False) And UCase(Trim(Me.Combo9.Text)) <> "CREDIT" Then
                LogSaleModifyStep(traceOn, "C2-102", "Leaving save flow: mandatory currency entry incomplete", "Command2_Click")
            Else
                LogSaleModifyStep(traceOn, "C2-110", "START preparing user-log work item", "Command2_Click")
                ' The action code is 1 for Accept and 2 otherwise. The totals come from Text14,
                ' Text40, Text4 and Text31, each converted with Val, so blank text counts as 0.
                userLogItem = PmsUtl.PrepareUserlogWorkItem(Me.Text, invno, "SALE", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", sale_pmsUserLogs, IIf((Command2.Text.Replace("&", "")) = "Accept", 1, 2), 1101)
                LogSaleModifyStep(traceOn, "C2-111", "END preparing user-log work item; START queue", "Command2_Click")
                PmsUtl.QueuePreparedUserlog(userLogItem)
                LogSaleModifyStep(traceOn, "C2-112", "END user-log queue", "Command2_Click")

                LogSaleModifyStep(traceOn, "C2-120", "START loyalty update", "Command2_Click")
                ' The pending loyalty list is built with the same 1/2 action code and then written
                ' to the table. The order of these two calls matters.
                asMakeListOfPendingLoyalty(IIf(Command2.Text = "&Accept", 1, 2))
                asInsertUpdateLoyaltyInTable()
                LogSaleModifyStep(traceOn, "C2-121", "END loyalty update", "Command2_Click")

                sTime = sTime & vbCrLf & "8: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
                ' A credit invoice is stopped only when currency setting 2 or 3 is on, the amount
                ' received differs from the total in Text14, and Cr is False. For example, a total
                ' of 500 with 500 received goes on even with Cr False. Other invoice types stop
                ' whenever Cr is False under setting 2 or 3.
                If Combo9.Text = "Credit" Then
                    If ((pms.Mytable328.Fields("showcurrencybox").Value = 2 Or pms.Mytable328.Fields("showcurrencybox").Value = 3) And (Not (asMoney = Val(Text14.Text)))) Then
                        If Cr = False Then
                            LogSaleModifyStep(traceOn, "C2-122", "Leaving save flow: credit currency validation incomplete", "Command2_Click")
                            ' The jump comes after the user log and loyalty writes. Receipts, tax
                            ' details and the form reset are skipped, but the end steps after
                            ' SkipSale still run.
                            GoTo SkipSale
                        End If
                    End If
                ElseIf pms.Mytable328.Fields("showcurrencybox").Value = 2 Or pms.Mytable328.Fields("showcurrencybox").Value = 3 Then
                    If Cr = False Then
                        LogSaleModifyStep(traceOn, "C2-123", "Leaving save flow: cash currency validation incomplete", "Command2_Click")
                        GoTo SkipSale
                    End If
                End If

                ' The payment mode text from the invoice comment form is mapped to a one-letter
                ' code. Blank or unlisted text is treated as cash, "C".
                wtyp = SK_FrmInvCamnt.Text10.Text
                If wtyp = "CASH" Then
                    wtyp = "C"
                ElseIf wtyp = "CHEQUE" Then
                    wtyp = "H"
                ElseIf wtyp = "DRAFT" Then
                    wtyp = "D"
                ElseIf wtyp = "ECS" Then
                    wtyp = "E"
                ElseIf wtyp = "CARD" Then
                    wtyp = "R"
                Else
                    wtyp = "C"
                End If

                ' Account, mode, cheque and card fields are read only for non-cash modes. For
                ' cash, these strings stay Nothing when passed to the receipt routines.
                If wtyp <> "C" Then
                    lstraccunt = SK_FrmInvCamnt.MaskEdBox2.Text
                    lstrpaymod = SK_FrmInvCamnt.Text9.Text
                    chkqut = SK_FrmInvCamnt.Text8.Text
                    chkcaj = SK_FrmInvCamnt.Text11.Text
                End If

                sTime = sTime & vbCrLf & "9: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
                If useRefundAmountSale = True Then
                    LogSaleModifyStep(traceOn, "C2-130", "START refund journal update", "Command2_Click")
                    JournalReceiptSaleFormAdd(Me, "")
                    LogSaleModifyStep(traceOn, "C2-131", "END refund journal update", "Command2_Click")
                End If

                LogSaleModifyStep(traceOn, "C2-140", "START money-receipt update; isCurrency=" & Cr.ToString(), "Command2_Click")
                ' The amount received is passed only when Cr is True. Otherwise the receipt is
                ' written with 0.
                If Cr = True Then
                    MoneyReceiptSaleFormAdd(Me, asMoney, 0, Cr, wtyp, lstrpaymod, lstraccunt, chkcaj, chkqut, K, False)
                Else
                    MoneyReceiptSaleFormAdd(Me, 0, 0, Cr, wtyp, lstrpaymod, lstraccunt, chkcaj, chkqut, K, False)
                End If
                LogSaleModifyStep(traceOn, "C2-141", "END money-receipt update", "Command2_Click")
                sTime = sTime & vbCrLf & "10: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
                If Command2.Text = "&Accept" Then
                    If RmkUpdtStr <> "" Then
                        ' RmkUpdtStr is split on "*". Part 0 must be above 0, part 1 is the
                        ' amount, and part 2 is a reference. For example, "1*250*R12" adjusts 250
                        ' against "R12".
                        Dim pmsAcStr() As String = Split(RmkUpdtStr, "*")
                        If Val(pmsAcStr(0)) > 0 Then
                            Dim pmsRet As String = ""
                            LogSaleModifyStep(traceOn, "C2-150", "START dues adjustment money receipt", "Command2_Click")
                            pmsRet = MoneyReceiptSaleForDuesAmountAdjustment(Me, Cr, wtyp, lstrpaymod, lstraccunt, chkcaj, chkqut, Val(pmsAcStr(1)), pmsAcStr(2))
                            LogSaleModifyStep(traceOn, "C2-151", "END dues adjustment money receipt; receipt=" & pmsRet, "Command2_Click")
                            If pmsAcStr(2) <> "" Then
                                ' Sk_SaveBillAdjDetailDAO takes the LabelShow(2) control rather
                                ' than a string. The reference is placed in its text for the call,
                                ' and the label's own text is put back afterwards.
                                Dim temprecnum As String = LabelShow(2).Text
                                LabelShow(2).Text = pmsAcStr(2)
                                LogSaleModifyStep(traceOn, "C2-152", "START saving dues bill-adjustment detail", "Command2_Click")
                                SK_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO(pmsRet, LabelShow(2), SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, pms.Db, "&MODIFY")
                                LogSaleModifyStep(traceOn, "C2-153", "END saving dues bill-adjustment detail", "Command2_Click")
                                LabelShow(2).Text = temprecnum
                            End If
                            ' This parameterised DAO query deletes the row of table xxx whose sno
                            ' is "[money]" followed by the receipt number just returned.
                            Dim delMoneyLog As Microsoft.Office.Interop.Access.Dao.QueryDef = pms.Db.CreateQueryDef("", "PARAMETERS pSno Text (255); delete from xxx where sno=[pSno]")
                            delMoneyLog.Parameters("pSno").Value = "[money]" & pmsRet
                            delMoneyLog.Execute()
                        End If
                    End If
                End If

                sTime = sTime & vbCrLf & "11: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
                LogSaleModifyStep(traceOn, "C2-160", "START deleting zero-value collection rows", "Command2_Click")
                ' This ADO command uses a positional ? parameter bound to the trimmed invoice
                ' number, up to 255 characters. Only this invoice's collection rows with a zero
                ' amount are removed.
                Dim delCollection As New ADODB.Command
                delCollection.ActiveConnection = pms.G_Con
                delCollection.CommandText = "delete * from rscollectiondetail where invno=? and cAmount=0"
                delCollection.Parameters.Append(delCollection.CreateParameter("invno", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Trim(Text5.Text)))
                delCollection.Execute()
                LogSaleModifyStep(traceOn, "C2-161", "END deleting zero-value collection rows", "Command2_Click")

                sTime = sTime & vbCrLf & "12: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

                LogSaleModifyStep(traceOn, "C2-170", "START saving Sale tax details", "Command2_Click")
                ' The caption without its ampersand, in upper case ("MODIFY" or "ACCEPT"), is the
                ' action. Sale details use the ListGrid row count, and sale return details use the
                ' row count of frmSaleF5.Grid2.
                pmsSaveModifyTaxDetails(Me.pmsFrmTaxDetail_SALE, Command2.Text.Replace("&", "").ToUpper, "SALE", Text5.Text, ListGrid.Rows)
                LogSaleModifyStep(traceOn, "C2-171", "END saving Sale tax details; START Sale Return tax details", "Command2_Click")
                pmsSaveModifyTaxDetails(frmSaleF5.pmsFrmTaxDetail_RETURN, Command2.Text.Replace("&", "").ToUpper, "SALERET", Text5.Text, frmSaleF5.Grid2.Rows.Count)
                LogSaleModifyStep(traceOn, "C2-172", "END saving Sale Return tax details", "Command2_Click")

                LogSaleModifyStep(traceOn, "C2-180", "START resetting tax forms and preparing SMS", "Command2_Click")
                asResetSavedTaxDetailForms()
                asPrepairSMSForSale()
                LogSaleModifyStep(traceOn, "C2-181", "END resetting tax forms and preparing SMS", "Command2_Click")
                sTime = sTime & vbCrLf & "13: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
                LogSaleModifyStep(traceOn, "C2-190", "START closing invoice-comment form", "Command2_Click")
                SK_FrmInvCamnt.Close()
                LogSaleModifyStep(traceOn, "C2-191", "END closing invoice-comment form", "Command2_Click")
                ' The paid amount was passed into DistributionAdd above. It is set back to 0 here
                ' so the next invoice does not start with it.
                asPaidAmtFromF3 = 0
                sTime = sTime & vbCrLf & "14: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

                LogSaleModifyStep(traceOn, "C2-200", "START DistributionLoad_Init", "Command2_Click")
                DistributionLoad_Init(Me, 0, pmsFrmDistributionObjectControls)
                LogSaleModifyStep(traceOn, "C2-201", "END DistributionLoad_Init", "Command2_Click")

                sTime = sTime & vbCrLf & "15: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
                ' Accept clears the sale return and footer forms. Modify instead clears the row
                ' action flags and writes the captured invoice number back to Text5.
                If Command2.Text <> "&Modify" Then
                    asResetSaleReturnAndFooterForms()
                End If

                If Command2.Text = "&Modify" Then
                    LogSaleModifyStep(traceOn, "C2-210", "START clearing row action flags", "Command2_Click")
                    ' Column 59 of each row, from 0 to Rows - 1, holds the added or deleted
                    ' marker. Clearing it stops a later save from treating those rows as changed
                    ' again.
                    For i = 0 To ListGrid.Rows - 1         ' RESET THE ADDED OR DELETED VALUE
                        ListGrid.set_TextMatrix(i, 59, "")
                    Next
                    Text5.Text = invno
                    LogSaleModifyStep(traceOn, "C2-211", "END clearing row action flags", "Command2_Click")
                End If
                sTime = sTime & vbCrLf & "16: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            End If
        Else
            LogSaleModifyStep(traceOn, "C2-079", "User answered No; returning focus to product entry", "Command2_Click")
            TextPrd.Focus()
        End If
SkipSale:
        sTime = sTime & vbCrLf & "17: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
        ' The refresh runs only when the FLX1 array has more than two members, because it uses
        ' _FLX1_2.
        If FLX1.Count > 2 Then
            LogSaleModifyStep(traceOn, "C2-220", "START last-invoice gross refresh", "Command2_Click")
            asLastInvGross.asShowLastFinishedInvoiceAndGross(pms.G_Con.ConnectionString, _FLX1_2, "SALE", pms.LoginOperator, True)
            LogSaleModifyStep(traceOn, "C2-221", "END last-invoice gross refresh", "Command2_Click")
        End If

        sTime = sTime & vbCrLf & "18: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

        sTime = sTime & vbCrLf & "-----------------------------------------" & vbCrLf

        ' Each folder level is created if it is missing. WriteAllText is called with append False,
        ' so each click replaces the file with this run's timings.
        tempString = My.Application.Info.DirectoryPath & "\OPERATION"
        If Not System.IO.Directory.Exists(tempString) Then
            System.IO.Directory.CreateDirectory(tempString)
        End If
        tempString = My.Application.Info.DirectoryPath & "\OPERATION\PMSLOG"
        If Not System.IO.Directory.Exists(tempString) Then
            System.IO.Directory.CreateDirectory(tempString)
        End If
        tempString = My.Application.Info.DirectoryPath & "\OPERATION\PMSLOG\" & "SALE_ACCEPT_LOG.txt"
        My.Computer.FileSystem.WriteAllText(tempString, sTime, False)
        LogSaleModifyStep(traceOn, "C2-230", "Legacy SALE_ACCEPT_LOG written; START restoring handlers", "Command2_Click")
        SaleBtnAddHandle()
        LogSaleModifyStep(traceOn, "C2-231", "END restoring handlers", "Command2_Click")
        ' userLogItem is set only on the path that queued a user log. Cancelled or
        ' currency-stopped saves have nothing to release.
        If userLogItem IsNot Nothing Then
            LogSaleModifyStep(traceOn, "C2-240", "START releasing queued user log", "Command2_Click")
            PmsUtl.ReleasePreparedUserlog(userLogItem)
            LogSaleModifyStep(traceOn, "C2-241", "END releasing queued user log", "Command2_Click")
        End If
        LogSaleModifyStep(traceOn, "C2-999", "Command2_Click completed", "Command2_Click")

    End Sub
End Class
