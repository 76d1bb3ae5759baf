' Formats amounts to a configured number of decimals and works out per-item tax lines for printing
' from the rows of a named tax plan. TaxCalPrint reads the plan rows in orderby sequence and may
' swap in the original rate through RG_GetSaleRate. For each row it builds a taxable base, applies
' discounts and the row percent, and carries running totals forward so later rows can compound on
' earlier ones. Results are added into caller-owned arrays keyed by account, so callers can
' accumulate across several items.
Imports ADODB
Imports ICSharpCode.SharpZipLib.Zip
Imports Newtonsoft.Json
Imports System.Net.Http
Imports Newtonsoft.Json.Linq
Imports ELDETRO.Common
Imports System.Data.SqlClient

Partial Module ModDos

    '*******************************************************************************************************************
    '* DECIMAL UPTO USER SCHEMA *
    '*******************************************************************************************************************
    Public Function RG_DecimalUpto(ByVal value_Fld As Double) As Object
        ' Errors are suppressed, and zero or negative values are not formatted, so the result is
        ' left as Nothing.
        On Error Resume Next
        If Val(value_Fld) > 0 Then
            ' The decimalupto setting picks the digits: 3 to 6 use that many places and anything
            ' else uses two. For example, 12.5 with a setting of 4 gives "12.5000".
            If GetParameterDataTable("decimalupto", False, 0) = 4 Then
                RG_DecimalUpto = Format(value_Fld, "########0.0000")
            ElseIf GetParameterDataTable("decimalupto", False, 0) = 3 Then
                RG_DecimalUpto = Format(value_Fld, "########0.000")
            ElseIf GetParameterDataTable("decimalupto", False, 0) = 5 Then
                RG_DecimalUpto = Format(value_Fld, "########0.00000")
            ElseIf GetParameterDataTable("decimalupto", False, 0) = 6 Then
                RG_DecimalUpto = Format(value_Fld, "########0.000000")
            Else
                RG_DecimalUpto = Format(value_Fld, "########0.00")
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the summed tax of reimbursable plan rows. It also adds each row's taxable value into
    ''' Arr2 and its tax into Arr3, at the index where Arr(1..Cta) matches the row's account. The
    ''' arrays are ByRef and only added to, so the caller must size and clear them.
    ''' </summary>
    Public Function TaxCalPrint(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByRef Cta As Integer, ByRef Arr() As String, ByRef Arr2() As Double, ByRef Arr3() As Double, ByVal ddd As Double, ByVal RsDis As Double, Optional ByVal OrgRate As Double = Nothing) As Object
        Dim RsTax1 As New ADODB.Recordset
        Dim Tax1, Tax2, Tax3, Tax4, Tax5, Tax6, TaxLast, Per1, Tax1a As Object, TaxNet As Object, TaxNet1 As Object
        Dim TaxQty As Object, TaxAmt As Object, sper As Object
        Dim TaxSur, AfterBefore, TaxOnRate, TaxOnFree, CalculateOn, TaxLaP, TT1, IcmsReem, i As Object
        tt = 0
        TaxCalPrint = 0
        TaxAmt = Tax1
        tt = TaxAmt
        Tax1a = 0
        Tax3 = 0
        Tax4 = 0
        TaxLast = 0
        Tax5 = 0
        Tax2 = 0
        Tax6 = 0
        Dim CaseObj As Object
        Dim strTaxPlan As String = String.Empty
        strTaxPlan = TaxPlan1
        ' Rows are read in orderby sequence because later rows use totals built by earlier ones.
        ' The plan name is trimmed and its quotes are doubled before it goes into the SQL.
        RsTax1.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(strTaxPlan)), "'", "''") & "') order by orderby asc", G_Con, CursorTypeEnum.adOpenStatic, -1)
        sper = 0
        If (RsTax1.RecordCount > 0) Then
            RsTax1.MoveFirst()
        Else
        End If
        If OrgRate > 0 Then
            ' When any plan row is scheme-wise, the original rate replaces the sale rate for every
            ' row.
            Rate1 = RG_GetSaleRate(OrgRate, Rate1, RsTax1)
        End If
        ' RG_GetSaleRate may leave the cursor on a scheme row or at EOF, so the recordset is
        ' rewound before the main loop.
        RsTax1.MoveFirst()
        While (RsTax1.EOF = False)

            TaxSur = RsTax1.Fields("taxsur").Value
            AfterBefore = RsTax1.Fields("afterbefore").Value
            TaxOnRate = RsTax1.Fields("taxonrate").Value
            TaxOnFree = RsTax1.Fields("taxonfree").Value
            CalculateOn = RsTax1.Fields("calculateon").Value
            TaxLaP = RsTax1.Fields("LessPerOnAmt").Value
            ' TaxOnRate picks the base: 1 uses the sale rate and is the only case with a discount,
            ' 2 uses MRP, and 3 backs the row percent out of MRP. For example, MRP 112 at 12
            ' percent gives 100 per unit. TaxOnFree adds the free quantity to the base.
            If TaxOnRate = 1 Then
                If TaxOnFree = False Then
                    Tax1 = Rate1 * Qty1
                    TaxNet = Rate1 * Qty1
                Else
                    Tax1 = Rate1 * (Qty1 + Free1)
                    TaxNet = Rate1 * (Qty1 + Free1)
                End If
                ' A positive ddd is a fixed discount amount; otherwise Dis1 is a percent of the
                ' gross. For example, rate 100, qty 10 and Dis1 5 give 50.00. RsDis is then added
                ' on top.
                If ddd > 0 Then
                    Per1 = ddd
                Else
                    Per1 = Format(((TaxNet * Dis1) / 100), "##########0.00")
                End If

                If RsDis > 0 Then
                    Per1 = Per1 + RsDis
                End If

            ElseIf TaxOnRate = 2 Then
                If TaxOnFree = False Then
                    Tax1 = Mrp1 * Qty1
                Else
                    Tax1 = Mrp1 * (Qty1 + Free1)
                End If
                Per1 = 0
            ElseIf TaxOnRate = 3 Then
                If TaxOnFree = False Then
                    Tax1 = (100 / (100 + Val(RsTax1.Fields("percent").Value))) * Mrp1 * Qty1
                Else
                    Tax1 = (100 / (100 + Val(RsTax1.Fields("percent").Value))) * Mrp1 * (Qty1 + Free1)
                End If
                Per1 = 0
            End If
            ' CalculateOn chooses what the base compounds on: 2 keeps it alone, 3 adds Tax6 or is
            ' replaced by it, and any other value adds Tax2, the tax accumulated by earlier rows.
            If CalculateOn = 2 Then
                Tax1 = Tax1
            ElseIf CalculateOn = 3 And TaxSur = 1 Then
                Tax1 = Tax1 + Tax6
            ElseIf CalculateOn = 3 And TaxSur = 2 Then
                Tax1 = Tax6
            Else
                Tax1 = Tax1 + Tax2
            End If
            ' LessPerOnAmt reduces the base by that percent before tax is applied.
            If TaxLaP <> 0 Then
                Tax1 = Tax1 - ((Tax1 * TaxLaP) / 100)
            End If
            If CaseObj <> 0 Then
                Tax1 = Tax1 + (CaseObj * Qty1)
            End If

            ' A positive less percent shrinks the discount itself.
            If less > 0 Then
                Per1 = Per1 - (Per1 * less / 100)
            End If
            TaxAmt = Tax1
            tt = TaxAmt
            If Val(RsTax1.Fields("percent").Value) >= 0 Then
                ' For taxsur 2 rows the tax is taken on an earlier tax total instead of the item
                ' base: Tax5, Tax6 or Tax1a.
                If RsTax1.Fields("taxsur").Value = 2 Then
                    If CalculateOn = 2 Then
                        tt = Tax5
                    ElseIf CalculateOn = 3 Then
                        tt = Tax6
                    Else
                        tt = Tax1a
                    End If
                End If
                ' With afterbefore 1 the discount comes off before tax. This value is what gets
                ' added to the account's Arr2 entry.
                If RsTax1.Fields("afterbefore").Value = 1 Then
                    TaxNet1 = tt - Per1
                Else
                    TaxNet1 = tt
                End If
                ' Continuing the example, afterbefore 1 at 12 percent on 1000 - 50 gives 114. That
                ' amount is added to Tax2 and TaxAmt and kept in Tax4 as this row's tax; taxsur 3
                ' rows subtract their amount from TaxAmt instead.
                If RsTax1.Fields("afterbefore").Value = 1 Then
                    If RsTax1.Fields("taxsur").Value = 3 Then
                        Tax3 = (Tax1a - Tax3) + (((tt - Per1) * RsTax1.Fields("percent").Value) / 100)
                        TaxQty = TaxQty + (((tt - Per1) * RsTax1.Fields("percent").Value) / 100)
                        TaxAmt = TaxAmt - (((tt - Per1) * RsTax1.Fields("percent").Value) / 100)
                    Else
                        Tax1a = (Tax1a - Tax3) + (((tt - Per1) * RsTax1.Fields("percent").Value) / 100)
                        Tax2 = Tax2 + (((tt - Per1) * RsTax1.Fields("percent").Value) / 100)
                        Tax4 = ((tt - Per1) * RsTax1.Fields("percent").Value) / 100
                        TaxAmt = TaxAmt + (((tt - Per1) * RsTax1.Fields("percent").Value) / 100)
                    End If
                Else
                    If RsTax1.Fields("taxsur").Value = 3 Then
                        Tax3 = (Tax1a - Tax3) + (((tt - Per1) * RsTax1.Fields("percent").Value) / 100)
                        TaxQty = TaxQty + (((tt - Per1) * RsTax1.Fields("percent").Value) / 100)
                        TaxAmt = TaxAmt - (((tt - Per1) * RsTax1.Fields("percent").Value) / 100)
                    Else
                        Tax1a = (Tax1a - Tax3) + ((tt * RsTax1.Fields("percent").Value) / 100)
                        Tax2 = Tax2 + ((tt * RsTax1.Fields("percent").Value) / 100)
                        Tax4 = (tt * RsTax1.Fields("percent").Value) / 100
                        TaxAmt = TaxAmt + ((tt * RsTax1.Fields("percent").Value) / 100)
                    End If
                End If
                ' Tax5 is fixed at the first non-zero running total, and Tax6 follows Tax2 except
                ' on CalculateOn 3 rows, which gives later rows stable bases.
                If Tax5 = 0 Then
                    Tax5 = Tax2
                End If
                If Not CalculateOn = 3 Then
                    Tax6 = Tax2
                End If
                If RsTax1.Fields("taxsur").Value = 1 Then
                    tt = TaxAmt
                ElseIf RsTax1.Fields("taxsur").Value = 3 Then
                    tt = TaxAmt
                End If

                TT1 = 0
                ' A positive TAXINQTY replaces the row's tax with a per-unit amount times
                ' quantity, so 2 per unit on 10 units gives 20; nulls count as zero.
                TT1 = IIf(IsDBNull(RsTax1.Fields("TAXINQTY").Value), 0, RsTax1.Fields("TAXINQTY").Value)
                If TT1 > 0 Then
                    Tax4 = Qty1 * RsTax1.Fields("TAXINQTY").Value
                End If
                ' Arr is scanned from index 1, so slot 0 is never read, and every matching account
                ' slot receives the row's amounts.
                For i = 1 To Cta
                    If Arr(i) = RsTax1.Fields("account").Value Then
                        If RsTax1.Fields("taxsur").Value = 1 Then
                            Arr2(i) = Arr2(i) + TaxNet1
                        Else
                            Arr2(i) = Arr2(i) + TaxNet1
                        End If
                        Arr3(i) = Arr3(i) + Tax4
                        If RsTax1.Fields("reimbursable").Value = True Then IcmsReem = IcmsReem + Tax4
                    End If
                Next i
            End If
            RsTax1.MoveNext()
            TaxLast = Tax4

        End While
        ' IcmsReem is only set by reimbursable matches, so the result stays empty when none occur.
        TaxCalPrint = IcmsReem
    End Function
    ''' <summary>
    ''' Returns OrgRate when any row from the recordset's current position onward has
    ''' schemewisetaxplan above zero, otherwise salerate. For example, OrgRate 90, salerate 100 and
    ''' one scheme row give 90. The cursor is left on the found row or at EOF.
    ''' </summary>
    Function RG_GetSaleRate(ByVal OrgRate As Double, ByVal salerate As Double, ByVal RS As Recordset) As Double
        RG_GetSaleRate = 0
        If OrgRate > 0 Then
            Dim blnGetRate As Boolean = False
            While RS.EOF = False
                If RS.Fields("schemewisetaxplan").Value > 0 Then
                    blnGetRate = True
                    Exit While
                End If
                RS.MoveNext()
            End While
            If blnGetRate = True Then RG_GetSaleRate = OrgRate
        End If
        ' A non-positive OrgRate leaves the result at zero, so salerate comes back unchanged.
        If RG_GetSaleRate > 0 Then Return RG_GetSaleRate Else Return salerate
    End Function
End Module
