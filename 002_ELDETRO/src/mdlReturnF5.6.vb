' Lets a return be priced from an earlier sale or transfer-out of the chosen product to the chosen
' party. It runs one query on the current connection, then repeats it against each company
' database from CompanyListReturn and merges the hits into one table. A batch picker dialog shows
' that table, and the chosen row's batch, MRP, scheme, rate, discount, tax and optional expiry are
' copied into the late-bound return form. When the merged table is empty, the picker instead lists
' the product's batches from the stock table. The return form arrives as Object, so its control
' names are resolved only at run time, and On Error Resume Next lets any failing step fall
' through.
Imports System.Data.OleDb
Imports System.IO
Imports Excel = Microsoft.Office.Interop.Excel
Imports pmsReports
Imports pmsCommonNet4v2.pms
Imports pmsCommonNet4v2
Imports PmsEssReportNet4v2
Partial Module mdlReturnF5
    ''' <summary>
    ''' Returns 1 only when a row from the invoice history is picked. Every other path, including a
    ''' missing product, a missing party (Nothing becomes 0), a cancelled picker or a pick from the
    ''' stock fallback, returns 0. InvType "TOUT" switches the tables to
    ''' transferout/transferoutdetail, and any other value keeps sale/saledetail.
    ''' </summary>
    Public Function Rk_ReturnGridAdd(ByVal InvType As String, ByVal frmReturnForm As Object) As Integer
        On Error Resume Next
        Dim pname As String
        Dim pno As Integer
        Dim pno1 As Integer
        Dim ip As Integer = 0
        ' Val turns a blank or non-numeric product number into 0, which is treated as no product
        ' selected.
        pno1 = Val(frmReturnForm.txtdescriptionNo.Text)
        If pno1 = 0 Then
            MsgBox("Sorry!" & vbCr & "Please select Product Name First To View Stock!", MsgBoxStyle.Information, "Invalid Product")
        Else
            pname = frmReturnForm.LblPartyCode.Text
            If pname = "" Then
                MsgBox("Please Select The Party Name")
                Return Nothing

            Else
                ' The party code label text is converted implicitly to Integer and goes straight
                ' into the SQL filter on b.pcode.
                pno = frmReturnForm.LblPartyCode.Text
                Dim strSqlr As String
                Dim mTable As New DataTable, mTablesum As DataTable
                Dim mTable1 As New DataTable
                mTable1 = New DataTable
                Dim tblHead As String = " sale "
                Dim tblDetail As String = " saledetail "
                If InvType = "SALE" Then
                Else
                    If InvType = "TOUT" Then
                        tblHead = " transferout "
                        tblDetail = " transferoutdetail "
                    End If
                End If
                Dim strDate As String = String.Empty
                Dim Strwhere As String = String.Empty
                Dim i As Integer
                Dim doneyet As Boolean
                Dim pmsareamdbnet4 As String
                Dim pmsareamdbnet44 As String
                Dim aicount As Integer
                Dim cenpath As String

                ' When batches are limited, only invoices inside a window ending today are kept,
                ' written as Access #MM/dd/yyyy# literals. For example, 15 days gives today minus
                ' 15 through today, and a blank or zero day count falls back to 30 days.
                If frmReturnForm.chkLimitedBatch.Checked = True Then

                    If Val(frmReturnForm.txtLimitedDays.Text) > 0 Then
                        strDate = "#" & Format(DateAndTime.Now.Date.AddDays(-Val(frmReturnForm.txtLimitedDays.Text)), "MM/dd/yyyy") & "# and #" & Format(DateAndTime.Now.Date, "MM/dd/yyyy") & "#"
                    Else
                        strDate = "#" & Format(DateAndTime.Now.Date.AddDays(-30), "MM/dd/yyyy") & "# and #" & Format(DateAndTime.Now.Date, "MM/dd/yyyy") & "#"
                    End If
                    Strwhere = " and b.invdate between " & strDate
                End If

                ' Both query shapes give the same 13 columns in the same order, so the grid
                ' indexes used below (2 batch, 5 rate, 6 disc, 7 scheme, 8 tax, 11 MRP, 12 expiry)
                ' stay valid. Without expiry dates, an empty [Exp Date] column is kept for that
                ' reason. With them, a left join to stock on pno1 and batchno supplies the expiry
                ' and still keeps invoice lines that have no stock row.
                If GetParameterDataTable("useexpdate", False, 0) = False Then
                    strSqlr = "select a.PNO1 , a.PNO2, a.batchno as [" & batchName().ToString & "],a.Quantity,a.freequantity as [Free],a.rate as [Sale Rate],  a.Discountper as [Disc%], a.Scheme, a.Taxper as [Tax Plan], a.Invno as [Inv No],format(b.invdate,'dd/MM/yyyy') as  [Inv Date],a.MRP,'' as [Exp Date]  From " & tblDetail & " a inner Join " & tblHead & " b on a.invno = b.invno Where  a.pno1=" & pno1.ToString().Trim & " And b.pcode =" & pno.ToString().Trim & " " & Strwhere
                Else
                    strSqlr = "select a.PNO1 , a.PNO2, a.batchno as [" & batchName().ToString & "],a.Quantity,a.freequantity as [Free],a.rate as [Sale Rate],  a.Discountper as [Disc%], a.Scheme, a.Taxper as [Tax Plan], a.Invno as [Inv No],format(b.invdate,'dd/MM/yyyy') as  [Inv Date],a.MRP,format(s.expdate,'MM/yyyy') as [Exp Date]  From ((" & tblDetail & " a inner Join " & tblHead & " b on a.invno = b.invno) left join stock s on a.pno1=s.pno1 and a.batchno=s.batchno)  Where  a.pno1=" & pno1.ToString().Trim & " And b.pcode =" & pno.ToString().Trim & " " & Strwhere
                End If
                ' This first result from the current connection stays in use only if none of the
                ' company databases below return rows.
                mTable = pmsFillDataTable(strSqlr, ADOStrcnn)
                aicount = 0
                i = 1
                doneyet = False
                pmsareamdbnet4 = ""
                pmsareamdbnet44 = ""
                ' The lower-cased file name of the current database is compared against each
                ' company path, so the current file is not queried a second time at the end of the
                ' loop.
                pmsareamdbnet4 = fileName.Substring(fileName.LastIndexOf("\") + 1).ToLower
                cenpath = ""
                ' Y runs from the value CompanyListReturn(Nothing) returns down to 1. If that
                ' value is below 1, the loop body never runs and mTable keeps the result of the
                ' first query.
                For Y As Integer = CompanyListReturn(Nothing) To 1 Step -1
                    Dim newconstring As String = ""
                    Dim newadostr As String = ""
                    ' The template appends .accdb and the shared password, so the company entries
                    ' (prefixed with WArea) and fileName are substituted without an extension.
                    newconstring = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=<file>.accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd & ""
                    cenpath = CompanyListReturn(Y)
                    cenpath = WArea & cenpath

                    newadostr = newconstring.Replace("<file>", cenpath)

                    pmsareamdbnet44 = ""
                    pmsareamdbnet44 = cenpath.Substring(cenpath.LastIndexOf("\") + 1).ToLower
                    ' A match means the current database is one of the companies, so the extra
                    ' pass after the last company is skipped.
                    If pmsareamdbnet44 = pmsareamdbnet4 Then     'agar current path already net se de diya hai
                        doneyet = True
                    End If
' Label target for the one extra pass against fileName that is made after the last company.
lblagainadoney:
                    mTablesum = pmsFillDataTable(strSqlr, newadostr)
                    If mTablesum.Rows.Count > 0 Then
                        aicount = aicount + 1
                        ' The first non-empty company result replaces mTable with an empty clone
                        ' of its schema. This discards the earlier current-connection rows, so the
                        ' current database's rows come only from its own pass here and are not
                        ' counted twice.
                        If i = 1 Then
                            mTable = mTablesum.Clone
                            i = i + 1
                        End If
                        mTable.Merge(mTablesum, True)
                    End If

                    ' On the last company (Y = 1), if the current file was not in the list, the
                    ' same query runs once more against fileName. Setting doneyet before the jump
                    ' stops a second jump.
                    If Y = 1 Then
                        If doneyet = False Then
                            newadostr = newconstring.Replace("<file>", fileName)
                            doneyet = True
                            GoTo lblagainadoney
                        End If
                    End If
                Next Y

                ' aicount is forced to 1 here so the stock fallback below is skipped even if the
                ' user cancels this picker.
                If mTable.Rows.Count > 0 Then

                    aicount = 1
                    Dim frmBatchList As New asFrmBatchList_net
                    frmBatchList.DG.DataSource = mTable
                    ' Right-aligns the numeric columns: Quantity, Free, Sale Rate, Disc% and MRP.
                    frmBatchList.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    frmBatchList.DG.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    frmBatchList.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    frmBatchList.DG.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    frmBatchList.DG.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Dim xRow As Integer
                    Dim xCol As Integer
                    Dim mCol As Integer
                    For mCol = 0 To frmBatchList.DG.ColumnCount - 1
                        frmBatchList.DG.AutoResizeColumn(mCol, DataGridViewAutoSizeColumnMode.AllCells)
                    Next

                    ' Column 12 is the blank expiry placeholder when expiry dates are off, so it
                    ' is hidden.
                    If GetParameterDataTable("useexpdate", False, 0) = False Then
                        frmBatchList.DG.Columns(12).Visible = False
                    End If

                    Application.DoEvents()
                    If aicount > 0 Then
                        Dim sGetPt As New Point

                        sGetPt = pmsObjectClientLocation(frmReturnForm.txtdescription)
                        frmBatchList.Location = sGetPt
                        frmBatchList.DG.Focus()
                        ' ip is always 0, so the first cell of the first row starts selected. This
                        ' block runs only when mTable has rows.
                        frmBatchList.DG.Item(ip, 0).Selected = True
                        frmBatchList.DG.CurrentCell = frmBatchList.DG.Item(ip, 0)
                        frmBatchList.ShowDialog()
                        ' ShowDialog is modal, so the grid's current row at this point is the one
                        ' the user left selected.
                        xRow = frmBatchList.DG.CurrentRow.Index
                        xCol = frmBatchList.DG.CurrentCell.ColumnIndex
                        ' The dialog ticks cbEscaped when the user backs out. Nothing is copied,
                        ' and control falls through to return 0.
                        If frmBatchList.cbEscaped.Checked = True Then
                            frmBatchList.Close()
                            frmBatchList = Nothing
                        Else

                            frmReturnForm.txtbatch.Text = frmBatchList.DG(2, xRow).Value.ToString

                            frmReturnForm.txtmrp.Text = frmBatchList.DG(11, xRow).Value.ToString
                            ' A scheme whose Val is 0 leaves the field blank. The discount check
                            ' below compares the text exactly to "0", so a value such as "0.00" is
                            ' still copied.
                            If Val(frmBatchList.DG(7, xRow).Value.ToString.Trim) = 0 Then
                                frmReturnForm.txtschm.Text = ""
                            Else
                                frmReturnForm.txtschm.Text = frmBatchList.DG(7, xRow).Value.ToString()
                            End If
                            frmReturnForm.txtcrate.Text = frmBatchList.DG(5, xRow).Value.ToString()
                            If frmBatchList.DG(6, xRow).Value.ToString.Trim = "0" Then
                                frmReturnForm.txtdisc.Text = ""
                            Else
                                frmReturnForm.txtdisc.Text = frmBatchList.DG(6, xRow).Value.ToString()
                            End If
                            If GetParameterDataTable("useexpdate", False, 0) = True Then
                                frmReturnForm.MaskedTextBox1.Text = frmBatchList.DG(12, xRow).Value.ToString
                            End If

                            frmReturnForm.txttax.Text = frmBatchList.DG(8, xRow).Value.ToString()
                            ' The original rate becomes the invoice rate only for a "Price Diff."
                            ' line and is cleared for every other product.
                            If frmReturnForm.txtprod.Text = "Price Diff." Then
                                frmReturnForm.txtinvrate.text = frmBatchList.DG(5, xRow).Value.ToString()
                            Else
                                frmReturnForm.txtinvrate.text = ""
                            End If

                            ' The grid is unbound before the form is closed and disposed, so the
                            ' table is released from it.
                            frmBatchList.DG.DataSource = Nothing
                            frmBatchList.DG.Rows.Clear()
                            frmBatchList.Close()
                            frmBatchList.Dispose()
                            frmReturnForm.txtqty.Focus()
                            ' The string "1" converts to the Integer 1 that tells the caller a
                            ' history row was applied.
                            Return "1"
                        End If
                    Else
                        frmReturnForm.txtdescription.Focus()
                        Return 1
                    End If
                End If

                ' Fallback when no invoice history was found: it lists every stock batch of the
                ' product from the current connection, with no party or date filter.
                If aicount = 0 Then
                    Dim Cname As String = String.Empty
                    Cname = batchName()
                    ' The stock layout differs from the history layout: 3 Qty, 4 expiry, 5 sale
                    ' rate, 6 scheme, 9 MRP, 10 discount. The purchase rate prefers pratewExcise
                    ' when positive, otherwise purchaserate + excise. For example, pratewExcise 0,
                    ' purchaserate 100 and excise 5 give 105.
                    Dim strSql As String = "select [PNO1], [PNO2], batchno AS [" & Cname & "], Quantity as [Qty],format(expdate,'MM/yyyy') as [Exp Date], salerate as [Sale Rate], Scheme ,iif(pratewExcise>0,pratewExcise,purchaserate+excise) as [Pur Rate],traderate as [Trade Rate],MRP,Discount from stock where pno1 =" & pno1
                    mTable1 = New DataTable
                    mTable1.Clear()
                    mTable1 = pmsFillDataTable(strSql, ADOStrcnn)
                    Dim frmBatchList As New asFrmBatchList_net
                    frmBatchList.DG.DataSource = mTable1
                    frmBatchList.DG.Columns(0).Width = 80
                    frmBatchList.DG.Columns(1).Width = 80
                    frmBatchList.DG.Columns(2).Width = 80
                    frmBatchList.DG.Columns(3).Width = 80
                    frmBatchList.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    frmBatchList.DG.Columns(4).Width = 80
                    frmBatchList.DG.Columns(5).Width = 80
                    frmBatchList.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    frmBatchList.DG.Columns(6).Width = 80
                    frmBatchList.DG.Columns(7).Width = 80
                    frmBatchList.DG.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    frmBatchList.DG.Columns(8).Width = 100
                    frmBatchList.DG.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    frmBatchList.DG.Columns(9).Width = 80
                    frmBatchList.DG.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    frmBatchList.DG.Columns(10).Width = 80
                    frmBatchList.DG.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    ' Column 4 holds the formatted expiry in this layout, so it is hidden when
                    ' expiry dates are off.
                    If GetParameterDataTable("useexpdate", False, 0) = False Then
                        frmBatchList.DG.Columns(4).Visible = False
                    End If

                    frmBatchList.lblProductName.Text = frmReturnForm.txtdescription.Text

                    ' Hides picker panels and labels that do not apply to this lookup.
                    frmBatchList.Panel4.Visible = False
                    frmBatchList.Label17.Visible = False
                    frmBatchList.Label19.Visible = False
                    frmBatchList.lblCases.Visible = False
                    frmBatchList.lblWeight.Visible = False
                    Dim iresult As Double
                    ' Compute returns DBNull when the table has no rows, so the total shows 0. For
                    ' example, two batches of 10 and 5 show 15.
                    iresult = If(IsDBNull(mTable1.Compute("sum(Qty)", "")), 0, mTable1.Compute("sum(Qty)", ""))
                    frmBatchList.lblToQty.Text = iresult.ToString
                    frmBatchList.lblBatches.Text = mTable1.Rows.Count.ToString()
                    Dim sGetPt1 As New Point

                    sGetPt1 = pmsObjectClientLocation(frmReturnForm.txtdescription)
                    frmBatchList.Location = sGetPt1
                    frmBatchList.DG.Focus()
                    frmBatchList.DG.Item(ip, 0).Selected = True
                    frmBatchList.DG.CurrentCell = frmBatchList.DG.Item(ip, 0)

                    frmBatchList.ShowDialog()
                    If frmBatchList.cbEscaped.Checked = True Then
                        frmBatchList.Close()
                        frmBatchList = Nothing
                    Else

                        Dim xrow1 As Integer
                        Dim xCol1 As Integer
                        xrow1 = frmBatchList.DG.CurrentRow.Index
                        xCol1 = frmBatchList.DG.CurrentCell.ColumnIndex
                        Application.DoEvents()
                        ' Values are copied by the stock column indexes. Tax and invoice rate are
                        ' not filled on this path.
                        frmReturnForm.txtbatch.Text = frmBatchList.DG(2, xrow1).Value.ToString
                        frmReturnForm.txtmrp.Text = frmBatchList.DG(9, xrow1).Value.ToString
                        If frmBatchList.DG(6, xrow1).Value.ToString.Trim = "0" Then
                            frmReturnForm.txtschm.Text = ""
                        Else
                            frmReturnForm.txtschm.Text = frmBatchList.DG(6, xrow1).Value.ToString()
                        End If
                        frmReturnForm.txtcrate.Text = frmBatchList.DG(5, xrow1).Value.ToString()
                        If frmBatchList.DG(10, xrow1).Value.ToString.Trim = "0" Then
                            frmReturnForm.txtdisc.Text = ""
                        Else
                            frmReturnForm.txtdisc.Text = frmBatchList.DG(10, xrow1).Value.ToString()
                        End If
                        ' Expiry is copied from column 4 only when expiry dates are in use,
                        ' matching the column hidden above.
                        If GetParameterDataTable("useexpdate", False, 0) = True Then
                            frmReturnForm.MaskedTextBox1.Text = frmBatchList.DG(4, xrow1).Value.ToString
                        End If


                        ' The grid is unbound and the picker closed and disposed before focus
                        ' moves to quantity. This path still ends by returning 0.
                        frmBatchList.DG.DataSource = Nothing
                        frmBatchList.DG.Rows.Clear()
                        frmBatchList.Close()
                        frmBatchList.Dispose()
                        frmReturnForm.txtqty.Focus()
                    End If
                End If
            End If
        End If

        ' Reached after a missing product, a cancelled picker or any stock-fallback outcome.
        Return 0
    End Function



End Module
