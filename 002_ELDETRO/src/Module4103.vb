' Saves a replacement-out voucher from Form4103 into the header table Mytable4103 and the detail
' table Mytable4104, posting its amount to party balances in Mytable3 and taking its quantities
' out of batch stock in Mytable2. The module-level Menu4103 picks the mode: 201 appends a new
' header, and 202 edits an existing one. In mode 202 the earlier voucher's effects are undone
' first: party debit, cash entries, stock and godown stock are reversed and its old detail rows
' are deleted before they are written again. Detail rows come from parallel list boxes that are
' read by selecting the same index in each. The header row is committed only after every detail
' row.
Imports Microsoft.VisualBasic.Compatibility
Imports DateFormatDll.Module1

Partial Module Module4103
    Public pmsessgballReplaceout As New pmsEssGbNetAll

    ''' <summary>
    ''' userLogProduct is always replaced with a new list, and one entry is added per saved item
    ''' line, so a caller passing a variable ByRef gets the item log back.
    ''' </summary>
    Public Sub ReplaceOutAdd(ByVal FORM4103 As Form4103, Optional ByRef userLogProduct As List(Of userLogModel) = Nothing)
        ' Because of On Error Resume Next, a failing statement, such as CDate on unparsable text
        ' or a field access on a missing row, is skipped and the following steps still run.
        On Error Resume Next
        Dim NP As Integer
        Dim ProdName As String = String.Empty
        Dim m As Integer
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim N As Integer
        Dim K As Integer = 0
        Dim ICt As Integer
        Dim cp1 As Integer
        Dim cp2 As Integer
        Dim asProdBatch As String = String.Empty
        Dim asPartyName As String = String.Empty
        Dim inInvoiceNo As Integer = 0
        Dim inProdCode As Integer = 0


        ' Seek searches on the current Index, so these must be set first; sale1 is searched by
        ' invoice number and party1 by party code.
        Mytable4103.Index = "sale1"
        Mytable3.Index = "party1"

        ' Mode 201 adds a header row whose invoice number comes from Text5; the row stays pending
        ' until the Update near the end.
        If Menu4103 = 201 Then
            If Mytable4103.RecordCount > 0 Then
                Mytable4103.MoveLast()
            End If
            Mytable4103.AddNew()
            inInvoiceNo = Val(FORM4103.Text5.Text)
        Else
            ' Mode 202 finds the stored voucher and first subtracts its old gross from the party's
            ' debit, undoing what the earlier save added.
            If Menu4103 = 202 Then
                Mytable4103.Index = "sale1"
                inInvoiceNo = Val(FORM4103.Text5.Text)
                Mytable4103.Seek("=", inInvoiceNo)

                If Mytable4103.NoMatch = False Then
                    asPartyName = Mytable4103("invno").Value
                    Mytable3.Seek("=", Mytable4103("pcode").Value)
                    Mytable3.Edit()
                    Mytable3("debit").Value = Mytable3("debit").Value - Mytable4103("gross").Value
                    Mytable3.Update()

                    ' invoicetype 1 is written for Cash vouchers further down, where the earlier
                    ' save also credited the party and debited party code 1, so both entries are
                    ' undone here. A null invoicetype counts as 0, so no cash reversal is done.
                    Dim CHECKINVOICETYPE As Integer = 0
                    CHECKINVOICETYPE = IIf(IsDBNull(Mytable4103("invoicetype").Value), 0, Val(Mytable4103("invoicetype").Value.ToString()))

                    If CHECKINVOICETYPE = 1 Then
                        Mytable3.Seek("=", Mytable4103("pcode").Value)
                        Mytable3.Edit()
                        Mytable3("credit").Value = Mytable3("credit").Value - Mytable4103("gross").Value
                        Mytable3.Update()
                        Mytable3.Seek("=", 1)
                        Mytable3.Edit()
                        Mytable3("debit").Value = Mytable3("debit").Value - Mytable4103("gross").Value
                        Mytable3.Update()
                    End If

                    ' Edit puts the found row into edit mode so the assignments below overwrite
                    ' it. If the voucher is not found, only a message is shown and the method
                    ' carries on.
                    Mytable4103.Edit()
                Else
                    MsgBox("Replacement Out Not Found")
                End If
            End If
        End If

        ProdName = FORM4103.txtParty.Text.Trim()

        ' By the time this exit can happen in mode 202, the party balance reversal above has
        ' already been written.
        If ProdName = "" Then
            MsgBox("Party Not Found")
            Exit Sub
        End If

        inProdCode = Val(FORM4103.txtPcode.Text)
        Mytable4103("pcode").Value = inProdCode

        If Menu4103 = 201 Then
            Mytable4103("invno").Value = Val(FORM4103.Text5.Text)
        End If

        ' A blank masked date stores Nothing; otherwise the text is parsed with CDate. The same
        ' pattern is used for every date field below.
        If IsMaskDateBlank(FORM4103.Text6) Then
            Mytable4103("invdate").Value = Nothing
        Else
            Mytable4103("invdate").Value = CDate(FORM4103.Text6.Text)
        End If

        Mytable4103("challanno").Value = FORM4103.Text7.Text

        If IsMaskDateBlank(FORM4103.Text17) Then
            Mytable4103("challandate").Value = Nothing
        Else
            Mytable4103("challandate").Value = CDate(FORM4103.Text17.Text)
        End If

        Mytable4103("noitem").Value = Val(FORM4103.Text20.Text)

        If IsMaskDateBlank(FORM4103.Text18) Then
            Mytable4103("duedate").Value = Nothing
        Else
            Mytable4103("duedate").Value = CDate(FORM4103.Text18.Text)
        End If

        ' The format rounds to two decimals as text, so 1234.567 is stored as "1234.57".
        Mytable4103("total").Value = Format(Val(FORM4103.Text12.Text), "########0.00")
        Mytable4103("cashdiscountper").Value = Val(FORM4103.Text11.Text)
        Mytable4103("cashdiscount").Value = Val(FORM4103.Text10.Text)
        Mytable4103("orderno").Value = FORM4103.Text24.Text


        ' The mode is A when the accept captions are showing or Menu4103 is 201, and M for the
        ' modify captions or 202; accept is checked first.
        If (FORM4103.Command2.Text = "&Accept" Or FORM4103.Command4.Text = "Accept &Print" Or Menu4103 = 201) Then
            Mytable4103("INVMODE").Value = "A"
        ElseIf (FORM4103.Command2.Text = "&Modify" Or FORM4103.Command4.Text = "Modify &Print" Or Menu4103 = 202) Then
            Mytable4103("INVMODE").Value = "M"
        End If

        If IsMaskDateBlank(FORM4103.Text22) Then
            Mytable4103("orderdate").Value = Nothing
        Else
            Mytable4103("orderdate").Value = CDate(FORM4103.Text22.Text)
        End If

        Mytable4103("lrno").Value = FORM4103.Text26.Text

        If IsMaskDateBlank(FORM4103.Text30) Then
            Mytable4103("lrdate").Value = Nothing
        Else
            Mytable4103("lrdate").Value = CDate(FORM4103.Text30.Text)
        End If

        Mytable4103("nofcases").Value = Val(FORM4103.Text25.Text)
        Mytable4103("transport").Value = FORM4103.Text29.Text


        Dim S As String = String.Empty
        Dim C As String = String.Empty
        ' When multiline remarks are enabled, the text is split on vbCr and line k (counting from
        ' 0) keeps its characters from position k+1 on. For example, "ab" & vbCrLf & "cd" splits
        ' into "ab" and vbLf & "cd", which gives "abcd". The first 80 characters go to remarks and
        ' the full text goes to remarks2.
        If RkCheckRemarksMultiline() = 1 Then
            S = FORM4103.Text37.Text
            S = S.Trim
            Dim strvalue() As String
            Dim len, mlen, Ilen1 As Integer

            strvalue = Split(S, vbCr)
            Ilen1 = UBound(strvalue)
            len = 0
            mlen = 0

            While mlen <= Ilen1
                len = len + 1
                C = C & Mid(strvalue(mlen), len)
                mlen = mlen + 1
            End While

            S = Left(C, 80)

            Mytable4103("remarks").Value = S
            Mytable4103("remarks2").Value = FORM4103.Text37.Text
        Else
            Mytable4103("remarks").Value = FORM4103.Text37.Text
        End If


        Mytable4103("frieght").Value = Val(FORM4103.Text31.Text)
        Mytable4103("transport").Value = FORM4103.Text29.Text
        Mytable4103("bank").Value = FORM4103.Text16.Text
        Mytable4103("rdpermit").Value = FORM4103.Text44.Text
        Mytable4103("prodwisetax").Value = Val(FORM4103.Text40.Text)
        Mytable4103("prodwisediscount").Value = Val(FORM4103.Text4.Text)
        Mytable4103("address1").Value = FORM4103.Text2.Text
        Mytable4103("address2").Value = FORM4103.Text3.Text

        Mytable4103("postinginaccount").Value = FORM4103.Check1.Checked
        Mytable4103("postinginreport").Value = FORM4103.Check2.Checked

        Mytable4103("roundedoff").Value = Format(Val(FORM4103.Text52.Text), "########0.00")

        ' The new gross from Text14 is added to the party's debit, mirroring the mode 202 reversal
        ' above.
        Mytable3.Index = "party1"

        Mytable3.Seek("=", inProdCode)

        If Mytable3.NoMatch Then
            MsgBox("Invalid Party")
        Else
            Mytable3.Edit()
            Mytable3("debit").Value = Mytable3("debit").Value + Val(FORM4103.Text14.Text)
            Mytable3.Update()
        End If

        ' For Cash, the same amount is also credited to the party and debited to party code 1, and
        ' it is recorded as paid; these are the entries the invoicetype 1 branch reverses on the
        ' next modify.
        If FORM4103.Combo9.Text = "Cash" Then
            Mytable3.Seek("=", inProdCode)
            If Mytable3.NoMatch Then
                MsgBox("Invalid Party")
            Else
                Mytable3.Edit()
                Mytable3("credit").Value = Mytable3("credit").Value + Val(FORM4103.Text14.Text)
                Mytable3.Update()
            End If
            Mytable3.Seek("=", 1)
            If Mytable3.NoMatch Then
            Else
                Mytable3.Edit()
                Mytable3("debit").Value = Mytable3("debit").Value + Val(FORM4103.Text14.Text)
                Mytable3.Update()
            End If
            Mytable4103("paid").Value = Val(FORM4103.Text14.Text)
        End If

        ' Any Combo9 text other than Cash or Credit leaves invoicetype unchanged.
        If FORM4103.Combo9.Text = "Cash" Then
            Mytable4103("invoicetype").Value = 1
        ElseIf FORM4103.Combo9.Text = "Credit" Then
            Mytable4103("invoicetype").Value = 2
        End If


        ' gross is the amount that the mode 202 reversal subtracts the next time this voucher is
        ' saved.
        Mytable4103("gross").Value = Val(FORM4103.Text14.Text)
        Mytable8.Index = "product1"

        If Mytable4104.RecordCount > 0 Then
            Mytable4104.MoveLast()
        End If
        Mytable2.Index = "stock1"
        ' For each old detail row, stock rows are scanned from the seek position while pno1
        ' matches. The batch with the same number, with null counted as "", gets back quantity
        ' plus free quantity plus repqty. The godown call then passes only quantity plus free with
        ' code 3, and the detail row is deleted. The scan assumes the detail rows of one invoice
        ' sit together in the saledetail1 order.
        If Menu4103 = 202 Then
            Mytable2.Index = "stock1"
            Mytable4104.Index = "saledetail1"
            Mytable4104.Seek("=", inInvoiceNo)
            If Mytable4104.NoMatch = False Then
                Do While Mytable4104("invno").Value = inInvoiceNo
                    Mytable2.Seek("=", Mytable4104("pno1").Value)
                    If Mytable2.NoMatch = False Then

                        Do While Mytable2("pno1").Value = Mytable4104("pno1").Value
                            Dim asBathNoMytable2 As String = String.Empty
                            Dim asBathNoMytable4104 As String = String.Empty

                            asBathNoMytable2 = String.Empty
                            asBathNoMytable2 = IIf(IsDBNull(Mytable2("batchno").Value), "", Mytable2("batchno").Value)

                            asBathNoMytable4104 = String.Empty
                            asBathNoMytable4104 = IIf(IsDBNull(Mytable4104("batchno").Value), "", Mytable4104("batchno").Value)

                            If asBathNoMytable2 = asBathNoMytable4104 Then
                                Mytable2.Edit()
                                Mytable2("quantity").Value = Val(Mytable2("quantity").Value.ToString()) + Val(Mytable4104("quantity").Value.ToString()) + Val(Mytable4104("freequantity").Value.ToString()) + Val(Mytable4104("repqty").Value.ToString())
                                Mytable2.Update()
                            End If
                            Mytable2.MoveNext()
                            If Mytable2.EOF Then Exit Do
                        Loop
                    End If

                    Dim dblQnty As Object
                    dblQnty = Val(Mytable4104("quantity").Value.ToString()) + Val(Mytable4104("freequantity").Value.ToString())
                    Call asUpdateGodownStockFromInvoice(Mytable4104("godownname").Value, Mytable4104("pno1").Value, Mytable4104("batchno").Value, dblQnty, 3)

                    Mytable4104.Delete()

                    Mytable4104.MoveNext()
                    If Mytable4104.EOF Then Exit Do
                Loop
            End If
        End If

        ' The item count comes from Text20, and list entry NP-1 supplies row NP. The loop stops at
        ' the first blank product name, so fewer rows than the count can be written.
        Dim intNoOfItem As Integer = Val(FORM4103.Text20.Text)
        userLogProduct = New List(Of userLogModel)

        For NP = 1 To intNoOfItem
            ' N stays -1 unless a matching stock batch is found below, and it is stored as the
            ' row's pno2.
            N = -1
            Mytable4104.AddNew()
            Mytable4104("invno").Value = inInvoiceNo
            FORM4103.List1.SelectedIndex = NP - 1
            FORM4103.List2.SelectedIndex = NP - 1
            FORM4103.List3.SelectedIndex = NP - 1
            FORM4103.List4.SelectedIndex = NP - 1
            FORM4103.List5.SelectedIndex = NP - 1
            FORM4103.List6.SelectedIndex = NP - 1
            FORM4103.List7.SelectedIndex = NP - 1
            FORM4103.List8.SelectedIndex = NP - 1
            FORM4103.List9.SelectedIndex = NP - 1
            FORM4103.List10.SelectedIndex = NP - 1
            FORM4103.List13.SelectedIndex = NP - 1
            FORM4103.List11.SelectedIndex = NP - 1
            FORM4103.List12.SelectedIndex = NP - 1
            FORM4103.List15.SelectedIndex = NP - 1
            FORM4103.List16.SelectedIndex = NP - 1
            FORM4103.List17.SelectedIndex = NP - 1
            FORM4103.List21.SelectedIndex = NP - 1 'packing

            FORM4103.listposition.SelectedIndex = NP - 1

            ProdName = FORM4103.List1.Text.Trim()

            If ProdName = "" Then
                Exit For
            End If

            ' The product code is held in List1's item data, not in its text.
            m = VB6.Support.GetItemData(FORM4103.List1, NP - 1)
            userLogProduct.Add(New userLogModel(m, FORM4103.List3.Text, DecimalUpto24(FORM4103.List5), Val(FORM4103.List9.Text), "N", FORM4103.listposition.Text))
            Mytable4104("pno1").Value = m
            Mytable4104("freequantity").Value = Val(FORM4103.List2.Text)
            Mytable4104("quantity").Value = Val(FORM4103.List4.Text)
            Mytable4104("amount").Value = Val(FORM4103.List6.Text)
            Mytable4104("rate").Value = DecimalUpto24(FORM4103.List5)
            Mytable4104("discountper").Value = Val(FORM4103.List8.Text)
            Mytable4104("discount").Value = Val(FORM4103.List9.Text)
            Mytable4104("taxper").Value = FORM4103.List10.Text
            Mytable4104("godownname").Value = FORM4103.List13.Text
            Mytable4104("tax").Value = Val(FORM4103.List11.Text)
            Mytable4104("batchtoprint").Value = FORM4103.List12.Text
            If FORM4103.List15.Text = "" Then
                Mytable4104("orgrate").Value = System.DBNull.Value
            Else
                ' A non-empty List15 entry is parsed as a date and stored as text in the general
                ' date format.
                Mytable4104("orgrate").Value = Format(CDate(FORM4103.List15.Text), "")
            End If
            Mytable4104("scheme").Value = FORM4103.List16.Text

            Dim strDate As String = String.Empty
            strDate = FORM4103.List7.Text
            ' A date mask left as only a slash and spaces stores an empty string, an empty entry
            ' stores DBNull, and anything else is parsed as a date.
            If strDate.ToString().Replace(" ", "") = "/" Then
                Mytable4104("expdate").Value = ""
            Else
                If FORM4103.List7.Text = "" Then
                    Mytable4104("expdate").Value = System.DBNull.Value
                Else
                    Mytable4104("expdate").Value = Format(CDate(FORM4103.List7.Text), "")
                End If
            End If
            Mytable4104("batchno").Value = FORM4103.List3.Text
            Mytable4104("mrp").Value = Val(FORM4103.List17.Text)
            Mytable4104("packing").Value = FORM4103.List21.Text
            Mytable4104("ProductPos").Value = FORM4103.listposition.Text

            ' Godown stock is adjusted by quantity plus free quantity with code 2, while the
            ' reversal above uses code 3.
            Call asUpdateGodownStockFromInvoice(Trim(FORM4103.List13.Text), m, Trim(FORM4103.List3.Text), (Val(FORM4103.List4.Text) + Val(FORM4103.List2.Text)), 2)

            ' Every stock row for product m whose batch equals the trimmed List3 text is reduced
            ' by quantity plus free quantity. N takes pno2 from the last such row.
            Mytable2.Seek("=", m)

            cp1 = 0

            If Mytable2.NoMatch = False Then
                Do While Mytable2("pno1").Value = Val(CStr(m))
                    If Mytable2("batchno").Value = FORM4103.List3.Text.Trim Then

                        Mytable2.Edit()
                        Mytable2("quantity").Value = Val(Mytable2("quantity").Value.ToString()) - (Val(FORM4103.List4.Text) + Val(FORM4103.List2.Text))
                        N = Mytable2("pno2").Value
                        Mytable2.Update()
                        cp1 = 1
                    End If
                    Mytable2.MoveNext()
                    If Mytable2.EOF Then Exit Do
                Loop
            End If

            Mytable4104("pno2").Value = N
            Mytable4104.Update()

        Next NP

        ' This commits the header, either the AddNew from mode 201 or the Edit from mode 202,
        ' after all detail rows are written.
        Mytable4103.Update()

        Dim objMUnit As New pmsClsMultiUnit_UC
        ' Multi-unit data is saved with flag 0 when the Accept caption is showing and 1 otherwise,
        ' keyed by the voucher number text from Text5 and the value 3501.
        If FORM4103.Command2.Text = "&Accept" Then
            objMUnit.dmAcceptMultiUnit(FORM4103.dtMUnitrplout, FORM4103.Text5.Text, 0, 3501)
        Else
            objMUnit.dmAcceptMultiUnit(FORM4103.dtMUnitrplout, FORM4103.Text5.Text, 1, 3501)
        End If

        ' These assignments only clear local variables and have no effect on the saved data.
        cp1 = Nothing
        ProdName = Nothing
        K = Nothing
        inProdCode = Nothing
        i = Nothing
        j = Nothing
        m = Nothing
        N = Nothing
        asPartyName = Nothing
        asProdBatch = Nothing
        inInvoiceNo = Nothing
        cp1 = Nothing
        cp2 = Nothing
        K = Nothing
        objMUnit = Nothing

    End Sub

End Module
