' Event handlers for the buttons on a transfer-out invoice form. The main one is Command4_Click,
' which saves an invoice. It runs a fixed chain of checks: licence validity, state code, serial
' number, stock check, margin and cash-billing rules. After the user confirms, it saves the
' invoice, the user log, the money receipt, any bill adjustment, the tax details and the SMS, then
' prints and resets the form. Command2's caption decides between a new entry ("&Accept") and an
' edit ("&Modify") at many points. The other buttons share key handling: Esc moves focus back to
' the header, Shift+PageUp returns to TextPrd, and entering or leaving a button changes its
' colour.
Imports ADODB
Imports pmsGstValidationDll
Imports PmsGuidSourceNet4v2
Imports pmsUtl
Imports PMSWNET.DAO
Imports PmsSmEssDAOv2

Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form

	Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		' The modifier keys sit in the high word of KeyData, so dividing by &H10000 leaves only
		' the Shift/Ctrl/Alt bits to compare with ShiftMask.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = VB6.ShiftConstants.ShiftMask Then TextPrd.Focus()
	End Sub
	
	Private Sub Command3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Esc goes back to the party field while a new invoice is being entered, and to the
		' invoice number field while one is being modified.
		If KeyAscii = 27 Then
			If Command2.Text = "&Accept" Then
				TextParty.Focus()
			Else
				Text5.Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
		On Error Resume Next
		' Lime is the resting colour; Command4_Enter sets the focused button to red.
		Command3.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		On Error Resume Next
        Dim BeforeAccept As String
        Dim abc As Double, r As Double
        Dim c As Integer
        Dim CheckResult As Integer
        Dim myTag As String
        Dim New_Adj_stack_Array As String
        Dim ModeNo As String, DrawnOnBank As String, Branch As String, drawnDate As String

        BeforeAccept = String.Empty
		Dim ans As Integer
		Dim Style As MsgBoxStyle
		Dim Temp As String
        Dim BeforeEdit As Double
        Dim bTaxAvail As Boolean
		Dim MarginOnBill As Double
        Dim PartyCode As String = String.Empty
        Dim DLStatus As Integer

        'Below code added to validate the dlno
        PartyCode = DateFormatDll.Module1.Cutting1(TextParty.Text)
        ' Status 1 only warns and lets the save go on, status 2 blocks it, and any other status
        ' passes silently.
        DLStatus = asValidateDLNo(CInt(Val(PartyCode)), Text6.Text)
        If DLStatus = 1 Then
            MsgBox("DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
        ElseIf DLStatus = 2 Then
            MsgBox("Can not proceed with selected party!" & vbCr & "DL No for selected party is expired!", MsgBoxStyle.Information, "Invalid DL No")
            TextParty.Focus()
            Exit Sub
        End If

		' A state code of "0", "00" or blank is refused, and the state name box is opened for
		' input and focused so the user can fix it.
		If txtCommon(5).Text.Trim = "0" Or txtCommon(5).Text.Trim = "00" Or txtCommon(5).Text.Trim = "" Then
			MsgBox("State Name With Valid State Code Is Required.", MsgBoxStyle.Information, "Invalid State Code")
			txtCommon(4).Enabled = True
            txtCommon(4).TabStop = True
            txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
			txtCommon(4).Focus()
			Exit Sub
        End If

        pmsessgballTransferout.SK_PrevMultiStrSnoDAOAll(Me, 0, Text5, "", "Invno", "", "transferout", Db, Text6.Text, "Invdate", 0, 0, 0, Text78.Text, 0, "", Handle.ToInt32(), False)

        ' The save goes on only while Command4 is still enabled after the serial-number call
        ' above.
        If Command4.Enabled = False Then Exit Sub

        CheckResult = TransferOutCheck(Me)
		' A check result of 2 stops the save; every other result continues.
		If CheckResult = 2 Then Exit Sub

        If GetParameterDataTable("saleprofitcontrol", False, 0) = 1 Then
            MarginOnBill = MarginOnBillShortAlertTout(Me)
            ' The margin is rounded to two decimals through Format before the comparison. For
            ' example, 4.567 becomes 4.57, and with a minimum margin of 5 the message ends in "
            ' : 4.57" because Str adds a leading space. The alert does not stop the save.
            MarginOnBill = Format(Val(MarginOnBill), "########0.00")

            If MarginOnBill <= GetParameterDataTable("minimummargin", False, 0) Then
                MsgBox(GetParameterDataTable("marginmessage", False, 0) & "   :" & Str(MarginOnBill))
            End If
        End If

        If Combo9.SelectedItem = "Cash" Then
			If pms.CashBillingDisable(Me) = True Then 'chk cash billing parameter 
				MsgBox("Cash billing is restricted as per the PMS Control Panel settings.", MsgBoxStyle.Information, "Cash Billing Disable")
				Exit Sub
			End If
		End If

		Style = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        ans = MsgBox("Are You Sure", Style, "Entry for Another Invoice")
		' Answering No only refocuses the product field, then falls through to the last-invoice
		' display at ShowLastInvoice.
		If ans = MsgBoxResult.Yes Then

			' Button handlers are detached here and reattached by ToutBtnAddHandle further down,
			' so the save steps in between run without them.
			ToutBtnRemoveHandle()
            If Command2.Text = "&Accept" Then
                'store indiviual invoice data in stack and accept invoice 
                BeforeAccept = Text5.Text

                pmsessgballTransferout.JK_AcceptAll(Text5.Text, "transferout", Handle.ToInt32())
            Else
                BeforeAccept = Text5.Text
            End If

            If Command2.Text = "&Modify" Then
                upstackmodify = True
            Else
                upstackmodify = False
            End If

            If Command2.Text = "&Accept" Then
                ' A new invoice always gets its GSTIN-wise GST split built.
                asToutGSTINDetails()
            Else
                'check whether the gross has grown since the invoice was saved; if so the gst distribution is rebuilt
                Mytable1101.Index = "sale1"

                Temp = Text5.Text.Trim
                Mytable1101.Seek("=", Temp, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing)

                If Not Mytable1101.NoMatch Then
                    BeforeEdit = Mytable1101.Fields("GROSS").Value
                    ' When modifying, the split is rebuilt only if the current gross exceeds the
                    ' saved GROSS. For example, saved 1000 and now 1200 rebuilds it, while now 900
                    ' leaves it unchanged. If no saved row matches, nothing is rebuilt.
                    If Val(Text14.Text) > BeforeEdit Then
                        asToutGSTINDetails()
                    End If
                End If
            End If
            ' abc, bTaxAvail and New_Adj_stack_Array are read only after this call, by the receipt
            ' and adjustment steps below.
            TransferOutAdd(Me, pmsFrmOtherInfoTout, pmsFrmTransferoutObjectControls, frmToutF5, abc, bTaxAvail, Nothing, New_Adj_stack_Array, userLogProduct)
            ' The caption is stripped of "&" so the log type is 1 for Accept and 2 for anything
            ' else.
            Call WriteUserlog_Thread(Me.Text, BeforeAccept, "TOUT", Val(Text14.Text), Val(Text40.Text), Val(Text4.Text), Val(Text31.Text), "", userLogProduct, IIf(Command2.Text.Replace("&", "") = "Accept", 1, 2), 3301)

            txtProdPos.Text = ""

            If Combo9.Text = "Credit" Then
                ' With showcurrencybox set to 2 or 3, a credit invoice skips the receipt, tax,
                ' print and reset steps only when no tax is available and abc differs from the
                ' gross. Other payment types skip them whenever no tax is available.
                If (Mytable328.Fields("showcurrencybox").Value = 2 Or Mytable328.Fields("showcurrencybox").Value = 3) And Not (abc = Val(Text14.Text)) Then
                    If bTaxAvail = False Then GoTo ShowLastInvoice
                End If
            Else
                If Mytable328.Fields("showcurrencybox").Value = 2 Or Mytable328.Fields("showcurrencybox").Value = 3 Then
                    If bTaxAvail = False Then GoTo ShowLastInvoice
                End If
            End If
            ' The payment mode text from the amount dialog is reduced to one letter. For example,
            ' "CHEQUE" becomes "H", "CARD" becomes "R", and any unlisted text falls back to cash
            ' "C".
            Dim PayMode As String = SK_FrmInvCamnt.Text10.Text
            If PayMode = "CASH" Then
                PayMode = "C"
            ElseIf PayMode = "CHEQUE" Then
                PayMode = "H"
            ElseIf PayMode = "DRAFT" Then
                PayMode = "D"
            ElseIf PayMode = "ECS" Then
                PayMode = "E"
            ElseIf PayMode = "CARD" Then
                PayMode = "R"
            Else
                PayMode = "C"
            End If

            ' Instrument number, bank, branch and date are taken only for non-cash modes; for cash
            ' they stay unassigned.
            If PayMode <> "C" Then
                ModeNo = SK_FrmInvCamnt.MaskEdBox2.Text
                DrawnOnBank = SK_FrmInvCamnt.Text9.Text
                Branch = SK_FrmInvCamnt.Text8.Text
                drawnDate = SK_FrmInvCamnt.Text11.Text
            End If

            If bTaxAvail Then
                ' The receipt carries the amount abc only when tax is available; otherwise it is
                ' written with zero.
                Call MoneyReceiptTransferOutFormAdd(Me, abc, 0, bTaxAvail, PayMode, DrawnOnBank, ModeNo, drawnDate, Branch, r, False)
            Else
                Call MoneyReceiptTransferOutFormAdd(Me, 0, 0, bTaxAvail, PayMode, DrawnOnBank, ModeNo, drawnDate, Branch, r, False)
            End If

			' Appends a numbered timestamp to the running timing trace in sTime.
			sTime = sTime & vbCrLf & "10: " & Format(Now, "dd/MM/yyyy hh:mm:ss tt")

            If Command2.Text = "&Accept" Then

                If New_Adj_stack_Array <> "" Then
                    ' The adjustment stack is a "*"-separated string. Item 0 must be positive to
                    ' trigger a receipt, item 1 is the amount and item 2 is the adjustment text.
                    ' For example, "2*150*X" gives a receipt of 150 with text "X".
                    Dim arr_Adj_stack() As String = Split(New_Adj_stack_Array, "*")

                    If Val(arr_Adj_stack(0)) > 0 Then
                        Dim AdjSNo As String = ""
                        AdjSNo = MoneyReceiptTransferOutForDuesAmountAdjustment(Me, bTaxAvail, PayMode, DrawnOnBank, ModeNo, drawnDate, Branch, Val(arr_Adj_stack(1)), arr_Adj_stack(2))

                        If arr_Adj_stack(2) <> "" Then
                            Dim LabelAdjTxt As String = LabelShow(2).Text
                            ' The adjustment save reads its detail from LabelShow(2), so the label
                            ' is loaded with the stack text for the call and restored afterwards.
                            LabelShow(2).Text = arr_Adj_stack(2)

                            Call SK_ModAdjustBillDAO.Sk_SaveBillAdjDetailDAO(AdjSNo, LabelShow(2), SK_ModAdjustBill.ADJ_TYPE.ADJ_MRT, Db, "&MODIFY")

                            LabelShow(2).Text = LabelAdjTxt
                        End If


                        ' Single quotes in the receipt serial are doubled before it is placed in
                        ' the SQL literal. For example, A'1 becomes A''1 and matches the row
                        ' "[money]A'1".
                        Db.Execute("delete from xxx where sno='[money]" & Replace(AdjSNo, "'", "''") & "'")
                    End If

                End If
            End If

			If useRefundAmountTout = True Then
				Call JournalReceiptTOUTFormAdd(Me, "")
			End If

            ' The caption turns into the mode word: "&Accept" becomes "ACCEPT". Each tax-detail
            ' form is saved, closed and replaced with a fresh instance, so the next invoice starts
            ' empty.
            pmsSaveModifyTaxDetails(pmsFrmTaxDetail_TOUT, Command2.Text.Replace("&", "").ToUpper(), "TOUT", Text5.Text, ListGrid.Rows)
            pmsFrmTaxDetail_TOUT.Close()
            pmsFrmTaxDetail_TOUT = Nothing
            pmsFrmTaxDetail_TOUT = New pmsFrmTaxDetails

            ' Return-side tax details are saved under the separate type "TOUTRET" using the return
            ' form's grid.
            pmsSaveModifyTaxDetails(frmToutF5.pmsFrmTaxDetail_RETURN, Command2.Text.Replace("&", "").ToUpper(), "TOUTRET", Text5.Text, frmToutF5.Grid2.Rows.Count)
            frmToutF5.pmsFrmTaxDetail_RETURN.Close()
            frmToutF5.pmsFrmTaxDetail_RETURN = Nothing
            frmToutF5.pmsFrmTaxDetail_RETURN = New pmsFrmTaxDetails


            asPrepairSMSForTOUT()

            If GetParameterDataTable("invoiceformatselection", False, 0) = False Then
                Mytable900.MoveFirst()
                If Mytable900.RecordCount > 0 Then
                    Mytable900.MoveFirst()
                    ' The scan leaves the recordset on the TRANSFEROUT row, and invoiceprintno is
                    ' then read from that current row. If no row matches, c stays 0 and nothing is
                    ' printed.
                    While Not Mytable900.EOF
                        If Mytable900.Fields("recordname").Value.ToString.Trim.ToUpper = "TRANSFEROUT" Then
                            c = 1
                            Exit While
                        End If
                        Mytable900.MoveNext()
                    End While
                End If

                If c = 1 Then

                    If Not IsDBNull(Mytable900.Fields("invoiceprintno").Value) = True Then
                        myTag = Mytable900.Fields("invoiceprintno").Value
                    Else
                        myTag = ""
                    End If
                    '---------------------------------
                    Select Case myTag
                        Case 1
                            TransferOutPrintDosGeneral(Nothing)
                        Case 2
                        Case 5
                            TransferOutPrintDosGeneral4Half(0)
                        Case 6
                        Case 44
                        Case 444
                        Case 4444
                            TransferOutPrintDosGeneral4444Half(BeforeAccept)
                        Case 203
                            TransferOutPrintDosGeneral203Half(0)
                        Case Else
                            TransferOutPrintDosGeneral4444Half(BeforeAccept)
                    End Select
				End If
            Else
                Call dorlelioShowPrintDialog("TRANSFEROUT", "", "TRANSFEROUT", BeforeAccept, "00", "", "", False)
            End If

            ToutBtnAddHandle()
            ' The return entry form is rebuilt after each new save but kept while modifying.
            If Command2.Text <> "&Modify" Then
                frmToutF5.Dispose()
                frmToutF5 = New PmsfrmSaleReturn
            End If


            If Command2.Text = "&Accept" Then
                Call TransferOutLoad_INIT(Me, 1)
            End If

            If Command2.Text = "&Modify" Then
                ' Column 60 of every grid row is cleared after a modify, and the invoice number is
                ' put back so the same invoice stays on screen.
                For i1 As Integer = 0 To ListGrid.Rows - 1
                    ListGrid.set_TextMatrix(i1, 60, "")
                Next
                Text5.Text = BeforeAccept
            End If
        Else
            TextPrd.Focus()
        End If
ShowLastInvoice:
        ' Runs on every path that reaches here: after a save, after a skipped receipt, or after
        ' answering No.
        asLastInvGross.asShowLastFinishedInvoiceAndGross(G_Con.ConnectionString, FLX1.Item(2), "TOUT", LoginOperator, True)
    End Sub
	
	Private Sub Command4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Enter
		On Error Resume Next
		' Totals are recalculated as the save button gains focus, so the figures checked during
		' the save are current.
		Call TransferOutCalTotal(Me)
		Command4.BackColor = System.Drawing.Color.Red
	End Sub
	
	Private Sub Command4_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command4.KeyDown
		On Error Resume Next
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.PageUp And Shift = VB6.ShiftConstants.ShiftMask Then TextPrd.Focus()
	End Sub
	
	Private Sub Command4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command4.KeyPress
		On Error Resume Next
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 27 Then
			If Command2.Text = "&Accept" Then
				TextParty.Focus()
			Else
				Text5.Focus()
			End If
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub Command4_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Leave
		On Error Resume Next
		Command4.BackColor = System.Drawing.Color.Lime
	End Sub
	
	Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
		On Error Resume Next
        ' Bills can be adjusted only for credit invoices; the payment type is compared trimmed and
        ' upper-cased.
        If UCase(Combo9.Text.Trim) = "CREDIT" Then
            SK_ModAdjustBillDAO.Sk_AdjustBillDAO(Text5.Text, DateFormatDll.Module1.Cutting(TextParty), Text6.Text, Val(Text14.Text), LabelAdj, SK_ModAdjustBill.ADJ_TYPE.ADJ_TOUT, Db, False, 0, 0)
        End If
	End Sub
	
	Private Sub Command5_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command5.MouseDown
		On Error Resume Next
		' Mouse button bits are shifted down and multiplied back, and the position goes to twips
		' and back, so the form's MouseDown gets the same button and point with zero clicks.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Form1101_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
	End Sub
	
	Private Sub Command6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command6.Click
		On Error Resume Next
		' ProductCre is set before the product entry screen opens, marking that the product is
		' being created from this form.
		ProductCre = 1
		TextPrd.Focus()
		MDIForm1.mnuprdent_Click(Nothing, New System.EventArgs())
	End Sub
	
	Private Sub Command7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command7.Click
		On Error Resume Next
        ' The party screen is made a child of this form, and tab stops on the header fields are
        ' turned off, before it opens.
        ToChild((Me.Handle.ToInt32), Form16.Handle.ToInt32)
		PartyCre = 1
		cmbSeriesName.TabStop = False
		Text5.TabStop = False
		Text6.TabStop = False
		txtTime.TabStop = False
        ' The party screen is preset to the debtor group, number 1, before it is opened.
        Form16.Combo2.Text = "PARTY(Sundry Deb)"
        Form16.TxtgroupNo.Text = 1
		TextParty.Focus()
		MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
		' Focus returns to the party field again only if PartyCre was reset to 0 while the party
		' screen was open.
		If PartyCre = 0 Then
			TextParty.Focus()
		End If
	End Sub
	
	Private Sub Command8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command8.Click
		On Error Resume Next
        ToChild((Me.Handle.ToInt32), Form16.Handle.ToInt32)
        PartyCre = 1
        Combo17.Focus()
        MDIForm1.mnupartyent_Click(Nothing, New System.EventArgs())
        ' Unlike Command7, the group is set to number 30 after the party screen opens, and focus
        ' goes to Combo17 instead of the party field.
        Form16.Combo2.Text = "MANAGEMENT(PERSONAL)"
        Form16.TxtgroupNo.Text = "30"
	End Sub
	
	Private Sub Command8_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command8.MouseDown
		On Error Resume Next
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Form1101_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(Button * &H100000, 0, VB6.TwipsToPixelsX(X), VB6.TwipsToPixelsY(Y), 0))
    End Sub
End Class
