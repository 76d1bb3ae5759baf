' Adds up the pre-tax base of every tax-plan step for every detail row of one transfer-out
' invoice, and returns the sum as text with two decimals. Each detail row read from
' transferoutdetail by invoice number drives a second query that loads the taxplan steps named by
' the row's taxper, in orderby order. Each step rebuilds the taxable amount from rate, MRP or a
' back-calculated MRP, and adds tax from earlier steps through kol. It then adds the step's base
' GC, either before or after the discount, to totalamountconv. Both recordsets use the shared
' connection G_Con.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Data.OleDb
Imports System.Management
Imports System.Security.Cryptography
Partial Module ModDos
    'Transfer Out
    Public Function TransferoutOnAmtTotal(ByVal MyTempSale As Recordset) As Object
        ' Errors do not stop the function; a failing statement is skipped, so the sum built so far
        ' is still formatted and returned.
        On Error Resume Next
        Dim taxrate, mrp, quantity, freequantity, taxper, discountper, amount As Object
        Dim origtaxrate, taxableamount, tax, surcharge, total, code, period, percent, afterbefore, GBa As Object
        Dim taxsur, reimbursable, taxonrate, taxonfree, less, lessperonamt, Mrpp, totallesspertaxable, totaladdonrate, serialno_org As Object
        Dim GA, GC, lessstring, accountcode, accountcol As Object
        Dim netamount, totalsurcharge As Object
        Dim rec As Single
        Dim totalspecial, additionordeduction, calculateon, classification As Object
        Dim totalamountconv, totalreiumbursable As Double
        Dim MyRecSeTemp As Recordset = New Recordset
        Dim MyRecSeTemp1 As Recordset = New Recordset
        Dim invno As Object
        Dim truedisc As Object
        Dim lessincludedinrate As Object
        Dim subPr As Double
        Dim truerate1, MyStr As String
        Dim kol As Object
        Dim str As String = String.Empty
        invno = MyTempSale.Fields("invno").Value
        Dim cmdSale As Command = New Command
        cmdSale.ActiveConnection = G_Con
        cmdSale.CommandText = "select transferoutdetail.* from transferoutdetail where invno = ?"
        ' The invoice number is left-trimmed before binding, so leading spaces in the caller's
        ' value do not change the match.
        cmdSale.Parameters.Append(cmdSale.CreateParameter("invno", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, LTrim(invno)))
        MyRecSeTemp.Open(cmdSale, , CursorTypeEnum.adOpenStatic)
        If MyRecSeTemp.RecordCount > 0 Then
            MyRecSeTemp.MoveFirst()
            accountcol = 0
            totalamountconv = 0
            Do While Not MyRecSeTemp.EOF
                serialno_org = 0
                ' A nonzero orgmrp takes the place of mrp as the MRP used by rate modes 2 and 3.
                serialno_org = MyRecSeTemp.Fields("orgmrp").Value
                If serialno_org <> 0 Then
                    Mrpp = serialno_org
                Else
                    Mrpp = MyRecSeTemp.Fields("mrp").Value
                End If
                quantity = MyRecSeTemp.Fields("quantity").Value
                freequantity = MyRecSeTemp.Fields("freequantity").Value
                taxper = MyRecSeTemp.Fields("taxper").Value
                discountper = MyRecSeTemp.Fields("discountper").Value
                taxrate = MyRecSeTemp.Fields("rate").Value
                tt = 0
                amount = 0
                netamount = taxableamount
                tt = netamount
                tax = 0
                surcharge = 0
                subPr = 0
                GBa = 0
                total = 0
                ' kol holds the tax added by earlier plan steps of this row, so it must restart at
                ' zero for each detail row.
                kol = 0
                Dim taxper1 As String = String.Empty
                taxper1 = taxper
                ' The tax-plan recordset is reused for every detail row and must be closed before
                ' it is opened again.
                If MyRecSeTemp1.State = 1 Then MyRecSeTemp1.Close()
                Dim cmdTax As Command = New Command
                cmdTax.ActiveConnection = G_Con
                cmdTax.CommandText = "select taxplan.* from taxplan where (taxname = ?) order by orderby asc"
                ' The row's taxper text, trimmed on both sides, is the taxname key, so every plan
                ' step sharing that name applies to the row.
                cmdTax.Parameters.Append(cmdTax.CreateParameter("taxname", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, LTrim(RTrim(taxper1))))
                MyRecSeTemp1.Open(cmdTax, , CursorTypeEnum.adOpenStatic)
                GA = 0
                If MyRecSeTemp1.RecordCount > 0 Then
                    MyRecSeTemp1.MoveFirst()
                Else
                End If
                Do While Not MyRecSeTemp1.EOF
                    taxsur = MyRecSeTemp1.Fields("taxsur").Value
                    afterbefore = MyRecSeTemp1.Fields("afterbefore").Value
                    taxonrate = MyRecSeTemp1.Fields("taxonrate").Value
                    taxonfree = MyRecSeTemp1.Fields("taxonfree").Value
                    calculateon = MyRecSeTemp1.Fields("calculateon").Value
                    lessperonamt = MyRecSeTemp1.Fields("LessPerOnAmt").Value
                    ' taxonrate picks the base. 1 gives rate times quantity with a percentage
                    ' discount in less, 2 gives MRP times quantity, and 3 removes the step's own
                    ' percent from MRP. For example, MRP 112 at 12 percent and quantity 2 gives
                    ' 100/112*112*2 = 200.
                    If taxonrate = 1 Then
                        If taxonfree = False Then
                            taxableamount = taxrate * (quantity)
                            totallesspertaxable = taxrate * (quantity)
                        Else
                            taxableamount = taxrate * (quantity)
                            totallesspertaxable = taxrate * (quantity)
                        End If
                        If totalspecial > 0 Then
                            less = totalspecial
                        Else
                            ' With rate 50, quantity 4 and discountper 10, the base is 200 and
                            ' less is 20.
                            less = ((totallesspertaxable) * discountper) / 100
                        End If
                        If lessincludedinrate > 0 Then
                            less = less + (lessincludedinrate)
                        End If
                    ElseIf taxonrate = 2 Then
                        If taxonfree = False Then
                            taxableamount = (Mrpp) * (quantity)
                        Else
                            taxableamount = ((Mrpp) * (quantity))
                        End If
                        less = 0
                    ElseIf taxonrate = 3 Then
                        If taxonfree = False Then
                            taxableamount = (((100 / (100 + (Val(MyRecSeTemp1.Fields("percent").Value)))) * Mrpp) * (quantity))
                        Else
                            taxableamount = (((100 / (100 + (Val(MyRecSeTemp1.Fields("percent").Value)))) * Mrpp) * (quantity))
                        End If
                        less = 0
                    End If
                    ' Unless calculateon is 2, tax from earlier steps is stacked onto this step's
                    ' base, so a later step is charged on the amount after earlier taxes.
                    If calculateon = 2 Then
                        taxableamount = taxableamount
                    Else
                        taxableamount = taxableamount + kol
                    End If
                    If lessperonamt <> 0 Then
                        ' LessPerOnAmt is a percentage cut of the base itself; 10 on 200 leaves
                        ' 180.
                        taxableamount = taxableamount - ((taxableamount * lessperonamt) / 100)
                    End If
                    If totaladdonrate <> 0 Then
                        taxableamount = taxableamount + (totaladdonrate * quantity)
                    End If
                    ' When pms.less is positive, it reduces the discount by that percentage, for
                    ' example 20 less 25 percent gives 15.
                    If pms.less > 0 Then
                        less = less - ((less * pms.less) / 100)
                    End If
                    netamount = taxableamount
                    tt = netamount
                    ' Steps whose percent is negative are skipped entirely and add nothing to the
                    ' total.
                    If Val(MyRecSeTemp1.Fields("percent").Value) >= 0 Then
                        ' taxsur 2 makes the step's base the earlier tax figure rather than the
                        ' amount: the first-captured total when calculateon is 2, otherwise the
                        ' running tax.
                        If MyRecSeTemp1.Fields("taxsur").Value = 2 Then
                            If calculateon = 2 Then
                                tt = total
                            Else
                                tt = tax
                            End If
                        End If
                        ' afterbefore 1 takes the discount off before the percentage and the base;
                        ' any other value ignores the discount here.
                        If MyRecSeTemp1.Fields("afterbefore").Value = 1 Then
                            GC = (tt - less)
                        Else
                            GC = (tt)
                        End If
                        If MyRecSeTemp1.Fields("afterbefore").Value = 1 Then
                            ' taxsur 3 steps are surcharges; they are deducted from netamount and
                            ' are not added to kol, so later steps do not stack on them.
                            If MyRecSeTemp1.Fields("taxsur").Value = 3 Then
                                surcharge = tax - surcharge + (((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                totalsurcharge = totalsurcharge + (((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                netamount = netamount - ((((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100))
                            Else
                                ' For ordinary steps the percentage is applied and also added to
                                ' kol. For example, a 5 percent step on a base of 180 adds 9, and
                                ' the next step then starts from 209.
                                tax = tax - surcharge + (((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                kol = kol + (((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                subPr = (((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                netamount = netamount + (((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                            End If
                        Else
                            If MyRecSeTemp1.Fields("taxsur").Value = 3 Then
                                surcharge = tax - surcharge + (((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                totalsurcharge = totalsurcharge + (((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                netamount = netamount - ((((tt - less) * (MyRecSeTemp1.Fields("percent").Value)) / 100))
                            Else
                                tax = tax - surcharge + ((tt * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                kol = kol + ((tt * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                subPr = ((tt * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                                netamount = netamount + ((tt * (MyRecSeTemp1.Fields("percent").Value)) / 100)
                            End If

                        End If
                        ' total keeps the first nonzero kol of the row, which a later taxsur 2
                        ' step with calculateon 2 uses as its base.
                        If total = 0 Then total = kol
                        If MyRecSeTemp1.Fields("taxsur").Value = 1 Then
                            tt = netamount
                        ElseIf MyRecSeTemp1.Fields("taxsur").Value = 3 Then
                            tt = netamount
                        End If


                        ' The returned figure sums only these bases, never the tax itself. In the
                        ' two-step example the total is 180 + (209 - 20) = 369.
                        totalamountconv = totalamountconv + GC
                        If MyRecSeTemp1.Fields("reimbursable").Value = True Then
                            totalreiumbursable = totalreiumbursable + subPr
                        End If
                    End If
                    MyRecSeTemp1.MoveNext()
                    GBa = subPr
                Loop
                MyRecSeTemp.MoveNext()
            Loop
        End If
        ' The format pads to at least one integer digit and two decimals, so no detail rows give
        ' "0.00" and 369 gives "369.00".
        TransferoutOnAmtTotal = Format(totalamountconv, "###########0.00")
    End Function

End Module
