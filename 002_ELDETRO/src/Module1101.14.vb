' Posts, rebuilds or removes a two-line refund journal voucher for the party chosen on Form1101,
' and holds two small helpers for the same form. JournalReceiptTOUTFormAdd picks its path from the
' caption of Command2 and from asTag: a new voucher number on accept, a reversal of the earlier
' voucher on modify, or a full removal when asTag is "DELETE". Each posting changes four stores
' together: the journal header (mytable888), its detail lines (Mytable889 and the journaldetail
' table), the party balances in Mytable3, and a type 49 "TransferOut" row in adjustvalue. That
' adjustvalue row links the voucher number to the party text in Text5, so a later modify can find
' the voucher and undo it.
Imports Microsoft.Office.Interop.Access
Imports Microsoft.Office.Interop
Imports ADODB
Imports System.Security.Permissions
Imports System.Reflection
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports System.Math

Partial Module Module1101
    ''' <summary>
    ''' Any runtime error jumps to err_pos, whose Resume Next skips the failing statement and
    ''' carries on. A failed seek, insert or conversion therefore does not stop the steps after it.
    ''' </summary>
    Public Sub JournalReceiptTOUTFormAdd(ByRef myform As Form1101, Optional ByRef asTag As String = "")
        On Error GoTo err_pos
        Dim sSQL As String = String.Empty
        Dim sk As Dao.Recordset
        Dim pSaleSno As Double
        Dim pAccName As String = String.Empty
        Dim fiPName As String = String.Empty
        Dim adcode As Integer
        Dim pcode As Integer
        Dim pOINum As String = String.Empty
        Dim iNumberd As Integer
        Dim rs1 As Dao.Recordset
        Dim pPartyName As String = String.Empty
        Dim sAdjSelect As String = String.Empty
        Dim strComp1 As String = String.Empty
        Dim striNumberd As String = String.Empty
        Dim striOpen As String = String.Empty
        Dim sPartySelect As String = My.Computer.Name
        Dim mmno As String = String.Empty
        Dim mbillno As String = String.Empty
        Dim striOpen1 As String = String.Empty
        Dim fiPcode As Integer
        Dim iSelect1 As String = String.Empty
        Dim adamt As Double
        Dim rsadjustvalue As Dao.Recordset
        ' The Mytable3 seeks below look up a party by pcode through the "party1" index, so the
        ' index must be set before the first Seek.
        pms.Mytable3.Index = "party1"
        pms.Mytable1101.Index = "sale1"

        rr = myform.TextParty.Text
        If rr = "" Then
            Exit Sub
        End If

        ' Scans backwards for the last space so that the trailing token becomes the party code.
        ' For "Ram Traders 123" the scan stops at the space before "123", so pcode is 123. With no
        ' space, mm ends at 0 and Val reads the whole text.
        mm = Len(rr)
        Do While mm >= 1
            If Mid(rr, mm, 1) = " " Then
                Exit Do
            End If
            mm = mm - 1
        Loop
        pcode = Val(Mid(rr, mm + 1, Len(rr)))

        fiPcode = pcode

        ' An accept while Text14 holds a positive value makes no change.
        If myform.Command2.Text = "&Accept" And CDbl(myform.Text14.Text) > 0 Then Exit Sub
        If myform.Command2.Text = "&Accept" And asTag = "" Then
            pms.mytable888.Index = "journal1"
