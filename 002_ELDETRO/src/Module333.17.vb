' Builds and shows a margin report for the purchase bill held in a form's grid. MarginOnBillPack
' walks the grid rows, reads the stored net rate of each item's stock batch as the purchase rate,
' derives a per-unit sale rate from the row's amounts, and writes purchase, sale and margin
' figures into a DataTable twice: once for the "Inc.Tax" columns and once for the plain columns. A
' parameter row selects whether margin percent is based on purchase amount or sale amount. A
' totals row and two blank rows are appended, and the table is shown in a modal information form
' owned by the calling form.
Imports System.Data.OleDb

Imports pmsCommonNet4v2
Imports PmsRmAppNet4V2
Imports System.Windows.Forms.DataVisualization.Charting
Imports ELDETRO.pmsFrmFormInformations

Partial Module Module333

    '''''''''''''''''''---------------   SUBROUTINE FOR SHOWING THE MARGIN OF THE PURCHASE BILL ------------''''''''''''''''''''''''''''''''''''''''

    Public Sub MarginOnBillPack(ByRef asFrm As Object)
        ' Any failing statement is skipped and execution continues. For example, a failed stock
        ' query leaves MyBatchA as the empty table created just before it, so the purchase rate
        ' stays 0.
        On Error Resume Next
        Dim nMargin_Per, nSaleIncusiveTaxAmt, nNetRateT, nTotalDisc, nTotalDiscount, nDiscAmount As Double
        Dim nDiscPer, nNetAmount, nPurTaxableAmt, nDiscAmt, lFreeQty, lBillledQty As Double
        Dim sMsg As String = String.Empty
        Dim cItemNamer As Object
        Dim iPnor As Int32
        Dim nTotal_Margin_amt, lTransportPercent, nTotalmargintaxAmount, nTotal_Sale_Amt, nPur_Amt As Double
        Dim MyICnt, rowno As Int32
        ' asFrm is late bound and must expose ListGrid (with Rows and get_TextMatrix) and Text5.
        Dim iRowCount As Integer = asFrm.ListGrid.Rows
        Dim nExclusiveTaxNetRate, nTotalSaleAmountExclusive, nTotalmarginAmount, nTotal_Margin_Per As Double
        Dim nExcludeTaxNetRate1 As Double
        Dim TDt As New DataTable

        ' An empty grid stops here, before any table or form is built.
        If iRowCount <= 0 Then
            MsgBox("First Prepair The Bill with at least one product.")
            Exit Sub
        End If
        ' All eleven columns hold strings, and datav(0) to datav(10) below fill them by index.
        TDt.Columns.Add(New DataColumn("Product Name", GetType(String)))
        TDt.Columns.Add(New DataColumn("P.Net Rate", GetType(String)))
        TDt.Columns.Add(New DataColumn("S.Net Rate", GetType(String)))
        TDt.Columns.Add(New DataColumn("Qty+Free", GetType(String)))
        TDt.Columns.Add(New DataColumn("Pur. Amt.", GetType(String)))
        TDt.Columns.Add(New DataColumn("Sale Amt.Inc.Tax", GetType(String)))
        TDt.Columns.Add(New DataColumn("Margin Amt.Inc.Tax", GetType(String)))
        TDt.Columns.Add(New DataColumn("Margin Inc.Tax In %", GetType(String)))
        TDt.Columns.Add(New DataColumn("Sale Amt.", GetType(String)))
        TDt.Columns.Add(New DataColumn("Margin Amt.", GetType(String)))
        TDt.Columns.Add(New DataColumn("Margin In %", GetType(String)))

        rowno = 0
        MyICnt = 1
        nPur_Amt = 0
        nTotal_Sale_Amt = 0
        nTotalmargintaxAmount = 0
        lTransportPercent = 0
        nTotal_Margin_amt = 0
        Dim sSql As String = String.Empty
        Dim MyBatchA As New DataTable
        Dim MyBatchDa As New OleDbDataAdapter
        Dim MargineStyle As Integer = 0

        ' The filter matches only when the value is 1, so MargineStyle becomes 1 only for that
        ' setting and stays 0 in every other case, including a missing row.
        Dim Drds() As DataRow = GetParameter2DataTable("fieldname1='F8MARGINESTYLE' AND FIELDVALUE1=1", False, 0, False)
        If Drds.Length > 0 Then
            MargineStyle = Drds(0)("fieldvalue1").ToString
        End If
        '1. (Margin Amt / Sale Amt)% if Sale Amt. is more then zero.
        '0. ((Sale Amt.Inc.Tax- Pur. Amt) / (Pur. Amt)) *100 if Pur.Amt > 0.

        Dim nPurNRate As Double = 0
        ' Each pass adds one report row for grid row rowno, starting at 0.
        While rowno < iRowCount
            Dim datav As DataRow = TDt.NewRow
            TDt.Rows.Add(datav)
            ' Grid column 20 gives the product number and column 1 the batch. Single quotes in the
            ' batch are doubled so the SQL literal stays intact.
            iPnor = Val(asFrm.ListGrid.get_TextMatrix(rowno, 20))
            cItemNamer = asFrm.ListGrid.get_TextMatrix(rowno, 1).ToString.Trim
            ' The table is replaced on every pass, so a row with no stock match can't reuse the
            ' previous row's rate.
            MyBatchA.Dispose()
            MyBatchA.Clear()
            MyBatchA = New DataTable
            nPurNRate = 0
            sSql = "select netrate from stock where (pno1=" & iPnor.ToString.Trim & " and batchno='" & Replace(CStr(cItemNamer), "'", "''") & "')"

            MyBatchA = pmsFillDataTable(sSql, pms.ADOStrcnn)
            If MyBatchA.Rows.Count > 0 Then
                nPurNRate = Val(MyBatchA.Rows(0)("netrate").ToString)
            End If
            MyBatchA.Dispose()

            ' The column 3 rate is multiplied by the billed quantity only, so free quantity adds
            ' nothing to the taxable amount.
            sMsg = Val(asFrm.ListGrid.get_TextMatrix(rowno, 3))
            lBillledQty = Val(asFrm.ListGrid.get_TextMatrix(rowno, 4))
            lFreeQty = Val(asFrm.ListGrid.get_TextMatrix(rowno, 5))
            nDiscAmt = Val(asFrm.ListGrid.get_TextMatrix(rowno, 19))
            nExcludeTaxNetRate1 = lBillledQty
            nPurTaxableAmt = sMsg * nExcludeTaxNetRate1
            nNetAmount = Val(asFrm.ListGrid.get_TextMatrix(rowno, 7))
            nDiscPer = Val(asFrm.ListGrid.get_TextMatrix(rowno, 9))

            ' Column 7 acts as a percentage of (taxable amount minus column 19), rounded to 2
            ' decimals. Example: rate 10, billed 10, column 19 = 0, column 7 = 5 gives 100 * 5 /
            ' 100 = 5.
            If nNetAmount <> 0 Then
                nDiscAmount = Format(((nPurTaxableAmt - nDiscAmt) * nNetAmount) / 100, "########0.00")
            Else
                nTotalDiscount = 0
                nDiscAmount = nTotalDiscount
            End If

            ' A nonzero column 12 value is added on top of that amount.
            If Val(asFrm.ListGrid.get_TextMatrix(rowno, 12)) <> 0 Then
                nDiscAmount = Format(nDiscAmount + Val(asFrm.ListGrid.get_TextMatrix(rowno, 12)), "")
            End If

            nTotalDisc = 0
            nTotalDisc = Val(asFrm.ListGrid.get_TextMatrix(rowno, 11))

            ' Style 0 also adds column 11 into the rate. Both styles spread the amount over billed
            ' plus free quantity. Example: 100 - 5 over 10 + 2 gives 7.9167, or (100 + 20 - 5) /
            ' 12 = 9.5833 when column 11 is 20.
            If MargineStyle = 0 Then
                nNetRateT = (nPurTaxableAmt + nTotalDisc - nDiscAmount) / (lBillledQty + lFreeQty)
            Else
                nNetRateT = (nPurTaxableAmt - nDiscAmount) / (lBillledQty + lFreeQty)
            End If
            ' The plain-column rate never includes column 11, whatever the style.
            nExclusiveTaxNetRate = (nPurTaxableAmt - nDiscAmount) / (lBillledQty + lFreeQty)

            nSaleIncusiveTaxAmt = nNetRateT
            ' The sale rate is rounded to 2 decimals here, so every later product uses the rounded
            ' value (7.92 rather than 7.9167).
            nSaleIncusiveTaxAmt = Format(Val(nSaleIncusiveTaxAmt), "########0.00")

            datav(0) = asFrm.ListGrid.get_TextMatrix(rowno, 0)
            datav(1) = Format(nPurNRate, "########0.00")
            datav(2) = Format(nSaleIncusiveTaxAmt, "########0.00")
            ' Quantity is shown as billed followed by free in brackets, for example "10(2)".
            datav(3) = lBillledQty.ToString.Trim & "(" & lFreeQty.ToString.Trim & ")"

            'Margine Total1 :Inc Tax
            datav(4) = Format((lBillledQty + lFreeQty) * nPurNRate, "########0.00")
            ' Each row amount is rounded before it is added, so the totals match the sum of the
            ' displayed row values.
            nPur_Amt += Format((lBillledQty + lFreeQty) * nPurNRate, "########0.00")
            datav(5) = Format((lBillledQty + lFreeQty) * nSaleIncusiveTaxAmt, "########0.00")
            nTotal_Sale_Amt = Format(nTotal_Sale_Amt + (lBillledQty + lFreeQty) * nSaleIncusiveTaxAmt, "########0.00")
            datav(6) = Format(nSaleIncusiveTaxAmt * (lBillledQty + lFreeQty) - nPurNRate * (lBillledQty + lFreeQty), "########0.00")
            nTotalmargintaxAmount += Val(Format(nSaleIncusiveTaxAmt * (lBillledQty + lFreeQty) - nPurNRate * (lBillledQty + lFreeQty), "########0.00"))

            nMargin_Per = 0
            ' Example: stock rate 7 and quantity 12 give purchase 84, and a sale rate of 7.92
            ' gives sale 95.04 and margin 11.04. Style 0 yields 11.04 / 84 * 100 = 13.14%, and
            ' style 1 yields 11.04 * 100 / 95.04 = 11.62%. A zero base leaves the percent at 0.
            If MargineStyle = 0 Then
                '1. Margin % = ((Sale Amt - Pur Amt)/Pur Amt)*100 if Pur Amt > 0
                If nPurNRate * (lBillledQty + lFreeQty) * 100 > 0 Then
                    nMargin_Per = Format((nSaleIncusiveTaxAmt * (lBillledQty + lFreeQty) - nPurNRate * (lBillledQty + lFreeQty)) / (nPurNRate * (lBillledQty + lFreeQty)) * 100, "########0.00")
                End If
            Else
                ' datav(5) and datav(6) hold formatted strings and are converted back to numbers
                ' for this test and the division.
                If datav(5) > 0 Then
                    nMargin_Per = datav(6) * 100 / datav(5)
                End If
            End If

            datav(7) = Format(nMargin_Per, "########0.00")

            nTotal_Margin_amt = nTotal_Margin_amt + nMargin_Per

            ''Margine Total2 :Exclusive Tax
            '2. Margin Amt = Sale Amt-Pur Amt
            datav(8) = Format((lBillledQty + lFreeQty) * nExclusiveTaxNetRate, "########0.00")
            ' The running plain sale total is re-rounded to 2 decimals on each pass.
            nTotalSaleAmountExclusive = Format(nTotalSaleAmountExclusive + (lBillledQty + lFreeQty) * nExclusiveTaxNetRate, "########0.00")

            '-3-----Margin Amount 
            datav(9) = Format(nExclusiveTaxNetRate * (lBillledQty + lFreeQty) - nPurNRate * (lBillledQty + lFreeQty), "########0.00")
            nTotalmarginAmount += Val(Format(nExclusiveTaxNetRate * (lBillledQty + lFreeQty) - nPurNRate * (lBillledQty + lFreeQty), "########0.00"))

            nMargin_Per = 0
            ' Same percent rule as above, applied to the plain-column amounts in datav(8) and
            ' datav(9).
            If MargineStyle = 0 Then
                '1. Margin % = ((Sale Amt - Pur Amt)/Pur Amt)*100 if Pur Amt > 0
                If nPurNRate * (lBillledQty + lFreeQty) * 100 > 0 Then
                    nMargin_Per = Format((nExclusiveTaxNetRate * (lBillledQty + lFreeQty) - nPurNRate * (lBillledQty + lFreeQty)) / (nPurNRate * (lBillledQty + lFreeQty)) * 100, "########0.00")
                End If
            Else
                If datav(8) > 0 Then
                    nMargin_Per = datav(9) * 100 / datav(8)
                End If
            End If

            datav(10) = Format(nMargin_Per, "########0.00")
            nTotal_Margin_Per = nTotal_Margin_Per + nMargin_Per

            rowno = rowno + 1
        End While
        ' The totals row fills columns 4, 5, 6, 8, 9 and 10, and leaves column 7 blank.
        Dim datav1 As DataRow = TDt.NewRow
        TDt.Rows.Add(datav1)
        datav1(0) = "Total:"

        nPur_Amt = Format(nPur_Amt, "########0.00")
        nTotal_Sale_Amt = Format(nTotal_Sale_Amt, "########0.00")
        nTotalmargintaxAmount = Format(nTotalmargintaxAmount, "########0.00")
        datav1(4) = nPur_Amt
        datav1(5) = nTotal_Sale_Amt
        datav1(6) = nTotalmargintaxAmount

        datav1(8) = Format(nTotalSaleAmountExclusive, "########0.00")
        datav1(9) = Format(nTotalmarginAmount, "########0.00")

        If nPur_Amt <> 0 Then
            ' The total percent always divides the plain margin by the purchase total, whatever
            ' the style, and is left blank when the purchase total is 0.
            datav1(10) = Format(nTotalmarginAmount * 100 / nPur_Amt, "########0.00")
        End If

        ' Two empty rows are appended after the totals row.
        datav1 = TDt.NewRow
        TDt.Rows.Add(datav1)

        datav1 = TDt.NewRow
        TDt.Rows.Add(datav1)

        Dim TDgpf As New pmsFrmFormInformations
        ' Ampersands in the invoice number are doubled before being placed in the window title.
        TDgpf.Text = "Bill Margine Of Invoice No " & Replace(asFrm.Text5.Text, "&", "&&")
        Dim iflg As Int32 = 0
        ' With no rows, the table is rebuilt as a single message column, and iflg switches the
        ' width setup below to that one-column layout.
        If TDt.Rows.Count = 0 Then
            iflg = 1
            TDt.Columns.Clear()
            TDt.Columns.Add("Infroamtion", GetType(String))
            datav1 = TDt.NewRow
            TDt.Rows.Add(datav1)
            datav1(0) = "No Margine details found....."
        End If

        ' The grid is unbound and cleared before the new table is bound.
        TDgpf.DG.DataSource = Nothing
        TDgpf.DG.Rows.Clear()

        TDgpf.DG.DataSource = TDt
        ' Widths and right alignment assume the eleven-column layout built above.
        If iflg = 0 Then
            TDgpf.DG.Columns(0).Width = 125
            TDgpf.DG.Columns(1).Width = 90
            TDgpf.DG.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            TDgpf.DG.Columns(2).Width = 88
            TDgpf.DG.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            TDgpf.DG.Columns(3).Width = 70
            TDgpf.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            TDgpf.DG.Columns(4).Width = 80
            TDgpf.DG.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            TDgpf.DG.Columns(5).Width = 85
            TDgpf.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            TDgpf.DG.Columns(6).Width = 90
            TDgpf.DG.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            TDgpf.DG.Columns(7).Width = 80
            TDgpf.DG.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            TDgpf.DG.Columns(8).Width = 80
            TDgpf.DG.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            TDgpf.DG.Columns(9).Width = 80
            TDgpf.DG.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
            TDgpf.DG.Columns(10).Width = 80
            TDgpf.DG.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        Else
            TDgpf.DG.Columns(0).Width = 250
        End If
        TDgpf.Width = 976

        ' The report is modal with asFrm as owner, and the table is disposed only after the dialog
        ' closes.
        TDgpf.ShowDialog(asFrm)
        TDt.Dispose()
        TDgpf = Nothing
    End Sub

End Module
