' Holds three form helpers that read from and write to other parts of the program through shared
' connections, tables and form controls. The first reads the saved sale lines for one party and
' one product. It searches other company databases when the current one has none, turns each line
' into display text and shows the result in a modal grid. The second compares a textbox's text on
' leave with the text saved on enter, so callers can skip processing when nothing changed. The
' third splits an order quantity into billed and free parts using the first scheme that applies on
' the form's date.
Imports System.Reflection
Imports PMSWNET.DateFormatDll.Module1
Imports PMSWNET.StockUpdateDll_wosmd.Module1
Imports System.Web.Script.Serialization
Imports PmsWebApi.DTO
Imports System.Data.Odbc
Imports Microsoft.Office.Interop.Access

Partial Module Module7
    Sub pmsLatestInformationOfPartyAndProduct(ByVal asFrm As Object, ByVal partyCode As Integer, ByVal ProductCode As Integer)
        Dim dt As New DataTable
        Dim dtatadapters As New OleDb.OleDbDataAdapter
        Dim mySelectQuery As String

        Dim sizeOfBill As Integer
        ' Reads the invoice series size from the first parameter row, defaulting to 1 when it is
        ' null; Rows(0) assumes the parameter table holds at least one row.
        mySelectQuery = "select BillSeriesSize from parameter"
        dtatadapters = New OleDb.OleDbDataAdapter(mySelectQuery, ADOStrcnn)
        dtatadapters.Fill(dt)
        dtatadapters.Dispose()
        If Not IsDBNull(dt.Rows(0)("BillSeriesSize")) Then
            sizeOfBill = dt.Rows(0)("BillSeriesSize")
        Else
            sizeOfBill = 1
        End If

        ' Sorts by the numeric value of the invoice number from position sizeOfBill onward, newest
        ' first. With size 3, "AB125" gives Mid "125", value 125, so AB125 comes before AB99,
        ' where text order would not. With size 1 the whole number is taken.
        mySelectQuery = "select saledetail.*,sale.invdate  from saledetail inner join sale on saledetail.invno = sale.invno " _
                         & " where sale.pcode=" & partyCode.ToString & " and saledetail.pno1=" & ProductCode.ToString _
                         & " order by val(mid(saledetail.invno," & sizeOfBill.ToString.Trim & ")) desc"
        dtatadapters = New OleDb.OleDbDataAdapter(mySelectQuery, ADOStrcnn)
        dt.Dispose()
        dt.Clear()
        dt = New DataTable
        dtatadapters.Fill(dt)

        'this process is only for here because in conursal party and products are not present in current company database that time.
        If dt.Rows.Count > 0 Then

        Else
            ' Runs the same query against each listed company database, from the last index down
            ' to the first, and keeps the first result that has rows.
            Dim flgis As Integer = 0
            Dim CompanyCount As Integer = pms.CompanyListReturn()
            For i = CompanyCount To 1 Step -1
                Dim myaccessconnectionst As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=<file>.accdb;" _
                                          & "Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd
                Dim cmpId As String = pms.CompanyListReturn(i)
                cmpId = WArea + cmpId
                myaccessconnectionst = myaccessconnectionst.Replace("<file>", cmpId)

                dt.Dispose()
                dt.Clear()
                dt = New DataTable

                dtatadapters = New OleDb.OleDbDataAdapter(mySelectQuery, myaccessconnectionst)

                dtatadapters.Fill(dt)
                If dt.Rows.Count > 0 Then
                    flgis = 1
                    Exit For
                End If

            Next
            ' No company had a matching sale, so nothing is shown.
            If flgis = 0 Then Exit Sub
        End If
        If dt.Rows.Count = 0 Then
            Exit Sub
        End If
        ' Every column is String, so the grid shows the formatted text exactly as built below.
        Dim tbl As New DataTable()
        Dim Row As DataRow
        tbl.Columns.Add(New DataColumn("Inv No.", GetType(String)))
        tbl.Columns.Add(New DataColumn("Inv Date", GetType(String)))
        tbl.Columns.Add(New DataColumn("Batch No.", GetType(String)))
        tbl.Columns.Add(New DataColumn("Qty", GetType(String)))
        tbl.Columns.Add(New DataColumn("Free", GetType(String)))
        tbl.Columns.Add(New DataColumn("Scheme", GetType(String)))
        tbl.Columns.Add(New DataColumn("MRP", GetType(String)))
        tbl.Columns.Add(New DataColumn("Rate", GetType(String)))
        tbl.Columns.Add(New DataColumn("Amount", GetType(String)))

        tbl.Columns.Add(New DataColumn("Net Rate", GetType(String)))
        tbl.Columns.Add(New DataColumn("Net Amount", GetType(String)))
        tbl.Columns.Add(New DataColumn("Tax Plan", GetType(String)))
        tbl.Columns.Add(New DataColumn("Master Dis%", GetType(String)))
        tbl.Columns.Add(New DataColumn("Dis1%", GetType(String)))
        tbl.Columns.Add(New DataColumn("Dis2%", GetType(String)))
        tbl.Columns.Add(New DataColumn("Dis3%", GetType(String)))
        tbl.Columns.Add(New DataColumn("Cash Dis%", GetType(String)))
        For Each Row In dt.Rows
            Dim Nrow As DataRow
            Nrow = tbl.NewRow
            tbl.Rows.Add(Nrow)
            Nrow(0) = Row("invno")
            Nrow(1) = Format(Row("invdate"), "dd/MM/yy")
            Nrow(2) = Row("batchno")
            ' Whole quantities are copied as they are, and fractional ones get two decimals: 2.5
            ' becomes "2.50".
            If Int(Row("quantity")) <> Row("quantity") Then
                Nrow(3) = Format(Row("quantity"), "########0.00")
            Else
                Nrow(3) = Row("quantity")
            End If
            ' Free quantity keeps one or two decimals when fractional: 2.25 stays "2.25" and 0.5
            ' shows as ".5".
            If Int(Row("freequantity")) <> Row("freequantity") Then
                Nrow(4) = Format(Row("freequantity"), "########.0#")
            Else
                Nrow(4) = Row("freequantity")
            End If
            ' Shows the saved scheme text when there is one; otherwise a "qty+free" ratio is
            ' worked out from the line itself.
            If Row("scheme").ToString.Trim.Length > 0 Then
                Nrow(5) = Row("scheme")
            Else
                If Row("freequantity") > 0 Then
                    Dim xscheme, ftr, spj As Integer
                    Dim scheme1, scheme2
                    If Int(Row("quantity")) = Row("quantity") Or Int(Row("quantity")) = Row("quantity") Then
                        xscheme = Int(Row("quantity"))
                        ftr = Int(Row("freequantity"))
                        ' Only whole quantity and free values are reduced to a ratio; fractional
                        ' ones are shown as formatted numbers joined by "+".
                        If xscheme = Row("quantity") And ftr = Row("freequantity") Then
                            If xscheme < ftr Then
                                spj = xscheme
                            Else
                                spj = ftr
                            End If
                            ' Example: quantity 10 and free 2 give 10 Mod 2 = 0, so 5 and 1; the
                            ' loop over 2..2 finds no common divisor of 5 and 1, and the cell
                            ' reads "5+1".
                            If xscheme Mod ftr = 0 Then
                                xscheme = xscheme / ftr
                                ftr = 1
                            End If
                            scheme1 = xscheme
                            scheme2 = ftr
                            ' Tries each divisor from 2 up to the smaller of the two values and
                            ' divides both when it divides each of them.
                            For ii = 2 To spj
                                If scheme1 Mod ii = 0 And scheme2 Mod ii = 0 Then
                                    scheme1 = scheme1 / ii
                                    scheme2 = scheme2 / ii
                                End If
                            Next
                        Else
                            scheme1 = Format(Row("quantity"), "####0.#0")
                            scheme2 = Format(Row("freequantity"), "####0.#0")
                        End If
                    Else
                        scheme1 = Format(Row("quantity"), "####0.#0")
                        scheme2 = Format(Row("freequantity"), "####0.#0")
                    End If
                    Nrow(5) = scheme1.ToString.Trim & "+" & scheme2.ToString.Trim
                Else
                    ' A blank scheme with zero free quantity is labelled rather than left empty.
                    Nrow(5) = "No Scheme"
                End If
            End If
            Nrow(6) = Format(Row("MRP"), "########0.00")
            Nrow(7) = Format(Row("rate"), "########0.00")
            Nrow(8) = Format(Row("amount"), "########0.00")
            Nrow(9) = Format(Row("NetRate"), "########0.00")
            Nrow(10) = Format(Row("NetAmount"), "########0.00")
            ' Tax plan and cash discount are copied unformatted, while the other amounts get two
            ' decimals.
            Nrow(11) = Row("taxper")
            Nrow(12) = Format(Row("discountper"), "########0.00")
            Nrow(13) = Format(Row("discount1"), "########0.00")
            Nrow(14) = Format(Row("discount2"), "########0.00")
            Nrow(15) = Format(Row("discount3"), "########0.00")
            Nrow(16) = Row("cashdis")
        Next
        ' Grid column indexes follow the order in which tbl's columns were added, so adding or
        ' moving a column in tbl shifts every width and alignment below.
        Dim Frm As New pmsFrmFormInformations
        Frm.Text = "Latest Information of Party and Product"
        Frm.DG.DataSource = tbl
        Frm.DG.Columns(0).Width = 70
        Frm.DG.Columns(1).Width = 80
        Frm.DG.Columns(2).Width = 85
        Frm.DG.Columns(3).Width = 70
        Frm.DG.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(4).Width = 70
        Frm.DG.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(5).Width = 80
        Frm.DG.Columns(6).Width = 80
        Frm.DG.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(7).Width = 80
        Frm.DG.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(8).Width = 80
        Frm.DG.Columns(9).Width = 90
        Frm.DG.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(10).Width = 90
        Frm.DG.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(11).Width = 90
        Frm.DG.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(12).Width = 90
        Frm.DG.Columns(12).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(13).Width = 90
        Frm.DG.Columns(13).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(14).Width = 90
        Frm.DG.Columns(14).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(15).Width = 90
        Frm.DG.Columns(15).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Columns(16).Width = 90
        Frm.DG.Columns(16).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Frm.DG.Width = 1024
        ' Shown modally over the calling form, so the table and adapter are disposed only after
        ' the dialog closes.
        Frm.ShowDialog(asFrm)
        tbl.Dispose()
        dtatadapters.Dispose()
        dt.Dispose()

    End Sub
    ''' <summary>
    ''' Called with enter=True when the box gains focus, to store its trimmed text in
    ''' AccessibleName, and with leave=True when it loses focus. Returns True on leave when the
    ''' value counts as unchanged. Any other combination, including non-blank text with nothing
    ''' stored, reaches the end and returns False.
    ''' </summary>
    Function pmsStopRepeatedExecutionDoubleType(ByRef txtBox As TextBox, ByVal enter As Boolean, ByVal leave As Boolean) As Boolean
        If enter Then
            txtBox.AccessibleName = txtBox.Text.Trim
            Return False
        End If
        If leave Then
            If txtBox.Text.Trim = "" And txtBox.AccessibleName Is Nothing Then
                Return True
            End If
            If txtBox.Text.Trim = "" And Not txtBox.AccessibleName Is Nothing Then
                ' Clearing a box that held a zero value such as "0.00" counts as unchanged,
                ' because Val gives 0.
                If Val(txtBox.AccessibleName) = 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
            If txtBox.Text.Trim <> "" And Not txtBox.AccessibleName Is Nothing Then
                ' Compares as text, so "5" and "5.0" count as a change.
                If txtBox.Text.Trim = txtBox.AccessibleName Then
                    Return True
                Else
                    Return False
                End If
            End If
        End If
    End Function
    Sub DistributionSchemeChangeOrder(ByRef frm As Object, Optional ByVal ForOrder As Double = 0)
        ' Any runtime error jumps to L0, which resumes at the next statement, so a failing step is
        ' skipped silently and the routine carries on.
        On Error GoTo L0
        Dim CalFreeQty As Double = 0, CalRateQty As Double = 0
        Dim fr, sr As Double
        Dim dshschd As Dao.Recordset
        Dim pcod As String
        Dim Mysql As String = ""
        Mytable8.Index = "product1"
        Dim OrderQty As Double
        ' The quantity comes from ForOrder when a caller passes one; otherwise it is read from
        ' Text23 on the form.
        If ForOrder = 0 Then
            OrderQty = Val(frm.Text23.Text)
        Else
            OrderQty = ForOrder
        End If
        Dim pcode As Integer
        Dim odr_dt As Date
        ' Nothing is recalculated when the shared flag is 100.
        If flag <> 100 Then
            pcod = frm.TextPrd.Text
            If pcod = "" Then
                Exit Sub
            End If
            pcode = frm.TextPrd.AccessibleDescription
            If IsMaskDateBlank(frm.Text6) = True Then
                Exit Sub
            End If
            ' A value already in Text41 stops the split.
            If Val(frm.Text41.Text) > 0 Then
                Exit Sub
            End If
            ' The Mid calls assume the date's string form is day/month/year with two-digit parts.
            ' They rebuild it as an Access #month-day-year# literal for the scheme query.
            odr_dt = frm.Text6.Text
            dshschd = Nothing
            ' Picks schemes for this product whose from/to range holds the date, treating a null
            ' bound as open. Rows are ordered by orderby descending, so only the first row
            ' returned is used.
            Mysql = "select scheme.* from scheme where ((#" & Mid(odr_dt, 4, 2) & "-" & Mid(odr_dt, 1, 2) & "-" & Mid(odr_dt, 7, 4) & "# between from and to) or (#" & Mid(odr_dt, 4, 2) & "-" & Mid(odr_dt, 1, 2) & "-" & Mid(odr_dt, 7, 4) & "# <= to and from is null) or (#" & Mid(odr_dt, 4, 2) & "-" & Mid(odr_dt, 1, 2) & "-" & Mid(odr_dt, 7, 4) & "# >= from and to is null) or (from is null and to is null)) and pnoon=" & pcode.ToString.Trim & " order by orderby desc "
            dshschd = Db.OpenRecordset(Mysql, Dao.RecordsetTypeEnum.dbOpenDynaset)
            If dshschd.RecordCount > 0 Then
                dshschd.MoveFirst()
                Dim pnoon As Integer = IIf(IsDBNull(dshschd.Fields("pnoon").Value), 0, dshschd.Fields("pnoon").Value)
                Dim pnofrom As Integer = IIf(IsDBNull(dshschd.Fields("pnofrom").Value), 0, dshschd.Fields("pnofrom").Value)
                ' A scheme whose free product differs from the ordered product blocks entering an
                ' order quantity here.
                If pnoon <> pnofrom Then
                    MsgBox("Order Quantity Can Not be Entered Because Of Scheme !!!")
                    Exit Sub
                Else
                    pnoon = 0
                    pnofrom = 0
                End If
            Else
                ' With no scheme, the order quantity is written back and the free box is cleared.
                frm.Text23.Text = OrderQty
                frm.Text19.Text = ""
                Exit Sub
            End If
            If Not IsDBNull(dshschd.Fields("scheme1").Value) Then fr = dshschd.Fields("scheme1").Value Else fr = 0
            If Not IsDBNull(dshschd.Fields("scheme2").Value) Then sr = dshschd.Fields("scheme2").Value Else sr = 0
            Dim pnoon1 As Integer = IIf(IsDBNull(dshschd.Fields("pnoon").Value), 0, dshschd.Fields("pnoon").Value)
            Dim pnofrom1 As Integer = IIf(IsDBNull(dshschd.Fields("pnofrom").Value), 0, dshschd.Fields("pnofrom").Value)
            If pnoon1 = pnofrom1 Then
                ' The billed part is fr/(fr+sr) of the order. With scheme 10+2, an order of 12
                ' gives 10 billed and 2 free. An order of 13 gives 10.8333 and 2.1667, shown as
                ' "10.83" and "2.17".
                CalRateQty = fr / (fr + sr) * OrderQty
                CalFreeQty = OrderQty - CalRateQty
                If Math.Round(CalRateQty) <> CalRateQty Then
                    frm.Text23.Text = Format(CalRateQty, "#########.00")
                Else
                    frm.Text23.Text = CalRateQty
                End If
                If Math.Round(CalFreeQty) <> CalFreeQty Then
                    frm.Text19.Text = Format(CalFreeQty, "#########.00")
                Else
                    frm.Text19.Text = CalFreeQty
                End If
                ' For retail or multi-unit entry, the free quantity also goes into the unit
                ' control: the first unit column of grid row 2 gets the value and the second gets
                ' 0.
                If frm.PmsUCMultiUnit1.chkRetail.Checked = True Or frm.useMultiUnit = 1 Then
                    frm.PmsUCMultiUnit1.txtFree.Text = CalFreeQty & ":0"
                    frm.PmsUCMultiUnit1.dg.Rows(2).Cells("_1").Value = CalFreeQty
                    frm.PmsUCMultiUnit1.dg.Rows(2).Cells("_1").Tag = CalFreeQty
                    frm.PmsUCMultiUnit1.dg.Rows(2).Cells("_2").Value = 0
                End If
            End If
            pnoon1 = 0
            pnofrom1 = 0
        Else

        End If
        CalFreeQty = 0
        CalRateQty = 0
        sr = 0
        fr = 0
        dshschd = Nothing
        pcod = Nothing
        Mysql = Nothing
        OrderQty = 0
        pcode = 0
        odr_dt = Nothing
        Exit Sub
' Error target for On Error above; Resume Next continues after the statement that failed.
L0:
        Resume Next
    End Sub
End Module
