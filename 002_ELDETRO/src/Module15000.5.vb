' Sums five columns of the passed form's purchase grid into header text boxes, then runs the
' total, item-count, VAT and quantity routines on the same form after those boxes are filled.
Partial Module Module15000

    Public Sub RebuildPurchaseHeaderTotalsFromGrid(frmpur)
        ' Any runtime error, such as a missing control, is skipped and the next statement runs.
        On Error Resume Next

        Dim cnt As Integer
        Dim temp As Double = 0
        Dim temp2 As Double = 0
        Dim temp3 As Double = 0
        Dim temp4 As Double = 0
        Dim temp5 As Double = 0

        With frmpur
            ' Row 0 is skipped, and rows with a blank first column add nothing; Val turns
            ' non-numeric cells into 0.
            For cnt = 1 To .MSHFlexItemList.Rows - 1

                If Trim(.MSHFlexItemList.TextMatrix(cnt, 0)) = "" Then

                Else
                    temp = temp + Val(.MSHFlexItemList.TextMatrix(cnt, 9))
                    temp2 = temp2 + Val(.MSHFlexItemList.TextMatrix(cnt, 34))
                    temp3 = temp3 + Val(.MSHFlexItemList.TextMatrix(cnt, 25))
                    temp4 = temp4 + Val(.MSHFlexItemList.TextMatrix(cnt, 28))
                    temp5 = temp5 + Val(.MSHFlexItemList.TextMatrix(cnt, 32))
                End If
            Next

            .Text12.Text = Format(temp, "########0.00")
            .Text42.Text = Format(temp2, "########0.00")
            .Text63.Text = Format(temp3, "########0.00")
            ' Keeps up to four decimals, so 12.34567 shows as 12.3457, while the others round to
            ' two.
            .Text189.Text = Format(temp4, "########0.00##")
            .Text43.Text = Format(temp5, "########0.00")

            PurchaseCalcTotal1(frmpur)
            dm_countItem(frmpur)
            dmShowVATDetail(frmpur)

            Call DM_PURCHASE_TotalQtyCalList_Grid(3, .lblQtyDesc, .MSHFlexItemList, .ListGrid2)

        End With
    End Sub

End Module
