' Deletes a voucher when the form's Command1 button reads "&Modify", taking the voucher number
' from Text1. It removes the voucher's reverse-charge and advance-tax rows, then finds the header
' in mytable11 and stops with a message if it is absent. Each detail row's debit and credit
' amounts are taken back off the matching party record before that row is deleted. The bill
' adjustments and finally the header itself are removed.
Imports Microsoft.Office.Interop.Access.Dao

Partial Module P_ModVoucher

    Public Sub VoucherDelete(ByRef frmVhr As Object)
        ' Any runtime error passes control to the next statement, so the remaining deletions still
        ' run after a failed step.
        On Error Resume Next
        Dim temppcode
        Dim tempvalue As Integer
        Dim tempvno As String = String.Empty
        Dim lastno As String = String.Empty
        mytable11.Index = "voucher1"
        Mytable.Index = "purchase1"

        Mytable3.Index = "party2"
        Mytable3.Index = "party1"
        mytable13.Index = "voucherdetail1"
        Dim mysearch As Recordset
        Dim DelVoucherQuery As String = String.Empty
        If frmVhr.Command1.Text = "&Modify" Then

            tempvno = frmVhr.Text1.Text
            ' Single quotes in the number are doubled so it stays one SQL string literal.
            DelVoucherQuery = "delete * from voucherrevchargedetail Where sno = '" & Replace(tempvno, "'", "''") & "' and invtype='VHR'"
            Db.Execute(DelVoucherQuery)
            Db.Execute("Delete * from advancetax where invtype='VHR' AND MNO='" & Replace(tempvno, "'", "''") & "'")
            mytable11.Index = "voucher1"
            ' Seek on the voucher1 index finds the header whose key equals the number; NoMatch
            ' then tells whether it exists.
            mytable11.Seek("=", tempvno)
            If mytable11.NoMatch = True Then
                MsgBox("No. Not Found")
                Exit Sub
            End If
            mytable11.Edit()
            Call SK_SendToRecycle(tempvno, "mno", 0, "VOUCHER", "VOUCHER", "voucherdetail", "mno", "", "", "", "", "", "", "", "", "", "", "DEL")

            mysearch = Db.OpenRecordset("select voucherdetail.* from voucherdetail where mno ='" & Replace(LTrim(RTrim(tempvno)), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
            tempvalue = 0
            If mysearch.RecordCount > 0 Then
                mysearch.MoveFirst()
                Do While mysearch.EOF = False
                    temppcode = mysearch.Fields("pcode").Value
                    Mytable3.Index = "party1"
                    ' Val turns pcode into a number so the party1 key can match.
                    Mytable3.Seek("=", Val(mysearch.Fields("pcode").Value))
                    If Mytable3.NoMatch = False Then
                        Mytable3.Edit()
                        ' For example, with a party debit of 500 and a detail dramount of 200, the
                        ' stored debit becomes 300.
                        Mytable3.Fields("debit").Value = Val(Mytable3.Fields("debit").Value.ToString) - Val(mysearch.Fields("dramount").Value.ToString)
                        Mytable3.Fields("credit").Value = Val(Mytable3.Fields("credit").Value.ToString) - Val(mysearch.Fields("cramount").Value.ToString)
                        Mytable3.Update()
                    End If
                    ' This query covers the whole voucher, so the first pass deletes every
                    ' adjustment row and later passes find none.
                    mytempadj = Db.OpenRecordset("select voucherheadadj.* from voucherheadadj where mno ='" & Replace(LTrim(tempvno), "'", "''") & "'", RecordsetTypeEnum.dbOpenDynaset)
                    If mytempadj.RecordCount > 0 Then
                        mytempadj.MoveFirst()
                        Do While mytempadj.EOF = False
                            mytempadj.Delete()
                            mytempadj.MoveNext()
                        Loop
                    End If
                    ' After the current row is deleted, MoveNext steps past it to the next detail
                    ' row.
                    mysearch.Delete()
                    mysearch.MoveNext()
                Loop
            End If

            If frmVhr.Command1.Text = "&Modify" Then

                ' The value returned by the adjustment delete is shown in LabelAdj.
                frmVhr.LabelAdj.Text = SK_DeleteBillAdjDetailDAO(tempvno, ADJ_TYPE.ADJ_VHR, Db)
                mytable11.Delete()

                frmVhr.Text78.Text = frmVhr.Text1.Text
                frmVhr.Text1.Text = frmVhr.Text1.Text
            End If
        End If
    End Sub

End Module
