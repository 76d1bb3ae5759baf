' Builds a tax-class summary of a sale: for each class in Combo10 it totals the ListGrid rows
' whose column 9 matches, adding column 8 as sales tax and column 16 as net amount, writes one dg
' row per class found, and then shows the summary panel.
Partial Module Module7

    Public Sub SaleTaxClassification(ByVal FrmSale As Object)
        Dim i As Integer
        Dim k As Integer
        Dim Selected As String = String.Empty

        ' Clearing first stops repeated calls from appending duplicate rows.
        FrmSale.dg.rows.clear()
        Dim SalesTax As Double
        Dim AmountNet As Double
        Dim Found As Boolean
        For k = 0 To FrmSale.Combo10.Items.Count - 1
            Selected = ""
            SalesTax = 0
            AmountNet = 0
            Found = False

            Selected = FrmSale.Combo10.Items(k).ToString

            For i = 0 To FrmSale.ListGrid.Rows - 1
                If Selected = FrmSale.ListGrid.TextMatrix(i, 9) Then
                    ' Val reads the leading number in the cell text, so blank cells add 0.
                    SalesTax = SalesTax + Val(FrmSale.ListGrid.TextMatrix(i, 8))
                    AmountNet = AmountNet + Val(FrmSale.ListGrid.TextMatrix(i, 16))
                    Found = True
                End If
            Next
            ' A class with no matching rows gets no summary row.
            If Found = True Then
                FrmSale.dg.Rows.Add()
                ' i is reused as the index of the row just added.
                i = FrmSale.dg.RowCount - 1
                FrmSale.dg(0, i).Value = Selected
                ' Two decimals are always kept, for example 3.5 becomes "3.50" while 1.23456 stays
                ' "1.23456".
                FrmSale.dg(1, i).Value = Format(SalesTax, "0.00##########")
                FrmSale.dg(2, i).Value = Format(AmountNet, "0.00##########")
            End If

        Next
        FrmSale.pnalTaxClassification.Visible = True
    End Sub

End Module
