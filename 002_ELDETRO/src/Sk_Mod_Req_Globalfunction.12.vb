' Shows a batch-selection popup for one product on an invoice entry screen and copies the chosen
' batch's values back into the caller's text boxes. One procedure does the whole job. It reads
' layout and behaviour settings from parameter2 and loads the product's stock rows in the order
' the stock-listing parameter asks for. It adds scheme, tax, discount, supplier, godown and
' tax-plan data to each row from the purchase, transfer-in, challan and opening-stock tables. Each
' stock row fills a hidden block of grid columns 31 to 53, tagged in row 1 with asfldN markers,
' and a configurable layout copies chosen fields into the visible columns from 0 onward. After the
' modal dialog closes, values are found by searching row 1 for a marker rather than by fixed
' column index, and focus then moves according to per-invoice-type parameters.
Imports System.IO
Imports ELDETRO.pms
Imports ELDETRO.PmsUtl

Partial Module Sk_Mod_Req_Globalfunction
    ''' <summary>
    ''' Fills asFrmBatchList with the stock batches of ProductCode and shows it modally. Unless the
    ''' user escapes, it then writes the chosen batch number, MRP, sale rate, scheme, tax plan and
    ''' godown into the passed text boxes and moves focus. A ProductCode of 0 only refocuses
    ''' CallingObject. InvoiceType, compared upper-cased to SALE, TRANSFEROUT, PACKING or QUOTATION,
    ''' decides which saved layout and focus parameters apply. billingOn is the fallback rate
    ''' keyword when the product's group has none. An asPartyCode above 0 lets a party-specific rate
    ''' replace the listed sale rate.
    ''' </summary>
    Public Sub asBatchBrowsing(ByRef FormName As System.Windows.Forms.Form, ByVal InvoiceType As String, ByVal ProductCode As Integer, ByRef CallingObject As System.Windows.Forms.TextBox, ByVal billingOn As String, ByRef BatchObject As System.Windows.Forms.TextBox, ByRef ObjectToBeFocused As System.Windows.Forms.TextBox, Optional ByRef MRPRateObject As System.Windows.Forms.TextBox = Nothing, Optional ByRef SaleRateObject As System.Windows.Forms.TextBox = Nothing, Optional ByRef schemeObject As System.Windows.Forms.TextBox = Nothing, Optional ByRef ExciseObject As System.Windows.Forms.TextBox = Nothing, Optional ByRef ObjectToBeFocusedAfterRejectWindow As Object = Nothing, Optional ByRef TAXPLANOBJECTFORBATCHWISETAXPLAN As Object = Nothing, Optional ByRef txtQty As Object = Nothing, Optional ByVal asPartyCode As Integer = 0, Optional ByRef GodownObj As Object = Nothing)
        ' With On Error Resume Next, any failing statement is skipped and execution continues at
        ' the next line, leaving the target variable at its previous value. This covers reading a
        ' field the current recordset does not contain and indexing past the end of a split array.
        ' Every assignment below has to be read with this in mind.
        On Error Resume Next
        Dim asDataFound As Boolean = False
        Dim nSerialNumberInStockList As Int64, nRowNum As Int64
        Dim nPcode As Integer, nStockDBRow As Integer, nDestinationBatchRow As Integer
        Dim dblQty As Double
        Dim nProdPCode As Integer
        Dim vDestBatch As Object, rRegisterResult As Microsoft.Office.Interop.Access.Dao.Recordset, pParty As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rsStockForProduct As Microsoft.Office.Interop.Access.Dao.Recordset, sPartyBillingOn As String = String.Empty, vPurchaserate As Double
        Dim dblSalerate As Double, dblTraderate As Double, dblInstRate As Double, dblMRP As Double, nBatch As Integer, asGodown As Object
        Dim rsBillingOn As Microsoft.Office.Interop.Access.Dao.Recordset, nAppLock As Boolean, rsBatchList As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ptax As String, stax As String, rsPurchaseate As Microsoft.Office.Interop.Access.Dao.Recordset, npstock As Integer, asStockQuantity As Double
        Dim pResult As Integer, nFreeQty As Double, rsPTax As Microsoft.Office.Interop.Access.Dao.Recordset, asPTax As String, rsStockCase As Microsoft.Office.Interop.Access.Dao.Recordset, strSource As String
        'Table Convert
        Dim aDataStru() As String, aFieldNames() As String, aFieldCap() As String, aFieldWid() As String, aFieldAlign() As String, nFieldSize As Short
        Dim rsOpenCases As Microsoft.Office.Interop.Access.Dao.Recordset, pOpenCases As Integer, PCase As Integer, nullqty As Integer
        Dim fieldName As String = String.Empty
        Dim totalLineNo As Short, rsTBPrint As Microsoft.Office.Interop.Access.Dao.Recordset, ReturningDataSearched As String = String.Empty
        Dim rsDistriStock As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim StockIncInfo As System.Text.StringBuilder, SqlStr As String
        Dim rsGetInvNo As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rsGetInvDate As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rsGetInvRecDate As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rs As Microsoft.Office.Interop.Access.Dao.Recordset, nCounter1 As Short, nVal As Short, inum As Integer, pk As Double, td As Double, rop As Double, dpk As Double
        Dim prloop As Integer, nnet As Double, tt As String = String.Empty, tl As String = String.Empty, lm As String = String.Empty
        Dim counter As Integer
        Dim Counter1 As Integer
        Dim AddField As Short
        Dim ADT As Boolean
        Dim msg As String, KEdate As String, CompleteText As String = String.Empty
        Dim rsGodown As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim INCNTCOUNTER As Short, INCSearNo As Short, xTotalQty As Double
        Dim swidth As Integer, sleft As Integer, swheight As Integer, stop1 As Integer, infoToDisplay As String = String.Empty
        Dim spriwidth As Integer, spristop As Integer, spriHeight As Integer, spriLeft As Integer
        Dim NSNO As Int64, nQTYBILLED As Single, nqtyfree As Single, NSCHEME As String, dblminvalue As Double
        Dim nactRate As Double, ntaxper As Single, ncmp As Double, nMin As Single, NQTYBILLEDBY As String
        Dim rsPurchase As Microsoft.Office.Interop.Access.Dao.Recordset, rsTransfer As Microsoft.Office.Interop.Access.Dao.Recordset, rsChallan As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim showScheme(2) As String
        Dim N_less As Int64, F_less As Int64, polOpenedSno As Int64 = 0, duplicateCode As Short = 0
        Dim rsOpening As Microsoft.Office.Interop.Access.Dao.Recordset, Rate As Double, bl As Boolean, i As Int64
        Dim Text As String = String.Empty, Text1 As String = String.Empty, Text2 As String = String.Empty, Text3 As String = String.Empty
        Dim AdditionalInfoDisplay() As String
        Dim asR As Short, asQ As Short, asEData As Integer, asExData As String, asRTrim As Short, csRTrim As Short, CompanyList() As String
        Dim asAppBatchChar As Boolean = False
        Dim asMRPRate As Boolean = False, asSaleRate As Boolean = False, asScheme As Boolean = False
        Dim dblWeight As Double, asCases As String = ""
        Dim strCompany As String = ""
        Dim rsErnBatWiseTaxPlan As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim asBatchWiseTaxPlan As Boolean = False
        Dim dblActPurchaseRate As Double = 0, ipos As Int32
        Dim fromPostition As Integer, t As Integer, freeToString As String, fromString As String
        Dim dblNetDis As Double, asForExtraDebug As String = String.Empty, asExDebug As Boolean = False
        Dim mystring As String = String.Empty
        Dim asProductName As String = String.Empty
        Dim asExtractFrom As Object, dteven As Double, dteodd As Double
        Dim NRCode As Integer, sBatchNO As String = String.Empty
        Dim cmp As Double
        Dim pack As Short, NRetailQty As Short, nretStockQty As Short
        Dim nRow As Short, nCol As Short
        Dim asQty As Double
        Dim curRow As Integer, asBatchNo As String = String.Empty, asGodownName As String = String.Empty
        Dim asBatchCol As Short
        Dim asFso As New IWshRuntimeLibrary.FileSystemObject
        Dim asAdoRs As New ADODB.Recordset
        Dim asWinPos As PmsUtl.RECT

        Dim actBatchSettingValue As String = String.Empty
        Dim mrpStopping As String = String.Empty, saleRateStopping As String = String.Empty
        Dim extrampField As String = String.Empty, extraSrateField As String = String.Empty
        Dim dbtLBatchListSetting As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim newbatchlistcol As Short
        Dim withoutFreeQty As Double
        Dim rsForPrint As Microsoft.Office.Interop.Access.Dao.Recordset

        'POPULATING SCREEN
        actBatchSettingValue = "1 Start: " & Format(Now, "hh:mm:ss")
        ' Defaults for the names of the two parameter2 rows that decide, after a batch is picked,
        ' whether focus stops on the MRP box or on the sale rate box. The invoice-type branch
        ' below may replace them.
        extrampField = "salemrpstop"
        extraSrateField = "stoponrate"
        rsForPrint = Nothing
        Dim asKeyValue1, asKeyValue2 As String
        asKeyValue1 = String.Empty
        asKeyValue2 = String.Empty
        ' Assigning True to a String stores the text True. The lookup that follows then sets AU
        ' when the SCHEME row is true or missing, and A when it is false. Only AU keeps the scheme
        ' column visible for every operator, so any other value hides it for ordinary operators.
        asKeyValue1 = True
        mystring = "select fieldvalue1 from parameter2 where fieldname1='SCHEME'"
        Dim asKey As Microsoft.Office.Interop.Access.Dao.Recordset = pms.Db.OpenRecordset(mystring)
        If asKey.RecordCount > 0 Then
            If asKey.Fields("fieldvalue1").Value = True Then
                asKeyValue1 = "AU"
            Else
                If asKey.Fields("fieldvalue1").Value = False Then
                    asKeyValue1 = "A"

                End If
            End If
        Else
            asKeyValue1 = "AU"
        End If
        asKey.Close()
        ' Each invoice type reads its own saved batch-list layout from the FIELDVALUE3 of a
        ' parameter2 row. It also sets the MRP-stop and rate-stop parameter names used after
        ' selection. PACKING keeps stoponrate as its rate-stop name, and QUOTATION uses the same
        ' names as SALE.
        If UCase(InvoiceType) = "SALE" Then
            mystring = "select FIELDVALUE3 from parameter2 where fieldName1='BatchListSettingSale'"
            extrampField = "salemrpstop" ' par value used - SaleMrpStop
            extraSrateField = "stoponrate"  ' par value used - Stoponrate
        ElseIf UCase(InvoiceType) = "TRANSFEROUT" Then
            mystring = "select FIELDVALUE3 from parameter2 where fieldName1='BatchListSettingTout'"
            extrampField = "toutmrpstop" ' par value used - TOutMrpStop
            extraSrateField = "tstoponrate"  ' par value used - tstoponrate
        ElseIf UCase(InvoiceType) = "PACKING" Then
            mystring = "select FIELDVALUE3 from parameter2 where fieldName1='BatchListSettingPack'"
            extrampField = "packmrpstop" ' par value used - PackMrpStop
            extraSrateField = "stoponrate"  ' par value used - PackStoponrate
        ElseIf UCase(InvoiceType) = "QUOTATION" Then
            mystring = "select FIELDVALUE3 from parameter2 where fieldName1='BatchListSettingQuot'"
            extrampField = "salemrpstop" ' par value used - SaleMrpStop
            extraSrateField = "stoponrate"  ' par value used - StoponRate
        End If
        rsBillingOn = Db.OpenRecordset(mystring)
        Dim asfld0view As String = String.Empty, asFirstEntry As Boolean = False, newbatchoneentry As Boolean = False

        bl = False
        actBatchSettingValue = actBatchSettingValue & vbNewLine & "1 End: " & Format(Now, "hh:mm:ss")
        ' A saved layout that lists asFld18, the cases field, turns on the per-batch cases
        ' calculation in the fill loop. Without it that work and its extra product query are
        ' skipped for every batch.
        If rsBillingOn.RecordCount > 0 Then
            asfld0view = rsBillingOn.Fields("fieldvalue3").Value
            If InStr(asfld0view, "asFld18") > 0 Then
                newbatchoneentry = True
            End If
        Else
            ' Without a saved layout this default is used, and asFirstEntry is set so that columns
            ' are later hidden according to the show-parameters. The text is sections joined by
            ' |PMS|: field numbers, captions, widths, alignments, a section not read here, and the
            ' number of the field that should receive initial focus.
            asfld0view = "asFld0,asFld1,asFld2,asFld3,asFld4,asFld5,asFld6,asFld7,asFld8,asFld9,asFld10,asFld11,asFld12,asFld13,asFld14,asFld15,asFld16,asFld17|PMS|P.TAX,BATCH,QTY,EXP DATE,MRP,SCHEME,SALE,TRADE,INST,PUR RATE,NET RATE,PUR DIS,PUR NET DIS,S MARGIN,SUPPLIER,INV NO,DATE,GODOWN,DISC|PMS|8,12,10,10,10,10,10,10,10,10,10,10,10,10,20,12,12,13,10|PMS|1,1,7,7,7,1,7,7,7,7,7,7,7,7,1,1,1,1,7|PMS|0|PMS|1"
            asFirstEntry = True
        End If

        Dim InfoToDisplay1 As String = String.Empty, AddField1 As String = String.Empty, AddField2 As String = String.Empty, AddField3 As String = String.Empty, AddField4 As String = String.Empty
        Dim SearchForFocus As String = String.Empty, VbLf As String = String.Empty, intPerOnBillOn As Object = String.Empty, valOfkeyWord As String = String.Empty, newBatchla As String = String.Empty, CompleteTextNew As String = String.Empty

        ' Default extra display info, split on semicolons below. It stays in effect when the
        ' layout text has no seventh section, because the failed read of that section leaves this
        ' value in place.
        InfoToDisplay1 = "MS Sans Serif;10,0,0,0,1"
        AddField1 = "" : AddField2 = "" : AddField3 = "" : AddField4 = ""
        If Not asfld0view = "" Then
            ' Layout sections by index. Section 0 gives the field list, kept with its asFld prefix
            ' in aDataStru and stripped to bare numbers in aFieldNames. Then come 1 for captions,
            ' 2 for widths, 3 for alignments, 5 for the focus field number and 6 for the extra
            ' info. For example, asFld0,asFld1,asFld2 becomes aFieldNames 0, 1, 2, and position n
            ' in every list describes visible column n.
            Dim extractAddField As String() = Split(asfld0view, "|PMS|")
            aDataStru = Split(extractAddField(0), ",")
            newBatchla = Replace(extractAddField(0), "asFld", "")
            aFieldNames = Split(newBatchla, ",")
            aFieldCap = Split(extractAddField(1), ",")
            aFieldWid = Split(extractAddField(2), ",")
            aFieldAlign = Split(extractAddField(3), ",")
            ' With the default layout, section 5 is 1, so nFieldSize is 1 and the batch field
            ' later receives initial focus.
            nFieldSize = Val(extractAddField(5))
            InfoToDisplay1 = extractAddField(6)

        End If
        ' The extra info is read by position, and its parts are copied into the locals that
        ' follow.
        AdditionalInfoDisplay = Split(InfoToDisplay1, ";")
        AddField1 = AdditionalInfoDisplay(0)
        AddField2 = AdditionalInfoDisplay(1)
        AddField3 = AdditionalInfoDisplay(2)
        AddField4 = AdditionalInfoDisplay(3)
        SearchForFocus = AdditionalInfoDisplay(4)
        valOfkeyWord = Val(AdditionalInfoDisplay(5))
        rsBillingOn.Close()
        ' A product code of 0 means no product was chosen on the calling screen, so the popup is
        ' skipped entirely and the user stays on the calling box.
        If ProductCode = 0 Then
            CallingObject.Focus()
        Else
            With asFrmBatchList
                ' The grid is rebuilt from scratch on every call with 55 columns and two header
                ' rows. Row 0 holds captions and row 1 holds the asfldN markers that every later
                ' lookup searches.
                .asGrid.Rows = 0
                .asGrid.Cols = 55
                .asGrid.Rows += 2
                asR = 0

                ' Columns 0 to 22 get default captions here, but their widths are zeroed just
                ' below and the layout copy overwrites them. The authoritative per-batch data
                ' lives only in the block from 31 to 53.
                .asGrid.TextMatrix(asR, 0) = "PUR TAX" : .asGrid.TextMatrix(asR, 1) = "BATCH NAME"
                .asGrid.TextMatrix(asR, 2) = "QTY" : .asGrid.TextMatrix(asR, 3) = "EXP DATE"
                .asGrid.TextMatrix(asR, 4) = "MRP" : .asGrid.TextMatrix(asR, 5) = "SCHEME"
                .asGrid.TextMatrix(asR, 6) = "SALE RATE" : .asGrid.TextMatrix(asR, 7) = "TRADE RATE"
                .asGrid.TextMatrix(asR, 8) = "INST RATE" : .asGrid.TextMatrix(asR, 9) = "PUR RATE" 'PURCHASE RATE
                .asGrid.TextMatrix(asR, 10) = "NET RATE" : .asGrid.TextMatrix(asR, 11) = "PUR DIS"    'NET AFTER DISC
                .asGrid.TextMatrix(asR, 12) = "PUR NET DIS" : .asGrid.TextMatrix(asR, 13) = "S MARGIN"
                .asGrid.TextMatrix(asR, 14) = "SUPPLIER" : .asGrid.TextMatrix(asR, 15) = "INVNO"
                .asGrid.TextMatrix(asR, 16) = "DATE" : .asGrid.TextMatrix(asR, 17) = "GODOWN"
                .asGrid.TextMatrix(asR, 18) = "CASES"
                .asGrid.TextMatrix(asR, 19) = "DISC"
                .asGrid.TextMatrix(asR, 20) = "TAX PLAN"
                .asGrid.TextMatrix(asR, 21) = "ACT PUR RATE"
                .asGrid.TextMatrix(asR, 22) = "MFGDT"
                ' Data block: column 31 plus N holds field N and carries marker asfldN in row 1,
                ' so column 33 is asfld2, the quantity. The layout copy depends on this offset of
                ' 31. A new field must therefore go at column 31 plus its number and get a
                ' matching marker.
                .asGrid.TextMatrix(asR, 31) = "PUR TAX" : .asGrid.TextMatrix(1, 31) = "asfld0"
                .asGrid.TextMatrix(asR, 32) = "BATCH NAME" : .asGrid.TextMatrix(1, 32) = "asfld1"
                .asGrid.TextMatrix(asR, 33) = "QTY" : .asGrid.TextMatrix(1, 33) = "asfld2"
                .asGrid.TextMatrix(asR, 34) = "EXP DATE" : .asGrid.TextMatrix(1, 34) = "asfld3"
                .asGrid.TextMatrix(asR, 35) = "MRP" : .asGrid.TextMatrix(1, 35) = "asfld4"
                .asGrid.TextMatrix(asR, 36) = "SCHEME" : .asGrid.TextMatrix(1, 36) = "asfld5"
                .asGrid.TextMatrix(asR, 37) = "SALE RATE" : .asGrid.TextMatrix(1, 37) = "asfld6"
                .asGrid.TextMatrix(asR, 38) = "TRADE RATE" : .asGrid.TextMatrix(1, 38) = "asfld7"
                .asGrid.TextMatrix(asR, 39) = "INST RATE" : .asGrid.TextMatrix(1, 39) = "asfld8"
                .asGrid.TextMatrix(asR, 40) = "PUR RATE" : .asGrid.TextMatrix(1, 40) = "asfld9" 'PURCHASE RATE
                .asGrid.TextMatrix(asR, 41) = "NET RATE" : .asGrid.TextMatrix(1, 41) = "asfld10"    'NET AFTER DISC
                .asGrid.TextMatrix(asR, 42) = "PUR DIS" : .asGrid.TextMatrix(1, 42) = "asfld11"
                .asGrid.TextMatrix(asR, 43) = "PUR NET DIS" : .asGrid.TextMatrix(1, 43) = "asfld12"
                .asGrid.TextMatrix(asR, 44) = "S MARGIN" : .asGrid.TextMatrix(1, 44) = "asfld13"
                .asGrid.TextMatrix(asR, 45) = "SUPPLIER" : .asGrid.TextMatrix(1, 45) = "asfld14"
                .asGrid.TextMatrix(asR, 46) = "INVNO"
                .asGrid.TextMatrix(asR, 47) = "DATE"
                .asGrid.TextMatrix(1, 46) = "asfld15"
                .asGrid.TextMatrix(1, 47) = "asfld16"
                .asGrid.TextMatrix(asR, 48) = "GODOWN" : .asGrid.TextMatrix(1, 48) = "asfld17"
                .asGrid.TextMatrix(asR, 49) = "CASES" : .asGrid.TextMatrix(1, 49) = "asfld18"
                .asGrid.TextMatrix(asR, 50) = "DISC" : .asGrid.TextMatrix(1, 50) = "asfld19"
                .asGrid.TextMatrix(asR, 51) = "S. TAX PLAN" : .asGrid.TextMatrix(1, 51) = "asfld20"
                .asGrid.TextMatrix(asR, 52) = "ACT PUR RATE" : .asGrid.TextMatrix(1, 52) = "asfld21"
                .asGrid.TextMatrix(asR, 53) = "MFGDT" : .asGrid.TextMatrix(1, 53) = "asfld22"

                ' Every column starts hidden. Only the layout copy later gives visible columns a
                ' width.
                For asR = 0 To .asGrid.Cols - 1
                    .asGrid.ColWidth(asR) = 0
                Next
                'Populate
                nrow = 0
                ' Sets the DAO table indexes used by Seek. Mytable3 is searched by party code
                ' further down when no billing-on keyword is known.
                Mytable2.Index = "stock1" : Mytable3.Index = "party1"

                actBatchSettingValue = actBatchSettingValue & vbNewLine & "2 Start:  " & Format(Now, "hh:mm:ss")
                ' The product's group may name the rate it is billed on. A null group value
                ' becomes an empty string so that the fallback below applies.
                mystring = "select iif([group].[billingon] is null,'',[group].[billingon]) as BillingOn  " & _
                    " from product left join [group] on product.groupname=[group].[groupname] " & _
                    " where product.pno1=" & Trim(ProductCode)
                rsBillingOn = Db.OpenRecordset(mystring)
                actBatchSettingValue = actBatchSettingValue & vbNewLine & "2 End: " & Format(Now, "hh:mm:ss")
                If rsBillingOn.RecordCount > 0 Then
                    sPartyBillingOn = rsBillingOn.Fields("BillingOn").Value
                Else
                    sPartyBillingOn = ""
                End If
                rsBillingOn.Close()
                ' Falls back to the billingOn argument when the group gives no keyword, so
                ' sPartyBillingOn is empty only when both sources are empty.
                If sPartyBillingOn = "" Then
                    sPartyBillingOn = billingOn
                End If

                'Purpose is to decide to populate stock from diststock and also stock quantity
                Dim asTableName = "diststock"
                If UCase(InvoiceType) = "TRANSFEROUT" Then
                    asTableName = "tdiststock"
                End If
                actBatchSettingValue = actBatchSettingValue & vbNewLine & "3 Start: " & Format(Now, "hh:mm:ss")
                ' The listing mode sets the filter and order. Modes 1 and 2 join product for its
                ' purchase tax as PTAx. Modes 3 and 4 order by entry date ascending, 5 and 6
                ' descending, and 7 and 8 by expiry ascending. Modes 11 and 12 add the product
                ' master rates and sort batches equal to mbatch first, since Access sorts True,
                ' -1, before False. The even mode of each pair keeps only quantity above 0, and
                ' any other value lists all rows unsorted.
                If GetParameterDataTable(asTableName, False, 0) = 1 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE,product.purchaseTax as PTAx from stock inner join product on stock.pno1 = product.pno1 where (stock.pno1=" & Trim(ProductCode) & ")")
                ElseIf GetParameterDataTable(asTableName, False, 0) = 2 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE,product.purchasetax  as PTAx  from stock inner join product on stock.pno1 = product.pno1 where (stock.pno1=" & Trim(ProductCode) & " and quantity>0)")
                ElseIf GetParameterDataTable(asTableName, False, 0) = 3 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE from stock where (pno1=" & Trim(ProductCode) & ")order by entdate asc")
                ElseIf GetParameterDataTable(asTableName, False, 0) = 4 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE from stock where (pno1=" & Trim(ProductCode) & " and quantity>0) order by entdate asc")
                ElseIf GetParameterDataTable(asTableName, False, 0) = 5 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE from stock where (pno1=" & Trim(ProductCode) & ")order by entdate desc")
                ElseIf GetParameterDataTable(asTableName, False, 0) = 6 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE from stock where (pno1=" & Trim(ProductCode) & " and quantity>0) order by entdate desc")
                ElseIf GetParameterDataTable(asTableName, False, 0) = 7 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE from stock where (pno1=" & Trim(ProductCode) & ")order by expdate asc")
                ElseIf GetParameterDataTable(asTableName, False, 0) = 8 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE from stock where (pno1=" & Trim(ProductCode) & " and quantity>0) order by expdate asc")
                ElseIf GetParameterDataTable(asTableName, False, 0) = 11 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE,product.mbatch as MBatch,product.salerate as Srate, Product.traderate as Trate,product.Mrp as MRate,product.Instrate as IRate, Product.PurchaseRate AS prate from stock " & _
                        " left join product on stock.pno1 = product.pno1" & _
                        " where (stock.pno1=" & Trim(ProductCode) & ") order by (batchno=mbatch)  ")
                ElseIf GetParameterDataTable(asTableName, False, 0) = 12 Then
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE,product.mbatch as MBatch,product.salerate as Srate, Product.traderate as Trate,product.Mrp as MRate,product.Instrate as IRate, Product.PurchaseRate AS prate from stock " & _
                              " left join product on stock.pno1 = product.pno1" & _
                              " where (stock.pno1=" & Trim(ProductCode) & " and quantity>0) order by (batchno=mbatch)  ")
                Else
                    rsStockForProduct = Db.OpenRecordset("select stock.pno1,stock.scheme,stock.expdate,stock.quantity,stock.fquantity,stock.batchno,stock.purchasetax,stock.mrp,stock.instrate,stock.traderate,stock.salerate,stock.excise,stock.PRateWExcise,stock.purchaserate,stock.discount,stock.netrate,stock.TOUTTAX,stock.SALETAX,stock.MFGDATE from stock where (pno1=" & Trim(ProductCode) & ")")
                End If

                actBatchSettingValue = actBatchSettingValue & vbNewLine & "3 End: " & Format(Now, "hh:mm:ss")

                ' asDataFound decides, once the grid is built, whether the dialog opens at all or
                ' the user only sees Batch Not Available.
                If rsStockForProduct.RecordCount > 0 Then
                    rsStockForProduct.MoveFirst()
                    asDataFound = True
                End If

                ' Walking the recordset to EOF leaves npstock at the number of stock rows for the
                ' product.
                npstock = 0
                While rsStockForProduct.EOF = False
                    npstock += 1
                    rsStockForProduct.MoveNext()
                End While


                ' nFreeQty holds the party's agreed rate for this product from PartyDetailRate, or
                ' 0 when there is none. A positive value later replaces the sale rate written to
                ' SaleRateObject.
                nFreeQty = 0

                If asPartyCode > 0 Then
                    rsPurchaseate = Db.OpenRecordset("select rate from PartyDetailRate where pcode=" & asPartyCode & " and product=" & ProductCode)
                    pResult = 0
                    pResult = rsPurchaseate.RecordCount
                    If pResult > 0 Then
                        nFreeQty = rsPurchaseate.Fields("rate").Value
                    End If
                    rsPurchaseate.Close()
                End If
                nBatch = 1
                asGodown = 0
                asStockQuantity = 0
                'Existing Stock - Top
                If rsStockForProduct.RecordCount > 0 Then rsStockForProduct.MoveFirst()
                While rsStockForProduct.EOF = False
                    asPTax = ""
                    ' One grid row is appended per stock record, and nBatch is taken from the new
                    ' row count, so each record lands on the last row.
                    .asGrid.Rows += 1
                    nBatch = .asGrid.Rows - 1
                    ' Purchase tax comes from the stock row. When that is blank it comes from the
                    ' product's PTAx column, which only modes 1 and 2 select. The tax percentage
                    ' of the latest purchase, transfer-in or challan line may still replace it
                    ' further down.
                    If IsDBNull(rsStockForProduct.Fields("purchasetax").Value) = False Then
                        asPTax = rsStockForProduct.Fields("purchasetax").Value
                    End If

                    If LTrim(RTrim(asPTax)) = "" Then
                        asPTax = rsStockForProduct.Fields("ptax").Value
                    End If

                    .asGrid.TextMatrix(nBatch, 31) = asPTax
                    .asGrid.TextMatrix(nBatch, 32) = rsStockForProduct.Fields("batchno").Value

                    mystring = ""
                    ' A blank batch number marks stock kept without batches. Its MRP, trade, sale
                    ' and institutional rates come from the product master, as selected in modes
                    ' 11 and 12, whenever the master value is nonzero. Otherwise the stock row's
                    ' own rate is used.
                    If rsStockForProduct.Fields("batchno").Value = mystring Then
                        asGodown = 1
                        If rsStockForProduct.Fields("mrate").Value = 0 Then
                            dblMRP = rsStockForProduct.Fields("mrp").Value
                        Else
                            dblMRP = rsStockForProduct.Fields("mrate").Value
                        End If

                        If rsStockForProduct.Fields("irate").Value = 0 Then
                            dblInstRate = rsStockForProduct.Fields("instrate").Value
                        Else
                            dblInstRate = rsStockForProduct.Fields("irate").Value

                        End If

                        If rsStockForProduct.Fields("trate").Value = 0 Then
                            dblTraderate = rsStockForProduct.Fields("traderate").Value
                        Else
                            dblTraderate = rsStockForProduct.Fields("trate").Value
                        End If

                        If rsStockForProduct.Fields("srate").Value = 0 Then
                            dblSalerate = rsStockForProduct.Fields("salerate").Value
                        Else
                            dblSalerate = rsStockForProduct.Fields("srate").Value
                        End If


                        ' Purchase rate for a blank batch when the product has no master purchase
                        ' rate: the stock purchase rate plus excise, with null excise counting as
                        ' 0. A positive PRateWExcise replaces that sum when excise is positive.
                        ' For example, purchaserate 100 and excise 5 give 105, but a PRateWExcise
                        ' of 104 gives 104.
                        If rsStockForProduct.Fields("prate").Value = 0 Then
                            vPurchaserate = rsStockForProduct.Fields("purchaserate").Value + IIf(IsDBNull(rsStockForProduct.Fields("excise").Value), 0, rsStockForProduct.Fields("excise").Value)
                            If rsStockForProduct.Fields("excise").Value > 0 Then
                                If rsStockForProduct.Fields("PRateWExcise").Value > 0 Then
                                    vPurchaserate = rsStockForProduct.Fields("PrateWExcise").Value
                                Else
                                    vPurchaserate = rsStockForProduct.Fields("purchaserate").Value + rsStockForProduct.Fields("excise").Value

                                End If
                            End If
                        Else
                            vPurchaserate = rsStockForProduct.Fields("purchaserate").Value
                        End If


                    Else
                        ' Batched stock always uses the stock row's own rates. Its purchase rate
                        ' follows the same excise rule, falling back to the plain purchase rate
                        ' when excise is not positive.
                        dblMRP = rsStockForProduct.Fields("mrp").Value
                        dblInstRate = rsStockForProduct.Fields("instrate").Value
                        dblTraderate = rsStockForProduct.Fields("traderate").Value
                        dblSalerate = rsStockForProduct.Fields("salerate").Value
                        If rsStockForProduct.Fields("excise").Value > 0 Then
                            If rsStockForProduct.Fields("PRateWExcise").Value > 0 Then
                                vPurchaserate = rsStockForProduct.Fields("PrateWExcise").Value
                            Else
                                vPurchaserate = rsStockForProduct.Fields("purchaserate").Value + IIf(IsDBNull(rsStockForProduct.Fields("excise").Value), 0, rsStockForProduct.Fields("excise").Value)
                            End If
                        Else
                            vPurchaserate = rsStockForProduct.Fields("purchaserate").Value
                        End If

                    End If

                    ' asStockQuantityBasis names the stock field to treat as quantity. Whole
                    ' quantities are written unchanged, while fractional ones are formatted to at
                    ' most three decimals, so 1.23456 shows as 1.235. The same formatted value is
                    ' added to the running stock total.
                    strSource = asStockQuantityBasis()
                    If Not Int(rsStockForProduct.Fields(strSource).Value) = rsStockForProduct.Fields(strSource).Value Then
                        .asGrid.TextMatrix(nBatch, 33) = Format(rsStockForProduct.Fields(strSource).Value, "########0.0##")
                        asStockQuantity = asStockQuantity + Format(rsStockForProduct.Fields(strSource).Value, "########0.0##")
                    Else
                        .asGrid.TextMatrix(nBatch, 33) = rsStockForProduct.Fields(strSource).Value
                        asStockQuantity = asStockQuantity + rsStockForProduct.Fields(strSource).Value
                    End If


                    ' Cases text for the batch is the quantity divided by the product's noofcase,
                    ' with any remainder after a dash. Quantity 25 with noofcase 12 gives 2-1, and
                    ' quantity 24 gives 2. With noofcase 0 or 1 the cases cell is not written.
                    If newbatchoneentry = True Then
                        actBatchSettingValue = actBatchSettingValue & vbNewLine & "4 Start: " & Format(Now, "hh:mm:ss")

                        SqlStr = "select noofcase from product where pno1=" & Trim(ProductCode)
                        rsStockCase = Db.OpenRecordset(SqlStr)
                        actBatchSettingValue = actBatchSettingValue & vbNewLine & "4 End: " & Format(Now, "hh:mm:ss")
                        If rsStockCase.RecordCount > 0 Then
                            pOpenCases = rsStockCase.Fields("noofcase").Value
                        Else
                            pOpenCases = 0
                        End If
                        rsStockCase.Close()
                        If pOpenCases > 1 Then
                            If Val(rsStockForProduct.Fields(strSource).Value) > 0 Then
                                ' Int and Mod split the quantity into full cases and leftover
                                ' units.
                                PCase = Int(Val(rsStockForProduct.Fields(strSource).Value) / pOpenCases)
                                pk = Int(Val(rsStockForProduct.Fields(strSource).Value) Mod pOpenCases)
                                If pk > 0 Then
                                    SqlStr = PCase & "-" & pk
                                Else
                                    SqlStr = PCase
                                End If
                            Else
                                SqlStr = ""
                            End If
                            .asGrid.TextMatrix(nBatch, 49) = SqlStr
                        End If
                    End If
                    ' Expiry is shown only when the useexpdate parameter is on. The format is day,
                    ' month and year when UseDateInDMY is set, and month and year otherwise.
                    If GetParameterDataTable("useexpdate", False, 0) = True Then
                        .asGrid.TextMatrix(nBatch, 34) = Format(rsStockForProduct.Fields("expdate").Value, IIf(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    End If
                    .asGrid.TextMatrix(nBatch, 35) = Format(dblMRP, "########0.00")
                    dblActPurchaseRate = 0
                    ' NRCode and sBatchNO key every per-batch lookup below. The local VbLf
                    ' collects this batch's scheme text.
                    NRCode = rsStockForProduct.Fields("pno1").Value : sBatchNO = rsStockForProduct.Fields("batchno").Value
                    VbLf = "" : SearchForFocus = ""

                    actBatchSettingValue = actBatchSettingValue & vbNewLine & "5 Start: " & Format(Now, "hh:mm:ss")

                    ' Opening-stock values for the batch are fetched first and used only when no
                    ' purchase, transfer-in or challan line exists for it. Single quotes in the
                    ' batch number are doubled so the SQL string literal stays intact.
                    mystring = "select purchaserate,scheme,quantity,quantityfree from prodstockopening " & _
                                  "where (pno1=" & LTrim(RTrim(Str(NRCode))) & " and batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "')"
                    rsOpening = Db.OpenRecordset(mystring)

                    ' Builds one union of the latest purchase, transfer-in and challan lines for
                    ' this product and batch. Each part is limited to the highest numeric sno in
                    ' its own source that contains the batch. actRate prefers actualrate and falls
                    ' back to purchaserate when actualrate is 0. Sorting by sdate descending, then
                    ' scheme, billed and free quantity, puts the most recent source line first.
                    Dim stTemp As New System.Text.StringBuilder
                    stTemp.Append("SELECT 'PUR' as tp,val(p.sno) as nSno, p.sno,p.sdate,pd.taxper, ")
                    stTemp.Append("pd.scheme,pd.qtybilled,pd.qtyfree,pd.falsescheme,iif(pd.actualrate=0,pd.purchaserate,pd.actualrate) as actRate from purchase p ")
                    stTemp.Append("inner join purchasedetail pd on p.sno=pd.sno ")
                    stTemp.Append("where pd.pno1=" & LTrim(RTrim(Str(NRCode))) & " and pd.batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "' ")
                    stTemp.Append("and p.sno =(select max(val(p1.sno)) from purchase as p1 inner join purchasedetail as pd1 on p1.sno=pd1.sno ")
                    stTemp.Append("where pd1.batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "'  and pd1.pno1=" & LTrim(RTrim(Str(NRCode))) & ") ")

                    stTemp.Append(" union  SELECT 'TIN' as tp,val(p.sno) as nSno, p.sno,p.sdate,pd.taxper, ")
                    stTemp.Append("pd.scheme,pd.qtybilled,pd.qtyfree,pd.falsescheme,iif(pd.actualrate=0,pd.purchaserate,pd.actualrate) as actRate from transferin p ")
                    stTemp.Append("inner join transferindetail pd on p.sno=pd.sno ")
                    stTemp.Append("where pd.pno1=" & LTrim(RTrim(Str(NRCode))) & " and pd.batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "' ")
                    stTemp.Append(" and p.sno =(select max(val(p1.sno)) from transferin as p1 inner join transferindetail as pd1 on p1.sno=pd1.sno ")
                    stTemp.Append("where pd1.batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "'   and pd1.pno1=" & LTrim(RTrim(Str(NRCode))) & ") ")

                    stTemp.Append(" union  select 'CHN' as tp, val(p.sno) as nSno,p.sno,p.sdate,pd.taxper, ")
                    stTemp.Append("pd.scheme,pd.qtybilled,pd.qtyfree,pd.falsescheme,iif(pd.actualrate=0,pd.purchaserate,pd.actualrate) as actRate from challan p ")
                    stTemp.Append("inner join challandetail pd on p.sno=pd.sno ")
                    stTemp.Append("where pd.pno1=" & LTrim(RTrim(Str(NRCode))) & " and pd.batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "' ")
                    stTemp.Append(" and p.sno =(select max(val(p1.sno)) from challan as p1 inner join challandetail as pd1 on p1.sno=pd1.sno ")
                    stTemp.Append("where pd1.batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "'  and pd1.pno1=" & LTrim(RTrim(Str(NRCode))) & ") ")
                    SqlStr = stTemp.ToString & " order by sdate desc ,pd.scheme desc, pd.qtybilled desc, pd.qtyfree desc"
                    rsDistriStock = Db.OpenRecordset(SqlStr)
                    actBatchSettingValue = actBatchSettingValue & vbNewLine & "5 End: " & Format(Now, "hh:mm:ss")
                    SqlStr = ""

                    VbLf = ""

                    ' Scheme text is taken from that first line in priority order: falsescheme,
                    ' then scheme, then a ratio built from billed and free quantities. The line's
                    ' tax percentage and actual rate are also kept for the tax and
                    ' actual-purchase-rate columns.
                    If rsDistriStock.RecordCount > 0 Then
                        dblActPurchaseRate = rsDistriStock.Fields("actRate").Value
                        asPTax = ""
                        asPTax = rsDistriStock.Fields("taxper").Value
                        If Len(rsDistriStock.Fields("falsescheme").Value) > 0 Then
                            VbLf = rsDistriStock.Fields("falsescheme").Value
                        ElseIf Len(rsDistriStock.Fields("scheme").Value) > 0 Then
                            VbLf = rsDistriStock.Fields("scheme").Value
                        Else
                            ' The ratio is reduced only when free quantity is positive. Billed is
                            ' truncated, and if it divides evenly by free the pair becomes billed
                            ' over free to 1, so 10 billed with 2 free gives 5+1. Otherwise each
                            ' divisor from 2 up to the smaller value is tried once, so 10 and 4
                            ' become 5+2.
                            If rsDistriStock.Fields("qtyfree").Value > 0 Then
                                If Int(rsDistriStock.Fields("qtybilled").Value) = rsDistriStock.Fields("qtybilled").Value Or (Int(rsDistriStock.Fields("qtyfree").Value) = rsDistriStock.Fields("qtyfree").Value And rsDistriStock.Fields("qtyfree").Value > 0) Then
                                    nQTYBILLED = Int(rsDistriStock.Fields("qtybilled").Value)
                                    If InStr(rsDistriStock.Fields("qtyfree").Value, ".") > 0 Then
                                        nqtyfree = rsDistriStock.Fields("qtyfree").Value
                                    Else
                                        nqtyfree = Int(rsDistriStock.Fields("qtyfree").Value)
                                    End If
                                    If nQTYBILLED < nqtyfree Then
                                        asExtractFrom = nQTYBILLED
                                    Else
                                        asExtractFrom = nqtyfree
                                    End If
                                    ' Mod is a floating remainder on these Single values, so a
                                    ' fractional free quantity can still divide evenly. For
                                    ' example, 10 billed with 0.5 free gives 20+1.
                                    If nQTYBILLED Mod nqtyfree = 0 Then
                                        nQTYBILLED = nQTYBILLED / nqtyfree : nqtyfree = 1
                                    End If
                                    dteven = nQTYBILLED
                                    dteodd = nqtyfree
                                    asEData = 2
                                    Do While asEData <= asExtractFrom
                                        If dteven Mod asEData = 0 And dteodd Mod asEData = 0 Then
                                            dteven = dteven / asEData
                                            dteodd = dteodd / asEData
                                            asEData = asEData + 1
                                        Else
                                            asEData = asEData + 1
                                        End If
                                    Loop
                                Else
                                    ' When neither quantity is whole, no reduction happens and
                                    ' both keep their decimals, formatted to at most three places.
                                    dteven = Format(rsDistriStock.Fields("qtybilled").Value, "#####0.0##")
                                    dteodd = Format(rsDistriStock.Fields("qtyfree").Value, "#####0.0##")
                                End If
                            Else
                                dteven = Format(rsDistriStock.Fields("qtybilled").Value, "#####0.0##")
                                dteodd = Format(rsDistriStock.Fields("qtyfree").Value, "#####0.0##")
                            End If
                            If dteven > 0 And dteodd > 0 Then
                                VbLf = LTrim(RTrim(Str(dteven))) & "+" & LTrim(RTrim(Str(dteodd)))
                            End If
                        End If
                    Else
                        ' With no transaction line, the opening-stock row supplies the actual
                        ' purchase rate. It also gives either its own scheme text or a ratio from
                        ' its quantity and quantityfree, reduced the same way.
                        If rsOpening.RecordCount > 0 Then
                            dblActPurchaseRate = rsOpening.Fields("purchaserate").Value
                            If Not Trim(rsOpening.Fields("scheme").Value) = "" Then
                                VbLf = rsOpening.Fields("scheme").Value
                            Else
                                If ((Int(rsOpening.Fields("quantity").Value) = rsOpening.Fields("quantity").Value Or Int(rsOpening.Fields("quantityfree").Value) = rsOpening.Fields("quantityfree").Value) And rsOpening.Fields("quantityfree").Value > 0) Then
                                    nQTYBILLED = Int(rsOpening.Fields("quantity").Value)
                                    If InStr(rsOpening.Fields("quantityfree").Value, ".") > 0 Then
                                        nqtyfree = rsOpening.Fields("quantityfree").Value
                                    Else
                                        nqtyfree = Int(rsOpening.Fields("quantityfree").Value)
                                    End If
                                    If nQTYBILLED < nqtyfree Then
                                        asExtractFrom = nQTYBILLED
                                    Else
                                        asExtractFrom = nqtyfree
                                    End If
                                    If nQTYBILLED Mod nqtyfree = 0 Then
                                        nQTYBILLED = nQTYBILLED / nqtyfree : nqtyfree = 1
                                    End If
                                    dteven = nQTYBILLED
                                    dteodd = nqtyfree
                                    asEData = 2
                                    Do While asEData <= asExtractFrom
                                        If dteven Mod asEData = 0 And dteodd Mod asEData = 0 Then
                                            dteven = dteven / asEData
                                            dteodd = dteodd / asEData
                                            asEData = asEData + 1
                                        Else
                                            asEData = asEData + 1
                                        End If
                                    Loop
                                Else
                                    dteven = Format(rsOpening.Fields("quantity").Value, "#####0.0##")
                                    dteodd = Format(rsOpening.Fields("quantityfree").Value, "#####0.0##")
                                End If
                                If dteven > 0 And dteodd > 0 Then
                                    VbLf = LTrim(RTrim(Str(dteven))) & "+" & LTrim(RTrim(Str(dteodd)))
                                End If
                                ' A ratio text containing # is dropped, leaving the scheme blank.
                                If InStr(VbLf, "#") > 0 Then
                                    VbLf = ""
                                End If
                            End If

                        End If
                    End If

                    rsDistriStock.Close()

                    ' Column 36 (asfld5) receives the scheme. Purchase tax in column 31 is
                    ' replaced only by a non-blank tax from the transaction line.
                    .asGrid.TextMatrix(nBatch, 36) = VbLf
                    If LTrim(RTrim(asPTax)) <> "" Then
                        .asGrid.TextMatrix(nBatch, 31) = asPTax
                    End If
                    actBatchSettingValue = actBatchSettingValue & vbNewLine & "6 Start: " & Format(Now, "hh:mm:ss")
                    ' vDestBatch becomes the rate named by the billing keyword, matched
                    ' case-insensitively against salerate, traderate, instrate, mrp and
                    ' purchaserate.
                    If sPartyBillingOn <> "" Then
                        If LCase(sPartyBillingOn) = "salerate" Then vDestBatch = dblSalerate
                        If LCase(sPartyBillingOn) = "traderate" Then vDestBatch = dblTraderate
                        If LCase(sPartyBillingOn) = "instrate" Then vDestBatch = dblInstRate
                        If LCase(sPartyBillingOn) = "mrp" Then vDestBatch = dblMRP
                        If LCase(sPartyBillingOn) = "purchaserate" Then vDestBatch = vPurchaserate
                    Else
                        'Find Party Billing On - As selected in the Rate Setting Screen
                        Mytable3.Seek("=", nPcode)
                        ' When no billing keyword is known, the party record is searched and its
                        ' billingon keyword mapped in the same way. A missing party or a null
                        ' keyword means the sale rate.
                        If Not Mytable3.NoMatch Then
                            If Mytable3.Fields("billingon").Value Is DBNull.Value Then
                                vDestBatch = dblSalerate
                            Else
                                vDestBatch = LTrim(RTrim(Mytable3.Fields("billingon").Value))
                                If LCase(vDestBatch) = "salerate" Then vDestBatch = dblSalerate
                                If LCase(vDestBatch) = "traderate" Then vDestBatch = dblTraderate
                                If LCase(vDestBatch) = "instrate" Then vDestBatch = dblInstRate
                                If LCase(vDestBatch) = "mrp" Then vDestBatch = dblMRP
                                If LCase(vDestBatch) = "purchaserate" Then vDestBatch = vPurchaserate
                            End If
                        Else
                            vDestBatch = dblSalerate
                        End If
                    End If
                    actBatchSettingValue = actBatchSettingValue & vbNewLine & "6 End: " & Format(Now, "hh:mm:ss")
                    ' Column 37, captioned SALE RATE, shows the billing-on rate whenever a keyword
                    ' is known. A group billed on MRP therefore shows the MRP here, and that value
                    ' later reaches SaleRateObject.
                    If sPartyBillingOn = "" Then
                        .asGrid.TextMatrix(nBatch, 37) = DecimalUpto24Num(dblSalerate)
                    Else
                        .asGrid.TextMatrix(nBatch, 37) = DecimalUpto24Num(vDestBatch)
                    End If
                    .asGrid.TextMatrix(nBatch, 38) = DecimalUpto24Num(dblTraderate)
                    .asGrid.TextMatrix(nBatch, 39) = DecimalUpto24Num(dblInstRate)
                    ' Purchase rate is written only when saleshowpurchaserate is 1. Net rate shows
                    ' the stock netrate when saleshownetrate is 1, or the purchase rate less the
                    ' stock discount percentage when it is 2, so 100 with 10 percent gives 90.
                    If GetParameterDataTable("saleshowpurchaserate", False, 0) = 1 Then
                        .asGrid.TextMatrix(nBatch, 40) = DecimalUpto24Num(vPurchaserate)
                    End If
                    If GetParameterDataTable("saleshownetrate", False, 0) = 1 Then
                        .asGrid.TextMatrix(nBatch, 41) = DecimalUpto24Num(rsStockForProduct.Fields("netrate").Value)
                    ElseIf GetParameterDataTable("saleshownetrate", False, 0) = 2 Then
                        dblNetDis = 0 'after discount
                        If rsStockForProduct.Fields("purchaserate").Value > 0 Then
                            dblNetDis = rsStockForProduct.Fields("purchaserate").Value - ((rsStockForProduct.Fields("purchaserate").Value * rsStockForProduct.Fields("discount").Value) / 100)
                        Else
                            dblNetDis = rsStockForProduct.Fields("purchaserate").Value
                        End If
                        .asGrid.TextMatrix(nBatch, 41) = DecimalUpto24Num(dblNetDis)
                    End If
                    ptax = "" : stax = ""
                    ' Purchase discount column: it shows the nonzero stock discount, or else the
                    ' discountper of the last purchase line for the batch. The last purchase
                    ' line's BatchToPrint is appended in brackets when it reads a+b with both
                    ' parts positive, using the last transfer-in line when no purchase line
                    ' exists. Discount 5 with 10+1 shows 5.00 (10+1).
                    If GetParameterDataTable("ShowSalePurchaseDis", False, 0) = True Then
                        If rsStockForProduct.Fields("discount").Value <> 0 Then
                            actBatchSettingValue = actBatchSettingValue & vbNewLine & "7 Start: " & Format(Now, "hh:mm:ss")
                            stax = Format(rsStockForProduct.Fields("discount").Value, "########0.00")

                            ' Ordering by sno and then moving last selects the most recent
                            ' purchase line for this batch.
                            rsPTax = Db.OpenRecordset("select BatchToPrint from purchasedetail where (pno1=" & LTrim(RTrim(Str(NRCode))) & " and batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "') order by sno,pno1")
                            If rsPTax.RecordCount > 0 Then
                                rsPTax.MoveLast(0)

                                ptax = ""
                                If IsDBNull(rsPTax.Fields("batchtoprint").Value) = False Then
                                    ptax = rsPTax.Fields("batchtoprint").Value
                                End If

                                If InStr(ptax, "+") > 0 Then
                                    showScheme = Split(ptax, "+")
                                    If Val(showScheme(0)) > 0 And Val(showScheme(1)) > 0 Then
                                        stax = stax & " (" & ptax & ")"
                                    End If
                                End If
                            End If
                            actBatchSettingValue = actBatchSettingValue & vbNewLine & "7 End: " & Format(Now, "hh:mm:ss")
                            If rsPTax.RecordCount = 0 Then
                                actBatchSettingValue = actBatchSettingValue & vbNewLine & "8 Start: " & Format(Now, "hh:mm:ss")
                                rsTransfer = Db.OpenRecordset("select BatchToPrint from transferindetail where (pno1=" & LTrim(RTrim(Str(NRCode))) & " and batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "') order by sno,pno1")
                                actBatchSettingValue = actBatchSettingValue & vbNewLine & "8 End: " & Format(Now, "hh:mm:ss")
                                If rsTransfer.RecordCount > 0 Then
                                    rsTransfer.MoveLast(0)
                                    ptax = ""
                                    If IsDBNull(rsTransfer.Fields("batchtoprint").Value) = False Then
                                        ptax = rsTransfer.Fields("batchtoprint").Value
                                    End If

                                    If InStr(ptax, "+") > 0 Then
                                        showScheme = Split(ptax, "+")
                                        If Val(showScheme(0)) > 0 And Val(showScheme(1)) > 0 Then
                                            stax = stax & " (" & ptax & ")"
                                        End If
                                    End If
                                End If
                            End If
                            .asGrid.TextMatrix(nBatch, 42) = stax
                        Else
                            actBatchSettingValue = actBatchSettingValue & vbNewLine & "9 Start: " & Format(Now, "hh:mm:ss")
                            rsPTax = Db.OpenRecordset("select discountper,batchtoprint from purchasedetail  where (pno1=" & LTrim(RTrim(Str(NRCode))) & " and batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "') order by sno,pno1")
                            actBatchSettingValue = actBatchSettingValue & vbNewLine & "9 End: " & Format(Now, "hh:mm:ss")
                            If rsPTax.RecordCount > 0 Then
                                rsPTax.MoveLast(0)
                                stax = Format(rsPTax.Fields("discountper").Value, "########0.00")
                                rsPTax.MoveLast(0)
                                ptax = ""
                                If IsDBNull(rsPTax.Fields("batchtoprint").Value) = False Then
                                    ptax = rsPTax.Fields("batchtoprint").Value
                                End If

                                If InStr(ptax, "+") > 0 Then
                                    showScheme = Split(ptax, "+")
                                    If Val(showScheme(0)) > 0 And Val(showScheme(1)) > 0 Then
                                        stax = stax & " (" & ptax & ")"
                                    End If
                                End If
                            End If
                            ' In this branch stax begins blank, so when only a transfer-in line
                            ' exists the cell holds just the bracketed a+b part.
                            If rsPTax.RecordCount = 0 Then
                                actBatchSettingValue = actBatchSettingValue & vbNewLine & "10 Start: " & Format(Now, "hh:mm:ss")
                                rsTransfer = Db.OpenRecordset("select BatchToPrint from transferindetail where (pno1=" & LTrim(RTrim(Str(NRCode))) & " and batchno='" & Replace(LTrim(RTrim(sBatchNO)), "'", "''") & "') order by sno,pno1")
                                actBatchSettingValue = actBatchSettingValue & vbNewLine & "10 End: " & Format(Now, "hh:mm:ss")
                                If rsTransfer.RecordCount > 0 Then
                                    rsTransfer.MoveLast(0)
                                    ptax = ""
                                    If IsDBNull(rsTransfer.Fields("batchtoprint").Value) = False Then
                                        ptax = rsTransfer.Fields("batchtoprint").Value
                                    End If

                                    If InStr(ptax, "+") > 0 Then
                                        showScheme = Split(ptax, "+")
                                        If Val(showScheme(0)) > 0 And Val(showScheme(1)) > 0 Then
                                            stax = stax & " (" & ptax & ")"
                                        End If
                                    End If
                                End If
                            End If
                            .asGrid.TextMatrix(nBatch, 42) = stax
                        End If
                    End If
                    ' Purchase net discount percent is how far netrate sits below purchaserate, so
                    ' netrate 90 on purchaserate 100 gives 10.00. It stays 0 when purchaserate is
                    ' not positive, which also keeps the division away from zero.
                    If GetParameterDataTable("ShowSalePurchasenetDis", False, 0) = True Then
                        cmp = 0
                        If rsStockForProduct.Fields("netrate").Value + rsStockForProduct.Fields("purchaserate").Value > 0 Then
                            If rsStockForProduct.Fields("purchaserate").Value > 0 Then
                                cmp = 100 - (rsStockForProduct.Fields("netrate").Value / rsStockForProduct.Fields("purchaserate").Value * 100)
                            End If
                        End If
                        .asGrid.TextMatrix(nBatch, 43) = Format(cmp, "########0.00")
                    End If
                    ' Sale margin is the markup of salerate over purchaserate as a percent of
                    ' purchaserate, so 120 over 100 gives 20.00. The outer test reduces to
                    ' salerate above 0, and the inner test guards the division.
                    If GetParameterDataTable("ShowSalemargin", False, 0) = True Then
                        cmp = 0
                        If rsStockForProduct.Fields("salerate").Value - rsStockForProduct.Fields("purchaserate").Value + rsStockForProduct.Fields("purchaserate").Value > 0 Then
                            If rsStockForProduct.Fields("purchaserate").Value > 0 Then
                                cmp = (rsStockForProduct.Fields("salerate").Value - rsStockForProduct.Fields("purchaserate").Value) / rsStockForProduct.Fields("purchaserate").Value * 100
                            End If
                        End If
                        .asGrid.TextMatrix(nBatch, 44) = Format(cmp, "########0.00")
                    End If
                    ' Supplier, invoice and date come from the newest purchase or transfer-in
                    ' received for the batch. Column 46 shows the source-tagged sno with the
                    ' invoice number after a slash. Column 47 shows the received date and invoice
                    ' date as dd/MM/yy joined by a colon.
                    If GetParameterDataTable("ShowSalePurchaseDetail", False, 0) = True Then
                        actBatchSettingValue = actBatchSettingValue & vbNewLine & "11 Start: " & Format(Now, "hh:mm:ss")
                        SqlStr = "select 'Pur'+Purchase.sno as sno ,purchase.invno,purchase.invdate,purchase.sdate as recdate, party.pname " & _
                                " from ((purchase inner join party on purchase.pcode = party.pcode )  inner join purchasedetail on purchase.sno=purchasedetail.sno) " & _
                                " where purchasedetail.pno1 = " & LTrim(Str(rsStockForProduct.Fields("pno1").Value)) & " and purchasedetail.batchno = '" & Replace(sBatchNO, "'", "''") & "'" & _
                                " Union " & _
                                " select 'Tin-'+transferin.sno as sno ,transferin.invno,transferin.invdate, transferin.sdate as recdate," & _
                                " party.pname  from ((transferin inner join party on transferin.pcode = party.pcode) " & _
                                " inner join transferindetail on transferin.sno=transferindetail.sno)" & _
                                " where transferindetail.pno1 = " & LTrim(Str(rsStockForProduct.Fields("pno1").Value)) & " and transferindetail.batchno = '" & Replace(sBatchNO, "'", "''") & "' order by recdate desc"
                        rsGetInvNo = Db.OpenRecordset(SqlStr)
                        actBatchSettingValue = actBatchSettingValue & vbNewLine & "11 End: " & Format(Now, "hh:mm:ss")
                        If rsGetInvNo.RecordCount > 0 Then
                            .asGrid.TextMatrix(nBatch, 45) = rsGetInvNo.Fields("pname").Value
                            .asGrid.TextMatrix(nBatch, 46) = LTrim(rsGetInvNo.Fields("sno").Value) & "/" + rsGetInvNo.Fields("invno").Value
                            .asGrid.TextMatrix(nBatch, 47) = Format(rsGetInvNo.Fields("recdate").Value, "dd/MM/yy") & ":" & Format(rsGetInvNo.Fields("invdate").Value, "dd/MM/yy")
                            AddField = AddField + 3
                        Else
                            ' With no such line, asGetDataFromCompanyListForBatch supplies a text
                            ' split on ||, whose first three parts fill the same three columns. A
                            ' blank result leaves them empty.
                            actBatchSettingValue = actBatchSettingValue & vbNewLine & "12 Start: " & Format(Now, "hh:mm:ss")
                            Text = asGetDataFromCompanyListForBatch(Val(LTrim(Str(rsStockForProduct.Fields("pno1").Value))), rsStockForProduct.Fields("batchno").Value)
                            actBatchSettingValue = actBatchSettingValue & vbNewLine & "12 End: " & Format(Now, "hh:mm:ss")
                            If Not Trim(Text) = "" Then
                                CompanyList = Split(Text, "||")
                                .asGrid.TextMatrix(nBatch, 45) = CompanyList(0)
                                .asGrid.TextMatrix(nBatch, 46) = CompanyList(1)
                                .asGrid.TextMatrix(nBatch, 47) = CompanyList(2)
                                AddField = AddField + 3
                            End If
                        End If
                    End If
                    ' Godown quantities for the batch are read only when the godown parameter is
                    ' on and the godown table has rows.
                    actBatchSettingValue = actBatchSettingValue & vbNewLine & "13 Start: " & Format(Now, "hh:mm:ss")
                    mystring = "select * from godown"
                    rsBillingOn = Db.OpenRecordset(mystring)
                    asRTrim = rsBillingOn.RecordCount
                    If asRTrim > 0 And GetParameterDataTable("godown", False, 0) = True Then
                        rsBillingOn.MoveFirst()
                        While rsBillingOn.EOF = False
                            asQty = 0
                            asQty = asGetGodownWiseQuntityFromStockGodownTable(NRCode, sBatchNO, rsBillingOn.Fields("godownname").Value)
                            .asGrid.TextMatrix(nBatch, 48) = asQty
                            rsBillingOn.MoveNext()
                        End While
                    End If
                    actBatchSettingValue = actBatchSettingValue & vbNewLine & "13 End: " & Format(Now, "hh:mm:ss")
                    rsBillingOn.Close()
                    ' Column 50 shows the stock row's discount as stored, without formatting.
                    .asGrid.TextMatrix(nBatch, 50) = rsStockForProduct.Fields("DISCOUNT").Value
                    ' With batch-wise tax plans, column 51 takes the stock row's TOUTTAX for
                    ' transfer-out when that is present, and SALETAX otherwise. Other invoice
                    ' types use SALETAX only. Null or empty values give an empty cell.
                    If BatchWiseTaxPlan Then
                        If InvoiceType = "TRANSFEROUT" Then
                            If Not IsDBNull(rsStockForProduct.Fields("TOUTTAX").Value) Then
                                If Not rsStockForProduct.Fields("TOUTTAX").Value.ToString = "" Then
                                    .asGrid.TextMatrix(nBatch, 51) = rsStockForProduct.Fields("TOUTTAX").Value
                                ElseIf Not IsDBNull(rsStockForProduct.Fields("SALETAX").Value) Then
                                    If Not rsStockForProduct.Fields("SALETAX").Value.ToString = "" Then
                                        .asGrid.TextMatrix(nBatch, 51) = rsStockForProduct.Fields("SALETAX").Value
                                    Else
                                        .asGrid.TextMatrix(nBatch, 51) = ""
                                    End If
                                End If
                            ElseIf Not IsDBNull(rsStockForProduct.Fields("SALETAX").Value) Then
                                If Not rsStockForProduct.Fields("SALETAX").Value.ToString = "" Then
                                    .asGrid.TextMatrix(nBatch, 51) = rsStockForProduct.Fields("SALETAX").Value
                                Else
                                    .asGrid.TextMatrix(nBatch, 51) = ""
                                End If
                            Else
                                .asGrid.TextMatrix(nBatch, 51) = ""
                            End If
                        Else
                            If Not IsDBNull(rsStockForProduct.Fields("SALETAX").Value) Then
                                If Not rsStockForProduct.Fields("SALETAX").Value.ToString = "" Then
                                    .asGrid.TextMatrix(nBatch, 51) = rsStockForProduct.Fields("SALETAX").Value
                                Else
                                    .asGrid.TextMatrix(nBatch, 51) = ""
                                End If
                            Else
                                .asGrid.TextMatrix(nBatch, 51) = ""
                            End If
                        End If
                    End If

                    ' Column 52 shows the actual purchase rate from the latest transaction line or
                    ' opening stock, 0.00 when neither exists. Column 53 shows the manufacturing
                    ' date.
                    .asGrid.TextMatrix(nBatch, 52) = Format(dblActPurchaseRate, "#######0.00")
                    .asGrid.TextMatrix(nBatch, 53) = Format(rsStockForProduct.Fields("MFGDATE").Value, "dd/MM/yyyy")
                    nBatch = nBatch + 1
                    rsStockForProduct.MoveNext()
                    ' The EOF check ends the loop right after the final MoveNext.
                    If rsStockForProduct.EOF Then Exit While
                End While
                'FIXING ROWS OF GRID
                .asGrid.FixedRows = 2
                mystring = ""
                pack = 0 : dblWeight = 0
                actBatchSettingValue = actBatchSettingValue & vbNewLine & "14 Start: " & Format(Now, "hh:mm:ss")
                ' Product name, company, group, pack size (noofcase) and weight feed the header
                ' labels and the totals below. A null weight counts as 0.
                mystring = "select product.pname as ProductName,product.groupname,party.pname as CompanyName,product.noofcase,iif(product.Weight is null,0,product.weight) as asWeight " & _
                           " from product left join party on product.company=party.pcode" & _
                            " where product.pno1=" & Trim(ProductCode)

                rsBillingOn = Db.OpenRecordset(mystring)
                actBatchSettingValue = actBatchSettingValue & vbNewLine & "14 End: " & Format(Now, "hh:mm:ss")
                actBatchSettingValue = actBatchSettingValue & vbNewLine & "15 Start: " & Format(Now, "hh:mm:ss")
                If rsBillingOn.RecordCount > 0 Then
                    pack = rsBillingOn.Fields("noofcase").Value
                    .lblProductName.Text = rsBillingOn.Fields("productname").Value & "  [" & ProductCode & "]"
                    asProductName = rsBillingOn.Fields("productname").Value
                    .lblProdCompany.Text = rsBillingOn.Fields("CompanyName").Value
                    .lblProdGroup.Text = rsBillingOn.Fields("GroupName").Value
                    dblWeight = rsBillingOn.Fields("asWeight").Value
                End If
                rsBillingOn.Close()

                ' Layout copy: in each data row, visible column nCol receives data column 31 plus
                ' the field number at position nCol. It also gets its width, layout units times
                ' 125 so 10 becomes 1250, its alignment and its caption. Row 1 instead receives
                ' the listed marker, such as asFld2, so marker searches over columns 0 to 17 find
                ' the visible copy first.
                If Not asfld0view = "" Then
                    For nRow = 1 To .asGrid.Rows - 1
                        For nCol = 0 To UBound(aFieldNames)
                            If nRow > 1 Then
                                nVal = Val(aFieldNames(nCol))
                                .asGrid.TextMatrix(nRow, nCol) = .asGrid.TextMatrix(nRow, nVal + 31)
                                .asGrid.ColWidth(nCol) = CDbl(aFieldWid(nCol)) * 125
                                .asGrid.ColAlignment(nCol) = aFieldAlign(nCol)
                                .asGrid.TextMatrix(0, nCol) = aFieldCap(nCol)
                            Else
                                .asGrid.TextMatrix(1, nCol) = aDataStru(nCol)
                            End If
                        Next nCol
                    Next nRow
                    .asGrid.ColAlignmentFixed = 1
                End If
                ' The total quantity is summed from whichever column carries marker ASFLD2. A
                ' visible layout column is preferred, with the data block as the fallback, so the
                ' total still works when the layout leaves quantity out.
                totalLineNo = -1
                For counter = 0 To 17
                    If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD2" Then
                        totalLineNo = counter : Exit For
                    End If
                Next
                If totalLineNo < 0 Then
                    For counter = 31 To 48
                        If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD2" Then
                            totalLineNo = counter : Exit For
                        End If
                    Next
                End If
                If totalLineNo >= 0 Then
                    For nRow = 2 To .asGrid.Rows - 1

                        xTotalQty = xTotalQty + Val(.asGrid.TextMatrix(nRow, totalLineNo))
                    Next
                End If

                ' Row 1's height is set to 0 to hide the markers. lblBatches counts data rows by
                ' subtracting the two fixed rows.
                .asGrid.RowHeight(1) = 0
                .lblBatches.Text = .asGrid.Rows - 2
                .lblToQty.Text = xTotalQty
                ' The total stock quantity is also written into the caller's quantity box when one
                ' was passed.
                If Not txtQty Is Nothing Then
                    txtQty.Text = xTotalQty
                End If
                ' Total cases in the product's pack size, so a total of 30 with noofcase 12 shows
                ' 2-6. Packs of 0 or 1 show NA.
                If pack > 1 Then
                    NRetailQty = Int(xTotalQty / pack)
                    nretStockQty = Int(xTotalQty Mod pack)
                    If nretStockQty > 0 Then
                        SqlStr = NRetailQty & "-" & nretStockQty
                    Else
                        SqlStr = NRetailQty
                    End If
                Else
                    SqlStr = "NA"
                End If

                .lblCases.Text = SqlStr
                SqlStr = ""

                ' Total weight is the product weight times the total quantity, so 0.5 times 30
                ' gives 15.0. It shows NA when no weight is stored.
                If dblWeight > 0 Then  'if Weight is used
                    SqlStr = Format(dblWeight * xTotalQty, "#######0.0###")

                Else
                    SqlStr = "NA"
                End If

                .lblWeight.Text = SqlStr
                'Setting screen Location
                GetWindowRect(CallingObject.Handle.ToInt32, asWinPos)
                spriwidth = asWinPos.Top
                spristop = asWinPos.Left_Renamed
                spriHeight = asWinPos.bottom
                spriLeft = asWinPos.Right_Renamed
                sleft = spristop + asFrmBatchList.Width
                stop1 = spriwidth + asFrmBatchList.Height

                ' If the form would run past the screen's right or bottom edge, compared in twips,
                ' it is moved so it ends at the box's right or bottom edge instead.
                If sleft > Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then
                    spristop = spriLeft - asFrmBatchList.Width
                End If
                If stop1 > Microsoft.VisualBasic.Compatibility.VB6.Support.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
                    spriwidth = spriHeight - asFrmBatchList.Height
                End If
                asFrmBatchList.Top = (spriwidth)
                asFrmBatchList.Left = (spristop)
                ' Initial selection is row 2, the first batch. asBatchCol records the visible
                ' column of the batch number, which the godown fill reads later.
                .asGrid.Row = 2
                bl = False
                For counter = 0 To 17

                    If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD1" Then
                        asBatchCol = counter
                        Exit For
                    End If
                Next counter

                ' The visible column whose marker matches the layout's focus field number becomes
                ' current, so focus field 1 selects the ASFLD1 batch column. Column 1 is used when
                ' none matches.
                For counter = 0 To 17
                    ReturningDataSearched = UCase(.asGrid.TextMatrix(1, counter))
                    fieldName = UCase("ASFLD" & Trim(nFieldSize))
                    If ReturningDataSearched = fieldName Then
                        .asGrid.Col = counter
                        bl = True
                        Exit For
                    End If
                Next counter
                If bl = False Then .asGrid.Col = 1
                ' cbEscaped is cleared before the dialog is shown, and the form's check state
                ' afterwards tells whether the user left without choosing. It is preset when the
                ' grid has no data rows.
                .cbEscaped.Checked = False
                If sPartyBillingOn = "" Then
                    .lblBillingOn.Text = billingOn
                Else
                    .lblBillingOn.Text = sPartyBillingOn
                End If
                ' Frames 3 to 6 are placed just under Frame1, and the form height is fitted to
                ' Frame3. With fewer than 6 or with 10 or more batches the margin is 6.66, and
                ' with 6 to 9 batches it is 3.66.
                If Val(.lblBatches.Text) < 6 Then
                    .Frame3.Top = .Frame1.Top + .Frame1.Height + 3.33
                    .Frame4.Top = .Frame1.Top + .Frame1.Height + 3.33
                    .Frame5.Top = .Frame1.Top + .Frame1.Height + 3.33
                    .Frame6.Top = .Frame1.Top + .Frame1.Height + 3.33
                    .Height = .Frame3.Top + .Frame3.Height + 6.66
                Else
                    If Val(.lblBatches.Text) > 5 And Val(.lblBatches.Text) < 10 Then
                        asR = Val(.lblBatches.Text) - 5
                        asQ = asR * 275
                        .Frame3.Top = .Frame1.Top + .Frame1.Height + 3.33
                        .Frame4.Top = .Frame1.Top + .Frame1.Height + 3.33
                        .Frame5.Top = .Frame1.Top + .Frame1.Height + 3.33
                        .Frame6.Top = .Frame1.Top + .Frame1.Height + 3.33
                        .Height = .Frame3.Top + .Frame3.Height + 3.66
                    Else
                        .Frame3.Top = .Frame1.Top + .Frame1.Height + 3.33
                        .Frame4.Top = .Frame1.Top + .Frame1.Height + 3.33
                        .Frame5.Top = .Frame1.Top + .Frame1.Height + 3.33
                        .Frame6.Top = .Frame1.Top + .Frame1.Height + 3.33
                        .Height = .Frame3.Top + .Frame3.Height + 6.66
                    End If
                End If


                If .asGrid.Rows = 2 Then
                    .cbEscaped.Checked = True
                End If
                ' With the default layout, columns whose data is switched off by parameters are
                ' hidden. These are expiry, purchase rate, net rate, purchase discount, net
                ' discount, margin, and the supplier, invoice and date trio. A saved layout keeps
                ' its own widths apart from the scheme rule.
                If asFirstEntry = True Then
                    If GetParameterDataTable("useexpdate", False, 0) = False Then
                        For asR = 0 To 17
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD3" Then
                                .asGrid.ColWidth(asR) = 0
                                Exit For
                            End If
                        Next
                    End If

                    ' When the SCHEME parameter is not on, the scheme column is hidden for every
                    ' operator other than ADMINISTRATOR and PROGRAMMER.
                    If Not asKeyValue1 = "AU" Then
                        If UCase(Trim(LoginOperator)) = "ADMINISTRATOR" Or UCase(Trim(LoginOperator)) = "PROGRAMMER" Then
                        Else
                            For asR = 0 To 17
                                If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD5" Then
                                    .asGrid.ColWidth(asR) = 0
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                    If GetParameterDataTable("useexpdate", False, 0) = False Then
                        For asR = 0 To 17
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD3" Then
                                .asGrid.ColWidth(asR) = 0
                                Exit For
                            End If
                        Next
                    End If
                    If GetParameterDataTable("saleshowpurchaserate", False, 0) = 0 Then
                        For asR = 0 To 17
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD9" Then
                                .asGrid.ColWidth(asR) = 0
                                Exit For
                            End If
                        Next
                    End If
                    If GetParameterDataTable("saleshownetrate", False, 0) = 0 Then
                        For asR = 0 To 17
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD10" Then
                                .asGrid.ColWidth(asR) = 0
                                Exit For
                            End If
                        Next
                    End If
                    If GetParameterDataTable("ShowSalePurchaseDis", False, 0) = False Then
                        For asR = 0 To 17
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD11" Then
                                .asGrid.ColWidth(asR) = 0
                                Exit For
                            End If
                        Next
                    End If
                    If GetParameterDataTable("ShowSalePurchaseNetDis", False, 0) = False Then
                        For asR = 0 To 17
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD12" Then
                                .asGrid.ColWidth(asR) = 0
                                Exit For
                            End If
                        Next
                    End If
                    If GetParameterDataTable("showsalemargin", False, 0) = False Then
                        For asR = 0 To 17
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD13" Then
                                .asGrid.ColWidth(asR) = 0
                                Exit For
                            End If
                        Next
                    End If
                    ' Supplier, invoice and date are hidden together, and this loop does not stop
                    ' at the first match.
                    If GetParameterDataTable("showsalepurchasedetail", False, 0) = False Then
                        For asR = 0 To 17
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD14" Then
                                .asGrid.ColWidth(asR) = 0
                            End If
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD15" Then
                                .asGrid.ColWidth(asR) = 0
                            End If
                            If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD16" Then
                                .asGrid.ColWidth(asR) = 0
                            End If
                        Next
                    End If
                Else
                    If Not asKeyValue1 = "AU" Then
                        If UCase(Trim(LoginOperator)) = "ADMINISTRATOR" Or UCase(Trim(LoginOperator)) = "PROGRAMMER" Then
                        Else
                            For asR = 0 To 17
                                If UCase(.asGrid.TextMatrix(1, asR)) = "ASFLD5" Then
                                    .asGrid.ColWidth(asR) = 0
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If


                ' Godown columns begin at the visible column carrying marker ASFLD17. When the
                ' layout has none, totalLineNo stays -1 and no godown columns are added.
                totalLineNo = -1
                For counter = 0 To 17
                    If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD17" Then
                        totalLineNo = counter : Exit For
                    End If
                Next
                actBatchSettingValue = actBatchSettingValue & vbNewLine & "15 End: " & Format(Now, "hh:mm:ss")
                actBatchSettingValue = actBatchSettingValue & vbNewLine & "16 Start: " & Format(Now, "hh:mm:ss")
                'populating godowns
                'adding here as existing code for godown placed above I think it should be modified for performance boost
                Dim totalColumnAdded As Short, currentColumn As Short, GodownAddedColumn As Short
                ' totalColumnAdded starts at that column and moves one column right for each
                ' godown.
                totalColumnAdded = totalLineNo  'first column number for godown
                ' With godowns on, each godown row gets its own column from the ASFLD17 position
                ' onward, captioned with the godown name and 1250 wide. Every data row is then
                ' filled with that batch's quantity in each godown, with the godown name read back
                ' from the caption.
                If GetParameterDataTable("godown", False, 0) = True Then

                    If totalLineNo > -1 Then ' condition was first earlier.
                        If GetParameterDataTable("godown", False, 0) = True Then
                            rsGodown = Db.OpenRecordset("select * from godown")
                            INCNTCOUNTER = rsGodown.RecordCount

                            If INCNTCOUNTER > 0 Then
                                rsGodown.MoveFirst()

                                INCSearNo = 0
                                While rsGodown.EOF = False
                                    .asGrid.TextMatrix(0, totalColumnAdded) = rsGodown.Fields("godownname").Value
                                    If INCSearNo > 0 Then
                                        .asGrid.TextMatrix(1, totalColumnAdded) = "asfld" & (INCSearNo + 1)

                                    End If
                                    .asGrid.ColWidth(totalColumnAdded) = 1250
                                    INCSearNo = Counter1 + 1
                                    totalColumnAdded = totalColumnAdded + 1
                                    GodownAddedColumn = GodownAddedColumn + 1
                                    rsGodown.MoveNext()

                                End While
                            End If
                            rsGodown.Close()
                        End If

                    End If
                    ' currentColumn is one past the last godown column and bounds the fill loop.
                    currentColumn = totalLineNo + GodownAddedColumn    ' godown end column
                    For curRow = 2 To .asGrid.Rows - 1
                        asBatchNo = .asGrid.TextMatrix(curRow, asBatchCol)
                        For i = totalLineNo To currentColumn - 1  'include all column between totalline no godown column at end of grid container
                            asGodownName = .asGrid.TextMatrix(0, i)
                            asQty = 0
                            ' Quantities use the ProductCode argument and the batch number read
                            ' from asBatchCol, so that column must point at the visible batch
                            ' field.
                            asQty = asGetGodownWiseQuntityFromStockGodownTable(ProductCode, asBatchNo, asGodownName)
                            .asGrid.TextMatrix(curRow, i) = asQty

                        Next
                    Next

                Else
                    ' With godowns off, the single ASFLD17 column is hidden instead.
                    If totalLineNo > -1 Then 'hide godown column because user not want godown directly in batchbrowse
                        For asR = totalLineNo To totalColumnAdded
                            If Trim(Left(UCase(.asGrid.TextMatrix(1, asR)), 7)) = "ASFLD17" Then
                                .asGrid.ColWidth(asR) = 0 : Exit For
                            End If
                        Next
                    End If

                End If
                'showing godown value  code ends here
                actBatchSettingValue = actBatchSettingValue & vbNewLine & "16 End: " & Format(Now, "hh:mm:ss")
                ' The tax-plan column, marker ASFLD20, is hidden when batch-wise tax plans are
                ' off.
                totalLineNo = -1
                For counter = 0 To 21
                    If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD20" Then
                        totalLineNo = counter : Exit For
                    End If
                Next
                If BatchWiseTaxPlan = False Then
                    If totalLineNo > -1 Then .asGrid.ColWidth(totalLineNo) = 0
                End If
                ' The loop lets a rejected batch reopen the dialog. Continue While after a failed
                ' asCheckAppBatchChar shows the form again with the same grid, and Exit While at
                ' the end leaves after one accepted or escaped pass.
                While True
                    ' The timing log replaces any earlier file each time the dialog is about to
                    ' show.
                    If File.Exists(My.Application.Info.DirectoryPath & "\6BatchBrowser.TXT") = True Then
                        File.Delete(My.Application.Info.DirectoryPath & "\6BatchBrowser.TXT")
                    End If
                    Dim asfilecrtbtchbrws As StreamWriter = File.CreateText(My.Application.Info.DirectoryPath & "\6BatchBrowser.TXT")
                    asfilecrtbtchbrws.Write(actBatchSettingValue)
                    asfilecrtbtchbrws.Close()
                    asfilecrtbtchbrws = Nothing
                    ' ShowDialog blocks until the form closes. The row and column read afterwards
                    ' are the ones the user left highlighted.
                    If asDataFound = True Then
                        .SendToBack()
                        .asGrid.Focus()
                        .ShowDialog()

                    Else
                        ' With no stock rows the dialog never opens and focus returns to the
                        ' calling box.
                        MessageBox.Show("Batch Not Available.")
                        CallingObject.Focus()
                        Exit Sub
                    End If
                    'Existing Stock - Bottom
                    If .cbEscaped.Checked = True Then
                        ' Escaping sends focus to the caller's reject object and writes nothing
                        ' back.
                        ObjectToBeFocusedAfterRejectWindow.Focus()
                        asFrmBatchList.Close()
                    Else

                        ' The batch number is read from the visible ASFLD1 column of the selected
                        ' row.
                        nRow = .asGrid.Row
                        nCol = .asGrid.Col
                        Application.DoEvents()
                        For counter = 0 To 17

                            If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD1" Then
                                BatchObject.Text = .asGrid.TextMatrix(nRow, counter)
                                Exit For

                            End If
                        Next counter
                        ' asCheckAppBatchChar decides whether the batch text is acceptable for
                        ' this product and invoice type. On failure, focus goes to the batch box
                        ' and the dialog is shown again.
                        If asCheckAppBatchChar(asProductName, BatchObject.Text, UCase(InvoiceType)) = False Then
                            BatchObject.Focus()
                            Continue While

                        End If
                        ' MRP, sale rate and scheme are each read from the visible column with
                        ' their marker first. They fall back to the data block from 31 to 48 when
                        ' the layout does not show that field.
                        If MRPRateObject Is Nothing Then

                        Else
                            asMRPRate = False

                            For counter = 0 To 17

                                If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD4" Then
                                    MRPRateObject.Text = .asGrid.TextMatrix(nRow, counter)
                                    asMRPRate = True
                                    Exit For

                                End If
                            Next counter
                            If asMRPRate = False Then
                                For counter = 31 To 48

                                    If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD4" Then
                                        MRPRateObject.Text = .asGrid.TextMatrix(nRow, counter)
                                        asMRPRate = True
                                        Exit For

                                    End If
                                Next counter
                            End If
                        End If
                        If SaleRateObject Is Nothing Then ' if object passed for Sale Rate Then
                        Else
                            ' The sale rate is copied into both Text and Tag of SaleRateObject.
                            asSaleRate = False

                            For counter = 0 To 17

                                If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD6" Then
                                    SaleRateObject.Text = .asGrid.TextMatrix(nRow, counter)
                                    SaleRateObject.Tag = .asGrid.TextMatrix(nRow, counter)
                                    asSaleRate = False
                                    Exit For

                                End If
                            Next counter
                            If asSaleRate = False Then
                                For counter = 31 To 48

                                    If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD6" Then
                                        SaleRateObject.Text = .asGrid.TextMatrix(nRow, counter)
                                        SaleRateObject.Tag = .asGrid.TextMatrix(nRow, counter)
                                        asSaleRate = False
                                        Exit For

                                    End If
                                Next counter
                            End If
                        End If
                        ' A positive party-specific rate from PartyDetailRate replaces the listed
                        ' sale rate in both Text and Tag.
                        If nFreeQty > 0 Then
                            SaleRateObject.Text = DecimalUpto24Num(nFreeQty)
                            SaleRateObject.Tag = DecimalUpto24Num(nFreeQty)
                        End If
                        ' The scheme is filled only when the SchemeAutoSale parameter is on.
                        If schemeObject Is Nothing Then '--FOR SELECTING SCHEME AUTOMATICLY.
                        Else
                            asScheme = False
                            If GetParameterDataTable("SchemeAutoSale", False, 0) = True Then

                                For counter = 0 To 17

                                    If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD5" Then
                                        schemeObject.Text = .asGrid.TextMatrix(nRow, counter)
                                        asScheme = True
                                        Exit For

                                    End If
                                Next counter
                                If asScheme = False Then
                                    For counter = 31 To 48

                                        If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD5" Then
                                            schemeObject.Text = .asGrid.TextMatrix(nRow, counter)
                                            asScheme = True
                                            Exit For

                                        End If
                                    Next counter
                                End If
                            End If
                        End If

                        ' The tax plan is filled from the ASFLD20 column. An empty cell ends the
                        ' search without changing the tax plan box.
                        If BatchWiseTaxPlan Then
                            asBatchWiseTaxPlan = False
                            If TAXPLANOBJECTFORBATCHWISETAXPLAN IsNot Nothing Then
                                For counter = 0 To 21

                                    If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD20" Then
                                        If .asGrid.TextMatrix(nRow, counter) <> "" Then
                                            TAXPLANOBJECTFORBATCHWISETAXPLAN.Text = .asGrid.TextMatrix(nRow, counter)
                                            asBatchWiseTaxPlan = True
                                            Exit For
                                        Else
                                            asBatchWiseTaxPlan = True
                                            Exit For
                                        End If
                                    End If
                                Next counter
                                If asBatchWiseTaxPlan = False Then
                                    For counter = 31 To 51

                                        If UCase(.asGrid.TextMatrix(1, counter)) = "ASFLD20" Then
                                            If .asGrid.TextMatrix(nRow, counter) <> "" Then
                                                TAXPLANOBJECTFORBATCHWISETAXPLAN.Text = .asGrid.TextMatrix(nRow, counter)
                                                asBatchWiseTaxPlan = True
                                                Exit For
                                            Else
                                                asBatchWiseTaxPlan = True
                                                Exit For
                                            End If
                                        End If
                                    Next counter
                                End If
                            End If
                        End If
                        ' Focus after selection: an MRP-stop parameter of 1 for this invoice type
                        ' makes MRP a tab stop and focuses it. Otherwise MRP leaves the tab order,
                        ' ObjectToBeFocused is cleared, and focus goes to the sale rate when the
                        ' rate-stop parameter is on, or to ObjectToBeFocused when it is not.
                        mystring = "select * from parameter2 where FieldName1='" & extrampField & "'"
                        rsBillingOn = Db.OpenRecordset(mystring)
                        If rsBillingOn.RecordCount > 0 Then
                            If rsBillingOn.Fields("fieldvalue1").Value = 1 Then
                                MRPRateObject.TabStop = True : MRPRateObject.Focus()
                            Else

                                MRPRateObject.TabStop = False
                                If GetParameterDataTable(extraSrateField, False, 0) = True Then
                                    ObjectToBeFocused.Text = ""
                                    SaleRateObject.Focus()
                                Else
                                    ObjectToBeFocused.Text = ""
                                    ObjectToBeFocused.Focus()

                                End If
                            End If
                        Else

                            If GetParameterDataTable(extraSrateField, False, 0) = True Then
                                ObjectToBeFocused.Text = ""
                                SaleRateObject.Focus()
                            Else
                                ObjectToBeFocused.Text = ""
                                ObjectToBeFocused.Focus()

                            End If
                        End If
                        rsBillingOn.Close()

                        ' The godown chosen inside the form, shown in lblSelectedGodown, is copied
                        ' to GodownObj when godowns are on and a name was chosen.
                        If GetParameterDataTable("godown", False, 0) = True Then
                            If GodownObj Is Nothing Then
                            Else
                                If Not .lblSelectedGodown.Text = "" Then
                                    GodownObj.Text = .lblSelectedGodown.Text
                                End If
                            End If

                        End If
                    End If
                    Exit While
                End While
                ' The search label is cleared so the next call starts without leftover search
                ' text.
                .lblSearchedText.Text = ""

            End With
            ' Reached by every path that does not exit early, including the escape path, which has
            ' already closed the form once.
            asFrmBatchList.Close()
        End If

    End Sub

End Module
