' Builds and shows a modal grid of per-line purchase margins for the bill held in the passed
' form's ListGrid. The single routine reads each bill row's quantities and rates, gets a
' tax-inclusive rate from DM_RateWithTax, and writes one grid row per bill line plus a yellow
' totals row. Every figure is rounded to two decimals through Format before it is shown or summed.
Partial Module Module1500
    Public Sub MarginOnBill_PURCHALLAN(ByVal frmpur As Object)
        ' Any failing statement, such as a bad conversion or a division by zero, is skipped and
        ' execution continues with the next line, so a bad row can leave its cells blank or keep
        ' earlier values.
        On Error Resume Next
        Dim I, Y As Integer
        Dim w As Integer
        Dim C, A, D, F, NetAmt, sngQTY, PCS, sngFreeQTY, SFreeQty, AMR, SCVP, SCP, S_CP, DisPer, MarginAMt, MarginPer As Double
        Dim A1, SaleAMt, TotalAMt, TotalCSM As Double
        Dim Amt1, Amt2, Amt3, Amt4, Amt5 As Double
        Dim NetRate, NetRate1, NetRate2, NetRate3, SNR, NM, K, S_CVP, purRateWithGST As Decimal
        Dim GSTTag As String = String.Empty
        Dim F1 As New pmsFrmFormInformations
        pms.Mytable8.Index = "product1"
        Y = frmpur.ListGrid.Rows
        ' With no bill rows the user is told to prepare the bill first, and nothing is built.
        If Y <= 0 Then MsgBox("First Prepare The Bill") : Exit Sub
        Dim C1 As DataGridViewTextBoxColumn
        C1 = New DataGridViewTextBoxColumn
        C1.HeaderText = "Product Name"
        C1.Width = 200
        C1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        C1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        F1.DG.Columns.Add(C1)

        C1 = New DataGridViewTextBoxColumn
        C1.HeaderText = "P.Net Rate"
        C1.Width = 90
        C1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        C1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        F1.DG.Columns.Add(C1)

        C1 = New DataGridViewTextBoxColumn
        C1.HeaderText = "S.Net Rate"
        C1.Width = 90
        C1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        C1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        F1.DG.Columns.Add(C1)

        C1 = New DataGridViewTextBoxColumn
        C1.HeaderText = "Qty ( Free )"
        C1.Width = 100
        C1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        C1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        F1.DG.Columns.Add(C1)

        C1 = New DataGridViewTextBoxColumn
        C1.HeaderText = "Pur. Net Amt"
        C1.Width = 135
        C1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        C1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        F1.DG.Columns.Add(C1)

        C1 = New DataGridViewTextBoxColumn
        C1.HeaderText = "Sale Net Amt"
        C1.Width = 125
        C1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        C1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        F1.DG.Columns.Add(C1)

        C1 = New DataGridViewTextBoxColumn
        C1.HeaderText = "Margin Amt"
        C1.Width = 124
        C1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        C1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        F1.DG.Columns.Add(C1)

        C1 = New DataGridViewTextBoxColumn
        C1.HeaderText = "Margin In %"
        C1.Width = 100
        C1.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        C1.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        F1.DG.Columns.Add(C1)


        ' One grid row per bill line and one extra row for the totals.
        F1.DG.Rows.Add(Y + 1)
        Amt2 = 0
        Amt1 = 0
        Amt3 = 0
        Amt4 = 0
        Amt5 = 0
        I = 0
        ' The row counter w starts at zero by default and advances with I, so grid row w matches
        ' bill row I.
        For I = 0 To Y - 1
            SNR = Val(frmpur.ListGrid.TextMatrix(I, 15))
            ' Assigned straight from text without Val, so non-numeric text here raises an error
            ' that On Error skips.
            NetRate2 = frmpur.ListGrid.TextMatrix(I, 3).Trim
            PCS = Val(frmpur.ListGrid.TextMatrix(I, 13))
            NetRate1 = Val(frmpur.ListGrid.TextMatrix(I, 2))
            GSTTag = frmpur.ListGrid.TextMatrix(I, 11)

            NetRate = Val(frmpur.ListGrid.TextMatrix(I, 15))
            sngQTY = Val(frmpur.ListGrid.TextMatrix(I, 4))
            sngFreeQTY = Val(frmpur.ListGrid.TextMatrix(I, 5))

            SFreeQty = Val(frmpur.ListGrid.TextMatrix(I, 23))

            sngQTY = sngQTY
            SCP = PCS * sngQTY
            S_CP = Val(frmpur.ListGrid.TextMatrix(I, 7))
            If S_CP <> 0 Then
                SaleAMt = Format(Val((SCP - SFreeQty) * S_CP / 100), "########0.00")
            Else
                A = 0
                SaleAMt = A
            End If

            AMR = 0

            AMR = Val(frmpur.ListGrid.TextMatrix(I, 19))

            ' The tag is rewritten to the "GST" form before it is passed to DM_RateWithTax.
            If GSTTag.ToUpper.Contains("PGST") Then
                GSTTag = GSTTag.Replace("PGST", "GST")
            End If
            ' The rate with tax is computed from column 2's rate and column 13's value, then
            ' rounded to two decimals.
            purRateWithGST = Format(DM_RateWithTax(PCS, GSTTag, NetRate1), "########0.00")
            D = (SCP + AMR - SaleAMt) / (sngQTY + sngFreeQTY)
            C = D

            S_CVP = Format(PCS * (sngQTY + sngFreeQTY) - SaleAMt, "########0.00")

            C = Format(Val(C), "########0.00")

            F1.DG(0, w).Value = frmpur.ListGrid.TextMatrix(I, 0)
            ' Column 1 shows the column 15 rate and column 2 the rate with tax.
            F1.DG(1, w).Value = Format((NetRate), "########0.00")
            F1.DG(2, w).Value = Format(Val(purRateWithGST), "########0.00")
            F1.DG(3, w).Value = LTrim(RTrim(sngQTY)) & " ( " & LTrim(RTrim(sngFreeQTY)) & " )"
            ' Both amounts use paid plus free quantity. Example: column 15 rate 100, quantity 10,
            ' free 2 gives 12 × 100 = 1200.
            F1.DG(4, w).Value = Format(((sngQTY + sngFreeQTY) * Val(NetRate)), "########0.00")
            Amt2 = Amt2 + Format(((sngQTY + sngFreeQTY) * Val(NetRate)), "########0.00")
            ' With a rate with tax of 118, the same 12 units give 1416.
            F1.DG(5, w).Value = Format(((sngQTY + sngFreeQTY) * (purRateWithGST)), "########0.00")
            Amt1 = Format(Amt1 + ((sngQTY + sngFreeQTY) * (purRateWithGST)), "########0.00")
            ' The margin is the difference of the two amounts: 1416 − 1200 = 216.
            F1.DG(6, w).Value = Format((purRateWithGST) * (sngQTY + sngFreeQTY) - Val(NetRate) * (sngQTY + sngFreeQTY), "########0.00")
            Amt3 = Amt3 + Format((purRateWithGST) * (sngQTY + sngFreeQTY) - Val(NetRate) * (sngQTY + sngFreeQTY), "########0.00")
            A1 = 0
            ' The margin is taken as a percent of the column 15 amount: 216 / 1200 × 100 = 18.00.
            A1 = Format((((purRateWithGST) * (sngQTY + sngFreeQTY) - Val(NetRate) * (sngQTY + sngFreeQTY)) / (Val(NetRate) * (sngQTY + sngFreeQTY)) * 100), "########0.00")
            F1.DG(7, w).Value = Format(A1, "########0.00")
            Amt5 = Amt5 + A1

            w = w + 1
        Next
        ' The totals are rounded again so the footer shows exactly two decimals.
        Amt2 = Format(Amt2, "########0.00")
        Amt1 = Format(Amt1, "########0.00")
        Amt3 = Format(Amt3, "########0.00")
        K = Format(K, "########0.00")
        NetRate3 = Format(NetRate3, "########0.00")
        NM = Format(NM, "########0.00")

        ' After the loop w points at the extra row, and only columns 4 to 6 of it receive totals.
        F1.DG.Rows(w).DefaultCellStyle.BackColor = Color.Yellow
        F1.DG(0, w).Value = "Total:"
        F1.DG(4, w).Value = Amt2
        F1.DG(5, w).Value = Amt1
        F1.DG(6, w).Value = Amt3


        F1.Width = 1000
        F1.Text = "Bill Profit Margin."
        ' The call blocks until the user closes the margin window.
        F1.ShowDialog()
    End Sub
End Module
