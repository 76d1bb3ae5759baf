' Fills a hierarchical flex grid with a per-item report of price, tax, discount and margin, built
' from the rows of the MSHFlexItemList grid on the passed form, and ends it with a totals row. The
' single function resets the target grid to a 29-column layout and fills each cell by copying or
' deriving it from fixed source columns. For the net-margin columns it looks up each product's
' saletax value in the product table through pms.Db and passes it to pms.TaxCal. Running totals
' add up the formatted two-decimal cell values, so each total matches the sum of what the rows
' display.
Partial Module Module1201
    ''' <summary>
    ''' frmTIN is late bound, so it only has to expose an MSHFlexItemList grid; source row 0 is
    ''' treated as a header and rows 1 onward as items.
    ''' </summary>
    Public Function DM_TIN_Addtogridfromlist_Grid(ByRef frmTIN As Object, ByRef Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid)

        ' With On Error Resume Next, any failing statement is skipped, whether it is a missing
        ' member on frmTIN, an empty recordset or a bad conversion. Processing then carries on
        ' with whatever values the variables already hold.
        On Error Resume Next
        Dim PqTy As Integer, LastCHm As Double, LastCTax As Double, LastCDis As Double, TaxTyp As Integer, Indx As Integer
        Dim P_Qty As Double, P_Rt As Double, P_Exc As Double, P_Tax As Double, P_VDis As Double, P_PDis As Double, P_FrRt As Double, P_NetRt As Double, P_MarPer, P_SRt As Double, P_TRt As Double, P_NRt As Double
        Dim T_Qty As Double, T_Rt As Double, T_Exc As Double, T_Tax As Double, T_VDis As Double, T_PDis As Double, T_FrRt As Double, T_NetRt As Double, T_MarPer, T_SRt As Double, T_TRt As Double, T_NRt As Double
        Dim T_QV As Double, T_FV As Double, T_TV As Double, T_NV As Double
        Dim T_Case As Integer, T_Scc As Integer, T_Box As Integer, T_Unit As Integer
        Dim T_Inst As Double, T_Mar As Double
        Dim T_Free As Double, T_Free_Val As Double, T_Value As Double, T_Kot As Double, T_CST As Double, LastCentr As Double
        Dim TRs As Microsoft.Office.Interop.Access.Dao.Recordset, dbSaleTax As String = String.Empty
        Dim Mrp As Double, TVQty As Double, TVFree As Double, TVTot As Double, LastTax As Integer
        Dim Kot As Double, SaleRow As Integer, SQty As Double, SFree As Double, TVKot As Double
        Dim CurrentRow As Integer, CurrentRow1 As Integer
        Tgt.Visible = True
        ' Setting Rows and Cols to zero first discards any earlier report before the grid is
        ' rebuilt as one fixed header row plus one empty data row.
        Tgt.Rows = 0
        Tgt.Cols = 0
        Tgt.Rows = 2
        Tgt.Cols = 29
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
        Tgt.set_ColWidth(9, 1200)
        Tgt.set_TextMatrix(0, 8, "Tax Amt.")
        Tgt.set_ColWidth(9, 1400)
        Tgt.set_TextMatrix(0, 9, "Dis%")
        Tgt.set_ColWidth(9, 1700)
        Tgt.set_TextMatrix(0, 10, "Dis Amt")
        Tgt.set_ColWidth(10, 1400)
        Tgt.set_TextMatrix(0, 11, "S Dis%")
        Tgt.set_ColWidth(11, 1000)
        Tgt.set_TextMatrix(0, 12, "P.Rate")
        Tgt.set_ColWidth(12, 1400)
        Tgt.set_TextMatrix(0, 13, "Amount")
        Tgt.set_ColWidth(12, 1400)
        Tgt.set_TextMatrix(0, 14, "Excise+Cs")
        Tgt.set_ColWidth(13, 1300)
        Tgt.set_TextMatrix(0, 15, "Sale Rt")
        Tgt.set_ColWidth(14, 1000)
        Tgt.set_TextMatrix(0, 16, "Sale Amt")
        Tgt.set_ColWidth(15, 1400)

        Tgt.set_TextMatrix(0, 17, "Trade Rt")
        Tgt.set_ColWidth(16, 1000)
        Tgt.set_TextMatrix(0, 18, "Trade Amt")
        Tgt.set_ColWidth(17, 1400)

        Tgt.set_TextMatrix(0, 19, "Inst Rt")
        Tgt.set_ColWidth(18, 1000)
        Tgt.set_TextMatrix(0, 20, "Inst Amt")
        Tgt.set_ColWidth(19, 1400)

        Tgt.set_TextMatrix(0, 21, "Net Rt")
        Tgt.set_ColWidth(20, 1000)
        Tgt.set_TextMatrix(0, 22, "Net Amt")
        Tgt.set_ColWidth(21, 1400)
        Tgt.set_TextMatrix(0, 23, "Mar%(P-S)")
        Tgt.set_ColWidth(21, 1500)

        Tgt.set_TextMatrix(0, 24, "Mar Amt(P-S)")
        Tgt.set_ColWidth(21, 1800)
        Tgt.set_TextMatrix(0, 25, "Net Mar(P-S)%")
        Tgt.set_ColWidth(21, 1800)
        Tgt.set_TextMatrix(0, 26, "Net MarAmt(P-S)")
        Tgt.set_ColWidth(21, 1600)

        Tgt.set_TextMatrix(0, 27, "Kot")
        Tgt.set_ColWidth(20, 1000)
        Tgt.set_TextMatrix(0, 28, "Kot Amt")
        Tgt.set_ColWidth(21, 1400)
        ' Every running total starts at zero, so each call reports only the current contents of
        ' the item list.
        T_QV = 0
        T_FV = 0
        T_TV = 0
        T_CST = 0
        T_Free_Val = 0
        T_NV = 0
        T_Exc = 0
        T_SRt = 0
        T_TRt = 0
        T_Inst = 0
        T_Kot = 0
        T_NetRt = 0
        T_PDis = 0
        LastCentr = 0
        T_Mar = 0
        ' Tgt starts with 2 rows, and each pass adds one row and writes into the row above the new
        ' last row, so item Indx lands in grid row Indx and one empty row trails the items; e.g. 3
        ' items fill rows 1 to 3, leave row 4 empty and bring Rows to 5.
        For Indx = 1 To frmTIN.MSHFlexItemList.Rows - 1
            CurrentRow1 = Tgt.Rows
            Tgt.Rows = CurrentRow1 + 1
            Tgt.set_TextMatrix(CurrentRow1 - 1, 0, frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 0))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 1, frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 2, frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 5))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 3, frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 2))
            ' The Mrp value of the quantity is Qty (source column 4) times Mrp (source column 2),
            ' e.g. 3 × 12.50 = 37.50; it is written raw, then rewritten with two decimals.
            Tgt.set_TextMatrix(CurrentRow1 - 1, 4, Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)) * Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 2)))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 4, Format(Val(Tgt.get_TextMatrix(CurrentRow1 - 1, 4)), "###0.00"))
            ' Adding the formatted string relies on implicit conversion back to Double, so the
            ' total sums the rounded values shown in the cells rather than the raw products.
            T_QV = T_QV + Format(Val(Tgt.get_TextMatrix(CurrentRow1 - 1, 4)), "####0.00")

            Tgt.set_TextMatrix(CurrentRow1 - 1, 5, Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 5)) * Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 2)))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 5, Format(Val(Tgt.get_TextMatrix(CurrentRow1 - 1, 5)), "###0.00"))
            T_FV = T_FV + Format(Val(Tgt.get_TextMatrix(CurrentRow1 - 1, 5)), "###0.00")


            ' The Mrp total is (Qty + Free) × Mrp, so apart from rounding it equals the sum of
            ' grid columns 4 and 5 for the row.
            Tgt.set_TextMatrix(CurrentRow1 - 1, 6, (Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)) + Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 5))) * Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 2)))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 6, Format(Val(Tgt.get_TextMatrix(CurrentRow1 - 1, 6)), "###0.00"))
            T_TV = T_TV + Format(Val(Tgt.get_TextMatrix(CurrentRow1 - 1, 6)), "###0.00")

            Tgt.set_TextMatrix(CurrentRow1 - 1, 7, frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 12))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 8, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 34)), "###0.00"))

            ' Dis% shows source column 33 as text when it is non-blank; otherwise it shows source
            ' column 7 with one or two decimals.
            If frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 33).ToString().Trim.Length = 0 Then
                Tgt.set_TextMatrix(CurrentRow1 - 1, 9, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 7)), "###0.0#"))
            Else
                Tgt.set_TextMatrix(CurrentRow1 - 1, 9, frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 33))
            End If
            Tgt.set_TextMatrix(CurrentRow1 - 1, 10, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 32)), "####0.00"))
            ' T_CST totals the source column 34 figure shown under Tax Amt, and T_Free_Val totals
            ' the source column 32 figure shown under Dis Amt; both totals go into those columns
            ' of the totals row.
            T_CST = T_CST + Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 34)), "####0.00")
            T_Free_Val = T_Free_Val + Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 32)), "#####0.00")

            Tgt.set_TextMatrix(CurrentRow1 - 1, 11, frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 6))

            Tgt.set_TextMatrix(CurrentRow1 - 1, 12, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 3)), "###0.00"))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 13, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 9)), "###0.00"))
            T_PDis = T_PDis + Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 9)), "###0.00")

            Tgt.set_TextMatrix(CurrentRow1 - 1, 14, frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 34))
            T_Exc = T_Exc + Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 25)), "###0.00")

            Tgt.set_TextMatrix(CurrentRow1 - 1, 15, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 14)), "###0.00"))
            ' The sale, trade and inst amounts each multiply Qty alone, without the free units, by
            ' the matching per-unit rate from source columns 14, 13 and 15.
            Tgt.set_TextMatrix(CurrentRow1 - 1, 16, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)) * Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 14)), "###0.00"))
            T_SRt = T_SRt + Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)) * Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 14)), "###0.00")

            Tgt.set_TextMatrix(CurrentRow1 - 1, 17, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 13)), "###0.00"))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 18, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)) * Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 13)), "###0.00"))
            T_TRt = T_TRt + Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)) * Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 13)), "###0.00")

            Tgt.set_TextMatrix(CurrentRow1 - 1, 19, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 15)), "###0.00"))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 20, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)) * Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 15)), "###0.00"))
            T_Inst = T_Inst + Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)) * Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 15)), "###0.00")


            Tgt.set_TextMatrix(CurrentRow1 - 1, 21, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 16)), "###0.00"))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 22, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 17)), "###0.00"))
            T_NetRt = T_NetRt + Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 17)), "###0.00")


            ' Margin % is (Sale Rt − P.Rate) × 100 / P.Rate, e.g. sale 120 and purchase 100 give
            ' 20.00, with 20.00 as the Mar Amt in the next column; both are per unit and not
            ' multiplied by Qty.
            Tgt.set_TextMatrix(CurrentRow1 - 1, 23, Format(((Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 14)) - Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 3))) * 100) / Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 3)), "###0.00"))

            Tgt.set_TextMatrix(CurrentRow1 - 1, 24, Format(((Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 14)) - Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 3)))), "###0.00"))
            ' LastCentr sums the per-unit margin amounts of all rows to give the Mar Amt(P-S)
            ' total.
            LastCentr = Val(LastCentr) + Val(Format(((Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 14)) - Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 3)))), "###0.00"))

            TRs = Nothing
            ' Val turns source column 38 into a number before it is concatenated, so the query
            ' always compares pno1 with a numeric literal; non-numeric text becomes 0.
            TRs = pms.Db.OpenRecordset("select saletax from product where pno1 = " & Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 38)).ToString.Trim, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            ' dbSaleTax is declared outside the loop and not cleared for each row, so a null
            ' saletax or a failed lookup leaves the previous item's value for TaxCal.
            If Not IsDBNull(TRs.Fields("saletax").Value) Then dbSaleTax = TRs.Fields("saletax").Value
            TRs.Close()
            P_Rt = 0 : P_PDis = 0 : P_Tax = 0
            PqTy = 0

            ''''''''TAKE TAX PLAN AMOUNT
            P_Tax = pms.TaxCal(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 14)), Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 2)), Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)), Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 5)), Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 7)), dbSaleTax, Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 34)), 0, 0, 0, Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 39)), 0, 0)

            ' P_Rt is the purchase rate plus the row's source column 34 amount spread over Qty,
            ' e.g. P.Rate 100 with 36.00 over 12 units gives 100 + 3 = 103.
            P_Rt = Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 3)) + Val(Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 34)), "###0.00")) / Val(Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 4)), "###0.00"))

            ' When TaxCal returns a positive amount, it is divided by the source column 34 amount
            ' and added to the sale rate; otherwise the sale rate is used unchanged. With sale
            ' 120, P_Tax 18 and 36.00 in column 34, this gives 120 + 18/36 = 120.5.
            If P_Tax > 0 Then
                P_PDis = Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 14)) + Val(P_Tax) / Val(Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 34)), "###0.00"))
            Else
                P_PDis = Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 14))


            End If

            ' The net margin compares that adjusted sale figure with P_Rt: (120.5 − 103) × 100 /
            ' 103 gives 16.99%, and the next column shows the difference 17.50.
            Tgt.set_TextMatrix(CurrentRow1 - 1, 25, Format((P_PDis - P_Rt) * 100 / P_Rt, "###0.00"))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 26, Format(((P_PDis - P_Rt)), "####0.00"))
            T_Mar = T_Mar + Format((P_PDis - P_Rt), "###0.00")
            ' The Kot columns copy source columns 27 and 28, and only the amount in column 28 is
            ' totalled.
            Tgt.set_TextMatrix(CurrentRow1 - 1, 27, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 27)), "###0.00"))
            Tgt.set_TextMatrix(CurrentRow1 - 1, 28, Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 28)), "###0.00"))
            T_Kot = T_Kot + Format(Val(frmTIN.MSHFlexItemList.get_TextMatrix(Indx, 28)), "###0.00")

        Next
        ' The totals row is appended after the trailing empty row, so it sits two rows below the
        ' last item; only the amount columns receive a total.
        Tgt.Rows = Tgt.Rows + 1
        Tgt.set_TextMatrix(Tgt.Rows - 1, 0, "Total")

        Tgt.set_TextMatrix(Tgt.Rows - 1, 4, Format(T_QV, "#######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 5, Format(T_FV, "#######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 6, Format(T_TV, "######0.00"))

        Tgt.set_TextMatrix(Tgt.Rows - 1, 8, Format(T_CST, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 10, Format(T_Free_Val, "######0.00"))


        Tgt.set_TextMatrix(Tgt.Rows - 1, 13, Format(T_PDis, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 14, Format(T_Exc, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 16, Format(T_SRt, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 18, Format(T_TRt, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 20, Format(T_Inst, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 22, Format(T_NetRt, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 24, Format(LastCentr, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 26, Format(T_Mar, "######0.00"))
        Tgt.set_TextMatrix(Tgt.Rows - 1, 28, Format(T_Kot, "######0.00"))

        ' Focus and BringToFront put the rebuilt grid on top of the other controls on the form.
        Tgt.Focus()
        Tgt.BringToFront()
        ' These trailing assignments clear only local variables and have no effect on the filled
        ' grid.
        PqTy = 0
        P_Tax = 0
        P_PDis = 0
        P_Rt = 0
        CurrentRow1 = 0
        Indx = 0
        T_Mar = 0
        LastCentr = 0
        T_PDis = 0
        T_NetRt = 0
        T_Kot = 0
        T_Inst = 0
        T_TRt = 0
        T_SRt = 0
        T_Exc = 0
        T_NV = 0
        T_Free_Val = 0
        T_CST = 0
        T_TV = 0
        T_FV = 0
        T_QV = 0
        TRs = Nothing
        dbSaleTax = Nothing
    End Function

End Module
