' Rebuilds the sales-return rows of the footer grid on P_Frm from the item rows of
' ReturnForm.Grid2 and the Taxplan and Party tables, then shows and returns the new footer total.
' It first removes every data row whose column 4 reads "BY SALES RETURN" and backs their column 3
' amounts out of Text12. Only when P_POSTINGINAC is positive does it rebuild them: one row keyed
' by code 7 for the net return amount, and one row for each tax account (Pcode) that gets a tax. A
' row is found by column 4 plus the key in column 5, so a repeated key adds into the existing row
' instead of creating another. P_MrpToMrp 0 taxes each item on its own, while P_MrpToMrp 1 taxes
' once, on the gap between P_SAmount and the summed item values.
Partial Module Sk_ModFooterdetail
    Public Function Sk_AddSRetToFooterDetailForSale(ByRef P_Frm As Object, ByRef ReturnForm As Object, Optional ByRef P_POSTINGINAC As Integer = 0, Optional ByRef P_MrpToMrp As Integer = 0, Optional ByRef P_SAmount As Double = 0) As Object
        ' Any runtime error, such as a non-numeric cell or a failed query, is skipped and the next
        ' statement runs, so the grid can be left partly updated instead of the call failing.
        On Error Resume Next
        ' ToTotherCharges and the later TotOtherCharges differ only in letter case, and Visual
        ' Basic names are case-insensitive, so both refer to this one Double.
        Dim TotalSaleReturn, TaxonValadd1, TaxonValadd, ToTotherCharges As Double
        Dim SalTaxVal As Integer
        Dim DisAmt As Double
        Dim CalId As Integer
        Dim SalesPer, fldLesOnReturn, fldRateOndir, fldRateOndil, Taxableamt, ATP, sTax, LessPersent, percent As Double
        Dim index As Integer
        Dim AmtVal, tempptax, AmtwoVal, Tottaxonamount As Double
        Dim R As Integer
        Dim SalTaxVal1 As Double
        Dim Itemcode, jjj As Integer
        Dim Amount1, TaxonVal, DisPer, Amount, RetQty, ItemRate, Gt As Double
        Dim Rate As String = ""
        Dim CalCon As String = ""
        Dim CalId1, TaxAmt As Double
        Dim Tot_Sale As Integer
        Dim ET2 As String = ""
        Dim MyStr As String = ""
        ' One recordset object is reused for every tax-plan query, and it is opened and closed
        ' once per query.
        Dim RecSet1 As ADODB.Recordset
        'CODE FOR SALES RETURN AMOUNT CALCULATION IN NON GENERAL BILL
        With P_Frm
            RecSet1 = New ADODB.Recordset
            ' Walks from the bottom row up, so removing a row never shifts a row that has not been
            ' visited yet; row 0 is the header and is never examined.
            If .MSHFlexGrid1.Rows > 1 Then
                For Tot_Sale = .MSHFlexGrid1.Rows - 1 To 1 Step -1
                    If .MSHFlexGrid1.get_TextMatrix(Tot_Sale, 4) = "BY SALES RETURN" Then
                        TaxAmt = .MSHFlexGrid1.get_TextMatrix(Tot_Sale, 3)
                        ' Backs the removed row's column 3 amount out of the running total in
                        ' Text12; for example, a total of 1000 and a removed row of -180 leaves
                        ' 1180.
                        .Text12.Text = Val(.Text12.Text) - Val(TaxAmt)
                        ' Moves the matched row to the last position so that reducing Rows by one
                        ' drops exactly that row.
                        .MSHFlexGrid1.set_RowPosition(Tot_Sale, .MSHFlexGrid1.Rows - 1)
                        .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                    End If
                Next
            End If
            ' Code 7 is the column 5 key of the row that holds the net return amount, and it is
            ' also the code passed to SK_CodeStr to fetch that row's caption.
            CalId1 = 7
            CalCon = Sk_Mod_Req_Globalfunction.SK_CodeStr("Pname", "Pcode", 7, "Party", pms.G_Con)
            ' With P_POSTINGINAC at zero nothing is rebuilt, so the call only strips the old
            ' return rows and re-totals the grid.
            If P_POSTINGINAC > 0 Then
                ' Columns read for each item: 13 the tax plan name, 5 the per-unit value, 8 the
                ' item rate, 4 the returned quantity, 6 an amount, 9 a percentage, and 10 the
                ' amount used as the base in mode 0.
                For Tot_Sale = 0 To ReturnForm.Grid2.Rows.Count - 1
                    ' Rate receives Val's numeric result as text, such as "5" or "0", and that
                    ' text is the Taxname matched in the tax-plan query.
                    Rate = Val(ReturnForm.Grid2(13, Tot_Sale).Value)
                    Gt = Val(ReturnForm.Grid2(5, Tot_Sale).Value)
                    ItemRate = Val(ReturnForm.Grid2(8, Tot_Sale).Value)
                    RetQty = Val(ReturnForm.Grid2(4, Tot_Sale).Value)
                    Amount = Val(ReturnForm.Grid2(6, Tot_Sale).Value)
                    DisPer = Val(ReturnForm.Grid2(9, Tot_Sale).Value)
                    DisAmt = Val(ReturnForm.Grid2(10, Tot_Sale).Value)
                    ' Mode 0 posts each item separately: first a net amount to the code 7 row,
                    ' then one row for each tax line of the item's plan.
                    If P_MrpToMrp = 0 Then
                        Tottaxonamount = Val(DisAmt)
                        ' Rounds to two decimals by formatting the value and letting it convert
                        ' back to Double.
                        Tottaxonamount = Format(Val(Tottaxonamount), "########0.00")
                        If Val(Tottaxonamount) > 0 And Val(DisPer) > 0 Then
                            ' For example, DisAmt 200 and DisPer 10 give TaxonVal 20, so Amount1
                            ' becomes 180 and then -180.
                            TaxonVal = (Val(Tottaxonamount) * Val(DisPer)) / 100
                            TaxonVal = Format(Val(TaxonVal), "########0.00")
                        Else
                            TaxonVal = 0
                        End If

                        Amount1 = Val(Tottaxonamount) - Val(TaxonVal)
                        jjj = 0
                        ' Return amounts are posted as negatives so they reduce the footer total.
                        Amount1 = -Val(Amount1)
                        ' Looks for an existing return row with key 7; jjj stays 0 when there is
                        ' none, and a new row is then appended at index Rows.
                        For Itemcode = 1 To .MSHFlexGrid1.Rows - 1
                            If .MSHFlexGrid1.get_TextMatrix(Itemcode, 4) = "BY SALES RETURN" Then
                                SalTaxVal1 = Val(.MSHFlexGrid1.get_TextMatrix(Itemcode, 5))
                                If Val(CalId1) = Val(SalTaxVal1) Then
                                    jjj = Itemcode
                                    Exit For
                                End If
                            End If
                        Next
                        If jjj > 0 Then
                            R = jjj
                        Else
                            R = .MSHFlexGrid1.Rows
                            .MSHFlexGrid1.Rows = R + 1
                        End If
                        .MSHFlexGrid1.set_TextMatrix(R, 0, CalCon.ToUpper)
                        ' Adds to the cell instead of overwriting it, so several items accumulate
                        ' into the same code 7 row.
                        .MSHFlexGrid1.set_TextMatrix(R, 3, Val(.MSHFlexGrid1.get_TextMatrix(R, 3)) + Val(Amount1))
                        .MSHFlexGrid1.set_TextMatrix(R, 3, Format(Val(.MSHFlexGrid1.get_TextMatrix(R, 3)), "########0.00"))
                        .MSHFlexGrid1.set_TextMatrix(R, 4, "BY SALES RETURN")
                        .MSHFlexGrid1.set_TextMatrix(R, 5, Val(CalId1))

                        If Rate.ToString.Trim <> "" Then
                            ET2 = "Select Party.Pname As Party,Party.Pcode As Pcode,Taxplan.* From Taxplan INNER JOIN Party On Taxplan.Account = Party.Pcode Where Taxname = '" & Rate & "' Order By [orderby]"
                            ' A static cursor is used so RecordCount gives the real count; each
                            ' record is one tax line of the plan, processed in orderby order.
                            RecSet1.Open(ET2, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                            index = RecSet1.RecordCount
                            If index > 0 Then
                                ' sTax keeps the tax computed by earlier records and earlier
                                ' items, because it is reset only by the CalculateOn and TaxSur
                                ' check below.
                                Do While Not RecSet1.EOF
                                    ' A null or blank Percent or LessPerOnAmt counts as zero.
                                    If Not IsDBNull(RecSet1.Fields("Percent").Value) Then
                                        If RecSet1.Fields("Percent").Value.ToString <> "" Then
                                            percent = RecSet1.Fields("Percent").Value
                                        Else
                                            percent = 0
                                        End If
                                    Else
                                        percent = 0
                                    End If
                                    If Not IsDBNull(RecSet1.Fields("LessPerOnAmt").Value) Then
                                        If RecSet1.Fields("LessPerOnAmt").Value.ToString <> "" Then
                                            LessPersent = Format(RecSet1.Fields("LessPerOnAmt").Value, "########0.00")
                                        Else
                                            LessPersent = 0
                                        End If
                                    Else
                                        LessPersent = 0
                                    End If

                                    ' When TaxonFree is set, the item's column 6 amount is added
                                    ' to Gt, and the raised Gt stays in effect for the remaining
                                    ' records of this item.
                                    If RecSet1.Fields("TaxonFree").Value = True Then
                                        Gt = Val(Gt) + Val(Amount)
                                    End If

                                    ' This combination restarts the compounding sum, so this
                                    ' record's base does not include earlier taxes.
                                    If RecSet1.Fields("CalculateOn").Value = "2" And RecSet1.Fields("TaxSur").Value = "1" Then
                                        sTax = 0
                                    End If

                                    ' TaxOnRate chooses the base: 1 uses the column 10 amount, 2
                                    ' uses Gt times quantity, and 3 removes an included tax of
                                    ' percent from Gt times quantity. Any other value leaves the
                                    ' base from the previous record or item.
                                    If RecSet1.Fields("TaxOnRate").Value = "1" Then                ' Only on Mrp Btn. Click
                                        Tottaxonamount = Val(DisAmt)
                                        ATP = Val(Gt) * Val(RetQty)
                                        Taxableamt = Val(Gt) * Val(ItemRate)
                                    ElseIf RecSet1.Fields("TaxOnRate").Value = "2" Then       'If on Purchase Btn. Click
                                        Tottaxonamount = Val(Gt) * Val(RetQty)
                                        ATP = Val(Gt) * Val(RetQty)
                                        Taxableamt = Val(Gt) * Val(ItemRate)

                                    ElseIf RecSet1.Fields("TaxOnRate").Value = "3" Then      'If If onMRP-DIS Btn. Click
                                        ' For example, with TaxOnRate 3, Gt 118, quantity 1 and
                                        ' percent 18 give fldRateOndil 118, so the base is 118 /
                                        ' 118 * 100 = 100.
                                        fldRateOndil = 100 + Val(percent)
                                        fldRateOndir = 0
                                        fldLesOnReturn = 0
                                        Tottaxonamount = Val(Gt) * Val(RetQty)
                                        If Val(LessPersent) > 0 Then
                                            fldLesOnReturn = (Val(Tottaxonamount) * Val(LessPersent)) / 100
                                        End If
                                        If Val(Tottaxonamount) > 0 Then
                                            If Val(fldRateOndil) > 0 Then
                                                fldRateOndir = (Val(Tottaxonamount) / Val(fldRateOndil)) * 100
                                            End If
                                        End If
                                        Tottaxonamount = Val(fldRateOndir)
                                        ATP = Val(fldRateOndir)
                                        Taxableamt = Val(Gt) * Val(ItemRate)
                                        tempptax = Val(fldRateOndir)
                                    End If
                                    ' SalesPer is DisPer percent of the base, and it is subtracted
                                    ' below only when afterbefore is 1 and TaxOnRate is 1.
                                    If Val(Tottaxonamount) > 0 And Val(DisPer) > 0 Then
                                        SalesPer = (Val(Tottaxonamount) * Val(DisPer)) / 100
                                    Else
                                        SalesPer = 0
                                    End If
                                    ' LessPerOnAmt trims the base by its percentage; for example,
                                    ' a base of 100 with 5 becomes 95.
                                    If Val(LessPersent) > 0 Then
                                        fldLesOnReturn = (Val(Tottaxonamount) * Val(LessPersent)) / 100
                                        fldLesOnReturn = Format(Val(fldLesOnReturn), "########0.00")
                                        Tottaxonamount = Val(Tottaxonamount) - Val(fldLesOnReturn)

                                    End If

                                    If RecSet1.Fields("afterbefore").Value = 1 And RecSet1.Fields("TaxOnRate").Value = "1" Then
                                        Tottaxonamount = Val(Tottaxonamount) - Val(SalesPer)
                                    End If
                                    ' Adding sTax makes this record's tax apply on top of the
                                    ' taxes already computed, and with TaxSur 2 the base is those
                                    ' earlier taxes alone. For example, a base of 100 at 5% gives
                                    ' a tax of 5 and sTax 5; a next record with TaxSur 2 at 10%
                                    ' then taxes 5, giving 0.5.
                                    Tottaxonamount = Val(Tottaxonamount) + Val(sTax)
                                    If RecSet1.Fields("TaxSur").Value = 2 Then
                                        Tottaxonamount = sTax
                                    End If
                                    tempptax = Val(Tottaxonamount) * Val(percent) / 100
                                    sTax = Val(sTax) + Val(tempptax)
                                    ' Only a positive tax is posted, and the row for the tax
                                    ' account is located by its Pcode in column 5, the same way as
                                    ' the code 7 row.
                                    If Val(tempptax) > 0 Then
                                        CalId = RecSet1.Fields("Pcode").Value
                                        jjj = 0
                                        For Itemcode = 1 To .MSHFlexGrid1.Rows - 1
                                            If .MSHFlexGrid1.get_TextMatrix(Itemcode, 4) = "BY SALES RETURN" Then
                                                SalTaxVal = Val(.MSHFlexGrid1.get_TextMatrix(Itemcode, 5))
                                                If Val(CalId) = Val(SalTaxVal) Then
                                                    jjj = Itemcode
                                                    Exit For
                                                End If
                                            End If

                                        Next
                                        If jjj > 0 Then
                                            R = jjj
                                        Else
                                            R = .MSHFlexGrid1.Rows
                                            .MSHFlexGrid1.Rows = R + 1
                                        End If
                                        ' The base goes to column 1 and the tax to column 3; both
                                        ' are negated and added to whatever the row already holds.
                                        AmtwoVal = -Val(Tottaxonamount)
                                        AmtVal = -Val(tempptax)
                                        If Not IsDBNull(RecSet1.Fields("Party").Value) Then
                                            .MSHFlexGrid1.set_TextMatrix(R, 0, RecSet1.Fields("Party").Value)
                                        Else
                                            .MSHFlexGrid1.set_TextMatrix(R, 0, "")
                                        End If
                                        .MSHFlexGrid1.set_TextMatrix(R, 1, Val(.MSHFlexGrid1.get_TextMatrix(R, 1)) + Val(AmtwoVal))
                                        .MSHFlexGrid1.set_TextMatrix(R, 1, Format(Val(.MSHFlexGrid1.get_TextMatrix(R, 1)), "########0.00"))
                                        .MSHFlexGrid1.set_TextMatrix(R, 3, Val(.MSHFlexGrid1.get_TextMatrix(R, 3)) + Val(AmtVal))
                                        .MSHFlexGrid1.set_TextMatrix(R, 3, Format(Val(.MSHFlexGrid1.get_TextMatrix(R, 3)), "########0.00"))
                                        .MSHFlexGrid1.set_TextMatrix(R, 4, "BY SALES RETURN")
                                        .MSHFlexGrid1.set_TextMatrix(R, 5, RecSet1.Fields("Pcode").Value)
                                        TotOtherCharges = Val(TotOtherCharges) + Val(AmtVal)
                                    End If
                                    RecSet1.MoveNext()
                                Loop
                            End If
                            ' Closing here lets the same recordset be reopened for the next item.
                            If Not RecSet1 Is Nothing Then
                                RecSet1.Close()
                            End If
                        End If
                    Else
                        ' Any non-zero mode only sums Gt times quantity over all items, posting
                        ' nothing per item; for example, 60 x 2 and 100 x 5 give 620.
                        Amount1 = Val(Gt) * Val(RetQty)
                        ToTotherCharges = Val(ToTotherCharges) + Val(Amount1)
                    End If
                Next
                ' Mode 1 posts once for the whole return, on the gap between P_SAmount and that
                ' sum, using the Rate, Gt and Amount left by the last item row.
                If P_MrpToMrp = 1 Then
                    TaxonValadd = Val(P_SAmount) - Val(ToTotherCharges)

                    If Rate.ToString.Trim <> "" Then
                        ' Taxes are computed on the size of the gap, and the sign is restored when
                        ' posting; for example, P_SAmount 500 against 620 gives a gap of -120,
                        ' taxed as 120.
                        If Val(TaxonValadd) < 0 Then
                            TaxonValadd1 = -Val(TaxonValadd)
                        Else
                            TaxonValadd1 = Val(TaxonValadd)
                        End If
                        ' This is the same tax-plan query as in mode 0, run once instead of once
                        ' per item.
                        MyStr = "Select Party.Pname As Party,Party.Pcode As Pcode,Taxplan.* From Taxplan INNER JOIN Party On Taxplan.Account = Party.Pcode Where Taxname = '" & Rate & "' Order By [orderby]"
                        RecSet1.Open(MyStr, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                        index = RecSet1.RecordCount
                        If index > 0 Then
                            Do While Not RecSet1.EOF
                                If Not IsDBNull(RecSet1.Fields("Percent").Value) Then
                                    If RecSet1.Fields("Percent").Value.ToString <> "" Then
                                        percent = RecSet1.Fields("Percent").Value
                                    Else
                                        percent = 0
                                    End If
                                Else
                                    percent = 0
                                End If
                                If Not IsDBNull(RecSet1.Fields("LessPerOnAmt").Value) Then
                                    If RecSet1.Fields("LessPerOnAmt").Value.ToString <> "" Then
                                        LessPersent = Format(RecSet1.Fields("LessPerOnAmt").Value, "########0.00")
                                    Else
                                        LessPersent = 0
                                    End If
                                Else
                                    LessPersent = 0
                                End If
                                If RecSet1.Fields("TaxonFree").Value = True Then
                                    Gt = Val(Gt) + Val(Amount)
                                End If
                                If RecSet1.Fields("CalculateOn").Value = "2" And RecSet1.Fields("TaxSur").Value = "1" Then
                                    sTax = 0
                                End If
                                ' Here TaxOnRate 1 and 2 both take the gap as the base, while 3
                                ' removes an included tax exactly as in mode 0.
                                If RecSet1.Fields("TaxOnRate").Value = "1" Then
                                    Tottaxonamount = Val(TaxonValadd1)
                                ElseIf RecSet1.Fields("TaxOnRate").Value = "2" Then
                                    Tottaxonamount = Val(TaxonValadd1)
                                ElseIf RecSet1.Fields("TaxOnRate").Value = "3" Then
                                    fldRateOndil = 100 + Val(percent)
                                    fldRateOndir = 0
                                    fldLesOnReturn = 0
                                    Tottaxonamount = Val(TaxonValadd1)
                                    If Val(LessPersent) > 0 Then
                                        fldLesOnReturn = (Val(Tottaxonamount) * Val(LessPersent)) / 100
                                    End If
                                    If Val(Tottaxonamount) > 0 Then
                                        If Val(fldRateOndil) > 0 Then
                                            fldRateOndir = (Val(Tottaxonamount) / Val(fldRateOndil)) * 100
                                        End If
                                    End If
                                    Tottaxonamount = Val(fldRateOndir)
                                End If
                                Tottaxonamount = Val(Tottaxonamount) + Val(sTax)
                                If RecSet1.Fields("TaxSur").Value = 2 Then
                                    Tottaxonamount = sTax
                                End If
                                tempptax = Val(Tottaxonamount) * Val(percent) / 100
                                sTax = Val(sTax) + Val(tempptax)
                                ' Unlike mode 0, any non-zero tax is posted. Each one is added to
                                ' TotOtherCharges, which already holds the item sum from the loop
                                ' above because it is the same variable as ToTotherCharges.
                                If Not Val(tempptax) = 0 Then
                                    TotOtherCharges = Val(TotOtherCharges) + Val(tempptax)
                                    CalId = RecSet1.Fields("Pcode").Value
                                    jjj = 0
                                    For Itemcode = 1 To .MSHFlexGrid1.Rows - 1
                                        If .MSHFlexGrid1.get_TextMatrix(Itemcode, 4) = "BY SALES RETURN" Then
                                            SalTaxVal = Val(.MSHFlexGrid1.get_TextMatrix(Itemcode, 5))
                                            If Val(CalId) = Val(SalTaxVal) Then
                                                jjj = Itemcode
                                                Exit For
                                            End If
                                        End If
                                    Next
                                    If jjj > 0 Then
                                        R = jjj
                                    Else
                                        R = .MSHFlexGrid1.Rows
                                        .MSHFlexGrid1.Rows = R + 1
                                    End If
                                    ' Gives the posted base and tax a negative sign when P_SAmount
                                    ' was below the item sum.
                                    If Val(TaxonValadd) < 0 Then
                                        Tottaxonamount = -Val(Tottaxonamount)
                                        tempptax = -Val(tempptax)
                                    End If
                                    AmtwoVal = Val(Tottaxonamount)
                                    AmtVal = Val(tempptax)
                                    If Not IsDBNull(RecSet1.Fields("Party").Value) Then
                                        .MSHFlexGrid1.set_TextMatrix(R, 0, RecSet1.Fields("Party").Value)
                                    Else
                                        .MSHFlexGrid1.set_TextMatrix(R, 0, "")
                                    End If
                                    .MSHFlexGrid1.set_TextMatrix(R, 1, Val(.MSHFlexGrid1.get_TextMatrix(R, 1)) + Val(AmtwoVal))
                                    .MSHFlexGrid1.set_TextMatrix(R, 1, Format(Val(.MSHFlexGrid1.get_TextMatrix(R, 1)), "########0.00"))
                                    .MSHFlexGrid1.set_TextMatrix(R, 3, Val(.MSHFlexGrid1.get_TextMatrix(R, 3)) + Val(AmtVal))
                                    .MSHFlexGrid1.set_TextMatrix(R, 3, Format(Val(.MSHFlexGrid1.get_TextMatrix(R, 3)), "########0.00"))
                                    .MSHFlexGrid1.set_TextMatrix(R, 4, "BY SALES RETURN")
                                    .MSHFlexGrid1.set_TextMatrix(R, 5, RecSet1.Fields("Pcode").Value)
                                End If
                                RecSet1.MoveNext()
                            Loop

                        End If
                        If Not RecSet1 Is Nothing Then
                            RecSet1.Close()
                        End If
                        ' The code 7 row receives the size of the gap minus TotOtherCharges,
                        ' signed like the gap, and nothing is posted when the gap is zero.
                        If Not Val(TaxonValadd) = 0 Then
                            If Val(TaxonValadd) < 0 Then
                                Amount1 = -Val(TaxonValadd)
                            Else : Amount1 = Val(TaxonValadd)
                            End If
                            Amount1 = Val(Amount1) - Val(TotOtherCharges)
                            If Val(TaxonValadd) < 0 Then
                                Amount1 = -Val(Amount1)
                            End If

                            jjj = 0
                            For Itemcode = 1 To .MSHFlexGrid1.Rows - 1
                                If .MSHFlexGrid1.get_TextMatrix(Itemcode, 4) = "BY SALES RETURN" Then
                                    SalTaxVal1 = Val(.MSHFlexGrid1.get_TextMatrix(Itemcode, 5))
                                    If Val(CalId1) = Val(SalTaxVal1) Then
                                        jjj = Itemcode
                                        Exit For
                                    End If
                                End If
                            Next
                            If jjj > 0 Then
                                R = jjj
                            Else
                                R = .MSHFlexGrid1.Rows
                                .MSHFlexGrid1.Rows = R + 1
                            End If
                            .MSHFlexGrid1.set_TextMatrix(R, 0, CalCon.ToUpper)
                            .MSHFlexGrid1.set_TextMatrix(R, 3, Val(.MSHFlexGrid1.get_TextMatrix(R, 3)) + Val(Amount1))
                            .MSHFlexGrid1.set_TextMatrix(R, 3, Format(Val(.MSHFlexGrid1.get_TextMatrix(R, 3)), "########0.00"))
                            .MSHFlexGrid1.set_TextMatrix(R, 4, "BY SALES RETURN")
                            .MSHFlexGrid1.set_TextMatrix(R, 5, Val(CalId1))
                        End If
                    End If
                End If
            End If
            ' Totals column 3 of every data row, whether it is a sales-return row or not, so the
            ' result is the whole footer total.
            If .MSHFlexGrid1.Rows > 1 Then
                For Tot_Sale = .MSHFlexGrid1.Rows - 1 To 1 Step -1
                    TaxAmt = .MSHFlexGrid1.get_TextMatrix(Tot_Sale, 3)
                    TotalSaleReturn = Val(TotalSaleReturn) + Val(TaxAmt)
                Next
            End If
            ' Keeps row 0 as the fixed header only when at least one data row exists.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If

            ' The same two-decimal total is written to Text12 and returned as the function's
            ' value.
            .Text12.Text = Format(Val(TotalSaleReturn), "########0.00")
            Sk_AddSRetToFooterDetailForSale = Format(Val(TotalSaleReturn), "########0.00")
        End With
        ' Resets the locals and drops the recordset reference; the return value was assigned
        ' above, so these resets do not affect it.
        TotalSaleReturn = 0
        TaxonValadd1 = 0
        TaxonValadd = 0
        ToTotherCharges = 0
        TotOtherCharges = 0
        SalTaxVal = 0
        DisAmt = 0
        CalId = 0
        SalesPer = 0
        fldLesOnReturn = 0
        fldRateOndir = 0
        fldRateOndil = 0
        Taxableamt = 0
        ATP = 0
        sTax = 0
        LessPersent = 0
        percent = 0
        index = 0
        AmtVal = 0
        tempptax = 0
        AmtwoVal = 0
        Tottaxonamount = 0
        R = 0
        SalTaxVal1 = 0
        Itemcode = 0
        jjj = 0
        Amount1 = 0
        TaxonVal = 0
        DisPer = 0
        Amount = 0
        RetQty = 0
        ItemRate = 0
        Gt = 0
        Rate = Nothing
        CalCon = Nothing
        CalId1 = 0
        TaxAmt = 0
        Tot_Sale = 0
        RecSet1 = Nothing
    End Function
End Module
