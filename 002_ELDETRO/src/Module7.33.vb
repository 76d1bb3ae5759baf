' Records a cash refund against a sale bill as a two-line journal voucher, and keeps the party
' balances and the bill link in step with it. The form's Command2 caption and the asTag argument
' choose the mode. Accept creates a new voucher. Modify first reverses the existing voucher.
' Modify with DELETE only reverses it. The journal header is held open in mytable888 (AddNew or
' Edit) across the branches and is saved only by the Update near the end. Every DAO step runs
' under On Error Resume Next, so a failing statement is skipped and the following lines still run.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao

Partial Module Module7

    ''' <summary>
    ''' The form's Text5 holds the bill number, Text6 the voucher date, TxtPcode the refunding
    ''' party, txtRefundAmount the amount, and Text14 and Text56 are flags. Each nonzero flag has
    ''' its own effect below.
    ''' </summary>
    Public Sub JournalReceiptSaleFormAdd(ByRef myform As Object, Optional ByRef asTag As String = "")
        On Error Resume Next
        Dim mytopno As String
        Dim myfromno As String
        Dim mtopno As String
        Dim myRs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim sSql As String
        Dim i As Integer
        Dim Mynumberd As Integer
        Dim lsRefundPcode As Long

        ' If TxtPcode is not numeric, CLng fails and the assignment is skipped, so the value stays
        ' 0 and the posting step is skipped further down.
        lsRefundPcode = CLng(myform.TxtPcode.Text)

        ' Set the index names that the later Seek calls on the party and sale tables rely on.
        pms.Mytable3.Index = "party1"
        pms.Mytable5.Index = "sale1"

        ' In Accept mode a positive Text14 ends the method before anything is created.
        If (myform.Command2.text = "&Accept") And (myform.Text14.Text > 0) Then
            Exit Sub
        End If

        If (myform.Command2.text = "&Accept") And (asTag = "") Then
            pms.mytable888.Index = "journal1"
            ' Draw candidate voucher numbers until SK_MultiIntNoCreatable_No accepts one. The text
            ' is kept in mno and its numeric value in csno.
            Do
                mytopno = SK_NewMultiIntSNo("Mno", "journal", pms.G_Con, Nothing, "")
                mtopno = mytopno
            Loop Until SK_MultiIntNoCreatable_No(mytopno, "mno", "", "journal", pms.G_Con, Nothing)
            myfromno = LTrim(RTrim(myform.Text5.Text))
            ' When Text56 is positive, numberd continues the journal-wide maximum, for example max
            ' 57 gives 58 and an empty table gives 1. Otherwise numberd is 0.
            If Val(myform.Text56.Text) > 0 Then
                myRs = pms.Db.OpenRecordset("select max(journal.numberd) as numd from journal", RecordsetTypeEnum.dbOpenDynaset)
                If myRs.Fields("numd").Value > 0 Then
                    Mynumberd = myRs.Fields("numd").Value + 1
                Else
                    Mynumberd = 1
                End If
            Else
                Mynumberd = 0
            End If
            pms.mytable888.AddNew()
            pms.mytable888.Fields("mno").Value = mtopno
            pms.mytable888.Fields("csno").Value = Val(mtopno)
            pms.mytable888.Fields("numberd").Value = Mynumberd
        ElseIf (myform.Command2.text = "&Modify") And asTag = "" Then
            mytopno = LTrim(RTrim(myform.Text5.Text))
            myfromno = LTrim(RTrim(myform.Text5.Text))
            ' The adjustvalue row of type 49 with totype Distribution links the bill (tono) to its
            ' voucher (fromno). It is the only place the voucher number is recovered from.
            myRs = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where tono ='" & Replace(mytopno.Trim, "'", "''") & "' and totype = 'Distribution' and type = 49", RecordsetTypeEnum.dbOpenDynaset)
            If myRs.RecordCount > 0 Then
                mtopno = myRs.Fields("fromno").Value
                Dim tamt As Double = myRs.Fields("amount").Value
                ' Take the linked amount back out of padjustment on detail lines whose party has
                ' accounttype 1. The same amount is added back at the end, so a save is net zero.
                ' The link row is then deleted and rewritten later.
                sSql = "update journaldetail set padjustment=padjustment-" & tamt.ToString().Trim() & " where mno='" & mtopno.Trim & "' and pcode in (select party.pcode from party where accounttype=1)"
                pms.Db.Execute(sSql)
                myRs.Delete()
            End If
            pms.mytable888.Index = "journal1"
            ' The header is opened with Edit so the field assignments below overwrite it in place.
            ' The old detail lines are reversed against party debit and credit totals and then
            ' deleted. New ones are written later.
            pms.mytable888.Seek("=", mtopno)
            If pms.mytable888.NoMatch = False Then
                pms.mytable888.Edit()

                Dim myrs22 As Microsoft.Office.Interop.Access.Dao.Recordset
                myrs22 = pms.Db.OpenRecordset("select journaldetail.* from journaldetail where mno ='" & mtopno.Trim & "'", RecordsetTypeEnum.dbOpenDynaset)
                If myrs22.RecordCount > 0 Then
                    myrs22.MoveFirst()
                    Do While myrs22.EOF = False
                        pms.Mytable3.Seek("=", myrs22.Fields("pcode").Value)
                        If pms.Mytable3.NoMatch = False Then
                            pms.Mytable3.Edit()
                            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - myrs22.Fields("dramount").Value
                            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - myrs22.Fields("cramount").Value
                            pms.Mytable3.Update()
                        End If
                        myrs22.Delete()
                        myrs22.MoveNext()
                    Loop
                End If
                ' A positive Text14 removes the header itself. The later Text14 check then exits
                ' before any reposting.
                If Val(myform.Text14.Text) > 0 Then
                    pms.mytable888.Delete()
                End If
            Else
                ' No header was found for the linked number, so a fresh number and header are
                ' allocated exactly as in Accept mode.
                Do
                    pms.mytable888.Index = "journal1"
                    mytopno = SK_NewMultiIntSNo("Mno", "journal", pms.G_Con, Nothing, "")
                    mtopno = mytopno
                Loop Until SK_MultiIntNoCreatable_No(mytopno, "mno", "", "journal", pms.G_Con, Nothing)
                If Val(myform.Text56.Text) > 0 Then
                    myRs = pms.Db.OpenRecordset("select max(journal.numberd) as numd from journal", RecordsetTypeEnum.dbOpenDynaset)
                    If myRs.Fields("numd").Value > 0 Then
                        Mynumberd = myRs.Fields("numd").Value + 1
                    Else
                        Mynumberd = 1
                    End If
                Else
                    Mynumberd = 0
                End If
                myfromno = myform.Text5.Text.ToString().Trim()
                pms.mytable888.AddNew()
                pms.mytable888.Fields("mno").Value = mtopno
                pms.mytable888.Fields("csno").Value = Val(mtopno)
                pms.mytable888.Fields("numberd").Value = Mynumberd
            End If

        ElseIf (myform.Command2.text = "&Modify") And asTag = "DELETE" Then
            mytopno = myform.Text5.Text.ToString().Trim()
            myfromno = myform.Text5.Text.ToString().Trim()
            myRs = pms.Db.OpenRecordset("select adjustvalue.* from adjustvalue where tono ='" & Replace(mytopno.Trim, "'", "''") & "' and type=49 and totype = 'Distribution' ", RecordsetTypeEnum.dbOpenDynaset)
            If myRs.RecordCount > 0 Then
                mtopno = myRs.Fields("fromno").Value
                Dim tamt As Double = myRs.Fields("amount").Value
                pms.mytable888.Index = "journal1"
                pms.mytable888.Seek("=", mtopno)
                If pms.mytable888.NoMatch = False Then
                    ' Headers with fromwhere 0 are left untouched. Only headers this routine marks
                    ' with fromwhere 1 are removed.
                    If (pms.mytable888.Fields("fromwhere").Value = 0) Then
                        Exit Sub
                    ElseIf pms.mytable888.Fields("fromwhere").Value = 1 Then
                        sSql = "update journaldetail set padjustment=padjustment-" & tamt.ToString().Trim() & " where mno='" & mtopno.Trim & "' and pcode in (select party.pcode from party where accounttype=1)"
                        pms.Db.Execute(sSql)
                        myRs.Delete()

                        ' Same reversal as in Modify: take the party totals back by each detail
                        ' line's amounts, then delete the lines and the header.
                        pms.mytable888.Index = "journal1"
                        pms.mytable888.Seek("=", mtopno)
                        If pms.mytable888.NoMatch = False Then
                            Dim myrs22 As Microsoft.Office.Interop.Access.Dao.Recordset
                            myrs22 = pms.Db.OpenRecordset("select journaldetail.* from journaldetail where mno ='" & mtopno.Trim & "'", RecordsetTypeEnum.dbOpenDynaset)
                            If myrs22.RecordCount > 0 Then
                                myrs22.MoveFirst()
                                Do While myrs22.EOF = False
                                    pms.Mytable3.Seek("=", myrs22.Fields("pcode").Value)
                                    If pms.Mytable3.NoMatch = False Then
                                        pms.Mytable3.Edit()
                                        pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value - myrs22.Fields("dramount").Value
                                        pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value - myrs22.Fields("cramount").Value
                                        pms.Mytable3.Update()
                                    End If
                                    myrs22.Delete()
                                    myrs22.MoveNext()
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
        ' Checked again after the mode branches, so with a positive Text14 no header fields are
        ' set and nothing is posted.
        If Val(myform.Text14.Text) > 0 Then
            Exit Sub
        End If
        ' noofitem is fixed at 2 because a refund is always written as one debit and one credit
        ' line. The narration carries the bill number.
        pms.mytable888.Fields("mdate").Value = CDate(myform.Text6.Text)
        pms.mytable888.Fields("noofitem").Value = 2
        pms.mytable888.Fields("narration").Value = "Refund from Bill : " & myfromno
        pms.mytable888.Fields("fromwhere").Value = 1
        pms.mytable888.Fields("mop").Value = "C" '- to show cash related receipt entries on daily cash report


        ' Without a valid refunding party the pending header is never saved by Update.
        If lsRefundPcode <= 0 Then Exit Sub

        ' A zero refund means no voucher should exist. SQL deletes remove any detail, header and
        ' link rows under this number instead of saving the header.
        If Val(myform.txtRefundAmount.Text) = 0 Then
            pms.Db.Execute("delete * from journaldetail where mno='" & mtopno & "'")
            pms.Db.Execute("delete * from journal where mno='" & mtopno & "'")
            pms.Db.Execute("delete * from adjustvalue where fromno='" & mtopno & "' and tono='" & Replace(myform.Text5.Text, "'", "''") & "' and [type]=49 and totype='Distribution'")
            ' Called on both paths with the voucher number as start and end.
            SK_CheckMultiStrSno_No(mtopno, mtopno, "mno", "", "journal", pms.G_Con)


        Else
            ' Boxed as Object before Seek, matching the later Seek calls that pass field values.
            Dim lsPcode As Object = lsRefundPcode

            ' The debit line and the party's debit total are written only when the refunding party
            ' exists. The credit line below is written either way.
            pms.Mytable3.Seek("=", lsPcode)
            If pms.Mytable3.NoMatch = False Then
                pms.Mytable889.AddNew()
                pms.Mytable889.Fields("mno").Value = mtopno
                pms.Mytable889.Fields("acctype").Value = "Dr"
                pms.Mytable889.Fields("pcode").Value = Val(pms.Mytable3.Fields("pcode").Value)
                pms.Mytable889.Fields("Dramount").Value = Val(myform.txtRefundAmount.Text)
                pms.Mytable889.Fields("mdate").Value = CDate(myform.Text6.Text)
                pms.Mytable889.Update()

                pms.Mytable3.Edit()
                pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + Val(myform.txtRefundAmount.Text)
                pms.Mytable3.Update()
            End If
            ' The credit side always goes to party code 1. For example, a refund of 250 adds 250
            ' to the refunding party's debit and 250 to party 1's credit.
            pms.Mytable889.AddNew()
            pms.Mytable889.Fields("mno").Value = mtopno
            pms.Mytable889.Fields("acctype").Value = "Cr"
            pms.Mytable889.Fields("pcode").Value = 1
            pms.Mytable889.Fields("cramount").Value = Val(myform.txtRefundAmount.Text)
            pms.Mytable889.Fields("mdate").Value = CDate(myform.Text6.Text)
            pms.Mytable889.Update()

            pms.Mytable3.Seek("=", 1)
            If pms.Mytable3.NoMatch = False Then
                pms.Mytable3.Edit()
                pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + Val(myform.txtRefundAmount.Text)
                pms.Mytable3.Update()
            End If
            ' Commits the header that has been pending since AddNew or Edit. Without this call the
            ' header fields set above are not stored.
            pms.mytable888.Update()

            i = 1
            ' Rewrite the bill-to-voucher link deleted earlier in Modify mode, with orderby 1 and
            ' the refund amount, so the next Modify or DELETE can find this voucher again.
            pms.mytable321.AddNew()
            pms.mytable321.Fields("orderby").Value = i
            pms.mytable321.Fields("type").Value = 49
            pms.mytable321.Fields("fromno").Value = mtopno
            pms.mytable321.Fields("tono").Value = myfromno
            pms.mytable321.Fields("amount").Value = Val(myform.txtRefundAmount.Text)
            pms.mytable321.Fields("totype").Value = "Distribution"
            pms.mytable321.Update()


            Dim sSql1 As String
            Dim tvamt1 As Double = Val(myform.txtRefundAmount.Text)
            ' Adds the refund to padjustment on this voucher's accounttype 1 lines. This is the
            ' counterpart of the subtraction made when the voucher is modified or deleted.
            sSql1 = "update journaldetail set padjustment=padjustment+" & tvamt1.ToString().Trim() & " where mno='" & mtopno.Trim & "' and pcode in (select party.pcode from party where accounttype=1)"
            pms.Db.Execute(sSql1)
            SK_CheckMultiStrSno_No(mtopno, mtopno, "mno", "", "journal", pms.G_Con)
        End If

    End Sub

End Module
