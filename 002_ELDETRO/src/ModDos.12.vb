' Computes totals over the detail lines of one invoice, mostly for free quantities, from a
' recordset positioned on that invoice's header row, using only its invno. Every function queries
' its detail lines through the shared connection G_Con, walks them in a loop, adds up a Double and
' returns that total as a two-decimal string inside an Object. The tax total also opens a taxplan
' recordset for each detail line and applies the plan's rows in orderby sequence, carrying running
' amounts from one plan row into the next. The trade-rate totals look up a stock row for each
' line. All functions run under On Error Resume Next, so a failing statement is skipped rather
' than raised.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Management
Partial Module ModDos

    ''' <summary>
    ''' Sums, over every saledetail line of the invoice, the tax that the line's tax plan charges on
    ''' its free quantity, and returns it formatted with two decimals. Each line's taxper value
    ''' names a taxplan, and that plan's rows are applied in orderby order, so later rows may be
    ''' computed on tax built up by earlier rows of the same line.
    ''' </summary>
    Function SaleOnAmtTotalTaxFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim InvNo As Object
        Dim MQty As Object
        Dim MMRP As Object
        Dim MOrgMRP As Object
        Dim MFreeQty As Object
        Dim MTax As Object
        Dim Tax As Double
        Dim Disc As Object
        Dim Rt As Object
        Dim Amount As Object
        Dim BM As Object
        Dim AM As Object
        Dim BR As Object
        Dim RTax As Object
        Dim TrAddCess As Object
        Dim PercOnAmt As Object
        Dim AX As Object
        Dim AXBefore As Object
        Dim AXminusamt As Object
        Dim AXPerQty As Object
        Dim DiscAmt As Object
        Dim AddAmt As Object
        Dim ReimTax As Object
        Dim Surchar As Object
        Dim PM As Object
        Dim PR As Object
        Dim RF As Object
        Dim RF1 As Object
        Dim DrTax As Double
        Dim TrTaxPerOnRate As Object
        Dim TrPerOnRate As Object
        Dim TrAddOnRate As Object
        Dim TrTaxOn As Object
        Dim TrReimbursable As Object
        Dim RsEgCalCtl As New ADODB.Recordset
        Dim RsTrTaxPer As New ADODB.Recordset
        Dim SNo As String = String.Empty

        InvNo = MyTempSale.Fields("invno").Value
        ' Lines are read in recpos order, and doubling apostrophes keeps the invoice number inside
        ' the quoted SQL literal.
        RsEgCalCtl.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

        If RsEgCalCtl.RecordCount > 0 Then
            RsEgCalCtl.MoveFirst()
            AX = 0
            Tax = 0
            Do While RsEgCalCtl.EOF = False
                MOrgMRP = 0

                ' A nonzero orgmrp takes precedence over mrp as the MRP used by the MRP-based plan
                ' rows below.
                MOrgMRP = RsEgCalCtl.Fields("orgmrp").Value
                If MOrgMRP <> 0 Then
                    MMRP = MOrgMRP
                Else
                    MMRP = RsEgCalCtl.Fields("mrp").Value
                End If

                MQty = RsEgCalCtl.Fields("quantity").Value
                MFreeQty = RsEgCalCtl.Fields("freequantity").Value
                MTax = RsEgCalCtl.Fields("taxper").Value
                Disc = RsEgCalCtl.Fields("discountper").Value
                Rt = RsEgCalCtl.Fields("rate").Value

                ' Per-line running values are reset here so that tax from one detail line does not
                ' flow into the next. PM collects the line's tax from earlier plan rows, AM and
                ' RTax carry running tax and surcharge figures, and AXBefore captures the first
                ' accumulated tax.
                tt = 0
                RF1 = 0
                BM = Amount
                tt = BM
                AM = 0
                RTax = 0
                DrTax = 0
                AXminusamt = 0
                AXBefore = 0
                PM = 0

                ' The line's taxper value is the taxname key for the plan lookup. The same
                ' recordset object is reused for every line, so it is closed first if it is still
                ' open (State 1).
                SNo = MTax
                If RsTrTaxPer.State = 1 Then RsTrTaxPer.Close()
                RsTrTaxPer.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(SNo)), "'", "''") & "') order by orderby asc", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                PR = 0
                If RsTrTaxPer.RecordCount > 0 Then
                    RsTrTaxPer.MoveFirst()
                Else
                End If
                ' When the taxname matches no plan, EOF is already true, so this line adds no tax.
                Do While RsTrTaxPer.EOF = False
                    TrTaxPerOnRate = RsTrTaxPer.Fields("taxsur").Value
                    TrPerOnRate = RsTrTaxPer.Fields("afterbefore").Value
                    TrAddOnRate = RsTrTaxPer.Fields("taxonrate").Value
                    TrTaxOn = RsTrTaxPer.Fields("taxonfree").Value
                    TrReimbursable = RsTrTaxPer.Fields("calculateon").Value
                    PercOnAmt = RsTrTaxPer.Fields("LessPerOnAmt").Value
                    ' taxonrate picks the base: 1 is rate times free quantity, 2 is MRP times free
                    ' quantity, and 3 is MRP with the plan row's percent backed out, times free
                    ' quantity. When taxonfree is False the base is zero, so that plan row puts no
                    ' tax on free goods.
                    If TrAddOnRate = 1 Then

                        'For Tax On Rate ------------------------------
                        If TrTaxOn = False Then
                            Amount = 0
                            BR = 0
                        Else
                            Amount = (Rt * MFreeQty)
                            BR = (Rt * MFreeQty)
                        End If
                        ' TrAddCess is the deduction for rate-based rows: a fixed DiscAmt when it
                        ' is positive, otherwise discountper applied to the rate base, plus any
                        ' AddAmt. Example: rate 50, free quantity 2 and discount 10 give a base of
                        ' 100 and a deduction of 10.
                        If DiscAmt > 0 Then
                            TrAddCess = DiscAmt
                        Else
                            TrAddCess = (BR * Disc) / 100
                        End If
                        If AddAmt > 0 Then
                            TrAddCess = TrAddCess + AddAmt
                        End If
                    Else
                        If TrAddOnRate = 2 Then
                            'For Tax On MRP  ------------------------------
                            If TrTaxOn = False Then
                                Amount = 0
                            Else
                                Amount = (MMRP * MFreeQty)
                            End If
                            TrAddCess = 0
                        Else
                            If TrAddOnRate = 3 Then
                                'For Tax On WithOut T ------------------------------
                                If TrTaxOn = False Then
                                    Amount = 0
                                Else
                                    ' Example: MRP 105 and percent 5 give 100/105 × 105 = 100 per
                                    ' free unit, so tax is charged on the price before tax.
                                    Amount = ((100 / (100 + Val(RsTrTaxPer.Fields("percent").Value))) * MMRP) * MFreeQty
                                End If
                                TrAddCess = 0
                            End If
                        End If
                    End If

                    'For Tax Calculate On  Rate ------------------------------ 
                    If TrReimbursable = 2 Then
                        Amount = Amount
                    Else

                        Amount = Amount + PM
                    End If
                    'For Less Per On Amount 
                    If PercOnAmt <> 0 Then
                        ' LessPerOnAmt lowers the base by a percentage, e.g. 10 turns 200 into
                        ' 180.
                        Amount = Amount - (Amount * PercOnAmt) / 100
                    End If
                    If AXPerQty <> 0 Then
                        Amount = Amount + (AXPerQty * MQty)
                    End If
                    If less > 0 Then
                        TrAddCess = TrAddCess - (TrAddCess * less) / 100
                    End If

                    BM = Amount
                    tt = BM
                    ' Only plan rows whose percent reads as non-negative through Val contribute
                    ' tax.
                    If Val(RsTrTaxPer.Fields("percent").Value) >= 0 Then

                        ' For taxsur 2 the row is taxed on earlier tax rather than on the goods:
                        ' on the first accumulated tax (AXBefore) when calculateon is 2, otherwise
                        ' on the running AM.
                        If RsTrTaxPer.Fields("taxsur").Value = 2 Then
                            'if Tax is on surcharge 
                            If TrReimbursable = 2 Then
                                tt = AXBefore
                            Else
                                tt = AM
                            End If
                        End If
                        'Tax Calculate on RTax or RF 
                        If RsTrTaxPer.Fields("afterbefore").Value = 1 Then
                            RF = tt - TrAddCess
                        Else
                            RF = tt
                        End If

                        'taxable amt or first amount ka sar calculatetax 
                        If RsTrTaxPer.Fields("afterbefore").Value = 1 Then
                            ' taxsur 3 rows act as a surcharge: the amount goes into Surchar and
                            ' RTax and is taken off BM, instead of being added to PM.
                            If RsTrTaxPer.Fields("taxsur").Value = 3 Then
                                RTax = AM - RTax + ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100
                                Surchar = Surchar + ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100
                                BM = BM - ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100
                            Else
                                ' Other rows set DrTax to this row's tax and add it to both PM and
                                ' BM, so the plan's following rows can build on it.
                                AM = AM - RTax + ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100
                                PM = PM + ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100
                                DrTax = ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100
                                BM = BM + ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100

                            End If
                        Else
                            If RsTrTaxPer.Fields("taxsur").Value = 3 Then
                                RTax = AM - RTax + ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100
                                Surchar = Surchar + ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100
                                BM = BM - ((tt - TrAddCess) * RsTrTaxPer.Fields("percent").Value) / 100
                            Else
                                AM = AM - RTax + ((tt) * RsTrTaxPer.Fields("percent").Value) / 100
                                PM = PM + ((tt) * RsTrTaxPer.Fields("percent").Value) / 100
                                DrTax = ((tt) * RsTrTaxPer.Fields("percent").Value) / 100
                                BM = BM + ((tt) * RsTrTaxPer.Fields("percent").Value) / 100
                            End If
                        End If
                        ' AXBefore takes the accumulated tax after the first row that leaves PM
                        ' nonzero, and then stays fixed for later taxsur 2 rows of the same line.
                        If AXBefore = 0 Then AXBefore = PM
                        If RsTrTaxPer.Fields("taxsur").Value = 1 Then
                            tt = BM
                        Else
                            If RsTrTaxPer.Fields("taxsur").Value = 3 Then
                                tt = BM
                            End If
                        End If


                        ' Each row's tax is rounded to two decimals through Format before it is
                        ' added, so the total is a sum of rounded parts; e.g. 4.456 adds 4.46.
                        Tax = Tax + VB.Format(DrTax, "########0.00")
                        'reimbursible minor
                        If RsTrTaxPer.Fields("reimbursable").Value = True Then
                            ReimTax = ReimTax + DrTax
                        End If
                    End If

                    RsTrTaxPer.MoveNext()
                    AXminusamt = DrTax
                Loop
                RsEgCalCtl.MoveNext()

            Loop

        End If
        ' An invoice with no detail lines returns 0.00.
        SaleOnAmtTotalTaxFree = VB.Format(Tax, "###########0.00")
    End Function

    ''' <summary>
    ''' Totals MRP times free quantity over the invoice's saledetail lines; e.g. MRP 12.5 with 4
    ''' free units adds 50 and is returned as "50.00".
    ''' </summary>
    Function SaleMrpTotalFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next

        Dim InvNo As Object
        Dim MacNoRS As New ADODB.Recordset
        InvNo = MyTempSale.Fields("invno").Value
        MacNoRS.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

        Dim Amount As Double = 0
        If MacNoRS.RecordCount > 0 Then
            MacNoRS.MoveFirst()

            Do While MacNoRS.EOF = False

                ' If this product raises an error, On Error Resume Next skips the statement, so
                ' that line leaves the total unchanged.
                Amount = Amount + (MacNoRS.Fields("mrp").Value * MacNoRS.Fields("freequantity").Value)

                MacNoRS.MoveNext()
            Loop
        End If
        Dim M As Object
        M = VB.Format(Amount, "######0.00")
        Dim K As Object
        K = M
        SaleMrpTotalFree = K

    End Function

    ''' <summary>
    ''' Walks the lines the same way as SaleMrpTotalFree but counts paid plus free units, so MRP 10
    ''' with quantity 3 and 1 free unit adds 40.
    ''' </summary>
    Function SaleMrpTotalWithFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next

        Dim InvNo As Object
        Dim MacNoRS As New ADODB.Recordset
        InvNo = MyTempSale.Fields("invno").Value
        MacNoRS.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)

        Dim Amount As Double = 0
        If MacNoRS.RecordCount > 0 Then
            MacNoRS.MoveFirst()

            Do While MacNoRS.EOF = False

                Amount = Amount + (MacNoRS.Fields("mrp").Value * (MacNoRS.Fields("quantity").Value + MacNoRS.Fields("freequantity").Value))

                MacNoRS.MoveNext()
            Loop
        End If
        Dim M As Object
        M = VB.Format(Amount, "######0.00")
        Dim K As Object
        K = M
        SaleMrpTotalWithFree = K

    End Function

    ''' <summary>
    ''' Values the invoice's free units at trade rate: for each saledetail line, the stock row that
    ''' matches both pno1 and batchno supplies traderate, which is multiplied by freequantity.
    ''' </summary>
    Function SalePrintTRateTotalFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim InvNo As Object
        Dim DetRS As New ADODB.Recordset
        Dim ReadPurRs As New ADODB.Recordset
        InvNo = MyTempSale.Fields("invno").Value
        DetRS.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
        Dim rates As Double = 0
        If DetRS.RecordCount > 0 Then
            DetRS.MoveFirst()

            Do While DetRS.EOF = False

                If ReadPurRs.State = 1 Then ReadPurRs.Close()
                ' pno1 is placed in the query as a number through Str, and LTrim removes the
                ' leading space that Str adds for positive values.
                ReadPurRs.Open("select stock.traderate from stock where pno1=" & LTrim(VB.Str(DetRS.Fields("pno1").Value)) & " and batchno ='" & Replace(DetRS.Fields("batchno").Value & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                ' A line with no matching stock row adds nothing to the total.
                If ReadPurRs.RecordCount > 0 Then
                    rates = rates + (ReadPurRs.Fields("traderate").Value * DetRS.Fields("freequantity").Value)
                End If
                DetRS.MoveNext()
            Loop
        End If

        Dim str1 As String = String.Empty
        ' RSet right-aligns the figure in a 10-character field for printing, e.g. 1234.5 becomes "
        ' 1234.50". A longer figure keeps only its leftmost 10 characters.
        str1 = VB.RSet(VB.Format(rates, "######0.00"), 10)
        Dim cvar As Object
        cvar = str1
        SalePrintTRateTotalFree = cvar
    End Function

    ''' <summary>
    ''' Packing-slip counterpart that values the paid quantity at trade rate. packdetail lines are
    ''' read in no set order, which does not change the sum.
    ''' </summary>
    Function PackingSlipPrintTRateTotal(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim InvNo As Object
        Dim DetRS As New ADODB.Recordset
        Dim ReadPurRs As New ADODB.Recordset
        Dim rates As Double = 0
        InvNo = MyTempSale.Fields("invno").Value
        DetRS.Open("select packdetail.* from packdetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
        If DetRS.RecordCount > 0 Then
            DetRS.MoveFirst()
            rates = 0
            Do While DetRS.EOF = False

                If ReadPurRs.State = 1 Then ReadPurRs.Close()
                ReadPurRs.Open("select stock.traderate from stock where pno1=" & LTrim(VB.Str(DetRS.Fields("pno1").Value)) & " and batchno ='" & Replace(DetRS.Fields("batchno").Value & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                If ReadPurRs.RecordCount > 0 Then
                    rates = rates + (ReadPurRs.Fields("traderate").Value * DetRS.Fields("quantity").Value)
                End If
                DetRS.MoveNext()
            Loop
        End If

        Dim str1 As String = String.Empty
        str1 = VB.RSet(VB.Format(rates, "######0.00"), 10)
        Dim cvar As Object
        cvar = str1
        PackingSlipPrintTRateTotal = cvar
    End Function

    ''' <summary>
    ''' Same as PackingSlipPrintTRateTotal but multiplies traderate by freequantity, so the two
    ''' together split a slip's trade value into paid and free units.
    ''' </summary>
    Function PackingSlipPrintTRateTotalFree(ByVal MyTempSale As ADODB.Recordset) As Object
        On Error Resume Next
        Dim InvNo As Object
        Dim DetRS As New ADODB.Recordset
        Dim ReadPurRs As New ADODB.Recordset
        Dim rates As Double = 0
        InvNo = MyTempSale.Fields("invno").Value
        DetRS.Open("select packdetail.* from packdetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' ", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
        If DetRS.RecordCount > 0 Then
            DetRS.MoveFirst()
            rates = 0
            Do While DetRS.EOF = False

                If ReadPurRs.State = 1 Then ReadPurRs.Close()
                ReadPurRs.Open("select stock.traderate from stock where pno1=" & LTrim(VB.Str(DetRS.Fields("pno1").Value)) & " and batchno ='" & Replace(DetRS.Fields("batchno").Value & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                If ReadPurRs.RecordCount > 0 Then
                    rates = rates + (ReadPurRs.Fields("traderate").Value * DetRS.Fields("freequantity").Value)
                End If
                DetRS.MoveNext()
            Loop
        End If

        Dim str1 As String = String.Empty
        str1 = VB.RSet(VB.Format(rates, "######0.00"), 10)
        Dim cvar As Object
        cvar = str1
        PackingSlipPrintTRateTotalFree = cvar
    End Function

End Module
