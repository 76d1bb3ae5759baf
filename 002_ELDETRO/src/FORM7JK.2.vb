' Handles the save-and-print button of a voucher entry form. Command3_Click checks the voucher and
' asks for confirmation. It then numbers and stores the voucher, may auto-adjust bills for the
' first debit party, logs the action, prepares an SMS and prints. Finally it resets the form for
' the next entry. Command1's caption, "&Accept" or "&Modify", selects new-entry or modify
' behaviour throughout. Two child forms held in P_ModVoucher, the advance-payment money detail and
' the reverse-charge form, are passed to VoucherAdd, then closed and replaced with fresh
' instances. The other handlers give the button focus colours, keyboard navigation and mouse
' forwarding.
Option Strict Off
Option Explicit On

Imports System.Web
Imports ADODB
Imports PmsGdataAccessNet4v2
Imports PmsUtl
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Partial Friend Class Form7JK
    Inherits System.Windows.Forms.Form

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        ' With Resume Next, a failing step is skipped and execution carries on, so an error while
        ' saving does not stop the later logging, printing or form reset.
        On Error Resume Next
        Dim u As Integer
        Dim MyPrinter As Object
        Command3.Focus()
        Dim pd As New PrintDialog()
        ' An expense voucher that is not an advance payment and has no GSTIN goes through the
        ' reverse-charge step first. When that form's status label reads "0", the save is
        ' abandoned and focus returns here.
        If cbAdvancePayment.Checked = False And Raddexpense.Checked = True = True And LblGstinNo.Text.Trim = "" Then
            Command10_Click(eventSender, System.EventArgs.Empty)
            If P_ModVoucher.pmsFrmRevChargVhrobjControl.Lblstatus.Text = "0" Then
                Command3.Focus()
                Exit Sub
            End If
        End If

        ' Captured before the numbering call below receives the Text1 control itself. It is used
        ' for the second, reverse-charge print at the end.
        Dim PrintPayValue As String = String.Empty
        PrintPayValue = Text1.Text


        Dim retFuncValue As Object
        Dim targamt As Double
        Dim tempd As Object
        Dim partyCode As Object
        Dim partyName As Object
        Dim ssd2 As Object
        Dim findprintformat As Integer

        Dim iLOOp As Object
        Dim retLOOp As Integer
        Dim Ledger As New List(Of PmsUtl.UserLogModel)
        ' The button is disabled at the end of every pass through the save, so this stops a repeat
        ' click from saving again.
        Select Case True
            Case Command3.Enabled = False
                Exit Sub
        End Select
        Dim retValue As Integer
        ' A result of 2 from the validation, or 1 from the duplicate DD/cheque check, cancels the
        ' save before anything is written.
        retValue = P_ModVoucher.VoucherCheck(Me)
        If retValue = 2 Then Exit Sub
        If asCheckDuplicateDDCheque() = 1 Then Exit Sub
        ' For advance payments the money-detail form is recreated and filled from the current
        ' voucher number, so its data is ready for VoucherAdd.
        If cbAdvancePayment.CheckState = 1 Then
            P_ModVoucher.jkfrmAdvPaymentVoucher = New frmMoneyDetail
            P_ModVoucher.VoucherRecordRead(Me, Text1.Text, P_ModVoucher.jkfrmAdvPaymentVoucher, P_ModVoucher.pmsFrmRevChargVhrobjControl, 1)
            jkCheckAdvancePayment(0)
        End If
        ' 36 is Yes/No buttons (4) plus the question icon (32). The reply is 6 for Yes and 7 for
        ' No, and anything other than Yes leaves without saving.
        tempd = 36

        ssd2 = MsgBox("Are You Sure", tempd, Nothing)
        If ssd2 = 6 Then
        ElseIf ssd2 = 7 Then
            ' On No, the advance-payment form opened above is closed as well.
            P_ModVoucher.jkfrmAdvPaymentVoucher.Close()
            Exit Sub
        End If
        If ssd2 = 6 Then
        Else
            Exit Sub
        End If

        '~ Check Vaule Add Delete Modify 

        If Command1.Text = "&Modify" Then
            pms.upstackmodify = True
        Else
            pms.upstackmodify = False
        End If

        retFuncValue = Text1.Text
        If Command1.Text = "&Accept" Then
            retFuncValue = Text1.Text

            P_ModVoucher.pmsessgballVoucher.JK_AcceptAll(Text1.Text, "voucher", Me.Handle.ToInt32)
        Else
            retFuncValue = Text1.Text
        End If

        ' Both branches call the same numbering routine. The last flag is True only when Text78
        ' holds a value, which the modify reload at the end fills with the saved number.
        If Text78.Text.Trim <> "" Then
            P_ModVoucher.pmsessgballVoucher.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "voucher", pms.Db, Text2.Text, 0, "mdate", 0, 0, 0, Text78.Text, "", Me.Handle.ToInt32, True)
        Else
            P_ModVoucher.pmsessgballVoucher.SK_PrevMultiStrSnoDAOAll(Me, 0, Text1, "", "mno", "", "voucher", pms.Db, Text2.Text, 0, "mdate", 0, 0, 0, Text78.Text, "", Me.Handle.ToInt32, False)
        End If
        ' Auto adjustment runs only when the parameter is on, the voucher is not an advance
        ' payment and LabelAdj, which the adjustment call receives, is still empty.
        If KbModCommonForAll.GetParameterDataTable("AutoAdjustment") = True And cbAdvancePayment.Checked = False Then
            If LabelAdj.Text = "" Then
                u = CheckAccount(MSHFlexGrid1, 2, 1)
                If u > 0 Then
                    ' Takes the first grid row whose column 1 is found in Mytable3 and whose
                    ' column 0 is "Dr". For example, with rows "Cr|Cash|500" and "Dr|ABC|500", the
                    ' second row gives party ABC and amount 500. gross is not local to this
                    ' method, and partyName stays Nothing if no row qualifies.
                    For iLOOp = 0 To MSHFlexGrid1.Rows - 1
                        pms.Mytable3.Seek("=", LTrim(RTrim(MSHFlexGrid1.TextMatrix(iLOOp, 1))))
                        If pms.Mytable3.NoMatch = False Then
                            If LTrim(RTrim(MSHFlexGrid1.TextMatrix(iLOOp, 0))) = "Dr" Then
                                partyName = pms.Mytable3.Fields("pname").Value
                                gross = Val(MSHFlexGrid1.TextMatrix(iLOOp, 2))
                                Exit For
                            End If
                        End If
                    Next

                    ' The party name is sought again to read its code for the adjustment call.
                    pms.Mytable3.Seek("=", partyName)
                    If pms.Mytable3.NoMatch = False Then
                        partyCode = pms.Mytable3.Fields("pcode").Value
                    End If
                    targamt = gross
                    SK_ModAdjustBillDAO.Sk_AdjustBillDAO(Text1.Text, partyCode, Text2.Text, targamt, LabelAdj, SK_ModAdjustBill.ADJ_TYPE.ADJ_VHR, pms.Db, True)
                End If
            End If
        End If
        ' Saves the voucher together with both child forms.
        P_ModVoucher.VoucherAdd(Me, P_ModVoucher.jkfrmAdvPaymentVoucher, P_ModVoucher.pmsFrmRevChargVhrobjControl)

        ' Logs action 1 for Accept and 2 otherwise, under code 5101.
        PmsUtl.WriteUserlog_Thread(Me.Text, retFuncValue, "ACCOUNTS", "", "", "", "", "", Ledger, IIf(Command1.Text.Replace("&", "") = "Accept", 1, 2), 5101)
        asPrepairSMSForVoucher()


        retLOOp = 0
        If Command1.Text = "&Accept" Then retLOOp = 1
        If Command1.Text = "&Modify" Then retLOOp = 2
        ' With format selection off, the layout comes from the VOUCHER row of Mytable900. The loop
        ' stops on that row, so invoiceprintno is read from it. 4444 selects the half-page layout,
        ' while 1, any other value or no VOUCHER row falls back to the general layout.
        If KbModCommonForAll.GetParameterDataTable("invoiceformatselection") = False Then

            pms.Mytable900.MoveFirst()
            If pms.Mytable900.RecordCount > 0 Then
                pms.Mytable900.MoveFirst()
                Do While pms.Mytable900.EOF = False
                    If LTrim(RTrim(UCase(pms.Mytable900.Fields("recordname").Value))) = "VOUCHER" Then
                        findprintformat = 1
                    End If
                    If findprintformat = 1 Then
                        Exit Do
                    End If
                    pms.Mytable900.MoveNext()
                Loop
            End If
            If findprintformat = 1 Then
                MyPrinter = pms.Mytable900.Fields.Item("invoiceprintno").Value
                Select Case MyPrinter
                    Case 1
                        VoucherPrintDosGeneral(retFuncValue, pd)

                    Case 4444
                        VoucherPrintDosGeneral4444Half(retFuncValue, pd)

                    Case Else
                        VoucherPrintDosGeneral(retFuncValue, pd)
                End Select

            Else

                VoucherPrintDosGeneral(retFuncValue, pd)
            End If
        Else
            dorlelioShowPrintDialog("VOUCHER", "", "VOUCHER", retFuncValue, "00")
        End If

        ' Repeats the reverse-charge condition from the top to print a second voucher with the
        ' number held in PrintPayValue.
        If cbAdvancePayment.Checked = False And Raddexpense.Checked = True = True And LblGstinNo.Text.Trim = "" Then
            dorlelioShowPrintDialog("VOUCHER", "", "VOUCHER", PrintPayValue, "00")
        End If

        ' The child forms are replaced with new instances before VoucherLoad resets the form for
        ' the next voucher.
        Command1.Enabled = False
        Command3.Enabled = False
        P_ModVoucher.pmsFrmRevChargVhrobjControl.Close()
        P_ModVoucher.jkfrmAdvPaymentVoucher.Close()
        P_ModVoucher.jkfrmAdvPaymentVoucher = New frmMoneyDetail()
        P_ModVoucher.pmsFrmRevChargVhrobjControl = New pmsFrmRevChargeVhrObjJK
        If Command1.Text = "&Modify" Then
            P_ModVoucher.VoucherLoad(Me, P_ModVoucher.jkfrmAdvPaymentVoucher, P_ModVoucher.pmsFrmRevChargVhrobjControl, "Modify")
            ' In modify mode the saved number is put back. Clearing Text1 first makes the
            ' assignment a change even when the value is the same.
            Text1.Text = ""
            Text78.Text = retFuncValue
            Text1.Text = retFuncValue
            Text1.Focus()
        Else
            P_ModVoucher.VoucherLoad(Me, P_ModVoucher.jkfrmAdvPaymentVoucher, P_ModVoucher.pmsFrmRevChargVhrobjControl)
        End If
        If pms.Menu7 = 8011 Then
        End If
    End Sub
    Private Sub Command3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Enter
        On Error Resume Next
        ' Red marks the focused button, and Leave restores lime.
        Command3.BackColor = System.Drawing.Color.Red

    End Sub

    Private Sub Command3_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command3.KeyDown
        On Error Resume Next
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        ' Key code 38 is Up arrow, which moves focus backwards as Shift+Tab does.
        If KeyCode = 38 Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

    Private Sub Command3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command3.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Escape (27) returns to the voucher number in modify mode, otherwise to Combo1.
        If KeyAscii = 27 Then
            If Command1.Text = "&Modify" Then
                Text1.Focus()
            Else
                Combo1.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub Command3_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Leave
        On Error Resume Next
        Command3.BackColor = System.Drawing.Color.Lime


    End Sub
    Private Sub Command3_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command3.MouseDown
        On Error Resume Next
        ' MouseButtons values are divided by &H100000, so Left (&H100000) becomes 1 and Right
        ' (&H200000) becomes 2. The button and position are converted to VB6 units and back, then
        ' passed on to the form's MouseDown handler.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Form7_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(CType(Button * &H100000, System.Windows.Forms.MouseButtons), 0, CInt(VB6.TwipsToPixelsX(X)), CInt(VB6.TwipsToPixelsY(Y)), 0))

    End Sub
End Class
