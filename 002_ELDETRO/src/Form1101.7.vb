' Handles the buttons of a transfer-out entry form: saving a new or modified invoice, closing the
' window, and opening master and detail dialogs. The save handler runs a chain of checks (party
' licence, form check, state code, margin alert, cash restriction), asks for confirmation, hands
' the write to TransferOutAdd, logs the user action, posts money receipts and dues adjustments,
' saves tax details for the sale and return grids, then resets the form. The Command2 caption
' switches the whole flow between "&Accept" (new entry) and "&Modify". Every handler uses On Error
' Resume Next, so a failing statement is skipped and the following steps still run.
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.Compatibility


Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form
	
	
    ''' <summary>
    ''' Runs the full save sequence. strTimeLog collects numbered timestamps at checkpoints and is
    ''' written to a file at the end, so the last number in it shows how far a run got. The early
    ''' Exit Sub checks never reach that write, so they leave the previous timing file in place.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        'Command2_Click

        On Error Resume Next

        ' Deletes any save error log left by an earlier attempt before this attempt starts.
        If System.IO.File.Exists(Application.StartupPath & "\operation\errorlog\StockTransferOutSaveErr.txt") = True Then
            System.IO.File.Delete(Application.StartupPath & "\operation\errorlog\StockTransferOutSaveErr.txt")
        End If
        Dim OldInvoiceNo As String = String.Empty
        Dim Ans As Integer
        Dim ErrString As String = String.Empty
        Dim b As String = String.Empty
        Dim Style As MsgBoxStyle
        Dim GrossAmt1 As Double
        Dim Count As Integer
        Dim ModStr As String
        Dim dblgross As Double
        Dim Z As Integer
        Dim asText5 As String = String.Empty
        Dim AdvanceTaxbillno As String
        Dim chqno, chqdate, banname As String
        Dim autobuyamt As Double
        Dim autoBuyNo As String
        Dim refmoney As Double
        Dim useRefundAmount As Boolean

        ' The party text is reduced by DateFormatDll.Cutting1, and its numeric value is checked
        ' together with the date in Text6. A result of 1 only warns and lets the save continue, 2
        ' blocks it, and any other value passes silently.
        ModStr = DateFormatDll.Cutting1(TextParty.Text)
        Dim validateReturn As Integer
        Dim strTimeLog As String = String.Empty
        strTimeLog = "1. " & Format(Now, "hh:mm:ss")
        validateReturn = asValidateDLNo(Val(ModStr), Text6.Text)
        Select Case validateReturn
            Case 1 'warning and allow save
                MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")

            Case 2 'don not allow for saving
                MsgBox("Can not proceed with selected party!" & vbCr & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
                TextParty.Focus()
                Exit Sub
        End Select
        strTimeLog = strTimeLog & vbCrLf & "2. " & Format(Now, "hh:mm:ss")
        ' This check comes after the licence prompt, so a disabled button can still show the
        ' licence message before leaving.
        If Command2.Enabled = False Then Exit Sub
        ' Saving stops only when TransferOutCheck returns 2; any other value continues.
        Count = TransferOutCheck(Me)
        If Count = 2 Then Exit Sub
        strTimeLog = strTimeLog & vbCrLf & "3. " & Format(Now, "hh:mm:ss")
        ' A state code of "0", "00" or blank blocks saving. The state-name box txtCommon(4) is
        ' then unlocked, highlighted and focused so the user can pick a state.
        If txtCommon(5).Text.Trim = "0" Or txtCommon(5).Text.Trim = "00" Or txtCommon(5).Text.Trim = "" Then
            MsgBox("State Name With Valid State Code Is Required.", MsgBoxStyle.Information, "Invalid State Code")
            txtCommon(4).Enabled = True
            txtCommon(4).TabStop = True
            txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            txtCommon(4).Focus()
            Exit Sub
        End If
        strTimeLog = strTimeLog & vbCrLf & "4. " & Format(Now, "hh:mm:ss")
        ' When saleprofitcontrol is 1, the bill margin is rounded to two decimals through Format
        ' and compared with minimummargin. At or below the minimum only a message appears and
        ' saving goes on. For example, 4.567 becomes 4.57, and with a minimum of 5 the message is
        ' shown.
        If KbModCommonForAll.GetParameterDataTable("saleprofitcontrol", False, 0) = 1 Then
            GrossAmt1 = MarginOnBillShortAlertTout(Me)
            GrossAmt1 = Format(Val(GrossAmt1), "########0.00")
            If GrossAmt1 <= KbModCommonForAll.GetParameterDataTable("minimummargin", False, 0) Then
                MsgBox(KbModCommonForAll.GetParameterDataTable("marginmessage", False, 0) & "   :" & GrossAmt1.ToString)
            End If
        End If
        ''Added to restrict cash billing
        If Combo9.SelectedItem = "Cash" Then
            ' The cash restriction is consulted only when Combo9 shows "Cash".
            If CashBillingDisable(Me) Then
                MsgBox("Cash billing is restricted as per the PMS Control Panel settings.", MsgBoxStyle.Information, "Cash Billing Disable")
                Exit Sub
            End If
        End If
        strTimeLog = strTimeLog & vbCrLf & "5. " & Format(Now, "hh:mm:ss")
        Style = MsgBoxStyle.Question + MsgBoxStyle.YesNo
        b = Command2.Text.Trim
        ' Mid from position 2 drops the first character of the caption, the access-key ampersand,
        ' so "&Accept" reads "Accept !!!" in the prompt.
        ErrString = Space(4) & Mid(b, 2, b.Length) & " !!! " & Chr(13) & "Are You Sure ?"
        Ans = MsgBox(ErrString, Style)
        strTimeLog = strTimeLog & vbCrLf & "6. " & Format(Now, "hh:mm:ss")

        Dim TrMsLog As New List(Of PmsUtl.UserLogModel)
        If Ans = MsgBoxResult.Yes Then
            ' Button handlers are detached while the save runs and reattached by ToutBtnAddHandle
            ' after the form is cleared.
            ToutBtnRemoveHandle()
            ' OldInvoiceNo keeps the invoice number from before the save. It is written to the
            ' user log, and in Modify mode it is put back into Text5 after the form is cleared.
            If Command2.Text = "&Accept" Then
                OldInvoiceNo = Text5.Text
                Call pmsessgballTransferout.JK_AcceptAll(Text5.Text, "transferout", Me.Handle.ToInt32)
            Else
                OldInvoiceNo = Text5.Text
                Text5.Focus()
            End If

            If Command2.Text = "&Modify" Then
                upstackmodify = True
            Else
                upstackmodify = False
            End If
            strTimeLog = strTimeLog & vbCrLf & "7. " & Format(Now, "hh:mm:ss")
            strTimeLog = strTimeLog & vbCrLf & "8. " & Format(Now, "hh:mm:ss")

            ' GSTIN details are gathered for every new entry. On modify they are gathered only
            ' when the new total in Text14 exceeds the GROSS stored for this invoice, found by
            ' seeking Text5 on the sale1 index. With 1000 stored, a new total of 1200 triggers it
            ' and 900 does not.
            If Command2.Text = "&Accept" Then
                Call asToutGSTINDetails()
            Else
                Mytable1101.Index = "sale1"
                asText5 = Text5.Text.Trim
                Mytable1101.Seek("=", asText5)
                If Mytable1101.NoMatch = False Then
                    dblgross = Mytable1101.Fields("GROSS").Value
                    If Val(Text14.Text) > dblgross Then
                        Call asToutGSTINDetails()
                    End If
                End If
            End If
            strTimeLog = strTimeLog & vbCrLf & "9. " & Format(Now, "hh:mm:ss")

            ' TransferOutAdd writes the entry and fills refmoney, useRefundAmount, autoBuyNo and
            ' the change list TrMsLog by reference. These values drive the receipt, adjustment and
            ' logging steps below.
            Call TransferOutAdd(Me, pmsFrmOtherInfoTout, pmsFrmTransferoutObjectControls, frmToutF5, refmoney, useRefundAmount, Nothing, autoBuyNo, TrMsLog)
            ' The user log records action code 1 for Accept and 2 for any other caption.
            PmsUtl.WriteUserlog_Thread(Me.Text, OldInvoiceNo, "TOUT", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", TrMsLog, IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), 3301)

            txtProdPos.Text = ""
            strTimeLog = strTimeLog & vbCrLf & "10. " & Format(Now, "hh:mm:ss")
            If useRefundAmountTout = True Then
                Call JournalReceiptTOUTFormAdd(Me, "")
            End If
            strTimeLog = strTimeLog & vbCrLf & "11. " & Format(Now, "hh:mm:ss")
            ' When showcurrencybox is 2 or 3 and no refund amount is used, the jump to SKIP_EXIT
            ' skips receipt posting, tax detail saving and form clearing. For Credit sales the
            ' jump also requires refmoney to differ from the bill total in Text14.
            If Combo9.Text = "Credit" Then
                If (Mytable328.Fields("showcurrencybox").Value = 2 Or Mytable328.Fields("showcurrencybox").Value = 3) And Not (refmoney = Val(Text14.Text)) Then
                    If Not useRefundAmount Then GoTo SKIP_EXIT
                End If
            Else
                If Mytable328.Fields("showcurrencybox").Value = 2 Or Mytable328.Fields("showcurrencybox").Value = 3 Then
                    If Not useRefundAmount Then GoTo SKIP_EXIT
                End If
            End If

            ' The payment mode chosen in SK_FrmInvCamnt is mapped to a one-letter code, and any
            ' unrecognised mode is treated as cash. Cheque number, date, bank and bill number are
            ' read only for non-cash modes and stay unset for cash.
            Dim asCash As String = SK_FrmInvCamnt.Text10.Text
            If asCash = "CASH" Then
                asCash = "C"
            ElseIf asCash = "CHEQUE" Then
                asCash = "H"
            ElseIf asCash = "DRAFT" Then
                asCash = "D"
            ElseIf asCash = "ECS" Then
                asCash = "E"
            ElseIf asCash = "CARD" Then
                asCash = "R"
            Else
                asCash = "C"
            End If
            If asCash <> "C" Then
                chqno = SK_FrmInvCamnt.MaskEdBox2.Text
                chqdate = SK_FrmInvCamnt.Text9.Text
                banname = SK_FrmInvCamnt.Text8.Text
                AdvanceTaxbillno = SK_FrmInvCamnt.Text11.Text
            End If

            ' With useRefundAmount set, the receipt is posted for refmoney; otherwise an amount of
            ' 0 is passed.
            If useRefundAmount Then
                MoneyReceiptTransferOutFormAdd(Me, refmoney, 0, useRefundAmount, asCash, chqdate, chqno, AdvanceTaxbillno, banname, autobuyamt, False)
            Else
                MoneyReceiptTransferOutFormAdd(Me, 0, 0, useRefundAmount, asCash, chqdate, chqno, AdvanceTaxbillno, banname, autobuyamt, False)
            End If

            sTime = sTime & vbCrLf & "10: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")
            ' On a new entry, autoBuyNo is split on "*". A positive first part posts a dues
            ' adjustment receipt for the amount in the second part against the reference in the
            ' third. For example, "1*250*A12" adjusts 250 against A12.
            If Command2.Text = "&Accept" Then
                If autoBuyNo <> "" Then
                    Dim arrautoBuy As String()

                    Dim MoneyAdjust As String
                    arrautoBuy = Split(autoBuyNo, "*")
                    If Val(arrautoBuy(0)) > 0 Then
                        MoneyAdjust = ""
                        MoneyAdjust = MoneyReceiptTransferOutForDuesAmountAdjustment(Me, useRefundAmount, asCash, chqdate, chqno, AdvanceTaxbillno, banname, Val(arrautoBuy(1)), arrautoBuy(2))
                        If arrautoBuy(2) <> "" Then
                            ' LabelShow(2) temporarily holds the adjustment reference because that
                            ' label is what gets passed to the adjustment save. Its own text is
                            ' restored right after.
                            Dim tempAdjNo As String = LabelShow(2).Text
                            LabelShow(2).Text = arrautoBuy(2)
                            SK_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO(MoneyAdjust, LabelShow(2), SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, pms.Db, "&MODIFY")
                            LabelShow(2).Text = tempAdjNo
                        End If

                        ''to rollback posted money receipt
                        pms.Db.Execute("delete from xxx where sno='" & "[money]" & Replace(MoneyAdjust, "'", "''") & "'")
                        ''

                    End If
                End If
            End If
            strTimeLog = strTimeLog & vbCrLf & "12. " & Format(Now, "hh:mm:ss")
            strTimeLog = strTimeLog & vbCrLf & "13. " & Format(Now, "hh:mm:ss")

            ''Update Tax Details

            Call pmsSaveModifyTaxDetails(pmsFrmTaxDetail_TOUT, Command2.Text.Replace("&", "").ToUpper(), "TOUT", Text5.Text, ListGrid.Rows)

            ' Each tax detail dialog is closed and replaced with a fresh instance after its save,
            ' so the next entry starts without the previous tax rows.
            pmsFrmTaxDetail_TOUT.Close()
            pmsFrmTaxDetail_TOUT = Nothing
            pmsFrmTaxDetail_TOUT = New pmsFrmTaxDetails

            ' Return-side tax details are saved under "TOUTRET", passing the row count of the
            ' return form's grid.
            Call pmsSaveModifyTaxDetails(frmToutF5.pmsFrmTaxDetail_RETURN, Command2.Text.Replace("&", "").ToUpper(), "TOUTRET", Text5.Text, frmToutF5.Grid2.Rows.Count)

            frmToutF5.pmsFrmTaxDetail_RETURN.Close()
            frmToutF5.pmsFrmTaxDetail_RETURN = Nothing
            frmToutF5.pmsFrmTaxDetail_RETURN = New pmsFrmTaxDetails

            ' The return form is rebuilt only after new entries; in Modify mode it is kept with
            ' its data.
            If Command2.Text <> "&Modify" Then
                frmToutF5.Dispose()
                frmToutF5 = New PmsfrmSaleReturn
            End If

            Call asPrepairSMSForTOUT()
            strTimeLog = strTimeLog & vbCrLf & "14. " & Format(Now, "hh:mm:ss")

            ''Clear all product
        1600:
            ' Product rows are always cleared, but the form is reinitialised through
            ' TransferOutLoad_INIT only for Accept.
            Call TransferoutClearProducts(Me)
            strTimeLog = strTimeLog & vbCrLf & "15. " & Format(Now, "hh:mm:ss")
            If Command2.Text = "&Accept" Then TransferOutLoad_INIT(Me, 1)
            strTimeLog = strTimeLog & vbCrLf & "16. " & Format(Now, "hh:mm:ss")
            strTimeLog = strTimeLog & vbCrLf & "17. " & Format(Now, "hh:mm:ss")

            ToutBtnAddHandle()

            ' In Modify mode, column 60 of every grid row is blanked and the old invoice number is
            ' restored, which leaves the form on the same invoice.
            If Command2.Text = "&Modify" Then
                For Z = 0 To ListGrid.Rows - 1
                    ListGrid.set_TextMatrix(Z, 60, "")
                Next
                Text5.Text = OldInvoiceNo
            End If
            strTimeLog = strTimeLog & vbCrLf & "18. " & Format(Now, "hh:mm:ss")
        Else
            TextPrd.Focus()
        End If
' Reached after a full save, after a declined prompt, or by the showcurrencybox jump. In each case
' the last-finished-invoice display is refreshed and the timing log is written.
SKIP_EXIT:
        strTimeLog = strTimeLog & vbCrLf & "19. " & Format(Now, "hh:mm:ss")
        asLastInvGross.asShowLastFinishedInvoiceAndGross(pms.G_Con.ConnectionString, Me.FLX1(2), "TOUT", pms.LoginOperator, True)
        strTimeLog = strTimeLog & vbCrLf & "20. " & Format(Now, "hh:mm:ss")

        OldInvoiceNo = Nothing
        Ans = 0
        ErrString = Nothing
        b = Nothing
        Style = Nothing
        GrossAmt1 = 0
        Count = Nothing
        ModStr = Nothing
        dblgross = 0
        Z = Nothing
        asText5 = Nothing
        ' The final False argument overwrites the timing file instead of appending to it.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\pmslog\transferout_Command2_CLICK.txt", strTimeLog, False)
    End Sub
	
	Private Sub Command2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Enter
		On Error Resume Next
		' Totals are recalculated whenever the save button gains focus, so the confirmation uses
		' current figures. Red marks the focused button, and Leave turns it lime again.
		Call TransferOutCalTotal(Me)
		Command2.BackColor = System.Drawing.Color.Red
	End Sub
	
    Private Sub Command2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown
        On Error Resume Next
        ' Shift+PageUp returns focus to the product field.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextPrd.Focus()
        End If
    End Sub
	
	Private Sub Command2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress
		On Error Resume Next
		' Escape (27) sends focus to the party field for a new entry, or to the invoice number
		' field in modify mode.
		If Asc(eventArgs.KeyChar) = 27 Then
			If Command2.Text = "&Accept" Then
                TextParty.Focus()
			Else
				Text5.Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
	End Sub
	
	Private Sub Command2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Leave
		On Error Resume Next
		Command2.BackColor = System.Drawing.Color.Lime
	End Sub
	
    Private Sub Command20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command20.Click
        On Error Resume Next

        Dim Part_Purchase As New PmsConversionNet4.Main
        Part_Purchase.G_conJK = pms.G_Con
        Part_Purchase.Mytable328JK = pms.Mytable328
        Dim Part_Purchase1 As New PmsConversionNet4.pmsgodownmaster
        ' Opens the godown master through SK_MasterForm in mode 1, passing Command20 as the
        ' related control.
        Call SK_G_Mod_Globalfunction.SK_MasterForm(Command20, Part_Purchase1, 1)

    End Sub
	
	Private Sub Command20_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command20.MouseDown
        On Error Resume Next
        ' The pixel coordinates are converted to twips and back, and the button value is
        ' multiplied by &H100000 before the cast. The event is then forwarded to the form's own
        ' MouseDown handler.
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Call Form1101_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
        X = 0
        Y = 0
    End Sub
	
	Private Sub Command21_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command21.Click
		On Error Resume Next
        ' NewTaxNameCre is set to 1 before Form19 opens with Combo4 preset to "SALE"; Combo7 is
        ' the control passed to SK_MasterForm.
        NewTaxNameCre = 1
        Dim Part_Purchase As Object = New Form19
        Part_Purchase.Combo4.Text = "SALE"
        Call SK_G_Mod_Globalfunction.SK_MasterForm(Combo7, Part_Purchase, 1)

    End Sub
	
    Private Sub Command21_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command21.MouseDown
        On Error Resume Next
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Call Form1101_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(eventArgs.Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))
        X = 0
        Y = 0
    End Sub
	
	Private Sub Command22_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command22.Click
		On Error Resume Next
		' Only index 1 of the Command22 array acts, and it requires a party first. It marks the
		' other-info dialog as registered when Label65 is non-blank, and as inter-state when
		' Label65 differs from the statecode field of Mytable1000. After the modal dialog closes,
		' a TAB keystroke moves focus on.
		Dim Index As Integer = Command22.GetIndex(eventSender)
		Select Case Index
			Case 1
                If TextParty.Text.Trim = "" Then
                    MsgBox("Please Select Party Name First!")
                    TextParty.Focus()
                    Exit Sub
                End If
                Command22(1).TabStop = True
                If Label65.Text.Trim <> "" Then
                    pmsFrmTransferoutObjectControls.lblReg.Text = "1"
                Else
                    pmsFrmTransferoutObjectControls.lblReg.Text = "0"
                End If
                If Not Mytable1000.Fields("statecode").Value = Label65.Text.Trim Then
                    pmsFrmTransferoutObjectControls.lblInterState.Text = "1"
                Else
                    pmsFrmTransferoutObjectControls.lblInterState.Text = "0"
                End If
                pmsFrmTransferoutObjectControls.lblCallerForm.Text = "TOUT"
                pmsFrmTransferoutObjectControls.txtRMDate.Text = Text6.Text
                pmsFrmTransferoutObjectControls.ShowDialog()
                SendKeys.Send("{TAB}")
        End Select
        Index = Nothing
    End Sub
	
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		Dim Ans As MsgBoxResult
        Dim ErrString As String = String.Empty
        Dim b As String = String.Empty
		Dim Style As MsgBoxStyle
        Dim IsVerifyOk As Boolean
        ' For a new entry in multi-window mode, asCheckInvoiceIfItIsMissing must pass before the
        ' close prompt appears. The series name is passed only when cmbSeriesName is visible.
        If Command2.Text = "&Accept" Then
            If UseMultiWindow Then
                IsVerifyOk = asCheckInvoiceIfItIsMissing("TOUT", Text5.Text, IIf(cmbSeriesName.Visible, cmbSeriesName.Text, ""))
                If IsVerifyOk = False Then Exit Sub
            End If
        End If

        Style = MsgBoxStyle.Question + MsgBoxStyle.OkCancel
		b = Command3.Text.Trim
        ErrString = Space(4) & Mid(b, 2, b.Length) & " !!! " & Chr(13) & "Close This Window."
		Ans = MsgBox(ErrString, Style)
        ' On OK, automatic validation is disabled so focus changes during closing do not trigger
        ' validation. JK_RejectAll then runs with the invoice number and window handle, and the
        ' controls are cleared before the form closes.
        If Ans = MsgBoxResult.Ok Then
            Me.AutoValidate = Windows.Forms.AutoValidate.Disable
            Call pmsessgballTransferout.JK_RejectAll(Text5.Text, "transferout", Me.Handle.ToInt32, 1, Nothing)
            Me.Controls.Clear()
            Me.Close()
        Else
            TextPrd.Focus()
        End If
		Ans = Nothing
		ErrString = Nothing
		b = Nothing
		Style = Nothing
		IsVerifyOk = Nothing

    End Sub
	
	Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
		On Error Resume Next
		' Red marks the focused close button, matching the save button's focus colour.
		Command3.BackColor = System.Drawing.Color.Red
	End Sub
	
End Class