10:         mbillno = Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("Mno", "journal", pms.G_Con, Nothing, "")
            mmno = mbillno
            If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable_No(mbillno, "mno", "", "journal", pms.G_Con, sPartySelect) = False Then GoTo 10

            pPartyName = myform.Text5.Text.Trim
            ' numberd is filled only when Text56 is positive: it is the largest existing numberd
            ' plus one, or 1 for an empty table. Otherwise it is 0.
            If Val(myform.Text56.Text) > 0 Then
                striNumberd = "Select max(journal.numberd) As numd from journal"
                rs1 = pms.Db.OpenRecordset(striNumberd, Dao.RecordsetTypeEnum.dbOpenDynaset)
                If rs1.Fields("numd").Value > 0 Then
                    iNumberd = rs1.Fields("numd").Value + 1
                Else
                    iNumberd = 1
                End If
            Else
                iNumberd = 0
            End If
            pms.mytable888.AddNew()
            pms.mytable888.Fields("mno").Value = mmno
            pms.mytable888.Fields("csno").Value = Val(mmno)
            pms.mytable888.Fields("numberd").Value = iNumberd
        ElseIf myform.Command2.Text = "&Modify" And asTag = "" Then
            pOINum = myform.Text5.Text.Trim
            pPartyName = myform.Text5.Text.Trim
            ' In modify mode the earlier voucher is found through its type 49 TransferOut link
            ' row, matched on the party text. fromno gives the voucher number and amount gives the
            ' adjustment to undo.
            sAdjSelect = "Select adjustvalue.* from adjustvalue where tono ='" & Replace(pOINum.Trim, "'", "''") & "' and totype = '" & "TransferOut" & "' and type = 49"
            rsadjustvalue = pms.Db.OpenRecordset(sAdjSelect, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsadjustvalue.RecordCount > 0 Then
                If IsDBNull(rsadjustvalue.Fields("fromno").Value) = False Then
                    mmno = rsadjustvalue.Fields("fromno").Value
                Else
                    mmno = ""
                End If
                If IsDBNull(rsadjustvalue.Fields("amount").Value) = False Then
                    adamt = rsadjustvalue.Fields("amount").Value
                Else
                    adamt = 0
                End If
                ' Takes back the padjustment that the posting step added to this voucher's party
                ' line, before the link row is deleted.
                sSQL = "update journaldetail set padjustment=padjustment-" & adamt.ToString.Trim & " where mno='" & Replace(mmno.Trim, "'", "''") & "' and pcode =" & pcode
                pms.Db.Execute(sSQL)
                rsadjustvalue.Delete()
            End If
            pms.mytable888.Index = "journal1"
            ' Seeks the journal header by voucher number through the "journal1" index.
            pms.mytable888.Seek("=", mmno)
            If pms.mytable888.NoMatch = False Then
                pms.mytable888.Edit()

                striOpen = "Select journaldetail.* from journaldetail where mno ='" & Replace(mmno.Trim, "'", "''") & "'"
                sk = pms.Db.OpenRecordset(striOpen, Dao.RecordsetTypeEnum.dbOpenDynaset)
                If sk.RecordCount > 0 Then
                    sk.MoveFirst()
                    ' Reverses each old detail line against its party's debit and credit totals
                    ' and then deletes it, so the lines posted later in the routine replace the
                    ' old ones instead of adding to them.
                    Do While sk.EOF = False
                        pms.Mytable3.Seek("=", sk.Fields("pcode").Value)
                        If pms.Mytable3.NoMatch = False Then
                            pms.Mytable3.Edit()
                            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - sk.Fields("dramount").Value
                            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - sk.Fields("cramount").Value
                            pms.Mytable3.Update(, False)
                        End If
                        sk.Delete()
                        sk.MoveNext()
                    Loop
                End If
                ' A positive Text14 means the voucher is dropped, not rebuilt, so the header is
                ' deleted here. The check at the end of this branch then exits.
                If Val(myform.Text14.Text) > 0 Then
                    pms.mytable888.Delete()
                End If
            Else
' When no earlier header exists, a new number and header are created as on accept.
reenter1:
                pms.mytable888.Index = "journal1"
                mbillno = Sk_Mod_Req_Globalfunction.SK_NewMultiIntSNo("Mno", "journal", pms.G_Con, Nothing, "")
                mmno = mbillno
                If Sk_Mod_Req_Globalfunction.Sk_MultiIntNoCreatable_No(mbillno, "mno", "", "journal", pms.G_Con, sPartySelect) = False Then GoTo reenter1

                If Val(myform.Text56.Text) > 0 Then
                    strComp1 = "select max(journal.numberd) as numd from journal"
                    rs1 = pms.Db.OpenRecordset(strComp1, Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If rs1.Fields("numd").Value > 0 Then
                        iNumberd = rs1.Fields("numd").Value + 1
                    Else
                        iNumberd = 1
                    End If
                Else
                    iNumberd = 0
                End If
                pPartyName = myform.Text5.Text.Trim
                pms.mytable888.AddNew()
                pms.mytable888.Fields("mno").Value = mmno
                pms.mytable888.Fields("csno").Value = Val(mmno)
                pms.mytable888.Fields("numberd").Value = iNumberd
            End If
        ElseIf myform.Command2.Text = "&Modify" And asTag = "DELETE" Then
            pOINum = myform.Text5.Text.Trim
            pPartyName = myform.Text5.Text.Trim
            iSelect1 = "select adjustvalue.* from adjustvalue where tono ='" & Replace(pOINum.Trim, "'", "''") & "' and type=49 and totype = '" & "TransferOut" & "' "
            rsadjustvalue = pms.Db.OpenRecordset(iSelect1, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rsadjustvalue.RecordCount > 0 Then
                If IsDBNull(rsadjustvalue.Fields("fromno").Value) = False Then
                    mmno = rsadjustvalue.Fields("fromno").Value
                Else
                    mmno = ""
                End If
                If IsDBNull(rsadjustvalue.Fields("amount").Value) = False Then
                    adamt = rsadjustvalue.Fields("amount").Value
                Else
                    adamt = 0
                End If
                pms.mytable888.Index = "journal1"
                pms.mytable888.Seek("=", mmno)
                If pms.mytable888.NoMatch = False Then
                    ' Only vouchers with fromwhere 1, the value this routine writes, are unwound.
                    ' A fromwhere of 0 leaves everything as it is.
                    If pms.mytable888.Fields("fromwhere").Value = 0 Then Exit Sub
                    If pms.mytable888.Fields("fromwhere").Value = 1 Then
                        ' Follows the same undo order as modify: padjustment, then the link row,
                        ' then the party balances and detail lines, then the header.
                        sSQL = "update journaldetail set padjustment=padjustment-" & adamt.ToString.Trim & " where mno='" & Replace(mmno.Trim, "'", "''") & "' and pcode =" & pcode
                        pms.Db.Execute(sSQL)
                        rsadjustvalue.Delete()
                        pms.mytable888.Index = "journal1"
                        pms.mytable888.Seek("=", mmno)
                        If pms.mytable888.NoMatch = False Then
                            striOpen1 = "select journaldetail.* from journaldetail where mno ='" & Replace(mmno.Trim, "'", "''") & "'"
                            sk = pms.Db.OpenRecordset(striOpen1, Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If sk.RecordCount > 0 Then
                                sk.MoveFirst()
                                Do While sk.EOF = False
                                    pms.Mytable3.Seek("=", sk.Fields("pcode").Value)
                                    If pms.Mytable3.NoMatch = False Then
                                        pms.Mytable3.Edit()
                                        pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - sk.Fields("dramount").Value
                                        pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - sk.Fields("cramount").Value
                                        pms.Mytable3.Update(, False)
                                    End If
                                    sk.Delete()
                                    sk.MoveNext()
                                Loop
                            End If
                            pms.mytable888.Delete()
                        End If

                        pms.mytable888.Delete()
                        Exit Sub
                    End If
                End If
            Else
                Exit Sub
            End If
        End If

        ' With a positive Text14 the header is neither filled nor saved.
        If Val(myform.Text14.Text) > 0 Then Exit Sub
        ' The voucher always carries two lines, is marked with fromwhere 1 and mop "C", and its
        ' narration includes the party text.
        pms.mytable888.Fields("mdate").Value = CDate(myform.Text6.Text)
        pms.mytable888.Fields("noofitem").Value = 2
        pms.mytable888.Fields("narration").Value = "Refund from Bill : " & pPartyName
        pms.mytable888.Fields("fromwhere").Value = 1
        pms.mytable888.Fields("mop").Value = "C"

        If fiPcode > 0 Then
            ' A refund amount of zero removes this voucher's details, header and the matching
            ' adjustvalue rows instead of posting an empty voucher.
            If Val(myform.txtRefundAmount.Text) = 0 Then
                pms.Db.Execute("delete * from journaldetail where mno='" & Replace(mmno, "'", "''") & "'")
                pms.Db.Execute("delete * from journal where mno='" & Replace(mmno, "'", "''") & "'")
                pms.Db.Execute("delete * from adjustvalue where fromno='" & Replace(mmno, "'", "''") & "' and tono='" & Replace(myform.Text5.Text, "'", "''") & "' and [type]=49 and totype='" & "Distribution" & "'")
                Sk_Mod_Req_Globalfunction.SK_CheckMultiStrSno_No(mmno, mmno, "mno", "", "journal", pms.G_Con)
                Exit Sub
            End If

            pcode = fiPcode
            pms.Mytable3.Seek("=", pcode)
            If pms.Mytable3.NoMatch = False Then
                ' Debit line for the party, with the party's running debit raised by the same
                ' amount.
                pms.Mytable889.AddNew()
                pms.Mytable889.Fields("mno").Value = mmno
                pms.Mytable889.Fields("acctype").Value = "Dr"
                pms.Mytable889.Fields("pcode").Value = Val(pms.Mytable3.Fields("pcode").Value)
                pms.Mytable889.Fields("Dramount").Value = Val(myform.txtRefundAmount.Text)
                pms.Mytable889.Fields("mdate").Value = CDate(myform.Text6.Text)
                pms.Mytable889.Update(, False)

                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + Val(myform.txtRefundAmount.Text)
                pms.Mytable3.Update(, False)
            End If

            ' Balancing credit line on account code 1. For a refund of 500, the party's debit and
            ' account 1's credit each rise by 500, and the voucher's Dr and Cr lines are both 500.
            pms.Mytable889.AddNew()
            pms.Mytable889.Fields("mno").Value = mmno
            pms.Mytable889.Fields("acctype").Value = "Cr"
            pms.Mytable889.Fields("pcode").Value = 1
            pms.Mytable889.Fields("cramount").Value = Val(myform.txtRefundAmount.Text)
            pms.Mytable889.Fields("mdate").Value = CDate(myform.Text6.Text)
            pms.Mytable889.Update(, False)

            pms.Mytable3.Seek("=", 1)
            If pms.Mytable3.NoMatch = False Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + Val(myform.txtRefundAmount.Text)
                pms.Mytable3.Update(, False)
            End If

            ' The header is saved only after both lines and both balance changes are in place.
            pms.mytable888.Update(, False)

            adcode = 1
            ' Writes the link row that the modify and DELETE paths later use to find this voucher
            ' from the party text.
            pms.Mytable321.AddNew()
            pms.Mytable321.Fields("orderby").Value = adcode

            pms.Mytable321.Fields("type").Value = 49
            pms.Mytable321.Fields("fromno").Value = mmno

            pms.Mytable321.Fields("tono").Value = pPartyName

            pms.Mytable321.Fields("amount").Value = Val(myform.txtRefundAmount.Text)
            pms.Mytable321.Fields("totype").Value = "TransferOut"
            adamt = (Val(myform.txtRefundAmount.Text))
            fiPName = myform.Text5.Text.Trim
            pAccName = myform.Text5.Text.Trim
            pms.Mytable321.Update(, False)

            pSaleSno = Val(myform.txtRefundAmount.Text)
            ' Adds the refund to padjustment on the party's line of this voucher, which the undo
            ' steps subtract again.
            sSQL = "update journaldetail set padjustment=padjustment+" & pSaleSno.ToString.Trim & " where mno='" & Replace(mmno.Trim, "'", "''") & "' and pcode =" & pcode
            pms.Db.Execute(sSQL)

            Sk_Mod_Req_Globalfunction.SK_CheckMultiStrSno_No(mmno, mmno, "mno", "", "journal", pms.G_Con)
        Else
            ' A party code of 0, or text with no number at its end, gives fiPcode 0 and posts
            ' nothing.
            Exit Sub
        End If

        ' Clears every local before the normal exit.
        sSQL = Nothing
        sk = Nothing
        pSaleSno = Nothing
        pAccName = Nothing
        fiPName = Nothing
        adcode = Nothing
        pcode = Nothing
        pOINum = Nothing
        iNumberd = Nothing
        rs1 = Nothing
        pPartyName = Nothing
        sAdjSelect = Nothing
        strComp1 = Nothing
        striNumberd = Nothing
        striOpen = Nothing
        sPartySelect = Nothing
        mmno = Nothing
        mbillno = Nothing
        striOpen1 = Nothing
        fiPcode = Nothing
        iSelect1 = Nothing
        adamt = Nothing
        adamt = Nothing
        rsadjustvalue = Nothing
        Exit Sub
err_pos:
        Resume Next
    End Sub
    ''' <summary>
    ''' Splits a "A:B" value into txtCommon(0) and txtCommon(1), and clears both for an empty value.
    ''' With no colon, arr(1) raises an error that Resume Next skips, so txtCommon(1) keeps its old
    ''' text.
    ''' </summary>
    Public Function asSetTOUTPolDari(ByRef asFrm As Form1101, ByRef vl As String)
        On Error Resume Next
        Dim arr() As String
        If vl = "" Then
            asFrm.txtCommon(0).Text = ""
            asFrm.txtCommon(1).Text = ""

        Else
            arr = Split(vl, ":")
            asFrm.txtCommon(0).Text = arr(0)
            asFrm.txtCommon(1).Text = arr(1)
        End If
        arr = Nothing
    End Function
    ''' <summary>
    ''' Disables the three buttons when pmsLockTOUTEntry_Reg is 1. For any other value it leaves
    ''' them in their current state and does not enable them.
    ''' </summary>
    Public Sub asLockTOUT_Reg(ByRef asFrm As Form1101)
        On Error Resume Next
        If pmsLockTOUTEntry_Reg = 1 Then
            asFrm.Command2.Enabled = False
            asFrm.Command4.Enabled = False
            asFrm.Command18.Enabled = False
        End If

    End Sub
End Module
