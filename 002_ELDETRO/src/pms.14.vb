' Computes the tax on one item line under a named tax plan, using a module-level cache of the
' taxplan table that is loaded on first use and reloaded when it is empty or lacks the plan. Each
' plan row is one tax component, processed in its orderby order. Each row picks a taxable base
' (rate, MRP, or MRP with tax backed out) and can compound on tax already computed by earlier
' rows. The function returns the summed tax, or only the part posted to one account, and passes
' back a per-component breakdown string through TaxDetails.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Module pms

    ''' <summary>
    ''' Returns 0 when acname is positive and no row of the plan posts to that account. Because of
    ''' On Error Resume Next, a statement that throws, such as converting a DBNull field to Double,
    ''' is skipped and its target keeps its earlier value.
    ''' </summary>
    Function TaxCal_NET(ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Qty1 As Double, ByVal Free1 As Double, ByVal Dis1 As Single, ByVal TaxPlan1 As String, ByVal Addl As Double, ByVal acname As Integer, ByVal ddd As Double, ByVal RsDis As Double, Optional ByVal Actualrate As Double = 0, Optional ByVal KotAmt As Double = 0, Optional ByVal jkonamt As Double = 0, Optional ByRef TaxDetails As String = "", Optional ByVal allowReeTaxCalOn As Boolean = False) As Object
        On Error Resume Next

        Dim rsplan_TAX As DataTable
        Dim amt As Double, sur1 As Double, dis As Double, beforaftr As Double, based As Double
        Dim TAX As Double, nont As Double, TAXINQTY As Double
        Dim sur As Double, surTax As Double, AmtBeforeTax As Double
        Dim beforaftramt As Double
        Dim TAXINQ As Double

        Dim Desc1 As String = String.Empty
        amt = 0
        TAXINQ = 0
        TAX = 0
        beforaftramt = 0

        ' The cache is shared with other code in the module, so it is filled only when it is
        ' missing or empty and is not refetched on every call.
        If dtMaster_TAXPlan Is Nothing Then
            dtMaster_TAXPlan.Clear()
            dtMaster_TAXPlan = New DataTable
            dtMaster_TAXPlan.TableName = "pmsTaxPlan"
            dtMaster_TAXPlan = pmsFillDataTable("select * from taxplan", ADOStrcnn)
        End If

        If dtMaster_TAXPlan.Rows.Count = 0 Then
            dtMaster_TAXPlan.Clear()
            dtMaster_TAXPlan = New DataTable
            dtMaster_TAXPlan.TableName = "pmsTaxPlan"
            dtMaster_TAXPlan = pmsFillDataTable("select * from taxplan", ADOStrcnn)
        End If

        rsplan_TAX = New DataTable
        Dim rsplan() As DataRow
        ' Single quotes in the plan name are doubled so the name is a valid literal in the
        ' DataTable filter. Rows come back sorted by orderby, which fixes the order in which tax
        ' components compound.
        rsplan = dtMaster_TAXPlan.Select("taxname='" & TaxPlan1.Trim.Replace("'", "''") & "'", "orderby")

        ' A plan added after the cache was filled is not in it yet, so a miss reloads the whole
        ' table once and repeats the lookup.
        If rsplan.Length = 0 Then
            dtMaster_TAXPlan.Clear()
            dtMaster_TAXPlan = New DataTable
            dtMaster_TAXPlan.TableName = "pmsTaxPlan"
            dtMaster_TAXPlan = pmsFillDataTable("select * from taxplan", ADOStrcnn)
            rsplan = dtMaster_TAXPlan.Select("taxname='" & TaxPlan1.Trim.Replace("'", "''") & "'", "orderby")
        End If

        If rsplan.Length < 0 Then
            TaxCal_NET = 0
            Exit Function
        End If

        ' Counts rows whose account equals acname. With zero matches there is nothing to post to
        ' that account, so the function exits early with 0.
        If acname > 0 Then
            Dim count1 As Double
            count1 = 0
            If rsplan.Length > 0 Then
                For i As Integer = 0 To rsplan.Length - 1
                    If rsplan(i)!account = acname Then
                        count1 = count1 + 1
                    End If
                Next
            End If
            If count1 = 0 Then
                TaxCal_NET = 0
                Exit Function
            End If
        End If

        ' Actualrate replaces Rate1 only if at least one row of the plan has schemewisetaxplan >
        ' 0.
        If Actualrate > 0 Then
            Dim blnItemWiseTax As Boolean = False
            If rsplan.Length > 0 Then
                For i As Integer = 0 To rsplan.Length - 1
                    If rsplan(i)!schemewisetaxplan > 0 Then
                        blnItemWiseTax = True
                        Exit For
                    End If
                Next
            End If
            If blnItemWiseTax = True Then
                Rate1 = Actualrate
            End If
        End If

        Dim arrTaxList As System.Collections.ArrayList
        arrTaxList = New Collections.ArrayList
        arrTaxList.Clear()
        Dim aftramt As Double
        TAXINQTY = 0
        aftramt = 0
        Dim TaxIsZero As Boolean = False
        Dim TOTtaxincl As Double = 0


        ' For a two-row plan, the percents of the MRP-inclusive rows (taxonrate 3) are summed so
        ' the tax is backed out at the combined rate. Example: two 9% rows with Mrp1 118 and Qty1
        ' 1 give a base of 100/118*118 = 100, and each row's tax is 9.
        If rsplan.Length = 2 Then
            For i As Integer = 0 To rsplan.Length - 1
                If IsDBNull(rsplan(i)!taxonrate) = False Then
                    If Val(rsplan(i)!taxonrate) = 3 Then
                        TaxIsZero = True
                        TOTtaxincl = TOTtaxincl + Val(rsplan(i)!percent)
                    End If
                End If
            Next
        End If

        For i As Integer = 0 To rsplan.Length - 1
            aftramt = 0
            Dim taxonrate As Double
            Dim taxonfree As Double
            Dim calculateon As Double
            Dim LessPerOnAmt As Double
            Dim i1 As Double
            Dim i2 As Double

            TAXINQTY = rsplan(i)!TaxInQty
            sur1 = rsplan(i)!taxsur
            beforaftr = rsplan(i)!afterbefore
            taxonrate = rsplan(i)!taxonrate
            taxonfree = rsplan(i)!taxonfree
            calculateon = rsplan(i)!calculateon
            LessPerOnAmt = rsplan(i)!LessPerOnAmt
            ' taxonrate 1 taxes Rate1 times the quantity, plus Free1 when taxonfree is set. A
            ' fixed discount ddd overrides the percent discount Dis1, which is rounded to 2
            ' decimals, and RsDis is added on top. MRP-based rows (2 and 3) carry no discount.
            If taxonrate = 1 Then
                If taxonfree = 0 Then
                    i1 = Rate1 * Qty1
                    i2 = Rate1 * (Qty1)
                Else
                    i1 = Rate1 * (Qty1 + Free1)
                    i2 = Rate1 * (Qty1 + Free1)
                End If

                If ddd > 0 Then
                    dis = ddd
                Else
                    dis = CDbl(Format((i2 * Dis1 / 100), "#########0.00"))
                End If

                If RsDis > 0 Then
                    dis = dis + RsDis
                End If
            ElseIf taxonrate = 2 Then

                If taxonfree = 0 Then
                    i1 = (Mrp1) * (Qty1)
                Else
                    i1 = (Mrp1) * (Qty1 + Free1)
                End If
                dis = 0
            ElseIf taxonrate = 3 Then
                If TaxIsZero = True Then
                    If taxonfree = 0 Then
                        ' Backs tax out of an inclusive MRP. Example: Mrp1 112 at 12% gives
                        ' 100/112*112 = 100 per unit.
                        i1 = ((100 / (100 + Val(TOTtaxincl)) * Mrp1) * Qty1)
                    Else
                        i1 = ((100 / (100 + Val(TOTtaxincl)) * Mrp1) * (Qty1 + Free1))
                    End If
                Else
                    If taxonfree = 0 Then
                        i1 = ((100 / (100 + Val(rsplan(i)!percent)) * Mrp1) * Qty1)
                    Else
                        i1 = ((100 / (100 + Val(rsplan(i)!percent)) * Mrp1) * (Qty1 + Free1))
                    End If
                End If
                dis = 0

            End If

            ' calculateon 2 keeps the plain base. calculateon 3 adds beforaftramt, or uses it
            ' alone for taxsur 2 rows. Any other value adds the running TAX, so that component is
            ' charged on the tax of earlier rows as well.
            If calculateon = 2 Then
                i1 = i1
            ElseIf calculateon = 3 And sur1 = 1 Then
                i1 = i1 + beforaftramt
            ElseIf calculateon = 3 And sur1 = 2 Then
                i1 = beforaftramt
            Else
                i1 = i1 + TAX
            End If

            ' Abates the base by a percent. Example: a base of 1000 with LessPerOnAmt 30 becomes
            ' 700.
            If LessPerOnAmt <> 0 Then
                i1 = i1 - (i1 * LessPerOnAmt / 100)
            End If

            ' Addl is a per-unit addition that applies only to rate-based rows.
            If taxonrate = 1 Then
                If Addl <> 0 Then
                    i1 = (i1) + (Addl * Qty1)
                End If
            End If

            ' pms.less scales the discount down by a percent before it is subtracted from the
            ' base.
            If pms.less > 0 Then
                dis = dis - (dis * pms.less / 100)
            End If

            Dim curTax As Double
            curTax = 0
            AmtBeforeTax = 0

            ' When the showkot parameter is 2, KotAmt becomes part of the taxable base.
            If GetParameterDataTable("showkot", False, 0) = 2 Then
                nont = i1 + KotAmt
                based = nont
            Else
                nont = i1
                based = nont
            End If

            ' taxsur 2 rows are charged on earlier tax rather than on the item value. The base is
            ' amt (the first non-zero tax total), beforaftramt, or the running sur.
            If rsplan(i)!taxsur = 2 Then
                If calculateon = 2 Then
                    based = amt
                ElseIf calculateon = 3 Then
                    based = beforaftramt
                Else
                    based = sur
                End If
            End If

            ' afterbefore 1 taxes the base after the discount. Any other value taxes the base
            ' before the discount.
            If rsplan(i)!afterbefore = 1 Then

                ' taxsur 3 rows are subtracted from nont and kept in surTax. They never enter TAX
                ' or arrTaxList, so they add nothing to the returned tax.
                If rsplan(i)!taxsur = 3 Then
                    curTax = sur - curTax + ((based - dis) * rsplan(i)!percent / 100)
                    surTax = surTax + (((based - dis) * (rsplan(i)!percent)) / 100)
                    nont = nont - ((based - dis) * rsplan(i)!percent / 100)
                Else
                    ' A zero TaxInQty means a percent tax. Otherwise the component is a fixed
                    ' amount per unit, Qty1 * TaxInQty, and the percent is ignored.
                    If Val(CStr(TAXINQTY)) = 0 Then

                        sur = sur - curTax + (((based - dis) * (rsplan(i)!percent)) / 100)
                        TAX = TAX + Val(Format((((based - dis) * rsplan(i)!percent)) / 100, "########0.000000"))

                        AmtBeforeTax = (((based - dis) * rsplan(i)!percent)) / 100
                        arrTaxList.Add(AmtBeforeTax)
                        aftramt = based - dis
                        nont = nont + (((based - dis) * (rsplan(i)!percent)) / 100)
                    Else
                        sur = sur - curTax + (Qty1 * rsplan(i)!TAXINQTY)
                        TAX = TAX + (Qty1 * rsplan(i)!TAXINQTY)
                        AmtBeforeTax = (Qty1 * rsplan(i)!TAXINQTY)
                        arrTaxList.Add(AmtBeforeTax)
                        nont = nont + (Qty1 * rsplan(i)!TAXINQTY)
                    End If
                End If

            Else
                If rsplan(i)!taxsur = 3 Then
                    curTax = sur - curTax + ((based - dis) * rsplan(i)!percent / 100)
                    surTax = surTax + (((based - dis) * (rsplan(i)!percent)) / 100)
                    nont = nont - ((based - dis) * rsplan(i)!percent / 100)
                Else
                    If Val(CStr(TAXINQTY)) = 0 Then

                        sur = sur - curTax + ((based * (rsplan(i)!percent)) / 100)
                        TAX = TAX + Val(Format(((based * (rsplan(i)!percent)) / 100), "########0.000000"))
                        AmtBeforeTax = ((based * (rsplan(i)!percent)) / 100)
                        arrTaxList.Add(AmtBeforeTax)
                        aftramt = based
                        nont = nont + ((based * (rsplan(i)!percent)) / 100)
                    Else
                        sur = sur - curTax + (Qty1 * rsplan(i)!TAXINQTY)
                        TAX = TAX + (Qty1 * rsplan(i)!TAXINQTY)
                        AmtBeforeTax = (Qty1 * rsplan(i)!TAXINQTY)
                        arrTaxList.Add(AmtBeforeTax)
                        nont = nont + (Qty1 * rsplan(i)!TAXINQTY)
                    End If
                End If
            End If

            ' amt keeps the TAX total from the first component that produced non-zero tax, for
            ' later taxsur 2 rows with calculateon 2.
            If amt = 0 Then
                amt = TAX
            End If

            ' beforaftramt follows TAX only after rows that are not calculateon 3. As a result,
            ' consecutive calculateon 3 rows all see the same earlier total and do not compound on
            ' each other.
            If calculateon <> 3 Then
                beforaftramt = TAX
            End If

            If rsplan(i)!taxsur = 1 Then
                based = nont
            ElseIf rsplan(i)!taxsur = 3 Then
                based = nont
            End If

            ' Collects only the tax of rows posted to acname. This is the value returned when
            ' acname > 0.
            If rsplan(i)!account = acname Then
                TAXINQ = TAXINQ + AmtBeforeTax
            End If
            ' Rounding the running total to 6 decimals keeps the compounded bases from carrying
            ' floating-point noise.
            TAX = Val(Format(TAX, "#########0.000000"))

            Dim tax_rate1 As Double = 0
            Dim tax_Final1 As Double = 0
            Dim ee As Double = 0
            Dim ff As Double = 0

            ' In this mode, ee is the value of the free quantity, taken from the rate, the MRP, or
            ' the MRP with this row's percent backed out, and ff is the tax on ee at this row's
            ' percent. Otherwise both stay 0.
            If allowReeTaxCalOn = True Then
                If taxonrate = 1 Then
                    If taxonfree = 0 Then
                        tax_rate1 = (Rate1 * Qty1)
                    Else
                        tax_rate1 = (Rate1 * Qty1)
                        ee = (Rate1 * Free1)
                    End If
                Else
                    If taxonrate = 2 Then
                        If taxonfree = 0 Then
                            tax_rate1 = (Rate1 * Qty1)
                        Else
                            tax_rate1 = (Rate1 * Qty1)
                            ee = (Mrp1 * Free1)
                        End If
                    Else
                        If taxonrate = 3 Then
                            If taxonfree = 0 Then
                                tax_rate1 = ((Rate1) * Qty1)
                            Else
                                tax_rate1 = ((Rate1) * Qty1)
                                ee = ((100 / (100 + Val(rsplan(i)!percent)) * Mrp1) * Free1)
                            End If
                        End If
                    End If
                End If

                tax_Final1 = tax_rate1 - dis
                ff = (ee * rsplan(i)!percent) / 100
            Else
                tax_rate1 = (Rate1 * Qty1)
                tax_Final1 = tax_rate1 - dis
            End If


            ' Each component adds one record of the form plan;account;percent;taxable
            ' amount;tax;gross;gross less discount;free value;free tax, with amounts at 2
            ' decimals. Records are joined by "|PMS|". The taxable amount is 0 for per-quantity
            ' rows and taxsur 3 rows.
            If Desc1 = "" Then
                Desc1 = TaxPlan1 & ";" & rsplan(i)!account.ToString & ";" & rsplan(i)!percent.ToString & ";" & Format(aftramt, "########0.00") & ";" & Format(AmtBeforeTax, "########0.00") & ";" & Format(tax_rate1, "########0.00") & ";" & Format(tax_Final1, "########0.00") & ";" & Format(ee, "########0.00") & ";" & Format(ff, "########0.00")
            Else
                Desc1 = Desc1 & "|PMS|" & TaxPlan1 & ";" & rsplan(i)!account.ToString & ";" & rsplan(i)!percent.ToString & ";" & Format(aftramt, "########0.00") & ";" & Format(AmtBeforeTax, "########0.00") & ";" & Format(tax_rate1, "########0.00") & ";" & Format(tax_Final1, "########0.00") & ";" & Format(ee, "########0.00") & ";" & Format(ff, "########0.00")
            End If

        Next
        TaxDetails = Desc1

        Dim a As Double
        If acname > 0 Then
            TaxCal_NET = Val(TAXINQ)
        Else
            ' When SALEPERPRODUCTEXACTTAX is off, each component is rounded to 2 decimals before
            ' summing. When it is on, the exact sum is rounded once. Example: 1.004 + 1.004 gives
            ' 2.00 per component but 2.01 exact.
            If GetParameter2TrueFalse("SALEPERPRODUCTEXACTTAX") = False Then
                For i As Integer = 0 To arrTaxList.Count - 1
                    a = a + Val(Format(Val(arrTaxList(i)), "########0.00"))
                Next
            Else
                For i As Integer = 0 To arrTaxList.Count - 1
                    a = a + Val(arrTaxList(i))
                Next
                a = Val(Format(Val(a), "########0.00"))
            End If

            TaxCal_NET = a
        End If

    End Function

End Module
