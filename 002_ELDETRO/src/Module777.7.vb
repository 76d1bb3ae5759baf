' Loads a saved sale or transfer-out invoice (header, detail lines and party) into the controls of
' the form passed as Form33, for the conversion named by QuotationDistributionConversion. The
' header row fills the summary text boxes, and the detail rows are appended to ListGrid3. Party
' lookups fill the salesperson and customer fields. Shared Text..Val variables carry running
' totals between calls: with addAnotherInv set, each summary box shows those totals plus the
' current invoice, and a SALE call then adds its own figures to them, so several invoices can be
' merged into one form by calling this repeatedly.
Imports ADODB
Imports pmsKbModNet4V2
Imports pmsKbModCommonForAllNet4v2
Imports PmsCommonNet4v2.PublicVariableModule
Imports PmsCommonNet4v2
Imports PmsCommonNet4v2.CommonModule

Partial Module Module777

    Sub QuotationDistributionConversion(ByRef invno As Object, ByRef InvType As Object, ByVal Form33 As Object, Optional addAnotherInv As Boolean = False)

        ' Any failing statement, such as reading a field from an empty recordset or assigning a
        ' DBNull to a Text property, is skipped and execution continues with the next line, so a
        ' partly filled form is possible rather than an exception.
        On Error Resume Next
        Dim temp As String = String.Empty
        Dim pcode As Integer, i As Integer, salspcode As Integer
        ' tblType selects the table pair read below: the header table is tblType and the detail
        ' table is tblType & "detail".
        Dim tblType As String = String.Empty
        Dim rs As New Recordset, rsDistDetail As New Recordset, rsparty As New Recordset
        Dim tmpsonum As String = String.Empty
        tmpsonum = CStr(invno)
        Dim recCount As Integer, sno As Integer
        Dim sql As String = String.Empty
        Dim sqlparty As String = String.Empty
        Dim SQLDistributionDetail As String = String.Empty
        Dim sqlPartyDetail As String = String.Empty
        'Retrieve Voucher type
        If InvType = "SALE" Then
            tblType = "sale"
        ElseIf InvType = "TOUT" Then
            tblType = "transferout"
        Else
            ' Any InvType other than SALE or TOUT leaves the form and the running totals
            ' untouched.
            Exit Sub

        End If
        ' When this parameter is true, the detail query also pulls a per-line description, which
        ' later replaces grid column 25.
        Dim addPRODDISCRIPTION As Boolean = KbModCommonForAll.GetParameter2TrueFalse("ProductDetailDes200CharPlus")
        'retrieving the invoice header
        sql = "select " & tblType & ".* from " & tblType & " where invno='" & Replace(tmpsonum, "'", "''") & "'"
        ' A static cursor is used so RecordCount is populated before the rows are read.
        rs.Open(sql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        If rs.RecordCount > 0 Then
            rs.MoveFirst()
            ' Without addAnotherInv the summary boxes show this invoice's values alone; the Else
            ' branch instead adds each value to the matching shared Text..Val total.
            If Not addAnotherInv Then
                Form33.Text6.Text = Format(rs("invdate").Value, "dd/MM/yyyy")

                Form33.Text56.Text = rs("numberd").Value '15-02-2018
                Form33.Text20.Text = rs("noitem").Value '7-2-14
                Form33.Text12.Text = Format(rs("total").Value, "########0.00")
                If InvType = "SALE" Then
                    ' For a SALE, the cash-discount flag and amount are reset first and set again
                    ' only when the header carries a positive cashdiscount.
                    IsCashDiscountValue = False
                    CashDiscountValue = 0
                    If rs("cashdiscount").Value > 0 Then
                        IsCashDiscountValue = True
                        CashDiscountValue = rs("cashdiscount").Value
                    End If
                End If
                Form33.Text11.Text = Format(rs("cashdiscountper").Value, "########0.00")
                Form33.Text10.Text = Format(rs("cashdiscount").Value, "########0.00")
                Form33.Text37.Text = rs("remarks").Value  ''13-09-2017
                salspcode = rs("salespersonno").Value
                ' The salesperson number on the header is looked up in the party table; Text46 and
                ' Text44 change only when a matching party exists and otherwise keep their
                ' previous text.
                sqlparty = "select * from " & _
                                "party where pcode=" & Val(salspcode) & "" & ""
                rsparty.Open(sqlparty, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                recCount = rsparty.RecordCount
                If recCount > 0 Then
                    Form33.Text46.Text = salspcode
                    Form33.Text44.Text = rsparty("pname").Value

                End If
                If Not rsparty Is Nothing Then
                    rsparty.Close()
                End If

                Form33.Text57.Text = Format(rs("masterdis").Value, "########0.00") '15-02-2018
                Form33.Text31.Text = rs("frieght").Value
                Form33.Text14.Text = Format(rs("gross").Value, "########0.00")
                Form33.Text40.Text = Format(rs("prodwisetax").Value, "########0.00") '15-02-2018
                Form33.Text4.Text = Format(rs("prodwisediscount").Value, "########0.00") '15-02-2018
                Form33.Text67.Text = rs("cnoofitem").Value
                Form33.Text63.Text = Format(rs("camount").Value, "#######0.00") '15-02-2018
                Form33.Text66.Text = Format(rs("cprodtax").Value, "########0.00") '15-02-2018
                Form33.Text65.Text = Format(rs("cproddiscount").Value, "########0.00") '15-02-2018
                Form33.Text64.Text = Format(rs("cgross").Value, "########0.00") '15-02-2018
                ' invoicetype 1 shows Cash and 2 shows Credit; any other value leaves Text38 as it
                ' was.
                If rs("invoicetype").Value = 1 Then
                    Form33.Text38.Text = "Cash"
                ElseIf rs("invoicetype").Value = 2 Then
                    Form33.Text38.Text = "Credit"
                End If
                Form33.Text52.Text = Format(rs("roundedoff").Value, "########0.00") '15-02-2018
                Form33.Text18.Text = Format(rs("duedate").Value, "dd/MM/yyyy")

            Else
                Form33.Text6.Text = Format(rs("invdate").Value, "dd/MM/yyyy")

                ' Worked example: Text56Val holding "3" and a header numberd of 2 display 5. In
                ' the same way, Text12Val "100" plus a total of 50.5 displays "150.50".
                Form33.Text56.Text = Val(Text56Val) + rs("numberd").Value '15-02-2018
                Form33.Text20.Text = Val(Text20Val) + rs("noitem").Value '7-2-14
                Form33.Text12.Text = Format(Val(Text12Val) + rs("total").Value, "########0.00")
                If InvType = "SALE" Then
                    IsCashDiscountValue = False
                    CashDiscountValue = 0
                    If rs("cashdiscount").Value > 0 Then
                        ' In add mode a positive cashdiscount does not set the cash-discount flag,
                        ' which stays False. Instead an info box is shown with ok and Ignore
                        ' choices, and the returned choice goes into w.
                        Dim s1 As String = "Some invoices were processed without cash discount because the discount could not be computed. " & _
                                           "Please verify the affected invoices manually."
                        Dim w As Short
                        w = ShowCustomeMsgBoxJK(s1, "&ok,&Ignore", "CASH DISCOUNT CALCULATION", "", 1, JK_ModCustomeMsgBox.enmMsgBoxStyle.MsgInfo, 0, Nothing, Nothing, "", False, 3)
                    End If
                End If
                ' cashdiscountper is summed like the amounts, so the merged percentage is the sum
                ' of the invoices' percentages.
                Form33.Text11.Text = Format(Val(Text11Val) + rs("cashdiscountper").Value, "########0.00")
                Form33.Text10.Text = Format(Val(Text10Val) + rs("cashdiscount").Value, "########0.00")
                ' Remarks, salesperson, invoice type and due date are not accumulated; the latest
                ' invoice's values replace the earlier ones.
                Form33.Text37.Text = rs("remarks").Value  ''13-09-2017
                salspcode = rs("salespersonno").Value
                sqlparty = "select * from " & _
                                "party where pcode=" & Val(salspcode) & "" & ""
                rsparty.Open(sqlparty, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                recCount = rsparty.RecordCount
                If recCount > 0 Then
                    Form33.Text46.Text = salspcode
                    Form33.Text44.Text = rsparty("pname").Value

                End If
                If Not rsparty Is Nothing Then
                    rsparty.Close()
                End If

                Form33.Text57.Text = Format(Val(Text57Val) + rs("masterdis").Value, "########0.00") '15-02-2018
                Form33.Text31.Text = Val(Text31Val) + rs("frieght").Value
                Form33.Text14.Text = Format(Val(Text14Val) + rs("gross").Value, "########0.00")
                Form33.Text40.Text = Format(Val(Text40Val) + rs("prodwisetax").Value, "########0.00") '15-02-2018
                Form33.Text4.Text = Format(Val(Text4Val) + rs("prodwisediscount").Value, "########0.00") '15-02-2018
                Form33.Text67.Text = Val(Text67Val) + rs("cnoofitem").Value
                Form33.Text63.Text = Format(Val(Text63Val) + rs("camount").Value, "#######0.00") '15-02-2018
                Form33.Text66.Text = Format(Val(Text66Val) + rs("cprodtax").Value, "########0.00") '15-02-2018
                Form33.Text65.Text = Format(Val(Text65Val) + rs("cproddiscount").Value, "########0.00") '15-02-2018
                Form33.Text64.Text = Format(Val(Text64Val) + rs("cgross").Value, "########0.00") '15-02-2018
                If rs("invoicetype").Value = 1 Then
                    Form33.Text38.Text = "Cash"
                ElseIf rs("invoicetype").Value = 2 Then
                    Form33.Text38.Text = "Credit"
                End If
                Form33.Text52.Text = Format(Val(Text52Val) + rs("roundedoff").Value, "########0.00") '15-02-2018
                Form33.Text18.Text = Format(rs("duedate").Value, "dd/MM/yyyy")
            End If
            If rsDistDetail.RecordCount > 0 Then
                rsDistDetail.MoveFirst()
            End If
            'retrieving the invoice detail records
            If addPRODDISCRIPTION Then
                'change done because of adding product remarks
                SQLDistributionDetail = "select " & tblType & "detail.*, b.Description as ProductDetailDescription  from " & tblType & _
                                     "detail " & _
                                     "as a left join (select * from  ProductDetailDescription where RecordType='QUOTATION'" & _
                                    ")  as b on a.invno=b.invno and a.ProductPos=b.ProductPos  where a.invno ='" & Replace(tmpsonum, "'", "''") & "' order by a.recpos"

            Else
                ' Detail rows are ordered by recpos, so grid rows follow the stored line order.
                SQLDistributionDetail = "select " & tblType & "detail.*  from " & tblType & _
                                     "detail where invno ='" & Replace(tmpsonum, "'", "''") & "' order by recpos"

            End If
            rsDistDetail.Open(SQLDistributionDetail, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)

            If rsDistDetail.RecordCount > 0 Then
                rsDistDetail.MoveFirst()
            End If
            ' Each detail record appends one grid row. i is the row count before the append, so it
            ' indexes the new row; rows already present from an earlier call are kept.
            Do While Not rsDistDetail.EOF
                i = Form33.ListGrid3.Rows
                Form33.ListGrid3.Rows = i + 1
                sno = 0

                ' Only rows whose invno equals the requested number fill their cells; a row
                ' failing this test still leaves its appended blank row in place.
                If rsDistDetail("invno").Value = tmpsonum Then

                    ' Column 0 receives the text SK_CodeStr returns for the pname/Pno1 arguments
                    ' and this line's pno1, and column 14 keeps the raw pno1.
                    Form33.ListGrid3.set_TextMatrix(i, 0, SK_CodeStr("pname", "Pno1", rsDistDetail("pno1").Value, "product", G_Con))
                    Form33.ListGrid3.set_TextMatrix(i, 14, rsDistDetail("pno1").Value)
                    ' batchno and godownname are checked for DBNull so the grid gets an empty
                    ' string instead of a failed assignment.
                    If Not IsDBNull(rsDistDetail("batchno").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 1, rsDistDetail("batchno").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 1, "")
                    End If
                    Form33.ListGrid3.set_TextMatrix(i, 8, Format(rsDistDetail("amount").Value, "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 15, Format(rsDistDetail("netrate").Value, "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 16, Format(rsDistDetail("netamount").Value, "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 12, Format(rsDistDetail("discountRs").Value, "########0.00")) ''21-02-2017
                    Form33.ListGrid3.set_TextMatrix(i, 17, Format(rsDistDetail("discount").Value, "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 10, rsDistDetail("taxper").Value)
                    If Not IsDBNull(rsDistDetail("godownname").Value) Then
                        Form33.ListGrid3.set_TextMatrix(i, 13, rsDistDetail("godownname").Value)
                    Else
                        Form33.ListGrid3.set_TextMatrix(i, 13, "")
                    End If
                    Form33.ListGrid3.set_TextMatrix(i, 18, rsDistDetail("tax").Value)
                    Form33.ListGrid3.set_TextMatrix(i, 19, rsDistDetail("plantaxdis").Value)  ''13-09-2017
                    Form33.ListGrid3.set_TextMatrix(i, 9, rsDistDetail("batchtoprint").Value)  ''13-09-2017
                    Form33.ListGrid3.set_TextMatrix(i, 11, rsDistDetail("DisQty").Value)  ''13-09-2017

                    Form33.ListGrid3.set_TextMatrix(i, 20, Format(rsDistDetail("orgrate").Value, "########0.00")) ''13-09-2017
                    Form33.ListGrid3.set_TextMatrix(i, 22, rsDistDetail("scheme").Value)
                    Form33.ListGrid3.set_TextMatrix(i, 23, rsDistDetail("packno").Value)
                    Form33.ListGrid3.set_TextMatrix(i, 24, rsDistDetail("packing").Value)
                    Form33.ListGrid3.set_TextMatrix(i, 5, rsDistDetail("freequantity").Value)
                    Form33.ListGrid3.set_TextMatrix(i, 4, rsDistDetail("quantity").Value)
                    Form33.ListGrid3.set_TextMatrix(i, 3, Format(rsDistDetail("rate").Value, "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 7, Format(rsDistDetail("discountper").Value, "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 21, Format(rsDistDetail("flatrate").Value, "########0.00"))
                    Form33.ListGrid3.set_TextMatrix(i, 2, Format(rsDistDetail("mrp").Value, "########0.00")) 'newly added
                    'new added
                    Form33.ListGrid3.set_TextMatrix(i, 6, rsDistDetail("repqty").Value)
                    ' Column 25 starts with ProdDetail and is replaced only by a joined
                    ' description that is non-null and non-empty.
                    Form33.ListGrid3.set_TextMatrix(i, 25, rsDistDetail("ProdDetail").Value)

                    'change done because of adding product remarks
                    If addPRODDISCRIPTION Then
                        If Not IsDBNull(rsDistDetail("ProductDetailDescription").Value) Then
                            If Len(rsDistDetail("ProductDetailDescription").Value) > 0 Then
                                Form33.ListGrid3.set_TextMatrix(i, 25, rsDistDetail("ProductDetailDescription").Value)
                            End If
                        End If
                    End If
                End If

                rsDistDetail.MoveNext()
                If rsDistDetail.EOF Then Exit Do
            Loop
            ' The first row is marked fixed once the grid holds more than one row.
            If Form33.ListGrid3.Rows > 1 Then Form33.ListGrid3.FixedRows = 1
            ' The customer comes from the header's pcode, independent of the salesperson lookup
            ' above.
            pcode = rs("pcode").Value
            Form33.Text28.Text = Val(pcode)
            sqlPartyDetail = "select * from " & _
                            "party where pcode=" & Val(pcode) & "" & ""
            rsparty.Open(sqlPartyDetail, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            recCount = rsparty.RecordCount
            If recCount > 0 Then
                temp = ""
                ' Text27 joins name, city and code with three spaces and skips empty parts. For
                ' example, a name, an empty city and code 12 give "name   12". DBNull fields
                ' convert to an empty string through ToString and are skipped too.
                If rsparty("pname").Value.ToString.Length > 0 Then temp = rsparty("pname").Value + "   "

                If rsparty("city").Value.ToString.Length > 0 Then temp = temp + rsparty("city").Value + "   "
                If rsparty("pcode").Value.ToString.Trim.Length > 0 Then temp = temp + rsparty("pcode").Value.ToString.Trim


                Form33.Text27.Text = temp

                ' address1 and city from the party fill Text2 and Text3, but the header's address1
                ' and address2 assigned right after the party lookup replace them whenever the
                ' header fields can be read.
                If IsDBNull(rsparty("address1").Value) Then
                    Form33.Text2.Text = ""
                Else
                    Form33.Text2.Text = rsparty("address1").Value
                End If
                If IsDBNull(rsparty("city").Value) Then
                    Form33.Text3.Text = ""
                Else
                    Form33.Text3.Text = rsparty("city").Value
                End If
            End If
            If Not rsparty Is Nothing Then
                rsparty.Close()
            End If
            ' The header's own address fields take precedence over the party address.
            Form33.Text2.Text = rs("address1").Value
            Form33.Text3.Text = rs("address2").Value
        End If
        ' Only SALE invoices feed the shared running totals, so a TOUT call displays totals but
        ' never adds to them. The cash-discount flag is also cleared here after every SALE call,
        ' including one that set it above.
        If InvType = "SALE" Then
            IsCashDiscountValue = False
            CashDiscountValue = 0

            'For the purpose of Calculation of total on Bottom Of Page
            Text56Val = Val(Text56Val) + rs("numberd").Value
            Text20Val = Val(Text20Val) + rs("noitem").Value
            ' Format returns a string, and adding it to the Double from Val converts it back to a
            ' number: 100 + "50.50" stores 150.5. Rounding to two decimals therefore happens
            ' before each amount is accumulated.
            Text12Val = Val(Text12Val) + Format(rs("total").Value, "########0.00")
            Text11Val = Val(Text11Val) + Format(rs("cashdiscountper").Value, "########0.00")
            Text10Val = Val(Text10Val) + Format(rs("cashdiscount").Value, "########0.00")
            Text57Val = Val(Text57Val) + Format(rs("masterdis").Value, "########0.00")
            ' frieght, numberd, noitem and cnoofitem are added unformatted, so they keep their
            ' stored precision.
            Text31Val = Val(Text31Val) + rs("frieght").Value
            Text14Val = Val(Text14Val) + Format(rs("gross").Value, "########0.00")
            Text40Val = Val(Text40Val) + Format(rs("prodwisetax").Value, "########0.00")
            Text4Val = Val(Text4Val) + Format(rs("prodwisediscount").Value, "########0.00")
            Text67Val = Val(Text67Val) + rs("cnoofitem").Value
            Text63Val = Val(Text63Val) + Format(rs("camount").Value, "#######0.00")
            Text66Val = Val(Text66Val) + Format(rs("cprodtax").Value, "########0.00")
            Text65Val = Val(Text65Val) + Format(rs("cproddiscount").Value, "########0.00")
            Text64Val = Val(Text64Val) + Format(rs("cgross").Value, "########0.00")
            Text52Val = Val(Text52Val) + Format(rs("roundedoff").Value, "########0.00")
        End If

        ' All locals, including the three recordset references, are set to Nothing before
        ' returning. rs and rsDistDetail are not closed explicitly here.
        temp = Nothing
        pcode = Nothing
        i = Nothing
        salspcode = Nothing
        tblType = Nothing
        rs = Nothing
        rsDistDetail = Nothing
        rsparty = Nothing
        tmpsonum = Nothing
        recCount = Nothing
        sno = Nothing
        sql = Nothing
        sqlparty = Nothing
        SQLDistributionDetail = Nothing
        sqlPartyDetail = Nothing
    End Sub


End Module
