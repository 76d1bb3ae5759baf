' Applies a cash discount percentage to every detail line of one quotation and recalculates each
' line's tax from its tax plan. CashDisAfterBillQ reads the percentage and invoice number from the
' passed form, walks the quotationdetail rows in recpos order, and for each row runs through the
' taxplan rows matching that row's taxper in orderby order. It writes the line's discount and tax
' back to the row, then stores the summed discount, the summed tax and a new gross on the
' quotation master row. Because of On Error Resume Next, any failing statement is skipped and
' execution carries on.
Imports ADODB
Imports PmsEssReportNet4v2.pmsEssGbNetAll
Imports pmsCommonNet4v2.pmsCommon
Imports ELDETRO.Pms


Partial Module Module777
    ''' <summary>
    ''' When True, the line discount keeps full precision. When False, it is rounded through a
    ''' format string before use.
    ''' </summary>
    Public QuotStopOnDiscount As Boolean
    Public multiDiscountquot As Integer


    Public pmsessgballQuotation As New pmsEssGbNetAll 'Quotation
    Public pmsFrmTaxDetail_QUOT As New pmsFrmTaxDetails

    ''' <summary>
    ''' Form33 is late-bound, so it must expose Text32 (the discount percentage) and Combo5 (the
    ''' invoice number). The database work runs only after the user answers Yes.
    ''' </summary>
    Public Sub CashDisAfterBillQ(ByVal Form33 As Object)
        On Error Resume Next
        Dim CashDis As Double
        Dim Frieght As Double
        Dim ValueBeforeTax As Double
        Dim ValueBeforeTax1 As Double
        Dim Amount As Double
        Dim Disc As Double
        Dim CalcValue As Double
        Dim InvNo As String = String.Empty
        Dim V As Double, Rv As Double
        Dim W As Double
        Dim TaxPer As String = String.Empty
        Dim CashDisPer As Double
        Dim CashDisRs As Double
        Dim TotAmount As Double
        Dim ActTot As Double
        Dim PrdDisc As Double
        Dim PrdTax As Double
        Dim rsMaster As New Recordset
        Dim rsTrnx As New Recordset
        Dim RsTaxplan As New Recordset
        Dim Msg As String = String.Empty
        Dim Style As MsgBoxStyle

        Style = vbQuestion + vbYesNo
        Msg = Space(4) & "Are You Sure To Change Discount Structure ?"
        Dim Response As MsgBoxResult

        Response = MsgBox(Msg, Style)
        PrdDisc = 0
        PrdTax = 0
        If Response = MsgBoxResult.Yes Then
            CashDisPer = Val(Form33.Text32.Text)
            TotAmount = 100
            If Not CashDisPer = 0 Then
                CashDisRs = (CashDisPer / 100) * TotAmount
            End If
            ActTot = CashDisRs
            InvNo = Form33.Combo5.Text.ToString.Trim
            Dim sSql As String = String.Empty
            ' Doubling single quotes keeps the invoice number inside the SQL string literal.
            sSql = "select quotation.* from  quotation where invno='" & InvNo.Trim.Replace("'", "''") & "'"
            rsMaster.Open(sSql, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            sSql = "select quotationdetail.* from  quotationdetail where invno='" & InvNo.Trim.Replace("'", "''") & "' order by recpos"
            rsTrnx.Open(sSql, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rsTrnx.RecordCount > 0 Then
                rsTrnx.MoveFirst()
                Do While Not rsTrnx.EOF
                    CalcValue = 0
                    V = 0 : Rv = 0
                    W = 0
                    TaxPer = rsTrnx.Fields("taxper").Value
                    Disc = rsTrnx.Fields("discount").Value

                    sSql = "select taxplan.* from  taxplan where (taxname ='" & TaxPer.Trim.Replace("'", "''") & "') order by orderby"
                    ' The recordset is reused for each detail row, so it must be closed before it
                    ' can be opened again.
                    If RsTaxplan.State <> ObjectStateEnum.adStateClosed Then
                        RsTaxplan.Close()
                    End If
                    RsTaxplan.Open(sSql, G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
                    If RsTaxplan.RecordCount > 0 Then
                        RsTaxplan.MoveFirst()
                    End If
                    Amount = rsTrnx.Fields("amount").Value
                    If QuotStopOnDiscount = True Then
                        ' Example: amount 1000 at 10% gives a discount of 100.
                        Disc = (Amount * CashDisPer / 100)
                    Else
                        ' The pattern keeps 2 to 5 decimals, so 333.333333 becomes 333.33333.
                        Disc = Format((Amount * CashDisPer / 100), "########0.00###")
                    End If
                    ' The discount rounded to 2 decimals is the figure subtracted from tax bases
                    ' below, while Disc itself is what gets stored.
                    CalcValue = Format(Disc, "########0.00")
                    ValueBeforeTax1 = Amount
                    Dim Cess2 As Double
                    Do While Not RsTaxplan.EOF
                        ' Taxsur 2 taxes the tax accumulated so far in V instead of the running
                        ' amount.
                        If RsTaxplan.Fields("Taxsur").Value = 2 Then
                            ValueBeforeTax1 = V
                        End If
                        ' Afterbefore 1 computes the tax on the base after the discount has been
                        ' taken off.
                        If RsTaxplan.Fields("Afterbefore").Value = 1 Then
                            ValueBeforeTax = ValueBeforeTax1 - CalcValue
                        Else
                            ValueBeforeTax = ValueBeforeTax1
                        End If
                        If RsTaxplan.Fields("Afterbefore").Value = 1 Then
                            ' Taxsur 3 entries are subtracted from Amount and left out of W. They
                            ' are always computed on the discounted base, whichever Afterbefore
                            ' value is set.
                            If RsTaxplan.Fields("taxsur").Value = 3 Then
                                Rv = Rv + ((V - Rv) + ((((ValueBeforeTax1 - CalcValue) * RsTaxplan.Fields("percent").Value) / 100)))

                                Cess2 = Cess2 + (((ValueBeforeTax1 - CalcValue) * RsTaxplan.Fields("percent").Value) / 100)
                                Amount = Amount - (((ValueBeforeTax1 - CalcValue) * RsTaxplan.Fields("percent").Value) / 100)
                            Else
                                ' Example: amount 1000, discount 100, 5%, Afterbefore 1: the tax
                                ' is 45, so W becomes 45 and Amount 1045.
                                V = V + ((V - Rv) + ((((ValueBeforeTax1 - CalcValue) * RsTaxplan.Fields("percent").Value) / 100)))

                                W = W + (((ValueBeforeTax1 - CalcValue) * RsTaxplan.Fields("percent").Value) / 100)
                                Amount = Amount + (((ValueBeforeTax1 - CalcValue) * RsTaxplan.Fields("percent").Value) / 100)
                            End If
                        Else
                            If RsTaxplan.Fields("taxsur").Value = 3 Then
                                Rv = Rv + ((V - Rv) + ((((ValueBeforeTax1 - CalcValue) * RsTaxplan.Fields("percent").Value) / 100)))
                                Cess2 = Cess2 + (((ValueBeforeTax1 - CalcValue) * RsTaxplan.Fields("percent").Value) / 100)
                                Amount = Amount - (((ValueBeforeTax1 - CalcValue) * RsTaxplan.Fields("percent").Value) / 100)
                            Else
                                V = V + ((V - Rv) + ((((ValueBeforeTax1) * RsTaxplan.Fields("percent").Value) / 100)))
                                W = W + (((ValueBeforeTax1) * RsTaxplan.Fields("percent").Value) / 100)
                                Amount = Amount + (((ValueBeforeTax1) * RsTaxplan.Fields("percent").Value) / 100)
                            End If
                        End If
                        ' Taxsur 1 and 3 make the next tax plan row compound on the amount after
                        ' this one. Any other value leaves the base unchanged.
                        If RsTaxplan.Fields("Taxsur").Value = 1 Then
                            ValueBeforeTax1 = Amount
                        Else
                            If RsTaxplan.Fields("Taxsur").Value = 3 Then
                                ValueBeforeTax1 = Amount

                            End If
                        End If

                        RsTaxplan.MoveNext()
                    Loop

                    ' Only W is stored as the line tax. Taxsur 3 amounts are not included.
                    rsTrnx.Fields("tax").Value = Format(W, "########0.00")
                    rsTrnx.Fields("discount").Value = Format(Disc, "########0.00")
                    rsTrnx.Fields("discountper").Value = Format(CashDisPer, "########0.00###")
                    PrdDisc = PrdDisc + Disc
                    PrdTax = PrdTax + W
                    rsTrnx.Update()

                    rsTrnx.MoveNext()
                Loop
            End If

            TotAmount = rsMaster.Fields("total").Value
            Frieght = rsMaster.Fields("frieght").Value
            CashDis = rsMaster.Fields("cashdiscount").Value

            rsMaster.Fields("prodwisediscount").Value = Format(PrdDisc, "########0.00")
            rsMaster.Fields("prodwisetax").Value = Format(PrdTax, "########0.00")
            ' Example: total 1000, line discounts 100, line tax 45, cash discount 0, freight 20
            ' gives a gross of 965.
            rsMaster.Fields("gross").Value = Format(TotAmount - PrdDisc + PrdTax - CashDis + Frieght, "########0.00")
            rsMaster.Update()
        End If
        ' This prompt appears whether the user answered Yes or No.
        MsgBox("Please Enter & Select Bill No.")
        Form33.Combo5.Focus()
        Form33.Combo5.Text = InvNo

        ' Assigning Nothing resets each Double to 0 and drops the recordset references. It does
        ' not call Close on them.
        CashDis = Nothing

        Frieght = Nothing
        ValueBeforeTax = Nothing
        ValueBeforeTax1 = Nothing
        Amount = Nothing
        Disc = Nothing
        CalcValue = Nothing
        InvNo = Nothing
        V = Nothing
        Rv = Nothing
        W = Nothing
        TaxPer = Nothing
        rsMaster = Nothing
        rsTrnx = Nothing
        RsTaxplan = Nothing
        Msg = Nothing
        Style = Nothing
        Response = Nothing
        CashDisPer = Nothing
        CashDisRs = Nothing
        ActTot = Nothing
        PrdDisc = Nothing
        PrdTax = Nothing

        TotAmount = Nothing
    End Sub

End Module
