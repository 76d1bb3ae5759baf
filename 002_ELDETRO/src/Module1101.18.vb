' Records a money receipt that moves a dues amount from a party's account into a bank account. It
' draws a new receipt number from the series generator and retries until a check accepts it. It
' then starts a money header row and writes two detail rows that share that number: a credit row
' for the party named at the end of the form's party text, and a matching debit row for the bank
' account. Both parties' running credit and debit totals are raised by the same amount. The header
' is saved only after both detail rows, and the number goes through a series check before it is
' returned.
Partial Module Module1101
    Public Function MoneyReceiptTransferOutForDuesAmountAdjustment(ByRef asFrm As Object, Optional ByRef hasCurrency As Boolean = False, Optional ByRef asMOp As String = "C", Optional ByRef asMOPNO As String = "", Optional ByRef asMOPDate As String = "", Optional ByRef asMOPBank As String = "", Optional ByRef asMopPay As String = "", Optional ByRef asDuesamt As Double = 0, Optional ByRef asDuesAdjDetail As String = "") As String
        'Inserting Money Table
        Dim lsParty As String
        Dim process_cont As Integer
        Dim i, BankAcPcode As Integer
        Dim temp_Sno, tempVal, lsSno
        Dim chkMno As Object
        On Error Resume Next
        pms.Mytable3.Index = "party1"
        ' When accepting a credit sale without currency, or when Text14 is zero or less, the
        ' function returns Nothing and no number is drawn.
        If (asFrm.Command2.Text = "&Accept" And asFrm.Combo9.Text = "Credit" And hasCurrency = False) Or (asFrm.Command2.Text = "&Accept" And Val(asFrm.Text14.Text) <= 0) Then Exit Function
        BankAcPcode = 0
        ' For a non-cash mode the bank account code comes from the first DEFAULTBANKAC parameter
        ' row; cash, or no such row, leaves 0, which becomes code 1 below.
        If Not asMOp = "C" Then
            Dim rowParameter() As DataRow
            Dim rowParameterCount As Integer = 0
            rowParameter = GetParameter2DataTable("fieldname1='DEFAULTBANKAC'", False, 0, False)
            rowParameterCount = rowParameter.Length
            If rowParameterCount > 0 Then
                BankAcPcode = rowParameter(0)("fieldvalue1")
            End If
        End If
        If BankAcPcode = 0 Then
            BankAcPcode = 1
        End If
        pms.mytable9.Index = "money1"
        really_load_again:
        Dim obgbnet As New pmsEssGbNetAll
        obgbnet.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
        Dim textmb As New TextBox
        obgbnet.JK_NewMultiSeriesNo_All(textmb, "", Format(Now, "dd/MM/yyyy"), 0, "[money]", "mno", "mdate", False, 0, asFrm.Handle.ToInt32, 1)
        lsSno = textmb.Text
        obgbnet.JK_AcceptAll(textmb.Text, "[money]", asFrm.Handle.ToInt32)
        temp_Sno = lsSno
        ' While the check returns False, control jumps back to the label and a fresh number is
        ' drawn and accepted.
        If Not asCheckMNOINXXXforTOUT(chkMno) Then
            GoTo really_load_again
        End If
        tempVal = LTrim(RTrim(asFrm.Text5.Text))
        Dim chkNumberd As Integer
        ' When Text56 is positive, numberd is one past the largest in money, e.g. a maximum of 41
        ' gives 42; a maximum of zero or less gives 1, and otherwise it is 0.
        If Val(asFrm.Text56.Text) > 0 Then
            Dim rstSqlMoney As Microsoft.Office.Interop.Access.Dao.Recordset
            rstSqlMoney = pms.Db.OpenRecordset("select max(money.numberd) as numd from money", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            If (rstSqlMoney.Fields("numd").Value > 0) Then
                chkNumberd = rstSqlMoney.Fields("numd").Value + 1
            Else
                chkNumberd = 1
            End If
        Else
            chkNumberd = 0
        End If
        pms.mytable9.AddNew()
        pms.mytable9.Fields("mno").Value = temp_Sno
        ' Val reads leading digits only, so a number such as "123" is stored as 123.
        pms.mytable9.Fields("csno").Value = Val(temp_Sno)
        pms.mytable9.Fields("numberd").Value = chkNumberd
        ' Payment-mode details are written only with currency and a non-cash mode, and the mode
        ' date only when it parses as a date; every other case is stored as cash.
        If hasCurrency = True And Not asMOp = "C" Then
            pms.mytable9.Fields("MOP").Value = asMOp
            If Not IsDate(asMOPDate) Then
            Else
                pms.mytable9.Fields("mOPdate").Value = CDate(asMOPDate)
            End If
            pms.mytable9.Fields("mopno").Value = asMOPNO
            pms.mytable9.Fields("moppay").Value = asMopPay
            pms.mytable9.Fields("mopBank").Value = asMOPBank
        Else
            pms.mytable9.Fields("mop").Value = "C"
        End If
        pms.mytable9.Fields("mdate").Value = CDate(asFrm.Text6.Text)
        pms.mytable9.Fields("noofitem").Value = 2
        If asDuesAdjDetail = "" Then
            pms.mytable9.Fields("narration").Value = "CASH COLLECTION FROM INVOICE DENOMINATION"
        Else
            pms.mytable9.Fields("narration").Value = "DUES AMOUNT TAKEN AND ADJUSTED FROM INVOICE DENOMINATION"
        End If
        pms.mytable9.Fields("salespersonno").Value = DateFormatDll.Module1.Cutting(asFrm.Combo18)

        lsParty = asFrm.TextParty.Text
        ' An empty party text returns before the header's Update call and before either detail row
        ' is written.
        If lsParty = "" Then
            Exit Function
        End If
        ' The party code is the number after the last space, e.g. "RAM TRADERS 57" gives 57; with
        ' no space LastIndexOf gives -1, so the whole text is read.
        process_cont = lsParty.LastIndexOf(" ") + 1
        i = Val(lsParty.Substring(process_cont))
        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", i)
        ' The credit row and the party's credit total are written only when the code is found;
        ' with adjustment detail, paid and padjustment also carry the full amount.
        If Not pms.Mytable3.NoMatch Then
            pms.Mytable10.AddNew()
            pms.Mytable10.Fields("mno").Value = temp_Sno
            pms.Mytable10.Fields("acctype").Value = "Cr"
            pms.Mytable10.Fields("pcode").Value = Val(pms.Mytable3.Fields("pcode").Value)
            pms.Mytable10.Fields("cramount").Value = asDuesamt
            pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
            If Not asDuesAdjDetail = "" Then
                pms.Mytable10.Fields("paid").Value = asDuesamt
                pms.Mytable10.Fields("padjustment").Value = asDuesamt
            End If
            pms.Mytable10.Update()
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + asDuesamt
            pms.Mytable3.Update()
        End If
        ' The debit row for the bank account is written even when the party was not found, and the
        ' bank's debit total rises only if its code exists.
        pms.Mytable10.AddNew()
        pms.Mytable10.Fields("mno").Value = temp_Sno
        pms.Mytable10.Fields("acctype").Value = "Dr"
        pms.Mytable10.Fields("pcode").Value = BankAcPcode
        pms.Mytable10.Fields("dramount").Value = asDuesamt
        pms.Mytable10.Fields("mdate").Value = CDate(asFrm.Text6.Text)
        pms.Mytable10.Update()
        pms.Mytable3.Index = "party1"
        pms.Mytable3.Seek("=", BankAcPcode)
        If Not pms.Mytable3.NoMatch Then
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + asDuesamt
            pms.Mytable3.Update()
        End If
        ' The header row, opened before the detail rows, is saved only now.
        pms.mytable9.Update()
        SK_CheckMultiStrSno_No(temp_Sno, temp_Sno, "mno", "", "[money]", pms.G_Con)
        Return temp_Sno
    End Function
End Module
