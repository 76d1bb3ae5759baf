' Saves a transfer-out invoice from the entry form asFrm and its companion forms, both as a new
' invoice (Command2 reads "&Accept") and as a change to an existing one ("&Modify"). The header
' row in Mytable1101 stays in AddNew or Edit mode until the one Update near the end. Detail rows
' go to Mytable1102 one at a time, and party balances in Mytable3 are adjusted directly. On Modify
' the earlier postings are taken back first, and detail rows flagged as changed get their stock
' restored and are deleted before the grid rows are written again. The paid amount and cash/credit
' mode are settled before any header field is written and go back to the caller through ByRef
' parameters; after the header is saved the invoice number goes on to order release, pack
' conversion, bill adjustment, tax breakup, XML export, godown checks and multi-unit saving.
Partial Module Module1101
    Public Sub TransferOutAdd(ByRef asFrm As Object, ByRef pmsFrmOInfoTout As Form, ByRef pmsFrmToutForm As Object, ByRef FrmToutReturn As Object, ByRef paidAmt As Double, ByRef isCurrency As Boolean, Optional ByRef otherPaidAmn As Object = Nothing, Optional ByRef DuesDetails As String = "", Optional ByRef userLogProduct As List(Of PmsUtl.UserLogModel) = Nothing)
        Dim sInvoiceMode As String = Nothing
        Dim intPlcCashDisc As Integer
        Dim dtValue As Double
        Dim sPlcScCashDisc As String = Nothing
        ' Two error texts ("currently locked by user" and "Could not update") make the handler
        ' wait two seconds and retry the same statement, for as long as that error repeats. Any
        ' other error skips to the next statement, so later steps still run after one of them
        ' fails.
        On Error GoTo ErrHandler
        ' Each numbered checkpoint below appends the current time to this builder, as a timing
        ' trail through the save.
        Dim strRateBuilder As New System.Text.StringBuilder
        Dim X As Integer
        Dim Pcode As Integer
        Dim causemaster As Integer
        Dim Countstr As Integer
        Dim i As Integer
        Dim instr As String = String.Empty
        Dim k As Integer
        Dim PCodereason As String = String.Empty
        Dim BranchName As String = String.Empty
        Dim x1 As Integer
        Dim x2 As Integer
        Dim X3 As Integer
        Dim outstr As String = String.Empty
        Dim [cstr] As String = String.Empty
        Dim BankName As String = String.Empty
        Dim ToutInvNo As String = String.Empty
        ' Defaults to True and is cleared only in the credit and no-payment branches below; the
        ' caller reads it back through the ByRef parameter.
        isCurrency = True
        Dim strSearchQry As String
        Dim CurrencyStr As New System.Text.StringBuilder
        strRateBuilder.Append("1: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' The Modify branch needs the party index in place before it seeks Mytable3 by the old
        ' invoice's pcode.
        pms.Mytable3.Index = "party1"
        If asFrm.Command2.Text = "&Accept" Then
            ' On a non-empty recordset the cursor moves to the last record before AddNew opens the
            ' buffer for the new header.
            If pms.Mytable1101.RecordCount > 0 Then
                pms.Mytable1101.MoveLast()
            End If
            pms.Mytable1101.AddNew()
            ToutInvNo = asFrm.Text5.Text.ToString.Trim
            strRateBuilder.Append("2: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ElseIf asFrm.Command2.Text = "&Modify" Then
            ' The sale1 index is searched by the trimmed invoice number from Text5. With no match
            ' the method shows a message and exits, having written nothing.
            pms.Mytable1101.Index = "sale1"
            ToutInvNo = asFrm.Text5.Text.ToString.Trim
            pms.Mytable1101.Seek("=", ToutInvNo)
            strRateBuilder.Append("3: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            If pms.Mytable1101.NoMatch = False Then
                [cstr] = pms.Mytable1101.Fields("invno").Value

                ' Takes back the old posting before the new one is added further down. The old
                ' gross always comes off the party debit. For a cash invoice (invoicetype 1) it
                ' also comes off the party credit and off the debit of the row keyed 1. Example:
                ' an old cash invoice of 500 saved again as cash 600 nets to +100 on each of the
                ' three balances.
                pms.Mytable3.Seek("=", pms.Mytable1101.Fields("pcode").Value)
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - pms.Mytable1101.Fields("gross").Value
                pms.Mytable3.Update()
                If pms.Mytable1101.Fields("invoicetype").Value = 1 Then
                    pms.Mytable3.Seek("=", pms.Mytable1101.Fields("pcode").Value)
                    pms.Mytable3.Edit()
                    pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - pms.Mytable1101.Fields("gross").Value
                    pms.Mytable3.Update()
                    pms.Mytable3.Seek("=", 1)
                    pms.Mytable3.Edit()
                    pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - pms.Mytable1101.Fields("gross").Value
                    pms.Mytable3.Update()
                End If
                ' Puts the found header in edit mode so that the field writes below replace its
                ' values.
                pms.Mytable1101.Edit()
                strRateBuilder.Append("4: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
            Else
                MsgBox("Invoice Not Found")
                Exit Sub
            End If

        End If
        strRateBuilder.Append("5: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' The party code is the number after the last space of TextParty. For "ABC TRADERS 123",
        ' LastIndexOf gives 11, X3 is 12 and x2 is 123. With no space LastIndexOf gives -1, so the
        ' whole text goes through Val, and a name with no digits yields 0.
        outstr = asFrm.TextParty.Text
        If outstr = "" Then
            MsgBox("Party Not Found")
            Exit Sub
        End If
        X3 = outstr.LastIndexOf(" ") + 1
        x2 = Val(outstr.Substring(X3))

        ' bIsUpdated becomes True only when the collection table already holds TOUT rows for this
        ' invoice with a positive camount. It decides below whether the currency box is offered
        ' for a credit invoice.
        strSearchQry = "select * from rscollectiondetail where invno='" & Replace(Trim(asFrm.Text5.Text), "'", "''") & "' AND INVTYPE='TOUT' and camount>0"
        Dim dataRowTaxBreak As DataRow()
        Dim Rsoldprodinv As New ADODB.Recordset
        Rsoldprodinv.Open(strSearchQry, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Dim bIsUpdated As Boolean = False

        If Rsoldprodinv.RecordCount > 0 Then
            bIsUpdated = True
        End If
        Rsoldprodinv.Close()
        strRateBuilder.Append("6: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        Dim doSKInvAmt As SK_ModInvAmnt
        ' A showCurrencyBox setting of 0 skips the currency box. Paid amount and mode then come
        ' from otherPaidAmn or the collection records instead.
        If pms.Mytable328.Fields("showCurrencyBox").Value > 0 Then
            ' And binds tighter than Or, so the box is shown for cash in either state and for
            ' credit only when bIsUpdated is True. A new credit invoice, or any other mode text,
            ' takes the Else at the end.
            If bIsUpdated And UCase(Trim(asFrm.Combo9.Text)) = "CASH" Or bIsUpdated And UCase(Trim(asFrm.Combo9.Text)) = "CREDIT" Or bIsUpdated = False And UCase(Trim(asFrm.Combo9.Text)) = "CASH" Then
                doSKInvAmt = New SK_ModInvAmnt
                ' Passes the invoice number, the total from Text14, the setting, the party code
                ' x2, the mobile number and whether this is a new invoice. The result replaces
                ' paidAmt, and intPlcCashDisc, dtValue and sPlcScCashDisc are read right after.
                paidAmt = doSKInvAmt.pmsShowCurrencyBox(G_Con, Trim(asFrm.Text5.Text), Val(asFrm.Text14.Text), pms.Mytable328.Fields("showCurrencyBox").Value, "TOUT", paidAmt, Val(x2), asFrm.txtMobileNo.Text, IIf(asFrm.Command2.text = "&Accept", True, False), intPlcCashDisc, dtValue, sPlcScCashDisc, False)
                If intPlcCashDisc > 0 Then
                    If dtValue > 0 Then
                        ' When both the cash-discount count and value are positive, DuesDetails is
                        ' built as count, value and text joined by "*". For example 2, 15.5 and
                        ' "S1" give "2*15.5*S1".
                        DuesDetails = intPlcCashDisc & "*" & dtValue & "*" & sPlcScCashDisc
                    End If
                End If
                ' With setting 1 a part payment is allowed. Zero paid means Credit with isCurrency
                ' False, less than the total means Credit, and exactly the total means Cash.
                If pms.Mytable328.Fields("showCurrencyBox").Value = 1 Then
                    If paidAmt = 0 Then
                        sInvoiceMode = "Credit"
                        isCurrency = False
                    Else
                        If paidAmt < Val(asFrm.Text14.Text) Then
                            sInvoiceMode = "Credit"
                        ElseIf paidAmt = Val(asFrm.Text14.Text) Then
                            sInvoiceMode = "Cash"
                        End If
                    End If
                ElseIf pms.Mytable328.Fields("showCurrencyBox").Value = 2 Or pms.Mytable328.Fields("showCurrencyBox").Value = 3 Then
                    If (paidAmt <> Val(asFrm.Text14.Text)) Then
                        MsgBox("Sorry! You must provide Currency Denomination for current Invoice." & vbNewLine & _
                               "Invoice will never be accepted/modified untill you provide currency details!" & vbNewLine & _
                               "Try again!", MsgBoxStyle.Information, "Currency Denomination Failure")
                        isCurrency = False
                        Exit Sub
                    Else
                        sInvoiceMode = "Cash"
                        isCurrency = True
                    End If
                End If
            Else
                ' Without the box the whole total counts as paid, and the mode stays as typed in
                ' Combo9.
                paidAmt = Val(asFrm.Text14.Text)
                sInvoiceMode = asFrm.Combo9.Text
            End If
        Else
            ' A positive amount from the caller decides the mode by comparing it with the Text14
            ' total: below it the mode is Credit, equal to it Cash.
            If Val(otherPaidAmn) > 0 Then
                paidAmt = Val(otherPaidAmn)
                If Val(otherPaidAmn) = 0 Then
                    sInvoiceMode = "Credit"
                    isCurrency = False
                Else
                    If Val(otherPaidAmn) < Val(asFrm.Text14.Text) Then
                        sInvoiceMode = "Credit"
                    ElseIf Val(paidAmt) = Val(asFrm.Text14.Text) Then
                        sInvoiceMode = "Cash"
                    End If
                End If
            Else
                ' Otherwise the amounts already received for this invoice are summed from the
                ' collection table. A null sum counts as 0, and then the full total and the Combo9
                ' mode are used, as they also are when the query returns no table or no rows.
                Dim strSql As String = "select Sum([AmtReceived]) as AmtReceived from rscollectiondetail where invno='" & Replace(Trim(asFrm.Text5.Text), "'", "''") & "' and Invtype = 'TOUT'"
                Dim dtCollectionDetail As DataTable = pmsFillDataTable(strSql, G_Con.ConnectionString)
                If Not dtCollectionDetail Is Nothing AndAlso dtCollectionDetail.Rows.Count > 0 Then
                    If IsDBNull(dtCollectionDetail.Rows(0)("AmtReceived")) = False Then
                        paidAmt = dtCollectionDetail.Rows(0)("AmtReceived")
                    Else
                        paidAmt = 0
                    End If
                    If paidAmt > 0 Then
                        If paidAmt < Val(asFrm.Text14.Text) Then
                            sInvoiceMode = "Credit"
                        ElseIf paidAmt = Val(asFrm.Text14.Text) Then
                            sInvoiceMode = "Cash"
                        End If
                    Else
                        paidAmt = Val(asFrm.Text14.Text)
                        sInvoiceMode = asFrm.Combo9.Text
                    End If
                Else
                    paidAmt = Val(asFrm.Text14.Text)
                    sInvoiceMode = asFrm.Combo9.Text
                End If
            End If


        End If

        ' Seeks the invoice again and repeats Edit, so that the field writes below go to the
        ' invoice row named in Text5.
        If asFrm.Command2.Text = "&Modify" Then
            pms.Mytable1101.Index = "sale1"
            ToutInvNo = asFrm.Text5.Text.ToString.Trim
            pms.Mytable1101.Seek("=", ToutInvNo)
            pms.Mytable1101.Edit()
        End If
        strRateBuilder.Append("7: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' A new credit invoice with no collections clears isCurrency even though the currency box
        ' was not shown.
        If bIsUpdated = False And UCase(Trim(asFrm.Combo9.Text)) = "CREDIT" Then
            isCurrency = False

        End If

        strRateBuilder.Append("8: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' The resolved mode is written back to Combo9. The ledger posting and invoicetype below
        ' read Combo9, so they follow this mode and not the user's first choice.
        asFrm.Combo9.Text = sInvoiceMode
        pms.Mytable1101.Fields("pcode").Value = x2
        strRateBuilder.Append("6: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' Invoice number, series and serial are set only for a new invoice; Modify keeps the
        ' stored ones.
        If asFrm.Command2.Text = "&Accept" Then
            pms.Mytable1101.Fields("invno").Value = asFrm.Text5.Text.ToString.Trim
            pms.Mytable1101.Fields("seriesname").Value = asFrm.cmbSeriesName.Text.ToString.Trim
            ' The serial is the part of the invoice number after the series name. Series "TO" and
            ' invoice "TO125" give Mid("TO125", 3) = "125", stored as 125.
            pms.Mytable1101.Fields("csno").Value = Val(Mid(asFrm.Text5.Text, Trim(asFrm.cmbSeriesName.Text).Length + 1))
        End If

        strRateBuilder.Append("7: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' A blank masked date is stored as DBNull rather than passed to CDate.
        If DateFormatDll.Module1.IsMaskDateBlank(asFrm.Text6) = True Then
            pms.Mytable1101.Fields("invdate").Value = System.DBNull.Value
        Else
            pms.Mytable1101.Fields("invdate").Value = CDate(asFrm.Text6.Text)
        End If
        pms.Mytable1101.Fields("invtime").Value = CDate(asFrm.txtTime.Text)
        pms.Mytable1101.Fields("noitem").Value = Val(asFrm.Text20.Text)
        ' A masked date left empty reads "//" once spaces are removed, so both "//" and "" count
        ' as no date and store DBNull.
        If Replace(pmsFrmToutForm.txtRMDate.Text.Trim.ToString, " ", "") <> "//" Then
            If Replace(pmsFrmToutForm.txtRMDate.Text.Trim.ToString, " ", "") <> "" Then
                pms.Mytable1101.Fields("rmdate").Value = pmsFrmToutForm.txtRMDate.Text
            Else
                pms.Mytable1101.Fields("rmdate").Value = System.DBNull.Value
            End If
        Else
            pms.Mytable1101.Fields("rmdate").Value = System.DBNull.Value
        End If
        ' An empty time mask reads ":", so that value and an empty string both store DBNull.
        If LTrim(RTrim(pmsFrmToutForm.txtRMTime.Text)) <> "" Then
            If LTrim(RTrim(pmsFrmToutForm.txtRMTime.Text)) <> ":" Then
                pms.Mytable1101.Fields("rmtime").Value = CDate(pmsFrmToutForm.txtRMTime.Text)
            Else
                pms.Mytable1101.Fields("rmtime").Value = System.DBNull.Value
            End If
        Else
            pms.Mytable1101.Fields("rmtime").Value = System.DBNull.Value
        End If
        pms.Mytable1101.Fields("lrno").Value = pmsFrmToutForm.Text26.Text
        pms.Mytable1101.Fields("transport").Value = pmsFrmToutForm.Text29.Text
        pms.Mytable1101.Fields("nofcases").Value = Val(pmsFrmToutForm.Text25.Text)
        If DateFormatDll.Module1.IsMaskDateBlank(pmsFrmToutForm.Text30) = True Then
            pms.Mytable1101.Fields("lrdate").Value = System.DBNull.Value
        Else
            ' The date mask is checked first, and the "//" or empty text test then catches a mask
            ' that still holds only separators.
            If (Replace(pmsFrmToutForm.Text30.Text.Trim.ToString, " ", "") <> "//") And (Replace(pmsFrmToutForm.Text30.Text.Trim.ToString, " ", "") <> "") Then
                pms.Mytable1101.Fields("lrdate").Value = CDate(pmsFrmToutForm.Text30.Text)
            Else
                pms.Mytable1101.Fields("lrdate").Value = System.DBNull.Value
            End If
        End If
        pms.Mytable1101.Fields("challanno").Value = pmsFrmToutForm.txtChallanNo.Text.ToString.Trim
        If (Replace(pmsFrmToutForm.txtChallanDate.Text.Trim.ToString, " ", "") <> "//") And (Replace(pmsFrmToutForm.txtChallanDate.Text.Trim.ToString, " ", "") <> "") Then
            pms.Mytable1101.Fields("challandate").Value = CDate(pmsFrmToutForm.txtChallanDate.Text)
        Else
            pms.Mytable1101.Fields("challandate").Value = System.DBNull.Value
        End If
        pms.Mytable1101.Fields("bank").Value = pmsFrmToutForm.txtBank.Text.ToString.Trim
        ' An empty order number leaves the field as it was, so on Modify the old order number
        ' stays.
        If pmsFrmToutForm.txtOrderNo.Text.ToString.Trim <> "" Then
            pms.Mytable1101.Fields("orderno").Value = pmsFrmToutForm.txtOrderNo.Text.ToString.Trim
        End If
        If (Replace(pmsFrmToutForm.txtOrderDate.Text.Trim.ToString, " ", "") <> "//") And (Replace(pmsFrmToutForm.txtOrderDate.Text.Trim.ToString, " ", "") <> "") Then
            pms.Mytable1101.Fields("orderdate").Value = CDate(pmsFrmToutForm.txtOrderDate.Text)
        Else
            pms.Mytable1101.Fields("orderdate").Value = System.DBNull.Value
        End If

        pms.Mytable1101.Fields("sorderby").Value = pmsFrmToutForm.txtOrderBy.Text.ToString.Trim
        pms.Mytable1101.Fields("dstring1").Value = pmsFrmToutForm.txtDstring1.Text.ToString.Trim
        pms.Mytable1101.Fields("dstring2").Value = pmsFrmToutForm.txtDstring2.Text.ToString.Trim
        pms.Mytable1101.Fields("Intactcase").Value = Val(pmsFrmToutForm.txtCaseIntact.Text.ToString.Trim)
        pms.Mytable1101.Fields("nonintactcase").Value = Val(pmsFrmToutForm.txtLoose.Text.ToString.Trim)
        pms.Mytable1101.Fields("rdpermit").Value = pmsFrmToutForm.txtRDPermit.Text.ToString.Trim
        pms.Mytable1101.Fields("privatemark").Value = pmsFrmToutForm.txtPrivateMark.Text.ToString.Trim

        ' The GST place and address fields are cleared on every save and filled only when
        ' pmsGSTActive is True. A non-GST save of an existing invoice therefore leaves them empty.
        pms.Mytable1101.Fields("PLACEOFSUPPLY").Value = ""
        pms.Mytable1101.Fields("ADDRESSOFSUPPLY").Value = ""
        pms.Mytable1101.Fields("STATECODESUPPLY").Value = ""
        pms.Mytable1101.Fields("PLACEOFDELIVERY").Value = ""
        pms.Mytable1101.Fields("ADDRESSOFDELIVERY").Value = ""
        pms.Mytable1101.Fields("DELIVERYSTATE").Value = ""
        pms.Mytable1101.Fields("SUPDELIVERYISSAME").Value = 1
        strRateBuilder.Append("8: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        If pmsGSTActive = True Then
            pms.Mytable1101.Fields("PLACEOFSUPPLY").Value = pmsFrmToutForm.txtPlaceOfSupply.Text.ToString.Trim
            pms.Mytable1101.Fields("ADDRESSOFSUPPLY").Value = pmsFrmToutForm.txtAddressOfSupply.Text.ToString.Trim
            pms.Mytable1101.Fields("STATECODESUPPLY").Value = pmsFrmToutForm.txtSupplyStateCode.Text.ToString.Trim

            ' When Check1 is unticked, delivery differs from supply, so the delivery fields are
            ' copied and SUPDELIVERYISSAME becomes 0. Otherwise it stays 1 and the delivery fields
            ' stay empty.
            If pmsFrmToutForm.Check1.Checked = False Then
                pms.Mytable1101.Fields("PLACEOFDELIVERY").Value = pmsFrmToutForm.txtPlaceOfDeliveryDiff.Text.ToString.Trim
                pms.Mytable1101.Fields("ADDRESSOFDELIVERY").Value = pmsFrmToutForm.txtDeliveryAddress.Text.ToString.Trim
                pms.Mytable1101.Fields("DELIVERYSTATE").Value = pmsFrmToutForm.txtDeliveryStateCode.Text.ToString.Trim
                pms.Mytable1101.Fields("SUPDELIVERYISSAME").Value = 0
            Else
                pms.Mytable1101.Fields("SUPDELIVERYISSAME").Value = 1
            End If
        End If
        strRateBuilder.Append("9: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        pms.Mytable1101.Fields("statecode").Value = asFrm.txtCommon(5).Text.ToString.Trim
        If asFrm.Label65.ToString.Trim <> "" Then
            pms.Mytable1101.Fields("bstno").Value = asFrm.Label65.Text.ToString.Trim
            pms.Mytable1101.Fields("GSTINTYPE").Value = Val(asFrm.Label65.Tag)
        End If

        ' invtype is 2 only when Label3(27) reads "INTER-STATE SUPPLY" in any letter case, and 1
        ' for every other text.
        If UCase(asFrm.Label3(27).Text) = "INTER-STATE SUPPLY" Then
            pms.Mytable1101.Fields("invtype").Value = 2
        Else
            pms.Mytable1101.Fields("invtype").Value = 1
        End If

        If DateFormatDll.Module1.IsMaskDateBlank(asFrm.Text18) = True Then
            pms.Mytable1101.Fields("duedate").Value = System.DBNull.Value
        Else
            pms.Mytable1101.Fields("duedate").Value = CDate(asFrm.Text18.Text)
        End If

        ' Money fields are formatted to two decimals before storing. For example 1234.5 becomes
        ' "1234.50".
        pms.Mytable1101.Fields("total").Value = Format(Val(asFrm.Text12.Text), "########0.00")
        pms.Mytable1101.Fields("cashdiscounton").Value = Val(asFrm.Text15.Text)
        pms.Mytable1101.Fields("cashdiscountper").Value = Val(asFrm.Text11.Text)
        pms.Mytable1101.Fields("cashdiscount").Value = Val(asFrm.Text10.Text)
        pms.Mytable1101.Fields("remarks").Value = asFrm.Text37.Text
        pms.Mytable1101.Fields("masterdis").Value = Format(Val(asFrm.Text21.Text), "########0.00")
        pms.Mytable1101.Fields("mastertax").Value = asFrm.Combo7.Text
        strRateBuilder.Append("10: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' With parameter ShowToutSalesPerson at -1 or 1 the header takes the salesperson number
        ' that DateFormatDll Cutting returns for Combo17, and values of 0 or less store 0. Every
        ' other setting stores 0 here; setting 2 fills the number per line in the detail loop
        ' instead.
        If GetParameterDataTable("ShowToutSalesPerson", False, 0) = -1 Or GetParameterDataTable("ShowToutSalesPerson", False, 0) = 1 Then
            Dim nSalesPerson As Integer = 0
            nSalesPerson = CInt(DateFormatDll.Module1.Cutting(asFrm.Combo17))
            If nSalesPerson > 0 Then
                pms.Mytable1101.Fields("salespersonno").Value = nSalesPerson
            Else
                pms.Mytable1101.Fields("salespersonno").Value = 0
            End If
        Else
            pms.Mytable1101.Fields("salespersonno").Value = 0
        End If

        ' INVMODE is "A" when either button shows its Accept caption and "M" when either shows
        ' Modify; Accept is checked first.
        If asFrm.Command2.Text = "&Accept" Or asFrm.Command4.Text = "Accept &Print" Then
            pms.Mytable1101.Fields("INVMODE").Value = "A"
        ElseIf asFrm.Command2.Text = "&Modify" Or asFrm.Command4.Text = "Modify &Print" Then
            pms.Mytable1101.Fields("INVMODE").Value = "M"
        End If
        strRateBuilder.Append("11: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        pms.Mytable1101.Fields("frieght").Value = Val(asFrm.Text31.Text)
        pms.Mytable1101.Fields("prodwisetax").Value = Val(asFrm.Text40.Text)
        pms.Mytable1101.Fields("prodwisediscount").Value = Val(asFrm.Text4.Text)
        pms.Mytable1101.Fields("address2").Value = asFrm.Text3.Text
        If asFrm.Check1.Checked = True Then
            pms.Mytable1101.Fields("postinginaccount").Value = True
        Else
            pms.Mytable1101.Fields("postinginaccount").Value = False
        End If
        If asFrm.Check2.Checked = True Then
            pms.Mytable1101.Fields("postinginreport").Value = True
        Else
            pms.Mytable1101.Fields("postinginreport").Value = False
        End If
        pms.Mytable1101.Fields("roundedoff").Value = Format(Val(asFrm.Text52.Text), "########0.00")
        ' The c-prefixed fields come from the return form FrmToutReturn, each amount formatted to
        ' two decimals like the header totals.
        pms.Mytable1101.Fields("cnoofitem").Value = Val(FrmToutReturn.txtitem.Text)
        pms.Mytable1101.Fields("camount").Value = Format(Val(FrmToutReturn.txtamount.Text), "########0.00")
        pms.Mytable1101.Fields("cprodtax").Value = Format(Val(FrmToutReturn.txtptax.Text), "########0.00")
        pms.Mytable1101.Fields("cproddiscount").Value = Format(Val(FrmToutReturn.txtpdisc.Text), "########0.00")
        pms.Mytable1101.Fields("cgross").Value = Format(Val(FrmToutReturn.txtcamt.Text), "########0.00")
        pms.Mytable1101.Fields("cotheradj").Value = Format(Val(FrmToutReturn.txtbal.Text), "########0.00")
        pms.Mytable1101.Fields("address1").Value = asFrm.PmsUCPatient1.txtPatientDetail.Text
        pms.Mytable1101.Fields("HName").Value = asFrm.PmsUCPatient1.txtHospitalName.Text.Trim
        pms.Mytable1101.Fields("Ward").Value = asFrm.PmsUCPatient1.txtWard.Text.Trim
        pms.Mytable1101.Fields("Pdetail").Value = asFrm.PmsUCPatient1.txtPatientDetail.Text.Trim
        pms.Mytable1101.Fields("refbyname").Value = asFrm.PmsUCPatient1.txtRefBy.Text.Trim
        pms.Mytable1101.Fields("phone1").Value = asFrm.txtMobileNo.Text.Trim
        ' cMrpRpl records which option is chosen on the return form: 1 when rbmrpmr is checked, 0
        ' otherwise.
        If FrmToutReturn.rbmrpmr.Checked = True Then
            pms.Mytable1101.Fields("cMrpRpl").Value = 1
        Else
            pms.Mytable1101.Fields("cMrpRpl").Value = 0
        End If
        pms.Mytable1101.Fields("address1").Value = asFrm.Text2.Text
        strRateBuilder.Append("12: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' The party posting always adds the new gross (Text14) to the party debit. For a Cash
        ' invoice it also adds the gross to the party credit and to the debit of the row keyed 1,
        ' which mirrors the reversal done at the start of Modify.
        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", x2)

        strRateBuilder.Append("13: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' A party code not found shows "Invalid Party" but the save goes on without posting to the
        ' party.
        If pms.Mytable3.NoMatch Then
            MsgBox("Invalid Party")
        Else
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + Val(asFrm.Text14.Text)
            pms.Mytable3.Update()
        End If
        If asFrm.Combo9.Text = "Cash" Then
            pms.Mytable3.Seek("=", x2)
            If pms.Mytable3.NoMatch Then
                MsgBox("Invalid Party")
            Else
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + Val(asFrm.Text14.Text)
                pms.Mytable3.Update()
            End If
            pms.Mytable3.Seek("=", 1)
            ' If no row is keyed 1, the cash-side debit is left out without a message.
            If pms.Mytable3.NoMatch Then
            Else
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + Val(asFrm.Text14.Text)
                pms.Mytable3.Update()
            End If
        End If

        strRateBuilder.Append("14: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' Combo9 now holds the resolved mode. "Cash" stores 1 and "Credit" stores 2, and any other
        ' text leaves invoicetype unchanged.
        If asFrm.Combo9.Text = "Cash" Then
            pms.Mytable1101.Fields("invoicetype").Value = 1
        ElseIf asFrm.Combo9.Text = "Credit" Then
            pms.Mytable1101.Fields("invoicetype").Value = 2
        End If
        pms.Mytable1101.Fields("BillingOn").Value = asFrm.Combo25.Text
        pms.Mytable1101.Fields("gross").Value = Val(asFrm.Text14.Text)
        ' The nature text shown in LabelShow(39) is converted to a number before storing.
        pms.Mytable1101.Fields("invnature").Value = asConvertInvoiceNatureInNumber(asFrm.LabelShow(39).Text, 1)
        asCheckInvNatureTout(asFrm)
        If asFrm.txtExcise.Visible = True Then
            pms.Mytable1101.Fields("excisevalue").Value = Val(asFrm.txtExciseValue.Text)
        Else
            pms.Mytable1101.Fields("excisevalue").Value = Val(asFrm.txtExciseValue.Text)
        End If

        ' csrpostinginaccount follows the cbposting tick on the return form.
        If FrmToutReturn.cbposting.Checked = True Then
            pms.Mytable1101.Fields("csrpostinginaccount").Value = True
        Else
            pms.Mytable1101.Fields("csrpostinginaccount").Value = False
        End If
        Dim ch As String = String.Empty
        ch = ""
        ' Sets the indexes on Mytable8 and Mytable2 and moves Mytable1102 to its last record
        ' before the detail writes that follow.
        pms.Mytable8.Index = "product1"

        If pms.Mytable1102.RecordCount > 0 Then
            pms.Mytable1102.MoveLast()
        End If
        pms.Mytable2.Index = "stock1"

        strRateBuilder.Append("15: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        Dim strWhere As String = String.Empty
        Dim batchno As String = String.Empty
        Dim strWhere1 As String = String.Empty
        ' Only on Modify: detail rows are identified by the key "pno1_ProductPos" taken from grid
        ' columns 23 and 24. Rows flagged D or M in column 60 go into strWhere, and all other rows
        ' go into strWhere1. Product 45 at position 2 gives '45_2'. Single quotes are doubled so
        ' the keys can sit inside SQL literals.
        If asFrm.Command2.Text = "&Modify" Then
            Dim strwhereCon2 As String
            Dim strwhereCon1 As String
            Dim sdtToutFront As DataTable
            Dim sdrToutFront As DataRow
            Dim existingQty As Double
            Dim pno1 As Integer
            Dim d_MRP As Double
            X = Val(asFrm.ListGrid.Rows) - 1
            For i = 0 To X
                If asFrm.ListGrid.get_TextMatrix(i, 60) = "D" Or asFrm.ListGrid.get_TextMatrix(i, 60) = "M" Then
                    If strWhere = "" Then
                        strWhere = "'" & Replace(asFrm.ListGrid.get_TextMatrix(i, 23).ToString.Trim, "'", "''") & "_" & Replace(asFrm.ListGrid.get_TextMatrix(i, 24).ToString.Trim, "'", "''") & "'"
                    Else
                        strWhere = strWhere & "," & "'" & Replace(asFrm.ListGrid.get_TextMatrix(i, 23).ToString.Trim, "'", "''") & "_" & Replace(asFrm.ListGrid.get_TextMatrix(i, 24).ToString.Trim, "'", "''") & "'"
                    End If
                Else
                    If strWhere1 = "" Then
                        strWhere1 = "'" & Replace(asFrm.ListGrid.get_TextMatrix(i, 23).ToString.Trim, "'", "''") & "_" & Replace(asFrm.ListGrid.get_TextMatrix(i, 24).ToString.Trim, "'", "''") & "'"
                    Else
                        strWhere1 = strWhere1 & "," & "'" & Replace(asFrm.ListGrid.get_TextMatrix(i, 23).ToString.Trim, "'", "''") & "_" & Replace(asFrm.ListGrid.get_TextMatrix(i, 24).ToString.Trim, "'", "''") & "'"
                    End If
                End If
            Next
            ' Nothing is restored or deleted unless at least one grid row is flagged D or M. If
            ' every row is flagged, strWhere1 copies strWhere, and the union then covers every
            ' stored row of the invoice.
            If strWhere.Trim <> "" Then
                strwhereCon2 = String.Empty
                strwhereCon1 = String.Empty
                If strWhere1.Trim = "" Then
                    strWhere1 = strWhere
                End If

                ' Both conditions build the same key in SQL, with a null ProductPos treated as
                ' '0', so they match the grid keys above. con2 picks stored rows flagged D or M;
                ' con1 picks stored rows whose key is not among the unflagged grid rows, that is
                ' rows no longer on the grid.
                strwhereCon1 = " And Ltrim(Rtrim(Str(Pno1)))+ '_'+Ltrim(Rtrim(iif(Str(ProductPos) is null,'0',Str(ProductPos)))) not in(" & strWhere1 & ")"
                strwhereCon2 = " And Ltrim(Rtrim(Str(Pno1)))+ '_'+Ltrim(Rtrim(iif(Str(ProductPos) is null,'0',Str(ProductPos)))) in(" & strWhere & ")"
                sql1 = "select quantity,freequantity,repqty,pno1,batchno,packno,godownname,mrp from transferoutdetail where invno='" & Replace(ToutInvNo.Trim, "'", "''") & "' " & strwhereCon2
                sql1 = sql1 & " union select quantity,freequantity,repqty,pno1,batchno,packno,godownname,mrp from transferoutdetail where invno='" & Replace(ToutInvNo.Trim, "'", "''") & "' " & strwhereCon1
                sdtToutFront = pmsFillDataTable(sql1, ADOStrcnn)
                ' Each selected row gives back its full issued quantity to stock for its product
                ' and batch. For example 10 sold, 2 free and 1 replacement restore 13.
                For Each sdrToutFront In sdtToutFront.Rows
                    existingQty = 0
                    existingQty = Val(sdrToutFront("quantity")) + Val(sdrToutFront("freequantity")) + Val(sdrToutFront("repqty"))
                    pno1 = 0
                    pno1 = sdrToutFront("pno1").ToString
                    batchno = ""
                    batchno = sdrToutFront("batchno").ToString.Trim

                    sql1 = "update stock set quantity=quantity + " & existingQty & " where (pno1=" & pno1 & " and batchno='" & Replace(batchno.Trim, "'", "''") & "')"
                    pmsRunSQLQuery(sql1, G_OleCon, False)

                    ' Godown stock is restored only for rows with pack number 0 and a godown name.
                    ' The call uses mode 1 and the row's MRP, or 0 when the MRP is null.
                    If Val(sdrToutFront("packno").ToString) = 0 Then
                        If sdrToutFront("godownname").ToString.Trim <> "" Then
                            d_MRP = 0
                            If IsDBNull(sdrToutFront("mrp")) = False Then
                                d_MRP = Val(sdrToutFront("mrp"))
                            End If
                            PmsUtl.asUpdateGodownStockFromInvoice(sdrToutFront("godownname").ToString.Trim, CInt(sdrToutFront("pno1")), sdrToutFront("batchno").ToString.Trim, Val(sdrToutFront("quantity")) + Val(sdrToutFront("freequantity")) + Val(sdrToutFront("repqty")), 1, d_MRP, "")
                        End If
                    End If
                Next
                ' The delete uses the same two conditions as the select, so exactly the rows whose
                ' stock was restored are removed before the grid rows are written again.
                sql1 = "delete * from transferoutdetail where (invno='" & Replace(ToutInvNo.Trim, "'", "''") & "' " & strwhereCon2 & ")" & " or (invno='" & Replace(ToutInvNo.Trim, "'", "''") & "' " & strwhereCon1 & ")"
                pms.Db.Execute(sql1)
            End If
        End If
        strRateBuilder.Append("16: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        k = 0
        strRateBuilder.Append("17: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' The ByRef list is replaced with a new one, so the caller receives only the products
        ' written in this save.
        userLogProduct = New List(Of PmsUtl.UserLogModel)
        For i = 1 To asFrm.ListGrid.Rows
            causemaster = i - 1
            ' Grid rows with an empty product name in column 0 are skipped. On Modify only rows
            ' flagged D, M or N are written; unflagged rows keep their stored detail record and
            ' their stock.
            If asFrm.ListGrid.get_TextMatrix(causemaster, 0).ToString.Trim.Length = 0 Then Continue For
            Countstr = -1
            If asFrm.Command2.Text = "&Modify" Then
                If asFrm.ListGrid.get_TextMatrix(causemaster, 60) = "D" Or asFrm.ListGrid.get_TextMatrix(causemaster, 60) = "M" Or asFrm.ListGrid.get_TextMatrix(causemaster, 60) = "N" Then
                Else
                    Continue For
                End If
            End If

            ' Rows with a godown name in column 15 are collected as "pno|PMS|batch" lines. They
            ' are checked against godown stock after the save when negative godown stock is not
            ' allowed.
            If asFrm.ListGrid.get_TextMatrix(causemaster, 15) <> "" Then
                CurrencyStr.Append(Val(asFrm.ListGrid.get_TextMatrix(causemaster, 23)) & "|PMS|" & asFrm.ListGrid.get_TextMatrix(causemaster, 1) & vbCrLf)
            End If
            ' Logs product number, batch, rate (column 3), discount (column 14), the fixed flag
            ' "N" and the product position (column 24).
            userLogProduct.Add(New PmsUtl.UserLogModel(Val(asFrm.ListGrid.get_TextMatrix(causemaster, 23)),
                                                       asFrm.ListGrid.get_TextMatrix(causemaster, 1),
                                                       Val(asFrm.ListGrid.get_TextMatrix(causemaster, 3)),
                                                       Val(asFrm.ListGrid.get_TextMatrix(causemaster, 14)),
                                                       "N",
                                                       Val(asFrm.ListGrid.get_TextMatrix(causemaster, 24))))
            pms.Mytable1102.AddNew()
            pms.Mytable1102.Fields("invno").Value = ToutInvNo
            Pcode = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 23))

            ch = ch & Pcode & "::"
            pms.Mytable1102.Fields("batchno").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 1)
            pms.Mytable1102.Fields("ProdDetail").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 33)
            ' The expiry date is written only when grid column 34 holds text; otherwise ExpToPrint
            ' keeps the new record's default.
            If asFrm.ListGrid.get_TextMatrix(causemaster, 34) <> "" Then
                MsgBox(asFrm.ListGrid.get_TextMatrix(causemaster, 34))
                pms.Mytable1102.Fields("ExpToPrint").Value = CDate(asFrm.ListGrid.get_TextMatrix(causemaster, 34))
            End If
            pms.Mytable1102.Fields("mrp").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 2))
            pms.Mytable1102.Fields("rate").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 3))
            pms.Mytable1102.Fields("quantity").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 4))
            pms.Mytable1102.Fields("freequantity").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 5))
            pms.Mytable1102.Fields("repqty").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 6))
            pms.Mytable1102.Fields("discountper").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 7))
            pms.Mytable1102.Fields("amount").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 8))
            pms.Mytable1102.Fields("taxper").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 9)
            pms.Mytable1102.Fields("netrate").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 10))
            pms.Mytable1102.Fields("netamount").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 11))
            pms.Mytable1102.Fields("lessby").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 12))
            pms.Mytable1102.Fields("discountrs").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 13))
            pms.Mytable1102.Fields("discount").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 14))

            pms.Mytable1102.Fields("godownname").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 15)
            pms.Mytable1102.Fields("tax").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 16))

            pms.Mytable1102.Fields("batchtoprint").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 17)
            pms.Mytable1102.Fields("orgrate").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 18))
            pms.Mytable1102.Fields("flaterate").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 19))
            pms.Mytable1102.Fields("packing").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 20)
            pms.Mytable1102.Fields("scheme").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 21)
            pms.Mytable1102.Fields("DisRate").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 22))
            pms.Mytable1102.Fields("pno1").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 23))
            pms.Mytable1102.Fields("ProductPos").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 24))
            pms.Mytable1102.Fields("disqty").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 28))
            pms.Mytable1102.Fields("disfornet").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 25))
            pms.Mytable1102.Fields("PackNo").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 32))
            pms.Mytable1102.Fields("rscalamt").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 30))
            pms.Mytable1102.Fields("rscalamtDis").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 31))

            ' Parameter value 2 stores a salesperson per line from grid column 38. A null
            ' parameter counts as 0 and writes nothing.
            Dim sCheck As Integer = IIf(IsDBNull(GetParameterDataTable("showtoutsalesperson", False, 0)), 0, GetParameterDataTable("showtoutsalesperson", False, 0))
            If sCheck = 2 Then
                pms.Mytable1102.Fields("salespersonno").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 38))
            End If
            pms.Mytable1102.Fields("excise").Value = Val(asFrm.ListGrid.get_TextMatrix(causemaster, 27))
            pms.Mytable1102.Fields("schemeparentprodpos").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 39)
            pms.Mytable1102.Fields("batchtoprint2").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 40)
            pms.Mytable1102.Fields("packingrate").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 41)
            pms.Mytable1102.Fields("poldari").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 42)
            pms.Mytable1102.Fields("HSNCODE").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 43)
            pms.Mytable1102.Fields("TYPEOFHSNCODE").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 44)

            pms.Mytable1102.Fields("PRODUCTNAME").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 0)
            pms.Mytable1102.Fields("discount1").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 48)
            pms.Mytable1102.Fields("discount1Amt").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 49)
            pms.Mytable1102.Fields("discount2").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 50)
            pms.Mytable1102.Fields("discount2Amt").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 51)
            pms.Mytable1102.Fields("discount3").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 52)
            pms.Mytable1102.Fields("discount3Amt").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 53)
            pms.Mytable1102.Fields("discount4").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 54)
            pms.Mytable1102.Fields("discount4Amt").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 55)
            pms.Mytable1102.Fields("Dis1Conv").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 56)
            pms.Mytable1102.Fields("Dis2Conv").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 57)
            pms.Mytable1102.Fields("Dis3Conv").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 58)
            pms.Mytable1102.Fields("Dis4Conv").Value = asFrm.ListGrid.get_TextMatrix(causemaster, 59)
            k = k + 1

            pms.Mytable2.Seek("=", Pcode)
            X = 0


            ' Stock is reduced by quantity plus free plus replacement, summed before being joined
            ' into the SQL because + binds tighter than &. For example 10, 2 and 0 give "quantity
            ' -12". On Modify the reduction runs when column 40 is not "N" or the row is flagged N
            ' or M. On Accept it runs only for rows with pack number 0.
            If asFrm.Command2.Text = "&Modify" Then
                If asFrm.ListGrid.get_TextMatrix(causemaster, 40).ToString.Trim <> "N" Or (asFrm.ListGrid.get_TextMatrix(causemaster, 60).ToString.Trim = "N" Or asFrm.ListGrid.get_TextMatrix(causemaster, 60).ToString.Trim = "M") Then
                    sql1 = "Update stock set  quantity=quantity -" & Val(asFrm.ListGrid.get_TextMatrix(causemaster, 4)) + Val(asFrm.ListGrid.get_TextMatrix(causemaster, 5)) + Val(asFrm.ListGrid.get_TextMatrix(causemaster, 6)) & " Where Pno1= " & Val(Pcode) & " And batchno='" & Replace(asFrm.ListGrid.get_TextMatrix(causemaster, 1).ToString.Trim, "'", "''") & "'"
                    pmsRunSQLQuery(sql1, G_OleCon, False)
                End If
            Else
                If Val(asFrm.ListGrid.get_TextMatrix(causemaster, 32)) = 0 Then
                    sql1 = "Update stock set  quantity=quantity -" & Val(asFrm.ListGrid.get_TextMatrix(causemaster, 4)) + Val(asFrm.ListGrid.get_TextMatrix(causemaster, 5)) + Val(asFrm.ListGrid.get_TextMatrix(causemaster, 6)) & " Where Pno1= " & Val(Pcode) & " And batchno='" & Replace(asFrm.ListGrid.get_TextMatrix(causemaster, 1).ToString.Trim, "'", "''") & "'"
                    pmsRunSQLQuery(sql1, G_OleCon, False)
                End If
            End If

            ' Countstr is set to -1 at the top of each row, so pno2 is always stored as -1 here.
            pms.Mytable1102.Fields("pno2").Value = Countstr
            pms.Mytable1102.Update()
            ' For pack number 0 the godown issue uses mode 2 with the grid MRP from column 2, the
            ' counterpart of the mode 1 restore used on Modify.
            If Val(asFrm.ListGrid.get_TextMatrix(causemaster, 32)) = 0 Then
                PmsUtl.asUpdateGodownStockFromInvoice(asFrm.ListGrid.get_TextMatrix(causemaster, 15), Val(asFrm.ListGrid.get_TextMatrix(causemaster, 23)), asFrm.ListGrid.get_TextMatrix(causemaster, 1),
                                               Val(asFrm.ListGrid.get_TextMatrix(causemaster, 4)) + Val(asFrm.ListGrid.get_TextMatrix(causemaster, 5)) + Val(asFrm.ListGrid.get_TextMatrix(causemaster, 6)),
                                               2, Val(asFrm.ListGrid.get_TextMatrix(causemaster, 2)), "")
            End If
        Next
        strRateBuilder.Append("20: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' The additional-info form is saved only while its button is visible on the invoice form.
        If asFrm.cmdAddlInfo.Visible = True Then
            asSaveOtherInfoForm(pmsFrmOInfoTout, asFrm.Text5.Text, "TOUT", 1)
        End If

        ' The header has stayed in AddNew or Edit mode since the top. This Update commits it after
        ' all detail rows, so the steps below see the saved invoice.
        pms.Mytable1101.Update()
        strRateBuilder.Append("21: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' Order release details are saved only for a new invoice, from TextOrd and the grid.
        If asFrm.Command2.Text = "&Accept" Then
            Sk_SaveOrderReleseDetail_Grid(asFrm.TextOrd.Text, asFrm.ListGrid, 0)
        End If
        strRateBuilder.Append("22: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        Call P_ConvertGridToPack(asFrm.ConvGrid)

        strRateBuilder.Append("23: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' Bill adjustments from LabelAdj are saved for this invoice with the ADJ_TOUT type,
        ' passing "&MODIFY" in both modes.
        Sk_SaveBillAdjDetailDAO(asFrm.Text5.Text.ToString.Trim, asFrm.LabelAdj, ADJ_TYPE.ADJ_TOUT, pms.Db, "&MODIFY")

        strRateBuilder.Append("24: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        Dim TxnDtl As String = asFrm.text6.TEXT

        ' The invoice date text from text6 is passed to the F5 return save together with the
        ' form's frmToutF5.
        RK_ReturnF5_Add(TxnDtl, asFrm.frmToutF5, "TOUT", Nothing)

        ' The tax breakup runs only when a USETAXBREAK parameter row exists and its fieldvalue1 is
        ' positive.
        dataRowTaxBreak = GetParameter2DataTable("fieldname1='USETAXBREAK'", False, 0, False)

        If dataRowTaxBreak.Length > 0 Then
            If dataRowTaxBreak(0)("fieldvalue1") > 0 Then
                as_mdlInvoiceWiseTaxCalculation.asBreakInvoiceInTaxDetails(2, asFrm.Text5.Text, Date.MinValue, Date.MinValue, False, 0, "SDATE")
            End If
        End If

        AutoExport.dmCreateToutXml(CStr(asFrm.Text5.Text))

        strRateBuilder.Append("27: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)
        ' When negative godown stock is not allowed, each collected "pno|PMS|batch" line is split
        ' back into product number and batch for a godown stock check. Empty lines left by the
        ' trailing vbCrLf are skipped.
        If GetParameterDataTable("godnegative", False, 0) = False Then
            If CurrencyStr.ToString.Trim <> "" Then
                For Each crow As String In Split(CurrencyStr.ToString, vbCrLf)
                    If crow.Trim <> "" Then PmsUtl.asVerifyStockGodown(CLng(Split(crow, "|PMS|").GetValue(0)), CStr(Split(crow, "|PMS|").GetValue(1)), False)
                Next
            End If
        End If
        strRateBuilder.Append("28: " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf)

        ' Multi-unit data is saved for sector 5 or when the form uses multiple units. The third
        ' argument is 0 for a new invoice and 1 for Modify.
        If pms.sectorId = 5 Or (asFrm.useMultiUnit = 1) Then
            Dim clsMultiUnit As New pmsClsMultiUnit_UC
            If asFrm.Command2.Text = "&Accept" Then
                clsMultiUnit.dmAcceptMultiUnit(asFrm.dtMUnitTout, asFrm.Text5.Text, 0, 3301, 1, False)
            Else
                clsMultiUnit.dmAcceptMultiUnit(asFrm.dtMUnitTout, asFrm.Text5.Text, 1, 3301, 1, False)
            End If
        End If
        Dim cnt As Integer
        instr = Nothing
        ch = Nothing
        cnt = 0
        X = 0
        Pcode = 0
        BranchName = Nothing
        PCodereason = Nothing
        causemaster = 0
        Countstr = 0
        i = 0
        k = 0
        x1 = 0
        x2 = 0
        X3 = 0
        outstr = Nothing
        [cstr] = Nothing
        BankName = Nothing
        ToutInvNo = Nothing
        ' Leaves before the handler label, so the handler code runs only after an error.
        Exit Sub
ErrHandler:
        ' Lock and update failures are retried after a two-second pause by resuming the failing
        ' statement. Every other error resumes at the statement after it.
        If Err.Description.Contains("currently locked by user") = True Or Err.Description.Contains("Could not update") = True Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If

        Resume Next
    End Sub

End Module
