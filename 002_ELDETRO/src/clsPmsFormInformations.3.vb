' Two product look-up popups that query the company's Access data through OleDb and show the
' result in the DG grid of a pmsFrmFormInformations form. PreviousSaleDetails_CTRL_D_Product_Sale
' reads the product number from the calling form's TextPrd and builds a union of sale,
' transfer-out and, optionally, pack lines. It runs that query on the current connection and then
' on another company database file under WArea, and shows the rows newest first with a total line.
' BestSupplier_CTRL_B takes product names from TextPrd and the MSHFlexItemList grid and selects
' purchase and transfer-in rows that reach the highest MRP-minus-net-rate margin, keeping one row
' per product. Both methods take the calling form as Object, so its controls are reached by late
' binding and must exist under those names.
Partial Public Class clsPmsFormInformations
    ''' <summary>
    ''' ForTout = 1 limits the history to transfer-out (and pack) lines. isShowAll = 1 merges rows
    ''' from another company file into the current ones. isclick = True refreshes an already open
    ''' popup instead of showing it modally.
    ''' </summary>
    Public Sub PreviousSaleDetails_CTRL_D_Product_Sale(ByVal asFrm As Object, Optional ByVal ForTout As Integer = 0, Optional ByVal isShowAll As Short = 0, Optional ByVal isclick As Boolean = False)
        Try
            Dim DtInv As Object, DtInvA As Object
            Dim sTmp_Prd As String = String.Empty
            sTmp_Prd = asFrm.TextPrd.Text
            ' The product name must be filled in, but the lookup itself uses the number stored in
            ' AccessibleDescription, so both must be set together by the caller.
            If sTmp_Prd = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            End If
            ' Val returns 0 for a missing or non-numeric description, which gives a query that
            ' matches only rows whose pno1 is 0.
            Dim lNewPno As Integer = Val(asFrm.TextPrd.AccessibleDescription)
            Dim strText As String = String.Empty
            Dim cmd As New OleDb.OleDbDataAdapter
            Dim lShowPacking As Integer
            ' The filter already demands fieldvalue1 = 1, so lShowPacking ends up as 1 when the
            ' parameter row exists and keeps its default 0 otherwise.
            Dim drShowPacking() As DataRow = GetParameter2DataTable("fieldname1='SHOWPACKINSALECTRLD' and fieldvalue1=1", False, 0, False)
            If drShowPacking.Length > 0 Then
                lShowPacking = drShowPacking(0).Item("fieldvalue1").ToString()
            End If
            ' ForTout = 1 queries transfer-out only, or transfer-out plus pack when packing is
            ' shown. Any other value adds sale lines in front of the same parts. Every branch
            ' keeps the same ten columns in the same order, so the UNION ALL parts line up and
            ' rows from different files can later be copied by ItemArray.
            If ForTout = 1 Then
                If lShowPacking = 0 Then
                    ' Inv No shows numberd when it is positive, otherwise the prefixed invoice
                    ' number. For example, numberd 25 gives "25", and numberd 0 with invno "A7"
                    ' gives "TOUT-A7". The raw invdate is selected last so it can be sorted on
                    ' before it is dropped.
                    strText = " select " &
                                "iif(transferout.numberd>0,ltrim(rtrim(str(transferout.numberd))),'TOUT-'+transferout.invno) AS [Inv No],format(transferout.invdate,'dd/MM/yyyy') as [Inv Date], transferoutdetail.BatchNo,transferoutdetail.Quantity,transferoutdetail.freequantity as [Free], " &
                                "transferoutdetail.MRP,transferoutdetail.Rate,transferoutdetail.discountper as [Disc%], " &
                                "party.pname as [Party Name],transferout.invdate " &
                                "from (transferout inner join transferoutdetail on transferout.invno = transferoutdetail.invno)  " &
                                " left join party on transferout.pcode=party.pcode " &
                                "where transferoutdetail.pno1=" & lNewPno.ToString()
                Else
                    strText = " select " &
                                "iif(transferout.numberd>0,ltrim(rtrim(str(transferout.numberd))),'TOUT-'+transferout.invno) AS [Inv No],format(transferout.invdate,'dd/MM/yyyy') as [Inv Date], transferoutdetail.BatchNo,transferoutdetail.Quantity,transferoutdetail.freequantity as [Free], " &
                                "transferoutdetail.MRP,transferoutdetail.Rate,transferoutdetail.discountper as [Disc%], " &
                                "party.pname as [Party Name],transferout.invdate " &
                                "from (transferout inner join transferoutdetail on transferout.invno = transferoutdetail.invno)  " &
                                " left join party on transferout.pcode=party.pcode " &
                                "where transferoutdetail.pno1=" & lNewPno.ToString() &
                                " union all " &
                                " select " &
                                "iif(pack.numberd>0,ltrim(rtrim(str(pack.numberd))),'PACK-'+pack.invno) AS [Inv No],format(PACK.invdate,'dd/MM/yyyy') as [Inv Date], " &
                                "PACKDETAIL.BatchNo,PACKDETAIL.Quantity,PACKDETAIL.freequantity as [Free], PACKDETAIL.MRP,PACKDETAIL.Rate,PACKDETAIL.discountper as [Disc%], " &
                                "party.PNAME as [Party Name],pack.invdate " &
                                "from (pack inner join packdetail on pack.invno=packdetail.invno) " &
                                " left join party on pack.pcode=party.pcode " &
                                " where packdetail.pno1=" & lNewPno.ToString()
                End If
            Else
                If lShowPacking = 0 Then
                    strText = "select " &
                                "iif(sale.numberd>0,ltrim(rtrim(str(sale.numberd))),'SALE-'+saledetail.invno) AS [Inv No],format(sale.invdate,'dd/MM/yyyy') as [Inv Date], " &
                                "saledetail.BatchNo, saledetail.Quantity ,saledetail.freequantity as [Free],saledetail.MRP,saledetail.Rate, " &
                                "saledetail.discountper as [Disc%],party.pname as [Party Name],sale.invdate " &
                                "from (sale inner join saledetail on sale.invno=saledetail.invno) left join party on sale.pcode=party.pcode " &
                                " where saledetail.pno1=" & lNewPno.ToString() &
                                " union all " &
                                " select " &
                                "iif(transferout.numberd>01,ltrim(rtrim(str(transferout.numberd))),'TOUT-'+transferout.invno) AS [Inv No],format(transferout.invdate,'dd/MM/yyyy') as [Inv Date], transferoutdetail.BatchNo,transferoutdetail.Quantity,transferoutdetail.freequantity as [Free], " &
                                "transferoutdetail.MRP,transferoutdetail.Rate,transferoutdetail.discountper as [Disc%], " &
                                "party.pname as [Party Name],transferout.invdate " &
                                "from (transferout inner join transferoutdetail on transferout.invno = transferoutdetail.invno)  " &
                                " left join party on transferout.pcode=party.pcode " &
                                "where transferoutdetail.pno1=" & lNewPno.ToString()
                Else
                    strText = "select " &
                                "iif(sale.numberd>0,ltrim(rtrim(str(sale.numberd))),'SALE-'+saledetail.invno) AS [Inv No],format(sale.invdate,'dd/MM/yyyy') as [Inv Date], " &
                                "saledetail.BatchNo,saledetail.Quantity ,saledetail.freequantity as [Free],saledetail.MRP,saledetail.Rate, " &
                                "saledetail.discountper as [Disc%],party.pname as [Party Name],sale.invdate " &
                                "from (sale inner join saledetail on sale.invno=saledetail.invno) left join party on sale.pcode=party.pcode " &
                                " where saledetail.pno1=" & lNewPno.ToString() &
                                " union all " &
                                " select " &
                                "iif(transferout.numberd>0,ltrim(rtrim(str(transferout.numberd))),'TOUT-'+transferout.invno) AS [Inv No],format(transferout.invdate,'dd/MM/yyyy') as [Inv Date], transferoutdetail.BatchNo,transferoutdetail.Quantity,transferoutdetail.freequantity as [Free], " &
                                "transferoutdetail.MRP,transferoutdetail.Rate,transferoutdetail.discountper as [Disc%], " &
                                "party.pname as [Party Name],transferout.invdate " &
                                "from (transferout inner join transferoutdetail on transferout.invno = transferoutdetail.invno)  " &
                                " left join party on transferout.pcode=party.pcode " &
                                "where transferoutdetail.pno1=" & lNewPno.ToString() &
                                " union all " &
                                " select " &
                                "iif(pack.numberd>0,ltrim(rtrim(str(pack.numberd))),'PACK-'+pack.invno) AS [Inv No],format(PACK.invdate,'dd/MM/yyyy') as [Inv Date], " &
                                "PACKDETAIL.BatchNo, PACKDETAIL.Quantity,PACKDETAIL.freequantity as [Free], PACKDETAIL.MRP,PACKDETAIL.Rate,PACKDETAIL.discountper as [Disc%], " &
                                "party.PNAME as [Party Name],pack.invdate " &
                                "from (pack inner join packdetail on pack.invno=packdetail.invno) " &
                                " left join party on pack.pcode=party.pcode " &
                                " where packdetail.pno1=" & lNewPno.ToString()
                End If
            End If

            Dim dt As New DataTable
            ' The first run uses the connection string of the currently open company.
            cmd = New OleDb.OleDbDataAdapter(strText, pms.ADOStrcnn)
            cmd.Fill(dt)
            DtInv = 1
            Dim dtAll As New DataTable
            ' When the current company has rows, the loop only looks for one other file with
            ' history, kept in dtAll for an optional merge. When it has none, the Else loop
            ' replaces dt with the first other file that has rows.
            If dt.Rows.Count > 0 Then


                ' TextPrd is locked while the lookups run and is unlocked at the end or in the
                ' Catch block.
                asFrm.TextPrd.ReadOnly = True
                Dim ikworking_N As Integer
                Dim iCmpCount As Integer
                Dim strCompName As String = String.Empty
                ' The list is walked from its highest index down to 1, and the first file that
                ' exists and returns rows stops the search. CompanyListReturn(Nothing) supplies
                ' the starting index.
                For iCmpCount = pms.CompanyListReturn(Nothing) To 1 Step -1
                    strCompName = pms.CompanyListReturn(iCmpCount)
                    strCompName = WArea & strCompName
                    Dim WConStr As String = String.Empty, IKWorking_A As String = String.Empty
                    If IO.File.Exists(strCompName & ".accdb") Then
                        ' The connection string is the same ACE template with only the file path
                        ' substituted, and the database password comes from pms.
                        WConStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=<file>.accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
                        IKWorking_A = WConStr.Replace("<file>", strCompName)
                        dtAll = New DataTable
                        cmd = New OleDb.OleDbDataAdapter(strText, IKWorking_A)
                        cmd.Fill(dtAll)
                        If dtAll.Rows.Count > 0 Then
                            ikworking_N = 1
                            ' These two flags on the popup record whether the lookup came from
                            ' Form3, and they are set only when a second company file gives rows.
                            If asFrm.name = "Form3" Then
                                pmsFrmFormInformations.IsSaleProdCtrlD = True
                                pmsFrmFormInformations.IsSaleProdCtrlE = False
                            Else
                                pmsFrmFormInformations.IsSaleProdCtrlD = False
                                pmsFrmFormInformations.IsSaleProdCtrlE = False
                            End If
                            Exit For
                        End If
                    End If
                Next
            Else
                Dim ikworking_N As Integer
                Dim iCmpCount As Integer
                Dim strCompName As String = String.Empty
                For iCmpCount = pms.CompanyListReturn(Nothing) To 1 Step -1
                    strCompName = pms.CompanyListReturn(iCmpCount)
                    strCompName = WArea & strCompName
                    Dim WConStr As String = String.Empty, IKWorking_A As String = String.Empty
                    If IO.File.Exists(strCompName & ".accdb") Then
                        WConStr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=<file>.accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
                        IKWorking_A = WConStr.Replace("<file>", strCompName)
                        ' dt is rebuilt for each candidate file so rows from a file that returned
                        ' nothing do not carry over to the next test.
                        dt.Dispose()
                        dt.Clear()
                        dt = New DataTable
                        cmd = New OleDb.OleDbDataAdapter(strText, IKWorking_A)
                        cmd.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ikworking_N = 1
                            Exit For
                        End If
                    End If
                Next
                ' No rows in the current file and none in any company file ends the method with
                ' nothing shown.
                If ikworking_N = 0 Then
                    Exit Sub
                End If
            End If


            ' In the Else path dtAll stays an empty table, so merging only adds rows when the
            ' current company had its own history. Row copying by ItemArray relies on both tables
            ' coming from the same query text.
            If isShowAll = 1 Then
                If Not dtAll Is Nothing Then
                    If dtAll.Rows.Count > 0 Then
                        For Each di As DataRow In dtAll.Rows
                            Dim dr As DataRow = dt.NewRow()
                            dr.ItemArray = di.ItemArray
                            dt.Rows.Add(dr)
                        Next
                    End If
                End If
            End If
            If dt.Rows.Count > 0 Then
                Dim dv As DataView = New DataView
                dv = dt.DefaultView
                ' Sorting uses the raw invdate column because [Inv Date] is dd/MM/yyyy text, which
                ' would not sort by date. For example, "02/01/2024" would come before
                ' "15/12/2023".
                dv.Sort = "invdate desc"
                Dim newDt As DataTable = New DataTable
                newDt = dv.ToTable
                ' The sums are taken before the extra rows are added so that the blank and total
                ' rows are not counted.
                Dim iTotQty As Double = newDt.Compute("sum(Quantity)", "")
                Dim iFreeQty As Double = newDt.Compute("sum(Free)", "")


                Dim dr2 As DataRow
                ' Three rows are appended: a blank spacer, the total row (the second one), and a
                ' trailing blank. Index 1 is the Inv Date column, which holds the "Total" label,
                ' while 3 and 4 are Quantity and Free.
                dr2 = newDt.NewRow()
                newDt.Rows.Add(dr2)
                dr2 = newDt.NewRow()
                newDt.Rows.Add(dr2)

                dr2.Item(1) = "Total"
                dr2.Item(3) = iTotQty
                dr2.Item(4) = iFreeQty.ToString

                dr2 = newDt.NewRow()
                newDt.Rows.Add(dr2)


                ' Column 9 is the raw invdate, kept only for sorting, so after removal the grid
                ' shows nine columns, indexed 0 to 8 below.
                newDt.Columns.RemoveAt(9)

                strText = asFrm.TextPrd.Text.Trim

                pmsFrmFormInformations.Text = "Previous Invoice Details of " & strText
                ' The record count comes from dt, so it counts the invoice lines without the three
                ' extra rows.
                pmsFrmFormInformations.tssMsg.Text = "Previous Invoice Details of Product: " & strText & "   [" & dt.Rows.Count.ToString() & " record(s)]"
                ' DataSource is cleared first because DataGridView.Rows.Clear throws while the
                ' grid is bound.
                pmsFrmFormInformations.DG.DataSource = Nothing
                pmsFrmFormInformations.DG.Rows.Clear()
                pmsFrmFormInformations.DG.DataSource = newDt
                ' Widths and right alignment follow the column order of the query: Inv No, Inv
                ' Date, BatchNo, Quantity, Free, MRP, Rate, Disc%, Party Name.
                pmsFrmFormInformations.DG.Columns.Item(0).Width = 100
                pmsFrmFormInformations.DG.Columns.Item(1).Width = 80
                pmsFrmFormInformations.DG.Columns.Item(2).Width = 75
                pmsFrmFormInformations.DG.Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                pmsFrmFormInformations.DG.Columns.Item(3).Width = 75
                pmsFrmFormInformations.DG.Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                pmsFrmFormInformations.DG.Columns.Item(4).Width = 75
                pmsFrmFormInformations.DG.Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                pmsFrmFormInformations.DG.Columns.Item(5).Width = 75
                pmsFrmFormInformations.DG.Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                pmsFrmFormInformations.DG.Columns.Item(6).Width = 65
                pmsFrmFormInformations.DG.Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                pmsFrmFormInformations.DG.Columns.Item(7).Width = 65
                pmsFrmFormInformations.DG.Columns.Item(8).Width = 200
                ' On a normal call the popup opens modally, owned by the calling form, and the
                ' code after this line runs only once it is closed. With isclick it is assumed to
                ' be open already, so it is only repainted.
                If isclick = False Then
                    pmsFrmFormInformations.ShowDialog(asFrm)

                Else
                    pmsFrmFormInformations.DG.Refresh()
                    pmsFrmFormInformations.Refresh()
                    pmsFrmFormInformations.Update()
                End If

                pmsFrmFormInformations.BringToFront()
                newDt.Dispose()
                dv.Dispose()
                DtInvA = Nothing
            End If
            dt.Dispose()

            asFrm.TextPrd.ReadOnly = False

        Catch ex As Exception
            ' Unlocking here as well keeps TextPrd editable after any failure in the queries or
            ' grid setup.
            asFrm.TextPrd.ReadOnly = False
            MsgBox(ex.Message.ToString)

        End Try


    End Sub

    ''' <summary>
    ''' With On Error Resume Next, any failing statement is skipped and the method continues with
    ''' whatever tables and grid state exist at that point.
    ''' </summary>
    Public Sub BestSupplier_CTRL_B(ByVal asFrm As Object, Optional ByVal ForTout As Integer = 0)
        On Error Resume Next
        Dim DtInv As Object
        Dim cmb As New OleDb.OleDbDataAdapter
        Dim dr As DataRow
        Dim productdt As New DataTable
        Dim k As Integer
        Dim AppendOrder As Object
        Dim StrOrdersql As String, WSelect As String, WSelectT As String, StrProduct As String
        Dim StrOrdersql1 As String = String.Empty
        Dim i As Integer

        Dim pre_product As String = "", product As String = "", pre_company As String = "", company As String = ""
        Dim Max_Margin As String = ""
        ' Each name is wrapped in quotes with apostrophes doubled for the IN list. For example,
        ' O'Neil becomes 'O''Neil'. The current TextPrd text comes first, followed by column 0 of
        ' each MSHFlexItemList row.
        StrProduct = "'" & Replace(asFrm.TextPrd.Text, "'", "''") & "'"
        Dim newdt As DataTable
        For i = 0 To asFrm.MSHFlexItemList.Rows - 1
            StrProduct = StrProduct & ",'" & Replace(asFrm.MSHFlexItemList.get_TextMatrix(i, 0), "'", "''") & "'"
        Next i
        ' DtInv is fixed at 1 here, so the query built below is the purchase union transfer-in
        ' form.
        DtInv = 1
        ' Max_Margin and WSelectT are correlated subqueries that look up the largest MRP minus net
        ' rate that the same supplier (Party.Pcode) gave for the same product through purchases
        ' and through transfers in.
        Max_Margin = "Select Max(Purchasedetail.Mrp - Purchasedetail.Netrate) From Purchase INNER JOIN Purchasedetail On Purchase.Sno = Purchasedetail.Sno Where Purchasedetail.Pno1 = Product.Pno1 And Purchase.Pcode = Party.Pcode And Purchasedetail.Mrp is not Null And Purchasedetail.Netrate is not Null"
        WSelectT = "Select Max(Transferindetail.Mrp - Transferindetail.Netrate) From Transferin INNER JOIN Transferindetail On Transferin.Sno = Transferindetail.Sno Where Transferindetail.Pno1 = Product.Pno1 And Transferin.Pcode = Party.Pcode And Transferindetail.Mrp is not Null And Transferindetail.Netrate is not Null"
        WSelect = "SELECT Distinct party_1.pname As Company , product.pname As Product, party.pname As Supplier, Last(Purchase.Invno) As Invno,Last(purchasedetail.netrate) As Netrate, Last(purchasedetail.mrp) As Mrp,(Last(purchasedetail.mrp)-Last(purchasedetail.netrate)) As Pnet " &
                    "FROM (((purchase INNER JOIN purchasedetail ON purchase.sno = purchasedetail.sno) INNER JOIN party ON purchase.pcode = party.pcode) INNER JOIN product ON purchasedetail.pno1 = product.pno1) INNER JOIN party AS party_1 ON product.company = party_1.pcode " &
                    "Where Val(Product.Pno1) = '0' " &
                    "GROUP BY party_1.pname, product.pname, party.pname,Purchase.Invno,purchasedetail.netrate, purchasedetail.mrp"
        ' A purchase line is kept only when its own margin is at least as large as both supplier
        ' maxima (or 0 when the subquery gives nothing), so only the lines with the top margin for
        ' that supplier and product remain. Lines without an MRP, net rate or party are excluded.
        StrOrdersql = "SELECT Distinct party_1.pname As Company, product.pname As Product, party.pname As Supplier, Last(Purchase.Invno) As Invno,Last(purchasedetail.netrate) As Netrate, Last(purchasedetail.mrp) As Mrp,(Last(purchasedetail.mrp)-Last(purchasedetail.netrate)) As Pnet " &
                    "FROM (((purchase INNER JOIN purchasedetail ON purchase.sno = purchasedetail.sno) INNER JOIN party ON purchase.pcode = party.pcode) INNER JOIN product ON purchasedetail.pno1 = product.pno1) INNER JOIN party AS party_1 ON product.company = party_1.pcode " &
                    "Where ltrim(rtrim(product.pname)) In (" & StrProduct & ") And (Purchasedetail.Mrp - Purchasedetail.Netrate) >= (iif((" & Max_Margin & ")<>null,(" & Max_Margin & "),0)) And (Purchasedetail.Mrp - Purchasedetail.Netrate) >= (iif((" & WSelectT & ")<>null,(" & WSelectT & "),0)) And Purchasedetail.Mrp is not Null And Purchasedetail.Netrate is not Null And Purchase.Pcode Is Not Null " &
                    "GROUP BY party_1.pname, product.pname, party.pname,Purchase.Invno, purchasedetail.netrate, purchasedetail.mrp"
        ' Same selection as above, applied to transfer-in lines so stock received by transfer also
        ' counts as a supply source.
        StrOrdersql1 = "SELECT Distinct party_1.pname As Company,product.pname As Product,party.pname As Supplier,Last(Transferin.Invno) As Invno,Last(Transferindetail.netrate) As Netrate,Last(Transferindetail.mrp) As Mrp,(Last(Transferindetail.mrp)-Last(Transferindetail.netrate)) As Pnet FROM (((Transferin INNER JOIN Transferindetail ON Transferin.sno = Transferindetail.sno) INNER JOIN party ON Transferin.pcode = party.pcode) INNER JOIN product ON Transferindetail.pno1 = product.pno1) INNER JOIN party AS party_1 ON product.company = party_1.pcode " &
                        " Where ltrim(rtrim(product.pname)) In (" & StrProduct & ") And (Transferindetail.Mrp - Transferindetail.Netrate) >= (iif((" & Max_Margin & ")<>null,(" & Max_Margin & "),0)) And (Transferindetail.Mrp - Transferindetail.Netrate) >= (iif((" & WSelectT & ")<>null,(" & WSelectT & "),0)) And Transferindetail.Mrp is not Null And Transferindetail.Netrate is not Null And Transferin.Pcode Is Not Null" &
                        " GROUP BY party_1.pname, product.pname, party.pname,Transferin.Invno, Transferindetail.netrate, Transferindetail.mrp"
        If DtInv = 1 Then
            AppendOrder = StrOrdersql & " UNION " & StrOrdersql1 & " Order By Company,Product,Supplier,Pnet"
        Else
            If DtInv = 2 Then
                AppendOrder = WSelect & " UNION " & StrOrdersql & " Order By Company,Product,Supplier,Pnet"
            Else
                If DtInv = 3 Then AppendOrder = WSelect & " UNION " & StrOrdersql & " UNION " & StrOrdersql1 & " Order By Company,Product,Supplier,Pnet"
            End If
        End If
        ' temp is the margin as a share of MRP. For example, MRP 100 with net rate 80 gives 0.2.
        ' Sorting by temp descending within each company and product puts the best supplier row
        ' first.
        AppendOrder = "select  * from (select (mrp-Netrate)/mrp as temp, * from (" & AppendOrder & " ) ) order by Company,Product,temp desc "
        cmb = New OleDb.OleDbDataAdapter(AppendOrder, pms.ADOStrcnn)
        productdt = New DataTable
        cmb.Fill(productdt)
        k = productdt.Rows.Count
        newdt = New DataTable
        newdt = productdt.Clone()
        ' Because of that order, the first row of each run of equal product names is the one with
        ' the highest margin ratio, and only that row is copied into newdt.
        For Each dr In productdt.Rows
            product = dr.Item("Product")
            If product <> pre_product Then
                newdt.ImportRow(dr)
            End If
            pre_product = dr.Item("Product")
        Next
        ' temp is dropped after the filtering so the grid columns start at Company and follow the
        ' query order.
        newdt.Columns.Remove("temp")

        ' A new popup instance is created for each call, unlike the previous-sale lookup, which
        ' reuses the default instance.
        Dim f As pmsFrmFormInformations = New pmsFrmFormInformations
        f.Text = "Best Supplier "
        f.tssMsg.Text = "Best Supplier Details  [" & newdt.Rows.Count - 2.ToString() & " record(s)]. For More Please See Report."
        f.DG.Rows.Clear()
        f.DG.DataSource = newdt
        f.DG.Columns.Item(0).Width = 160
        f.DG.Columns.Item(1).Width = 200
        f.DG.Columns.Item(2).Width = 180
        ' Column 4 is Netrate and column 6 is Pnet, shown with two to four decimals. Pnet is
        ' relabelled Margin because it holds MRP minus net rate.
        f.DG.Columns(4).DefaultCellStyle.Format = "0.00##"
        f.DG.Columns(6).DefaultCellStyle.Format = "0.00##"

        f.DG.Columns(6).HeaderText = "Margin"
        f.DG.Columns.Item(3).Width = 180
        f.ShowDialog(asFrm)
    End Sub

End Class
