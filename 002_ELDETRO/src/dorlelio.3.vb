' Computes tax for the quantity passed as Free1 from the rows of a named tax plan, and formats
' numbers to a configured count of decimal places. TaxCalFree and TaxCalFreeOnAmount share one
' pipeline: a parameterised DAO query loads the plan's rows in orderby sequence, and each row
' picks a base from rate, MRP, or MRP with the row's own percent taken out. Tax from earlier rows
' is carried in ABTax and can compound into later bases. The two differ only in what they add up
' and return. The formatting helpers read settings through GetParameterDataTable and
' GetParameter2DataTable and fall back to two decimals, and GodownValidTrue seeks an indexed
' table.
Option Strict Off
Option Explicit On
Imports System.IO.File
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Partial Module pms


    ''' <summary>
    ''' Returns the tax charged on Rate1/Mrp1 times Free1 under plan TaxPlan1; when acname is
    ''' positive, the plan must contain a row for that account, otherwise the function exits
    ''' returning Nothing.
    ''' </summary>
    Public Function TaxCalFree(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Short, ByVal ddd As Double) As Object
        ' Any failing statement is skipped and execution resumes on the next one, so a bad field
        ' read leaves the variable with its earlier value.
        On Error GoTo err_Renamed
        Dim tDisc, TaxVal, TaxableVal, ATxVal, AGBTax, ABTax, TotalAdd, Taxableval2, Discper1 As Double
        Dim SQY As String = String.Empty
        Dim TaxTypeRs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim TaxQry As Microsoft.Office.Interop.Access.Dao.QueryDef
        Dim TaxOn, TaxBefore, TaxPer As Double
        Dim Taxfree As Boolean
        Dim CalculateOn As Double
        Dim cnt As Integer

        Mytable70.Index = "taxplan1"
        ' The plan name goes in as a parameter rather than spliced text, and orderby fixes the
        ' sequence in which rows compound on each other.
        SQY = "PARAMETERS pTaxName Text ( 255 ); select taxplan.* from taxplan where (taxname = pTaxName) order by orderby"
        TaxQry = Db.CreateQueryDef("", SQY)
        TaxQry.Parameters("pTaxName").Value = TaxPlan1.ToString().Trim()
        TaxTypeRs = TaxQry.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' Pre-scan counting rows whose account equals acname; zero matches ends the call before
        ' any tax is computed.
        If acname > 0 Then
            cnt = 0
            If TaxTypeRs.RecordCount > 0 Then
                TaxTypeRs.MoveFirst()
                While TaxTypeRs.EOF = False
                    If TaxTypeRs.Fields("account").Value = acname Then
                        cnt = cnt + 1
                    End If
                    TaxTypeRs.MoveNext()
                End While
            End If
            If cnt = 0 Then

                Exit Function
            End If
        End If
        ' The count loop leaves the cursor at EOF, so it must be rewound before the calculation
        ' pass.
        If TaxTypeRs.RecordCount > 0 Then TaxTypeRs.MoveFirst()
        While Not TaxTypeRs.EOF


            ' Null columns default to 0 or False so that a partly filled plan row still runs.
            If Not IsDBNull(TaxTypeRs.Fields("taxsur").Value) Then TaxOn = TaxTypeRs.Fields("taxsur").Value Else TaxOn = 0
            If Not IsDBNull(TaxTypeRs.Fields("afterbefore").Value) Then TaxBefore = TaxTypeRs.Fields("afterbefore").Value Else TaxBefore = 0
            If Not IsDBNull(TaxTypeRs.Fields("taxonrate").Value) Then TaxPer = TaxTypeRs.Fields("taxonrate").Value Else TaxPer = 0

            If Not IsDBNull(TaxTypeRs.Fields("taxonfree").Value) Then Taxfree = TaxTypeRs.Fields("taxonfree").Value Else Taxfree = False

            If Not IsDBNull(TaxTypeRs.Fields("calculateon").Value) Then CalculateOn = TaxTypeRs.Fields("calculateon").Value Else CalculateOn = 0

            ' taxonrate picks the base: 1 uses Rate1*Free1, 2 uses Mrp1*Free1, 3 uses MRP with
            ' this row's percent removed; when taxonfree is False the base is zero.
            If TaxPer = 1 Then
                If Taxfree = False Then tDisc = 0 : TaxableVal = 0 Else tDisc = Rate1 * Free1 : TaxableVal = 0
                ' A positive ddd is taken as the discount amount directly.
                If ddd > 0 Then
                    Discper1 = ddd
                Else
                    Discper1 = TaxableVal * Dis1 / 100
                End If
            ElseIf TaxPer = 2 Then
                If Taxfree = False Then tDisc = 0 Else tDisc = Mrp1 * Free1
                Discper1 = 0
            ElseIf TaxPer = 3 Then
                ' Example: percent 12, Mrp1 112, Free1 2 gives 100/112*112*2 = 200.
                If Taxfree = False Then tDisc = 0 Else tDisc = 100 / (100 + Val(TaxTypeRs.Fields("percent").Value)) * Mrp1 * Free1
                Discper1 = 0
            End If
            ' calculateon 2 keeps the base standalone; any other value adds the tax accumulated
            ' from earlier rows in ABTax, so the taxes compound.
            If CalculateOn = 2 Then
                tDisc = tDisc
            Else
                tDisc = tDisc + ABTax
            End If
            ' The extra Addl per unit of Qty1 is added only to rate-based rows.
            If TaxPer = 1 Then If Not (Addl = 0) Then tDisc = tDisc + Addl * Qty1
            ' less is read from outside this function and shrinks the discount by that percent,
            ' e.g. Discper1 50 with less 10 becomes 45.
            If less > 0 Then Discper1 = Discper1 - (Discper1 * less) / 100
            TaxableVal = tDisc
            Taxableval2 = TaxableVal
            ' Both are reset to zero on every row.
            Dim AGFree As Double = 0
            Dim AGBFree As Double = 0

            ' Val turns a non-numeric or empty percent into 0, and such rows add no tax and leave
            ' ABTax unchanged.
            If Val(TaxTypeRs.Fields("percent").Value) <> 0 Then
                ' For taxsur 2 the base becomes AGFree, which is zero at this point of every row.
                If TaxTypeRs.Fields("taxsur").Value = 2 Then Taxableval2 = AGFree
                ' With afterbefore 1 the discount is taken off before tax for every taxsur.
                ' Otherwise only taxsur 3 subtracts it.
                If TaxTypeRs.Fields("afterbefore").Value = 1 Then
                    ' taxsur 3 is a deduction: it goes to ATxVal and lowers TaxableVal instead of
                    ' adding to ABTax.
                    If TaxTypeRs.Fields("taxsur").Value = 3 Then
                        AGBFree = AGFree - AGBFree + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        ATxVal = ATxVal + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        TaxableVal = TaxableVal - (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                    Else
                        AGFree = AGFree - AGBFree + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        ABTax = ABTax + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        TaxableVal = TaxableVal + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                    End If
                Else
                    If TaxTypeRs.Fields("taxsur").Value = 3 Then
                        AGBFree = AGFree - AGBFree + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        ATxVal = ATxVal + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        TaxableVal = TaxableVal - (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                    Else
                        AGFree = AGFree - AGBFree + (Taxableval2) * TaxTypeRs.Fields("percent").Value / 100
                        ABTax = ABTax + (Taxableval2) * TaxTypeRs.Fields("percent").Value / 100
                        TaxableVal = TaxableVal + (Taxableval2) * TaxTypeRs.Fields("percent").Value / 100
                    End If
                End If
                If TaxTypeRs.Fields("taxsur").Value = 1 Then
                    Taxableval2 = TaxableVal
                Else
                    If TaxTypeRs.Fields("taxsur").Value = 3 Then Taxableval2 = TaxableVal
                End If
                ' TaxVal adds the running ABTax, not just this row's tax. Example: rows of 5% then
                ' 2% on a base of 200 with compounding give ABTax 10, then a base of 210 and ABTax
                ' 14.2. If only the second row matches, TaxVal is 14.2.
                If TaxTypeRs.Fields("account").Value = acname Then
                    TaxVal = TaxVal + ABTax
                End If
            End If
            TaxTypeRs.MoveNext()
        End While
        ' Account-specific total when one was requested and found positive; otherwise the total
        ' tax of all rows.
        If TaxVal > 0 And acname > 0 Then TaxCalFree = TaxVal Else TaxCalFree = ABTax
        Exit Function
' Resumes after the failing statement, so the loop and the return still run after an error.
err_Renamed:
        Resume Next

    End Function

    ''' <summary>
    ''' Same row walk as TaxCalFree, but it returns the sum of each row's resulting amount (base
    ''' plus or minus its tax), not the tax alone. Here acname only gates the early exit.
    ''' </summary>
    Public Function TaxCalFreeOnAmount(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Short, ByVal ddd As Double) As Object

        On Error GoTo err_Renamed
        Dim tDisc, TaxVal, TaxableVal, ATxVal, AGBTax, ABTax, TotalAdd, Taxableval2, Discper1 As Double


        Dim SQY As String = String.Empty
        Dim TaxTypeRs As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim TaxQry As Microsoft.Office.Interop.Access.Dao.QueryDef
        Dim TaxOn, TaxBefore, TaxPer As Double
        Dim Taxfree As Boolean
        Dim CalculateOn As Double
        Dim cnt As Integer

        Mytable70.Index = "taxplan1"
        SQY = "PARAMETERS pTaxName Text ( 255 ); select taxplan.* from taxplan where (taxname = pTaxName) order by orderby"
        TaxQry = Db.CreateQueryDef("", SQY)
        ' Unlike TaxCalFree, this trims TaxPlan1 directly, so a Nothing plan name raises an error
        ' that is then resumed past.
        TaxQry.Parameters("pTaxName").Value = TaxPlan1.Trim()
        TaxTypeRs = TaxQry.OpenRecordset(Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        If acname > 0 Then
            cnt = 0
            If TaxTypeRs.RecordCount > 0 Then
                TaxTypeRs.MoveFirst()
                While TaxTypeRs.EOF = False
                    If TaxTypeRs.Fields("account").Value = acname Then
                        cnt = cnt + 1
                    End If
                    TaxTypeRs.MoveNext()
                End While
            End If
            If cnt = 0 Then
                Exit Function
            End If
        End If
        If TaxTypeRs.RecordCount > 0 Then TaxTypeRs.MoveFirst()
        While Not TaxTypeRs.EOF

            If Not IsDBNull(TaxTypeRs.Fields("taxsur").Value) Then TaxOn = TaxTypeRs.Fields("taxsur").Value Else TaxOn = 0
            If Not IsDBNull(TaxTypeRs.Fields("afterbefore").Value) Then TaxBefore = TaxTypeRs.Fields("afterbefore").Value Else TaxBefore = 0
            If Not IsDBNull(TaxTypeRs.Fields("taxonrate").Value) Then TaxPer = TaxTypeRs.Fields("taxonrate").Value Else TaxPer = 0

            If Not IsDBNull(TaxTypeRs.Fields("taxonfree").Value) Then Taxfree = TaxTypeRs.Fields("taxonfree").Value Else Taxfree = False

            If Not IsDBNull(TaxTypeRs.Fields("calculateon").Value) Then CalculateOn = TaxTypeRs.Fields("calculateon").Value Else CalculateOn = 0

            If TaxPer = 1 Then

                If Taxfree = False Then tDisc = 0 : TaxableVal = 0 Else tDisc = Rate1 * Free1 : TaxableVal = 0

                If ddd > 0 Then
                    Discper1 = ddd
                Else
                    Discper1 = TaxableVal * Dis1 / 100
                End If
            ElseIf TaxPer = 2 Then
                If Taxfree = False Then tDisc = 0 Else tDisc = Mrp1 * Free1
                Discper1 = 0
            ElseIf TaxPer = 3 Then
                If Taxfree = False Then tDisc = 0 Else tDisc = 100 / (100 + Val(TaxTypeRs.Fields("percent").Value)) * Mrp1 * Free1
                Discper1 = 0
            End If
            If CalculateOn = 2 Then
                tDisc = tDisc
            Else
                tDisc = tDisc + ABTax
            End If
            If TaxPer = 1 Then If Not (Addl = 0) Then tDisc = tDisc + Addl * Qty1
            If less > 0 Then Discper1 = Discper1 - (Discper1 * less) / 100
            TaxableVal = tDisc
            Taxableval2 = TaxableVal
            Dim AGFree As Double = 0
            Dim AGBFree As Double = 0

            If Val(TaxTypeRs.Fields("percent").Value) <> 0 Then
                If TaxTypeRs.Fields("taxsur").Value = 2 Then Taxableval2 = AGFree
                If TaxTypeRs.Fields("afterbefore").Value = 1 Then
                    If TaxTypeRs.Fields("taxsur").Value = 3 Then
                        AGBFree = AGFree - AGBFree + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        ATxVal = ATxVal + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        TaxableVal = TaxableVal - (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                    Else
                        AGFree = AGFree - AGBFree + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        ABTax = ABTax + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        TaxableVal = TaxableVal + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                    End If
                Else
                    If TaxTypeRs.Fields("taxsur").Value = 3 Then
                        AGBFree = AGFree - AGBFree + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        ATxVal = ATxVal + (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                        TaxableVal = TaxableVal - (Taxableval2 - Discper1) * TaxTypeRs.Fields("percent").Value / 100
                    Else
                        AGFree = AGFree - AGBFree + (Taxableval2) * TaxTypeRs.Fields("percent").Value / 100
                        ABTax = ABTax + (Taxableval2) * TaxTypeRs.Fields("percent").Value / 100
                        TaxableVal = TaxableVal + (Taxableval2) * TaxTypeRs.Fields("percent").Value / 100

                    End If

                End If
                If TaxTypeRs.Fields("taxsur").Value = 1 Then
                    Taxableval2 = TaxableVal
                Else
                    If TaxTypeRs.Fields("taxsur").Value = 3 Then Taxableval2 = TaxableVal
                End If
                ' Every row with a nonzero percent is summed regardless of account. Example: base
                ' 200 at 5% adds 210.
                TaxVal = TaxVal + TaxableVal
            End If
            TaxTypeRs.MoveNext()
        End While
        ' Zero when no row had a nonzero percent.
        TaxCalFreeOnAmount = TaxVal
        Exit Function
err_Renamed:
        Resume Next

    End Function
    ''' <summary>
    ''' Formats a control's Text through late binding, using the decimals set by the decimalupto
    ''' parameter: 3 to 6 are honoured and anything else gives two.
    ''' </summary>
    Public Function DecimalUpto24(ByVal target As Object) As Object
        On Error GoTo err_Renamed
        ' Zero, negative or non-numeric text is returned unchanged, e.g. "abc" stays "abc".
        If Val(target.Text) > 0 Then
            ' The parameter is fetched again for each comparison. Example: decimalupto 3 turns
            ' "12.5" into "12.500".
            If GetParameterDataTable("decimalupto", False, 0) = 4 Then
                DecimalUpto24 = Format(Val(target.text), "########0.0000")
            ElseIf GetParameterDataTable("decimalupto", False, 0) = 3 Then
                DecimalUpto24 = Format(Val(target.text), "########0.000")
            ElseIf GetParameterDataTable("decimalupto", False, 0) = 5 Then
                DecimalUpto24 = Format(Val(target.text), "########0.00000")
            ElseIf GetParameterDataTable("decimalupto", False, 0) = 6 Then
                DecimalUpto24 = Format(Val(target.text), "########0.000000")
            Else
                ' The pattern has no thousands separators and always shows at least one integer
                ' digit.
                DecimalUpto24 = Format(Val(target.text), "########0.00")
            End If
        Else
            DecimalUpto24 = target.text
        End If

        Exit Function
err_Renamed:
        Resume Next
    End Function
    ''' <summary>
    ''' Returns True only when the trimmed text is not yet a key in Mytable6005.
    ''' </summary>
    Public Function GodownValidTrue(ByRef target As Object) As Boolean
        On Error Resume Next
        ' Check whether a certain entry is already in the database
        Dim Tset2 As String = String.Empty
        Mytable6005.Index = "godown2"
        Tset2 = target.Text.ToString().Trim()
        ' Blank input is rejected before seeking, so an empty name never counts as new.
        If Tset2 = "" Then
            Return False
        End If

        ' Exact-match seek on the godown2 index; NoMatch means the entry does not exist.
        Mytable6005.Seek("=", Tset2)
        If Mytable6005.NoMatch Then
            GodownValidTrue = True
        Else
            GodownValidTrue = False
        End If
        Tset2 = Nothing
    End Function
    ''' <summary>
    ''' Formats the value target itself, not a control, with decimals chosen by the DEBITDISCFORMAT
    ''' setting or, failing that, PURDISFORMAT.
    ''' </summary>
    Public Function DEBITDISCFORMAT_DecimalUpto2to6(ByVal target As Object) As String
        On Error GoTo err_Renamed
        Dim ObjRow2 As DataRow()
        ObjRow2 = GetParameter2DataTable("FieldName1 ='DEBITDISCFORMAT'", True, 0, False)
        ' The fallback is used when the DEBITDISCFORMAT row is missing or its FieldValue1 is 0.
        ' The PURDISFORMAT rows replace it only if some were found.
        If Not (ObjRow2 IsNot Nothing AndAlso ObjRow2.Length <> 0) OrElse Val(ObjRow2(0)("FieldValue1").ToString()) = 0 Then
            Dim tblparameter As DataRow() = GetParameter2DataTable("FieldName1 ='PURDISFORMAT'", True, 0, False)
            If tblparameter IsNot Nothing AndAlso tblparameter.Length > 0 Then
                ObjRow2 = tblparameter
            End If
        End If

        If ObjRow2 IsNot Nothing AndAlso ObjRow2.Length > 0 Then
            ' Custom decimals apply only when FieldValue1 is exactly "1". The count is read from
            ' the column FiledValue2.
            If ObjRow2(0)("FieldValue1").ToString() = "1" Then
                Dim Rdis As String = ObjRow2(0)("FiledValue2").ToString()
                If Rdis = "3" Then
                    ' Example: FiledValue2 "3" and target 7.5 give "7.500".
                    Return Format(Val(target), "##########0.000")

                ElseIf Rdis = "4" Then
                    Return Format(Val(target), "##########0.0000")


                ElseIf Rdis = "5" Then
                    Return Format(Val(target), "##########0.00000")


                ElseIf Rdis = "6" Then
                    Return Format(Val(target), "##########0.000000")

                Else
                    Return Format(Val(target), "##########0.00")

                End If
            Else
                Return Format(Val(target), "##########0.00")


            End If
        Else
            ' With no setting rows at all, the result is two decimals.
            Return Format(Val(target), "##########0.00")


        End If
' On error, execution continues after the failing statement, which in the nested branches can fall
' through to a Return with two decimals.
err_Renamed:
        Resume Next
    End Function
End Module
