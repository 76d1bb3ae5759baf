' Lets the user pick a batch for a replacement-in entry on the form passed in. The party and
' product are read from that form. The code first gathers the party's past sale lines for the
' product from every company database file that exists. If none are found, it falls back to the
' product's current stock rows. The rows are shown in a batch-list dialog. The chosen row's batch,
' expiry, rate, scheme, MRP and discount go back into the form's text boxes. The column layout
' differs between the two sources, so the flag ManageBatchNo tells the later steps which column
' indexes to read.
Imports System.Data.OleDb
Imports System.IO
Imports PmsEssacNet4V2
Imports System.Web.Script.Serialization
Partial Module Module4101
    ''' <summary>
    ''' With tp = 1 the sale-history search is skipped. Any other value searches history first. On
    ''' Error Resume Next makes every failing statement fall through to the next one rather than
    ''' stop the routine.
    ''' </summary>
    Public Sub ReplaceInGridAdd(ByVal Form4101 As Object, Optional ByVal tp As Integer = 0)
        On Error Resume Next
        Dim strsqlst As String = String.Empty

        Dim mparty As String = String.Empty
        mparty = CStr(Form4101.TextParty.Text)
        ' Stays False unless the sale-history branch runs and finds rows. True means the 13-column
        ' history layout; False means the 11-column stock layout.
        Dim ManageBatchNo As Boolean
        ' An empty party name stops the lookup, because the history query filters on the party
        ' code held in TextParty.Tag.
        If mparty = "" Then
            MsgBox("Please Select Party Name. Party Name Is Required", MsgBoxStyle.Information, "Replacement In")
            Form4101.TextParty.Focus()
        Else
            Dim stock_coldText As String = String.Empty
            ' Header text for the batch column (index 2 in both layouts), taken from batchName.
            stock_coldText = batchName()
            Dim mac As Integer
            Dim mpno1 As Integer = 0
            Dim dt As DataTable
            If tp = 1 Then
            Else
                dt = New DataTable
                mac = 0
                ' Val turns an empty or non-numeric Tag into 0, so the query then filters on pcode
                ' 0 or pno1 0.
                mac = Val(Form4101.TextParty.Tag)
                mpno1 = Val(Form4101.textprd.tag)
                ' History layout: 0 PNO1, 1 PNO2, 2 batch, 3 Exp Date, 4 Qty, 5 Free, 6 Sale Rate,
                ' 7 Discount, 8 Scheme, 9 Tax Plan, 10 Inv No, 11 Inv Date, 12 MRP.
                dt.Columns.Add(New DataColumn("PNO1", GetType(String)))
                dt.Columns.Add(New DataColumn("PNO2", GetType(String)))
                dt.Columns.Add(New DataColumn(stock_coldText, GetType(String)))
                dt.Columns.Add(New DataColumn("Exp Date", GetType(String)))
                dt.Columns.Add(New DataColumn("Qty", GetType(String)))
                dt.Columns.Add(New DataColumn("Free", GetType(String)))
                dt.Columns.Add(New DataColumn("Sale Rate", GetType(String)))
                dt.Columns.Add(New DataColumn("Discount", GetType(String)))
                dt.Columns.Add(New DataColumn("Scheme", GetType(String)))
                dt.Columns.Add(New DataColumn("Tax Plan", GetType(String)))
                dt.Columns.Add(New DataColumn("Inv No", GetType(String)))
                dt.Columns.Add(New DataColumn("Inv Date", GetType(String)))
                dt.Columns.Add(New DataColumn("MRP", GetType(String)))


                Dim strSql As String
                strSql = ""
                Dim Cmp As New DataTable
                ' Company databases are visited from the highest companyno down, so rows from
                ' newer companies come first in the grid.
                strSql = "Select * from companylist order by companyno desc"
                Cmp = pmsFillDataTable(strSql, ADOStrcnn)
                ' The shared parameter table is loaded on first use, or reloaded when it is empty.
                ' Row 0 of it is read below for the useexpdate setting.
                If dtMaster_Parameter Is Nothing Then
                    dtMaster_Parameter = pmsFillDataTable("SELECT * FROM PARAMETER", ADOStrcnn)
                    dtMaster_Parameter.TableName = "Parameter"
                Else
                    If dtMaster_Parameter.Rows.Count = 0 Then
                        dtMaster_Parameter = pmsFillDataTable("SELECT * FROM PARAMETER", ADOStrcnn)
                        dtMaster_Parameter.TableName = "Parameter"
                    End If
                End If
                For Each Rec As DataRow In Cmp.Rows
                    Dim dtcmp As New DataTable
                    Dim path As String = String.Empty
                    ' WArea plus the company's datafile name, without the extension. A company
                    ' whose .accdb file is absent is skipped rather than failing the connection.
                    path = WArea & Rec("datafile").ToString
                    If Not File.Exists(path & ".accdb") Then
                        Continue For
                    End If
                    Dim proconstr As String = String.Empty
                    Dim Nstr As String = String.Empty
                    proconstr = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=<file>.accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
                    Nstr = proconstr.Replace("<file>", path)
                    dtcmp.Clear()
                    dtcmp = New DataTable
                    ' With expiry dates on, stock is left-joined on product and batch, so sale
                    ' lines with no matching stock row still appear with an empty date. With
                    ' expiry dates off, an empty ExpDt column is supplied so the copy below can
                    ' still read "expdt".
                    If dtMaster_Parameter.Rows(0).Item("useexpdate") = True Then
                        strsqlst = "select saledetail.*,sale.invdate, format(stock.expdate,'" & If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy") & "') as expDt   from (saledetail inner join sale on saledetail.invno = sale.invno)  left join stock on stock.pno1=saledetail.pno1 and stock.batchno=saledetail.batchno  where saledetail.pno1 =" & mpno1.ToString & " And sale.pcode=" & mac.ToString
                    Else
                        strsqlst = "select saledetail.*,sale.invdate,'' as ExpDt from saledetail inner join sale on saledetail.invno = sale.invno where pno1 =" & mpno1.ToString & " and sale.pcode=" & mac.ToString
                    End If
                    dtcmp = pmsFillDataTable(strsqlst, Nstr)
                    If dtcmp.Rows.Count = 0 Then Continue For
                    For Each ro As DataRow In dtcmp.Rows
                        Dim dr As DataRow = dt.NewRow
                        dt.Rows.Add(dr)
                        dr(0) = ro("pno1").ToString
                        dr(1) = ro("pno2").ToString
                        dr(2) = ro("batchno").ToString
                        dr(3) = ro("expdt").ToString
                        dr(4) = ro("quantity").ToString
                        dr(5) = ro("freequantity").ToString
                        ' The rate shown prefers orgrate and falls back to rate when orgrate is
                        ' null or zero. For example, orgrate 0 and rate 45 gives 45.
                        If IsDBNull(ro("orgrate")) = False Then
                            If ro("orgrate") <> 0 Then
                                dr(6) = ro("orgrate").ToString
                            Else
                                dr(6) = ro("rate").ToString
                            End If
                        Else
                            dr(6) = ro("rate").ToString
                        End If


                        ' Val of the text then fixed two decimals, for example "5" becomes "5.00".
                        ' Null or blank becomes "0.00".
                        dr(7) = Format(Val(ro("discountper").ToString), "########0.00")
                        ' A scheme stored as "0" is shown blank.
                        If ro("scheme").ToString = "0" Then
                            dr(8) = ""
                        Else
                            dr(8) = ro("scheme").ToString
                        End If
                        dr(9) = ro("taxper").ToString
                        dr(10) = ro("invno").ToString
                        If IsDBNull(ro("invdate")) = False Then
                            dr(11) = Format(ro("invdate"), "dd/MM/yyyy")
                        Else
                            dr(11) = ""
                        End If
                        dr(12) = Format(Val(ro("mrp").ToString), "########0.00")
                    Next
                Next
                ' Set even when no rows were found. The empty check that follows resets it.
                ManageBatchNo = True
            End If

            ' No sale history, so the grid is rebuilt from the main database's stock for the
            ' product. Stock layout: 0 PNO1, 1 PNO2, 2 batch, 3 Exp Date, 4 Qty, 5 Sale Rate, 6
            ' Scheme, 7 Tax Plan, 8 Pur Rate, 9 Trade Rate, 10 MRP.
            If dt.Rows.Count = 0 Then
                ManageBatchNo = False
                dt = New DataTable
                dt.Clear()
                dt.Columns.Clear()
                dt.Columns.Add(New DataColumn("PNO1", GetType(String)))
                dt.Columns.Add(New DataColumn("PNO2", GetType(String)))
                dt.Columns.Add(New DataColumn(stock_coldText, GetType(String)))
                dt.Columns.Add(New DataColumn("Exp Date", GetType(String)))
                dt.Columns.Add(New DataColumn("Qty", GetType(String)))
                dt.Columns.Add(New DataColumn("Sale Rate", GetType(String)))
                dt.Columns.Add(New DataColumn("Scheme", GetType(String)))
                dt.Columns.Add(New DataColumn("Tax Plan", GetType(String)))
                dt.Columns.Add(New DataColumn("Pur Rate", GetType(String)))
                dt.Columns.Add(New DataColumn("Trade Rate", GetType(String)))
                dt.Columns.Add(New DataColumn("MRP", GetType(String)))
                strsqlst = "select stock.* from stock where pno1 =" & mpno1.ToString

                Dim stk As DataTable = pmsFillDataTable(strsqlst, ADOStrcnn)
                For Each rog As DataRow In stk.Rows
                    Dim dr As DataRow = dt.NewRow
                    dt.Rows.Add(dr)
                    dr(0) = rog("pno1").ToString
                    dr(1) = rog("pno2").ToString
                    dr(2) = rog("batchno").ToString
                    If IsDBNull(rog("expdate")) = False Then
                        dr(3) = Format(rog("expdate"), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    Else
                        dr(3) = ""
                    End If
                    ' Keeps one to three decimals, for example 3 becomes "3.0" and 2.125 stays
                    ' "2.125".
                    dr(4) = Format(Val(rog("quantity").ToString), "########0.0##")
                    dr(5) = rog("salerate").ToString

                    If rog("scheme").ToString.Trim = "0" Then
                        dr(6) = ""
                    Else
                        dr(6) = rog("scheme").ToString
                    End If
                    dr(7) = rog("saletax").ToString
                    ' Purchase rate plus excise, for example 100 and 12.5 give "112.5". A missing
                    ' value counts as 0 through Val.
                    dr(8) = (Val(rog("purchaserate").ToString) + Val(rog("EXCISE").ToString)).ToString
                    dr(9) = rog("traderate").ToString
                    dr(10) = Format(Val(rog("mrp").ToString), "########0.00")
                Next
            End If

            ' Nothing to choose from, so focus moves straight to the batch text box for manual
            ' entry.
            If dt.Rows.Count = 0 Then
                Form4101.Text13.Focus()
            Else
                Dim DG As New asFrmBatchList_net
                DG.DG.DataSource = Nothing
                DG.DG.Rows.Clear()

                DG.DG.DataSource = dt
                ' The product number columns stay in the data for lookups but are hidden from the
                ' user.
                DG.DG.Columns(0).Visible = False
                DG.DG.Columns(1).Visible = False
                DG.DG.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                DG.DG.Columns(4).Width = 60
                ' Alignment and widths are set by index, so each branch must match its own
                ' layout's column order.
                If ManageBatchNo = True Then
                    DG.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DG.DG.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DG.DG.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DG.DG.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    DG.DG.Columns(5).Width = 60
                    DG.DG.Columns(7).Width = 90
                    DG.DG.Columns(6).Width = 90
                    DG.DG.Columns(9).Width = 90
                    DG.DG.Columns(8).Width = 90
                Else
                    DG.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    DG.DG.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DG.DG.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    DG.DG.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                End If

                DG.lblProductName.Text = Form4101.TextPrd.Text & "[" & Form4101.TextPrd.Tag & "]"
                DG.lblBillingOn.Text = Form4101.Combo8.Text

                Dim dtpro As New DataTable
                ' Reads the product's company and group from the in-memory Product table for the
                ' dialog's header labels.
                dtpro = pmsReturnDataFromDatatable(Product, "pno1=" & mpno1.ToString, "")
                If dtpro.Rows.Count > 0 Then
                    DG.lblProdCompany.Text = dtpro.Rows(0).Item("companyname").ToString
                    DG.lblProdGroup.Text = dtpro.Rows(0).Item("groupname").ToString

                End If
                ' In the stock layout, index 7 is Tax Plan, which is hidden there.
                If ManageBatchNo = False Then
                    DG.DG.Columns(7).Visible = False
                End If

                ' The expiry column is hidden when the parameter table turns expiry dates off.
                If dtMaster_Parameter.Rows(0).Item("useexpdate") = False Then
                    DG.DG.Columns(3).Visible = False
                End If

                dtpro.Dispose()
                DG.Panel8.Visible = False
                ' The dialog checks cbEscaped when the user cancels. It is cleared first so that
                ' only this showing decides the result.
                DG.cbEscaped.Checked = False


                Dim pt As New Point
                ' Places the dialog at the product text box's position and starts on the first
                ' row's batch cell.
                pt = pmsObjectClientLocation(Form4101.TextPrd)
                DG.Location = pt
                DG.DG.Focus()
                DG.DG.CurrentCell = DG.DG.Item(2, 0)
                DG.DG.Item(2, 0).Selected = True
                DG.ShowDialog(Form4101)
                ' On cancel, the dialog is disposed and no field is changed.
                If DG.cbEscaped.Checked = True Then
                    DG.Dispose()
                    Form4101.Text13.Focus()
                    Exit Sub
                End If
                ' The batch comes from index 2 in both layouts. The expiry is copied only when
                ' expiry dates are in use.
                Form4101.text13.Text = DG.DG.CurrentRow.Cells(2).Value.ToString
                If dtMaster_Parameter.Rows(0).Item("useexpdate") = True Then
                    Form4101.Text12.Text = DG.DG.CurrentRow.Cells(3).Value.ToString
                Else
                    Form4101.Text12.Text = ""
                End If

                ' In "Price Diff." mode both Text10 and Text9 get the sale rate (index 6 for
                ' history, 5 for stock). In other modes only Text10 is set. It gets the MRP when
                ' billing on "mrp" (index 12 or 10), and the sale rate otherwise.
                If Form4101.Combo5.Text = "Price Diff." Then
                    If ManageBatchNo = True Then
                        Form4101.Text10.Text = DecimalUpto24Num(DG.DG.CurrentRow.Cells(6).Value)
                        Form4101.Text9.Text = DecimalUpto24Num(DG.DG.CurrentRow.Cells(6).Value)
                    Else
                        Form4101.Text10.Text = DecimalUpto24Num(DG.DG.CurrentRow.Cells(5).Value)
                        Form4101.Text9.Text = DecimalUpto24Num(DG.DG.CurrentRow.Cells(5).Value)
                    End If
                Else
                    If ManageBatchNo = True Then
                        If Form4101.Combo8.Text.ToString.ToLower = "mrp" Then
                            ' MRP is formatted to two decimals, for example 120 becomes "120.00".
                            Form4101.Text10.Text = Format(Val(DG.DG.CurrentRow.Cells(12).Value.ToString), "########0.00")
                        Else
                            Form4101.Text10.Text = DecimalUpto24Num(DG.DG.CurrentRow.Cells(6).Value)
                        End If
                    Else
                        If Form4101.Combo8.Text.ToString.ToLower = "mrp" Then
                            Form4101.Text10.Text = Format(Val(DG.DG.CurrentRow.Cells(10).Value.ToString), "########0.00")
                        Else
                            Form4101.Text10.Text = DecimalUpto24Num(DG.DG.CurrentRow.Cells(5).Value)
                        End If

                    End If
                End If
                ' Copies scheme and MRP by layout. Discount exists only in the history layout, so
                ' the stock layout clears text14.
                If ManageBatchNo = True Then
                    Form4101.text11.Text = DG.DG.CurrentRow.Cells(8).Value.ToString
                    Form4101.text21.Text = DG.DG.CurrentRow.Cells(12).Value
                    Form4101.text14.Text = DG.DG.CurrentRow.Cells(7).Value
                Else
                    Form4101.text11.Text = DG.DG.CurrentRow.Cells(6).Value.ToString
                    Form4101.text21.Text = DG.DG.CurrentRow.Cells(10).Value.ToString
                    Form4101.text14.Text = ""
                End If
                ' After the values are copied, the dialog is closed and focus moves to the MRP
                ' box.
                DG.Close()
                Form4101.Text21.Focus()
            End If
        End If
    End Sub
End Module
