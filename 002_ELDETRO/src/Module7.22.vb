' Builds and shows a bill margin report: each row of a sale form's item grid is priced against the
' stock net rate for its product and batch, giving purchase amount, sale amount, margin and margin
' percent per line and in total. When a sale-return form is passed, its rows are priced the same
' way and listed below with their own totals, followed by a net total row of sales minus returns.
' The F8MARGINESTYLE parameter switches every percent between margin over purchase cost and margin
' over sale amount, and whether the free-goods amount counts in the sale rate. Results go into an
' unbound DataTable shown in a modal information dialog.
Imports System.Data.OleDb
Imports PmsGuidSourceNet4v2
Imports pmsCommonNet4v2
Partial Module Module7


    Public Sub MarginOnBill(ByRef asFrm As Object, Optional ByVal FrmSaleReturn As Object = Nothing)
        ' Any failing statement is skipped and execution continues, so a cell or total whose
        ' calculation throws is left empty instead of stopping the report.
        On Error Resume Next

        Dim w As Integer
        Dim r, b, c, e, f, g, h As Double
        Dim ad As Integer
        Dim sqstr As String
        Dim t, l, m, o, p, q, s, v, v1, v2 As Double
        Dim rv As Object
        Dim iv As String

        Dim dr As DataTable 'System.Data.DataTable
        Dim drn As DataRow 'System.Data.DataRow

        Dim cmrgnavg, tcmrgnavg, tcmrgireavg As Double
        Dim cnetrate, cmrgn, cmrgnamt, tcnetrate, tcmrgn, tcmrgnamt As Double
        Dim tcmargin, cmargin, cmargin1 As Double
        Dim marginavg, cmarginavg, cmarginavgireamt As Double
        Dim tcpurinctax, tctotalMarginin, tcnetmarinptpinctax, tcmargainincatx As Double
        Dim cSaleRate As Double
        Dim nrows As Integer
        ' Read before the table is built so an empty bill exits early with a message.
        Dim rwctrr As Integer = asFrm.ListGrid.Rows
        dr = New DataTable
        If rwctrr <= 0 Then
            Call MsgBox("First Prepair The Bill with at least one product.")
            Exit Sub
        End If
        dr.Columns.Add(New System.Data.DataColumn("Product Name", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("P.Net Rate", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("S.Net Rate", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("Qty+Free", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("Pur. Amt.", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("Sale Amt.Inc.Tax", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("Margin Amt.Inc.Tax", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("Margin Inc.Tax In %", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("Sale Amt.", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("Margin Amt.", GetType(String)))
        dr.Columns.Add(New System.Data.DataColumn("Margin In %", GetType(String)))
        ' The three "(wd)" columns exist only for the form named Form3, so their values and widths
        ' below are guarded by the same test to keep column indices valid.
        If asFrm.Name = "Form3" Then
            dr.Columns.Add(New System.Data.DataColumn("Net Sale(wd)", GetType(String)))
            dr.Columns.Add(New System.Data.DataColumn("Net Margin % (wd)", GetType(String)))
            dr.Columns.Add(New System.Data.DataColumn("Net Margin (wd)", GetType(String)))
        End If

        w = 0
        nrows = 1
        h = 0 'pur
        g = 0 'sale
        f = 0 'margine
        c = 0 'margine
        b = 0 'margine
        sqstr = ""
        Dim SNrate As New DataTable
        Dim SNrt As New OleDbDataAdapter
        Dim img As Integer = 0
        ' The filter requires FIELDVALUE1=1, so img becomes 1 when a matching parameter row exists
        ' and stays 0 otherwise; 0 means percent over purchase cost with free amount included in
        ' the sale rate, 1 means percent over sale amount without it.
        Dim drw() As DataRow = GetParameter2DataTable("fieldname1='F8MARGINESTYLE' AND FIELDVALUE1=1", False, 0, False)
        Dim ctr As Integer = drw.Length
        If ctr > 0 Then
            img = drw(0)!fieldvalue1
        End If
        Dim nrt As Double = 0
        While w < rwctrr
            drn = dr.NewRow
            dr.Rows.Add(drn)
            ' Column 23 holds the product number and column 1 the batch; together they select the
            ' stock row whose netrate is the purchase rate nrt.
            ad = Val(asFrm.ListGrid.get_TextMatrix(w, 23))
            rv = asFrm.ListGrid.get_TextMatrix(w, 1).ToString.Trim
            SNrate.Dispose()
            SNrate.Clear()
            SNrate = New DataTable
            ' Single quotes in the batch are doubled so it stays one SQL string literal; ad comes
            ' from Val, so it is always numeric.
            sqstr = "select netrate from stock where (pno1=" & ad.ToString.Trim & " and batchno='" & Replace(rv & "", "'", "''") & "')"
            SNrate = pmsFillDataTable(sqstr, ADOStrcnn)
            nrt = 0
            ' A product or batch not found in stock leaves nrt at 0, which later suppresses the
            ' percent instead of dividing by zero.
            If SNrate.Rows.Count > 0 Then
                nrt = Val(SNrate.Rows.Item(0).Item("netrate").ToString)
            End If
            SNrate.Dispose()
            iv = Val(asFrm.ListGrid.get_TextMatrix(w, 3))
            v2 = Val(asFrm.ListGrid.get_TextMatrix(w, 4))
            v1 = Val(asFrm.ListGrid.get_TextMatrix(w, 5))
            v = Val(asFrm.ListGrid.get_TextMatrix(w, 27))
            ' t is rate (column 3) times billed quantity (column 4); free quantity (column 5) adds
            ' no value here.
            t = CDbl(iv) * v2
            s = Val(asFrm.ListGrid.get_TextMatrix(w, 7))
            r = Val(asFrm.ListGrid.get_TextMatrix(w, 14))
            If s = 0 Then
                p = 0
                q = p
            Else
                ' Discount is column 7 percent of t less column 27, rounded to two decimals
                ' through Format and back into a Double.
                q = Format((t - v) * s / 100, "########0.00")
            End If
            ' Columns 13 and 25 are added on top as further deductions from the line value.
            If Val(asFrm.ListGrid.get_TextMatrix(w, 13)) <> 0 Or Val(asFrm.ListGrid.get_TextMatrix(w, 25)) <> 0 Then
                q = Format(q + Val(asFrm.ListGrid.get_TextMatrix(w, 13)) + Val(asFrm.ListGrid.get_TextMatrix(w, 25)), "#######0.00")
            End If
            o = 0
            o = Val(asFrm.ListGrid.get_TextMatrix(w, 16)) 'Tot Free amt

            ' Worked example with rate 100, qty 10, free 2, discount 5 percent, column 27 zero and
            ' free amount 200: t=1000, q=50, so l=(1000+200-50)/12=95.83 with img 0, or
            ' 950/12=79.17 with img 1.
            If img = 0 Then
                l = (t + o - q) / (v2 + v1)
            Else
                l = (t - q) / (v2 + v1)
            End If
            ' Always excludes the free amount, so the "Sale Amt." columns give the same figures
            ' whichever style is chosen.
            cSaleRate = (t - q) / (v2 + v1)
            m = l
            m = Format(Val(m), "########0.00")
            drn(0) = asFrm.ListGrid.get_TextMatrix(w, 0)
            drn(1) = Format(nrt, "########0.00")
            drn(2) = Format(m, "########0.00")
            drn((3)) = v2.ToString.Trim & "(" & v1.ToString.Trim & ")"
            drn(4) = Format(((v2 + v1) * nrt), "########0.00")
            ' Each amount is rounded before being summed so the totals match the displayed line
            ' values.
            h = h + Format(((v2 + v1) * nrt), "########0.00")

            drn(5) = Format(((v2 + v1) * m), "########0.00")
            g = Format(g + (v2 + v1) * m, "########0.00")

            drn(6) = Format((m * (v2 + v1) - nrt * (v2 + v1)), "########0.00")
            f = f + Val(Format((m * (v2 + v1) - nrt * (v2 + v1)), "########0.00"))

            tcmargin = 0
            If img = 0 Then
                ' Continuing the example with nrt 70: purchase 840, sale 1149.96, margin 309.96,
                ' percent 309.96/840*100=36.90; a zero purchase cost leaves the percent at 0.
                If (nrt * (v2 + v1) * 100) > 0 Then tcmargin = Format((m * (v2 + v1) - nrt * (v2 + v1)) / (nrt * (v2 + v1)) * 100, "########0.00")

            Else
                ' Percent of sale amount; the string cells are converted to numbers for the
                ' comparison and arithmetic.
                If drn(5) > 0 Then tcmargin = drn(6) * 100 / drn(5)
            End If

            drn(7) = Format(tcmargin, "########0.00")
            b = b + tcmargin

            drn(8) = Format(((v2 + v1) * cSaleRate), "########0.00")
            ' Despite its name, cmargin accumulates the sale amount excluding free value, which
            ' fills the "Sale Amt." total.
            cmargin = Format(cmargin + (v2 + v1) * cSaleRate, "########0.00")

            drn(9) = Format((cSaleRate * (v2 + v1) - nrt * (v2 + v1)), "########0.00")
            cmargin1 = cmargin1 + Val(Format((cSaleRate * (v2 + v1) - nrt * (v2 + v1)), "########0.00"))

            tcmargin = 0
            If img = 0 Then
                If (nrt * (v2 + v1) * 100) > 0 Then tcmargin = Format(((cSaleRate * (v2 + v1) - nrt * (v2 + v1)) / (nrt * (v2 + v1)) * 100), "########0.00")

            Else
                If drn(8) > 0 Then tcmargin = drn(9) * 100 / drn(8)


            End If
            drn(10) = Format(tcmargin, "########0.00")
            marginavg = marginavg + tcmargin

            'tcMargin WithOut Additional Receipt
            If asFrm.Name = "Form3" Then
                ' Reduces to t minus q, since iv holds the rate and v2 the quantity.
                cmrgnavg = v2 * iv - q
                cnetrate = 0
                cnetrate = cmrgnavg
                cmrgn = 0
                cmrgn = cmrgn + ((v2 + v1) * nrt)

                tcmrgnavg = 0
                tcmrgnavg = tcmrgnavg + o

                tcmrgireavg = 0
                tcmrgireavg = cnetrate + tcmrgnavg

                cmrgnamt = 0
                ' Adding q back cancels the discount, so Net Sale(wd) equals t plus the free
                ' amount; in the example that is 1200.
                cmrgnamt = tcmrgireavg + q

                tcnetrate = tcnetrate + cmrgnamt
                drn(11) = Format(cmrgnamt, "##0.00")

                cmarginavg = 0
                ' Percent of purchase cost; this division has no zero check, unlike the columns
                ' above.
                cmarginavg = (cmrgnamt - cmrgn) / cmrgn * 100
                tcmrgn = tcmrgn + cmarginavg
                drn(12) = Format(cmarginavg, "##0.00")

                cmarginavgireamt = 0
                cmarginavgireamt = cmrgnamt - cmrgn
                tcmrgnamt = tcmrgnamt + cmarginavgireamt
                drn(13) = Format(cmarginavgireamt, "##0.00")

            End If
            w = w + 1
        End While
        ' Sales total row; column 7 is left empty, and column 10 is always margin over purchase
        ' cost whatever the style.
        drn = dr.NewRow
        dr.Rows.Add(drn)
        drn(0) = "Total:"
        h = Format(h, "########0.00")
        g = Format(g, "########0.00")
        f = Format(f, "########0.00")
        drn(4) = h
        drn(5) = g
        drn(6) = f
        drn(8) = Format(cmargin, "########0.00")
        drn(9) = Format(cmargin1, "########0.00")
        drn(10) = Format(cmargin1 * 100 / h, "########0.00")

        If asFrm.Name = "Form3" Then
            drn(11) = Format(tcnetrate, "##0.00")
            drn(12) = Format(tcmrgn, "##0.00")
            drn(13) = Format(tcmrgnamt, "##0.00")

        End If

        ' Two empty rows separate the sales block from the return block.
        drn = dr.NewRow
        dr.Rows.Add(drn)

        drn = dr.NewRow
        dr.Rows.Add(drn)

        'return

        Dim rw As Integer

        rwctrr = 0
        rwctrr = FrmSaleReturn.Grid2.RowCount
        ' rw is still 0 here, so an empty name in the first return row means there are no returns
        ' to list.
        If FrmSaleReturn.Grid2(2, rw).Value = "" Then rwctrr = 0
        If rwctrr > 0 Then
            rw = 0
            tcpurinctax = 0
            tctotalMarginin = 0
            tcnetmarinptpinctax = 0
            e = 0
            tcmargainincatx = 0
            rw = 0
            For rw = 0 To FrmSaleReturn.Grid2.Rows.Count - 1

                drn = dr.NewRow
                dr.Rows.Add(drn)

                iv = FrmSaleReturn.Grid2(1, rw).Value
                ' An empty product number ends the whole routine, so nothing after it, including
                ' the dialog, runs.
                If iv = "" Then Exit Sub
                ad = iv

                rv = FrmSaleReturn.Grid2(3, rw).Value

                SNrate = New DataTable
                ' The batch is passed as a positional OleDb parameter bound to the ? placeholder
                ' rather than embedded in the SQL text.
                sqstr = "select netrate from stock where (pno1=" & ad.ToString.Trim & " and batchno=?)"
                SNrt = New OleDbDataAdapter(sqstr, ADOStrcnn)
                SNrt.SelectCommand.Parameters.AddWithValue("batchno", rv & "")
                SNrt.Fill(SNrate)
                nrt = 0
                If SNrate.Rows.Count > 0 Then
                    nrt = Val(SNrate.Rows.Item(0).Item("netrate").ToString)
                End If
                ' Return grid columns: 8 rate, 5 quantity, 6 free, 9 discount percent, 20 free
                ' amount, 2 product name, 3 batch.
                iv = Val(FrmSaleReturn.Grid2(8, rw).Value)

                v2 = Val(FrmSaleReturn.Grid2(5, rw).Value) 'Qty
                v1 = Val(FrmSaleReturn.Grid2(6, rw).Value) 'Free

                t = CDbl(iv) * v2 'pur rate with qty

                s = Val(FrmSaleReturn.Grid2(9, rw).Value)
                r = Val(FrmSaleReturn.Grid2(21, rw).Value)
                If s = 0 Then
                    p = 0
                    q = p
                Else
                    ' Returns take the discount from the full line value, with no column 27 offset
                    ' and no extra deductions.
                    q = Format(t * s / 100, "########0.00")
                    q = Format(q, "#######0.00")
                End If
                o = 0

                o = Val(FrmSaleReturn.Grid2(20, rw).Value) 'Tot Free amt
                If img = 0 Then
                    l = (t + o - q) / (v2 + v1)
                Else
                    l = (t - q) / (v2 + v1)
                End If

                m = l
                m = Format(Val(m), "########0.00")

                drn(0) = FrmSaleReturn.Grid2(2, rw).Value
                drn(1) = Format(nrt, "########0.00")
                drn(2) = Format(m, "########0.00")
                drn((3)) = v2.ToString.Trim & "(" & v1.ToString.Trim & ")"
                drn(4) = Format(((v2 + v1) * nrt), "########0.00")
                tcpurinctax = tcpurinctax + Val(Format(((v2 + v1) * nrt), "########0.00"))
                drn(5) = Format(((v2 + v1) * m), "########0.00")
                tctotalMarginin = tctotalMarginin + ((v2 + v1) * m)

                drn(6) = Format((m * (v2 + v1) - nrt * (v2 + v1)), "########0.00")
                tcnetmarinptpinctax = tcnetmarinptpinctax + Format((m * (v2 + v1) - nrt * (v2 + v1)), "########0.00")

                Dim em As Double = 0
                If img = 0 Then
                    ' With img 0 and nrt zero this gives a non-finite value, and with any style a
                    ' zero or negative result leaves column 7 empty through the test below.
                    em = ((m * (v2 + v1) - nrt * (v2 + v1)) / (nrt * (v2 + v1)) * 100)

                Else
                    em = (Val(drn(6)) * 100) / Val(drn(5))


                End If


                If em > 0 Then drn(7) = Format(em, "########0.00")
                tcmargainincatx = tcmargainincatx + em

                nrows = nrows + 1
            Next
            drn = dr.NewRow
            dr.Rows.Add(drn)
            drn(0) = "Total:"
            drn(4) = Format(tcpurinctax, "########0.00")
            drn(5) = Format(tctotalMarginin, "########0.00")
            drn(6) = Format(tcnetmarinptpinctax, "########0.00")
            If img = 0 Then
                ' Return totals recompute the percent from summed amounts rather than averaging
                ' line percents.
                drn(7) = Format(tcnetmarinptpinctax / tcpurinctax * 100, "########0.00")

            Else
                drn(7) = Format((Val(drn(6)) * 100) / Val(drn(5)), "########0.00")

            End If

            drn = dr.NewRow
            dr.Rows.Add(drn)


            ' Net row: sale totals minus return totals, with the percent worked from those
            ' differences in the chosen style.
            drn = dr.NewRow
            dr.Rows.Add(drn)
            drn(0) = "Total:"
            drn(4) = Format(h - tcpurinctax, "########0.00")
            drn(5) = Format(g - tctotalMarginin, "########0.00")
            drn(6) = Format(f - tcnetmarinptpinctax, "########0.00")
            If img = 0 Then
                drn(7) = Format((f - tcnetmarinptpinctax) / (h - tcpurinctax) * 100, "########0.00")

            Else
                drn(7) = Format((Val(drn(6)) * 100) / Val(drn(5)), "########0.00")


            End If
        End If


        Dim dt1 As New pmsFrmFormInformations
        ' Ampersands are doubled so the invoice number shows literally instead of being read as a
        ' mnemonic marker in the window title.
        dt1.Text = "Bill Margine of Invoice No " & Replace(asFrm.Text5.Text, "&", "&&")


        Dim k As Integer = 0
        ' Fallback layout replaces every column with one message column; k records this so only
        ' that column's width is set below.
        If dr.Rows.Count = 0 Then
            k = 1
            dr.Columns.Clear()
            dr.Columns.Add("Infroamtion", GetType(String))
            drn = dr.NewRow
            dr.Rows.Add(drn)
            drn(0) = "No Margine details found....."
        End If


        ' The grid is unbound and emptied first so rows from a previous source are not left behind
        ' before binding dr.
        dt1.DG.DataSource = Nothing
        dt1.DG.Rows.Clear()

        dt1.DG.DataSource = dr
        If k = 0 Then
            dt1.DG.Columns.Item(0).Width = 125 '"Product Name"
            dt1.DG.Columns.Item(1).Width = 90 '"P.Net Rate"
            dt1.DG.Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dt1.DG.Columns.Item(2).Width = 88 '"S.Net Rate"
            dt1.DG.Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dt1.DG.Columns.Item(3).Width = 70 '"Qty+Free"
            dt1.DG.Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dt1.DG.Columns.Item(4).Width = 80 '"Pur. Amt."
            dt1.DG.Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dt1.DG.Columns.Item(5).Width = 85 '"Sale Amt.Inc.Tax"
            dt1.DG.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dt1.DG.Columns.Item(6).Width = 90 '"Margin Amt.Inc.Tax"
            dt1.DG.Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dt1.DG.Columns.Item(7).Width = 80 '"Margin Inc.Tax In %"
            dt1.DG.Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dt1.DG.Columns.Item(8).Width = 80 '"Sale Amt."
            dt1.DG.Columns.Item(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dt1.DG.Columns.Item(9).Width = 80 '"Margin Amt."
            dt1.DG.Columns.Item(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            dt1.DG.Columns.Item(10).Width = 80 '"Margin In %"
            dt1.DG.Columns.Item(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            If asFrm.Name = "Form3" Then
                dt1.DG.Columns.Item(11).Width = 80 '"Net Sale(wd)"
                dt1.DG.Columns.Item(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
                dt1.DG.Columns.Item(12).Width = 80 '"Net Margin % (wd)"
                dt1.DG.Columns.Item(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
                dt1.DG.Columns.Item(13).Width = 80 '"Net Margin (wd)"
                dt1.DG.Columns.Item(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            End If
        Else
            dt1.DG.Columns.Item(0).Width = 250
        End If
        dt1.Width = 976
        ' Modal with the sale form as owner; the table is disposed only after the dialog closes,
        ' since the grid is bound to it while shown.
        dt1.ShowDialog(asFrm)
        dr.Dispose()
        dt1 = Nothing
    End Sub
End Module
