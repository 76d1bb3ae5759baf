Option Strict Off
Option Explicit On
Partial Module Module333

    ''' <summary>
    ''' Closes the gaps a removed line leaves in the packing slip's grid: rows whose product
    ''' (column 0) is blank are taken out, keeping the header and one blank row at the end. A line
    ''' taken back for change keeps its product number (column 20) and stays, as its row is filled
    ''' again from Text80 (DistributionListProdAddUp_SP).
    ''' </summary>
    Public Sub asPrepaidFlxGridForPackingSlip(ByRef myform As Object)
        On Error Resume Next
        With myform.ListGrid
            For r As Integer = .Rows - 2 To .FixedRows Step -1
                If Trim(.get_TextMatrix(r, 0)) = "" And Val(.get_TextMatrix(r, 20)) = 0 Then .RemoveItem(r)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Totals of the packing slip after its lines changed.
    ''' </summary>
    Public Sub asCalculatePackingItems300913(ByRef myform As Object)
        DistributionCalTotal_SP(myform)
    End Sub
End Module
