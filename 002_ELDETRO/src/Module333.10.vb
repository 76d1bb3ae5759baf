' Totals the rows of the passed form's ListGrid by the type text in column 24 and writes the
' results into its flxDetails summary grid. SALE rows and TOUT rows each get their own totals. A
' third set of totals adds up every row, whatever its type. For each set, columns 8, 11 and 9 are
' summed and a value is derived from them. The figures are formatted and right-aligned, and zero
' cells are blanked in the SALE and TOUT lines only. asFrm is late-bound, so the form only needs
' ListGrid and flxDetails members.
Partial Module Module333
    Function asSumPackingAmtForSaleTOUT(ByRef asFrm) 'sales

        ' Any runtime error, such as a missing control or a column outside the grid, skips that
        ' statement and carries on, so the summary grid can end up only partly filled.
        On Error Resume Next
        Dim alFlag As Integer

        Dim adPckAmountSALEQty As Double
        Dim adPckAmountSALEFreeQty As Double
        Dim adPckAmountSALERate As Double
        Dim adPckAmountSALEValue As Double

        Dim adPckAmountTOUTQty As Double
        Dim adPckAmountTOUTFreeQty As Double
        Dim adPckAmountTOUTRate As Double
        Dim adPckAmountTOUTValue As Double

        Dim adPckAmountOtherQty As Double
        Dim adPckAmountOtherFreeQty As Double
        Dim adPckAmountOtherRate As Double
        Dim adPckAmountOtherValue As Double

        adPckAmountSALEQty = 0
        adPckAmountTOUTQty = 0
        Dim i As Integer, asSaleCount As Integer
        Dim k As Integer, asToutCount As Integer
        Dim asOthCount As Integer

        ' The loop starts at row 0 and covers every row. Column 24 is compared case-insensitively,
        ' so a row can match at most one of SALE and TOUT. Val turns blank or non-numeric text
        ' into 0, so such cells add nothing.
        For i = 0 To asFrm.ListGrid.Rows - 1
            If UCase(asFrm.ListGrid.TextMatrix(i, 24)) = "SALE" Then
                adPckAmountSALEQty = adPckAmountSALEQty + Val(asFrm.ListGrid.TextMatrix(i, 8))
                adPckAmountSALEFreeQty = adPckAmountSALEFreeQty + Val(asFrm.ListGrid.TextMatrix(i, 11))
                adPckAmountSALERate = adPckAmountSALERate + Val(asFrm.ListGrid.TextMatrix(i, 9))
                asSaleCount = asSaleCount + 1
            End If
            If UCase(asFrm.ListGrid.TextMatrix(i, 24)) = "TOUT" Then
                adPckAmountTOUTQty = adPckAmountTOUTQty + Val(asFrm.ListGrid.TextMatrix(i, 8))
                adPckAmountTOUTFreeQty = adPckAmountTOUTFreeQty + Val(asFrm.ListGrid.TextMatrix(i, 11))
                adPckAmountTOUTRate = adPckAmountTOUTRate + Val(asFrm.ListGrid.TextMatrix(i, 9))
                asToutCount = asToutCount + 1
            End If
            ' These sums include every row, SALE and TOUT rows as well, so row 3 of the summary is
            ' a grand total rather than a remainder.
            adPckAmountOtherQty = adPckAmountOtherQty + Val(asFrm.ListGrid.TextMatrix(i, 8))
            adPckAmountOtherFreeQty = adPckAmountOtherFreeQty + Val(asFrm.ListGrid.TextMatrix(i, 11))
            adPckAmountOtherRate = adPckAmountOtherRate + Val(asFrm.ListGrid.TextMatrix(i, 9))
            alFlag = asOthCount + 1
        Next
        ' The value is quantity plus free quantity minus the column-9 sum. For example, qty 10,
        ' free 2 and a column-9 total of 3 give 9.
        adPckAmountSALEValue = adPckAmountSALEQty + adPckAmountSALEFreeQty - adPckAmountSALERate
        adPckAmountTOUTValue = adPckAmountTOUTQty + adPckAmountTOUTFreeQty - adPckAmountTOUTRate
        adPckAmountOtherValue = adPckAmountOtherQty + adPckAmountOtherFreeQty - adPckAmountOtherRate

        ' Summary rows 1, 2 and 3 hold the SALE, TOUT and all-row totals. Columns 1 to 4 hold qty,
        ' free qty, the column-9 sum and the value, each with two decimals.
        asFrm.flxDetails.TextMatrix(1, 1) = Format(adPckAmountSALEQty, "#######0.00")
        asFrm.flxDetails.TextMatrix(1, 2) = Format(adPckAmountSALEFreeQty, "#######0.00")
        asFrm.flxDetails.TextMatrix(1, 3) = Format(adPckAmountSALERate, "#######0.00")
        asFrm.flxDetails.TextMatrix(1, 4) = Format(adPckAmountSALEValue, "#######0.00")

        asFrm.flxDetails.TextMatrix(2, 1) = Format(adPckAmountTOUTQty, "#######0.00")
        asFrm.flxDetails.TextMatrix(2, 2) = Format(adPckAmountTOUTFreeQty, "#######0.00")
        asFrm.flxDetails.TextMatrix(2, 3) = Format(adPckAmountTOUTRate, "#######0.00")
        asFrm.flxDetails.TextMatrix(2, 4) = Format(adPckAmountTOUTValue, "#######0.00")

        asFrm.flxDetails.TextMatrix(3, 1) = Format(adPckAmountOtherQty, "#######0.00")
        asFrm.flxDetails.TextMatrix(3, 2) = Format(adPckAmountOtherFreeQty, "#######0.00")
        asFrm.flxDetails.TextMatrix(3, 3) = Format(adPckAmountOtherRate, "#######0.00")
        asFrm.flxDetails.TextMatrix(3, 4) = Format(adPckAmountOtherValue, "#######0.00")

        ' Setting row and col selects each cell so that CellAlignment 7 applies to it. Cells whose
        ' text reads as zero, such as "0.00", are emptied only when i is below 3, so the all-row
        ' line always shows 0.00.
        For i = 1 To 3
            asFrm.flxDetails.row = i
            For k = 1 To 4
                asFrm.flxDetails.col = k
                asFrm.flxDetails.CellAlignment = 7
                If i < 3 Then
                    If Val(asFrm.flxDetails.TextMatrix(i, k)) = 0 Then
                        asFrm.flxDetails.TextMatrix(i, k) = ""
                    End If
                End If
            Next
        Next

        ' No return value is assigned, so the function yields its default and its work reaches the
        ' caller only through the grids.
        alFlag = 0
        i = 0
        adPckAmountSALEQty = 0
        adPckAmountSALEFreeQty = 0
        adPckAmountSALERate = 0
        adPckAmountSALEValue = 0

        adPckAmountTOUTQty = 0
        adPckAmountTOUTFreeQty = 0
        adPckAmountTOUTRate = 0
        adPckAmountTOUTValue = 0

        adPckAmountOtherQty = 0
        adPckAmountOtherFreeQty = 0
        adPckAmountOtherRate = 0
        adPckAmountOtherValue = 0

        asToutCount = 0
        asSaleCount = 0
        asOthCount = 0
        k = 0

    End Function
End Module
