' Works out the discount rate for one party and product on a return, and lets the user pick a
' stock batch for the product chosen on a return form. The discount function loads the whole
' discount table and finds the party's district, then the state through district and area. It then
' tries up to twelve filters, from most to least specific, and reads the rate from the first
' match. The batch function lists one product's stock rows in a batch dialog and copies the chosen
' row's values back into the form's text boxes. Both use On Error Resume Next, so a failing
' statement is skipped instead of raised.
Imports System.Data.OleDb
Imports PMSWNET.pms
Partial Module mdlReturnF5
    ''' <summary>
    ''' Returns the discount rate as a Double boxed in Object, or 0 when the discount table, party
    ''' or product is missing, when the product is marked NODISCOUNT, or when no filter tier
    ''' matches.
    ''' </summary>
    Public Function Rk_ReturnDiscountMasterF5(ByVal InvoiceType As String, ByVal PartyCode As Object, ByVal ProductCode As Object) As Object
        ' Any failing statement is skipped, so a failed Fill leaves the table empty and the
        ' function returns 0 at the row-count check below.
        On Error Resume Next
        Dim DiscountArray As Double
        Dim strSQL As String = String.Empty
        Dim PartyCodeNo As Integer, Prodcodeno As Integer, s As Integer
        Dim Groupname As String = String.Empty
        ' The shared pms.less value is reset to zero on every call, before any early return.
        pms.less = 0.0
        Dim PriceIndex As Integer
        ' Only "Cash" gives index 2; every other invoice type gives 1. At the end, index 1 reads
        ' column cash and index 2 reads column credit.
        If InvoiceType = "Cash" Then PriceIndex = 2 Else PriceIndex = 1
        ' The discount table is read once here, and every tier below filters it in memory.
        strSQL = "Select * from discount"
        Dim sdsds As New DataTable
        sdsds = New DataTable()
        Dim daRR As New OleDbDataAdapter()
        daRR = New OleDbDataAdapter(strSQL, pms.ADOStrcnn)
        daRR.Fill(sdsds)
        daRR.Dispose()
        If sdsds.Rows.Count = 0 Then
            sdsds.Dispose()
            Return 0
        End If
        ' Val reads leading digits only, so "12A" becomes 12 and non-numeric text becomes 0.
        PartyCodeNo = Val(PartyCode)
        Dim DSSS As New DataTable
        DSSS = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & PartyCodeNo, "")
        If DSSS.Rows.Count = 0 Then DSSS.Dispose() : Return 0
        ' The party's district is used only to find its state.
        Dim PartyDistrictNo As Integer = Val(DSSS.Rows(0)("partydistrict").ToString)
        DSSS.Dispose()
        Prodcodeno = Val(ProductCode)
        Dim dsproduct As DataTable
        dsproduct = pmsReturnDataFromDatatable(Product, "pno1=" & Prodcodeno.ToString, "")
        If dsproduct.Rows.Count = 0 Then dsproduct.Dispose() : Return 0
        ' A NODISCOUNT value above zero gives 0, whatever discount rows exist.
        If dsproduct.Rows(0)("NODISCOUNT") > 0 Then Return 0
        Dim CompanyCodeNo As Integer = CInt(dsproduct.Rows(0)("company"))
        Groupname = CStr(dsproduct.Rows(0)("groupname"))
        dsproduct.Dispose()
        Dim dss5 As New DataTable
        ' The query goes from district to area to state; the where clause keeps only rows for the
        ' party's district.
        strSQL = "SELECT state.stateno FROM ((state LEFT JOIN area ON state.stateno = area.stateno) LEFT JOIN district ON area.areano = district.areano)  where district.districtno=" & PartyDistrictNo.ToString
        daRR = New OleDbDataAdapter()
        daRR = New OleDbDataAdapter(strSQL, pms.ADOStrcnn)
        daRR.Fill(dss5)
        Dim stateno As Integer = 0
        ' stateno stays 0 when the district has no state, and the four state tiers below are then
        ' skipped.
        If dss5.Rows.Count > 0 Then stateno = CInt(dss5.Rows(0)("stateno"))
        dss5.Dispose() : daRR.Dispose()
        Dim sdg As New DataTable
        ' Tier 1 looks for a row for this party and this exact product, with no company and a
        ' blank group name.
        sdg.Clear()
        'Party Wise Discount Verification Process
        sdg = pmsReturnDataFromDatatable(sdsds, "partycode=" & PartyCodeNo.ToString & " And prodcode=" & Prodcodeno.ToString.Trim & " And companycode=0 And len(trim(groupname))=0", "")
        If sdg.Rows.Count <= 0 Then
            sdg.Dispose()
            sdg = New DataTable
            sdg.Clear()
            ' Tier 2 looks for a party row that names the product's group.
            sdg = pmsReturnDataFromDatatable(sdsds, "partycode = " & PartyCodeNo.ToString.Trim & " And groupname ='" & Groupname.Trim & "' and prodcode=0 and companycode=0", "")
            If sdg.Rows.Count <= 0 Then
                sdg.Dispose()
                sdg = New DataTable
                sdg.Clear()
                ' Tier 3 looks for a party row for the product's company with blank group and
                ' product.
                sdg = pmsReturnDataFromDatatable(sdsds, "partycode = " & PartyCodeNo.ToString.Trim & " and companycode=" & CompanyCodeNo.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0", "")
                If sdg.Rows.Count <= 0 Then
                    sdg.Dispose()
                    sdg = New DataTable
                    sdg.Clear()
                    ' Tier 4 is the party-wide row, and only this party tier also requires
                    ' statecode 0.
                    sdg = pmsReturnDataFromDatatable(sdsds, "partycode =" & PartyCodeNo.ToString.Trim & " And companycode =0" & " And prodcode=0" & " And LEN(TRIM(groupname))=0 And Statecode =0", "")
                    If sdg.Rows.Count <= 0 Then
                        ' The state tiers follow the same order: product, group, company, then
                        ' state-wide, with partycode 0. Each one runs only while nothing has been
                        ' found. Example: for party 12 with no party rows, stateno 5 and company
                        ' 7, a row with statecode 5, partycode 0 and companycode 7 is chosen if no
                        ' state row names the product or group.
                        If stateno > 0 Then
                            sdg.Dispose()
                            sdg = New DataTable
                            sdg.Clear()
                            sdg = pmsReturnDataFromDatatable(sdsds, "statecode=" & stateno.ToString & " and partycode = 0  And prodcode=" & Prodcodeno.ToString.Trim & " And companycode=0 And LEN(TRIM(groupname))=0", "")
                        End If
                        If stateno > 0 Then
                            If sdg.Rows.Count <= 0 Then
                                sdg.Dispose()
                                sdg = New DataTable()
                                sdg.Clear()
                                sdg = pmsReturnDataFromDatatable(sdsds, "statecode=" & stateno.ToString & " and partycode = 0  And groupname='" & Groupname.ToString.Trim & "' and prodcode=0 and companycode=0", "")
                            End If
                        End If
                        If stateno > 0 Then
                            If sdg.Rows.Count <= 0 Then
                                sdg.Dispose()
                                sdg = New DataTable()
                                sdg.Clear()
                                sdg = pmsReturnDataFromDatatable(sdsds, "statecode=" & stateno.ToString & " and partycode = 0 and companycode=" & CompanyCodeNo.ToString.Trim & " and LEN(TRIM(groupname))=0 and prodcode=0", "")
                            End If
                        End If
                        If stateno > 0 Then
                            If sdg.Rows.Count <= 0 Then
                                sdg.Dispose()
                                sdg = New DataTable()
                                sdg.Clear()
                                sdg = pmsReturnDataFromDatatable(sdsds, "statecode=" & stateno.ToString & " and partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 and prodcode=0", "")
                            End If
                        End If
                        ' The global tiers require both partycode and statecode 0. Their order is
                        ' again product, group, company, then catch-all.
                        If sdg.Rows.Count <= 0 Then
                            sdg.Dispose()
                            sdg = New DataTable()
                            sdg.Clear()
                            sdg = pmsReturnDataFromDatatable(sdsds, "partycode = 0 and companycode=0 and LEN(TRIM(groupname))=0 And Statecode =0" & " and prodcode =" & Prodcodeno.ToString.Trim, "")
                        End If
                        If sdg.Rows.Count <= 0 Then
                            sdg.Dispose()
                            sdg = New DataTable()
                            sdg.Clear()
                            sdg = pmsReturnDataFromDatatable(sdsds, "partycode = 0 and groupname ='" & Groupname.Trim & "' and prodcode=0 and companycode=0 And Statecode =0", "")
                        End If
                        If sdg.Rows.Count <= 0 Then
                            sdg.Dispose()
                            sdg = New DataTable()
                            sdg.Clear()
                            sdg = pmsReturnDataFromDatatable(sdsds, "partycode = 0 and companycode =" & CompanyCodeNo.ToString.Trim & " and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0", "")
                        End If
                        If sdg.Rows.Count <= 0 Then
                            sdg.Dispose()
                            sdg = New DataTable()
                            sdg.Clear()
                            ' This catch-all row, with every key zero or blank, applies when
                            ' nothing more specific exists.
                            sdg = pmsReturnDataFromDatatable(sdsds, "partycode=0 and companycode=0 and prodcode=0 and LEN(TRIM(groupname))=0 And Statecode =0", "")
                        End If
                    End If
                End If
            End If
        End If
        ' When several rows match the winning tier, the first row in table order gives the rate.
        If sdg.Rows.Count = 0 Then Return 0
        If PriceIndex = 1 Then
            DiscountArray = CDbl(sdg.Rows(0)("cash"))
        ElseIf PriceIndex = 2 Then
            DiscountArray = CDbl(sdg.Rows(0)("credit"))
        End If
        sdg.Dispose()
        Return DiscountArray
    End Function

    ''' <summary>
    ''' The form is passed untyped, so its controls are resolved at run time, and a missing control
    ''' fails silently under On Error.
    ''' </summary>
    Public Function pmsSalesReturnBachF11_CTRL_D(ByVal frmReturnForm) As Object

        On Error Resume Next
        Dim semrr As String = String.Empty
        Dim ipno As Integer

        Dim SQLTEXT As String = String.Empty

        semrr = frmReturnForm.txtdescription.Text
        ' Without a selected product name, nothing is queried.
        If semrr = "" Then
            MsgBox("Sorry!" & vbCr & "Please select Product Name first to view stock!", MsgBoxStyle.Information, "Invalid Product")
            Exit Function
        End If
        Dim DSSEM As New DataTable
        mm = semrr.LastIndexOf(" ") + 1
        ipno = Val(frmReturnForm.txtdescriptionNo.Text)
        Dim batchtext As String = String.Empty
        batchtext = batchName()
        ' The column order fixes the grid indices used below: 2 batch, 3 Qty, 4 Exp Date, 5 Sale
        ' Rate, 6 Scheme, 9 MRP. Pur Rate uses pratewExcise when it is positive, else purchaserate
        ' plus excise.
        SQLTEXT = "select [PNO1], [PNO2], batchno AS [" & batchtext & "], Quantity as [Qty],format(expdate,'MM/yyyy') as [Exp Date], salerate as [Sale Rate], Scheme ,iif(pratewExcise>0,pratewExcise,purchaserate+excise) as [Pur Rate],traderate as [Trade Rate],MRP from stock where pno1 =" & ipno
        DSSEM = New DataTable
        DSSEM.Clear()
        DSSEM = KbModCommonForAll.pmsFillDataTable(SQLTEXT, pms.ADOStrcnn)
        Dim frm As asFrmBatchList_net = New asFrmBatchList_net()
        frm.DG.DataSource = DSSEM
        frm.DG.Columns(0).Width = 80
        frm.DG.Columns(1).Width = 80
        frm.DG.Columns(2).Width = 80
        frm.DG.Columns(3).Width = 80
        frm.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        frm.DG.Columns(4).Width = 80
        frm.DG.Columns(5).Width = 80
        frm.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        frm.DG.Columns(6).Width = 80
        frm.DG.Columns(7).Width = 80
        frm.DG.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        frm.DG.Columns(8).Width = 100
        frm.DG.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        frm.DG.Columns(9).Width = 80
        frm.DG.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' The expiry column is hidden, and later not copied back, when the useexpdate parameter is
        ' off.
        If GetParameterDataTable("useexpdate", False, 0) = False Then
            frm.DG.Columns(4).Visible = False
        End If
        frm.lblProductName.Text = frmReturnForm.txtdescription.Text
        frm.Panel4.Visible = False
        frm.Label17.Visible = False
        frm.Label19.Visible = False
        frm.lblCases.Visible = False
        frm.lblWeight.Visible = False
        Dim qty As Integer = 0
        ' Compute sums the Qty column. For a product with no stock rows it yields DBNull, the
        ' conversion fails and is skipped, and qty stays 0.
        qty = DSSEM.Compute("sum(Qty)", "")
        frm.lblToQty.Text = CStr(qty)
        frm.lblBatches.Text = CStr(DSSEM.Rows.Count)
        Dim pp As New Point()
        ' The dialog opens at the screen position of the description box.
        pp = pmsObjectClientLocation(frmReturnForm.txtdescription)
        frm.Location = pp
        frm.DG.Focus()
        ' The batch cell of the first row is preselected. On an empty grid this fails and is
        ' skipped.
        frm.DG(2, 0).Selected = True
        frm.DG.CurrentCell = frm.DG.Item(2, 0)
        frm.ShowDialog()
        ' A checked cbEscaped means the dialog was cancelled, and no form field is changed.
        If frm.cbEscaped.Checked = True Then frm.Close() : frm = Nothing : Exit Function
        Dim btnrow As Integer = frm.DG.CurrentRow.Index
        Dim btncel As Integer = frm.DG.CurrentCell.ColumnIndex
        Application.DoEvents()
        ' Values come from the current row at the time the dialog closed.
        frmReturnForm.txtbatch.Text = frm.DG(2, btnrow).Value.ToString
        frmReturnForm.txtmrp.Text = frm.DG(9, btnrow).Value.ToString
        ' A scheme of "0" is shown as blank rather than zero.
        If frm.DG(6, btnrow).Value.ToString.Trim = "0" Then
            frmReturnForm.txtschm.Text = ""
        Else
            frmReturnForm.txtschm.Text = frm.DG(6, btnrow).Value.ToString
        End If
        ' The stock sale rate fills txtcrate.
        frmReturnForm.txtcrate.Text = frm.DG(5, btnrow).Value.ToString
        If GetParameterDataTable("useexpdate", False, 0) = True Then
            frmReturnForm.MaskedTextBox1.Text = frm.DG(4, btnrow).Value.ToString
        End If
        frm.Close() : frm.Dispose()
        ' Focus moves to quantity, the next field after choosing a batch.
        frmReturnForm.txtqty.Focus()
    End Function

End Module
