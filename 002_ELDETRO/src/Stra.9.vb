Option Strict Off
Option Explicit On
Partial Module Stra
    ''' <summary>
    ''' Opens the godown stock transfer screen: Sk_ResizeStockTfrDtlGrid lays out the grid (heading and
    ''' one blank row for the first line), TextClear empties the entry boxes and the next transfer number is
    ''' proposed. mode 0 is a new transfer.
    ''' </summary>
    Public Sub StockTraLoad(Optional ByVal frm As Object = Nothing, Optional ByVal mode As Integer = 0)
        On Error Resume Next
        If frm Is Nothing Then frm = strans
        ' The lines of the transfer just saved go (Rows = 2 alone kept the first one, saved again with the next transfer).
        frm.MSHFlexGrid1.Clear()
        Call Sk_ResizeStockTfrDtlGrid(frm)
        Call TextClear(frm)
        frm.Text = "Godown Stock Transfer"
        frm.Command2.Text = "&Accept"
        frm.MaskEdBox1.Text = Format(Today, "dd/MM/yyyy")
        frm.Show()
        frm.BringToFront()
        ' The new transfer is proposed the next transfer number (txttno) through the module's numbering object.
        pmsessgballStockTransfer.Main(ADOStrcnn, ADOStrcnn3, loginoperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
        pmsessgballStockTransfer.JK_NewMultiSeriesNo_All(frm.txttno, "", frm.MaskEdBox1.Text, "", "stocktransfer", "transferno", "sdate", False, 0, frm.Handle.ToInt32, 0)
    End Sub
End Module
