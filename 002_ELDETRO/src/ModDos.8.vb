' Totals the detail lines of a transfer-out invoice. Each function takes a recordset positioned on
' an invoice row, reads its invno, and opens a static recordset of the matching transferoutdetail
' rows on the connection G_Con. The three MRP totals sum mrp times the paid quantity, the free
' quantity, or both. TransferoutOnAmtTotalFree instead runs each detail line through the taxplan
' steps named by its taxper and adds up the base amounts those steps compute. Each returns its
' total as a two-decimal string.
Imports System.Data.OleDb
Imports System.Security.Cryptography
Imports System.Net.Http
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Microsoft.VisualBasic.Compatibility
Partial Module ModDos

    ''' <summary>
    ''' Returns the sum of the base amount computed by each matching tax plan step with a
    ''' non-negative percent, over every detail line, formatted with two decimals. A line whose
    ''' taxper names no taxplan row adds nothing.
    ''' </summary>
    Public Function TransferoutOnAmtTotalFree(ByVal MyTempSale As ADODB.Recordset)
        ' Errors are not raised to the caller: a failing statement is skipped, and the function
        ' returns whatever total it has reached.
        On Error Resume Next
        Dim MyTempTransferoutD As New ADODB.Recordset
        Dim MyRsTax As New ADODB.Recordset
        Dim MyQty As Object
        Dim MyRateBD, OrgRate, InvNo, Amt, MyTaxPer, MyDiscPer, MyRate, BasicAmt, MyBasicAmt As Object
        Dim TaxTotal, SurTotal, TotalAmt, TaxTotal1, TotalAmt1, BasicTotal, LineTotal, BaT, Perc, AfteBefore As Object
        Dim OnRate, OnFree, CalOn, lessamt, lessper, lessaddamt, addamt As Object
        Dim FreeQty, DiscBase As Object
        Dim TaxCode As String = String.Empty
        Dim TaxSTotal As Double
        Dim TotTO As Double = 0
        Dim ReimbAmt As Double = 0
        InvNo = MyTempSale.Fields("invno").Value
        ' Single quotes in the invoice number are doubled so the value stays inside the SQL string
        ' literal; only leading spaces are trimmed.
        MyTempTransferoutD.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "'", G_Con, ADODB.CursorTypeEnum.adOpenStatic)

        If MyTempTransferoutD.RecordCount > 0 Then
            MyTempTransferoutD.MoveFirst()
            BasicAmt = 0
            TotTO = 0
            While Not MyTempTransferoutD.EOF
                OrgRate = 0
                ' A nonzero original MRP takes precedence over the current mrp as the rate used by
                ' the MRP-based free-goods rules (OnRate 2 and 3).
                OrgRate = Val(MyTempTransferoutD.Fields("orgmrp").Value)
                If OrgRate <> 0 Then
                    MyRateBD = OrgRate
                Else
                    MyRateBD = MyTempTransferoutD.Fields("mrp").Value
                End If

                MyQty = MyTempTransferoutD.Fields("quantity").Value
                FreeQty = MyTempTransferoutD.Fields("freequantity").Value

                MyTaxPer = MyTempTransferoutD.Fields("taxper").Value
                MyDiscPer = MyTempTransferoutD.Fields("discountper").Value
                MyRate = MyTempTransferoutD.Fields("rate").Value
                tt = 0

                ' The running tax totals used for cascading are reset here, so each detail line
                ' starts its own chain of tax steps.
                BasicTotal = 0
                Amt = MyBasicAmt
                tt = Amt
                TaxTotal = 0
                SurTotal = 0
                TaxSTotal = 0
                LineTotal = 0
                TotalAmt1 = 0
                TotalAmt = 0
                TaxCode = ""
                TaxCode = MyTaxPer
                If MyRsTax.State = 1 Then MyRsTax.Close()
                ' The line's taxper holds a tax plan name. Its steps are read in orderby sequence
                ' because later steps can build on tax accumulated by earlier ones through CalOn
                ' and taxsur 2.
                MyRsTax.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(TaxCode)), "'", "''") & "') order by orderby asc", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
                Dim TaxTotalF As Object
                TaxTotalF = 0
                If MyRsTax.RecordCount > 0 Then
                    MyRsTax.MoveFirst()
                Else
                End If
                While Not MyRsTax.EOF
                    Perc = MyRsTax.Fields("taxsur").Value
                    AfteBefore = MyRsTax.Fields("afterbefore").Value
                    OnRate = MyRsTax.Fields("taxonrate").Value
                    OnFree = MyRsTax.Fields("taxonfree").Value
                    CalOn = MyRsTax.Fields("calculateon").Value
                    lessper = MyRsTax.Fields("LessPerOnAmt").Value
                    ' OnRate picks the base. 1 uses the sale rate times the paid quantity, or
                    ' times the free quantity when the step is marked for free goods. 2 and 3 give
                    ' a base only for free-goods steps, computed from MRP times the free quantity.
                    If OnRate = 1 Then
                        If OnFree = False Then
                            MyBasicAmt = MyRate * MyQty
                            DiscBase = 0
                        Else
                            MyBasicAmt = MyRate * FreeQty
                            DiscBase = 0
                        End If
                        If lessamt > 0 Then
                            BaT = lessamt
                        Else
                            BaT = (DiscBase * MyDiscPer) / 100
                        End If
                        If lessaddamt > 0 Then
                            BaT = BaT + lessaddamt
                        End If
                    ElseIf OnRate = 2 Then
                        If OnFree = False Then
                            MyBasicAmt = 0
                        Else
                            MyBasicAmt = MyRateBD * FreeQty
                        End If
                        BaT = 0
                    ElseIf OnRate = 3 Then
                        If OnFree = False Then
                            MyBasicAmt = 0
                        Else
                            ' Backs the step's own percent out of the MRP before multiplying: with
                            ' MRP 112, percent 12 and 2 free, the base is 100/112 × 112 × 2 = 200.
                            MyBasicAmt = ((100 / (100 + Val(MyRsTax.Fields("percent").Value))) * MyRateBD) * FreeQty
                        End If
                        BaT = 0
                    End If

                    ' CalOn 2 keeps the plain base. Any other value adds the tax already
                    ' accumulated for this line in TotalAmt, so the step taxes on top of earlier
                    ' steps.
                    If CalOn = 2 Then
                        MyBasicAmt = MyBasicAmt
                    Else
                        MyBasicAmt = MyBasicAmt + TotalAmt
                    End If
                    ' LessPerOnAmt reduces the base by a percentage, e.g. a base of 100 with 10
                    ' becomes 90.
                    If lessper <> 0 Then
                        MyBasicAmt = MyBasicAmt - ((MyBasicAmt * lessper) / 100)
                    End If
                    If addamt <> 0 Then
                        MyBasicAmt = MyBasicAmt + (addamt * MyQty)
                    End If
                    If less > 0 Then
                        BaT = BaT - ((BaT * less) / 100)
                    End If

                    Amt = MyBasicAmt
                    tt = Amt

                    ' Only steps with a non-negative percent contribute. A negative percent skips
                    ' both the tax arithmetic and the addition to TotTO.
                    If Val(MyRsTax.Fields("percent").Value) >= 0 Then
                        ' A taxsur 2 step takes its base from earlier tax instead of the amount.
                        ' It uses the first nonzero tax total of the line when CalOn is 2, and the
                        ' running TaxTotal otherwise.
                        If MyRsTax.Fields("taxsur").Value = 2 Then
                            If CalOn = 2 Then
                                tt = TotalAmt1
                            Else
                                tt = TaxTotal
                            End If
                        End If
                        ' With afterbefore 1, the deduction BaT is taken off before the percent is
                        ' applied, and that reduced figure becomes the step's BasicAmt.
                        If MyRsTax.Fields("afterbefore").Value = 1 Then
                            BasicAmt = tt - BaT
                        Else
                            BasicAmt = tt
                        End If
                        If MyRsTax.Fields("afterbefore").Value = 1 Then
                            ' taxsur 3 steps are subtracted from Amt rather than added, and are
                            ' tracked apart in SurTotal and TaxTotal1.
                            If MyRsTax.Fields("taxsur").Value = 3 Then
                                SurTotal = TaxTotal - SurTotal + (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)
                                TaxTotal1 = TaxTotal1 + (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)
                                Amt = Amt - (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)
                            Else
                                TaxTotal = TaxTotal - SurTotal + (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)
                                TotalAmt = TotalAmt + (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)
                                TaxSTotal = (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)
                                Amt = Amt + (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)

                            End If

                        Else
                            If MyRsTax.Fields("taxsur").Value = 3 Then
                                SurTotal = TaxTotal - SurTotal + (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)
                                TaxTotal1 = TaxTotal1 + (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)
                                Amt = Amt - (((tt - BaT) * MyRsTax.Fields("percent").Value) / 100)
                            Else
                                TaxTotal = TaxTotal - SurTotal + (((tt) * MyRsTax.Fields("percent").Value) / 100)
                                TotalAmt = TotalAmt + (((tt) * MyRsTax.Fields("percent").Value) / 100)
                                TaxSTotal = (((tt) * MyRsTax.Fields("percent").Value) / 100)
                                Amt = Amt + (((tt) * MyRsTax.Fields("percent").Value) / 100)

                            End If

                        End If
                        ' TotalAmt1 freezes the first nonzero tax total of the line, which gives
                        ' later taxsur 2 steps a fixed base.
                        If TotalAmt1 = 0 Then
                            TotalAmt1 = TotalAmt
                        End If

                        If MyRsTax.Fields("taxsur").Value = 1 Then
                            tt = Amt
                        ElseIf MyRsTax.Fields("taxsur").Value = 3 Then
                            tt = Amt
                        End If

                        ' BasicAmt is added once per qualifying tax plan step, so a line with two
                        ' steps contributes two bases. With OnRate 2 on free goods, CalOn 2, MRP
                        ' 50, 2 free and no other adjustments, each step's base is 100 and TotTO
                        ' grows by 200.
                        TotTO = CDbl(TotTO + BasicAmt)

                        If MyRsTax.Fields("reimbursable").Value = True Then
                            ReimbAmt = ReimbAmt + TaxSTotal
                        End If
                    End If
                    MyRsTax.MoveNext()
                    LineTotal = TaxSTotal

                End While

                MyTempTransferoutD.MoveNext()
            End While
        End If
        ' The mask has no grouping, e.g. 1234.5 gives 1234.50, and an invoice with no detail lines
        ' gives 0.00.
        TransferoutOnAmtTotalFree = Format(TotTO, "###########0.00")
    End Function
    ''' <summary>
    ''' Sums mrp × quantity over the invoice's detail lines and ignores free quantity; e.g. lines of
    ''' MRP 10 × 3 and 25 × 2 give 80.00.
    ''' </summary>
    Public Function TransferOutMrpTotal(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim MyTempTransferoutD As New ADODB.Recordset
        Dim MyMRPTotal As Object
        Dim InvNo As Object
        InvNo = MyTempSale.Fields("invno").Value
        MyTempTransferoutD.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' ", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        Dim Total As Double = 0
        If MyTempTransferoutD.RecordCount > 0 Then
            MyTempTransferoutD.MoveFirst()
            While Not MyTempTransferoutD.EOF
                Total = Total + (MyTempTransferoutD.Fields("mrp").Value * MyTempTransferoutD.Fields("quantity").Value)
                MyTempTransferoutD.MoveNext()
            End While
        End If
        MyMRPTotal = Format(Total, "######0.00")
        TransferOutMrpTotal = MyMRPTotal
    End Function
    ''' <summary>
    ''' Values only the free goods as the sum of mrp × freequantity, so a line of MRP 20 with 4 free
    ''' adds 80.
    ''' </summary>
    Public Function TransferOutMrpTotalFree(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim MyTempTransferoutD As New ADODB.Recordset
        Dim MyMRPTotal As Object
        Dim InvNo As Object
        InvNo = MyTempSale.Fields("invno").Value
        Dim Total As Double
        MyTempTransferoutD.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' ", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If MyTempTransferoutD.RecordCount > 0 Then
            MyTempTransferoutD.MoveFirst()
            Total = 0
            While Not MyTempTransferoutD.EOF
                Total = Total + (MyTempTransferoutD.Fields("mrp").Value * MyTempTransferoutD.Fields("freequantity").Value)
                MyTempTransferoutD.MoveNext()
            End While
        End If
        MyMRPTotal = Format(Total, "######0.00")
        TransferOutMrpTotalFree = MyMRPTotal
    End Function
    ''' <summary>
    ''' Values paid and free units together at MRP: a line of MRP 20 with 3 sold and 1 free adds 80.
    ''' The result equals the sum of the two previous totals for the same invoice.
    ''' </summary>
    Public Function TransferOutMrpTotalWithFree(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim MyTempTransferoutD As New ADODB.Recordset
        Dim MyMRPTotal As Object
        Dim InvNo As Object
        InvNo = MyTempSale.Fields("invno").Value
        Dim Total As Double
        MyTempTransferoutD.Open("select transferoutdetail.* from transferoutdetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' ", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If MyTempTransferoutD.RecordCount > 0 Then
            MyTempTransferoutD.MoveFirst()
            Total = 0
            While Not MyTempTransferoutD.EOF
                Total = Total + (MyTempTransferoutD.Fields("mrp").Value * (MyTempTransferoutD.Fields("quantity").Value + MyTempTransferoutD.Fields("freequantity").Value))
                MyTempTransferoutD.MoveNext()
            End While
        End If
        MyMRPTotal = Format(Total, "######0.00")
        TransferOutMrpTotalWithFree = MyMRPTotal
    End Function

End Module
