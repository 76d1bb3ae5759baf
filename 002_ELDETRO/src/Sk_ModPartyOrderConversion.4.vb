' Turns a party/product pair into discount, tax and free-quantity figures by reading the shared
' ADO connection G_Con. Discount values come from Module7.DiscountMasterDistribution_ReturnVal and
' are copied into the caller's ByRef arguments. Tax is worked out for each TaxPlan row from
' quantity, rate or MRP, a discount percentage and a less-on-amount percentage. Free quantity
' comes from the scheme table, using a dated lookup that falls back to an undated one. Every
' function resumes at the next statement on error, so a failing step leaves its variables at their
' earlier values instead of raising.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Module Sk_ModPartyOrderConversion


	''' <summary>
	''' Calls Module7.DiscountMasterDistribution_ReturnVal with mode 1 and hands its outputs back
	''' through the ByRef parameters: P_SPLDis goes to P_CdtC, L_Cdt1 and L_Cdt2 go to P_Cdt1 and
	''' P_Cdt2, and L_RsDis goes to P_Rsdis.
	''' </summary>
	Public Function Sk_PartyProdDis_100710(ByRef asFrm As Object, ByRef P_PCODE As Object, ByRef P_Pno As Object, ByRef P_Grp As Object, ByRef P_Comp As Object, ByRef P_CdtC As Object, ByRef P_Cdt1 As Object, ByRef P_Cdt2 As Object, ByRef P_Rsdis As Object, ByRef P_Cashdis As Object) As Object
        On Error GoTo PROC_ERR
        Dim RsTemp As New Recordset
        Dim P_DisCode As Object
        Dim P_SPLDis As Double
        Dim L_Cdt1 As Double
        Dim L_Cdt2 As Double
        Dim P_CustCatdis As Double
        Dim L_RsDis As Double
        Dim L_CashDis As Double
        P_DisCode = Module7.DiscountMasterDistribution_ReturnVal(asFrm, P_PCODE, P_Pno, 1, P_SPLDis, L_Cdt1, L_Cdt2, P_CustCatdis, L_RsDis, L_CashDis)
        P_CdtC = P_SPLDis
        P_Cdt1 = L_Cdt1
        P_Cdt2 = L_Cdt2
        P_Rsdis = L_RsDis
        ' P_Cashdis is set to 0 whatever L_CashDis holds, so callers get no cash discount from
        ' this function.
        P_Cashdis = 0
        P_DisCode = Nothing
        RsTemp = Nothing
        P_SPLDis = 0
        L_Cdt1 = 0
        L_Cdt2 = 0
        P_CustCatdis = 0
        L_RsDis = 0
        L_CashDis = 0

        Exit Function
PROC_ERR:
        ' Resume Next continues at the statement after the failing one, so an error in the lookup
        ' still runs the copy-out lines with whatever the locals hold, which is zero by default.
        Resume Next
    End Function
    ''' <summary>
    ''' Works out tax for a named tax plan row by row. For each row, TaxOnRate picks the base, the
    ''' discount and less-on-amount percentages are taken off, and then the row's Percent is
    ''' applied.
    ''' </summary>
    Public Function Sk_CalTaxAmt_100710(ByRef P_TaxPlan As Object, ByRef P_Qty As Object, ByRef p_free As Object, ByRef P_Rate As Object, ByRef P_Mrp As Object, ByRef P_DISPER As Object) As Object
        On Error GoTo ErrPart
        Dim PER As Double
        Dim Test As String = ""
        Dim Rs As Recordset
        Rs = New Recordset
        Dim RecCount As Integer
        Dim P_Discountval As Double
        Dim P_TotalAmt As Double
        Dim P_TaxAmt As Double
        Dim P_LPER As Double
        Dim L_Taxamt As Double
        Dim Tottaxamt As Double
        Dim P_TaxAmt1 As Double
        Dim P_BTaxAmt As Double

        ' Quotes in the plan name are doubled so the name stays inside the SQL string literal.
        Test = "Select * From TaxPlan Where Taxname = '" & Replace(P_TaxPlan & "", "'", "''") & "'"
        ' Cursor type 3 is a static cursor, which lets RecordCount report the number of rows
        ' before the loop starts.
        Rs.Open(Test, G_Con, 3, -1)

        RecCount = Rs.RecordCount
        If RecCount > 0 Then
            Do Until Rs.EOF = True
                If IsDBNull(Rs.Fields("Percent").Value) <> True Then
                    If (Val(Rs.Fields("Percent").Value.ToString) <> "") Then
                        PER = Val(Rs.Fields("Percent").Value.ToString)
                    Else
                        PER = 0
                    End If
                Else
                    PER = 0
                End If
                If IsDBNull(Rs.Fields("LessPerOnAmt").Value) <> True Then
                    If (Val(Rs.Fields("LessPerOnAmt").Value.ToString) <> "") Then
                        ' The less-on-amount percentage is rounded to two decimals through Format
                        ' before it is used.
                        P_LPER = Format(Val(Rs.Fields("LessPerOnAmt").Value.ToString), "########0.00")
                    Else
                        P_LPER = 0
                    End If
                Else
                    P_LPER = 0
                End If

                ' P_Qty is ByRef, so when TaxonFree is set the caller's quantity also includes the
                ' free units after this call returns.
                If Rs.Fields("TaxonFree").Value = True Then
                    P_Qty = Val(P_Qty) + Val(p_free)
                End If
                If Rs.Fields("CalculateOn").Value = "2" And Rs.Fields("TaxSur").Value = "1" Then
                    L_Taxamt = 0
                End If
                If Rs.Fields("TaxOnRate").Value = "1" Then
                    P_TaxAmt = Val(P_Qty) * Val(P_Rate)
                End If
                If Rs.Fields("TaxOnRate").Value = "2" Then
                    P_TaxAmt = Val(P_Qty) * Val(P_Mrp)
                End If
                ' TaxOnRate 3 treats MRP as tax-inclusive and takes the tax back out: qty 2, MRP
                ' 118 and Percent 18 give 236 / 118 * 100 = 200.
                If Rs.Fields("TaxOnRate").Value = "3" Then
                    P_TaxAmt = Val(P_Qty) * Val(P_Mrp)
                    If Val(P_TaxAmt) > 0 And Val(PER) > 0 Then
                        P_TaxAmt = Val(P_Qty) * Val(P_Mrp) / (100.0 + Val(PER)) * 100
                    Else
                        P_BTaxAmt = 0
                    End If
                End If

                ' The discount is a percentage of the base, rounded to two decimals: a base of 500
                ' at 10 percent gives 50.00.
                If Val(P_TaxAmt) > 0 And Val(P_DISPER) > 0 Then
                    P_Discountval = Val(P_TaxAmt) * Val(P_DISPER) / 100
                Else
                    P_Discountval = 0
                End If
                P_Discountval = Format(Val(P_Discountval), "########0.00")
                ' LessPerOnAmt lowers the base by that percentage, so 500 with 20 percent leaves
                ' 400.
                If Val(P_LPER) > 0 Then
                    P_TotalAmt = Val(P_TaxAmt) * Val(P_LPER) / 100
                    P_TotalAmt = Format(Val(P_TotalAmt), "########0.00")
                End If
                P_TaxAmt = Val(P_TaxAmt) - Val(P_TotalAmt)
                ' The discount is subtracted only when afterbefore is 1 and the base came from the
                ' rate; rows based on MRP keep their full base.
                If Val(Rs.Fields("afterbefore").Value.ToString) = 1 And Rs.Fields("TaxOnRate").Value = "1" Then
                    P_TaxAmt = Val(P_TaxAmt) - Val(P_Discountval)
                End If
                P_TaxAmt = Val(P_TaxAmt) + Val(L_Taxamt)

                If Val(Rs.Fields("TaxSur").Value.ToString) = 2 Then
                    P_TaxAmt = L_Taxamt
                End If

                ' Row tax is the base times Percent: rate 50, qty 10, a 10 percent discount with
                ' afterbefore 1 and Percent 5 give (500 - 50) * 5 / 100 = 22.50.
                Tottaxamt = Val(P_TaxAmt) * Val(PER) / 100
                P_TaxAmt1 = Val(P_TaxAmt1) + Val(Tottaxamt)
                Rs.MoveNext()
            Loop
        End If

        If Not Rs Is Nothing Then Rs.Close()
        ' The value returned is Tottaxamt, the tax from the last row processed, formatted to two
        ' decimals; a plan with no rows gives 0.00.
        Sk_CalTaxAmt_100710 = Format(Val((Tottaxamt)), "########0.00")
        P_TaxAmt1 = 0
        Tottaxamt = 0
        P_TotalAmt = 0
        P_Discountval = 0
        P_BTaxAmt = 0
        P_TaxAmt = 0
        L_Taxamt = 0
        P_LPER = 0
        PER = 0
        RecCount = 0
        Rs = Nothing
        Test = Nothing
        Exit Function
