Option Strict Off
Option Explicit On
Partial Module Module333
    ''' <summary>
    ''' Totals of the packing slip (Form333). The slip keeps the sale form's total fields, so the sale
    ''' routine works out the line boxes and the bill; fields the slip lacks are skipped. The slip's grid
    ''' keeps the discount in column 9 and the tax in column 11 (DistributionEditRead_SP), where the sale
    ''' grid keeps other values, so the product-wise tax and discount are summed from those columns and
    ''' the bill worked out again from them (DistributionBillTotal).
    ''' </summary>
    Public Sub DistributionCalTotal_SP(ByRef myform As Object)
        On Error Resume Next
        DistributionCalTotal(myform)
        myform.Text40.Text = Format(asSumColumnValueForInvoice(myform.ListGrid, 11), "########0.00")
        myform.Text4.Text = Format(asSumColumnValueForInvoice(myform.ListGrid, 9), "########0.00")
        DistributionBillTotal(myform)
    End Sub
End Module
