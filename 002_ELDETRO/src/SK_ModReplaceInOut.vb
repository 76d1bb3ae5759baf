' Blanks the text of every row and column of the form's AxMSHFlexGrid1, including fixed rows and
' columns, reached late-bound through an Object parameter.
Partial Module SK_ModReplaceInOut
    Public Sub GridClearReplcin_out(ByVal frmReplcin_out As Object)
        ' Any runtime error, such as a missing grid, moves on to the next statement instead of
        ' being raised to the caller.
        On Error Resume Next
        Dim lngR As Integer
        Dim lngC As Integer
        For lngR = 0 To CInt(frmReplcin_out.AxMSHFlexGrid1.Rows - 1)
            For lngC = 0 To CInt(frmReplcin_out.AxMSHFlexGrid1.get_Cols() - 1)
                frmReplcin_out.AxMSHFlexGrid1.set_TextMatrix(lngR, lngC, "")
            Next

        Next
    End Sub
End Module
