' Empties the text of each cell in MSHFlexGrid2 on the given form, keeping its rows and columns.
Partial Module Module1500
    Public Sub GridClearPurchallan(frmpur)
        ' Any error, such as the form lacking MSHFlexGrid2, is skipped and not raised.
        On Error Resume Next
        Dim i As Integer
        Dim j As Integer
        For j = 0 To frmpur.MSHFlexGrid2.Rows - 1
            For i = 0 To frmpur.MSHFlexGrid2.get_Cols - 1
                frmpur.MSHFlexGrid2.set_TextMatrix(j, i, "")
            Next
        Next
    End Sub


End Module
