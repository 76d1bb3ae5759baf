' Converts selected bills from one document type to its partner type: sale to transfer-out and
' back, or purchase to transfer-in and back. Two dialogs on SK_FrmCusparty set up the run. The
' first takes the date range, the direction and a line filter (company-wise, tax-plan-wise or
' none). The second lists the bills in range, plus the company or tax-plan names and, for
' transfer-out to sale, the bill series. For each ticked bill the code copies the header, detail
' lines and return lines into the target tables under a number from SK_NewMultiSeriesNo, rebuilds
' the totals from the copied lines, repoints rows in linked tables, deletes the source rows and
' writes a user-log entry. Everything runs on one ADODB connection, with the rs and rs1 recordsets
' reused from step to step.
Imports ADODB

Partial Module pmsModServiceMenu
    ''' <summary>
    ''' Takes no arguments; all input comes from dialog grids where a row counts as selected when
    ''' its column 1 holds 1. The routine ends without converting anything when a grid has no data
    ''' rows (Rows = 1) or when the acceptance checkbox cbCheckReject is left unticked.
    ''' </summary>
    Sub Sk_SalePurConversion_NOV2009()
        ' With Resume Next in force, a statement that raises an error is skipped and execution
        ' goes on with the next one, so the later steps for a bill still run after an earlier
        ' query has failed.
        On Error Resume Next
        Dim reccnt As Integer
        Dim sGen As Object
        ' sInvno is the source bill number read from the bill grid; num, set per bill below, is
        ' the number issued in the target table.
        Dim sInvno As String = String.Empty
        Dim knm As Object
        Dim jd As Object
        Dim bnar1() As String
        Dim bnar2() As String
        Dim i As Integer
        Dim num As String = String.Empty
        Dim bg As Integer
        ' sn is the prefixed form of the source number ("SALE-" or "TOUT-" plus sInvno) used to
        ' look the bill up in FormD11detail; sn1 and sn2 hold the old and new prefixed forms for
        ' the FormD11detail update.
        Dim sn As String = String.Empty
        Dim sn1 As String = String.Empty
        Dim sn2 As String = String.Empty
        ' newbilno is the numeric part of a new sale or transfer-out number, written to the CSNO
        ' column; purchase conversions do not set it.
        Dim newbilno As Integer
        Dim i1 As Object
        Dim i2 As Object
        Dim id As Object
        ' cs is the row index shared by every grid loop; row 0 of each grid is its header, so the
        ' loops start at 1 and a grid with Rows = 1 holds no data.
        Dim cs As Integer
        Dim stype As Object
        Dim stype2 As Object
        Dim stable As String
        Dim ptable As String
        Dim pftable As String
        ' prod is the sum of quantity times rate over the copied lines, taxs and disa the tax and
        ' discount sums, exam the excise sum (purchase side only), net1 the unrounded net, rod the
        ' rounded gross and disc the round-off stored in Roundedoff.
        Dim prod, taxs, disa, exam, net1, rod, disc As Double
        ' Return-note figures: newnet, newtax and newdis are sums over the copied return lines,
        ' newnet4 their net, newnet1 that net rounded, newnet2 its round-off and newnet3 the
        ' negative of newnet1.
        Dim newnet, newtax, newdis, newnet1, newnet2, newnet3, newnet4 As Double
        Dim itm1, tret2, rscnt As Integer
        Dim Pnamecon As String
        Dim mq, I4 As Integer
        Dim rsnolst As String = String.Empty
        Dim qstr9, qstr10, str11, qstr11, qstr12, qstr13, qstr14, qstr15, qstr16, qstr17, qstr18, qstr19, qstr20 As String
        Dim qstr21, qstr22, qstr23, qstr24, qstr25, qstr26, qstr27, qstr28, qstr29, qstr30, qstr31, qstr32 As String
        Dim qstr33, qstr34, qstr35, qstr37, qstr39, qstr40, qstr41, qstr42, qstr43, qstr44 As String
        ' qstr36 and qstr38 receive the new adjustvalue type codes, which are concatenated without
        ' quotes into the UPDATE statements; qstr35 and qstr37 hold the matching old codes.
        Dim qstr36, qstr38 As Integer
        Dim qstr45, qstr46, qstr47, qstr48, qstr49, qstr50, qstr51, qstr52, qstr53, qstr54, qstr55, qstr56 As String
        Dim qstr57, qstr58, qstr59, qstr60, qstr61, qstr62, qstr63, qstr64, qstr65, qstr66, qstr67, qstr68 As String
        Dim qstr69, qstr70, qstr71, qstr72, qstr73, qstr74, qstr75, qstr76, qstr77, qstr78, qstr79, qstr80 As String
        Dim qstr81, qstr82, qstr83, qstr84, qstr85, qstr86, qstr87, qstr88, qstr89, qstr90, qstr91, qstr92 As String

        ' logarr collects one UserLogModel per detail line of the new bill; it is recreated at the
        ' start of each grid row, so a log call only sees the lines of the current bill.
        Dim logarr As New List(Of PmsUtl.UserLogModel)

        ' The range is read from cdt1 and cdt2 after this dialog and formatted month-first,
        ' because the bill queries embed it as #...# date literals, the Access/Jet SQL date
        ' syntax.
        Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        Dim fromD, TOD As Object
        fromD = Format(cdt1, "MM/dd/yyyy")
        TOD = Format(cdt2, "MM/dd/yyyy")

        Dim showD As Integer = 1
        ' rsl holds the direction chosen in the first dialog (1 sale to transfer-out, 2
        ' transfer-out to sale, 3 purchase to transfer-in, 4 transfer-in to purchase) and rsl2 the
        ' filter mode (1 company, 2 tax plan, 3 none); together they steer every later branch.
        Dim rsl As Integer
        Dim rsl2 As Integer
        ' rsseri is the series chosen for new sale numbers and stays empty unless one is picked;
        ' rsseries is the SQL that lists the candidate bills.
        Dim rsseri As String = String.Empty
        Dim rsseries As String = String.Empty
        Dim cn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        ' A single connection serves every statement of the run. Before reuse, rs and rs1 are
        ' usually closed and replaced with a fresh Recordset, so the cursor from the previous step
        ' is released before the next Open.
        cn.Open(ADOStrcnn)

        Dim paramgrpcode1, paramgrpcode2, paramgrpcode3 As String
        ' The strings starting with "|SL|" are passed in place of SQL for the first dialog. The
        ' code below reads their comma-separated items back as grid rows: three filter modes in
        ' grid 1 and four directions in grid 2.
        paramgrpcode1 = "|SL|COMPANY WISE,TAXPLAN WISE,None"
        paramgrpcode2 = "|SL|SALE -> TRANSFEROUT,TRANSFEROUT -> SALE,PURCHASE -> TRANSFERIN,TRANSFERIN -> PURCHASE"
        Sk_LoadCusparty(paramgrpcode1, 1, "", "4000", "1", 2, G_Con, 0, "", "", paramgrpcode2, 1, "", "4000", "1", 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        If SK_FrmCusparty.MSHFlexGrid2.Rows = 1 Then Exit Sub
        ' Later Ifs overwrite earlier ones, so with several rows ticked the last one wins. With
        ' nothing ticked, rsl or rsl2 stays 0 and none of the later branches that test for 1 to 4
        ' matches.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then rsl2 = 1
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then rsl2 = 2
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then rsl2 = 3
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(1, 1) = 1 Then rsl = 1
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(2, 1) = 1 Then rsl = 2
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(3, 1) = 1 Then rsl = 3
        If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(4, 1) = 1 Then rsl = 4

        ' Leaving the acceptance box unticked counts as cancelling the first dialog.
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then Exit Sub
        ' The form is closed here and is loaded again below for the bill dialog, whose grids the
        ' rest of the routine reads.
        SK_FrmCusparty.Close()


        ' rsseries lists the source bills dated inside the range, newest first. Ordering by length
        ' before the number makes numeric text sort by value: "10" (length 2) comes before "9"
        ' (length 1) in descending order. The purchase-side queries use the Sno and Sdate columns
        ' instead of Invno and Invdate.
        If rsl = 1 Then
            rsseries = "Select Sale.Invno , Format(Sale.Invdate,'dd/MM/yyyy') As Invdt From Sale Where Sale.Invdate Between #" & fromD & "# And #" & TOD & "# Order By Sale.Invdate DESC,Len(Sale.Invno) DESC,Sale.Invno DESC"
        Else
            If rsl = 2 Then
                rsseries = "Select Transferout.Invno , Format(Transferout.Invdate,'dd/MM/yyyy') As Invdt From Transferout Where Transferout.Invdate Between #" & fromD & "# And #" & TOD & "# Order By Transferout.Invdate DESC,Len(Transferout.Invno) DESC,Transferout.Invno DESC"
            Else
                If rsl = 3 Then
                    rsseries = "Select Purchase.Sno ,Format(Purchase.Sdate,'dd/MM/yyyy') As Invdt From Purchase Where Purchase.Sdate Between #" & fromD & "# And #" & TOD & "# Order By Purchase.Sdate DESC,Len(Purchase.Sno) DESC,Purchase.Sno DESC"
                Else
                    If rsl = 4 Then
                        rsseries = "Select Transferin.Sno , Format(Transferin.Sdate,'dd/MM/yyyy') As Invdt From Transferin Where Transferin.Sdate Between #" & fromD & "# And #" & TOD & "# Order By Transferin.Sdate DESC,Len(Transferin.Sno) DESC,Transferin.Sno DESC"
                    End If
                End If
            End If
        End If

        ' rsnolst fills the name grid of the bill dialog: distinct company names (Party rows
        ' referenced by Product.Company) for mode 1, tax-plan names for mode 2, and nothing for
        ' mode 3.
        If rsl2 = 1 Then
            rsnolst = "Select Distinct Party.Pname As Name From Product INNER JOIN Party On Product.Company = Party.Pcode Order By Party.Pname"
        Else
            If rsl2 = 2 Then
                rsnolst = "Select Distinct Taxplan.Taxname As Name From TaxPlan Order By Taxplan.Taxname"
            Else
                If rsl2 = 3 Then
                    rsnolst = ""
                End If
            End If
        End If

        ' pnams will hold the selected names as a quoted SQL list; while it is empty, bills are
        ' copied whole without line filtering.
        Dim pnams As String = String.Empty
        Dim paramsqr21, paramsqr22, paramsqr23, paramsqr24, paramsqr25 As String
        Dim paramsqr26, paramsqr27, paramsqr28, paramsqr29, paramsqr30 As String
        Dim paramstr As String

        Dim findseries As Boolean
        findseries = False
        ' Only whether BillSeries has any rows matters here. findseries records that, and it
        ' decides whether transfer-out to sale offers a series grid.
        paramstr = "Select * From BillSeries"
        ' Cursor type 3 is adOpenStatic, which fills RecordCount; a forward-only cursor would
        ' report -1 and the count test would fail.
        rs.Open(paramstr, cn, 3, LockTypeEnum.adLockUnspecified)
        mq = rs.RecordCount
        If mq > 0 Then findseries = True
        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()

        ' Only transfer-out to sale with existing series shows the third grid and then jumps to
        ' jk22. Every other case, including transfer-out to sale without series, runs the jk11
        ' block, which shows the same dialogs without a series grid.
        If rsl = 2 Then
            If findseries = True Then
                paramsqr30 = "select BillSeries.Seriesname as SrName from BillSeries order by BillSeries.Seriesname"
                ' Company mode shows bills with INVNO and DATE columns in grid 1, company names in
                ' grid 2 and series names in grid 3; the tax-plan call below differs only in the
                ' caption of the name grid.
                If rsl2 = 1 Then
                    If rsseries <> "" And rsnolst <> "" Then
                        paramsqr21 = "INVNO,DATE"
                        paramsqr22 = "1200,1200"
                        paramsqr23 = "0,0"
                        paramsqr24 = "COMPANY NAME"
                        paramsqr25 = "4000"
                        paramsqr26 = "0"
                        paramsqr27 = "SERIES NAME"
                        paramsqr28 = "4000"
                        paramsqr29 = "0"
                        Sk_LoadCusparty(rsseries, 0, paramsqr21, paramsqr22, paramsqr23, 1, G_Con, 0, "", "Previous Bills To Current Date", rsnolst, 0, paramsqr24, paramsqr25, paramsqr26, 1, G_Con, paramsqr30, 0, paramsqr27, paramsqr28, paramsqr29, 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
                    End If
                End If
                If rsl2 = 2 Then
                    If rsseries <> "" And rsnolst <> "" Then
                        paramsqr21 = "INVNO,DATE"
                        paramsqr22 = "1200,1200"
                        paramsqr23 = "0,0"
                        paramsqr24 = "TAXPLAN NAME"
                        paramsqr25 = "4000"
                        paramsqr26 = "0"
                        paramsqr27 = "SERIES NAME"
                        paramsqr28 = "4000"
                        paramsqr29 = "0"
                        Sk_LoadCusparty(rsseries, 0, paramsqr21, paramsqr22, paramsqr23, 1, G_Con, 0, "", "Previous Bills To Current Date", rsnolst, 0, paramsqr24, paramsqr25, paramsqr26, 1, G_Con, paramsqr30, 0, paramsqr27, paramsqr28, paramsqr29, 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
                    End If
                End If
                ' Mode 3 passes Nothing for the name grid, so only the bills and the series are
                ' offered.
                If rsl2 = 3 Then
                    If rsseries <> "" Then
                        paramsqr21 = "INVNO,DATE"
                        paramsqr22 = "1200,1200"
                        paramsqr23 = "0,0"
                        paramsqr27 = "SERIES NAME"
                        paramsqr28 = "4000"
                        paramsqr29 = "0"
                        Sk_LoadCusparty(rsseries, 0, paramsqr21, paramsqr22, paramsqr23, 1, G_Con, 0, "", "Previous Bills To Current Date", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, paramsqr30, 0, paramsqr27, paramsqr28, paramsqr29, 2, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
                    End If
                End If
            Else
                ' Without any BillSeries rows, transfer-out to sale uses the ordinary dialogs at
                ' jk11.
                GoTo jk11
            End If
            GoTo jk22
        End If
' The three calls below differ only in whether a name grid is shown and which caption it carries;
' mode 3 shows the bill list alone.
jk11:
        If rsl2 = 1 Then
            If rsseries <> "" And rsnolst <> "" Then
                paramsqr21 = "INVNO,DATE"
                paramsqr22 = "1200,1200"
                paramsqr23 = "0,0"
                paramsqr24 = "COMPANY NAME"
                paramsqr25 = "4000"
                paramsqr26 = "0"
                Sk_LoadCusparty(rsseries, 0, paramsqr21, paramsqr22, paramsqr23, 1, G_Con, 0, "", "Previous Bills To Current Date", rsnolst, 0, paramsqr24, paramsqr25, paramsqr26, 1, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            End If
        End If

        If rsl2 = 2 Then
            If rsseries <> "" And rsnolst <> "" Then
                paramsqr21 = "INVNO,DATE"
                paramsqr22 = "1200,1200"
                paramsqr23 = "0,0"
                paramsqr24 = "TAXPLAN NAME"
                paramsqr25 = "4000"
                paramsqr26 = "0"
                Sk_LoadCusparty(rsseries, 0, paramsqr21, paramsqr22, paramsqr23, 1, G_Con, 0, "", "Previous Bills To Current Date", rsnolst, 0, paramsqr24, paramsqr25, paramsqr26, 1, G_Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            End If
        End If

        If rsl2 = 3 Then
            If rsseries <> "" Then
                paramsqr21 = "INVNO,DATE"
                paramsqr22 = "1200,1200"
                paramsqr23 = "0,0"
                Sk_LoadCusparty(rsseries, 0, paramsqr21, paramsqr22, paramsqr23, 1, G_Con, 0, "", "Previous Bills To Current Date", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            End If
        End If

jk22:
        ' Check1 decides each new bill's date in the loop below: unticked keeps the date shown in
        ' the bill grid, ticked uses today's date.
        SK_FrmCusparty.Check1.Text = "Previous Bills To Current Date"
        SK_FrmCusparty.Check1.Visible = True

        ' An empty bill grid means no bill in the range, so there is nothing to convert.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        ' The series is taken from column 2 of the first ticked row of grid 3. It stays empty for
        ' the other directions or when no series is ticked, and the new number is then issued
        ' without series text.
        rsseri = ""
        If rsl = 2 And SK_FrmCusparty.MSHFlexGrid3.Rows > 1 Then
            For cs = 1 To SK_FrmCusparty.MSHFlexGrid3.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid3.TextMatrix(cs, 1) = 1 Then
                    rsseri = SK_FrmCusparty.MSHFlexGrid3.TextMatrix(cs, 2).Trim
                    Exit For
                End If
            Next
        End If
        reccnt = 0
        For cs = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(cs, 1) = 1 Then
                reccnt = 5
                Exit For
            End If
        Next
        ' pnams becomes a quoted, comma-separated list for an IN (...) clause: ticks on A and B
        ' give 'A','B'. In company and tax-plan modes, any unticked name ends the routine with a
        ' message, so every listed name must be selected before anything is converted.
        For cs = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(cs, 1) = 1 Then
                If pnams = "" Then
                    pnams = "'" & SK_FrmCusparty.MSHFlexGrid2.TextMatrix(cs, 2).Trim & "'"
                Else
                    pnams = pnams & ",'" & SK_FrmCusparty.MSHFlexGrid2.TextMatrix(cs, 2).Trim & "'"
                End If
            Else
                If rsl2 = 1 Then
                    MsgBox("Please Select All Company Name !", MsgBoxStyle.Information)
                    Exit Sub
                Else
                    If rsl2 = 2 Then
                        MsgBox("Please Select All Taxplan Name !", MsgBoxStyle.Information)
                        Exit Sub
                    End If
                End If
            End If
        Next
        ' reccnt becomes 5 as soon as any bill is ticked, and with none ticked the routine ends.
        ' So inside the loop below the "reccnt = 0" alternative never holds and only ticked bills
        ' are converted.
        reccnt = 0
        For cs = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cs, 1) = 1 Then
                reccnt = 5
                Exit For
            End If
        Next
        If reccnt = 0 Then Exit Sub
        ' The acceptance box is read again after the bill dialog, so leaving it unticked cancels
        ' at this point too.
        If SK_FrmCusparty.cbCheckReject.CheckState = CheckState.Unchecked Then Exit Sub

        ' Sk_SameFldTwoTbl is called with a pair of tables and a field list, and its text results
        ' are spliced into the INSERT ... SELECT statements below as column lists: Pnamecon for
        ' the header after the explicit leading columns, ptable for detail lines and pftable for
        ' return lines. The lists are built once per run for the table pair and serve both
        ' directions. An empty pftable makes every return-line step below be skipped.
        If rsl = 1 Or rsl = 2 Then
            stype = "Sale"
            stype2 = "Transferout"
            knm = "Invno,Invdate,SeriesName,CSNO,TYPE"
            Pnamecon = Sk_SameFldTwoTbl(stype, stype2, cn, knm)
            knm = "Saledetail"
            stype2 = "Transferoutdetail"
            stype = "Invno"
            ptable = Sk_SameFldTwoTbl(knm, stype2, cn, stype)
            stype = "Salesreturndetail"
            stype2 = "ToutReturndetail"
            knm = "Creditno"
            pftable = Sk_SameFldTwoTbl(stype, stype2, cn, knm)
        Else
            knm = "Purchase"
            stype2 = "Transferin"
            stype = "Sno,Sdate"
            Pnamecon = Sk_SameFldTwoTbl(knm, stype2, cn, stype)
            stype = "Purchasedetail"
            stype2 = "Transferindetail"
            knm = "Sno"
            ptable = Sk_SameFldTwoTbl(stype, stype2, cn, knm)
            knm = "Purreturndetail"
            stype2 = "TinReturndetail"
            stype = "Creditno"
            pftable = Sk_SameFldTwoTbl(knm, stype2, cn, stype)
        End If

        ' Each ticked bill is converted fully, including deletion of its source rows, before the
        ' next row is read. Column 2 of the bill grid is the source number and column 3 its date
        ' as dd/MM/yyyy text.
        For cs = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            logarr = New List(Of PmsUtl.UserLogModel)
            If reccnt = 0 Or SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cs, 1) = 1 Then
                sInvno = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cs, 2)
                jd = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(cs, 3)
                ' bg gates the sale-side conversion steps: a positive value lets them run and 0
                ' skips them. It is set to 5 here, can be cleared by the Form-DXI prompt, and is
                ' later reused as a per-row change flag in the bill-adjustment loop.
                bg = 5
                Dim todate1 As Object
                ' The chosen date is inserted as a quoted dd/MM/yyyy string literal in the header
                ' copy below.
                If SK_FrmCusparty.Check1.Checked = False Then
                    todate1 = jd
                Else
                    todate1 = Format(Today, "dd/MM/yyyy")
                End If

                If rsl = 1 Or rsl = 2 Then
                    If rsl = 1 Then
                        sn = "SALE-" & sInvno
                    End If
                    If rsl = 2 Then
                        sn = "TOUT-" & sInvno
                    End If
                    ' A matching FormD11detail row means the bill is already used in a Form-DXI
                    ' entry. The user is asked to confirm, and answering No sets bg to 0, which
                    ' skips the copy, totals and relinking steps for this bill.
                    paramgrpcode3 = "Select * From FormD11detail Where Invno = '" & sn & "'"
                    rs.Open(paramgrpcode3, cn, 3, LockTypeEnum.adLockUnspecified)
                    mq = rs.RecordCount
                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    If mq > 0 Then
                        Dim msk2 As MsgBoxResult
                        msk2 = MsgBox("Convert ???" & vbCr & "Are You Sure ?" & vbCr & "Inv No : " & sInvno & " , Used In Form-DXI !!!", vbYesNo + vbQuestion)
                        If msk2 = vbYes Then
                            bg = 5
                        Else
                            bg = 0
                        End If

                    End If

                    If Val(bg) > 0 Then

                        ' The table names swap with the direction. qstr9, str11 and qstr16 are the
                        ' source header, detail and return tables; qstr10, qstr13 and qstr17 are
                        ' the target ones. A sale going out reads Sale, Saledetail and
                        ' Salesreturndetail, and writes Transferout, Transferoutdetail and
                        ' Toutreturndetail.
                        If rsl = 1 Then
                            qstr9 = "Sale"
                            qstr10 = "Transferout"
                            str11 = "Saledetail"
                            qstr13 = "Transferoutdetail"
                            qstr16 = "Salesreturndetail"
                            qstr17 = "Toutreturndetail"
                        End If

                        If rsl = 2 Then
                            qstr9 = "Transferout"
                            qstr10 = "Sale"
                            str11 = "Transferoutdetail"
                            qstr13 = "Saledetail"
                            qstr16 = "Toutreturndetail"
                            qstr17 = "Salesreturndetail"
                        End If

                        ' SK_NewMultiSeriesNo is given the chosen series, the number column, the
                        ' target table and its date column; the text it returns, num, is the new
                        ' bill number in every statement below.
                        num = SK_NewMultiSeriesNo(rsseri, "Invno", qstr10, cn, id, "Invdate", 0)

                        ' CSNO stores the number without its series text: with series "A" and num
                        ' "A15", Replace leaves "15" and Val gives 15. Val reads only leading
                        ' digits, so anything after them is ignored.
                        If rsseri <> "" Then
                            newbilno = Val(Replace(num, rsseri, ""))
                        Else
                            newbilno = Val(num)
                        End If

                        ' With no name list the whole bill is copied: the header, every detail
                        ' line and, when a return column list exists, every return line whose
                        ' Creditno equals the source number. Trimming both sides makes the match
                        ' ignore padded numbers.
                        If pnams.Trim = "" Then
                            If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                            rs = New ADODB.Recordset
                            ' The header copy puts the new number, chosen date, series and CSNO
                            ' first as literals, then the columns shared with the source row.
                            ' Cursor type 2 with a pessimistic lock is only used to run the action
                            ' query; an INSERT returns no rows.
                            qstr11 = "Insert Into " & qstr10 & " Select " & "'" & num & "'" & " As Invno,'" & todate1 & "' As Invdate,'" & rsseri & "' As SeriesName," & newbilno.ToString & " As CSNO," & Pnamecon & " From " & qstr9 & " Where Ltrim(Rtrim(Invno)) = " & "'" & sInvno.Trim & "'"
                            rs.Open(qstr11, cn, 2, LockTypeEnum.adLockPessimistic)

                            If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                            rs = New ADODB.Recordset
                            qstr12 = "Insert Into " & qstr13 & " Select " & "'" & num & "'" & " As Invno," & ptable & " From " & str11 & " Where Ltrim(Rtrim(Invno)) = " & "'" & sInvno.Trim & "'"
                            rs.Open(qstr12, cn, 2, LockTypeEnum.adLockPessimistic)

                            If pftable.Trim <> "" Then
                                If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                rs = New ADODB.Recordset
                                qstr14 = "Insert Into " & qstr17 & " Select " & "'" & num & "'" & " As Creditno," & pftable & " From " & qstr16 & " Where Ltrim(Rtrim(Creditno)) = " & "'" & sInvno.Trim & "'"
                                rs.Open(qstr14, cn, 2, LockTypeEnum.adLockPessimistic)
                            End If
                        Else
                            ' Company mode copies the full header but only the detail and return
                            ' lines whose product's company (Product.Company joined to
                            ' Party.Pcode) has a Party.Pname in the selected list. Because the
                            ' joined query also brings in Product and Party columns, the column
                            ' lists are first passed through jkMakeProperField together with the
                            ' source table name. The results overwrite ptable and pftable, so
                            ' later bills in the same run get the lists returned here.
                            If rsl2 = 1 Then
                                pftable = jkMakeProperField(pftable, qstr16)
                                ptable = jkMakeProperField(ptable, str11)

                                If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                rs = New ADODB.Recordset

                                qstr11 = "Insert Into " & qstr10 & " Select " & "'" & num & "'" & " As Invno,'" & todate1 & "' As Invdate,'" & rsseri & "' As SeriesName," & newbilno.ToString & " As CSNO," & Pnamecon & " From " & qstr9 & " Where Ltrim(Rtrim(Invno)) = " & "'" & sInvno.Trim & "'"
                                rs.Open(qstr11, cn, 2, LockTypeEnum.adLockPessimistic)

                                If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                rs = New ADODB.Recordset
                                ' The parentheses around the first join are needed because
                                ' Access/Jet SQL requires nested parentheses when more than two
                                ' tables are joined.
                                qstr12 = "Insert Into " & qstr13 & " Select " & "'" & num & "'" & " As Invno," & ptable & " From " & "(" & str11 & " INNER JOIN Product On " & str11 & ".Pno1 = Product.Pno1)" & " INNER JOIN Party On Product.Company = Party.Pcode" & " Where Ltrim(Rtrim(" & str11 & ".Invno)) = " & "'" & sInvno.Trim & "'" & " And Party.Pname" & " In (" & pnams & ")"
                                rs.Open(qstr12, cn, 2, LockTypeEnum.adLockPessimistic)

                                If pftable.Trim <> "" Then
                                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                    rs = New ADODB.Recordset
                                    qstr14 = "Insert Into " & qstr17 & " Select " & "'" & num & "'" & " As Creditno," & pftable & " From " & "(" & qstr16 & " INNER JOIN Product On " & qstr16 & ".Pno1 = Product.Pno1)" & " INNER JOIN Party On Product.Company = Party.Pcode" & " Where Ltrim(Rtrim(" & qstr16 & ".Creditno)) = " & "'" & sInvno.Trim & "'" & " And Party.Pname" & " In (" & pnams & ")"
                                    rs.Open(qstr14, cn, 2, LockTypeEnum.adLockPessimistic)
                                End If
                            Else
                                ' Tax-plan mode filters detail lines on Taxper and return lines on
                                ' Taxtype against the selected names. No join is involved, so the
                                ' column lists are used unchanged.
                                If rsl2 = 2 Then
                                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                    rs = New ADODB.Recordset

                                    qstr11 = "Insert Into " & qstr10 & " Select " & "'" & num & "'" & " As Invno,'" & todate1 & "' As Invdate,'" & rsseri & "' As SeriesName," & newbilno.ToString & " As CSNO," & Pnamecon & " From " & qstr9 & " Where Ltrim(Rtrim(Invno)) = " & "'" & sInvno.Trim & "'"
                                    rs.Open(qstr11, cn, 2, LockTypeEnum.adLockPessimistic)

                                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                    rs = New ADODB.Recordset
                                    qstr12 = "Insert Into " & qstr13 & " Select " & "'" & num & "'" & " As Invno," & ptable & " From " & str11 & " Where Ltrim(Rtrim(Invno)) = " & "'" & sInvno.Trim & "'" & " And Taxper" & " In (" & pnams & ")"
                                    rs.Open(qstr12, cn, 2, LockTypeEnum.adLockPessimistic)

                                    If pftable.Trim <> "" Then
                                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                        rs = New ADODB.Recordset
                                        qstr14 = "Insert Into " & qstr17 & " Select " & "'" & num & "'" & " As Creditno," & pftable & " From " & qstr16 & " Where Ltrim(Rtrim(Creditno)) = " & "'" & sInvno.Trim & "'" & " And Taxtype" & " In (" & pnams & ")"
                                        rs.Open(qstr14, cn, 2, LockTypeEnum.adLockPessimistic)
                                    End If
                                End If
                            End If
                        End If
                        ' The new header's totals are rebuilt from the lines actually copied, so a
                        ' filtered copy carries only the totals of the lines that passed the
                        ' filter.
                        If rs1 Is Nothing = False Then If rs1.State = ObjectStateEnum.adStateOpen Then rs1.Close()
                        rs1 = New ADODB.Recordset
                        ' An aggregate query without GROUP BY returns one row even when no line
                        ' matches. Count then gives 0 and each Sum gives Null, which the IsDBNull
                        ' checks below turn into 0.
                        stable = "Select count(" & qstr13 & ".Pno1) As Nitem" & " ,Sum(" & qstr13 & ".Quantity * " & qstr13 & ".rate) As Total," & "Sum(" & qstr13 & ".Tax" & ") As Tax,Sum(" & qstr13 & ".discount" & ") As dis From " & qstr13 & " Where Ltrim(Rtrim(" & qstr13 & ".Invno)) = " & "'" & num.Trim & "'"
                        rs1.Open(stable, cn, 3, LockTypeEnum.adLockUnspecified)
                        rscnt = rs1.RecordCount
                        If rscnt > 0 Then
                            If IsDBNull(rs1.Fields("Nitem").Value) = False Then
                                itm1 = Val(rs1.Fields("Nitem").Value)
                            Else
                                itm1 = 0
                            End If
                            If IsDBNull(rs1.Fields("Total").Value) = False Then
                                ' Format with "########0.00" rounds to two decimals as text, and
                                ' the assignment turns it back into a Double: 1234.567 becomes
                                ' 1234.57.
                                prod = Format(Val(rs1.Fields("Total").Value), "########0.00")
                            Else
                                prod = Format(0, "########0.00")
                            End If
                            If IsDBNull(rs1.Fields("Tax").Value) = False Then
                                taxs = Format(Val(rs1.Fields("Tax").Value), "########0.00")
                            Else
                                taxs = Format(0, "########0.00")
                            End If
                            If IsDBNull(rs1.Fields("Dis").Value) = False Then
                                disa = Format(Val(rs1.Fields("Dis").Value), "########0.00")
                            Else
                                disa = Format(0, "########0.00")
                            End If

                            ' Rounding of the net works on the whole part and a half step. For
                            ' 123.30, Fix gives 123 and 123.5 > 123.30, so the result is 123.00.
                            ' For 123.70, 123.5 < 123.70, so it becomes 124.00. Exactly 123.50
                            ' stays 123.50. A negative net such as -2.70 gives -1.5 > -2.70 and
                            ' ends at -2.00.
                            net1 = Val(prod) + Val(taxs) - Val(disa)
                            rod = Fix(Val(net1))
                            rod = rod + 0.5
                            If Val(rod) > Val(net1) Then
                                rod = rod - 0.5
                            Else
                                If Val(rod) < Val(net1) Then
                                    rod = rod + 0.5
                                End If
                            End If
                            bg = 5
                            ' disc is the signed round-off, so Gross = net + Roundedoff: 124.00 -
                            ' 123.70 = 0.30 and 123.00 - 123.30 = -0.30.
                            disc = Val(rod) - Val(net1)
                            disc = Format(Val(disc), "########0.00")

                            If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                            rs = New ADODB.Recordset
                            ' Sale and Transferout headers share these column names, so one
                            ' statement serves both directions. Paid, cash discount fields and
                            ' freight are reset to 0 because the net computed above leaves them
                            ' out. The row is found again by the new number.
                            qstr25 = "UPDATE " & qstr10 & " SET " & qstr10 & ".noitem = " & Val(itm1) & ", " & qstr10 & ".Total = " & Val(prod) & ", " & qstr10 & ".ProdwiseTax = " & Val(taxs) & ", " & qstr10 & ".Prodwisediscount = " & Val(disa) & ", " & qstr10 & ".Paid = 0" & ", " & qstr10 & ".Cashdiscounton = 0, " & qstr10 & ".Cashdiscountper = 0, " & qstr10 & ".Cashdiscount = 0, " & qstr10 & ".Frieght = 0, " & qstr10 & ".Roundedoff = " & Val(disc) & ", " & qstr10 & ".Gross = " & Val(rod) & " Where Ltrim(Rtrim(" & qstr10 & ".Invno)) = " & "'" & num.Trim & "'"
                            rs.Open(qstr25, cn, 2, LockTypeEnum.adLockPessimistic)
                        End If

                        ' When the pair has return tables, the return lines copied under the new
                        ' Creditno are totalled the same way. Their figures go into the header's
                        ' C-prefixed fields, and the rounded return gross is deducted from the
                        ' bill's net before that net is rounded again.
                        If pftable.Trim <> "" Then
                            If rs1 Is Nothing = False Then If rs1.State = ObjectStateEnum.adStateOpen Then rs1.Close()
                            rs1 = New ADODB.Recordset
                            qstr24 = "SELECT Count(" & qstr17 & ".pno1) AS Nitem" & ", Sum(" & qstr17 & ".quantity * " & qstr17 & ".rate1) AS Total" & ", Sum(" & qstr17 & ".taxamount) AS Tax" & ", Sum(" & qstr17 & ".discount) AS Dis FROM " & qstr17 & " Where Ltrim(Rtrim(" & qstr17 & ".Creditno)) = " & "'" & num.Trim & "'"
                            rs1.Open(qstr24, cn, 3, LockTypeEnum.adLockUnspecified)
                            rscnt = rs1.RecordCount
                            If rscnt > 0 Then
                                If IsDBNull(rs1.Fields("Nitem").Value) = False Then
                                    tret2 = Val(rs1.Fields("Nitem").Value)
                                Else
                                    tret2 = 0
                                End If
                                If IsDBNull(rs1.Fields("Total").Value) = False Then
                                    newnet = Format(Val(rs1.Fields("Total").Value), "########0.00")
                                Else
                                    newnet = Format(0, "########0.00")
                                End If
                                If IsDBNull(rs1.Fields("Tax").Value) = False Then
                                    newtax = Format(Val(rs1.Fields("Tax").Value), "########0.00")
                                Else
                                    newtax = Format(0, "########0.00")
                                End If
                                If IsDBNull(rs1.Fields("Dis").Value) = False Then
                                    newdis = Format(Val(rs1.Fields("Dis").Value), "########0.00")
                                Else
                                    newdis = Format(0, "########0.00")
                                End If
                                ' Worked example: bill net 1030.00, return total 100.00, tax 5.00,
                                ' discount 0.40. That gives newnet4 = 104.60, rounded up to
                                ' newnet1 = 105.00 with round-off newnet2 = 0.40 and freight
                                ' -105.00. The bill net becomes 1030.00 - 105.00 = 925.00, which
                                ' rounds to itself with round-off 0.
                                newnet4 = Val(newnet) + Val(newtax) - Val(newdis)
                                newnet1 = Fix(Val(newnet4))
                                newnet1 = newnet1 + 0.5
                                If Val(newnet1) > Val(newnet4) Then
                                    newnet1 = newnet1 - 0.5
                                Else
                                    If Val(newnet1) < Val(newnet4) Then
                                        newnet1 = newnet1 + 0.5
                                    End If
                                End If
                                newnet2 = Val(newnet1) - Val(newnet4)
                                newnet2 = Format(Val(newnet2), "########0.00")
                                newnet3 = 0 - Val(newnet1)
                                ' prod, taxs and disa are the values from the header totals step
                                ' just above, so the return deduction is applied to the freshly
                                ' rebuilt bill figures.
                                net1 = Val(prod) + Val(taxs) - Val(disa) - Val(newnet1)
                                rod = Fix(Val(net1))
                                rod = rod + 0.5
                                If Val(rod) > Val(net1) Then
                                    rod = rod - 0.5
                                Else
                                    If Val(rod) < Val(net1) Then
                                        rod = rod + 0.5
                                    End If
                                End If
                                disc = Val(rod) - Val(net1)
                                disc = Format(Val(disc), "########0.00")

                                If rsl = 1 Then
                                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                    rs = New ADODB.Recordset
                                    qstr29 = "UPDATE " & qstr10 & " SET " & qstr10 & ".Cnoofitem = " & Val(tret2) & ", " & qstr10 & ".Camount =" & Val(newnet) & ", " & qstr10 & ".Cprodtax = " & Val(newtax) & ", " & qstr10 & ".Cproddiscount = " & Val(newdis) & ", " & qstr10 & ".frieght = " & Val(newnet3) & ", " & qstr10 & ".Croudedoff = " & Val(newnet2) & ", " & qstr10 & ".Cgross = " & Val(newnet1) & ", " & qstr10 & ".roundedoff = " & Val(disc) & ", " & qstr10 & ".gross = " & Val(rod) & " Where Ltrim(Rtrim(" & qstr10 & ".Invno)) = " & "'" & num.Trim & "'"
                                    rs.Open(qstr29, cn, 2, LockTypeEnum.adLockPessimistic)
                                Else
                                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                    rs = New ADODB.Recordset
                                    qstr30 = "UPDATE " & qstr10 & " SET " & qstr10 & ".Cnoofitem = " & Val(tret2) & ", " & qstr10 & ".Camount =" & Val(newnet) & ", " & qstr10 & ".Cprodtax = " & Val(newtax) & ", " & qstr10 & ".Cproddiscount = " & Val(newdis) & ", " & qstr10 & ".frieght = " & Val(newnet3) & ", " & qstr10 & ".Croundedoff = " & Val(newnet2) & ", " & qstr10 & ".Cgross = " & Val(newnet1) & ", " & qstr10 & ".roundedoff = " & Val(disc) & ", " & qstr10 & ".gross = " & Val(rod) & " Where Ltrim(Rtrim(" & qstr10 & ".Invno)) = " & "'" & num.Trim & "'"
                                    rs.Open(qstr30, cn, 2, LockTypeEnum.adLockPessimistic)
                                End If
                            End If
                            If rs1 Is Nothing = False Then If rs1.State = ObjectStateEnum.adStateOpen Then rs1.Close()
                        End If

                        ' qstr31 and qstr32 are the source and target type tags, and qstr33 and
                        ' qstr34 the prefixed old and new references. adjustvalue type codes move
                        ' from qstr35 to qstr36 and from qstr37 to qstr38, and qstr39 and qstr40
                        ' are the source and target labels. The two blocks mirror each other, so
                        ' converting a bill back maps every value back.
                        If rsl = 1 Then
                            qstr31 = "SALE"
                            qstr32 = "TOUT"
                            qstr33 = "SALE-" & sInvno
                            qstr34 = "TOUT-" & num
                            qstr35 = 1
                            qstr36 = 31
                            qstr37 = 11
                            qstr38 = 32
                            qstr39 = "Distribution"
                            qstr40 = "TransferOut"
                        End If

                        If rsl = 2 Then
                            qstr31 = "TOUT"
                            qstr32 = "SALE"
                            qstr33 = "TOUT-" & sInvno
                            qstr34 = "SALE-" & num
                            qstr35 = 31
                            qstr36 = 1
                            qstr37 = 32
                            qstr38 = 11
                            qstr39 = "TransferOut"
                            qstr40 = "Distribution"
                        End If

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' adjustvalue rows raised from the old bill (fromno) take the new number
                        ' and switch from the first source type code to the first target code. The
                        ' next statement does the same for the second code pair, and both set
                        ' Totype to the target label.
                        qstr41 = "Update adjustvalue Set fromno = " & "'" & num & "'" & ",Type = " & qstr36 & ",Totype = " & "'" & qstr40 & "'" & " Where fromno = " & "'" & sInvno & "'" & " And Type In (" & qstr35 & ")"
                        rs.Open(qstr41, cn, 2, LockTypeEnum.adLockUnspecified)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr42 = "Update adjustvalue Set fromno = " & "'" & num & "'" & ",Type = " & qstr38 & ",Totype = " & "'" & qstr40 & "'" & " Where fromno = " & "'" & sInvno & "'" & " And Type In (" & qstr37 & ")"
                        rs.Open(qstr42, cn, 2, LockTypeEnum.adLockUnspecified)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' adjustvalue rows that point at the old bill through tono, limited to
                        ' types 3, 15 and 20 and carrying the source label, are repointed to the
                        ' new number with the target label; their Type is left as it is.
                        qstr43 = "Update adjustvalue Set tono = " & "'" & num & "'" & ",Totype=" & "'" & qstr40 & "'" & " Where tono = " & "'" & sInvno & "'" & " And Type IN (3,15,20)" & " And Totype = " & "'" & qstr39 & "'"
                        rs.Open(qstr43, cn, 2, LockTypeEnum.adLockUnspecified)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' Single-bill adjustments (Type 1) are matched on both the bare number and
                        ' the prefixed reference. With a new number of 3, Billdetails '12' with
                        ' Billno 'SALE-12' becomes '3' with 'TOUT-3'.
                        qstr44 = "Update BillAdjustment Set Billdetails = " & "'" & num & "'" & ",Billno = " & "'" & qstr34 & "'" & " Where Billdetails = " & "'" & sInvno & "'" & " And Billno= " & "'" & qstr33 & "'" & " And Type = (1)"
                        rs.Open(qstr44, cn, 2, LockTypeEnum.adLockUnspecified)

                        qstr51 = "%" & sInvno & "%"
                        qstr50 = "%" & qstr39 & "%"
                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' Type 2 adjustments hold several bills as parallel comma-separated lists
                        ' in Billdetails and BillType. The %...% patterns only narrow the
                        ' candidates: '%12%' also matches 112 or 120, so each list position is
                        ' compared exactly below before anything changes.
                        qstr45 = "Select * From Billadjustment Where Type = (2)" & " And Billdetails Like " & "'" & qstr51 & "'" & " And BillType Like " & "'" & qstr50 & "'"
                        rs.Open(qstr45, cn, 3, LockTypeEnum.adLockPessimistic)
                        mq = rs.RecordCount
                        If mq > 0 Then
                            ' Matching rows are edited through this recordset and written back
                            ' with UpdateBatch, not through separate UPDATE statements.
                            Do While rs.EOF = False
                                bg = 0

                                If IsDBNull(rs.Fields("Billdetails").Value) = False Then
                                    qstr52 = rs.Fields("Billdetails").Value
                                Else
                                    qstr52 = ""
                                End If

                                If IsDBNull(rs.Fields("BillType").Value) = False Then
                                    qstr49 = rs.Fields("BillType").Value
                                Else
                                    qstr49 = ""
                                End If

                                ' Position i of the number list pairs with position i of the type
                                ' list. An entry is replaced only when its type equals the source
                                ' label (ignoring case) and its number equals the source number
                                ' exactly. Billdetails "7,12" with BillType
                                ' "Distribution,Distribution" becomes "7,3" when bill 12 is
                                ' converted to number 3.
                                bnar2 = Split(qstr52, ",")
                                bnar1 = Split(qstr49, ",")
                                For i = LBound(bnar2) To UBound(bnar2)
                                    i1 = bnar1(i)
                                    i2 = bnar2(i)
                                    If (i1.ToString.ToUpper = qstr39.ToUpper) And (i2 = sInvno) Then
                                        bnar2(i) = num
                                        bg = 5
                                    End If
                                Next
                                ' Only rows where at least one position was replaced are written
                                ' back; untouched rows are just passed over by MoveNext.
                                If Val(bg) > 0 Then
                                    qstr53 = Join(bnar2, ",")
                                    rs.Fields("Billdetails").Value = qstr53
                                    rs.Fields("BillType").Value = qstr40
                                    rs.UpdateBatch(AffectEnum.adAffectCurrent)
                                    rs.UpdateBatch(AffectEnum.adAffectCurrent)
                                End If
                                rs.MoveNext()
                            Loop
                        End If

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' Reverse-charge rows of the old bill are deleted instead of being moved
                        ' to the target type.
                        qstr53 = "Delete * From purrevchargedetail Where sno = " & "'" & sInvno & "'" & " And invtype = " & "'" & qstr31 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' The updates that follow move each linked table's rows from the old
                        ' number and source tag to the new number and target tag, using that
                        ' table's own key and tag columns: sno/Type, Invno/invtype, Mno/Type,
                        ' Invno/Invtype, Sno/Stype, rno/recordof.
                        qstr53 = "Update PurchaseLabourDetail Set sno = " & "'" & num & "'" & ",Type = " & "'" & qstr32 & "'" & " Where sno = " & "'" & sInvno & "'" & " And Type = " & "'" & qstr31 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr53 = "Update SaleOtherInfo Set Invno = " & "'" & num & "'" & ",invtype = " & "'" & qstr32 & "'" & " Where Invno = " & "'" & sInvno & "'" & " And invtype = " & "'" & qstr31 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)


                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' Footerdetail rows get the new number while Type is assigned qstr31, the
                        ' source tag, so their tag stays as it was.
                        qstr53 = "Update Footerdetail Set Mno = " & "'" & num & "'" & ",Type = " & "'" & qstr31 & "'" & " Where Mno = " & "'" & sInvno & "'" & " And Type = " & "'" & qstr31 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset

                        qstr53 = "Update CompanyOrderbilldetails Set Invno = " & "'" & num & "'" & ",Type = " & "'" & qstr32 & "'" & " Where Invno = " & "'" & sInvno & "'" & " And Type = " & "'" & qstr31 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)

                        sn1 = qstr33
                        sn2 = qstr34

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' FormD11detail refers to bills in prefixed form, so its rows change from
                        ' the source prefix plus the old number to the target prefix plus num;
                        ' this is what the confirmation check above looked for.
                        qstr53 = "Update FormD11detail Set Invno = " & "'" & sn2 & "'" & " Where Invno = " & "'" & sn1 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)

                        qstr53 = "Update LRdetail Set Invno = " & "'" & num & "'" & ",Type = " & "'" & qstr32 & "'" & " Where Invno = " & "'" & sInvno & "'" & " And Type = " & "'" & qstr31 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr53 = "Update RsCollectionDetail Set Invno = " & "'" & num & "'" & ",Invtype = " & "'" & qstr32 & "'" & " Where Invno = " & "'" & sInvno & "'" & " And Invtype = " & "'" & qstr31 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr53 = "Update Sdatadetail Set Sno = " & "'" & num & "'" & ",Stype = " & "'" & qstr32 & "'" & " Where Sno = " & "'" & sInvno & "'" & " And Stype = " & "'" & qstr31 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr53 = "Update SizeData Set rno = " & "'" & num & "'" & ",recordof = " & "'" & qstr32 & "'" & " Where rno = " & "'" & sInvno & "'" & " And recordof = " & "'" & qstr31 & "'"
                        rs.Open(qstr53, cn, 2, LockTypeEnum.adLockUnspecified)

                    End If
                End If

                ' Purchase and transfer-in bills go through the same sequence keyed by Sno and
                ' Sdate. There is no series choice, no CSNO or SeriesName column and no Form-DXI
                ' prompt, so every ticked bill of these types is converted.
                If rsl = 3 Or rsl = 4 Then
                    If rsl = 3 Then
                        qstr9 = "Purchase"
                        qstr10 = "Transferin"
                        str11 = "Purchasedetail"
                        qstr13 = "Transferindetail"
                        qstr16 = "Purreturndetail"
                        qstr17 = "Tinreturndetail"
                    End If

                    If rsl = 4 Then
                        qstr9 = "Transferin"
                        qstr10 = "Purchase"
                        str11 = "Transferindetail"
                        qstr13 = "Purchasedetail"
                        qstr16 = "Tinreturndetail"
                        qstr17 = "Purreturndetail"
                    End If

                    ' An empty series is passed, so the target table's next Sno is issued without
                    ' series text.
                    num = SK_NewMultiSeriesNo("", "Sno", qstr10, cn, id, "Sdate", 0)
                    If pnams.Trim = "" Then
                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' Only the new Sno and the chosen date are given as literals; the
                        ' remaining header columns come from Pnamecon, built from the purchase
                        ' pair.
                        qstr54 = "Insert Into " & qstr10 & " Select " & "'" & num & "'" & " As Sno,'" & todate1 & "' As Sdate," & Pnamecon & " From " & qstr9 & " Where Ltrim(Rtrim(Sno)) = " & "'" & sInvno.Trim & "'"
                        rs.Open(qstr54, cn, 2, LockTypeEnum.adLockPessimistic)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr55 = "Insert Into " & qstr13 & " Select " & "'" & num & "'" & " As Sno," & ptable & " From " & str11 & " Where Ltrim(Rtrim(Sno)) = " & "'" & sInvno.Trim & "'"
                        rs.Open(qstr55, cn, 2, LockTypeEnum.adLockPessimistic)

                        If pftable.Trim <> "" Then
                            If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                            rs = New ADODB.Recordset
                            qstr56 = "Insert Into " & qstr17 & " Select " & "'" & num & "'" & " As Creditno," & pftable & " From " & qstr16 & " Where Ltrim(Rtrim(Creditno)) = " & "'" & sInvno.Trim & "'"
                            rs.Open(qstr56, cn, 2, LockTypeEnum.adLockPessimistic)
                        End If
                    Else
                        If rsl2 = 1 Then
                            pftable = jkMakeProperField(pftable, qstr16)
                            ptable = jkMakeProperField(ptable, str11)

                            If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                            rs = New ADODB.Recordset
                            qstr57 = "Insert Into " & qstr10 & " Select " & "'" & num & "'" & " As Sno,'" & todate1 & "' As Sdate," & Pnamecon & " From " & qstr9 & " Where Ltrim(Rtrim(Sno)) = " & "'" & sInvno.Trim & "'"
                            rs.Open(qstr57, cn, 2, LockTypeEnum.adLockPessimistic)

                            If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                            rs = New ADODB.Recordset
                            ' Same company filter as on the sale side: only lines whose product's
                            ' company name is in the selected list are copied, and the column
                            ' lists are reworked through jkMakeProperField beforehand.
                            qstr58 = "Insert Into " & qstr13 & " Select " & "'" & num & "'" & " As Sno," & ptable & " From " & "(" & str11 & " INNER JOIN Product On " & str11 & ".Pno1 = Product.Pno1)" & " INNER JOIN Party On Product.Company = Party.Pcode" & " Where Ltrim(Rtrim(" & str11 & ".Sno)) = " & "'" & sInvno.Trim & "'" & " And Party.Pname" & " In (" & pnams & ")"
                            rs.Open(qstr58, cn, 2, LockTypeEnum.adLockPessimistic)

                            If pftable.Trim <> "" Then
                                If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                rs = New ADODB.Recordset
                                qstr59 = "Insert Into " & qstr17 & " Select " & "'" & num & "'" & " As Creditno," & pftable & " From " & "(" & qstr16 & " INNER JOIN Product On " & qstr16 & ".Pno1 = Product.Pno1)" & " INNER JOIN Party On Product.Company = Party.Pcode" & " Where Ltrim(Rtrim(" & qstr16 & ".Creditno)) = " & "'" & sInvno.Trim & "'" & " And Party.Pname" & " In (" & pnams & ")"
                                rs.Open(qstr59, cn, 2, LockTypeEnum.adLockPessimistic)
                            End If
                        Else
                            If rsl2 = 2 Then
                                If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                rs = New ADODB.Recordset
                                qstr60 = "Insert Into " & qstr10 & " Select " & "'" & num & "'" & " As Sno,'" & todate1 & "' As Sdate," & Pnamecon & " From " & qstr9 & " Where Ltrim(Rtrim(Sno)) = " & "'" & sInvno.Trim & "'"
                                rs.Open(qstr60, cn, 2, LockTypeEnum.adLockPessimistic)

                                If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                rs = New ADODB.Recordset
                                ' Tax-plan filtering uses Taxper on detail lines and Taxtype on
                                ' return lines, the same columns as the sale side.
                                qstr61 = "Insert Into " & qstr13 & " Select " & "'" & num & "'" & " As Sno," & ptable & " From " & str11 & " Where Ltrim(Rtrim(Sno)) = " & "'" & sInvno.Trim & "'" & " And Taxper" & " In (" & pnams & ")"
                                rs.Open(qstr61, cn, 2, LockTypeEnum.adLockPessimistic)

                                If pftable.Trim <> "" Then
                                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                                    rs = New ADODB.Recordset
                                    qstr62 = "Insert Into " & qstr17 & " Select " & "'" & num & "'" & " As Creditno," & pftable & " From " & qstr16 & " Where Ltrim(Rtrim(Creditno)) = " & "'" & sInvno.Trim & "'" & " And Taxtype" & " In (" & pnams & ")"
                                    rs.Open(qstr62, cn, 2, LockTypeEnum.adLockPessimistic)
                                End If
                            End If
                        End If
                    End If
                    If rs1 Is Nothing = False Then If rs1.State = ObjectStateEnum.adStateOpen Then rs1.Close()
                    rs1 = New ADODB.Recordset
                    ' Purchase detail totals use qtybilled times purchaserate and discountamount,
                    ' and the ExciseCstAmt sum is added to the net before rounding.
                    stable = "Select count(" & qstr13 & ".Pno1) As Nitem" & " ,Sum(" & qstr13 & ".qtybilled * " & qstr13 & ".purchaserate) As Total," & "Sum(" & qstr13 & ".Tax" & ") As Tax,Sum(" & qstr13 & ".discountamount" & ") As dis,Sum(" & qstr13 & ".ExciseCstAmt) As ExciseAmt From " & qstr13 & " Where Ltrim(Rtrim(" & qstr13 & ".Sno)) = " & "'" & num.Trim & "'"
                    rs1.Open(stable, cn, 3, LockTypeEnum.adLockUnspecified)
                    rscnt = rs1.RecordCount

                    If rscnt > 0 Then
                        If IsDBNull(rs1.Fields("Nitem").Value) = False Then
                            itm1 = Val(rs1.Fields("Nitem").Value)
                        Else
                            itm1 = 0
                        End If

                        If IsDBNull(rs1.Fields("Total").Value) = False Then
                            prod = Format(Val(rs1.Fields("Total").Value), "########0.00")
                        Else
                            prod = Format(0, "########0.00")
                        End If

                        If IsDBNull(rs1.Fields("Tax").Value) = False Then
                            taxs = Format(Val(rs1.Fields("Tax").Value), "########0.00")
                        Else
                            taxs = Format(0, "########0.00")
                        End If

                        If IsDBNull(rs1.Fields("Dis").Value) = False Then
                            disa = Format(Val(rs1.Fields("Dis").Value), "########0.00")
                        Else
                            disa = Format(0, "########0.00")
                        End If

                        If IsDBNull(rs1.Fields("ExciseAmt").Value) = False Then
                            exam = Format(Val(rs1.Fields("ExciseAmt").Value), "########0.00")
                        Else
                            exam = Format(0, "########0.00")
                        End If

                        ' Example: goods 500.00, tax 25.00, excise 10.00, discount 4.25 give a net
                        ' of 530.75. Fix gives 530, and 530.5 < 530.75, so Gross is 531.00 and
                        ' Roundedoff 0.25.
                        net1 = Val(prod) + Val(taxs) + Val(exam) - Val(disa)
                        rod = Fix(Val(net1))
                        rod = rod + 0.5
                        If Val(rod) > Val(net1) Then
                            rod = rod - 0.5
                        Else
                            If Val(rod) < Val(net1) Then
                                rod = rod + 0.5
                            End If
                        End If
                        bg = 5
                        disc = Val(rod) - Val(net1)
                        disc = Format(Val(disc), "########0.00")

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        ' Purchase headers use prodtax, proddis and cashdiscountamount where sale
                        ' headers use ProdwiseTax, Prodwisediscount and Cashdiscount; the excise
                        ' sum goes into ExciseAmt.
                        qstr63 = "UPDATE " & qstr10 & " SET " & qstr10 & ".noitem = " & Val(itm1) & ", " & qstr10 & ".total = " & Val(prod) & ", " & qstr10 & ".prodtax = " & Val(taxs) & ", " & qstr10 & ".proddis = " & Val(disa) & ", " & qstr10 & ".ExciseAmt = " & Val(exam) & ", " & qstr10 & ".Paid = 0" & ", " & qstr10 & ".Cashdiscounton = 0, " & qstr10 & ".Cashdiscountper = 0, " & qstr10 & ".cashdiscountamount = 0, " & qstr10 & ".Frieght = 0, " & qstr10 & ".Roundedoff = " & Val(disc) & ", " & qstr10 & ".Gross = " & Val(rod) & " Where Ltrim(Rtrim(" & qstr10 & ".Sno)) = " & "'" & num.Trim & "'"
                        rs.Open(qstr63, cn, 2, LockTypeEnum.adLockPessimistic)
                    End If

                    If pftable.Trim <> "" Then
                        If rs1 Is Nothing = False Then If rs1.State = ObjectStateEnum.adStateOpen Then rs1.Close()
                        rs1 = New ADODB.Recordset
                        ' Return lines on the purchase side are totalled from quantity times
                        ' rate1, taxamount and discount, the same columns as on the sale side.
                        qstr64 = "SELECT Count(" & qstr17 & ".pno1) AS Nitem" & ", Sum(" & qstr17 & ".quantity * " & qstr17 & ".rate1) AS Total" & ", Sum(" & qstr17 & ".taxamount) AS Tax" & ", Sum(" & qstr17 & ".discount) AS Dis FROM " & qstr17 & " Where Ltrim(Rtrim(" & qstr17 & ".Creditno)) = " & "'" & num.Trim & "'"
                        rs1.Open(qstr64, cn, 3, LockTypeEnum.adLockUnspecified)
                        rscnt = rs1.RecordCount
                        If rscnt > 0 Then
                            If IsDBNull(rs1.Fields("Nitem").Value) = False Then
                                tret2 = Val(rs1.Fields("Nitem").Value)
                            Else
                                tret2 = 0
                            End If
                            If IsDBNull(rs1.Fields("Total").Value) = False Then
                                newnet = Format(Val(rs1.Fields("Total").Value), "########0.00")
                            Else
                                newnet = Format(0, "########0.00")
                            End If
                            If IsDBNull(rs1.Fields("Tax").Value) = False Then
                                newtax = Format(Val(rs1.Fields("Tax").Value), "########0.00")
                            Else
                                newtax = Format(0, "########0.00")
                            End If
                            If IsDBNull(rs1.Fields("Dis").Value) = False Then
                                newdis = Format(Val(rs1.Fields("Dis").Value), "########0.00")
                            Else
                                newdis = Format(0, "########0.00")
                            End If
                            newnet4 = Val(newnet) + Val(newtax) - Val(newdis)
                            newnet1 = Fix(Val(newnet4))
                            newnet1 = newnet1 + 0.5
                            If Val(newnet1) > Val(newnet4) Then
                                newnet1 = newnet1 - 0.5
                            Else
                                If Val(newnet1) < Val(newnet4) Then
                                    newnet1 = newnet1 + 0.5
                                End If
                            End If
                            newnet2 = Val(newnet1) - Val(newnet4)
                            newnet2 = Format(Val(newnet2), "########0.00")
                            newnet3 = 0 - Val(newnet1)
                            net1 = Val(prod) + Val(taxs) - Val(disa) - Val(newnet1)
                            rod = Fix(Val(net1))
                            rod = rod + 0.5
                            If Val(rod) > Val(net1) Then
                                rod = rod - 0.5
                            Else
                                If Val(rod) < Val(net1) Then
                                    rod = rod + 0.5
                                End If
                            End If
                            disc = Val(rod) - Val(net1)
                            disc = Format(Val(disc), "########0.00")

                            If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                            rs = New ADODB.Recordset
                            ' Like the sale side, the header is left with the return total in its
                            ' C-prefixed fields, the negative rounded return gross in frieght, and
                            ' the bill gross after deducting that return.
                            qstr66 = "UPDATE " & qstr10 & " SET " & qstr10 & ".Cnoofitem = " & Val(tret2) & ", " & qstr10 & ".Camount =" & Val(newnet) & ", " & qstr10 & ".Cprodtax = " & Val(newtax) & ", " & qstr10 & ".Cproddiscount = " & Val(newdis) & ", " & qstr10 & ".frieght = " & Val(newnet3) & ", " & qstr10 & ".Croundedoff = " & Val(newnet2) & ", " & qstr10 & ".Cgross = " & Val(newnet1) & ", " & qstr10 & ".roundedoff = " & Val(disc) & ", " & qstr10 & ".gross = " & Val(rod) & " Where Ltrim(Rtrim(" & qstr10 & ".Sno)) = " & "'" & num.Trim & "'"
                            rs.Open(qstr66, cn, 2, LockTypeEnum.adLockPessimistic)
                        End If
                        If rs1 Is Nothing = False Then If rs1.State = ObjectStateEnum.adStateOpen Then rs1.Close()
                    End If

                    ' Purchase-side values: tags PUR and TIN, prefixes "PUR-" and "TIN-",
                    ' adjustvalue codes 6 to 8 and 7 to 9, labels Purchase and TransferIn; the
                    ' transfer-in block maps everything back the other way.
                    If rsl = 3 Then
                        qstr31 = "PUR"
                        qstr32 = "TIN"
                        qstr33 = "PUR-" & sInvno
                        qstr34 = "TIN-" & num
                        qstr35 = 6
                        qstr36 = 8
                        qstr37 = 7
                        qstr38 = 9
                        qstr39 = "Purchase"
                        qstr40 = "TransferIn"
                    End If

                    If rsl = 4 Then
                        qstr31 = "TIN"
                        qstr32 = "PUR"
                        qstr33 = "TIN-" & sInvno
                        qstr34 = "PUR-" & num
                        qstr35 = 8
                        qstr36 = 6
                        qstr37 = 9
                        qstr38 = 7
                        qstr39 = "TransferIn"
                        qstr40 = "Purchase"
                    End If

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    ' Same two-step renumbering of adjustvalue rows raised from the old bill, with
                    ' the purchase-side code pairs.
                    qstr65 = "Update adjustvalue Set fromno = " & "'" & num & "'" & ",Type = " & qstr36 & ",Totype = " & "'" & qstr40 & "'" & " Where fromno = " & "'" & sInvno & "'" & " And Type In (" & qstr35 & ")"
                    rs.Open(qstr65, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr66 = "Update adjustvalue Set fromno = " & "'" & num & "'" & ",Type = " & qstr38 & ",Totype = " & "'" & qstr40 & "'" & " Where fromno = " & "'" & sInvno & "'" & " And Type In (" & qstr37 & ")"
                    rs.Open(qstr66, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    ' On this side, the tono references repointed are those with types 4, 11 and
                    ' 21 that carry the source label.
                    qstr67 = "Update adjustvalue Set tono = " & "'" & num & "'" & ",Totype=" & "'" & qstr40 & "'" & " Where tono = " & "'" & sInvno & "'" & " And Type IN (4,11,21)" & " And Totype = " & "'" & qstr39 & "'"
                    rs.Open(qstr67, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    ' Type 1 adjustments for purchases pair the bare Sno with its "PUR-" or "TIN-"
                    ' reference, just as sale bills do.
                    qstr68 = "Update BillAdjustment Set Billdetails = " & "'" & num & "'" & ",Billno = " & "'" & qstr34 & "'" & " Where Billdetails = " & "'" & sInvno & "'" & " And Billno =" & "'" & qstr33 & "'" & " And Type = (1)"
                    rs.Open(qstr68, cn, 2, LockTypeEnum.adLockUnspecified)

                    qstr51 = "%" & sInvno & "%"
                    qstr50 = "%" & qstr39 & "%"
                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    ' Type 2 adjustments are handled exactly as on the sale side: a LIKE
                    ' prefilter, then an exact match per list position against the source label
                    ' and number.
                    qstr69 = "Select * From Billadjustment Where Type = (2)" & " And Billdetails Like " & "'" & qstr51 & "'" & " And BillType Like " & "'" & qstr50 & "'"
                    rs.Open(qstr69, cn, 3, LockTypeEnum.adLockPessimistic)
                    mq = rs.RecordCount
                    If mq > 0 Then
                        Do While rs.EOF = False
                            bg = 0

                            If IsDBNull(rs.Fields("Billdetails").Value) = False Then
                                qstr52 = rs.Fields("Billdetails").Value
                            Else
                                qstr52 = ""
                            End If

                            If IsDBNull(rs.Fields("BillType").Value) = False Then
                                qstr49 = rs.Fields("BillType").Value
                            Else
                                qstr49 = ""
                            End If

                            bnar2 = Split(qstr52, ",")
                            bnar1 = Split(qstr49, ",")
                            For i = LBound(bnar2) To UBound(bnar2)
                                i1 = bnar1(i)
                                i2 = bnar2(i)
                                If (i1.ToString.ToUpper = qstr39.ToUpper) And (i2 = sInvno) Then
                                    bnar2(i) = num
                                    bg = 5
                                End If
                            Next
                            If Val(bg) > 0 Then
                                qstr53 = Join(bnar2, ",")
                                rs.Fields("Billdetails").Value = qstr53
                                rs.Fields("BillType").Value = qstr40
                                rs.UpdateBatch(AffectEnum.adAffectCurrent)
                                rs.UpdateBatch(AffectEnum.adAffectCurrent)
                            End If
                            rs.MoveNext()
                        Loop
                    End If

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr75 = "Delete * From purrevchargedetail Where sno = " & "'" & sInvno & "'" & " And invtype = " & "'" & qstr31 & "'"
                    rs.Open(qstr75, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr76 = "Delete * From purrevchargedetail Where sno = " & "'" & sInvno & "'" & " And invtype = " & "'" & qstr31 & "'"
                    rs.Open(qstr76, cn, 2, LockTypeEnum.adLockUnspecified)

                    ' PurchaseLabourDetail rows for the old bill move to the new number and target
                    ' tag.
                    rs.Open("Update PurchaseLabourDetail Set sno = " & "'" & num & "'" & ",Type = " & "'" & qstr32 & "'" & " Where sno = " & "'" & sInvno & "'" & " And Type = " & "'" & qstr31 & "'", cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr74 = "Update SaleOtherInfo Set Invno = " & "'" & num & "'" & ",invtype = " & "'" & qstr32 & "'" & " Where Invno = " & "'" & sInvno & "'" & " And invtype = " & "'" & qstr31 & "'"
                    rs.Open(qstr74, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr73 = "Update Footerdetail Set Mno = " & "'" & num & "'" & ",Type = " & "'" & qstr31 & "'" & " Where Mno = " & "'" & sInvno & "'" & " And Type = " & "'" & qstr31 & "'"
                    rs.Open(qstr73, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset

                    qstr72 = "Update CompanyOrderbilldetails Set Invno = " & "'" & num & "'" & ",Type = " & "'" & qstr32 & "'" & " Where Invno = " & "'" & sInvno & "'" & " And Type = " & "'" & qstr31 & "'"
                    rs.Open(qstr72, cn, 2, LockTypeEnum.adLockUnspecified)

                    sn1 = qstr33
                    sn2 = qstr34

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    ' The prefixed FormD11detail references are rewritten for purchases too,
                    ' although no confirmation is asked on this side.
                    qstr71 = "Update FormD11detail Set Invno = " & "'" & sn2 & "'" & " Where Invno = " & "'" & sn1 & "'"
                    rs.Open(qstr71, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr70 = "Update LRdetail Set Invno = " & "'" & num & "'" & ",Type = " & "'" & qstr32 & "'" & " Where Invno = " & "'" & sInvno & "'" & " And Type = " & "'" & qstr31 & "'"
                    rs.Open(qstr70, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr77 = "Update RsCollectionDetail Set Invno = " & "'" & num & "'" & ",Invtype = " & "'" & qstr32 & "'" & " Where Invno = " & "'" & sInvno & "'" & " And Invtype = " & "'" & qstr31 & "'"
                    rs.Open(qstr77, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr78 = "Update Sdatadetail Set Sno = " & "'" & num & "'" & ",Stype = " & "'" & qstr32 & "'" & " Where Sno = " & "'" & sInvno & "'" & " And Stype = " & "'" & qstr31 & "'"
                    rs.Open(qstr78, cn, 2, LockTypeEnum.adLockUnspecified)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr79 = "Update SizeData Set rno = " & "'" & num & "'" & ",recordof = " & "'" & qstr32 & "'" & " Where rno = " & "'" & sInvno & "'" & " And recordof = " & "'" & qstr31 & "'"
                    rs.Open(qstr79, cn, 2, LockTypeEnum.adLockUnspecified)
                End If

                ' sGen joins the target table name and the new number: "Transferout" and "A15"
                ' give "TransferoutA15". Rows in XXX whose trimmed, upper-cased Sno equals it are
                ' deleted below.
                sGen = qstr10 & num

                ' Sale-side finishing: if the new bill ended up with no detail lines, for example
                ' because no line matched the company or tax-plan filter, its header and return
                ' lines are deleted again. After that, the source bill's header, detail and return
                ' rows are deleted.
                If rsl = 1 Or rsl = 2 Then

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr80 = "select * from " & qstr13 & " Where Ltrim(Rtrim(invno)) = '" & num.Trim & "'"
                    rs.Open(qstr80, cn, 3, LockTypeEnum.adLockUnspecified)
                    I4 = rs.RecordCount
                    If Val(I4) = 0 Then
                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr81 = "Delete * From " & qstr10 & " Where LTrim(RTrim(invno)) = '" & num.Trim & "'"
                        rs.Open(qstr81, cn, 2, LockTypeEnum.adLockPessimistic)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr82 = "Delete * From " & qstr13 & " Where LTrim(RTrim(invno)) = '" & num.Trim & "'"
                        rs.Open(qstr82, cn, 2, LockTypeEnum.adLockPessimistic)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr83 = "Delete * From " & qstr17 & " Where LTrim(RTrim(Creditno)) = '" & num.Trim & "'"
                        rs.Open(qstr83, cn, 2, LockTypeEnum.adLockPessimistic)
                    End If

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    ' Case and padding are ignored on both sides: UCase, LTrim and RTrim on the
                    ' stored Sno, and ToUpper and Trim on sGen.
                    qstr84 = "Delete * From XXX Where UCase(LTrim(RTrim(Sno))) = '" & sGen.ToString.Trim.ToUpper & "'"
                    rs.Open(qstr84, cn, 2, LockTypeEnum.adLockPessimistic)


                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    ' The source rows are deleted only after the copy, the totals and the
                    ' relinking, so the new bill and its repointed references exist before the old
                    ' bill disappears.
                    qstr85 = "Delete * From " & qstr9 & " Where LTrim(RTrim(invno)) = '" & sInvno.Trim & "'"
                    rs.Open(qstr85, cn, 2, LockTypeEnum.adLockPessimistic)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr86 = "Delete * From " & str11 & " Where LTrim(RTrim(invno)) = '" & sInvno.Trim & "'"
                    rs.Open(qstr86, cn, 2, LockTypeEnum.adLockPessimistic)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr87 = "Delete * From " & qstr16 & " Where LTrim(RTrim(Creditno)) = '" & sInvno.Trim & "'"
                    rs.Open(qstr87, cn, 2, LockTypeEnum.adLockPessimistic)

                    Dim jismain As String = String.Empty
                    Dim typename As String = String.Empty
                    Dim typeind As Integer = 0

                    ' The log entry describes the target document. A converted sale (rsl 1) is
                    ' logged as TRANSFEROUT with type 3301, read from transferout; a converted
                    ' transfer-out is logged as SALE with type 1101, read from sale.
                    If rsl = 1 Then
                        typename = "TRANSFEROUT"
                        typeind = 3301
                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        jismain = "select a.invno,a.pcode,a.gross,a.prodwisetax,a.prodwisediscount,a.frieght,b.pno1,b.batchno,b.quantity,b.rate,b.discount,b.ProductPos  " & _
                                        "from transferout as a inner join transferoutdetail as b on a.invno= b.invno where a.invno= '" & num.Trim & "' "
                    Else
                        typename = "SALE"
                        typeind = 1101
                        jismain = "select a.invno,a.pcode,a.gross,a.prodwisetax,a.prodwisediscount,a.frieght,b.pno1,b.batchno,b.quantity,b.rate,b.discount,B.ProductPos  " & _
                                     "from SALE as a inner join SALEdetail as b on a.invno= b.invno where a.invno= '" & num.Trim & "' "
                    End If

                    ' Header gross, tax and discount are taken from the first joined row; every
                    ' row of the join repeats the same header values, so any row would give the
                    ' same figures.
                    rs.Open(jismain, cn, 3, LockTypeEnum.adLockUnspecified)
                    I4 = rs.RecordCount
                    If I4 > 0 Then
                        Dim grossamt As Double = Val(rs.Fields("gross").Value)
                        Dim taxamt As Double = Val(rs.Fields("prodwisetax").Value)
                        Dim disamt As Double = Val(rs.Fields("prodwisediscount").Value)
                        Do While rs.EOF = False
                            ' Each detail line of the new bill becomes one UserLogModel with its
                            ' product number, batch, rate, discount, the fixed "N" and its product
                            ' position.
                            logarr.Add(New PmsUtl.UserLogModel(CLng(rs.Fields("pno1").Value), CStr(rs.Fields("batchno").Value), CDbl(rs.Fields("rate").Value), Val(rs.Fields("discount").Value.ToString), "N", CInt(rs.Fields("productpos").Value)))
                            rs.MoveNext()
                        Loop
                        ' WriteUserlog_Thread gets the complete line list together with the type
                        ' name, the new number, "UTILITY" and the header amounts. It is only
                        ' called when the new bill has at least one line.
                        PmsUtl.WriteUserlog_Thread(typename, num, "UTILITY", grossamt, taxamt, disamt, "", "", logarr, 1, typeind)
                    End If

                ElseIf rsl = 3 Or rsl = 4 Then

                    ' Purchase-side logging reads header and detail joined on sno, passes 0 for
                    ' each line's rate and discount, and passes empty strings in place of tax and
                    ' discount amounts.
                    If rsl = 3 Then
                        Dim jismain As String = String.Empty
                        Dim typename As String = String.Empty
                        Dim typeind As Integer = 0
                        typename = "TRANSFERIN"
                        typeind = 3201

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        jismain = "select a.invno,a.pcode,a.gross,b.pno1,b.batchno,b.ProductPos  " & _
                                        "from transferin as a inner join transferindetail as b on a.sno= b.sno where a.sno= '" & num.Trim & "' "

                        rs.Open(jismain, cn, 3, LockTypeEnum.adLockUnspecified)
                        I4 = rs.RecordCount
                        If I4 > 0 Then
                            Dim grossamt As Double = Val(rs.Fields("gross").Value)
                            Do While rs.EOF = False
                                logarr.Add(New PmsUtl.UserLogModel(CLng(rs.Fields("pno1").Value), CStr(rs.Fields("batchno").Value), 0, 0, "N", CInt(rs.Fields("productpos").Value)))
                                rs.MoveNext()
                            Loop
                            PmsUtl.WriteUserlog_Thread(typename, num, "UTILITY", grossamt, "", "", "", "", logarr, 1, typeind)
                        End If

                    Else
                        Dim jismain As String = String.Empty
                        Dim typename As String = String.Empty
                        Dim typeind As Integer = 0
                        typename = "PURCHASE"
                        typeind = 2101
                        jismain = "select a.invno,a.pcode,a.gross,b.pno1,b.batchno,b.ProductPos  " & _
                                 "from purchase as a inner join purchasedetail as b on a.sno= b.sno where a.sno= '" & num.Trim & "' "
                        rs.Open(jismain, cn, 3, LockTypeEnum.adLockUnspecified)
                        I4 = rs.RecordCount
                        If I4 > 0 Then
                            Dim grossamt As Double = Val(rs.Fields("gross").Value)
                            Do While rs.EOF = False
                                logarr.Add(New PmsUtl.UserLogModel(CLng(rs.Fields("pno1").Value), CStr(rs.Fields("batchno").Value), 0, 0, "N", CInt(rs.Fields("productpos").Value)))
                                rs.MoveNext()
                            Loop
                            PmsUtl.WriteUserlog_Thread(typename, num, "UTILITY", grossamt, "", "", "", "", logarr, 1, typeind)
                        End If
                    End If

                    ' On this side the log entry is written before the empty-bill check, so a bill
                    ' removed here has already been checked for lines: with no lines the log query
                    ' found nothing and no entry was written.
                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr88 = "select * from " & qstr13 & " Where Ltrim(Rtrim(Sno)) = '" & num.Trim & "'"
                    rs.Open(qstr88, cn, 3, LockTypeEnum.adLockUnspecified)
                    I4 = rs.RecordCount
                    ' A new purchase or transfer-in with no detail lines has its header and return
                    ' lines removed, so a filter that matched nothing leaves no empty bill behind.
                    If Val(I4) = 0 Then
                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr89 = "Delete * From " & qstr10 & " Where LTrim(RTrim(Sno)) = '" & num.Trim & "'"
                        rs.Open(qstr89, cn, 2, LockTypeEnum.adLockPessimistic)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr90 = "Delete * From " & qstr13 & " Where LTrim(RTrim(Sno)) = '" & num.Trim & "'"
                        rs.Open(qstr90, cn, 2, LockTypeEnum.adLockPessimistic)

                        If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                        rs = New ADODB.Recordset
                        qstr91 = "Delete * From " & qstr17 & " Where LTrim(RTrim(Creditno)) = '" & num.Trim & "'"
                        rs.Open(qstr91, cn, 2, LockTypeEnum.adLockPessimistic)
                    End If

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    ' Same XXX clean-up as on the sale side, keyed by the target table name joined
                    ' with the new Sno.
                    qstr88 = "Delete * From XXX Where UCase(LTrim(RTrim(Sno))) = '" & sGen.ToString.Trim.ToUpper & "'"
                    rs.Open(qstr88, cn, 2, LockTypeEnum.adLockPessimistic)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    ' The source purchase or transfer-in rows are deleted last: header and detail
                    ' by the trimmed old Sno, return lines by Creditno.
                    qstr91 = "Delete * From " & qstr9 & " Where LTrim(RTrim(Sno)) = '" & sInvno.Trim & "'"
                    rs.Open(qstr91, cn, 2, LockTypeEnum.adLockPessimistic)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr92 = "Delete * From " & str11 & " Where LTrim(RTrim(Sno)) = '" & sInvno.Trim & "'"
                    rs.Open(qstr92, cn, 2, LockTypeEnum.adLockPessimistic)

                    If rs Is Nothing = False Then If rs.State = ObjectStateEnum.adStateOpen Then rs.Close()
                    rs = New ADODB.Recordset
                    qstr53 = "Delete * From " & qstr16 & " Where LTrim(RTrim(Creditno)) = '" & sInvno.Trim & "'"
                    rs.Open(qstr53, cn, 2, LockTypeEnum.adLockPessimistic)
                End If
            End If
        Next
        ' The bill dialog is closed once, after all ticked bills are processed, and the success
        ' message is shown whatever the individual statements returned.
        SK_FrmCusparty.Close()
        MsgBox("Invoice Conversion Successful", vbInformation)
        ' Assigning Nothing drops the references held by cn, rs, rs1 and the other locals before
        ' leaving; numeric locals become 0. Exit Sub ends the routine before the handler label
        ' below.
        reccnt = Nothing
        sGen = Nothing
        sInvno = Nothing
        jd = Nothing
        bnar1 = Nothing
        bnar2 = Nothing
        i = Nothing
        num = Nothing
        bg = Nothing
        sn = Nothing
        sn1 = Nothing
        sn2 = Nothing
        newbilno = Nothing
        i1 = Nothing
        i2 = Nothing
        id = Nothing
        cs = Nothing
        stable = Nothing
        ptable = Nothing
        pftable = Nothing
        prod = Nothing
        taxs = Nothing
        disa = Nothing
        exam = Nothing
        net1 = Nothing
        rod = Nothing
        disc = Nothing
        itm1 = Nothing
        rscnt = Nothing
        Pnamecon = Nothing
        mq = Nothing
        I4 = Nothing
        rsnolst = Nothing
        qstr9 = Nothing
        qstr10 = Nothing
        str11 = Nothing
        qstr11 = Nothing
        qstr12 = Nothing
        qstr13 = Nothing
        qstr14 = Nothing
        qstr15 = Nothing
        qstr16 = Nothing
        qstr17 = Nothing
        qstr18 = Nothing
        qstr19 = Nothing
        qstr20 = Nothing
        qstr21 = Nothing
        qstr22 = Nothing
        qstr23 = Nothing
        qstr24 = Nothing
        qstr25 = Nothing
        qstr26 = Nothing
        qstr27 = Nothing
        qstr28 = Nothing
        qstr29 = Nothing
        qstr30 = Nothing
        qstr31 = Nothing
        qstr32 = Nothing
        qstr33 = Nothing
        qstr34 = Nothing
        qstr35 = Nothing
        qstr36 = Nothing
        qstr37 = Nothing
        qstr38 = Nothing
        qstr39 = Nothing
        qstr40 = Nothing
        qstr41 = Nothing
        qstr42 = Nothing
        qstr43 = Nothing
        qstr44 = Nothing
        qstr45 = Nothing
        qstr46 = Nothing
        qstr47 = Nothing
        qstr48 = Nothing
        qstr49 = Nothing
        qstr50 = Nothing
        qstr51 = Nothing
        qstr52 = Nothing
        qstr53 = Nothing
        qstr54 = Nothing
        qstr55 = Nothing
        qstr56 = Nothing
        qstr57 = Nothing
        qstr58 = Nothing
        qstr59 = Nothing
        qstr60 = Nothing
        qstr61 = Nothing
        qstr62 = Nothing
        qstr63 = Nothing
        qstr64 = Nothing
        qstr65 = Nothing
        qstr66 = Nothing
        qstr67 = Nothing
        qstr68 = Nothing
        qstr69 = Nothing
        qstr70 = Nothing
        qstr71 = Nothing
        qstr72 = Nothing
        qstr73 = Nothing
        qstr74 = Nothing
        qstr75 = Nothing
        qstr76 = Nothing
        qstr77 = Nothing
        qstr78 = Nothing
        qstr79 = Nothing
        qstr80 = Nothing
        qstr81 = Nothing
        qstr82 = Nothing
        qstr83 = Nothing
        qstr84 = Nothing
        qstr85 = Nothing
        qstr86 = Nothing
        qstr87 = Nothing
        qstr88 = Nothing
        qstr89 = Nothing
        qstr90 = Nothing
        qstr91 = Nothing
        qstr92 = Nothing
        pnams = Nothing
        rsl = Nothing
        rsl2 = Nothing
        newnet = Nothing
        newtax = Nothing
        newdis = Nothing
        newnet1 = Nothing
        newnet2 = Nothing
        newnet3 = Nothing
        newnet4 = Nothing
        tret2 = Nothing
        fromD = Nothing
        TOD = Nothing
        showD = Nothing
        rsseri = Nothing
        rsseries = Nothing
        cn = Nothing
        rs = Nothing
        rs1 = Nothing
        paramgrpcode1 = Nothing
        paramgrpcode2 = Nothing
        paramgrpcode3 = Nothing
        paramsqr21 = Nothing
        paramsqr22 = Nothing
        paramsqr23 = Nothing
        paramsqr24 = Nothing
        paramsqr25 = Nothing
        paramsqr26 = Nothing
        paramsqr27 = Nothing
        paramsqr28 = Nothing
        paramsqr29 = Nothing
        paramsqr30 = Nothing
        paramstr = Nothing
        findseries = Nothing
        Exit Sub
' Handler for lock conflicts: when the error text reports a locked record or a failed update, it
' waits two seconds and Resume repeats the failing statement; any other error continues with the
' next statement.
error1:
        If Err.Description.Contains("currently locked by user") = True Or Err.Description.Contains("Could not update") = True Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Sub

End Module
