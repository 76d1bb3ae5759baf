' Validates the money-receipt amount and number fields on Form8 and drives Enter and Up-arrow
' navigation between them. It also builds the shared sms* values for a receipt and passes them to
' the SMS and mail senders. It primes and shows the advance-payment dialog, then reads that
' dialog's labels back to decide whether saving may go on. The receipt amount in Text8 and the
' first "CR" row of MSHFlexGrid1 feed both the notification and the advance-payment paths.
' Command1's caption tells a new entry ("&Accept") from a modification.
Imports System.Math
Imports System.Web.Script.Serialization
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao
Imports DateFormatDll
Partial Class Form8

    Inherits System.Windows.Forms.Form
    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        ' Setting Cancel keeps focus in Text4. Blank text passes, "-3" or "abc" is rejected, and
        ' "12.5" is rewritten as "12.50".
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not IsNumeric(Text4.Text) Then
            If Text4.Text.Trim.Length > 0 Then Cancel = True
        ElseIf Val(Text4.Text) < 0 Then
            Cancel = True
        Else
            Text4.Text = Format(Val(Text4.Text), "########0.00")
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub
    Private Sub Text46_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error Resume Next
        ' Key code 38 is the Up arrow. Shift+Tab moves focus back to the previous control in tab
        ' order.
        If KeyCode = 38 Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub Text46_KeyPress(ByRef KeyAscii As Short)
        On Error Resume Next
        ' Enter (ASCII 13) is turned into a Tab, so Enter moves forward through the form.
        If KeyAscii = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub
    Private Sub Text47_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
        On Error Resume Next
        If KeyCode = 38 Then
            SendKeys.Send("+{Tab}")
        End If
    End Sub
    Private Sub Text47_KeyPress(ByRef KeyAscii As Short)
        On Error Resume Next
        If KeyAscii = 13 Then
            SendKeys.Send("{tab}")
        End If
    End Sub
    ''' <summary>
    ''' Command4 is enabled only when Combo3 and Text3 are filled and the amount is positive.
    ''' Example: Combo3 empty and Text5 "50" fall to the Else branch, so Command4 stays disabled.
    ''' Val gives 0 for blank or non-numeric text, so those cases take the second branch.
    ''' </summary>
    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next
        If Combo3.Text <> "" And Text3.Text <> "" And Val(Text5.Text) > 0 Then
            Command4.Enabled = True
            Text5.Enabled = True
        ElseIf Val(Text5.Text) = 0 Then
            Command4.Enabled = False
            Text5.Enabled = True
        Else
            Command4.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Repeats the TextChanged enabling rules on entry, selects the current text so typing replaces
    ''' it, and paints the box lime while it has focus.
    ''' </summary>
    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        If Combo3.Text <> "" And Text3.Text <> "" And Val(Text5.Text) > 0 Then
            Command4.Enabled = True
            Text5.Enabled = True
            If Text5.Text.Length >= 0 Then Text5.SelectionLength = Text5.Text.Length
        ElseIf Val(Text5.Text) = 0 Then
            Command4.Enabled = False
            Text5.Enabled = True
            If Text5.Text.Length >= 0 Then Text5.SelectionLength = Text5.Text.Length
        Else
            Command4.Enabled = False
        End If
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub Text5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text5.KeyPress
        On Error Resume Next
        ' KeyValidateSpecialChar may replace the typed character before the Enter check runs.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter moves on only for a positive amount, so a zero amount keeps the cursor in
            ' Text5.
            If Val(Text5.Text) > 0 Then
                System.Windows.Forms.SendKeys.Send("{TAB}")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any text is normalised to two decimals here, and the lime highlight is cleared. WinForms
    ''' raises Leave before Validating, so the Validating handler sees this formatted text, for
    ''' example "abc" already turned into "0.00".
    ''' </summary>
    Private Sub Text5_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.Text = Format(Val(Text5.Text), "#########0.00")
        Text5.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text5_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text5.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not IsNumeric(Text5.Text) Then
            If Text5.Text.Trim.Length > 0 Then Cancel = True
        ElseIf Val(Text5.Text) < 0 Then
            Cancel = True
        Else
            Text5.Text = Format(Val(Text5.Text), "########0.00")
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub

    ''' <summary>
    ''' IsNumeric is False for blank text, so unlike Text4 and Text5, Text6 cannot be left empty.
    ''' </summary>
    Private Sub Text6_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text6.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not IsNumeric(Text6.Text) Then

            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub
    Private Sub Text8_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text8.Validating
        On Error Resume Next
        Dim Cancel As Boolean = eventArgs.Cancel
        If Not IsNumeric(Text8.Text) Then
            Cancel = True
        End If
        eventArgs.Cancel = Cancel
        Cancel = False
    End Sub
   
   
    ''' <summary>
    ''' Clears the shared sms* values, then fills them only when SMS or mail is enabled. They are
    ''' filled from the receipt controls, the party record of the first "CR" grid row, and that
    ''' party's running balance. Finally it calls the SMS sender, the mail sender, or both.
    ''' smsCashCredit and smsDiscAmount are passed on but not assigned here, so they carry whatever
    ''' value they last held.
    ''' </summary>
    Private Function asPrepairSMSForMoney()
        On Error Resume Next
        smsEntryName = ""
        smsInvNo = ""
        smsInvDate = ""
        smsInvTime = ""
        smsNOItem = 0
        smsPartyName = ""
        smsPartyCode = 0
        smsPPhone1 = ""
        smsPPhone2 = ""
        smsPPhone3 = ""
        smsPAdd1 = ""
        smsPAdd2 = ""
        smsPAdd3 = ""
        smsPCity = ""
        smsPState = ""
        smsPBSTNo = ""
        smsPCSTNo = ""
        smsPContactPerson = ""
        smsPFax = ""
        smsPEmail = ""
        smsPDLNo = ""
        smsPPinCode = ""
        smsEntryName = ""
        smsGross = 0
        smsAmount = 0
        smsTaxAmt = 0
        Dim Amt As Double
        Dim DiscAmt As Double = 0
        smsInvoiceType = 0
        smsPaidAmt = 0
        smsBalanceAmt = 0
        smsPayBank = ""
        smsPayModeNo = ""
        smsPartyCurBal = ""
        smspayModtype = ""
        smsCHDDDate = ""
        smsPayableat = ""
        smsClrDate = ""

        Dim llPartycode As Integer
        Dim strEntryFor As String = String.Empty
        'entryfor=enrty or modification 
        If Command1.Text = "&Accept" Then
            strEntryFor = "Entry"
        Else
            strEntryFor = "Modify"
        End If
        smsEntryName = "MReciept"
        Dim g As Integer = 0
        ' g is 1 when at least one channel is on, and only then is data gathered. With both off,
        ' nothing is sent either.
        If UseSMS = True Then
            g = 1
        ElseIf UseMAIL Then
            g = 1
        Else
            g = 0
        End If

        Dim i As Integer, lngAns As Integer
        Dim dtInvdate As Date
        Dim Mytable As Recordset
        If g = 1 Then
            smsInvNo = Text1.Text
            ' Keeps the first six and the last two characters of the date. "05/03/2024" becomes
            ' "05/03/" & "24", which gives "05/03/24".
            smsInvDate = Microsoft.VisualBasic.Left(Text2.Text, 6) & Microsoft.VisualBasic.Right(Text2.Text, 2)
            smsInvTime = Format(Now, "hh:mm:ss tt")
            smspayModtype = Combo1.Text.Trim
            ' A blank masked date still holds its separators. Removing spaces leaves "//", which
            ' is treated as no date instead of being passed to CDate.
            If Replace(Text12.Text.Trim, " ", "") = "//" Then smsCHDDDate = "" Else smsCHDDDate = Format(CDate(Text12.Text), "dd/MM/yyyy")
            smsPayableat = Text14.Text.Trim
            If Replace(Text20.Text.Trim, " ", "") = "//" Then smsClrDate = "" Else smsClrDate = Format(CDate(Text20.Text), "dd/MM/yyyy")
            smsNOItem = 0
            ' Only the first row whose column 0 is "CR" is used. Exit For runs whether or not the
            ' party name is found, so later rows are never looked at.
            For i = 0 To MSHFlexGrid1.Rows - 1
                If MSHFlexGrid1.TextMatrix(i, 0).ToUpper = "CR" Then     'dont send sms to cash customer

                    Dim sqlstr As String = String.Empty
                    ' Single quotes in the name are doubled so the SQL literal stays intact. For
                    ' example, O'Neil becomes O''Neil.
                    sqlstr = "select * from party where pname='" & MSHFlexGrid1.TextMatrix(i, 1).Trim.Replace("'", "''") & "'"
                    Mytable = db.OpenRecordset(sqlstr, RecordsetTypeEnum.dbOpenDynaset)
                    sqlstr = Nothing
                    lngAns = Mytable.RecordCount
                    If lngAns > 0 Then
                        ' Each IIf turns a DBNull field into an empty string, so the string fields
                        ' never hold DBNull.
                        smsPartyName = IIf(IsDBNull(Mytable.Fields("pname").Value) = True, "", Mytable.Fields("pname").Value)
                        smsPartyCode = IIf(IsDBNull(Mytable.Fields("pcode").Value) = True, "", Mytable.Fields("pcode").Value)
                        smsPPhone1 = IIf(IsDBNull(Mytable.Fields("phone1").Value) = True, "", Mytable.Fields("phone1").Value)
                        smsPPhone2 = IIf(IsDBNull(Mytable.Fields("phone2").Value) = True, "", Mytable.Fields("phone2").Value)
                        smsPPhone3 = IIf(IsDBNull(Mytable.Fields("phone3").Value) = True, "", Mytable.Fields("phone3").Value)
                        smsPAdd1 = IIf(IsDBNull(Mytable.Fields("address1").Value) = True, "", Mytable.Fields("address1").Value)
                        smsPAdd2 = IIf(IsDBNull(Mytable.Fields("address2").Value) = True, "", Mytable.Fields("address2").Value)
                        smsPAdd3 = IIf(IsDBNull(Mytable.Fields("address3").Value) = True, "", Mytable.Fields("address3").Value)
                        smsPCity = IIf(IsDBNull(Mytable.Fields("city").Value) = True, "", Mytable.Fields("city").Value)
                        smsPState = IIf(IsDBNull(Mytable.Fields("state").Value) = True, "", Mytable.Fields("state").Value)
                        smsPBSTNo = IIf(IsDBNull(Mytable.Fields("bstno").Value) = True, "", Mytable.Fields("bstno").Value)
                        smsPCSTNo = IIf(IsDBNull(Mytable.Fields("cstno").Value) = True, "", Mytable.Fields("cstno").Value)
                        smsPContactPerson = IIf(IsDBNull(Mytable.Fields("contactperson").Value) = True, "", Mytable.Fields("contactperson").Value)
                        smsPFax = IIf(IsDBNull(Mytable.Fields("faxno").Value) = True, "", Mytable.Fields("faxno").Value)
                        smsPEmail = IIf(IsDBNull(Mytable.Fields("email").Value) = True, "", Mytable.Fields("email").Value)
                        smsPDLNo = IIf(IsDBNull(Mytable.Fields("dlno").Value) = True, "", Mytable.Fields("dlno").Value)
                        smsPPinCode = IIf(IsDBNull(Mytable.Fields("pincode").Value) = True, "", Mytable.Fields("pincode").Value)
                        dtInvdate = Format(CDate(Text2.Text), "dd/MM/yyyy")
                        llPartycode = Val(smsPartyCode)
                        ' The balance is asked for as of the day after the receipt date, so that
                        ' day's entries are included.
                        Dim lBalDt As Date = dtInvdate.AddDays(1)
                        Dim V As Object = 1
                        Dim vD As Object = 1

                        Amt = ReturnBalance(llPartycode, lBalDt, V, vD, Nothing, Nothing)
                        ' A positive balance is shown as a debit. Zero or negative is shown as a
                        ' credit with the sign flipped: -1500 gives "1500.00 Cr." and 0 gives
                        ' "0.00 Cr.".
                        If Amt > 0 Then
                            smsPartyCurBal = Format(Val(Amt), "########0.00") & " Dr."
                        ElseIf Amt <= 0 Then
                            smsPartyCurBal = Format(Val(Amt * -1), "########0.00") & " Cr."
                        End If

                    End If
                    Mytable.Close()
                    Exit For
                End If
            Next i
            ' The receipt amount from Text8 is used as both gross and net. Tax, discount, paid and
            ' balance are fixed at zero for money receipts.
            smsGross = Val(Text8.Text)
            smsAmount = Val(Text8.Text)
            smsTaxAmt = 0
            DiscAmt = 0
            smsInvoiceType = 0
            smsPaidAmt = 0
            smsBalanceAmt = 0
            smsPayBank = Text13.Text
            smsPayModeNo = Text11.Text
            i = Nothing
            lngAns = Nothing
            dtInvdate = Nothing
            Mytable = Nothing
        End If
        ' The long run of trailing blanks and zeros fills the invoice-only positional parameters
        ' of the shared sender, which this receipt does not use.
        If UseSMS = True Then
            asSendSMSFromInvoices(ADJ_TYPE.ADJ_MRT, smsPartyCode, "Entry", smsEntryName, smsInvNo, smsInvDate, smsInvTime, smsCashCredit, smsPartyName, smsGross, smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt, smsNOItem, "", smsPayBank, smspayModtype, smsPayModeNo, 0, "", _
                                       smsPCity, smsPAdd1, smsPAdd2, smsPAdd3, smsPPhone1, smsPPhone2, smsPPhone3, smsPState, smsPPinCode, smsPBSTNo, smsPCSTNo, smsPFax, smsPEmail, smsPDLNo, smsPContactPerson, smsPartyCurBal, "", smsPayableat, smsCHDDDate, smsClrDate, strEntryFor, _
                                       "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", 0, "", False, 0, "", "", "", "", "", "")
        End If

        If UseMAIL = True Then

            ' The mail call passes blanks in place of the bank, mode and balance values that the
            ' SMS call sends.
            asSendMAILFromInvoices(ADJ_TYPE.ADJ_MRT, smsPartyCode, "Entry", smsEntryName, smsInvNo, smsInvDate, smsInvTime, smsCashCredit, smsPartyName, smsGross, smsTaxAmt, smsDiscAmount, smsPaidAmt, smsBalanceAmt, smsNOItem, "", "", "", "", 0, "", _
                                      smsPCity, smsPAdd1, smsPAdd2, smsPAdd3, smsPPhone1, smsPPhone2, smsPPhone3, smsPState, smsPPinCode, smsPBSTNo, smsPCSTNo, smsPFax, smsPEmail, smsPDLNo, smsPContactPerson, "", "", "", "", "", strEntryFor, "MAIL", _
                                      "", "Product", "", "", 0)
        End If
        Amt = 0
        DiscAmt = 0
        strEntryFor = Nothing
        g = Nothing
    End Function
    ''' <summary>
    ''' Returns True at once when advance payment is unchecked. Otherwise it fills
    ''' frmAdvPaymentMoney from the first matched "CR" party and the receipt amount, and shows the
    ''' dialog if needed. It returns False when the dialog reports status "1" or a zero tax amount.
    ''' jkReadonly is stored in the dialog's Tag and also forces the dialog to open.
    ''' </summary>
    Private Function jkCheckAdvancePayment(Optional ByRef jkReadonly As Short = 0) As Boolean
        On Error Resume Next
        Dim partyname As String = String.Empty
        Dim llPartycode As Integer


        If cbAdvancePayment.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            jkCheckAdvancePayment = True
            Exit Function
        End If
        Dim lsStateCodeOfParty As String = String.Empty
        lsStateCodeOfParty = ""


        frmAdvPaymentMoney.Tag = jkReadonly
        Dim i1 As Integer
        ' A "CR" row whose name does not match in the party2 index does not end the loop. Exit For
        ' is reached only after a match, so the next "CR" row is tried.
        For i1 = 0 To MSHFlexGrid1.Rows - 1
            If MSHFlexGrid1.TextMatrix(i1, 0).Trim.ToUpper = "CR" Then
                Mytable3.Index = "party2"
                Mytable3.Seek("=", MSHFlexGrid1.TextMatrix(i1, 1).Trim)

                If Not Mytable3.NoMatch Then
                    lsStateCodeOfParty = Mytable3.Fields("statecode").Value

                    '18-Jun-2010 Check If data Entry operator Enter party Fresh ,Then also has to set the InterState or Not in Fresh Entry Form.
                    If Mytable3.Fields("accounttype").Value = 1 Then
                        If Mytable3.Fields("statecode").Value <> Mytable1000.Fields("statecode").Value Then
                            frmAdvPaymentMoney.cbInterState.Checked = True
                            frmAdvPaymentMoney.cbInterState.Enabled = False
                            frmAdvPaymentMoney.txtSupplyStateCode.Text = Mytable3.Fields("statecode").Value
                            frmAdvPaymentMoney.txtSupplyState.Text = Mytable3.Fields("state").Value
                            ' The supply state becomes read-only only when the party record gives
                            ' a non-empty state, so a blank one can still be typed in.
                            If frmAdvPaymentMoney.txtSupplyState.Text <> "" Then
                                frmAdvPaymentMoney.txtSupplyState.ReadOnly = True
                            End If
                        Else
                            frmAdvPaymentMoney.cbInterState.Checked = False
                            frmAdvPaymentMoney.txtSupplyStateCode.Text = Mytable3.Fields("statecode").Value
                            frmAdvPaymentMoney.txtSupplyState.Text = Mytable3.Fields("state").Value
                            frmAdvPaymentMoney.txtSupplyState.ReadOnly = False
                        End If

                    End If
                    Exit For
                End If
            End If
        Next i1
        frmAdvPaymentMoney.lblPartyStateCode.Text = llPartycode
        frmAdvPaymentMoney.txtAmount.Text = Text8.Text
        frmAdvPaymentMoney.lblInvType.Text = "MRT"

        ' On a new entry Frame1 is hidden and Frame2 moves up to 360. On a modification Frame1
        ' shows only for inter-state supply, and Frame2 then sits at 1260 below it.
        If Command1.Text = "&Accept" Then
            frmAdvPaymentMoney.Frame1.Visible = False
            frmAdvPaymentMoney.Frame2.Top = 360
        Else
            If frmAdvPaymentMoney.cbInterState.Checked = True Then
                frmAdvPaymentMoney.Frame1.Visible = True
                frmAdvPaymentMoney.Frame2.Top = 1260
            Else
                frmAdvPaymentMoney.Frame1.Visible = False
                frmAdvPaymentMoney.Frame2.Top = 360
            End If
        End If
        ' A tax plan the user already chose is kept. A default is taken from the GSTADVTAX_MRT
        ' parameter only when its Fieldvalue1 is above zero. Inter-state uses the FiledUsedName
        ' column, and intra-state uses FiledValue2.
        If LTrim(RTrim(frmAdvPaymentMoney.txtTaxPlan.Text)) = "" Then
            Dim rowArrayParam() As DataRow = GetParameter2DataTable("fieldname1='GSTADVTAX_MRT'", False, 0, False)
            If rowArrayParam.Length > 0 Then
                If CDbl(rowArrayParam(0)("Fieldvalue1").ToString) > 0 Then
                    If frmAdvPaymentMoney.cbInterState.Checked = True Then
                        frmAdvPaymentMoney.txtTaxPlan.Text = rowArrayParam(0)("FiledUsedName").ToString
                    Else
                        frmAdvPaymentMoney.txtTaxPlan.Text = rowArrayParam(0)("FiledValue2").ToString
                    End If

                End If
            End If
        End If

        ' The dialog opens when the advance amount differs from the receipt amount, or when
        ' read-only viewing is asked for. Example: txtadvpmt 500, txtAmount 500 and jkReadonly 0
        ' skip the dialog, and the result comes from the labels left by its last use.
        If Val(frmAdvPaymentMoney.txtadvpmt.Text) <> Val(frmAdvPaymentMoney.txtAmount.Text) Or jkReadonly = 1 Then
            frmAdvPaymentMoney.ShowDialog()
        End If
        If frmAdvPaymentMoney.lblStatus.Text = "1" Then
            jkCheckAdvancePayment = False
        Else
            ' A zero tax amount is treated as incomplete advance-payment data, so the caller gets
            ' False.
            If Val(frmAdvPaymentMoney.txtTaxAmount.Text) = 0 Then
                jkCheckAdvancePayment = False
                Exit Function
            End If
            jkCheckAdvancePayment = True
            partyname = Nothing
            llPartycode = Nothing
            lsStateCodeOfParty = Nothing
            i1 = Nothing
        End If


    End Function
    ''' <summary>
    ''' The displayed time keeps ticking only on a new entry, so a modified receipt keeps its stored
    ''' time.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        If Command1.Text = "&Accept" Then
            txtTime.Text = Format(Date.Now, "hh:mm tt")
        End If
    End Sub

    Private Sub Form8_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        On Error Resume Next
        ' If the form opens with Combo1 focused, its list drops down at once. On Error Resume Next
        ' covers the case where no control is active.
        If Me.ActiveControl.Name.ToUpper = "Combo1".ToUpper Then
            Combo1.DroppedDown = True
        End If
    End Sub

    Private Sub Combo1_GotFocus(sender As Object, e As EventArgs) Handles Combo1.GotFocus
        If Combo1.Focused Then
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer turns itself off on its first tick, so it fires only once each time it is
        ' enabled.
        Timer1.Enabled = False
    End Sub

    Private Sub MSHFlexGrid1_LeaveCell(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        ' Only the lime focus highlight is reset to white, so other cell colours are left as they
        ' are.
        If MSHFlexGrid1.CellBackColor.Equals(Color.Lime) Then MSHFlexGrid1.CellBackColor = Color.White
    End Sub
End Class
