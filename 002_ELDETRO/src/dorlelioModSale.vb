' Recalculates one sale line in the form's MSHFlexGrid from its rate, quantity and discount cells.
' It writes gross, discount, tax, per-unit and net amounts back to the same row, then passes the
' tax breakdown text and the row to TaxBiFurcation.
Imports ADODB
Partial Module dorlelioModSale
#Region "Code For Sales"
    Public Sub Sk_SaleDetailProdTotal(frm)
        'Calculate Sale General Total Region through MSHFlexGrid
        On Error Resume Next
        Dim SlRow As Integer
        ' The grid's current row is used, so the caller must select the sale line first.
        SlRow = frm.MSHFlexGrid1.Row

        Dim prodrate As Double
        Dim qty As Double
        Dim tdisc, sdisc, opentdisc, opensdisc As Double
        Dim remark As String
        Dim gamt As Double
        Dim tamt As Double
        Dim netamt As Double
        Dim taxamt As Double
        Dim nvat As Double
        Dim ntamt As Double
        Dim arate As Double
        Dim patterm As String
        prodrate = Val(frm.MSHFlexGrid1.TextMatrix(SlRow, 5))
        qty = Val(frm.MSHFlexGrid1.TextMatrix(SlRow, 6))
        tdisc = Val(frm.MSHFlexGrid1.TextMatrix(SlRow, 7))
        sdisc = Val(frm.MSHFlexGrid1.TextMatrix(SlRow, 8))
        opentdisc = Val(frm.MSHFlexGrid1.TextMatrix(SlRow, 9))
        opensdisc = Val(frm.MSHFlexGrid1.TextMatrix(SlRow, 10))
        remark = Val(frm.MSHFlexGrid1.TextMatrix(SlRow, 11))
        patterm = frm.MSHFlexGrid1.TextMatrix(SlRow, 12)
        gamt = qty * prodrate
        gamt = Format(gamt, "########0.00")
        ' A positive percentage in cell 9 replaces cell 10's amount, e.g. gross 200.00 at 5% gives
        ' 10.00.
        If opentdisc > 0 And gamt > 0 Then
            opensdisc = gamt * opentdisc / 100
            opensdisc = Format(opensdisc, "########0.00")
        End If
        ' Cell 7 is added on top, so 10.00 plus 2 becomes 12.00.
        opensdisc = opensdisc + tdisc
        opensdisc = Format(opensdisc, "########0.00")
        Dim vatbifurcation As String = ""

        ' Tax is computed only when cell 12 is non-blank, otherwise it stays 0.
        If LTrim(RTrim(patterm)) <> "" Then
            tamt = sk_CalTaxAmt(patterm, qty, prodrate, 0, remark, opensdisc, 0, 0, 0, 0, vatbifurcation)
            tamt = Format(tamt, "########0.00")
        Else
            tamt = 0
        End If
        tamt = Format(tamt, "########0.00")
        ' For example, 200.00 + 18.00 - 12.00 gives 206.00.
        netamt = gamt + tamt - opensdisc
        netamt = Format(netamt, "########0.00")
        ' A zero quantity yields 0 rather than dividing, e.g. net 206.00 over quantity 2 gives
        ' 103.00.
        If (qty = 0) Then
            nvat = 0
        Else
            nvat = (netamt / qty)
        End If
        nvat = Format(nvat, "########0.00")
        frm.MSHFlexGrid1.TextMatrix(SlRow, 14) = Format(gamt, "########0.00")
        frm.MSHFlexGrid1.TextMatrix(SlRow, 15) = Format(opensdisc, "########0.00")
        frm.MSHFlexGrid1.TextMatrix(SlRow, 16) = Format(tamt, "########0.00")
        frm.MSHFlexGrid1.TextMatrix(SlRow, 17) = Format(Val(nvat), "########0.00")
        frm.MSHFlexGrid1.TextMatrix(SlRow, 18) = Format(Val(netamt), "########0.00")
        TaxBiFurcation(frm.MSHFlexGrid1, vatbifurcation, SlRow)
    End Sub
#End Region

End Module
