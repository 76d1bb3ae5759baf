' Records a cash or instrument receipt against a sale invoice and keeps the party and bank ledger
' totals in step with it. The form's Command2 caption and the Combo9 payment type choose the path.
' On Accept, a fresh receipt number is allocated and a header row is added in mytable9. On Modify,
' the earlier type 15 "Distribution" link in adjustvalue is reversed and the receipt's detail
' lines and ledger effects are undone, then the header is edited or re-created. Modify on Credit
' without the currency box deletes the receipt outright. The shared path then writes a party
' credit line, debit lines in Mytable10, narration, the distribution row, sale.paid and the
' collection link.
Imports pmsEssGbNet4v2
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Data.OleDb
Partial Module Module7
    Public Sub MoneyReceiptSaleFormAdd(ByRef asFrm As Object, ByVal paidAmt As Double, Optional ByVal DelMrt As Integer = 0, Optional ByVal hasCurrency As Boolean = False, Optional ByVal asMOp As String = "C", Optional ByVal asMOPNO As String = "", Optional ByVal asMOPDate As String = "", Optional ByVal asMOPBank As String = "", Optional ByVal asMopPay As String = "", Optional ByVal OldPaidAmt As Double = 0, Optional ByVal asDelete As Boolean = False)

        ' With Resume Next at L1, any failing statement is skipped and execution carries on with
        ' the next one, so later steps can run on partly written rows.
        On Error GoTo L1
        Dim mpNO, mtemp, PMNO, sql, sttNo, asPartyName As String
        Dim mPCode, L1, m4, N1 As Integer
        ' Seek calls below on Mytable3 look up party rows by pcode through the "party1" index, so
        ' it must be current before any Seek.
        pms.Mytable3.Index = "party1"
        pms.Mytable5.Index = "sale1"
        asPartyName = asFrm.TextParty.Text
        If asPartyName = "" Then Exit Sub

        ' Scans backwards for the last space so the trailing token is the party code, e.g. "ABC
        ' TRADERS 105" gives 105. With no space the loop leaves N1 at 0 and the whole text goes to
        ' Val.
        For N1 = Len(asPartyName) To 1 Step -1
            If Mid(asPartyName, N1, 1) = " " Then
                Exit For
            End If
        Next N1

        mPCode = CInt(Val(Mid(asPartyName, N1 + 1, Len(asPartyName))))

        ' Accept posts nothing for a Credit sale without the currency box, or when Text14 holds
        ' zero or less.
        If (asFrm.Command2.Text = "&Accept" And asFrm.Combo9.Text = "Credit" And hasCurrency = False) Or (asFrm.Command2.Text = "&Accept" And Val(asFrm.Text14.Text) <= 0) Then
            Exit Sub
        End If

        Dim bankNo As Integer = 0
        Dim RsBankSt As DataRow()
        Dim cntBank As Integer = 0
        ' Only non-cash modes look up the DEFAULTBANKAC parameter. Cash, or a missing parameter,
        ' falls back to account 1 on the next line.
        If asMOp <> "C" Then
            cntBank = 0
            RsBankSt = GetParameter2DataTable("fieldname1='DEFAULTBANKAC'", False, 0, False)
            cntBank = RsBankSt.Length
            If cntBank > 0 Then
                bankNo = RsBankSt(0)("fieldvalue1")
            End If
        End If
        If bankNo = 0 Then bankNo = 1
        If asFrm.Command2.Text = "&Accept" Then
            pms.mytable9.Index = "money1"
