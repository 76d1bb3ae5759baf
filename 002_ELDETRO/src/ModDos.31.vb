' Turns numeric quantities into packing text and works out amounts from a named tax plan.
' RetPackVal splits a quantity's text at its decimal point: the whole part is counted in sHead1
' units, the fraction becomes a count of sHead2 units, and any free quantity is added after a "+".
' TaxCalOnAmount reads the tax plan rows in their orderby sequence. For each row it works out a
' base, a discount and a tax. It keeps a running tax total that later rows can add to their base,
' and it returns accumulated taxable amounts. The two functions do not call each other.
Partial Module ModDos

    ''' <summary>
    ''' No return type is declared, so the result is an Object.
    ''' </summary>
    Public Function RetPackVal(ByVal Qty1 As Double, ByVal Free1 As Double, ByVal sHead1 As String, ByVal sHead2 As String)
        ' sHead1 eg. Strip or Tab, sHead2 eg. Cap or .

        Dim sQty As Double, sPacking As String = String.Empty
        Dim Tmp1, Tmp2, Tmp3 As Object
        Tmp1 = 0
        sQty = Qty1
        ' InStr is given the Double, so it searches the number's string form, and the split
        ' depends on that text containing ".".
        Tmp1 = InStr(sQty, ".")
        If Tmp1 > 0 Then
            Tmp2 = Mid(sQty, 1, Tmp1 - 1)
            Tmp3 = Mid(sQty, Tmp1 + 1)
            Tmp3 = "." & Tmp3
            'Changes on 17/11/2014 for 2 figure qty to be treated as units
            If Tmp3 < 1 Then
                ' For example, Qty1 2.5 gives Tmp2 "2" and Tmp3 ".5", so sPacking is 500. With
                ' Free1 0 and heads Strip and Cap, the result is "2Strip 500Cap".
                sPacking = Tmp3 * 1000
            ElseIf Mid(Tmp3, 1, 2) = "00" Then
                sPacking = Tmp3 * 1
            ElseIf Mid(Tmp3, 1, 1) = "0" Then
                sPacking = Tmp3 * 10
            Else
                sPacking = Tmp3 * 100
            End If
            If Free1 = 0 Then
                ' A zero whole part, as in 0.25, leaves out sHead1 and returns only "250" followed
                ' by sHead2.
                If Val(Tmp2) = 0 Then
                    RetPackVal = sPacking & sHead2
                Else
                    RetPackVal = Tmp2 & "" & sHead1 & " " & sPacking & "" & sHead2
                End If
            Else
                RetPackVal = RetPackVal & "+" & Free1
            End If

        Else
            ' With no decimal point, Qty1 3 and Free1 1 give "3Strip+1".
            If Free1 = 0 Then
                RetPackVal = sQty & sHead1

            Else
                RetPackVal = sQty & sHead1 & "+" & Free1
            End If

        End If
        Return RetPackVal
    End Function

    ''' <summary>
    ''' Each plan row sets a base, a discount and a percentage. The running taxable total Amount2 is
    ''' what gets returned, not the tax itself.
    ''' </summary>
    Function TaxCalOnAmount(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Integer, ByVal ddd As Double) As Object
        'This function will return Tax Amount against Given Mrp or Rate as on Mrp or Rate on Fully incl Qty,Free and Percent
        Dim a1 As ADODB.Recordset = New ADODB.Recordset()
        Dim res As Object
        Dim Rate2 As Double
        Dim Amount1 As Object, Amount2 As Object
        Dim Amount3 As Double
        Dim str2 As Object, str1 As Object, str00 As Object, str11 As Object, str111 As Object
        Dim str5 As Double, Amount12 As Object, tmp45 As Object
        Dim tmp55 As Double, tmp56 As Double

        ' Padding is trimmed and quotes are doubled before the name goes into the SQL. Rows are
        ' read in orderby sequence so that each row can build on tax from the rows before it.
        a1.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(TaxPlan1)), "'", "''") & "') order by orderby", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        ' For a positive account, the function jumps to exit_Fun when no plan row posts to that
        ' account, and it then returns Nothing.
        If acname > 0 Then
            Dim cnt As Object
            cnt = 0
            If a1.RecordCount > 0 Then
                a1.MoveFirst()
                Do While Not a1.EOF
                    If a1.Fields("account").Value = acname Then
                        cnt = cnt + 1
                    End If
                    a1.MoveNext()
                Loop
            End If
            If (cnt = 0) Then GoTo exit_Fun
        End If
        If a1.RecordCount > 0 Then a1.MoveFirst()
        Do While Not a1.EOF
            str1 = a1.Fields("taxsur").Value
            str2 = a1.Fields("afterbefore").Value
            str00 = a1.Fields("taxonrate").Value
            str11 = a1.Fields("taxonfree").Value
            str111 = a1.Fields("calculateon").Value
            ' taxonrate chooses the base: 1 is rate times quantity, 2 is MRP times quantity, and 3
            ' is MRP with the tax taken out. When taxonfree is set, free units are included in the
            ' base.
            If str00 = 1 Then
                If str11 = False Then
                    Amount1 = Rate1 * Qty1
                    Amount12 = Rate1 * Qty1
                Else
                    Amount1 = Rate1 * (Qty1 + Free1)
                    Amount12 = Rate1 * Qty1
                End If
                ' An explicit discount amount ddd is used before the percentage. The percentage
                ' applies only to paid units, because Amount12 leaves out Free1.
                If ddd > 0 Then
                    tmp45 = ddd
                Else
                    tmp45 = Amount12 * Dis1 / 100
                End If

            ElseIf str00 = 2 Then
                If str11 = False Then
                    Amount1 = Mrp1 * Qty1
                Else
                    Amount1 = Mrp1 * (Qty1 + Free1)
                End If
                tmp45 = 0
            ElseIf str00 = 3 Then
                If str11 = False Then
                    ' For example, Mrp1 112 with percent 12 gives a base of 100 per unit.
                    Amount1 = 100 / (100 + Val((a1.Fields("percent").Value))) * Mrp1 * Qty1
                Else
                    Amount1 = 100 / (100 + Val((a1.Fields("percent").Value))) * Mrp1 * (Qty1 + Free1)
                End If
                tmp45 = 0
            End If
            If str111 = 2 Then
                Amount1 = Amount1
            Else
                ' When calculateon is not 2, the tax is compounded: tmp55, the tax summed over
                ' earlier rows, is added to the base.
                Amount1 = Amount1 + tmp55
            End If
            If Addl <> 0 Then
                Amount1 = Amount1 + Addl * Qty1
            End If
            'Case of Less on Rate
            If less > 0 Then
                tmp45 = tmp45 - ((tmp45 * less) / 100)
            End If
            str5 = 0
            Dim amt20 As Double = 0
            Amount3 = Format((Amount1), "##########0.00")

            tt = Amount3
            ' Rows with a negative percent add nothing.
            If Val(a1.Fields("percent").Value) >= 0 Then
                ' For taxsur 2, the tax is based on str5, which is zero at this point because it
                ' is reset for every row.
                If a1.Fields("taxsur").Value = 2 Then

                    tt = str5
                End If
                ' When afterbefore is 1, tax is charged on the amount after discount. Otherwise it
                ' is charged on the full amount.
                If a1.Fields("afterbefore").Value = 1 Then
                    ' For taxsur 3, the tax is subtracted from Amount3 and Amount2 is left
                    ' unchanged.
                    If a1.Fields("taxsur").Value = 3 Then

                        amt20 = str5 - amt20 + ((tt - tmp45) * a1.Fields("percent").Value / 100)
                        tmp56 = tmp56 + ((tt - tmp45) * a1.Fields("percent").Value / 100)
                        Amount3 = Amount3 - ((tt - tmp45) * a1.Fields("percent").Value / 100)
                    Else

                        ' For example, Rate1 100, Qty1 2, Dis1 10 and percent 5 give tt 200 and
                        ' tmp45 20. The tax is then 9, Amount3 becomes 209 and Amount2 gains 180.
                        str5 = str5 - amt20 + ((tt - tmp45) * a1.Fields("percent").Value / 100)
                        tmp55 = tmp55 + ((tt - tmp45) * a1.Fields("percent").Value / 100)
                        Amount3 = Amount3 + ((tt - tmp45) * a1.Fields("percent").Value / 100)
                        Amount2 = Amount2 + (tt - tmp45)
                    End If
                Else
                    If a1.Fields("taxsur").Value = 3 Then

                        amt20 = str5 - amt20 + ((tt - tmp45) * a1.Fields("percent").Value / 100)
                        tmp56 = tmp56 + ((tt - tmp45) * a1.Fields("percent").Value / 100)
                        Amount3 = Amount3 - ((tt - tmp45) * a1.Fields("percent").Value / 100)
                    Else
                        str5 = str5 - amt20 + ((tt) * a1.Fields("percent").Value / 100)
                        tmp55 = tmp55 + ((tt) * a1.Fields("percent").Value / 100)
                        Amount3 = Amount3 + ((tt) * a1.Fields("percent").Value / 100)
                        Amount2 = Amount2 + tt
                    End If
                End If
                If a1.Fields("taxsur").Value = 1 Then
                    tt = Amount3
                ElseIf a1.Fields("taxsur").Value = 3 Then
                    tt = Amount3

                End If

                ' Only rows posted to acname add to the result. Each one adds the running Amount2,
                ' which already includes the bases of earlier rows.
                If a1.Fields("account").Value = acname Then
                    TaxCalOnAmount = TaxCalOnAmount + Format((Amount2), "##########0.00")
                End If
            End If
            a1.MoveNext()
        Loop
        ' The account total is returned only when it is positive and an account was given.
        ' Otherwise the function returns the taxable base summed over all rows.
        If (TaxCalOnAmount > 0 And acname > 0) Then
            res = TaxCalOnAmount
        Else
            res = Amount2
        End If
        Return res
exit_Fun:

    End Function

End Module
