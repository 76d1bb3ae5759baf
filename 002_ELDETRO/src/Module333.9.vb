' Handles the side effects of saving pack and invoice forms. It deletes pack rows for an invoice
' whose grid is empty, posts a cash money receipt against a sale or transfer-out invoice, and
' marks a pack record as open for editing. Both receipt routines follow the same order: get a new
' money number, add a money header, post a Cr line for the party and a Dr line for party 1 while
' adjusting their totals, save the header, write a link row, then raise paid amounts through SQL.
' Every routine uses On Error Resume Next, so a failing step is skipped and the following steps
' still run.
Partial Module Module333
    ''' <summary>
    ''' Returns the number of pack rows deleted, or 0 when nothing is deleted, including when the
    ''' button caption is neither "&amp;Accept" nor "&amp;Modify".
    ''' </summary>
    Function MultiWindowCheck(ByRef myform As Object) As Object
        On Error Resume Next
        Dim tmpQry, myMsg As String

        tmpQry = String.Empty
        myMsg = String.Empty

        MultiWindowCheck = 0

        ' The button caption picks where the invoice number comes from: Text5 in Accept mode and
        ' Combo5 in Modify mode. In both modes rows are deleted only when ListGrid has zero rows.
        If myform.Command2.Text = "&Accept" Then
            myMsg = myform.Text5.Text
            If myform.ListGrid.Rows = 0 Then
                ' LTrim strips only leading spaces, and single quotes are doubled so the literal
                ' stays intact; for example " A'1" becomes A''1 inside the quotes.
                tmpQry = "delete * from pack where invno ='" & Replace(LTrim(myMsg), "'", "''") & "'"
                pms.Db.Execute(tmpQry)
                ' RecordsAffected gives the row count of the Execute just run, which becomes the
                ' function result.
                MultiWindowCheck = pms.Db.RecordsAffected
            End If
        ElseIf myform.Command2.Text = "&Modify" Then
            If myform.ListGrid.Rows = 0 Then
                myMsg = myform.Combo5.Text
                tmpQry = "delete * from pack where invno ='" & Replace(LTrim(myMsg), "'", "''") & "'"
                pms.Db.Execute(tmpQry)
                MultiWindowCheck = pms.Db.RecordsAffected
            End If
        End If

        tmpQry = Nothing
        myMsg = Nothing
    End Function

    ''' <summary>
    ''' Posts a cash receipt of CrAmount from party pcode against sale invoice InvNo, then marks the
    ''' invoice and the receipt's detail lines as paid by that amount.
    ''' </summary>
    Sub MoneyReceiptSaleFormAdd_SP(ByVal asfrm As Object, ByRef InvNo As Object, ByRef invDate As Object, ByRef pcode As Object, ByRef CrAmount As Object)
        On Error Resume Next

        Dim mno As String = String.Empty
        Dim FMNOPaid As Double
        Dim QRYSTRUpdateForMoney As String = String.Empty
        Dim QRYSTRUpdateForRsCollection As String = String.Empty
        Dim Seekpcode, OrderBy As Integer
        Dim numberD As Integer = Nothing
        Dim v_moneyNo As String = String.Empty
        Dim v_strRemarks As String = String.Empty

        ' Seek uses the current Index, so these must be set before any Seek below; party1 is
        ' searched by party code.
        pms.Mytable3.Index = "party1"
        pms.Mytable5.Index = "sale1"
        pms.mytable9.Index = "money1"

        Dim NewAmount As Double

        Dim crObj As New pmsEssGbNetAll

        crObj.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
        Dim moneyNoTextBox As New TextBox
        ' Requests the next number in the [money] series, keyed on mno and mdate, and receives it
        ' through a throwaway TextBox's Text.
        crObj.JK_NewMultiSeriesNo_All(moneyNoTextBox, "", Format(Now, "dd/MM/yyyy"), "0", "[money]", "mno", "mdate", False, 0, asfrm.Handle.ToInt32, 1)
        v_moneyNo = moneyNoTextBox.Text

        crObj.JK_AcceptAll(moneyNoTextBox.Text, "[money]", asfrm.Handle.ToInt32)

        ' The money header stays pending through both ledger postings and is saved only after the
        ' Dr side is done.
        pms.mytable9.AddNew()
        pms.mytable9.Fields("mno").Value = v_moneyNo
        ' numberD is never assigned in this routine, so the Integer holds 0.
        pms.mytable9.Fields("numberd").Value = numberD
        pms.mytable9.Fields("mdate").Value = invDate
        pms.mytable9.Fields("noofitem").Value = 2

        ' The narration is copied only when Mytable327 has records; the transfer-out routine
        ' copies it without this check.
        If pms.Mytable327.RecordCount > 0 Then pms.mytable9.Fields("narration").Value = pms.Mytable327.Fields("moneyremarks").Value
        pms.mytable9.Fields("fromwhere").Value = 1
        pms.mytable9.Fields("mop").Value = "C"
        ' Val reads the leading digits of the money number, so "125" stores 125 and "12A" stores
        ' 12.
        pms.mytable9.Fields("csno").Value = Val(v_moneyNo)

        Seekpcode = pcode
        ' When the party is not found, no Cr line is posted and no credit is added, but the Dr
        ' line below is still posted.
        pms.Mytable3.Seek("=", Seekpcode)
        If Not pms.Mytable3.NoMatch Then
            pms.Mytable10.AddNew()
            pms.Mytable10.Fields("mno").Value = v_moneyNo
            pms.Mytable10.Fields("acctype").Value = "Cr"
            pms.Mytable10.Fields("pcode").Value = Val(pms.Mytable3.Fields("pcode").Value)
            pms.Mytable10.Fields("cramount").Value = CrAmount
            pms.Mytable10.Fields("mdate").Value = invDate

            pms.Mytable10.Update()

            pms.Mytable3.Edit()
            ' Raises the party's running credit total; for example, 500 plus a CrAmount of 200
            ' gives 700.
            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + CrAmount
            pms.Mytable3.Update()
        End If
        ' The Dr side always goes to party code 1, whether or not the Seek above matched.
        pms.Mytable10.AddNew()
        pms.Mytable10.Fields("mno").Value = v_moneyNo
        pms.Mytable10.Fields("acctype").Value = "Dr"
        pms.Mytable10.Fields("pcode").Value = 1
        pms.Mytable10.Fields("dramount").Value = CrAmount
        pms.Mytable10.Fields("mdate").Value = invDate

        pms.Mytable10.Update()

        ' Party 1's debit total rises by the same amount, so the credit and debit totals move
        ' together.
        pms.Mytable3.Seek("=", 1)
        If Not pms.Mytable3.NoMatch Then
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + CrAmount
            pms.Mytable3.Update()
        End If

        pms.mytable9.Update()

        OrderBy = 1
        ' Link row of type 15 from the money number to the invoice. It is saved only after the
        ' sale and moneydetail updates have run.
        pms.Mytable321.AddNew()
        pms.Mytable321.Fields("orderby").Value = OrderBy
        pms.Mytable321.Fields("type").Value = 15
        pms.Mytable321.Fields("fromno").Value = v_moneyNo
        pms.Mytable321.Fields("tono").Value = InvNo
        pms.Mytable321.Fields("amount").Value = CrAmount
        pms.Mytable321.Fields("totype").Value = "Distribution"


        NewAmount = CrAmount
        mno = InvNo
        v_strRemarks = InvNo

        ' Adds the receipt amount to the sale invoice's paid column, with the invoice number
        ' trimmed and quote-escaped.
        QRYSTRUpdateForMoney = "update sale set paid=paid+" & NewAmount.ToString.Trim & " where invno='" & Replace(InvNo.ToString.Trim, "'", "''") & "'"
        pms.Db.Execute(QRYSTRUpdateForMoney)

        ' Only moneydetail lines of this receipt whose party has accounttype 1 have their paid
        ' value raised.
        QRYSTRUpdateForMoney = "update moneydetail set paid=paid + " & NewAmount.ToString.Trim & " where mno='" & Replace(v_moneyNo.Trim, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=1)"
        pms.Db.Execute(QRYSTRUpdateForMoney)

        pms.Mytable321.Update()

        FMNOPaid = CrAmount
        ' The same lines also have padjustment raised by the same amount.
        QRYSTRUpdateForMoney = "update moneydetail set padjustment=padjustment+" & FMNOPaid.ToString.Trim & " where mno='" & Replace(v_moneyNo.Trim, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=1)"
        pms.Db.Execute(QRYSTRUpdateForMoney)

        ' Links the sale's rscollectiondetail rows to the new receipt; InvNo & "" turns Nothing
        ' into an empty string before Replace.
        QRYSTRUpdateForRsCollection = "update rscollectiondetail set mno='" & Replace(v_moneyNo, "'", "''") & "' where invno='" & Replace(InvNo & "", "'", "''") & "' and invtype='SALE'"
        pms.Db.Execute(QRYSTRUpdateForRsCollection)

        Dim tempTextBox As New TextBox
        tempTextBox.Text = v_moneyNo
        ' Called with the new money number against the [money] table, after all postings are done.
        SK_CheckMultiStrSnoDAO(tempTextBox, tempTextBox, "mno", "", "[money]", pms.Db, "")


        mno = Nothing
        FMNOPaid = Nothing
        QRYSTRUpdateForMoney = Nothing
        QRYSTRUpdateForRsCollection = Nothing
        Seekpcode = Nothing
        OrderBy = Nothing
        numberD = Nothing
        v_moneyNo = Nothing
        v_strRemarks = Nothing
        NewAmount = Nothing
        moneyNoTextBox = Nothing
        tempTextBox = Nothing


    End Sub

    ''' <summary>
    ''' Same posting sequence as the sale version, with these differences: fromwhere is 2, the
    ''' transferout table is updated, totype is "TransferOut", and no rscollectiondetail update is
    ''' made.
    ''' </summary>
    Sub MoneyReceiptTransferOutFormAdd_SP(ByVal asfrm As Object, ByRef InvNo As Object, ByRef invDate As Object, ByRef pcode As Object, ByRef CrAmount As Object)
        On Error Resume Next

        Dim FMNOPaid As Double
        Dim QRYSTRUpdateForMoney As String = String.Empty
        Dim mno As String = String.Empty
        Dim v_strRemarks As String = String.Empty
        Dim Seekpcode, OrderBy, numberD As Integer
        Dim v_moneyNo As String = String.Empty

        pms.Mytable3.Index = "party1"
        pms.Mytable1101.Index = "sale1"
        pms.mytable9.Index = "money1"
        Dim NewAmount As Double
        Dim crObj As New pmsEssGbNetAll
        crObj.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
        Dim moneyNoTextBox As New TextBox
        crObj.JK_NewMultiSeriesNo_All(moneyNoTextBox, "", Format(Now, "dd/MM/yyyy"), "0", "[money]", "mno", "mdate", False, 0, asfrm.Handle.ToInt32, 1)
        v_moneyNo = moneyNoTextBox.Text

        crObj.JK_AcceptAll(moneyNoTextBox.Text, "[money]", asfrm.Handle.ToInt32)

        ' numberD is set to 0 explicitly and stored in the header.
        numberD = 0
        pms.mytable9.AddNew()
        pms.mytable9.Fields("mno").Value = v_moneyNo
        pms.mytable9.Fields("numberd").Value = numberD
        pms.mytable9.Fields("mdate").Value = invDate
        pms.mytable9.Fields("noofitem").Value = 2
        pms.mytable9.Fields("narration").Value = pms.Mytable327.Fields("moneyremarks").Value
        pms.mytable9.Fields("fromwhere").Value = 2
        pms.mytable9.Fields("mop").Value = "C"
        pms.mytable9.Fields("csno").Value = Val(v_moneyNo)

        Seekpcode = pcode
        ' Without a matching party, only the Dr line for party 1 is posted.
        pms.Mytable3.Seek("=", Seekpcode)
        If Not pms.Mytable3.NoMatch Then
            pms.Mytable10.AddNew()
            pms.Mytable10.Fields("mno").Value = v_moneyNo
            pms.Mytable10.Fields("acctype").Value = "Cr"
            pms.Mytable10.Fields("pcode").Value = Val(pms.Mytable3.Fields("pcode").Value)
            pms.Mytable10.Fields("cramount").Value = CrAmount
            pms.Mytable10.Fields("mdate").Value = invDate

            pms.Mytable10.Update()
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("credit").Value = pms.Mytable3.Fields("credit").Value + CrAmount
            pms.Mytable3.Update()
        End If
        pms.Mytable10.AddNew()
        pms.Mytable10.Fields("mno").Value = v_moneyNo
        pms.Mytable10.Fields("acctype").Value = "Dr"
        pms.Mytable10.Fields("pcode").Value = 1
        pms.Mytable10.Fields("dramount").Value = CrAmount
        pms.Mytable10.Fields("mdate").Value = invDate

        pms.Mytable10.Update()

        pms.Mytable3.Seek("=", 1)
        If Not pms.Mytable3.NoMatch Then
            pms.Mytable3.Edit()
            pms.Mytable3.Fields("debit").Value = pms.Mytable3.Fields("debit").Value + CrAmount
            pms.Mytable3.Update()
        End If

        pms.mytable9.Update()

        OrderBy = 1
        pms.Mytable321.AddNew()
        pms.Mytable321.Fields("orderby").Value = OrderBy
        pms.Mytable321.Fields("type").Value = 15
        pms.Mytable321.Fields("fromno").Value = v_moneyNo
        pms.Mytable321.Fields("tono").Value = InvNo
        pms.Mytable321.Fields("amount").Value = CrAmount
        pms.Mytable321.Fields("totype").Value = "TransferOut"

        NewAmount = CrAmount
        mno = InvNo
        v_strRemarks = InvNo
        ' Adds the receipt amount to the transfer-out invoice's paid column.
        QRYSTRUpdateForMoney = "update transferout set paid=paid+" & NewAmount.ToString.Trim & " where invno='" & Replace(InvNo.ToString.Trim, "'", "''") & "'"
        pms.Db.Execute(QRYSTRUpdateForMoney)

        QRYSTRUpdateForMoney = "update moneydetail set paid=paid + " & NewAmount.ToString.Trim & " where mno='" & Replace(v_moneyNo.Trim, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=1)"
        pms.Db.Execute(QRYSTRUpdateForMoney)
        ' The link row is saved after the transferout and moneydetail paid updates.
        pms.Mytable321.Update()

        FMNOPaid = CrAmount
        ' padjustment is raised on the same accounttype 1 lines as paid.
        QRYSTRUpdateForMoney = "update moneydetail set padjustment=padjustment+" & FMNOPaid.ToString.Trim & " where mno='" & Replace(v_moneyNo.Trim, "'", "''") & "' and pcode in (select party.pcode from party where accounttype=1)"
        pms.Db.Execute(QRYSTRUpdateForMoney)

        Dim tempTextBox As New TextBox
        tempTextBox.Text = v_moneyNo
        SK_CheckMultiStrSnoDAO(tempTextBox, tempTextBox, "mno", "", "[money]", pms.Db, "")


        FMNOPaid = Nothing
        QRYSTRUpdateForMoney = Nothing
        mno = Nothing
        v_strRemarks = Nothing
        Seekpcode = Nothing
        OrderBy = Nothing
        numberD = Nothing
        v_moneyNo = Nothing
        NewAmount = Nothing
        crObj = Nothing
        moneyNoTextBox = Nothing
        tempTextBox = Nothing


    End Sub

    ''' <summary>
    ''' Returns True when the pack cannot be modified, because it is converted or already open.
    ''' Returns False after marking it open, and also False when no record matches, since the result
    ''' is then never assigned.
    ''' </summary>
    Function PackComboValidate(ByRef PckNo As Object) As Boolean
        On Error Resume Next
        Dim PckNo1 As String = String.Empty

        PckNo1 = PckNo

        pms.Mytable301.Index = "sale1"

        pms.Mytable301.Seek("=", PckNo1)
        If Not pms.Mytable301.NoMatch Then
            ' Either conversion flag blocks modification, and this check comes before the open
            ' check.
            If pms.Mytable301.Fields("convert").Value = True Or pms.Mytable301.Fields("convert_tout").Value = True Then
                MsgBox("Can't Modify this Record " & Chr(13) & "Record Already Converted")
                PackComboValidate = True
            ElseIf pms.Mytable301.Fields("openloc").Value = True Then
                MsgBox("Can't Modify this Record " & Chr(13) & "Used by Another User")
                PackComboValidate = True
            Else
                ' Setting openloc to True makes the next call for the same number show "Used by
                ' Another User" and return True; nothing in this module clears the flag.
                pms.Mytable301.Edit()
                pms.Mytable301.Fields("openloc").Value = True
                pms.Mytable301.Update()
                PackComboValidate = False
            End If
        End If

        PckNo1 = Nothing
    End Function
End Module