' M1 is the retry point: if asCheckMNOINXXXforSale rejects the newly allocated number, a new one
' is drawn and the check runs again.
M1:
            Dim DbsnN As New pmsEssGbNetAll
            DbsnN.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
            Dim nums As New TextBox
            ' Gets the next number in the [money] series for today's date. It is returned through
            ' the Text of a throwaway TextBox.
            DbsnN.JK_NewMultiSeriesNo_All(nums, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, asFrm.Handle.ToInt32, 1)
            mpNO = nums.Text
            DbsnN.JK_AcceptAll(nums.Text, "[money]", asFrm.Handle.ToInt32)
            PMNO = mpNO
            If asCheckMNOINXXXforSale(asFrm, CType(Nothing, Object)) = False Then GoTo M1
            Dim Rs As Recordset
            sttNo = LTrim(RTrim(asFrm.Text5.Text))
            ' numberd is a running sequence only when Text56 is positive. It is the highest stored
            ' value plus one (41 gives 42), or 1 when that maximum is not above zero; otherwise 0.
            If Val(asFrm.Text56.Text) > 0 Then
                Rs = pms.Db.OpenRecordset("select max(money.numberd) as numd from money", RecordsetTypeEnum.dbOpenDynaset)
                If Not Rs.Fields("numd").Value > 0 Then
                    m4 = 1
                Else
                    m4 = Rs.Fields("numd").Value + 1
                End If
            Else
                m4 = 0
            End If
            ' The header stays in AddNew state here and is filled and saved by the shared code
            ' after the branches.
            pms.mytable9.AddNew()
            pms.mytable9.Fields("mno").Value = PMNO
            pms.mytable9.Fields("csno").Value = Val(PMNO)
            pms.mytable9.Fields("numberd").Value = m4
        ElseIf (asFrm.Command2.Text = "&Modify" And asFrm.Combo9.Text = "Cash") Or (asFrm.Command2.Text = "&Modify" And asFrm.Combo9.Text = "Credit" And hasCurrency = True) Then
            Dim rsmt As Recordset
            mpNO = LTrim(RTrim(asFrm.Text5.Text))
            sttNo = LTrim(RTrim(asFrm.Text5.Text))
            ' Finds the previous link between this invoice and its receipt, whose fromno is the
            ' receipt number to rework.
            rsmt = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where tono ='" & Replace(mpNO.Trim, "'", "''") & "' and totype = 'Distribution' and type = 15", RecordsetTypeEnum.dbOpenDynaset)
            If rsmt.RecordCount > 0 Then
                PMNO = rsmt.Fields("fromno").Value
                Dim tamont As Double = rsmt.Fields("amount").Value
                ' Takes OldPaidAmt back off the invoice's paid total, so the amount added again
                ' near the end does not count twice.
                sql = "update sale set paid=paid -" & OldPaidAmt.ToString & " where invno='" & Replace(mpNO.Trim, "'", "''") & "'"
                pms.Db.Execute(sql)
                ' Backs the linked amount out of the party's detail line for this receipt. The
                ' link row is then deleted, and a new one is written near the end.
                sql = "update moneydetail set paid=paid - " & tamont.ToString.Trim & ",padjustment=padjustment-" & tamont.ToString.Trim & " where mno='" & Replace(PMNO.Trim, "'", "''") & "' and pcode =" & mPCode
                pms.Db.Execute(sql)
                rsmt.Delete()
            End If

            pms.mytable9.Index = "money1"
            ' When the receipt header exists it is opened for edit and reused with its number.
            ' Every one of its detail lines is deleted and rebuilt below.
            pms.mytable9.Seek("=", PMNO)
            If pms.mytable9.NoMatch = False Then
                pms.mytable9.Edit()
                Dim RsM As Recordset
                RsM = pms.Db.OpenRecordset("select moneydetail.* from moneydetail where mno ='" & Replace(PMNO.Trim, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                If RsM.RecordCount > 0 Then
                    RsM.MoveFirst()
                    Do While RsM.EOF = False
                        pms.Mytable3.Seek("=", RsM.Fields("pcode").Value)
                        If pms.Mytable3.NoMatch = False Then
                            pms.Mytable3.Edit()
                            ' Each deleted line's dramount and cramount are subtracted from the
                            ' matching account's debit and credit, undoing what was posted when
                            ' the line was written.
                            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - RsM.Fields("dramount").Value
                            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - RsM.Fields("cramount").Value
                            pms.Mytable3.Update()

                        End If
                        RsM.Delete()
                        RsM.MoveNext()
                    Loop
                End If
            Else
                pms.mytable9.Index = "money1"

                ' No header was found for the number, so a new one is allocated as on Accept,
                ' without the retry check.
                Dim Dbmno As New pmsEssGbNetAll
                Dbmno.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
                Dim nums As New TextBox
                Dbmno.JK_NewMultiSeriesNo_All(nums, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, asFrm.Handle.ToInt32, 1)
                mpNO = nums.Text
                Dbmno.JK_AcceptAll(nums.Text, "[money]", asFrm.Handle.ToInt32)
                PMNO = mpNO


                If val(asFrm.Text56.Text) > 0 Then
                    Dim Rs As Recordset
                    Rs = pms.Db.OpenRecordset("select max(money.numberd) as numd from money", RecordsetTypeEnum.dbOpenDynaset)
                    If Not Rs.Fields("numd").Value > 0 Then
                        m4 = 1
                    Else
                        m4 = Rs.Fields("numd").Value + 1
                    End If
                Else
                    m4 = 0
                End If
                sttNo = LTrim(RTrim(asFrm.Text5.Text))

                pms.mytable9.AddNew()
                pms.mytable9.Fields("mno").Value = PMNO
                pms.mytable9.Fields("numberd").Value = m4
                pms.mytable9.Fields("csno").Value = Val(PMNO)
            End If
        ElseIf (asFrm.Command2.Text = "&Modify" And asFrm.Combo9.Text = "Credit" And hasCurrency = False) Then
            Dim rs As Recordset
            Dim tamont As Double

            Dim mptno As String
            mptno = LTrim(RTrim(asFrm.Text5.Text))
            sttNo = LTrim(RTrim(asFrm.Text5.Text))


            rs = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where tono ='" & Replace(mptno.Trim, "'", "''") & "' and type=15 and totype = 'Distribution' ", RecordsetTypeEnum.dbOpenDynaset)
            If rs.RecordCount > 0 Then
                PMNO = rs.Fields("fromno").Value
                tamont = rs.Fields("amount").Value
                pms.mytable9.Index = "money1"
                pms.mytable9.Seek("=", PMNO)
                If pms.mytable9.NoMatch = False Then
                    ' Only receipts created from a sale (fromwhere 1, as set further down) are
                    ' removed here; any other origin leaves everything untouched.
                    If pms.mytable9.Fields("fromwhere").Value <> 1 Then Exit Sub
                    If pms.mytable9.Fields("fromwhere").Value = 1 Then
                        sql = "update sale set paid=paid - " & tamont.ToString.Trim & " where invno ='" & Replace(sttNo.Trim, "'", "''") & "'"
                        pms.Db.Execute(sql)

                        sql = "update moneydetail set paid=paid - " & tamont.ToString.Trim & ",padjustment=padjustment-" & tamont.ToString.Trim & "  where mno='" & Replace(PMNO.Trim, "'", "''") & "' and pcode =" & mPCode
                        pms.Db.Execute(sql)
                        rs.Delete()

                        pms.mytable9.Index = "money1"
                        pms.mytable9.Seek("=", PMNO)
                        If pms.mytable9.NoMatch = False Then
                            Dim RsM As Recordset
                            RsM = pms.Db.OpenRecordset("select moneydetail.* from moneydetail where mno ='" & Replace(PMNO.Trim, "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)

                            If RsM.RecordCount > 0 Then
                                RsM.MoveFirst()
                                Do While RsM.EOF = False
                                    pms.Mytable3.Index = "party1"
                                    pms.Mytable3.Seek("=", RsM.Fields("pcode").Value)
                                    If pms.Mytable3.NoMatch = False Then
                                        pms.Mytable3.Edit()
                                        pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - RsM.Fields("dramount").Value
                                        pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - RsM.Fields("cramount").Value
                                        pms.Mytable3.Update()

                                    End If
                                    RsM.Delete()
                                    RsM.MoveNext()
                                Loop
                            End If
                            ' After the sale, detail and ledger reversals, the header is deleted
                            ' and the number is passed to the release routines, the same sequence
                            ' used when paidAmt is zero.
                            pms.mytable9.Delete()
                            Dim JK87 As New pmsEssGbNetAll
                            JK87.JK_DeleteAll(PMNO, "[money]", asFrm.Handle.ToInt32)
                            JK87.JK_RejectAll(PMNO, "[money]", asFrm.Handle.ToInt32, 0, Nothing)

                            Sk_Mod_Req_Globalfunction.SK_CheckMultiStrSno_No(PMNO, PMNO, "mno", "", "[money]", pms.G_Con)

                        End If
                        Exit Sub
                    End If
                End If
            Else : Exit Sub
            End If
        End If

        ' Mode "C" is only a default; the currency-box details or the first collection row below
        ' can overwrite it.
        If asFrm.Combo9.Text = "Cash" Then
            pms.mytable9.Fields("mop").Value = "C"
        ElseIf asFrm.Combo9.Text = "Credit" And hasCurrency = True Then
            pms.mytable9.Fields("mop").Value = "C"
        End If
        ' VB compares an unassigned string as equal to "", so this also stops when no branch above
        ' produced a receipt number.
        If PMNO = "" Then Exit Sub
        ' A zero payment removes any receipt stored under the number and releases the number.
        ' Nothing else is written.
        If paidAmt = 0 Then
            pms.Db.Execute("delete * from [money] where mno='" & Replace(PMNO, "'", "''") & "'")
            Dim JK87 As New pmsEssGbNetAll
            JK87.JK_DeleteAll(PMNO, "[money]", asFrm.Handle.ToInt32)
            JK87.JK_RejectAll(PMNO, "[money]", asFrm.Handle.ToInt32, 0, Nothing)
            Sk_Mod_Req_Globalfunction.SK_CheckMultiStrSno_No(PMNO, PMNO, "mno", "", "[money]", pms.G_Con)
            Exit Sub
        End If
        ' Explicit instrument details are only taken from the parameters when the currency box is
        ' used with a non-cash mode. An unparseable date leaves mOPdate unset.
        If hasCurrency = True And asMOp <> "C" Then


            pms.mytable9.Fields("MOP").Value = asMOp


            If IsDate(asMOPDate) = False Then
            Else
                pms.mytable9.Fields("mOPdate").Value = CDate(asMOPDate)
            End If

            pms.mytable9.Fields("mopno").Value = asMOPNO
            pms.mytable9.Fields("moppay").Value = asMopPay
            pms.mytable9.Fields("mopBank").Value = asMOPBank

        End If

        pms.mytable9.Fields("mdate").Value = CDate(asFrm.Text6.Text)


        ' Placeholder count; the real line count is written just before the header is saved.
        pms.mytable9.Fields("noofitem").Value = 2

        If pms.Mytable327.RecordCount > 0 Then
            pms.mytable9.Fields("narration").Value = pms.Mytable327.Fields("moneyremarks").Value
        End If
        ' Salesperson number is the numeric value Cutting returns for Combo18.
        pms.mytable9.Fields("salespersonno").Value = Val(Cutting(asFrm.Combo18))
        pms.mytable9.Fields("fromwhere").Value = 1
        asPartyName = asFrm.TextParty.Text
        If asPartyName = "" Then Exit Sub

        ' Same trailing-token parse as at the top, re-reading the party field before the ledger
        ' lines are written.
        For N1 = Len(asPartyName) To 1 Step -1
            If Mid(asPartyName, N1, 1) = " " Then
                Exit For
            End If
        Next N1

        mPCode = CInt(Val(Mid(asPartyName, N1 + 1, Len(asPartyName))))

        pms.Mytable3.Index = "party1"


        pms.Mytable3.Seek("=", mPCode)
        ' The party's credit line is added, and its credit total raised by paidAmt, only when the
        ' code exists in the party table.
        If pms.Mytable3.NoMatch = False Then

            pms.Mytable10.AddNew()
            pms.Mytable10.Fields("mno").Value = PMNO
            pms.Mytable10.Fields("acctype").Value = "Cr"
            pms.Mytable10.Fields("pcode").Value = Val(pms.Mytable3.Fields("pcode").Value)
            pms.Mytable10.Fields("cramount").Value = paidAmt
            pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
            pms.Mytable10.Fields("paid").Value = paidAmt
            pms.Mytable10.Fields("padjustment").Value = paidAmt
            pms.Mytable10.Update()


            pms.Mytable3.Edit()
            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + paidAmt
            pms.Mytable3.Update()
        End If

        Dim asSql As String = ""
        Dim trsColl As New ADODB.Recordset
        Dim item As Integer
        Dim CutMoney As Double

        ' Each collection row stored for this invoice becomes one debit line. With none, a single
        ' debit of the full paidAmt goes to bankNo.
        asSql = "select * from RsCollectionDetail where invno='" & Replace(asFrm.Text5.text, "'", "''") & "'"
        trsColl.Open(asSql, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        item = 0
        CutMoney = 0
        Dim pamt As Double
        If trsColl.RecordCount > 0 Then
            trsColl.MoveFirst()
            Do While trsColl.EOF = False
                Dim alldet = trsColl.Fields("transdetail").Value
                Dim payMod As String = ""
                Dim chqno, payBy, chqdt, payor, bank As String
                Dim chqTotAmt, chqCutAmt, netchqamt As Double
                chqno = ""
                payBy = ""
                chqdt = ""
                bank = ""
                payor = ""
                chqTotAmt = 0
                chqCutAmt = 0
                netchqamt = 0
                Dim allstr() As String
                ' transdetail is pipe separated as mode|number|date|bank|payor. A row with fewer
                ' than five parts raises an error here that the handler skips over.
                allstr = Split(alldet, "|")
                payBy = allstr(0)
                chqno = allstr(1)
                chqdt = allstr(2)
                bank = allstr(3)
                payor = allstr(4)
                ' Maps the mode text, case-insensitively, to a one-letter code; an unrecognised
                ' mode leaves the code empty.
                If payBy.Trim.ToUpper = "CASH" Then
                    payMod = "C"
                ElseIf payBy.Trim.ToUpper = "CHEQUE" Then
                    payMod = "H"
                ElseIf payBy.Trim.ToUpper = "DRAFT" Then
                    payMod = "D"
                ElseIf payBy.Trim.ToUpper = "ECS" Then
                    payMod = "E"
                ElseIf payBy.ToUpper.Trim.ToUpper = "CARD" Then
                    payMod = "R"
                ElseIf payBy.Trim.ToUpper = "WALLET" Then
                    payMod = "W"
                ElseIf payBy.Trim.ToUpper = "UPI" Then
                    payMod = "U"
                End If
                chqTotAmt = Val(trsColl.Fields("amtreceived").Value)
                chqCutAmt = Val(trsColl.Fields("amtrefund").Value)
                ' The debit for this row is received minus refunded, e.g. 1000 received with 200
                ' refunded posts 800.
                netchqamt = Val(chqTotAmt) - Val(chqCutAmt)
                ' Each row names its own account in defacc; zero or blank falls back to account 1.
                bankNo = CInt(Val(trsColl.Fields("defacc").Value))
                If bankNo = 0 Then bankNo = 1
                ' Only the first collection row's instrument details are copied onto the header.
                If item = 0 Then
                    pms.mytable9.Fields("mop").Value = payMod
                    pms.mytable9.Fields("MOP").Value = payMod
                    If IsDate(chqdt) = False Then
                    Else
                        pms.mytable9.Fields("mOPdate").Value = CDate(chqdt)
                    End If
                    pms.mytable9.Fields("mopno").Value = chqno
                    pms.mytable9.Fields("moppay").Value = payor
                    pms.mytable9.Fields("mopBank").Value = bank
                End If

                pms.Mytable10.AddNew()
                pms.Mytable10.Fields("MOP").Value = payMod
                If IsDate(chqdt) = False Then
                Else
                    pms.Mytable10.Fields("mOPdate").Value = CDate(chqdt)
                End If
                pms.Mytable10.Fields("mopno").Value = chqno
                pms.Mytable10.Fields("moppay").Value = payor
                pms.Mytable10.Fields("mopBank").Value = bank
                pms.Mytable10.Fields("mno").Value = PMNO
                pms.Mytable10.Fields("acctype").Value = "Dr"
                pms.Mytable10.Fields("pcode").Value = bankNo
                pms.Mytable10.Fields("dramount").Value = netchqamt
                pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
                pms.Mytable10.Update()

                ' Inside the loop the bank row is only located, not changed. The debit posting
                ' after the loop applies to the account located last.
                pms.Mytable3.Index = "party1"
                pms.Mytable3.Seek("=", bankNo)
                item = item + 1
                trsColl.MoveNext()
            Loop
        Else

            pms.Mytable10.AddNew()
            pms.Mytable10.Fields("mno").Value = PMNO
            pms.Mytable10.Fields("acctype").Value = "Dr"
            pms.Mytable10.Fields("pcode").Value = bankNo
            pms.Mytable10.Fields("dramount").Value = paidAmt
            pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
            pms.Mytable10.Update()

            pms.Mytable3.Index = "party1"
            pms.Mytable3.Seek("=", bankNo)

            If pms.Mytable3.NoMatch = False Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + paidAmt
                pms.Mytable3.Update()
            End If
        End If

        ' Raises the debit of the account the party table is positioned on by paidAmt.
        If pms.Mytable3.NoMatch = False Then
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + paidAmt
            pms.Mytable3.Update()
        End If

        ' item ends as the number of collection rows plus one. One collection row gives 2, which
        ' selects the single-payment narration.
        item = item + 1


        Dim narmsg As String
        narmsg = ""
        If pms.Mytable327.RecordCount > 0 Then
            narmsg = pms.Mytable327.Fields("moneyremarks").Value.ToString.Trim
        End If
        ' Remarks from Mytable327 take precedence over the generated narration text.
        If narmsg <> "" Then
            pms.mytable9.Fields("narration").Value = narmsg
        Else
            If item = 2 Then
                pms.mytable9.Fields("narration").Value = "Being Paid For Bill : " & sttNo & vbCrLf & "For Single Payment Using Currency Box."
            Else
                pms.mytable9.Fields("narration").Value = "Being Paid For Bill : " & sttNo & vbCrLf & "For Multi Payment Using Currency Box."
            End If
        End If
        pms.mytable9.Fields("noofitem").Value = item
        pms.mytable9.Update()
        L1 = 1

        ' Writes the type 15 "Distribution" link from receipt to invoice. Its fields match what
        ' the Modify branches read from adjustvalue to reverse a receipt.
        pms.Mytable321.AddNew()
        pms.Mytable321.Fields("orderby").Value = L1
        pms.Mytable321.Fields("type").Value = 15
        pms.Mytable321.Fields("fromno").Value = PMNO
        pms.Mytable321.Fields("tono").Value = sttNo
        pms.Mytable321.Fields("amount").Value = paidAmt
        pms.Mytable321.Fields("totype").Value = "Distribution"
        pms.Mytable321.Update()
        pamt = paidAmt
        Dim oms As String
        oms = asFrm.Text5.text.ToString.Trim
        mtemp = asFrm.Text5.text.ToString.Trim

        ' Adds the paid amount to the invoice's paid total, the counterpart of the subtractions in
        ' the Modify branches.
        sql = "update sale set paid=paid+" & pamt.ToString.Trim & " where invno='" & Replace(sttNo.Trim, "'", "''") & "'"
        pms.Db.Execute(sql)
        ' Stamps the receipt number on this invoice's SALE collection rows, through the separate
        ' ADO connection.
        sql = "update rscollectiondetail set mno='" & Replace(PMNO, "'", "''") & "' where invno='" & Replace(Trim(asFrm.Text5.text), "'", "''") & "' and invtype='SALE'"
        pms.G_Con.Execute(sql)
        ' Deletes the xxx row keyed by "[money]" plus the receipt number for the current company.
        ' G_con1 is opened only when closed and is closed again afterwards.
        sql = "delete *  from xxx where sno='[money]" & Replace(PMNO, "'", "''") & "' and cl='" & Replace(pms.P_Cmp, "'", "''") & "'"
        Dim mRowaffect1 As Integer = 0


        If G_con1.State = ConnectionState.Closed Then G_con1.Open()
        Dim cmd As New OleDb.OleDbCommand
        cmd = New OleDb.OleDbCommand(sql, G_con1)
        mRowaffect1 = cmd.ExecuteNonQuery
        cmd.Dispose()
        G_con1.Close()
        Exit Sub
L1:
        ' Continues at the statement after the one that failed.
        Resume Next

    End Sub


End Module
