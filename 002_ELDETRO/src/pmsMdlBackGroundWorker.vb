' Loads lookup lists (parties, sales persons, products, tax plans, sale invoices) into shared
' DataTables on BackgroundWorker threads, backed by an XML file cache on local disk. A public load
' sub names its dialog form and passes a cache key to pmsStartLookupLoad, which starts the
' matching worker. That worker's DoWork calls pmsGetLookupData, and its RunWorkerCompleted handler
' swaps the result into the module's public table. Cached data comes back at once, and when the
' file is older than the key's lifetime the result is flagged so the completed handler can start a
' second pass that queries the database. asGetDataTableByName lets a dialog form find its table
' through its Name property, so the names set in the load subs must match the strings tested
' there.
Imports System.ComponentModel
Imports System.Xml

Module pmsMdlBackGroundWorker
    ''''''''''''''''Sale Invoice Master Formnew asFrmDialog()
    Public pmsSaleInvoiceDataTable As New DataTable
    Private WithEvents pmsBGSaleInvoiceDataTable As BackgroundWorker
    Public frmSaleInvoiceList As New asFrmDialog()

    ''''''''party master
    Public pmsPartyDataTable As New DataTable
    Private WithEvents pmsBGPartyDataTable As BackgroundWorker
    Public frmPartyList As New asFrmDialog()

    '''''''''' Company Supplier Master
    Public pmsCompanySupplierDataTable As New DataTable
    Private WithEvents pmsBGCompanySupplierDataTable As BackgroundWorker
    Public frmCompanySupplierList As New asFrmDialog()

    '''''''''' Company Master
    Public pmsCompanyDataTable As New DataTable
    Private WithEvents pmsBGCompanyDataTable As BackgroundWorker

    '''''''''' Product Master
    Public pmsProductDataTable As New DataTable
    Private WithEvents pmsBGProductDataTable As BackgroundWorker
    Public frmProdudctList As New asFrmDialog()

    '''''''''' SalesPerson Master
    Public pmsSalesPersonDataTable As New DataTable
    Private WithEvents pmsBGSalesPersonDataTable As BackgroundWorker
    Public frmSalesPersonList As New asFrmDialog()
    '''''''''''''stock
    Public pms_Tbl_StockDataTable As New DataTable
    Private WithEvents pmsBGSaleBatchDataTable As BackgroundWorker
    Public frmBatchList As New asFrmDialog()
    Public pms_Tbl_StockDataTableForOneProduct As New DataTable
    Private WithEvents pmsBGSaleBatchDataTableForOneProduct As BackgroundWorker
    Public frmBatchListForOneProduct As New asFrmDialog()
    Private WithEvents pmsBGPartyTableList As BackgroundWorker
    Public pms_tbl_PartyTableList As New DataTable
    Private WithEvents pms_TBL_BGProductTableList As BackgroundWorker
    Public pms_tbl_ProductTableList As New DataTable
    Private WithEvents pmsBGParameter2Table As BackgroundWorker
    Public pms_tbl_Parameter2Table As New DataTable
    Private WithEvents pmsBGTaxPlanTable As BackgroundWorker
    Public pms_tbl_TaxPlanTable As New DataTable

    Public frmTaxPlanList As New asFrmDialog()

    ''''''''Debit Note Debit InvoiceMaster Formnew asFrmDialog()
    Public pmsDebitInvoiceDataTable As New DataTable
    Private WithEvents pmsBGDebitInvoiceDataTable As BackgroundWorker
    Public frmDebitInvoiceList As New asFrmDialog()
    Public pmsCreditInvoiceDataTable As New DataTable
    Private WithEvents pmsBGCreditInvoiceDataTable As BackgroundWorker
    Public frmCreditInvoiceList As New asFrmDialog()
    Public pmsOrderInInvoiceDataTable As New DataTable
    Private WithEvents pmsBGOrderInInvoiceDataTable As BackgroundWorker
    Public frmOrderInInvoiceList As New asFrmDialog()
    Public pmsTaxplanInvoiceDataTable As New DataTable
    Private WithEvents pmsBGTaxplanInvoiceDataTable As BackgroundWorker
    Public frmTaxplanInvoiceList As New asFrmDialog()

    Public pmsPurchaseInvoiceDataTable As New DataTable
    Private WithEvents pmsBGPurchaseInvoiceDataTable As BackgroundWorker
    Public frmPurchaseInvoiceList As New asFrmDialog()

    Public pmsMoneyInvoiceDataTable As New DataTable
    Private WithEvents pmsBGMoneyInvoiceDataTable As BackgroundWorker
    Public frmMoneyInvoiceList As New asFrmDialog()

    Public pmsVoucherInvoiceDataTable As New DataTable
    Private WithEvents pmsBGVoucherInvoiceDataTable As BackgroundWorker
    Public frmVoucherInvoiceList As New asFrmDialog()

    ''' <summary>
    ''' Each key is used three ways: as the XML file name under pmsBgCacheRoot, as the DataTable
    ''' name, and as the selector in pmsLookupQuery and pmsBgCacheValidMinutes.
    ''' </summary>
    Private Const pmsBgCachePartyLookup As String = "PARTY_LOOKUP"
    Private Const pmsBgCacheSalesPersonLookup As String = "SALESPERSON_LOOKUP"
    Private Const pmsBgCacheProductLookup As String = "PRODUCT_LOOKUP"
    Private Const pmsBgCacheTaxPlanLookup As String = "TAXPLAN_LOOKUP"
    Private Const pmsBgCacheSaleInvoiceLookup As String = "SALE_INVOICE_LOOKUP"
    ''' <summary>
    ''' Per-user cache folder under the local application data directory; it is only created when
    ''' pmsSaveLookupCache first writes a file.
    ''' </summary>
    Private ReadOnly pmsBgCacheRoot As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ELDETRO", "LookupCache")

    ''' <summary>
    ''' Module constructor that runs once, before the module is first used. Assigning the WithEvents
    ''' fields here is what connects the Handles methods below, so a worker that is never created
    ''' here never raises its handlers. WorkerSupportsCancellation lets CancelAsync be called
    ''' without throwing.
    ''' </summary>
    Sub New()
        pmsBGSaleInvoiceDataTable = New BackgroundWorker
        pmsBGSaleInvoiceDataTable.WorkerSupportsCancellation = True

        ''''''''' party
        pmsBGPartyDataTable = New BackgroundWorker
        pmsBGPartyDataTable.WorkerSupportsCancellation = True
        ''''''''' company
        pmsBGCompanyDataTable = New BackgroundWorker
        pmsBGCompanyDataTable.WorkerSupportsCancellation = True
        ''''''''' Product
        pmsBGProductDataTable = New BackgroundWorker
        pmsBGProductDataTable.WorkerSupportsCancellation = True
        pmsBGSalesPersonDataTable = New BackgroundWorker
        pmsBGSalesPersonDataTable.WorkerSupportsCancellation = True
        pmsBGPartyTableList = New BackgroundWorker
        pmsBGPartyTableList.WorkerSupportsCancellation = True
        pmsBGParameter2Table = New BackgroundWorker
        pmsBGParameter2Table.WorkerSupportsCancellation = True
        pmsBGTaxPlanTable = New BackgroundWorker
        pmsBGTaxPlanTable.WorkerSupportsCancellation = True
        pms_TBL_BGProductTableList = New BackgroundWorker
        pms_TBL_BGProductTableList.WorkerSupportsCancellation = True
        pmsBGSaleBatchDataTable = New BackgroundWorker
        pmsBGSaleBatchDataTable.WorkerSupportsCancellation = True

        pmsBGCompanySupplierDataTable = New BackgroundWorker
        pmsBGCompanySupplierDataTable.WorkerSupportsCancellation = True

        pmsBGDebitInvoiceDataTable = New BackgroundWorker
        pmsBGDebitInvoiceDataTable.WorkerSupportsCancellation = True
        pmsBGCreditInvoiceDataTable = New BackgroundWorker
        pmsBGCreditInvoiceDataTable.WorkerSupportsCancellation = True
        pmsBGOrderInInvoiceDataTable = New BackgroundWorker
        pmsBGOrderInInvoiceDataTable.WorkerSupportsCancellation = True
        pmsBGTaxplanInvoiceDataTable = New BackgroundWorker
        pmsBGTaxplanInvoiceDataTable.WorkerSupportsCancellation = True
        pmsBGPurchaseInvoiceDataTable = New BackgroundWorker
        pmsBGPurchaseInvoiceDataTable.WorkerSupportsCancellation = True
        pmsBGMoneyInvoiceDataTable = New BackgroundWorker
        pmsBGMoneyInvoiceDataTable.WorkerSupportsCancellation = True
        pmsBGVoucherInvoiceDataTable = New BackgroundWorker
        pmsBGVoucherInvoiceDataTable.WorkerSupportsCancellation = True
    End Sub

    ''' <summary>
    ''' Returns the screen point at the bottom-left corner of a grid cell, so a popup can be placed
    ''' just under that cell. For example, a cell at client (40, 100) with row height 22 gives
    ''' client (40, 122), which PointToScreen then converts.
    ''' </summary>
    Public Function pmsGridClientLocation(ByVal obj As DataGridView, ByVal RowIndex As Integer, ByVal ColumnIndex As Integer) As Point
        Dim rowHeight As Integer = obj.Rows(RowIndex).Height
        ' Passing False for cutOverflow returns the full cell rectangle even when part of the cell
        ' is scrolled out of view.
        Dim cellRect As Rectangle = obj.GetCellDisplayRectangle(ColumnIndex, RowIndex, False)
        Dim up As DataGridViewCell
        Dim cellScreenLocation As Point = obj.PointToScreen(New Point(cellRect.X, cellRect.Y + rowHeight))
        Return cellScreenLocation
    End Function

    ''' <summary>
    ''' Maps a dialog form's Name to its shared table. When no name matches, no Return runs and the
    ''' function yields Nothing, so callers must handle a missing table.
    ''' </summary>
    Public Function asGetDataTableByName(ByVal frm As Form) As DataTable
        If frm.Name = "frmSaleInvoiceList" Then
            Return pmsSaleInvoiceDataTable
        ElseIf frm.Name = "frmPartyList" Then
            Return pmsPartyDataTable
        ElseIf frm.Name = "frmCompanySupplierList" Then
            Return pmsCompanySupplierDataTable
        ElseIf frm.Name = "frmSalesPersonList" Then
            Return pmsSalesPersonDataTable
        ElseIf frm.Name = "frmProdudctList" Then
            Return pmsProductDataTable
        ElseIf frm.Name = "frmTaxPlanList" Then
            Return pms_tbl_TaxPlanTable
        ElseIf frm.Name = "frmTaxPlanList" Then
            Return pms_Tbl_StockDataTable
        ElseIf frm.Name = "frmDebitInvoiceList" Then
            Return pmsDebitInvoiceDataTable
        ElseIf frm.Name = "frmCreditInvoiceList" Then
            Return pmsCreditInvoiceDataTable
        ElseIf frm.Name = "frmOrderInInvoiceList" Then
            Return pmsOrderInInvoiceDataTable
        ElseIf frm.Name = "frmTaxplanInvoiceList" Then
            Return pmsTaxplanInvoiceDataTable
        ElseIf frm.Name = "frmPurchaseList" Then
            Return pmsPurchaseInvoiceDataTable
        ElseIf frm.Name = "frmMoneyInvoiceList" Then
            Return pmsMoneyInvoiceDataTable
        ElseIf frm.Name = "frmVoucherInvoiceList" Then
            Return pmsVoucherInvoiceDataTable
        End If
    End Function

    ''' <summary>
    ''' Returns a usable form. If the passed form is disposed, it builds a new one with the given
    ''' name. Because frm is passed ByVal, the caller's variable still points to the disposed form
    ''' unless the caller stores the returned value.
    ''' </summary>
    Public Function pmsNewFormDeligate(ByVal frm As Form, ByVal frmName As String)
        If frm.IsDisposed = True Then
            frm = New asFrmDialog
            frm.Name = frmName
            Return frm
        Else
            Return frm
        End If
    End Function

    Private Function pmsBgCachePath(ByVal cacheKey As String) As String
        Return IO.Path.Combine(pmsBgCacheRoot, cacheKey & ".xml")
    End Function

    ''' <summary>
    ''' Cache lifetime in minutes for each key. Products, parties and sales persons last 6 hours,
    ''' tax plans 24 hours, sale invoices 15 minutes, and any other key 120 minutes. For example, a
    ''' product file written 420 minutes ago is stale because 420 exceeds 360.
    ''' </summary>
    Private Function pmsBgCacheValidMinutes(ByVal cacheKey As String) As Integer
        Select Case cacheKey
            Case pmsBgCacheProductLookup, pmsBgCachePartyLookup, pmsBgCacheSalesPersonLookup
                Return 360
            Case pmsBgCacheTaxPlanLookup
                Return 1440
            Case pmsBgCacheSaleInvoiceLookup
                Return 15
            Case Else
                Return 120
        End Select
    End Function

    ''' <summary>
    ''' Reads a key's cached table from disk into cacheDt. It returns False, with cacheDt set to
    ''' Nothing, when the file is missing, unreadable or has no columns, so callers never get a
    ''' half-read table.
    ''' </summary>
    Private Function pmsLoadCachedLookup(ByVal cacheKey As String, ByRef cacheDt As DataTable) As Boolean
        cacheDt = Nothing
        Dim cachePath As String = pmsBgCachePath(cacheKey)
        If Not IO.File.Exists(cachePath) Then Return False
        Try
            Dim dt As New DataTable()
            ' DataTable.ReadXml needs the schema inside the file to rebuild the columns;
            ' pmsSaveLookupCache writes that schema.
            dt.ReadXml(cachePath)
            If dt.Columns.Count = 0 Then Return False
            cacheDt = dt
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Freshness depends only on the file's last write time in UTC, so each successful save resets
    ''' the clock for that key.
    ''' </summary>
    Private Function pmsBgCacheFresh(ByVal cacheKey As String) As Boolean
        Dim cachePath As String = pmsBgCachePath(cacheKey)
        If Not IO.File.Exists(cachePath) Then Return False
        Try
            ' Using UTC on both sides keeps the age correct across local clock changes such as
            ' daylight-saving shifts.
            Dim age As TimeSpan = DateTime.UtcNow - IO.File.GetLastWriteTimeUtc(cachePath)
            Return age.TotalMinutes <= pmsBgCacheValidMinutes(cacheKey)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes a table to its cache file and creates the folder when needed. On Error Resume Next
    ''' means any disk failure is silently ignored and the earlier file, if any, stays in place.
    ''' </summary>
    Private Sub pmsSaveLookupCache(ByVal cacheKey As String, ByVal dt As DataTable)
        On Error Resume Next
        If dt Is Nothing Then Exit Sub
        Dim cachePath As String = pmsBgCachePath(cacheKey)
        Dim dirPath As String = IO.Path.GetDirectoryName(cachePath)
        If Not IO.Directory.Exists(dirPath) Then IO.Directory.CreateDirectory(dirPath)
        ' WriteSchema stores column definitions with the rows, which pmsLoadCachedLookup needs in
        ' order to read the file back.
        dt.WriteXml(cachePath, XmlWriteMode.WriteSchema)
    End Sub

    ''' <summary>
    ''' Returns the SQL text for each cache key. An unknown key returns an empty string, which
    ''' pmsGetLookupData treats as "nothing to load".
    ''' </summary>
    Private Function pmsLookupQuery(ByVal cacheKey As String) As String
        Select Case cacheKey
            Case pmsBgCachePartyLookup
                ' Active customers only: status 'Continue' and accounttype 1. LEFT JOINs keep
                ' parties that have no matching group, district or state, leaving those name
                ' columns null.
                Return "Select Party.Pcode , Party.Pname, Party.city,Party.dlno,Party.Address1 ,  Party.Address2 , District.Districtname ,statemaster.statename, Party.Pincode,  Party.bstno ,Party.cstno ,Party.prefby , Party.Phone1 ,Party.Phone2 ,Party.Phone3 ,Party.faxno ,Party.email ,groupaccount.groupname ,  Party.contactperson , PARTY.STATECODE,PARTY.StaffPerson, PARTY.billingon, party.placeofdelivery, party.gstintype,party.less,party.transport,  party.creditdays, party.creditlimit, party.status, party.msrno,party.accounttype,party.dropening, party.cropening,  party.partydistrict, party.validupto1,party.dlno2, party.FoodLicenceNo, party.dl2valid, party.FoodLicenseExpDate, party.validupto2,party.bname,party.state,party.prodRateYesNo,party.defaultcashcredit,PARTY.[address3],PARTY.[statecode]  FROM ((Party LEFT JOIN groupaccount ON Party.accounttype = groupaccount.groupaccno)  LEFT JOIN District ON Party.partydistrict = District.districtno)  LEFT JOIN StateMaster ON Party.statecode = StateMaster.StateCode  where status='Continue' And accounttype = 1 Order By Party.Pname"
            Case pmsBgCacheSalesPersonLookup
                ' Sales persons come from the same Party table, filtered by accounttype 2 instead
                ' of 1.
                Return "Select Pcode, Pname, city, phone1, address1, status, accounttype,StaffPerson From Party Where accounttype = 2 And status='Continue' Order By Pname"
            Case pmsBgCacheProductLookup
                ' PACKING joins the two pack sizes as text; Pack1 = 10 and Pack2 = 1 give "10 X
                ' 1". LTrim and RTrim remove the padding that Str adds.
                Return "SELECT a.pno1,a.pname,a.pno,LTrim(RTrim(Str(a.Pack1))) +' X ' + LTrim(RTrim(Str(a.Pack2))) AS PACKING,  b.pname as companyname,a.groupname,a.saletax as STax,a.noofcase,a.mfg,u.unitname,a.dpack,  a.rack,a.tintax,a.touttax,a.ProdPack,a.company,a.[unit], a.weight,a.nodiscount,a.[minimum],a.PrdBlock,a.ScheduleH  FROM ((product as a left join party as b on a.company =b.pcode)   left join [unit] as u on a.[unit]=u.unitno)  order by a.pname"
            Case pmsBgCacheTaxPlanLookup
                Return "select * from taxplan order by taxname, orderby"
            Case pmsBgCacheSaleInvoiceLookup
                ' Leaves out invoices whose gross is zero and lists the newest invoice date first.
                Return "Select Sale.invno, Sale.invdate, party.pname, Sale.total, Sale.prodwisetax, Sale.prodwisediscount, Sale.cashdiscount, Sale.gross  from Sale left join party on Sale.pcode = party.pcode where Sale.gross <> 0 order by Sale.invdate desc"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Runs on a worker thread and decides between cache and database. A fresh cache is returned as
    ''' it is. A stale cache without forceRefresh is returned with NeedsRefresh set. Otherwise the
    ''' database is queried, and on success the file is rewritten. A failed query falls back to any
    ''' cached table, or else to an empty one, so Data is never Nothing.
    ''' </summary>
    Private Function pmsGetLookupData(ByVal cacheKey As String, Optional ByVal forceRefresh As Boolean = False) As pmsBGLoadResult
        Dim resultData As New pmsBGLoadResult
        resultData.CacheKey = cacheKey

        Dim queryText As String = pmsLookupQuery(cacheKey)
        ' An unknown key returns an empty table named after the key and touches neither the cache
        ' nor the database.
        If queryText = String.Empty Then
            resultData.Data = New DataTable(cacheKey)
            Return resultData
        End If

        Dim cacheDt As DataTable = Nothing
        Dim hasCache As Boolean = pmsLoadCachedLookup(cacheKey, cacheDt)
        If hasCache Then
            ' Renaming the cached table to the key keeps table names the same whether the data
            ' came from disk or from the database.
            cacheDt.TableName = cacheKey
            resultData.Data = cacheDt
            resultData.UsedCache = True
            If pmsBgCacheFresh(cacheKey) Then
                Return resultData
            End If
            ' Stale data is returned right away so the list can be shown without waiting for the
            ' database; the completed handler then asks for the forced pass.
            If Not forceRefresh Then
                resultData.NeedsRefresh = True
                Return resultData
            End If
        End If

        ' The database query runs here, off the UI thread, using the shared connection string.
        Dim freshDt As DataTable = KbModCommonForAll.pmsFillDataTable(queryText, pms.ADOStrcnn)
        ' A missing or column-less result is treated as a failure. NeedsRefresh stays as it was,
        ' so after a forced pass it stays False and no further reload is requested.
        If freshDt Is Nothing OrElse freshDt.Columns.Count = 0 Then
            If resultData.Data Is Nothing Then
                resultData.Data = New DataTable(cacheKey)
            End If
            Return resultData
        End If

        freshDt.TableName = cacheKey
        resultData.Data = freshDt
        resultData.NeedsRefresh = False
        ' Saving after each successful query updates the file's write time, so the next call
        ' within the lifetime returns the cache without querying.
        pmsSaveLookupCache(cacheKey, freshDt)
        Return resultData
    End Function

    ''' <summary>
    ''' Starts a worker with a load request. Calls made while the worker is already running are
    ''' dropped, not queued, so that request's forceRefresh value is lost.
    ''' </summary>
    Private Sub pmsStartLookupLoad(ByVal worker As BackgroundWorker, ByVal key As String, Optional ByVal forceRefresh As Boolean = False)
        On Error Resume Next
        If worker Is Nothing Then Exit Sub
        If worker.IsBusy Then Exit Sub
        worker.RunWorkerAsync(New pmsBGLoadRequest With {.CacheKey = key, .ForceRefresh = forceRefresh})
    End Sub

    Public Sub pmsLoadSaleInvoiceDataTable(Optional ByVal forceRefresh As Boolean = False)
        On Error Resume Next
        ''''''''''''''''''''''''''''''''''''''''
        frmSaleInvoiceList.Name = "frmSaleInvoiceList"
        pmsStartLookupLoad(pmsBGSaleInvoiceDataTable, pmsBgCacheSaleInvoiceLookup, forceRefresh)
        ''/////////////////////////////////////
    End Sub

    Public Sub pmsLoadPartyListDataTable(Optional ByVal forceRefresh As Boolean = False)
        On Error Resume Next
        ''''''''''''''''''''''''''''''''''''''''
        frmPartyList.Name = "frmPartyList"
        pmsStartLookupLoad(pmsBGPartyDataTable, pmsBgCachePartyLookup, forceRefresh)
        ''/////////////////////////////////////
    End Sub

    Public Sub pmsLoadSalesPersonListDataTable(Optional ByVal forceRefresh As Boolean = False)
        On Error Resume Next
        ''''''''''''''''''''''''''''''''''''''''
        frmSalesPersonList.Name = "frmSalesPersonList"
        pmsStartLookupLoad(pmsBGSalesPersonDataTable, pmsBgCacheSalesPersonLookup, forceRefresh)
        ''/////////////////////////////////////
    End Sub

    Public Sub pmsLoadProductListDataTable(Optional ByVal forceRefresh As Boolean = False)
        On Error Resume Next
        ''''''''''''''''''''''''''''''''''''''''
        frmProdudctList.Name = "frmProdudctList"
        pmsStartLookupLoad(pmsBGProductDataTable, pmsBgCacheProductLookup, forceRefresh)
        ''/////////////////////////////////////
    End Sub

    ''' <summary>
    ''' Starts its worker with no request argument. If the worker is still busy, RunWorkerAsync
    ''' throws, and On Error Resume Next swallows the exception, so the call does nothing.
    ''' </summary>
    Public Sub pmsTBL_Parameter2()
        On Error Resume Next
        ''''''''''''''''''''''''''''''''''''''''''

        pmsBGParameter2Table.RunWorkerAsync()
    End Sub

    Public Sub pmsTBL_TAXPLAN()
        ''''''''''''''''''''''''''''''''''''''''''
        frmTaxPlanList.Name = "frmTaxPlanList"
        pmsStartLookupLoad(pmsBGTaxPlanTable, pmsBgCacheTaxPlanLookup, False)
    End Sub
    Public Sub pmsTBL_STOCK()
        ' There is no busy check or error trap here, so calling this while the previous run is
        ' still going raises InvalidOperationException to the caller.
        pmsBGSaleBatchDataTable.RunWorkerAsync()
    End Sub
    Private Sub pmsBGSaleInvoiceDataTable_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles pmsBGSaleInvoiceDataTable.DoWork
        On Error Resume Next
        ' A missing or wrong argument falls back to forceRefresh = False, which never goes to the
        ' database while a cache file exists.
        Dim request = TryCast(e.Argument, pmsBGLoadRequest)
        Dim forceRefresh As Boolean = False
        If request IsNot Nothing Then forceRefresh = request.ForceRefresh
        ' The result reaches RunWorkerCompleted through e.Result. If an error is swallowed before
        ' this assignment, e.Result stays Nothing and the completed handler exits.
        e.Result = pmsGetLookupData(pmsBgCacheSaleInvoiceLookup, forceRefresh)
    End Sub
    Private Sub pmsBGSaleInvoiceDataTable_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles pmsBGSaleInvoiceDataTable.RunWorkerCompleted
        On Error Resume Next
        ' If the worker ended with an error, reading e.Result throws; On Error Resume Next leaves
        ' result as Nothing, and the next line exits without touching the current table.
        Dim result = TryCast(e.Result, pmsBGLoadResult)
        If result Is Nothing OrElse result.Data Is Nothing Then Exit Sub
        pmsSaleInvoiceDataTable = result.Data
        ' For example, with a 20-minute-old cache, the first pass returns the cached rows with
        ' NeedsRefresh set, and this call runs a forced pass. That pass queries the database and
        ' leaves NeedsRefresh False whether it succeeds or fails, so the chain stops there.
        If result.NeedsRefresh Then pmsLoadSaleInvoiceDataTable(True)
    End Sub

    Private Sub pmsBGPartyDataTable_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles pmsBGPartyDataTable.DoWork
        On Error Resume Next

        Dim request = TryCast(e.Argument, pmsBGLoadRequest)
        Dim forceRefresh As Boolean = False
        If request IsNot Nothing Then forceRefresh = request.ForceRefresh
        e.Result = pmsGetLookupData(pmsBgCachePartyLookup, forceRefresh)
    End Sub
    Private Sub pmsBGPartyDataTable_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles pmsBGPartyDataTable.RunWorkerCompleted
        On Error Resume Next
        Dim result = TryCast(e.Result, pmsBGLoadResult)
        If result Is Nothing OrElse result.Data Is Nothing Then Exit Sub
        ' Two separate copies let pmsPartyDataTable and pms_tbl_PartyTableList be sorted or edited
        ' without affecting each other or the table returned by the worker.
        pmsPartyDataTable = result.Data.Copy()
        pms_tbl_PartyTableList = result.Data.Copy()
        If result.NeedsRefresh Then pmsLoadPartyListDataTable(True)
    End Sub

    Private Sub pmsBGSalesPersonDataTable_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles pmsBGSalesPersonDataTable.DoWork
        On Error Resume Next
        Dim request = TryCast(e.Argument, pmsBGLoadRequest)
        Dim forceRefresh As Boolean = False
        If request IsNot Nothing Then forceRefresh = request.ForceRefresh
        e.Result = pmsGetLookupData(pmsBgCacheSalesPersonLookup, forceRefresh)
    End Sub

    Private Sub pmsBGSalesPersonDataTable_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles pmsBGSalesPersonDataTable.RunWorkerCompleted
        On Error Resume Next
        Dim result = TryCast(e.Result, pmsBGLoadResult)
        If result Is Nothing OrElse result.Data Is Nothing Then Exit Sub
        pmsSalesPersonDataTable = result.Data.Copy()
        If result.NeedsRefresh Then pmsLoadSalesPersonListDataTable(True)
    End Sub

    Private Sub pmsBGProductDataTable_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles pmsBGProductDataTable.DoWork
        On Error Resume Next
        Dim request = TryCast(e.Argument, pmsBGLoadRequest)
        Dim forceRefresh As Boolean = False
        If request IsNot Nothing Then forceRefresh = request.ForceRefresh
        e.Result = pmsGetLookupData(pmsBgCacheProductLookup, forceRefresh)
    End Sub

    Private Sub pmsBGProductDataTable_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles pmsBGProductDataTable.RunWorkerCompleted
        On Error Resume Next
        Dim result = TryCast(e.Result, pmsBGLoadResult)
        If result Is Nothing OrElse result.Data Is Nothing Then Exit Sub
        ' Products get the same two independent copies as parties: one for the dialog lookup and
        ' one for pms_tbl_ProductTableList.
        pmsProductDataTable = result.Data.Copy()
        pms_tbl_ProductTableList = result.Data.Copy()
        If result.NeedsRefresh Then pmsLoadProductListDataTable(True)
    End Sub

    Private Sub pmsBGTaxPlanTable_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles pmsBGTaxPlanTable.DoWork
        On Error Resume Next
        Dim request = TryCast(e.Argument, pmsBGLoadRequest)
        Dim forceRefresh As Boolean = False
        If request IsNot Nothing Then forceRefresh = request.ForceRefresh
        e.Result = pmsGetLookupData(pmsBgCacheTaxPlanLookup, forceRefresh)
    End Sub

    Private Sub pmsBGTaxPlanTable_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles pmsBGTaxPlanTable.RunWorkerCompleted
        On Error Resume Next
        Dim result = TryCast(e.Result, pmsBGLoadResult)
        If result Is Nothing OrElse result.Data Is Nothing Then Exit Sub
        ' Unlike the party and product handlers, this assigns the worker's table directly, without
        ' a copy.
        pms_tbl_TaxPlanTable = result.Data
        If result.NeedsRefresh Then pmsTBL_TAXPLAN()
    End Sub

    ''' <summary>
    ''' Argument passed to RunWorkerAsync; DoWork reads ForceRefresh from it.
    ''' </summary>
    Private Class pmsBGLoadRequest
        Public CacheKey As String
        Public ForceRefresh As Boolean
    End Class

    ''' <summary>
    ''' Value returned from DoWork. Data holds the table to show. NeedsRefresh tells the completed
    ''' handler that the table came from a stale cache and that a forced load should follow.
    ''' </summary>
    Private Class pmsBGLoadResult
        Public CacheKey As String
        Public Data As DataTable
        Public UsedCache As Boolean
        Public NeedsRefresh As Boolean
    End Class
End Module
