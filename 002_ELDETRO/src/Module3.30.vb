' Builds barcode label rows for products taken either from one chosen purchase or transfer-in
' document or from the product master with its stock, then starts an external print program on
' them. RG_PurchaseBarCodePrint drives a chain of selection dialogs through Sk_LoadCusparty. After
' each call it reads the user's ticks, quantities and options back from the grids and the Text1
' box of SK_FrmCusparty. Typed quantities are staged in the temp1 table, one temp333 row is
' written per label to print, and pmsprtwn.exe is then launched and waited on. BarcodeNumberList
' normalises comma-separated product numbers before they are spliced into SQL IN lists.
Imports ADODB
Imports System.IO.Compression
Partial Module Module3


    ''' <summary>
    ''' P_RptName is forwarded unchanged to the print program. ShowDate decides whether the company
    ''' year is read and the date-range dialog is shown; when it is False, the module-level cdt1 and
    ''' cdt2 are used exactly as they stand on entry.
    ''' </summary>
    Public Sub RG_PurchaseBarCodePrint(ByVal P_RptName As String, Optional ByVal ShowDate As Boolean = True)
        ' Every runtime error is swallowed and execution moves on to the next statement. A failed
        ' query, a missing grid cell or a bad conversion therefore does not stop the routine, so
        ' any check added here must test results explicitly.
        On Error Resume Next
        Dim s As Object
        Dim mSelect As Object
        Dim mStockValue As Object
        Dim fromdate As Object
        Dim todate As Object
        Dim mAmount As Object
        Dim mNopages As Object
        Dim i As Object
        Dim flagdble As Object
        Dim x As Object
        Dim v As Object
        Dim MGSTTAX As Object
        Dim FLAG As Boolean = False
        Dim mOpeningStock As Object
        Dim mSummaryAmount As Object
        Dim mBatchFilter As Object
        Dim MFILENAME As Object
        Dim J As Object
        Dim Y As Object
        Dim INTIN As Object
        Dim q As Object
        Dim r As Object
        Dim s1 As Object
        Dim s2 As Object
        ' Holds the label count for the row being written. Every fill loop below runs For J = 1 To
        ' this value, so 0 or a negative count writes no rows, and a fractional value such as 2.5
        ' writes two rows (J = 1 and 2, since 3 is past 2.5).
        Dim mShortageVSLostDmg As Double
        Dim mStkFree As Object
        Dim mByBatch As Object
        Dim mByMRP As Object
        ' Barcode level height held in the parameter2 table. It starts at 0 and is only loaded and
        ' saved in the document (non-opening-stock) path.
        Dim bl As Long
        Dim ExptArrayTag As Object
        Dim mrpFld As Object
        Dim strBarcodeBatchno As Object
        Dim P_ReportFolderName As Object
        Dim P_BinFolderName As Object
        Dim mConnTemp As Object
        Dim mCrpPass As Object
        Dim mPrtType As Object
        Dim mRptBB As Object
        Dim mRptDot As Object
        ' Set from the third option grid. When True, every query and grid carries a batch column,
        ' and batch lists filter the stock and detail rows.
        Dim LoopStopper As Boolean = False
        ' Set from the second option grid; when True, the print dialog is shown before the print
        ' program starts.
        Dim LoopStopper1 As Boolean
        Dim rsv As New ADODB.Recordset
        ' The routine works on its own connection, and all temp1, temp333 and parameter2 work goes
        ' through it. The company year is read through G_Con instead.
        Dim mcon As New ADODB.Connection
        mcon.Open(ADOStrcnn)
        ' These three arrays are passed only with the quantity-entry lists. Only element 0 of each
        ' is set below.
        Dim ExptArrayBarCode As String()
        Dim BtnArrayId As String()
        Dim ExptArrayCaption As String()

        ' Reads the company financial year into cdt1/cdt2, then shows the date-range dialog. The
        ' dates used below are whatever cdt1 and cdt2 hold after Get_Dialog returns.
        If ShowDate = True Then
            Dim Year As New ADODB.Recordset
            s = "SELECT yearfrom, yearto,prefix From company"
            Year.Open(s, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            cdt1 = CDate(Year.Fields("yearfrom").Value)
            cdt1.AddDays(-1)
            cdt2 = CDate(Year.Fields("yearto").Value)
            cdt2.AddDays(1)
            Year.Close()
            Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        End If
        ' Dates are formatted month-first because they are placed between # delimiters, which
        ' Jet/Access SQL reads in month/day/year order.
        fromdate = Format(cdt1, "MM/dd/yyyy")
        todate = Format(cdt2, "MM/dd/yyyy")

        mNopages = cdt1
        mAmount = cdt2
        mByBatch = 0
        mSummaryAmount = ""
        x = ""
        mStkFree = 0
        mByMRP = 0
        ' First dialog: document type (purchase or transfer-in), opening-stock checkbox, print
        ' selection, batch display and a three-row option grid. All of these choices are read back
        ' from the form's controls right after the call.
        Sk_ModCusparty.Sk_LoadCusparty("|SL|PURCHASE,TRANSFERIN", 1, "SELECT TYPE", "4000", "1", 2, mcon, 0, "", "SHOW PRODUCT WISE OPENING STOCK", "SHOW PRINT SELECTION", 1, "", "3000", "1", 1, mcon, "SHOW PRODUCT WITH BATCH", 1, "", "3500", "1", 2, mcon, "RACK SELECTION,MANUAL QTY,REPEAT PRODUCT SELECTION", 1, "", "4000", "1", 1, mcon, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        ' A grid holding a single row has only its header row and nothing to pick, so the routine
        ' ends here.
        If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        ' Sized before any branch uses element 0, so the quantity-entry calls always receive
        ' allocated arrays.
        ReDim BtnArrayId(4)
        ReDim ExptArrayBarCode(4)
        ReDim ExptArrayCaption(4)

        'PMS-785
        If ELDETRO.SK_FrmCusparty.MSHFlexGrid2.TextMatrix(1, 1) = 1 Then
            LoopStopper1 = True
        End If
        ' Check1 switches the whole routine between opening-stock mode (products and stock) and
        ' document mode (one purchase or transfer-in).
        If ELDETRO.SK_FrmCusparty.Check1.Checked = True Then
            mOpeningStock = 1
        Else
            mOpeningStock = 0
        End If
        ' Row 1 of the third grid turns batch mode on for every later query, caption list and
        ' filter.
        If ELDETRO.SK_FrmCusparty.MSHFlexGrid3.TextMatrix(1, 1) = 1 Then
            LoopStopper = True
        End If

        ' Row 1 of the first grid picks purchase; anything else picks transfer-in. mSelect records
        ' the choice as "1" or "2" for the final query, and opening-stock mode later overrides it
        ' with "0".
        If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            ' VAL(sno) sorts serial numbers numerically, so "10" comes after "9" rather than after
            ' "1".
            s = "SELECT sno,sdate,invno,invdate,party.pname from purchase left join party on purchase.pcode=party.pcode WHERE invdate between #" & fromdate & "# and #" & todate & "# ORDER BY VAL(sno)"
            mSelect = "1"
        Else
            s = "SELECT sno,sdate,invno,invdate,party.pname from transferin left join party on transferin.pcode=party.pcode WHERE invdate between #" & fromdate & "# and #" & todate & "# ORDER BY VAL(sno)"
            mSelect = "2"
        End If

        ' Rows 1 to 3 of the fourth grid set, in order: rack filtering, manual quantity entry, and
        ' repeating the whole selection after each print.
        If ELDETRO.SK_FrmCusparty.MSHFlexGrid4.TextMatrix(1, 1) = 1 Then
            mByBatch = 1
        End If
        If ELDETRO.SK_FrmCusparty.MSHFlexGrid4.TextMatrix(2, 1) = 1 Then
            mStkFree = 1
        End If
        If ELDETRO.SK_FrmCusparty.MSHFlexGrid4.TextMatrix(3, 1) = 1 Then
            mByMRP = 1
        End If
        ' Rack filtering shows a second list of distinct racks and turns the ticked ones into a
        ' quoted SQL list in x.
        If mByBatch = 1 Then
            ELDETRO.SK_FrmCusparty.Close()

            Sk_ModCusparty.Sk_LoadCusparty("select distinct rack from product order by rack", 0, "SELECT RACK", "4000", "1", 1, mcon, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
            For i = 1 To ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                    If x = "" Then
                        ' Single quotes are doubled so rack names survive inside SQL literals. For
                        ' example, ticking A1 and O'B gives 'A1','O''B'.
                        x = "'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2), "'", "''") & "'"
                    Else
                        x = x & ",'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2), "'", "''") & "'"
                    End If
                End If
            Next
            ' The opening-stock queries have no WHERE clause of their own, so the filter starts
            ' with "where". The document-detail queries already filter on sno, so it starts with
            ' "and". An empty selection adds no filter at all.
            If x <> "" Then
                If mOpeningStock = 0 Then
                    mSummaryAmount = " and product.rack in (" & x & ") "
                Else
                    mSummaryAmount = " where product.rack in (" & x & ") "
                End If
            End If
        End If

' Re-entry point for repeat printing in opening-stock mode. mSummaryAmount keeps the rack filter
' from the first pass, so the rack list is not shown again.
Loop1:
        ELDETRO.SK_FrmCusparty.Close()
        ' In opening-stock mode the picker lists products (joined to stock rows when in batch
        ' mode). A zero qty column is added when manual quantities are on, so the user has a cell
        ' to type counts into.
        If mOpeningStock = 1 Then
            If LoopStopper = True Then
                If mStkFree = 1 Then
                    s = "SELECT Product.pno1, Product.pname, stock.batchno as Batch,0 as QTY, Product.groupname, Product.mfg, Str(product.pack1)+' X '+Str(product.pack2) AS Packing,product.rack  FROM Product LEFT JOIN stock ON Product.pno1 = stock.pno1 " & mSummaryAmount & " ORDER BY Product.pname"
                Else
                    s = "SELECT Product.pno1, Product.pname, stock.batchno as Batch,Product.groupname, Product.mfg, Str(product.pack1)+' X '+Str(product.pack2) AS Packing,product.rack FROM Product LEFT JOIN stock ON Product.pno1 = stock.pno1 " & mSummaryAmount & " ORDER BY Product.pname"
                End If
            Else
                If mStkFree = 1 Then
                    s = "SELECT pno1,pname,0 as Qty ,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,product.rack from Product " & mSummaryAmount & " order by pname"
                Else
                    s = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,product.rack from Product " & mSummaryAmount & " order by pname"
                End If
            End If
            ' "0" marks opening-stock mode for the later branches; it replaces the
            ' purchase/transfer-in choice made above.
            mSelect = "0"
        End If

        ' Caption, flag and width lists follow the column layout of the query just built: product
        ' number, name, optional batch, optional qty, then group, manufacturer, packing and rack.
        If mSelect = "0" Then
            If mStkFree = 1 Then
                If LoopStopper = True Then
                    q = "PNO1,PRODUCT NAME,BATCH,QTY,GROUPNAME,MANUFACTURE,PACKING,RACK"
                    r = "1,1,1,1,1,1,1"
                    s1 = "800,3000,2000,1000,2000,2000,2000"
                Else
                    q = "PNO1,PRODUCT NAME,QTY,GROUPNAME,MANUFACTURE,PACKING,RACK"
                    r = "1,1,1,1,1,1"
                    s1 = "800,2500,1000,2000,2000,2000"
                End If
            Else
                If LoopStopper = True Then
                    q = "PNO1,PRODUCT NAME,BATCH,GROUPNAME,MANUFACTURE,PACKING,RACK"
                    r = "1,1,1,1,1,1"
                    s1 = "800,3000,2000,2000,2000,2000"
                Else
                    q = "PNO1,PRODUCT NAME,GROUPNAME,MANUFACTURE,PACKING,RACK"
                    r = "1,1,1,1,1"
                    s1 = "800,2500,2000,2000,2000"
                End If
            End If

            ' BtnArrayId(0) matches the grid column from which the quantity is read further down:
            ' 5 when a batch column precedes it, 4 when it does not.
            If mStkFree = 1 Then
                If LoopStopper = True Then
                    BtnArrayId(0) = "5"
                Else
                    BtnArrayId(0) = "4"
                End If
                ExptArrayBarCode(0) = "NB"
                ExptArrayCaption(0) = "OI"

                Sk_ModCusparty.Sk_LoadCusparty(s, 0, q, s1, r, 1, mcon, 1, "Enter Product Qty To Print", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", BtnArrayId, ExptArrayTag, ExptArrayBarCode, ExptArrayCaption, "Select The Range", "")
            Else
                Sk_ModCusparty.Sk_LoadCusparty(s, 0, q, s1, r, 1, mcon, 1, "Enter Product Qty To Print", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            End If
        Else
            ' In document mode the picker lists the documents found for the date range. Text1
            ' doubles as the barcode level height entry box.
            q = "SNO,SDATE,INVNO,INVDATE,COMPANY"
            r = "1,1,1,1,1"
            s1 = "1000,1300,1300,1300,3000"

            ' The height is kept in parameter2 under BARCODELEVELHEIGHT and shown in Text1 before
            ' the picker opens.
            rsv.Open("select * from parameter2 where FieldName1='BARCODELEVELHEIGHT'", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            bl = 0 ' m_barcodelevelheight
            If rsv.RecordCount > 0 Then
                bl = CLng(Val(rsv.Fields("FieldValue1").Value))
                SK_FrmCusparty.Text1.Text = bl
            Else
                ' When the setting row is missing, it is created with 0, so the UPDATE below
                ' always has a row to change.
                mcon.Execute("INSERT INTO parameter2(FieldName1,FieldValue1)values('BARCODELEVELHEIGHT',0)")
                SK_FrmCusparty.Text1.Text = 0
            End If
            Sk_ModCusparty.Sk_LoadCusparty(s, 0, q, s1, r, 2, mcon, 1, "BAR CODE LEVEL HEIGHT [1 inch=1000]", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")

        End If

        ' The stored height is written back only when the edited value differs and a document was
        ' being picked. For example, a stored 1200 and a typed " 1500 " trims to 1500, which
        ' differs, so parameter2 and bl both become 1500.
        If bl <> Val(LTrim(RTrim(SK_FrmCusparty.Text1.Text))) And mSelect <> "0" Then
            mcon.Execute("update parameter2 set FieldValue1 = " & Val(LTrim(RTrim(ELDETRO.SK_FrmCusparty.Text1.Text))) & " where FieldName1='BARCODELEVELHEIGHT'")
            bl = CLng(Val(LTrim(RTrim(ELDETRO.SK_FrmCusparty.Text1.Text))))

        End If

        ' Nothing was listed by the picker just closed, so there is nothing to print.
        If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
        Dim BatchwiseRs As New ADODB.Recordset
        mStockValue = 0
        v = ""
        x = ""
        ' temp1 is emptied and opened for editing only when manual quantities are on. Each row
        ' then records product number (dlong), batch (dstring) and typed quantity (dlong1) for the
        ' final queries to join on.
        If mStkFree = 1 Then
            mcon.Execute("DELETE FROM temp1")
            BatchwiseRs.Open("select * from temp1", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        End If
        Y = ""
        v = ""
        x = ""
        INTIN = ""
        MFILENAME = ""
        ' Opening-stock selection: MFILENAME gathers the product numbers from column 2 of the
        ' ticked rows. In batch mode, Y gathers their quoted batch numbers from column 4.
        If mOpeningStock = 1 Then
            For i = 1 To ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                    If MFILENAME = "" Then
                        MFILENAME = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    Else
                        MFILENAME = MFILENAME & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    End If
                    If LoopStopper = True Then
                        If Y = "" Then
                            Y = "'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                        Else
                            Y = Y & ",'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                        End If
                    End If
                    ' flagdble is set only when at least one row is ticked. The fallback loop
                    ' below depends on this.
                    flagdble = 1

                    If mStkFree = 1 Then
                        If LoopStopper = True Then
                            ' With a batch column, the typed quantity sits in column 5; otherwise
                            ' it is in column 4. Only rows with a quantity above 0 reach temp1 and
                            ' the v/x lists.
                            If Val(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5)) > 0 Then
                                mStockValue = 1
                                If v = "" Then
                                    v = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                Else
                                    v = v & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                End If
                                If x = "" Then
                                    x = "'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                                Else
                                    x = x & ",'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                                End If
                                ' Saved one row at a time, so the final query can join temp1 back
                                ' on product and batch to pick up each row's own count.
                                BatchwiseRs.AddNew()
                                BatchwiseRs.Fields("dlong").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                BatchwiseRs.Fields("dstring").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)
                                BatchwiseRs.Fields("dlong1").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5)
                                BatchwiseRs.Update()

                            End If
                        Else
                            If Val(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)) > 0 Then
                                If v = "" Then
                                    v = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                Else
                                    v = v & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                End If
                                mStockValue = 1
                                BatchwiseRs.AddNew()
                                BatchwiseRs.Fields("dlong").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                BatchwiseRs.Fields("dlong1").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)
                                BatchwiseRs.Update()

                            End If
                        End If

                    End If
                End If
            Next

            ' When no row was ticked, flagdble compares equal to 0 and this loop treats every
            ' listed row as chosen. It applies the same list building and temp1 writes as the
            ' ticked-row loop.
            If flagdble = 0 Then
                For i = 1 To ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If MFILENAME = "" Then
                        MFILENAME = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    Else
                        MFILENAME = MFILENAME & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    End If
                    If LoopStopper = True Then

                        If Y = "" Then
                            Y = "'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                        Else
                            Y = Y & ",'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                        End If


                    End If

                    If mStkFree = 1 Then
                        If LoopStopper = True Then
                            If Val(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5)) > 0 Then
                                If v = "" Then
                                    v = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                Else
                                    v = v & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                End If
                                If x = "" Then
                                    x = "'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                                Else
                                    x = x & ",'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                                End If
                                BatchwiseRs.AddNew()
                                BatchwiseRs.Fields("dlong").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                BatchwiseRs.Fields("dstring").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)
                                BatchwiseRs.Fields("dlong1").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5)
                                BatchwiseRs.Update()

                                mStockValue = 1
                            End If
                        Else
                            If Val(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)) > 0 Then
                                If v = "" Then
                                    v = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                Else
                                    v = v & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                End If
                                BatchwiseRs.AddNew()
                                BatchwiseRs.Fields("dlong").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                BatchwiseRs.Fields("dlong1").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)
                                BatchwiseRs.Update()
                                mStockValue = 1
                            End If
                        End If

                    End If
                Next

            End If

            ' With manual quantities on, at least one row must carry a positive count; otherwise
            ' the user is told and the routine ends before anything is written to temp333.
            If mStkFree = 1 Then
                If mStockValue = 0 Then
                    MsgBox("Manual Qty not Found !!! Please Enter Manual Qty")
                    ELDETRO.SK_FrmCusparty.Close()
                    Exit Sub
                End If
            End If
            ' In opening-stock mode, a typed value becomes a fixed label count for every stock
            ' row. A blank box leaves the count at 0 and sets FLAG, which later makes each row
            ' take its count from prodstockopening.
            If ELDETRO.SK_FrmCusparty.Text1.Text <> "" Then
                mShortageVSLostDmg = Val(ELDETRO.SK_FrmCusparty.Text1.Text)
            Else
                mShortageVSLostDmg = 0
                FLAG = True
            End If
        Else
            ' Document mode keeps a single serial number. The value is overwritten on each ticked
            ' row, so the last ticked document is the one used.
            For i = 1 To ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                    MFILENAME = Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2), "'", "''")
                End If
            Next
            ' No document was ticked, so the product stage is skipped and the routine ends.
            If MFILENAME = "" Then
                MsgBox("No Record Found ! Please Check The Report ", MsgBoxStyle.Information)
                ELDETRO.SK_FrmCusparty.Close()
                Exit Sub
            End If
        End If
' Re-entry point for repeat printing in document mode. MFILENAME still holds the chosen document,
' so only its product list is shown again.
LoopBarCode1000:
        MGSTTAX = ""
        Dim invno As String = ""
        Dim invdt As String = ""
        ' These prefixes add a batch caption, flag and width into the lists assembled below, but
        ' only in batch mode.
        If LoopStopper = True Then
            MGSTTAX = "BATCH NO,"
            invno = "1,"
            invdt = "2000,"
        End If
        ' Document mode lists the chosen document's detail lines. It uses a join with the batch
        ' column in batch mode, and a product subquery without it. The rack filter, when present,
        ' is spliced in after the sno condition.
        If mOpeningStock = 0 Then
            flagdble = 0
            If mStkFree = 1 Then
                If mSelect = "1" Then
                    If LoopStopper = True Then
                        s = "SELECT product.pno1,pname,batchno,0 as qty,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from purchasedetail LEFT JOIN Product ON purchasedetail.pno1 =product.pno1  where sno='" & MFILENAME & "' " & mSummaryAmount & " order by pname"
                    Else
                        s = "SELECT pno1,pname,0 as qty,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from Product where pno1 in (select pno1 from purchasedetail where sno='" & MFILENAME & "' " & mSummaryAmount & ") order by pname"
                    End If

                Else
                    If LoopStopper = True Then
                        s = "SELECT product.pno1,pname,batchno,0 as qty,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from transferindetail LEFT JOIN Product ON transferindetail.pno1 =product.pno1  where sno='" & MFILENAME & "' " & mSummaryAmount & " order by pname"
                    Else
                        s = "SELECT pno1,pname,0 as qty,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from Product where pno1 in (select pno1 from transferindetail where sno='" & MFILENAME & "' " & mSummaryAmount & ") order by pname"

                    End If
                End If


            Else
                If mSelect = "1" Then
                    If LoopStopper = True Then
                        s = "SELECT product.pno1,pname,batchno,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from purchasedetail LEFT JOIN Product ON purchasedetail.pno1 =product.pno1  where sno='" & MFILENAME & "' " & mSummaryAmount & " order by pname"
                    Else
                        s = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from Product where pno1 in (select pno1 from purchasedetail where sno='" & MFILENAME & "' " & mSummaryAmount & ") order by pname"
                    End If
                Else
                    If LoopStopper = True Then
                        s = "SELECT product.pno1,pname,batchno,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from transferindetail LEFT JOIN Product ON transferindetail.pno1 =product.pno1  where sno='" & MFILENAME & "' " & mSummaryAmount & " order by pname"

                    Else
                        s = "SELECT pno1,pname,groupname,mfg,Str(product.pack1)+' X '+Str(product.pack2) AS Packing,rack from Product where pno1 in (select pno1 from transferindetail where sno='" & MFILENAME & "' " & mSummaryAmount & ") order by pname"

                    End If
                End If

            End If
            ' For example, batch mode with manual quantities produces captions "PNO1,PRODUCT
            ' NAME,BATCH NO, QTY,GROUPNAME,MANUFACTURE,PACKING,RACK". Without batch mode, the
            ' three prefixes are empty and the BATCH column simply drops out.
            If mStkFree = 1 Then
                q = "PNO1,PRODUCT NAME," & MGSTTAX & " QTY,GROUPNAME,MANUFACTURE,PACKING,RACK"
                r = "1,1,1," & invno & "1,1,1"
                s1 = "800,2500, " & invdt & "1000,2000,2000,2000,2000"
            Else
                q = "PNO1,PRODUCT NAME," & MGSTTAX & "GROUPNAME,MANUFACTURE,PACKING,RACK"
                r = "1,1,1," & invno & "1,1"
                s1 = "800,2500, " & invdt & "2000,2000,2000,2000"
            End If
            ELDETRO.SK_FrmCusparty.Close()
            If mStkFree = 1 Then
                If LoopStopper = True Then
                    BtnArrayId(0) = "5"
                Else
                    BtnArrayId(0) = "4"
                End If
                ExptArrayBarCode(0) = "NB"
                ExptArrayCaption(0) = "OI"
                Sk_ModCusparty.Sk_LoadCusparty(s, 0, q, s1, r, 1, mcon, 1, "Enter Product Qty To Print", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", BtnArrayId, ExptArrayTag, ExptArrayBarCode, ExptArrayCaption, "Select The Range", "")

            Else
                Sk_ModCusparty.Sk_LoadCusparty(s, 0, q, s1, r, 1, mcon, 1, "Enter Product Qty To Print", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, "Select The Range", "")
            End If
            ' An empty product list for the document ends the routine.
            If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub
            Y = ""
            v = ""
            x = ""
            INTIN = ""
            ' INTIN gathers the chosen product numbers and Y gathers column 4. Column 4 is the
            ' batch in batch mode and is only used as a batch filter then.
            For i = 1 To ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                    If INTIN = "" Then
                        INTIN = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    Else
                        INTIN = INTIN & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    End If

                    If Y = "" Then
                        Y = "'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                    Else
                        Y = Y & ",'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                    End If

                    flagdble = 1

                    If mStkFree = 1 Then
                        If LoopStopper = True Then

                            If Val(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5)) > 0 Then
                                If v = "" Then
                                    v = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                Else
                                    v = v & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                End If
                                If x = "" Then
                                    x = "'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                                Else
                                    x = x & ",'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                                End If
                                BatchwiseRs.AddNew()
                                BatchwiseRs.Fields("dlong").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                BatchwiseRs.Fields("dstring").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)
                                BatchwiseRs.Fields("dlong1").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5)
                                BatchwiseRs.Update()
                                mStockValue = 1
                            End If
                        Else
                            If Val(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)) > 0 Then
                                If v = "" Then
                                    v = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                Else
                                    v = v & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                End If
                                mStockValue = 1
                                BatchwiseRs.AddNew()
                                BatchwiseRs.Fields("dlong").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                BatchwiseRs.Fields("dlong1").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)
                                BatchwiseRs.Update()
                            End If
                        End If

                    End If
                End If
            Next
            ' Same fallback as in opening-stock mode: when no product was ticked, every listed
            ' product is taken.
            If flagdble = 0 Then
                For i = 1 To ELDETRO.SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If INTIN = "" Then
                        INTIN = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    Else
                        INTIN = INTIN & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                    End If

                    If Y = "" Then
                        Y = "'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                    Else
                        Y = Y & ",'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                    End If

                    If mStkFree = 1 Then
                        If LoopStopper = True Then
                            If Val(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5)) > 0 Then
                                If v = "" Then
                                    v = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                Else
                                    v = v & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                End If
                                If x = "" Then
                                    x = "'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                                Else
                                    x = x & ",'" & Replace(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4), "'", "''") & "'"
                                End If
                                BatchwiseRs.AddNew()
                                BatchwiseRs.Fields("dlong").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                BatchwiseRs.Fields("dstring").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)
                                BatchwiseRs.Fields("dlong1").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 5)
                                BatchwiseRs.Update()
                                mStockValue = 1
                            End If
                        Else
                            If Val(ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)) > 0 Then
                                If v = "" Then
                                    v = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                Else
                                    v = v & "," & ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                End If
                                BatchwiseRs.AddNew()
                                BatchwiseRs.Fields("dlong").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 2)
                                BatchwiseRs.Fields("dlong1").Value = ELDETRO.SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 4)
                                BatchwiseRs.Update()
                                mStockValue = 1
                            End If
                        End If

                    End If
                Next
            End If

            If mStkFree = 1 Then
                If mStockValue = 0 Then
                    MsgBox("Manual Qty not Found !!! Please Enter Manual Qty")
                    ELDETRO.SK_FrmCusparty.Close()
                    Exit Sub
                End If
            End If
            ' Here FLAG has the opposite sense to the opening-stock path. True means a fixed count
            ' was typed and is kept for every row; False means each row's count comes from its
            ' billed plus free quantity.
            If ELDETRO.SK_FrmCusparty.Text1.Text <> "" Then
                mShortageVSLostDmg = Val(ELDETRO.SK_FrmCusparty.Text1.Text)
                FLAG = True
            Else
                mShortageVSLostDmg = 0
                FLAG = False
            End If
            ELDETRO.SK_FrmCusparty.Close()
        End If
        ' Builds the final document query that supplies one row per label source. mSelect "0"
        ' builds nothing here because opening-stock mode prints from s2 instead.
        mBatchFilter = ""
        If mSelect = "1" Then
            If mStkFree = 1 Then
                If LoopStopper = True Then

                    ' With manual quantities, v lists only products given a positive count. If it
                    ' is empty, there is nothing to print.
                    If v = "" Then Exit Sub
                    If LoopStopper = True Then
                        mBatchFilter = " and purchasedetail.batchno in (" & x & ") "
                    End If
                    ' temp1 is joined on both batch and product, so dlong1 carries the count typed
                    ' for that exact batch. The batch filter limits the rows to the batches that
                    ' were given a count.
                    s = "SELECT temp1.dlong1, purchasedetail.qtybilled,purchasedetail.qtyfree,purchasedetail.salerate, purchasedetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg,purchasedetail.instrate, purchasedetail.purchaserate, purchasedetail.traderate, purchasedetail.netrate, purchasedetail.batchno,product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM (((purchase LEFT JOIN purchasedetail ON purchase.sno = purchasedetail.sno) LEFT JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN stock ON (purchasedetail.pno1 = stock.pno1) AND (purchasedetail.batchno = stock.batchno)) LEFT JOIN temp1 ON (stock.batchno = temp1.dstring) AND (stock.pno1 = temp1.dlong) WHERE purchase.sno='" & MFILENAME & "' and purchasedetail.pno1 in (" & BarcodeNumberList(v) & ") " & mBatchFilter & " order by product.pname"
                Else
                    If v = "" Then Exit Sub
                    ' Without batch mode, temp1 is joined on product number only, so every batch
                    ' line of a product gets the same typed count.
                    s = "SELECT temp1.dlong1, purchasedetail.qtybilled,purchasedetail.qtyfree,purchasedetail.salerate, purchasedetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg,purchasedetail.instrate, purchasedetail.purchaserate, purchasedetail.traderate, purchasedetail.netrate, purchasedetail.batchno,product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM (((purchase LEFT JOIN purchasedetail ON purchase.sno = purchasedetail.sno) LEFT JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN stock ON (purchasedetail.pno1 = stock.pno1) AND (purchasedetail.batchno = stock.batchno)) LEFT JOIN temp1 ON stock.pno1 = temp1.dlong WHERE purchase.sno='" & MFILENAME & "' and purchasedetail.pno1 in (" & BarcodeNumberList(v) & ") order by product.pname"
                End If
            Else
                If LoopStopper = True Then
                    mBatchFilter = " and purchasedetail.batchno in (" & Y & ") "
                End If
                ' Without manual quantities, the product list comes from INTIN. The batch filter
                ' uses every ticked batch in Y.
                If INTIN = "" Then Exit Sub
                s = "SELECT purchasedetail.qtybilled,purchasedetail.qtyfree,purchasedetail.salerate, purchasedetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg,purchasedetail.instrate, purchasedetail.purchaserate, purchasedetail.traderate, purchasedetail.netrate, purchasedetail.batchno,product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM ((purchase LEFT JOIN purchasedetail ON purchase.sno = purchasedetail.sno) LEFT JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN stock ON (purchasedetail.batchno = stock.batchno) AND (purchasedetail.pno1 = stock.pno1)  WHERE purchase.sno='" & MFILENAME & "' and purchasedetail.pno1 in (" & BarcodeNumberList(INTIN) & ") " & mBatchFilter & " order by product.pname"
            End If

        ElseIf mSelect = "2" Then
            If mStkFree = 1 Then
                If LoopStopper = True Then
                    If INTIN = "" Then Exit Sub
                    If LoopStopper = True Then
                        mBatchFilter = " and transferindetail.batchno in (" & x & ") "
                    End If
                    s = "SELECT temp1.dlong1, transferindetail.qtybilled,transferindetail.qtyfree,transferindetail.salerate, transferindetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg,transferindetail.instrate, transferindetail.purchaserate, transferindetail.traderate, transferindetail.netrate, transferindetail.batchno,product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM (((transferin LEFT JOIN transferindetail ON transferin.sno = transferindetail.sno) LEFT JOIN product ON transferindetail.pno1 = product.pno1) LEFT JOIN stock ON (transferindetail.pno1 = stock.pno1) AND (transferindetail.batchno = stock.batchno)) LEFT JOIN temp1 ON (stock.batchno = temp1.dstring) AND (stock.pno1 = temp1.dlong) WHERE transferin.sno='" & MFILENAME & "' and transferindetail.pno1 in (" & BarcodeNumberList(INTIN) & ") " & mBatchFilter & " order by product.pname"
                Else
                    If INTIN = "" Then Exit Sub
                    s = "SELECT temp1.dlong1, transferindetail.qtybilled,transferindetail.qtyfree,transferindetail.salerate, transferindetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg,transferindetail.instrate, transferindetail.purchaserate, transferindetail.traderate, transferindetail.netrate, transferindetail.batchno,product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM (((transferin LEFT JOIN transferindetail ON transferin.sno = transferindetail.sno) LEFT JOIN product ON transferindetail.pno1 = product.pno1) LEFT JOIN stock ON (transferindetail.pno1 = stock.pno1) AND (transferindetail.batchno = stock.batchno)) LEFT JOIN temp1 ON stock.pno1 = temp1.dlong WHERE transferin.sno='" & MFILENAME & "' and transferindetail.pno1 in (" & BarcodeNumberList(INTIN) & ") order by product.pname"
                End If

            Else
                If INTIN = "" Then Exit Sub
                If LoopStopper = True Then
                    mBatchFilter = " and transferindetail.batchno in (" & Y & ") "
                End If
                s = "SELECT transferindetail.qtybilled,transferindetail.qtyfree,transferindetail.salerate, transferindetail.mrp, product.pno, product.pno1, product.pname,product.groupname, product.mfg,transferindetail.instrate, transferindetail.purchaserate, transferindetail.traderate, transferindetail.netrate, transferindetail.batchno,product.pack1, product.pack2,stock.mfgdate, stock.expdate FROM ((transferin LEFT JOIN transferindetail ON transferin.sno = transferindetail.sno) LEFT JOIN product ON transferindetail.pno1 = product.pno1) LEFT JOIN stock ON (transferindetail.batchno = stock.batchno) AND (transferindetail.pno1 = stock.pno1) WHERE transferin.sno='" & MFILENAME & "' and transferindetail.pno1 in (" & BarcodeNumberList(INTIN) & ") " & mBatchFilter & " order by product.pname"
            End If

        End If
        Dim rscal10 As New ADODB.Recordset
        ' Opening a recordset on a DELETE statement runs it, which empties temp333. The variable
        ' is then replaced by an editable recordset on the emptied table, ready for AddNew.
        rscal10.Open("delete * from temp333", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        rscal10 = New ADODB.Recordset
        rscal10.Open("select * from temp333", mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
        Dim RSTERM As ADODB.Recordset = Nothing
        RSTERM = New ADODB.Recordset
        ' RSTERM feeds the document branch at the end. The opening-stock branch with manual
        ' quantities reopens it on s2, and the other opening-stock branch reads RSTERMD.
        RSTERM.Open(s, mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim RSTERMD As New ADODB.Recordset
        ' s2 lists the stock rows of the chosen products, in entdate order. For example, MFILENAME
        ' "12, 7" and Y "'B1'" give stock.batchno in ('B1') and stock.pno1 in (12,7).
        If LoopStopper = True Then
            s2 = "SELECT stock.*, product.pno, product.groupname, product.pack1, product.pack2, product.pname, product.mfg,product.Weight, product.Rack  FROM product LEFT JOIN stock ON product.pno1 = stock.pno1 where stock.batchno in (" & Y & ") and stock.pno1 in (" & BarcodeNumberList(MFILENAME) & ") order by entdate"
        Else
            s2 = "SELECT stock.*, product.pno, product.groupname, product.pack1, product.pack2, product.pname, product.mfg,product.Weight, product.Rack  FROM product LEFT JOIN stock ON product.pno1 = stock.pno1 where stock.pno1 in (" & BarcodeNumberList(MFILENAME) & ") order by entdate"
        End If

        ' With manual quantities in opening-stock mode, s2 is narrowed to the products and batches
        ' that got a positive count. It also joins temp1 so each row carries its own count in
        ' dlong1.
        If mOpeningStock = 1 And mStkFree = 1 Then
            If LoopStopper = True Then
                s2 = "SELECT stock.*, product.pno, product.groupname, product.pack1, product.pack2, product.pname, product.mfg,product.Weight, product.Rack  ,temp1.dlong1 FROM (product LEFT JOIN stock ON product.pno1 = stock.pno1) LEFT JOIN temp1 ON (stock.batchno = temp1.dstring) AND (stock.pno1 = temp1.dlong) where stock.batchno in (" & x & ") and stock.pno1 in (" & BarcodeNumberList(v) & ") order by entdate"
            Else
                s2 = "SELECT stock.*, product.pno, product.groupname, product.pack1, product.pack2, product.pname, product.mfg,product.Weight, product.Rack  ,temp1.dlong1 FROM (product LEFT JOIN stock ON product.pno1 = stock.pno1) LEFT JOIN temp1 ON stock.pno1 = temp1.dlong where stock.pno1 in (" & BarcodeNumberList(v) & ") order by entdate"

            End If
            If RSTERM.State = 1 Then RSTERM.Close()
            RSTERM.Open(s2, mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            While Not RSTERM.EOF
                ' The count typed for this product (and batch, in batch mode) decides how many
                ' identical label rows follow.
                mShortageVSLostDmg = RSTERM.Fields("dlong1").Value
                For J = 1 To mShortageVSLostDmg
                    rscal10.AddNew()
                    rscal10.Fields("dinteger").Value = RSTERM.Fields("pno1").Value
                    rscal10.Fields("pno").Value = RSTERM.Fields("pno").Value
                    ' Each barcode text is wrapped in asterisks. For example, pno 1234, batch B7
                    ' and MRP 45 give *1234*, *B7 1234* and *45 1234*.
                    rscal10.Fields("barcodepno").Value = "*" & RSTERM.Fields("pno").Value & "*"
                    rscal10.Fields("TradeRate").Value = RSTERM.Fields("traderate").Value
                    rscal10.Fields("NetRate").Value = RSTERM.Fields("netrate").Value
                    rscal10.Fields("PurchaseRate").Value = RSTERM.Fields("purchaserate").Value
                    rscal10.Fields("ddouble").Value = RSTERM.Fields("salerate").Value
                    rscal10.Fields("ddouble1").Value = RSTERM.Fields("mrp").Value
                    ' Null manufacture or expiry dates are skipped, so those temp333 columns are
                    ' left unset rather than given a Null.
                    If IsDBNull(RSTERM.Fields("mfgdate").Value) = False Then
                        rscal10.Fields("ddate1").Value = RSTERM.Fields("mfgdate").Value
                    End If
                    If IsDBNull(RSTERM.Fields("expdate").Value) = False Then
                        rscal10.Fields("ddate2").Value = RSTERM.Fields("expdate").Value
                    End If
                    rscal10.Fields("dstring").Value = RSTERM.Fields("pname").Value
                    rscal10.Fields("dstring1").Value = RSTERM.Fields("groupname").Value
                    rscal10.Fields("mfg").Value = RSTERM.Fields("mfg").Value
                    rscal10.Fields("packing").Value = RSTERM.Fields("pack1").Value & " X " & RSTERM.Fields("pack2").Value
                    rscal10.Fields("batchno").Value = RSTERM.Fields("batchno").Value
                    rscal10.Fields("instrate").Value = RSTERM.Fields("instrate").Value
                    rscal10.Fields("Barcodewithbatch").Value = "*" & RSTERM.Fields("batchno").Value & " " & RSTERM.Fields("pno").Value & "*"
                    rscal10.Fields("Barcodewithmrp").Value = "*" & RSTERM.Fields("mrp").Value & " " & RSTERM.Fields("pno").Value & "*"

                    ' Writes only the row just added, so each label row is saved before the next
                    ' AddNew.
                    rscal10.UpdateBatch(AffectEnum.adAffectCurrent)
                Next
                RSTERM.MoveNext()
            End While
        ElseIf mOpeningStock = 1 Then
            ' Opening-stock mode without manual quantities reads the stock rows through RSTERMD.
            If RSTERMD.State = 1 Then RSTERMD.Close()
            RSTERMD.Open(s2, mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            While Not RSTERMD.EOF
                ' Runs for every row when the count box was blank (FLAG True). In that case each
                ' stock row prints as many labels as its summed opening quantity plus free
                ' quantity, taken per batch in batch mode.
                If mShortageVSLostDmg = 0 Or FLAG = True Then
                    If LoopStopper = True Then
                        ' The batch number has & "" appended so a Null becomes an empty string.
                        ' Its quotes are doubled before it goes into the literal.
                        s = "SELECT SUM (prodstockopening.quantity+ prodstockopening.quantityfree) AS qtybilled, prodstockopening.pno1 From prodstockopening LEFT JOIN product on prodstockopening.pno1=product.pno1 WHERE prodstockopening.pno1 = " & RSTERMD.Fields("pno1").Value & " and prodstockopening.batchno = '" & Replace(RSTERMD.Fields("batchno").Value & "", "'", "''") & "' GROUP BY prodstockopening.pno1 ORDER BY prodstockopening.pno1"
                    Else
                        s = "SELECT SUM (prodstockopening.quantity+ prodstockopening.quantityfree) AS qtybilled, prodstockopening.pno1 From prodstockopening LEFT JOIN product on prodstockopening.pno1=product.pno1 WHERE prodstockopening.pno1 = " & RSTERMD.Fields("pno1").Value & " GROUP BY prodstockopening.pno1 ORDER BY prodstockopening.pno1"
                    End If

                    Dim rsopen As ADODB.Recordset = Nothing
                    rsopen = New ADODB.Recordset
                    rsopen.Open(s, mcon, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                    ' A product with no opening-stock rows gets a count of 0, so no labels are
                    ' written for it.
                    If rsopen.RecordCount > 0 Then mShortageVSLostDmg = rsopen.Fields("qtybilled").Value Else mShortageVSLostDmg = 0
                End If

                For J = 1 To mShortageVSLostDmg
                    rscal10.AddNew()
                    rscal10.Fields("dinteger").Value = RSTERMD.Fields("pno1").Value
                    rscal10.Fields("pno").Value = RSTERMD.Fields("pno").Value
                    rscal10.Fields("barcodepno").Value = "*" & RSTERMD.Fields("pno").Value & "*"
                    rscal10.Fields("TradeRate").Value = RSTERMD.Fields("traderate").Value
                    rscal10.Fields("NetRate").Value = RSTERMD.Fields("netrate").Value
                    rscal10.Fields("PurchaseRate").Value = RSTERMD.Fields("purchaserate").Value
                    rscal10.Fields("ddouble").Value = RSTERMD.Fields("salerate").Value
                    rscal10.Fields("ddouble1").Value = RSTERMD.Fields("mrp").Value
                    ' MRP and batch are captured once per label so both barcode texts are built
                    ' from the same values written to the row.
                    mrpFld = RSTERMD.Fields("mrp").Value
                    If IsDBNull(RSTERMD.Fields("mfgdate").Value) = False Then
                        rscal10.Fields("ddate1").Value = RSTERMD.Fields("mfgdate").Value
                    End If
                    If IsDBNull(RSTERMD.Fields("expdate").Value) = False Then
                        rscal10.Fields("ddate2").Value = RSTERMD.Fields("expdate").Value
                    End If
                    rscal10.Fields("dstring").Value = RSTERMD.Fields("pname").Value
                    rscal10.Fields("dstring1").Value = RSTERMD.Fields("groupname").Value
                    rscal10.Fields("mfg").Value = RSTERMD.Fields("mfg").Value
                    rscal10.Fields("packing").Value = RSTERMD.Fields("pack1").Value & " X " & RSTERMD.Fields("pack2").Value
                    rscal10.Fields("batchno").Value = RSTERMD.Fields("batchno").Value
                    strBarcodeBatchno = RSTERMD.Fields("batchno").Value
                    rscal10.Fields("instrate").Value = RSTERMD.Fields("instrate").Value
                    rscal10.Fields("Barcodewithbatch").Value = "*" & strBarcodeBatchno & " " & RSTERMD.Fields("pno").Value & "*"
                    rscal10.Fields("Barcodewithmrp").Value = "*" & mrpFld & " " & RSTERMD.Fields("pno").Value & "*"

                    rscal10.UpdateBatch(AffectEnum.adAffectCurrent)
                Next
                RSTERMD.MoveNext()
            End While

        Else

            ' Document mode writes the label rows from the final document query, one pass per
            ' detail line.
            While Not RSTERM.EOF
                If mStkFree = 1 Then
                    ' With manual quantities, the count is the temp1 value joined onto this line.
                    mShortageVSLostDmg = RSTERM.Fields("dlong1").Value
                Else
                    ' Without a typed count, the count is billed plus free quantity. For example,
                    ' 10 billed and 2 free give 12 labels for that line.
                    If FLAG = False Then
                        mShortageVSLostDmg = RSTERM.Fields("qtybilled").Value + RSTERM.Fields("qtyfree").Value
                    End If
                End If

                For J = 1 To mShortageVSLostDmg
                    rscal10.AddNew()
                    rscal10.Fields("dinteger").Value = RSTERM.Fields("pno1").Value
                    rscal10.Fields("pno").Value = RSTERM.Fields("pno").Value
                    rscal10.Fields("barcodepno").Value = "*" & RSTERM.Fields("pno").Value & "*"
                    rscal10.Fields("TradeRate").Value = RSTERM.Fields("traderate").Value
                    rscal10.Fields("NetRate").Value = RSTERM.Fields("netrate").Value
                    rscal10.Fields("PurchaseRate").Value = RSTERM.Fields("purchaserate").Value
                    rscal10.Fields("ddouble").Value = RSTERM.Fields("salerate").Value
                    rscal10.Fields("ddouble1").Value = RSTERM.Fields("mrp").Value

                    If IsDBNull(RSTERM.Fields("mfgdate").Value) = False Then
                        rscal10.Fields("ddate1").Value = RSTERM.Fields("mfgdate").Value
                    End If
                    If IsDBNull(RSTERM.Fields("expdate").Value) = False Then
                        rscal10.Fields("ddate2").Value = RSTERM.Fields("expdate").Value
                    End If
                    rscal10.Fields("dstring").Value = RSTERM.Fields("pname").Value
                    rscal10.Fields("dstring1").Value = RSTERM.Fields("groupname").Value
                    rscal10.Fields("mfg").Value = RSTERM.Fields("mfg").Value
                    rscal10.Fields("packing").Value = RSTERM.Fields("pack1").Value & " X " & RSTERM.Fields("pack2").Value
                    rscal10.Fields("batchno").Value = RSTERM.Fields("batchno").Value
                    rscal10.Fields("instrate").Value = RSTERM.Fields("instrate").Value
                    rscal10.Fields("Barcodewithbatch").Value = "*" & RSTERM.Fields("batchno").Value & " " & RSTERM.Fields("pno").Value & "*"
                    rscal10.Fields("Barcodewithmrp").Value = "*" & RSTERM.Fields("mrp").Value & " " & RSTERM.Fields("pno").Value & "*"
                    rscal10.UpdateBatch(AffectEnum.adAffectCurrent)
                Next
                RSTERM.MoveNext()
            End While
        End If
        If LoopStopper1 = True Then
            ' The print dialog is preset to its barcode option. BarCodeName is read once the
            ' dialog closes, and an empty name falls back to BarCodePrint.rpt. When the dialog is
            ' skipped, BarCodeName is passed on as it stands.
            PrintDialog.Frame8.Visible = True
            PrintDialog.Tag = "REPORT"
            PrintDialog.Option14.Tag = "BARCODE"
            PrintDialog.Combo1.Text = "BARCODE"
            PrintDialog.ShowDialog()

            If BarCodeName = "" Or Len(BarCodeName) = 0 Then
                BarCodeName = "BarCodePrint.rpt"
            End If
        End If
        ' The print program is expected in the application's startup folder.
        Dim P_ExeFilename As String = System.Windows.Forms.Application.StartupPath & "\pmsprtwn.exe"
        Dim P_Arguments As String = String.Empty
        ' The first fields are separated by "@" and the rest by "|PMS|". The receiving program
        ' depends on this field order, so fields must not be reordered or dropped.
        P_Arguments = " BARC_PREVIEW@" & P_RptName & "@" & BarCodeName & "@|PMS|" & P_ReportFolderName & "|PMS|" & P_BinFolderName & "|PMS|" & mConnTemp & "|PMS|" & mCrpPass & "|PMS|" & mPrtType & "|PMS|" & mRptBB & "|PMS|" & mRptDot & "|PMS|" & "PMS1" & "|PMS|" & Pms.LoginOperator & "|PMS|" & Pms.ADOStrcnn & "|PMS||PMS|" & JK_ModTest.jkPrinterSetting.PrinterName
        ' Start the child process.
        System.Threading.Thread.Sleep(1000)
        ' The True argument makes Shell wait for the launched program to exit. A repeat pass
        ' therefore cannot clear and refill temp333 until that process has finished.
        Call Shell(P_ExeFilename & P_Arguments, AppWinStyle.MaximizedFocus, True)
        ' Cleared so the next pass, or the next call, does not reuse this report name unless the
        ' dialog sets it again.
        BarCodeName = ""

        ' Repeat printing jumps back to the product picker: Loop1 in opening-stock mode, or
        ' LoopBarCode1000 for the same document. It keeps looping until a picker comes back empty
        ' or one of the exit checks ends the routine.
        If mByMRP = 1 Then
            If mOpeningStock = 1 Then GoTo Loop1
            GoTo LoopBarCode1000
        End If

        ELDETRO.SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Converts each comma-separated entry to a number with Val, then writes it back with the
    ''' invariant culture so a decimal stays in "." form. For example, " 12,7x,,abc" becomes
    ''' "12,7,,0", and an empty input returns an empty string.
    ''' </summary>
    Private Function BarcodeNumberList(ByVal list As Object) As String
        Dim parts As String() = Split(CStr(list), ",")
        For k As Integer = 0 To parts.Length - 1
            If Trim(parts(k)) <> "" Then parts(k) = Val(parts(k)).ToString(System.Globalization.CultureInfo.InvariantCulture)
        Next
        Return Join(parts, ",")
    End Function
End Module
