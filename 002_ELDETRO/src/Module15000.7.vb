' Records a cash payment voucher for a purchase entry form and links it to the purchase bill. The
' form's button caption, payment mode and entType choose the path: Accept with cash starts a new
' voucher, Modify with cash reverses the earlier linked payment and posts it again, and Delete or
' Modify with credit reverses the linked payment and removes its voucher. Reversal finds the
' payment through the adjustvalue row of type 4 whose tono is the purchase serial number. It backs
' out the paid and padjustment amounts, subtracts the voucherdetail amounts from the party totals
' and deletes those rows. Posting writes a debit line for the party code in Text51 and a credit
' line for account code 1, both for Text14's amount, then records a new adjustvalue link.
Imports Microsoft.VisualBasic.Compatibility
Imports pmsEssAcNet4V2.SK_Essac_Ledger
Imports pmsConversion
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Module15000
    ''' <summary>
    ''' frmpur is late bound, so the control names used below must exist on the form passed in.
    ''' entType is compared only with "" and "Delete", and "Delete" forces the reversal-and-remove
    ''' path whatever the button caption says.
    ''' </summary>
    Public Sub MoneyReceiptPurchaseFormAdd(ByVal frmpur As Object, Optional ByVal entType As String = "")
        ' Any failing statement is skipped and execution moves to the next one, so a failed seek,
        ' field read or SQL statement does not stop the rest of the posting.
        On Error Resume Next
        Dim mym As Double
        Dim purchaseMNo As String = String.Empty
        Dim purchasetono As String = String.Empty
        Dim jk As String = String.Empty
        Dim prgbill As String = String.Empty
        Dim adjustvalue As Integer
        Dim mmmm As Integer
        Dim mymaintable As Recordset
        Dim credri As Integer
        Dim purchasefromno As String = String.Empty
        Dim purSNo As String = String.Empty
        Dim jshj As String = String.Empty
        Dim prgname As String = String.Empty
        Dim amt As Double
        Dim h As Object
        'SK16012023
        pms.Mytable3.index = "party1"
        ' The purchase index is left as purchase1 if already set, otherwise switched to purchase.
        If pms.Mytable.Index = "purchase1" Then
            pms.Mytable.Index = "purchase1"
        Else
            pms.Mytable.Index = "purchase"
        End If
        pms.mytable11.index = "voucher1"
        ' Accept with credit payment does nothing here, because no money moves at the time of a
        ' credit purchase.
        If frmpur.Command2.Text = "&Accept" And (frmpur.Combo9.Text).ToUpper() = "CREDIT" Then
            'SK16012023
        Else
            If frmpur.Command2.Text = "&Accept" Then
                pms.mytable11.index = "voucher1"
                ' The voucher series component is initialised with the connection strings and
                ' login details before it can issue a number.
                Dim EccN As New pmsEssGbNetAll
                EccN.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
                Dim NewMnoXP As New System.Windows.Forms.TextBox
                ' The next voucher number is produced into a throwaway TextBox, and that text
                ' becomes jshj, the mno of the new voucher.
                EccN.JK_NewMultiSeriesNo_All(NewMnoXP, "", Format(Now, "dd/MM/yyyy"), 0, "[voucher]", "mno", "mdate", False, 0, frmpur.Handle.ToInt32, 1)
                prgname = NewMnoXP.Text
                jshj = prgname
                EccN.JK_AcceptAll(NewMnoXP.Text, "[voucher]", frmpur.Handle.ToInt32)
                'SK06032023
                purSNo = frmpur.Text26.Text.Trim
                'SK06032023
                If Val(frmpur.Text47.Text) > 0 Then
                    ' numberd is set only when Text47 holds a positive value, and then it is one
                    ' more than the highest existing numberd. For example, a maximum of 7 gives 8
                    ' and a non-positive maximum gives 1. Otherwise numberd is 0.
                    Dim mymax As Recordset
                    mymax = pms.Db.OpenRecordset("select max(voucher.numberd) as numd from voucher", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If mymax.Fields("numd").Value > 0 Then
                        h = mymax.Fields("numd").Value + 1
                    Else
                        h = 1
                    End If
                Else
                    h = 0
                End If
                ' The voucher row is left in AddNew state here, and its header fields are filled
                ' and saved further down, after the detail lines are added.
                pms.mytable11.AddNew()
                pms.mytable11!mno = jshj
                pms.mytable11!numberd = h
            ElseIf entType = "" And frmpur.Command2.Text = "&Modify" And (frmpur.Combo9.Text).ToUpper() = "CASH" Then
                ' The purchase serial is the text of Text26 up to its first space. For "P123 ABC"
                ' the loop stops at dl = 5 and Left gives "P123". With no space, dl ends at length
                ' + 1 and the whole text is kept. An empty box gives "".
                Dim lent As Integer = Len(frmpur.Text26.Text)
                Dim dl As Integer
                For dl = 1 To lent
                    If Mid(frmpur.Text26.Text, dl, 1) = " " Then
                        Exit For
                    End If
                Next
                purchasefromno = Left(frmpur.Text26.Text, dl - 1)
                'SK06032023
                purSNo = Left(frmpur.Text26.Text, dl - 1)
                'SK06032023
                credri = 0
                ' Only the first matching type 4 link is used, and it gives the voucher number and
                ' the amount that was applied to this purchase.
                mymaintable = pms.Db.OpenRecordset("select fromno,amount from adjustvalue where tono ='" & Replace(purchasefromno.Trim, "'", "''") & "' and totype = 'Purchase' and type = 4", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If mymaintable.RecordCount > 0 Then
                    jshj = mymaintable!fromno
                    amt = mymaintable!Amount
                    pms.mytable11.Index = "voucher1"
                    pms.mytable11.Seek("=", jshj)
                    If Not pms.mytable11.NoMatch Then
                        ' Only vouchers created from this routine (fromwhere = 1) are reversed.
                        ' For any other voucher, credri stays 0 and a fresh voucher is started
                        ' below.
                        If pms.mytable11!fromwhere = 1 Then
                            credri = credri + 1
                            jk = "update purchase set paid=paid -" & amt & " where sno='" & Replace(purchasefromno, "'", "''") & "'"
                            pms.Db.Execute(jk)
                            jk = "update voucherdetail set paid=paid - " & amt & " where mno='" & Replace(jshj, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
                            pms.Db.Execute(jk)
                            jk = "update voucherdetail set padjustment=padjustment-" & amt & " where mno='" & Replace(jshj.Trim, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
                            pms.Db.Execute(jk)
                            ' The existing voucher row is reopened for editing so that it keeps
                            ' its mno, which is why no new number is issued when credri is
                            ' non-zero.
                            pms.mytable11.Edit()
                            Dim mylob As Recordset
                            ' Each detail line's debit and credit are subtracted from its party's
                            ' running totals before the line is deleted, undoing what the posting
                            ' section added.
                            mylob = pms.Db.OpenRecordset("select pcode,dramount,cramount from voucherdetail where mno ='" & Replace(jshj.Trim, "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If mylob.RecordCount > 0 Then
                                mylob.MoveFirst()
                                Do While Not mylob.EOF
                                    pms.Mytable3.Seek("=", mylob!pcode)
                                    If Not pms.Mytable3.NoMatch Then
                                        pms.Mytable3.Edit()
                                        pms.Mytable3!debit = Val(pms.Mytable3!debit.ToString) - Val(mylob!dramount.ToString)
                                        pms.Mytable3!credit = Val(pms.Mytable3!credit.ToString) - Val(mylob!cramount.ToString)
                                        pms.Mytable3.Update(, False)
                                    End If
                                    mylob.Delete()
                                    mylob.MoveNext()
                                Loop
                            End If
                            ' The old link row is removed here, and the posting section below
                            ' writes a fresh link with the current amount.
                            mymaintable.Delete()
                        End If
                    End If
                    mymaintable.MoveNext()
                End If
                ' A new voucher is needed when no earlier linked payment was found, or when the
                ' linked voucher was not posted from this routine.
                If credri = 0 Then
                    Dim EccN As New pmsEssGbNetAll
                    EccN.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
                    Dim NewMnoXP As New System.Windows.Forms.TextBox
                    EccN.JK_NewMultiSeriesNo_All(NewMnoXP, "", Format(Now, "dd/MM/yyyy"), 0, "[voucher]", "mno", "mdate", False, 0, frmpur.Handle.ToInt32, 1)
                    prgname = NewMnoXP.Text
                    jshj = prgname
                    EccN.JK_AcceptAll(NewMnoXP.Text, "[voucher]", frmpur.Handle.ToInt32)
                    If Val(frmpur.Text47.Text) > 0 Then
                        Dim mymax As Recordset
                        mymax = pms.Db.OpenRecordset("select max(voucher.numberd) as numd from voucher", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If mymax.Fields("numd").Value > 0 Then
                            h = mymax.Fields("numd").Value + 1
                        Else
                            h = 1
                        End If
                    Else
                        h = 0
                    End If
                    pms.mytable11.AddNew()
                    pms.mytable11!mno = jshj
                    pms.mytable11!numberd = h
                End If
            ElseIf entType = "Delete" Or (frmpur.Command2.Text = "&Modify" And (frmpur.Combo9.Text).ToUpper = "CREDIT") Then
                ' The serial is parsed the same way as in the cash-modify path, taking Text26 up
                ' to its first space.
                Dim lent As Integer = Len(frmpur.Text26.Text)
                Dim dl As Integer
                For dl = 1 To lent
                    If Mid(frmpur.Text26.Text, dl, 1) = " " Then
                        Exit For
                    End If
                Next
                purchasefromno = Left(frmpur.Text26.Text, dl - 1)
                purSNo = Left(frmpur.Text26.Text, dl - 1)
                ' When no type 4 link exists for this purchase, there is nothing to reverse and
                ' the routine ends.
                mymaintable = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where tono ='" & Replace(LTrim(purchasefromno), "'", "''") & "' and type=4 and totype = 'Purchase' ", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                If mymaintable.RecordCount > 0 Then
                    jshj = mymaintable.Fields("fromno").Value
                    amt = mymaintable!Amount
                    pms.mytable11.Index = "voucher1"
                    pms.mytable11.Seek("=", jshj)
                    If Not pms.mytable11.NoMatch Then
                        ' A voucher with fromwhere = 0 is left untouched, and the routine stops
                        ' without changes.
                        If pms.mytable11!fromwhere = 0 Then
                            Exit Sub
                        ElseIf pms.mytable11!fromwhere = 1 Then
                            ' The amount previously applied is taken back off the purchase's paid
                            ' total and off the paid and padjustment of the voucher's lines for
                            ' accounttype 2 parties.
                            jk = "update purchase set paid=paid - " & amt & " where sno ='" & Replace(purSNo.Trim, "'", "''") & "'"
                            pms.Db.Execute(jk)
                            jk = "update voucherdetail set paid=paid - " & amt & " where mno='" & Replace(jshj.Trim, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
                            pms.Db.Execute(jk)
                            jk = "update voucherdetail set padjustment=padjustment-" & amt & " where mno='" & Replace(jshj.Trim, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
                            pms.Db.Execute(jk)
                            ' The link is deleted before the voucher is removed, so the purchase
                            ' no longer points at the voucher.
                            mymaintable.Delete()
                            pms.mytable11.Index = "voucher1"
                            pms.mytable11.Seek("=", jshj)
                            If Not pms.mytable11.NoMatch Then
                                Dim mylob As Recordset
                                mylob = pms.Db.OpenRecordset("select voucherdetail.* from voucherdetail where mno ='" & Replace(LTrim(jshj), "'", "''") & "'", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                                If mylob.RecordCount > 0 Then
                                    mylob.MoveFirst()
                                    Do While Not mylob.EOF
                                        pms.Mytable3.Seek("=", mylob!pcode)
                                        If Not pms.Mytable3.NoMatch Then
                                            pms.Mytable3.Edit()
                                            pms.Mytable3!debit = Val(pms.Mytable3!debit.ToString) - Val(mylob!dramount.ToString)
                                            pms.Mytable3!credit = Val(pms.Mytable3!credit.ToString) - Val(mylob!cramount.ToString)
                                            pms.Mytable3.Update(, False)
                                        End If
                                        mylob.Delete()
                                        mylob.MoveNext()
                                    Loop
                                End If
                                ' The voucher header is deleted only after its detail lines have
                                ' been reversed and deleted.
                                pms.mytable11.Delete()
                                Dim EccN As New pmsEssGbNetAll
                                ' The number is released through the series component, and
                                ' SK_CheckMultiStrSno_No then checks the mno series after the
                                ' removal.
                                EccN.JK_DeleteAll(jshj, "[voucher]", frmpur.Handle.ToInt32)
                                EccN.JK_RejectAll(jshj, "[voucher]", frmpur.Handle.ToInt32)
                                'SK02022023
                                Dim purjshj As String
                                Dim purjshj2 As Object
                                purjshj = jshj
                                purjshj2 = jshj
                                SK_CheckMultiStrSno_No(purjshj, purjshj2, "mno", "", "[voucher]", pms.G_Con)
                                jshj = purjshj2
                                'SK02022023
                            End If
                            ' The delete path ends here, because no new payment is posted in this
                            ' case.
                            Exit Sub
                        End If
                    End If
                Else
                    Exit Sub
                End If
            End If
            ' The header fields are shared by the new-voucher and re-edited voucher paths.
            ' noofitem is 2 because exactly two detail lines, one debit and one credit, are
            ' written below.
            pms.mytable11!mdate = CDate(frmpur.Text29.Text)
            pms.mytable11!noofitem = 2
            pms.mytable11!narration = pms.Mytable327!voucherremarks
            pms.mytable11!fromwhere = 1
            ' mop is set only for cash. Otherwise any value already on the row is left as it is.
            If UCase(frmpur.Combo9.Text) = "CASH" Then
                pms.mytable11!mop = "C"
            End If
            prgbill = frmpur.Text51.Text
            ' Without a party code in Text51, no lines are posted and the pending voucher row is
            ' not saved.
            If prgbill = "" Then
                Exit Sub
            End If
            'postibn accont which we reduece
            mmmm = Val(frmpur.Text51.Text)
            ' The debit line and the party's debit increase are written only when the Text51 code
            ' is found in the party table.
            pms.Mytable3.Seek("=", mmmm)
            If Not pms.Mytable3.NoMatch Then
                ' ------------- Adding Next debit Record of pyable A/c -----------------------------
                pms.Mytable13.AddNew()
                ' The debit goes to the supplier party, reducing what is owed, for the amount in
                ' Text14.
                pms.Mytable13!mno = jshj
                pms.Mytable13!acctype = "Dr"
                pms.Mytable13!PCode = Val(pms.Mytable3!PCode)
                pms.Mytable13!dramount = Val(frmpur.Text14.Text)
                pms.Mytable13!mdate = CDate(frmpur.Text29.Text)
                pms.Mytable13.Update(, False)
                pms.Mytable3.Edit()
                pms.Mytable3!debit = pms.Mytable3!debit + Val(frmpur.Text14.Text)
                pms.Mytable3.Update(, False)
            End If
            'bank/cash acc which we reduece
            pms.Mytable13.AddNew()
            ' The matching credit always goes to account code 1, and its credit total grows by the
            ' same amount, so the voucher balances.
            pms.Mytable13!mno = jshj
            pms.Mytable13!acctype = "Cr"
            pms.Mytable13!PCode = 1
            pms.Mytable13!cramount = Val(frmpur.Text14.Text)
            pms.Mytable13!mdate = CDate(frmpur.Text29.Text)
            pms.Mytable13.Update(, False)
            pms.Mytable3.Seek("=", 1)
            If Not pms.Mytable3.NoMatch Then
                pms.Mytable3.Edit()
                pms.Mytable3!Credit = pms.Mytable3!Credit + Val(frmpur.Text14.Text)
                pms.Mytable3.Update(, False)
            End If
            ' The voucher header is saved after both detail lines, whether it came from AddNew or
            ' from Edit.
            pms.mytable11.Update(, False)
            ' orderby is always 1, since one link row is written per payment.
            adjustvalue = 1
            pms.Mytable321.AddNew()
            pms.Mytable321!orderby = adjustvalue
            pms.Mytable321!Type = 4
            pms.Mytable321!fromno = jshj
            pms.Mytable321!tono = purSNo
            pms.Mytable321!Amount = Val(frmpur.Text14.Text)
            pms.Mytable321!totype = "Purchase"
            amt = Val(frmpur.Text14.Text)
            purchasetono = frmpur.Text26.Text.Trim
            purchaseMNo = frmpur.Text26.Text.Trim
            ' The paid updates use purSNo, which is the whole trimmed Text26 on Accept and only
            ' the part before the first space on Modify.
            jk = "update purchase set paid=paid+" & amt & " where sno='" & Replace(purSNo.Trim, "'", "''") & "'"
            pms.Db.Execute(jk)
            jk = "update voucherdetail set paid=paid + " & amt & " where mno='" & Replace(jshj.Trim, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
            pms.Db.Execute(jk)
            pms.Mytable321.Update(, False)
            mym = Val(frmpur.Text14.Text)
            ' padjustment on the voucher's accounttype 2 lines rises by the same Text14 amount,
            ' mirroring the reversal steps above.
            jk = "update voucherdetail set padjustment=padjustment+" & mym & " where mno='" & Replace(jshj, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=2)"
            pms.Db.Execute(jk)
            'SK26122022
            Dim paymno As String
            Dim paymno2 As Object
            paymno = jshj
            paymno2 = jshj
            ' The final voucher number is checked against the voucher table's mno series, and jshj
            ' takes whatever value comes back.
            SK_CheckMultiStrSno_No(paymno, paymno2, "mno", "", "voucher", pms.G_Con)
            jshj = paymno2
            'SK26122022
        End If
    End Sub

End Module
