' Recalculates and saves the tax, discount and rounded total for every sale invoice, using the
' invoice lines and the tax plan attached to each line. The work runs only when
' Sk_SaleGrossDiff_160510 returns zero. It reads a single recordset in which each row is one
' invoice line joined to one tax plan component. Because the rows are sorted, the code can compare
' each row with the previous one: a new invoice resets the invoice totals, and a new line (invoice
' number plus RecPos) or a new tax name resets the line totals. Each row writes its running
' figures back before the loop moves to the next row.
Imports ADODB
Imports System.Math
Imports System.Drawing.Color
Imports Newtonsoft.Json
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module SK_ModExtraReport_2
    ''' <summary>
    ''' Works out each line's tax base from quantity, rate or MRP, applies the discount and
    ''' LessPerOnAmt adjustments, adds up tax and discount for the line and the invoice, and rounds
    ''' the net payable to a whole unit. The running values are then written into both the detail
    ''' row and the invoice header.
    ''' </summary>
    Public Sub Sk_SaleTaxVerification_160510()
        ' Any runtime error skips only the statement that failed, so a bad field value can leave a
        ' variable holding its earlier value and the loop carries on.
        On Error Resume Next
        Dim Rs1 As ADODB.Recordset
        Dim SalePer As Double
        'INPUT _ VARIABLES
        'OUTPUT _ VARIABLES
        Dim Gross As Double, AcGross As Double, VarGross As Integer
        Dim Total As Double, ProdTax As Double, ProdDisc As Double, cashDisc As Double, Frieght As Double, Rnd As Double
        Dim Srno As Integer, PurRate As Double, FreeQty As Double, Qty As Double, Mrp As Double, DisPer As Double, DisAmt As Double
        Dim TaxPer As Double, TaxAmt As Double, LesPer As Double, Gro2 As Double, GrossTot As Double
        'VARIABALES
        Dim GrosTax As Double, TaxSur As Double, NetTaxP As Double, NetTaxA As Double
        'FIELDS
        Dim Str1 As String, SrnoS As Integer
        Dim PreAccH As String, ArrAccH As String, AccH As String
        Dim PreTaxP As String, ArrTaxP As String, TaxP As String
        Dim PreTaxA As Double, ArrTaxA As Double, TaxA As Double
        Dim PreTotA As Double, ArrTotA As Double, TotA As Double
        Dim PreInvNo As String, InvNoS As String, InvNo As String
        Dim PreDisAmount As Double, DisAmount As Double
        Dim PreFreeQty As Double, ArrFreeQty As Double
        'FIELDS
        Dim GrossTaxW As Double, NetTaxW As Double, AdjustTaxW As Double
        Dim DisPerW As Double, CashDiscW As Double, ProdDiscW As Double
        Dim ProdTaxW As Double, FrtW As Double, DisAmountW As Double
        Dim TaxAmountW As Double, GrossW As Double, RndW As Double, TotalW As Double
        Dim PerAfterBefore As Double, Address As String, Address2 As String
        Dim TerinCs As Integer = 0
        Dim CashDisAmt As Double, RecNo As Integer
        Dim Sr As Double, Sr0 As Double, FreeH As Double, Qty2 As Double, PreQty As Double, SchAmt As Double
        Dim PurDat As String, IsSale As String, GrossS As String, PerH As Double
        Dim InvoiceNoH As String, RecNo1 As Integer, InvNoS0 As String
        Dim VGc As String, VGc1 As String, VGr As Object, PGc As String, PGr As Object, PreInvNo0 As String, ArrInvNo As String, ArrInvNo0 As String, ArrInvNo2 As String, AcInvNo As String, Bno As String, Bno1 As String, Bno2 As String, PreBilneo0 As String, VarBilNo As String, VarBilNo0 As String
        Dim DisAmountT As Double
        Dim Q1 As String, F As Boolean = False, S22 As String
        Dim TaxSurMet As Double


        ' Any non-zero result from this check skips the recalculation completely, so no data
        ' changes and no message is shown.
        VarGross = Sk_SaleGrossDiff_160510()
        If Val(VarGross) = 0 Then
            Rs1 = New Recordset
            ' The ORDER BY is what makes the change detection below work: all rows of one invoice
            ' are consecutive, then all rows of one line, then its tax components in orderby
            ' sequence. The static, pessimistic cursor lets the loop assign field values and save
            ' them row by row.
            Rs1.Open("SELECT Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As Gross,Sale.Total As Total,Sale.prodwisetax As ProdTax,Sale.prodwisediscount As ProdDis,Sale.cashdiscount As CashDIs,Sale.frieght As Frieght,Sale.roundedoff As Rnd,Saledetail.Tax As Tax,Saledetail.Pno1 As Pno1,Saledetail.Batchno As Batchno,Saledetail.taxper As Taxper,Taxplan.Account As Accno, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Saledetail.Quantity AS Qty, Saledetail.freequantity AS Free, Saledetail.rate As Rate, Saledetail.mrp As Mrp, Saledetail.discountper AS Disper, Saledetail.discount AS Discount, Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur,Saledetail.RecPos As RecPos  FROM (Sale INNER JOIN Saledetail On Sale.Invno = Saledetail.Invno) INNER JOIN Taxplan ON Saledetail.taxper = Taxplan.taxname Order By Sale.Invdate,Sale.Invno,Saledetail.RecPos,Saledetail.taxper,Taxplan.orderby", pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            RecNo1 = Rs1.RecordCount
            If RecNo1 > 0 Then
                Do While Not Rs1.EOF
                    InvNo = Rs1.Fields("Invno").Value
                    ' PreInvNo starts out empty, so the first row always counts as a new invoice.
                    ' The header amounts are loaded only once per invoice.
                    If InvNo <> PreInvNo Then
                        If Not IsDBNull(Rs1.Fields("Total").Value) Then
                            If Rs1.Fields("Total").Value <> "" Then
                                ' Format returns a string rounded to two decimals, and assigning
                                ' it to a Double converts it back, so 10.456 is stored as 10.46.
                                ' The same pattern is used for every Format assignment to a Double
                                ' here.
                                Total = Format(Val(Rs1.Fields("Total").Value.ToString), "########0.00")
                            Else
                                Total = 0
                            End If
                        Else
                            Total = 0
                        End If
                        If Not IsDBNull(Rs1.Fields("ProdDis").Value) Then
                            If Rs1.Fields("ProdDis").Value <> "" Then
                                DisAmountT = Format(Val(Rs1.Fields("ProdDis").Value.ToString), "########0.00")
                            Else
                                DisAmountT = 0
                            End If
                        Else
                            DisAmountT = 0
                        End If
                        If Not IsDBNull(Rs1.Fields("Frieght").Value) Then
                            If Rs1.Fields("Frieght").Value <> "" Then
                                Frieght = Format(Val(Rs1.Fields("Frieght").Value.ToString), "########0.00")
                            Else
                                Frieght = 0
                            End If
                        Else
                            Frieght = 0
                        End If
                        If Not IsDBNull(Rs1.Fields("CashDIs").Value) Then
                            If Rs1.Fields("CashDIs").Value <> "" Then
                                cashDisc = Format(Val(Rs1.Fields("CashDIs").Value.ToString), "########0.00")
                            Else
                                cashDisc = 0
                            End If
                        Else
                            cashDisc = 0
                        End If
                        ' Invoice-level accumulators start again for each invoice. Before this,
                        ' they hold the previous invoice's running sums.
                        ProdTax = 0
                        ProdDisc = 0
                    End If
                    PreInvNo = Rs1.Fields("Invno").Value
                    If Not IsDBNull(Rs1.Fields("Invno").Value) Then
                        If Rs1.Fields("Invno").Value <> "" Then
                            InvNoS = Rs1.Fields("Invno").Value
                        Else
                            InvNoS = ""
                        End If
                    Else
                        InvNoS = ""
                    End If
                    If Not IsDBNull(Rs1.Fields("RecPos").Value) Then
                        If Rs1.Fields("RecPos").Value <> "" Then
                            SrnoS = Rs1.Fields("RecPos").Value
                        Else
                            SrnoS = 0
                        End If
                    Else
                        SrnoS = 0
                    End If
                    ' Joining the invoice number and the line position gives a key for each line.
                    ' For example, invoice "S12" at position 3 gives "S123".
                    ArrInvNo = InvNoS & SrnoS
                    ' On the first tax component of a new line, the per-line tax and scheme totals
                    ' start from zero. The running invoice totals are only rounded to two
                    ' decimals, not reset.
                    If ArrInvNo <> PreInvNo0 Then
                        CashDisAmt = 0
                        AccH = ""
                        ArrAccH = ""
                        GrossTaxW = 0
                        SchAmt = 0
                        ProdDisc = Format(Val(ProdDisc), "########0.00")
                        ProdTax = Format(Val(ProdTax), "########0.00")
                    End If
                    PreInvNo0 = InvNoS & SrnoS
                    If Not IsDBNull(Rs1.Fields("Taxper").Value) Then
                        AccH = Rs1.Fields("Taxper").Value
                    Else
                        AccH = ""
                    End If
                    ' ArrAccH holds the previous row's tax name, or an empty value right after a
                    ' line change. So the first component of each line, and each change of tax
                    ' name, clears the taxable amounts.
                    If AccH <> ArrAccH Then
                        CashDisAmt = 0
                        TaxA = 0
                        TaxAmt = 0
                        Srno = 5
                    End If
                    If Not IsDBNull(Rs1.Fields("Taxper").Value) Then
                        ArrAccH = Rs1.Fields("Taxper").Value
                    Else
                        ArrAccH = ""
                    End If
                    If Not IsDBNull(Rs1.Fields("Qty").Value) Then
                        If Rs1.Fields("Qty").Value <> "" Then
                            Qty = Rs1.Fields("Qty").Value
                        Else
                            Qty = 0
                        End If
                    Else
                        Qty = 0
                    End If
                    If Not IsDBNull(Rs1.Fields("Free").Value) Then
                        If Rs1.Fields("Free").Value <> "" Then
                            FreeQty = Rs1.Fields("Free").Value
                        Else
                            FreeQty = 0
                        End If
                    Else
                        FreeQty = 0
                    End If
                    If Not IsDBNull(Rs1.Fields("Disper").Value) Then
                        If Rs1.Fields("Disper").Value <> "" Then
                            DisPer = Rs1.Fields("Disper").Value
                        Else
                            DisPer = 0
                        End If
                    Else
                        DisPer = 0
                    End If
                    If Not IsDBNull(Rs1.Fields("Rate").Value) Then
                        If Rs1.Fields("Rate").Value <> "" Then
                            PurRate = Rs1.Fields("Rate").Value
                        Else
                            PurRate = 0
                        End If
                    Else
                        PurRate = 0
                    End If
                    If Not IsDBNull(Rs1.Fields("Mrp").Value) Then
                        If Rs1.Fields("Mrp").Value <> "" Then
                            Mrp = Rs1.Fields("Mrp").Value
                        Else
                            Mrp = 0
                        End If
                    Else
                        Mrp = 0
                    End If
                    If Not IsDBNull(Rs1.Fields("Percent").Value) Then
                        If Rs1.Fields("Percent").Value <> "" Then
                            TaxPer = Rs1.Fields("Percent").Value
                        Else
                            TaxPer = 0
                        End If
                    Else
                        TaxPer = 0
                    End If
                    If Not IsDBNull(Rs1.Fields("LessPerOnAmt").Value) Then
                        If Rs1.Fields("LessPerOnAmt").Value <> "" Then
                            LesPer = Format(Val(Rs1.Fields("LessPerOnAmt").Value.ToString), "########0.00")
                        Else
                            LesPer = 0
                        End If
                    Else
                        LesPer = 0
                    End If

                    ' When the plan taxes free goods, the free quantity is added to the quantity
                    ' used for every base below.
                    If Rs1.Fields("TaxonFree").Value = True Then Qty = Val(Qty) + Val(FreeQty)

                    If Rs1.Fields("CalculateOn").Value = "2" And Rs1.Fields("TaxSur").Value = "1" Then
                        CashDisAmt = 0
                    End If
                    ' TaxOnRate selects the taxable base. 1 uses quantity times sale rate, 2 uses
                    ' quantity times MRP, and 3 takes the tax back out of an MRP that already
                    ' includes it. Any other value leaves TaxAmt as it was.
                    If Rs1.Fields("TaxOnRate").Value = "1" Then
                        TaxAmt = Val(Qty) * Val(PurRate)
                        GrosTax = Val(Qty) * Val(Mrp)
                        Gross = Val(Qty) * Val(PurRate)
                    ElseIf Rs1.Fields("TaxOnRate").Value = "2" Then
                        TaxAmt = Val(Qty) * Val(Mrp)
                        GrosTax = Val(Qty) * Val(Mrp)
                        Gross = Val(Qty) * Val(PurRate)
                    ElseIf Rs1.Fields("TaxOnRate").Value = "3" Then
                        NetTaxP = 100 + Val(TaxPer)
                        NetTaxA = 0
                        AdjustTaxW = 0
                        TaxAmt = Val(Qty) * Val(Mrp)
                        If Val(LesPer) > 0 Then
                            AdjustTaxW = Val(TaxAmt) * Val(LesPer) / 100
                        End If
                        If Val(TaxAmt) > 0 Then
                            If Val(NetTaxP) > 0 Then
                                NetTaxA = Val(TaxAmt) / Val(NetTaxP) * 100
                            End If
                        End If
                        TaxAmt = Val(NetTaxA)
                        GrosTax = Val(NetTaxA)
                        Gross = Val(Qty) * Val(PurRate)
                        TaxA = Val(NetTaxA)
                    End If
                    ' The line's discount percent is applied to the base computed above. If either
                    ' the percent or the base is zero or negative, no discount is recorded.
                    If Val(DisPer) > 0 And Val(TaxAmt) > 0 Then
                        DisAmt = Val(TaxAmt) * Val(DisPer) / 100
                    Else
                        DisAmt = 0
                    End If
                    ' The LessPerOnAmt reduction is worked out on the final base, rounded to two
                    ' decimals, and replaces the value set inside the TaxOnRate 3 branch. For
                    ' example, a base of 200 at 5 gives 10.00.
                    If Val(LesPer) > 0 Then
                        AdjustTaxW = Val(TaxAmt) * Val(LesPer) / 100
                        AdjustTaxW = VB6.Format(Val(AdjustTaxW), "########0.00")
                    End If
                    TaxAmt = Val(TaxAmt) - Val(AdjustTaxW)
                    ' The discount is taken off the taxable amount only when afterbefore is 1 and
                    ' the base comes from the sale rate.
                    If Rs1.Fields("afterbefore").Value = 1 And Rs1.Fields("TaxOnRate").Value = "1" Then
                        TaxAmt = Val(TaxAmt) - Val(DisAmt)
                    End If
                    TaxAmt = Val(TaxAmt) + Val(CashDisAmt)
                    ' With TaxSur 2, the component is charged on CashDisAmt alone instead of on
                    ' the goods value.
                    If Rs1.Fields("TaxSur").Value = 2 Then
                        TaxAmt = CashDisAmt
                    End If
                    ' Tax for this component, e.g. base 190 at 12 percent gives 22.8. GrossTaxW
                    ' adds it to the line's total and ProdTax adds it to the invoice's total.
                    TaxA = Val(TaxAmt) * Val(TaxPer) / 100
                    GrossTaxW = Val(GrossTaxW) + Val(TaxA)
                    ProdTax = Val(ProdTax) + Val(TaxA)
                    NetTaxW = Format(Val(ProdTax), "########0.00")
                    SchAmt = Val(SchAmt) + Val(DisAmt)
                    ProdDisc = Val(ProdDisc) + Val(DisAmt)
                    DisAmountT = Format(Val(ProdDisc), "########0.00")
                    ' Net payable = header Total + freight + rounded product tax − cash discount −
                    ' rounded product discount. For example, 1000 + 50 + 120.40 − 20 − 16 gives
                    ' 1134.40.
                    DisAmount = Val(Total) + Val(Frieght) + Val(NetTaxW) - Val(cashDisc) - Val(DisAmountT)
                    DisAmount = Format(Val(DisAmount), "########0.00")
                    ' The integer part plus 0.5 is compared with the amount. If it is larger, the
                    ' fraction is under .5 and the amount rounds down; otherwise it rounds up. So
                    ' 1134.40 becomes 1134, and both 1134.50 and 1134.60 become 1135.
                    GrossTot = Fix(Val(DisAmount))
                    GrossTot = GrossTot + 0.5
                    If Val(GrossTot) > Val(DisAmount) Then
                        GrossTot = GrossTot - 0.5
                    Else
                        GrossTot = GrossTot + 0.5
                    End If
                    ' The round-off is the rounded total minus the exact one. For example, 1134 −
                    ' 1134.40 gives −0.40.
                    RndW = Val(GrossTot) - Val(DisAmount)
                    GrossTot = Format(Val(GrossTot), "########0.00")

                    ' Tax holds the running total for the current line across its components so
                    ' far, so the line's last component row carries the full line tax.
                    Rs1.Fields("Tax").Value = Format(Val(GrossTaxW), "########0.00")
                    ' These header columns repeat on every joined row of the invoice, and each row
                    ' writes the running totals. The invoice's last row therefore leaves its
                    ' complete tax, discount, rounded total in Gross, and round-off.
                    Rs1.Fields("ProdTax").Value = Format(Val(ProdTax), "########0.00")
                    Rs1.Fields("ProdDis").Value = Format(Val(ProdDisc), "########0.00")
                    Rs1.Fields("Gross").Value = Format(Val(GrossTot), "########0.00")
                    Rs1.Fields("Rnd").Value = Format(Val(RndW), "########0.00")
                    ' Each row is saved before MoveNext, so every row's figures are written as
                    ' soon as they are calculated.
                    Rs1.UpdateBatch(AffectEnum.adAffectCurrent)
                    Rs1.UpdateBatch(AffectEnum.adAffectCurrent)
                    Rs1.MoveNext()
                Loop
            End If
            ' The recordset is closed, and the completion message shown, whenever the gross check
            ' passed, even if the query returned no rows.
            Rs1.Close()
            MsgBox("Tax Verification Completed Successfully !!!", MsgBoxStyle.Information)
        End If
        ' The accumulators and key trackers are cleared and the recordset reference is released.
        ' This happens on both paths, whether or not the recalculation ran.
        Gross = 0
        DisAmount = 0
        ProdTax = 0
        ProdDisc = 0
        NetTaxA = 0
        TaxA = 0
        AdjustTaxW = 0
        NetTaxP = 0
        TaxPer = 0
        Mrp = 0
        PurRate = 0
        DisAmt = 0
        Srno = 0
        FreeQty = 0
        Qty = 0
        TaxAmt = 0
        LesPer = 0
        GrosTax = 0
        AccH = vbNullString
        SchAmt = 0
        PreInvNo = vbNullString
        DisPer = 0
        InvNoS = vbNullString
        InvNo = vbNullString
        DisAmountT = 0
        SrnoS = 0
        CashDisAmt = 0
        RndW = 0
        GrossTot = 0
        NetTaxW = 0
        PreInvNo0 = vbNullString
        GrossTaxW = 0
        ArrAccH = vbNullString
        ArrInvNo = vbNullString
        cashDisc = 0
        Frieght = 0
        Total = 0
        RecNo1 = 0
        VarGross = 0
        Rs1 = Nothing
    End Sub
End Module