ErrPart:
        ' Any error skips to the next statement, so a bad field value leaves that row's earlier
        ' figures in place and the loop carries on.
        Resume Next
    End Function


    ''' <summary>
    ''' Returns the free quantity for a product order from the scheme table, using the row with the
    ''' highest Scheme1 threshold that does not exceed P_Qty. When a date is given, rows whose
    ''' from/To range covers it are tried first, then rows with no dates; when the date is blank,
    ''' any row can qualify.
    ''' </summary>
    Public Function Sk_PartyProductScheme(ByRef P_PCODE As Object, ByRef P_Pno As Object, ByRef P_Qty As Object, ByRef P_Date As Object, Optional ByRef P_Fraction As Integer = 0, Optional ByRef P_RTYPE As Integer = 0) As Object
        On Error GoTo PROC_ERR
        ' This later statement replaces the PROC_ERR handler, so each failing statement is simply
        ' skipped.
        On Error Resume Next
        Dim TmpC As Double
        Dim P_Sch1 As Double
        Dim P_Sch2 As Double
        Dim P_Sch3 As Double
        Dim P_Sch As Double
        Dim AsD As New ADODB.Recordset
        Dim mSQl As String = ""
        Dim mSQl1 As String = ""
        Dim mSQl3 As String = ""
        Dim RecC As Integer
        Dim P_XFree As Double
        If P_Date.ToString.Trim <> "" Then
            ' TmpC is still 0 at this point, so the dated lookup always runs first when a date is
            ' given.
            If TmpC = 0 Then
                ' Dates are written as #MM/dd/yyyy# literals. Sorting Scheme1 in descending order
                ' makes the first row the largest threshold the quantity reaches, and only that
                ' row is read.
                mSQl = "Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And [from] <= #" & Format(P_Date, "MM/dd/yyyy") & "# And [To] >= #" & Format(P_Date, "MM/dd/yyyy") & "# And Scheme1 <= (" & Val(P_Qty) & ") Order By Scheme1 DESC"
                AsD.Open(mSQl, G_Con, 3, -1)
                RecC = AsD.RecordCount
                If RecC > 0 Then
                    If Val(AsD.Fields("scheme1").Value.ToString) > 0 Then
                        P_Sch1 = Val(AsD.Fields("Scheme1").Value.ToString)
                    Else
                        P_Sch1 = 0
                    End If
                    If Val(AsD.Fields("scheme2").Value.ToString) > 0 Then
                        P_Sch2 = Val(AsD.Fields("Scheme2").Value.ToString)
                    Else
                        P_Sch2 = 0
                    End If
                    If Val(AsD.Fields("scheme3").Value.ToString) > 0 Then
                        P_Sch3 = Val(AsD.Fields("Scheme3").Value.ToString)
                    Else
                        P_Sch3 = 0
                    End If
                    ' Free units count only where pnofrom or pnofrom1 matches the ordered product:
                    ' Scheme2 is added for a pnofrom match and Scheme3 for a pnofrom1 match.
                    If AsD.Fields("pnofrom").Value = Val(P_Pno) Then
                        P_XFree = Val(P_XFree) + Val(P_Sch2)
                    End If
                    If AsD.Fields("pnofrom1").Value = Val(P_Pno) Then
                        P_XFree = Val(P_XFree) + Val(P_Sch3)
                    End If
                    ' With P_Fraction set, the free quantity is proportional and rounded to one
                    ' decimal: a 10 + 2 scheme on qty 25 gives 2 / 10 * 25 = 5.0. Otherwise only
                    ' whole multiples count, so Fix(25 / 10) = 2 gives 4.
                    If P_Fraction > 0 Then
                        P_XFree = Val(P_XFree) / P_Sch1 * Val(P_Qty)
                        P_XFree = Format(Val((P_XFree)), "########0.0")
                    Else
                        P_Sch = Val(P_Qty) / Val(P_Sch1)
                        P_Sch = Fix(Val(P_Sch))
                        P_XFree = Val(P_XFree) * Val(P_Sch)
                    End If
                    If P_RTYPE = 1 Then
                        TmpC = Val(P_Sch1) & "+" & Val(P_XFree)
                    Else
                        TmpC = Val(P_XFree)
                    End If
                End If
                If Not AsD Is Nothing Then AsD.Close()
            End If
            ' The undated fallback runs only when the dated lookup produced zero, which also
            ' happens when a dated row matched but yielded no free units.
            If TmpC = 0 Then
                mSQl1 = "Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And Scheme1 <= (" & Val(P_Qty) & ") And [from] is Null And [To] is Null Order By Scheme1 DESC"
                AsD.Open(mSQl1, G_Con, 3, -1)
                RecC = AsD.RecordCount
                If RecC > 0 Then
                    If Val(AsD.Fields("scheme1").Value.ToString) > 0 Then
                        P_Sch1 = Val(AsD.Fields("Scheme1").Value.ToString)
                    Else
                        P_Sch1 = 0
                    End If
                    If Val(AsD.Fields("scheme2").Value.ToString) > 0 Then
                        P_Sch2 = Val(AsD.Fields("Scheme2").Value.ToString)
                    Else
                        P_Sch2 = 0
                    End If
                    If Val(AsD.Fields("scheme3").Value.ToString) > 0 Then
                        P_Sch3 = Val(AsD.Fields("Scheme3").Value.ToString)
                    Else
                        P_Sch3 = 0
                    End If
                    If AsD.Fields("pnofrom").Value = Val(P_Pno) Then
                        P_XFree = Val(P_XFree) + Val(P_Sch2)
                    End If
                    If AsD.Fields("pnofrom1").Value = Val(P_Pno) Then
                        P_XFree = Val(P_XFree) + Val(P_Sch3)
                    End If
                    If P_Fraction > 0 Then
                        P_XFree = Val(P_XFree) / P_Sch1 * Val(P_Qty)
                        P_XFree = Format(Val((P_XFree)), "########0.0")
                    Else
                        P_Sch = Val(P_Qty) / Val(P_Sch1)
                        P_Sch = Fix(Val(P_Sch))
                        P_XFree = Val(P_XFree) * Val(P_Sch)
                    End If
                    If P_RTYPE = 1 Then
                        TmpC = Val(P_Sch1) & "+" & Val(P_XFree)
                    Else
                        TmpC = Val(P_XFree)
                    End If
                End If
                If Not AsD Is Nothing Then AsD.Close()
            End If
        Else
            ' Without a date the range columns are ignored, so dated and undated rows compete on
            ' Scheme1 alone.
            mSQl3 = "Select * From scheme Where Pcode = (" & Val(P_PCODE) & ") And Pnoon = (" & Val(P_Pno) & ") And Scheme1 <= (" & Val(P_Qty) & ") Order By Scheme1 DESC"
            AsD.Open(mSQl3, G_Con, 3, -1)
            RecC = AsD.RecordCount
            If RecC > 0 Then
                If Val(AsD.Fields("scheme1").Value.ToString) > 0 Then
                    P_Sch1 = Val(AsD.Fields("Scheme1").Value.ToString)
                Else
                    P_Sch1 = 0
                End If
                If Val(AsD.Fields("scheme2").Value.ToString) > 0 Then
                    P_Sch2 = Val(AsD.Fields("Scheme2").Value.ToString)
                Else
                    P_Sch2 = 0
                End If
                If Val(AsD.Fields("scheme3").Value.ToString) > 0 Then
                    P_Sch3 = Val(AsD.Fields("Scheme3").Value.ToString)
                Else
                    P_Sch3 = 0
                End If
                If AsD.Fields("pnofrom").Value = Val(P_Pno) Then
                    P_XFree = Val(P_XFree) + Val(P_Sch2)
                End If
                If AsD.Fields("pnofrom1").Value = Val(P_Pno) Then
                    P_XFree = Val(P_XFree) + Val(P_Sch3)
                End If
                If P_Fraction > 0 Then
                    P_XFree = Val(P_XFree) / P_Sch1 * Val(P_Qty)
                    P_XFree = Format(Val((P_XFree)), "########0.0")
                Else
                    P_Sch = Val(P_Qty) / Val(P_Sch1)
                    P_Sch = Fix(Val(P_Sch))
                    P_XFree = Val(P_XFree) * Val(P_Sch)
                End If
                If P_RTYPE = 1 Then
                    TmpC = Val(P_Sch1) & "+" & Val(P_XFree)
                Else
                    TmpC = Val(P_XFree)
                End If
            End If
            If Not AsD Is Nothing Then AsD.Close()
        End If
        Sk_PartyProductScheme = TmpC
        TmpC = 0
        P_Sch = 0
        P_Sch1 = 0
        P_Sch2 = 0
        P_Sch3 = 0
        AsD = Nothing
        mSQl = Nothing
        mSQl1 = Nothing
        mSQl3 = Nothing
        RecC = 0
        P_XFree = 0
        Exit Function
PROC_ERR:
        Resume Next
    End Function

End Module
