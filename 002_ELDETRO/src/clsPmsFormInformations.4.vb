' Two late-bound form helpers that each gather product-related rows, shape them into a DataTable
' and show them modally in a new pmsFrmFormInformations grid. The first takes the product code
' from the calling form and unions its sale and transfer-out invoice lines, plus pack lines when a
' parameter2 flag is set. It queries the current database first and then each company database
' file in turn when the current one has none, and sorts, totals and displays the result. The
' second walks the rows of the chosen tax plan in orderby order, computes each tax, surcharge or
' discount line from the form's amount fields, and lists them with their account names.
Imports System.Data.OleDb
Imports PMSWNET.common
Partial Public Class clsPmsFormInformations
    ''' <summary>
    ''' asFrm is late-bound, so it must expose Text70 and TextPrd; any failure inside the Try,
    ''' including a missing member, ends in a message box with TextPrd made editable again.
    ''' </summary>
    Public Sub PreviousSaleDetails_CTRL_D_Product_Replacein_out(ByVal asFrm As Object)
        Dim sta As String
        Dim productcode As Integer
        Dim mSQlString As String
        Dim msdadp As OleDbDataAdapter
        Dim dtinvd As Datatable
        Dim productreplacein, h, curdbexist As Integer
        Dim recordfound As Integer
        Try
            sta = String.Empty
            sta = asFrm.Text70.Text
            ' An empty Text70 stops here before any query runs; otherwise Val keeps only the
            ' leading number, so text such as "12AB" becomes product 12.
            If sta = "" Then
                MsgBox("First Select The Product")
                Exit Sub
            Else
                productcode = Val(asFrm.Text70.Text)
            End If
            mSQlString = String.Empty
            msdadp = New OleDbDataAdapter
            dtinvd = New DataTable
            mSQlString = "select * from parameter"
            msdadp = New OleDbDataAdapter(mSQlString, pms.ADOStrcnn)
            msdadp.Fill(dtinvd)
            msdadp.Dispose()
            ' Rows(0) assumes the parameter table has at least one row; an empty table raises an
            ' exception that the Catch turns into a message.
            If Not IsDBNull(dtinvd.Rows(0).Item("BillSeriesSize")) Then
                productreplacein = dtinvd.Rows(0).Item("BillSeriesSize")
            Else
                productreplacein = 1
            End If
            ' The filter only returns rows whose fieldvalue1 is 1, so curdbexist ends as 1 when
            ' the flag row exists and stays 0 when it does not.
            mSQlString = "select * from parameter2 where ucase(fieldname1)='SHOWPACKINSALECTRLD' and fieldvalue1=1"
            dtinvd.Dispose()
            dtinvd.Clear()
            dtinvd = New DataTable
            msdadp = New OleDbDataAdapter(mSQlString, pms.ADOStrcnn)
            msdadp.Fill(dtinvd)
            msdadp.Dispose()
            h = 0
            h = 0
            h = dtinvd.Rows.Count
            If h > 0 Then
                curdbexist = dtinvd.Rows(0).Item("fieldvalue1")
            End If
            ' With the flag off only sales and transfers are listed; with it on, pack invoices are
            ' added as a third UNION branch.
            If curdbexist = 0 Then
                ' Inv No shows numberd as text when it is above zero, e.g. 125 gives "125",
                ' otherwise the prefixed invno such as "SALE-" & invno; UNION also merges
                ' identical lines from the branches.
                mSQlString = "select iif(sale.numberd>0,ltrim(rtrim(str(sale.numberd))),'SALE-'+saledetail.invno) AS [Inv No],format(sale.invdate,'dd/MM/yyyy') as [Inv Date], saledetail.Quantity ,saledetail.freequantity as [Free],saledetail.MRP,saledetail.Rate, saledetail.discountper as [Disc%],party.pname as [Party Name],sale.invdate from (sale inner join saledetail on sale.invno=saledetail.invno) left join party on sale.pcode=party.pcode  where saledetail.pno1=" & productcode.ToString & " union " & _
                                 " select iif(transferout.numberd>0,ltrim(rtrim(str(transferout.numberd))),'TOUT-'+transferout.invno) AS [Inv No],format(transferout.invdate,'dd/MM/yyyy') as [Inv Date], transferoutdetail.Quantity,transferoutdetail.freequantity as [Free], transferoutdetail.MRP,transferoutdetail.Rate,transferoutdetail.discountper as [Disc%], party.pname as [Party Name],transferout.invdate from (transferout inner join transferoutdetail on transferout.invno = transferoutdetail.invno)   left join party on transferout.pcode=party.pcode where transferoutdetail.pno1=" & productcode.ToString
            Else
                mSQlString = "select iif(sale.numberd>0,ltrim(rtrim(str(sale.numberd))),'SALE-'+saledetail.invno) AS [Inv No],format(sale.invdate,'dd/MM/yyyy') as [Inv Date], saledetail.Quantity ,saledetail.freequantity as [Free],saledetail.MRP,saledetail.Rate, saledetail.discountper as [Disc%],party.pname as [Party Name],sale.invdate from (sale inner join saledetail on sale.invno=saledetail.invno) left join party on sale.pcode=party.pcode  where saledetail.pno1=" & productcode.ToString & " union " & _
                                 " select iif(transferout.numberd>0,ltrim(rtrim(str(transferout.numberd))),'TOUT-'+transferout.invno) AS [Inv No],format(transferout.invdate,'dd/MM/yyyy') as [Inv Date], transferoutdetail.Quantity,transferoutdetail.freequantity as [Free], transferoutdetail.MRP,transferoutdetail.Rate,transferoutdetail.discountper as [Disc%], party.pname as [Party Name],transferout.invdate from (transferout inner join transferoutdetail on transferout.invno = transferoutdetail.invno)   left join party on transferout.pcode=party.pcode where transferoutdetail.pno1=" & productcode.ToString & " union " & _
                            " select iif(pack.numberd>0,ltrim(rtrim(str(pack.numberd))),'PACK-'+pack.invno) AS [Inv No],format(PACK.invdate,'dd/MM/yyyy') as [Inv Date], PACKDETAIL.Quantity,PACKDETAIL.freequantity as [Free], PACKDETAIL.MRP,PACKDETAIL.Rate,PACKDETAIL.discountper as [Disc%], party.PNAME as [Party Name],pack.invdate from (pack inner join packdetail on pack.invno=packdetail.invno)  left join party on pack.pcode=party.pcode  where packdetail.pno1=" & productcode.ToString
            End If
            Dim dtOutQty As New DataTable
            msdadp = New OleDbDataAdapter(mSQlString, pms.ADOStrcnn)
            msdadp.Fill(dtOutQty)
            h = 1
            ' When the current database has matches, Text70 is locked so the product code cannot
            ' be edited.
            If dtOutQty.Rows.Count > 0 Then
                asFrm.Text70.ReadOnly = True
            Else
                Dim mpdbexist As Integer
                Dim pathCPY As String = String.Empty
                Dim companycount As Integer = pms.CompanyListReturn(Nothing)
                ' The company databases are searched from the last listed down to the first, and
                ' the search stops at the first one that returns any rows.
                For mpdbexist = companycount To 1 Step -1
                    Dim originalConnectionString As String
                    Dim connectionStringWithPassword As String
                    originalConnectionString = String.Empty
                    connectionStringWithPassword = String.Empty
                    originalConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=<file>.accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
                    pathCPY = pms.CompanyListReturn(mpdbexist)
                    pathCPY = WArea & pathCPY
                    connectionStringWithPassword = originalConnectionString.Replace("<file>", pathCPY)
                    dtOutQty.Dispose()
                    dtOutQty.Clear()
                    dtOutQty = New DataTable
                    msdadp = New OleDbDataAdapter(mSQlString, connectionStringWithPassword)
                    msdadp.Fill(dtOutQty)
                    If dtOutQty.Rows.Count > 0 Then
                        recordfound = 1
                        Exit For
                    End If
                Next
                ' When no company database returns rows, the method leaves without showing a
                ' window.
                If recordfound = 0 Then Exit Sub
            End If
            If dtOutQty.Rows.Count > 0 Then
                Dim dv = New DataView()
                dv = dtOutQty.DefaultView
                ' Sorting uses the raw invdate column because the formatted dd/MM/yyyy text would
                ' not order chronologically, e.g. 02/01 sorting before 15/12 of the earlier year.
                dv.Sort = "invdate desc"
                Dim dt As New DataTable
                dt = dv.ToTable
                ' The sums are taken before the summary rows are added, so they cover only invoice
                ' lines; e.g. quantities 10 and 5 with free 2 and 0 give 15 and 2.
                Dim totalqty As Double = dt.Compute("sum(Quantity)", "")
                Dim totalfree As Double = dt.Compute("sum(Free)", "")
                Dim totrw As DataRow
                ' Three rows are appended: a blank spacer, the total row, and another blank row.
                totrw = dt.NewRow
                dt.Rows.Add(totrw)
                totrw = dt.NewRow
                dt.Rows.Add(totrw)
                ' Index 1 is the Inv Date column, so "Total" sits beside the Quantity (2) and Free
                ' (3) sums.
                totrw(1) = "Total"
                totrw(2) = totalqty
                totrw(3) = totalfree.ToString
                totrw = dt.NewRow
                dt.Rows.Add(totrw)
                ' Column 8 is the raw invdate; it is removed only after sorting, since it was
                ' needed for the order but not for display.
                dt.Columns.RemoveAt(8)
                Dim frmmaster2 As New pmsFrmFormInformations
                mSQlString = asFrm.Text70.Text.trim
                frmmaster2.Text = "Previous Invoice Details of " & mSQlString
                ' The record count comes from dtOutQty, so it excludes the three appended summary
                ' rows.
                frmmaster2.tssMsg.Text = "Previous Invoice Details of Product: " & mSQlString & "   [" & dtOutQty.Rows.Count.ToString & " record(s)]"
                frmmaster2.DG.Rows.Clear()
                frmmaster2.DG.DataSource = dt
                ' Widths and right alignment are set by position for the eight remaining columns;
                ' the numeric columns 2 to 6 are right-aligned.
                frmmaster2.DG.Columns(0).Width = 100
                frmmaster2.DG.Columns(1).Width = 80
                frmmaster2.DG.Columns(2).Width = 75
                frmmaster2.DG.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                frmmaster2.DG.Columns(3).Width = 75
                frmmaster2.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                frmmaster2.DG.Columns(4).Width = 75
                frmmaster2.DG.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                frmmaster2.DG.Columns(5).Width = 75
                frmmaster2.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                frmmaster2.DG.Columns(6).Width = 65
                frmmaster2.DG.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                frmmaster2.DG.Columns(7).Width = 200
                frmmaster2.ShowDialog(asFrm)
                dt.Dispose()
                dv.Dispose()
                frmmaster2 = Nothing
            End If
            dtOutQty.Dispose()
            dtinvd.Dispose()
            ' TextPrd is made editable again on success and in the Catch, but not on the early
            ' Exit Sub paths.
            asFrm.TextPrd.ReadOnly = False
        Catch ex As Exception
            asFrm.TextPrd.ReadOnly = False
            MsgBox(ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a breakdown of the selected tax plan for the product on the late-bound form, using
    ''' Text9 as the base amount, Text33 as the free amount and Combo10 as the plan name.
    ''' </summary>
    Public Sub pmsTaxDetails(ByVal asFrm As Object)
        Dim sTaxPlan As String = String.Empty
        sTaxPlan = asFrm.TextPrd.Text
        If sTaxPlan = "" Then
            MsgBox("First Select The Product.")
            Exit Sub
        End If
        Dim pcode As Integer = Val(asFrm.TextPrd.AccessibleDescription)
        Dim massamt As Double = Val(asFrm.Text23.Text) * Val(asFrm.Text8.Text)
        ' mfreeamt is subtracted from the base on every after-discount row and on every discount
        ' row.
        Dim mfreeamt As Double = Val(asFrm.Text33.Text)
        Dim mtotamt As Double = 0
        Dim mtotaxsur As Double = 0
        Dim taxplannm As String = String.Empty
        taxplannm = asFrm.Combo10.Text
        If taxplannm = "" Then
            MsgBox("First Select The Tax Plan")
            Exit Sub
        End If
        ' The tax plan table is cached in dtMaster_TAXPlan and reloaded when it has never been
        ' filled or is empty.
        If dtMaster_TAXPlan Is Nothing Then
            dtMaster_TAXPlan = pmsFillDataTable("select * from taxplan", ADOStrcnn)
        End If
        If dtMaster_TAXPlan.Rows.Count = 0 Then
            dtMaster_TAXPlan = pmsFillDataTable("select * from taxplan", ADOStrcnn)
        End If
        Dim dt As New DataTable
        Dim dr() As DataRow
        Dim tax As Double
        Dim datrow As DataRow
        Dim totaltax, totaldisc As Double
        ' Only rows of the chosen plan are used, ordered by orderby, because later rows depend on
        ' amounts accumulated by earlier ones.
        dr = dtMaster_TAXPlan.Select("taxname='" & taxplannm.Trim & "'", "orderby")
        If dr.Length = 0 Then
            Exit Sub
        End If
        ' All columns are strings because every value is stored already formatted to two decimals.
        dt.Columns.Add(New DataColumn("Amount", GetType(String)))
        dt.Columns.Add(New DataColumn("Percent", GetType(String)))
        dt.Columns.Add(New DataColumn("Tax/Sur./Disc.", GetType(String)))
        dt.Columns.Add(New DataColumn("Before / After", GetType(String)))
        dt.Columns.Add(New DataColumn("Tax Amount", GetType(String)))
        dt.Columns.Add(New DataColumn("A/C Name", GetType(String)))
        tax = Val(asFrm.Text9.Text)
        ' common.tt is shared state holding the current base; once a surcharge row replaces it,
        ' later rows in this loop also use the new base.
        common.tt = tax
        For i As Integer = 0 To dr.Length - 1
            datrow = dt.NewRow
            ' The row is added before the percent check, so a zero-percent plan row shows as a
            ' blank line.
            dt.Rows.Add(datrow)
            If Val(dr(i)("percent")) <> 0 Then
                ' A surcharge is computed on the tax accumulated so far (mtotamt), not on the
                ' product amount.
                If dr(i)("taxsur") = 2 Then
                    common.tt = mtotamt
                End If
                If dr(i)("afterbefore") = 1 Then
                    datrow(0) = Format(common.tt - mfreeamt, "########0.00")
                Else
                    datrow(0) = Format(common.tt, "########0.00")
                End If
                datrow(1) = Format(dr(i)("percent"), "########0.00")
                If dr(i)("taxsur") = 1 Then
                    datrow(2) = "Tax"
                ElseIf dr(i)("taxsur") = 2 Then
                    datrow(2) = "Surcharge"
                ElseIf dr(i)("taxsur") = 3 Then
                    datrow(2) = "Discount"
                End If
                If dr(i)("afterbefore") = 1 Then
                    datrow(3) = "After Dis."
                ElseIf dr(i)("afterbefore") = 2 Then
                    datrow(3) = "Before Dis."
                End If
                ' Tax rows add to mtotamt and totaltax; discount rows set mtotaxsur, which a later
                ' after-discount tax row subtracts from mtotamt; surcharge rows are only displayed
                ' and add to neither total.
                If dr(i)("afterbefore") = 1 Then
                    If dr(i)("taxsur") = 1 Then
                        mtotamt = mtotamt - mtotaxsur + ((common.tt - mfreeamt) * dr(i)("percent")) / 100
                        totaltax += ((common.tt - mfreeamt) * dr(i)("percent")) / 100
                        tax = ((common.tt - mfreeamt) * dr(i)("percent")) / 100
                    ElseIf dr(i)("taxsur") = 3 Then
                        mtotaxsur = mtotamt - mtotaxsur + ((common.tt - mfreeamt) * dr(i)("percent")) / 100
                        totaldisc = totaldisc + ((common.tt - mfreeamt) * dr(i)("percent")) / 100
                        tax = ((common.tt - mfreeamt) * dr(i)("percent")) / 100
                    End If
                Else
                    If dr(i)("taxsur") = 1 Then
                        mtotamt += (common.tt * dr(i)("percent")) / 100
                        totaltax += (common.tt * dr(i)("percent")) / 100
                        tax = (common.tt * dr(i)("percent")) / 100
                    ElseIf dr(i)("taxsur") = 3 Then
                        mtotaxsur = mtotamt - mtotaxsur + ((common.tt - mfreeamt) * dr(i)("percent")) / 100
                        totaldisc = totaldisc + ((common.tt - mfreeamt) * dr(i)("percent")) / 100
                        tax = ((common.tt - mfreeamt) * dr(i)("percent")) / 100
                    End If
                End If
                ' Example: base 1000 and free 100, with a 5% after-discount tax, gives Amount
                ' 900.00 and Tax Amount 45.00, so mtotamt is 45; a following 10% before-discount
                ' surcharge then gives Amount 45.00 and Tax Amount 4.50.
                If dr(i)("afterbefore") = 1 Then
                    datrow(4) = Format((((common.tt - mfreeamt) * dr(i)("percent")) / 100), "########0.00")
                ElseIf dr(i)("afterbefore") = 2 Then
                    datrow(4) = Format(((common.tt * dr(i)("percent")) / 100), "########0.00")
                End If
                ' The party table is loaded on demand when it is empty, so the account name can be
                ' looked up.
                If PartyTableAll.Rows.Count = 0 Then
                    KbPartyThreadTsk(Nothing, "", 1, "", 0)
                End If
                Dim dv As New DataView
                ' DefaultView is shared by every user of PartyTableAll, so the filter is cleared
                ' afterwards to avoid leaving other views filtered.
                dv = PartyTableAll.DefaultView()
                dv.RowFilter = "pcode=" & dr(i)("account")
                If dv.Count > 0 Then
                    ' The account name stays blank when no party matches the plan row's account
                    ' code.
                    datrow(5) = dv(0)("pname")
                End If
                dv.RowFilter = ""
            End If
        Next
        Dim frmmaster2 As New pmsFrmFormInformations
        frmmaster2.Text = "Tax Details: " & taxplannm
        frmmaster2.tssMsg.Text = "Tax " & taxplannm & " Details on Product: " & asFrm.textprd.text
        frmmaster2.DG.DataSource = Nothing
        frmmaster2.DG.Rows.Clear()
        frmmaster2.DG.DataSource = dt
        frmmaster2.DG.Columns(0).Width = 100
        frmmaster2.DG.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        frmmaster2.DG.Columns(1).Width = 80
        frmmaster2.DG.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.BottomRight
        frmmaster2.DG.Columns(2).Width = 110
        frmmaster2.DG.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        frmmaster2.DG.Columns(3).Width = 100
        frmmaster2.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        frmmaster2.DG.Columns(4).Width = 100
        frmmaster2.DG.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        frmmaster2.DG.Columns(5).Width = 150
        frmmaster2.DG.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        ' The grid window is shown modally over the calling form, and this method resumes only
        ' after it is closed.
        frmmaster2.ShowDialog(asFrm)
        dr = Nothing
        dt = Nothing
        datrow = Nothing
        frmmaster2 = Nothing

    End Sub
 
End Class
