' Works out how much has been paid against a bill and what a rate comes to once a named tax plan
' is taken out of it, reading the figures through the shared connection G_Con. Sk_GetOpBillPaidAmt
' adds up the adjustment amounts recorded against one bill, using type codes picked from the kind
' of bill. The two rate functions go through the rows of a tax plan in order: each row picks a
' base from the rate or the MRP, works out that row's tax, and the collected tax is then taken off
' the rate. Every function uses On Error Resume Next, so a failing query or field read does not
' stop execution.
Imports ELDETRO.pms
Imports System.Math
Imports System.Management
Imports System.Data.SqlClient


Partial Module SK_ModExtraReport_2

    ''' <summary>
    ''' Returns the total already adjusted against bill P_BillNo, rounded to two decimals; for
    ''' example P_Type "Purchase" matches Type codes 11, 4 and 21 with a Totype of Opening or
    ''' OpeningCR.
    ''' </summary>
    Function Sk_GetOpBillPaidAmt(ByRef P_BillNo, ByRef P_Type)
        On Error Resume Next
        Dim LastOpBillPayAmt As Double
        Dim StrType As String = String.Empty

        Dim StrcrTo As String = String.Empty

        Dim Rs_LastOpBillPayAmt As New ADODB.Recordset

        ' Matching ignores case through UCase, and each kind of bill puts its own Type codes and
        ' Totype labels into the query.
        If UCase(P_Type) = "DISTRIBUTION" Then
            StrType = "3,15,20"
            StrcrTo = " 'Opening'"
        ElseIf UCase(P_Type) = "PURCHASE" Then
            StrType = "11,4,21"
            StrcrTo = " 'Opening','OpeningCR'"
        ElseIf UCase(P_Type) = "CREDIT" Then
            StrType = "31,1,21"
            StrcrTo = " 'OpeningCR'"
        ElseIf UCase(P_Type) = "DEBIT" Then
            StrType = "6,8,20"
            StrcrTo = " 'OpeningDR'"
        End If


        ' Single quotes in the bill number are doubled so the value stays inside the SQL string
        ' literal.
        Rs_LastOpBillPayAmt.Open("Select Sum(Amount) As Paid From adjustvalue Where tono = '" & Replace(P_BillNo & "", "'", "''") & "' And Type In (" & StrType & ") And Totype In (" & StrcrTo & ")", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

        If Rs_LastOpBillPayAmt.Fields("Paid").Value <> "" Then
            LastOpBillPayAmt = Format(Rs_LastOpBillPayAmt.Fields("Paid").Value, "########0.00")
        Else
            LastOpBillPayAmt = 0
        End If
        Rs_LastOpBillPayAmt.Close()




        Return (Val(LastOpBillPayAmt))

    End Function

    ''' <summary>
    ''' Rows are read in ascending orderby, so earlier taxes feed later ones through SomeAmt.
    ''' Example: one row with TaxOnRate 1, Percent 5 and no LessPerOnAmt, with P_Rate 105, gives
    ''' Someday 5.25, so LessPer is 5.25 and the last step returns 105 / 110.25 * 105 = 100.
    ''' </summary>
    Function Sk_RateWithoutTax_250310(ByRef P_Rate, ByRef P_TaxPlan, ByRef P_Mrp)
        On Error Resume Next
        Dim LessPer As Double

        Dim TempAmount As Double, TempTaxAmount As Double, orderby1Amt As Double
        Dim LessPer1 As Double
        Dim Someday As Double, CalOnTotAmt As Double

        Dim RecordCount1 As Integer
        Dim SomeAmt As Double

        Dim rs As New ADODB.Recordset
        SomeAmt = 0
        rs.Open("Select * From Taxplan Where Taxname = '" & Replace(P_TaxPlan & "", "'", "''") & "' Order By [orderby]", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RecordCount1 = rs.RecordCount

        If RecordCount1 > 0 Then
            While rs.EOF = False
                TempTaxAmount = 0

                If rs.Fields("Percent").Value <> 0 Then
                    LessPer1 = rs.Fields("Percent").Value
                Else
                    LessPer1 = 0
                End If

                ' LessPerOnAmt is a percentage taken off the base before the row's own percent is
                ' applied.
                If rs.Fields("LessPerOnAmt").Value <> 0 Then
                    LessPer = Format(rs.Fields("LessPerOnAmt").Value, "########0.00")
                Else
                    LessPer = 0
                End If

                ' A row with CalculateOn 2 and TaxSur 1 sets the running tax total back to zero.
                If rs.Fields("CalculateOn").Value = 2 And rs.Fields("TaxSur").Value = 1 Then SomeAmt = 0

                ' TaxOnRate picks the base: 1 is the rate, 2 is the MRP, and 3 is the MRP with
                ' this row's percent taken out, so MRP 105 at 5 percent gives 100.
                If rs.Fields("TaxOnRate").Value = 1 Then TempAmount = P_Rate
                If rs.Fields("TaxOnRate").Value = 2 Then TempAmount = P_Mrp
                If rs.Fields("TaxOnRate").Value = 3 Then TempAmount = Val(P_Mrp) / (100 + Val(LessPer1)) * 100

                If Val(LessPer) > 0 Then
                    TempTaxAmount = Val(TempAmount) * Val(LessPer) / 100
                    TempTaxAmount = Format(Val(TempTaxAmount), "########0.00")

                End If

                TempAmount = Val(TempAmount) - Val(TempTaxAmount)
                ' Tax from earlier rows is added to the base, so this row's tax is charged on top
                ' of it.
                TempAmount = Val(TempAmount) + Val(SomeAmt)

                ' A TaxSur 2 row applies its percent to the tax collected so far when CalculateOn
                ' is 1, and to CalOnTotAmt otherwise.
                If rs.Fields("TaxSur").Value = 2 Then
                    If rs.Fields("CalculateOn").Value = 1 Then
                        TempAmount = SomeAmt
                    Else
                        TempAmount = CalOnTotAmt
                    End If
                End If
                Someday = Val(TempAmount) * Val(LessPer1) / 100
                SomeAmt = Val(SomeAmt) + Val(Someday)

                If rs.Fields("orderby").Value = 1 Then orderby1Amt = Val(Someday)
                ' Rate-based tax goes into LessPer for the proportional step at the end, and other
                ' tax goes into TempTaxAmount to be subtracted directly. Each row resets both, so
                ' only the last row's values reach the final steps.
                If rs.Fields("TaxOnRate").Value = 1 Then
                    LessPer = Val(LessPer) + Val(Someday)
                Else
                    TempTaxAmount = Val(TempTaxAmount) + Val(Someday)
                End If

                rs.MoveNext()
            End While
        End If
        ' For example, an MRP-based row at 5 percent on MRP 100 leaves TempTaxAmount at 5, so
        ' P_Rate 120 becomes 115.
        If Val(TempTaxAmount) > 0 Then
            Sk_RateWithoutTax_250310 = P_Rate - Val(TempTaxAmount)
        Else
            Sk_RateWithoutTax_250310 = P_Rate
        End If

        ' Multiplies r by r / (r + LessPer), which takes an added amount LessPer out of r in
        ' proportion.
        If Val(LessPer) > 0 Then
            Sk_RateWithoutTax_250310 = Val(Sk_RateWithoutTax_250310) / (Val(Sk_RateWithoutTax_250310) + Val(LessPer)) * Val(Sk_RateWithoutTax_250310)
        End If

        Sk_RateWithoutTax_250310 = Val(Sk_RateWithoutTax_250310)
        rs.Close()

    End Function

    ''' <summary>
    ''' Rows run in descending orderby, and the tax found is summed into RateWithOutTax, which is
    ''' then taken off the rate. Example: one row with TaxOnRate 1 and Percent 5, P_Rate 105 and no
    ''' discount, gives Someday = 105 * 100 / 105 = 100, so RateWithOutTax is 5 and the result is
    ''' 100.
    ''' </summary>
    Function Sk_RateWithoutTax_250310_InclusiveAfterDiscount(ByRef P_Rate, ByRef P_TaxPlan, ByRef P_Mrp, ByRef P_Disc)
        On Error Resume Next
        Dim LessPer As Double
        Dim TempAmount As Double, TempTaxAmount As Double, orderby1Amt As Double
        Dim LessPer1 As Double
        Dim Someday As Double, CalOnTotAmt As Double, CalOnTotAmtWithTax As Double, RateWithOutTax As Double


        Dim RecordCount1 As Integer
        Dim SomeAmt As Double

        Dim rs As New ADODB.Recordset
        SomeAmt = 0
        rs.Open("Select * From Taxplan Where Taxname = '" & Replace(P_TaxPlan & "", "'", "''") & "' Order By [orderby] DESC", G_Con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        RecordCount1 = rs.RecordCount
        Dim idd As Int16 = 0
        If RecordCount1 > 0 Then
            While rs.EOF = False

                ' When there is a discount and a row is flagged doinclusiveafterdiscount, P_Rate
                ' is replaced once by the MRP less the discount, so MRP 200 at 10 percent gives
                ' 180. Because P_Rate is ByRef, the caller's variable changes too, and idd keeps
                ' later rows from doing it again.
                If Val(P_Disc) > 0 Then
                    If rs.Fields("doinclusiveafterdiscount").Value = 1 Then
                        If idd = 0 Then
                            P_Rate = P_Mrp - ((P_Mrp * (Val(P_Disc))) / 100)
                            idd += 1
                        End If
                    End If
                End If

                TempTaxAmount = 0
                If rs.Fields("Percent").Value <> "" Then
                    LessPer1 = rs.Fields("Percent").Value
                Else
                    LessPer1 = 0
                End If

                If rs.Fields("LessPerOnAmt").Value <> "" Then
                    LessPer = Format(rs.Fields("LessPerOnAmt").Value, "########0.00")
                Else
                    LessPer = 0
                End If

                If rs.Fields("CalculateOn").Value = "2" And rs.Fields("TaxSur").Value = "1" Then SomeAmt = 0

                If rs.Fields("TaxOnRate").Value = "1" Then TempAmount = P_Rate
                If rs.Fields("TaxOnRate").Value = "2" Then TempAmount = P_Mrp
                If rs.Fields("TaxOnRate").Value = "3" Then TempAmount = Val(P_Mrp) / (100 + Val(LessPer1)) * 100

                If Val(LessPer) > 0 Then
                    TempTaxAmount = Val(TempAmount) * Val(LessPer) / 100
                    TempTaxAmount = Format(Val(TempTaxAmount), "########0.00")
                End If

                TempAmount = Val(TempAmount) - Val(TempTaxAmount)
                ' Unlike the other rate function, tax from earlier rows is not added to the base
                ' here.
                TempAmount = Val(TempAmount)

                If rs.Fields("TaxSur").Value = 2 Then
                    If rs.Fields("CalculateOn").Value = "1" Then
                        TempAmount = SomeAmt
                    Else
                        TempAmount = CalOnTotAmtWithTax
                    End If
                End If
                ' An MRP-based row adds its tax on top of the base. Other rows treat the base as
                ' already including tax and take that tax out as base minus base * 100 / (percent
                ' + 100).
                If rs.Fields("TaxOnRate").Value = 2 Then

                    Someday = Val(TempAmount) * Val(LessPer1) / 100
                    RateWithOutTax = RateWithOutTax + Someday
                Else
                    Someday = Val(TempAmount) * 100 / (Val(LessPer1) + 100)
                    RateWithOutTax = RateWithOutTax + TempAmount - Someday

                End If

                ' RateWithOutTax is a running total across rows, so SomeAmt grows by the whole
                ' total on each row.
                SomeAmt = Val(SomeAmt) + Val(RateWithOutTax)

                If rs.Fields("orderby").Value = 1 Then orderby1Amt = Val(RateWithOutTax)
                If rs.Fields("TaxOnRate").Value = 1 Then
                    LessPer = Val(LessPer) + Val(RateWithOutTax)
                Else
                    TempTaxAmount = Val(TempTaxAmount) + Val(RateWithOutTax)
                End If

                rs.MoveNext()
            End While
        End If
        ' P_Rate here is the value after any discount replacement made above.
        Sk_RateWithoutTax_250310_InclusiveAfterDiscount = P_Rate - RateWithOutTax
        Sk_RateWithoutTax_250310_InclusiveAfterDiscount = Val(Sk_RateWithoutTax_250310_InclusiveAfterDiscount)
        rs.Close()

    End Function

End Module
