' Compares each sale invoice's stored gross with a gross rebuilt from its line items and tax plan
' entries, then lists the invoices that differ in a selection grid. One joined query feeds a
' single loop that tracks three nested groups (invoice, invoice line, tax name), resetting
' different running totals when each key changes. At an invoice boundary, the totals built for the
' previous invoice are written to the grid before the new invoice's header values are loaded. Once
' the loop ends, the grid is shown only if it holds at least one row, and the user's answer sets
' the function's return value.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Security

Imports CrystalDecisions.Shared

Partial Module SK_ModExtraReport_2

    ''' <summary>
    ''' Returns 0 when no differing invoices were listed or when the user answers Yes after viewing
    ''' them, and 5 when the user answers No.
    ''' </summary>
    Function Sk_SaleGrossDiff_160510()
        ' Any runtime error moves execution on to the next statement instead of leaving the
        ' function, so the loop keeps going past a failing field read or conversion.
        On Error Resume Next
        ' All working values are late-bound Objects, and many hold strings from VB6.Format, so
        ' arithmetic on them goes through Val to turn them back into numbers.
        Dim tmp, tmp1, TMPOLDARN, TMPNEWARN As Object
        Dim TMPOLDARN1, TMPNEWARN1 As Object
        Dim TMPSRVTX, TMPSRVDS As Object
        Dim TMPCSHDS, TMPCSHTX As Object
        Dim PNO1POS, TOTPNO1POS, TMPPNO1, TAXPER, TMPCHLN As Object
        Dim tmp3 As Object
        Dim TEMPCASH, tmp4 As Object
        Dim newrsty, CNEWRSTY, YPOSTBL, XPER As Object
        Dim XTQTY, XTFRQTY, XTDISC, XTRATE, XTMRP As Object
        Dim XDISPER, XACCODE1, TMPTAXBL As Object
        Dim TMPTAXNAME As Object
        Dim tmp2 As Object
        Dim tmpnetamt As Object
        Dim TMPTAX As Object

        Dim TMPDB1 As Object
        Dim frm1 As SK_FrmMulticolSelection
        Dim CLDIS, CLRND, CLNET, CLTTAX As Object

        Dim OLDNET, OLDTOFR, OLDTOCD, OLDTTAX As Object
        Dim INV, DCODE, BLTAX, BLDIS, BLRND As Object
        Dim Recordset As ADODB.Recordset = New ADODB.Recordset
        ' Uses the form's default instance; setting Rows to 1 keeps only the header row and drops
        ' any rows from an earlier run.
        frm1 = SK_FrmMulticolSelection
        frm1.MSHFlexGrid1.Rows = 1
        frm1.MSHFlexGrid1.Cols = 10
        frm1.MSHFlexGrid1.TextMatrix(0, 0) = "INV NO"
        frm1.MSHFlexGrid1.ColWidth(0) = 2000
        ' In MSHFlexGrid, alignment 1 is left-centre and 7 is right-centre, so text columns sit
        ' left and the amount columns sit right.
        frm1.MSHFlexGrid1.ColAlignment(0) = 1
        frm1.MSHFlexGrid1.ColAlignmentFixed(0) = 1
        frm1.MSHFlexGrid1.TextMatrix(0, 1) = "INV DATE"
        frm1.MSHFlexGrid1.ColWidth(1) = 1200
        frm1.MSHFlexGrid1.ColAlignment(1) = 1
        frm1.MSHFlexGrid1.ColAlignmentFixed(1) = 1
        frm1.MSHFlexGrid1.TextMatrix(0, 2) = "OLD TAX"
        frm1.MSHFlexGrid1.ColWidth(2) = 1500
        frm1.MSHFlexGrid1.ColAlignment(2) = 7
        frm1.MSHFlexGrid1.ColAlignmentFixed(2) = 1
        frm1.MSHFlexGrid1.TextMatrix(0, 3) = "OLD DIS"
        frm1.MSHFlexGrid1.ColWidth(3) = 1500
        frm1.MSHFlexGrid1.ColAlignment(3) = 7
        frm1.MSHFlexGrid1.ColAlignmentFixed(3) = 1
        frm1.MSHFlexGrid1.TextMatrix(0, 4) = "OLD RND"
        frm1.MSHFlexGrid1.ColWidth(4) = 1500
        frm1.MSHFlexGrid1.ColAlignment(4) = 7
        frm1.MSHFlexGrid1.ColAlignmentFixed(4) = 1
        frm1.MSHFlexGrid1.TextMatrix(0, 5) = "OLD GROSS"
        frm1.MSHFlexGrid1.ColWidth(5) = 1500
        frm1.MSHFlexGrid1.ColAlignment(5) = 7
        frm1.MSHFlexGrid1.ColAlignmentFixed(5) = 1
        frm1.MSHFlexGrid1.TextMatrix(0, 6) = "NEW TAX"
        frm1.MSHFlexGrid1.ColWidth(6) = 1500
        frm1.MSHFlexGrid1.ColAlignment(6) = 7
        frm1.MSHFlexGrid1.ColAlignmentFixed(6) = 1
        frm1.MSHFlexGrid1.TextMatrix(0, 7) = "NEW DIS"
        frm1.MSHFlexGrid1.ColWidth(7) = 1500
        frm1.MSHFlexGrid1.ColAlignment(7) = 7
        frm1.MSHFlexGrid1.ColAlignmentFixed(7) = 1
        frm1.MSHFlexGrid1.TextMatrix(0, 8) = "NEW RND"
        frm1.MSHFlexGrid1.ColWidth(8) = 1500
        frm1.MSHFlexGrid1.ColAlignment(8) = 7
        frm1.MSHFlexGrid1.ColAlignmentFixed(8) = 1
        frm1.MSHFlexGrid1.TextMatrix(0, 9) = "NEW GROSS"
        frm1.MSHFlexGrid1.ColWidth(9) = 1500
        frm1.MSHFlexGrid1.ColAlignment(9) = 7
        frm1.MSHFlexGrid1.ColAlignmentFixed(9) = 1


        Recordset = New ADODB.Recordset
        ' The static cursor makes RecordCount available; the ordering keeps each invoice's rows
        ' together, then each line's rows by RecPos, tax name and tax plan order, which the
        ' key-change checks below depend on.
        Recordset.Open("SELECT Sale.Invno As Invno,Sale.Invdate As Invdate,Sale.Gross As Gross,Sale.Total As Total,Sale.prodwisetax As ProdTax,Sale.prodwisediscount As ProdDis,Sale.cashdiscount As CashDIs,Sale.frieght As Frieght,Sale.roundedoff As Rnd,Saledetail.Tax As Tax,Saledetail.Pno1 As Pno1,Saledetail.Batchno As Batchno,Saledetail.taxper As Taxper,Taxplan.Account As Accno, Taxplan.orderby As Slno, Taxplan.TaxOnRate As TaxOnRate, Taxplan.TaxOnFree As TaxonFree, Saledetail.Quantity AS Qty, Saledetail.freequantity AS Free, Saledetail.rate As Rate, Saledetail.mrp As Mrp, Saledetail.discountper AS Disper, Saledetail.discount AS Discount, Taxplan.[percent] As [percent], Taxplan.afterbefore As afterbefore, Taxplan.LessPerOnAmt As LessPerOnAmt, Taxplan.CalculateOn As CalculateOn,TaxPlan.reimbursable As reimbursable,Taxplan.taxsur As taxsur,Saledetail.RecPos As RecPos " & _
                                 " FROM (Sale INNER JOIN Saledetail On Sale.Invno = Saledetail.Invno) INNER JOIN Taxplan ON Saledetail.taxper = Taxplan.taxname Order By Sale.Invdate,Sale.Invno,Saledetail.RecPos,Saledetail.taxper,Taxplan.orderby", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic, -1)
        tmp = Recordset.RecordCount
        If tmp > 0 Then
            Do Until Recordset.EOF
                ' TMPOLDARN1 is empty before the first row, so the first record always counts as a
                ' new invoice.
                TMPNEWARN = Recordset.Fields("Invno").Value
                If TMPNEWARN <> TMPOLDARN1 Then
                    ' Emits the previous invoice only when its rebuilt gross is positive and
                    ' differs from the stored gross; on the first record CLNET is still empty, so
                    ' nothing is written.
                    If Val(CLNET) > 0 And Val(CLNET) <> Val(OLDNET) Then
                        tmp1 = frm1.MSHFlexGrid1.Rows
                        frm1.MSHFlexGrid1.Rows = tmp1 + 1
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 0) = INV
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 1) = DCODE
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 2) = BLTAX
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 3) = BLDIS
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 4) = BLRND
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 5) = OLDNET
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 6) = CLTTAX
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 7) = CLDIS
                        ' The rounding and gross columns are formatted here, while the tax and
                        ' discount columns were already formatted when they were accumulated.
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 8) = VB6.Format(Val(CLRND), "########0.00")
                        frm1.MSHFlexGrid1.TextMatrix(tmp1, 9) = VB6.Format(Val(CLNET), "########0.00")
                    End If
                    ' Each header field falls back to an empty string or zero when its value
                    ' compares equal to an empty string.
                    If Recordset.Fields("InvNo").Value <> "" Then
                        INV = Recordset.Fields("Invno").Value
                    Else
                        INV = ""
                    End If
                    If Recordset.Fields("Invdate").Value <> "" Then
                        DCODE = VB6.Format(Recordset.Fields("Invdate").Value, "dd/mm/yy")
                    Else
                        DCODE = ""
                    End If
                    If Recordset.Fields("ProdTax").Value <> "" Then
                        BLTAX = Recordset.Fields("ProdTax").Value
                    Else
                        BLTAX = 0
                    End If
                    If Recordset.Fields("ProdDis").Value <> "" Then
                        BLDIS = Recordset.Fields("ProdDis").Value
                    Else
                        BLDIS = 0
                    End If
                    If Recordset.Fields("Rnd").Value <> "" Then
                        BLRND = Recordset.Fields("Rnd").Value
                    Else
                        BLRND = 0
                    End If
                    If Recordset.Fields("Gross").Value <> "" Then
                        ' The stored gross is kept formatted to two decimals for display and for
                        ' the comparison at the next invoice boundary.
                        OLDNET = VB6.Format(Recordset.Fields("Gross").Value, "########0.00")
                    Else
                        OLDNET = 0
                    End If
                    If Recordset.Fields("Total").Value <> "" Then
                        ' Total is taken as the base that the rebuilt gross adds tax and freight
                        ' to.
                        OLDTTAX = VB6.Format(Recordset.Fields("Total").Value, "########0.00")
                    Else
                        OLDTTAX = 0
                    End If
                    If Recordset.Fields("ProdDis").Value <> "" Then
                        ' This starting discount is replaced by the accumulated line discount at
                        ' the end of the same pass.
                        CLDIS = VB6.Format(Recordset.Fields("ProdDis").Value, "########0.00")
                    Else
                        CLDIS = 0
                    End If
                    If Recordset.Fields("Frieght").Value <> "" Then
                        OLDTOFR = VB6.Format(Recordset.Fields("Frieght").Value, "########0.00")
                    Else
                        OLDTOFR = 0
                    End If
                    If Recordset.Fields("CashDIs").Value <> "" Then
                        OLDTOCD = VB6.Format(Recordset.Fields("CashDIs").Value, "########0.00")
                    Else
                        OLDTOCD = 0
                    End If
                    ' Per-invoice running totals for tax and discount start again from zero.
                    TMPCSHTX = 0
                    TMPSRVDS = 0
                End If
                'TAX CALCULATION
                TMPOLDARN1 = Recordset.Fields("Invno").Value
                If Recordset.Fields("Invno").Value <> "" Then
                    TMPOLDARN = Recordset.Fields("Invno").Value
                Else
                    TMPOLDARN = ""
                End If
                If Recordset.Fields("RecPos").Value <> "" Then
                    TMPCHLN = Recordset.Fields("RecPos").Value
                Else
                    TMPCHLN = 0
                End If
                ' A line is identified by the invoice number joined with RecPos as text, so every
                ' tax plan row for one line shares this key.
                tmp3 = TMPOLDARN & TMPCHLN
                ' On a new line the per-line totals and the remembered tax name are cleared.
                If tmp3 <> TMPNEWARN1 Then
                    TMPCSHDS = 0
                    TMPTAXBL = 0
                    TAXPER = ""
                    TMPTAXNAME = ""
                    NEWRSTY = 0
                    TMPSRVTX = 0
                End If
                TMPNEWARN1 = TMPOLDARN & TMPCHLN
                TAXPER = Recordset.Fields("Taxper").Value
                ' Because TMPTAXNAME is cleared for every new line, this reset also runs on the
                ' first row of each line unless the tax name is empty; TMPPNO1 is set here but not
                ' read later in this function.
                If TAXPER <> TMPTAXNAME Then
                    TMPCSHDS = 0
                    TMPTAXBL = 0
                    TEMPCASH = 0
                    CNEWRSTY = 0
                    TMPPNO1 = 5
                End If
                TMPTAXNAME = Recordset.Fields("Taxper").Value
                If Recordset.Fields("Qty").Value <> "" Then
                    XTQTY = Recordset.Fields("Qty").Value
                Else
                    XTQTY = 0
                End If
                If Recordset.Fields("Free").Value <> "" Then
                    XTFRQTY = Recordset.Fields("Free").Value
                Else
                    XTFRQTY = 0
                End If
                If Recordset.Fields("Discount").Value <> "" Then
                    XTDISC = Recordset.Fields("Discount").Value
                Else
                    XTDISC = 0
                End If
                If Recordset.Fields("Disper").Value <> "" Then
                    XDISPER = Recordset.Fields("Disper").Value
                Else
                    XDISPER = 0
                End If
                If Recordset.Fields("Rate").Value <> "" Then
                    XTRATE = Recordset.Fields("Rate").Value
                Else
                    XTRATE = 0
                End If
                If Recordset.Fields("Mrp").Value <> "" Then
                    XTMRP = Recordset.Fields("Mrp").Value
                Else
                    XTMRP = 0
                End If
                If Recordset.Fields("Percent").Value <> "" Then
                    XPER = Recordset.Fields("Percent").Value
                Else
                    XPER = 0
                End If
                If Recordset.Fields("LessPerOnAmt").Value <> "" Then
                    XACCODE1 = VB6.Format(Recordset.Fields("LessPerOnAmt").Value, "########0.00")
                Else
                    XACCODE1 = 0
                End If
                'TO CALCULATE FOR REVERSE ENTRY ON TAXONFREE TAPE AND QUANTITY
                If Recordset.Fields("TaxonFree").Value = True Then
                    XTQTY = Val(XTQTY) + Val(XTFRQTY)
                End If
                ' TMPTAXBL is only ever set to zero in this function, so this and the later
                ' additions of it add nothing.
                If Recordset.Fields("CalculateOn").Value = "2" And Recordset.Fields("TaxSur").Value = "1" Then
                    TMPTAXBL = 0
                End If
                ' TaxOnRate picks the taxable base: 1 uses quantity times rate, and 2 uses
                ' quantity times MRP.
                If Recordset.Fields("TaxOnRate").Value = "1" Then
                    CNEWRSTY = Val(XTQTY) * Val(XTRATE)
                    PNO1POS = Val(XTQTY) * Val(XTMRP)
                    TMPNETAMT = Val(XTQTY) * Val(XTRATE)
                Else
                    If Recordset.Fields("TaxOnRate").Value = "2" Then
                        CNEWRSTY = Val(XTQTY) * Val(XTMRP)
                        PNO1POS = Val(XTQTY) * Val(XTMRP)
                        TMPNETAMT = Val(XTQTY) * Val(XTRATE)
                    Else
                        If Recordset.Fields("TaxOnRate").Value = "3" Then
                            ' For TaxOnRate 3, tax is taken to be inside the MRP and is removed
                            ' from it: quantity 2, MRP 118 and percent 18 give 236 / 118 * 100 =
                            ' 200 as the base.
                            TOTPNO1POS = 100 + Val(XPER)
                            TMPTAX = 0
                            TMPDB1 = 0
                            CNEWRSTY = Val(XTQTY) * Val(XTMRP)
                            If Val(XACCODE1) > 0 Then
                                TMPDB1 = Val(CNEWRSTY) * Val(XACCODE1) / 100
                            End If
                            If Val(CNEWRSTY) > 0 Then
                                If Val(TOTPNO1POS) > 0 Then
                                    TMPTAX = Val(CNEWRSTY) / Val(TOTPNO1POS) * 100
                                End If
                            End If
                            CNEWRSTY = Val(TMPTAX)
                            PNO1POS = Val(TMPTAX)
                            TMPNETAMT = Val(XTQTY) * Val(XTRATE)
                            TEMPCASH = Val(TMPTAX)
                        End If
                    End If
                End If
                ' The line discount is the base times the discount percent, and only when both are
                ' positive; e.g. base 200 at 5 percent gives 10.
                If Val(XDISPER) > 0 And Val(CNEWRSTY) > 0 Then
                    tmp4 = Val(CNEWRSTY) * Val(XDISPER) / 100
                Else : tmp4 = 0
                End If

                'TO CALCULATE LESS PERCENT ON AMOUNT
                'TO CALCULATE FOR LESS PERCENT WITH DISCOUNT ENTRY
                If Val(XACCODE1) > 0 Then
                    ' LessPerOnAmt takes a percentage off the base, rounded to two decimals; base
                    ' 200 with 2.5 gives 5.00. When LessPerOnAmt is not positive, TMPDB1 keeps its
                    ' previous value, except under TaxOnRate 3, which set it to zero above.
                    TMPDB1 = Val(CNEWRSTY) * Val(XACCODE1) / 100
                    TMPDB1 = VB6.Format(Val(TMPDB1), "########0.00")
                End If
                'TO LESS ENTRY FROM TAX AMOUNT OF DISCOUNT OR CASH DISC.
                CNEWRSTY = Val(CNEWRSTY) - Val(TMPDB1)
                ' The line discount is taken off the taxable base only for rate-based tax
                ' (TaxOnRate 1) with afterbefore set to 1.
                If Recordset.Fields("afterbefore").Value = 1 And Recordset.Fields("TaxOnRate").Value = "1" Then
                    CNEWRSTY = Val(CNEWRSTY) - Val(tmp4)
                End If
                'TO ADD ENTRY FROM TAX AMOUNT OF DISCOUNT OR CASH DISC.
                CNEWRSTY = Val(CNEWRSTY) + Val(TMPTAXBL)
                ' For TaxSur 2, the base is replaced by TMPTAXBL.
                If Recordset.Fields("TaxSur").Value = 2 Then
                    CNEWRSTY = TMPTAXBL
                End If
                ' Tax for this tax plan row is the base times its percent; e.g. a base of 190 at
                ' 18 percent gives 34.2.
                TEMPCASH = Val(CNEWRSTY) * Val(XPER) / 100
                NEWRSTY = Val(NEWRSTY) + Val(TEMPCASH)
                ' TMPCSHTX adds up tax over the whole invoice and becomes the NEW TAX column.
                TMPCSHTX = Val(TMPCSHTX) + Val(TEMPCASH)
                CLTTAX = VB6.Format(Val(TMPCSHTX), "########0.00")
                ' The line discount is added once for each joined tax plan row, and the total
                ' becomes the NEW DIS column.
                TMPSRVTX = Val(TMPSRVTX) + Val(tmp4)
                TMPSRVDS = Val(TMPSRVDS) + Val(tmp4)
                CLDIS = VB6.Format(Val(TMPSRVDS), "########0.00")
                ' New gross = stored Total + freight + rebuilt tax - cash discount - rebuilt
                ' discount. It is recalculated after every row, so the values left after an
                ' invoice's last row are the ones written to the grid.
                tmp2 = Val(OLDTTAX) + Val(OLDTOFR) + Val(CLTTAX) - Val(OLDTOCD) - Val(CLDIS)
                tmp2 = VB6.Format(Val(tmp2), "########0.00")
                ' Rounds to the nearest whole amount, with halves going up: 1234.40 gives 1234 +
                ' 0.5 = 1234.5, which is above 1234.40, so the result drops back to 1234; 1234.60
                ' and 1234.50 both go on to 1235.
                CLNET = Fix(Val(tmp2))
                CLNET = CLNET + 0.5
                If Val(CLNET) > Val(tmp2) Then
                    CLNET = CLNET - 0.5
                Else : CLNET = CLNET + 0.5
                End If
                ' The rounding difference can be negative: 1234 - 1234.40 gives -0.40.
                CLRND = Val(CLNET) - Val(tmp2)
                CLNET = VB6.Format(Val(CLNET), "########0.00")
                Recordset.MoveNext()
            Loop
        End If
        Recordset.Close()

        ' The dialog opens only when at least one invoice was listed, with the header row and the
        ' invoice number column kept fixed.
        If frm1.MSHFlexGrid1.Rows > 1 Then
            frm1.MSHFlexGrid1.FixedRows = 1
            frm1.MSHFlexGrid1.FixedCols = 1
            frm1.ShowDialog()
            ' The confirmation is asked only after the grid is closed; its answer is the only
            ' thing that separates a return of 0 from 5.
            YPOSTBL = MsgBox("Continue ???" & vbCr & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
            If YPOSTBL = MsgBoxResult.Yes Then
                Sk_SaleGrossDiff_160510 = 0
            Else : Sk_SaleGrossDiff_160510 = 5
            End If
        Else : Sk_SaleGrossDiff_160510 = 0
        End If
        ' Only the local reference is cleared, and the default form instance remains.
        frm1 = Nothing
    End Function
End Module
