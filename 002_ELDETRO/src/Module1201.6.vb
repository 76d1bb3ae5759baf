' Records, reworks or removes the cash voucher that pays a transfer-in entry shown on a form,
' keeping the voucher tables, party balances and the transfer-in paid total in step. The one
' routine reads the form's text boxes and picks a path from the button caption, the CASH or CREDIT
' text and entType. It then builds a new voucher, reverses an existing one before rebuilding it,
' or deletes it outright. It works through shared DAO tables and a database opened elsewhere in
' the module. A type 4 link row in adjustvalue ties the voucher number (fromno) to the transfer-in
' number (tono), and the reversal steps subtract the same columns that the posting tail adds.
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Module1201
    ''' <summary>
    ''' The form is taken as a late-bound Object, so every control access is resolved at run time.
    ''' entType is empty for normal Accept and Modify calls and "Delete" to remove the voucher.
    ''' Under On Error Resume Next a failing statement is skipped and the routine carries on, so
    ''' later steps run on whatever state remains after a failed seek or field write.
    ''' </summary>
    Sub MoneyReceiptTransferInFormAdd(ByRef frmTIN As Object, Optional ByRef entType As String = "")
        On Error Resume Next
        Dim DncAmount As Double
        Dim DncNos As String = String.Empty
        Dim DncSno As String = String.Empty
        Dim ent As Integer
        Dim PartyCode As Double
        Dim RoundOff As Object
        Dim Rs1 As Recordset
        Dim strMySql As String = String.Empty
        Dim DrAccount As Recordset
        Dim AccNo As Integer
        Dim TInNo As String = String.Empty
        Dim MyI As Integer
        Dim RefNo As String = String.Empty
        Dim Chk As Boolean
        Dim VNo As Object = Nothing
        Dim nop As String = ""
        Dim Amount3 As Double

        ' The Seek calls below rely on these indexes: mytable3 is searched by party code and
        ' mytable11 by voucher number.
        mytable3.Index = "party1"
        Mytable1201.Index = "purchase"
        mytable11.Index = "voucher1"

        ' Accepting a credit transfer-in posts no receipt voucher, so control jumps straight to
        ' the end.
        If frmTIN.Command2.Text = "&Accept" And UCase(frmTIN.Text48.Text) = "CREDIT" Then
            GoTo Accept
        Else
            If frmTIN.Command2.Text = "&Accept" Then
                mytable11.Index = "voucher1"

                ' The helper is first set up with the connection strings and login details. A
                ' fresh voucher number is then drawn from the multi-series numbering and written
                ' into a throwaway TextBox, and that number goes to JK_AcceptAll with the form's
                ' window handle.
                Dim aObj1 As pmsEssGbNetAll = New pmsEssGbNetAll
                aObj1.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                Dim txtrno As TextBox = New TextBox()
                aObj1.JK_NewMultiSeriesNo_All(txtrno, "", Format(Now, "dd/MM/yyyy"), 0, "[voucher]", "mno", "mdate", False, 0, frmTIN.Handle.ToInt32, 1)
                nop = txtrno.Text
                VNo = nop
                aObj1.JK_AcceptAll(txtrno.Text, "[voucher]", frmTIN.Handle.ToInt32)

                ' On a new entry, the value stored later in adjustvalue.tono is the whole trimmed
                ' Text26.
                RefNo = frmTIN.Text26.Text.ToString().Trim()

                ' AddNew leaves the voucher header pending; its fields are filled and it is
                ' committed by mytable11.Update in the shared tail.
                mytable11.AddNew()

                mytable11.Fields("mno").Value = VNo
                mytable11.Fields("numberd").Value = VNo
            Else
                If entType = "" And frmTIN.Command2.Text = "&Modify" And UCase(frmTIN.Text48.Text) = "CASH" Then
                    ' The transfer-in number is the text before the first space in Text26, and
                    ' both TInNo and RefNo get it. For "TI12 ABC" the loop stops at MyI = 5 and
                    ' Left gives "TI12"; with no space the loop ends at Length + 1, so the whole
                    ' text is kept.
                    For MyI = 1 To frmTIN.Text26.Text.ToString().Length
                        If Mid(frmTIN.Text26.Text, MyI, 1) = " " Then Exit For
                    Next MyI
                    TInNo = Left$(frmTIN.Text26.Text, MyI - 1)
                    RefNo = Left$(frmTIN.Text26.Text, MyI - 1)
                    AccNo = 0
                    ' Finds the link row written by an earlier posting. Only the first matching
                    ' row is handled, since nothing loops over DrAccount.
                    DrAccount = Db.OpenRecordset("select adjustvalue.* from adjustvalue where tono ='" & Replace(LTrim(TInNo), "'", "''") & "' and totype = 'TransferIn' and type = 4", RecordsetTypeEnum.dbOpenDynaset)
                    If DrAccount.RecordCount > 0 Then
                        VNo = DrAccount.Fields("fromno").Value
                        Amount3 = DrAccount.Fields("amount").Value
                        mytable11.Index = "voucher1"
                        mytable11.Seek("=", VNo)
                        If Not mytable11.NoMatch Then
                            ' fromwhere = 1 marks a voucher created by this routine, and only such
                            ' vouchers are reversed and reused. AccNo records the reuse so that no
                            ' new number is drawn below.
                            If mytable11.Fields("fromwhere").Value = 1 Then
                                AccNo = AccNo + 1
                                ' Undoes the earlier posting: the linked amount comes off the
                                ' transfer-in paid total, and off paid and padjustment on the
                                ' voucher's detail lines whose party has accounttype 2.
                                strMySql = "update transferin set paid=paid -" & Amount3.ToString().Trim() & " where sno='" & Replace(TInNo.Trim(), "'", "''") & "'"
                                Db.Execute(strMySql)

                                strMySql = "update voucherdetail set paid=paid - " & Amount3.ToString().Trim() & " where mno='" & Replace(VNo.ToString().Trim(), "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
                                Db.Execute(strMySql)

                                strMySql = "update voucherdetail set padjustment=padjustment-" & Amount3.ToString().Trim() & " where mno='" & Replace(VNo.ToString().Trim(), "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
                                Db.Execute(strMySql)

                                ' Puts the existing voucher header into edit mode, so the shared
                                ' tail overwrites it under the same number instead of adding a new
                                ' one.
                                mytable11.Edit()

                                ' Each old detail line is removed after its dramount and cramount
                                ' are taken back off the party's debit and credit totals. The tail
                                ' can then post fresh lines without counting anything twice.
                                Rs1 = Db.OpenRecordset("select voucherdetail.* from voucherdetail where mno ='" & Replace(LTrim(VNo), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                                If Rs1.RecordCount > 0 Then
                                    Rs1.MoveFirst()
                                    Do While Not Rs1.EOF
                                        mytable3.Seek("=", Rs1.Fields("pcode").Value)
                                        If Not mytable3.NoMatch Then
                                            mytable3.Edit()
                                            mytable3.Fields("debit").Value = mytable3.Fields("debit").Value - Rs1.Fields("dramount").Value
                                            mytable3.Fields("credit").Value = mytable3.Fields("credit").Value - Rs1.Fields("cramount").Value
                                            mytable3.Update()
                                        End If

                                        Rs1.Delete()
                                        Rs1.MoveNext()
                                    Loop
                                End If

                                ' Removing the old link lets the tail insert a new one with the
                                ' current amount.
                                DrAccount.Delete()
                            End If
                        End If
                        DrAccount.MoveNext()
                    End If
                    ' No reusable voucher was found, so a new number and header are created
                    ' exactly as in the Accept path.
                    If AccNo = 0 Then
                        mytable11.Index = "voucher1"

                        Dim aObj1 As pmsEssGbNetAll = New pmsEssGbNetAll
                        aObj1.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                        Dim txtrno As TextBox = New TextBox()
                        aObj1.JK_NewMultiSeriesNo_All(txtrno, "", Format(Now, "dd/MM/yyyy"), 0, "[voucher]", "mno", "mdate", False, 0, frmTIN.Handle.ToInt32, 1)
                        nop = txtrno.Text
                        VNo = nop
                        aObj1.JK_AcceptAll(txtrno.Text, "[voucher]", frmTIN.Handle.ToInt32)

                        mytable11.AddNew()

                        mytable11.Fields("mno").Value = VNo
                        mytable11.Fields("numberd").Value = VNo
                    End If
                ElseIf entType = "Delete" Or (frmTIN.Command2.Text = "&Modify" And UCase(frmTIN.Text48.Text) = "CREDIT") Then
                    ' Deleting, or switching an entry to credit, removes the receipt voucher
                    ' altogether, matching the Accept path, which posts none for credit.
                    For MyI = 1 To Len(frmTIN.Text26.Text)
                        If Mid(frmTIN.Text26.Text, MyI, 1) = " " Then Exit For
                    Next MyI
                    TInNo = Left$(frmTIN.Text26.Text, MyI - 1)
                    RefNo = Left$(frmTIN.Text26.Text, MyI - 1)
                    ' Without a link row there is nothing to undo, and the routine ends.
                    DrAccount = Db.OpenRecordset("select adjustvalue.* from adjustvalue where tono ='" & Replace(TInNo.Trim(), "'", "''") & "' and type=4 and totype = 'TransferIn' ", RecordsetTypeEnum.dbOpenDynaset)
                    If DrAccount.RecordCount > 0 Then
                        VNo = DrAccount.Fields("fromno").Value
                        Amount3 = DrAccount.Fields("amount").Value

                        mytable11.Index = "voucher1"
                        mytable11.Seek("=", VNo)
                        If Not mytable11.NoMatch Then
                            ' A voucher not created here (fromwhere = 0) is left untouched.
                            If mytable11.Fields("fromwhere").Value = 0 Then
                                Exit Sub
                            ElseIf mytable11.Fields("fromwhere").Value = 1 Then

                                ' Same reversal as the cash Modify path, here keyed on RefNo,
                                ' which holds the same text as TInNo.
                                strMySql = "update transferin set paid=paid - " & Amount3.ToString().Trim() & " where sno ='" & Replace(RefNo.Trim(), "'", "''") & "'"
                                Db.Execute(strMySql)

                                strMySql = "update voucherdetail set paid=paid - " & Amount3.ToString().Trim() & " where mno='" & Replace(VNo.ToString().Trim(), "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
                                Db.Execute(strMySql)

                                strMySql = "update voucherdetail set padjustment=padjustment-" & Amount3.ToString().Trim() & " where mno='" & Replace(VNo.ToString().Trim(), "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
                                Db.Execute(strMySql)

                                DrAccount.Delete()

                                ' The voucher is sought again before its detail lines are reversed
                                ' and its header is removed.
                                mytable11.Index = "voucher1"
                                mytable11.Seek("=", VNo)
                                If Not mytable11.NoMatch Then
                                    Rs1 = Db.OpenRecordset("select voucherdetail.* from voucherdetail where mno ='" & Replace(VNo.ToString().Trim(), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                                    If Rs1.RecordCount > 0 Then
                                        Rs1.MoveFirst()
                                        Do While Not Rs1.EOF
                                            mytable3.Seek("=", Rs1.Fields("pcode").Value)
                                            If Not mytable3.NoMatch Then
                                                mytable3.Edit()
                                                mytable3.Fields("debit").Value = mytable3.Fields("debit").Value - Rs1.Fields("dramount").Value
                                                mytable3.Fields("credit").Value = mytable3.Fields("credit").Value - Rs1.Fields("cramount").Value
                                                mytable3.Update()
                                            End If
                                            Rs1.Delete()
                                            Rs1.MoveNext()
                                        Loop
                                    End If

                                    mytable11.Delete()


                                    Dim aObj1 As pmsEssGbNetAll = New pmsEssGbNetAll
                                    ' Once the header is deleted, the numbering helper's delete
                                    ' and reject calls and the series check are run on the
                                    ' released number.
                                    aObj1.JK_DeleteAll(VNo, "[voucher]", frmTIN.Handle.ToInt32)
                                    aObj1.JK_RejectAll(VNo, "[voucher]", frmTIN.Handle.ToInt32, 0)

                                    Call SK_CheckMultiStrSno_No(VNo, VNo, "mno", "", "[voucher]", G_Con)
                                End If

                                ' Nothing is reposted on this path, so the shared tail is skipped.
                                Exit Sub
                            End If
                        End If
                    Else
                        Exit Sub
                    End If
                End If
            End If
        End If

        ' The shared tail is reached with mytable11 in AddNew or Edit mode. It fills the header,
        ' posts the two detail lines, updates party totals and writes the link. fromwhere = 1 is
        ' the value later Modify and Delete calls test for.
        mytable11.Fields("mdate").Value = CDate(frmTIN.Text29.Text)
        mytable11.Fields("noofitem").Value = 2
        mytable11.Fields("narration").Value = Mytable327.Fields("voucherremarks").Value
        mytable11.Fields("fromwhere").Value = 1
        If UCase(frmTIN.Text48.Text) = "CASH" Then
            mytable11.Fields("mop").Value = "C"
        End If

        ' An empty Text45 ends the routine before mytable11.Update, so the pending header is not
        ' saved and no lines or link are written.
        RoundOff = frmTIN.Text45.Text
        If RoundOff = "" Then
            Exit Sub
        End If

        ' Debit line: the party from Text47 is debited with Text14, both as a detail line and in
        ' its running debit total. Non-numeric text gives 0 through Val. If no party matches, no
        ' debit line is written.
        PartyCode = Val(frmTIN.Text47.Text)
        mytable3.Seek("=", PartyCode)

        If Not mytable3.NoMatch Then

            Mytable13.AddNew()

            Mytable13.Fields("mno").Value = VNo
            Mytable13.Fields("acctype").Value = "Dr"
            Mytable13.Fields("pcode").Value = Val(mytable3.Fields("pcode").Value)
            Mytable13.Fields("dramount").Value = Val(frmTIN.Text14.Text)
            Mytable13.Fields("mdate").Value = CDate(frmTIN.Text29.Text)
            Mytable13.Update()

            mytable3.Edit()
            mytable3.Fields("debit").Value = mytable3.Fields("debit").Value + Val(frmTIN.Text14.Text)
            mytable3.Update()
        End If
        ' The matching credit line always goes to party code 1, whose running credit total rises
        ' by the same amount. A receipt of 500 gives Dr 500 to the party and Cr 500 to code 1.
        Mytable13.AddNew()
        Mytable13.Fields("mno").Value = VNo
        Mytable13.Fields("acctype").Value = "Cr"
        Mytable13.Fields("pcode").Value = 1
        Mytable13.Fields("cramount").Value = Val(frmTIN.Text14.Text)
        Mytable13.Fields("mdate").Value = CDate(frmTIN.Text29.Text)
        Mytable13.Update()

        mytable3.Seek("=", 1)
        If Not mytable3.NoMatch Then
            mytable3.Edit()
            mytable3.Fields("credit").Value = mytable3.Fields("credit").Value + Val(frmTIN.Text14.Text)
            mytable3.Update()
        End If

        mytable11.Update()

        ent = 1

        ' This link row ties voucher VNo to transfer-in RefNo with the posted amount. The Modify
        ' and Delete paths find it by type 4, totype TransferIn and tono.
        Mytable321.AddNew()
        Mytable321.Fields("orderby").Value = ent
        Mytable321.Fields("type").Value = 4
        Mytable321.Fields("fromno").Value = VNo
        Mytable321.Fields("tono").Value = RefNo
        Mytable321.Fields("amount").Value = Val(frmTIN.Text14.Text)
        Mytable321.Fields("totype").Value = "TransferIn"
        Amount3 = Val(frmTIN.Text14.Text)
        DncSno = frmTIN.Text26.Text.ToString().Trim()
        DncNos = frmTIN.Text26.Text.ToString().Trim()

        ' Adds the receipt to the transfer-in's paid total and to paid on the voucher's
        ' accounttype 2 lines. The Modify and Delete paths subtract the stored link amount from
        ' these same columns.
        strMySql = "update transferin set paid=paid+" & Amount3.ToString().Trim() & " where sno='" & Replace(RefNo.Trim(), "'", "''") & "'"
        Db.Execute(strMySql)

        strMySql = "update voucherdetail set paid=paid + " & Amount3.ToString().Trim() & " where mno='" & Replace(VNo.ToString().Trim(), "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
        Db.Execute(strMySql)

        Mytable321.Update()

        '*****update the padjustment in the voucherdetail
        DncAmount = Val(frmTIN.Text14.Text)

        ' padjustment on the same lines receives the amount too, mirroring the subtraction in the
        ' reversal paths.
        strMySql = "update voucherdetail set padjustment=padjustment+" & DncAmount.ToString().Trim() & " where mno='" & Replace(VNo.ToString().Trim(), "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
        Db.Execute(strMySql)

        ' The series check runs on the posted number; here the table name is passed as voucher
        ' without brackets.
        Call SK_CheckMultiStrSno_No(VNo, VNo, "mno", "", "voucher", G_Con)

        ' Clearing these locals has no effect outside the routine, since they go out of scope at
        ' End Sub.
        DncAmount = 0
        DncNos = Nothing
        DncSno = Nothing
        ent = 0
        PartyCode = 0
        RoundOff = Nothing
        Rs1 = Nothing
        strMySql = Nothing
        DrAccount = Nothing
        AccNo = 0
        TInNo = Nothing
        MyI = 0
        RefNo = Nothing
        Chk = False
        VNo = Nothing
        nop = Nothing
Accept:
    End Sub
End Module
