' Records the money receipt that pays a TransferOut invoice entered on Form1101, and undoes it
' when that invoice is modified or deleted. The work runs through shared DAO table objects on pms:
' mytable9 holds the receipt header, Mytable10 its debit and credit lines, Mytable3 the running
' debit and credit totals per party, and Mytable321 the type 15 adjustvalue row that links a
' receipt number to an invoice. A new receipt number comes from pmsEssGbNetAll and is drawn again
' until asCheckMNOINXXXforTOUT accepts it. The undo paths find the earlier receipt through that
' adjustvalue row. They subtract its lines from the party totals and from transferout.paid, then
' either rebuild the receipt or delete it and release its number.
Imports Microsoft.Office.Interop.Access
Imports BaseClass
Partial Module Module1101
    ''' <summary>
    ''' Returns 1 when a receipt is written, rebuilt or deleted. Returns 0 when it stops early:
    ''' empty party text, an accept on a credit sale, or an undo that finds no linked adjustvalue
    ''' row or finds a receipt whose fromwhere is not 2. A paidAmt of -1 removes the receipt instead
    ''' of writing it. Text14 carries the invoice amount posted to the party, while paidAmt is
    ''' debited to the cash or bank account when the invoice has no collection rows.
    ''' </summary>
    Function MoneyReceiptTransferOutFormAdd(ByRef asFrm As Form1101, ByVal paidAmt As Double, Optional ByVal DelMrt As Integer = 0, Optional ByVal hasCurrency As Boolean = False, Optional ByVal asMOp As String = "C", Optional ByVal asMOPNO As String = "", Optional ByVal asMOPDate As String = "", Optional ByVal asMOPBank As String = "", Optional ByVal asMopPay As String = "", Optional ByVal OldPaidAmt As Double = 0, Optional ByRef asDelete As Boolean = False) As Integer
        ' Any runtime error resumes at the statement after the failing one, so a failed seek,
        ' update or conversion does not stop the function, and whatever result was already set is
        ' returned.
        On Error GoTo err_handler
        Dim Itemno As Integer
        Dim bmno As Integer
        Dim i As Integer
        Dim RsetTemp As Dao.Recordset
        Dim rsF As Dao.Recordset
        Dim rsM As Dao.Recordset
        Dim tmp1 As String = String.Empty
        Dim tono As String = String.Empty
        Dim sSql As String = String.Empty
        Dim sSqlNum As String = String.Empty
        Dim sSqlNum1 As String = String.Empty
        Dim amount As Double
        Dim tsno1 As String = String.Empty
        Dim tsno2 As String = String.Empty
        Dim tsno As String = String.Empty
        Dim Tnarr As String
        Dim sSqlQuery As String = String.Empty
        Dim sSqlQuery1 As String = String.Empty
        Dim nmno As String = String.Empty
        Dim BRNO As String = String.Empty
        Dim narration As String
        Dim pName As String = String.Empty
        Dim InvoiceDs As String = String.Empty
        Dim compName As String = My.Computer.Name
        Dim SeriesStr As String = String.Empty
        Dim rStrCur As String
        Dim rstcur As ADODB.Recordset
        Dim MoneyrecNo As Integer

        ' The seeks below depend on these index choices: Mytable3 is searched by party code and
        ' mytable9 by receipt number.
        pms.Mytable3.Index = "party1"

        pms.Mytable1101.Index = "sale1"
        pms.mytable9.Index = "money1"
        SeriesStr = asFrm.TextParty.Text

        If SeriesStr = "" Then Exit Function

        ' The party code is the number after the last space in TextParty. For "Shop 42" the scan
        ' stops at the space at position 5 and Val reads "42". With no space the loop ends with i
        ' at 0 and the whole text is read.
        For i = Len(SeriesStr) To 1 Step -1
            If Mid(SeriesStr, i, 1) = Chr(32) Then
                Exit For
            End If
        Next i

        bmno = Val(Mid(SeriesStr, i + 1, Len(SeriesStr)))
        ' Accepting a credit sale produces no receipt, so nothing is written and 0 is returned.
        If asFrm.Command2.Text = "&Accept" And asFrm.Combo9.Text = "Credit" Then Exit Function
        Dim DefAcc As Integer = 0

        ' Only a non-cash mode looks up the DEFAULTBANKAC parameter. A cash mode, or a missing
        ' parameter, falls back to account 1.
        If (asMOp = "C") = False Then
            Dim nrows1 As Integer = 0
            Dim rowsToRead1() As DataRow

            rowsToRead1 = KbModCommonForAll.GetParameter2DataTable("fieldname1='DEFAULTBANKAC'", False, 0, False)
            nrows1 = rowsToRead1.Length
            If nrows1 > 0 Then
                DefAcc = rowsToRead1(0).Item("fieldvalue1")
            End If
        End If
        If DefAcc = 0 Then
            DefAcc = 1
        End If
        ' A new receipt starts here. A number is drawn from the [money] series and accepted. If
        ' asCheckMNOINXXXforTOUT rejects it, control jumps back to label 1001 to draw another,
        ' repeating until the check passes.
        If asFrm.Command2.Text = "&Accept" Then 'For Money Accept
            Dim muMeJ As pmsEssGbNetAll
            pms.mytable9.Index = "money1"
1001:
            muMeJ = New pmsEssGbNetAll
            muMeJ.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            Dim xTM23 As New TextBox
            muMeJ.JK_NewMultiSeriesNo_All(xTM23, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, asFrm.Handle.ToInt32, 1)
            BRNO = xTM23.Text
            muMeJ.JK_AcceptAll(xTM23.Text, "[money]", asFrm.Handle.ToInt32)
            nmno = BRNO
            If asCheckMNOINXXXforTOUT(compName) = False Then
                GoTo 1001

            End If
            pName = asFrm.Text5.Text.Trim

            ' numberd is a running count kept apart from mno: the largest existing value plus one,
            ' or 1 when no positive value exists yet. For example, a max of 57 gives 58.
            sSqlNum = "select max([money].numberd) as numd from [money]"
            rsM = db.OpenRecordset(sSqlNum, Dao.RecordsetTypeEnum.dbOpenDynaset)

            If rsM.Fields("numd").Value > 0 Then
                MoneyrecNo = rsM.Fields("numd").Value + 1
            Else
                MoneyrecNo = 1
            End If

            ' The header is opened with AddNew here but saved only by the Update near the end,
            ' after its detail lines and party totals are written. The assignments in between fill
            ' this pending record.
            pms.mytable9.AddNew()

            pms.mytable9.Fields("mno").Value = nmno
            pms.mytable9.Fields("numberd").Value = MoneyrecNo

            pms.mytable9.Fields("csno").Value = nmno
        Else
            ' Modifying a cash sale reverses the old receipt and reuses its number. The type 15
            ' adjustvalue row for this invoice supplies the old receipt number and amount.
            If (asDelete = False And (asFrm.Command2.Text = "&Modify" And asFrm.Combo9.Text = "Cash")) Then

                tsno = asFrm.Text5.Text.Trim
                pName = asFrm.Text5.Text.Trim
                tsno1 = "select adjustvalue.* from adjustvalue where tono =" & "'" & Replace(tsno.Trim, "'", "''") & "'" & " and totype = 'TransferOut' and type = 15"
                RsetTemp = db.OpenRecordset(tsno1, Dao.RecordsetTypeEnum.dbOpenDynaset)
                If RsetTemp.RecordCount > 0 Then
                    If Not IsDBNull(RsetTemp.Fields("fromno").Value) Then
                        nmno = RsetTemp.Fields("fromno").Value
                    Else
                        nmno = ""
                    End If
                    If Not IsDBNull(RsetTemp.Fields("amount").Value) Then
                        amount = RsetTemp.Fields("amount").Value
                    Else
                        amount = 0
                    End If

                    ' The old amount is taken off the invoice's paid total and off the party's
                    ' receipt line, so the new amount added later is not counted twice. The link
                    ' row is then deleted and written again at the end.
                    sSql = "update transferout set paid=paid -" & (amount.ToString).Trim & " where invno='" & Replace(tsno.Trim, "'", "''") & "'"
                    db.Execute(sSql)


                    sSql = "update moneydetail set paid=paid -" & (amount.ToString).Trim & ",padjustment=padjustment-" & (amount.ToString).Trim & " where mno=" & "'" & Replace(nmno.Trim, "'", "''") & "'" & " and pcode =" & bmno
                    db.Execute(sSql)


                    RsetTemp.Delete()
                    MoneyReceiptTransferOutFormAdd = 1

                End If
                ' If the old receipt still exists it is put into Edit mode and its lines are
                ' removed, so the shared code below writes new lines under the same receipt
                ' number.
                pms.mytable9.Seek("=", nmno)

                If pms.mytable9.NoMatch = False Then

                    MoneyReceiptTransferOutFormAdd = 1

                    pms.mytable9.Edit()

                    sSqlQuery = "select moneydetail.* from moneydetail where mno=" & "'" & Replace(nmno.Trim, "'", "''") & "'"
                    rsF = db.OpenRecordset(sSqlQuery, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rsF.RecordCount > 0 Then
                        rsF.MoveFirst()
                        ' Each detail line's debit and credit amounts are taken back out of that
                        ' account's running totals before the line is deleted. A line with
                        ' dramount 300 on account 1 lowers account 1's debit by 300.
                        Do While rsF.EOF = False
                            pms.Mytable3.Seek("=", rsF.Fields("pcode").Value)
                            If pms.Mytable3.NoMatch = False Then
                                pms.Mytable3.Edit()
                                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - rsF.Fields("dramount").Value
                                pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - rsF.Fields("cramount").Value
                                pms.Mytable3.Update(1)
                            End If
                            rsF.Delete()
                            rsF.MoveNext()
                        Loop
                    End If
                Else
                    ' With no old receipt found, a new number is drawn exactly as on the accept
                    ' path, retrying through label 2001.
                    Dim muMeN As pmsEssGbNetAll
2001:
                    pms.mytable9.Index = "money1"
                    muMeN = New pmsEssGbNetAll
                    muMeN.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                    Dim xTM24 As New TextBox
                    muMeN.JK_NewMultiSeriesNo_All(xTM24, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, asFrm.Handle.ToInt32, 1)
                    BRNO = xTM24.Text
                    muMeN.JK_AcceptAll(xTM24.Text, "[money]", asFrm.Handle.ToInt32)
                    nmno = BRNO
                    If asCheckMNOINXXXforTOUT(compName) = False Then
                        GoTo 2001
                    End If

                    sSqlNum1 = "select max([money].numberd) as numd from [money]"
                    rsM = db.OpenRecordset(sSqlNum1, Dao.RecordsetTypeEnum.dbOpenDynaset)

                    If rsM.Fields("numd").Value > 0 Then
                        MoneyrecNo = rsM.Fields("numd").Value + 1
                    Else
                        MoneyrecNo = 1
                    End If
                    pName = asFrm.Text5.Text.Trim

                    pms.mytable9.AddNew()

                    pms.mytable9.Fields("mno").Value = nmno
                    pms.mytable9.Fields("numberd").Value = MoneyrecNo

                    pms.mytable9.Fields("csno").Value = nmno
                    MoneyReceiptTransferOutFormAdd = 1
                End If
            ElseIf asDelete = True Or asFrm.Command2.Text = "&Modify" And asFrm.Combo9.Text = "Credit" Then
                tsno = asFrm.Text5.Text.Trim
                pName = asFrm.Text5.Text.Trim
                tsno2 = "select adjustvalue.* from adjustvalue where tono =" & "'" & Replace(tsno.Trim, "'", "''") & "'" & " and type=15 and totype = 'TransferOut' "
                RsetTemp = db.OpenRecordset(tsno2, Dao.RecordsetTypeEnum.dbOpenDynaset)
                If RsetTemp.RecordCount > 0 Then
                    If Not IsDBNull(RsetTemp.Fields("fromno").Value) Then
                        nmno = RsetTemp.Fields("fromno").Value
                    Else
                        nmno = 0
                    End If
                    If Not IsDBNull(RsetTemp.Fields("amount").Value) Then
                        amount = RsetTemp.Fields("amount").Value
                    Else
                        amount = 0
                    End If


                    pms.mytable9.Seek("=", nmno)
                    If pms.mytable9.NoMatch = False Then
                        ' Only receipts whose fromwhere is 2, the value this function writes, are
                        ' touched. A receipt made elsewhere is left as it is and 0 is returned.
                        If pms.mytable9.Fields("fromwhere").Value <> 2 Then Exit Function
                        If pms.mytable9.Fields("fromwhere").Value = 2 Then
                            MoneyReceiptTransferOutFormAdd = 1

                            sSql = "update transferout set paid=paid -" & (amount.ToString).Trim & " where invno ='" & Replace(pName.Trim, "'", "''") & "'"
                            db.Execute(sSql)


                            sSql = "update moneydetail set paid=paid -" & (amount.ToString).Trim & ",padjustment=padjustment-" & (amount.ToString).Trim & " where mno=" & "'" & Replace(nmno.Trim, "'", "''") & "'" & " and pcode =" & bmno
                            db.Execute(sSql)


                            RsetTemp.Delete()

                            pms.mytable9.Seek("=", nmno)
                            If pms.mytable9.NoMatch = False Then

                                MoneyReceiptTransferOutFormAdd = 1

                                sSqlQuery1 = "select moneydetail.* from moneydetail where mno =" & "'" & Replace(nmno.Trim, "'", "''") & "'"
                                rsF = db.OpenRecordset(sSqlQuery1, Dao.RecordsetTypeEnum.dbOpenDynaset)
                                If rsF.RecordCount > 0 Then
                                    rsF.MoveFirst()
                                    Do While rsF.EOF = False
                                        pms.Mytable3.Seek("=", rsF.Fields("pcode").Value)
                                        If pms.Mytable3.NoMatch = False Then
                                            pms.Mytable3.Edit()
                                            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - rsF.Fields("dramount").Value
                                            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - rsF.Fields("cramount").Value
                                            pms.Mytable3.Update(1)
                                        End If
                                        rsF.Delete()
                                        rsF.MoveNext()
                                    Loop
                                End If
                                ' After its lines are reversed the header row is deleted and its
                                ' number is released through the series helpers. Exit Function
                                ' then skips the write path below.
                                pms.mytable9.Delete()

                                Dim muMey As New pmsEssGbNetAll
                                muMey.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                                muMey.JK_DeleteAll(nmno, "[money]", asFrm.Handle.ToInt32)
                                muMey.JK_RejectAll(nmno, "[money]", asFrm.Handle.ToInt32, 0, Nothing)
                                SK_CheckMultiStrSno_No(nmno, nmno, "mno", "", "[money]", pms.G_Con)

                            End If
                            Exit Function
                        End If
                    End If
                Else
                    Exit Function
                End If
            End If
        End If

        ' From here the header left pending by AddNew or Edit in a branch above is filled in and
        ' saved.
        MoneyReceiptTransferOutFormAdd = 1

        ' A paidAmt of -1 removes the receipt instead. The header row is deleted by SQL, its
        ' number is released and the invoice's TOUT collection rows are dropped. The pending
        ' header is never saved with Update on this path.
        If paidAmt = -1 Then
            db.Execute("delete * from [money] where mno='" & Replace(nmno, "'", "''") & "'")
            Dim muMe As New pmsEssGbNetAll
            muMe.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            muMe.JK_DeleteAll(nmno, "[money]", asFrm.Handle.ToInt32)
            muMe.JK_RejectAll(nmno, "[money]", asFrm.Handle.ToInt32, 0, Nothing)
            Call SK_CheckMultiStrSno_No(nmno, nmno, "mno", "", "[money]", pms.G_Con)
            sSql = "Delete from rscollectiondetail  where invno='" & Replace(pName.Trim, "'", "''") & "' and invtype='" & "TOUT" & "'"
            db.Execute(sSql)
            Exit Function
        End If

        ' Payment-mode details go on the header only for a non-cash mode with hasCurrency set.
        ' asMOPDate is stored only when it parses as a date.
        If hasCurrency = True And asMOp <> "C" Then

            pms.mytable9.Fields("MOP").Value = asMOp

            If IsDate(asMOPDate) Then
                pms.mytable9.Fields("mOPdate").Value = CDate(asMOPDate)
            End If
            pms.mytable9.Fields("mopno").Value = asMOPNO
            pms.mytable9.Fields("moppay").Value = asMopPay
            pms.mytable9.Fields("mopBank").Value = asMOPBank
        End If

        pms.mytable9.Fields("mdate").Value = CDate(asFrm.Text6.Text)
        pms.mytable9.Fields("noofitem").Value = 2
        narration = String.Empty
        ' A non-empty moneyremarks from Mytable327 replaces the default narration. Invoice "T15"
        ' with no remark gives "Being Paid For TOUT:T15".
        If pms.Mytable327.RecordCount > 0 Then
            If Not IsDBNull(pms.Mytable327.Fields("moneyremarks").Value) Then
                narration = pms.Mytable327.Fields("moneyremarks").Value
            Else
                narration = ""
            End If
        End If
        If narration = "" Then
            narration = "Being Paid For TOUT:" & pName
        End If
        pms.mytable9.Fields("narration").Value = narration
        pms.mytable9.Fields("salespersonno").Value = Val(DateFormatDll.Module1.Cutting(asFrm.Combo17))

        ' fromwhere 2 marks the receipt as made here. The delete path checks this value before
        ' removing a receipt.
        pms.mytable9.Fields("fromwhere").Value = 2 '''''PaymentGrid
        ' Field names are not case-sensitive, so this overwrites any MOP stored above. A cash
        ' sale, or a credit sale with hasCurrency, ends with mode C even if asMOp was written
        ' earlier.
        If asFrm.Combo9.Text = "Cash" Then
            pms.mytable9.Fields("mop").Value = "C"
        ElseIf asFrm.Combo9.Text = "Credit" And hasCurrency = True Then
            pms.mytable9.Fields("mop").Value = "C"
        End If

        rStrCur = ""
        rstcur = New ADODB.Recordset
        ' Each collection row for the invoice becomes its own Dr line, so a sale paid by several
        ' modes gets one debit line per mode. These rows are matched by invno alone, without the
        ' TOUT filter used elsewhere.
        rStrCur = "select * from RsCollectionDetail where invno='" & Replace(asFrm.Text5.Text, "'", "''") & "'"
        rstcur.Open(rStrCur, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        Dim j As Integer = 0
        Dim mydr As Double = 0
        If rstcur.RecordCount > 0 Then
            rstcur.MoveFirst()
            Do While rstcur.EOF = False
                Tnarr = rstcur.Fields("transdetail").Value
                Dim ModeOfPay As String = ""
                Dim BankName As String = ""
                Dim BI_ChequeNo As String = ""
                Dim Bi_ChequeDate As String = ""
                Dim moppay As String = ""
                Dim amtreceived, amtrefund, Bi_DrAmount As Double

                ' transdetail is read as five pipe-separated fields in this order: mode, cheque
                ' number, cheque date, bank and payee.
                Dim ArrTNarr As String() = Split(Tnarr, "|")
                ModeOfPay = ArrTNarr(0)
                BI_ChequeNo = ArrTNarr(1)
                Bi_ChequeDate = ArrTNarr(2)
                BankName = ArrTNarr(3)
                moppay = ArrTNarr(4)

                Dim MopCode As String = ""
                ' Mode names map to one-letter codes: CASH C, CHEQUE H, DRAFT D, ECS E, CARD R,
                ' WALLET W and UPI U. Any other name leaves the code empty.
                If ModeOfPay.Trim.ToUpper = "CASH" Then
                    MopCode = "C"
                ElseIf ModeOfPay.Trim.ToUpper = "CHEQUE" Then
                    MopCode = "H"
                ElseIf ModeOfPay.Trim.ToUpper = "DRAFT" Then
                    MopCode = "D"
                ElseIf ModeOfPay.Trim.ToUpper = "ECS" Then
                    MopCode = "E"
                ElseIf ModeOfPay.ToUpper.Trim.ToUpper = "CARD" Then
                    MopCode = "R"
                ElseIf ModeOfPay.Trim.ToUpper = "WALLET" Then
                    MopCode = "W"
                ElseIf ModeOfPay.Trim.ToUpper = "UPI" Then
                    MopCode = "U"

                End If
                amtreceived = Val(rstcur.Fields("amtreceived").Value)
                amtrefund = Val(rstcur.Fields("amtrefund").Value)
                ' The debit is the net amount received: amtreceived 1000 with amtrefund 200 gives
                ' a Dr line of 800.
                Bi_DrAmount = Val(amtreceived) - Val(amtrefund)
                ' Each row names its own account, replacing the default chosen earlier. A 0 still
                ' falls back to account 1.
                DefAcc = Val(rstcur.Fields("defacc").Value)

                If DefAcc = 0 Then DefAcc = 1

                pms.Mytable10.AddNew()
                pms.Mytable10.Fields("MOP").Value = MopCode
                If IsDate(Bi_ChequeDate) Then
                    pms.Mytable10.Fields("mOPdate").Value = CDate(Bi_ChequeDate)
                End If
                pms.Mytable10.Fields("mopno").Value = BI_ChequeNo
                pms.Mytable10.Fields("moppay").Value = moppay
                pms.Mytable10.Fields("mopBank").Value = BankName
                pms.Mytable10.Fields("mno").Value = nmno
                pms.Mytable10.Fields("acctype").Value = "Dr"
                pms.Mytable10.Fields("pcode").Value = DefAcc
                pms.Mytable10.Fields("dramount").Value = Bi_DrAmount
                pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
                pms.Mytable10.Update(1)
                pms.Mytable3.Index = "party1"
                pms.Mytable3.Seek("=", DefAcc)
                j = j + 1

                rstcur.MoveNext()
            Loop
        Else
            ' Without collection rows, a single Dr line of paidAmt goes to the default account,
            ' and that account's debit total rises by the same amount.
            pms.Mytable10.AddNew()
            pms.Mytable10.Fields("mno").Value = nmno
            pms.Mytable10.Fields("acctype").Value = "Dr"
            pms.Mytable10.Fields("pcode").Value = DefAcc
            pms.Mytable10.Fields("dramount").Value = paidAmt
            pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
            pms.Mytable10.Update(1)
            pms.Mytable3.Index = "party1"
            pms.Mytable3.Seek("=", DefAcc)

            If pms.Mytable3.NoMatch = False Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + paidAmt
                pms.Mytable3.Update(1)

            End If
        End If
        SeriesStr = asFrm.TextParty.Text
        If SeriesStr = "" Then
            Exit Function
        End If
        ' The party code is parsed again with LastIndexOf. For "Shop 42" the index is 4, so i
        ' becomes 5 and the substring is "42". CInt raises an error on non-numeric text where Val
        ' gave 0.
        i = SeriesStr.LastIndexOf(" ") + 1
        bmno = CInt(SeriesStr.Substring(i))
        pms.Mytable3.Seek("=", bmno)
        ' The party gets a Cr line for the Text14 amount, with paid and padjustment set to
        ' paidAmt. The modify and delete paths later subtract from these fields. The party's
        ' credit total rises by the Text14 amount.
        If pms.Mytable3.NoMatch = False Then


            pms.Mytable10.AddNew()
            pms.Mytable10.Fields("mno").Value = nmno
            pms.Mytable10.Fields("acctype").Value = "Cr"
            pms.Mytable10.Fields("pcode").Value = Val(pms.Mytable3.Fields("pcode").Value)
            pms.Mytable10.Fields("cramount").Value = Val(asFrm.Text14.Text)
            pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
            pms.Mytable10.Fields("paid").Value = paidAmt
            pms.Mytable10.Fields("padjustment").Value = paidAmt
            pms.Mytable10.Update(1)

            pms.Mytable3.Edit()
            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + Val(asFrm.Text14.Text)
            pms.Mytable3.Update(1)
        End If
        ' Account 1 is debited with the Text14 amount whichever account took the Dr lines above.
        pms.Mytable3.Seek("=", 1)
        If pms.Mytable3.NoMatch = False Then
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + Val(asFrm.Text14.Text)
            pms.Mytable3.Update(1)
        End If

        ' The header is saved only now, after all its lines, so the date, narration, mode and
        ' fromwhere set above are stored with it.
        pms.mytable9.Update(1)
        Itemno = 1
        ' This type 15 adjustvalue row links the receipt number (fromno) to the invoice (tono)
        ' with the amount. The modify and delete paths find the receipt through this row.
        pms.Mytable321.AddNew()
        pms.Mytable321.Fields("orderby").Value = Itemno
        pms.Mytable321.Fields("type").Value = 15  ' Moneypaid
        pms.Mytable321.Fields("fromno").Value = nmno
        pms.Mytable321.Fields("tono").Value = pName
        pms.Mytable321.Fields("amount").Value = Val(asFrm.Text14.Text)
        pms.Mytable321.Fields("totype").Value = "TransferOut"
        amount = Val(asFrm.Text14.Text)

        InvoiceDs = asFrm.Text5.Text.Trim
        tono = asFrm.Text5.Text.Trim
        ' The invoice's paid total rises by the Text14 amount, matching the subtraction on the
        ' undo paths. The invoice's TOUT collection rows are then stamped with the receipt number.
        sSql = "update transferout set paid=paid+" & (amount.ToString).Trim & " where invno='" & Replace(pName.Trim, "'", "''") & "'"
        db.Execute(sSql)

        sSql = "update rscollectiondetail set mno='" & Replace(nmno.Trim, "'", "''") & "' where invno='" & Replace(pName.Trim, "'", "''") & "' and invtype='TOUT'"
        pms.G_Con.Execute(sSql)

        pms.Mytable321.Update(1)

        tmp1 = Val(asFrm.Text14.Text)

        ' The receipt number is passed to the series check once the receipt and its link row are
        ' saved.
        Call SK_CheckMultiStrSno_No(nmno, nmno, "mno", "", "[money]", pms.G_Con)

        ' Clearing the locals does not change the result; the function ends returning the 1 set
        ' earlier.
        tmp1 = Nothing
        tono = Nothing
        InvoiceDs = Nothing
        Itemno = Nothing
        bmno = Nothing
        i = Nothing
        SeriesStr = Nothing
        rsF = Nothing
        sSql = Nothing
        sSqlNum = Nothing
        sSqlNum1 = Nothing
        tsno2 = Nothing
        sSqlQuery1 = Nothing
        tsno1 = Nothing
        RsetTemp = Nothing
        tsno = Nothing
        MoneyrecNo = Nothing
        rsM = Nothing
        pName = Nothing
        compName = Nothing
        compName = Nothing
        nmno = Nothing
        BRNO = Nothing
        sSqlQuery = Nothing
        amount = Nothing
        Exit Function
err_handler:
        Resume Next
    End Function

End Module
