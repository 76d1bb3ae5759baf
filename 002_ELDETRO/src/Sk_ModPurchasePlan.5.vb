' Derives a sale, trade or instrument rate from a named purchase plan's setup. It reads the plan's
' rate type, an operator and a percentage from the Purchaseplan table, then picks one of the
' caller's rates as a base. It adds or subtracts that percentage of the base. The lookup needs the
' shared connection G_Con to be open. No state is kept between calls.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB
Imports PmsEssReportNet4v2.ClsEssentialOil
Imports pmsCommonNet4v2


Partial Module Sk_ModPurchasePlan

    ''' <summary>
    ''' Returns an Object holding the computed rate as a two-decimal string. P_RTYPE selects the
    ''' column group: 0 is sale, 1 is trade and 2 is instrument. Any other value, a missing plan or
    ''' a plan whose matching cal flag is not 1 leaves the rate type, operator and percentage empty,
    ''' so the result is "0.00". The ByRef rate arguments are only read here.
    ''' </summary>
    Public Function Sk_RateAsPurPlan(ByRef P_Plan As Object, ByRef P_PRATE As Object, ByRef P_Pnet As Object, ByRef P_Mrp As Object, ByRef P_SRATE As Object, ByRef P_TRATE As Object, ByRef P_Irate As Object, Optional ByRef P_RTYPE As Integer = 0)
        ' Function Purpose : Functions retrieves Rate As on Purchse Plan Setups ( Sale Rate, Trade Rate or Instrument rate).
        On Error GoTo ERR_RTN

        Dim Rsspplan As New ADODB.Recordset
        Dim T_SQLSP As String = ""
        Dim T_LAbs As Double
        Dim T_PERender As Double
        Dim T_SPerc As Double
        Dim T_SCAL As String = ""
        Dim T_CompRate As Double
        Dim T_RateType As String = ""
        Dim T_CalMethod As Integer
        Dim T_RecCount As Integer


        ' Single quotes in the plan name are doubled so they cannot end the SQL literal. Both the
        ' stored name and the argument are trimmed, so names that differ only in surrounding
        ' spaces still match.
        T_SQLSP = "Select * From Purchaseplan " & _
                  "Where Ltrim(Rtrim(Name)) = '" & P_Plan.ToString.Trim.Replace("'", "''") & "'"
        ' A static cursor lets RecordCount report the real row count used by the next check. Only
        ' the first matching row is read, even if several plans share the name.
        Rsspplan.Open(T_SQLSP, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)
        T_RecCount = Rsspplan.RecordCount
        If T_RecCount > 0 Then
            If P_RTYPE = 0 Then
                ' The rate type, operator and percentage are read only when this calculation flag
                ' equals 1, so a plan with the flag off yields "0.00".
                If Rsspplan.Fields("calsales").Value = 1 Then
                    T_CalMethod = 5
                    If IsDBNull(Rsspplan.Fields("Saleratetype").Value) Then
                        T_RateType = ""
                    Else
                        If Rsspplan.Fields("Saleratetype").Value <> "" Then
                            T_RateType = Rsspplan.Fields("Saleratetype").Value
                        Else
                            T_RateType = ""
                        End If
                    End If
                    If IsDBNull(Rsspplan.Fields("Saleratetypecal").Value) Then
                        T_SCAL = ""
                    Else
                        If Rsspplan.Fields("Saleratetypecal").Value <> "" Then
                            T_SCAL = Rsspplan.Fields("Saleratetypecal").Value
                        Else
                            T_SCAL = ""
                        End If
                    End If
                    If IsDBNull(Rsspplan.Fields("saleratetypeper").Value) Then
                        T_SPerc = 0
                    Else
                        If Rsspplan.Fields("saleratetypeper").Value > 0 Then
                            ' The percentage is rounded to two decimals by formatting it and
                            ' converting it back to Double. Null or non-positive values become 0,
                            ' which later turns the adjustment off.
                            T_SPerc = Format(Rsspplan.Fields("saleratetypeper").Value, "########0.00")
                        Else
                            T_SPerc = 0
                        End If
                    End If
                End If

            ElseIf P_RTYPE = 1 Then

                If Rsspplan.Fields("caltrade").Value = 1 Then
                    T_CalMethod = 5
                    If IsDBNull(Rsspplan.Fields("Traderatetype").Value) Then
                        T_RateType = ""
                    Else
                        If Rsspplan.Fields("Traderatetype").Value <> "" Then
                            T_RateType = Rsspplan.Fields("Traderatetype").Value
                        Else
                            T_RateType = ""
                        End If
                    End If
                    If IsDBNull(Rsspplan.Fields("Traderatetypecal").Value) Then
                        T_SCAL = ""
                    Else
                        If Rsspplan.Fields("Traderatetypecal").Value <> "" Then
                            T_SCAL = Rsspplan.Fields("Traderatetypecal").Value
                        Else
                            T_SCAL = ""
                        End If
                    End If
                    If IsDBNull(Rsspplan.Fields("Traderatetypeper").Value) Then
                        T_SPerc = 0
                    Else
                        If Rsspplan.Fields("Traderatetypeper").Value > 0 Then
                            T_SPerc = Format(Rsspplan.Fields("Traderatetypeper").Value, "########0.00")

                        Else
                            T_SPerc = 0
                        End If
                    End If
                End If

            ElseIf P_RTYPE = 2 Then

                If Rsspplan.Fields("calInst").Value = 1 Then
                    T_CalMethod = 5
                    If IsDBNull(Rsspplan.Fields("Instratetype").Value) Then
                        T_RateType = ""
                    Else
                        If Rsspplan.Fields("Instratetype").Value <> "" Then
                            T_RateType = Rsspplan.Fields("Instratetype").Value
                        Else
                            T_RateType = ""
                        End If
                    End If
                    If IsDBNull(Rsspplan.Fields("Instratetypecal").Value) Then
                        T_SCAL = ""
                    Else
                        If Rsspplan.Fields("Instratetypecal").Value <> "" Then
                            T_SCAL = Rsspplan.Fields("Instratetypecal").Value
                        Else
                            T_SCAL = ""
                        End If
                    End If
                    If IsDBNull(Rsspplan.Fields("Instratetypeper").Value) Then
                        T_SPerc = 0
                    Else
                        If Rsspplan.Fields("Instratetypeper").Value > 0 Then
                            T_SPerc = Format(Rsspplan.Fields("Instratetypeper").Value)
                        Else
                            T_SPerc = 0
                        End If
                    End If
                End If

            End If

        End If
        ' The recordset is closed before the arithmetic, because everything needed has already
        ' been copied into local variables.
        If Not Rsspplan Is Nothing Then Rsspplan.Close()

        T_PERender = 0
        T_LAbs = 0
        ' The rate type must exactly match one of these six names to choose a base rate. Any other
        ' value leaves the base at 0.
        If T_RateType = "PURCHASERATE" Then
            T_PERender = CDbl(P_PRATE)
        End If
        If T_RateType = "PURCHASENET" Then
            T_PERender = CDbl(P_Pnet)
        End If
        If T_RateType = "TRADERATE" Then
            T_PERender = CDbl(P_TRATE)
        End If
        If T_RateType = "INSTRATE" Then
            T_PERender = CDbl(P_Irate)
        End If
        If T_RateType = "SALERATE" Then
            T_PERender = CDbl(P_SRATE)
        End If
        If T_RateType = "MRP" Then
            T_PERender = CDbl(P_Mrp)
        End If
        ' The adjustment is computed only when both the base and the percentage are positive.
        ' Otherwise T_LAbs stays 0 and the operator returns the base unchanged.
        If Val(T_PERender) > 0 Then
            If Val(T_SPerc) > 0 Then
                T_LAbs = (Val(T_PERender) * Val(T_SPerc)) / 100
            End If
        End If
        ' Example: a base of 200 with 10 percent gives T_LAbs = 20, so "+" yields 220 and "-"
        ' yields 180. With any operator other than "+" or "-", T_CompRate stays 0 and the result
        ' is "0.00" even when a base rate exists.
        If T_SCAL = "+" Then
            T_CompRate = Val(T_PERender) + Val(T_LAbs)
        End If
        If T_SCAL = "-" Then
            T_CompRate = Val(T_PERender) - Val(T_LAbs)
        End If
        ' The result is returned as a formatted string, for example "220.00".
        Sk_RateAsPurPlan = Format(Val(T_CompRate), "########0.00")
        T_CompRate = 0
        T_LAbs = 0
        T_PERender = 0
        T_SQLSP = ""
        T_SPerc = 0
        T_SCAL = ""
        T_RateType = ""
        T_CalMethod = 0
        T_RecCount = 0
        Rsspplan = Nothing
        Exit Function
' Any runtime error jumps here, for example a failed query or a rate argument that CDbl cannot
' convert. The function then exits without a return value, so the caller receives Nothing instead
' of a formatted rate.
ERR_RTN:
        Exit Function
    End Function
End Module
