' Blanks the text of every cell in the given form's MSHFlexGrid2 without changing its row or
' column counts.
Partial Module Module15000

    Public Sub GridClearPurchase(ByVal frmpur As Object)
        On Error Resume Next
        Dim J As Integer, i As Integer
        ' Indexes start at 0, so any fixed header rows and columns are blanked too.
        For J = 0 To frmpur.MSHFlexGrid2.Rows - 1
            For i = 0 To frmpur.MSHFlexGrid2.get_Cols() - 1
                frmpur.MSHFlexGrid2.set_TextMatrix(J, i, "")
            Next
        Next
    End Sub
End Module
