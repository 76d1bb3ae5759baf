' Handles the line-item and focus logic of Form12's credit-note screen. The barcode routine splits
' the scanned text in Text44 into a product code and an optional batch number and resolves the
' product through the product table. It then looks for the latest sale of that product to the
' current party, falling back to stock batches, and fills the item fields or opens a batch
' browser. rkCdtGSTINDetails sets pmsFrmCreditObjectControls from the company and party state
' codes and decides whether to show that dialog. The remaining handlers switch field colours on
' focus changes and fill the unit label or default remarks.
Option Strict Off
Option Explicit On

Imports Microsoft.Office.Interop.Access
Imports DateFormatDll

Partial Friend Class Form12
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the scan was accepted, even if no batch was found. Returns False when the
    ''' party is empty, the product is invalid, billing is stopped or the batch browse leaves Text44
    ''' empty. Under On Error Resume Next a failing statement is skipped, so any field it would have
    ''' set keeps its previous value.
    ''' </summary>
    Function asWorkForBarCodeCREDIT_BATCH_PRODUCT_AND_PRODUCT_BATCH() As Boolean
        On Error Resume Next
        Dim rsprocess_name As String = String.Empty
        Dim k As Integer
        Dim rsProcessName As DAO.Recordset
        Dim Multiph As String = String.Empty
        Dim rTemp As String = String.Empty
        Dim mse As Double
        Dim srch_prd As String = String.Empty
        Dim mse2 As Integer
        Dim sstr As String = String.Empty
        Dim s As String = String.Empty
        Dim s1 As String = String.Empty
        Dim s6 As String = String.Empty
        Dim pcode As Integer
        Dim stemp As String = String.Empty
        Dim rsBatchWise As DAO.Recordset
        Dim rsTemp As DAO.Recordset
        Dim Mco1 As Integer
        Dim txt45 As String = String.Empty
        Dim pBarcodeActive As Integer
        Dim sRemarks As String = String.Empty
        Dim lstopbill As Integer

        Dim prdvalue As Integer
        Dim commaLoc As Integer
        Dim srchvalue As String
        Dim iseq As Integer
        Dim sQry As String
        Dim sTran As String = String.Empty

        ' A party must be selected in Text41 before scanning. Otherwise the function exits with
        ' its default False.
        Multiph = Text41.Text
        If Multiph = vbNullString Then
            Exit Function
        End If
        ' pcode is the party code. It limits the sale-history search below to this party's
        ' invoices.
        pcode = CInt(Val(Text42.Text))
        iseq = 0
        txt45 = ""
        srchvalue = Text44.Text
        ' commaLoc is the position just after the last space, or 0 when there is no space.
        ' srchvalue then keeps only the text after the last space.
        commaLoc = srchvalue.LastIndexOf(" ") + 1
        srchvalue = srchvalue.Substring(commaLoc)
        ' barcodeactive decides the order of product code and batch in the barcode. A null value
        ' is treated as 0.
        If IsDBNull(GetParameterDataTable("barcodeactive", False, 0)) Then
            prdvalue = 0
        Else
            prdvalue = GetParameterDataTable("barcodeactive", False, 0)
        End If

        ' For formats 7 and -7, a scan with no space (commaLoc 0) ends with the whole text as the
        ' product code in s and no batch in txt45. The swap below guarantees this.
        If prdvalue = 7 Or prdvalue = -7 Then
            txt45 = Mid(srchvalue, commaLoc + 1, srchvalue.Length)
            s = Mid(srchvalue, 1, commaLoc - 1)
            ' Moves a lone value into the product-code slot so that a product without a batch can
            ' still be found.
            If txt45 <> "" And s = "" Then
                s = txt45
                txt45 = ""
            End If
        Else
            ' For every other format, the part from commaLoc onward is the product code and the
            ' part before it is the batch number.
            s = Mid(srchvalue, commaLoc + 1, srchvalue.Length)
            txt45 = Mid(srchvalue, 1, commaLoc - 1)
        End If

        ' An empty entry opens the product browser for the credit note instead of parsing a
        ' barcode.
        If Text44.Text = "" Then
            Dim frmProduct As String = "CREDITNOTE"
            Dim bDetailWise As Boolean = True
            Dim iBrowseResult As Integer
            iBrowseResult = asBrowsProduct(frmProduct, P_ProdForm, Text44, Text45, Text13, Nothing, P_PrdCount, 1, bDetailWise, "", "CREDIT", "", 0, JK_ProdForm, "")
        Else
            stemp = s

            ' Looks up the scanned code in the pno column, upper-cased, with quotes doubled for
            ' the SQL literal, to get its internal pno1.
            srch_prd = "select pno1, pname from product where pno ='" & Replace(stemp.Trim.ToUpper, "'", "''") & "'"
            rsProcessName = pms.Db.OpenRecordset(srch_prd, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' When no pno matches, the text itself is taken as a pno1. A non-numeric code such as
            ' "ABC" gives Val 0 and fails the check below unless a product with pno1 0 exists.
            If rsProcessName.RecordCount = 0 Then Mco1 = Val(stemp) Else Mco1 = rsProcessName.Fields("pno1").Value

            Dim bStatus As Boolean = True
            ' Confirms that the resolved pno1 is a real product before anything else is filled.
            sTran = "select pno1, pname from product where pno1=" & Mco1
            rsTemp = pms.Db.OpenRecordset(sTran, DAO.RecordsetTypeEnum.dbOpenDynaset)
            If rsTemp.RecordCount = 0 Then
                bStatus = False
            End If
            If bStatus = False Then
                ' The error message shows the barcode layout the current barcodeactive setting
                ' expects.
                If GetParameterDataTable("barcodeactive", False, 0) = 7 Or GetParameterDataTable("barcodeactive", False, 0) = -7 Then
                    Multiph = "Current BarCode Format: PRODUCTCODE<>BATCHNO"
                Else
                    Multiph = "Current BarCode Format: BATCHNO<>PRODUCTCODE"
                End If
                MsgBox("Invalid Entry!" & vbCr & vbCr & "Possible Causes: " & vbCr & "1. Bar Code scanner is not scanning properly." & vbCr & "2. Barcode Format which you are scaned is invalid or not found in product list." & vbCr & vbCr & Multiph & vbCr & vbCr & "Please try again!", MsgBoxStyle.Information, "Invalid Product")
                Text44.Focus()
                TextSelect(Text44)

                ' The focus returns to Text44 with its text selected so the user can rescan
                ' straight away.
                asWorkForBarCodeCREDIT_BATCH_PRODUCT_AND_PRODUCT_BATCH = False
                Exit Function
            End If


            ' Reads the group settings of the product. SpecialRemarks is only shown as a message,
            ' while a positive stopbilling ends the function with False.
            rsprocess_name = "select SpecialRemarks,stopbilling from [group] inner join product on [group].groupname = product.groupname where product.pno1 = " & Val(Mco1.ToString.Trim)
            rsBatchWise = pms.Db.OpenRecordset(rsprocess_name, DAO.RecordsetTypeEnum.dbOpenDynaset)
            sRemarks = ""
            lstopbill = 0
            k = 0
            k = rsBatchWise.RecordCount
            If k > 0 Then
                If IsDBNull(rsBatchWise.Fields("specialRemarks").Value) = False Then
                    If rsBatchWise.Fields("specialRemarks").Value <> "" Then
                        sRemarks = LTrim(RTrim(rsBatchWise.Fields("specialRemarks").Value))
                    Else
                        sRemarks = ""
                    End If
                Else
                    sRemarks = ""
                End If

                If IsDBNull(rsBatchWise.Fields("stopbilling").Value) = False Then
                    lstopbill = rsBatchWise.Fields("stopbilling").Value
                Else
                    lstopbill = 0
                End If
            End If
            If sRemarks <> "" Then MsgBox(sRemarks)
            If lstopbill > 0 Then
                MsgBox("Billing of This Product Group Has Been Stopped.")
                Exit Function
            End If

            ' s6 is the shared WHERE filter: pno1 alone, or pno1 plus the batch when one was
            ' scanned.
            If txt45 = "" Then
                s6 = " SALEDETAIL.pno1 = " & Mco1.ToString.Trim
            Else
                s6 = " SALEDETAIL.pno1 = " & Mco1.ToString.Trim & " and SALEDETAIL.batchno='" & Replace(txt45, "'", "''") & "' "
            End If

            ''-- Search For Product Batchwise --- Act.
            sQry = "SELECT top 1  SALE.SERIESNAME,SALE.CSNO, sale.invdate,saledetail.pno1, saledetail.pno2, saledetail.batchno, stock.expdate, " & _
                "saledetail.quantity, saledetail.freequantity, saledetail.rate, saledetail.discountper, saledetail.scheme, saledetail.taxper, " & _
                "'SALE-'+ saledetail.invno as invno, sale.invdate ,saledetail.mrp,saledetail.NetRate,saledetail.orgrate,saledetail.DisQty,saledetail.DisForNet,saledetail.discountrs " & _
                "FROM ((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) " & _
                " inner join stock on saledetail.pno1 = stock.pno1 and saledetail.batchno=stock.batchno) " & _
                " WHERE sale.pcode=" & pcode & " AND " & s6 & " order by sale.invdate desc, SALE.CSNO DESC"
            Dim bstatus1 As Boolean = False
            ' Takes the latest sale line for this party and product or batch, ordered by invoice
            ' date then CSNO, so that its rate, scheme, tax and expiry can be reused.
            rsBatchWise = pms.Db.OpenRecordset(sQry, DAO.RecordsetTypeEnum.dbOpenDynaset)
            ' The dynaset's RecordCount may not be complete until the last row is reached, so the
            ' rows are counted by walking the set.
            mse2 = rsBatchWise.RecordCount
            mse2 = 0
            Do While rsBatchWise.EOF = False
                mse2 = mse2 + 1
                rsBatchWise.MoveNext()
            Loop
            If mse2 > 0 Then
                bstatus1 = True
                ' Access TOP can return tied rows, so the count is forced to 1 and the
                ' sale-history path always uses a single row.
                mse2 = 1
            Else
                bstatus1 = False
            End If
            ' Rewinds after counting. On an empty set the move raises an error, which On Error
            ' Resume Next skips.
            rsBatchWise.MoveFirst()
            If mse2 = 0 Then
                ' Reuses the filter on the stock table by removing the saledetail prefix. ToLower
                ' also lower-cases the batch literal.
                s6 = Replace(s6.ToLower, "saledetail.", "")
                ' diststock picks which stock batches qualify and in what order. For any value
                ' other than 1–8, sQry keeps the sale query, so the reopen returns the same empty
                ' result.
                If GetParameterDataTable("diststock", False, 0) = 1 Then
                    ''-- Search For Existing Batches --- Total Stocks Wise
                    sQry = "select stock.* from stock where " & s6
                ElseIf GetParameterDataTable("diststock", False, 0) = 2 Then
                    ''-- Search For Existing Batches --- Batches with more than 0 Qty.
                    sQry = "select stock.* from stock where " & s6 & " and quantity > 0"
                ElseIf GetParameterDataTable("diststock", False, 0) = 3 Then
                    ''-- Search For Existing Batches --- Earliest Batch No Wise
                    sQry = "select stock.* from stock where " & s6 & " order by entdate asc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 4 Then
                    ''-- Search For Existing Batches --- Earliest Batch No Wise Having Qty >0
                    sQry = "select stock.* from stock where " & s6 & " and quantity > 0 order by entdate asc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 5 Then
                    ''-- Search For Existing Batches --- Recent Batch No Wise
                    sQry = "select stock.* from stock where " & s6 & " order by entdate desc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 6 Then
                    ''-- Search For Existing Batches --- Recent Batch No Wise Having Qty >0
                    sQry = "select stock.* from stock where " & s6 & " and quantity > 0 order by entdate desc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 7 Then
                    ''-- Search For Existing Batches --- Earliest Expiry Date Wise
                    sQry = "select stock.* from stock where " & s6 & " order by expdate asc"
                ElseIf GetParameterDataTable("diststock", False, 0) = 8 Then
                    ''-- Search For Existing Batches --- Earliest Expiry Date Wise Having Qty >0
                    sQry = "select stock.* from stock where " & s6 & " and quantity > 0 order by expdate asc"
                End If
                ' Counts the stock rows by walking them, as for the sale query. Here a count above
                ' 1 means the user must choose a batch.
                rsBatchWise = pms.Db.OpenRecordset(sQry, DAO.RecordsetTypeEnum.dbOpenDynaset)
                mse2 = rsBatchWise.RecordCount
                mse2 = 0
                Do While rsBatchWise.EOF = False
                    mse2 = mse2 + 1
                    rsBatchWise.MoveNext()
                Loop
                rsBatchWise.MoveFirst()
            End If

            ' With several batches, the batch browser lets the user pick one. Price, discount and
            ' tax are then taken from the product rather than from a single row.
            If mse2 > 1 Then
                rsBatchWise.Close()
                s = pms.ProductShowPno1PNameFindTxt(Text44, False)
                ' The pno1 of the resolved product is read from Text44.AccessibleDescription after
                ' the name lookup.
                Text45.Text = Val(Text44.AccessibleDescription).ToString
                rkBatchBrowsingCDT(Me, "CREDIT", Val(Text45.Text), Text44, "", Text13, Text21, Text21, Text10, Nothing, Nothing, Text13, "", 0)
                ' The party discount is shown in Text14 with two decimals.
                mse = CDbl(DiscountMasterCredit(Me))
                Text14.Text = Format(Val(mse), "########0.00")
                rTemp = Text44.Text
                ' If Text44 is empty after browsing, the function exits with False.
                If rTemp = "" Then Exit Function
                s1 = CStr(Val(Text45.Text))
                sstr = "select saletax from product where pno1=" & s1 & " "
                rsProcessName = pms.Db.OpenRecordset(sstr, DAO.RecordsetTypeEnum.dbOpenDynaset)
                mse2 = rsProcessName.RecordCount
                If mse2 > 0 Then
                    If IsDBNull(rsProcessName.Fields("saletax").Value) = False Then
                        Text50.Text = rsProcessName.Fields("saletax").Value
                    Else
                        Text50.Text = ""
                    End If
                End If
                If Not rsProcessName Is Nothing Then
                    rsProcessName.Close()
                End If
            ElseIf mse2 = 1 Then
                ' Exactly one row, either from the sale history or from stock, fills the batch and
                ' MRP fields directly.
                rsBatchWise.MoveFirst()
                If IsDBNull(rsBatchWise.Fields("batchno").Value) = False Then
                    Text13.Text = rsBatchWise.Fields("batchno").Value
                Else
                    Text13.Text = ""
                End If
                Text21.Text = Format(Val(rsBatchWise.Fields("mrp").Value.ToString), "########0.00")
                stemp = ""

                ' Text44 is reset to the scanned code so the lookup can replace it with the
                ' product name. Str(Mco1) adds a leading space for non-negative numbers.
                Text44.Text = s
                s = pms.ProductShowPno1PNameFindTxt(Text44, False)
                Text44.Text = Text44.Text
                Text45.Text = Str(Mco1)

                ' bstatus1 False means the row came from stock. Its salerate and the product's
                ' saletax are used, and the quantity defaults to 1.
                If bstatus1 = False Then
                    stemp = PartyBillingOn(Text41)
                    ' A null salerate becomes 0.
                    If IsDBNull(rsBatchWise.Fields("salerate").Value) = False Then
                        Text10.Text = pms.DecimalUpto24Num(rsBatchWise.Fields("salerate").Value)
                    Else
                        Text10.Text = 0
                    End If
                    Text3.Text = "1"

                    sstr = "select saletax from product where pno1=" & Mco1 & " "
                    rsProcessName = pms.Db.OpenRecordset(sstr, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    mse2 = rsProcessName.RecordCount
                    If mse2 > 0 Then
                        If IsDBNull(rsProcessName.Fields("saletax").Value) = False Then
                            Text50.Text = rsProcessName.Fields("saletax").Value
                        Else
                            Text50.Text = ""
                        End If
                    End If
                    If Not rsProcessName Is Nothing Then
                        rsProcessName.Close()
                    End If
                Else
                    ' The row came from the party's last sale, so its rate, scheme, expiry and tax
                    ' percent are carried into the new line.
                    Text10.Text = pms.DecimalUpto24Num(Val(rsBatchWise.Fields("RATE").Value.ToString))
                    Text3.Text = "1"
                    If IsDBNull(rsBatchWise.Fields("scheme").Value) = False Then
                        Text11.Text = rsBatchWise.Fields("scheme").Value
                    Else
                        Text11.Text = ""
                    End If
                    Text9.Text = rsBatchWise.Fields("rate").Value
                    ' The expiry date is shown as month/year unless the program is set to
                    ' dd/MM/yyyy.
                    Text12.Text = Format(CDate(rsBatchWise.Fields("expdate").Value), If(pms.UseDateInDMY = False, "MM/yyyy", "dd/MM/yyyy"))
                    'TO GET TAX PER 
                    If IsDBNull(rsBatchWise.Fields("taxper").Value) = False Then
                        Text50.Text = rsBatchWise.Fields("taxper").Value
                    Else
                        Text50.Text = ""
                    End If
                    'TO GET TAX PER end

                    If GetParameterDataTable("godown", False, 0) = True Then
                        ' The godown name is only filled when the godown parameter is on.
                        Text52.Text = rsBatchWise.Fields("godownname").Value
                    Else
                        Text52.Text = ""
                    End If

                End If
                If Not rsBatchWise Is Nothing Then
                    rsBatchWise.Close()
                End If

                ' BarCodeActive -5, 6 and -7 stop at the quantity box. Other values add the item
                ' at once through Command1_Click.
                If IsDBNull(GetParameterDataTable("BarCodeActive", False, 0)) = False Then
                    pBarcodeActive = GetParameterDataTable("BarCodeActive", False, 0)
                Else
                    pBarcodeActive = 0
                End If
                If pBarcodeActive = -5 Or pBarcodeActive = 6 Or pBarcodeActive = -7 Then
                    Text3.Focus()
                Else
                    Command1_Click(Command1, New System.EventArgs())
                End If
            End If
        End If

        ' Also reached when no sale or stock batch was found. In that case no item field is
        ' filled, yet True is returned.
        asWorkForBarCodeCREDIT_BATCH_PRODUCT_AND_PRODUCT_BATCH = True

    End Function

    ''' <summary>
    ''' Sets the place-of-supply fields of pmsFrmCreditObjectControls and decides whether that
    ''' dialog must be shown.
    ''' </summary>
    Private Sub rkCdtGSTINDetails()
        On Error Resume Next
        Dim sSql As String = String.Empty

        ' Nothing is done when the extra fields are switched off in the popup menu.
        If PopupMenuFrm1.mnuDoNotShowExtraFields.Checked = True Then Exit Sub
        ' Compares the company state code with the party state code in txtCommon(5). A difference
        ' marks the note as inter-state.
        If pms.Mytable1000.Fields("statecode").Value <> txtCommon(5).Text.Trim Then
            pmsFrmCreditObjectControls.lblInterState.Text = "1"
            If pmsFrmCreditObjectControls.txtPlaceOfSupply.Enabled Then
                pmsFrmCreditObjectControls.txtPlaceOfSupply.Focus()
            ElseIf pmsFrmCreditObjectControls.txtPlaceOfSupply.Enabled = False Then
                pmsFrmCreditObjectControls.Check1.Focus()
            End If
        Else
            pmsFrmCreditObjectControls.lblInterState.Text = "0"
            ' For the same state, the party address and state are copied into the supply fields
            ' and locked. Because they were just disabled, the focus check below sends the focus
            ' to Check1.
            pmsFrmCreditObjectControls.txtPlaceOfSupply.Text = Text2.Text
            pmsFrmCreditObjectControls.txtAddressOfSupply.Text = Text3.Text
            pmsFrmCreditObjectControls.txtSupplyState.Text = txtCommon(4).Text
            pmsFrmCreditObjectControls.txtSupplyStateCode.Text = txtCommon(5).Text
            pmsFrmCreditObjectControls.txtPlaceOfSupply.Enabled = False
            pmsFrmCreditObjectControls.txtAddressOfSupply.Enabled = False
            pmsFrmCreditObjectControls.txtSupplyState.Enabled = False
            pmsFrmCreditObjectControls.txtSupplyStateCode.Enabled = False
            If pmsFrmCreditObjectControls.txtPlaceOfSupply.Enabled Then
                pmsFrmCreditObjectControls.txtPlaceOfSupply.Focus()
            ElseIf pmsFrmCreditObjectControls.txtPlaceOfSupply.Enabled = False Then
                pmsFrmCreditObjectControls.Check1.Focus()
            End If
        End If
        ' Label65 non-blank makes lblReg "1", and the dialog is always shown. Otherwise it is
        ' shown only above a value limit.
        If Label65.Text.Trim <> "" Then
            pmsFrmCreditObjectControls.lblReg.Text = "1"
            pmsFrmCreditObjectControls.lblFocusObjIndex.Text = "1"
            pmsFrmCreditObjectControls.ShowDialog()
        Else
            pmsFrmCreditObjectControls.lblReg.Text = "0"
            Dim iRecCount As Integer
            iRecCount = 0
            ' The limit is kept in parameter2 under GSTUNREGINVOICEVALUE. If that row is missing,
            ' it is created with 250000 and that value is used.
            sSql = "Select * from parameter2 where ucase(fieldname1)='GSTUNREGINVOICEVALUE'"
            Dim rsusu As DAO.Recordset = pms.Db.OpenRecordset(sSql, DAO.RecordsetTypeEnum.dbOpenDynaset)
            iRecCount = rsusu.RecordCount
            Dim GstTotalInvValue As Double
            GstTotalInvValue = 250000
            If iRecCount = 0 Then
                pms.Db.Execute("INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('GSTUNREGINVOICEVALUE',250000)")
                GstTotalInvValue = 250000
            Else
                GstTotalInvValue = rsusu.Fields("Fieldvalue1").Value
            End If
            If Not rsusu Is Nothing Then
                rsusu.Close()
            End If
            ' For example, with the default limit, Text14 of 260000 opens the dialog with the
            ' supply state filled, while 200000 does not.
            If Val(Text14.Text) > GstTotalInvValue Then
                pmsFrmCreditObjectControls.txtSupplyState.Text = txtCommon(4).Text
                pmsFrmCreditObjectControls.txtSupplyStateCode.Text = txtCommon(5).Text
                pmsFrmCreditObjectControls.lblFocusObjIndex.Text = "1"
                If pmsFrmCreditObjectControls.txtPlaceOfSupply.Enabled Then
                    pmsFrmCreditObjectControls.txtPlaceOfSupply.Focus()
                ElseIf pmsFrmCreditObjectControls.txtPlaceOfSupply.Enabled = False Then
                    pmsFrmCreditObjectControls.Check1.Focus()
                End If
                pmsFrmCreditObjectControls.ShowDialog()
            End If
        End If
        sSql = Nothing
    End Sub

    ''' <summary>
    ''' The Lime background marks the active field. LostFocus restores white.
    ''' </summary>
    Private Sub Text49_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text49.GotFocus
        On Error Resume Next
        Text49.SelectAll()
        Text49.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text49_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text49.LostFocus
        On Error Resume Next
        Text49.BackColor = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' RkCheckRemarksMultiline 1 allows unlimited remarks with the caret at the start and resets
    ''' KCount. Otherwise the limit is 100 characters with the caret at the end.
    ''' </summary>
    Private Sub Text19_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.GotFocus
        On Error Resume Next
        TextSelect(Text19)
        Text19.BackColor = System.Drawing.Color.Lime
        If (RkCheckRemarksMultiline = 1) Then
            Text19.MaxLength = 0
            KCount = 0
            Text19.SelectionStart = 0
        Else
            If Text19.Text.Trim.Length = 0 Then
                ' An empty single-line remark is prefilled with the default credit remarks from
                ' Mytable327.
                Text19.Text = pms.Mytable327.Fields("creditremarks").Value.ToString.Trim
            End If
            Text19.MaxLength = 100
            Text19.SelectionStart = Text19.Text.Length
        End If
    End Sub

    Private Sub Text19_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.LostFocus
        On Error Resume Next
        Text19.BackColor = System.Drawing.Color.White
        ' In single-line mode, surrounding blanks are trimmed when leaving the field.
        If (RkCheckRemarksMultiline = 1) Then
            Text19.SelectionStart = 0
        Else
            Text19.Text = Text19.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Resolves the product name, clears the item line when the product differs from prdFlag, and
    ''' shows the product's unit in lblUnitNo.
    ''' </summary>
    Private Sub Text44_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text44.LostFocus
        On Error Resume Next
        Dim s As Object
        Dim sQry As String
        Dim dt As DataTable
        s = pms.ProductShowPno1PNameFindTxt(Text44, False)
        ' Restores the field's normal OLE background colour.
        Text44.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
        If Text44.Text <> prdFlag Then ClearRecordWhenProductChange()
        dt = New DataTable
        ' The unit is only looked up when Text45 holds a pno1. Text45 is concatenated into the
        ' query as it stands.
        If Text45.Text.Trim.Length > 0 Then
            sQry = "Select unit from Product where Pno1=" & Text45.Text
            dt = pmsFillDataTable(sQry, pms.ADOStrcnn)
            If dt.Rows.Count > 0 Then
                Me.lblUnitNo.Text = dt.Rows(0)("unit").ToString
            End If
        End If
        sQry = Nothing
        dt.Clear()
        dt.Dispose()
        s = Nothing
    End Sub

    ''' <summary>
    ''' Restores Text43's normal background colour after editing.
    ''' </summary>
    Private Sub Text43_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.LostFocus
        On Error Resume Next
        Text43.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    ''' <summary>
    ''' Selects the whole expiry text on entry so that typing replaces it.
    ''' </summary>
    Private Sub Text12_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.GotFocus
        On Error Resume Next
        Text12.SelectAll()
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub

    ''' <summary>
    ''' Highlights MaskEdBox1 and selects its content on entry. LostFocus turns it back to white.
    ''' </summary>
    Private Sub MaskEdBox1_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.GotFocus
        On Error Resume Next
        MaskEdBox1.SelectAll()
        MaskEdBox1.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub MaskEdBox1_LostFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MaskEdBox1.LostFocus
        On Error Resume Next
        MaskEdBox1.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text33_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text33.KeyDown
        On Error Resume Next
        ' The Up arrow sends Shift+Tab so the user can move back to the previous field from
        ' Text33.
        If eventArgs.KeyCode = Keys.Up Then
            System.Windows.Forms.SendKeys.Send("+{Tab}")
        End If
    End Sub

End Class
