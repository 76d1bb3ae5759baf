' Lets the user pick an earlier sale or posted transfer-out line for the party and product chosen
' on a calling form, and copies that line's batch, rates, invoice and discount values back into
' the form. It searches the current database first, then the archive databases listed in
' companylist. It stops at the first database that returns rows, unless the user asks for more
' from the list window. If no database has a bill, it lists the product's stock batches instead. A
' saved layout string sets the grid's columns and font, and a polling loop waits on the list form
' until the user picks a row or escapes.
Option Strict Off
Option Explicit On
Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Module Module16
#Region "Read Only"
    ''' <summary>
    ''' FormName is late bound. The party is read from its Text41/Text42/Text44, and the product
    ''' number used in every query comes from its Text45. CallingObject sets the list window's
    ''' position and product label. ObjectToBeFocused gets focus after a pick, and
    ''' ObjectToBeFocusedAfterRejectWindow gets it after an escape. ShowAll = 1 lifts the ten-row
    ''' limit on the bill queries.
    ''' </summary>
    Public Sub rkBatchBrowsingCDT(ByVal FormName As Object, ByVal InvoiceType As String, ByVal ProductCode As Int32, ByVal CallingObject As TextBox, ByVal billingOn As String, ByVal BatchObject As TextBox, ByVal ObjectToBeFocused As TextBox, Optional ByVal MRPRateObject As TextBox = Nothing, Optional ByVal SaleRateObject As TextBox = Nothing, Optional ByVal schemeObject As TextBox = Nothing, Optional ByVal ExciseObject As TextBox = Nothing, Optional ByVal ObjectToBeFocusedAfterRejectWindow As Object = Nothing, Optional ByVal cmpName As String = "", Optional ByVal ShowAll As Int32 = 0)
        ' With this in force, a failing statement does not stop the routine; execution goes on
        ' with the next statement, and any variable it would have set keeps its earlier value.
        On Error Resume Next
        Dim SelectedPno As Double
        Dim iRow As Integer, iCol As Integer
        Dim asRowTextArr() As String
        Dim str As String = String.Empty
        Dim stk1 As String = String.Empty
        Dim stk2 As String = String.Empty
        Dim invno As String = String.Empty
        Dim stk3 As String = String.Empty
        Dim stk4 As String = String.Empty
        Dim strTaxPlan As String = String.Empty
        Dim dblDiscount As Double
        Dim strScheme As String = String.Empty
        Dim spls As String = String.Empty
        Dim Dbm As DAO.Database
        Dim arcDir As String = String.Empty
        Dim iwhr2 As Integer, rw2 As Integer, sno As Integer, desScreen As Integer
        Dim sts As String = String.Empty
        Dim aspno1 As String = String.Empty
        Dim lastBatchNoStr As String = String.Empty
        Dim totalbatches As Integer
        Dim strValidateParty As String = String.Empty
        Dim strPc As String = String.Empty
        Dim TmpRw As Integer
        Dim asFieldName() As String
        Dim finalFldDefault As Integer = 0
        strPc = ""
        Dim inEscapePress As Boolean = False

        ' ----------------
        Dim rsSavedFields As String = String.Empty
        Dim isSavedFldDefault As Boolean = False
        Dim isfinalFldDefault As Boolean = False
        ' The saved layout lives in the fieldvalue3 column of the parameter row whose fieldName1
        ' is BatchListSettingCDT; only the first matching row is used.
        Dim rsArr() As DataRow = KbModCommonForAll.GetParameter2DataTable("fieldName1='BatchListSettingCDT'", False, 0, False)
        If rsArr.Length > 0 Then
            rsSavedFields = rsArr(0)("fieldvalue3").ToString()
        Else
            ' The built-in layout has six sections split by "|PMS|": field ids, headings, widths,
            ' alignments, a single value that is not read here, and the value read into
            ' finalFldDefault. Each list section has 21 entries, one per grid column 0 to 20.
            rsSavedFields = "asFld0,asFld1,asFld2,asFld3,asFld4,asFld5,asFld6,asFld7,asFld8,asFld9,asFld10,asFld11,asFld12,asFld13,asFld14,asFld15,asFld16,asFld17,asFld18,asFld19,asFld20|PMS|PNO1,PNO2," & pms.batchName() & ",EXP DATE,QTY,FREE,SALE RATE,DISCOUNT,SCHEME,TAX PLAN,PUR RATE,TRADE RATE,MRP,INV NO,DATE,S.NETRATE,RS(QTY),DIS(RS),DIS(AMT),instrate,traderate|PMS|" & _
                "8,12,10,10,10,10,10,10,10,10,10,10,10,10,10,10,10,10,10,0,0|PMS|1,1,1,1,7,7,7,7,1,1,7,7,7,1,1,7,7,7,7,7,7|PMS|0|PMS|1"
            ' Marks that the built-in layout is in use. The column-hiding rules further down then
            ' decide which bill or stock columns to narrow.
            isSavedFldDefault = True
        End If

        Dim asSelectedFakeFontFace As String = String.Empty
        ' Font settings hold six ";"-separated parts: face, size, bold flag, italic flag, colour
        ' and apply-to mode. A saved layout with a seventh section replaces this default.
        asSelectedFakeFontFace = "MS Sans Serif;10;0;0;0;1"

        Dim asSelectedFontFace As String = String.Empty
        Dim asSelectedFontSize As String = String.Empty
        Dim asSelectedFontBold As String = String.Empty
        Dim asSelectedFontItalic As String = String.Empty
        Dim asSelectedFontColor As String = String.Empty
        Dim asSelectedFontApplyTo As String = String.Empty

        Dim asSavedFormatSp() As String
        Dim asFieldNameReplaced() As String
        Dim asFieldHeading() As String
        Dim asFieldWidth() As String
        Dim asFieldAlignment() As String
        Dim asFilledFieldName As String = String.Empty

        If rsSavedFields <> "" Then
            ' Splitting on "|PMS|" gives the sections by position, so a saved string must keep the
            ' same section order as the built-in one.
            asSavedFormatSp = Split(rsSavedFields, "|PMS|")
            asFieldName = Split(asSavedFormatSp(0), ",")
            ' Stripping the "asFld" prefix turns "asFld0,asFld1,..." into "0,1,...", the column
            ' numbers of the layout.
            asFilledFieldName = Replace(asSavedFormatSp(0), "asFld", "")
            asFieldNameReplaced = Split(asFilledFieldName, ",")
            asFieldHeading = Split(asSavedFormatSp(1), ",")
            asFieldWidth = Split(asSavedFormatSp(2), ",")
            asFieldAlignment = Split(asSavedFormatSp(3), ",")
            finalFldDefault = CInt(Val(asSavedFormatSp(5)))
            ' The font section is optional; when a saved string has only six sections, the default
            ' font above is kept.
            If asSavedFormatSp.Length > 6 Then
                asSelectedFakeFontFace = asSavedFormatSp(6)
            End If
        End If
        '----------------

        Dim rsProduct As DAO.Recordset
        Dim rsAllCompanies As DAO.Recordset
        Dim rsCheckBatchForIssue As DAO.Recordset
        Dim rsOtherDetail As DAO.Recordset
        Dim rsCompanyList As DAO.Recordset
        Dim dtbt1 As DAO.Recordset
        Dim dtbt2 As DAO.Recordset
        Dim rsBatchDetail As DAO.Recordset
        Dim rsCompany As DAO.Recordset
        Dim iwhr As Integer
        Dim PartyCode As Integer
        Dim rsTemp01 As DAO.Recordset
        Dim rsTemp02 As DAO.Recordset
        Dim Top10 As String
        Dim dbArchive As DAO.Database
        Dim Controls() As String
        Dim colAsNo As Integer
        Dim TmpCl As Integer
        Dim Col As Integer
        Dim cntr As Integer
        Dim incperrow As Integer
        Dim batchCount As Integer
        Dim SRate As Double
        Dim MRPRate As Double
        Dim expDateValue As Object
        Dim rsCreditNoteExist As Boolean
        Dim StopOnRsDisInSale As Boolean

        ' Resets the shared list form's grid to 22 columns with one fixed header row plus one
        ' empty data row (row 1), which the first fetched record fills.
        With asFrmBatchList
            .asGrid.Rows = 0
            .asGrid.Cols = 22
            .asGrid.Rows = .asGrid.Rows + 2
            .asGrid.FixedRows = 1
            .asGrid.set_TextMatrix(0, 0, "PNO1")
            .asGrid.set_TextMatrix(0, 1, "PNO2")
            .asGrid.set_TextMatrix(0, 2, pms.batchName())
            .asGrid.set_TextMatrix(0, 3, "EXP DATE")
            .asGrid.set_TextMatrix(0, 4, "QTY")
            .asGrid.set_TextMatrix(0, 5, "FREE")
            .asGrid.set_TextMatrix(0, 6, "SALE RATE")
            .asGrid.set_TextMatrix(0, 7, "DISCOUNT")
            .asGrid.set_TextMatrix(0, 8, "SCHEME")
            .asGrid.set_TextMatrix(0, 9, "TAX PLAN")
            .asGrid.set_TextMatrix(0, 10, "PUR RATE")
            .asGrid.set_TextMatrix(0, 11, "TRADE RATE")
            .asGrid.set_TextMatrix(0, 12, "MRP")
            .asGrid.set_TextMatrix(0, 13, "INV NO")
            .asGrid.set_TextMatrix(0, 14, "DATE")
            .asGrid.set_TextMatrix(0, 15, "S.NETRATE")
            .asGrid.set_TextMatrix(0, 16, "RS(QTY)")
            .asGrid.set_TextMatrix(0, 17, "DIS(RS)")
            .asGrid.set_TextMatrix(0, 18, "DIS(AMT)")
            .asGrid.set_TextMatrix(0, 19, "instrate")
            .asGrid.set_TextMatrix(0, 20, "traderate")
            ' Columns 19 and 20 carry the stock instrate and traderate values unseen, so they can
            ' be copied to the calling form after a pick.
            .asGrid.set_ColWidth(19, 0)
            .asGrid.set_ColWidth(20, 0)
        End With
        pms.Mytable2.Index = "stock1"
        pms.Mytable3.Index = "party1"

        Dim strBatchNumber As String = String.Empty
        Dim strBatchList As String = String.Empty
        Dim strBatchNoForSaleOfProduct As String = String.Empty
        Dim strBatchNoForTransferOutOfProduct As String = String.Empty
        Dim iwhr5 As Integer = 0
        Dim rr1 As String = String.Empty

        ' A party name is required. Without it the user is told to select one and focus returns to
        ' the party box before anything is queried.
        strValidateParty = FormName.Text41.Text.ToString.Trim
        If strValidateParty = "" Then
            MsgBox("Select The Party")
            FormName.Text41.Focus()
            Exit Sub
        End If

        ' Text42 supplies the numeric party code used to filter bills. An empty Text44 ends the
        ' routine silently.
        PartyCode = Val(FormName.Text42.Text)
        strValidateParty = Trim(FormName.Text44.Text)
        If strValidateParty = "" Then
            Exit Sub
        End If

        Dim strProductCode As Integer = Val(FormName.Text45.Text)

        ' Builds a quoted, comma-separated list of the product's current stock batch numbers for
        ' an IN clause. Each embedded quote is doubled, so a batch typed as AB'1 becomes 'AB''1'.
        rsTemp01 = pms.Db.OpenRecordset("select batchno from stock where pno1=" & strProductCode.ToString.Trim & " and batchno is not null", DAO.RecordsetTypeEnum.dbOpenDynaset)
        If rsTemp01.RecordCount > 0 Then
            rsTemp01.MoveFirst()
            Do While rsTemp01.EOF = False
                If IsDBNull(rsTemp01.Fields("batchno").Value) = False Then
                    If strBatchList = "" Then
                        strBatchList = "'" & rsTemp01.Fields("batchno").Value.ToString.Replace("'", "''") & "'"
                    Else
                        strBatchList = strBatchList & ",'" & rsTemp01.Fields("batchno").Value.ToString.Replace("'", "''") & "'"
                    End If
                End If
                rsTemp01.MoveNext()
            Loop
        End If
        If rsTemp01 IsNot Nothing Then rsTemp01.Close()

        ' The batch filter is added only when at least one stock batch exists. It is used only by
        ' the current-database query; the archive query leaves it out.
        If strBatchList <> "" Then
            strBatchNoForSaleOfProduct = " And saledetail.batchno in (" & strBatchList & ")"
            strBatchNoForTransferOutOfProduct = " And transferoutdetail.batchno in (" & strBatchList & ")"
        End If

        ' This parameter is read again only when its value is not DBNull. It later decides whether
        ' the three discount columns stay visible under the built-in layout.
        If IsDBNull(KbModCommonForAll.GetParameterDataTable("StopOnRsDisInSALE", False, 0)) = False Then
            StopOnRsDisInSale = KbModCommonForAll.GetParameterDataTable("StopOnRsDisInSALE", False, 0)
        End If

        totalbatches = 0
        lastBatchNoStr = Nothing
        aspno1 = " "
        sts = " "

        ' desScreen starts at 1 for the current database and grows by the number of companylist
        ' rows. With three archives listed, desScreen becomes 4.
        desScreen = 1
        sno = 1
        rw2 = 1

        stk1 = "select count(*) as mx from  companylist"
        dtbt1 = pms.Db.OpenRecordset(stk1, DAO.RecordsetTypeEnum.dbOpenDynaset)
        If IsDBNull(dtbt1.Fields("mx").Value) = False Then desScreen += dtbt1.Fields("mx").Value

        ' Archives are visited in descending companyno order, moving one companylist row per
        ' archive pass.
        stk2 = "select companylist.* from  companylist  order by companyno desc"
        dtbt2 = pms.Db.OpenRecordset(stk2, , DAO.RecordsetTypeEnum.dbOpenDynaset)
        If (dtbt2.RecordCount > 0) Then dtbt2.MoveFirst()
        rw2 = 1
        iwhr2 = 1

        ' Top10 is used in both the inner and outer SELECT of the bill query, capping the result
        ' at ten rows unless ShowAll is 1.
        Top10 = " top 10 * "
        If ShowAll = 1 Then
            Top10 = "*"
        End If

        Dim st As String = String.Empty
        Dim tmpstk2 As Boolean = True
        Dim PrevMultipleResultCount As Integer = 0
        ' notST caps how many archive entries a fetch round may count, including entries whose
        ' file is missing.
        Dim notST As Integer = desScreen
        Dim IgnoreIsEOF As Boolean = False
        Dim hitEOF As Boolean = False
        Dim PrevMultipleResult As Boolean = False
        Dim PrevYearDataFound As Boolean = False
        Dim BatchCountBeforeDB As Integer = 0
        Dim IgnoreBatchCountCheck As Boolean = False
        Dim blnShowMorePrevYearData As Boolean = False
        Dim iTop2 As Integer = 0
        Dim iLeft2 As Integer = 0

' Re-entered from the wait loop when the user asks for more rows. rw2 and totalbatches are not
' reset, so new rows append below those already shown.
MoveDB:
        IgnoreIsEOF = False
        BatchCountBeforeDB = totalbatches
        ' The first pass (tmpstk2 True) reads the current database. Each later pass opens the next
        ' archive named in companylist, until one of the exit tests below fires.
        Do While 1 = 1
            If tmpstk2 = True Then
                hitEOF = False

                ' Unions sale lines and posted transfer-out lines for this product and party. It
                ' joins stock to use stock.expdate when a line has none, and prefixes invoice
                ' numbers with SALE- or TOUT- to tell the sources apart. The newest invoice date
                ' comes first.
                rr1 = "select  " & Top10 & " From (select  " & Top10 & " From(SELECT saledetail.pno1, saledetail.pno2, saledetail.batchno, iif(saledetail.expdate is Null, stock.expdate,saledetail.expdate) as expdate1, saledetail.quantity, " & _
                    " saledetail.freequantity, saledetail.rate, saledetail.discountper, saledetail.scheme, saledetail.taxper, " & _
                    " 'SALE-'+ saledetail.invno as invno, sale.invdate ,saledetail.mrp,saledetail.NetRate,saledetail.orgrate,saledetail.DisQty,saledetail.DisForNet, saledetail.discountrs, saledetail.batchtoprint, stock.instrate,stock.traderate " & _
                    " FROM ((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) " & _
                    " inner join stock on saledetail.pno1 = stock.pno1 And saledetail.batchno=stock.batchno) " & _
                    " WHERE saledetail.pno1 =" & strProductCode.ToString.Trim & " And sale.pcode=" & PartyCode.ToString.Trim() & strBatchNoForSaleOfProduct & " Union " & _
                    " SELECT  transferoutdetail.pno1, transferoutdetail.pno2, transferoutdetail.batchno, iif(transferoutdetail.expdate is Null, stock.expdate,transferoutdetail.expdate) as expdate1, " & _
                    " transferoutdetail.quantity, transferoutdetail.freequantity, transferoutdetail.rate, " & _
                    " transferoutdetail.discountper, transferoutdetail.scheme, transferoutdetail.taxper, " & _
                    " 'TOUT-'+ transferoutdetail.invno as invno, transferout.invdate, transferoutdetail.mrp, transferoutdetail.NetRate,transferoutdetail.orgrate,transferoutdetail.DisQty,transferoutdetail.DisForNet, transferoutdetail.discountrs, transferoutdetail.batchtoprint,stock.instrate,stock.traderate " & _
                    " FROM ((transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno) " & _
                    " inner join stock on transferoutdetail.pno1=stock.pno1 And transferoutdetail.batchno=stock.batchno) " & _
                    " WHERE transferoutdetail.pno1= " & strProductCode.ToString.Trim & " And transferout.pcode=" & PartyCode.ToString.Trim() & strBatchNoForTransferOutOfProduct & " And transferout.postinginaccount=true) as ST Order by ST.InvDate Desc)"
                rsBatchDetail = pms.Db.OpenRecordset(rr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                ' Switches later passes to the archive branch, restarts the database counter at 1
                ' and rewinds the companylist cursor to its first row.
                tmpstk2 = False
                sno = 1
                If (dtbt2.RecordCount > 0) Then dtbt2.MoveFirst()
            Else
                ' hitEOF marks that rows on this pass come from an archive. The fill loop uses it
                ' to set the previous-data flags.
                hitEOF = True
                ' Stops when there are no archives, or when sno has reached desScreen. With
                ' desScreen = 4, passes continue while sno is 1, 2 or 3.
                If desScreen < 2 Or sno >= desScreen Then
                    Exit Do
                End If
                If PrevMultipleResultCount >= notST Then
                    Exit Do
                End If
                ' The archive path is WArea plus the companylist datafile value plus ".accdb". A
                ' null datafile gives just WArea.
                If IsDBNull(dtbt2.Fields("datafile").Value) = False Then
                    arcDir = dtbt2.Fields("datafile").Value
                Else
                    arcDir = ""
                End If
                st = WArea & arcDir
                ' A missing archive file still counts as a visited entry and advances the cursor.
                ' It then skips straight to the loop checks, without querying.
                If System.IO.File.Exists(st & ".accdb") = False Then
                    If dtbt2.EOF = False Then dtbt2.MoveNext()
                    PrevMultipleResultCount += 1
                    ' IgnoreIsEOF stays True while at least one more archive remains after this
                    ' one. It decides whether the list shows a row offering more data.
                    If sno < desScreen - 1 Then
                        IgnoreIsEOF = True
                    Else
                        IgnoreIsEOF = False
                    End If
                    GoTo NextRecord
                End If
                ' Opens the archive in shared, writable mode using the program's database
                ' password. Dbm and sts keep references to it and its path.
                dbArchive = DAODBEngine_definst.Workspaces(0).OpenDatabase(st & ".accdb", False, False, ";pwd=" & pms.D_pwd)
                Dbm = dbArchive
                If dbArchive Is Nothing Then GoTo NextRecord
                sts = st
                If dtbt2.EOF = False Then dtbt2.MoveNext()

                ' Same union as the current-database query, but with no stock-batch filter. The
                ' joins use the archive's own stock table.
                rr1 = "select " & Top10 & " From (select " & Top10 & " From(SELECT saledetail.pno1, saledetail.pno2, saledetail.batchno, iif(saledetail.expdate is Null, stock.expdate,saledetail.expdate) as expdate1, saledetail.quantity, " & _
                    " saledetail.freequantity, saledetail.rate, saledetail.discountper, saledetail.scheme, saledetail.taxper, " & _
                    " 'SALE-'+ saledetail.invno as invno, sale.invdate ,saledetail.mrp,saledetail.NetRate,saledetail.orgrate,saledetail.DisQty,saledetail.DisForNet, saledetail.discountrs, saledetail.batchtoprint, stock.instrate,stock.traderate " & _
                    " FROM ((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) " & _
                    " inner join stock on saledetail.pno1 = stock.pno1 And saledetail.batchno=stock.batchno) " & _
                    " WHERE saledetail.pno1 =" & strProductCode.ToString.Trim & " And sale.pcode=" & PartyCode.ToString.Trim() & " Union " & _
                    " SELECT  transferoutdetail.pno1, transferoutdetail.pno2, transferoutdetail.batchno, iif(transferoutdetail.expdate is Null, stock.expdate,transferoutdetail.expdate) as expdate1, " & _
                    " transferoutdetail.quantity, transferoutdetail.freequantity, transferoutdetail.rate, " & _
                    " transferoutdetail.discountper, transferoutdetail.scheme, transferoutdetail.taxper, " & _
                    " 'TOUT-'+ transferoutdetail.invno as invno, transferout.invdate, transferoutdetail.mrp, transferoutdetail.NetRate,transferoutdetail.orgrate,transferoutdetail.DisQty,transferoutdetail.DisForNet, transferoutdetail.discountrs, transferoutdetail.batchtoprint,stock.instrate,stock.traderate " & _
                    " FROM ((transferoutdetail INNER JOIN transferout ON transferoutdetail.invno = transferout.invno) " & _
                    " inner join stock on transferoutdetail.pno1=stock.pno1 And transferoutdetail.batchno=stock.batchno) " & _
                    " WHERE transferoutdetail.pno1= " & strProductCode.ToString.Trim & " And transferout.pcode=" & PartyCode.ToString.Trim() & " And transferout.postinginaccount=true) as ST Order by ST.InvDate Desc)"

                rsBatchDetail = dbArchive.OpenRecordset(rr1, DAO.RecordsetTypeEnum.dbOpenDynaset)
                PrevMultipleResultCount += 1
                If sno < desScreen - 1 Then
                    IgnoreIsEOF = True
                Else
                    IgnoreIsEOF = False
                End If
            End If

            ' Positions on the first record only when the recordset is not empty. An empty result
            ' leaves EOF true, so the fill loop is skipped.
            If rsBatchDetail.RecordCount > 0 Then
                rsBatchDetail.MoveFirst()
            End If

            ' Writes one grid row per bill line. totalbatches counts rows across every database
            ' searched in this call, including any show-more rounds.
            Do While rsBatchDetail.EOF = False
                iwhr2 = 0
                totalbatches += 1
                If hitEOF = True Then
                    PrevMultipleResult = True
                    PrevYearDataFound = True
                End If

                With asFrmBatchList
                    ' The header labels are rewritten on every row with the same values, so they
                    ' are set even if only one record arrives.
                    .lblProductName.Text = CallingObject.Text
                    .lblProdCompany.Text = cmpName
                    .lblBillingOn.Text = billingOn

                    .asGrid.set_TextMatrix(rw2, 0, rsBatchDetail.Fields("pno1").Value.ToString.Trim)
                    .asGrid.set_TextMatrix(rw2, 1, rsBatchDetail.Fields("pno2").Value.ToString.Trim)
                    spls = ""
                    If (IsDBNull(rsBatchDetail.Fields("batchno").Value) = False) Then
                        spls = rsBatchDetail.Fields("batchno").Value
                    Else
                        spls = ""
                    End If
                    .asGrid.set_TextMatrix(rw2, 2, spls)
                    ' The expiry column is filled only when the Useexpdate parameter is on. It
                    ' shows dd/MM/yyyy or MM/yyyy depending on pms.UseDateInDMY.
                    If KbModCommonForAll.GetParameterDataTable("Useexpdate", False, 0) = True Then
                        If (IsDBNull(rsBatchDetail.Fields("expdate1").Value) = False) Then
                            .asGrid.set_TextMatrix(rw2, 3, Format(rsBatchDetail.Fields("expdate1").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                        Else
                            .asGrid.set_TextMatrix(rw2, 3, "")
                        End If
                    End If
                    .asGrid.set_TextMatrix(rw2, 4, Val(rsBatchDetail.Fields("quantity").Value.ToString))
                    ' For sector 5 or a multi-unit calling form, extra unit text for this line's
                    ' product, batch and invoice is appended to the quantity cell.
                    If pms.sectorId = 5 Or FormName.useMultiUnit = 1 Then
                        Dim clsMul As New pmsClsMultiUnit_UC
                        Dim asBilledTextMultUnit As String = String.Empty
                        asBilledTextMultUnit = clsMul.getTabStripQtyInfoForReturnBrowserCDT_DBT(rsBatchDetail.Fields("pno1").Value, rsBatchDetail.Fields("batchno").Value, "SALE", "1101", rsBatchDetail.Fields("invno").Value)
                        .asGrid.set_TextMatrix(rw2, 4, .asGrid.get_TextMatrix(rw2, 4) & asBilledTextMultUnit)
                    End If
                    .asGrid.set_TextMatrix(rw2, 5, Val(rsBatchDetail.Fields("freequantity").Value.ToString))
                    ' The original rate wins over the billed rate when it is non-zero. For
                    ' example, orgrate 0 and rate 12.5 shows 12.5 in the sale rate column.
                    If rsBatchDetail.Fields("orgrate").Value <> 0 Then
                        .asGrid.set_TextMatrix(rw2, 6, pms.DecimalUpto24Num(Val(rsBatchDetail.Fields("orgrate").Value.ToString)))
                    Else
                        .asGrid.set_TextMatrix(rw2, 6, pms.DecimalUpto24Num(Val(rsBatchDetail.Fields("rate").Value.ToString)))
                    End If
                    iwhr = rsBatchDetail.Fields("pno1").Value
                    If IsDBNull(rsBatchDetail.Fields("batchno").Value) = False Then
                        strBatchNumber = rsBatchDetail.Fields("batchno").Value
                    Else
                        strBatchNumber = ""
                    End If
                    If IsDBNull(rsBatchDetail.Fields("scheme").Value) = False Then
                        strScheme = rsBatchDetail.Fields("scheme").Value
                    Else
                        strScheme = ""
                    End If

                    ' The discount is rounded to two decimals by formatting and parsing back, so
                    ' 7.456 becomes 7.46.
                    dblDiscount = Val(Format(Val(rsBatchDetail.Fields("discountper").Value.ToString.Trim), "########0.00"))
                    If (IsDBNull(rsBatchDetail.Fields("taxper").Value) = False) Then
                        strTaxPlan = rsBatchDetail.Fields("taxper").Value.ToString.Trim
                    Else
                        strTaxPlan = ""
                    End If
                    .asGrid.set_TextMatrix(rw2, 7, dblDiscount)
                    .asGrid.set_TextMatrix(rw2, 8, strScheme)
                    .asGrid.set_TextMatrix(rw2, 9, strTaxPlan)
                    ' Purchase and trade rate are left blank for bill rows; only the stock
                    ' fallback fills them.
                    .asGrid.set_TextMatrix(rw2, 10, "")
                    .asGrid.set_TextMatrix(rw2, 11, "")
                    .asGrid.set_TextMatrix(rw2, 12, Format(Val(rsBatchDetail.Fields("mrp").Value.ToString), "########0.00"))
                    If IsDBNull(rsBatchDetail.Fields("invno").Value) = False Then
                        .asGrid.set_TextMatrix(rw2, 13, rsBatchDetail.Fields("invno").Value)
                    Else
                        .asGrid.set_TextMatrix(rw2, 13, "")
                    End If

                    If (IsDBNull(rsBatchDetail.Fields("invdate").Value) = False) Then
                        .asGrid.set_TextMatrix(rw2, 14, Format(CDate(rsBatchDetail.Fields("invdate").Value), "dd/MM/yyyy"))
                    Else
                        .asGrid.set_TextMatrix(rw2, 14, "")
                    End If

                    .asGrid.set_TextMatrix(rw2, 15, Format(Val(rsBatchDetail.Fields("netrate").Value.ToString), "########0.00"))
                    .asGrid.set_TextMatrix(rw2, 16, Format(Val(rsBatchDetail.Fields("disqty").Value.ToString), "########0.00"))
                    .asGrid.set_TextMatrix(rw2, 17, Format(Val(rsBatchDetail.Fields("discountrs").Value.ToString), "########0.00"))
                    .asGrid.set_TextMatrix(rw2, 18, Format(Val(rsBatchDetail.Fields("disfornet").Value.ToString), "########0.00"))
                    .asGrid.set_TextMatrix(rw2, 19, Format(Val(rsBatchDetail.Fields("instrate").Value.ToString), "########0.00"))
                    .asGrid.set_TextMatrix(rw2, 20, Format(Val(rsBatchDetail.Fields("traderate").Value.ToString), "########0.00"))

                    ' A new blank row is added after each filled one, so the grid always ends with
                    ' an empty row that is trimmed before display.
                    .asGrid.Rows += 1
                    rw2 += 1
                    rsBatchDetail.MoveNext()
                    If rsBatchDetail.EOF = True Then
                        Exit Do
                    End If
                End With
            Loop

NextRecord:
            ' When this pass added rows, the loop stops here, unless a show-more request set
            ' IgnoreBatchCountCheck. In that case fetching goes on through the remaining archives.
            If totalbatches > BatchCountBeforeDB Then
                ' Rows found in the current database with no archive visited yet: more can be
                ' offered whenever at least one archive exists.
                If PrevMultipleResultCount = 0 Then
                    IgnoreIsEOF = (desScreen >= 2 And sno < desScreen)
                End If

                If IgnoreBatchCountCheck <> True Then
                    Exit Do
                End If
            End If
            ' Leaves the loop once sno has reached desScreen, i.e. every listed archive has had
            ' its turn.
            If Not (tmpstk2 = False And PrevMultipleResultCount >= notST And sno < desScreen) Then
                If tmpstk2 = False And sno >= desScreen Then Exit Do
            End If
            ' After the current-database pass, no archive has been counted yet, so the loop
            ' restarts without raising sno. The first archive pass therefore runs with sno = 1.
            If tmpstk2 = False And PrevMultipleResultCount = 0 Then
                Continue Do
            End If

            ' Each archive pass raises sno by one. With two archives (desScreen 3), passes run at
            ' sno 1 and 2, and the loop exits when sno reaches 3.
            sno = sno + 1
        Loop

        ' With no bill rows in any database, every stock row of the product in the current
        ' database is listed instead.
        If totalbatches = 0 Then
            ' no previous bills found, show the batches in stock
            IgnoreIsEOF = (desScreen >= 2 And sno < desScreen)
            stk3 = "select stock.* from  stock where pno1 =" & strProductCode.ToString.Trim
            rsCompany = pms.Db.OpenRecordset(stk3, DAO.RecordsetTypeEnum.dbOpenDynaset)
            rw2 = 1
            If rsCompany.RecordCount > 0 Then rsCompany.MoveFirst()
            Do While rsCompany.EOF = False
                iwhr2 = 0

                With asFrmBatchList
                    .lblProductName.Text = CallingObject.Text
                    .lblProdCompany.Text = cmpName
                    .lblBillingOn.Text = billingOn
                    ' Looks up the product row for its sale tax. A stock row whose product is
                    ' missing still gets a grid row, but leaves it empty.
                    stk4 = "select * from product where pno1=" & rsCompany.Fields("pno1").Value.ToString.Trim
                    rsOtherDetail = pms.Db.OpenRecordset(stk4, DAO.RecordsetTypeEnum.dbOpenDynaset)
                    iwhr5 = rsOtherDetail.RecordCount
                    If iwhr5 > 0 Then
                        .asGrid.set_TextMatrix(rw2, 0, rsCompany.Fields("pno1").Value.ToString.Trim)
                        .asGrid.set_TextMatrix(rw2, 1, rsCompany.Fields("pno2").Value.ToString.Trim)
                        If Not IsDBNull(rsCompany.Fields("batchNo").Value) Then
                            .asGrid.set_TextMatrix(rw2, 2, rsCompany.Fields("batchNo").Value)
                        Else
                            .asGrid.set_TextMatrix(rw2, 2, "")
                        End If

                        If KbModCommonForAll.GetParameterDataTable("Useexpdate", False, 0) = True Then
                            If Not IsDBNull(rsCompany.Fields("expdate").Value) Then
                                .asGrid.set_TextMatrix(rw2, 3, Format(rsCompany.Fields("expdate").Value, If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy")))
                            Else
                                .asGrid.set_TextMatrix(rw2, 3, "")
                            End If
                        End If

                        ' Stock quantity keeps up to three decimals, for example 12.5 shows as
                        ' "12.5" and 3 as "3".
                        .asGrid.set_TextMatrix(rw2, 4, Format(Val(rsCompany.Fields("quantity").Value), "########0.0##"))

                        ' Here the multi-unit switch is the global useMultiUnitGlb, not the
                        ' calling form's flag, and the extra text is looked up by batch number
                        ' alone.
                        If pms.sectorId = 5 Or KbModCommonForAll.useMultiUnitGlb = 1 Then
                            .asGrid.set_TextMatrix(rw2, 4, .asGrid.get_TextMatrix(rw2, 4) & Sk_Mod_Req_Globalfunction.getTabStripQtyInfoForBatchBrowser(rsCompany.Fields("batchNo").Value))
                        End If

                        .asGrid.set_TextMatrix(rw2, 5, "")
                        .asGrid.set_TextMatrix(rw2, 6, pms.DecimalUpto24Num(Val(rsCompany.Fields("salerate").Value.ToString)))
                        iwhr = Val(rsCompany.Fields("pno1").Value.ToString)
                        If Not IsDBNull(rsCompany.Fields("batchno").Value) Then
                            strBatchNumber = rsCompany.Fields("batchno").Value
                        Else
                            strBatchNumber = ""
                        End If

                        If Not IsDBNull(rsCompany.Fields("scheme").Value) Then
                            strScheme = rsCompany.Fields("scheme").Value
                        Else
                            strScheme = ""
                        End If

                        ' Stock rows have no billed discount, so 0 is shown.
                        dblDiscount = 0

                        If (IsDBNull(rsOtherDetail.Fields("saletax").Value) = False) Then
                            strTaxPlan = rsOtherDetail.Fields("saletax").Value.ToString.Trim
                        Else
                            strTaxPlan = ""
                        End If
                        .asGrid.set_TextMatrix(rw2, 7, dblDiscount)
                        .asGrid.set_TextMatrix(rw2, 8, strScheme)
                        .asGrid.set_TextMatrix(rw2, 9, strTaxPlan)
                        ' Purchase rate prefers PRateWExcise when positive. Otherwise it adds
                        ' purchaserate and excise, for example 40 + 2 = 42.
                        If rsCompany.Fields("PRateWExcise").Value > 0 Then
                            .asGrid.set_TextMatrix(rw2, 10, pms.DecimalUpto24Num(Val(rsCompany.Fields("PRateWExcise").Value.ToString)))
                        Else
                            .asGrid.set_TextMatrix(rw2, 10, pms.DecimalUpto24Num(Val(rsCompany.Fields("purchaserate").Value.ToString) + Val(rsCompany.Fields("excise").Value.ToString)))
                        End If
                        .asGrid.set_TextMatrix(rw2, 11, pms.DecimalUpto24Num(Val(rsCompany.Fields("traderate").Value.ToString)))
                        .asGrid.set_TextMatrix(rw2, 12, Format(Val(rsCompany.Fields("mrp").Value.ToString), "########0.00"))
                        ' The invoice, date and discount columns stay empty for stock rows, since
                        ' no bill exists for them.
                        .asGrid.set_TextMatrix(rw2, 13, "")
                        .asGrid.set_TextMatrix(rw2, 14, "")
                        .asGrid.set_TextMatrix(rw2, 15, "")
                        .asGrid.set_TextMatrix(rw2, 16, "")
                        .asGrid.set_TextMatrix(rw2, 17, "")
                        .asGrid.set_TextMatrix(rw2, 18, "")
                    End If
                    ' The per-row product recordset is closed before the next stock row opens
                    ' another.
                    If rsOtherDetail IsNot Nothing Then rsOtherDetail.Close()
                    .asGrid.Rows += 1
                    rw2 += 1
                    rsCompany.MoveNext()
                    If rsCompany.EOF = True Then
                        Exit Do
                    End If
                End With
            Loop
        End If

        ' Unpacks the six font parts. The apply-to part is parsed as a number for the branch
        ' below.
        Controls = Split(asSelectedFakeFontFace, ";")
        asSelectedFontFace = Controls(0)
        asSelectedFontSize = Controls(1)
        asSelectedFontBold = Controls(2)
        asSelectedFontItalic = Controls(3)
        asSelectedFontColor = Controls(4)
        asSelectedFontApplyTo = Val(Controls(5).ToString)
        If (rsTemp02 IsNot Nothing) Then rsTemp02.Close()
        Dim cmodel As String = String.Empty
        Dim companytobeopened As String = String.Empty
        With asFrmBatchList
            Dim objTLFrom As Point
            ' Every column starts hidden, so only columns given a width by the layout become
            ' visible.
            For TmpRw = 0 To .asGrid.Cols - 1
                .asGrid.set_ColWidth(TmpRw, 0)
            Next

            If rsSavedFields <> "" Then
                ReDim asRowTextArr(19)
                For Col = 0 To .asGrid.Cols - 1
                    asRowTextArr(Col) = .asGrid.get_TextMatrix(TmpRw, Col)
                Next

                ' Layout entries apply by position: entry n sets column n's width (layout units ×
                ' 125, so 8 gives 1000), its alignment and its header text.
                For TmpCl = 0 To UBound(asFieldNameReplaced)
                    colAsNo = Val(asFieldNameReplaced(TmpCl))
                    .asGrid.set_ColWidth(TmpCl, CInt(CDbl(asFieldWidth(TmpCl)) * 125))
                    .asGrid.set_ColAlignment(TmpCl, CShort(asFieldAlignment(TmpCl)))
                    .asGrid.set_TextMatrix(0, TmpCl, asFieldHeading(TmpCl))
                Next
                .asGrid.ColAlignmentFixed = 1
            End If

            ' With the built-in layout, bill columns 13 to 18 shrink to width 1 when only stock
            ' rows are listed. When bills are listed, the purchase and trade rate columns are
            ' hidden instead, and the three discount columns shrink unless StopOnRsDisInSale is
            ' set.
            If isSavedFldDefault Then
                If totalbatches = 0 Then
                    .asGrid.set_ColWidth(13, 1)
                    .asGrid.set_ColWidth(14, 1)
                    .asGrid.set_ColWidth(15, 1)
                    .asGrid.set_ColWidth(16, 1)
                    .asGrid.set_ColWidth(17, 1)
                    .asGrid.set_ColWidth(18, 1)
                Else
                    .asGrid.set_ColWidth(10, 0)
                    .asGrid.set_ColWidth(11, 0)
                    If StopOnRsDisInSale = False Then
                        .asGrid.set_ColWidth(16, 1)
                        .asGrid.set_ColWidth(17, 1)
                        .asGrid.set_ColWidth(18, 1)
                    End If
                End If
            End If

            ' After a show-more request the window stays where the user left it; otherwise it
            ' opens at the calling text box's screen position.
            If blnShowMorePrevYearData Then
                asFrmBatchList.Top = iTop2
                asFrmBatchList.Left = iLeft2
            Else
                objTLFrom = Sk_Mod_Req_Globalfunction.pmsObjectClientLocation(CallingObject)
                asFrmBatchList.Top = objTLFrom.Y
                asFrmBatchList.Left = objTLFrom.X
            End If

            ' Window height follows the batch count in lblBatches. Under 6 uses the small fixed
            ' size; 6 to 9 adds 275/15 per extra row, so 7 gives 147 + 36.7, rounded to 184; 10
            ' and up uses the large fixed size.
            If Val(.lblBatches.Text) < 6 Then
                .Frame1.Height = 147
                .Shape2.Item(4).Height = 147
                .asGrid.Height = 140
                .Frame3.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame4.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame5.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame6.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Height = .Frame3.Top + .Frame3.Height + 7
            ElseIf ((Val(.lblBatches.Text) > 5) And (Val(.lblBatches.Text) < 10)) Then
                cntr = Val(.lblBatches.Text) - 5
                incperrow = cntr * 275
                .Frame1.Height = CInt(147 + (incperrow / 15))
                .Shape2.Item(4).Height = CInt(147 + (incperrow / 15))
                .asGrid.Height = CInt(140 + (incperrow / 15))
                .Frame3.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame4.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame5.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame6.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Height = .Frame3.Top + .Frame3.Height + 7
            Else
                .Frame1.Height = 234
                .Shape2.Item(4).Height = 234
                .asGrid.Height = 227
                .Frame3.Top = .Frame1.Top + .Frame1.Height + 3
                .Frame4.Top = .Frame1.Top + .Frame1.Height + 3
                .Frame5.Top = .Frame1.Top + .Frame1.Height + 3
                .Frame6.Top = .Frame1.Top + .Frame1.Height + 3
                .Height = .Frame3.Top + .Frame3.Height + 7
            End If
            ' Two rows means a header plus the empty row, so nothing was found. Pre-checking
            ' cbEscaped makes closing the window count as an escape.
            If .asGrid.Rows = 2 Then
                .cbEscaped.Checked = True
            End If

            ' Apply-to 0 styles both header and data cells, 1 only data cells, and any other value
            ' only the header. Size falls back to 9.75 when not positive, and bold takes
            ' precedence over italic.
            If Val(asSelectedFontApplyTo) = 0 Then
                .asGrid.FontFixed = New System.Drawing.Font(asSelectedFontFace, IIf(Val(asSelectedFontSize) > 0, Val(asSelectedFontSize), 9.75))
                If Val(asSelectedFontBold) = 1 Then
                    .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Bold)
                ElseIf Val(asSelectedFontItalic) = 1 Then
                    .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Italic)
                Else
                    .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Regular)
                End If

                If asSelectedFontColor.Trim <> "" Then
                    ' The colour string is parsed as an HTML colour, such as "#FF0000" or a named
                    ' colour; a blank string keeps the current colour.
                    .asGrid.ForeColorFixed = System.Drawing.ColorTranslator.FromHtml(asSelectedFontColor)
                End If

                .asGrid.Font = New System.Drawing.Font(asSelectedFontFace, IIf(Val(asSelectedFontSize) > 0, Val(asSelectedFontSize), 9.75))
                If Val(asSelectedFontBold) = 1 Then
                    .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Bold)
                ElseIf Val(asSelectedFontItalic) = 1 Then
                    .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Italic)
                Else
                    .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Regular)
                End If

                If asSelectedFontColor.Trim <> "" Then
                    .asGrid.ForeColor = System.Drawing.ColorTranslator.FromHtml(asSelectedFontColor)
                End If

            Else
                If Val(asSelectedFontApplyTo) = 1 Then
                    .asGrid.Font = New System.Drawing.Font(asSelectedFontFace, IIf(Val(asSelectedFontSize) > 0, Val(asSelectedFontSize), 9.75))
                    If Val(asSelectedFontBold) = 1 Then
                        .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Bold)
                    ElseIf Val(asSelectedFontItalic) = 1 Then
                        .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Italic)
                    Else
                        .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Regular)
                    End If

                    If asSelectedFontColor.Trim <> "" Then
                        .asGrid.ForeColor = System.Drawing.ColorTranslator.FromHtml(asSelectedFontColor)
                    End If

                Else
                    .asGrid.FontFixed = New System.Drawing.Font(asSelectedFontFace, IIf(Val(asSelectedFontSize) > 0, Val(asSelectedFontSize), 9.75))
                    If Val(asSelectedFontBold) = 1 Then
                        .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Bold)
                    ElseIf Val(asSelectedFontItalic) = 1 Then
                        .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Italic)
                    Else
                        .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Regular)
                    End If

                    If asSelectedFontColor.Trim <> "" Then
                        .asGrid.ForeColorFixed = System.Drawing.ColorTranslator.FromHtml(asSelectedFontColor)
                    End If

                End If
            End If

            Dim lngBatchRowIndex As Integer
            Dim lngFldName As Integer
            Dim lastrow As Boolean
            ' Drops the trailing row left by the fill loops when all of its cells are blank.
            If .asGrid.Rows > 1 Then
                lngBatchRowIndex = .asGrid.Rows - 1

                lastrow = False
                For lngFldName = 0 To .asGrid.Cols - 1
                    If Trim(.asGrid.get_TextMatrix(lngBatchRowIndex, lngFldName)) <> "" Then
                        lastrow = True
                        Exit For
                    End If
                Next
                If lastrow = False Then
                    .asGrid.Rows = .asGrid.Rows - 1
                End If
            End If

            Dim QtySum As Double = 0
            batchCount = 0
            ' Gives every data row the header row's height so the saved font size shows evenly.
            For iRow = 1 To .asGrid.Rows - 1
                .asGrid.set_RowHeight(iRow, .asGrid.get_RowHeight(0))
            Next
            ' Finds the column headed QTY among columns 0 to 18 and totals it over rows with a
            ' product number. Two rows of 5 and 3 give a total of 8 and a batch count of 2.
            For iCol = 0 To 18
                If .asGrid.get_TextMatrix(0, iCol).ToUpper = "QTY" Then
                    For iRow = 1 To .asGrid.Rows - 1
                        If Trim(.asGrid.get_TextMatrix(iRow, 0)) <> "" Then
                            QtySum = QtySum + Val(.asGrid.get_TextMatrix(iRow, iCol))
                            batchCount = batchCount + 1
                        End If
                    Next
                    Exit For
                End If
            Next

            .lblBatches.Text = batchCount
            .lblToQty.Text = QtySum

            .asGrid.BringToFront()
            .asGrid.Focus()

            ' Recomputes the show-more flag when only the current database was read, then removes
            ' and re-adds the show-more grid row to match it.
            If PrevMultipleResultCount = 0 Then
                IgnoreIsEOF = (desScreen >= 2 And sno < desScreen)
            End If
            .ShowMorePrevYearVisible = IgnoreIsEOF
            .RemoveShowMorePrevYearGridRow()
            If IgnoreIsEOF = True Then .AddShowMorePrevYearGridRow()

            .KeepBatchGridOnTop()
            ' Text2 is the answer box the list form writes to, so it is reset to "0" before the
            ' form appears.
            If .Visible = False Then
                .Text2.Text = "0" 'RESET THE ANSWER
                .Show()
                .Activate()
            End If
            ' Pumps window messages every 25 ms until the list form hides itself, which acts as a
            ' modal wait.
            Do While .Visible = True
                Application.DoEvents()
                ' "20" in Text2 means the user asked for more rows. The window position is kept,
                ' archive fetching may pass the first-rows stop, and sno moves on only if the last
                ' pass read archive rows. Control then jumps back to MoveDB to append results.
                If .Text2.Text = "20" Then
                    iTop2 = .Top
                    iLeft2 = .Left
                    blnShowMorePrevYearData = True
                    .Text2.Text = "0"
                    .RemoveShowMorePrevYearGridRow()
                    .asGrid.Rows = .asGrid.Rows + 1
                    IgnoreBatchCountCheck = True
                    notST = desScreen
                    If (PrevMultipleResultCount > 0 And totalbatches > BatchCountBeforeDB) Then
                        sno += 1
                    End If
                    GoTo MoveDB
                End If
                System.Threading.Thread.Sleep(25)
            Loop

            ' On escape, focus goes to the reject-window object and no values are copied.
            If .cbEscaped.Checked = True Then
                inEscapePress = True
                ObjectToBeFocusedAfterRejectWindow.focus()
                asFrmBatchList.Close()
            Else
                TmpRw = .asGrid.Row
                TmpCl = .asGrid.Col
                Application.DoEvents()

                ' Values are located by header text rather than position, so a saved layout that
                ' reorders columns still finds the batch, expiry, sale rate and MRP.
                For iCol = 0 To 18
                    If .asGrid.get_TextMatrix(0, iCol).ToUpper = pms.batchName().ToString.ToUpper Then
                        cmodel = .asGrid.get_TextMatrix(TmpRw, iCol)
                        Exit For
                    End If
                Next

                For iCol = 0 To 18
                    If .asGrid.get_TextMatrix(0, iCol).ToUpper = "EXP DATE" Then
                        expDateValue = .asGrid.get_TextMatrix(TmpRw, iCol)
                        Exit For
                    End If
                Next
                For iCol = 0 To 18
                    If .asGrid.get_TextMatrix(0, iCol).ToUpper = "SALE RATE" Then
                        SRate = .asGrid.get_TextMatrix(TmpRw, iCol)
                        Exit For
                    End If
                Next

                For iCol = 0 To 18
                    If .asGrid.get_TextMatrix(0, iCol).ToUpper = "MRP" Then
                        MRPRate = .asGrid.get_TextMatrix(TmpRw, iCol)
                        Exit For
                    End If
                Next
                ' Forcing column 0 makes the copy block below run for every pick, whichever cell
                ' the user had selected.
                TmpCl = 0
                .asGrid.Col = TmpCl
                TmpRw = .asGrid.Row
                If TmpCl = 0 Then
                    SelectedPno = Val(.asGrid.get_TextMatrix(TmpRw, 0))

                    ' Invoice handling runs only when column 13 still carries the INV NO heading.
                    ' If the credit-note check reports an existing note, the pick is refused and
                    ' the window closes.
                    If .asGrid.get_TextMatrix(0, 13) = "INV NO" Then
                        rsCreditNoteExist = rKvalidateSALEandTOUTCreditNoteEntry(FormName, TmpRw)
                        If rsCreditNoteExist = True Then
                            MsgBox("Credit Note already created for selected Invno.")
                            .asGrid.Focus()
                            asFrmBatchList.Close()
                            Exit Sub
                        End If

                        ' Copies the invoice number and date, plus a summary of columns 16 to 18
                        ' into lbldisQty.
                        FormName.Text40.Text = .asGrid.get_TextMatrix(TmpRw, 13)
                        FormName.MaskEdBox1.Text = .asGrid.get_TextMatrix(TmpRw, 14)
                        FormName.lbldisQty.Visible = False
                        If .asGrid.Cols >= 16 Then
                            FormName.lbldisQty.Text = "RS(Qty) " & .asGrid.get_TextMatrix(TmpRw, 16) & " ::Dis(Rs) " & .asGrid.get_TextMatrix(TmpRw, 17) & " ::Dis(Amt) " & .asGrid.get_TextMatrix(TmpRw, 18) & " "
                            FormName.lbldisQty.Visible = True
                        End If
                    Else
                        FormName.Text40.Text = ""
                        FormName.MaskEdBox1.Text = ""
                        FormName.lblInvNo.Text = ""
                        FormName.lblQtyInfo.Text = ""
                        FormName.frameAddedQty.Visible = False
                    End If

                    FormName.Text13.Text = .asGrid.get_TextMatrix(TmpRw, 2)

                    ' With expiry dates in use, an empty expiry clears Text12 with its mask
                    ' removed and then restores the mask, so the blank value is accepted.
                    If KbModCommonForAll.GetParameterDataTable("useexpdate", False, 0) = True Then
                        If .asGrid.get_TextMatrix(TmpRw, 3).Trim = "" Then
                            FormName.Text12.mask = ""
                            FormName.Text12.Text = ""
                            FormName.Text12.mask = If(pms.UseDateInDMY, "##/##/####", "##/####")
                        Else
                            FormName.Text12.Text = Format(CDate(.asGrid.get_TextMatrix(TmpRw, 3)), If(pms.UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                        End If
                        ' For a "Price Diff." entry the sale rate fills both Text10 and Text9;
                        ' otherwise only Text10.
                        If FormName.Text43.Text = "Price Diff." Then
                            FormName.Text10.Text = pms.DecimalUpto24Num(SRate)
                            FormName.Text9.Text = pms.DecimalUpto24Num(SRate)
                        Else
                            FormName.Text10.Text = pms.DecimalUpto24Num(SRate)
                        End If

                        If .asGrid.get_TextMatrix(0, 13).Trim = "INV NO" Then
                            FormName.Text40.Text = .asGrid.get_TextMatrix(TmpRw, 13).Trim
                            If .asGrid.get_TextMatrix(TmpRw, 14) <> "" Then FormName.MaskEdBox1.Text = Format(CDate(.asGrid.get_TextMatrix(TmpRw, 14).Trim), "dd/MM/yyyy")
                        Else
                            FormName.Text40.Text = ""
                            FormName.MaskEdBox1.mask = ""
                            FormName.MaskEdBox1.Text = ""
                            FormName.MaskEdBox1.mask = "##/##/####"
                        End If
                        FormName.Text11.Text = .asGrid.get_TextMatrix(TmpRw, 8)
                        FormName.Text21.Text = Format(Val(MRPRate), "########0.00")
                        FormName.Text14.Text = Format(Val(.asGrid.get_TextMatrix(TmpRw, 7)), "########0.00")

                    Else
                        If FormName.Text43.Text = "Price Diff." Then
                            FormName.Text10.Text = pms.DecimalUpto24Num(SRate)
                            FormName.Text9.Text = pms.DecimalUpto24Num(SRate)
                        Else
                            FormName.Text10.Text = pms.DecimalUpto24Num(SRate)
                        End If
                        FormName.Text11.Text = .asGrid.get_TextMatrix(TmpRw, 8)

                        ' Without expiry dates, the credit-note check runs here instead. A refused
                        ' pick exits before the remaining fields are copied.
                        If .asGrid.get_TextMatrix(0, 13).Trim = "INV NO" Then
                            rsCreditNoteExist = rKvalidateSALEandTOUTCreditNoteEntry(FormName, TmpRw)
                            If rsCreditNoteExist = True Then
                                MsgBox("Credit Note already created for selected Invno.")
                                .asGrid.Focus()
                                Exit Sub
                            End If
                            FormName.Text40.Text = .asGrid.get_TextMatrix(TmpRw, 13).Trim
                            FormName.MaskEdBox1.Text = Format(.asGrid.get_TextMatrix(TmpRw, 14), "dd/MM/yyyy")

                            FormName.lbldisQty.Visible = False
                            If .asGrid.Cols >= 16 Then
                                FormName.lbldisQty.Text = "RS(Qty) " & .asGrid.get_TextMatrix(TmpRw, 16) & " ::Dis(Rs) " & .asGrid.get_TextMatrix(TmpRw, 17) & " ::Dis(Amt) " & .asGrid.get_TextMatrix(TmpRw, 18) & " "
                                FormName.lbldisQty.Visible = True
                            End If
                        Else
                            FormName.Text40.Text = ""
                            FormName.MaskEdBox1.mask = ""
                            FormName.MaskEdBox1.Text = ""
                            FormName.MaskEdBox1.mask = "##/##/####"
                        End If
                        FormName.Text21.Text = Format(Val(MRPRate), "########0.00")
                        FormName.Text14.Text = Format(Val(.asGrid.get_TextMatrix(TmpRw, 7)), "########0.00")

                    End If

                    ' The two hidden columns feed the calling form's instrate and trade rate
                    ' boxes, formatted to two decimals.
                    FormName.instrateTextBox.Text = Format(Val(.asGrid.get_TextMatrix(TmpRw, 19)), "########0.00")
                    FormName.traderateTextBox.Text = Format(Val(.asGrid.get_TextMatrix(TmpRw, 20)), "########0.00")
                    FormName.txtOrgRate.Text = ""

                End If

                ' Hides the discount summary when no text was written to it.
                If Trim(FormName.lbldisQty.Text) = "" Then FormName.lbldisQty.Visible = False
                If inEscapePress = False Then
                    ObjectToBeFocused.Focus()
                End If
                .lblSearchedText.Text = ""
            End If

        End With

        ' Closes the list form on the normal path; the escape and credit-note branches above close
        ' it or exit on their own.
        asFrmBatchList.Close()

        SelectedPno = 0
        iRow = 0
        iCol = 0
        MRPRate = 0
        asRowTextArr = Nothing
        str = Nothing
        stk1 = Nothing
        stk2 = Nothing
        invno = Nothing
        stk3 = Nothing
        stk4 = Nothing
        Dbm = Nothing
        arcDir = Nothing
        iwhr2 = 0
        batchCount = 0
        incperrow = 0
        rw2 = 0
        sno = 0
        rsCreditNoteExist = Nothing
        SRate = 0
        desScreen = 0
        sts = Nothing
        rsSavedFields = Nothing
        isSavedFldDefault = False
        isfinalFldDefault = False
        aspno1 = Nothing
        lastBatchNoStr = Nothing
        totalbatches = Nothing
        strValidateParty = Nothing
        strPc = Nothing
        rsTemp02 = Nothing
        TmpRw = 0
        asFieldNameReplaced = Nothing
        asFieldHeading = Nothing
        asFieldWidth = Nothing
        asFieldAlignment = Nothing
        inEscapePress = False
        asFieldName = Nothing
        finalFldDefault = 0
        asSelectedFakeFontFace = Nothing
        asSelectedFontFace = Nothing
        asSelectedFontSize = Nothing
        asSelectedFontBold = Nothing
        asSelectedFontItalic = Nothing
        asSelectedFontColor = Nothing
        asSelectedFontApplyTo = Nothing
        asSavedFormatSp = Nothing
        asFilledFieldName = Nothing
        rsProduct = Nothing
        rsAllCompanies = Nothing
        rsCheckBatchForIssue = Nothing
        TmpCl = 0
        Col = 0
        rsOtherDetail = Nothing
        rsCompanyList = Nothing
        colAsNo = 0
        dtbt1 = Nothing
        dtbt2 = Nothing
        rsBatchDetail = Nothing
        rsCompany = Nothing
        iwhr = 0
        strBatchNumber = Nothing
        PartyCode = 0
        strProductCode = 0
        iwhr5 = 0
        rr1 = Nothing
        StopOnRsDisInSale = False

    End Sub
#End Region

End Module
