' Fills a summary grid from the item list of a Form2 window, and offers helpers that count a
' character in a string, count grid rows whose first column is not blank, and sum one column over
' those rows. The grid builder reads each source row and copies or multiplies its cells into
' thirty target columns. For each row it looks up a product's saletax value through pms.Db and
' passes it to pms.TaxCal, then appends a totals row. The helpers take the grid as Object and
' reach rows and get_TextMatrix by late binding, so they work on any grid with those members.
' Every function here runs under On Error Resume Next, so a failing statement is skipped and
' execution continues with the next one.
Imports VB = Microsoft.VisualBasic
Imports System.Security.Cryptography
Imports Microsoft.Office.Interop.Access.Dao
Partial Module Sk_Mod_Req_Globalfunction


    ''' <summary>
    ''' Rebuilds Tgt with a header row, one row per data row of frmpur.MSHFlexItemList and a totals
    ''' row. Nothing is assigned to the function's result, so callers receive Nothing. Cells hold
    ''' formatted strings, and most running totals add each formatted value back into a Double, so
    ''' each row is rounded to two decimals before it is summed.
    ''' </summary>
    Public Function Sk_Addtogridfromlist_Grid(ByRef frmpur As Form2, ByRef Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Object
        On Error Resume Next
        Dim netamt, curramt As Double
        Dim netfreeamt, prvnetfreeamt, netfreeamtwithvat, prvnetfreeamtwithvat, nodediff As Double
        Dim mradaol, tempdb, tempt As Double
        Dim nextrow As Integer
        Dim i As Integer

        Dim pur_Rs As Recordset
        Dim tax1 As String = String.Empty
        Tgt.Visible = True
        ' Dropping to zero rows and columns before setting the real sizes rebuilds the layout from
        ' an empty grid on every call.
        Tgt.Rows = 0
        Tgt.Cols = 0
        Tgt.Rows = 2
        Tgt.Cols = 30
        ' Row 0 is the only fixed row and holds the captions set below; no column is fixed, so the
        ' Item column scrolls with the rest.
        Tgt.FixedRows = 1
        Tgt.FixedCols = 0
        Tgt.set_TextMatrix(0, 0, "Item")
        Tgt.set_ColWidth(0, 3000)
        Tgt.set_TextMatrix(0, 1, "Qty")
        Tgt.set_ColWidth(1, 1000)
        Tgt.set_TextMatrix(0, 2, "Free")
        Tgt.set_ColWidth(2, 1000)
        Tgt.set_TextMatrix(0, 3, "Mrp")
        Tgt.set_ColWidth(3, 1000)

        Tgt.set_TextMatrix(0, 4, "Mrp Value Qty")
        Tgt.set_ColWidth(4, 2000)
        Tgt.set_TextMatrix(0, 5, "Mrp Value Free")
        Tgt.set_ColWidth(5, 2000)
        Tgt.set_TextMatrix(0, 6, "Mrp Total")
        Tgt.set_ColWidth(6, 2000)

        Tgt.set_TextMatrix(0, 7, "Tax Plan")
        Tgt.set_ColWidth(7, 1100)
        Tgt.set_TextMatrix(0, 8, "Tax Amt.")
        Tgt.set_ColWidth(8, 1400)
        Tgt.set_TextMatrix(0, 9, "Dis%")
        Tgt.set_ColWidth(9, 1700)
        Tgt.set_TextMatrix(0, 10, "Dis Amt")
        Tgt.set_ColWidth(10, 1400)

        Tgt.set_TextMatrix(0, 11, "S Dis%")
        Tgt.set_ColWidth(11, 1000)
        Tgt.set_TextMatrix(0, 12, "P.Rate")
        Tgt.set_ColWidth(12, 1400)
        Tgt.set_TextMatrix(0, 13, "Amount")
        Tgt.set_ColWidth(13, 1400)
        Tgt.set_TextMatrix(0, 14, "Excise+Cs")
        Tgt.set_ColWidth(14, 1200)
        Tgt.set_TextMatrix(0, 15, "Sale Rt")
        Tgt.set_ColWidth(15, 1000)
        Tgt.set_TextMatrix(0, 16, "Sale Amt")
        Tgt.set_ColWidth(16, 1400)
        Tgt.set_TextMatrix(0, 17, "Trade Rt")
        Tgt.set_ColWidth(17, 1100)
        Tgt.set_TextMatrix(0, 18, "Trade Amt")
        Tgt.set_ColWidth(18, 1400)
        Tgt.set_TextMatrix(0, 19, "Inst Rt")
        Tgt.set_ColWidth(19, 1000)
        Tgt.set_TextMatrix(0, 20, "Inst Amt")
        Tgt.set_ColWidth(20, 1400)
        Tgt.set_TextMatrix(0, 21, "Net Rt")
        Tgt.set_ColWidth(21, 1000)
        Tgt.set_TextMatrix(0, 22, "Net Amt")
        Tgt.set_ColWidth(22, 1400)
        Tgt.set_TextMatrix(0, 23, "Mar%(P-S)")
        Tgt.set_ColWidth(23, 1400)
        Tgt.set_TextMatrix(0, 24, "Mar Amt(P-S)")
        Tgt.set_ColWidth(24, 1550)
        Tgt.set_TextMatrix(0, 25, "Net Mar(P-S)%")
        Tgt.set_ColWidth(25, 1700)
        Tgt.set_TextMatrix(0, 26, "Net MarAmt(P-S)")
        Tgt.set_ColWidth(26, 1850)
        Tgt.set_TextMatrix(0, 27, "Kot")
        Tgt.set_ColWidth(27, 1000)

        Tgt.set_TextMatrix(0, 28, "Kot Amt")
        Tgt.set_ColWidth(28, 1400)
        Tgt.set_TextMatrix(0, 29, "Rate X Qty - Dis.")
        Tgt.set_ColWidth(29, 2000)

        ' Running totals for the totals row, each starting at zero; the assignments after the loop
        ' show which column each one fills.
        Dim tqty As Double, tfree As Double, tmrp As Double
        Dim ttaxplan As Double, ttaxamt As Double, tdis As Double, tdisamt As Double, tsl As Double
        Dim tpr As Double, tamt As Double, texc As Double, trt As Double, tsamt As Double, tqrt As Double
        Dim tqamt As Double, tnrt As Double, tnamt As Double, tkamt As Double

        ' Source row 0 is its header, so data starts at row 1; with no data rows the loop is
        ' skipped and only a blank row and the totals row follow.
        For nextrow = 1 To frmpur.MSHFlexItemList.Rows - 1
            ' i is the row count before growing, and data goes to row i - 1, the row that was
            ' already last. Starting from two rows, the first item lands in row 1 and the grid
            ' grows to three. After n items, rows 1 to n hold data and row n + 1 stays blank.
            i = Tgt.Rows
            Tgt.Rows = Tgt.Rows + 1

            Tgt.set_TextMatrix(i - 1, 0, frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 0))
            Tgt.set_TextMatrix(i - 1, 1, frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4))
            Tgt.set_TextMatrix(i - 1, 2, frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 5))
            Tgt.set_TextMatrix(i - 1, 3, frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 2))

            ' Quantity times MRP: source column 4 = 3 and column 2 = 12.5 give 37.50. The next
            ' line reformats the cell to force two decimals.
            Tgt.set_TextMatrix(i - 1, 4, Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 2)))
            Tgt.set_TextMatrix(i - 1, 4, Format(Val(Tgt.get_TextMatrix(i - 1, 4)), "###0.00"))
            tqty = tqty + Format(Val(Tgt.get_TextMatrix(i - 1, 4)), "####0.00")

            Tgt.set_TextMatrix(i - 1, 5, Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 5)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 2)))
            Tgt.set_TextMatrix(i - 1, 5, Format(Val(Tgt.get_TextMatrix(i - 1, 5)), "###0.00"))
            tfree = tfree + Format(Val(Tgt.get_TextMatrix(i - 1, 5)), "###0.00")
            ' Quantity plus free, times MRP: 3 qty, 1 free and MRP 12.5 give 50.00, the sum of the
            ' two cells before it.
            Tgt.set_TextMatrix(i - 1, 6, (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) + Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 5))) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 2)))
            Tgt.set_TextMatrix(i - 1, 6, Format(Val(Tgt.get_TextMatrix(i - 1, 6)), "###0.00"))
            tmrp = tmrp + Format(Val(Tgt.get_TextMatrix(i - 1, 6)), "###0.00")
            Tgt.set_TextMatrix(i - 1, 7, frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 12))

            Tgt.set_TextMatrix(i - 1, 8, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 34)), "###0.00"))

            ' Dis% shows source column 33 as typed when it has any non-blank text; otherwise it
            ' falls back to numeric column 7 with one or two decimals.
            If Len(LTrim(RTrim(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 33)))) = 0 Then
                Tgt.set_TextMatrix(i - 1, 9, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 7)), "###0.0#"))
            Else
                Tgt.set_TextMatrix(i - 1, 9, frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 33))
            End If

            Tgt.set_TextMatrix(i - 1, 10, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 32)), "####0.00"))
            ttaxamt = ttaxamt + Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 34)), "####0.00")
            tdis = tdis + Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 32)), "#####0.00")
            Tgt.set_TextMatrix(i - 1, 11, frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 6))
            Tgt.set_TextMatrix(i - 1, 12, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 3)), "###0.00"))
            Tgt.set_TextMatrix(i - 1, 13, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 9)), "###0.00"))
            tpr = tpr + Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 9)), "###0.00")

            Tgt.set_TextMatrix(i - 1, 14, frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 34))
            texc = texc + Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 25)), "###0.00")
            Tgt.set_TextMatrix(i - 1, 15, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 14)), "###0.00"))
            Tgt.set_TextMatrix(i - 1, 16, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 14)), "###0.00"))
            tsamt = tsamt + Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 14)), "###0.00")
            Tgt.set_TextMatrix(i - 1, 17, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 13)), "###0.00"))
            Tgt.set_TextMatrix(i - 1, 18, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 13)), "###0.00"))
            tqamt = tqamt + Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 13)), "###0.00")
            Tgt.set_TextMatrix(i - 1, 19, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 15)), "###0.00"))
            Tgt.set_TextMatrix(i - 1, 20, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 15)), "###0.00"))
            tnrt = tnrt + Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 15)), "###0.00")
            Tgt.set_TextMatrix(i - 1, 21, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 16)), "###0.00"))
            Tgt.set_TextMatrix(i - 1, 22, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 17)), "###0.00"))
            tnamt = tnamt + Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 17)), "###0.00")

            ' Margin of source column 14 over column 3 as a percent of column 3: 12 against 10
            ' gives 20.00. Val yields Doubles, so a zero or blank column 3 produces a non-finite
            ' value rather than an error.
            Tgt.set_TextMatrix(i - 1, 23, Format((((Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 14)) - (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 3)))) * 100) / (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 3)))), "###0.00"))
            Tgt.set_TextMatrix(i - 1, 24, Format((Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 14)) - (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 3)))), "###0.00"))
            mradaol = Val(mradaol) + Format((Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 14)) - (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 3)))), "###0.00")

            pur_Rs = Nothing
            ' Per-row lookup keyed by source column 38 turned into a number and back into text, so
            ' a blank key becomes 0 and leading zeros are dropped.
            pur_Rs = pms.Db.OpenRecordset("select saletax from product where pno1 = " & LTrim(RTrim(Str(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 38))))), RecordsetTypeEnum.dbOpenDynaset)
            ' tax1 is overwritten only when the field is not null, so a null saletax leaves the
            ' previous row's value, or the initial empty string, in place for TaxCal. A missing
            ' record makes the field access fail, and that skipped statement also leaves tax1
            ' unchanged.
            If IsDBNull(pur_Rs.Fields("saletax").Value) = False Then
                tax1 = pur_Rs.Fields("saletax").Value
            End If
            pur_Rs.Close()
            netamt = 0
            netfreeamt = 0
            curramt = 0
            prvnetfreeamt = 0
            ' pms.TaxCal receives source columns 14, 2, 4, 5 and 7, tax1 and column 34, followed
            ' by six zeros; its result is used only in the net margin below.
            curramt = pms.TaxCal((Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 14))), (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 2))), (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4))), (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 5))), (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 7))), tax1, (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 34))), 0, 0, 0, 0, 0, 0)

            ' Unit cost is rate column 3 plus tax amount column 34 spread over quantity column 4,
            ' both rounded to two decimals first: rate 10, tax 5 and quantity 10 give 10.5.
            netamt = Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 3)) + (Val(Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 34)), "###0.00")) / Val(Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)), "###0.00")))
            ' With a positive TaxCal result, the sale side is the sale rate plus that result
            ' divided by the tax amount; otherwise it is the sale rate alone.
            If curramt > 0 Then
                netfreeamt = Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 14)) + (Val(curramt) / Val(Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 34)), "###0.00")))
            Else
                netfreeamt = Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 14))
            End If
            ' Net margin compares the sale side with the unit cost. A sale rate of 12 with TaxCal
            ' at zero, against a cost of 10.5, gives an amount of 1.50 and a percent of 1.5 * 100
            ' / 10.5 = 14.29.
            Tgt.set_TextMatrix(i - 1, 25, Format(((netfreeamt - netamt) * 100) / netamt, "###0.00"))
            Tgt.set_TextMatrix(i - 1, 26, Format((netfreeamt - netamt), "####0.00"))
            nodediff = nodediff + Format((netfreeamt - netamt), "###0.00")

            Tgt.set_TextMatrix(i - 1, 27, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 27)), "###0.00"))
            Tgt.set_TextMatrix(i - 1, 28, Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 28)), "###0.00"))
            tkamt = tkamt + Format(Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 28)), "###0.00")

            ' Rate times quantity less discount amount: 10 x 10 - 5 = 95.00. Unlike the other
            ' totals, tempt adds this value before any rounding.
            tempdb = Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 3)) - Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 32))
            Tgt.set_TextMatrix(i - 1, 29, Format(Val(tempdb), "###0.00"))
            tempt = tempt + (Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 4)) * Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 3)) - Val(frmpur.MSHFlexItemList.get_TextMatrix(nextrow, 32)))

        Next


        ' One more row is added for totals, so it sits after the blank row left by the loop. Only
        ' columns that have a running total get a value.
        Tgt.Rows = Tgt.Rows + 1
        Tgt.set_TextMatrix(Tgt.Rows - 1, 0, "Total")
        Tgt.set_TextMatrix(Tgt.Rows - 1, 4, Format(tqty, "#######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 5, Format(tfree, "#######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 6, Format(tmrp, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 8, Format(ttaxamt, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 10, Format(tdis, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 13, Format(tpr, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 14, Format(texc, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 16, Format(tsamt, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 18, Format(tqamt, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 20, Format(tnrt, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 22, Format(tnamt, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 24, Format(mradaol, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 26, Format(nodediff, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 28, Format(tkamt, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 29, Format(tempt, "######0.00"))
        ' Focus and BringToFront make the rebuilt grid the active control, drawn above siblings in
        ' its container.
        Tgt.Focus()
        Tgt.BringToFront()
    End Function
    ''' <summary>
    ''' Counts the single characters of txtValue that equal CharToCheck: "1,2,3" with "," gives 2.
    ''' Each comparison uses a one-character slice, so a CharToCheck of zero or several characters
    ''' never matches and gives 0. An empty txtValue also gives 0.
    ''' </summary>
    Public Function asCountChar(ByVal txtValue As String, ByVal CharToCheck As String) As Short
        On Error Resume Next
        Dim intLoop As Object
        Dim intTotalCount As Short
        intTotalCount = 0
        For intLoop = 0 To Len(txtValue) - 1

            ' The loop counts from zero while Mid is one-based, hence intLoop + 1.
            If Mid(txtValue, intLoop + 1, 1) = CharToCheck Then intTotalCount = intTotalCount + 1

        Next
        asCountChar = intTotalCount

    End Function
    ''' <summary>
    ''' Counts rows whose first column is not blank after trimming, starting at row 0, so a header
    ''' caption counts too. On a grid built by Sk_Addtogridfromlist_Grid, the Item header, each
    ''' named item and the Total row count, while the blank row before the totals does not.
    ''' </summary>
    Public Function asCountValidRowForInvoice(ByRef grid As Object) As Short
        On Error Resume Next

        Dim counter As Short
        Dim intTotalCount As Short
        intTotalCount = 0
        With grid
            For counter = 0 To CShort(.rows - 1)
                If Trim(.get_TextMatrix(counter, 0)) <> "" Then intTotalCount = intTotalCount + 1
            Next
        End With
        asCountValidRowForInvoice = intTotalCount
        Exit Function
        MsgBox(Err.Description)
        Resume Next
    End Function
    ''' <summary>
    ''' Adds Val of column col over the rows whose first column is not blank after trimming. Val
    ''' reads only a leading number, so a caption such as Qty adds 0 and "12 kg" adds 12. Rows named
    ''' A, blank and B holding 2.5, 9 and 1 sum to 3.5.
    ''' </summary>
    Public Function asSumColumnValueForInvoice(ByRef grid As Object, ByVal col As Short) As Double
        On Error Resume Next

        Dim counter As Short
        asSumColumnValueForInvoice = 0
        For counter = 0 To CShort(grid.rows - 1)
            ' On a grid that carries a filled first cell in its totals row, that row is summed
            ' along with the items.
            If Trim(grid.get_TextMatrix(counter, 0)) <> "" Then asSumColumnValueForInvoice = asSumColumnValueForInvoice + Val(grid.get_TextMatrix(counter, col))
        Next
    End Function






End Module
