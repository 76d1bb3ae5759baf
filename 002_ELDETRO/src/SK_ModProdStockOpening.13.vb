Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Module SK_ModProdStockOpening

    ' Net rate of an opening batch, as STockNetRate works it out (P_X is the sale tax, always "0").
    Public Function Sk_GetProdStockOpNetRate(ByVal P_PRATE As Object, ByVal P_X As Object, ByVal P_DIS As Object, ByVal P_EXCISE As Object, ByVal P_Qty As Object, ByVal P_Pcs As Object, ByVal P_Scheme As Object, ByVal P_Pno As Object, ByVal P_Mrp As Object, ByVal P_Ptax As Object, Optional ByVal P_Pack1 As Object = Nothing, Optional ByVal P_Pack2 As Object = Nothing) As Double
        On Error Resume Next
        Dim rate As Double = Val(P_PRATE), dis As Double = Val(P_DIS), exc As Double = Val(P_EXCISE), mrp As Double = Val(P_Mrp)
        Dim qty As Integer = Val(P_Qty), pcs As Integer = Val(P_Pcs)
        Dim pno As Long = Val(P_Pno)
        Dim tax As String = Convert.ToString(P_X), sch As String = Convert.ToString(P_Scheme).Trim, ptax As String = Convert.ToString(P_Ptax).Trim
        Return STockNetRate(rate, tax, dis, exc, qty, pcs, sch, pno, mrp, ptax)
    End Function

    ' Net rate for the other project types: purchase rate with scheme, discount and purchase tax.
    Public Sub CalNetRateAlvalio(ByVal frm As Object)
        On Error Resume Next
        If frm.Check2.CheckState <> 0 Then Exit Sub
        Dim tax As String = frm.Text19.Text
        frm.Text16.Text = Format(Sk_GetProdStockOpNetRatePmsw(Val(frm.Text7.Text), Val(frm.Text5.Text), tax, Val(frm.Text9.Text), Val(frm.Text3.Text), Val(frm.Text4.Text), frm.Text8.Text, Val(frm.Text11.Text)), "########0.00")
    End Sub

    ' Scheme text such as 10+1: digits, "+", "." and the editing keys.
    Public Function KeyValidateScheme(ByRef Intkeyvalue As Short) As Short
        If InStr("0123456789.+" & vbBack & vbCr, Chr(Intkeyvalue)) = 0 Then Intkeyvalue = 0
        Return Intkeyvalue
    End Function

    ' Adds the opening quantity to the stock row of the product batch, creating the row when missing.
    Public Sub Sk_ModifyStockForProdStockOpening(ByRef rKFrm As Sk_FrmProdStockOpening)
        On Error Resume Next
        With rKFrm
            If .Text2.Text.Trim = "" Then Exit Sub
            Dim pno As Integer = Val(.Text11.Text), bt As String = .Text2.Text.Trim
            Dim qty As Double
            If asProjectType() = "PMSR" Then
                qty = Val(SK_GetProdStockOpeningQty(Val(.Text3.Text), Val(.Text4.Text), pno, Val(.Text23.Text), Val(.Text24.Text), 1))
            Else
                qty = Val(.Text3.Text) + Val(.Text4.Text)
            End If
            Dim exp As Object = DBNull.Value
            If IsDate(.MaskEdBox1.Text) Then exp = CDate(.MaskEdBox1.Text)
            Using cn As New OleDbConnection(ADOStrcnn)
                cn.Open()
                Dim cmd As New OleDbCommand("update stock set quantity = quantity + ? where pno1 = ? and batchno = ?", cn)
                cmd.Parameters.AddWithValue("?", qty)
                cmd.Parameters.AddWithValue("?", pno)
                cmd.Parameters.AddWithValue("?", bt)
                If cmd.ExecuteNonQuery() = 0 Then
                    cmd = New OleDbCommand("insert into stock (pno1, batchno, expdate, quantity, traderate, instrate, mrp, salerate, purchaserate, scheme, discount, excise, netrate, entdate) values (?,?,?,?,?,?,?,?,?,?,?,?,?,?)", cn)
                    For Each v As Object In New Object() {pno, bt, exp, qty, Val(.TxtTradeRate.Text), Val(.TxtInstRate.Text), Val(.Text5.Text), Val(.Text6.Text), Val(.Text7.Text), .Text8.Text.Trim, Val(.Text9.Text), Val(.Text10.Text), Val(.Text16.Text), Today}
                        cmd.Parameters.AddWithValue("?", v)
                    Next
                    cmd.ExecuteNonQuery()
                End If
            End Using
        End With
    End Sub

    ' PMSR: a batch already in stock brings its expiry and rates into the entry boxes.
    Public Sub Sk_GetOpStockProductBatchDetail(ByVal frm As Object)
        On Error Resume Next
        Using cn As New OleDbConnection(ADOStrcnn)
            cn.Open()
            Dim cmd As New OleDbCommand("select * from stock where pno1 = ? and batchno = ?", cn)
            cmd.Parameters.AddWithValue("?", Val(frm.Text11.Text))
            cmd.Parameters.AddWithValue("?", frm.Text2.Text.Trim)
            Using rd As OleDbDataReader = cmd.ExecuteReader()
                If Not rd.Read() Then Exit Sub
                If Not IsDBNull(rd("expdate")) Then frm.MaskEdBox1.Text = Format(CDate(rd("expdate")), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                frm.Text5.Text = Format(Val(rd("mrp").ToString), "########0.00")
                frm.Text6.Text = Format(Val(rd("salerate").ToString), "########0.00")
                frm.Text7.Text = Format(Val(rd("purchaserate").ToString), "########0.00")
                frm.TxtTradeRate.Text = Format(Val(rd("traderate").ToString), "########0.00")
                frm.TxtInstRate.Text = Format(Val(rd("instrate").ToString), "########0.00")
                frm.Text8.Text = rd("scheme").ToString.Trim
                frm.Text9.Text = Val(rd("discount").ToString).ToString
                frm.Text10.Text = Format(Val(rd("excise").ToString), "########0.00")
            End Using
        End Using
    End Sub

    ' Fills the grid from P_Sql: Cols(i) is the field shown in grid column i ("" leaves it blank).
    Private Sub RkFillStockOpGrid(ByVal frm As Object, ByVal P_Sql As String, ByVal Heads As String, ByVal Cols As String)
        On Error Resume Next
        Dim g As Object = frm.MSHFlexGrid1
        Dim h() As String = Split(Heads, ","), c() As String = Split(Cols, ",")
        g.Redraw = False
        g.Clear()
        g.FixedRows = 0
        g.Rows = 1
        g.Cols = c.Length
        For i As Integer = 0 To c.Length - 1
            g.set_TextMatrix(0, i, If(i <= h.GetUpperBound(0), h(i), ""))
            If c(i) = "" Then g.set_ColWidth(i, 0)
        Next
        Dim rs As New ADODB.Recordset
        rs.Open(P_Sql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        frm.PBar1.Maximum = Math.Max(1, rs.RecordCount)
        Dim r As Integer = 1
        Do While Not rs.EOF
            g.Rows = r + 1
            For i As Integer = 0 To c.Length - 1
                If c(i) <> "" Then
                    Dim v As Object = rs.Fields(c(i)).Value
                    If IsDBNull(v) Then
                        g.set_TextMatrix(r, i, "")
                    ElseIf TypeOf v Is Date Then
                        g.set_TextMatrix(r, i, Format(v, If(c(i).EndsWith("Expdate", StringComparison.OrdinalIgnoreCase) And Not UseDateInDMY, "MM/yyyy", "dd/MM/yyyy")))
                    ElseIf TypeOf v Is Double And i >= 6 And i <= 14 Then
                        g.set_TextMatrix(r, i, Format(v, "########0.00"))
                    Else
                        g.set_TextMatrix(r, i, v.ToString.Trim)
                    End If
                End If
            Next
            frm.PBar1.Value = Math.Min(r, frm.PBar1.Maximum)
            r += 1
            rs.MoveNext()
        Loop
        rs.Close()
        If g.Rows > 1 Then g.FixedRows = 1
        g.Redraw = True
    End Sub

    Private Const StockOpHeads As String = "Particulars,Batch No.,Exp. Date,Qty.,Free,Tab,MRP,Sale Rate,Trade Rate,Inst. Rate,Pur. Rate,Scheme,Disc.,Excise,Net Rate,P.No.,Godown,,Pur. Tax,Pack1,Pack2,,P.Rate W.Ex.,Group,Company,Rack,Supplier,Inv. No.,Inv. Date,Supp. Code,,Sale Tax,Tout Tax,Purchase Tax,Tin Tax"

    Private Function RkWhere(ByVal P_Crit As String) As String
        Return If(Convert.ToString(P_Crit).Trim = "", "", " Where " & P_Crit)
    End Function

    ' Opening batches entered in prodstockopening.
    Public Sub SK_PrepareProdStockOpeningForm(ByVal frm As Object, ByVal P_Crit As String)
        Dim q3 As String = If(asProjectType() = "PMSR", "prodstockopening.Quantitystrip", "prodstockopening.quantity")
        RkFillStockOpGrid(frm, "SELECT product.pname, prodstockopening.batchno, prodstockopening.Expdate, " & q3 & " As Q3, prodstockopening.quantityfree, prodstockopening.Quantitytab, prodstockopening.Mrp, prodstockopening.salerate, prodstockopening.traderate, prodstockopening.instrate, prodstockopening.Purchaserate, prodstockopening.scheme, prodstockopening.discount, prodstockopening.Excise, prodstockopening.Netrate, prodstockopening.pno1, prodstockopening.godownname, product.PURCHASETAX As PTax, product.pack1, product.pack2, prodstockopening.PRATEWEXCISE, product.groupname, Party.pname As Company, product.Rack, Party_1.pname As Supplier, prodstockopening.pinvno, prodstockopening.openingdate, prodstockopening.suppcode, prodstockopening.SALETAX, prodstockopening.ToutTax, prodstockopening.PURCHASETAX, prodstockopening.TinTax " &
            "FROM ((prodstockopening INNER JOIN product ON prodstockopening.pno1 = product.pno1) LEFT JOIN party ON product.company = party.pcode) LEFT JOIN party AS Party_1 ON prodstockopening.suppcode = Party_1.pcode" & RkWhere(P_Crit) & " Order By product.pname, prodstockopening.batchno",
            StockOpHeads, "pname,batchno,Expdate,Q3,quantityfree,Quantitytab,Mrp,salerate,traderate,instrate,Purchaserate,scheme,discount,Excise,Netrate,pno1,godownname,,PTax,pack1,pack2,,PRATEWEXCISE,groupname,Company,Rack,Supplier,pinvno,openingdate,suppcode,,SALETAX,ToutTax,PURCHASETAX,TinTax")
    End Sub

    ' Every product, with its opening batches when it has any.
    Public Sub rK_PrepareOnlyProductStockOpening(ByVal frm As Object, ByVal P_Crit As String)
        Dim q3 As String = If(asProjectType() = "PMSR", "prodstockopening.Quantitystrip", "prodstockopening.quantity")
        RkFillStockOpGrid(frm, "SELECT product.pname, prodstockopening.batchno, prodstockopening.Expdate, " & q3 & " As Q3, prodstockopening.quantityfree, prodstockopening.Quantitytab, prodstockopening.Mrp, prodstockopening.salerate, prodstockopening.traderate, prodstockopening.instrate, prodstockopening.Purchaserate, prodstockopening.scheme, prodstockopening.discount, prodstockopening.Excise, prodstockopening.Netrate, Product.Pno1 As PNo, prodstockopening.godownname, product.PURCHASETAX As PTax, product.pack1, product.pack2, prodstockopening.PRATEWEXCISE, product.groupname, Party.pname As Company, product.Rack, Party_1.pname As Supplier, prodstockopening.pinvno, prodstockopening.openingdate, prodstockopening.suppcode, prodstockopening.SALETAX, prodstockopening.ToutTax, prodstockopening.PURCHASETAX, prodstockopening.TinTax " &
            "FROM ((product LEFT JOIN prodstockopening ON product.pno1 = prodstockopening.pno1) LEFT JOIN party ON product.company = party.pcode) LEFT JOIN party AS Party_1 ON prodstockopening.suppcode = Party_1.pcode" & RkWhere(P_Crit) & " Order By product.pname, prodstockopening.batchno",
            StockOpHeads, "pname,batchno,Expdate,Q3,quantityfree,Quantitytab,Mrp,salerate,traderate,instrate,Purchaserate,scheme,discount,Excise,Netrate,PNo,godownname,,PTax,pack1,pack2,,PRATEWEXCISE,groupname,Company,Rack,Supplier,pinvno,openingdate,suppcode,,SALETAX,ToutTax,PURCHASETAX,TinTax")
    End Sub

    ' Every stock batch of every product (only the taxes are edited in this mode).
    Public Sub rK_PrepareAllStockOpening(ByVal frm As Object, ByVal P_Crit As String)
        RkFillStockOpGrid(frm, "SELECT product.pname, stock.batchno, stock.Expdate, stock.quantity, stock.quantityfree, stock.Quantitytab, stock.mrp, stock.salerate, stock.traderate, stock.instrate, stock.purchaserate, stock.scheme, stock.discount, stock.excise, stock.netrate, stock.pno1, product.PURCHASETAX As PTax, product.pack1, product.pack2, stock.PRateWExcise, product.groupname, Party.pname As Company, product.Rack, stock.SALETAX, stock.TOUTTAX, stock.purchasetax, stock.TinTax, product.pno " &
            "FROM (stock INNER JOIN product ON stock.pno1 = product.pno1) LEFT JOIN party ON product.company = party.pcode" & RkWhere(P_Crit) & " Order By product.pname, stock.batchno",
            StockOpHeads & ",Code", "pname,batchno,Expdate,quantity,quantityfree,Quantitytab,mrp,salerate,traderate,instrate,purchaserate,scheme,discount,excise,netrate,pno1,,,PTax,pack1,pack2,,PRateWExcise,groupname,Company,Rack,,,,,,SALETAX,TOUTTAX,purchasetax,TinTax,pno")
    End Sub

    ' Product master fields of every product, for editing in the grid.
    Public Sub Rk_PrepareProductModificationForm(ByVal frm As Object, ByVal P_Crit As String)
        RkFillStockOpGrid(frm, "SELECT product.pname, product.pno, product.pack1, product.pack2, party.pname As Company, product.mfg, product.Rack, product.Minimum, product.Maximum, product.PURCHASETAX, product.SALETAX, product.groupname, unit.Unitname, product.pno1, product.noofcase, product.packing, product.dpack, product.ProdPack, product.producttype, product.TinTax, product.TINTAXRETAIL, product.ToutTax, product.TOUTTAXRETAIL, product.PURTAXRETAIL, product.SaleTaxRetail, product.gstProdCategory, ProdLevel4.Sname " &
            "FROM ((product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN ProdLevel4 ON product.Level4no = ProdLevel4.Sno" & RkWhere(P_Crit) & " Order By product.pname",
            "Particulars,Code,Pack1,Pack2,Company,Mfg.,Rack,Minimum,Maximum,Pur. Tax,Sale Tax,Group,Unit,P.No.,,,No. Of Case,Packing,D.Pack,,Prod. Pack,Prod. Type,Tin Tax,Tin Tax Retail,Tout Tax,Tout Tax Retail,Pur. Tax Retail,Sale Tax Retail,GST Category,,,Level4",
            "pname,pno,pack1,pack2,Company,mfg,Rack,Minimum,Maximum,PURCHASETAX,SALETAX,groupname,Unitname,pno1,,,noofcase,packing,dpack,,ProdPack,producttype,TinTax,TINTAXRETAIL,ToutTax,TOUTTAXRETAIL,PURTAXRETAIL,SaleTaxRetail,gstProdCategory,,,Sname")
    End Sub

End Module
