Option Strict Off
Option Explicit On
Partial Module ModDos
    ''' <summary>Number of lines in a memo text (line breaks CR LF, CR or LF); 0 for empty text.</summary>
    Public Function NoOfLinesMemo(ByVal MemoText As Object) As Integer
        Dim s As String = Convert.ToString(MemoText)
        If s = "" Then Return 0
        Return Split(s.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf), vbLf).Length
    End Function

    ''' <summary>Puts the lines of MemoText into LineStr from index 1; LineStr is sized by the caller.</summary>
    Public Sub LinesMemo(ByVal MemoText As Object, ByRef LineStr() As String)
        Dim l() As String = Split(Convert.ToString(MemoText).Replace(vbCrLf, vbLf).Replace(vbCr, vbLf), vbLf)
        For i As Integer = 0 To Math.Min(UBound(l), UBound(LineStr) - 1)
            LineStr(i + 1) = l(i)
        Next
    End Sub

    ''' <summary>The product cell in emphasized print (ESC E ... ESC F), which keeps its width.</summary>
    Public Function RG_ProductStyle(ByVal Text As Object) As String
        Return Chr(27) & "E" & Convert.ToString(Text) & Chr(27) & "F"
    End Function

    ''' <summary>
    ''' Line amount for the MRP total column: billed quantity at Rate, less Dis1 percent, plus
    ''' TaxPer percent on the rest. Free quantity and MRP do not enter the amount.
    ''' </summary>
    Public Function TaxCalOnAmtProduct(ByVal Rate1 As Object, ByVal Mrp1 As Object, ByVal Qty1 As Object, ByVal Free1 As Object, ByVal Dis1 As Object, ByVal TaxPer As Object) As Double
        Dim amt As Double = Val(Rate1 & "") * Val(Qty1 & "")
        amt -= amt * Val(Dis1 & "") / 100
        Return amt + amt * Val(TaxPer & "") / 100
    End Function

    ''' <summary>
    ''' Fills NoLines filler lines in file 1 below the product rows, as the invoice does before its
    ''' footer: blank, or with hline and hlinestyle 1 the column bars at the positions of the last
    ''' product row (Pm, mxprntcol, mxprntdat), and again at page2pos when page2 is set. Returns
    ''' the lines written.
    ''' </summary>
    Public Function InsertSpace(ByVal NoLines As Integer, ByRef Pm() As Integer, ByRef mxprntcol() As Integer, ByRef mxprntdat() As String, ByVal Pmax As Integer, ByVal oi As Integer) As Integer
        On Error Resume Next
        Dim bars As Boolean = pms.Mytable900.Fields("hline").Value = True And pms.Mytable900.Fields("hlinestyle").Value = 1
        Dim endpos As Integer
        For eio As Integer = 1 To NoLines
            Sk_ModGlobalForDAO.PrintStyle("")
            For Each off As Integer In If(pms.Mytable900.Fields("page2").Value = True, {0, CInt(pms.Mytable900.Fields("page2pos").Value)}, {0})
                If Not bars Then
                    Print(1, " ")
                    Continue For
                End If
                For ncnt As Integer = 1 To Pmax
                    For hlcd As Integer = 1 To oi
                        If Pm(ncnt) = mxprntcol(hlcd) Then
                            Print(1, TAB(off + Pm(ncnt)), "|")
                            endpos = Pm(ncnt) + Len(mxprntdat(hlcd)) + 1
                            Exit For
                        End If
                    Next
                Next
                Print(1, TAB(off + endpos), "|")
            Next
            Print(1, Chr(27) & "!" & Chr(0) & Chr(27) & "-0")
            InsertSpace += 1
        Next
    End Function

    ' The product columns of an invoice layout, as "enable flag|print column|heading" field names:
    ' first those of distributionparameter, then those of distributionpara. A column without a
    ' heading field gets a blank heading.
    Private Const HeadCols900 As String = "sno|snocol|Snoprint,product|productcol|Productprint,productcode|productcodecol|ProductCodeprint,mfg|mfgcol|mfgprint," &
        "pack|packcol|packingprint,cases|casescol|casesprint,batch|batchcol|batchprint,leakage|leakagecol|leakageprint,expdate|expdatecol|expdateprint," &
        "mfgdate|mfgdatecol|mfgdateprint,qty|qtycol|qtyprint,free|freecol|freeprint,mrp|mrpcol|mrpprint,salerate|saleratecol|salerateprint," &
        "traderate|traderatecol|traderateprint,amountrate|amountratecol|amountrateprint,netsalerate|netsaleratecol|netsalerateprint," &
        "discountrate|discountratecol|discountrateprint,TradeDiscount|TradeDiscountcol|TradeDiscountPrint,discountamount|discountamountcol|discountamountprint," &
        "DiscountRs|DiscountRsCol|DiscountRsPrint,taxrate|taxratecol|taxrateprint,Taxamount|Taxamountcol|Taxamountprint," &
        "netsaleamount|netsaleamountcol|netsaleamountprint,PackInv|PackInvCol|PackInvPrint,PackQty|PackQtyCol|PackQtyPrint," &
        "privatemark|privatemarkcol|privatemarkprint,short|shortcol|shortprint,BatchToPrint|BatchToPrintCol|BatchToPrintName"
    Private Const HeadCols901 As String = "ProductPrintName|ProductPrintNameCol|,Prodgroup|ProdgroupCol|,Rack|RackCol|RackPrintName,Getup|GetupCol|," &
        "MrpTotal|MrpTotalCol|MrpTotalPrint,excise|ExciseCol|ExcisePrint,RplQty|RplQtyCol|RplQtyPrint,TotQty|TotQtyCol|TotQtyPrint,Weight|WtCol|WtPrintName," &
        "InstRate|InstRateCol|InstRatePrint,FreeAmt|FreeAmtCol|FreeAmtPrint,Godown|GodownCol|GodownPrintName,TRateAmount|TRateAmountCol|TRateAmountPrint," &
        "DiscountRsQty|DiscountRsQtyCol|DiscountRsQtyPrint,DisForNet|DisForNetCol|DisForNetPrint,TradeDisAmt|TradeDisAmtCol|TradeDisAmtPrintName," &
        "Composition|CompositionCol|CompositionPrintName,dispertot|dispertotCol|dispertotPrintName,exptoprint|exptoprintcol|exptoprintname," &
        "MarginAmt|MarginAmtCol|MarginAmtPrintName,TotMarginAmt|TotMarginAmtCol|TotMarginAmtPrintName,DSize|DSizeCol|,ProdComp|ProdCompCol|ProdCompPrintName," &
        "PRODUCT_HSN|PRODUCT_HSN_COL|PRODUCT_HSN_PRINTNAME,salesman|salesmanCol|salesmanPrintName,CaseRate|CaseRateCol|CaseRatePrintName," &
        "PieceQty|PieceQtyCol|PieceQtyPrintName,CGST_TAX|CGST_TAX_COL|,CGST_TAXPER|CGST_TAXPER_COL|,SGST_TAX|SGST_TAX_COL|,SGST_TAXPER|SGST_TAXPER_COL|," &
        "IGST_TAX|IGST_TAX_COL|,IGST_TAXPER|IGST_TAXPER_COL|,CESS_TAX|CESS_TAX_COL|,CESS_TAXPER|CESS_TAXPER_COL|,TAXABLE_AMT|TAXABLE_AMT_COL|," &
        "DIS3_AMT|DIS3_AMT_COL|,DIS3_PER|DIS3_PER_COL|,DIS4_AMT|DIS4_AMT_COL|,DIS4_PER|DIS4_PER_COL|,SPECIFICCESS_TAX|SPECIFICCESS_TAX_COL|," &
        "SPECIFICCESS_PER|SPECIFICCESS_COL|"

    Private Function HeadField(ByVal Rs As ADODB.Recordset, ByVal Name As String) As Object
        If Name = "" OrElse Rs Is Nothing OrElse Rs.State <> 1 OrElse Rs.EOF Then Return Nothing
        Try
            Return Rs.Fields(Name).Value
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ' Fills Tabs and tval from index 1 with the print column and heading of each enabled column of
    ' the layout in R900/R901, sorted by column; returns how many were filled. With BoldStyle 1
    ' the product heading is emphasized like the product cells.
    Private Function FillColumnHeads(ByVal R900 As ADODB.Recordset, ByVal R901 As ADODB.Recordset, ByRef Tabs() As Integer, ByRef tval() As String, ByVal BoldStyle As Integer) As Integer
        Dim n As Integer = 0
        For Each part In {Tuple.Create(R900, HeadCols900), Tuple.Create(R901, HeadCols901)}
            For Each entry As String In Split(part.Item2, ",")
                Dim f() As String = Split(entry, "|")
                Dim flag As Object = HeadField(part.Item1, f(0))
                If flag Is Nothing OrElse IsDBNull(flag) OrElse Not CBool(flag) Then Continue For
                If n >= Math.Min(UBound(Tabs), UBound(tval)) Then Exit For
                n += 1
                Tabs(n) = Val(HeadField(part.Item1, f(1)) & "")
                tval(n) = Trim(HeadField(part.Item1, f(2)) & "")
                If tval(n) = "" Then tval(n) = " "
                If BoldStyle = 1 And f(0) = "product" Then tval(n) = RG_ProductStyle(tval(n))
            Next
        Next
        ' Sorted by column so the headings print left to right; equal columns keep their order.
        For j As Integer = 1 To n - 1
            For k As Integer = 1 To n - j
                If Tabs(k) > Tabs(k + 1) Then
                    Dim t As Integer = Tabs(k) : Tabs(k) = Tabs(k + 1) : Tabs(k + 1) = t
                    Dim h As String = tval(k) : tval(k) = tval(k + 1) : tval(k + 1) = h
                End If
            Next
        Next
        Return n
    End Function

    ''' <summary>Product column headings of the layout just opened in Mytable900_ad and Mytable901_ad.</summary>
    Public Function ProdColumnHeader(ByRef Tabs() As Integer, ByRef tval() As String, ByVal BoldStyle As Integer) As Integer
        Return FillColumnHeads(Mytable900_ad, Mytable901_ad, Tabs, tval, BoldStyle)
    End Function

    Private Function OpenLayout(ByVal Tbl As String, ByVal RecordName As String) As ADODB.Recordset
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = G_Con
        cmd.CommandText = "select * from " & Tbl & " where recordname = ?"
        cmd.Parameters.Append(cmd.CreateParameter("r", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, RecordName))
        Return cmd.Execute()
    End Function

    ''' <summary>Product column headings of the layout named RecordName.</summary>
    Public Function ProdColumnHeaderCustom(ByRef Tabs() As Integer, ByRef tval() As String, ByVal RecordName As String) As Integer
        Dim r900 As ADODB.Recordset = OpenLayout("distributionparameter", RecordName)
        Dim r901 As ADODB.Recordset = OpenLayout("distributionpara", RecordName)
        ProdColumnHeaderCustom = FillColumnHeads(r900, r901, Tabs, tval, 0)
        r900.Close()
        r901.Close()
    End Function

    ' The arrays as the element type FooterDosGeneralCustom_Extra takes; anything else gives one
    ' empty slot.
    Private Function ArrOf(Of T)(ByVal a As Object) As T()
        Dim src As Array = TryCast(a, Array)
        If src Is Nothing Then Return New T(0) {}
        Dim r(src.Length - 1) As T
        For i As Integer = 0 To src.Length - 1
            r(i) = CType(Microsoft.VisualBasic.CompilerServices.Conversions.ChangeType(src.GetValue(i), GetType(T)), T)
        Next
        Return r
    End Function

    ''' <summary>
    ''' Custom footer of the current layout (pms.Mytable900.footerline), printed by
    ''' FooterDosGeneralCustom_Extra: Arr, Arr2 and Arr3 are the tax accounts, taxable amounts and
    ''' tax amounts by slot, DisArr to DisArr3 the discount percents, bases and amounts for slots 1
    ''' to Dispop. Returns the lines printed. LineNo, Reserved and DocType are not used by it.
    ''' </summary>
    Public Function FooterDosGeneralCustom(ByVal Arr As Object, ByVal Arr2 As Object, ByVal Arr3 As Object, ByVal InvNo As String, ByVal DisArr As Object, ByVal DisArr2 As Object, ByVal DisArr3 As Object,
                                           ByVal Dispop As Object, ByVal SchDisc As Object, ByVal TradeDisc As Object, ByVal MyTempSale As ADODB.Recordset,
                                           ByVal LineNo As Object, ByVal Reserved As Object, ByVal DocType As Object) As Object
        Return FooterDosGeneralCustom_Extra(ArrOf(Of String)(Arr), ArrOf(Of Double)(Arr2), ArrOf(Of Double)(Arr3), InvNo, ArrOf(Of Single)(DisArr), ArrOf(Of Single)(DisArr2), ArrOf(Of Single)(DisArr3),
                                            Val(Dispop & ""), Val(SchDisc & ""), Val(TradeDisc & ""), MyTempSale, pms.Mytable900)
    End Function

    ''' <summary>
    ''' Prints to file 1 the party's unpaid sale invoices (gross above paid), three to a line as
    ''' "invoice date balance", then their total. Returns the lines printed; 0 when nothing is due.
    ''' </summary>
    Public Function SaleOutstandingPartyPrint4444(ByVal Pcode As Object) As Integer
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = G_Con
        cmd.CommandText = "select invno, invdate, gross - iif(isnull(paid),0,paid) as bal from sale where pcode = ? and gross - iif(isnull(paid),0,paid) > 0 order by invdate, invno"
        cmd.Parameters.Append(cmd.CreateParameter("p", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, Val(Pcode & "")))
        Dim rs As ADODB.Recordset = cmd.Execute()
        If rs.EOF Then
            rs.Close()
            Return 0
        End If
        Dim lines As Integer = 1, n As Integer = 0
        Dim total As Double = 0
        Print(1, TAB(1), Chr(27) & "!" & Chr(0) & "Outstanding Bills :")
        Do While Not rs.EOF
            If n Mod 3 = 0 Then
                PrintLine(1)
                lines += 1
            End If
            Print(1, TAB(1 + (n Mod 3) * 27), LSet(rs.Fields("invno").Value & "", 8) & " " & Format(rs.Fields("invdate").Value, "dd/MM/yy") & RSet(Format(Val(rs.Fields("bal").Value & ""), "0.00"), 9))
            total += Val(rs.Fields("bal").Value & "")
            n += 1
            rs.MoveNext()
        Loop
        rs.Close()
        PrintLine(1)
        PrintLine(1, TAB(1), "Total Outstanding : " & Format(total, "########0.00"))
        Return lines + 1
    End Function
End Module
