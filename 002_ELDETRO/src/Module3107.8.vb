Option Strict Off
Option Explicit On
Partial Module Module3107

    ''' <summary>
    ''' Lays out the hold line grid: the headers of the visible columns and their widths (twips).
    ''' Columns 10 to 12 (product number, batch to print, line position) are kept hidden.
    ''' </summary>
    Sub SA_PmsHold_Grid_Resize(ByRef myform As Object)
        On Error Resume Next
        Dim heads() As String = {"Product", "Packing", "Batch", "Expiry", "MRP", "Qty", "Free", "Rate", "Amount", "Godown", "", "", ""}
        Dim widths() As Integer = {3200, 900, 1200, 1000, 900, 700, 700, 900, 1100, 1200, 0, 0, 0}
        Dim i As Integer
        myform.ListGrid.Cols = 13
        If myform.ListGrid.Rows < 1 Then myform.ListGrid.Rows = 1
        myform.ListGrid.FixedRows = 1
        For i = 0 To 12
            myform.ListGrid.set_TextMatrix(0, i, heads(i))
            myform.ListGrid.set_ColWidth(i, widths(i))
        Next
    End Sub

End Module
