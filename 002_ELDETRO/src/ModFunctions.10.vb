' Removes the tax contained in a tax-inclusive rate, using every row of the named tax plan. Rows
' flagged TaxOnRate "1" each back out a base from the original rate and add their tax to a running
' total, which is finally subtracted from the rate.
Imports ADODB
Partial Module ModFunctions

    Public Function Sk_RateWithoutTax(ByRef P_Rate, ByRef P_TaxPlan) As Object
        On Error Resume Next

        Dim Rs_TaxPlan As New ADODB.Recordset
        Dim V_Rate, V_Amount, V_Tax As Object
        Dim V_Per, V_LessPer, V_LessAmt, V_Count As Object
        V_Tax = 0
        ' Quotes are doubled so the plan name stays inside the SQL literal, and the static cursor
        ' makes RecordCount usable.
        Rs_TaxPlan.Open("Select * From Taxplan Where Taxname = '" & Replace(P_TaxPlan & "", "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        V_Count = Rs_TaxPlan.RecordCount
        If V_Count > 0 Then
            While Rs_TaxPlan.EOF = False
                V_LessAmt = 0
                If Rs_TaxPlan.Fields("Percent").Value <> "" Then V_Per = Rs_TaxPlan.Fields("Percent").Value Else V_Per = 0
                If Rs_TaxPlan.Fields("LessPerOnAmt").Value <> "" Then V_LessPer = Format(Rs_TaxPlan.Fields("LessPerOnAmt").Value, "########0.00") Else V_LessPer = 0
                If Rs_TaxPlan.Fields("CalculateOn").Value = "2" And Rs_TaxPlan.Fields("TaxSur").Value = "1" Then V_Tax = 0
                If Rs_TaxPlan.Fields("TaxOnRate").Value = "1" Then '.. Tax Add in Rate
                    ' Each row starts from the original rate, not the previous row's result, so
                    ' 118 at 18 percent gives 100, tax 18, returned rate 100.
                    V_Rate = Val(P_Rate) / (100 + Val(V_Per)) * 100
                    If Val(V_LessPer) > 0 Then
                        V_LessAmt = Val(V_Rate) * Val(V_LessPer) / 100
                        V_LessAmt = Format(Val(V_LessAmt), "########0.00")
                    End If
                    V_Rate = Val(V_Rate) - Val(V_LessAmt)
                    V_Rate = Val(V_Rate) + Val(V_Tax)
                    ' For a surcharge on tax, the row's percent applies to the tax accumulated so
                    ' far.
                    If Rs_TaxPlan.Fields("TaxSur").Value = 2 Then V_Rate = V_Tax '.. Surcharge On TAX
                    V_Amount = Val(V_Rate) * Val(V_Per) / 100
                    V_Amount = Format(Val(V_Amount), "########0.00")
                    V_Tax = Val(V_Tax) + Val(V_Amount)
                End If
                Rs_TaxPlan.MoveNext()
            End While
        End If
        Sk_RateWithoutTax = Val(P_Rate) - Val(V_Tax)
        Sk_RateWithoutTax = Format(Val(Sk_RateWithoutTax), "########0.00")
    End Function

End Module
