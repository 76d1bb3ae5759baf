' Shows a modal batch-picker grid for one product during purchase entry and copies the chosen
' batch's rates, dates and scheme back into the calling form. Display and behaviour settings are
' read once from parameter2, and the product's row is taken from the shared Product table. The
' product's stock rows come either from the cached dtProdBatch or from the stock table. Each batch
' is then enriched with the newest matching purchase or transfer-in line's tax, scheme and
' discount. The rows are built into a twelve-column dtBatch table (asfld0 to asfld11), which is
' trimmed to the configured columns and bound to an asFrmBatchList_net grid. After the dialog
' closes, the selected batch is looked up again in a full copy of that table and in the stock
' rows, to fill the caller's boxes and decide where focus goes.
Imports System.Data.OleDb

Partial Module Module15000

    ''' <summary>
    ''' FormName is typed Object, so its members (MaskEdBox2, Text3, Text8, Text23 and so on) are
    ''' resolved late at run time. ObjectToBeFocusedAfterRejectWindow receives focus when no batch
    ''' exists or the dialog is escaped. dtParameter row 0 supplies the useexpdate, godown and
    ''' PurRateStyle flags. txtQty, ExciseObject, schemeObject and the tax-plan object are optional;
    ''' the method checks only some of the optional boxes for Nothing before using them.
    ''' </summary>
    Public Sub asBatchBrowsing_PUR_NET(ByVal FormName As Object, ByVal InvoiceType As String, ByVal ProductCode As Integer, ByRef CallingObject As TextBox, ByVal billingOn As String, ByRef BatchObject As TextBox, ByVal ObjectToBeFocused As TextBox, Optional ByVal MRPRateObject As TextBox = Nothing, Optional ByVal SaleRateObject As TextBox = Nothing, Optional ByVal schemeObject As TextBox = Nothing, Optional ByVal ExciseObject As TextBox = Nothing, Optional ByVal ObjectToBeFocusedAfterRejectWindow As Object = Nothing, Optional ByVal TAXPLANOBJECTFORBATCHWISETAXPLAN As Object = Nothing, Optional ByVal txtQty As Object = Nothing, Optional ByVal asPartyCode As Integer = 0, Optional ByVal GodownObj As Object = Nothing, Optional ByVal dtParameter As DataTable = Nothing)

        Dim P_Company As Integer
        Dim BillRate As Object
        Dim colheading() As String
        Dim Batchlengths() As String
        Dim Alignments() As String
        Dim pFldVisible() As String
        Dim flg As Boolean
        ' With the L4 handler doing Resume Next, any runtime error in this method continues at the
        ' statement after the one that failed. A failed lookup therefore leaves its target
        ' variable or box at the value it already had, rather than ending the call.
        On Error GoTo L4
        Dim asDistStock As String
        Dim newvalue As Object
        Dim pFlag As Boolean = False
        Dim i4 As Integer
        Dim i1, i2 As Double
        Dim Qty As Object
        Dim schemewithfplusb As String = String.Empty
        Dim ipCase, ipPcs As Integer
        Dim asNewCostingValue, salerate, Trate, Irate, MRP As Double
        Dim TaxType As String = String.Empty
        Dim TQTY As Double
        Dim itemc As Object
        Dim SCNO As Integer
        Dim asBillingon As String = String.Empty
        Dim UPTOSNO As Short
        Dim Bflds() As String
        Dim cursorM As Integer = 0
        Dim StrSql As String = String.Empty
        StrSql = ""
        Dim PName As String = String.Empty
        Dim TAXPLANBATCH As String = String.Empty
        Dim NextFldAfterBatchList As String = String.Empty
        Dim TaxTypeAl As String = String.Empty
        Dim dt As String = String.Empty
        TaxTypeAl = ""
        Dim dtParameterRate As New DataTable
        Dim adp As New OleDbDataAdapter
        Dim distLock As Integer = -1

        ' These are the parameter2 keys this method reads, quoted for the SQL IN list below. A key
        ' that appears twice in the list still matches its rows only once.
        dt = "'SCHEME','BatchListSettingPur','salemrpstop','stoponrate','toutmrpstop','tstoponrate','packmrpstop','stoponrate','distlockpur','BATCHGRIDSTYLE','ShowRealTimeStock'"

        ' All the needed settings are fetched in one query into dtParameterRate. Each individual
        ' setting is then picked out by changing RowFilter on that table's DefaultView.
        StrSql = "select * from parameter2 where fieldname1 in (" & dt & ")"
        adp = New OleDbDataAdapter(StrSql, pms.ADOStrcnn)
        adp.Fill(dtParameterRate)
        adp.Dispose()

        Dim Dvprod As New DataView
        Dim Dvfprod As DataTable
        Dim rowss() As DataRow
        Dim Dv As DataView
        Dim strQtyColumns As String
        Dim BatchListSetting As String
        Dim blNewBatchList As Boolean
        Dim blAsFld18 As Boolean
        Dim batchgridline As Integer
        Dim grFontFldValue1 As String
        Dim gridFontName As String
        Dim gridFontsize As Single
        Dim gridFontBold As String
        Dim gridFontItalic As String
        Dim gridFontAligned As String
        Dim Findex As String
        Dim pFlds() As String
        Dim gridFontSplit() As String
        Dim strFldNos As String
        Dim tstr As String = String.Empty
        Dim bat As String = String.Empty
        Dim objExDtWthProduct As DataTable

        ' When the shared Product table is missing or has no rows, KbCreateDataTableForAllQueries
        ' is called for the PRODUCT query before Product is cloned and searched below.
        If Product Is Nothing Then
            objExDtWthProduct = Nothing
            KbCreateDataTableForAllQueries(objExDtWthProduct, "PRODUCT", "", 1, "", 0, Nothing, "")
        Else
            If Product.Rows.Count = 0 Then
                objExDtWthProduct = Nothing
                KbCreateDataTableForAllQueries(objExDtWthProduct, "PRODUCT", "", 1, "", 0, Nothing, "")
            End If
        End If

        Product.TableName = "Product"
        Dvfprod = New DataTable
        ' Clone copies only the schema. Only the rows whose pno1 equals ProductCode are imported,
        ' so Dvprod(0) used throughout is this product's master row.
        Dvfprod = Product.Clone()

        rowss = Product.Select("pno1=" & ProductCode)

        For Each dr As DataRow In rowss
            Dvfprod.ImportRow(dr)
        Next

        Dvprod.Table = Dvfprod

        Dv = dtParameterRate.DefaultView
        ' The SCHEME setting decides TaxTypeAl: -1 gives "AU" and 0 gives "A", and a missing row
        ' also gives "AU". Any other value leaves it empty. Later, a value other than "AU" hides
        ' the Scheme column for operators who are not ADMINISTRATOR or PROGRAMMER.
        Dv.RowFilter = "fieldname1='SCHEME'"
        If Dv.Count > 0 Then
            If Dv.Item(0)("fieldvalue1") = -1 Then
                TaxTypeAl = "AU"
            ElseIf Dv.Item(0)("fieldvalue1") = 0 Then
                TaxTypeAl = "A"
            End If
        Else
            TaxTypeAl = "AU"
        End If
        Dv.RowFilter = ""
        strQtyColumns = "Quantity"
        ' When ShowRealTimeStock equals 1, quantities are read from fQuantity instead of Quantity.
        ' That column name is later held in newvalue and used for merging rows, summing quantities
        ' and computing cases.
        Dv.RowFilter = "fieldname1='ShowRealTimeStock'"
        If Dv.Count > 0 Then
            If Dv.Item(0)("fieldvalue1") = 1 Then
                strQtyColumns = "fQuantity"
            End If
        End If
        Dv.RowFilter = ""

        Dv.RowFilter = "fieldname1='distLockPur'"
        ' distLockPur is read only when that row exists; otherwise distLock keeps its initial -1.
        If (Dv.Count) > 0 Then distLock = Dv.Item(0)("fieldvalue1")
        Dv.RowFilter = ""

        InvoiceType = InvoiceType.Trim.ToUpper
        ' Only a PURCHASE invoice narrows the view to BatchListSettingPur before the count check
        ' below.
        If InvoiceType = "PURCHASE" Then
            Dv.RowFilter = "fieldname1='BatchListSettingPur'"
        End If

        BatchListSetting = String.Empty
        blNewBatchList = False
        blAsFld18 = False
        If Dv.Count > 0 Then
            ' The layout string has sections separated by "|PMS|": 0 holds the field keys, 1 the
            ' headings, 2 the widths, 3 the alignments and 5 the starting cursor column, with an
            ' optional section 6 for the font. blAsFld18 is set whenever the keys mention asFld18,
            ' which turns on the case-and-piece text further down.
            BatchListSetting = Dv.Item(0)("fieldvalue3").ToString
            If InStr(BatchListSetting, "asFld18") > 0 Then blAsFld18 = True
        Else
            ' The built-in default shows the twelve standard fields in order. Its widths section
            ' has more entries than fields, and only the first twelve are read, by position.
            ' Alignments use 1 for left and 7 for right. blNewBatchList is set only in this
            ' branch, and it enables the hide-expiry and hide-scheme rules applied after binding.
            BatchListSetting = "asFld0,asFld1,asFld2,asFld3,asFld4,asFld5,asFld6,asFld7,asFld8,asFld9,asFld10,asFld11" & "|PMS|" & "Pno,Packing,Mfg. Date,EXP DATE," & batchName() & ",Quantity,P.Rate,S.Rate,MRP,Scheme,Dis%,NetRate" & "|PMS|" & _
            "8,9,8,8.1,13,10,8,8,8,10,10,10,10,10,20,12,12,13,10" & "|PMS|" & "1,1,1,1,1,7,7,7,7,1,7,7" & "|PMS|" & "0" & "|PMS|" & "1"
            blNewBatchList = True
        End If

        ' BATCHGRIDSTYLE picks the grid borders: 1 for both bars (the default when unset), 2 for
        ' vertical only, 3 for horizontal only and 4 for none with white grid lines.
        batchgridline = 1
        Dv.RowFilter = ""
        Dv.RowFilter = "fieldname1='BATCHGRIDSTYLE'"
        If (Dv.Count) > 0 Then batchgridline = Dv.Item(0)("fieldvalue1")

        grFontFldValue1 = String.Empty
        ' The font spec is "name;size;bold;italic;align;index". Bold and italic apply when their
        ' value is 1, and index chooses which grid areas get the font. Section 6 of the layout
        ' string replaces this default.
        grFontFldValue1 = "MS Sans Serif;10;0;0;0;1"
        gridFontName = String.Empty
        gridFontBold = String.Empty
        gridFontItalic = String.Empty
        gridFontAligned = String.Empty
        Findex = String.Empty

        If BatchListSetting <> "" Then
            pFlds = Split(BatchListSetting, "|PMS|")
            pFldVisible = Split(pFlds(0), ",")
            strFldNos = Replace(pFlds(0), "asFld", "")
            Bflds = Split(strFldNos, ",")
            colheading = Split(pFlds(1), ",")
            Batchlengths = Split(pFlds(2), ",")
            Alignments = Split(pFlds(3), ",")

            ' Section 5 is the column index given the current cell when the dialog opens; the
            ' default string sets it to 1.
            cursorM = Val(pFlds(5))

            If pFlds.Length > 6 Then grFontFldValue1 = pFlds(6)
        End If

        gridFontSplit = Split(grFontFldValue1, ";")

        gridFontName = gridFontSplit(0)
        gridFontsize = Val(gridFontSplit(1))
        gridFontBold = gridFontSplit(2)
        gridFontItalic = gridFontSplit(3)
        gridFontAligned = gridFontSplit(4)
        ' Findex 0 applies the font to rows and headers, 1 to rows only, and any other value to
        ' headers only.
        Findex = Val(gridFontSplit(5)).ToString

        ' A zero product code returns focus to the caller before any stock or purchase query is
        ' run.
        If ProductCode = 0 Then
            CallingObject.Focus()
            Exit Sub
        End If

        Dim asProductGroup As String = String.Empty
        Dim asProductCompany_Company As String = String.Empty
        Dim dtBatch As New DataTable

        dtBatch.TableName = "dtBatch"

        ' dicheader maps each fixed key to its default caption. Its key set also drives which
        ' dtBatch columns are dropped when they are absent from the configured list.
        Dim dicheader As New Dictionary(Of String, String)
        dicheader.Clear()
        dicheader.Add("asfld0", "Pno")
        dicheader.Add("asfld1", "Packing")
        dicheader.Add("asfld2", "Mfg. Date")
        dicheader.Add("asfld3", "EXP DATE")
        dicheader.Add("asfld4", batchName())
        dicheader.Add("asfld5", "Quantity")
        dicheader.Add("asfld6", "P.Rate")
        dicheader.Add("asfld7", "S.Rate")
        dicheader.Add("asfld8", "MRP")
        dicheader.Add("asfld9", "Scheme")
        dicheader.Add("asfld10", "Dis%")
        dicheader.Add("asfld11", "NetRate")

        ' The quantity and rate columns (asfld5 to asfld8, asfld10 and asfld11) are Double, so
        ' Compute can SUM asfld5 later. Formatted strings assigned to them are converted back to
        ' numbers when stored.
        dtBatch.Columns.Add(New DataColumn("asfld0", GetType(System.String)))
        dtBatch.Columns.Add(New DataColumn("asfld1", GetType(System.String)))
        dtBatch.Columns.Add(New DataColumn("asfld2", GetType(System.String)))
        dtBatch.Columns.Add(New DataColumn("asfld3", GetType(System.String)))
        dtBatch.Columns.Add(New DataColumn("asfld4", GetType(System.String)))
        dtBatch.Columns.Add(New DataColumn("asfld5", GetType(System.Double)))
        dtBatch.Columns.Add(New DataColumn("asfld6", GetType(System.Double)))
        dtBatch.Columns.Add(New DataColumn("asfld7", GetType(System.Double)))
        dtBatch.Columns.Add(New DataColumn("asfld8", GetType(System.Double)))
        dtBatch.Columns.Add(New DataColumn("asfld9", GetType(System.String)))
        dtBatch.Columns.Add(New DataColumn("asfld10", GetType(System.Double)))
        dtBatch.Columns.Add(New DataColumn("asfld11", GetType(System.Double)))

        ' The dialog form is created before the data is loaded so the grid border style can be set
        ' from BATCHGRIDSTYLE straight away.
        Dim frmtmpNew As New asFrmBatchList_net
        With frmtmpNew
            If batchgridline = 1 Then
                .VerticalHorizontalBarToolStripMenuItem.Checked = True
                .DG.CellBorderStyle = DataGridViewCellBorderStyle.Single
            ElseIf batchgridline = 2 Then
                .OnlyVerticalBarToolStripMenuItem.Checked = True
                .DG.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
            ElseIf batchgridline = 3 Then
                .OnlyHorizontalBarToolStripMenuItem.Checked = True
                .DG.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
            ElseIf batchgridline = 4 Then
                .DG.GridColor = Color.White
                .NoCellBorderToolStripMenuItem.Checked = True
                .DG.CellBorderStyle = DataGridViewCellBorderStyle.None
            End If
        End With

        Dim asProductCompany As Integer
        Dim asGroupCode As Short
        Dim asCaseWeightValue As Double

        asProductCompany = 0

        ' The product row gives the group name for the label, the pieces per case (noofcase), the
        ' unit weight, the company code and the display name.
        asProductGroup = Dvprod(0)("groupname")
        asGroupCode = Dvprod(0)("noofcase")
        asCaseWeightValue = Val(Dvprod(0)("weight").ToString)
        asProductCompany = Dvprod(0)("company")
        PName = Dvprod(0)("pname")
        asBillingon = Dvprod(0)("GROUPNAME")

        Dv = Nothing
        Dv = New DataView
        Dv.RowFilter = "groupname='" & asBillingon & "'"
        If Dv.Count > 0 Then
            asBillingon = Dv.Item(0)("billingon").ToString
        Else
            asBillingon = ""
        End If
        Dv.RowFilter = ""

        ' The product's company code is looked up in PartyTableAll only to show the company name
        ' on the dialog.
        Dv = PartyTableAll.DefaultView
        Dv.RowFilter = "pcode=" & asProductCompany.ToString
        If Dv.Count > 0 Then
            asProductCompany_Company = Dv.Item(0)("pname")
        End If
        Dv.RowFilter = ""

        Dv = Nothing

        ' If the group gives no billing basis, the caller's billingOn argument is used instead.
        If asBillingon = "" Then
            asBillingon = billingOn
        End If

        asDistStock = "diststock"
        If InvoiceType.ToUpper = "TRANSFEROUT" Then
            asDistStock = "tdiststock"
        End If

        '2. Stock
        Dim strBat As String = String.Empty
        Dim strOrderBY As String = String.Empty
        Dim dtBatchTmp As New DataTable
        Dim rowsProdBatchSP() As DataRow
        Dim dvProdBatchSP As DataView

        ' dtProdBatch acts as a cache of stock rows. If it holds no row for this product it is
        ' cleared, so the next branch queries the stock table directly. Both paths yield this
        ' product's rows ordered newest entdate first.
        If dtProdBatch.Rows.Count > 0 Then
            rowsProdBatchSP = dtProdBatch.Select("pno1=" & ProductCode.ToString.Trim)
            If rowsProdBatchSP.Length = 0 Then dtProdBatch.Rows.Clear()
        End If

        If dtProdBatch.Rows.Count = 0 Then
            StrSql = "select stock.* from stock " &
                     "where (pno1=" & ProductCode.ToString.Trim & ") order by entdate desc"
            adp = New OleDbDataAdapter(StrSql, pms.ADOStrcnn)
            adp.Fill(dtBatchTmp)
            adp.Dispose()
        Else
            strBat = " pno1=" & ProductCode.ToString.Trim
            strOrderBY = " entdate desc "
            dvProdBatchSP = New DataView
            dvProdBatchSP = dtProdBatch.DefaultView
            dvProdBatchSP.RowFilter = strBat
            dvProdBatchSP.Sort = strOrderBY
            dtBatchTmp = dvProdBatchSP.ToTable
        End If

        pFlag = True

        Dim dtNewParty As New DataTable
        Dim ProdPartyRate As Double
        Dim rowCount As Short

        ProdPartyRate = 0
        ' A party-specific rate is looked up only for a positive party code, and the first
        ' matching row's rate is kept. A positive ProdPartyRate later replaces the sale rate put
        ' into SaleRateObject.
        If asPartyCode > 0 Then
            StrSql = "select rate from PartyDetailRate where pcode=" & asPartyCode.ToString & " and product=" & ProductCode.ToString
            adp = New OleDbDataAdapter(StrSql, pms.ADOStrcnn)
            adp.Fill(dtNewParty)
            rowCount = 0
            rowCount = dtNewParty.Rows.Count
            If rowCount > 0 Then
                ProdPartyRate = dtNewParty.Rows(0)("rate")
            End If
        End If
        dtNewParty.Dispose()
        dtNewParty.Clear()

        SCNO = 1
        itemc = 0
        TQTY = 0

        Dim ttaxper As String = String.Empty
        ' The product's ptax is the fallback tax for any stock row whose purchasetax is empty or
        ' null.
        ttaxper = Dvprod(0)("ptax")

        newvalue = strQtyColumns
        ' pmsMergeDuplicateBatchRows is given the stock rows and the quantity column name in use,
        ' and its result replaces dtBatchTmp for every later step.
        dtBatchTmp = pmsCommon.pmsMergeDuplicateBatchRows(dtBatchTmp, newvalue)

        Dim ProductCodeStr As String = String.Empty
        Dim tmpBatchNo As String

        ' This builds a quoted, comma-separated batch list for the SQL IN clause, doubling single
        ' quotes. For example, batches A1 and O'K become 'A1','O''K'.
        For Each row As DataRow In dtBatchTmp.Rows
            tmpBatchNo = row.Item("batchno").ToString.Replace("'", "''")
            If ProductCodeStr = "" Then
                ProductCodeStr = "'" & tmpBatchNo & "'"
            Else
                ProductCodeStr = ProductCodeStr & ",'" & tmpBatchNo & "'"
            End If
        Next

        ' An empty list means the product has no stock rows, so the user is told and focus moves
        ' to the reject-window control.
        If ProductCodeStr = "" Then
            MsgBox("No Batch Found!")
            dtBatch.Dispose()
            dtProdBatch.Dispose()
            ObjectToBeFocusedAfterRejectWindow.Focus()
            Exit Sub
        End If

        ' This unions purchase and transfer-in detail lines for this product and these batches.
        ' actRate takes actualrate unless it is zero, in which case purchaserate is used. nSno is
        ' the numeric form of sno, so voucher numbers sort as numbers rather than as text.
        StrSql = "select  p.sno," &
                 "Trim(pd.batchno) as batchno,pd.scheme,pd.qtybilled,pd.qtyfree," &
                 "pd.discountper,pd.taxper,p.sdate,val(p.sno) as nSno,iif(pd.actualrate=0,pd.purchaserate,pd.actualrate) as actRate  from purchase p " &
                 "inner join purchasedetail pd on p.sno=pd.sno " &
                 "where (pd.pno1=" & ProductCode.ToString.Trim & " And Trim(pd.batchno) in (" & ProductCodeStr & "))"
        StrSql = StrSql & " Union " &
                 "select  Tin.sno,Trim(Tind.batchno) as batchno,Tind.scheme,Tind.qtybilled,Tind.qtyfree," &
                 "Tind.discountper,Tind.taxper,Tin.sdate,val(Tin.sno) as nSno,iif(Tind.actualrate=0,Tind.purchaserate,Tind.actualrate) as actRate  from transferin Tin " &
                 "inner join transferindetail Tind on Tin.sno=Tind.sno " &
                 "where (Tind.pno1=" & ProductCode.ToString.Trim & " And Trim(Tind.batchno) in (" & ProductCodeStr & "))"

        Dim dtTmpBatch As New DataTable
        Dim dtBatchTmp_SP As New DataTable
        dtTmpBatch = Nothing
        dtTmpBatch = New DataTable
        adp = New OleDbDataAdapter(StrSql, pms.ADOStrcnn)
        adp.Fill(dtTmpBatch)
        adp.Dispose()

        Dim rowTmpBatch As New DataTable
        Dim rowsTmpBatch() As DataRow
        Dim dtFbatch As DataRow
        Dim batchnovk As String
        Dim asbatch As String
        Dim swString As String
        Dim fnum As Single
        Dim gnum As Single
        Dim Cases As Integer

        ' Each merged stock row produces exactly one dtBatch row. dtBatchTmp_SP is reset each pass
        ' so one batch's source line cannot carry over to the next.
        For Each row As DataRow In dtBatchTmp.Rows
            dtBatchTmp_SP = New DataTable

            If dtTmpBatch.Rows.Count > 0 Then
                asbatch = row.Item("batchno").ToString.Replace("'", "''")
                ' Matching source lines are ordered newest first by date, then by voucher number,
                ' then by scheme and quantities. Only the first one is copied into dtBatchTmp_SP,
                ' which stays empty when there is no match.
                rowsTmpBatch = dtTmpBatch.Select("batchno='" & asbatch & "'", "sdate desc, nsno desc, scheme desc, qtybilled desc, qtyfree desc")

                dtBatchTmp_SP = dtTmpBatch.Clone
                If rowsTmpBatch.Length > 0 Then
                    dtBatchTmp_SP.ImportRow(rowsTmpBatch(0))
                End If
            End If

            dtFbatch = dtBatch.NewRow
            ' The row is added before it is filled; later assignments through dtFbatch update the
            ' same row inside dtBatch.
            dtBatch.Rows.Add(dtFbatch)

            TaxType = ""
            If Not IsDBNull(row.Item("purchasetax")) Then
                TaxType = row.Item("purchasetax").ToString
            End If

            If TaxType.Trim = "" Then TaxType = ttaxper

            dtFbatch(0) = row.Item("pno1").ToString
            dtFbatch(1) = Dvprod(0)("packing")
            If IsDate(row.Item("mfgdate")) Then
                ' The manufacturing date is shown as month/year text. A value that is not a date
                ' leaves the cell empty.
                dtFbatch(2) = Format(CDate(row.Item("mfgdate")), "MM/yyyy")
            Else
                dtFbatch(2) = ""
            End If

            dtFbatch(4) = row.Item("batchno").ToString

            bat = ""

            ' Because bat is empty, this branch runs only for a stock row with an empty batch
            ' number. There, each non-zero rate on the product master overrides the stock row's
            ' own rate. Otherwise the stock row's rates are used, with Val turning null or blank
            ' values into 0.
            If row.Item("batchno") = bat Then
                itemc = 1
                If Dvprod(0)("mrp") = 0 Then
                    MRP = row.Item("mrp")
                Else
                    MRP = Dvprod(0)("mrp")
                End If

                If Dvprod(0)("instrate") = 0 Then
                    Irate = row.Item("instrate")
                Else
                    Irate = Dvprod(0)("instrate")
                End If

                If Dvprod(0)("traderate") = 0 Then
                    Trate = row.Item("traderate")
                Else
                    Trate = Dvprod(0)("traderate")
                End If

                If Dvprod(0)("salerate") = 0 Then
                    salerate = row.Item("salerate")
                Else
                    salerate = Dvprod(0)("salerate")
                End If

                ' The costing value is purchaserate plus excise, unless excise is positive and
                ' PRateWExcise is positive, in which case PRateWExcise is used instead. For
                ' example, rate 100 with excise 5 gives 105, or 104 when PRateWExcise is 104.
                If Dvprod(0)("purchaserate") = 0 Then
                    asNewCostingValue = row.Item("purchaserate")

                    If Not IsDBNull(row.Item("excise")) Then
                        asNewCostingValue += row.Item("excise")
                    End If

                    If row.Item("excise") > 0 Then
                        If row.Item("PRateWExcise") > 0 Then
                            asNewCostingValue = row.Item("PrateWExcise")
                        Else
                            asNewCostingValue = row.Item("purchaserate") + row.Item("excise")
                        End If
                    End If
                Else
                    asNewCostingValue = row.Item("purchaserate")
                End If
            Else
                MRP = row.Item("mrp")
                Irate = Val(row.Item("instrate").ToString)
                Trate = Val(row.Item("traderate").ToString)
                salerate = Val(row.Item("salerate").ToString)
                If Val(row.Item("excise").ToString) > 0 Then
                    If Val(row.Item("PRateWExcise").ToString) > 0 Then
                        asNewCostingValue = row.Item("PrateWExcise")
                    Else
                        asNewCostingValue = row.Item("purchaserate")
                        If Not IsDBNull(row.Item("excise")) Then
                            asNewCostingValue += row.Item("excise")
                        End If
                    End If
                Else
                    asNewCostingValue = Val(row.Item("purchaserate").ToString)
                End If
            End If

            ' This format keeps two to four decimals, so 12.5 shows as 12.50 and 12.34567 as
            ' 12.3457.
            dtFbatch(6) = Format(asNewCostingValue, "########0.00##")

            ' A fractional quantity is shown with one to three decimals (for example 2.5), and a
            ' whole quantity as plain text. Both are added into TQTY.
            If Int(row.Item(newvalue)) <> row.Item(newvalue) Then
                dtFbatch(5) = Format(row.Item(newvalue), "########0.0##")
                TQTY = TQTY + Val(Format(row.Item(newvalue), "########0.0##"))
            Else
                dtFbatch(5) = row.Item(newvalue).ToString
                TQTY = TQTY + Val(row.Item(newvalue))
            End If

            If sectorId = 5 Or useMultiUnitGlb = 1 Then
                dtFbatch(5) = dtFbatch(5).ToString & getTabStripQtyInfoForBatchBrowser(row.Item("batchno"))
            End If

            ' With asFld18 configured and more than one piece per case, a positive quantity is
            ' split into cases and loose pieces. For example, 30 pieces at 12 per case gives
            ' "2-6", and 24 gives "2".
            If blAsFld18 = True Then
                Cases = Val(Dvprod(0)("noofcase").ToString)
                If Cases > 1 Then
                    If Val(row.Item(newvalue)) > 0 Then
                        ipCase = Int(Val(row.Item(newvalue)) / Cases)
                        ipPcs = Int(Val(row.Item(newvalue)) Mod Cases)
                        If ipPcs > 0 Then
                            tstr = ipCase.ToString.Trim & "-" & ipPcs.ToString.Trim
                        Else
                            tstr = ipCase.ToString.Trim
                        End If
                    Else
                        tstr = ""
                    End If
                    dtFbatch(18) = tstr
                End If
            End If

            ' The expiry column is filled only when useexpdate is on. It shows the full
            ' day/month/year under UseDateInDMY and month/year otherwise.
            If dtParameter.Rows(0).Item("useexpdate") = True Then
                If Not IsDBNull(row.Item("expdate")) Then
                    dtFbatch(3) = Format(row.Item("expdate"), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                Else
                    dtFbatch(3) = ""
                End If
            End If

            ' Scheme and discount start from the stock row. They are replaced below when a
            ' purchase or transfer-in source line was found.
            dtFbatch(8) = Format(MRP, "########0.00")
            dtFbatch(9) = row.Item("scheme")
            dtFbatch(10) = row.Item("discount")

            schemewithfplusb = ""
            batchnovk = String.Empty
            ' The newest source line overrides the tax, the scheme text and the discount for this
            ' batch.
            If dtBatchTmp_SP.Rows.Count > 0 Then
                TaxType = ""
                TaxType = dtBatchTmp_SP.Rows(0)("taxper")

                ' An explicit scheme string on the source line wins. Otherwise a "billed+free"
                ' text is derived from the billed and free quantities.
                If dtBatchTmp_SP.Rows(0)("scheme").ToString.Length > 0 Then
                    schemewithfplusb = dtBatchTmp_SP.Rows(0)("scheme")
                Else
                    If dtBatchTmp_SP.Rows(0)("qtyfree") > 0 Then 'present only free qty record
                        ' And binds tighter than Or here. The reduction runs when the billed
                        ' quantity is whole, or when the free quantity is whole and positive.
                        If Int(dtBatchTmp_SP.Rows(0)("qtybilled")) = dtBatchTmp_SP.Rows(0)("qtybilled") Or Int(dtBatchTmp_SP.Rows(0)("qtyfree")) = dtBatchTmp_SP.Rows(0)("qtyfree") And dtBatchTmp_SP.Rows(0)("qtyfree") > 0 Then
                            fnum = Int(dtBatchTmp_SP.Rows(0)("qtybilled"))

                            If InStr(dtBatchTmp_SP.Rows(0)("qtyfree").ToString.Trim, ".") > 0 Then
                                gnum = dtBatchTmp_SP.Rows(0)("qtyfree")
                            Else
                                gnum = Int(dtBatchTmp_SP.Rows(0)("qtyfree"))
                            End If

                            ' Qty caps the common-factor search at the smaller quantity. When
                            ' billed is an exact multiple of free, the ratio becomes n+1, for
                            ' example 10 billed and 2 free gives 5+1.
                            If (fnum < gnum) Then
                                Qty = fnum
                            Else
                                Qty = gnum
                            End If
                            If (fnum Mod gnum = 0) Then
                                fnum = fnum / gnum
                                gnum = 1
                            End If

                            'reducing billed and free quantity by common factors
                            i1 = fnum
                            i2 = gnum
                            i4 = 2
                            While i4 <= Qty
                                If ((i1 Mod i4 = 0) And (i2 Mod i4 = 0)) Then
                                    i1 = i1 / i4
                                    i2 = i2 / i4
                                    i4 = i4 + 1
                                Else
                                    i4 = i4 + 1
                                End If
                            End While
                        Else
                            ' In this branch the quantities keep up to three decimals and are
                            ' parsed back into Double.
                            i1 = Format(dtBatchTmp_SP.Rows(0)("qtybilled"), "#####0.0##")
                            i2 = Format(dtBatchTmp_SP.Rows(0)("qtyfree"), "#####0.0##")
                        End If
                    Else
                        i1 = Format(dtBatchTmp_SP.Rows(0)("qtybilled"), "#####0.0##")
                        i2 = Format(dtBatchTmp_SP.Rows(0)("qtyfree"), "#####0.0##")
                    End If

                    ' A scheme text is produced only when both parts are positive; otherwise the
                    ' Scheme cell is left empty.
                    If i1 > 0 And i2 > 0 Then
                        schemewithfplusb = i1.ToString.Trim & "+" & i2.ToString.Trim
                    End If
                End If
                ' The source line's discount percent goes into asfld10 with one to three decimals.
                batchnovk = Format(Val(dtBatchTmp_SP.Rows(0)("discountper").ToString), "#####0.0##")
                dtFbatch(9) = schemewithfplusb
                dtFbatch(10) = batchnovk
            End If
            dtBatchTmp_SP.Dispose()
            rowTmpBatch.Dispose()

            ' The billing basis name is compared case-insensitively to pick which rate appears in
            ' the S.Rate column. The supported names are salerate, traderate, instrate, mrp and
            ' purchaserate.
            If asBillingon <> "" Then

                If asBillingon.ToLower = "salerate" Then
                    BillRate = salerate
                End If

                If asBillingon.ToLower = "traderate" Then
                    BillRate = Trate
                End If

                If asBillingon.ToLower = "instrate" Then
                    BillRate = Irate
                End If

                If asBillingon.ToLower = "mrp" Then
                    BillRate = MRP
                End If

                If asBillingon.ToLower = "purchaserate" Then
                    BillRate = asNewCostingValue
                End If
            Else
                Dv = Nothing
                Dv = New DataView
                Dv = PartyTableAll.DefaultView
                Dv.RowFilter = "pcode=" & P_Company.ToString
                If Dv.Count > 0 Then
                    If IsDBNull(Dv.Item(0)("billingon")) Then
                        BillRate = salerate
                    Else
                        swString = String.Empty

                        swString = Dv.Item(0)("billingon").ToString.Trim.ToLower
                        If swString = "salerate" Then
                            BillRate = salerate
                        End If

                        If swString = "traderate" Then
                            BillRate = Trate
                        End If

                        If swString = "instrate" Then
                            BillRate = Irate
                        End If

                        If swString = "mrp" Then
                            BillRate = MRP
                        End If

                        If swString = "purchaserate" Then
                            BillRate = asNewCostingValue
                        End If
                    End If
                Else
                    BillRate = salerate
                End If
            End If

            ' With no billing basis, asfld7 shows the sale rate; otherwise it shows the rate
            ' chosen above.
            If asBillingon = "" Then
                dtFbatch(7) = DecimalUpto24Num(salerate)
            Else
                dtFbatch(7) = DecimalUpto24Num(BillRate)
            End If

            dtFbatch(11) = DecimalUpto24Num(Val(row.Item("netrate").ToString))

            dtNewParty.Dispose()
            dtNewParty.Clear()
            dtNewParty = New DataTable
        Next

        StrSql = ""

        ' When this check finds no rows, the prepared dialog form is also closed before returning.
        If dtBatch.Rows.Count = 0 Then
            MsgBox("No Batch Found!")
            dtBatch.Dispose()
            frmtmpNew.Close()
            ObjectToBeFocusedAfterRejectWindow.Focus()
            Exit Sub
        End If

        Dim temptable As New DataTable
        ' temptable keeps all twelve columns. This lets the selection lookup after the dialog read
        ' MRP, dates and rates even for columns removed from the grid.
        temptable = dtBatch.Copy

        Dim uupto As Integer
        Dim j As Short
        Dim i As Integer

        If BatchListSetting <> "" Then
            Dim tmpColKey As String
            Dim tmpColKeyvalue As String
            ' The copied dictionary is reduced to the keys not in the configured list, and those
            ' columns are removed from dtBatch. Keys are lower-cased first because the settings
            ' spell them "asFld".
            Dim dicList As New Dictionary(Of String, String)(dicheader)

            For j = 0 To UBound(pFldVisible)
                tmpColKey = String.Empty
                tmpColKey = pFldVisible(j).ToLower
                If dicList.ContainsKey(tmpColKey) Then dicList.Remove(tmpColKey)
            Next

            uupto = dicList.Count - 1

            For i = 0 To uupto
                tmpColKeyvalue = String.Empty
                tmpColKeyvalue = dicList.Keys(i)
                If dtBatch.Columns.Contains(tmpColKeyvalue) Then
                    dtBatch.Columns.Remove(tmpColKeyvalue)
                End If
            Next
        End If

        frmtmpNew.DG.DataSource = Nothing
        frmtmpNew.DG.Rows.Clear()
        frmtmpNew.DG.DataSource = dtBatch

        uupto = pFldVisible.Length - 1

        For j = 0 To uupto
            ' Grid columns are displayed in the order the setting lists them.
            frmtmpNew.DG.Columns(pFldVisible(j)).DisplayIndex = j
        Next j

        For i = 0 To dicheader.Count - 1
            Dim colKey As String = String.Empty

            colKey = dicheader.Keys(i)
            If dtBatch.Columns.IndexOf(colKey) < 0 Then Continue For

            Dim col As New DataGridViewColumn
            col.Name = colKey
            If frmtmpNew.DG.Columns.IndexOf(col) < 0 Then Continue For

            frmtmpNew.DG.Columns(i).HeaderText = dicheader.Item("asfld" & i.ToString)
            frmtmpNew.DG.Columns(i).Name = "asfld" & i.ToString
        Next i

        ' The labels show the product name with its code in brackets, the company name and the
        ' group.
        frmtmpNew.lblProductName.Text = PName & "  [" & ProductCode.ToString & "]"
        frmtmpNew.lblProdCompany.Text = asProductCompany_Company
        frmtmpNew.lblProdGroup.Text = asProductGroup

        If BatchListSetting <> "" Then
            For j = 0 To UBound(pFldVisible)
                frmtmpNew.DG.Columns(pFldVisible(j)).HeaderText = colheading(j)
                ' Each stored width is multiplied by 10, so 8.1 becomes 81. Alignment value 1
                ' gives left, 3 gives centre, and anything else gives right.
                frmtmpNew.DG.Columns(pFldVisible(j)).Width = Val(Batchlengths(j)) * 10
                If Val(Alignments(j)) = 1 Then
                    frmtmpNew.DG.Columns(pFldVisible(j)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                ElseIf Val(Alignments(j)) = 3 Then
                    frmtmpNew.DG.Columns(pFldVisible(j)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                Else
                    frmtmpNew.DG.Columns(pFldVisible(j)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next j
        End If

        ' The totals come from temptable, so they count every batch row. A SUM over no rows
        ' returns DBNull, which is treated as 0.
        frmtmpNew.lblBatches.Text = temptable.Compute("COUNT(asfld4)", "").ToString
        Dim obj As Object = temptable.Compute("SUM(asfld5)", "")
        Dim sum1 As Double = If(obj Is DBNull.Value, 0, Convert.ToDouble(obj))
        frmtmpNew.lblToQty.Text = sum1.ToString

        ' The total quantity is split into cases using noofcase. For example, 30 at 12 per case
        ' shows "2 - 6". A case size of 1 or less shows NA.
        If asGroupCode > 1 Then
            Dim tcases As Short = Int(sum1 / asGroupCode)
            Dim tpcs As Short = Int(sum1 Mod asGroupCode)
            If tpcs > 0 Then
                tstr = tcases.ToString & " - " & tpcs.ToString
            Else
                tstr = tcases.ToString
            End If
        Else
            tstr = "NA"
        End If

        frmtmpNew.lblCases.Text = tstr
        tstr = ""

        ' Weight is the unit weight times the total quantity; for example, 0.5 and 30 give 15.0.
        If asCaseWeightValue > 0 Then
            tstr = Format(asCaseWeightValue * sum1, "#######0.0###")
        Else
            tstr = "NA"
        End If

        frmtmpNew.lblWeight.Text = tstr

        Dim Rmax As Short
        Rmax = frmtmpNew.DG.Columns("asfld1").Index

        If flg = False Then
            frmtmpNew.DG(0, 0).Selected = True
        End If

        ' cbEscaped is cleared before showing the dialog and read afterwards to tell an escape
        ' apart from a selection.
        frmtmpNew.cbEscaped.Checked = False

        If asBillingon = "" Then
            frmtmpNew.lblBillingOn.Text = billingOn
        Else
            frmtmpNew.lblBillingOn.Text = asBillingon
        End If

        Dim pFld4Visible As Integer = -1

        ' Only the default layout applies these rules. It hides the expiry column when useexpdate
        ' is off, and hides the Scheme column for ordinary operators unless SCHEME is -1.
        If blNewBatchList = True Then
            If dtParameter.Rows(0).Item("useexpdate") = False Then
                pFld4Visible = -1
                pFld4Visible = frmtmpNew.DG.Columns("asfld3").Index
                If pFld4Visible >= 0 Then frmtmpNew.DG.Columns(pFld4Visible).Visible = False
            End If
            If TaxTypeAl <> "AU" Then
                If UCase(Trim(LoginOperator)) = "ADMINISTRATOR" Or UCase(Trim(LoginOperator)) = "PROGRAMMER" Then
                Else
                    pFld4Visible = -1
                    pFld4Visible = frmtmpNew.DG.Columns("asfld9").Index
                    If pFld4Visible >= 0 Then frmtmpNew.DG.Columns(pFld4Visible).Visible = False
                End If
            End If
        Else
        End If

        Dim gridFontStyle As FontStyle
        Dim gridFont As Font
        Dim titles As String
        Dim listAsfld As System.Collections.ArrayList

        ' The loop reshows the dialog when the chosen batch fails asCheckAppBatchChar. Any other
        ' outcome leaves after a single pass.
        While 1 = 1
            gridFontStyle = FontStyle.Regular
            If Val(gridFontBold) = 1 Then
                gridFontStyle = gridFontStyle Or FontStyle.Bold
            End If
            If Val(gridFontItalic) = 1 Then
                gridFontStyle = gridFontStyle Or FontStyle.Italic
            End If

            ' The font is rebuilt from the spec on each pass, and Findex decides whether rows,
            ' headers or both receive it.
            gridFont = New Font(gridFontName, gridFontsize, gridFontStyle)

            If Val(Findex) = 0 Then
                frmtmpNew.DG.RowsDefaultCellStyle.Font = gridFont
                frmtmpNew.DG.ColumnHeadersDefaultCellStyle.Font = gridFont
            ElseIf Val(Findex) = 1 Then
                frmtmpNew.DG.RowsDefaultCellStyle.Font = gridFont
            Else
                frmtmpNew.DG.ColumnHeadersDefaultCellStyle.Font = gridFont
            End If

            titles = String.Empty
            titles = My.Application.Info.DirectoryPath & "\OPERATION\BatchBroww.txt"
            ' This file under the application's OPERATION folder is deleted, if present, each time
            ' the dialog is about to be shown.
            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\OPERATION\BatchBroww.txt") = True Then
                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\OPERATION\BatchBroww.txt")
            End If

            listAsfld = New System.Collections.ArrayList()

            For colIndex As Integer = 0 To frmtmpNew.DG.ColumnCount - 1
                Dim hdrText As String = String.Empty
                hdrText = frmtmpNew.DG.Columns(colIndex).HeaderText
                If (hdrText.StartsWith("asfld")) Then
                    listAsfld.Add(colIndex)
                End If
            Next

            ' pFlag was set to True once the stock rows were loaded, so this branch shows the
            ' dialog. It is placed at the calling box's location, with the configured cursor
            ' column of the first row made current.
            If pFlag = True Then
                Dim PointClient As New Point

                PointClient = pmsObjectClientLocation(CallingObject)

                frmtmpNew.Location = PointClient
                frmtmpNew.DG.Focus()
                frmtmpNew.DG(cursorM, 0).Selected = True
                frmtmpNew.DG.CurrentCell = frmtmpNew.DG(cursorM, 0)

                ' ShowDialog blocks until the batch list closes or hides, with FormName as its
                ' owner.
                frmtmpNew.ShowDialog(FormName)
            Else
                frmtmpNew.Close()
                MessageBox.Show("Batch Not Available.")
                CallingObject.Focus()
                Exit Sub
            End If

            If frmtmpNew.cbEscaped.Checked = True Then
                ObjectToBeFocusedAfterRejectWindow.Focus()
                frmtmpNew.Close()
            Else
                ' The selection is read from the current grid row. The batch number comes from the
                ' asfld4 column, found by name because the column order may have been changed.
                UPTOSNO = frmtmpNew.DG.CurrentRow.Index
                j = frmtmpNew.DG.CurrentCell.ColumnIndex
                System.Windows.Forms.Application.DoEvents()

                Dim BATCH As String = String.Empty
                pFld4Visible = -1
                pFld4Visible = frmtmpNew.DG.Columns("asfld4").Index
                If pFld4Visible >= 0 Then BATCH = frmtmpNew.DG(pFld4Visible, UPTOSNO).Value.ToString

                BatchObject.Text = BATCH
                Dv = Nothing
                Dv = New DataView
                Dv = temptable.DefaultView
                ' The full-width copy is filtered to the chosen batch so hidden fields can still
                ' be read from Dv(0).
                Dv.RowFilter = " asfld4='" & BATCH & "'"

                Dim STR As String
                Dim stf As String
                Dim dtb() As DataRow

                ' A batch rejected by asCheckAppBatchChar sends the loop back to show the list
                ' again. The boxes below are filled only for an accepted batch.
                If asCheckAppBatchChar(PName, BatchObject.Text, InvoiceType.ToUpper) = False Then Continue While

                If Not MRPRateObject Is Nothing Then MRPRateObject.Text = Dv(0)("asfld8").ToString.Trim

                STR = Dv(0)("asfld2").ToString.Trim
                stf = Dv(0)("asfld3").ToString.Trim

                If Not SaleRateObject Is Nothing Then
                    SaleRateObject.Text = Dv(0)("asfld7").ToString.Trim
                    SaleRateObject.Tag = Dv(0)("asfld7").ToString.Trim
                End If

                ' A positive party rate replaces the batch sale rate in both the text and the Tag
                ' of the sale rate box.
                If ProdPartyRate > 0 Then
                    SaleRateObject.Text = DecimalUpto24Num(ProdPartyRate)
                    SaleRateObject.Tag = DecimalUpto24Num(ProdPartyRate)
                End If

                If Not schemeObject Is Nothing Then
                    ' Only a scheme in "billed+free" form is copied; any other scheme text clears
                    ' the box.
                    If Dv(0)("asfld9").ToString.Trim.Contains("+") Then
                        schemeObject.Text = Dv(0)("asfld9").ToString.Trim
                    Else
                        schemeObject.Text = ""
                    End If
                End If

                ' The godown chosen inside the dialog is copied only when godown use is on and a
                ' godown was actually selected.
                If dtParameter.Rows(0).Item("godown") = True Then
                    If GodownObj IsNot Nothing Then
                        If frmtmpNew.lblSelectedGodown.Text <> "" Then
                            GodownObj.Text = frmtmpNew.lblSelectedGodown.Text
                        End If
                    End If
                End If

                If dtBatchTmp.Rows.Count > 0 Then
                    ' The merged stock row for the chosen batch supplies the remaining rate and
                    ' tax fields of the calling form.
                    dtb = dtBatchTmp.Select("batchno='" & BATCH & "'", "")
                    If dtb.Length > 0 Then
                        ' Each mask is cleared before the text so no old value remains. "01/" is
                        ' prefixed to the month/year text so IsDate and CDate can parse it as a
                        ' whole date.
                        If FormName.MaskEdBox2.Visible = True Then
                            FormName.MaskEdBox2.Mask = ""
                            FormName.MaskEdBox2.Text = ""
                            FormName.MaskEdBox2.Mask = "##/####"
                            If IsDate("01/" & STR) Then
                                FormName.MaskEdBox2.Text = Format(CDate("01/" & STR), "MM/yyyy")
                            End If
                        Else
                            FormName.MaskEdBox2.Mask = ""
                            FormName.MaskEdBox2.Text = ""
                            FormName.MaskEdBox2.Mask = "##/####"
                        End If

                        ' With expiry dates in use, the expiry box uses a day/month/year mask
                        ' under UseDateInDMY and a month/year mask otherwise. The stored text is
                        ' parsed the same way.
                        If GetParameterDataTable("useexpdate", False, 0) = True Then
                            FormName.Text3.Mask = ""
                            FormName.Text3.Text = ""
                            FormName.Text3.Mask = If(UseDateInDMY, "##/##/####", "##/####")
                            If IsDate(If(UseDateInDMY, "", "01/") & stf) Then
                                FormName.Text3.Text = Format(CDate(If(UseDateInDMY, "", "01/") & stf), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                            End If
                        Else
                            FormName.Text3.Mask = ""
                            FormName.Text3.Text = ""
                            FormName.Text3.Mask = If(UseDateInDMY, "##/##/####", "##/####")
                        End If

                        ' Val over ToString turns null or blank stock values into 0 before
                        ' formatting.
                        FormName.Text23.Text = Format(Val(dtb(0)("mrp").ToString), "########0.00")
                        FormName.Text95.Text = Format(Val(dtb(0)("newmrp").ToString), "########0.00")
                        FormName.Text96.Text = DecimalUpto24Num(Val(dtb(0)("newsalerate").ToString))

                        FormName.Text4.Text = DecimalUpto24Num(Val(dtb(0)("traderate").ToString))
                        FormName.Text18.Text = DecimalUpto24Num(Val(dtb(0)("salerate").ToString))

                        FormName.Text60.Text = Format(Val(dtb(0)("excise").ToString), "########0.00")
                        FormName.Text61.Text = Format(Val(dtb(0)("cstsuffered").ToString), "########0.00##")

                        FormName.Text90.Text = Format(Val(dtb(0)("fexcise").ToString), "########0.00")

                        FormName.Text16.Text = DecimalUpto24Num(Val(dtb(0)("instrate").ToString))
                        FormName.Text187.Text = Format(Val(dtb(0)("kot").ToString), "########0.00##")

                        ' PurRateStyle 2 or 3 prefers the stock row's positive ActualRate for the
                        ' purchase rate box; otherwise the grid's P.Rate (asfld6) is used.
                        If Val(dtParameter.Rows(0).Item("PurRateStyle").ToString) = 2 Or Val(dtParameter.Rows(0).Item("PurRateStyle").ToString) = 3 Then
                            If Val(dtb(0)("ActualRate").ToString) > 0 Then
                                FormName.Text8.Text = DecimalUpto24Num(Val(dtb(0)("ActualRate").ToString))
                            Else
                                FormName.Text8.Text = DecimalUpto24Num(Dv(0)("asfld6"))
                            End If
                        Else
                            FormName.Text8.Text = DecimalUpto24Num(Dv(0)("asfld6"))
                        End If
                    End If
                End If

                Dv.RowFilter = ""
                Dv = Nothing
                Dv = New DataView
                Dv = dtParameterRate.DefaultView
                Dv.RowFilter = "fieldname1='" & TAXPLANBATCH & "'"

                ' A matching setting of 1 makes the MRP box a tab stop and focuses it. Otherwise,
                ' the NextFldAfterBatchList flag in dtParameter decides between the sale rate box
                ' and ObjectToBeFocused, whose text is cleared first.
                If Dv.Count > 0 Then
                    If Dv.Item(0)("fieldvalue1") = 1 Then
                        MRPRateObject.TabStop = True
                        MRPRateObject.Focus()
                    Else
                        MRPRateObject.TabStop = False

                        If dtParameter.Rows(0).Item(NextFldAfterBatchList) = True Then
                            ObjectToBeFocused.Text = ""
                            SaleRateObject.Focus()
                        Else
                            ObjectToBeFocused.Text = ""
                            ObjectToBeFocused.Focus()
                        End If
                    End If
                Else
                    ' The flag is read only when dtParameter has a column of that name; otherwise
                    ' focus is left where it is.
                    If dtParameter.Columns.Contains(NextFldAfterBatchList) Then
                        If dtParameter.Rows(0).Item(NextFldAfterBatchList) = True Then
                            ObjectToBeFocused.Text = ""
                            SaleRateObject.Focus()
                        Else
                            ObjectToBeFocused.Text = ""
                            ObjectToBeFocused.Focus()
                        End If
                    End If
                End If
            End If

            ' Reached after an escape or an accepted batch, this leaves the reshow loop.
            Exit While
        End While

        ' The search text is cleared before the form is closed.
        frmtmpNew.lblSearchedText.Text = ""
        frmtmpNew.Close()

        Exit Sub
L4:
        ' Resumes execution at the statement after whichever one raised the error.
        Resume Next
    End Sub

End Module
