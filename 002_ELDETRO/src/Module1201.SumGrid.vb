Option Strict Off
Option Explicit On

Partial Module Module1201
    ''' <summary>
    ''' Sums column SumCol over the item rows that dm_TINcountItem counts: a non-zero KeyCol
    ''' (product code) and a non-blank column 0. AsAmount gives the "########0.00" amount text.
    ''' </summary>
    Public Function dm_SumGridValue(ByRef Grid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal SumCol As Integer, ByVal KeyCol As Integer, Optional ByVal AsAmount As Boolean = True) As String
        Dim I As Integer
        Dim Total As Double
        For I = 1 To Grid.Rows - 1
            If Val(Grid.get_TextMatrix(I, KeyCol)) = 0 Or Grid.get_TextMatrix(I, 0).ToString.Trim = "" Then Continue For
            Total = Total + Val(Grid.get_TextMatrix(I, SumCol))
        Next
        If AsAmount Then Return Format(Total, "########0.00")
        Return CStr(Total)
    End Function
End Module
