' Works out the tax on the free quantity of one transfer-out invoice. It reads the invoice number
' from the passed recordset and loads that invoice's detail rows. For each detail row it walks the
' lines of the tax plan named in the row's tax field, in their orderby sequence. Each plan line
' picks a base from the free quantity, either at the sale rate or at MRP, with or without backing
' out a tax already included. It then applies its percent as a tax or a surcharge, before or after
' a discount, and passes the result to the next line through common.tt. The total, rounded to two
' decimals, comes back as a formatted string.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module ModDos
    Public Function TransferoutOnAmtTotalTaxFree(ByVal MyTempSale As ADODB.Recordset) As Object
        ' With On Error Resume Next, a failing query or field read does not stop the function;
        ' execution carries on with the values already held, and the formatted taxamo is still
        ' returned.
        On Error Resume Next
        Dim INVKEY, ITEM0, extax, qty, FREEQTY, TPER, disamt, RAte, gtotal, Amt, toff, amtfrom, amtto, Fgh, Fg
        Dim Rct As ADODB.Recordset

        Dim Rc3 As ADODB.Recordset
        Dim sq As String
        Dim ORGMRping, oo
        Dim taxamo = 0.0, toff1, tofff, Tsur
        Dim AddLess, excamt, taxon, taxFree, trnspt, perriceqty, BASIC, LessPerOn, change, ins


        Dim CHANGEPER, Changerate, trnsamt
        Rct = New ADODB.Recordset
        Rc3 = New ADODB.Recordset

        Dim rptamt As Double = 0.0
        sq = ""
        Dim tempAMt = 0.0
        Dim rimbamt As Double = 0

        INVKEY = MyTempSale.Fields("invno").Value
        ' The invoice number is left-trimmed and its apostrophes are doubled so it can sit inside
        ' the quoted SQL literal.
        Rct.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(INVKEY), "'", "''") & "'", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)


        If Rct.RecordCount > 0 Then
            Rct.MoveFirst()
            toff1 = 0
            rptamt = 0
            Do While Not Rct.EOF
                amtfrom = 0
                amtfrom = Val(Rct.Fields("orgmrp").Value)

                ' A nonzero orgmrp takes precedence; otherwise mrp becomes the per-unit price used
                ' by plan types 2 and 3.
                If amtfrom <> 0 Then
                    amtto = amtfrom
                Else
                    amtto = Rct.Fields("mrp").Value
                End If

                qty = Rct.Fields("quantity").Value

                FREEQTY = Rct.Fields("freequantity").Value
                TPER = Rct.Fields("taxper").Value
                disamt = Rct.Fields("discountper").Value
                RAte = Rct.Fields("rate").Value

                common.tt = 0
                extax = 0
                oo = taxamo
                common.tt = oo
                tofff = 0
                toff1 = 0
                Dim totalreimbper As Double = 0.0

                ' taxamo restarts at zero for every detail row, so the returned value is the one
                ' built up for the last row processed.
                taxamo = 0
                oo = 0
                amt = 0.0
                Fgh = ""
                Fgh = TPER
                ' Rc3 is reused for every detail row, so a set still open from the previous row
                ' must be closed before it is reopened.
                If Rc3.State = ADODB.ObjectStateEnum.adStateOpen Then


                    Rc3.Close()
                End If
                Rc3.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(Fgh)), "'", "''") & "') order by orderby asc", pms.G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                tofff = 0
                If Rc3.RecordCount > 0 Then
                    Rc3.MoveFirst()
                Else
                    ' When a row's tax plan has no lines, control jumps straight to the return and
                    ' leaves both loops; taxamo was just zeroed, so the result is "0.00".
                    GoTo vv
                End If
                Do While Not Rc3.EOF
                    Tsur = Rc3.Fields("taxsur").Value
                    AddLess = Rc3.Fields("afterbefore").Value
                    taxon = Rc3.Fields("taxonrate").Value
                    taxFree = Rc3.Fields("taxonfree").Value
                    trnspt = Rc3.Fields("calculateon").Value
                    LessPerOn = Rc3.Fields("LessPerOnAmt").Value

                    ' taxonrate 1 prices the free quantity at the sale rate, but only when
                    ' taxonfree is set; for example, rate 50 with 2 free gives 100.
                    If taxon = 1 Then
                        If taxFree = False Then
                            amt = 0
                            BASIC = 0
                        Else
                            'take tax percentage amount 
                            amt = RAte * FREEQTY
                            BASIC = 0
                        End If

                        If changerate > 0 Then
                            change = changerate
                        Else
                            change = ((BASIC) * disamt) / 100
                        End If


                        If CHANGEPER > 0 Then
                            change = change + CHANGEPER
                        End If


                    ElseIf taxon = 2 Then
                        ''extax option
                        'if tax free false then no tax on Exempted 
                        'else charge tax on that 
                        If taxFree = False Then
                            ' taxonrate 2 prices the free quantity at MRP when taxonfree is set,
                            ' and it applies no discount.
                            amt = 0
                        Else
                            'take tax percentage amount 
                            amt = amtto * FREEQTY
                        End If
                        change = 0

                    ElseIf taxon = 3 Then
                        ''extax option
                        'if tax free false then no tax on Exempted 
                        'else charge tax on that 
                        If taxFree = False Then
                            amt = 0
                        Else
                            'take tax percentage amount 
                            amt = (100 / (100 + Val(Rc3.Fields("percent").Value))) * amtto * FREEQTY
                        End If

                        change = 0

                    End If

                    'For All
                    If trnspt = 2 Then
                        amt = amt
                    ElseIf trnspt = 3 Then
                        ' calculateon 3 adds tofff, the running surcharge figure from earlier plan
                        ' lines, to the base.
                        amt = amt + tofff

                    ElseIf trnspt = 1 Then
                        amt = amt

                    End If

                    If LessPerOn <> 0 Then
                        ' The base is reduced by LessPerOnAmt percent; for example, 200 with 10
                        ' becomes 180.
                        amt = amt - ((amt * LessPerOn) / 100)

                    End If

                    If trnsamt <> 0 Then
                        amt = amt + (trnsamt * qty)
                    End If

                    If pms.less > 0 Then
                        change = change - ((change * pms.less) / 100)
                    End If

                    oo = amt
                    common.tt = oo

                    ' Plan lines with a negative percent skip every calculation below.
                    If Val(Rc3.Fields("percent").Value) < 0 Then  'calculate on the given bill no and items only'

                    ElseIf Val(Rc3.Fields("percent").Value) >= 0 Then
                        ' taxsur 2 ignores the base just built and taxes the accumulated toff1
                        ' (for type 2) or extax instead.
                        If Rc3.Fields("taxsur").Value = 2 Then
                            If taxon = 2 Then
                                common.tt = toff1
                            Else
                                common.tt = extax
                            End If
                        End If

                        ' afterbefore 1 subtracts the discount held in change before the
                        ' percentage is applied; any other value taxes the full base.
                        If Rc3.Fields("afterbefore").Value = 1 Then ' after
                            oo = common.tt - change
                        Else
                            oo = common.tt
                        End If


                        If Rc3.Fields("afterbefore").Value = 1 Then
                            If Rc3.Fields("taxsur").Value = 3 Then 'sur before on salsur tax 
                                ' taxsur 3 lines are surcharges: they add to taxamo directly and
                                ' lower oo instead of raising it.
                                tofff = (extax - tofff) + ((common.tt - change) * Rc3.Fields("percent").Value) / 100
                                taxamo = taxamo + ((common.tt - change) * Rc3.Fields("percent").Value) / 100
                                oo = oo - ((common.tt - change) * Rc3.Fields("percent").Value / 100)
                            Else
                                extax = (extax - tofff) + ((common.tt - change) * Rc3.Fields("percent").Value) / 100
                                toff1 = toff1 + ((common.tt - change) * Rc3.Fields("percent").Value) / 100
                                tempAMt = ((common.tt - change) * Rc3.Fields("percent").Value) / 100
                                oo = oo + ((common.tt - change) * Rc3.Fields("percent").Value) / 100

                            End If
                        Else
                            If Rc3.Fields("taxsur").Value = 3 Then 'sur
                                tofff = (extax - tofff) + ((common.tt - change) * Rc3.Fields("percent").Value) / 100
                                taxamo = taxamo + ((common.tt - change) * Rc3.Fields("percent").Value) / 100
                                oo = oo - ((common.tt - change) * Rc3.Fields("percent").Value / 100)
                            Else
                                extax = (extax - tofff) + (common.tt * Rc3.Fields("percent").Value) / 100
                                toff1 = toff1 + (common.tt * Rc3.Fields("percent").Value) / 100
                                tempAMt = (common.tt * Rc3.Fields("percent").Value) / 100
                                oo = oo + (common.tt * Rc3.Fields("percent").Value) / 100

                            End If

                        End If
                        ' tofff falls back to taxamo when no surcharge has set it.
                        If tofff = 0 Then
                            tofff = taxamo
                        End If

                        ' For taxsur 1 and 3, oo becomes common.tt, so the next plan line
                        ' compounds on this one; for example, a base of 200 at 5% gives 210.
                        If Rc3.Fields("taxsur").Value = 1 Then
                            common.tt = oo
                        ElseIf Rc3.Fields("taxsur").Value = 3 Then
                            common.tt = oo
                        End If

                        ' Format rounds tempAMt to two decimals as a string, which Option Strict
                        ' Off converts back to a number for the sum. In the 200 at 5% case, taxamo
                        ' becomes 10.
                        taxamo = taxamo + Format(tempAMt, "########0.00")
                        ' Reimbursable amounts are collected in rimbamt, separately from the
                        ' returned total.
                        If Rc3.Fields("reimbursable").Value = True Then
                            rimbamt = rimbamt + tempAMt
                        End If

                    End If
                    Rc3.MoveNext()
                    ' amt carries this line's tax forward and remains the base for a following
                    ' plan line whose taxonrate is not 1, 2 or 3.
                    amt = tempAMt
                Loop

                Rct.MoveNext()
            Loop
        End If
vv:
        ' The result is returned as text with at least one integer digit and two decimals, for
        ' example "10.00".
        Return Format(taxamo, "###########0.00")
    End Function

End Module
