' Works out the tax on one item line from the named tax plan's rows, taken in their "orderby"
' order, and returns either the total tax or only the share posted to one account. For each row it
' builds a taxable base from rate, MRP or tax-inclusive MRP. It then applies the row's percent
' before or after discount. Added taxes build up in sur2, which later rows can take into their own
' base.
Option Strict Off
Option Explicit On
Imports ICSharpCode.SharpZipLib.Zip
Imports ADODB
Imports PmsEssacNet4V2.clsTransaction
Imports System.Drawing.Printing

Partial Module ModDos
    ''' <summary>
    ''' Acname selects which account's share to return. A positive ddd is an absolute discount
    ''' amount that overrides the Dis1 percent. The result is Nothing when acname is positive but no
    ''' plan row carries that account.
    ''' </summary>
    Function TaxCalFirst(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Integer, ByVal ddd As Double) As Object
        Dim Amt40 As Object
        Dim Amt2 As Object
        Dim AddTax As Double
        Dim sur As Object
        Dim sur2 As Double
        Dim How1 As Object
        Dim CalculateOn As Object
        Dim SurA As Double
        Dim SurB As Double
        Dim acnamecntr As Object
        Dim rspd As New ADODB.Recordset
        Dim TaxSurType As Object
        Dim AfterBeforeType As Object
        Dim tc As Object
        Dim CNT As Object
        Dim fre As Object
        Dim TaxableAmount As Object
        Dim RateType As Object
        Dim Amount As Double

        ' Quotes in the plan name are doubled so the literal cannot break. A static cursor lets
        ' RecordCount and MoveFirst be used for the repeated passes below.
        rspd.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(TaxPlan1)), "'", "''") & "') order by orderby", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        ' With an account given, the rows are first scanned to see if any belong to it. With none,
        ' the function skips to Label62 and no return value is set.
        If acname > 0 Then
            acnamecntr = 0
            If rspd.RecordCount > 0 Then
                rspd.MoveFirst()
                Do While Not rspd.EOF
                    If rspd.Fields("account").Value = acname Then
                        acnamecntr = acnamecntr + 1
                    End If
                    rspd.MoveNext()
                Loop
            End If
            If acnamecntr = 0 Then
                GoTo Label62
            End If
        End If
        ' The rows are counted by walking the cursor rather than trusting RecordCount, then
        ' rewound.
        If rspd.RecordCount > 0 Then rspd.MoveFirst()
        tc = 0
        Do While Not rspd.EOF
            tc = tc + 1
            rspd.MoveNext()
        Loop
        If rspd.RecordCount > 0 Then rspd.MoveFirst()
        ' The loop runs for rows 1 to tc - 1, so the last row in "orderby" order is never read.
        For CNT = 1 To tc - 1
            TaxSurType = rspd.Fields("taxsur").Value
            AfterBeforeType = rspd.Fields("afterbefore").Value
            RateType = rspd.Fields("taxonrate").Value
            fre = rspd.Fields("taxonfree").Value
            CalculateOn = rspd.Fields("calculateon").Value
            ' Taxonrate 1 taxes rate × quantity, with free quantity included when taxonfree is
            ' set. The discount Amt40 is worked out only here, from the paid quantity.
            If RateType = 1 Then
                If fre = False Then
                    TaxableAmount = Rate1 * Qty1
                    Amt2 = Rate1 * Qty1
                Else
                    TaxableAmount = Rate1 * (Qty1 + Free1)
                    Amt2 = Rate1 * Qty1
                End If
                If ddd > 0 Then
                    Amt40 = ddd
                Else
                    Amt40 = (Amt2 * Dis1) / 100
                End If
            ElseIf RateType = 2 Then
                If fre = False Then
                    TaxableAmount = Mrp1 * Qty1
                Else
                    TaxableAmount = Mrp1 * (Qty1 + Free1)
                End If
                Amt40 = 0
            ElseIf RateType = 3 Then
                If fre = False Then
                    TaxableAmount = (100 / (100 + Val(rspd.Fields("percent").Value))) * Mrp1 * Qty1
                Else
                    TaxableAmount = (100 / (100 + Val(rspd.Fields("percent").Value))) * Mrp1 * (Qty1 + Free1)
                End If
                Amt40 = 0
            End If
            ' Unless calculateon is 2, the tax already added by earlier rows (sur2) joins this
            ' row's base, so taxes cascade.
            If CalculateOn = 2 Then
                TaxableAmount = TaxableAmount
            Else
                TaxableAmount = TaxableAmount + sur2
            End If
            If RateType = 1 Then
                If Not Addl = 0 Then
                    TaxableAmount = TaxableAmount + (Addl * Qty1)
                End If
            End If
            ' Less is a module-level percent that shrinks the discount before it is used.
            If less > 0 Then
                Amt40 = Amt40 - ((Amt40 * less) / 100)
            End If
            SurA = 0
            SurB = 0
            ' The per-row tax (sur) is cleared here, so deducted rows add nothing to the account
            ' share.
            sur = 0
            Amount = TaxableAmount
            common.tt = Amount
            If Not (Val(rspd.Fields("percent").Value) = 0) Then
                If rspd.Fields("taxsur").Value = 2 Then
                    common.tt = SurA
                End If
                ' Afterbefore 1 taxes the discounted base. For example, rate 100, quantity 2 and
                ' 10% discount give (200 - 20) × 5% = 9. A next 2% row with calculateon 1 then
                ' gives (209 - 20) × 2% = 3.78, so sur2 = 12.78.
                If rspd.Fields("afterbefore").Value = 1 Then
                    If rspd.Fields("taxsur").Value = 3 Then
                        SurB = SurA - SurB + ((common.tt - Amt40) * rspd.Fields("percent").Value) / 100
                        AddTax = AddTax + (((common.tt - Amt40) * rspd.Fields("percent").Value) / 100)
                        Amount = Amount - (((common.tt - Amt40) * rspd.Fields("percent").Value) / 100)
                    Else
                        SurA = SurA - SurB + ((common.tt - Amt40) * rspd.Fields("percent").Value) / 100
                        sur2 = sur2 + (((common.tt - Amt40) * rspd.Fields("percent").Value) / 100)
                        sur = ((common.tt - Amt40) * rspd.Fields("percent").Value) / 100
                        Amount = Amount + (((common.tt - Amt40) * rspd.Fields("percent").Value) / 100)
                    End If
                Else
                    ' Taxsur 3 rows are deducted and always use the discounted base. Others here
                    ' use the full base.
                    If rspd.Fields("taxsur").Value = 3 Then
                        SurB = SurA - SurB + ((common.tt - Amt40) * rspd.Fields("percent").Value) / 100
                        AddTax = AddTax + (((common.tt - Amt40) * rspd.Fields("percent").Value) / 100)
                        Amount = Amount - (((common.tt - Amt40) * rspd.Fields("percent").Value) / 100)
                    Else
                        SurA = SurA - SurB + ((common.tt * rspd.Fields("percent").Value) / 100)
                        sur2 = sur2 + ((common.tt * rspd.Fields("percent").Value) / 100)
                        sur = (common.tt * rspd.Fields("percent").Value) / 100
                        Amount = Amount + ((common.tt * rspd.Fields("percent").Value) / 100)
                    End If
                End If
                If rspd.Fields("taxsur").Value = 1 Then
                    common.tt = Amount
                ElseIf rspd.Fields("taxsur").Value = 3 Then
                    common.tt = Amount
                End If
                If rspd.Fields("account").Value = acname Then
                    How1 = How1 + sur
                End If
            End If
            rspd.MoveNext()
        Next
        ' The account's share is returned only when it is positive. Otherwise the total added tax
        ' is returned.
        If How1 > 0 And acname > 0 Then
            TaxCalFirst = How1
        Else
            TaxCalFirst = sur2
        End If
Label62:
    End Function
End Module
