' Computes invoice totals for goods given free on a sale. It reads the invoice's detail lines from
' saledetail and, for each line, the taxplan rows whose taxname matches that line's taxper.
' SaleOnAmtTotalFree walks every plan row in orderby sequence, valuing the free quantity, carrying
' earlier tax amounts into later rows and summing the resulting gross amounts. SaleDisTotalFree
' looks only at the first plan row of each line and sums the discount on free goods when that row
' taxes free goods on rate before tax. Both query through the shared connection G_Con and return
' the sum as text with two decimals.
Partial Module ModDos

    ''' <summary>
    ''' Returns the summed gross value of free quantities for the invoice in MyTempSale's current
    ''' row; only that row's invno field is read. Each plan row with a non-negative percent adds its
    ''' own GrossAmount, so a tax name with several plan rows counts the free goods once per row.
    ''' </summary>
    Public Function SaleOnAmtTotalFree(ByVal MyTempSale As ADODB.Recordset) As Object
        ' With Resume Next, a failing statement, such as arithmetic on a null field, is skipped
        ' and the loops carry on with whatever values the variables already hold.
        On Error Resume Next
        Dim InvNo, entry, darate, mainentry, qty, free, salestaxper As Object
        Dim discountper, rate As Object
        Dim GrossAmt, Taxamt, extra, CalOnAmt, cess, lessper As Object
        Dim taxamount, GrossAmount As Object
        Dim Ntaxamount, disamt2, SaleTaxAmt As Object
        Dim ntempamt As Double
        Dim SalePurTot As Double
        Dim taxam As Double
        Dim OrgMRP As Object
        Dim mrp As Object
        Dim Ratef As Object
        Dim total As Object
        Dim R_AMT As Object
        Dim TOrgMRP As Object
        Dim taxsurcharge, SurAmtR, SurAmtP, lessonamt As Object
        Dim taxsur, afterbefore, taxonfree, calculateon, lessperonamt As Object
        Dim sc, tt1, tt2, SurAmt, taxmain, Netratediff As Object
        Dim ODSale As New ADODB.Recordset
        Dim rsTaxPlan1 As New ADODB.Recordset
        Dim stName As String = String.Empty

        InvNo = MyTempSale.Fields("invno").Value
        'Fetching Details Of Sales

        ODSale.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' order by recpos", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        ' A static cursor is opened, so RecordCount gives the real row count; with no detail lines
        ' the function returns "0.00".
        If ODSale.RecordCount > 0 Then
            ODSale.MoveFirst()
            entry = 0
            ntempamt = 0
            While ODSale.EOF = False
                OrgMRP = 0
                ' Val turns a null or non-numeric orgmrp into 0, so the stored mrp is used
                ' whenever no original MRP is recorded.
                OrgMRP = Val(ODSale.Fields("orgmrp").Value)

                If OrgMRP <> 0 Then
                    mrp = OrgMRP
                Else
                    mrp = ODSale.Fields("mrp").Value
                End If

                qty = ODSale.Fields("quantity").Value
                free = ODSale.Fields("freequantity").Value
                salestaxper = ODSale.Fields("taxper").Value
                discountper = ODSale.Fields("discountper").Value
                rate = ODSale.Fields("rate").Value
                ' The per-line accumulators are cleared here, so tax amounts carried from one plan
                ' row to the next stay within a single detail line.
                tt = 0
                taxamount = 0
                sc = total
                tt = sc
                tt1 = 0
                SurAmtR = 0
                taxam = 0
                taxmain = 0
                tt2 = 0
                SurAmtP = 0

                Dim TaxName As String = String.Empty

                TaxName = salestaxper
                If rsTaxPlan1.State = ADODB.ObjectStateEnum.adStateOpen Then rsTaxPlan1.Close()
                ' Quotes in the tax name are doubled so it stays inside the SQL literal; orderby
                ' fixes the sequence in which taxes and surcharges build on each other.
                rsTaxPlan1.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(TaxName)), "'", "''") & "') order by orderby asc", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                taxsurcharge = 0

                If rsTaxPlan1.RecordCount > 0 Then
                    rsTaxPlan1.MoveFirst()
                Else
                End If

                While rsTaxPlan1.EOF = False
                    taxsur = rsTaxPlan1.Fields("taxsur").Value
                    afterbefore = rsTaxPlan1.Fields("afterbefore").Value
                    lessonamt = rsTaxPlan1.Fields("taxonrate").Value
                    taxonfree = rsTaxPlan1.Fields("taxonfree").Value
                    calculateon = rsTaxPlan1.Fields("calculateon").Value
                    lessperonamt = rsTaxPlan1.Fields("LessPerOnAmt").Value
                    ' taxonrate picks the base value of the free goods: 1 uses rate times free
                    ' whether or not taxonfree is set, 2 uses mrp times free, 3 uses mrp with this
                    ' row's percent taken out. With 2 or 3, total is 0 unless taxonfree is true;
                    ' any other code leaves total as the previous row set it.
                    If lessonamt = 1 Then
                        If taxonfree = False Then
                            total = (rate * free)
                            TOrgMRP = 0
                        Else
                            total = (rate * free)
                            TOrgMRP = 0
                        End If
                        If disamt2 > 0 Then
                            SaleTaxAmt = disamt2
                        Else
                            SaleTaxAmt = (((TOrgMRP) * discountper) / 100)
                        End If
                        If cess > 0 Then
                            SaleTaxAmt = SaleTaxAmt + cess
                        End If
                    Else
                        If lessonamt = 2 Then
                            If taxonfree = False Then
                                total = 0
                            Else
                                total = (mrp * free)
                            End If
                            SaleTaxAmt = 0
                        ElseIf lessonamt = 3 Then
                            If taxonfree = False Then
                                total = 0
                            Else
                                ' Example: percent 5, mrp 105 and free 2 give 100/105 × 105 × 2 =
                                ' 200, the pre-tax value of the free units.
                                total = ((((100 / (100 + Val(rsTaxPlan1.Fields("percent").Value))) * mrp) * free))
                            End If
                            SaleTaxAmt = 0
                        End If
                    End If
                    ' Unless calculateon is 2, the tax amounts from earlier plan rows of this line
                    ' (SurAmtP) are added, so a later row is computed on the value plus prior tax.
                    If calculateon = 2 Then
                        total = total
                    Else
                        total = total + SurAmtP
                    End If

                    ' Example: rate 10 and free 3 give total 30; a LessPerOnAmt of 10 cuts it to
                    ' 27.
                    If lessperonamt <> 0 Then
                        total = total - (total * lessperonamt) / 100
                    End If
                    ' Netratediff is applied per charged unit, so it scales with qty, not with the
                    ' free quantity.
                    If Netratediff <> 0 Then
                        total = total + (Netratediff * qty)
                    End If
                    If less > 0 Then
                        SaleTaxAmt = SaleTaxAmt - (SaleTaxAmt * less) / 100
                    End If

                    sc = total

                    tt = sc

                    ' Rows with a negative percent are passed over completely and add nothing to
                    ' the sum.
                    If Val(rsTaxPlan1.Fields("percent").Value) >= 0 Then

                        ' A taxsur of 2 bases the row on earlier tax rather than on value: on tt2
                        ' when calculateon is 2, otherwise on the running tt1. Either value is
                        ' converted to Integer, so it is rounded to a whole number.
                        If rsTaxPlan1.Fields("taxsur").Value = 2 Then
                            If calculateon = 2 Then
                                tt = CType(tt2, Integer)
                            Else
                                tt = CType(tt1, Integer)
                            End If
                        End If
                        ' When afterbefore is 1, SaleTaxAmt is deducted before tax, and that
                        ' deduction lowers both GrossAmount and the percent amount.
                        If rsTaxPlan1.Fields("afterbefore").Value = 1 Then
                            GrossAmount = tt - SaleTaxAmt
                        Else
                            GrossAmount = tt
                        End If
                        If rsTaxPlan1.Fields("afterbefore").Value = 1 Then
                            ' taxsur 3 subtracts its amount from sc and records it in SurAmtR and
                            ' SurAmt. Other codes add to sc and to SurAmtP, which later rows pick
                            ' up through the calculateon step.
                            If rsTaxPlan1.Fields("taxsur").Value = 3 Then
                                SurAmtR = (tt1 - SurAmtR) + ((((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100))
                                SurAmt = SurAmt + (((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100)
                                sc = sc - ((((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100))
                            Else
                                tt1 = (tt1 - SurAmtR) + ((((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100))
                                SurAmtP = SurAmtP + (((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100)
                                taxam = (((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100)
                                sc = sc + (((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100)
                            End If
                        Else
                            If rsTaxPlan1.Fields("taxsur").Value = 3 Then

                                SurAmtR = (tt1 - SurAmtR) + ((((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100))
                                SurAmt = SurAmt + (((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100)
                                sc = sc - ((((tt - SaleTaxAmt) * rsTaxPlan1.Fields("percent").Value) / 100))
                            Else

                                tt1 = (tt1 - SurAmtR) + ((((tt * rsTaxPlan1.Fields("percent").Value) / 100)))
                                SurAmtP = SurAmtP + (((tt * rsTaxPlan1.Fields("percent").Value) / 100))
                                taxam = (((tt * rsTaxPlan1.Fields("percent").Value) / 100))
                                sc = sc + (((tt * rsTaxPlan1.Fields("percent").Value) / 100))

                            End If

                        End If

                        ' tt2 keeps the first nonzero running tax amount of the line, so taxsur 2
                        ' rows with calculateon 2 are based on that amount alone.
                        If tt2 = 0 Then
                            tt2 = SurAmtP
                        End If

                        If rsTaxPlan1.Fields("taxsur").Value = 1 Then
                            tt = sc
                        ElseIf rsTaxPlan1.Fields("taxsur").Value = 3 Then
                            tt = sc
                        End If

                        ' GrossAmount is added for every qualifying plan row, not once per detail
                        ' line.
                        ntempamt = ntempamt + (GrossAmount)

                        If rsTaxPlan1.Fields("reimbursable").Value = True Then
                            SalePurTot = SalePurTot + taxam
                        End If

                    End If
                    rsTaxPlan1.MoveNext()
                    taxmain = taxam
                End While
                ODSale.MoveNext()
            End While
        End If
        ' Example: a sum of 27 returns "27.00"; the format always keeps at least one integer
        ' digit.
        Return Format(ntempamt, "###########0.00")
    End Function
    ''' <summary>
    ''' Returns the total discount on free quantities for the invoice in MyTempSale's current row,
    ''' found through its invno field.
    ''' </summary>
    Public Function SaleDisTotalFree(ByVal MyTempSale As ADODB.Recordset) As Object
        ' As above, any failing statement is skipped and the loop goes on.
        On Error Resume Next
        Dim InvNo, entry, darate, mainentry, qty, free, salestaxper As Object
        Dim discountper, rate As Object
        Dim GrossAmt, Taxamt, extra, CalOnAmt, cess, lessper As Object
        Dim taxamount, GrossAmount As Object
        Dim NTaxamount, ntempamt, SaleTaxAmt, exciseamt, freeamount, totalamount As Object
        Dim mrp, Ratef As Object
        Dim freedisamt2 As Double
        Dim freedisamt As Double
        Dim total As Object
        Dim runno As Object
        Dim R_AMT As Object
        Dim RSALEID As Object
        Dim taxsurcharge, SurAmtR, SurAmtP, lessonamt As Object
        Dim taxsur, afterbefore, taxonfree, calculateon, lessperonamt As Object
        Dim ODSale As New ADODB.Recordset
        Dim rsTaxPlan1 As New ADODB.Recordset
        Dim OrgMRP As Object
        Dim stName As String = String.Empty
        InvNo = MyTempSale.Fields("invno").Value
        'Fetching Details Of Sales

        ODSale.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(InvNo), "'", "''") & "' order by recpos", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        If ODSale.RecordCount > 0 Then
            ODSale.MoveFirst()
            entry = 0
            ' freedisamt2 is the running sum across all detail lines and is cleared only once,
            ' before the loop.
            freedisamt2 = 0
            While ODSale.EOF = False
                OrgMRP = 0
                OrgMRP = ODSale.Fields("orgmrp").Value
                If OrgMRP <> 0 Then
                    mrp = OrgMRP
                Else
                    mrp = ODSale.Fields("mrp").Value
                End If
                qty = ODSale.Fields("quantity").Value
                free = ODSale.Fields("freequantity").Value
                salestaxper = ODSale.Fields("taxper").Value
                discountper = ODSale.Fields("discountper").Value
                rate = ODSale.Fields("rate").Value
                freedisamt = 0
                tt = total

                Dim TaxName As String = String.Empty

                TaxName = salestaxper

                If rsTaxPlan1.State = ADODB.ObjectStateEnum.adStateOpen Then rsTaxPlan1.Close()
                ' Plan rows are ordered by orderby, and only the first of them is read below.
                rsTaxPlan1.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(TaxName)), "'", "''") & "') order by orderby asc", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
                taxsurcharge = 0

                If rsTaxPlan1.RecordCount > 0 Then
                    rsTaxPlan1.MoveFirst()
                Else
                End If

                ' Only the first plan row of the tax name decides the discount for the line,
                ' because no inner loop walks the remaining rows.
                taxsur = rsTaxPlan1.Fields("taxsur").Value
                afterbefore = rsTaxPlan1.Fields("afterbefore").Value
                lessonamt = rsTaxPlan1.Fields("taxonrate").Value
                taxonfree = rsTaxPlan1.Fields("taxonfree").Value
                calculateon = rsTaxPlan1.Fields("calculateon").Value
                lessperonamt = rsTaxPlan1.Fields("LessPerOnAmt").Value
                ' A discount is counted only when taxonrate is 1, taxonfree is true and
                ' afterbefore is 1. Every other combination adds nothing for the line.
                If lessonamt = 1 Then
                    If taxonfree = False Then
                    Else

                        If rsTaxPlan1.Fields("afterbefore").Value = 1 Then
                            free = ODSale.Fields("freequantity").Value
                            discountper = ODSale.Fields("discountper").Value
                            rate = ODSale.Fields("rate").Value

                            ' Example: rate 10, freequantity 3 and discountper 5 give (10 × 3 /
                            ' 100) × 5 = 1.5.
                            freedisamt = ((ODSale.Fields("rate").Value * ODSale.Fields("freequantity").Value) / 100) * ODSale.Fields("discountper").Value
                            freedisamt2 = freedisamt2 + freedisamt

                        End If
                    End If
                End If

                ' The next detail line gets its plan recordset closed and reopened at the top of
                ' the loop.
                ODSale.MoveNext()
            End While


        End If

        ' The sum is returned as text such as "1.50"; with no detail lines it is "0.00".
        Return Format(freedisamt2, "###########0.00")

    End Function


End Module
