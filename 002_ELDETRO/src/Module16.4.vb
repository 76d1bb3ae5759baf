' Lists the stock batches of one product in a modal picker grid and writes the chosen batch back
' to the calling invoice form. Stock rows come from the cached dtProdBatch table or from the stock
' table, and each batch is kept once. The party's sale and posted transfer-out lines for those
' batches are also queried. The rows are copied into dtBatch's 21 fixed asfld columns, which the
' BatchListSettingCDT layout string then trims, reorders, labels and sizes before
' asFrmBatchList_net is shown. After the dialog closes, the batch text, rate boxes and next focus
' on FormName are set. It reads and changes the shared Product, dtProdBatch, PartyTableAll and
' dtParameter tables, and it reaches FormName's controls by late binding.
Imports Newtonsoft.Json
Imports ELDETRO.PmsErrorLogger
Imports System.IO.Compression
Imports System.IO.Ports
Imports System.Management
Imports System.Xml.XPath


Imports Microsoft.Office.Interop
Imports System.Web.Script.Serialization

Partial Module Module16

    Public Sub rkBatchBrowsingCDT_NET(ByVal FormName As Object, ByVal InvoiceType As String, ByVal ProductCode As Integer, ByVal CallingObject As TextBox, ByVal billingOn As String, ByVal BatchObject As TextBox, ByVal ObjectToBeFocused As TextBox, Optional ByVal MRPRateObject As TextBox = Nothing, Optional ByVal SaleRateObject As TextBox = Nothing, Optional ByVal schemeObject As TextBox = Nothing, Optional ByVal ExciseObject As TextBox = Nothing, Optional ByVal ObjectToBeFocusedAfterRejectWindow As Object = Nothing, Optional ByVal cmpName As String = "")
        ' Any runtime error makes execution continue at the next statement, so a failed lookup, a
        ' missing column or a Nothing argument leaves the variable or cell as it was and does not
        ' abort the picker.
        On Error Resume Next
        Dim llctr As Double
        Dim ctr As Integer, cntr As Integer
        Dim flgBatchPresent, fpFind As Boolean
        Dim arrstr() As String
        Dim strBatchCode, strBatchName, strBatchDescription, strQuantity, strStockReplacement, strstkoutreplacement, strOpenstk, strBatchOpenstk, strInvenId, strbatchsno As String
        Dim strBatchQuantity, strStockQuantity As String
        Dim dblBatchQty, dblStockQty As Double
        Dim str, strInvoiceNo, strInvoiceId As String
        Dim mdblTransId As String
        Dim strInvoiceType As String
        Dim inttoqty As Integer
        Dim mintpartycode As Integer
        Dim mintTPCode As Integer
        Dim mintPrdtCode As Integer
        Dim strScheme As String
        Dim dblDiscount As Double
        Dim strSerialNo, strpartyname, strSaleInvID, strTaxPlan, strCustFound As String
        Dim strsql As String = String.Empty
        Dim objDb As Microsoft.Office.Interop.Access.Dao.Database
        Dim SqlStr As String = String.Empty

        Dim inti, intj, intk As Integer
        Dim strtraninvoiceid As String = String.Empty

        Dim strdesc As String = String.Empty
        Dim stragainstid As String = String.Empty
        Dim mstrcallsubroutine As String = String.Empty
        Dim stracptnowgsttyp As String = String.Empty
        Dim mintRow As Integer
        Dim strsql1 As String = String.Empty
        Dim strsql2 As String = String.Empty
        Dim strSQL_1 As String = String.Empty
        Dim mvarPrevCtrlName As String = String.Empty
        Dim newfrmselectit As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim mintcrow As Integer

        Dim strscheme1() As String, strsch1 As String
        Dim chrArr() As Char
        Dim ctr1 As Integer, ctr2 As Integer
        mvarPrevCtrlName = ""
        Dim BatchName_, TaxPlanName_, dtsCommon As Object, dtsCommon1 As Object
        Dim iCtr As Integer = 0
        Dim bytArr() As Byte
        Dim flgBatch As Boolean = False
        Dim strstr As String = String.Empty

        Dim strMacString As String = String.Empty
        Dim flagmacencript As Boolean = False


        Dim strQty_ As Short
        Dim LastRow_ As Boolean

        Dim rsRecordSource As ADODB.Recordset
        Dim dv = New DataView
        Dim objHelpTable As DataTable
        Dim objHelpTableRow() As DataRow

        Dim strParamFieldValue1, strParamFieldValue2, strFieldsNWidths, strColHead As String
        Dim strColWidth, strColAlign As String
        Dim strFieldArr() As String, strColWidthArr() As String
        Dim strParamFieldValue1Arr() As String, strParamFieldValue3 As String
        Dim aryDispvaluearr() As String, strParamFieldValue5 As String
        Dim strColColorarr() As String
        Dim i As Integer, intColNo As Integer, intcoloffset As Integer
        Dim intColOffsetarr() As Integer, iintsortindex As Integer
        Dim dtColumnsArr() As String, intColorValue As Integer, showmyrslt As Single
        Dim showmyrsltFOR_BATCH As Single
        Dim Executed_Cmmnd As String = String.Empty
        Dim strcsrptsetid As String, strcsrptsetname As String, strcscaption As String
        Dim strfilter As String, strselect2, strselect3 As String
        Dim iintTotal As Integer, intcolordefault As Integer, iintResultLookvalue As Integer
        Dim strfield9var As String, strFNTPRNT As String, strColColorarr1 As String
        Dim iintcscolcolordefault As Integer, cstextfontstyle As String
        Dim blnOrder As String, iintcostatus As Integer, strheader1 As String
        Dim varprdctname, bilrec0 As String
        Dim varfundtype As String, varproductcode, varbudgetcode As String
        Dim ctrr, strrr, intr, intc As Integer
        Dim QUERY_ADO As ADODB.Recordset
        Dim RS_ADO As ADODB.Recordset
        Dim bilname As Object, blnflag_ As Boolean
        Dim currentRows As Integer
        Dim bln_ As Boolean, varcolumnheader As String
        Dim intColWidth As Integer
        Dim dsGridData As New DataSet
        Dim dtGridData As DataTable
        Dim drGridData As DataRow
        Dim objRs As ADODB.Recordset
        Dim intdefaultselectColumn As Integer
        'check masteracess
        Dim intchkmstr As Object
        Dim strnewserialno As String
        'var used to store 'strBatchName_' = strBatchName: NULL value conversion error
        Dim strBatchName_ As String

        '(Cmmnd) variable posted value from function
        Dim intGridfound As Integer
        Dim blnNegativeNotAllowed As Boolean = False
        Dim bytexptrack As Boolean
        Dim blnformopen As Boolean
        Dim intFIFO_LIFO As Integer
        Dim strFIFO_LIFO_field As String
        Dim blnRetailcust As Boolean = False
        Dim strExcpBatchList As String = String.Empty
        Dim blnisexciseapplicable As Boolean = False
        Dim blnYearEndMonth As Boolean = False
        Dim TextBox1 As Object, btnhidden As Object, OKButton As Object
        Dim cb As String = String.Empty
        cb = ""

        Dim ds As Object = Nothing, dr As Object = Nothing
        Dim strrepeatHsn As Boolean = False
        Dim strrepeatrate As Double
        Dim disableCellEdit As Boolean = False
        Dim strBatchNo As String = String.Empty
        Dim MoveNext144 As Boolean = False
        Dim mrate12 As String, passexist As Boolean = False
        Dim blnallowexpdateinbatchopen As Boolean = False

        '//: set filter in table
        Dim dv_DS = New DataView
        Dim DTTable As DataTable
        Dim DRS0() As DataRow
        ' The module-level Product table is loaded through KbCreateDataTableForAllQueries when it
        ' is missing or empty, so the product lookup below has rows to search.
        If Product Is Nothing Then
            KbCreateDataTableForAllQueries(Nothing, "PRODUCT", "", 1, "", 0, Nothing, "")
        Else
            If Product.Rows.Count = 0 Then
                KbCreateDataTableForAllQueries(Nothing, "PRODUCT", "", 1, "", 0, Nothing, "")
            End If
        End If
        Product.TableName = "Product"


        ' A clone copies Product's schema without its rows, and only the rows whose pno1 equals
        ' ProductCode are imported into it, so dv sees just this product.
        DTTable = New DataTable
        DTTable = Product.Clone()

        DRS0 = Product.Select("pno1=" & ProductCode)

        For Each drs1 As DataRow In DRS0
            DTTable.ImportRow(drs1)
        Next
        dv_DS.Table = DTTable

        dv = dv_DS

        Dim BATCHWINDOW() As DataRow
        ' The BatchListSettingCDT parameter row's fieldvalue3 holds the grid layout. When no such
        ' row exists, the built-in layout below is used.
        BATCHWINDOW = GetParameter2DataTable("fieldName1='BatchListSettingCDT'", False, 0, False)
        If BATCHWINDOW.Length > 0 Then
            strExcpBatchList = BATCHWINDOW(0)("fieldvalue3").ToString
        Else
            ' The layout is split into sections by "|PMS|": column keys, header names, widths,
            ' alignment codes, a fifth section that is not read, and the default selected column
            ' index. An optional seventh section holds the font. The built-in layout shows all 21
            ' columns and selects column 1.
            strExcpBatchList = "asFld0,asFld1,asFld2,asFld3,asFld4,asFld5,asFld6,asFld7,asFld8,asFld9,asFld10,asFld11,asFld12,asFld13,asFld14,asFld15,asFld16,asFld17,asFld18,asFld19,asFld20" & "|PMS|" & "PNO1,PNO2," & batchName() & ",EXP DATE,QTY,FREE,SALE RATE,DISCOUNT,SCHEME,TAX PLAN,PUR RATE,TRADE RATE,MRP,INV NO,DATE,S.NETRATE,RS(QTY),DIS(RS),DIS(AMT),instrate,traderate" & "|PMS|" _
                               & "8,12,10,10,10,10,10,10,10,10,10,10,10,10,10,10,10,10,10,0,0" & "|PMS|" & "1,1,1,1,7,7,7,7,1,1,7,7,7,1,1,7,7,7,7,7,7" & "|PMS|" & "0" & "|PMS|" & "1"
            ' This flag is set only when the built-in layout is used. It later allows the expiry
            ' column to be hidden when expiry dates are turned off.
            blnisexciseapplicable = True
        End If
        Dim g_font As String = String.Empty, g_fntNameSize As String = String.Empty, g_fntBold As String = String.Empty, g_fntItalic As String = String.Empty, g_fntUnderline As String = String.Empty, fntCategory As String = String.Empty, fntArea As String = String.Empty, fntIndex As String = String.Empty, fnttmpNameSize As String = String.Empty, fnttmpBold As String = String.Empty, fnttmpItalic As String = String.Empty, fnttmpUnderline As String = String.Empty
        ' This is the default font spec, which a seventh layout section replaces.
        g_fntNameSize = "MS Sans Serif;10;0;0;0;1"
        Dim strHiddenColsArr() As String, strHeaderAsFldArr() As String, strHeaderNameArr() As String, strHeaderWidthArr() As String, strHeaderAlignArr() As String, strDefaultFocusColArr() As String
        If strExcpBatchList <> "" Then
            ' Each section is a comma list whose positions line up. Element i of section 0 names a
            ' column, and element i of sections 1 to 3 gives that column's header, width and
            ' alignment.
            Dim strBatchListColSet() As String = Split(strExcpBatchList, "|PMS|")
            Dim strBatchListAsFld0, strHeaderName, strHeaderWidth, strHeaderAlign, strDefaultFocusCol As String
            strHiddenColsArr = Split(strBatchListColSet(0), ",")
            strBatchListAsFld0 = Replace(strBatchListColSet(0), "asFld", "")
            strHeaderAsFldArr = Split(strBatchListAsFld0, ",")
            strHeaderNameArr = Split(strBatchListColSet(1), ",")
            strHeaderWidthArr = Split(strBatchListColSet(2), ",")
            strHeaderAlignArr = Split(strBatchListColSet(3), ",")
            ' Val turns a non-numeric section into 0, so the first grid column is selected then.
            intdefaultselectColumn = Val(strBatchListColSet(5))
            ' The font section is optional, so it is read only when the split gives more than six
            ' parts.
            If (strBatchListColSet.Length > 6) Then
                g_fntNameSize = strBatchListColSet(6)
            End If
        End If
        Dim dtBatch As New DataTable
        dtBatch.TableName = "dtBatch"
        ' Each fixed grid column key maps to its default header. The keys are lower case, so later
        ' lookups lower-case the layout keys before using them.
        Dim dicBatchListCol As New Dictionary(Of String, String)
        dicBatchListCol.Clear()
        dicBatchListCol.Add("asfld0", "PNO1")
        dicBatchListCol.Add("asfld1", "PNO2")
        dicBatchListCol.Add("asfld2", batchName())
        dicBatchListCol.Add("asfld3", "EXP DATE")
        dicBatchListCol.Add("asfld4", "QTY")
        dicBatchListCol.Add("asfld5", "FREE")
        dicBatchListCol.Add("asfld6", "SALE RATE")
        dicBatchListCol.Add("asfld7", "DISCOUNT")
        dicBatchListCol.Add("asfld8", "SCHEME")
        dicBatchListCol.Add("asfld9", "TAX PLAN")
        dicBatchListCol.Add("asfld10", "PUR RATE")
        dicBatchListCol.Add("asfld11", "TRADE RATE")
        dicBatchListCol.Add("asfld12", "MRP")
        dicBatchListCol.Add("asfld13", "INV NO")
        dicBatchListCol.Add("asfld14", "DATE")
        dicBatchListCol.Add("asfld15", "S.NETRATE")
        dicBatchListCol.Add("asfld16", "RS(QTY)")
        dicBatchListCol.Add("asfld17", "DIS(RS)")
        dicBatchListCol.Add("asfld18", "DIS(AMT)")
        dicBatchListCol.Add("asfld19", "instrate")
        dicBatchListCol.Add("asfld20", "traderate")
        ' All 21 columns exist up front. Quantities, rates and amounts are Double, and codes,
        ' batch, dates, scheme, tax plan and invoice number are String. Columns absent from the
        ' layout are removed later.
        dtBatch.Columns.Add(New DataColumn("asfld0", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld1", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld2", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld3", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld4", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld5", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld6", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld7", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld8", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld9", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld10", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld11", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld12", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld13", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld14", GetType(String)))
        dtBatch.Columns.Add(New DataColumn("asfld15", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld16", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld17", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld18", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld19", GetType(Double)))
        dtBatch.Columns.Add(New DataColumn("asfld20", GetType(Double)))

        Dim asfrmbtchlistNt2 As New asFrmBatchList_net
        Dim borderstyle As Integer = 1
        ' borderstyle is fixed at 1, so the grid uses full single cell borders and the matching
        ' menu item is ticked.
        If borderstyle = 1 Then
            asfrmbtchlistNt2.VerticalHorizontalBarToolStripMenuItem.Checked = True
            asfrmbtchlistNt2.DG.CellBorderStyle = DataGridViewCellBorderStyle.Single
        ElseIf borderstyle = 2 Then
            asfrmbtchlistNt2.OnlyVerticalBarToolStripMenuItem.Checked = True
            asfrmbtchlistNt2.DG.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
        ElseIf borderstyle = 3 Then
            asfrmbtchlistNt2.OnlyHorizontalBarToolStripMenuItem.Checked = True
            asfrmbtchlistNt2.DG.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
        ElseIf borderstyle = 4 Then
            asfrmbtchlistNt2.DG.GridColor = Color.White
            asfrmbtchlistNt2.NoCellBorderToolStripMenuItem.Checked = True
            asfrmbtchlistNt2.DG.CellBorderStyle = DataGridViewCellBorderStyle.None
        End If

        Dim intComp As Integer = 0
        Dim strGrpName As String = String.Empty
        Dim strBilling As String = String.Empty
        Dim strCompName As String = String.Empty
        Dim dtvBG As New DataView

        ' Group, company code and product name are read from the first filtered product row. If
        ' the product code has no row, the reads fail and the variables keep their defaults.
        strGrpName = dv.Item(0)("groupname")
        intComp = dv.Item(0)("company")
        bilname = dv.Item(0)("pname")
        strBilling = dv.Item(0)("GROUPNAME")
        dtvBG = Nothing
        dtvBG = New DataView
        dtvBG.RowFilter = "groupname='" & strBilling & "'"
        If dtvBG.Count > 0 Then
            strBilling = dtvBG.Item(0)("billingon").ToString
        Else
            strBilling = ""
        End If
        dtvBG.RowFilter = ""

        ' The company's display name is the pname of the PartyTableAll row whose pcode equals the
        ' product's company code. The filter is cleared afterwards so the shared view is left
        ' unfiltered.
        dtvBG = PartyTableAll.DefaultView
        dtvBG.RowFilter = "pcode=" & intComp.ToString
        If dtvBG.Count > 0 Then
            strCompName = dtvBG.Item(0)("pname")
        End If
        dtvBG.RowFilter = ""
        dtvBG = Nothing
        Dim sqlbatch As String = String.Empty
        Dim dtBatch1, dtBatch2 As New DataTable
        Dim da As OleDb.OleDbDataAdapter

        Dim DTTable1 As DataTable
        Dim rowfilter As String = String.Empty
        Dim rowsort As String = String.Empty
        Dim DV1 As DataView


        ' dtProdBatch is a shared cache of stock rows. If it holds rows for a different product,
        ' it is emptied so the next block reloads from the database.
        If dtProdBatch.Rows.Count > 0 Then
            Dim rowfltr() As DataRow = dtProdBatch.Select("pno1=" & Trim(ProductCode.ToString))
            If rowfltr.Length = 0 Then
                dtProdBatch.Rows.Clear()
            End If
        End If
        da = New OleDb.OleDbDataAdapter
        ' When the cache is empty, stock rows for the product are read from the database newest
        ' entdate first.
        If dtProdBatch.Rows.Count = 0 Then
            sqlbatch = "select stock.* from stock " _
                     & "where (pno1=" & Trim(ProductCode.ToString) & ") order by entdate desc"
            da = New OleDb.OleDbDataAdapter(sqlbatch, ADOStrcnn)
            da.Fill(dtBatch1)
            da.Dispose()

        Else
            ' When the cache holds this product's rows, they are filtered and sorted through the
            ' table's shared DefaultView. That filter and sort stay set on dtProdBatch after this
            ' method returns.
            rowfilter = " pno1=" & Trim(ProductCode.ToString) & ""
            rowsort = " entdate desc "
            DV1 = New DataView
            DV1 = dtProdBatch.DefaultView
            DV1.RowFilter = rowfilter
            DV1.Sort = rowsort
            dtBatch1 = DV1.ToTable
        End If

        Dim mtStockBatch As New DataTable
        mtStockBatch = dtBatch1.Clone

        '//remove dublicate batch no to batch for invoice window grid batch list
        Dim mBatchName As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        ' Batch numbers are trimmed and compared without case. Blank ones are skipped, and only
        ' the first row of each batch is kept. Rows are ordered newest entdate first, so that
        ' first row is the latest entry. Example: rows B1, b1, B2 keep B1 and B2.
        With dtBatch1
            For Each row1 As DataRow In dtBatch1.Rows
                Dim strRowBatchNo As String = If(IsDBNull(row1("batchno")), "", row1("batchno").ToString.Trim())
                If strRowBatchNo = "" Then
                    Continue For
                End If

                If mBatchName.Add(strRowBatchNo) Then
                    mtStockBatch.ImportRow(row1)
                End If
            Next
        End With
        ' From here dtBatch1 holds one row per distinct batch.
        dtBatch1 = mtStockBatch
        flgBatchPresent = True
        Dim strBatchList As String = String.Empty
        ' This builds the SQL IN list, quoting each batch and doubling apostrophes. Example:
        ' batches A1 and O'K give 'A1','O''K'.
        For Each drBatchRow As DataRow In dtBatch1.Rows
            If strBatchList = "" Then
                strBatchList = "'" & Replace(drBatchRow.Item("batchno").ToString, "'", "''") & "'"
            Else
                strBatchList = strBatchList & ",'" & Replace(drBatchRow.Item("batchno").ToString, "'", "''") & "'"
            End If
        Next
        ' An empty list means no usable batch exists for the product, so the picker is not shown
        ' and focus goes to the reject target.
        If strBatchList = "" Then
            MsgBox("No Batch Found!")
            dtBatch.Dispose()
            dtProdBatch.Dispose()
            ObjectToBeFocusedAfterRejectWindow.Focus()
            Exit Sub
        Else


            strInvenId = String.Empty
            intGridfound = 0
            str = String.Empty
            mdblTransId = "0"
            strInvoiceType = String.Empty
            ' Text41 must hold a party before the picker continues. Otherwise focus returns to it.
            strInvoiceType = FormName.Text41.Text.ToString.Trim
            If strInvoiceType = "" Then
                MsgBox("Select The Party")
                FormName.Text41.Focus()
                Exit Sub
            Else
                ' Val gives 0 for blank or non-numeric text, so a missing party code matches no
                ' history rows.
                mintpartycode = Val(FormName.Text42.Text) ''company code code as partycode
                strInvoiceType = Trim(FormName.Text44.Text) ''Sales,sales Return,Transfer IN, Transfer Out
                If strInvoiceType = "" Then Exit Sub

                ' The history query filters on the product code taken from the form's Text45, not
                ' on the ProductCode argument.
                mintPrdtCode = Val(FormName.Text45.Text)

                ' This reads the StopOnRsDisInSALE setting into blnNegativeNotAllowed. No branch
                ' depends on it here.
                If Not IsDBNull(GetParameterDataTable("StopOnRsDisInSALE", False, 0)) Then
                    blnNegativeNotAllowed = GetParameterDataTable("StopOnRsDisInSALE", False, 0)
                End If
                If blnNegativeNotAllowed Then

                End If


                'To get the last invoice of the product

                bytexptrack = 0

                strInvoiceNo = Nothing
                strScheme = " "
                strstkoutreplacement = " "
                intk = 1
                inti = 1
                intj = 1


                ' The first half of a UNION returns this party's sale lines for the listed
                ' batches, with a 'SALE-' prefix on the invoice number. When the line has no
                ' expiry date, the stock expiry is used.
                strSQL_1 = "SELECT saledetail.pno1, saledetail.pno2, saledetail.batchno, iif(saledetail.expdate is Null, stock.expdate,saledetail.expdate) as expdate1, saledetail.quantity, " _
                       & " saledetail.freequantity, saledetail.rate, saledetail.discountper, saledetail.scheme, saledetail.taxper, " _
                       & " 'SALE-'+ saledetail.invno as invno, sale.invdate ,saledetail.mrp,saledetail.NetRate,saledetail.orgrate,saledetail.DisQty,saledetail.DisForNet, saledetail.discountrs, saledetail.batchtoprint, stock.instrate,stock.traderate "


                ' Joining stock on product and batch supplies instrate and traderate. The second
                ' half adds posted transfer-out lines, prefixed 'TOUT-'. UNION also drops rows
                ' that are identical in every column.
                strSQL_1 = strSQL_1 _
                       & " FROM ((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) " _
                       & " inner join stock on saledetail.pno1 = stock.pno1 And saledetail.batchno=stock.batchno) " _
                       & " WHERE saledetail.pno1 =" & mintPrdtCode & " And sale.pcode=" & mintpartycode & " And saledetail.batchno in (" & strBatchList & ") " _
                       & "Union " _
                       & " SELECT  transferoutdetail.pno1, transferoutdetail.pno2, transferoutdetail.batchno, iif(transferoutdetail.expdate is Null, stock.expdate,transferoutdetail.expdate) as expdate1, " _
                       & " transferoutdetail.quantity, transferoutdetail.freequantity, transferoutdetail.rate, " _
                       & " transferoutdetail.discountper, transferoutdetail.scheme, transferoutdetail.taxper, " _
                       & " 'TOUT-'+ transferoutdetail.invno as invno, transferout.invdate, transferoutdetail.mrp, transferoutdetail.NetRate,transferoutdetail.orgrate,transferoutdetail.DisQty,transferoutdetail.DisForNet, transferoutdetail.discountrs, transferoutdetail.batchtoprint," _
                       & "stock.instrate,stock.traderate " _
                       & " FROM ((transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno) " _
                       & " inner join stock on transferoutdetail.pno1=stock.pno1 And transferoutdetail.batchno=stock.batchno) " _
                       & " WHERE transferoutdetail.pno1= " & mintPrdtCode & " And transferout.pcode=" & mintpartycode & " And transferoutdetail.batchno in (" & strBatchList & ") " _
                       & " And transferout.postinginaccount=true"


                Dim dtstockDetailBatch, dtstockDetailBatch1, dtstockDetailBatch2 As New DataTable
                Dim dtSO() As DataRow
                Dim dtSOtable As New DataTable


                dtstockDetailBatch1 = Nothing
                dtstockDetailBatch1 = New DataTable

                da = New OleDb.OleDbDataAdapter(strSQL_1, ADOStrcnn)

                da.Fill(dtstockDetailBatch1)
                da.Dispose()

                ' One grid row is built per distinct stock batch, and intGridfound counts them.
                For Each drsoD2 As DataRow In dtBatch1.Rows

                    dtSOtable = New DataTable
                    intGridfound = intGridfound + 1

                    If dtstockDetailBatch1.Rows.Count > 0 Then
                        ' For this batch, the history rows are sorted newest invoice date first,
                        ' with invoice number breaking ties. Only the first one is copied into
                        ' dtSOtable.
                        dtSO = dtstockDetailBatch1.Select("batchno='" & drsoD2.Item("batchno") & "'", "invdate desc, invno desc")
                        dtSOtable = dtstockDetailBatch1.Clone
                        If dtSO.Length > 0 Then
                            dtSOtable.ImportRow(dtSO(0))
                        End If
                    End If

                    ' The row is added before it is filled. Under Resume Next, a failing cell
                    ' assignment still leaves the row in the grid with that cell empty.
                    Dim drowGrdview As DataRow = dtBatch.NewRow
                    dtBatch.Rows.Add(drowGrdview)
                    drowGrdview.Item(0) = drsoD2.Item("pno1").ToString
                    drowGrdview.Item(1) = drsoD2.Item("pno2").ToString
                    drowGrdview.Item(2) = drsoD2.Item("batchno").ToString
                    ' Expiry is filled only when Useexpdate is on. It uses day/month/year when
                    ' UseDateInDMY is set and month/year otherwise. A value that is not a date
                    ' gives an empty cell.
                    If GetParameterDataTable("Useexpdate", False, 0) = True Then ''guards against a crash on the expiry date
                        If IsDate(drsoD2.Item("expdate1")) = True Then
                            drowGrdview.Item(3) = Format(CType(drsoD2.Item("expdate1"), Date), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                        Else
                            drowGrdview.Item(3) = ""
                        End If
                    End If

                    drowGrdview.Item(4) = Val(drsoD2.Item("quantity").ToString)

                    ''multiunit start
                    If pms.sectorId = 5 Or (FormName.useMultiUnit = 1) Then
                        Dim mMultiunitclass As New pmsClsMultiUnit_UC
                        Dim strmulty As String = String.Empty

                        ' In the multi-unit sector or on multi-unit forms, the unit breakdown text
                        ' from pmsClsMultiUnit_UC is appended to the quantity cell.
                        strmulty = mMultiunitclass.getTabStripQtyInfoForReturnBrowserCDT_DBT(drsoD2.Item("pno1"), drsoD2.Item("batchno"), "SALE", "1101", drsoD2.Item("invno"))
                        drowGrdview(4) &= strmulty
                    End If
                    ''multiunit end

                    drowGrdview.Item(5) = Val(drsoD2.Item("freequantity").ToString)
                    ' A non-zero orgrate is preferred as the sale-rate column. Otherwise rate is
                    ' used. Example: orgrate 0 and rate 50 give 50.
                    If Val(drsoD2.Item("orgrate").ToString) <> 0 Then
                        drowGrdview.Item(6) = pms.DecimalUpto24Num(Val(drsoD2.Item("orgrate").ToString))
                    Else
                        drowGrdview.Item(6) = pms.DecimalUpto24Num(Val(drsoD2.Item("rate").ToString))
                    End If


                    mintTPCode = drsoD2.Item("pno1").ToString
                    If Not IsDBNull(drsoD2.Item("batchno")) Then
                        strBatchName_ = drsoD2.Item("batchno")
                    Else
                        strBatchName_ = ""
                    End If

                    If Not IsDBNull(drsoD2.Item("scheme")) Then
                        strScheme = drsoD2.Item("scheme")
                    Else
                        strScheme = ""
                    End If

                    ' Formatting to two decimals and reading back with Val rounds the discount.
                    ' Example: 12.3456 becomes "12.35" and then 12.35.
                    dblDiscount = Val(Format(Val(drsoD2.Item("discountper").ToString.Trim), "########0.00"))

                    If Not IsDBNull(drsoD2.Item("taxper")) Then
                        strTaxPlan = drsoD2.Item("taxper").ToString.Trim
                    Else
                        strTaxPlan = ""
                    End If

                    drowGrdview.Item(7) = dblDiscount
                    drowGrdview.Item(8) = strScheme
                    drowGrdview.Item(9) = strTaxPlan
                    drowGrdview.Item(10) = ""
                    drowGrdview.Item(11) = ""

                    ' Money columns are stored as two-decimal text, and blank or DBNull sources
                    ' give 0.00.
                    drowGrdview.Item(12) = Format(Val(drsoD2.Item("mrp").ToString), "########0.00")
                    If Not IsDBNull(drsoD2.Item("invno")) Then
                        drowGrdview.Item(13) = drsoD2.Item("invno")
                    Else
                        drowGrdview.Item(13) = ""
                    End If


                    ' The invoice date is always shown as day/month/year, unlike the expiry
                    ' column, which follows UseDateInDMY.
                    If IsDate(drsoD2.Item("invdate")) = True Then
                        drowGrdview.Item(14) = Format(CType(drsoD2.Item("invdate"), Date), "dd/MM/yyyy")
                    Else
                        drowGrdview.Item(14) = ""
                    End If

                    drowGrdview.Item(15) = Format(Val(drsoD2.Item("netrate").ToString), "########0.00")
                    drowGrdview.Item(16) = Format(Val(drsoD2.Item("disqty").ToString), "########0.00")
                    drowGrdview.Item(17) = Format(Val(drsoD2.Item("discountrs").ToString), "########0.00")
                    drowGrdview.Item(18) = Format(Val(drsoD2.Item("disfornet").ToString), "########0.00")
                    drowGrdview.Item(19) = Format(Val(drsoD2.Item("instrate").ToString), "########0.00")
                    drowGrdview.Item(20) = Format(Val(drsoD2.Item("traderate").ToString), "########0.00")
                Next
                ' This block runs only when the first loop added no rows. It fills rows from stock
                ' fields alone: sale rate comes from salerate, and the history columns are left
                ' blank.
                If intGridfound = 0 Then
                    For Each drsoD2 As DataRow In dtBatch1.Rows
                        Dim drowGrdview As DataRow = dtBatch.NewRow
                        dtBatch.Rows.Add(drowGrdview)

                        drowGrdview.Item(0) = drsoD2.Item("pno1").ToString
                        drowGrdview.Item(1) = drsoD2.Item("pno2").ToString
                        drowGrdview.Item(2) = drsoD2.Item("batchno").ToString
                        If GetParameterDataTable("Useexpdate", False, 0) = True Then ''guards against a crash on the expiry date
                            If IsDate(drsoD2.Item("expdate")) = True Then
                                drowGrdview.Item(3) = Format(CType(drsoD2.Item("expdate"), Date), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                            Else
                                drowGrdview.Item(3) = ""
                            End If
                        End If
                        drowGrdview.Item(4) = Val(drsoD2.Item("quantity").ToString)

                        ''multiunit start
                        If pms.sectorId = 5 Or (useMultiUnitGlb = 1) Then
                            ' In multi-unit mode, the batch's unit breakdown from
                            ' getTabStripQtyInfoForBatchBrowser is appended to the quantity.
                            drowGrdview.Item(4) &= getTabStripQtyInfoForBatchBrowser(drsoD2.Item("batchNo"))
                        End If
                        ''multiunit end
                        drowGrdview.Item(5) = ""
                        ' Here the rate column shows the stock sale rate, since there is no
                        ' invoice rate in this case.
                        drowGrdview.Item(6) = pms.DecimalUpto24Num(Val(drsoD2.Item("salerate").ToString))
                        mintTPCode = drsoD2.Item("pno1").ToString
                        If Not IsDBNull(drsoD2.Item("batchno")) Then
                            strBatchName_ = drsoD2.Item("batchno")
                        Else
                            strBatchName_ = ""
                        End If

                        If Not IsDBNull(drsoD2.Item("scheme")) Then
                            strScheme = drsoD2.Item("scheme")
                        Else
                            strScheme = ""
                        End If

                        dblDiscount = Val(Format(Val(drsoD2.Item("discountper").ToString.Trim), "########0.00"))

                        If Not IsDBNull(drsoD2.Item("taxper")) Then
                            strTaxPlan = drsoD2.Item("taxper").ToString.Trim
                        Else
                            strTaxPlan = ""
                        End If

                        drowGrdview.Item(7) = dblDiscount
                        drowGrdview.Item(8) = strScheme
                        drowGrdview.Item(9) = strTaxPlan
                        drowGrdview.Item(10) = ""
                        drowGrdview.Item(11) = ""


                        drowGrdview.Item(12) = Format(Val(drsoD2.Item("mrp").ToString), "########0.00")

                        ' The invoice number, invoice date and the history amount columns have no
                        ' source in this case, so they are set empty.
                        drowGrdview.Item(13) = ""
                        drowGrdview.Item(14) = ""
                        drowGrdview.Item(15) = ""
                        drowGrdview.Item(16) = ""
                        drowGrdview.Item(17) = ""
                        drowGrdview.Item(18) = ""

                        drowGrdview.Item(19) = Format(Val(drsoD2.Item("instrate").ToString), "########0.00")
                        drowGrdview.Item(20) = Format(Val(drsoD2.Item("traderate").ToString), "########0.00")

                    Next
                End If
                ' If no grid row was produced, the picker closes and focus goes to the reject
                ' target.
                If (dtBatch.Rows.Count = 0) Then
                    MsgBox("No Batch Found!")
                    dtBatch.Dispose()
                    asfrmbtchlistNt2.Close()
                    ObjectToBeFocusedAfterRejectWindow.Focus()
                    Exit Sub
                End If

                ' A full copy is taken before columns are removed, so the batch count, the total
                ' quantity and the later batch filter can use asfld2 and asfld4 even if the layout
                ' hides them.
                Dim dtBatchForHeading As New DataTable
                dtBatchForHeading = dtBatch.Copy


                ' Every key listed in layout section 0 is removed from a copy of the column
                ' dictionary. Whatever is left is dropped from dtBatch. Example: a layout listing
                ' asFld0 to asFld18 drops asfld19 and asfld20.
                If strExcpBatchList <> "" Then
                    Dim mstrHeadstring As String = String.Empty
                    Dim dic_BchLstCol As New Dictionary(Of String, String)(dicBatchListCol)
                    Dim mMax As Integer = UBound(strHiddenColsArr, 1)
                    ' The UBound loop visits every layout key. mstrHeadstring collects them
                    ' comma-joined, but nothing later reads it.
                    For ictr = 0 To mMax
                        If mstrHeadstring = "" Then
                            mstrHeadstring = strHiddenColsArr(ictr)
                        Else
                            mstrHeadstring = mstrHeadstring & "," & strHiddenColsArr(ictr)
                        End If

                        Dim mstrColName As String = String.Empty
                        mstrColName = strHiddenColsArr(ictr).ToLower
                        If dic_BchLstCol.ContainsKey(mstrColName) Then
                            dic_BchLstCol.Remove(mstrColName)
                        End If

                    Next
                    ' Keys are read by position from the shrinking copy, which stays stable
                    ' because removal happens on dtBatch and not on the dictionary.
                    For ictr = 0 To dic_BchLstCol.Count - 1
                        Dim mstrColName As String = String.Empty
                        mstrColName = dic_BchLstCol.Keys.ElementAtOrDefault(ictr)
                        If dtBatch.Columns.Contains(mstrColName) = True Then
                            dtBatch.Columns.Remove(mstrColName)
                        End If
                    Next
                End If


                ' The data source is cleared and the rows emptied before dtBatch is bound, so the
                ' grid columns are rebuilt from the remaining dtBatch columns.
                asfrmbtchlistNt2.DG.DataSource = Nothing
                asfrmbtchlistNt2.DG.Rows.Clear()
                asfrmbtchlistNt2.DG.DataSource = dtBatch
                ' Columns are placed in the order the layout lists them, so the first listed key
                ' shows leftmost.
                Dim m As Integer = UBound(strHiddenColsArr, 1)
                For i = 0 To m
                    asfrmbtchlistNt2.DG.Columns(strHiddenColsArr(i)).DisplayIndex = i
                Next


                ' Each default key still present in dtBatch is checked by creating a new column
                ' object with that name. The header and name are changed only when the grid's
                ' IndexOf finds that object.
                For ii = 0 To dicBatchListCol.Count - 1
                    Dim mstr As String = String.Empty
                    mstr = dicBatchListCol.Keys.ElementAtOrDefault(ii)


                    If dtBatch.Columns.IndexOf(mstr) >= 0 Then
                        Dim col As New DataGridViewColumn
                        col.Name = mstr
                        If asfrmbtchlistNt2.DG.Columns.IndexOf(col) >= 0 Then
                            asfrmbtchlistNt2.DG.Columns(ii).HeaderText = dicBatchListCol("asfld" & ii.ToString)
                            asfrmbtchlistNt2.DG.Columns(ii).Name = "asfld" & ii.ToString
                        End If
                    End If
                Next

                ' The header shows the product name, two spaces, then the product code in
                ' brackets.
                asfrmbtchlistNt2.lblProductName.Text = bilname & "  [" & ProductCode.ToString & "]"
                asfrmbtchlistNt2.lblProdCompany.Text = strCompName
                asfrmbtchlistNt2.lblProdGroup.Text = strGrpName


                ' Header text, width and alignment come from the layout sections at the same
                ' position as each column key.
                If strExcpBatchList <> "" Then
                    Dim mintCol As Integer = UBound(strHiddenColsArr, 1)
                    For mintRow = 0 To mintCol
                        asfrmbtchlistNt2.DG.Columns(strHiddenColsArr(mintRow)).HeaderText = strHeaderNameArr(mintRow)
                        ' Widths are stored in tens of pixels. Example: 12 gives a 120-pixel
                        ' column, and a blank entry gives 0.
                        asfrmbtchlistNt2.DG.Columns(strHiddenColsArr(mintRow)).Width = Val(strHeaderWidthArr(mintRow)) * 10
                        ' Alignment code 1 aligns left and 3 centres. Any other value, such as the
                        ' 7 in the built-in layout, aligns right.
                        If Val(strHeaderAlignArr(mintRow)) = 1 Then
                            asfrmbtchlistNt2.DG.Columns(strHiddenColsArr(mintRow)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        ElseIf Val(strHeaderAlignArr(mintRow)) = 3 Then
                            asfrmbtchlistNt2.DG.Columns(strHiddenColsArr(mintRow)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        Else
                            asfrmbtchlistNt2.DG.Columns(strHiddenColsArr(mintRow)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        End If
                    Next
                End If

                ' Totals come from the uncut copy. The count ignores null batch cells, and the
                ' quantity sum is read back through Val, so a non-numeric result shows 0.
                asfrmbtchlistNt2.lblBatches.Text = dtBatchForHeading.Compute("COUNT(asfld2)", "").ToString
                Dim db As Double
                db = Val(dtBatchForHeading.Compute("SUM(asfld4)", "").ToString)
                asfrmbtchlistNt2.lblToQty.Text = db.ToString

                Dim CellNo As Short
                CellNo = asfrmbtchlistNt2.DG.Columns("asfld1").Index
                ' fpFind is never set here, so the top-left cell is always pre-selected before the
                ' default column selection below.
                If (fpFind = False) Then
                    'set default focused cell of grid
                    asfrmbtchlistNt2.DG(0, 0).Selected = True
                End If

                asfrmbtchlistNt2.cbEscaped.Checked = False
                ' When strBilling is empty, the label shows the caller's billingOn argument.
                If (strBilling = "") Then
                    asfrmbtchlistNt2.lblBillingOn.Text = billingOn
                Else
                    asfrmbtchlistNt2.lblBillingOn.Text = strBilling
                End If

                Dim colno As Integer = -1
                ' With the built-in layout and expiry dates turned off in the first parameter row,
                ' the expiry column is hidden.
                If blnisexciseapplicable Then
                    If (dtParameter.Rows(0)("useexpdate") = False) Then
                        colno = -1
                        colno = asfrmbtchlistNt2.DG.Columns("asfld3").Index
                        If colno >= 0 Then
                            asfrmbtchlistNt2.DG.Columns(colno).Visible = False
                        End If
                    End If
                End If


' A rejected batch returns here, so the font settings are applied again and the dialog is shown
' once more.
Label1111:
                Dim fntstyle As FontStyle = FontStyle.Regular
                ' Bold and italic are OR-ed into one style when their setting is 1. The category
                ' then decides which cell styles receive the font: 0 sets rows and headers, 1 sets
                ' rows only, and any other value sets headers only.
                If Val(g_fntBold) = 1 Then
                    fntstyle = fntstyle Or FontStyle.Bold
                End If

                Dim ans As Drawing.Font
                If Val(g_fntItalic) = 1 Then
                    fntstyle = fntstyle Or FontStyle.Italic
                End If
                If Val(fntCategory) = 0 Then
                    asfrmbtchlistNt2.DG.RowsDefaultCellStyle.Font = ans
                    asfrmbtchlistNt2.DG.ColumnHeadersDefaultCellStyle.Font = ans
                ElseIf Val(fntCategory) = 1 Then
                    asfrmbtchlistNt2.DG.RowsDefaultCellStyle.Font = ans
                Else
                    asfrmbtchlistNt2.DG.ColumnHeadersDefaultCellStyle.Font = ans
                End If

                Dim arg As String = String.Empty
                Dim arlst As New ArrayList
                ' arlst collects the indexes of grid columns whose header still begins with asfld.
                ' Nothing later reads it.
                For ictr = 0 To asfrmbtchlistNt2.DG.ColumnCount - 1
                    Dim strHeadName As String = String.Empty
                    strHeadName = asfrmbtchlistNt2.DG.Columns(ictr).HeaderText
                    If strHeadName.StartsWith("asfld") Then
                        arlst.Add(ictr)
                    End If

                Next

                ' The dialog opens at the calling textbox's client position. The default layout
                ' column in the first row is selected and made current before the dialog is shown.
                If flgBatchPresent = True Then
                    Dim ptoreturn = pmsObjectClientLocation(CallingObject)
                    asfrmbtchlistNt2.Location = ptoreturn
                    asfrmbtchlistNt2.DG.Focus()
                    asfrmbtchlistNt2.DG(intdefaultselectColumn, 0).Selected = True
                    asfrmbtchlistNt2.DG.CurrentCell = asfrmbtchlistNt2.DG(intdefaultselectColumn, 0)
                    ' ShowDialog blocks until the picker closes. The picker reports its outcome
                    ' through cbEscaped and the grid's current cell.
                    asfrmbtchlistNt2.ShowDialog(FormName)
                Else
                    asfrmbtchlistNt2.Close()
                    MessageBox.Show("Batch Not Available.")
                    CallingObject.Focus()
                    Exit Sub
                End If
                ' A ticked cbEscaped means the user cancelled, so nothing is written back and
                ' focus goes to the reject target.
                If asfrmbtchlistNt2.cbEscaped.Checked = True Then
                    ObjectToBeFocusedAfterRejectWindow.Focus()
                    asfrmbtchlistNt2.Close()
                Else

                    ' The current row gives the chosen batch. The column index is stored in ctr,
                    ' but nothing later reads it.
                    cntr = asfrmbtchlistNt2.DG.CurrentRow.Index
                    ctr = asfrmbtchlistNt2.DG.CurrentCell.ColumnIndex

                    ' DoEvents processes pending window messages after the dialog returns and
                    ' before the grid is read.
                    System.Windows.Forms.Application.DoEvents()
                    Dim strBatchName_ret As String = String.Empty
                    Dim colno1 As Integer = -1
                    ' The batch is read from the asfld2 column by name, so it is found wherever
                    ' the layout placed that column.
                    colno1 = asfrmbtchlistNt2.DG.Columns("asfld2").Index
                    If colno1 >= 0 Then
                        strBatchName_ret = asfrmbtchlistNt2.DG(colno1, cntr).Value.ToString
                    End If

                    ' The batch is written to the caller's batch box before validation, so a
                    ' rejected batch stays there until the dialog is shown again.
                    BatchObject.Text = strBatchName_ret
                    dtvBG = Nothing
                    dtvBG = New DataView
                    dtvBG = dtBatchForHeading.DefaultView
                    ' This filter narrows the heading copy to the chosen batch by exact batch
                    ' text.
                    dtvBG.RowFilter = " asfld2='" & strBatchName_ret & "'"
                    Dim adddate As Date
                    ' When asCheckAppBatchChar refuses the batch for this product and invoice
                    ' type, control jumps back to Label1111 and the picker is shown again.
                    If asCheckAppBatchChar(bilname, BatchObject.Text, InvoiceType.ToUpper) = False Then GoTo Label1111

                    ' The chosen batch's stock row is looked up again so its sale rate can be
                    ' copied to the form.
                    If (dtBatch1.Rows.Count > 0) Then
                        dtSO = dtBatch1.Select("batchno='" & strBatchName_ret & "'", "")
                        If dtSO.Length > 0 Then
                            If GetParameterDataTable("useexpdate", False, 0) = True Then ''guards against a crash on the expiry date
                                ' The mask is cleared before the text so the expiry box can be
                                ' emptied. It is then set to the date pattern that matches
                                ' UseDateInDMY.
                                FormName.Text12.Mask = ""
                                FormName.Text12.Text = ""
                                FormName.Text12.Mask = If(pms.UseDateInDMY = True, "##/##/####", "##/####")
                            Else
                                FormName.Text12.Mask = ""
                                FormName.Text12.Text = ""
                                FormName.Text12.Mask = If(pms.UseDateInDMY = True, "##/##/####", "##/####")
                            End If
                            ' For a "Price Diff." entry, the stock sale rate fills both Text10 and
                            ' Text9. Otherwise only Text10 is set.
                            If FormName.Text43.Text = "Price Diff." Then
                                FormName.Text10.Text = pms.DecimalUpto24Num(Val(dtSO(0).Item("salerate").ToString))
                                FormName.Text9.Text = pms.DecimalUpto24Num(Val(dtSO(0).Item("salerate").ToString))

                            Else

                                FormName.Text10.Text = pms.DecimalUpto24Num(Val(dtSO(0).Item("salerate").ToString))

                            End If



                        End If
                    End If

                    dtSOtable = New DataTable
                    dtvBG.RowFilter = ""
                    dtvBG = Nothing
                    dtvBG = New DataView
                    dtvBG = dtSOtable.DefaultView
                    dtvBG.RowFilter = "fieldname1='" & dr & "'"
                    ' Focus goes next to the MRP box when the matched setting's fieldvalue1 is 1.
                    ' Otherwise MRP is taken out of the tab order, and focus goes to the sale-rate
                    ' box or to ObjectToBeFocused depending on the flag in the first parameter
                    ' row.
                    If dtvBG.Count > 0 Then
                        If dtvBG.Item(0).Item("fieldvalue1") = 1 Then
                            MRPRateObject.TabStop = True
                            MRPRateObject.Focus()
                        Else
                            MRPRateObject.TabStop = False
                            If dtParameter.Rows(0).Item(ds) = True Then
                                ObjectToBeFocused.Text = ""
                                SaleRateObject.Focus()
                            Else
                                ObjectToBeFocused.Text = ""
                                ObjectToBeFocused.Focus()
                            End If
                        End If
                    Else
                        ' When no setting row matches, the same flag decides between the sale-rate
                        ' box and ObjectToBeFocused. ObjectToBeFocused is cleared in both
                        ' branches.
                        If dtParameter.Rows(0).Item(ds) = True Then
                            ObjectToBeFocused.Text = ""
                            SaleRateObject.Focus()
                        Else
                            ObjectToBeFocused.Text = ""
                            ObjectToBeFocused.Focus()
                        End If
                    End If
                End If
            End If
        End If

        ' Every path that reaches here has left the dialog, so the search text is cleared and the
        ' form is closed.
        asfrmbtchlistNt2.lblSearchedText.Text = ""

        asfrmbtchlistNt2.Close()
        Exit Sub
        Resume Next

    End Sub

End Module
