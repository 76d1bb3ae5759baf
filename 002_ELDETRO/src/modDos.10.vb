' Computes the total tax for one sales invoice by reading its detail lines and applying each
' line's tax plan rows in sequence. For each line, every taxplan row whose name matches the line's
' tax field picks a taxable base from rate, MRP or MRP with the tax backed out. It can then add
' earlier taxes, trim the base, and deduct a discount before taking its percentage. Each row's tax
' is rounded to two decimals and summed across all lines. The sum is returned as a formatted
' string.
Partial Module ModDos
    ''' <summary>
    ''' Returns a string such as "9.00" rather than a number; an invoice with no detail rows returns
    ''' "0.00". With On Error Resume Next, a failing statement is skipped and the loop carries on
    ''' with whatever values the variables already hold.
    ''' </summary>
    Public Function SaleOnAmtTotalTax(ByVal MyTempSale As ADODB.Recordset)
        On Error Resume Next
        Dim invb, orgsaletaxb, orgmrpb, mrpb, qtyb, freeb, taxb, discb, rateb, itemcode As Object
        Dim totsaletaxb, tottaxb, subtaxarb, freetaxb, totdiscb, slabb As Object
        Dim taxnameb, taxsurb, afterbeforeb, calchoiceb, freecommon, nextoffreeb, tax1less As Object
        Dim calcslab, slabsh, taxslab, demo1, discafterrateb, tax1maxamt, ttuax As Object
        Dim testdisc, disc2b, reimbursetaxb As Double
        Dim schstr, calcstr As String
        Dim dr As New ADODB.Recordset
        Dim ds As New ADODB.Recordset

        ' The invoice number comes from the current row of the caller's recordset, so the caller
        ' must position it before calling.
        invb = MyTempSale.Fields("invno").Value
        ' Single quotes are doubled to keep the invoice number inside the SQL literal. The static
        ' cursor (3) makes RecordCount usable, and recpos keeps the lines in entry order.
        dr.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(invb), "'", "''") & "'" & " order by recpos", G_Con, 3, -1)
        If dr.RecordCount > 0 Then
            dr.MoveFirst()
            orgsaletaxb = 0
            disc2b = 0
            Do While dr.EOF <> True
                orgmrpb = 0
                ' A non-zero original MRP takes priority over the current MRP field.
                orgmrpb = dr.Fields("orgmrp").Value
                If orgmrpb <> 0 Then
                    mrpb = orgmrpb
                Else
                    mrpb = dr.Fields("mrp").Value
                End If
                qtyb = dr.Fields("quantity").Value
                freeb = dr.Fields("freequantity").Value
                taxb = dr.Fields("taxper").Value
                discb = dr.Fields("discountper").Value
                rateb = dr.Fields("rate").Value

                tt = 0
                itemcode = 0
                slabb = calcslab
                tt = slabb
                totsaletaxb = 0
                tottaxb = 0
                testdisc = 0
                subtaxarb = 0
                freetaxb = 0
                totdiscb = 0

                ' The line's tax field is used as the tax plan name, so one line can map to
                ' several ordered taxplan rows.
                taxnameb = taxb
                schstr = taxnameb
                ' ds is reused for every detail line, so it has to be closed before it is reopened
                ' with the next query.
                If ds.State = 1 Then ds.Close()
                calcstr = "select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(schstr)), "'", "''") & "')"
                calcstr = calcstr & " order by orderby asc"
                ds.Open(calcstr, G_Con, 3, -1)
                testdisc = 0
                If ds.RecordCount > 0 Then
                    ds.MoveFirst()
                Else

                End If

                ' The accumulators reset above start fresh for each detail line, so taxes compound
                ' only within the current line's plan.
                Do While ds.EOF <> True
                    taxsurb = ds.Fields("taxsur").Value
                    afterbeforeb = ds.Fields("afterbefore").Value
                    calchoiceb = ds.Fields("taxonrate").Value
                    freecommon = ds.Fields("taxonfree").Value
                    nextoffreeb = ds.Fields("calculateon").Value
                    tax1less = ds.Fields("LessPerOnAmt").Value
                    ' The taxonrate value chooses the base. With 1, the base is rate times
                    ' quantity and the discount percentage is deducted later. With 2, the base is
                    ' MRP times quantity. With 3, it is MRP times quantity with the tax removed.
                    If calchoiceb = 1 Then
                        If freecommon = False Then
                            calcslab = rateb * (qtyb)
                            slabsh = rateb * (qtyb)
                        Else
                            calcslab = rateb * (qtyb)
                            slabsh = rateb * (qtyb)
                        End If

                        If taxslab > 0 Then
                            demo1 = taxslab
                        Else
                            ' Worked example: rate 50, quantity 4 and discount 10 give a base of
                            ' 200 and a deduction of 20.
                            demo1 = (slabsh * discb) / 100
                        End If
                        If discafterrateb > 0 Then
                            demo1 = demo1 + discafterrateb
                        End If

                    Else
                        If calchoiceb = 2 Then
                            If freecommon = False Then
                                calcslab = mrpb * (qtyb)
                            Else
                                calcslab = mrpb * (qtyb)
                            End If
                            demo1 = 0
                        Else
                            If calchoiceb = 3 Then
                                If freecommon = False Then
                                    ' Backs the tax out of an inclusive MRP. For example, MRP 105,
                                    ' quantity 2 and percent 5 give 100/105 × 105 × 2 = 200.
                                    calcslab = (100 / (100 + Val(ds.Fields("percent").Value))) * mrpb * (qtyb)
                                Else
                                    calcslab = (100 / (100 + Val(ds.Fields("percent").Value))) * mrpb * (qtyb)
                                End If
                                demo1 = 0
                            End If
                        End If
                    End If

                    ' Unless calculateon is 2, the taxes already accumulated for this line are
                    ' added to the base, so later rows tax on top of earlier ones.
                    If nextoffreeb = 2 Then
                        calcslab = calcslab
                    Else
                        calcslab = calcslab + totdiscb
                    End If

                    ' LessPerOnAmt cuts the base by that percentage; for example, 10 turns 200
                    ' into 180.
                    If tax1less <> 0 Then
                        calcslab = calcslab - (calcslab * tax1less / 100)
                    End If
                    If tax1maxamt <> 0 Then
                        calcslab = calcslab + (tax1maxamt * qtyb)
                    End If

                    If less > 0 Then
                        demo1 = demo1 - (demo1 * less / 100)
                    End If

                    slabb = calcslab
                    tt = slabb
                    ' Rows with a negative percent are skipped entirely.
                    If Val(ds.Fields("percent").Value) >= 0 Then

                        ' A taxsur of 2 makes this row a surcharge. It is computed on tax already
                        ' accumulated rather than on the base.
                        If ds.Fields("taxsur").Value = 2 Then
                            If nextoffreeb = 2 Then
                                tt = freetaxb
                            Else
                                tt = totsaletaxb
                            End If
                        End If

                        Dim sur1
                        ' When afterbefore is 1, the discount deduction is taken off before the
                        ' percentage is applied. Continuing the earlier example, (200 − 20) × 5 /
                        ' 100 = 9.
                        If ds.Fields("afterbefore").Value = 1 Then
                            sur1 = tt - demo1
                        Else
                            sur1 = tt
                        End If

                        If ds.Fields("afterbefore").Value = 1 Then
                            If ds.Fields("taxsur").Value = 3 Then
                                tottaxb = totsaletaxb - tottaxb + (((tt - demo1) * ds.Fields("percent").Value) / 100)
                                ttuax = ttuax + (((tt - demo1) * ds.Fields("percent").Value) / 100)
                                slabb = slabb - (((tt - demo1) * ds.Fields("percent").Value) / 100)
                            Else
                                ' The ordinary tax path adds the row's tax to the running line
                                ' total and to the base used by later rows.
                                totsaletaxb = totsaletaxb - tottaxb + (((tt - demo1) * ds.Fields("percent").Value) / 100)
                                totdiscb = totdiscb + (((tt - demo1) * ds.Fields("percent").Value) / 100)
                                testdisc = (((tt - demo1) * ds.Fields("percent").Value) / 100)
                                slabb = slabb + (((tt - demo1) * ds.Fields("percent").Value) / 100)
                            End If

                        Else
                            ' A taxsur of 3 records the amount separately and subtracts it from
                            ' the running base instead of adding it.
                            If ds.Fields("taxsur").Value = 3 Then
                                tottaxb = totsaletaxb - tottaxb + (((tt - demo1) * ds.Fields("percent").Value) / 100)
                                ttuax = ttuax + (((tt - demo1) * ds.Fields("percent").Value) / 100)
                                slabb = slabb - (((tt - demo1) * ds.Fields("percent").Value) / 100)
                            Else
                                totsaletaxb = totsaletaxb - tottaxb + ((tt * ds.Fields("percent").Value) / 100)
                                totdiscb = totdiscb + ((tt * ds.Fields("percent").Value) / 100)
                                testdisc = ((tt * ds.Fields("percent").Value) / 100)
                                slabb = slabb + ((tt * ds.Fields("percent").Value) / 100)
                            End If
                        End If
                        ' Holds the first non-zero accumulated tax of the line. Later surcharge
                        ' rows with calculateon 2 use it as their base.
                        If freetaxb = 0 Then
                            freetaxb = totdiscb
                        End If
                        If ds.Fields("taxsur").Value = 1 Then
                            tt = slabb
                        Else
                            If ds.Fields("taxsur").Value = 3 Then
                                tt = slabb
                            End If
                        End If

                        ' Rounding to two decimals happens per plan row before summing, so the
                        ' total equals the sum of the rounded components.
                        disc2b = disc2b + CDbl(Format(testdisc, "########0.00"))

                        ' Reimbursable tax is tallied separately, unrounded, but it does not
                        ' affect the returned value.
                        If ds.Fields("reimbursable").Value = True Then
                            reimbursetaxb = reimbursetaxb + testdisc
                        End If
                    End If

                    ds.MoveNext()
                    subtaxarb = testdisc
                Loop
                dr.MoveNext()
            Loop
        End If
        ' The grand total across all lines and plan rows is returned as a string with two
        ' decimals.
        SaleOnAmtTotalTax = Format(disc2b, "###########0.00")
    End Function
End Module
