Option Strict Off
Option Explicit On
Partial Module Module333
    ''' <summary>
    ''' Totals of the packing slip (Form333). The slip keeps the sale form's total fields, so the sale
    ''' routine works out the line boxes and the bill; fields the slip lacks are skipped. The slip's grid
    ''' keeps the discount in column 9 and the tax in column 11 (DistributionEditRead_SP), where the sale
    ''' grid keeps other values, so the product-wise tax and discount are summed from those columns and
    ''' the bill (less the cash discount of Text11 percent, plus freight) worked out again from them.
    ''' </summary>
    Public Sub DistributionCalTotal_SP(ByRef myform As Object)
        On Error Resume Next
        DistributionCalTotal(myform)
        myform.Text40.Text = Format(asSumColumnValueForInvoice(myform.ListGrid, 11), "########0.00")
        myform.Text4.Text = Format(asSumColumnValueForInvoice(myform.ListGrid, 9), "########0.00")
        Dim billTotal As Double = Val(myform.Text12.Text) + Val(myform.Text40.Text) - Val(myform.Text4.Text)
        Dim cashDis As Double = billTotal * Val(myform.Text11.Text) / 100
        myform.Text10.Text = Format(cashDis, "########0.00")
        billTotal = billTotal - cashDis + Val(myform.Text31.Text)
        If GetParameterDataTable("RoundedValue", False, 0) = 1 Or GetParameterDataTable("RoundedValue", False, 0) = 2 Then
            myform.Text52.Text = Format(Math.Round(billTotal) - billTotal, "########0.00")
        Else
            myform.Text52.Text = "0.00"
        End If
        myform.Text14.Text = Format(RoundT(billTotal, "RoundedValue"), "########0.00")
    End Sub
End Module
