Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Module pmsModSale

    ''' <summary>
    ''' How a reserved invoice number is handed back (usewindowid of pmsRejectSale1 /
    ''' DM_RejectSale): 1 for a number reserved for a new entry of this window.
    ''' </summary>
    Public Enum FormOrder
        pmssmdjAddNew = 1
    End Enum

    ''' <summary>
    ''' Bill total of the quick sale: cash discount (on TxtCashDison at TxtCashDisper, when a rate
    ''' is given), then gross = total + tax - product discount - cash discount + other adjustment,
    ''' rounded to the rupee with the difference in TxtRoundedoff.
    ''' </summary>
    Public Sub Sk_GetSaleBillGrossTOtal(ByVal frm As Object)
        On Error Resume Next
        With frm
            If Val(.TxtCashDisper.Text) > 0 Then .TxtCashDis.Text = Format(Val(.TxtCashDison.Text) * Val(.TxtCashDisper.Text) / 100, "########0.00")
            Dim gross As Double = Val(.TxtTot.Text) + Val(.TxtProdTax.Text) - Val(.TxtProdDis.Text) - Val(.TxtCashDis.Text) + Val(.TxtOtherAdj.Text)
            .TxtRoundedoff.Text = Format(Math.Round(gross) - gross, "########0.00")
            .TxtGross.Text = Format(Math.Round(gross), "########0.00")
        End With
    End Sub

    ''' <summary>
    ''' Totals of the quick-sale lines in the data grid (amount 13, discount 14, tax 15), then the
    ''' bill total.
    ''' </summary>
    Public Sub Sk_GetSaleBillGrossForGrid(ByVal frm As Object)
        On Error Resume Next
        Dim tot As Double, dis As Double, tax As Double, items As Integer
        For Each r As DataGridViewRow In frm.dg.Rows
            If Convert.ToString(r.Cells(0).Value).Trim <> "" Then
                items += 1
                tot += Val(r.Cells(13).Value)
                dis += Val(r.Cells(14).Value)
                tax += Val(r.Cells(15).Value)
            End If
        Next
        frm.LblIItems.Text = items
        frm.TxtTot.Text = Format(tot, "########0.00")
        frm.TxtProdDis.Text = Format(dis, "########0.00")
        frm.TxtProdTax.Text = Format(tax, "########0.00")
        Sk_GetSaleBillGrossTOtal(frm)
    End Sub

    ''' <summary>
    ''' Totals of the quick-sale lines in the flex grid (product 1, amount 14, discount 15, tax
    ''' 16, as Sk_GetSaleSno fills them), then the bill total.
    ''' </summary>
    Public Sub Sk_GetSaleBillGross(ByVal frm As Object)
        On Error Resume Next
        Dim tot As Double, dis As Double, tax As Double, items As Integer
        For r As Integer = 1 To frm.MSHFlexGrid1.Rows - 1
            If Trim(frm.MSHFlexGrid1.TextMatrix(r, 1)) <> "" Then
                items += 1
                tot += Val(frm.MSHFlexGrid1.TextMatrix(r, 14))
                dis += Val(frm.MSHFlexGrid1.TextMatrix(r, 15))
                tax += Val(frm.MSHFlexGrid1.TextMatrix(r, 16))
            End If
        Next
        frm.LblIItems.Text = items
        frm.TxtTot.Text = Format(tot, "########0.00")
        frm.TxtProdDis.Text = Format(dis, "########0.00")
        frm.TxtProdTax.Text = Format(tax, "########0.00")
        Sk_GetSaleBillGrossTOtal(frm)
    End Sub

    ''' <summary>
    ''' When an invoice list pick replaced a number that was reserved for a new entry (the button
    ''' still read "&amp;Accept"), that number is handed back for this window.
    ''' </summary>
    Public Sub asRejectSaleForm(ByVal P_Mode As String, ByVal P_PrevNo As String, ByVal P_WindowID As String)
        On Error Resume Next
        If P_Mode <> "&Accept" Or Trim(P_PrevNo) = "" Then Exit Sub
        pmsessgbSaleR.JK_RejectSale(Trim(P_PrevNo), "", P_WindowID, 1, "")
    End Sub

    ''' <summary>
    ''' On closing the quick sale: the number still held in TextBox1 (reserved before the one in
    ''' Txtno) is handed back as well.
    ''' </summary>
    Public Sub asRejectSaleForm(ByVal frm As Object)
        On Error Resume Next
        If Trim(frm.TextBox1.Text) = "" Then Exit Sub
        pmsessgbSaleR.DM_RejectSale(frm.TextBox1.Text, frm.txtSeriesName.Text, frm.Handle.ToInt32, FormOrder.pmssmdjAddNew, frm.Txtno.Text.Trim)
    End Sub

    ''' <summary>
    ''' 1 when the invoice number belongs to the sale bill series (it starts with the series
    ''' name and the series exists), else 0.
    ''' </summary>
    Public Function asValidateBillSeries(ByVal P_Series As String, ByVal P_InvNo As String) As Integer
        On Error Resume Next
        If Trim(P_Series) = "" Or Not Trim(P_InvNo).StartsWith(Trim(P_Series), StringComparison.OrdinalIgnoreCase) Then Return 0
        Dim cmd As New OleDbCommand("select count(*) from billseries where billtype='SALE' and seriesname = ?", G_OleCon)
        cmd.Parameters.AddWithValue("seriesname", Trim(P_Series))
        Return If(Val(cmd.ExecuteScalar()) > 0, 1, 0)
    End Function

    ''' <summary>
    ''' ByRef form of Sk_BillAdjustmentDetail_Sql for the print: the bills the invoice was
    ''' adjusted against come back in the passed strings.
    ''' </summary>
    Public Sub Sk_BillAdjustmentDetail_NET(ByVal P_BillNo As String, ByVal P_Type As Long, ByVal P_Con As Object, ByRef P_AdjNo As String, ByRef P_AdjDate As String, ByRef P_AdjGross As String, ByRef P_AdjAmt As String, ByRef P_AdjBalance As String, Optional ByRef P_AdjInvno As String = "", Optional ByRef P_AdjInvdate As String = "")
        Dim d As Collections.Specialized.ListDictionary = Sk_BillAdjustmentDetail_Sql(P_BillNo, P_Type, P_Con, P_AdjNo, P_AdjDate, P_AdjGross, P_AdjAmt, P_AdjBalance, P_AdjInvno, P_AdjInvdate)
        If d Is Nothing Then Exit Sub
        P_AdjNo = d("P_AdjNo") : P_AdjDate = d("P_AdjDate") : P_AdjGross = d("P_AdjGross")
        P_AdjAmt = d("P_AdjAmt") : P_AdjBalance = d("P_AdjBalance")
        P_AdjInvno = d("P_AdjInvno") : P_AdjInvdate = d("P_AdjInvdate")
    End Sub

    ''' <summary>
    ''' Text for a DataTable.Select filter literal: quotes are doubled.
    ''' </summary>
    Public Function pmsDataTableFilterValue(ByVal P_Value As Object) As String
        Return Convert.ToString(P_Value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' When a sale is deleted, the payments taken against it (adjustvalue type 15, money paid,
    ''' with the invoice as tono) go with it: the links are removed, and a money receipt left with
    ''' no other adjustment is deleted with its detail.
    ''' </summary>
    Public Sub asSaleDeleteMoney(ByVal FRM As Object)
        On Error Resume Next
        Dim invno As String = Trim(FRM.TxtNo.Text)
        If invno = "" Then Exit Sub
        Dim cmd As New OleDbCommand("select fromno from adjustvalue where tono = ? and type = 15", G_OleCon)
        cmd.Parameters.AddWithValue("tono", invno)
        Dim receipts As New List(Of String)
        Using rd As OleDbDataReader = cmd.ExecuteReader()
            While rd.Read()
                receipts.Add(Convert.ToString(rd(0)))
            End While
        End Using
        cmd = New OleDbCommand("delete from adjustvalue where tono = ? and type = 15", G_OleCon)
        cmd.Parameters.AddWithValue("tono", invno)
        cmd.ExecuteNonQuery()
        For Each mno As String In receipts
            cmd = New OleDbCommand("select count(*) from adjustvalue where fromno = ?", G_OleCon)
            cmd.Parameters.AddWithValue("fromno", mno)
            If Val(cmd.ExecuteScalar()) = 0 Then
                For Each sql As String In {"delete from moneydetail where mno = ?", "delete from [money] where mno = ?"}
                    cmd = New OleDbCommand(sql, G_OleCon)
                    cmd.Parameters.AddWithValue("mno", mno)
                    cmd.ExecuteNonQuery()
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' The next free invoice number of the series for the bill date goes into Txtno; the number
    ''' held before (TextBox1) is the one handed back.
    ''' </summary>
    Public Sub dmPrepareSaleinvNo(ByVal frm As Object)
        On Error Resume Next
        Dim d As String = If(IsDate(frm.Mskdate.Text), frm.Mskdate.Text, Format(Today, "dd/MM/yyyy"))
        pmsessgbSaleR.JK_NewMultiSeriesNo_SeriesSALE(frm.Txtno, frm.txtSeriesName.Text, d, frm.TextBox1.Text, 0, frm.Handle.ToInt32, True)
    End Sub

    ''' <summary>
    ''' Empties the quick sale for a new bill: number, party, lines and totals, with the buttons
    ''' back in Accept mode.
    ''' </summary>
    Public Sub asRejectSaleFormGrid(ByVal frm As Object)
        On Error Resume Next
        With frm
            .Txtno.Text = ""
            .TxtPcode.Text = "" : .TxtPname.Text = "" : .TxtThrough.Text = "" : .TxtChallanno.Text = ""
            .LblIItems.Text = 0 : .TxtTot.Text = "" : .TxtProdTax.Text = "" : .TxtProdDis.Text = ""
            .TxtCashDison.Text = "" : .TxtCashDisper.Text = "" : .TxtCashDis.Text = "" : .TxtOtherAdj.Text = ""
            .TxtRoundedoff.Text = "" : .TxtGross.Text = "" : .TxtRemarks.Text = ""
            .textbox3.text = "" : .txtcity.text = "" : .txtmobileno.text = ""
            .MskChallandate.Mask = "" : .MskChallandate.Text = "" : .MskChallandate.Mask = "##/##/####"
            .txtSaleManCode.Text = "0" : .txtSalesManName.Text = ""
            .dg.DataSource = Nothing
            .dg.Rows.Clear()
            .BtnAccept.Text = "&Accept"
            .BtnDelete.Enabled = False
            .timer1.Enabled = True
        End With
    End Sub

    ''' <summary>
    ''' Loads the bill numbered in Txtno into the data grid and the header boxes (the same
    ''' reading Sk_GetSaleSnoGridDelete does for a number typed in Accept mode).
    ''' </summary>
    Public Sub Sk_GetSaleSnoGrid(ByVal FRM As Object)
        Sk_GetSaleSnoGridDelete(FRM)
    End Sub

    ''' <summary>
    ''' Opening state of the quick sale: today's date, cash bill, Accept mode, the flex grid laid
    ''' out and the first free invoice number.
    ''' </summary>
    Public Sub Sk_PrepareSaleForm(ByVal frm As Object)
        On Error Resume Next
        frm.Mskdate.Text = Format(Today, "dd/MM/yyyy")
        If frm.cmbInvoiceType.Items.Count > 0 Then frm.cmbInvoiceType.SelectedIndex = 0
        frm.BtnAccept.Text = "&Accept"
        frm.BtnDelete.Enabled = False
        Sk_ResizeSaleDetailgrid(frm)
        dmPrepareSaleinvNo(frm)
    End Sub

    ''' <summary>
    ''' Saves the quick sale from the data grid (Accept or Modify): the lines saved before go back
    ''' into stock and are replaced; the header takes the boxes as Sk_GetSaleSnoGridDelete reads
    ''' them back, the lines the grid cells (0 product, 1 batch, 3 expiry, 4 mrp, 5 org. rate, 6
    ''' rate, 7 qty, 8 free, 9 disc.%, 11 tax %, 12 godown, 13 amount, 14 disc., 15 tax, 16 net
    ''' rate, 17 net amount, 18 product code, 19 position), and their quantity leaves stock.
    ''' P_Print 1 prints the bill; then the form is cleared for the next number.
    ''' </summary>
    Public Sub Sk_AcceptSaleSnoFromGrid(ByVal FRM As Object, ByVal P_Print As Integer)
        On Error Resume Next
        Dim invno As String = Trim(FRM.Txtno.Text)
        If invno = "" Then MsgBox("Please Enter Invoice No.") : FRM.Txtno.Focus() : Exit Sub
        If Val(FRM.TxtPcode.Text) = 0 Then MsgBox("Please Select Party") : FRM.TxtPname.Focus() : Exit Sub
        Dim lines As New List(Of DataGridViewRow)
        For Each r As DataGridViewRow In FRM.dg.Rows
            If Convert.ToString(r.Cells(0).Value).Trim <> "" And Val(r.Cells(18).Value) > 0 Then lines.Add(r)
        Next
        If lines.Count = 0 Then MsgBox("Please Enter Product Name") : Exit Sub

        Dim cmd As New OleDbCommand("select pno1, batchno, quantity, freequantity, repqty, mrp, rate, orgrate, godownname from saledetail where invno = ?", G_OleCon)
        cmd.Parameters.AddWithValue("invno", invno)
        Dim old As New DataTable
        old.Load(cmd.ExecuteReader())
        For Each o As DataRow In old.Rows
            SaleStockChange(Val(o("pno1") & ""), Convert.ToString(o("batchno")), Val(o("mrp") & ""), Val(o("orgrate") & ""), Val(o("rate") & ""), Val(o("quantity") & "") + Val(o("freequantity") & ""), Val(o("repqty") & ""), Convert.ToString(o("godownname")))
        Next
        cmd = New OleDbCommand("delete from saledetail where invno = ?", G_OleCon)
        cmd.Parameters.AddWithValue("invno", invno)
        cmd.ExecuteNonQuery()

        Dim da As New OleDbDataAdapter(New OleDbCommand("select * from sale where invno = ?", G_OleCon))
        da.SelectCommand.Parameters.AddWithValue("invno", invno)
        Dim cb As New OleDbCommandBuilder(da)
        Dim dt As New DataTable
        da.Fill(dt)
        If dt.Rows.Count = 0 Then dt.Rows.Add()
        Dim h As DataRow = dt.Rows(0)
        SetSaleField(h, "invno", invno)
        SetSaleField(h, "invdate", If(IsDate(FRM.Mskdate.Text), CDate(FRM.Mskdate.Text), Today))
        SetSaleField(h, "invtime", If(IsDate(FRM.txtTime.Text), CDate(FRM.txtTime.Text), Now))
        SetSaleField(h, "seriesname", Trim(FRM.txtSeriesName.Text))
        SetSaleField(h, "pcode", Val(FRM.TxtPcode.Text))
        SetSaleField(h, "mobileno", FRM.txtMobileNo.Text)
        SetSaleField(h, "address1", FRM.textbox3.Text)
        SetSaleField(h, "address2", FRM.txtCity.Text)
        SetSaleField(h, "transport", FRM.TxtThrough.Text)
        SetSaleField(h, "challanno", FRM.TxtChallanno.Text)
        SetSaleField(h, "challandate", If(IsDate(FRM.MskChallandate.Text), CDate(FRM.MskChallandate.Text), DBNull.Value))
        SetSaleField(h, "noitem", lines.Count)
        SetSaleField(h, "total", Val(FRM.TxtTot.Text))
        SetSaleField(h, "prodwisetax", Val(FRM.TxtProdTax.Text))
        SetSaleField(h, "prodwisediscount", Val(FRM.TxtProdDis.Text))
        SetSaleField(h, "cashdiscounton", Val(FRM.TxtCashDison.Text))
        SetSaleField(h, "cashdiscountper", Val(FRM.TxtCashDisper.Text))
        SetSaleField(h, "cashdiscount", Val(FRM.TxtCashDis.Text))
        SetSaleField(h, "otheradj", Val(FRM.TxtOtherAdj.Text))
        SetSaleField(h, "roundedoff", Val(FRM.TxtRoundedoff.Text))
        SetSaleField(h, "gross", Val(FRM.TxtGross.Text))
        SetSaleField(h, "remarks", FRM.TxtRemarks.Text)
        SetSaleField(h, "invoicetype", If(FRM.cmbInvoiceType.SelectedIndex = 1, 2, 1))
        SetSaleField(h, "salespersonno", Val(FRM.txtSaleManCode.Text))
        da.Update(dt)

        Dim dda As New OleDbDataAdapter(New OleDbCommand("select * from saledetail where invno = ?", G_OleCon))
        dda.SelectCommand.Parameters.AddWithValue("invno", invno)
        Dim dcb As New OleDbCommandBuilder(dda)
        Dim ddt As New DataTable
        dda.Fill(ddt)
        Dim pos As Integer = 0
        For Each r As DataGridViewRow In lines
            pos += 1
            Dim d As DataRow = ddt.NewRow()
            SetSaleField(d, "invno", invno)
            SetSaleField(d, "productname", Convert.ToString(r.Cells(0).Value))
            SetSaleField(d, "batchno", Convert.ToString(r.Cells(1).Value))
            SetSaleField(d, "expdate", If(IsDate(r.Cells(3).Value), CDate(r.Cells(3).Value), DBNull.Value))
            SetSaleField(d, "mrp", Val(r.Cells(4).Value))
            SetSaleField(d, "orgrate", Val(r.Cells(5).Value))
            SetSaleField(d, "rate", Val(r.Cells(6).Value))
            SetSaleField(d, "quantity", Val(r.Cells(7).Value))
            SetSaleField(d, "freequantity", Val(r.Cells(8).Value))
            SetSaleField(d, "discountper", Val(r.Cells(9).Value))
            SetSaleField(d, "discount", Val(r.Cells(14).Value))
            SetSaleField(d, "taxper", Val(r.Cells(11).Value))
            SetSaleField(d, "godownname", Convert.ToString(r.Cells(12).Value))
            SetSaleField(d, "amount", Val(r.Cells(13).Value))
            SetSaleField(d, "tax", Val(r.Cells(15).Value))
            SetSaleField(d, "netrate", Val(r.Cells(16).Value))
            SetSaleField(d, "netamount", Val(r.Cells(17).Value))
            SetSaleField(d, "pno1", Val(r.Cells(18).Value))
            SetSaleField(d, "productpos", If(Val(r.Cells(19).Value) > 0, Val(r.Cells(19).Value), pos))
            ddt.Rows.Add(d)
            SaleStockChange(Val(r.Cells(18).Value), Convert.ToString(r.Cells(1).Value), Val(r.Cells(4).Value), Val(r.Cells(5).Value), Val(r.Cells(6).Value), -(Val(r.Cells(7).Value) + Val(r.Cells(8).Value)), 0, Convert.ToString(r.Cells(12).Value))
        Next
        dda.Update(ddt)

        WriteUserlog(IIf(FRM.BtnAccept.Text = "&Accept", "Quick Sale Entry", "Quick Sale Edit"), invno, "SALE", Val(FRM.TxtGross.Text), Val(FRM.TxtProdTax.Text), Val(FRM.TxtProdDis.Text), "", "", Nothing, IIf(FRM.BtnAccept.Text = "&Accept", 1, 2), 0)
        If P_Print = 1 Then PrintDialogPrint_QuickPrint("DISTRIBUTION", invno, "DISTRIBUTION", 1)
        FRM.TextBox1.Text = ""
        asRejectSaleFormGrid(FRM)
        dmPrepareSaleinvNo(FRM)
    End Sub

    Private Sub SetSaleField(ByVal r As DataRow, ByVal name As String, ByVal value As Object)
        If r.Table.Columns.Contains(name) Then r(name) = value
    End Sub

    ''' <summary>
    ''' Adds qty (and, in the godown, qty plus replacement) to the stock of a batch.
    ''' </summary>
    Private Sub SaleStockChange(ByVal pno1 As Long, ByVal batch As String, ByVal mrp As Double, ByVal orgrate As Double, ByVal rate As Double, ByVal qty As Double, ByVal rpl As Double, ByVal godown As String)
        On Error Resume Next
        Sk_AddtoStock_Sql(pno1, batch, mrp, orgrate, rate, qty, "", "", "", 0, 0)
        If Trim(godown) <> "" Then
            Dim cmd As New OleDbCommand("update stockgodown set quantity = quantity + ? where pno1 = ? and batchno = ? and godownname = ?", G_OleCon)
            cmd.Parameters.AddWithValue("qty", qty + If(qty < 0, -rpl, rpl))
            cmd.Parameters.AddWithValue("pno1", pno1)
            cmd.Parameters.AddWithValue("batchno", Trim(batch))
            cmd.Parameters.AddWithValue("godownname", Trim(godown))
            cmd.ExecuteNonQuery()
        End If
    End Sub

    ''' <summary>
    ''' A finished line of the quick sale is saved at once, as asAcceptItemsOnOK does for the flex
    ''' grid: the line saved before at the same position goes back into stock and is replaced by
    ''' this one, whose quantity leaves stock.
    ''' </summary>
    Public Sub asAcceptItemsOnOKGrid(ByVal FRM As Object, ByVal RowIndex As String)
        On Error Resume Next
        Dim invno As String = Trim(FRM.Txtno.Text)
        Dim r As DataGridViewRow = FRM.dg.Rows(CInt(Val(RowIndex)))
        If invno = "" Or Val(r.Cells(18).Value) = 0 Then Exit Sub
        Dim pos As Integer = CInt(Val(r.Cells(19).Value))
        Dim cmd As New OleDbCommand("select pno1, batchno, quantity, freequantity, repqty, mrp, rate, orgrate, godownname from saledetail where invno = ? and productpos = ?", G_OleCon)
        cmd.Parameters.AddWithValue("invno", invno)
        cmd.Parameters.AddWithValue("productpos", pos)
        Dim old As New DataTable
        old.Load(cmd.ExecuteReader())
        For Each o As DataRow In old.Rows
            SaleStockChange(Val(o("pno1") & ""), Convert.ToString(o("batchno")), Val(o("mrp") & ""), Val(o("orgrate") & ""), Val(o("rate") & ""), Val(o("quantity") & "") + Val(o("freequantity") & ""), Val(o("repqty") & ""), Convert.ToString(o("godownname")))
        Next
        cmd = New OleDbCommand("delete from saledetail where invno = ? and productpos = ?", G_OleCon)
        cmd.Parameters.AddWithValue("invno", invno)
        cmd.Parameters.AddWithValue("productpos", pos)
        cmd.ExecuteNonQuery()
        cmd = New OleDbCommand("insert into saledetail (invno, pno1, batchno, quantity, freequantity, mrp, rate, orgrate, discountper, discount, amount, tax, netrate, netamount, taxper, expdate, godownname, cashdis, productpos) values (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, 0, ?)", G_OleCon)
        With cmd.Parameters
            .AddWithValue("invno", invno)
            .AddWithValue("pno1", Val(r.Cells(18).Value))
            .AddWithValue("batchno", Convert.ToString(r.Cells(1).Value).Trim)
            .AddWithValue("quantity", Val(r.Cells(7).Value))
            .AddWithValue("freequantity", Val(r.Cells(8).Value))
            .AddWithValue("mrp", Val(r.Cells(4).Value))
            .AddWithValue("rate", Val(r.Cells(6).Value))
            .AddWithValue("orgrate", Val(r.Cells(5).Value))
            .AddWithValue("discountper", Val(r.Cells(9).Value))
            .AddWithValue("discount", Val(r.Cells(14).Value))
            .AddWithValue("amount", Val(r.Cells(13).Value))
            .AddWithValue("tax", Val(r.Cells(15).Value))
            .AddWithValue("netrate", Val(r.Cells(16).Value))
            .AddWithValue("netamount", Val(r.Cells(17).Value))
            .AddWithValue("taxper", Val(r.Cells(11).Value))
            .AddWithValue("expdate", If(IsDate(r.Cells(3).Value), CDate(r.Cells(3).Value), DBNull.Value))
            .AddWithValue("godownname", Convert.ToString(r.Cells(12).Value).Trim)
            .AddWithValue("productpos", pos)
        End With
        cmd.ExecuteNonQuery()
        SaleStockChange(Val(r.Cells(18).Value), Convert.ToString(r.Cells(1).Value), Val(r.Cells(4).Value), Val(r.Cells(5).Value), Val(r.Cells(6).Value), -(Val(r.Cells(7).Value) + Val(r.Cells(8).Value)), 0, Convert.ToString(r.Cells(12).Value))
    End Sub
End Module
