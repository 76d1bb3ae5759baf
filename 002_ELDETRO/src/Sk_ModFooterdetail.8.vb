Option Strict Off
Option Explicit On
Partial Module Sk_ModFooterdetail

    ''' <summary>
    ''' Empties the footer window's grid to its header: account, amount it is taken on, rate,
    ''' amount, remarks, and the account code (kept hidden). Rows are appended after it.
    ''' </summary>
    Public Sub Sk_PrepareFooterdetailGrid(ByVal P_Frm As Object)
        On Error Resume Next
        With P_Frm.MSHFlexGrid1
            .Rows = 1
            .Cols = 6
            .FixedRows = 1
            Dim heads() As String = {"Account", "On Amount", "Per %", "Amount", "Remarks", "Code"}
            Dim widths() As Integer = {3000, 1300, 800, 1300, 2500, 0}
            For c As Integer = 0 To 5
                .set_TextMatrix(0, c, heads(c))
                .set_ColWidth(c, widths(c))
            Next
        End With
    End Sub
End Module
