' Builds the per-tax breakdown for one line item under a named tax plan, reading that plan's rows
' from the DAO database in their orderby sequence. Each row picks a base amount (purchase rate,
' MRP, or MRP with the row's own percent backed out), may add earlier rows' tax into that base,
' and yields either a percentage tax or a per-quantity tax. Running totals carried from row to row
' (TaxableAmt, cr, SumAmtforsur, TaxblAmt) are what let later rows depend on earlier ones, so
' changing the orderby values changes the results. The output is a string of
' account;percent;base;tax entries joined by |PMS|.
Imports System.Data.SqlClient
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Ionic.Zip
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Access.Dao
Imports DAO = Microsoft.Office.Interop.Access.Dao


Partial Module pms

    ''' <summary>
    ''' Rate1 and Mrp1 are unit prices; Free1 is free quantity, taxed only when a row's taxonfree is
    ''' set. ddd, when positive, replaces the percentage discount Dis1, and RsDis is a flat amount
    ''' added on top of it. KotAmt is added to the running base only when the showkot parameter is
    ''' 2.
    ''' </summary>
    Function TaxCal_Details(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Integer, ByVal ddd As Double, ByVal RsDis As Double, Optional ByVal Actualrate As Double = 0, Optional KotAmt As Double = 0)
        'Return: Account;Percent;NetAmt;TaxAmt|PMS|Account;Percent;NetAmt;TaxAmt|PMS|..
        On Error GoTo ErrHand
        Dim taxtbl As DAO.Recordset
        Dim strcsql As String = String.Empty
        Dim StrTaxName As String = String.Empty
        StrTaxName = ""
        Dim dblcal As Double
        Dim TaxOnRate As Double, TaxOnFree As Boolean, CalculatedAmount As Double, DAmount As Double
        Dim calcon1 As Double, Bef_or_Aft1 As Double, taxSUR As Double
        Dim CountTax As Integer
        '----------------------
        Dim TaxblAmt As Double
        Dim SumAmtforsur As Double
        Dim TaxableAmt As Double
        Dim TxNarrAS As Double
        Dim SurAmount As Double
        Dim CalculatedAmount2, CalculatedAmount24 As Double
        Dim cr As Double = 0
        TxNarrAS = 0
        TaxableAmt = 0
        SumAmtforsur = 0

        Dim Amount As Double
        Dim Amount2 As Double
        ' Single quotes in the plan name are doubled so the name stays inside the SQL string
        ' literal.
        strcsql = "select taxplan.* from taxplan where (taxname ='" & Replace(TaxPlan1.Trim, "'", "''") & "') order by orderby"
        taxtbl = Db.OpenRecordset(strcsql, DAO.RecordsetTypeEnum.dbOpenDynaset)

        ' With no plan rows the function reaches Exit Function without assigning a result, so it
        ' returns Nothing rather than an empty string.
        If taxtbl.RecordCount > 0 Then
            ' When an account is given, the plan must contain at least one row for it; otherwise
            ' the result is an empty string and no tax is worked out.
            If acname > 0 Then
                CountTax = 0
                If taxtbl.RecordCount > 0 Then
                    taxtbl.MoveFirst()
                    Do While Not taxtbl.EOF
                        If taxtbl.Fields("account").Value = acname Then
                            CountTax = CountTax + 1
                        End If
                        taxtbl.MoveNext()
                    Loop
                End If
                If CountTax = 0 Then
                    TaxCal_Details = ""
                    Exit Function
                End If
            End If

            Dim bb As Boolean
            ' Actualrate replaces Rate1 only if some row of the plan has schemewisetaxplan above
            ' zero.
            If Actualrate > 0 Then
                taxtbl.MoveFirst()
                bb = False
                Do While Not taxtbl.EOF
                    If taxtbl.Fields("schemewisetaxplan").Value > 0 Then
                        bb = True
                        Exit Do
                    End If
                    taxtbl.MoveNext()
                Loop
                If bb Then
                    Rate1 = Actualrate
                End If
            End If

            If taxtbl.RecordCount > 0 Then
                taxtbl.MoveFirst()
            End If

            Dim TaxInQty As Double = 0
            Dim CalculatedAmount22 As Double
            Do While Not taxtbl.EOF
                ' Missing numeric fields count as 0 and a missing taxonfree counts as False.
                If Not IsDBNull(taxtbl.Fields("TaxInQty").Value) Then
                    TaxInQty = taxtbl.Fields("TaxInQty").Value
                Else
                    TaxInQty = 0
                End If

                If Not IsDBNull(taxtbl.Fields("taxsur").Value) Then
                    taxSUR = taxtbl.Fields("taxsur").Value
                Else
                    taxSUR = 0
                End If
                If Not IsDBNull(taxtbl.Fields("afterbefore").Value) Then
                    Bef_or_Aft1 = taxtbl.Fields("afterbefore").Value
                Else
                    Bef_or_Aft1 = 0
                End If
                If Not IsDBNull(taxtbl.Fields("taxonrate").Value) Then
                    TaxOnRate = taxtbl.Fields("taxonrate").Value
                Else
                    TaxOnRate = 0
                End If
                If Not IsDBNull(taxtbl.Fields("taxonfree").Value) Then
                    TaxOnFree = taxtbl.Fields("taxonfree").Value
                Else
                    TaxOnFree = False
                End If
                If Not IsDBNull(taxtbl.Fields("calculateon").Value) Then
                    calcon1 = taxtbl.Fields("calculateon").Value
                Else
                    calcon1 = 0
                End If
                If Not IsDBNull(taxtbl.Fields("LessPerOnAmt").Value) Then
                    DAmount = taxtbl.Fields("LessPerOnAmt").Value
                Else
                    DAmount = 0
                End If
                ' Base for taxonrate 1 is rate times quantity. Example: Rate1 100, Qty1 2, Dis1 10
                ' gives a base of 200 and a discount dblcal of 20, rounded to two decimals.
                If TaxOnRate = 1 Then
                    If TaxOnFree = False Then
                        CalculatedAmount = Rate1 * Qty1
                        Amount2 = Rate1 * Qty1
                    Else
                        CalculatedAmount = Rate1 * (Qty1 + Free1)
                        Amount2 = Rate1 * (Qty1 + Free1)
                    End If
                    If ddd > 0 Then
                        dblcal = ddd
                    Else
                        dblcal = Format((Amount2 * Dis1 / 100), "#########0.00")
                    End If
                    If RsDis > 0 Then
                        dblcal = dblcal + RsDis
                    End If
                Else
                    ' taxonrate 2 taxes the full MRP value and applies no discount.
                    If TaxOnRate = 2 Then
                        If TaxOnFree = False Then
                            CalculatedAmount = Mrp1 * Qty1
                        Else
                            CalculatedAmount = Mrp1 * (Qty1 + Free1)
                        End If
                        dblcal = 0
                    Else
                        ' taxonrate 3 treats MRP as tax-inclusive: with MRP 105 and percent 5,
                        ' 100/105 × 105 gives a base of 100 per unit.
                        If TaxOnRate = 3 Then
                            If TaxOnFree = False Then
                                CalculatedAmount = (100 / (100 + Val(taxtbl.Fields("percent").Value))) * Mrp1 * Qty1
                            Else
                                CalculatedAmount = (100 / (100 + Val(taxtbl.Fields("percent").Value))) * Mrp1 * (Qty1 + Free1)
                            End If
                            dblcal = 0
                        End If
                    End If
                End If

                ' calculateon 2 keeps the plain base; 3 with taxsur 1 adds SumAmtforsur; 3 with
                ' taxsur 2 uses SumAmtforsur alone; anything else adds TaxableAmt, the tax already
                ' built up by earlier rows, so tax is charged on tax.
                If calcon1 = 2 Then 'sumrate
                    CalculatedAmount = CalculatedAmount
                Else
                    If calcon1 = 3 And taxSUR = 1 Then 'kot
                        CalculatedAmount = CalculatedAmount + SumAmtforsur
                    Else
                        If calcon1 = 3 And taxSUR = 2 Then 'locked
                            CalculatedAmount = SumAmtforsur
                        Else
                            CalculatedAmount = CalculatedAmount + TaxableAmt
                        End If
                    End If
                End If

                ' LessPerOnAmt trims the base by that percent, e.g. 10 turns 200 into 180.
                If DAmount <> 0 Then
                    CalculatedAmount = CalculatedAmount - CalculatedAmount * DAmount / 100
                End If

                If TaxOnRate = 1 Then
                    If Addl <> 0 Then
                        CalculatedAmount = CalculatedAmount + (Addl * Qty1)
                    End If
                End If

                ' The discount is itself reduced by the percentage held in less.
                If less > 0 Then
                    dblcal = dblcal - ((dblcal * less) / 100)
                End If
                'kot
                CalculatedAmount22 = 0
                Amount = 0
                ' The showkot setting is read once per row; only the value 2 adds KotAmt to the
                ' amount the tax is worked out on.
                If GetParameterDataTable("showkot", False, 0) = 2 Then
                    CalculatedAmount24 = CalculatedAmount + KotAmt
                    CalculatedAmount2 = CalculatedAmount24 'Save
                Else
                    CalculatedAmount24 = CalculatedAmount
                    CalculatedAmount2 = CalculatedAmount24 'Save
                End If

                ' Rows with a zero percent add no entry to the result and leave every running
                ' total untouched.
                If Val(taxtbl.Fields("percent").Value) <> 0 Then
                    ' For taxsur 2 the base becomes a stored figure: cr (first tax amount) for
                    ' calculateon 2, SumAmtforsur for 3, otherwise TaxblAmt.
                    If taxtbl.Fields("taxsur").Value = 2 Then
                        If calcon1 = 2 Then 'sumrate
                            CalculatedAmount2 = cr
                        Else
                            If calcon1 = 3 Then 'locked
                                CalculatedAmount2 = SumAmtforsur
                            Else
                                CalculatedAmount2 = TaxblAmt
                            End If
                        End If
                    End If
                    ' afterbefore 1 takes tax after subtracting the discount; other values tax the
                    ' base without it.
                    If taxtbl.Fields("afterbefore").Value = 1 Then
                        ' A taxsur 3 row puts its amount into SurAmount and subtracts it from
                        ' CalculatedAmount24; Amount stays 0, so its entry reports a tax of 0.
                        If taxtbl.Fields("taxsur").Value = 3 Then
                            CalculatedAmount22 = TaxblAmt - CalculatedAmount22 + ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                            SurAmount = SurAmount + ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                            CalculatedAmount24 = CalculatedAmount24 - ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                        Else
                            ' Zero TaxInQty means percentage tax: with base 200, discount 20 and 5
                            ' percent, Amount is 9. Otherwise tax is per unit: Qty1 3 and TaxInQty
                            ' 2 give 6.
                            If Val(CStr(TaxInQty)) = 0 Then
                                TaxblAmt = TaxblAmt - CalculatedAmount22 + ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                                TaxableAmt = TaxableAmt + ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                                Amount = ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                                CalculatedAmount24 = CalculatedAmount24 + ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                            Else
                                TaxblAmt = TaxblAmt - CalculatedAmount22 + (Qty1 * taxtbl.Fields("percent").Value)
                                TaxableAmt = TaxableAmt + (Qty1 * taxtbl.Fields("TAXINQTY").Value)
                                Amount = (Qty1 * taxtbl.Fields("TAXINQTY").Value)
                                CalculatedAmount24 = CalculatedAmount24 + (Qty1 * taxtbl.Fields("TAXINQTY").Value)
                            End If
                        End If
                    Else
                        ' Same branches as above, but here the percent applies to the base with no
                        ' discount taken off.
                        If taxtbl.Fields("taxsur").Value = 3 Then
                            CalculatedAmount22 = TaxblAmt - CalculatedAmount22 + ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                            SurAmount = SurAmount + ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                            CalculatedAmount24 = CalculatedAmount24 - ((CalculatedAmount2 - dblcal) * taxtbl.Fields("percent").Value / 100)
                        Else
                            If Val(CStr(TaxInQty)) = 0 Then
                                TaxblAmt = TaxblAmt - CalculatedAmount22 + ((CalculatedAmount2) * taxtbl.Fields("percent").Value / 100)
                                TaxableAmt = TaxableAmt + ((CalculatedAmount2) * taxtbl.Fields("percent").Value / 100)
                                Amount = ((CalculatedAmount2) * taxtbl.Fields("percent").Value / 100)
                                CalculatedAmount24 = CalculatedAmount24 + ((CalculatedAmount2) * taxtbl.Fields("percent").Value / 100)
                            Else
                                TaxblAmt = TaxblAmt - CalculatedAmount22 + (Qty1 * taxtbl.Fields("TAXINQTY").Value)
                                TaxableAmt = TaxableAmt + (Qty1 * taxtbl.Fields("TAXINQTY").Value)
                                Amount = (Qty1 * taxtbl.Fields("TAXINQTY").Value)
                                CalculatedAmount24 = CalculatedAmount24 + (Qty1 * taxtbl.Fields("TAXINQTY").Value)
                            End If
                        End If
                    End If

                    ' cr keeps the first nonzero TaxableAmt, which is the first taxed row's
                    ' amount, for later rows that use calculateon 2.
                    If cr = 0 Then 'sumrate
                        cr = TaxableAmt
                    End If
                    ' Rows with calculateon 3 leave SumAmtforsur at its earlier value, so it can
                    ' serve as a fixed base for later rows.
                    If calcon1 <> 3 Then  'sumlock
                        SumAmtforsur = TaxableAmt
                    End If
                    If taxtbl.Fields("taxsur").Value = 1 Then  'kot
                        CalculatedAmount2 = CalculatedAmount24
                    Else
                        If taxtbl.Fields("taxsur").Value = 3 Then
                            CalculatedAmount2 = CalculatedAmount24
                        End If
                    End If
                    ' Only amounts from rows whose account matches acname are added to TxNarrAS.
                    If taxtbl.Fields("account").Value = acname Then
                        TxNarrAS = TxNarrAS + Amount
                    End If

                    ' The base written out is CalculatedAmount, before the discount and KotAmt.
                    ' Continuing the example, a second 2 percent row with calculateon 1 gets base
                    ' 209 and tax (209 − 20) × 2/100 = 3.78.
                    If StrTaxName = "" Then
                        StrTaxName = taxtbl.Fields("account").Value & ";" & taxtbl.Fields("percent").Value & ";" & CalculatedAmount & ";" & Amount
                    Else
                        StrTaxName = StrTaxName & "|PMS|" & taxtbl.Fields("account").Value & ";" & taxtbl.Fields("percent").Value & ";" & CalculatedAmount & ";" & Amount
                    End If
                End If
                taxtbl.MoveNext()
            Loop
            ' The result is set here. An empty string means plan rows were found but every one had
            ' a zero percent.
            TaxCal_Details = StrTaxName

            '-----------------------------
            TaxblAmt = 0
            ' The result is already assigned, so clearing these locals has no effect on what the
            ' caller receives.
            TaxInQty = 0
            CalculatedAmount2 = 0
            Amount = 0
            dblcal = 0
            Amount2 = 0
            CalculatedAmount = 0
            DAmount = 0
            bb = False
            CalculatedAmount22 = 0
            calcon1 = 0
            TaxOnFree = False
            TaxOnRate = 0
            Bef_or_Aft1 = 0
            taxSUR = 0
            CountTax = 0
            SumAmtforsur = 0
            TxNarrAS = 0
            strcsql = Nothing
            StrTaxName = Nothing
            SurAmount = 0
            TaxableAmt = 0
            CalculatedAmount24 = 0
            cr = 0
            taxtbl = Nothing
        End If
        Exit Function
ErrHand:
        Resume Next
    End Function

End Module
