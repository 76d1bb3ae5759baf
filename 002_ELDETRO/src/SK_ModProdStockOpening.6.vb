' Works out per-unit net purchase rates for stock-opening entries and places an edit box over a
' cell of a product grid. Sk_GetProdStockOpNetRatePmsw reads the product's purchase tax through
' G_Con. It normalises the scheme text with rKSchemeCheck, then applies the scheme, the discount
' and TaxCal's tax, and spreads the total over billed plus free units. STockNetRate does the same
' sum with a tax string from the caller and excise folded in. Every routine uses On Error Resume
' Next, so a failing statement is skipped and execution carries on.
Imports ADODB
Imports PMSWNET.pms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module SK_ModProdStockOpening
    ''' <summary>
    ''' Returns 0 when the purchase rate is zero, when the computed rate is not positive, or when an
    ''' error stops it before the end. It also overwrites the caller's P_Tax with the product's
    ''' stored purchase tax, and that value is what TaxCal receives.
    ''' </summary>
    Public Function Sk_GetProdStockOpNetRatePmsw(ByRef P_PRATE As Double, ByRef P_Mrp As Double, ByRef P_Tax As String, ByRef P_DIS As Double, ByRef P_Qty As Double, ByRef P_FQty As Double, ByRef P_Scheme As String, ByRef P_Pno As Long) As Double
        On Error Resume Next
        Sk_GetProdStockOpNetRatePmsw = 0
        Dim ParScheme As String = String.Empty
        Dim FreeQty As Double, BilledQty As Double
        Dim ActualQty As Double, ActualFreeQty As Double, GroupQty As Double
        Dim DisAmt As Double, NetSchemeAmt As Double
        Dim ActPos As Integer, StrLen As Integer
        Dim NetRate As Double, AP_Prate As Double, GrossAmount As Double, ActualDisCountPer As Double
        Dim PPNO As Integer
        Dim PurchaseTaxPer As String = String.Empty, ProductTaxQuery As String = String.Empty
        Dim ProdRs As New ADODB.Recordset
        PPNO = Val(P_Pno)

        If ProdRs.State = ADODB.ObjectStateEnum.adStateOpen Then
            If ProdRs IsNot Nothing Then ProdRs.Close()
        End If
        ProductTaxQuery = "Select purchasetax from Product where pno1=" & PPNO & ""
        ProdRs.Open(ProductTaxQuery, G_Con, ADODB.CursorTypeEnum.adOpenDynamic)
        ' If no product row matches, PurchaseTaxPer stays empty, so P_Tax is cleared and tax is
        ' worked out from an empty tax string.
        If ProdRs.EOF = False Then
            If Not IsDBNull(ProdRs.Fields("purchasetax").Value) Then
                PurchaseTaxPer = ProdRs.Fields("purchasetax").Value
            Else
                PurchaseTaxPer = ""
            End If
        End If
        P_Tax = PurchaseTaxPer
        AP_Prate = Val(P_PRATE)
        BilledQty = Val(P_Qty)
        FreeQty = Val(P_FQty)

        ' A zero quantity counts as one unit, so the gross amount and the per-unit rate passed to
        ' TaxCal can still be computed.
        If BilledQty = 0 Then BilledQty = 1
        GrossAmount = AP_Prate * BilledQty

        ' This early exit comes after P_Tax has already been replaced, so the caller still sees
        ' the stored tax even though 0 is returned.
        If Val(AP_Prate) = 0 Then Exit Function
        ParScheme = Trim(P_Scheme)
        ' The scheme is rewritten in place to "a+b", or to empty unless both sides are positive;
        ' the function's return value is not used. For example, "10" has no "+", so it becomes
        ' empty and is treated as no scheme.
        rKSchemeCheck(ParScheme)

        If ParScheme = "" Then
            NetSchemeAmt = AP_Prate * BilledQty
        Else
            If Val(P_Scheme) > 0 Then
                ActPos = InStr(ParScheme, "+")
                StrLen = ParScheme.Trim.Length
                ActualQty = Val(Mid(ParScheme, 1, ActPos - 1))
                ActualFreeQty = Val(Mid(ParScheme, ActPos + 1, StrLen))
                GroupQty = ActualQty + ActualFreeQty
                ' The scheme spreads the paid units' cost over the whole group. For example, rate
                ' 10, scheme "10+2" and quantity 12 give 10*10/12*12 = 100, where 120 would be
                ' charged without the scheme.
                NetSchemeAmt = (ActualQty * AP_Prate / GroupQty) * BilledQty
                ' Gross is scheme-adjusted too, so the per-unit rate given to TaxCal below is the
                ' effective rate, not the list rate.
                GrossAmount = (ActualQty * AP_Prate / GroupQty) * BilledQty
            End If
        End If

        ActualDisCountPer = Val(P_DIS)
        If Not ActualDisCountPer = 0 Then
            ' Formatting rounds the discount to two decimals before it is stored back as a number.
            ' For example, 5% of 100 gives 5.00.
            DisAmt = Format(NetSchemeAmt * ActualDisCountPer / 100, "########0.00")
        Else
            DisAmt = 0
        End If

        Dim ActualTaxAmount As Double = 0, TaxString As String = String.Empty
        ' TaxCal gets the effective per-unit rate, the MRP, the quantities, the discount and the
        ' tax text, with the remaining arguments all zero.
        ActualTaxAmount = TaxCal(GrossAmount / BilledQty, Val(P_Mrp), Val(BilledQty), Val(P_FQty), Val(P_DIS), Trim(P_Tax), 0, 0, 0, 0, 0, 0, 0)


        ' Free units from P_FQty only enlarge the divisor. With the figures above, a 5.00
        ' discount, no tax and no extra free units, the result is (100 - 5) / 12 = 7.9167 before
        ' DecimalUpto24Num.
        NetRate = (NetSchemeAmt + ActualTaxAmount - DisAmt) / (BilledQty + FreeQty)


        If Val(NetRate) > 0 Then Sk_GetProdStockOpNetRatePmsw = DecimalUpto24Num(NetRate)

        NetRate = 0
        DisAmt = 0
        ActualDisCountPer = 0
        GroupQty = 0
        ActualFreeQty = 0
        ActualQty = 0
        StrLen = 0
        ActPos = 0
        NetSchemeAmt = 0
        ParScheme = Nothing
        GrossAmount = 0
        FreeQty = 0
        BilledQty = 0
        AP_Prate = Nothing
        PurchaseTaxPer = Nothing
        ProductTaxQuery = Nothing
        PPNO = 0
        If ProdRs IsNot Nothing Then ProdRs.Close()
        ProdRs = Nothing
    End Function
    ''' <summary>
    ''' The result comes back only through the ByRef target; the return value stays Nothing. Input
    ''' text is split at the first "+", and each side is read with Val into an Integer.
    ''' </summary>
    Public Function rKSchemeCheck(ByRef target As String) As String
        On Error Resume Next
        rKSchemeCheck = Nothing
        Dim Tagetstring As String = String.Empty
        Dim Oldempty As Object = target
        Dim LeftSchemeNo As Integer = 0, RightSchemeNo As Integer = 0
        Tagetstring = target
        If Tagetstring = "" Then
        Else
            Dim ActPos As Integer, StrLen As Integer

            ActPos = InStr(Tagetstring, "+")
            StrLen = Tagetstring.Trim.Length
            ' When there is no "+", Mid gets a length of -1 and raises an error. On Error Resume
            ' Next skips the line, LeftSchemeNo stays 0, and the target is emptied.
            LeftSchemeNo = Val(Mid(Tagetstring, 1, ActPos - 1))
            RightSchemeNo = Val(Mid(Tagetstring, ActPos + 1, StrLen))

            If LeftSchemeNo > 0 And RightSchemeNo > 0 Then
                ' Rebuilding the string removes stray spaces. For example, "10 + 2" becomes
                ' "10+2", while "10+0" fails the check and is cleared.
                target = LeftSchemeNo.ToString.Trim & "+" & RightSchemeNo.ToString.Trim
            Else
                target = ""
            End If
            ActPos = Nothing
            StrLen = Nothing
            Tagetstring = Nothing
            LeftSchemeNo = Nothing
            RightSchemeNo = Nothing
            Oldempty = Nothing
        End If
    End Function


    ''' <summary>
    ''' This works like Sk_GetProdStockOpNetRatePmsw, but the tax string comes from P_Ptax and
    ''' excise is part of the scheme sum. FreeQty stays 0, so the divisor is only the billed
    ''' quantity, and the result is returned even when it is not positive.
    ''' </summary>
    Public Function STockNetRate(ByRef P_PRATE As Double, ByRef P_Tax As String, ByRef P_DIS As Double, ByRef P_EXCISE As Double, ByRef P_Qty As Integer, _
                               ByRef P_Pcs As Integer, ByRef P_Scheme As String, ByRef P_Pno As Long, ByRef P_Mrp As Double, ByRef P_Ptax As String) As Double


        On Error Resume Next

        Dim ParScheme As String = String.Empty
        Dim FreeQty As Double, BilledQty As Double
        Dim ActualQty As Double, ActualFreeQty As Double, GroupQty As Double
        Dim ActualPRate As Double
        Dim DisAmt As Double, NetSchemeAmt As Double
        Dim SelfFree As Double, TaxAmount As Double
        Dim ActPos As Integer, StrLen As Integer
        Dim NetRate As Double, DisCountPer As Double
        Dim AP_Prate As Double, GrossAmount As Double, ActualDisCountPer As Double, ActualMrp As Double, ActualExcise As Double
        Dim PurchaseTaxPer As String = String.Empty
        PurchaseTaxPer = P_Ptax
        ActualPRate = P_PRATE
        ActualDisCountPer = P_DIS
        ActualMrp = P_Mrp
        ActualExcise = P_EXCISE
        AP_Prate = P_PRATE
        FreeQty = 0
        BilledQty = P_Qty
        If BilledQty = 0 Then BilledQty = 1
        GrossAmount = AP_Prate * BilledQty
        ParScheme = P_Scheme
        ' A scheme whose leading number reads as zero, such as "0+5", is treated as no scheme.
        If ParScheme = "" Or Val(ParScheme) = 0 Then
            NetSchemeAmt = AP_Prate * BilledQty
        Else
            If Val(P_Scheme) > 0 Then
                ActPos = InStr(ParScheme, "+")
                StrLen = ParScheme.Trim.Length
                ActualQty = Val(Mid(ParScheme, 1, ActPos - 1))
                ActualFreeQty = Val(Mid(ParScheme, ActPos + 1, StrLen))
                GroupQty = ActualQty + ActualFreeQty
                ' Excise is added before the cost is spread over the group and taken off
                ' afterwards. For example, rate 10, excise 2, scheme "10+2" and quantity 12 give
                ' (10*12/12 - 2) * 12 = 96, with an effective rate of 8.
                NetSchemeAmt = ((ActualQty * (AP_Prate + ActualExcise) / GroupQty) - ActualExcise) * BilledQty
                GrossAmount = (ActualQty * (AP_Prate + ActualExcise) / GroupQty) * BilledQty
                ActualPRate = (ActualQty * (AP_Prate + ActualExcise) / GroupQty) - ActualExcise
            End If
        End If
        DisCountPer = ActualDisCountPer
        If Not DisCountPer = 0 Then
            DisAmt = Format(NetSchemeAmt * DisCountPer / 100, "########0.00")
        Else
            DisAmt = 0
        End If
        Dim ActualTaxAmount As Double = 0, TaxString As String = String.Empty
        TaxAmount = TaxCal(ActualPRate, ActualMrp, BilledQty, SelfFree, ActualDisCountPer, PurchaseTaxPer, ActualExcise, 0, 0, 1, 0, 0, 0)
        NetRate = ((NetSchemeAmt + TaxAmount - DisAmt) / (BilledQty + FreeQty))
        If Not ActualExcise = 0 Then
            ' Excise is added back per unit. In the example, with no discount or tax, 96/12 = 8
            ' becomes 10; with no scheme, a rate of 10 gives 12.
            NetRate = NetRate + Val(ActualExcise)
        End If
        STockNetRate = DecimalUpto24Num(NetRate)

        NetRate = 0
        DisAmt = 0
        DisCountPer = 0
        NetSchemeAmt = 0
        SelfFree = 0
        TaxAmount = 0
        ParScheme = Nothing
        GrossAmount = 0
        BilledQty = 0
        FreeQty = 0
        AP_Prate = Nothing
        PurchaseTaxPer = Nothing
        ActualQty = Nothing
        ActualFreeQty = Nothing
        GroupQty = Nothing
        StrLen = 0
        ActPos = 0
        ActualPRate = Nothing
        TaxString = Nothing
        ActualMrp = Nothing
        ActualExcise = Nothing
        ActualDisCountPer = Nothing

    End Function

    ''' <summary>
    ''' Acts only when the grid has more than one row and the current column is not 13. It then sets
    ''' the colour and length limit for the current column, lays the panel and text box over the
    ''' cell, and focuses the box with the cell's text.
    ''' </summary>
    Public Function RK_SetcursorForProdEdit(ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef P_Nbox As TextBox, ByRef P_Container As Panel)
        On Error Resume Next

        Dim CurrFrmcol As Integer, TopCellRow As Integer, CellLeft As Integer
        Dim CurrFrmrow As Integer
        If P_Tgt.Rows > 1 And Not P_Tgt.Col = 13 Then
            ' A MaxLength of 0 means no length limit, and columns not named below keep that
            ' setting.
            P_Nbox.MaxLength = 0
            P_Nbox.BackColor = ColorTranslator.FromOle(&HC0E0FF)
            P_Container.BackColor = ColorTranslator.FromOle(&HC0E0FF)
            CurrFrmcol = P_Tgt.Col
            CurrFrmrow = P_Tgt.Row
            TopCellRow = CurrFrmrow
            CellLeft = CurrFrmcol
            P_Tgt.Row = TopCellRow
            P_Tgt.Col = CellLeft
            ' Columns 4, 9 to 12 and 21 to 28 are shown in yellow; others keep the light shade set
            ' above.
            If CellLeft = 4 Or CellLeft = 9 Or CellLeft = 10 Or CellLeft = 11 Or CellLeft = 12 Or CellLeft = 28 Then
                P_Nbox.BackColor = Color.Yellow
                P_Container.BackColor = Color.Yellow
            End If

            If CellLeft = 21 Or CellLeft = 22 Or CellLeft = 23 Or CellLeft = 24 Or CellLeft = 25 Or CellLeft = 26 Or CellLeft = 27 Then
                P_Nbox.BackColor = Color.Yellow
                P_Container.BackColor = Color.Yellow
            End If
            If CellLeft = 0 Then
                P_Nbox.MaxLength = 60
            End If
            If CellLeft = 1 Then
                P_Nbox.MaxLength = 30
            End If
            If CellLeft = 2 Then
                P_Nbox.MaxLength = 4
            End If
            If CellLeft = 4 Then
                P_Nbox.MaxLength = 40
            End If
            If CellLeft = 5 Then
                P_Nbox.MaxLength = 20
            End If

            P_Nbox.Text = P_Tgt.TextMatrix(TopCellRow, CellLeft)
            ' Grid sizes are in twips. The panel is placed 170 twips below and 40 twips right of
            ' the cell's reported top and left.
            P_Container.Width = (VB6.TwipsToPixelsX(P_Tgt.CellWidth))
            P_Container.Top = (VB6.TwipsToPixelsY((P_Tgt.CellTop + 170)))
            P_Container.Left = (VB6.TwipsToPixelsX(P_Tgt.CellLeft + 40))
            P_Container.Height = (VB6.TwipsToPixelsY(P_Tgt.CellHeight))
            ' The box sits 40 twips from the left and 20 from the top, and is 80 twips narrower
            ' and 40 shorter than the panel. At 96 DPI, a 1200-twip cell gives an 80-pixel panel
            ' and a box of about 75 pixels.
            P_Nbox.SetBounds(VB6.TwipsToPixelsX(40), VB6.TwipsToPixelsY(20), VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(P_Container.Width) - 80), VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(P_Container.Height) - 40))

            ' This second set of limits wins over the first, so column 2 ends up with 5 characters
            ' and column 4 with 30.
            If CellLeft = 0 Then
                P_Nbox.MaxLength = 60
            End If
            If CellLeft = 1 Then
                P_Nbox.MaxLength = 30
            End If
            If CellLeft = 2 Then
                P_Nbox.MaxLength = 5
            End If
            If CellLeft = 4 Then
                P_Nbox.MaxLength = 30
            End If
            If CellLeft = 5 Then
                P_Nbox.MaxLength = 20
            End If
            If CellLeft = 6 Then
                P_Nbox.MaxLength = 8
            End If
            If CellLeft = 7 Then
                P_Nbox.MaxLength = 8
            End If
            If CellLeft = 8 Then
                P_Nbox.MaxLength = 8
            End If
            If CellLeft = 9 Then
                P_Nbox.MaxLength = 20
            End If
            If CellLeft = 10 Then
                P_Nbox.MaxLength = 20
            End If
            If CellLeft = 20 Then
                P_Nbox.MaxLength = 20
            End If
            P_Container.Visible = True
            P_Nbox.Visible = True
            P_Nbox.Focus()
        End If
        TopCellRow = Nothing
        CellLeft = Nothing
        CurrFrmrow = Nothing
        CurrFrmcol = Nothing
    End Function

End Module
