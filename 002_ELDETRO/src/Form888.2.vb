' Links the form's posting grid to outstanding documents. Pressing Enter in Combo5 takes the party
' from the first credit row in MSHFlexGrid1 whose party has accounttype 1, then refills Combo2
' with that party's part-paid or unpaid document numbers of the kind named in Combo5. Picking an
' entry in Combo6 looks the document up by the kind named in Combo7 and shows its date, total,
' amount paid and remaining balance. Both handlers share the pms tables and switch Mytable3 to the
' party2 index for name lookups, putting party1 back afterwards.
Option Strict Off
Option Explicit On
Imports Microsoft.Office.Interop
Partial Friend Class Form888
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Grid of posting rows: column 0 holds "Cr" or "Dr", column 1 the party name, and columns 2
    ''' and 3 the amounts read when a credit row is found.
    ''' </summary>
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    ''' <summary>
    ''' Receives a copy of the outstanding balance whenever a document is picked in Combo6.
    ''' </summary>
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Date box for the picked document; its "##/##/####" mask is briefly removed so the box can be
    ''' emptied.
    ''' </summary>
    Public WithEvents Text21 As System.Windows.Forms.MaskedTextBox

    Private Sub Combo5_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Combo5.KeyPress
        ' With On Error Resume Next, a failing seek, query or field read is skipped and the
        ' handler carries on with the next statement instead of stopping.
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim rst As Access.Dao.Recordset
        Dim pcode As String = String.Empty
        Dim pname As String = String.Empty
        Dim i As Integer
        Dim openbalqu As String = String.Empty
        Dim distbalqu As String = String.Empty
        Dim transferoutq As String = String.Empty
        Dim creditbalqu As String = String.Empty
        Dim creditnoteqry As String = String.Empty
        Dim journalqry As String = String.Empty
        ' The seeks below pass a party name, so Mytable3 is switched to the party2 index; it is
        ' set back to party1 after the lists are filled.
        pms.Mytable3.Index = "party2"
        ' Only Enter triggers the lookup; any other key just passes through to the combo.
        If KeyAscii = 13 Then
            ' Scans every grid row in order and stops at the first "Cr" row whose party has
            ' accounttype 1, so later matching credit rows are ignored.
            For i = 0 To MSHFlexGrid1.Rows - 1
                If MSHFlexGrid1.TextMatrix(i, 0) = "Cr" Then
                    pms.Mytable3.Seek("=", MSHFlexGrid1.TextMatrix(i, 1).Trim)
                    If pms.Mytable3.NoMatch = False Then
                        If pms.Mytable3.Fields("accounttype").Value = 1 Then
                            pname = pms.Mytable3.Fields("pname").Value
                            ' The shared gross value is left holding the credit row's amount from
                            ' column 3, or from column 2 when column 3 reads as zero; for example,
                            ' columns 2 and 3 of "500" and "" give 500.
                            gross = Val(MSHFlexGrid1.TextMatrix(i, 3))
                            If gross = 0 Then gross = Val(MSHFlexGrid1.TextMatrix(i, 2))
                            Exit For
                        End If
                    End If
                End If
            Next
            ' Seeks again by the saved name, so the record used is the one matched in the loop
            ' even if the cursor moved after it; pname stays empty when no credit row qualified.
            pms.Mytable3.Seek("=", pname)
            If pms.Mytable3.NoMatch = False Then
                If pms.Mytable3.Fields("accounttype").Value = 1 Then
                    pcode = pms.Mytable3.Fields("pcode").Value
                    ' Each branch lists one document kind for the party and picks the total column
                    ' it compares with paid: gross for sales, transfers and credit notes, dramount
                    ' for debit openings and journals, and cramount for credit openings.
                    If Combo5.Text.Trim = "Distribution" Then
                        ' pcode is inserted without quotes, so the party code column is compared
                        ' as a number; only sales with paid below gross are listed, in autoinc
                        ' order.
                        distbalqu = "select sale.* from sale where ((paid < gross) and (pcode =" & pcode.ToString.Trim & ")) order by autoinc"
                        rst = pms.Db.OpenRecordset(distbalqu, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        ' MoveFirst runs only when rows exist; with no rows, EOF is already true,
                        ' the loop does nothing, and Combo2 is left empty after being cleared.
                        If rst.RecordCount > 0 Then
                            rst.MoveFirst()
                        End If
                        ' Clearing before the loop means Combo2 never mixes numbers from an
                        ' earlier party or document kind.
                        Combo2.Items.Clear()
                        While Not rst.EOF
                            Combo2.Items.Add(rst.Fields("invno").Value.ToString.Trim)
                            rst.MoveNext()
                        End While

                    ElseIf Combo5.Text.Trim = "Opening" Then
                        ' Opening balances are filtered to rows typed 'Distribution' with paid
                        ' below dramount and are listed by no1.
                        openbalqu = "select openingbalance.* from openingbalance where (((paid < dramount) and (pcode =" & pcode.ToString.Trim & ") and type='Distribution')) order by no1"
                        rst = pms.Db.OpenRecordset(openbalqu, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rst.RecordCount > 0 Then
                            rst.MoveFirst()
                        End If
                        Combo2.Items.Clear()
                        While Not rst.EOF
                            Combo2.Items.Add(rst.Fields("no1").Value.ToString.Trim)
                            rst.MoveNext()
                        End While

                    ElseIf Combo5.Text.Trim = "TransferOut" Then
                        ' Only transfers with postinginaccount true are listed, ordered by
                        ' val(invno) so that, for example, invoice 10 sorts after 9 rather than
                        ' after 1.
                        transferoutq = "select transferout.* from transferout where ((paid < gross) and (pcode =" & pcode.ToString.Trim & ")) and postinginaccount = true order by val(invno)"
                        rst = pms.Db.OpenRecordset(transferoutq, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rst.RecordCount > 0 Then
                            rst.MoveFirst()
                        End If
                        Combo2.Items.Clear()
                        While Not rst.EOF
                            Combo2.Items.Add(rst.Fields("invno").Value.ToString.Trim)
                            rst.MoveNext()
                        End While

                    ElseIf Combo5.Text.Trim = "OpeningCR" Then
                        ' Credit openings use cramount as their total and the 'Credit' type,
                        ' unlike the debit openings above.
                        creditbalqu = "select openingbalance.* from openingbalance where (((paid < cramount) and (pcode =" & pcode.ToString.Trim & ") and type='Credit')) order by no1"
                        rst = pms.Db.OpenRecordset(creditbalqu, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rst.RecordCount > 0 Then
                            rst.MoveFirst()
                        End If
                        Combo2.Items.Clear()
                        While Not rst.EOF
                            Combo2.Items.Add(rst.Fields("no1").Value.ToString.Trim)
                            rst.MoveNext()
                        End While

                    ElseIf Combo5.Text.Trim = "CreditNote" Then 'CREDITNOTE
                        ' Credit notes are ordered numerically by val(creditno) and listed by
                        ' their creditno.
                        creditnoteqry = "select credit.* from credit where ((paid < gross) and (pcode =" & pcode.ToString.Trim & ")) order by val(creditno)"
                        rst = pms.Db.OpenRecordset(creditnoteqry, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rst.RecordCount > 0 Then
                            rst.MoveFirst()
                        End If
                        Combo2.Items.Clear()
                        While Not rst.EOF
                            Combo2.Items.Add(rst.Fields("creditno").Value.ToString.Trim)
                            rst.MoveNext()
                        End While

                    ElseIf Combo5.Text.Trim = "Journal" Then 'JOURNAL
                        ' Journal lines are matched on pcode and on paid below dramount, then
                        ' listed by mno in numeric order.
                        journalqry = "select journaldetail.* from journaldetail where paid < dramount and pcode =" & pcode.ToString.Trim & " order by val(mno)"
                        rst = pms.Db.OpenRecordset(journalqry, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If rst.RecordCount > 0 Then
                            rst.MoveFirst()
                        End If
                        Combo2.Items.Clear()
                        While Not rst.EOF
                            Combo2.Items.Add(rst.Fields("mno").Value.ToString.Trim)
                            rst.MoveNext()
                        End While


                    End If
                End If
            End If
        End If
        ' Focus moves to Combo2 even when Enter was not pressed or no list was built.
        Combo2.Focus()
        pms.Mytable3.Index = "party1"
        ' The key is written back unchanged, so typing in Combo5 behaves normally.
        eventArgs.KeyChar = Chr(KeyAscii)
        ' Asc returns 0 only for the null character, so this block runs only for that key and
        ' marks it handled.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
            pcode = Nothing
            pname = Nothing
            i = Nothing
            openbalqu = Nothing
            distbalqu = Nothing
            transferoutq = Nothing
            creditbalqu = Nothing
            creditnoteqry = Nothing
            journalqry = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Fills the document detail boxes for the entry chosen in Combo6, using Combo7 to pick the
    ''' source table or query. Text18 is the total minus paid and Text17 copies it; for example,
    ''' invamt 1500 and paid 400 show 1500.00, 400.00, 1100.00 and 1100.00.
    ''' </summary>
    Private Sub Combo6_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.SelectedIndexChanged
        On Error Resume Next
        Dim pcode As Integer
        Dim party As String = String.Empty
        Dim qq As Integer
        Dim rst As Access.Dao.Recordset
        Dim dayse As Object
        Dim fulloq As String = String.Empty
        Dim fullcrq As String = String.Empty
        Dim fullqu As String = String.Empty
        ' Sets the indexes the seeks below rely on, so Combo6's number is matched against each
        ' table's document key.
        pms.Mytable.Index = "purchase1"
        pms.Mytable1201.Index = "purchase1"
        pms.Mytable18.Index = "credit1"
        pms.Mytable323.Index = "openingbalance1"
        ' Removing the mask, emptying the text and restoring "##/##/####" leaves the date box
        ' blank with its pattern back in place for the values set below.
        Text21.Mask = ""
        Text21.Text = ""
        Text21.Mask = "##/##/####"

        ' The boxes are cleared first, so a kind with no match shows empty amounts rather than the
        ' previous document's. Text22 is not cleared here, so it keeps its last value unless the
        ' Purchase or TransferIn branch sets it.
        Text20.Text = ""
        Text19.Text = ""
        Text18.Text = ""
        Text17.Text = ""
        If Combo7.Text = "Purchase" Then
            ' Val turns the combo text into a number for the numeric purchase key; text that
            ' starts with no digits gives 0.
            dayse = Val(Combo6.Text)
            pms.Mytable.Seek("=", dayse)
            If pms.Mytable.NoMatch = False Then
                'PURCHASE----------------------------------------------*********$$$$$###############
                If IsDBNull(pms.Mytable.Fields("sdate").Value) Then
                    Text21.Text = ""
                Else
                    Text21.Text = Format(pms.Mytable.Fields("sdate").Value, "dd/MM/yyyy")
                End If

                ' The "########0.00" format always shows at least one whole digit and two
                ' decimals, so 0 is displayed as 0.00.
                Text20.Text = Format(Val(pms.Mytable.Fields("invamt").Value.ToString), "########0.00")
                Text19.Text = Format(Val(pms.Mytable.Fields("paid").Value.ToString), "########0.00")

                Text18.Text = Format((Val(pms.Mytable.Fields("invamt").Value.ToString) - Val(pms.Mytable.Fields("paid").Value.ToString)), "########0.00")
                ' Text17 is filled from Text18's formatted text, so both hold the same rounded
                ' balance.
                Text17.Text = Format(Val(Text18.Text), "########0.00")
                Text22.Text = pms.Mytable.Fields("invno").Value
            Else
                MsgBox("Invoice Not Found")
            End If
        ElseIf Combo7.Text = "TransferIn" Then
            dayse = Val(Combo6.Text)
            pms.Mytable1201.Seek("=", dayse)
            If pms.Mytable1201.NoMatch = False Then
                If IsDBNull(pms.Mytable1201.Fields("sdate").Value) Then
                    Text21.Text = ""
                Else
                    Text21.Text = Format(pms.Mytable1201.Fields("sdate").Value, "dd/MM/yyyy")
                End If
                Text20.Text = Format(Val(pms.Mytable1201.Fields("invamt").Value.ToString), "########0.00")
                Text19.Text = Format(Val(pms.Mytable1201.Fields("paid").Value.ToString), "########0.00")

                Text18.Text = Format((Val(pms.Mytable1201.Fields("invamt").Value.ToString) - Val(pms.Mytable1201.Fields("paid").Value.ToString)), "########0.00")
                Text17.Text = Format(Val(Text18.Text), "########0.00")
                Text22.Text = pms.Mytable1201.Fields("invno").Value
            Else
                MsgBox("Invoice Not Found")
            End If
        ElseIf Combo7.Text = "Opening" Then
            ' Opening entries are looked up by their no1 text, and single quotes are doubled so a
            ' quote in the number cannot end the SQL literal.
            dayse = Combo6.Text
            ' Only purchase openings that are not yet fully paid (paid below cramount) can match;
            ' a fully paid one reports not found.
            fulloq = "select openingbalance.* from openingbalance where ((paid < cramount) and (no1 ='" & Replace(dayse.ToString.Trim, "'", "''") & "' and type='PURCHASE')) order by no1"
            rst = pms.Db.OpenRecordset(fulloq, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rst.RecordCount > 0 Then
                rst.MoveFirst()

                If IsDBNull(rst.Fields("date").Value) Then
                    Text21.Text = ""
                Else
                    Text21.Text = Format(rst.Fields("date").Value, "dd/MM/yyyy")
                End If

                Text20.Text = Format(Val(rst.Fields("cramount").Value.ToString), "########0.00")
                Text19.Text = Format(Val(rst.Fields("paid").Value.ToString), "########0.00")

                Text18.Text = Format((Val(rst.Fields("cramount").Value.ToString) - Val(rst.Fields("paid").Value.ToString)), "########0.00")
                Text17.Text = Format(Val(Text18.Text), "########0.00")
            Else
                MsgBox("Opening Invoice Not Found")
            End If
        ElseIf Combo7.Text = "OpeningCR" Then
            dayse = Combo6.Text
            ' Same as the purchase opening lookup, but for rows typed 'Credit'.
            fullcrq = "select openingbalance.* from openingbalance where (((paid < cramount) and (no1 ='" & Replace(dayse.ToString.Trim, "'", "''") & "') and type='Credit')) order by no1"
            rst = pms.Db.OpenRecordset(fullcrq, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rst.RecordCount > 0 Then
                rst.MoveFirst()

                If IsDBNull(rst.Fields("date").Value) Then
                    Text21.Text = ""
                Else
                    Text21.Text = Format(rst.Fields("date").Value, "dd/MM/yyyy")
                End If

                Text20.Text = Format(Val(rst.Fields("cramount").Value.ToString), "########0.00")
                Text19.Text = Format(Val(rst.Fields("paid").Value.ToString), "########0.00")

                Text18.Text = Format((Val(rst.Fields("cramount").Value.ToString) - Val(rst.Fields("paid").Value.ToString)), "########0.00")
                Text17.Text = Format(Val(Text18.Text), "########0.00")
            Else
                MsgBox("Opening Credit Not Found")
            End If

        ElseIf Combo7.Text = "CreditNote" Then
            ' Credit notes are matched numerically in Mytable18 through its credit1 index and show
            ' creditdate and gross in place of an invoice date and amount.
            dayse = Val(Combo6.Text)
            pms.Mytable18.Seek("=", dayse)
            If pms.Mytable18.NoMatch = False Then
                If IsDBNull(pms.Mytable18.Fields("creditdate").Value) Then
                    Text21.Text = ""
                Else
                    Text21.Text = Format(pms.Mytable18.Fields("creditdate").Value, "dd/MM/yyyy")
                End If
                Text20.Text = Format(Val(pms.Mytable18.Fields("gross").Value.ToString), "########0.00")
                Text19.Text = Format(Val(pms.Mytable18.Fields("paid").Value.ToString), "########0.00")

                Text18.Text = Format((Val(pms.Mytable18.Fields("gross").Value.ToString) - Val(pms.Mytable18.Fields("paid").Value.ToString)), "########0.00")
                Text17.Text = Format(Val(Text18.Text), "########0.00")
            Else
                MsgBox("CreditNote Not Found")
            End If

        ElseIf Combo7.Text = "Journal" Then
            '----------------------------------------------------------------
            'JOURNAL------------------------------------------------------$$$$$##########@@@@@@@@@
            '----------------------------------------------------------------
            For qq = 0 To MSHFlexGrid1.Rows - 1
                ' The party for a journal comes from the first "Dr" row in the grid; its name is
                ' used as it stands, without trimming.
                If MSHFlexGrid1.TextMatrix(qq, 0) = "Dr" Then
                    party = MSHFlexGrid1.TextMatrix(qq, 1)
                    Exit For
                End If
            Next qq
            ' Switches to the name index only for this seek and restores party1 straight away. If
            ' no party matches, pcode stays 0 and the query filters on pcode = 0.
            pms.Mytable3.Index = "party2"
            pms.Mytable3.Seek("=", party)
            If pms.Mytable3.NoMatch = False Then
                pcode = pms.Mytable3.Fields("pcode").Value
            End If
            pms.Mytable3.Index = "party1"
            dayse = Combo6.Text
            ' Matches the journal line by both its mno text and the party code, so the same
            ' voucher number for another party is not picked up.
            fullqu = "select journaldetail.* from journaldetail where (mno='" & Replace(dayse.ToString.Trim, "'", "''") & "') and pcode = " & pcode.ToString.Trim & " order by val(mno)"
            rst = pms.Db.OpenRecordset(fullqu, Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If rst.RecordCount > 0 Then
                rst.MoveFirst()

                If IsDBNull(rst.Fields("mdate").Value) Then
                    Text21.Text = ""
                Else
                    Text21.Text = Format(rst.Fields("mdate").Value, "dd/MM/yyyy")
                End If

                ' Journal entries show cramount as their total and cramount minus paid as their
                ' balance.
                Text20.Text = Format(Val(rst.Fields("cramount").Value.ToString), "########0.00")
                Text19.Text = Format(Val(rst.Fields("paid").Value.ToString), "########0.00")

                Text18.Text = Format((Val(rst.Fields("cramount").Value.ToString) - Val(rst.Fields("paid").Value.ToString)), "########0.00")
                Text17.Text = Format(Val(Text18.Text), "########0.00")
            Else
                MsgBox("Journal Entry Not Found")
            End If

        End If
        pcode = Nothing
        party = Nothing
        qq = Nothing
        fulloq = Nothing
        fullcrq = Nothing
        fullqu = Nothing
    End Sub
    Private Sub Combo6_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo6.DropDown
        On Error Resume Next
        ' Raises the DrpCm flag when Combo6's list opens; nothing in this code reads or resets it.
        DrpCm = True
    End Sub
End Class
