' Works out the tax on one sale line from the rows of a named tax plan, and turns a quantity into
' a packing-unit label. TaxCal_dos reads the plan's rows in orderby order and walks them once.
' Each row picks a base, which is the rate or the MRP times the quantity, optionally built on tax
' already worked out by earlier rows. The function returns either the total tax or only the part
' posted to one account. RetPackUnit reads case, pack and dpack counts and captions from a detail
' recordset and builds a label such as "2 caption(12)". Both functions write the module-level tt.
Option Strict Off
Option Explicit On

Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb
Imports System.Dynamic

Partial Module ModDos

    ''' <summary>
    ''' Returns 0 when acname is given but no plan row posts to it. Returns Nothing when the plan
    ''' has no rows, because the result is then never assigned.
    ''' </summary>
    Public Function TaxCal_dos(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Long, ByVal ddd As Double, ByVal RsDis As Double, Optional ByVal Actualrate As Double = 0, Optional ByVal KotAmt As Double = 0) As Object
        Dim rsSecond As New Recordset
        Dim Abc As Object
        Dim Fixed2 As Object
        Dim Bbb As Double
        Dim Abcd As Object
        Dim second As Object
        Dim Third As Object
        Dim Value As Object
        Dim Cc As Object
        Dim ff As Object
        Dim Rs As Object
        Dim Rs1 As Object
        Dim Fixed1 As Object
        Dim Fixed As Object
        Dim Qun As Object
        Dim PM1 As Double
        Dim Xy As Object
        Dim Zzy As Double
        Dim Xyy As Double
        PM1 = 0
        Fixed2 = 0
        Zzy = 0
        Abcd = 0
        ' Quotes in the plan name are doubled before it goes into the SQL text. The static cursor
        ' gives a real RecordCount and lets the rows be rewound with MoveFirst more than once.
        rsSecond.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(TaxPlan1)), "'", "''") & "') order by orderby", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If rsSecond.RecordCount > 0 Then
            ' A positive account means only that account's share is wanted, so the code first
            ' checks that at least one plan row posts to it.
            If acname > 0 Then
                Fixed1 = 0
                If rsSecond.RecordCount > 0 Then
                    rsSecond.MoveFirst()
                    While rsSecond.EOF = False
                        If rsSecond.Fields("account").Value = acname Then
                            Fixed1 = Fixed1 + 1
                        End If
                        rsSecond.MoveNext()
                    End While
                End If

                If Fixed1 = 0 Then
                    TaxCal_dos = 0
                    Exit Function
                End If
            End If

            '=============================================
            'For New Tax Used on Free Qty
            '=============================================
            If Actualrate > 0 Then
                ' If any plan row has schemewisetaxplan above zero, Actualrate replaces Rate1 for
                ' every row of the plan, not just that row.
                rsSecond.MoveFirst()
                Dim Razor1 As Boolean = False
                While rsSecond.EOF = False
                    If rsSecond.Fields("schemewisetaxplan").Value > 0 Then
                        Razor1 = True
                        Exit While
                    End If
                    rsSecond.MoveNext()
                End While
                If Razor1 = True Then
                    Rate1 = Actualrate
                End If
            End If
            '=============================================

            If rsSecond.RecordCount > 0 Then
                rsSecond.MoveFirst()
            End If

            ' A nonzero TaxInQty makes the row a fixed amount per unit (Qty1 times TaxInQty)
            ' instead of a percentage.
            Dim sw1 As Double = 0
            While rsSecond.EOF = False

                sw1 = rsSecond.Fields("TaxInQty").Value
                Third = rsSecond.Fields("taxsur").Value
                second = rsSecond.Fields("afterbefore").Value
                Value = rsSecond.Fields("taxonrate").Value
                Abc = rsSecond.Fields("taxonfree").Value
                Cc = rsSecond.Fields("calculateon").Value
                ff = rsSecond.Fields("LessPerOnAmt").Value

                ' taxonrate picks the base. 1 is rate times quantity, less a discount kept in
                ' Fixed. 2 is MRP times quantity. 3 is MRP with the row's percent taken out: MRP
                ' 105, percent 5 and Qty 2 give 100/105*105*2 = 200. A true taxonfree adds Free1
                ' to the quantity.
                If Value = 1 Then
                    If Abc = False Then
                        Rs = Rate1 * Qty1
                        Rs1 = Rate1 * Qty1
                    Else
                        Rs = Rate1 * (Qty1 + Free1)
                        Rs1 = Rate1 * (Qty1 + Free1)
                    End If
                    ' An explicit ddd discount wins over the percentage. Otherwise Rs1 1000 with
                    ' Dis1 2.5 gives 25.00, which is rounded to two places by Format. A RsDis of
                    ' 10 then makes Fixed 35.
                    If ddd > 0 Then
                        Fixed = ddd
                    Else
                        Fixed = Format(Rs1 * Dis1 / 100, "#########0.00")
                    End If
                    If RsDis > 0 Then
                        Fixed = Fixed + RsDis
                    End If
                ElseIf Value = 2 Then
                    If Abc = False Then
                        Rs = Mrp1 * Qty1
                    Else
                        Rs = Mrp1 * (Qty1 + Free1)
                    End If
                    Fixed = 0
                ElseIf Value = 3 Then
                    If Abc = False Then
                        Rs = (100 / (100 + Val(rsSecond.Fields("percent").Value))) * Mrp1 * Qty1
                    Else
                        Rs = (100 / (100 + Val(rsSecond.Fields("percent").Value))) * Mrp1 * (Qty1 + Free1)
                    End If
                    Fixed = 0
                End If

                ' calculateon 3 builds on Abcd, the running total as it stood after the last row
                ' that was not calculateon 3. With taxsur 2 it replaces the base with Abcd; with
                ' taxsur 1 it adds Abcd. Other values except 2 add Zzy, all tax so far, so tax is
                ' charged on earlier tax.
                If Cc = 2 Then
                    Rs = Rs
                ElseIf Cc = 3 And Third = 1 Then
                    Rs = Rs + Abcd
                ElseIf Cc = 3 And Third = 2 Then
                    Rs = Abcd
                Else
                    Rs = Rs + Zzy
                End If

                ' LessPerOnAmt cuts the base by a percentage, so 200 with 10 becomes 180.
                If ff <> 0 Then
                    Rs = Rs - (Rs * ff / 100)
                End If
                ' The per-unit Addl amount goes only into rate-based (taxonrate 1) bases.
                If Value = 1 Then
                    If Addl <> 0 Then
                        Rs = Rs + (Addl * Qty1)
                    End If
                End If
                If less > 0 Then
                    Fixed = Fixed - (Fixed * less / 100)
                End If
                Dim Xyz As Double = 0
                Qun = 0
                ' When the showkot parameter is 2, KotAmt is added to the taxable base. Xyy then
                ' tracks the base plus the tax this row adds.
                If KbModCommonForAll.GetParameterDataTable("showkot", False, 0) = 2 Then
                    Xyy = Rs + KotAmt
                    tt = Xyy
                Else
                    Xyy = Rs
                    tt = Xyy
                End If
                ' taxsur 2 rows are charged on earlier tax rather than on the base. They use PM1,
                ' the first nonzero total, for calculateon 2, Abcd for calculateon 3, and Xy
                ' otherwise.
                If rsSecond.Fields("taxsur").Value = 2 Then
                    If Cc = 2 Then
                        tt = PM1
                    ElseIf Cc = 3 Then
                        tt = Abcd
                    Else
                        tt = Xy
                    End If
                End If
                ' afterbefore 1 takes the discount Fixed off before the percent is applied, so tt
                ' 1000, Fixed 50 and 5% give 47.5. taxsur 3 rows go into Bbb and are taken off
                ' Xyy. They never reach Zzy or Qun, so they are left out of the returned amounts.
                If rsSecond.Fields("afterbefore").Value = 1 Then
                    If rsSecond.Fields("taxsur").Value = 3 Then
                        Xyz = Xy - Xyz + ((tt - Fixed) * rsSecond.Fields("percent").Value / 100)
                        Bbb = Bbb + ((tt - Fixed) * rsSecond.Fields("percent").Value / 100)
                        Xyy = Xyy - ((tt - Fixed) * rsSecond.Fields("percent").Value / 100)
                    ElseIf Val(sw1) = 0 Then
                        Xy = Xy - Xyz + ((tt - Fixed) * rsSecond.Fields("percent").Value / 100)
                        Zzy = Zzy + ((tt - Fixed) * rsSecond.Fields("percent").Value / 100)
                        Qun = (tt - Fixed) * rsSecond.Fields("percent").Value / 100
                        Xyy = Xyy + ((tt - Fixed) * rsSecond.Fields("percent").Value / 100)
                    Else
                        Xy = Xy - Xyz + (Qty1 * rsSecond.Fields("TAXINQTY").Value)
                        Zzy = Zzy + (Qty1 * rsSecond.Fields("TAXINQTY").Value)
                        Qun = (Qty1 * rsSecond.Fields("TAXINQTY").Value)
                        Xyy = Xyy + (Qty1 * rsSecond.Fields("TAXINQTY").Value)
                    End If
                Else
                    ' Without afterbefore 1, the percentage is applied to tt with no discount
                    ' taken off. So tt 1000 at 5% gives 50.
                    If rsSecond.Fields("taxsur").Value = 3 Then
                        Xyz = Xy - Xyz + ((tt - Fixed) * rsSecond.Fields("percent").Value / 100)
                        Bbb = Bbb + ((tt - Fixed) * rsSecond.Fields("percent").Value / 100)
                        Xyy = Xyy - ((tt - Fixed) * rsSecond.Fields("percent").Value / 100)
                    Else
                        If Val(sw1) = 0 Then
                            Xy = Xy - Xyz + (tt * rsSecond.Fields("percent").Value / 100)
                            Zzy = Zzy + (tt * rsSecond.Fields("percent").Value / 100)
                            Qun = (tt * rsSecond.Fields("percent").Value / 100)
                            Xyy = Xyy + (tt * rsSecond.Fields("percent").Value / 100)
                        Else
                            Xy = Xy - Xyz + (Qty1 * rsSecond.Fields("TAXINQTY").Value)
                            Zzy = Zzy + (Qty1 * rsSecond.Fields("TAXINQTY").Value)
                            Qun = (Qty1 * rsSecond.Fields("TAXINQTY").Value)
                            Xyy = Xyy + (Qty1 * rsSecond.Fields("TAXINQTY").Value)
                        End If
                    End If
                End If
                'Prined tax 
                If PM1 = 0 Then PM1 = Zzy
                'Basic tax
                If Cc <> 3 Then Abcd = Zzy
                If rsSecond.Fields("taxsur").Value = 1 Then
                    tt = Xyy
                ElseIf rsSecond.Fields("taxsur").Value = 3 Then
                    tt = Xyy
                End If


                ' Only the tax of rows whose account matches acname is added into the account
                ' share.
                If rsSecond.Fields("account").Value = acname Then
                    Fixed2 = Fixed2 + Qun
                End If
                rsSecond.MoveNext()
            End While

            If IsDBNull(Zzy) Then
                Zzy = 0
            End If

            ' The account share is passed through Val, while the plain total is returned as the
            ' accumulated Double.
            If acname > 0 Then
                TaxCal_dos = Val(Fixed2)
            Else
                TaxCal_dos = Zzy
            End If
        End If
    End Function
    ''' <summary>
    ''' Builds a quantity label from the detail row's packing captions. The first positive count
    ''' taken from the packing text wins; if there is none, the label is worked out from T1Qty and
    ''' Pkss.
    ''' </summary>
    Public Function RetPackUnit(ByVal ppno As Long, ByVal P_PACKING As String, ByVal unx As String, ByVal T1Qty As Double, ByVal Pkss As Double, ByVal sdetail As ADODB.Recordset) As Object
        Dim ncasep, npack, ndpack, asb2, asb3, asb4, X, Y, z As Object
        Dim P1, p2, p3, Tuq As Object

        ncasep = sdetail.Fields("noofcase").Value
        npack = sdetail.Fields("packing").Value
        ndpack = sdetail.Fields("dpack").Value
        ' Each caption is the subhead text followed by its count in brackets, for example
        ' "Box(12)".
        asb2 = sdetail.Fields("subhead3").Value & "(" & ncasep & ")"
        asb3 = sdetail.Fields("subhead4").Value & "(" & npack & ")"
        asb4 = sdetail.Fields("subhead5").Value & "(" & ndpack & ")"

        tt = P_PACKING
        If X > 0 Then
            Y = Mid(tt, 1, X - 1)
            If z > 0 Then
                P1 = Mid(tt, X + 1, z - (X + 1))
                p2 = Mid(tt, z + 1, Len(tt) - z)
            End If
        End If
        Dim ret As String = String.Empty
        ' The order case, then pack, then dpack means a larger unit always wins over a smaller
        ' one.
        If Val(Y) > 0 Then
            ret = Y & " " & asb2
        ElseIf Val(P1) > 0 Then
            ret = P1 & " " & asb3
        ElseIf Val(p2) > 0 Then
            ret = p2 & " " & asb4
        End If
        If ret = "" Then
            ' An even division gives whole cases, so T1Qty 24 and Pkss 12 give "2 Box(12)". Format
            ' and Str add a leading space, which the trims then strip.
            If T1Qty / Pkss = Int(T1Qty / Pkss) Then
                ret = LTrim(RTrim(Str(Format(T1Qty / Pkss, "########0")))) & " " & asb2
            Else
                ' Any remainder is shown after a dash, so T1Qty 25 and Pkss 12 give "2-1 Box(12)".
                ' Both parts use the case caption.
                Tuq = Int(T1Qty / Pkss)
                p3 = T1Qty Mod Pkss
                ret = Tuq & "-" & p3 & " " & asb2
            End If
        End If

        RetPackUnit = ret

    End Function
End Module
