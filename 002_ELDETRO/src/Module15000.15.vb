' Builds and shows a profit-margin report for a purchase bill held in a caller's flex grid.
' MarginOnBill_PUR reads each item row of frmpur.MSHFlexItemList by fixed column index. For each
' row it works out purchase and sale amounts over quantity plus free quantity and writes one row
' into a new pmsFrmFormInformations grid. A yellow total row follows, and the form is then shown
' modally. Sale rates including tax come from DM_RateWithTax, and amounts are rounded to two
' places by passing them through Format before they are stored or summed.
Imports pmsServices
Imports PmsGuidSource
Imports Newtonsoft.Json
Imports System.Net.Http
Imports PmsEssac
Imports PmsSettingNet4v2
Imports pmsCommonNet4v2
Imports PmsGstValidation
Imports PmsItem
Imports PmsPurchase
Imports pmsAccount
Imports PmsEssacNet4v2
Imports ICSharpCode.SharpZipLib.Tar
Imports ICSharpCode.SharpZipLib.GZip
Imports PmsSmEss
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6
Imports System.Security.Cryptography
Imports Pms_N4_Syncfusion
Imports PmsConversionNet4v2
Imports PmsOffice
Partial Module Module15000
    Public Sub MarginOnBill_PUR(ByVal frmpur As Object)
        ' frmpur is late-bound, so every grid member is resolved at run time; with On Error Resume
        ' Next any failing member access or conversion is skipped and the line simply has no
        ' effect.
        On Error Resume Next
        Dim PurRate As Object, A As Object
        Dim ItemCode As String = String.Empty, TaxType As String = String.Empty
        Dim TotalItems As Integer, RowNo As Integer, ItemNo As Integer
        Dim Rate As Double, MarginPer As Double, MargPer As Double, SchWt As Double, PrdDisc As Double, DiscRs As Double, PurTxPer As Double
        Dim DiscPer As Double, GrossAmt As Double, SchRs As Double, FreeQty As Double, Qty As Double, SellRate As Double
        Dim MargIC As Double, TotalRate As Double, TotalDisc As Double, Totalmargin As Double, Totalmargiman As Double, TotalAmt As Double
        Dim HsnCode As Decimal, TaxPer As Decimal, PurNetRate As Decimal, SaleRateTax As Decimal, NetAmount As Decimal, OrgPurRate As Decimal
        Dim CrDrAmt As Decimal, Margin As Decimal, NetMargin As Decimal
        Dim gsbr As New pmsFrmFormInformations
        pms.Mytable8.Index = "product1"

        ' Rows includes row 0, which the loop never reads, so a grid holding only that row passes
        ' the check below and produces just the total row.
        TotalItems = frmpur.MSHFlexItemList.Rows
        If TotalItems <= 0 Then MsgBox("First Prepair The Bill with at least one product.") : Exit Sub
        Dim cols2 As System.Windows.Forms.DataGridViewTextBoxColumn
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "Product Name"
        cols2.Width = 200
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "P.Net Rate"
        cols2.Width = 90
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "S.Net Rate"
        cols2.Width = 90
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "Qty+Free"
        cols2.Width = 100
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "Pur. Net Amt"
        cols2.Width = 135
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "Sale Amt Inc. Tax"
        cols2.Width = 125
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "Margin Amt.Inc.Tax"
        cols2.Width = 124
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "Margin Inc.Tax In %"
        cols2.Width = 100
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "Sale Amt."
        cols2.Width = 90
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "Margin Amt."
        cols2.Width = 90
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gsbr.DG.Columns.Add(cols2)
        cols2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        cols2.HeaderText = "Margin In %"
        cols2.Width = 90
        cols2.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        cols2.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        gsbr.DG.Columns.Add(cols2)
        ' Adds TotalItems rows: the loop fills TotalItems - 1 of them from source rows 1 onward,
        ' leaving the last one, at index RowNo after the loop, for the totals.
        gsbr.DG.Rows.Add(TotalItems)
        TotalAmt = 0
        Totalmargiman = 0
        Totalmargin = 0
        TotalDisc = 0
        MargIC = 0
        Dim I As Integer
        I = 1
        While I < TotalItems
            ' Column 16 is read twice: OrgPurRate feeds the plain sale margin in columns 9, and
            ' PurNetRate feeds the tax-inclusive columns 1 and 4 to 7.
            OrgPurRate = Val(frmpur.MSHFlexItemList.TextMatrix(I, 16))
            ItemNo = Val(frmpur.MSHFlexItemList.TextMatrix(I, 38))
            ItemCode = frmpur.MSHFlexItemList.TextMatrix(I, 1).Trim()
            HsnCode = frmpur.MSHFlexItemList.TextMatrix(I, 3).Trim()
            SellRate = Val(frmpur.MSHFlexItemList.TextMatrix(I, 14))
            TaxPer = Val(frmpur.MSHFlexItemList.TextMatrix(I, 2))
            TaxType = frmpur.MSHFlexItemList.TextMatrix(I, 12)
            PurNetRate = Val(frmpur.MSHFlexItemList.TextMatrix(I, 16))
            Qty = Val(frmpur.MSHFlexItemList.TextMatrix(I, 4))
            FreeQty = Val(frmpur.MSHFlexItemList.TextMatrix(I, 5))
            SchRs = Val(frmpur.MSHFlexItemList.TextMatrix(I, 20))
            Qty = Qty
            ' GrossAmt covers only the charged quantity; free quantity is left out here but
            ' included in every purchase amount below.
            GrossAmt = SellRate * Qty
            DiscPer = Val(frmpur.MSHFlexItemList.TextMatrix(I, 7))
            PurTxPer = Val(frmpur.MSHFlexItemList.TextMatrix(I, 32))
            ' The percentage discount applies after the scheme amount is taken off, e.g. GrossAmt
            ' 1000, SchRs 0 and DiscPer 5 give DiscRs 50.00; with no percentage the discount is 0.
            If DiscPer <> 0 Then
                DiscRs = Format(Val((GrossAmt - SchRs) * DiscPer / 100), "########0.00")
            Else
                PrdDisc = 0
                DiscRs = PrdDisc
            End If
            SchWt = 0
            SchWt = Val(frmpur.MSHFlexItemList.TextMatrix(I, 34))
            If TaxType.ToUpper().Contains("PGST") Then
                TaxType = TaxType.Replace("PGST", "GST")
            End If
            ' Rounded to two places and held as Decimal, this per-unit rate drives the sale and
            ' margin values in columns 2 and 5 to 7.
            SaleRateTax = Format(DM_RateWithTax(SellRate, TaxType, TaxPer), "########0.00")
            MarginPer = (GrossAmt + SchWt - DiscRs) / (Qty + FreeQty)
            Rate = MarginPer
            NetAmount = Format((SellRate * (Qty + FreeQty)) - DiscRs, "########0.00")
            Rate = Format(Val(Rate), "########0.00")

            gsbr.DG(0, RowNo).Value = frmpur.MSHFlexItemList.TextMatrix(I, 0)
            gsbr.DG(1, RowNo).Value = Format(PurNetRate, "########0.00") 'Rate 
            gsbr.DG(2, RowNo).Value = Format(Val(SaleRateTax), "########0.00") 'Sale Rate
            ' Shows charged and free quantity together, e.g. Qty 10 and FreeQty 2 display as "10 (
            ' 2 )".
            gsbr.DG(3, RowNo).Value = LTrim(RTrim(Qty)) & " ( " & LTrim(RTrim(FreeQty)) & " )"
            ' Purchase value covers charged plus free units, e.g. 12 units at PurNetRate 80 give
            ' 960.00; each rounded row value is added into TotalAmt for the total row.
            gsbr.DG(4, RowNo).Value = Format((Qty + FreeQty) * Val(PurNetRate), "########0.00")
            TotalAmt += Format((Qty + FreeQty) * Val(PurNetRate), "########0.00")
            gsbr.DG(5, RowNo).Value = Format((Qty + FreeQty) * SaleRateTax, "########0.00")
            Totalmargiman = Format(Totalmargiman + (Qty + FreeQty) * SaleRateTax, "########0.00")
            gsbr.DG(6, RowNo).Value = Format((SaleRateTax * (Qty + FreeQty)) - (Val(PurNetRate) * (Qty + FreeQty)), "########0.00")
            Totalmargin += Format((SaleRateTax * (Qty + FreeQty)) - (Val(PurNetRate) * (Qty + FreeQty)), "########0.00")
            ' Cleared first so that, if the division below fails on a zero purchase amount, On
            ' Error Resume Next leaves 0 here instead of the previous row's percentage.
            MargPer = 0
            ' Tax-inclusive margin as a share of purchase value, e.g. SaleRateTax 105 on 12 units
            ' gives 1260.00, margin 300.00, and 300 / 960 * 100 = 31.25.
            MargPer = Format((SaleRateTax * (Qty + FreeQty) - (Val(PurNetRate) * (Qty + FreeQty))) / (Val(PurNetRate) * (Qty + FreeQty)) * 100, "########0.00")
            gsbr.DG(7, RowNo).Value = Format(MargPer, "########0.00")
            MargIC = MargIC + MargPer
            MargIC += MargPer
            ' Columns 8 to 10 compare GrossAmt, which excludes free units, against purchase cost
            ' over all units, e.g. 1000 - 80 * 12 = 40 and 40 / 960 * 100 = 4.17.
            gsbr.DG(8, RowNo).Value = GrossAmt
            TotalRate = Format(TotalRate + (Qty + FreeQty) * PurRate, "########0.00")
            gsbr.DG(9, RowNo).Value = GrossAmt - OrgPurRate * (Qty + FreeQty)
            A = A + Val(Format(PurRate * (Qty + FreeQty) - OrgPurRate * (Qty + FreeQty), "########0.00"))
            gsbr.DG(10, RowNo).Value = ((GrossAmt - Val(gsbr.DG(4, RowNo).Value)) / Val(gsbr.DG(4, RowNo).Value)) * 100
            ' The raw percentage is written first and then replaced by its two-place form, read
            ' back from the same cell.
            gsbr.DG(10, RowNo).Value = Format(Val(gsbr.DG(10, RowNo).Value), "########0.00")
            MargPer = 0 : RowNo = RowNo + 1 : I = I + 1
        End While
        TotalAmt = Format(TotalAmt, "########0.00")
        Totalmargiman = Format(Totalmargiman, "########0.00")
        Totalmargin = Format(Totalmargin, "########0.00")
        CrDrAmt = Format(CrDrAmt, "########0.00")
        Margin = Format(Margin, "########0.00")
        NetMargin = Format(NetMargin, "########0.00")
        ' RowNo now points at the spare row added before the loop, so the totals land directly
        ' under the last item.
        gsbr.DG.Rows(RowNo).DefaultCellStyle.BackColor = Color.Yellow
        gsbr.DG(0, RowNo).Value = "Total:"
        gsbr.DG(4, RowNo).Value = (TotalAmt)
        gsbr.DG(5, RowNo).Value = (Totalmargiman)
        gsbr.DG(6, RowNo).Value = (Totalmargin)
        gsbr.DG(8, RowNo).Value = (TotalRate)
        gsbr.DG(9, RowNo).Value = (MargIC)
        gsbr.DG(10, RowNo).Value = Format((MargIC * 100 / TotalAmt), "########0.00")
        gsbr.Width = 1000
        gsbr.Text = "Bill Profit Margin."
        ' ShowDialog blocks until the user closes the report form.
        gsbr.ShowDialog()
    End Sub
End Module
