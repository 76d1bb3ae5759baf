' Totals the form's grid and writes the results to its controls: rows with a blank first cell are
' skipped, the rest are counted, column 4 times column 5 is summed, and columns 10, 15 and 13 are
' summed.
Partial Module Module4101
    Public Sub ReplaceInGridCalculation(ByVal frm)
        On Error Resume Next

        On Error Resume Next


        Dim i As Integer
        Dim Nos As Integer
        Dim CGSTT As Double
        Dim CGSTP As Double
        Dim CGSTR As Double
        Dim TCS As Double

        Dim TotCGST As Double
        For i = 0 To frm.dg.RowCount - 1
            If frm.dg.rows(i).cells(0).Value.ToString.Trim = "" Then Continue For
            ' Val reads non-numeric text as zero.
            Dim Qty As Double = Val(frm.dg(4, i).Value.ToString)
            Dim rate As Double = Val(frm.dg(5, i).Value.ToString)
            TCS += Qty * rate

            Nos += 1
            CGSTT += Val(frm.dg(10, i).Value.ToString)
            CGSTP += Val(frm.dg(15, i).Value.ToString)
            CGSTR += Val(frm.dg(13, i).Value.ToString)

        Next
        frm.Text7.Text = Nos.ToString
        frm.Text5.Text = Format(CGSTT, "########0.00")
        frm.Text18.Text = Format(CGSTP, "########0.00")
        frm.Text17.Text = Format(CGSTR, "########0.00")

        frm.Label40.Text = Format(TCS, "########0.00")
        ' The net adds columns 10 and 15 and subtracts column 13, so 100 + 20 − 5 gives 115.
        TotCGST = CGSTT + CGSTP - CGSTR
        ' This is the rounding difference: a RoundT result of 115.00 from 114.60 would show 0.40.
        frm.Text25.Text = Format(RoundT(TotCGST, "RoundedValuePur") - TotCGST, "########0.00")
        frm.Text16.Text = Format(RoundT(TotCGST, "RoundedValuePur"), "########0.00")
    End Sub
End Module
