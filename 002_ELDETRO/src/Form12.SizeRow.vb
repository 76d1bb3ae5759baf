Option Strict Off
Option Explicit On
Partial Friend Class Form12

    ''' <summary>
    ''' Gives the size grid DGrid1 a new last row for the line being added; Command1_Click then
    ''' copies the entry row of DGrid into it (as ProdOpeningGridAdd does for the product form).
    ''' </summary>
    Private Sub AddCreditDetailSC()
        On Error Resume Next
        DGrid1.Rows = DGrid1.Rows + 1
    End Sub

End Class
