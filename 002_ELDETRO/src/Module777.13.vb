' Posts a cash money receipt raised from a quotation form as a two-line journal. The quotation's
' party is credited and party code 1 is debited, and the running debit and credit totals in the
' party table are kept in step. On Accept, a new receipt number is drawn from the numbering helper
' and a fresh header is added. On Modify, the receipt already linked through the quotation's
' PartyJrlNo is reopened and its old lines are reversed out of party balances and deleted; the
' lines are then rewritten, or, when delete is 1, the whole receipt is removed. The work runs
' through module-level recordsets (mytable9 headers, Mytable10 lines, Mytable3 parties, Mytable327
' remarks), and the quotation is pointed back at the receipt last.
Imports ADODB
Imports Microsoft.Office.Interop.Access

Partial Module Module777
    Public Sub MoneyReceiptQuotationFormAdd(ByVal asFrm As Object, Optional ByVal delete As Integer = 0)
        ' With errors resumed, a failing statement is skipped and the following ones still run, so
        ' for example a non-date in Text6 leaves that date field unset instead of stopping the
        ' posting.
        On Error Resume Next
        Dim creditAmount As Double
        Dim partyCode As Integer
        Dim journalNo As String = String.Empty
        Dim detailRs As Dao.Recordset
        Dim sqlText As String = String.Empty
        Dim quotationRef As Object
        Dim numberD As Integer
        Dim maxRs As Dao.Recordset
        Dim invoiceNo As String = String.Empty
        Dim moneyNo As Object
        Dim newMoneyNo As String = String.Empty
        Dim receiptAmount As Double
        Dim itemCount As Integer = 0
        Dim updatep As Integer = 0
        Dim delset As Integer = 0


        ' The Seeks below depend on these indexes: parties are found by party code and money
        ' headers by receipt number.
        Mytable3.Index = "party1"
        Mytable5.Index = "sale1"
        ' A zero, negative or non-numeric amount in Text14 posts nothing, since Val of non-numeric
        ' text is 0.
        If Val(asFrm.Text14.Text) <= 0 Then Exit Sub
        receiptAmount = Val(asFrm.text14.text)
        creditAmount = Val(asFrm.text14.text)
        invoiceNo = asFrm.Text5.Text.ToString.Trim

        Dim rs1 As ADODB.Recordset
        Dim st2 As String = String.Empty
        rs1 = New ADODB.Recordset
        ' Reads the receipt number already linked to this quotation; journalNo stays empty when
        ' there is none, and Modify uses it as the key of the receipt to rework.
        st2 = "select * from quotation where invno ='" & Replace(invoiceNo.Trim, "'", "''") & "'"
        rs1.Open(st2, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If rs1.RecordCount > 0 Then
            rs1.MoveFirst()
            journalNo = rs1.Fields("PartyJrlNo").Value
        End If

        ' The caption of Command2 decides whether a new receipt is created or the linked one is
        ' reworked.
        If asFrm.Command2.Text = "&Accept" Then
            mytable9.Index = "money1"
            Dim Obj As New ELDETRO.pmsEssGbNetAll
            Obj.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            Dim mytxtbox1 As New System.Windows.Forms.TextBox
            ' The numbering helper writes the next receipt number into a throwaway text box, which
            ' is read back and then passed to JK_AcceptAll.
            Obj.JK_NewMultiSeriesNo_All(mytxtbox1, "", Format(Now, "dd/MM/yyyy"), "0", "[money]", "mno", "mdate", False, 0, asFrm.Handle.ToInt32, 1)
            newMoneyNo = mytxtbox1.Text
            Obj.JK_AcceptAll(mytxtbox1.Text, "[money]", asFrm.Handle.ToInt32)
            moneyNo = newMoneyNo
            invoiceNo = asFrm.Text5.Text.ToString.Trim
            ' numberd is set only when Text56 holds a positive value: it is the table maximum plus
            ' one, e.g. a maximum of 41 gives 42, and with no positive maximum it is 1; otherwise
            ' it is 0.
            If Val(asFrm.Text56.Text) > 0 Then
                Dim Dy As String = String.Empty
                Dy = "select max(money.numberd) as numd from money"
                maxRs = Db.OpenRecordset(Dy, Dao.RecordsetTypeEnum.dbOpenDynaset)
                If maxRs.Fields("numd").Value > 0 Then
                    numberD = maxRs.Fields("numd").Value + 1
                Else
                    numberD = 1
                End If
            Else
                numberD = 0
            End If
            ' The new header stays in AddNew mode until the shared Update further down, after its
            ' remaining fields are filled.
            mytable9.AddNew()
            mytable9.Fields("mno").Value = moneyNo
            mytable9.Fields("csno").Value = Val(moneyNo)
            mytable9.Fields("numberd").Value = numberD
            updatep = 0
            delset = 0
        ElseIf asFrm.Command2.Text = "&Modify" Then

            quotationRef = asFrm.Text5.Text.ToString.Trim
            invoiceNo = asFrm.Text5.Text.ToString.Trim
            updatep = 1
            ' delete=1 is honoured only in Modify mode, where it turns the rework into a full
            ' removal.
            If delete = 1 Then
                delset = 1
            End If

            ' The receipt to rework is located by the quotation's stored PartyJrlNo, not by
            ' anything typed on the form.
            quotationRef = journalNo
            moneyNo = journalNo

            mytable9.Index = "money1"
            mytable9.Seek("=", moneyNo)
            If Not mytable9.NoMatch Then
                ' The header is put in edit mode here and saved by the Update after the new lines
                ' are written, so it keeps its receipt number.
                mytable9.Edit()
                Dim SQL As String = String.Empty
                SQL = "select moneydetail.* from moneydetail where mno ='" & Replace(LTrim(moneyNo), "'", "''") & "'"
                detailRs = Db.OpenRecordset(SQL, Dao.RecordsetTypeEnum.dbOpenDynaset)
                If detailRs.RecordCount > 0 Then
                    detailRs.MoveFirst()
                    ' Each old line is backed out of its party's running totals before being
                    ' deleted, e.g. a line with cramount 500 lowers that party's credit by 500, so
                    ' rewriting the lines below does not count the receipt twice.
                    Do While detailRs.EOF = False
                        Mytable3.Seek("=", detailRs.Fields("pcode").Value)
                        If Not Mytable3.NoMatch Then
                            Mytable3.Edit()
                            Mytable3.Fields("debit").Value -= detailRs.Fields("dramount").Value
                            Mytable3.Fields("credit").Value -= detailRs.Fields("cramount").Value
                            Mytable3.Update()
                        End If
                        detailRs.Delete()
                        detailRs.MoveNext()
                    Loop
                End If
                If updatep = 1 Then
                    If delset = 1 Then
                        ' Full removal: the header and lines are deleted, the numbering helper is
                        ' told to drop the number, and the quotation link is cleared; exiting here
                        ' skips the posting below.
                        mytable9.Delete()
                        sqlText = "delete * from [money] where mno='" & Replace(CStr(moneyNo), "'", "''") & "'"
                        Db.Execute(sqlText)
                        sqlText = "delete * from [moneydetail] where mno='" & Replace(CStr(moneyNo), "'", "''") & "'"
                        Db.Execute(sqlText)
                        Call SK_CheckMultiStrSno_No(moneyNo, moneyNo, "mno", "", "[money]", G_Con)

                        sqlText = "update quotation set PartyJrlNo='' where invno='" & Replace(invoiceNo, "'", "''") & "'"
                        G_Con.Execute(sqlText)

                        Dim Obj As New ELDETRO.pmsEssGbNetAll
                        Obj.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                        Obj.JK_DeleteAll(moneyNo, "[money]", asFrm.Handle.ToInt32)
                        Obj.JK_RejectAll(moneyNo, "[money]", asFrm.Handle.ToInt32, 0, Nothing)
                        Exit Sub
                    End If
                End If
            Else
                ' When the linked receipt is not found, a new number and header are created in the
                ' same way as in Accept mode.
                mytable9.Index = "money1"
                If mytable9.NoMatch Then Exit Sub
                Dim Obj As New ELDETRO.pmsEssGbNetAll
                Obj.Main(ADOStrcnn, ADOStrcnn3, LoginOperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
                Dim mytxtbox1 As New System.Windows.Forms.TextBox
                Obj.JK_NewMultiSeriesNo_All(mytxtbox1, "", Format(Now, "dd/MM/yyyy"), "0", "[money]", "mno", "mdate", False, 0, asFrm.Handle.ToInt32, 1)
                newMoneyNo = mytxtbox1.Text
                Obj.JK_AcceptAll(mytxtbox1.Text, "[money]", asFrm.Handle.ToInt32)
                moneyNo = newMoneyNo
                If Val(asFrm.Text56.Text) > 0 Then
                    maxRs = Db.OpenRecordset("select max(money.numberd) as numd from money", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    If maxRs.Fields("numd").Value > 0 Then
                        numberD = maxRs.Fields("numd").Value + 1
                    Else
                        numberD = 1
                    End If
                Else
                    numberD = 0
                End If
                invoiceNo = LTrim(RTrim(asFrm.Text5.Text))
                mytable9.AddNew()
                mytable9.Fields("mno").Value = moneyNo
                mytable9.Fields("numberd").Value = numberD
                mytable9.Fields("csno").Value = Val(moneyNo)
            End If
        End If
        ' Fields written in both modes; mop and fromwhere are fixed values, and narration and
        ' noofitem are set again below before the save.
        mytable9.Fields("mop").Value = "C"
        mytable9.Fields("mdate").Value = CDate(asFrm.Text6.Text)
        mytable9.Fields("noofitem").Value = 2
        mytable9.Fields("narration").Value = Mytable327.Fields("moneyremarks").Value.ToString
        mytable9.Fields("fromwhere").Value = 3
        ' Credit side: a line for the party code in Text28 is added only if that code exists in
        ' the party table, and the same amount is added to that party's credit total.
        partyCode = asFrm.Text28.Text
        Mytable3.Index = "party1"
        Mytable3.Seek("=", Val(partyCode))
        If Not Mytable3.NoMatch Then
            Mytable10.AddNew()
            Mytable10.Fields("mno").Value = moneyNo
            Mytable10.Fields("acctype").Value = "Cr"
            Mytable10.Fields("pcode").Value = Val(Mytable3.Fields("pcode").Value)
            Mytable10.Fields("cramount").Value = receiptAmount
            Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
            Mytable10.Update()
            Mytable3.Edit()
            Mytable3.Fields("credit").Value += creditAmount
            Mytable3.Update()
        End If
        ' Debit side: a line for party code 1 is always written, and its debit total is raised
        ' when that row exists, so a receipt of 500 gives the party Cr 500 and code 1 Dr 500.
        Mytable10.AddNew()
        Mytable10.Fields("mno").Value = moneyNo
        Mytable10.Fields("acctype").Value = "Dr"
        Mytable10.Fields("pcode").Value = 1
        Mytable10.Fields("dramount").Value = receiptAmount
        Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
        Mytable10.Update()

        Mytable3.Index = "party1"
        Mytable3.Seek("=", 1)
        If Not Mytable3.NoMatch Then
            Mytable3.Edit()
            Mytable3.Fields("debit").Value += receiptAmount
            Mytable3.Update()
        End If

        Dim xt As String = String.Empty
        ' A non-blank remark from Mytable327 becomes the narration; otherwise the narration names
        ' the quotation as "FROM Quotation:" followed by the invoice number.
        xt = LTrim(RTrim(Mytable327.Fields("moneyremarks").Value))
        If xt <> "" Then
            mytable9.Fields("narration").Value = xt
        Else
            mytable9.Fields("narration").Value = "FROM Quotation:" & invoiceNo
        End If
        itemCount = 2
        mytable9.Fields("noofitem").Value = itemCount
        ' Saves the header, whether it was added or put in edit mode above.
        mytable9.Update()
        ' Links the quotation to this receipt number so that a later Modify finds the receipt
        ' through PartyJrlNo.
        If delset = 0 Then
            sqlText = "update quotation set PartyJrlNo='" & Replace(CStr(moneyNo), "'", "''") & "' where invno='" & Replace(invoiceNo, "'", "''") & "'"
            G_Con.Execute(sqlText)
        ElseIf delset = 1 Then
            sqlText = "update quotation set PartyJrlNo='' where invno='" & Replace(invoiceNo, "'", "''") & "'"
            G_Con.Execute(sqlText)
        End If
        ' The numbering helper is given the receipt number after every save, as it is in the
        ' removal path.
        Call SK_CheckMultiStrSno_No(moneyNo, moneyNo, "mno", "", "[money]", G_Con)
        creditAmount = 0
        partyCode = 0
        journalNo = Nothing
        detailRs = Nothing
        sqlText = Nothing
        quotationRef = Nothing
        numberD = 0
        maxRs = Nothing
        invoiceNo = Nothing
        moneyNo = Nothing
        newMoneyNo = Nothing
        receiptAmount = 0
        itemCount = 0
        updatep = 0
        delset = 0
        rs1 = Nothing
    End Sub
End Module
