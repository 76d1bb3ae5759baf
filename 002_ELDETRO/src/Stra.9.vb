Option Strict Off
Option Explicit On
Partial Module Stra
    ''' <summary>
    ''' Opens the godown stock transfer screen: Sk_ResizeStockTfrDtlGrid lays out the grid (heading and
    ''' one blank row for the first line) and TextClear empties the entry boxes. mode 0 is a new transfer.
    ''' </summary>
    Public Sub StockTraLoad(Optional ByVal frm As Object = Nothing, Optional ByVal mode As Integer = 0)
        On Error Resume Next
        If frm Is Nothing Then frm = strans
        Call Sk_ResizeStockTfrDtlGrid(frm)
        Call TextClear(frm)
        frm.Text = "Godown Stock Transfer"
        frm.Command2.Text = "&Accept"
        frm.MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
        frm.Show()
        frm.BringToFront()
    End Sub
End Module
