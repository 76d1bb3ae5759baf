Option Strict Off
Option Explicit On
Partial Module Module333
    ''' <summary>
    ''' Totals of the packing slip (Form333) after its grid is loaded. The slip keeps the sale
    ''' form's total fields, so the sale routine does the work; fields the slip lacks are skipped.
    ''' </summary>
    Public Sub DistributionCalTotal_SP(ByRef myform As Object)
        DistributionCalTotal(myform)
    End Sub
End Module
