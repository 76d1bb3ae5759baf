' Computes the tax on one item line from the rows of a named tax plan, read in their set order
' from the taxplan table through DAO. TaxCal first returns 0 for an account that has no row in the
' plan, and may replace the rate with a scheme rate. It then walks the rows once to total the
' percentages of MRP-inclusive rows, and again to work out each row's taxable base and tax. Later
' rows can build on running totals from earlier rows, so row order changes the result.
Imports ELDETRO.KbModCommonForAll
Imports ADODB
Imports Microsoft.Office.Interop
Imports MSHierarchicalFlexGridLib
Imports System.Security.AccessControl
Imports System.Security.Permissions
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports System.Drawing.Text
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Reflection
Imports System.Linq

Imports System.Web
Imports alvalioWebService
Imports System.Resources
Imports System.ComponentModel.Design
Imports Microsoft.VisualBasic.ApplicationServices


Partial Module pms
   ''' <summary>
   ''' Rate1 and Mrp1 are unit prices, Qty1 and Free1 are the sold and free quantities, and Addl is
   ''' a per-unit addition. acname is an account number, or 0 to total every row. KotAmt is added to
   ''' the base only when the showkot parameter is 2.
   ''' </summary>
   Public Function TaxCal(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Integer, ByVal ddd As Double, ByVal RsDis As Double, Optional ByVal Actualrate As Double = 0, Optional ByVal KotAmt As Double = 0, Optional ByVal jkonamt As Double = 0)
        ' Together with the L0 handler, any runtime error makes execution continue at the next
        ' statement instead of leaving the function.
        On Error GoTo L0
        Dim Tax As Double, RowTax As Double, Rate As Double, Taxonrate As Double, Taxonfree As Double, Calon As Double, LessPonAmt As Double, Afterbefore As Double, Taxsur As Double, Taxablet As Double, TaxInQty As Double
        Dim D As Double, TaxInRow As Double, Recloop As Boolean, trackrecord1 As Double, trackrecord11 As Integer, TaxablePrevious As Double, STax As Double, trackrecord As Double
        Dim pqry As String = String.Empty, TaxAllRows As Double, C1 As Double, C2 As Double, c2h As Double, D1 As Double
        Dim rsitem As Microsoft.Office.Interop.Access.Dao.Recordset, TaxArr As New ArrayList, Ttt As Double
        TaxAllRows = 0
        C1 = 0
        C2 = 0
        D1 = 0
        ' Single quotes in the plan name are doubled so they stay inside the SQL literal. Ordering
        ' by orderby fixes the sequence in which rows stack on each other's totals.
        pqry = "select taxplan.* from taxplan where (taxname ='" & TaxPlan1.Trim.Replace("'", "''") & "') order by orderby"
        rsitem = Db.OpenRecordset(pqry, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
        ' An unknown or empty plan leaves without assigning a result.
        If rsitem.RecordCount <= 0 Then Exit Function
        ' When an account is given, the plan must contain at least one row booked to it; otherwise
        ' the tax is 0.
        If acname > 0 Then
            Dim levcount As Integer = 0, ss As Integer
            If rsitem.RecordCount > 0 Then
                rsitem.MoveFirst()
                Do While Not rsitem.EOF
                    If rsitem.Fields("account").Value = acname Then levcount += 1
                    rsitem.MoveNext()
                Loop
            End If
            If levcount = 0 Then
                TaxCal = 0
                Exit Function
            End If
        End If
        ' A positive Actualrate replaces Rate1 only if some row of the plan has schemewisetaxplan
        ' above 0.
        If Actualrate > 0 Then
            rsitem.MoveFirst()
            Dim schmefoun As Boolean = False
            Do While Not rsitem.EOF
                If rsitem.Fields("schemewisetaxplan").Value > 0 Then
                    schmefoun = True
                    Exit Do
                End If
                rsitem.MoveNext()
            Loop
            If schmefoun = True Then Rate1 = Actualrate
        End If


        TaxArr.Clear()
        If rsitem.RecordCount > 0 Then rsitem.MoveFirst()
        Dim TaxonQty As Double = 0
        Dim TAXC As Double, TAXC2 As Double = 0
        Dim CHECKCGST As Boolean = False
        rsitem.MoveFirst()

        Do While Not rsitem.EOF
            ' Only a plan with exactly two rows is checked. The percents of its MRP-inclusive rows
            ' (taxonrate 3) are summed, so two 9% rows give TAXC2 = 18.
            If rsitem.RecordCount = 2 Then
                If Not IsDBNull(rsitem.Fields("taxonrate").Value) Then
                    If Val(rsitem.Fields("taxonrate").Value) = 3 Then
                        CHECKCGST = True
                        TAXC2 += Val(rsitem.Fields("percent").Value)
                    End If
                End If
            End If
            rsitem.MoveNext()
        Loop
        rsitem.MoveFirst()
        Do While Not rsitem.EOF
            ' Every null setting reads as 0, which selects the default branches below.
            If Not IsDBNull(rsitem.Fields("TaxInQty").Value) Then TaxonQty = rsitem.Fields("TaxInQty").Value Else TaxonQty = 0
            If Not IsDBNull(rsitem.Fields("taxsur").Value) Then Taxsur = rsitem.Fields("taxsur").Value Else Taxsur = 0
            If Not IsDBNull(rsitem.Fields("afterbefore").Value) Then Afterbefore = rsitem.Fields("afterbefore").Value Else Afterbefore = 0
            If Not IsDBNull(rsitem.Fields("taxonrate").Value) Then Taxonrate = rsitem.Fields("taxonrate").Value Else Taxonrate = 0
            If Not IsDBNull(rsitem.Fields("taxonfree").Value) Then Taxonfree = rsitem.Fields("taxonfree").Value Else Taxonfree = 0
            If Not IsDBNull(rsitem.Fields("calculateon").Value) Then Calon = rsitem.Fields("calculateon").Value Else Calon = 0
            If Not IsDBNull(rsitem.Fields("LessPerOnAmt").Value) Then LessPonAmt = rsitem.Fields("LessPerOnAmt").Value Else LessPonAmt = 0
            ' taxonrate 1 taxes the sale rate, taxonrate 2 the MRP, and taxonrate 3 the MRP with
            ' tax taken out. Free quantity joins the base only when taxonfree is nonzero.
            If Taxonrate = 1 Then
                If Taxonfree = 0 Then
                    Rate = Rate1 * Qty1
                    Taxablet = Rate1 * Qty1
                Else
                    Rate = Rate1 * (Qty1 + Free1)
                    Taxablet = Rate1 * (Qty1 + Free1)
                End If
                If ddd > 0 Then D = ddd Else D = Format(Taxablet * Dis1 / 100, "#########0.00")
                If RsDis > 0 Then D = D + RsDis
            ElseIf Taxonrate = 2 Then
                If Taxonfree = 0 Then
                    Rate = Mrp1 * Qty1
                    Taxablet = Mrp1 * Qty1
                Else
                    Rate = Mrp1 * (Qty1 + Free1)
                    Taxablet = Mrp1 * (Qty1 + Free1)
                End If
                D = 0
            ElseIf Taxonrate = 3 Then

                ' Tax is extracted from an MRP that includes it. With TAXC2 = 18, MRP 118 and
                ' quantity 1, the base is 100 / 118 × 118 = 100. A plan without the two-row total
                ' uses this row's own percent instead.
                If CHECKCGST = True Then
                    If Taxonfree = 0 Then
                        Rate = (100 / (100 + Val(TAXC2))) * Mrp1 * Qty1
                        Taxablet = (100 / (100 + Val(TAXC2))) * Mrp1 * Qty1
                    Else
                        Rate = (100 / (100 + Val(TAXC2))) * Mrp1 * (Qty1 + Free1)
                        Taxablet = (100 / (100 + Val(TAXC2))) * Mrp1 * (Qty1 + Free1)
                    End If
                Else
                    If Taxonfree = 0 Then
                        Rate = (100 / (100 + Val(rsitem.Fields("percent").Value))) * Mrp1 * Qty1
                        Taxablet = (100 / (100 + Val(rsitem.Fields("percent").Value))) * Mrp1 * Qty1
                    Else
                        Rate = (100 / (100 + Val(rsitem.Fields("percent").Value))) * Mrp1 * (Qty1 + Free1)
                        Taxablet = (100 / (100 + Val(rsitem.Fields("percent").Value))) * Mrp1 * (Qty1 + Free1)
                    End If
                End If

                D = 0
            End If
            ' calculateon picks the base. 2 keeps the item value. 3 with taxsur 1 adds STax, and 3
            ' with taxsur 2 uses STax alone. Any other value adds TaxablePrevious, the first
            ' accumulated tax amount.
            If Calon = 2 Then
                Taxablet = Taxablet
            ElseIf Calon = 3 And Taxsur = 1 Then
                Taxablet = Taxablet + STax
            ElseIf Calon = 3 And Taxsur = 2 Then
                Taxablet = STax
            Else
                Taxablet = Taxablet + TaxablePrevious
            End If
            ' LessPerOnAmt cuts the base by that percent, so 200 with 10 becomes 180.
            If Not LessPonAmt = 0 Then
                Taxablet = Taxablet - (Taxablet * LessPonAmt / 100)
            End If
            If Taxonrate = 1 Then
                ' The per-unit addition applies only to rate-based rows and scales with Qty1.
                If Not Addl = 0 Then
                    Taxablet = Taxablet + (Addl * (Qty1))
                End If
            End If
            If less > 0 Then
                D = D - D * less / 100
            End If
            C1 = 0
            C2 = 0
            If KbModCommonForAll.GetParameterDataTable("showkot", False, 0) = 2 Then
                c2h = Taxablet + KotAmt
                TaxInRow = c2h
            Else
                c2h = Taxablet

                TaxInRow = c2h
            End If

            ' A taxsur 2 row taxes earlier tax rather than the item value. Its base is
            ' trackrecord11, STax or trackrecord1, chosen by calculateon.
            If rsitem.Fields("taxsur").Value = 2 Then
                If Calon = 2 Then
                    TaxInRow = trackrecord11
                ElseIf Calon = 3 Then
                    TaxInRow = STax
                Else
                    TaxInRow = trackrecord1
                End If
            End If
            If rsitem.Fields("afterbefore").Value = 1 Then
                If rsitem.Fields("taxsur").Value = 3 Then
                    ' A taxsur 3 row compounds into C1, so each step taxes what is left after C1.
                    ' Because C2 stays 0 here, such rows add nothing to TaxArr or TaxAllRows.
                    C1 = C1 + ((TaxInRow - C1) * rsitem.Fields("percent").Value / 100)
                    trackrecord = trackrecord + ((TaxInRow) * rsitem.Fields("percent").Value / 100)
                    Taxablet = Taxablet - ((TaxInRow) * rsitem.Fields("percent").Value / 100)
                Else
                    ' With no TaxInQty the row is a percent of its base. The amount stored in
                    ' TaxArr is that tax times Qty1.
                    If Val(TaxonQty) = 0 Then
                        trackrecord1 = trackrecord1 + ((TaxInRow - C1) * rsitem.Fields("percent").Value / 100)
                        trackrecord11 = trackrecord11 + ((TaxInRow) * rsitem.Fields("percent").Value / 100)
                        C2 = ((TaxInRow) * rsitem.Fields("percent").Value / 100)
                        TaxArr.Add(C2 * (Qty1))
                        Taxablet = Taxablet - ((TaxInRow) * rsitem.Fields("percent").Value / 100)
                    Else
                        ' A per-quantity row charges Qty1 × TaxInQty. For example, 5 units at 2
                        ' each give C2 = 10, which is stored as is.
                        trackrecord1 = trackrecord1 + ((TaxInRow - C1) * Qty1)
                        trackrecord11 = trackrecord11 + Qty1 * rsitem.Fields("TAXINQTY").Value
                        C2 = Qty1 * rsitem.Fields("TAXINQTY").Value
                        TaxArr.Add(C2)
                        Taxablet = Taxablet - ((TaxInRow) * Qty1)
                    End If

                End If
            Else
                If rsitem.Fields("taxsur").Value = 3 Then
                    C1 = C1 + ((TaxInRow - C1) * rsitem.Fields("percent").Value / 100)
                    trackrecord = trackrecord + ((TaxInRow) * rsitem.Fields("percent").Value / 100)
                    Taxablet = Taxablet - ((TaxInRow) * rsitem.Fields("percent").Value / 100)
                Else
                    If Val(TaxonQty) = 0 Then
                        trackrecord1 = trackrecord1 + ((TaxInRow - C1) * rsitem.Fields("percent").Value / 100)
                        trackrecord11 = trackrecord11 + ((TaxInRow) * rsitem.Fields("percent").Value / 100)


                        C2 = ((TaxInRow) * rsitem.Fields("percent").Value / 100)
                        TaxArr.Add(C2 * Qty1)
                        Taxablet = Taxablet - ((TaxInRow) * rsitem.Fields("percent").Value / 100)
                    Else
                        trackrecord1 = trackrecord1 + ((TaxInRow - C1) * Qty1)
                        trackrecord11 = trackrecord11 + Qty1 * rsitem.Fields("TAXINQTY").Value
                        C2 = Qty1 * rsitem.Fields("TAXINQTY").Value
                        TaxArr.Add(C2)
                        Taxablet = Taxablet - ((TaxInRow) * Qty1)
                    End If
                End If
            End If
            ' TaxablePrevious takes the running tax total only while it is still 0, so it keeps
            ' the first nonzero total for later rows that add it to their base.
            If TaxablePrevious = 0 Then TaxablePrevious = trackrecord11
            ' Rows calculated on STax leave it unchanged, so several such rows share the same
            ' earlier total.
            If Not Calon = 3 Then STax = trackrecord11
            If rsitem.Fields("taxsur").Value = 1 Then
                TaxInRow = Taxablet
            ElseIf rsitem.Fields("taxsur").Value = 3 Then
                TaxInRow = Taxablet
            End If
            ' Only rows booked to the requested account add to TaxAllRows, and they add C2 without
            ' the Qty1 factor used in TaxArr.
            If rsitem.Fields("account").Value = acname Then TaxAllRows += C2
            ' The running total is rounded to six decimals at most, so 12.3456789 becomes
            ' 12.345679.
            trackrecord11 = Val(Format(trackrecord11, "#########0.00####"))
            rsitem.MoveNext()
        Loop
        ' With an account the result is that account's unrounded total. Otherwise each row's tax
        ' is rounded to two decimals before summing, so 4.504 and 9.006 give 4.50 + 9.01 = 13.51.
        If acname > 0 Then
            TaxCal = Val(TaxAllRows)
        Else
            For i As Integer = 0 To TaxArr.Count - 1
                Ttt += Val(Format(Val(TaxArr(i)), "########0.00"))
            Next
            Return Ttt
        End If
        ' Only the account path reaches this reset, because the other path has already returned.
        C1 = 0 : C2 = 0 : D = 0 : Rate = 0 : Taxablet = 0 : TaxInRow = 0 : LessPonAmt = 0 : Calon = 0 : D1 = 0 : c2h = 0 : Recloop = False : TaxonQty = 0 : Taxonrate = 0 : Afterbefore = 0 : Taxsur = 0 : trackrecord = 0 : trackrecord1 = 0 : TaxablePrevious = 0 : STax = 0 : TaxAllRows = 0 : trackrecord11 = 0 : pqry = Nothing : rsitem = Nothing
        Exit Function
' Resume Next continues after the failing statement, so a failed read leaves the variable it was
' filling at its earlier value.
L0:
        Resume Next
    End Function

End Module
