Option Strict Off
Option Explicit On
Partial Module Module16

    ''' <summary>
    ''' Quantity line of the credit-note grid (Qty 5, Free 6, Rpl 10).
    ''' </summary>
    Public Function DM_CREDIT_TotalQtyCalList_Grid(ByVal P_QtyType As Integer, ByVal TotalQtyLabel As Object, ByVal Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Double
        Return dmTotalQtyLine(P_QtyType, TotalQtyLabel, Tgt, 5, 6, 10)
    End Function

    ''' <summary>
    ''' The size-wise entry row (row 2, one column per size after the batch column) adds up to
    ''' the line's quantity.
    ''' </summary>
    Public Sub DGridAdd(ByVal target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal QtyBox As TextBox)
        On Error Resume Next
        Dim tot As Double = 0
        For c As Integer = 1 To target.Cols - 1
            tot += Val(target.get_TextMatrix(2, c))
        Next
        QtyBox.Text = tot
    End Sub
End Module
