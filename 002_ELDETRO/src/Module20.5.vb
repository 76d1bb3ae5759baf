' Product-master support routines that run against a DAO database. FindTaxPlan and FindBatch check
' whether a tax plan or a batch number is still referenced by product or transaction tables.
' ProductLoad prepares the product form and ProductNo assigns its next product number. ProductLoad
' reads the cached parameter2 table, loading it on first use. When FsTmCallPrmtr is 0 it also
' configures captions, visibility and the size grid from that table, then sets the form mode from
' pms.Menu4, calling ProductNo in entry mode (501). Both lookups build SQL by concatenation after
' doubling single quotes, and every routine runs under On Error Resume Next.
Imports System.Threading
Imports Microsoft.Office.Interop.Access
Imports PmsRmAppNet4V2
Partial Module Module20
    ''' <summary>
    ''' Returns a label naming the first place that still uses the tax plan ttype, or Nothing when
    ''' none does. With xxx = 1 the product master's purchase and sale tax columns are tested first.
    ''' The transaction detail tables follow in a fixed order, and the first hit decides the label.
    ''' For example, a plan found in both saledetail and purchasedetail reports "Sale Invoice".
    ''' </summary>
    Public Function FindTaxPlan(ByVal ttype As String, ByVal xxx As Integer) As String
        On Error Resume Next

        Dim tpc, tpj, TaxPercent, StrTaxper As String
        Dim PrSALES, pcadd, pcd, rd, pch1, tt1, upch1, d1, sdetd, bd, s, rw As String
        Dim rst As DAO.Recordset
        TaxPercent = ""
        ' Doubling apostrophes keeps a value such as O'Neil from ending the SQL string literal
        ' early; every query below uses this escaped copy.
        StrTaxper = Replace(ttype, "'", "''")
        If xxx = 1 Then
            pcadd = "select purchasetax from product where purchasetax = '" & StrTaxper & "'"
            tpj = pcadd
            rst = pms.Db.OpenRecordset(tpj)
            ' A freshly opened DAO recordset reports a RecordCount of at least 1 whenever it has
            ' any rows, so "> 0" works as an existence test without moving to the last record.
            If rst.RecordCount > 0 Then
                TaxPercent = "Product Master"
                Return TaxPercent
            End If
            ' Releases the first recordset reference before the sale-tax query reuses the
            ' variable.
            rst = Nothing
            tpc = "select saletax from product where saletax = '" & StrTaxper & "'"
            tpj = tpc
            rst = pms.Db.OpenRecordset(tpj)
            If rst.RecordCount > 0 Then
                TaxPercent = "Product Master"
                Return TaxPercent
            End If
        End If

        ' From here on the checks run whatever xxx is, so callers that skip the product master
        ' still get the transaction-table checks.
        PrSALES = "select taxper from saledetail where taxper ='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(PrSALES)
        If rst.RecordCount > 0 Then
            Return "Sale Invoice"
        End If
        pcd = "select taxper from packdetail where taxper ='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(pcd)
        If rst.RecordCount > 0 Then
            Return "Packing Challan"
        End If
        rd = "select taxper from transferoutdetail where taxper ='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(rd)
        If rst.RecordCount > 0 Then
            Return "Transfer Out Detail"
        End If
        pch1 = "select taxper from replaceoutdetail where taxper ='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(pch1)
        If rst.RecordCount > 0 Then
            Return "Replace Out Detail"
        End If
        tt1 = "select taxper from sampledetail where taxper ='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(tt1)
        If rst.RecordCount > 0 Then
            Return "Sample Detail"
        End If
        ' The debit, replace-in and credit detail tables are matched on their taxtype column; the
        ' other detail tables are matched on taxper.
        upch1 = "select taxtype from debitdetail where taxtype ='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(upch1)
        If rst.RecordCount > 0 Then
            Return "Debit Detail"

        End If
        d1 = "select taxper from purchasedetail where taxper='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(d1)
        If rst.RecordCount > 0 Then
            Return "Purchase Detail"
        End If
        sdetd = "select taxper from transferindetail where taxper ='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(sdetd)
        If rst.RecordCount > 0 Then
            Return "Transfer In Detail"
        End If

        bd = "select taxtype from replaceindetail where taxtype='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(bd)
        If rst.RecordCount > 0 Then
            Return "Replace In Detail"
        End If

        s = "select taxtype from creditdetail where taxtype='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(s)
        If rst.RecordCount > 0 Then
            Return "Credit Detail"
        End If

        rw = "select taxper from challandetail where taxper='" & StrTaxper & "'"
        rst = pms.Db.OpenRecordset(rw)
        If rst.RecordCount > 0 Then
            Return "Purchase Challan Detail"
        End If

        tpc = Nothing
        pcadd = Nothing
        StrTaxper = Nothing
        TaxPercent = Nothing
        rst = Nothing
        tpj = Nothing
        PrSALES = Nothing
        pcd = Nothing
        rd = Nothing
        pch1 = Nothing
        tt1 = Nothing
        upch1 = Nothing
        d1 = Nothing
        sdetd = Nothing
        bd = Nothing
        s = Nothing
        rw = Nothing

        ' FindTaxPlan is the implicit return variable and is never assigned above, so reaching
        ' this point returns Nothing, meaning the plan is unused.
        Return FindTaxPlan
    End Function
    ''' <summary>
    ''' Fills the form's serial-number label through the pmsessgballProduct helper, then copies that
    ''' value into Text7. The helper is initialised with the session's connection strings, operator
    ''' and login date and time. It is then asked for a product-table number keyed by the pno1 and
    ''' Edate columns, using the date in Text60 and the text in Txtpno1.
    ''' </summary>
    Public Sub ProductNo(ByRef rKfrm As Form4)
        On Error Resume Next
        ' Selects the product1 index on the shared product table before numbering starts.
        pms.Mytable8.Index = "product1"
        pmsessgballProduct.Main(pms.ADOStrcnn, pms.ADOStrcnn3, pms.LoginOperator, asLoginDate, asLoginTime, RunFromNode, pms.NOMISSINGINVONCLIENT)
        pmsessgballProduct.JK_NewMultiSeriesNo_All(rKfrm.lblSno, "", rKfrm.Text60.Text, rKfrm.Txtpno1.Text, "product", "pno1", "Edate", False, 0, rKfrm.Handle.ToInt32.ToString, 0)
        ' Lets pending UI messages run so that lblSno shows the value written by the helper before
        ' it is read back on the next line.
        Application.DoEvents()
        rKfrm.Text7.Text = rKfrm.lblSno.Text
    End Sub

    ''' <summary>
    ''' Resets and opens the product form. FsTmCallPrmtr = 0 means a full first-time setup that also
    ''' shows the form. Any other value skips straight to the date, mode and grid steps, so a form
    ''' that is already configured can be reloaded without repeating the parameter work.
    ''' </summary>
    Public Sub ProductLoad(ByVal rKfrm As Form4, Optional ByVal FsTmCallPrmtr As Integer = 0)
        On Error Resume Next
        Dim mToRow As Integer
        Dim mToCol As Integer
        Dim rsSize As DAO.Recordset
        Dim HideExpiryVal As Object

        ' The parameter2 cache is shared module state; it is reloaded when it is missing or has no
        ' rows, so an empty table is read again on each call.
        If pms_tbl_Parameter2Table Is Nothing Then
            pms_tbl_Parameter2Table = pmsReturnDataTable("select * from parameter2")
        Else
            If pms_tbl_Parameter2Table.Rows.Count = 0 Then
                pms_tbl_Parameter2Table = pmsReturnDataTable("select * from parameter2")
            End If
        End If

        ProductClear(rKfrm)
        rKfrm.txtCode.Text = ""
        rKfrm.DataGridView1.ClearSelection()

        If FsTmCallPrmtr = 0 Then
            pms.asCheckGlobalVariableSetting()
            If pms.BatchWiseTaxPlan = False Then
                rKfrm.LblSaleTax.Visible = False
                rKfrm.LblToutTax.Visible = False
                rKfrm.CmbSaLeTax.Visible = False
                rKfrm.CmbToutTax.Visible = False
                ' Grid columns 10 and 11 pair with the sale and transfer-out tax combos and are
                ' shown or hidden together with them.
                rKfrm.DataGridView1.Columns(10).Visible = False
                rKfrm.DataGridView1.Columns(11).Visible = False
            Else
                rKfrm.LblSaleTax.Visible = True
                rKfrm.LblToutTax.Visible = True
                rKfrm.CmbSaLeTax.Visible = True
                rKfrm.CmbToutTax.Visible = True
                rKfrm.DataGridView1.Columns(10).Visible = True
                rKfrm.DataGridView1.Columns(11).Visible = True
            End If
            Dim LooSeprdVal As Integer = 0
            ' Only the first parameter row that matches is used, and a missing row leaves the
            ' value at 0, which hides the loose-product checkbox.
            Dim tpRowLooseprd() As DataRow = pms_tbl_Parameter2Table.Select("FieldName1='LOOSEPRODUCT'")
            If tpRowLooseprd.Length > 0 Then
                LooSeprdVal = tpRowLooseprd(0).Item("Fieldvalue1")
            End If
            If LooSeprdVal = 1 Then
                rKfrm.ChkLoose.Visible = True
            Else
                rKfrm.ChkLoose.Visible = False
            End If

            Dim customVal1 As Integer = 0
            Dim customVal2 As String = String.Empty
            ' A SALERATE row with Fieldvalue1 = 1 replaces the sale-rate caption with the text in
            ' FiledValue2; any other value keeps the designer caption. The trade-rate and
            ' instrument-rate blocks below follow the same pattern.
            Dim tpRowCustom1() As DataRow = pms_tbl_Parameter2Table.Select("FieldName1='SALERATE' And FiledUsedName='PRODUCT'")
            If tpRowCustom1.Length > 0 Then
                customVal1 = tpRowCustom1(0).Item("Fieldvalue1")
                customVal2 = tpRowCustom1(0).Item("FiledValue2")
                If customVal1 = 1 Then
                    rKfrm.Label28.Text = customVal2
                Else
                    rKfrm.Label28.Text = rKfrm.Label28.Text
                End If
            End If

            Dim customVal3 As Integer = 0
            Dim customVal4 As String = String.Empty
            Dim tpRowCustom2() As DataRow = pms_tbl_Parameter2Table.Select("FieldName1='TRADERATE' And FiledUsedName='PRODUCT'")
            If tpRowCustom2.Length > 0 Then
                customVal3 = tpRowCustom2(0).Item("Fieldvalue1")
                customVal4 = tpRowCustom2(0).Item("FiledValue2")
                If customVal3 = 1 Then
                    rKfrm.Label35.Text = customVal4
                Else
                    rKfrm.Label35.Text = rKfrm.Label35.Text
                End If
            End If

            Dim customVal5 As Integer = 0
            Dim tpRowCustom3() As DataRow = pms_tbl_Parameter2Table.Select("FieldName1='INSTRATE' And FiledUsedName='PRODUCT'")
            If tpRowCustom3.Length > 0 Then
                customVal5 = tpRowCustom3(0).Item("Fieldvalue1")
                Dim customVal6 As String = tpRowCustom3(0).Item("FiledValue2")
                If customVal5 = 1 Then
                    rKfrm.Label33.Text = customVal6
                Else
                    rKfrm.Label33.Text = rKfrm.Label33.Text
                End If
            End If


            ' The product detail frame is shown only when a SHOWPRODUCTDETAIL row has FieldValue1
            ' = 1; a missing row hides it.
            Dim tpRowPaneVisible() As DataRow = pms_tbl_Parameter2Table.Select("FieldName1='SHOWPRODUCTDETAIL' And FieldValue1=1")
            If tpRowPaneVisible.Length > 0 Then
                rKfrm.Frame9.Visible = True
            Else
                rKfrm.Frame9.Visible = False
            End If
            rKfrm.Label20.Text = batchName()
            Dim cases As String = String.Empty
            Dim unitsize As String = String.Empty
            Dim caseofuniy As String = String.Empty
            ' Each of these three caption parameters can be DBNull; a null or empty value blanks
            ' the matching label.
            cases = IIf(IsDBNull(GetParameterDataTable("prodcasesname")) = True, "", GetParameterDataTable("prodcasesname"))
            If cases.Length = 0 Then
                rKfrm.Label38.Text = ""
            Else
                rKfrm.Label38.Text = cases
            End If

            unitsize = IIf(IsDBNull(GetParameterDataTable("produnitsizename")) = True, "", GetParameterDataTable("produnitsizename"))
            If unitsize.Length = 0 Then
                rKfrm.Label66.Text = ""
            Else
                rKfrm.Label66.Text = unitsize
            End If
            caseofuniy = IIf(IsDBNull(GetParameterDataTable("proddpackname")) = True, "", KbModCommonForAll.GetParameterDataTable("proddpackname"))
            If caseofuniy.Length = 0 Then
                rKfrm.Label43.Text = ""
            Else
                rKfrm.Label43.Text = caseofuniy
            End If
            HideExpiryVal = HideExpiry(rKfrm.Label34, rKfrm.Text27, rKfrm.DataGridView1.Columns(1))

            asSetLanguageToObject(rKfrm.Text31)

            ' A null productprintname hides the print-name controls. A False value leaves their
            ' visibility as it already was, and only True shows them.
            If IsDBNull(KbModCommonForAll.GetParameterDataTable("productprintname")) = False Then
                If KbModCommonForAll.GetParameterDataTable("productprintname") = True Then
                    rKfrm.Label39.Visible = True
                    rKfrm.Text33.Visible = True
                    rKfrm.Command32.Visible = True

                    asSetLanguageToObject(rKfrm.Text33)

                End If
            Else
                rKfrm.Label39.Visible = False
                rKfrm.Text33.Visible = False
                rKfrm.Command32.Visible = False
            End If

            '----FOR NO STOP AND ENTER COMBO ITTERATION--------

            Dim NoStopCurTinToutTaxProdVal As Integer = 0
            Dim tpRowNoStopCurTinToutTaxProd() As DataRow = pms_tbl_Parameter2Table.Select("FieldName1='NoStopCurTinToutTaxProd'")
            If tpRowNoStopCurTinToutTaxProd.Length > 0 Then
                NoStopCurTinToutTaxProdVal = tpRowNoStopCurTinToutTaxProd(0).Item("Fieldvalue1")
            End If
            ' With the parameter at 1, the three tax combos and their buttons are taken out of the
            ' tab order so that Enter and Tab skip them. Any other value gives tab stops back to
            ' the combos only and leaves the buttons as they are.
            If NoStopCurTinToutTaxProdVal = 1 Then
                rKfrm.Combo14.TabStop = False
                rKfrm.Command13.TabStop = False
                rKfrm.Combo11.TabStop = False
                rKfrm.Command14.TabStop = False
                rKfrm.Combo16.TabStop = False
                rKfrm.Command12.TabStop = False

            Else
                rKfrm.Combo14.TabStop = True
                rKfrm.Combo11.TabStop = True
                rKfrm.Combo16.TabStop = True
            End If

            '############################# WEIGHT CAPTION CHECKING STARTS HERE ####################################################
            Dim ProductWtCaptionVal As Integer = 0
            Dim tpRowProductWtCaption() As DataRow = pms_tbl_Parameter2Table.Select("FieldName1='ProductWtCaption'")
            If tpRowProductWtCaption.Length > 0 Then
                ProductWtCaptionVal = tpRowProductWtCaption(0).Item("Fieldvalue1")
            End If
            ' The custom weight caption is used only when the parameter is 1 and
            ' rKcNoProductWtCapStr returns non-blank text; otherwise the label falls back to
            ' "Weight".
            If ProductWtCaptionVal = 1 Then
                If rKcNoProductWtCapStr.Trim <> "" Then
                    rKfrm.Label48.Text = rKcNoProductWtCapStr()
                Else
                    rKfrm.Label48.Text = "Weight"
                End If
            Else
                rKfrm.Label48.Text = "Weight"
            End If

            '############################# WEIGHT CAPTION CHECKING ENDS HERE ######################################################

            If KbModCommonForAll.GetParameterDataTable("showkot") = True Then
                rKfrm.Label85.Visible = True
                rKfrm.Text41.Visible = True
            Else
                rKfrm.Label85.Visible = False
                rKfrm.Text41.Visible = False
            End If

            If IsDBNull(KbModCommonForAll.GetParameterDataTable("godown")) = False Then
                ' A False godown setting also hides grid column 14. A True setting shows the
                ' label, text box and button but leaves column 14 as it is.
                If KbModCommonForAll.GetParameterDataTable("godown") = False Then
                    rKfrm.Label67.Visible = False
                    rKfrm.txtGodown.Visible = False
                    rKfrm.DataGridView1.Columns(14).Visible = False
                    rKfrm.Command16.Visible = False
                ElseIf KbModCommonForAll.GetParameterDataTable("godown") = True Then
                    rKfrm.Label67.Visible = True
                    rKfrm.txtGodown.Visible = True
                    rKfrm.Command16.Visible = True
                End If
            Else
                rKfrm.Label67.Visible = False
                rKfrm.txtGodown.Visible = False
                rKfrm.DataGridView1.Columns(14).Visible = False
                rKfrm.Command16.Visible = False
            End If
            ' Builds the size grid with 3 rows and one column per size, plus column 0. Size names
            ' are written across row 0 starting at column 1; for example, 4 sizes give 5 columns,
            ' filled in columns 1 to 4.
            rsSize = pms.Db.OpenRecordset("select size from SizeMaster")
            Dim rsSizeRowCount As Integer = rsSize.RecordCount
            If rsSizeRowCount > 0 Then
                With rsSize
                    If .RecordCount > 0 Then
                        ' DAO reports the full RecordCount only after moving to the last record,
                        ' so MoveLast comes before the count sizes the grid, and MoveFirst rewinds
                        ' it before filling.
                        .MoveLast()
                    End If
                    mToCol = .RecordCount
                    mToRow = 3
                    rKfrm.DGrid.Rows = mToRow
                    rKfrm.DGrid.Cols = mToCol + 1
                    .MoveFirst()
                    mToRow = 0
                    mToCol = 1
                    Do Until .EOF
                        rKfrm.DGrid.TextMatrix(mToRow, mToCol) = .Fields("size").Value
                        mToCol = mToCol + 1
                        .MoveNext()
                    Loop
                End With
            End If
            rsSizeRowCount = Nothing
            cases = Nothing
            unitsize = Nothing
            caseofuniy = Nothing
        End If
        ' Runs on every call, so Text29 always shows the current date in dd/MM/yyyy form.
        rKfrm.Text29.Text = Format(Today, "dd/MM/yyyy")
        If FsTmCallPrmtr = 0 Then
            rKfrm.Show()
        End If

        ' pms.Menu4 sets the mode: 501 entry, 502 modify, 503 delete. The title suffix is added
        ' only while the title is exactly "PRODUCT INFO.", so repeated calls do not append a
        ' second suffix. Only entry mode dates Text60 and requests a new product number, and
        ' delete mode disables Frame2 and Frame4 so the loaded record cannot be edited.
        If pms.Menu4 = 501 Then
            rKfrm.Text60.Text = Format(Today, "dd/MM/yyyy")
            If rKfrm.Text = "PRODUCT INFO." Then
                rKfrm.Text = rKfrm.Text & " -Entry"
            Else
                rKfrm.Text = rKfrm.Text
            End If
            rKfrm.Command1.Text = "&Accept"
            rKfrm.ChkProductImage.Visible = False
            ProductNo(rKfrm)
        ElseIf pms.Menu4 = 502 Then
            If rKfrm.Text = "PRODUCT INFO." Then
                rKfrm.Text = rKfrm.Text & " -Modify"

            Else
                rKfrm.Text = rKfrm.Text
            End If
            rKfrm.Command1.Text = "&Modify"
            rKfrm.ChkProductImage.Visible = True
            rKfrm.Text7.Focus()
            ' Check6 is shown in modify mode only when RkCheckPnoNoMendatry returns 2.
            If RkCheckPnoNoMendatry() = 2 Then
                rKfrm.Check6.Visible = True
            Else
                rKfrm.Check6.Visible = False
            End If
        ElseIf pms.Menu4 = 503 Then
            If rKfrm.Text = "PRODUCT INFO." Then
                rKfrm.Text = rKfrm.Text & " -Delete"
            Else
                rKfrm.Text = rKfrm.Text
            End If
            rKfrm.ChkProductImage.Visible = True
            rKfrm.Command1.Text = "&Delete"
            rKfrm.Frame2.Enabled = False
            rKfrm.Frame4.Enabled = False
            rKfrm.Text7.Focus()
        End If

        Dim i As Integer
        ' Sorting is turned off on every grid column, so header clicks do not reorder the rows the
        ' form fills in.
        For i = 0 To rKfrm.DataGridView1.ColumnCount - 1
            rKfrm.DataGridView1.Columns.Item(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next i


        rKfrm.Check1.Checked = False
        rKfrm.Text2.Focus()
        rKfrm.Text5.Text = "1"
        ' When the shared product table is missing or empty, it is filled by
        ' getAllProductInDatatable on a background thread held in getProductLoad, and ProductLoad
        ' returns without waiting for it.
        If KbModCommonForAll.Product Is Nothing OrElse KbModCommonForAll.Product.Rows.Count = 0 Then
            getProductLoad = New Thread(AddressOf getAllProductInDatatable) : getProductLoad.Start()
        End If


        ' rsSize is opened only during full setup, so it may be Nothing here; it is closed only
        ' when it was opened.
        If Not rsSize Is Nothing Then
            rsSize.Close()
        End If

        rsSize = Nothing
        HideExpiryVal = Nothing

    End Sub
    ''' <summary>
    ''' Returns the number of rows from one UNION query over the transaction detail tables in tpc
    ''' that record batch tx1 for product pno. Zero means none of those tables uses the batch. UNION
    ''' drops duplicate rows, so the same batch found in several tables is not counted once per
    ''' table.
    ''' </summary>
    Public Function FindBatch(ByVal pno As Long, ByVal tx1 As String) As Integer
        On Error Resume Next

        Dim tpc, strbk, sldty, ldty, tpRecord, BatchFound, strbold, strbold5, strbold4, strbold6 As String
        Dim strold3, strold, strold1, strold2 As String
        ' Converting to a string and back leaves the Long value unchanged; pno is later placed
        ' into the SQL without quotes, as a numeric comparison.
        pno = pno.ToString.Trim
        tx1 = Replace(tx1, "'", "''")
        strold = "select batchno from saledetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        strold1 = "union select batchno from transferoutdetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        strold2 = "union  select batchno from replaceoutdetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        strbold = "union  select batchno from sampledetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        strbold4 = "union  select batchno from debitdetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        strbold5 = "union  select batchno from breakagedetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        strbold6 = "union  select batchno from holddetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        strold3 = "union  select batchno from purchasedetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        sldty = "union select batchno from transferindetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "

        ldty = "union select batchno from replaceindetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        strbk = "union select batchno from creditdetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        BatchFound = "union select batchno from surplusdetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "
        tpRecord = "union select batchno from releasedetail where pno1 = " & pno.ToString & " and batchno ='" & tx1 & "' "

        ' Only the fragments joined here form the query, and the first one has no leading "union",
        ' so the order of the joined parts matters.
        tpc = strold & strold1 & strold2 & strbold & strbold4 & strbold5 & strbold6 & strold3 & sldty & strbk & BatchFound & tpRecord


        Dim rst As DAO.Recordset
        rst = pms.Db.OpenRecordset(tpc)
        ' As in FindTaxPlan, RecordCount is read without MoveLast, so the result is dependable as
        ' zero versus non-zero rather than as an exact count.
        FindBatch = rst.RecordCount
        tpc = Nothing
        tpRecord = Nothing
        BatchFound = Nothing
        strbk = Nothing
        ldty = Nothing
        sldty = Nothing
        strold3 = Nothing
        strbold6 = Nothing
        strbold5 = Nothing
        strbold4 = Nothing
        strbold = Nothing
        strold2 = Nothing
        strold1 = Nothing
        strold = Nothing
        rst = Nothing

        Return FindBatch
    End Function

End Module
