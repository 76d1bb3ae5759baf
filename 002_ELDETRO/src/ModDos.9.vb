' Totals a sale's line values by running each saledetail row of one invoice through the taxplan
' rows named by that row's tax field. SaleOnAmtTotal reads the invoice number from the passed
' recordset and loads its detail rows in recpos order. For each row it reopens a second recordset
' over taxplan in orderby order, so earlier plan rows feed later ones through running totals that
' restart for every detail row. Each plan row picks a base (rate, MRP, or MRP with tax taken out),
' applies discounts, adds or subtracts its percent, and adds its base to the grand total, which is
' returned as a two-decimal string. G_Con must be open before the call.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports System.IO
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Data.SqlClient
Imports Newtonsoft.Json.Linq
Imports System.Management
Imports System.Security.Cryptography

Partial Module ModDos

    ''' <summary>
    ''' No return type is declared, so the result comes back as an Object holding the formatted
    ''' total.
    ''' </summary>
    Function SaleOnAmtTotal(ByVal MyTempSale As Recordset)
        ' With Resume Next, a failed query or a missing field skips that statement and the loop
        ' carries on, so bad data yields a partial total instead of an exception.
        On Error Resume Next

        Dim invno, ORGQUANTITY, ORGMRP, mrp, qty, free, tax, disc, taxrate, c, d, Amount As Object
        Dim openBircount, lessAmt, lastTaxAmt, firstAddAmt, addTaxTotal, mycount As Object
        Dim EssTaxSur, EssTaxAfterBefore, EssTaxOnRate, EssTaxOnFree, ESSCalculateFrom, ESSDCPerOnAmt As Object
        Dim taxablerate, ESSDCAmt, BM, ESSAddlSchemeAmt, ESSDCAmtPerQty, T1, TotalTaxAmt As Object

        Dim GrandTotal As Double
        Dim taxAmt As Double
        Dim reimbursable As Double
        Dim sRecordset As New Recordset
        Dim sRecordset2 As New Recordset

        invno = MyTempSale.Fields("invno").Value
        ' Quotes in invno are doubled and leading spaces trimmed before it goes into the SQL; the
        ' static cursor makes RecordCount usable in the next test.
        sRecordset.Open("select saledetail.* from saledetail where invno ='" & Replace(LTrim(invno), "'", "''") & "' order by recpos", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If sRecordset.RecordCount > 0 Then
            sRecordset.MoveFirst() 'First Record
            ORGQUANTITY = 0
            GrandTotal = 0 'Set GrandTotal to Zero
            While Not sRecordset.EOF 'Loop Through End Of File
                ORGMRP = 0
                ' Val turns a null or blank orgmrp into 0, in which case the row's own mrp is
                ' used.
                ORGMRP = Val(sRecordset.Fields("orgmrp").Value)
                If ORGMRP <> 0 Then
                    mrp = ORGMRP
                Else
                    mrp = sRecordset.Fields("mrp").Value
                End If

                qty = sRecordset.Fields("quantity").Value 'Get Quntity from SaleDetail File
                free = sRecordset.Fields("freequantity").Value
                tax = sRecordset.Fields("taxper").Value 'Get Tax% from SaleDetail File
                disc = sRecordset.Fields("discountper").Value 'Get Trade Discount% from SaleDetail File
                taxrate = sRecordset.Fields("rate").Value

                ' Running totals are reset for each detail row, so taxes of one item never flow
                ' into the next item's plan rows.
                tt = 0
                c = 0
                d = Amount
                tt = d
                openBircount = 0
                lessAmt = 0
                taxAmt = 0
                lastTaxAmt = 0
                firstAddAmt = 0
                addTaxTotal = 0
                Dim taxName As String = ""
                taxName = tax
                ' An ADO recordset cannot be opened again while it is still open, so the previous
                ' row's plan query is closed first.
                If sRecordset2.State = 1 Then sRecordset2.Close()
                ' When no plan row matches the trimmed tax name, the inner loop does not run and
                ' the item adds nothing to GrandTotal.
                sRecordset2.Open("select taxplan.* from taxplan where (taxname ='" & Replace(LTrim(RTrim(taxName)), "'", "''") & "') order by orderby asc", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                mycount = 0
                If sRecordset2.RecordCount > 0 Then
                    sRecordset2.MoveFirst()
                End If

                While Not sRecordset2.EOF
                    EssTaxSur = sRecordset2.Fields("taxsur").Value
                    EssTaxAfterBefore = sRecordset2.Fields("afterbefore").Value
                    EssTaxOnRate = sRecordset2.Fields("taxonrate").Value
                    EssTaxOnFree = sRecordset2.Fields("taxonfree").Value
                    ESSCalculateFrom = sRecordset2.Fields("calculateon").Value
                    ESSDCPerOnAmt = sRecordset2.Fields("LessPerOnAmt").Value
                    ' Code 1 taxes on rate times quantity and sets BM to the trade discount; rate
                    ' 50, qty 4 and disc 10 give a base of 200 and BM 20.
                    If EssTaxOnRate = 1 Then 'Rate on Rate
                        If EssTaxOnFree = False Then
                            Amount = taxrate * qty
                            taxablerate = taxrate * qty
                        Else
                            Amount = taxrate * qty
                            taxablerate = taxrate * qty
                        End If
                        If ESSDCAmt > 0 Then
                            BM = ESSDCAmt
                        Else
                            BM = (taxablerate * disc) / 100
                        End If
                        If ESSAddlSchemeAmt > 0 Then
                            BM = (BM + ESSAddlSchemeAmt)
                        End If


                    ElseIf EssTaxOnRate = 2 Then 'MRP on Rate
                        If EssTaxOnFree = False Then
                            Amount = mrp * qty
                        Else
                            Amount = mrp * qty
                        End If
                        BM = 0
                    ElseIf EssTaxOnRate = 3 Then 'MRP on Percent

                        If EssTaxOnFree = False Then
                            ' Code 3 takes the plan percent back out of MRP; with percent 12, mrp
                            ' 112 and qty 2 the base is 100/112*112*2 = 200.
                            Amount = 100 / (100 + Val(sRecordset2.Fields("percent").Value)) * mrp * qty
                        Else
                            Amount = 100 / (100 + Val(sRecordset2.Fields("percent").Value)) * mrp * qty
                        End If
                        BM = 0


                    End If
                    ' Unless calculateon is 2, the base grows by the add-type taxes already
                    ' charged for this item, e.g. 200 plus an earlier 10 gives 210.
                    If ESSCalculateFrom = 2 Then
                        Amount = Amount
                    Else
                        Amount = Amount + addTaxTotal
                    End If
                    ' LessPerOnAmt cuts the base by that percent, so 200 with 2 becomes 196.
                    If ESSDCPerOnAmt <> 0 Then
                        Amount = Amount - ((Amount * ESSDCPerOnAmt) / 100)
                    End If
                    If ESSDCAmtPerQty <> 0 Then
                        Amount = (Amount + (ESSDCAmtPerQty * qty))
                    End If

                    If less > 0 Then
                        BM = (BM - ((BM * less) / 100))
                    End If

                    d = Amount
                    tt = d

                    ' Plan rows with a negative percent are skipped completely and add nothing to
                    ' the total.
                    If Val(sRecordset2.Fields("percent").Value) >= 0 Then

                        ' A surcharge row (taxsur 2) is charged on earlier tax, not on the item:
                        ' the first add total when calculateon is 2, or the running openBircount
                        ' otherwise; 10% on an earlier tax of 10 gives 1.
                        If sRecordset2.Fields("taxsur").Value = 2 Then
                            If ESSCalculateFrom = 2 Then
                                tt = firstAddAmt
                            Else
                                tt = openBircount 'OpenBirCount Stores BircountWise Values In OrderBy Asc Taxplan
                            End If
                        End If
                        ' With afterbefore 1 the discount BM is taken off before the percent
                        ' applies; otherwise the full amount is used.
                        If sRecordset2.Fields("afterbefore").Value = 1 Then 'Check After Or Before
                            T1 = tt - BM
                        Else
                            T1 = tt
                        End If
                        If sRecordset2.Fields("afterbefore").Value = 1 Then 'Check After Or Before
                            If sRecordset2.Fields("taxsur").Value = 3 Then 'Less
                                ' Less rows (taxsur 3) take the percent of the discounted base off
                                ' d and add it to TotalTaxAmt.
                                lessAmt = (openBircount - lessAmt) + (((tt - BM) * sRecordset2.Fields("percent").Value) / 100)
                                TotalTaxAmt = TotalTaxAmt + (((tt - BM) * sRecordset2.Fields("percent").Value) / 100) 'Check TaxPer And Add to TotalTaxAmt
                                d = d - (((tt - BM) * sRecordset2.Fields("percent").Value) / 100)
                            Else ' ADD
                                ' For add rows, openBircount keeps the running tax, net of
                                ' lessAmt, that later surcharge rows use as their base; with base
                                ' 180 and 5%, the tax is 9 and d goes from 200 to 209.
                                openBircount = (openBircount - lessAmt) + (((tt - BM) * sRecordset2.Fields("percent").Value) / 100) 'OpenBirCount Stores BircountWise Values In OrderBy Asc Taxplan
                                addTaxTotal = addTaxTotal + (((tt - BM) * sRecordset2.Fields("percent").Value) / 100)
                                taxAmt = (((tt - BM) * sRecordset2.Fields("percent").Value) / 100)
                                d = d + (((tt - BM) * sRecordset2.Fields("percent").Value) / 100)
                            End If
                        Else
                            If sRecordset2.Fields("taxsur").Value = 3 Then 'Less
                                lessAmt = (openBircount - lessAmt) + (((tt - BM) * sRecordset2.Fields("percent").Value) / 100)
                                TotalTaxAmt = TotalTaxAmt + (((tt - BM) * sRecordset2.Fields("percent").Value) / 100) 'Check TaxPer And Add to TotalTaxAmt
                                d = d - (((tt - BM) * sRecordset2.Fields("percent").Value) / 100)
                            Else ' ADD
                                ' The before-discount branch charges add rows on the whole tt,
                                ' without subtracting BM.
                                openBircount = (openBircount - lessAmt) + (((tt)) * sRecordset2.Fields("percent").Value / 100) 'OpenBirCount Stores BircountWise Values In OrderBy Asc Taxplan
                                addTaxTotal = addTaxTotal + (((tt)) * sRecordset2.Fields("percent").Value / 100)
                                taxAmt = (((tt)) * sRecordset2.Fields("percent").Value / 100)
                                d = d + (((tt)) * sRecordset2.Fields("percent").Value / 100)
                            End If
                        End If


                        ' firstAddAmt takes the first nonzero add total and then keeps it, so
                        ' calculateon 2 surcharges apply to that first tax only.
                        If firstAddAmt = 0 Then
                            firstAddAmt = addTaxTotal
                        End If
                        If sRecordset2.Fields("taxsur").Value = 1 Then 'Non Sur
                            tt = d
                        Else
                            If sRecordset2.Fields("taxsur").Value = 3 Then
                                tt = d
                            End If
                        End If

                        ' GrandTotal takes T1, the taxable base after any discount, not the tax:
                        ' in the example above it grows by 180.
                        GrandTotal = GrandTotal + T1
                        If sRecordset2.Fields("reimbursable").Value = True Then
                            reimbursable = reimbursable + taxAmt
                        End If


                    End If

                    sRecordset2.MoveNext()
                    lastTaxAmt = taxAmt 'Stores Last Tax Amount
                End While 'Slab Stacking Loop

                sRecordset.MoveNext()

            End While
        End If
        ' The format gives a plain number such as 1234.50 without thousands separators; an invoice
        ' with no detail rows returns 0.00.
        SaleOnAmtTotal = Format(GrandTotal, "###########0.00")
    End Function
End Module
