Option Strict Off
Option Explicit On
Partial Module Module1201

    ''' <summary>
    ''' The quantity line under a list grid, as TotalQtyCalList_Grid writes it ("Q :.. F :.. R :..
    ''' T_Qty:.."), for a grid whose quantity, free and replacement sit in QtyCol, FreeCol and
    ''' RplCol; P_QtyType 1 shows Q only, 2 adds F and the total, 3 adds R. Returns the total.
    ''' </summary>
    Public Function dmTotalQtyLine(ByVal P_QtyType As Integer, ByVal TotalQtyLabel As Object, ByVal Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal QtyCol As Integer, ByVal FreeCol As Integer, ByVal RplCol As Integer) As Double
        On Error Resume Next
        Dim q As Double, f As Double, r As Double
        For I As Integer = 1 To Tgt.Rows - 1
            q += Val(Tgt.TextMatrix(I, QtyCol))
            f += Val(Tgt.TextMatrix(I, FreeCol))
            r += Val(Tgt.TextMatrix(I, RplCol))
        Next
        Dim ws As String = ""
        If P_QtyType > 0 Then ws = "Q :" & Format(q, "####0.0##").TrimEnd("0"c).TrimEnd("."c)
        If P_QtyType > 1 Then ws &= " F :" & Format(f, "####0.0##").TrimEnd("0"c).TrimEnd("."c)
        If P_QtyType > 2 Then ws &= " R :" & Format(r, "####0.0##").TrimEnd("0"c).TrimEnd("."c)
        If P_QtyType > 1 Then ws &= " T_Qty:" & Format(q + f + r, "####0.0##").TrimEnd("0"c).TrimEnd("."c)
        TotalQtyLabel.Text = ws
        Return q + f + r
    End Function

    ''' <summary>
    ''' Quantity line of the transfer-in grid (Qty. 4, Free 5, Rpl 8).
    ''' </summary>
    Public Function DM_TRANSFERIN_TotalQtyCalList_Grid(ByVal P_QtyType As Integer, ByVal TotalQtyLabel As Object, ByVal Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid) As Double
        Return dmTotalQtyLine(P_QtyType, TotalQtyLabel, Tgt, 4, 5, 8)
    End Function

    ''' <summary>
    ''' Header row and 60 columns of the transfer-in item grid, as dm_TINAddProductItemInGrid
    ''' lays them out, with a blank row at the end for the next line (unless a row is being
    ''' edited, curIndexTin).
    ''' </summary>
    Public Sub dmCreateGridStructureTIN(ByVal frmTIN As Object)
        On Error Resume Next
        Dim heads() As String = Split("Product Info.,Batch No.,MRP,Pur.Rate,Qty.,Free,S.Disc%,Disc%,Rpl,Amount,Mfg. Date,Exp. Date,Tax Plan,T.Rate,S.Rate,Inst.Rate,Net Rate,Net Amount,Godown,Mfg.,Excise.,Less Per Excise,P.Rate W. Excise,CSC Suf.,F.EX.,Excise CST.,KOT Mas.,KOT,KOT Amt.,Org. MRP,New MRP,New S. Rate,Disc. Amt.,Batch To Print,TAX,Scheme,Packing,False Scheme,pno,Actual Rate,S.Tax,Tout Tax,HSNCode,Prd Type,Disc1%,Disc1Amt,Disc2%,Disc2Amt,Disc3%,Disc3Amt,Disc4%,Disc4Amt,Dis1Conv,Dis2Conv,Dis3Conv,Dis4Conv,ProdPos,,BatchToPrint2,Product Desc", ",")
        With frmTIN.MSHFlexItemList
            .Cols = 60
            If .Rows = 0 Then .Rows = 1
            If curIndexTin = 0 Then .Rows = .Rows + 1
            .FixedRows = 1
            For c As Integer = 0 To UBound(heads)
                .TextMatrix(0, c) = heads(c)
            Next
        End With
    End Sub
End Module
