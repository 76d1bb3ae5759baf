' Writes one or more purchase-side documents (purchase, transfer-in or challan, picked by the
' Mtable and Dtable names) as fixed-column text into print.txt, repeated Ncopy times, and then may
' show the print dialog. For each header row it first totals tax per party through TaxCalPrint,
' then walks the joined detail rows and builds a list of (column position, text) cells for each
' row. It sorts those cells by position and prints only those whose position matches a header
' column returned by ProdColumnHeader. Layout switches, widths and page rules come from the
' Mytable900 and Mytable901 field values. mLineNo counts the lines on the current page, and
' labelled GoTo jumps inside the nested loops move control between the company header, item rows,
' page breaks, the totals row and the footer.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module ModDos

    ''' <summary>
    ''' Inv_No is a comma-separated list of sno values. Mtable and Dtable are table names joined
    ''' straight into the SQL text, so they must be real table names. RecPrintName chooses the
    ''' layout rows by recordname, and Ncopy is how many times the whole set of documents is
    ''' written.
    ''' </summary>
    Public Sub PurchasePrintDosGeneral4444Half(ByVal Inv_No As String, Optional ByVal RecPrintName As String = "", Optional ByVal Ncopy As Integer = 1, Optional ByVal Mtable As String = "", Optional ByVal Dtable As String = "")
        ' Most working values are declared As Object, so under Option Strict Off they are late
        ' bound: arithmetic, comparison and string joining on them are resolved at run time from
        ' whatever value they hold.
        Dim CopyNo As Object
        Dim FooterNo As Object
        Dim HeadLines As Object
        Dim ColNo As Object
        Dim SumofLeakage As Object
        Dim SumofShort As Object
        Dim mLotSuffix As Object
        Dim fld2 As Object
        Dim SortJ As Object
        Dim ColIdx As Object
        Dim EndCol As Object
        Dim PageBreakFlag As Object
        Dim PadLine As Object
        Dim BlankLine As Object
        Dim mcou As Object
        Dim MarkJ As Object
        Dim CountNo As Object
        Dim superb As Object
        Dim superb1 As Object
        Dim staging As Object
        ' Holds the wrapped lines of a multi-line product name, read back by index 1 to mPCounter
        ' while NextMemoLine repeats for the same detail row.
        Dim mPIndentArr() As String
        ' From here on any runtime error is skipped and execution moves to the next statement. A
        ' failed query, a missing field or a bad conversion therefore does not stop the printout;
        ' the statement that failed simply has no effect.
        On Error Resume Next
        Dim HeadColCount As Object
        Dim mTemp As Object
        Dim InvSno As Object
        Dim mOrgMrp As Object
        Dim TaxResult As Object
        Dim InvSnoQuoted As Object
        Dim RecordOf As Object
        ' Per-document running totals for amount, billed quantity, free quantity and cases, all
        ' reset when each new document starts.
        Dim SumofQtyAmount, STotalQty, STotalQtyFree, STotalQtyCase As Object
        Dim PageNo, ItemNo, mLines, mSumAmt, mPno1, MultiMrpMark, MemoLine, mMemoText As Object
        Dim mSchemeFlag, mPrdPno, mFlat, mMfgName, mTradeRate, mSubHead, mExpDate, mMfgDate As Object
        Dim mPack1, mPack2, mNoOfCase, mBatchSize, mPurRate, mMrp, mPackText As Object
        Dim mDateFormat, mExpText, mMfgText, mQtyPack, Fld, mRateSale, mvrate, mDiscAmt As Object
        Dim mBatchPrintSize, mProdCode, mRateRate, mRecordNameNew As Object
        Dim FldPri, FldPrintSize, sSize, MrpTotalAmt, FreeAmount, GodownName, ms2 As Object
        Dim Page2Pos, ActualRateCol, SumAmtDiscPer, StrLocal, MarkCount As Object
        Dim STotalQtyFreeWise, SumDecimalPrint, mCount31, count111, MaxRowfooter, Row111 As Object
        Dim PageHeadLines, OutstandingLines, nn As Object
        ' Page length in lines. When it is zero, the page-break tests that check it for a positive
        ' value are skipped.
        Dim mPageLengthHeight As Integer
        Dim InvNow As String = String.Empty
        Dim SizeNoSTring As String = String.Empty
        Dim SizeNoCol As String = String.Empty
        ' The Size*Size integers are fixed field widths used with RSet and LSet. The values are 7
        ' for MRP, rates and small amounts, 10 for the quantity cell, 9 for totals and larger
        ' amounts, 8 and 6 for some rate and percent cells, 5 for short fields, and 13 for the
        ' quantity-plus-free cell when the layout's qtysize is 13.
        Dim SizeNoPrintSize As Integer = 7
        Dim SizeDecimalPrint As String = String.Empty
        Dim SizeDecimalPrintSize As Integer = 10
        Dim SizeDecimalCol As String = String.Empty
        Dim SizeDecimalPrintSize1 As Integer = 9
        Dim SizeForWithoutDecimalPrint As String = String.Empty
        Dim SizeForWithoutDecimalSize As Integer = 8
        Dim SizeForWithoutDecimalCol As String = String.Empty
        Dim SizeHalfDecimalPrintSize As Integer = 6
        Dim QtySaleForWholeSale As String = String.Empty
        Dim QtySaleForWholeSaleSize As Integer = 5
        Dim SizeQtyFreeBonus As String = String.Empty
        Dim SizeQtyFreeBonusSize As Integer = 13
        Dim SizeFreeBonusCol As String = String.Empty
        Dim SizeFreeBonusSize As Integer = 11
        Dim SizeQtySaleWholeCol As String = String.Empty
        Dim SizeQtySaleWholeSaleSize As Integer = 11
        ' Scratch recordsets reopened for each detail row or document; each one is closed first
        ' when its State is 1 (open), because ADO refuses to open a recordset that is already
        ' open.
        Dim mReplacementQty As New ADODB.Recordset
        Dim rsCase As New ADODB.Recordset
        Dim i1 As Integer
        Dim Sizenew As New ADODB.Recordset
        Dim mLineNo As Integer
        ' mProdCol and mProdColHead receive the header column positions and captions. mProdColint
        ' and mProdColString are the cell pairs of the row being built, used from index 1 to
        ' ColNo; index 0 is never filled.
        Dim mProdCol(20) As Integer
        Dim mProdColHead(20) As String
        Dim mMfgSize, mPIndent, mPackIndent, mBatchIndent As Integer
        Dim mBatchNo As String = String.Empty
        Dim mProdColint(20) As Integer
        Dim mProdColString(20) As String
        ' Cell pairs for the totals row, filled from index 1 to MarkCount.
        Dim mPrivateMarkCol(10) As Integer
        Dim mPrivateMarkString(10) As String
        ' Net amount summed for the current document, shown rounded in the nettotal cell.
        Dim mSumBasic As Double
        Dim mSumBasic1 As Double
        Dim mSumTax As Double
        Dim mReturnFormat As New ADODB.Recordset
        Dim mProdWithBatch As New ADODB.Recordset
        Dim mTempNetRS As New ADODB.Recordset
        Dim rs1 As New ADODB.Recordset
        ' Number of wrapped name lines for the current product; it stays 0 when the name is
        ' printed on a single line.
        Dim mPCounter As Integer = 1
        Dim mPMrp As Double
        ' The caller's list is split here, and Inv_No is then rebuilt as a quoted SQL IN list.
        Dim SnoArr() As String = Inv_No.Split(",")
        Dim DeclareArr As Integer = 0
        Inv_No = ""
        Dim ArrPCode() As String
        Dim mSumBasicArr() As Double
        Dim mTaxArr() As Double
        Dim Froentext() As String
        Dim FroenFloat() As Double
        Dim FroenFooterHead() As String
        Dim SerialText As String
        Dim SerialSize As Integer

        ' Each piece is wrapped in single quotes with inner quotes doubled. For example, "101,102"
        ' becomes '101','102'. Pieces are not trimmed, so "101, 102" yields ' 102' with the
        ' leading space kept.
        For DeclareArr = 0 To UBound(SnoArr, 1)
            If Inv_No = "" Then
                Inv_No = "'" & Replace(SnoArr(DeclareArr), "'", "''") & "'"
            Else
                Inv_No = Inv_No & ",'" & Replace(SnoArr(DeclareArr), "'", "''") & "'"
            End If
        Next

        ' These shared recordsets may still be open from an earlier print, so each is closed
        ' before being opened again.
        If Mytable1000_ad.State = 1 Then Mytable1000_ad.Close()
        If Mytable328_ad.State = 1 Then Mytable328_ad.Close()
        If Mytable900_ad.State = 1 Then Mytable900_ad.Close()
        If Mytable901_ad.State = 1 Then Mytable901_ad.Close()

        Mytable1000_ad.Open("select * from company", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)  'company
        Mytable328_ad.Open("select * from parameter", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)  'parameter
        ' Header rows for every requested sno, left-joined to party so that a document with no
        ' matching party still prints. Ordering by invdate and then invno sets the sequence in
        ' which documents appear in each copy.
        mProdWithBatch.Open("select " & Mtable & ".*,party.pname as party_nm from " & Mtable & " left join party on " & Mtable & ".pcode=party.pcode where sno in (" & Inv_No & ") order by invdate,invno", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' Both layout queries select rows by recordname equal to RecPrintName, with quotes
        ' doubled.
        Mytable900_ad.Open("select * from distributionparameter where recordname='" & Replace(RecPrintName, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Mytable901_ad.Open("select * from distributionpara where recordname='" & Replace(RecPrintName, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ' HeadColCount is the number of header columns. Their start positions in mProdCol decide
        ' which row cells get printed and in what order, because a cell is printed only when its
        ' position equals one of these.
        HeadColCount = ProdColumnHeader(mProdCol, mProdColHead, 0)

        Dim mPartyRs1 As New ADODB.Recordset
        ' Parties whose account type is group 20 or a group directly under 20; their pcodes define
        ' the slots of the per-party tax arrays.
        mPartyRs1.Open("select party.* from party where accounttype in (select groupaccount.groupaccno from groupaccount where groupaccno = 20 or groupunder = 20) order by accountorder,pname", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim RcCount As Integer
        RcCount = 0
        ' The rows are counted by walking the recordset, and that count sizes the arrays below.
        If mPartyRs1.RecordCount > 0 Then
            mPartyRs1.MoveFirst()
            Do While Not mPartyRs1.EOF
                RcCount = RcCount + 1
                mPartyRs1.MoveNext()
            Loop
        End If

        ' The arrays get RcCount+1 slots and are used from 1 to RcCount in the same order as
        ' mPartyRs1. When no party matches, RcCount is 0 and the later per-party loops do not run.
        ReDim ArrPCode(RcCount)
        ReDim mSumBasicArr(RcCount)
        ReDim mTaxArr(RcCount)

        mTemp = 0

        If mPartyRs1.RecordCount > 0 Then
            mPartyRs1.MoveFirst()
            Do While Not mPartyRs1.EOF
                mTemp = mTemp + 1
                ' Str puts a leading space before a non-negative number, for example Str(5) gives
                ' " 5", so LTrim leaves the bare digits in each slot.
                ArrPCode(mTemp) = LTrim(Str(mPartyRs1.Fields("pcode").Value))
                mPartyRs1.MoveNext()
            Loop
        End If

        ' Every Print(1, ...) below writes to this file, and each run replaces its previous
        ' content; the file stays open until FileClose after all copies are written.
        FileOpen(1, Application.StartupPath & "\print.txt", OpenMode.Output)
        ' Called once before any copy is written and paired with TearOffPrint after the last one.
        Module3.TearOff()   '-- 2008-07-13 ---------- for tear of page change------
        Dim Rc As New ADODB.Recordset ' added on 21-10-2010 for resolve bat file related problem
        ' Each copy walks all header rows again, so two documents A and B printed twice come out
        ' as A, B, A, B.
        For CopyNo = 1 To Ncopy
            ' The MoveFirst guard avoids moving on an empty header set, in which case the Do While
            ' loop below does not run at all.
            If mProdWithBatch.RecordCount > 0 Then
                mProdWithBatch.MoveFirst()
            End If
            Do While Not mProdWithBatch.EOF
                ' The document's sno kept for the footer routine.
                InvNow = mProdWithBatch.Fields("sno").Value

                ' The per-party sums are cleared for each document, so tax totals from one
                ' document do not spill into the next.
                For FooterNo = 1 To RcCount
                    mSumBasicArr(FooterNo) = 0
                    mTaxArr(FooterNo) = 0
                Next

                If Mytable3a.State = 1 Then Mytable3a.Close()
                ' The party row of this document is loaded into the shared Mytable3a recordset.
                Mytable3a.Open("select * from party where pcode=" & mProdWithBatch.Fields("pcode").Value, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                InvSno = mProdWithBatch.Fields("sno").Value
                If Rc.State = 1 Then Rc.Close()
                ' First pass over the detail rows, only to build the per-party basic and tax sums.
                ' TaxCalPrint receives the pcode list and the two sum arrays and adds each row's
                ' figures into them before any item is printed.
                Rc.Open("select " & Dtable & ".* from " & Dtable & " where sno ='" & Replace(LTrim(InvSno), "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                Do While Not Rc.EOF
                    mOrgMrp = 0
                    ' A non-zero orgmrp takes priority over mrp for the tax calculation. For
                    ' example, orgmrp 0 and mrp 45.50 gives mPMrp 45.50, while orgmrp 50 gives 50
                    ' whatever mrp holds.
                    mOrgMrp = Rc.Fields("orgmrp").Value
                    If mOrgMrp <> 0 Then
                        mPMrp = mOrgMrp
                    Else
                        mPMrp = Rc.Fields("mrp").Value
                    End If
                    TaxResult = TaxCalPrint(Rc.Fields("purchaserate").Value, mPMrp, Rc.Fields("qtybilled").Value, Rc.Fields("qtyfree").Value, Rc.Fields("discountper").Value, Rc.Fields("taxper").Value, RcCount, ArrPCode, mSumBasicArr, mTaxArr, 0, 0, 0)
                    Rc.MoveNext()
                Loop
                InvSno = mProdWithBatch.Fields("sno").Value

                ' The quoted sno is passed to the product-wise tax preparation, which the detail
                ' query later reads back through the temp4 columns.
                InvSnoQuoted = "'" & InvSno & "'"

                RecordOf = ""
                ' The upper-cased header table name picks the preparation mode and the RecordOf
                ' tag: PURCHASE uses 2 and "PUR", TRANSFERIN uses 3 and "TIN", and CHALLAN uses 9
                ' with an empty tag. For any other name no preparation call is made.
                If UCase(Mtable) = "PURCHASE" Then
                    RG_PrepareTaxCalProductWise(InvSnoQuoted, 2, 0, "")
                    RecordOf = "PUR"
                ElseIf UCase(Mtable) = "TRANSFERIN" Then
                    RG_PrepareTaxCalProductWise(InvSnoQuoted, 3, 0, "")
                    RecordOf = "TIN"
                ElseIf UCase(Mtable) = "CHALLAN" Then
                    RG_PrepareTaxCalProductWise(InvSnoQuoted, 9, 0, "")
                End If

                If mTempNetRS.State = 1 Then mTempNetRS.Close()

                ' temp4 is matched on sno, batch number, pno1 and AutoInc, so each detail row
                ' picks up its own prepared row. All joins are LEFT joins, so a detail row with no
                ' temp4, product, unit or stock match still prints, with those columns coming back
                ' null. Stock, matched on batch and product, supplies the manufacture date, trade
                ' rate and expiry.
                Dim SqlSql As String = "SELECT " & Dtable & ".*, temp4.string1, temp4.string2, temp4.string3, temp4.double1, product.pname AS product_nm, product.ProductPrintName, product.pno AS prdpno, product.flat, product.mfg, unit.subhead1, unit.subhead2, product.pack1, product.pack2, product.noofcase, product.groupname, stock.mfgdate AS smfgdt, product.ProdPack, unit.unitname, stock.traderate AS traderate, product.Weight, product.Rack,  product.DPack, unit.subhead3, unit.subhead4, unit.subhead5, stock.expdate as s_expdate" & _
                      " FROM (((" & Dtable & " LEFT JOIN temp4 ON (" & Dtable & ".sno = temp4.InvNo) AND (" & Dtable & ".batchno = temp4.string4) AND (" & Dtable & ".pno1 = temp4.double2) AND (" & Dtable & ".AutoInc = temp4.double3)) LEFT JOIN product ON " & Dtable & ".pno1 = product.pno1)" & _
                      " LEFT JOIN unit ON product.unit = unit.unitno) LEFT JOIN stock ON (" & Dtable & ".batchno = stock.batchno) AND (" & Dtable & ".pno1 = stock.pno1)" & _
                      " where sno ='" & Replace(LTrim(InvSno), "'", "''") & "' "

                mTempNetRS.Open(SqlSql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)  'returndetail

                If mTempNetRS.RecordCount > 0 Then
                    mTempNetRS.MoveFirst()
                End If

                If rs1.State = 1 Then rs1.Close()
                ' SizeData rows for this document in autono order. They are consumed one per
                ' detail row, in step with mTempNetRS, by the size-column block further down.
                rs1.Open("select * from SizeData where rno='" & Replace(LTrim(InvSno), "'", "''") & "' and recordof = 'PUR' order by autono", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                If rs1.RecordCount > 0 Then
                    rs1.MoveFirst()
                End If

                ' The page length is reread for every document, before any line of it is counted.
                mPageLengthHeight = Mytable900.Fields("pagelength").Value

                ' Per-document totals restart here.
                SumofQtyAmount = 0
                mSumBasic = 0
                STotalQty = 0
                STotalQtyFree = 0
                STotalQtyCase = 0

                ' Because these arrays are declared with bounds inside the loop, a fresh zeroed
                ' set of 21 values is made for each document and passed to the footer routine.
                Dim Arr999(20) As Double
                Dim Arr9999(20) As Double
                Dim Arr99999(20) As Double
                mSumBasic1 = 0
                mSumTax = 0
                ' The line count, page number and item counter start afresh for each document.
                mLineNo = 0
                PageNo = 1
                ItemNo = 0
' Re-entered for every continuation page when pagewithoutheader is 0 or 1, so the company header
' is printed again. The lines it prints are added to whatever mLineNo already holds.
Dos_higher4444HalfContinue:
                ' companyhead turns the company block on. customhead then chooses between the
                ' general half-page header and the custom header, which is given the header
                ' recordset.
                If Mytable900.Fields("companyhead").Value = True Then
                    If Mytable900.Fields("customhead").Value = False Then
                        mLines = CompanyHeadDosGeneral4Half()
                    Else
                        mLines = Sk_ModGlobalForDAO.HeaderDosGeneralCustom(mProdWithBatch, 0, Nothing)
                    End If
                    mLineNo = mLineNo + mLines
                End If

                ' Page loop. It repeats until the detail rows run out, either by jumping back to
                ' the company-header label or by going round again to reprint only the product
                ' header.
                Do While True

                    ' Without a product header control goes straight to Mheight. pheadertype 1
                    ' prints a text header and 2 a graphics header; either returns the number of
                    ' lines it used.
                    If Mytable900.Fields("productheader").Value = False Then GoTo Mheight
                    If Mytable900.Fields("pheadertype").Value = 1 Then
                        HeadLines = PurchasePrintDosGeneral4444HalfPageHead((mProdWithBatch.Fields("sno").Value), mProdCol, mProdColHead)
                    ElseIf Mytable900.Fields("pheadertype").Value = 2 Then
                        HeadLines = HalfPageHeadGraphics((mProdWithBatch.Fields("sno").Value), mProdCol, mProdColHead)
                    End If
                    mLineNo = mLineNo + HeadLines
' Mheight is where the item rows of a page begin, whether or not a column header was printed.
Mheight:
                    SerialText = String.Empty
                    SerialSize = 6

                    ' mSumAmt is reset here and passed unchanged to the footer routine.
                    mSumAmt = 0
                    ' One pass per detail row. A wrapped product name re-enters this body through
                    ' NextMemoLine before the row pointer moves on.
                    Do While Not mTempNetRS.EOF

                        ' The product number is kept so the size block can check that the current
                        ' SizeData row belongs to this product.
                        mPno1 = mTempNetRS.Fields("pno1").Value

                        If mReplacementQty.State = 1 Then mReplacementQty.Close()
                        ' Counts the distinct MRPs in stock with positive quantity for this
                        ' product. When multimrp is on and there is more than one, the product
                        ' name is prefixed with "#". For example, stock at 50 and 55 gives "#ITEM"
                        ' and a single MRP gives " ITEM".
                        mReplacementQty.Open("select distinct stock.mrp from stock where pno1 = " & LTrim(Str(mTempNetRS.Fields("pno1").Value)) & " and quantity > 0 ", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                        If Mytable900.Fields("multimrp").Value = True Then
                            If mReplacementQty.RecordCount > 1 Then
                                MultiMrpMark = "#"
                            Else
                                MultiMrpMark = " "
                            End If
                        Else
                            MultiMrpMark = " "
                        End If

                        ' Per-row reset: ColNo 0 makes the cell arrays start over. Entries left
                        ' beyond ColNo from an earlier row are never read, because every loop
                        ' stops at ColNo.
                        ColNo = 0
                        MemoLine = 0
                        mPCounter = 0

                        ' The name is cut to one character less than the column width to leave
                        ' room for the mark. For example, with width 20 a 25-character name keeps
                        ' its first 19 characters after the mark and is padded to 20.
                        mPIndent = Mytable900.Fields("productprintsize").Value
                        If Mytable900.Fields("product").Value = True Then
                            ' When the productprintname parameter is off, the stored product name
                            ' is printed on one line and wrapping is never considered.
                            If KbModCommonForAll.GetParameterDataTable("productprintname", False, 0) = False Then
                                ColNo = ColNo + 1
                                mProdColint(ColNo) = Mytable900.Fields("productcol").Value
                                mProdColString(ColNo) = Module3.AlignLeft(MultiMrpMark & (Mid(RTrim(mTempNetRS.Fields("product_nm").Value), 1, mPIndent - 1)), mPIndent)
                                GoTo ProductColumns
                            End If
                            ' Name choice. With a matching Mytable901 row and ProductMultiLine
                            ' off, a non-blank ProductPrintName is used, otherwise product_nm.
                            ' With ProductMultiLine on, the name is split into lines. With a
                            ' different recordname, control goes to PlainProductName. With no
                            ' Mytable901 row, or with the product column off, no name cell is
                            ' added at all.
                            If Mytable901.RecordCount > 0 Then
                                If Mytable900.Fields("recordname").Value = Mytable901.Fields("recordname").Value Then
                                    If Mytable901.Fields("ProductMultiLine").Value = False Then
                                        If Len(RTrim(LTrim(mTempNetRS.Fields("ProductPrintName").Value))) > 0 Then
                                            ColNo = ColNo + 1
                                            mProdColint(ColNo) = Mytable900.Fields("productcol").Value
                                            mProdColString(ColNo) = Module3.AlignLeft(MultiMrpMark & (Mid(RTrim(mTempNetRS.Fields("ProductPrintName").Value), 1, mPIndent - 1)), mPIndent)
                                        Else
                                            ColNo = ColNo + 1
                                            mProdColint(ColNo) = Mytable900.Fields("productcol").Value
                                            mProdColString(ColNo) = Module3.AlignLeft(MultiMrpMark & (Mid(RTrim(mTempNetRS.Fields("product_nm").Value), 1, mPIndent - 1)), mPIndent)
                                        End If
                                        GoTo ProductColumns
                                    End If
                                    If Len(mTempNetRS.Fields("productprintname").Value) > 0 Then
                                        mMemoText = mTempNetRS.Fields("productprintname").Value
                                    Else
                                        mMemoText = mTempNetRS.Fields("product_nm").Value
                                    End If
                                    mPCounter = NoOfLinesMemo(mMemoText)
                                    ReDim mPIndentArr(mPCounter)

                                    LinesMemo(mMemoText, mPIndentArr)
                                Else
                                    GoTo PlainProductName
                                End If
                            Else
                                GoTo ProductColumns
                            End If
                        Else
                            GoTo ProductColumns
                        End If
NextMemoLine:
                        ColNo = 0
                        MemoLine = MemoLine + 1
                        ' If the memo gave no lines, the first pass fails this test and goes to
                        ' SortColumns with no cells, so an empty row is printed.
                        If MemoLine > 0 And MemoLine <= mPCounter Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("productcol").Value
                            mProdColString(ColNo) = Module3.AlignLeft(Mid(RTrim(mPIndentArr(MemoLine)), 1, mPIndent - 1), mPIndent)
                            If MemoLine > 1 Then GoTo SortColumns
                        Else
                            GoTo SortColumns
                        End If
                        GoTo ProductColumns
' Used when Mytable901's recordname differs from the layout's: the detail row's own pname is the
' fallback when ProductPrintName is blank.
PlainProductName:
                        If Len(RTrim(LTrim(mTempNetRS.Fields("ProductPrintName").Value))) > 0 Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("productcol").Value
                            mProdColString(ColNo) = Module3.AlignLeft(MultiMrpMark & (Mid(RTrim(mTempNetRS.Fields("ProductPrintName").Value), 1, mPIndent - 1)), mPIndent)
                        Else
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("productcol").Value
                            mProdColString(ColNo) = Module3.AlignLeft(MultiMrpMark & (Mid(RTrim(mTempNetRS.Fields("pname").Value), 1, mPIndent - 1)), mPIndent)
                        End If
' Every enabled column below adds one (position, text) pair. Cells may be added in any order,
' because SortColumns later orders them by position.
ProductColumns:
                        mSchemeFlag = 0
                        mPrdPno = mTempNetRS.Fields("prdpno").Value
                        mFlat = mTempNetRS.Fields("flat").Value
                        ' A blank manufacturer becomes a single space; otherwise the name is
                        ' trimmed, cut and padded to mfgprintsize.
                        If Len(LTrim(RTrim(mTempNetRS.Fields("mfg").Value))) > 0 Then
                            mMfgSize = Mytable900.Fields("mfgprintsize").Value
                            mMfgName = Module3.AlignLeft(Mid(LTrim(RTrim(mTempNetRS.Fields("mfg").Value)), 1, mMfgSize), mMfgSize)
                        Else
                            mMfgName = " "
                        End If

                        ' Only the first four characters of the product pno are kept, and null or
                        ' empty becomes "".
                        If Not IsDBNull(mPrdPno) Then
                            If Len(mPrdPno) > 0 Then
                                mPrdPno = Mid(LTrim(RTrim(mPrdPno)), 1, 4)
                            Else
                                mPrdPno = ""
                            End If
                        Else
                            mPrdPno = ""
                        End If
                        ' Setting 0 first keeps a known value if reading the field fails.
                        mTradeRate = 0
                        mTradeRate = mTempNetRS.Fields("traderate").Value
                        mSubHead = mTempNetRS.Fields("subhead1").Value
                        ' The item serial is right-aligned in six characters, so the first item
                        ' gives "     1". The sno column itself shows the form "1.".
                        SerialText = RSet(LTrim(Str(ItemNo + 1)), SerialSize)
                        If Mytable900.Fields("sno").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("snocol").Value
                            mProdColString(ColNo) = LTrim(Str(ItemNo + 1)) & "."
                        End If

                        ' Row values are cached here for use by several columns below.
                        mExpDate = mTempNetRS.Fields("s_expdate").Value
                        mMfgDate = mTempNetRS.Fields("smfgdt").Value
                        mPack1 = mTempNetRS.Fields("pack1").Value
                        mPack2 = mTempNetRS.Fields("pack2").Value
                        mNoOfCase = mTempNetRS.Fields("noofcase").Value
                        mBatchSize = Mytable900.Fields("batchprintsize").Value
                        mBatchNo = mTempNetRS.Fields("batchno").Value
                        mPurRate = mTempNetRS.Fields("purchaserate").Value
                        mSchemeFlag = 0
                        mMrp = mTempNetRS.Fields("mrp").Value
                        If Mytable900.Fields("mfg").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("mfgcol").Value
                            mProdColString(ColNo) = mMfgName
                        End If

                        ' Pack text from the two pack sizes and the unit caption. Both zero gives
                        ' the whole caption. One size gives that number plus 5 caption characters,
                        ' for example 10 and "TABLETS" makes "10TABLE". Both sizes give "10x15"
                        ' plus 3 characters, for example "10x15STR".
                        If mPack1 = 0 And mPack2 = 0 Then
                            mPackText = Mid(mSubHead, 1)
                        ElseIf mPack2 = 0 Then
                            mPackText = LTrim(RTrim(Str(mPack1))) & Mid(mSubHead, 1, 5)
                        ElseIf mPack1 = 0 Then
                            mPackText = LTrim(RTrim(Str(mPack2))) & Mid(mSubHead, 1, 5)
                        Else
                            mPackText = LTrim(RTrim(Str(mPack1))) & "x" & LTrim(RTrim(Str(mPack2))) & Mid(mSubHead, 1, 3)
                        End If

                        ' The pack text is cut and padded to packprintsize.
                        If Mytable900.Fields("pack").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("packcol").Value
                            mPackIndent = Mytable900.Fields("packprintsize").Value
                            mProdColString(ColNo) = Module3.AlignLeft(Mid(mPackText, 1, Mytable900.Fields("packprintsize").Value), mPackIndent)
                        End If

                        ' Cases equal billed plus free plus replacement quantity divided by the
                        ' product's noofcase, shown to two decimals. For example, 50 units with
                        ' noofcase 12 gives 4.17. The unrounded quotient is added to the case
                        ' total.
                        If Mytable900.Fields("cases").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("casescol").Value
                            mProdColString(ColNo) = LTrim(RTrim(Str(Format((mTempNetRS.Fields("qtybilled").Value + mTempNetRS.Fields("qtyfree").Value + mTempNetRS.Fields("qtyrepl").Value) / mNoOfCase, "########0.00"))))
                            STotalQtyCase = STotalQtyCase + ((mTempNetRS.Fields("qtybilled").Value + mTempNetRS.Fields("qtyfree").Value + mTempNetRS.Fields("qtyrepl").Value) / mNoOfCase)
                        End If
                        ' The batch number is cut and padded to batchprintsize.
                        If Mytable900.Fields("batch").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("batchcol").Value
                            mBatchIndent = Mytable900.Fields("batchprintsize").Value
                            mProdColString(ColNo) = Module3.AlignLeft(Mid(mBatchNo, 1, mBatchIndent), mBatchIndent)
                        End If

                        ' Leakage is right-aligned in five characters.
                        If Mytable900.Fields("leakage").Value = True Then
                            QtySaleForWholeSale = RSet(LTrim(RTrim(mTempNetRS.Fields("leakage").Value)), QtySaleForWholeSaleSize)
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("leakagecol").Value
                            mProdColString(ColNo) = QtySaleForWholeSale
                        End If
                        ' Leakage is summed whether or not its column is printed; short is summed
                        ' only when it is not null.
                        SumofLeakage = SumofLeakage + mTempNetRS.Fields("leakage").Value
                        If Mytable900.Fields("short").Value = True Then
                            QtySaleForWholeSale = RSet(LTrim(RTrim(Str(mTempNetRS.Fields("short").Value))), QtySaleForWholeSaleSize)
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("shortcol").Value
                            mProdColString(ColNo) = QtySaleForWholeSale
                        End If
                        If Not IsDBNull(mTempNetRS.Fields("short").Value) Then
                            SumofShort = SumofShort + mTempNetRS.Fields("short").Value
                        End If
                        ' The stored format is adjusted to .NET format letters: lowercase mm means
                        ' minutes there, so it becomes MM for month, and YY and DD become yy and
                        ' dd.
                        mDateFormat = Trim(Mytable900.Fields("expdateformat").Value.ToString)
                        mDateFormat = Replace(mDateFormat, "mm", "MM")
                        mDateFormat = Replace(mDateFormat, "YY", "yy")
                        mDateFormat = Replace(mDateFormat, "DD", "dd")
                        ' A null expiry prints as an empty cell instead of a date.
                        If Mytable900.Fields("expdate").Value = True Then
                            If Not IsDBNull(mExpDate) Then
                                mExpText = Format(CDate(mExpDate), mDateFormat)
                            Else
                                mExpText = ""
                            End If
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("expdatecol").Value
                            mProdColString(ColNo) = mExpText
                        End If
                        If Mytable900.Fields("mfgdate").Value = True Then
                            mMfgText = Format(CDate(mMfgDate), mDateFormat)
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("mfgdatecol").Value
                            mProdColString(ColNo) = mMfgText
                        End If
                        ' MRP is shown to two decimals, right-aligned in seven characters; for
                        ' example 45.5 becomes "  45.50".
                        If Mytable900.Fields("mrp").Value = True Then
                            SizeNoCol = RSet(Format(Val(mMrp), "######0.00"), SizeNoPrintSize)
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("mrpcol").Value
                            mProdColString(ColNo) = SizeNoCol
                        End If
                        ' Trade rate is formatted by DecimalUpto24Num and right-aligned in seven
                        ' characters.
                        If Mytable900.Fields("traderate").Value = True Then
                            SizeNoCol = RSet(DecimalUpto24Num(Val(mTradeRate)), SizeNoPrintSize)
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("traderatecol").Value
                            mProdColString(ColNo) = SizeNoCol
                        End If
                        ' qtyfreelot 1 or 3 puts billed and free quantity in one cell, for example
                        ' 10 billed and 2 free gives "10+2", right-aligned in 10 characters (or 13
                        ' when qtysize is 13). Mode 2 gives separate quantity and free cells.
                        If Mytable900.Fields("qtyfreelot").Value = 1 Or Mytable900.Fields("qtyfreelot").Value = 3 Then
                            If Mytable900.Fields("qtysize").Value = 13 Then
                                SizeQtyFreeBonus = RSet(mTempNetRS.Fields("qtybilled").Value, SizeQtyFreeBonusSize)
                            Else
                                SizeDecimalPrint = RSet(mTempNetRS.Fields("qtybilled").Value, SizeDecimalPrintSize)
                            End If
                            If Mytable900.Fields("qty").Value = True Then
                                ColNo = ColNo + 1
                                mProdColint(ColNo) = Mytable900.Fields("qtycol").Value
                            End If

                            ' Billed quantity is added to the total whether or not the quantity
                            ' column is shown.
                            STotalQty = STotalQty + mTempNetRS.Fields("qtybilled").Value
                            ' "+free" is appended only when there is free quantity, and free
                            ' quantity reaches its total only when the free flag is on.
                            If mTempNetRS.Fields("qtyfree").Value <> 0 Then
                                If Mytable900.Fields("qtysize").Value = 13 Then
                                    SizeQtyFreeBonus = RSet(LTrim(SizeQtyFreeBonus) & "+" & mTempNetRS.Fields("qtyfree").Value, SizeQtyFreeBonusSize)
                                Else
                                    SizeDecimalPrint = RSet(LTrim(SizeDecimalPrint) & "+" & LTrim(RTrim(Str(mTempNetRS.Fields("qtyfree").Value))), SizeDecimalPrintSize)
                                End If

                                If Mytable900.Fields("free").Value = True Then
                                    STotalQtyFree = STotalQtyFree + mTempNetRS.Fields("qtyfree").Value
                                End If
                            End If
                            ' The 13-wide form is stored as built. Otherwise mode 3 appends the
                            ' lot suffix, then qtyalign chooses left (L), centre (C) or right
                            ' alignment for any other value.
                            If Mytable900.Fields("qtysize").Value = 13 Then
                                mProdColString(ColNo) = SizeQtyFreeBonus
                            Else
                                If Mytable900.Fields("qtyfreelot").Value = 3 Then
                                    SizeDecimalPrint = RSet(LTrim(SizeDecimalPrint) & LTrim(RTrim(mLotSuffix)), SizeDecimalPrintSize)
                                End If
                                If UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "L" Then
                                    SizeDecimalPrint = LSet(LTrim(RTrim(SizeDecimalPrint)), SizeDecimalPrintSize)
                                ElseIf UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "C" Then
                                    SizeDecimalPrint = Module2.AlignCentre(LTrim(RTrim(SizeDecimalPrint)), Len(SizeDecimalPrint))
                                Else
                                    SizeDecimalPrint = RSet(LTrim(RTrim(SizeDecimalPrint)), SizeDecimalPrintSize)
                                End If
                                ' With qtywithpack on, the trimmed quantity is followed by " x"
                                ' and the padded pack text, for example "10+2 x10x15STR".
                                mQtyPack = " x" + Module3.AlignLeft(Mid(mPackText, 1, Mytable900.Fields("packprintsize").Value), Mytable900.Fields("packprintsize").Value)
                                If Mytable900.Fields("qtywithpack").Value = False Then
                                    mProdColString(ColNo) = SizeDecimalPrint
                                Else
                                    mProdColString(ColNo) = LTrim(RTrim(SizeDecimalPrint)) + mQtyPack
                                End If
                            End If
                        ElseIf Mytable900.Fields("qtyfreelot").Value = 2 Then
                            QtySaleForWholeSale = ""
                            QtySaleForWholeSale = RSet(LTrim(RTrim(Str(mTempNetRS.Fields("qtybilled").Value))), QtySaleForWholeSaleSize)
                            If Mytable900.Fields("qty").Value = True Then
                                ColNo = ColNo + 1
                                mProdColint(ColNo) = Mytable900.Fields("qtycol").Value
                                If UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "L" Then
                                    QtySaleForWholeSale = LSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                ElseIf UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "C" Then
                                    QtySaleForWholeSale = Module2.AlignCentre(LTrim(RTrim(QtySaleForWholeSale)), Len(QtySaleForWholeSale))
                                Else
                                    QtySaleForWholeSale = RSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                End If
                                mProdColString(ColNo) = QtySaleForWholeSale
                            End If

                            STotalQty = STotalQty + mTempNetRS.Fields("qtybilled").Value
                            If Mytable900.Fields("free").Value = True Then
                                ColNo = ColNo + 1
                                mProdColint(ColNo) = Mytable900.Fields("freecol").Value
                                QtySaleForWholeSale = ""
                                QtySaleForWholeSale = RSet(LTrim(RTrim(Str(mTempNetRS.Fields("qtyfree").Value))), QtySaleForWholeSaleSize)
                                STotalQtyFree = STotalQtyFree + mTempNetRS.Fields("qtyfree").Value
                                If UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "L" Then
                                    QtySaleForWholeSale = LSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                ElseIf UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "C" Then
                                    QtySaleForWholeSale = Module2.AlignCentre(LTrim(RTrim(QtySaleForWholeSale)), Len(QtySaleForWholeSale))
                                Else
                                    QtySaleForWholeSale = RSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                End If
                                mProdColString(ColNo) = QtySaleForWholeSale
                            End If
                        End If
                        ' Discount cell, six wide. With disalprint off, the percent is printed as
                        ' it is, so 5 gives "  5.00". With it on, a positive percent shows a minus
                        ' sign (5 gives " -5.00") and a negative one shows plus with the sign
                        ' removed (-3 gives " +3.00").
                        If Mytable900.Fields("discountrate").Value = True Then
                            If Mytable900.Fields("disalprint").Value = False Then
                                SizeForWithoutDecimalCol = RSet(Format(mTempNetRS.Fields("discountper").Value, "##0.00"), SizeHalfDecimalPrintSize)
                            ElseIf mTempNetRS.Fields("discountper").Value > 0 Then
                                SizeForWithoutDecimalCol = RSet(Format(mTempNetRS.Fields("discountper").Value, "-#0.00"), SizeHalfDecimalPrintSize)
                            ElseIf mTempNetRS.Fields("discountper").Value < 0 Then
                                SizeForWithoutDecimalCol = RSet(Format(mTempNetRS.Fields("discountper").Value * -1, "+#0.00"), SizeHalfDecimalPrintSize)
                            ElseIf Mytable900.Fields("flatrate").Value = True Then
                                If mSchemeFlag = 1 Then
                                    If Len(LTrim(RTrim(Mytable900.Fields("flatrateprint").Value))) > 0 Then
                                        SizeForWithoutDecimalCol = RSet(RTrim(Mytable900.Fields("flatrateprint").Value), SizeHalfDecimalPrintSize)
                                    Else
                                        SizeForWithoutDecimalCol = RSet(Format(mTempNetRS.Fields("discountper").Value, "##0.00"), SizeHalfDecimalPrintSize)
                                    End If
                                ElseIf mFlat = True Then
                                    If Len(LTrim(RTrim(Mytable900.Fields("flatrateprint").Value))) > 0 Then
                                        SizeForWithoutDecimalCol = RSet(RTrim(Mytable900.Fields("flatrateprint").Value), SizeHalfDecimalPrintSize)
                                    Else
                                        SizeForWithoutDecimalCol = RSet(Format(mTempNetRS.Fields("discountper").Value, "##0.00"), SizeHalfDecimalPrintSize)
                                    End If
                                Else
                                    If Len(LTrim(RTrim(Mytable900.Fields("netdiscvalue").Value))) > 0 Then
                                        SizeForWithoutDecimalCol = RSet(RTrim(Mytable900.Fields("netdiscvalue").Value), SizeHalfDecimalPrintSize)
                                    Else
                                        SizeForWithoutDecimalCol = RSet(Format(mTempNetRS.Fields("discountper").Value, "##0.00"), SizeHalfDecimalPrintSize)
                                    End If
                                End If
                            Else
                                If Len(LTrim(RTrim(Mytable900.Fields("netdiscvalue").Value))) > 0 Then
                                    SizeForWithoutDecimalCol = RSet(RTrim(Mytable900.Fields("netdiscvalue").Value), SizeHalfDecimalPrintSize)
                                Else
                                    SizeForWithoutDecimalCol = RSet(Format(mTempNetRS.Fields("discountper").Value, "##0.00"), SizeHalfDecimalPrintSize)
                                End If
                            End If
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("discountratecol").Value
                            mProdColString(ColNo) = SizeForWithoutDecimalCol
                        End If

                        ' The tax name is looked up in taxplan for a printable caption, and a
                        ' blank or null caption falls back to the raw taxper. When no taxplan row
                        ' matches, fld2 is not assigned and keeps the previous row's value.
                        Fld = LTrim(RTrim(mTempNetRS.Fields("taxper").Value))
                        If rsCase.State = 1 Then rsCase.Close()
                        rsCase.Open("SELECT printname FROM taxplan where taxname='" & Replace(Fld, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                        If rsCase.RecordCount > 0 Then
                            If Not IsDBNull(rsCase.Fields("printname").Value) Then
                                If Len(LTrim(RTrim(rsCase.Fields("printname").Value))) > 0 Then
                                    fld2 = LTrim(RTrim(rsCase.Fields("printname").Value))
                                Else
                                    fld2 = LTrim(RTrim(mTempNetRS.Fields("taxper").Value))
                                End If
                            Else
                                fld2 = LTrim(RTrim(mTempNetRS.Fields("taxper").Value))
                            End If
                        End If

                        ' taxprintsize picks the field width: 5 or less gives 5, 6 gives 6, 7
                        ' gives 7 and larger values give 9. taxalign picks L, R or C; any other
                        ' code leaves the text as it is.
                        If Mytable900.Fields("taxrate").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("taxratecol").Value

                            If Mytable900.Fields("taxprintsize").Value <= 5 Then
                                QtySaleForWholeSale = LTrim(RTrim(fld2))
                                If UCase(Mytable900.Fields("taxalign").Value) = "L" Then
                                    QtySaleForWholeSale = LSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                ElseIf UCase(Mytable900.Fields("taxalign").Value) = "R" Then
                                    QtySaleForWholeSale = RSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                Else
                                    If UCase(Mytable900.Fields("taxalign").Value) = "C" Then
                                        QtySaleForWholeSale = Module2.AlignCentre(QtySaleForWholeSale, Len(QtySaleForWholeSale))
                                    End If
                                End If
                                mProdColString(ColNo) = QtySaleForWholeSale
                            ElseIf Mytable900.Fields("taxprintsize").Value = 6 Then
                                SizeForWithoutDecimalCol = (fld2)
                                If UCase(Mytable900.Fields("taxalign").Value) = "L" Then
                                    SizeForWithoutDecimalCol = LSet(LTrim(RTrim(SizeForWithoutDecimalCol)), SizeHalfDecimalPrintSize)
                                ElseIf UCase(Mytable900.Fields("taxalign").Value) = "R" Then
                                    SizeForWithoutDecimalCol = RSet(LTrim(RTrim(SizeForWithoutDecimalCol)), SizeHalfDecimalPrintSize)
                                Else
                                    If UCase(Mytable900.Fields("taxalign").Value) = "C" Then
                                        SizeForWithoutDecimalCol = Module2.AlignCentre(SizeForWithoutDecimalCol, Len(SizeForWithoutDecimalCol))
                                    End If
                                End If
                                mProdColString(ColNo) = SizeForWithoutDecimalCol
                            ElseIf Mytable900.Fields("taxprintsize").Value = 7 Then
                                SizeNoCol = (fld2)
                                If UCase(Mytable900.Fields("taxalign").Value) = "L" Then
                                    SizeNoCol = LSet(LTrim(RTrim(SizeNoCol)), SizeNoPrintSize)
                                ElseIf UCase(Mytable900.Fields("taxalign").Value) = "R" Then
                                    SizeNoCol = RSet(LTrim(RTrim(SizeNoCol)), SizeNoPrintSize)
                                Else
                                    If UCase(Mytable900.Fields("taxalign").Value) = "C" Then
                                        SizeNoCol = Module2.AlignCentre(SizeNoCol, Len(SizeNoCol))
                                    End If
                                End If
                                mProdColString(ColNo) = LTrim(RTrim(SizeNoCol))
                            Else
                                SizeDecimalCol = (fld2)
                                If UCase(Mytable900.Fields("taxalign").Value) = "L" Then
                                    SizeDecimalCol = LSet(LTrim(RTrim(SizeDecimalCol)), SizeDecimalPrintSize1)
                                ElseIf UCase(Mytable900.Fields("taxalign").Value) = "R" Then
                                    SizeDecimalCol = RSet(LTrim(RTrim(SizeDecimalCol)), SizeDecimalPrintSize1)
                                Else
                                    If UCase(Mytable900.Fields("taxalign").Value) = "C" Then
                                        SizeDecimalCol = Module2.AlignCentre(SizeDecimalCol, Len(SizeDecimalCol))
                                    End If
                                End If
                                mProdColString(ColNo) = LTrim(RTrim(SizeDecimalCol))
                            End If
                        End If
                        ' Rate cell. saleratestyle 2 takes the discount off the rate, with the
                        ' discount always computed on purchaserate. For example, purchaserate 100
                        ' at 5% gives 95, and actualrate 90 gives 90 - 5 = 85. actualratescheme
                        ' above 0 forces purchaserate; otherwise a non-zero actualrate is used.
                        If Mytable900.Fields("salerate").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("saleratecol").Value

                            If Mytable901.RecordCount > 0 Then
                                If UCase(LTrim(RTrim(Mytable900.Fields("recordname").Value))) = UCase(LTrim(RTrim(Mytable901.Fields("recordname").Value))) Then
                                    If Mytable901.Fields("saleratestyle").Value = 1 Then
                                        If Mytable900.Fields("actualratescheme").Value > 0 Then
                                            mRateSale = DecimalUpto24Num(LTrim(RTrim(Str(mTempNetRS.Fields("purchaserate").Value))))
                                        Else
                                            If mTempNetRS.Fields("actualrate").Value <> 0 Then
                                                mRateSale = DecimalUpto24Num(LTrim(RTrim(Str(mTempNetRS.Fields("actualrate").Value))))
                                            Else
                                                mRateSale = DecimalUpto24Num(LTrim(RTrim(Str(mTempNetRS.Fields("purchaserate").Value))))
                                            End If
                                        End If
                                    ElseIf Mytable901.Fields("saleratestyle").Value = 2 Then
                                        If Mytable900.Fields("actualratescheme").Value > 0 Then
                                            mRateSale = DecimalUpto24Num(mTempNetRS.Fields("purchaserate").Value - (mTempNetRS.Fields("purchaserate").Value / 100 * mTempNetRS.Fields("discountper").Value))
                                        Else
                                            If mTempNetRS.Fields("actualrate").Value <> 0 Then
                                                mRateSale = DecimalUpto24Num(mTempNetRS.Fields("actualrate").Value - (mTempNetRS.Fields("purchaserate").Value / 100 * mTempNetRS.Fields("discountper").Value))
                                            Else
                                                mRateSale = DecimalUpto24Num(mTempNetRS.Fields("purchaserate").Value - (mTempNetRS.Fields("purchaserate").Value / 100 * mTempNetRS.Fields("discountper").Value))
                                            End If
                                        End If
                                    Else
                                        If Mytable900.Fields("actualratescheme").Value > 0 Then
                                            mRateSale = DecimalUpto24Num(LTrim(RTrim(Str(mTempNetRS.Fields("purchaserate").Value))))
                                        Else
                                            If mTempNetRS.Fields("actualrate").Value <> 0 Then
                                                mRateSale = DecimalUpto24Num(LTrim(RTrim(Str(mTempNetRS.Fields("actualrate").Value))))
                                            Else
                                                mRateSale = DecimalUpto24Num(LTrim(RTrim(Str(mTempNetRS.Fields("purchaserate").Value))))
                                            End If
                                        End If
                                    End If
                                    ' SaleRateprintsize chooses the right-aligned width: 5, then 5
                                    ' again for 6, 7, 8 or 9. Any other value stores the rate
                                    ' unpadded.
                                    If Mytable901.Fields("SaleRateprintsize").Value <= 5 Then
                                        QtySaleForWholeSale = RSet(mRateSale, QtySaleForWholeSaleSize)
                                        mProdColString(ColNo) = QtySaleForWholeSale
                                    ElseIf Mytable901.Fields("SaleRateprintsize").Value = 6 Then
                                        SizeForWithoutDecimalCol = RSet(mRateSale, QtySaleForWholeSaleSize)
                                        mProdColString(ColNo) = SizeForWithoutDecimalCol
                                    ElseIf Mytable901.Fields("SaleRateprintsize").Value = 7 Then
                                        SizeNoCol = RSet(mRateSale, SizeNoPrintSize)
                                        mProdColString(ColNo) = SizeNoCol
                                    ElseIf Mytable901.Fields("SaleRateprintsize").Value = 8 Then
                                        SizeForWithoutDecimalPrint = RSet(mRateSale, SizeForWithoutDecimalSize)
                                        mProdColString(ColNo) = SizeForWithoutDecimalPrint
                                    ElseIf Mytable901.Fields("SaleRateprintsize").Value = 9 Then
                                        SizeDecimalCol = RSet(mRateSale, SizeDecimalPrintSize1)
                                        mProdColString(ColNo) = SizeDecimalCol
                                    Else
                                        mProdColString(ColNo) = (mRateSale)
                                    End If
                                End If
                            Else
                                ' With no Mytable901 row, purchaserate is shown seven wide
                                ' whatever actualratescheme holds.
                                If Mytable900.Fields("actualratescheme").Value > 0 Then
                                    SizeNoCol = RSet(DecimalUpto24Num(mTempNetRS.Fields("purchaserate").Value), SizeNoPrintSize)
                                Else
                                    SizeNoCol = RSet(DecimalUpto24Num(mTempNetRS.Fields("purchaserate").Value), SizeNoPrintSize)
                                End If
                                mProdColString(ColNo) = SizeNoCol
                            End If
                        End If
                        ' Net rate comes straight from the detail row's netrate.
                        If Mytable900.Fields("netsalerate").Value = True Then
                            SizeNoCol = " "
                            mvrate = mTempNetRS.Fields("netrate").Value
                            SizeNoCol = RSet(DecimalUpto24Num(mvrate), SizeNoPrintSize)
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("netsaleratecol").Value
                            mProdColString(ColNo) = SizeNoCol
                        End If
                        ' mvrate is reset so that the net total grows only while the net amount
                        ' column is enabled. Each NetAmount is rounded to two decimals before it
                        ' is added; for example 123.456 adds 123.46.
                        mvrate = 0
                        If Mytable900.Fields("netsaleamount").Value = True Then
                            SizeDecimalCol = " "
                            mvrate = mTempNetRS.Fields("NetAmount").Value
                            SizeDecimalCol = RSet(Format(Val(mvrate), "########0.00"), SizeDecimalPrintSize1)
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("netsaleamountcol").Value
                            mProdColString(ColNo) = SizeDecimalCol
                        End If
                        mSumBasic = mSumBasic + (CDbl(Format(mvrate, "########0.00")))
                        ' The line total is always added to SumofQtyAmount, and printed only when
                        ' amountrate is on.
                        SizeDecimalCol = RSet(Format(mTempNetRS.Fields("total").Value, "########0.00"), SizeDecimalPrintSize1)
                        If Mytable900.Fields("amountrate").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("amountratecol").Value
                            mProdColString(ColNo) = SizeDecimalCol
                        End If
                        SumofQtyAmount = SumofQtyAmount + mTempNetRS.Fields("total").Value

                        ' Discount and tax amounts are shown to two decimals, seven wide.
                        If Mytable900.Fields("discountamount").Value = True Then
                            mDiscAmt = 0
                            mDiscAmt = mTempNetRS.Fields("discount").Value
                            SizeNoCol = RSet(Format(mDiscAmt, "####0.00"), SizeNoPrintSize)
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("discountamountcol").Value
                            mProdColString(ColNo) = SizeNoCol
                        End If
                        SizeNoCol = " "
                        If Mytable900.Fields("taxamount").Value = True Then
                            SizeNoCol = RSet(Format(mTempNetRS.Fields("tax").Value, "####0.00"), SizeNoPrintSize)
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("taxamountcol").Value
                            mProdColString(ColNo) = SizeNoCol
                        End If

                        ' Alignment code "U" prints a run of hyphens BatchToPrintNameSize long
                        ' instead of the value; otherwise the value is cut to that size, and a
                        ' blank value becomes one space.
                        If Mytable900.Fields("batchtoprint").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("batchtoprintcol").Value
                            If UCase(Mytable900.Fields("BatchToPrintalign").Value) = "U" Then
                                mBatchPrintSize = Mytable900.Fields("BatchToPrintNameSize").Value
                                mProdColString(ColNo) = New String("-"c, mBatchPrintSize)
                            Else
                                mBatchPrintSize = Mytable900.Fields("BatchToPrintNameSize").Value
                                If Len(LTrim(RTrim(mTempNetRS.Fields("batchtoprint").Value))) > 0 Then
                                    mProdColString(ColNo) = Mid(LTrim(RTrim(mTempNetRS.Fields("batchtoprint").Value)), 1, mBatchPrintSize)
                                Else
                                    mProdColString(ColNo) = " "
                                End If
                            End If
                        End If

                        ' The product code is pno1 without Str's leading space, and the same width
                        ' and alignment tiers as the tax cell apply.
                        mProdCode = LTrim(RTrim(Str(mTempNetRS.Fields("pno1").Value)))
                        If Mytable900.Fields("productcode").Value = True Then
                            ColNo = ColNo + 1
                            mProdColint(ColNo) = Mytable900.Fields("ProductCodecol").Value

                            If Mytable900.Fields("ProductCodeprintsize").Value <= 5 Then
                                QtySaleForWholeSale = LTrim(RTrim(mProdCode))
                                If UCase(Mytable900.Fields("ProductCodealign").Value) = "L" Then
                                    QtySaleForWholeSale = LSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                ElseIf UCase(Mytable900.Fields("ProductCodealign").Value) = "R" Then
                                    QtySaleForWholeSale = RSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                Else
                                    If UCase(Mytable900.Fields("ProductCodealign").Value) = "C" Then
                                        QtySaleForWholeSale = Module2.AlignCentre(QtySaleForWholeSale, Len(QtySaleForWholeSale))
                                    End If
                                End If
                                mProdColString(ColNo) = QtySaleForWholeSale
                            ElseIf Mytable900.Fields("ProductCodeprintsize").Value = 6 Then
                                SizeForWithoutDecimalCol = (mProdCode)
                                If UCase(Mytable900.Fields("ProductCodealign").Value) = "L" Then
                                    SizeForWithoutDecimalCol = LSet(LTrim(RTrim(SizeForWithoutDecimalCol)), SizeHalfDecimalPrintSize)
                                ElseIf UCase(Mytable900.Fields("ProductCodealign").Value) = "R" Then
                                    SizeForWithoutDecimalCol = RSet(LTrim(RTrim(SizeForWithoutDecimalCol)), SizeHalfDecimalPrintSize)
                                Else
                                    If UCase(Mytable900.Fields("ProductCodealign").Value) = "C" Then
                                        SizeForWithoutDecimalCol = Module2.AlignCentre(SizeForWithoutDecimalCol, Len(SizeForWithoutDecimalCol))
                                    End If
                                End If
                                mProdColString(ColNo) = SizeForWithoutDecimalCol
                            ElseIf Mytable900.Fields("ProductCodeprintsize").Value = 7 Then
                                SizeNoCol = (mProdCode)
                                If UCase(Mytable900.Fields("ProductCodealign").Value) = "L" Then
                                    SizeNoCol = LSet(LTrim(RTrim(SizeNoCol)), SizeNoPrintSize)
                                ElseIf UCase(Mytable900.Fields("ProductCodealign").Value) = "R" Then
                                    SizeNoCol = RSet(LTrim(RTrim(SizeNoCol)), SizeNoPrintSize)
                                Else
                                    If UCase(Mytable900.Fields("ProductCodealign").Value) = "C" Then
                                        SizeNoCol = Module2.AlignCentre(SizeNoCol, Len(SizeNoCol))
                                    End If
                                End If
                                mProdColString(ColNo) = LTrim(RTrim(SizeNoCol))
                            Else
                                SizeDecimalCol = (mProdCode)
                                If UCase(Mytable900.Fields("ProductCodealign").Value) = "L" Then
                                    SizeDecimalCol = LSet(LTrim(RTrim(SizeDecimalCol)), SizeDecimalPrintSize1)
                                ElseIf UCase(Mytable900.Fields("ProductCodealign").Value) = "R" Then
                                    SizeDecimalCol = RSet(LTrim(RTrim(SizeDecimalCol)), SizeDecimalPrintSize1)
                                Else
                                    If UCase(Mytable900.Fields("ProductCodealign").Value) = "C" Then
                                        SizeDecimalCol = Module2.AlignCentre(SizeDecimalCol, Len(SizeDecimalCol))
                                    End If
                                End If
                                mProdColString(ColNo) = LTrim(RTrim(SizeDecimalCol))
                            End If
                        End If

                        ' The PackQty column shows the detail row's salerate. Whatever the width
                        ' tier, the stored text ends up formatted to two decimals.
                        If Mytable900.Fields("PackQty").Value = True Then
                            mRateRate = mTempNetRS.Fields("salerate").Value
                            QtySaleForWholeSale = " "
                            SizeForWithoutDecimalCol = " "
                            SizeNoCol = " "
                            ColNo = ColNo + 1

                            mProdColint(ColNo) = Mytable900.Fields("PackQtycol").Value

                            If Mytable900.Fields("PackQtyprintsize").Value <= 5 Then
                                QtySaleForWholeSale = LTrim(RTrim(mRateRate))
                                If UCase(Mytable900.Fields("PackQtyalign").Value) = "L" Then
                                    QtySaleForWholeSale = LSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                ElseIf UCase(Mytable900.Fields("PackQtyalign").Value) = "R" Then
                                    QtySaleForWholeSale = RSet(LTrim(RTrim(QtySaleForWholeSale)), QtySaleForWholeSaleSize)
                                Else
                                    If UCase(Mytable900.Fields("PackQtyalign").Value) = "C" Then
                                        QtySaleForWholeSale = Module2.AlignCentre(QtySaleForWholeSale, Len(QtySaleForWholeSale))
                                    End If
                                End If
                                mProdColString(ColNo) = Format(Val(QtySaleForWholeSale), "####0.00")
                            ElseIf Mytable900.Fields("PackQtyprintsize").Value = 6 Then
                                SizeForWithoutDecimalCol = (mRateRate)
                                If UCase(Mytable900.Fields("PackQtyalign").Value) = "L" Then
                                    SizeForWithoutDecimalCol = LSet(LTrim(RTrim(SizeForWithoutDecimalCol)), SizeHalfDecimalPrintSize)
                                ElseIf UCase(Mytable900.Fields("PackQtyalign").Value) = "R" Then
                                    SizeForWithoutDecimalCol = RSet(LTrim(RTrim(SizeForWithoutDecimalCol)), SizeHalfDecimalPrintSize)
                                Else
                                    If UCase(Mytable900.Fields("PackQtyalign").Value) = "C" Then
                                        SizeForWithoutDecimalCol = Module2.AlignCentre(SizeForWithoutDecimalCol, Len(SizeForWithoutDecimalCol))
                                    End If
                                End If
                                mProdColString(ColNo) = Format(SizeForWithoutDecimalCol, "####0.00")
                            ElseIf Mytable900.Fields("PackQtyprintsize").Value = 7 Then
                                SizeNoCol = (mRateRate)
                                If UCase(Mytable900.Fields("PackQtyalign").Value) = "L" Then
                                    SizeNoCol = LSet(LTrim(RTrim(SizeNoCol)), SizeNoPrintSize)
                                ElseIf UCase(Mytable900.Fields("PackQtyalign").Value) = "R" Then
                                    SizeNoCol = RSet(LTrim(RTrim(SizeNoCol)), SizeNoPrintSize)
                                Else
                                    If UCase(Mytable900.Fields("PackQtyalign").Value) = "C" Then
                                        SizeNoCol = Module2.AlignCentre(SizeNoCol, Len(SizeNoCol))
                                    End If
                                End If
                                mProdColString(ColNo) = Format(Val(SizeNoCol), "#####0.00")
                            Else
                                SizeDecimalCol = (mRateRate)
                                If UCase(Mytable900.Fields("PackQtyalign").Value) = "L" Then
                                    SizeDecimalCol = LSet(LTrim(RTrim(SizeDecimalCol)), SizeDecimalPrintSize1)
                                ElseIf UCase(Mytable900.Fields("PackQtyalign").Value) = "R" Then
                                    SizeDecimalCol = RSet(LTrim(RTrim(SizeDecimalCol)), SizeDecimalPrintSize1)
                                Else
                                    If UCase(Mytable900.Fields("PackQtyalign").Value) = "C" Then
                                        SizeDecimalCol = Module2.AlignCentre(SizeDecimalCol, Len(SizeDecimalCol))
                                    End If
                                End If
                                mProdColString(ColNo) = Format(SizeDecimalCol, "######0.00")
                            End If
                        End If

                        ' The extra GST, size, totals and godown columns are added only when
                        ' Mytable901's recordname equals the layout's. On a mismatch control goes
                        ' straight to SortColumns and the SizeData pointer is not advanced for
                        ' this row.
                        If Mytable901.RecordCount > 0 Then
                            mRecordNameNew = ""
                            mRecordNameNew = Mytable901.Fields("recordname").Value

                            If Mytable900.Fields("recordname").Value <> mRecordNameNew Then GoTo SortColumns
                            ' Each enabled flag makes Invoice4444ProductAdd add its named cell,
                            ' using the detail row, the pair arrays and ColNo.
                            If Mytable901.Fields("SGST_TAXPER").Value = True Then
                                Invoice4444ProductAdd(mTempNetRS, mProdColint, mProdColString, ColNo, "SGST_TAXPER", "")
                            End If
                            If Mytable901.Fields("IGST_TAXPER").Value = True Then
                                Invoice4444ProductAdd(mTempNetRS, mProdColint, mProdColString, ColNo, "IGST_TAXPER", "")
                            End If
                            If Mytable901.Fields("CGST_TAXPER").Value = True Then
                                Invoice4444ProductAdd(mTempNetRS, mProdColint, mProdColString, ColNo, "CGST_TAXPER", "")
                            End If
                            If Mytable901.Fields("TAXABLE_AMT").Value = True Then
                                Invoice4444ProductAdd(mTempNetRS, mProdColint, mProdColString, ColNo, "TAXABLE_AMT", "")
                            End If
                            If Mytable901.Fields("PRODUCT_HSN").Value = True Then
                                Invoice4444ProductAdd(mTempNetRS, mProdColint, mProdColString, ColNo, "PRODUCT_HSN", "")
                            End If
                            If Mytable901.Fields("SGST_TAX").Value = True Then
                                Invoice4444ProductAdd(mTempNetRS, mProdColint, mProdColString, ColNo, "SGST_TAX", "")
                            End If
                            If Mytable901.Fields("IGST_TAX").Value = True Then
                                Invoice4444ProductAdd(mTempNetRS, mProdColint, mProdColString, ColNo, "IGST_TAX", "")
                            End If
                            If Mytable901.Fields("CGST_TAX").Value = True Then
                                Invoice4444ProductAdd(mTempNetRS, mProdColint, mProdColString, ColNo, "CGST_TAX", "")
                            End If

                            ' Size columns are added only when the current SizeData row is for
                            ' this product. Each SizeMaster row adds one cell read from fields s1,
                            ' s2 and so on, placed DSizeprintsize apart (3 when that is 0). For
                            ' example, a start column of 60 gives cells at 60, 63 and 66.
                            If rs1.Fields("pno1").Value = mPno1 Then
                                If Mytable901.Fields("Dsize").Value = True Then
                                    If Sizenew.State = 1 Then Sizenew.Close()
                                    Sizenew.Open("select SizeMaster.* from SizeMaster", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                                    If Sizenew.RecordCount > 0 Then
                                        Sizenew.MoveLast()
                                    End If
                                    Sizenew.MoveFirst()
                                    FldPri = Mytable901.Fields("DSizecol")
                                    FldPrintSize = Mytable901.Fields("DSizeprintsize")
                                    If FldPrintSize = 0 Then
                                        FldPrintSize = 3
                                    End If
                                    common.s = 1

                                    Do While Not Sizenew.EOF
                                        ColNo = ColNo + 1
                                        mProdColint(ColNo) = FldPri
                                        sSize = "s" & LTrim(Str(common.s))
                                        mProdColString(ColNo) = rs1.Fields(sSize).Value
                                        common.s = common.s + 1
                                        FldPri = FldPri + FldPrintSize
                                        Sizenew.MoveNext()
                                    Loop
                                End If
                            End If
                            ' The SizeData pointer moves one row per detail row, whether or not
                            ' its product matched, so both sets must hold the products in the same
                            ' order.
                            rs1.MoveNext()

                            ' Total quantity is billed plus free plus replacement, seven wide.
                            If Mytable901.Fields("totqty").Value = True Then
                                SizeNoCol = RSet(LTrim(Str(mTempNetRS.Fields("qtybilled").Value + mTempNetRS.Fields("qtyfree").Value + mTempNetRS.Fields("qtyrepl").Value)), SizeNoPrintSize)
                                ColNo = ColNo + 1
                                mProdColint(ColNo) = Mytable901.Fields("totqtycol").Value
                                mProdColString(ColNo) = SizeNoCol
                            End If

                            MrpTotalAmt = 0
                            If Mytable901.Fields("MrpTotalwithFree").Value = False Then
                                ' Both settings of MrpTotalwithFree compute the MRP total with the
                                ' same call and arguments.
                                MrpTotalAmt = TaxCalOnAmtProduct(mTempNetRS.Fields("purchaserate").Value, mTempNetRS.Fields("mrp").Value, mTempNetRS.Fields("qtybilled").Value, mTempNetRS.Fields("qtyfree").Value, mTempNetRS.Fields("discountper").Value, mTempNetRS.Fields("taxper").Value)
                            Else
                                MrpTotalAmt = TaxCalOnAmtProduct(mTempNetRS.Fields("purchaserate").Value, mTempNetRS.Fields("mrp").Value, mTempNetRS.Fields("qtybilled").Value, mTempNetRS.Fields("qtyfree").Value, mTempNetRS.Fields("discountper").Value, mTempNetRS.Fields("taxper").Value)
                            End If

                            If Mytable901.Fields("MrpTotal").Value = True Then
                                SizeForWithoutDecimalPrint = " "
                                ColNo = ColNo + 1
                                mProdColint(ColNo) = Mytable901.Fields("MrpTotalcol").Value
                                SizeForWithoutDecimalPrint = RSet(Format(Val(MrpTotalAmt), "#####0.00"), SizeForWithoutDecimalSize)
                                mProdColString(ColNo) = SizeForWithoutDecimalPrint
                            End If
                            FreeAmount = 0
                            ' Free value: type 1 multiplies free quantity by purchaserate and type
                            ' 2 by MRP; any other type gives 0. For example, 2 free at MRP 45.50
                            ' gives 91.00.
                            If Mytable901.Fields("FreeAmtType").Value = 1 Then
                                FreeAmount = mTempNetRS.Fields("qtyfree").Value * mTempNetRS.Fields("purchaserate").Value
                            ElseIf Mytable901.Fields("FreeAmtType").Value = 2 Then
                                FreeAmount = mTempNetRS.Fields("qtyfree").Value * mTempNetRS.Fields("mrp").Value
                            End If

                            ' FreeAmtprintsize picks the width, from 5 for sizes up to 5 through 9
                            ' for sizes above 7.
                            If Mytable901.Fields("FreeAmt").Value = True Then
                                QtySaleForWholeSale = " "
                                SizeForWithoutDecimalCol = " "
                                SizeNoCol = " "
                                ColNo = ColNo + 1
                                mProdColint(ColNo) = Mytable901.Fields("FreeAmtcol").Value
                                If Mytable901.Fields("FreeAmtprintsize").Value <= 5 Then
                                    QtySaleForWholeSale = LTrim(RTrim(FreeAmount))
                                    QtySaleForWholeSale = RSet(Format(Val(QtySaleForWholeSale), "#0.00"), QtySaleForWholeSaleSize)
                                    mProdColString(ColNo) = QtySaleForWholeSale
                                ElseIf Mytable901.Fields("FreeAmtprintsize").Value = 6 Then
                                    SizeForWithoutDecimalCol = (FreeAmount)
                                    SizeForWithoutDecimalCol = RSet(Format(Val(SizeForWithoutDecimalCol), "##0.00"), SizeHalfDecimalPrintSize)
                                    mProdColString(ColNo) = SizeForWithoutDecimalCol
                                ElseIf Mytable901.Fields("FreeAmtprintsize").Value = 7 Then
                                    SizeNoCol = (FreeAmount)
                                    SizeNoCol = RSet(Format(Val(SizeNoCol), "###0.00"), SizeNoPrintSize)
                                    mProdColString(ColNo) = SizeNoCol
                                Else
                                    SizeDecimalCol = (FreeAmount)
                                    SizeDecimalCol = RSet(Format(Val(SizeDecimalCol), "######0.00"), SizeDecimalPrintSize1)
                                    mProdColString(ColNo) = SizeDecimalCol
                                End If
                            End If
                            ' The godown name is cut to godownprintsize.
                            If Mytable901.Fields("Godown").Value = True Then
                                GodownName = mTempNetRS.Fields("godownname").Value
                                ColNo = ColNo + 1
                                mProdColint(ColNo) = Mytable901.Fields("GodownCol").Value
                                mProdColString(ColNo) = Mid(GodownName, 1, Mytable901.Fields("godownprintsize").Value)
                            End If
                            If Mytable901.Fields("excise").Value = True Then
                                Invoice4444ProductAdd(mTempNetRS, mProdColint, mProdColString, ColNo, "excise", "")
                            End If
                        End If
' Orders the row's cells by column position, each text moving with its position. Every new cell is
' swapped down past the larger positions before it, so positions 40, 5 and 20 end as 5, 20 and 40.
SortColumns:
                        For i1 = 1 To ColNo
                            For SortJ = 1 To i1 - 1
                                If mProdColint(i1) < mProdColint(SortJ) Then
                                    mTemp = mProdColint(i1)
                                    mProdColint(i1) = mProdColint(SortJ)
                                    mProdColint(SortJ) = mTemp
                                    ms2 = mProdColString(i1)
                                    mProdColString(i1) = mProdColString(SortJ)
                                    mProdColString(SortJ) = ms2
                                End If
                            Next SortJ
                        Next i1
                        ' PrintStyle is called with an empty string before each item row is
                        ' written.
                        nn = ""
                        Sk_ModGlobalForDAO.PrintStyle(nn)
                        ' Cells are printed in header order. For each header position the first
                        ' cell with the same position is written at that absolute column through
                        ' TAB, and cells with no matching header column are left out. EndCol marks
                        ' where the last written cell ends; for example "ABC" at column 10 with
                        ' hline on is written "|ABC" and gives EndCol 14.
                        For i1 = 1 To HeadColCount
                            For ColIdx = 1 To ColNo
                                If mProdCol(i1) = mProdColint(ColIdx) Then
                                    If Mytable900.Fields("hline").Value = False Then
                                        Print(1, TAB(mProdCol(i1)), mProdColString(ColIdx))
                                    Else
                                        Print(1, TAB(mProdCol(i1)), "|" & mProdColString(ColIdx))
                                    End If
                                    EndCol = mProdCol(i1) + Len(mProdColString(ColIdx)) + 1
                                    Exit For
                                End If
                            Next
                        Next
                        ' With hline on, a closing bar is written after the last cell.
                        If Mytable900.Fields("hline").Value = False Then
                        Else
                            Print(1, TAB(EndCol), "|")
                        End If

                        ' page2 writes the same cells a second time, shifted right by page2pos, on
                        ' the same line.
                        If Mytable900.Fields("page2").Value = True Then
                            Page2Pos = Mytable900.Fields("page2pos").Value
                            For i1 = 1 To HeadColCount
                                For ColIdx = 1 To ColNo
                                    If mProdCol(i1) = mProdColint(ColIdx) Then
                                        If Mytable900.Fields("hline").Value = False Then
                                            Print(1, TAB(Page2Pos + mProdCol(i1)), mProdColString(ColIdx))
                                        Else
                                            Print(1, TAB(Page2Pos + mProdCol(i1)), "|" & mProdColString(ColIdx))
                                        End If
                                        EndCol = mProdCol(Page2Pos + i1) + Len(mProdColString(ColIdx)) + 1
                                        Exit For
                                    End If
                                Next
                            Next
                            If Mytable900.Fields("hline").Value = False Then
                            Else
                                Print(1, TAB(EndCol), "|")
                            End If
                        End If
                        ' One item row has been written on this page.
                        mLineNo = mLineNo + 1

                        ' Loops back for the next wrapped name line, and ItemNo is not advanced
                        ' until all lines are printed.
                        If MemoLine < mPCounter Then GoTo NextMemoLine
                        ItemNo = ItemNo + 1
                        ' A positive actual rate adds an extra line: scheme setting 1 includes the
                        ' scheme text, setting 2 shows the rate alone, and any other value prints
                        ' nothing.
                        If mTempNetRS.Fields("actualrate").Value > 0 Then
                            ActualRateCol = Mytable900.Fields("actualratecol").Value
                            If Mytable900.Fields("actualratescheme").Value = 1 Then
                                Print(1, TAB(ActualRateCol), "Actual Rate =" + DecimalUpto24Num(Str(mTempNetRS.Fields("actualrate").Value)) + " [Scheme=" + LTrim(RTrim(mTempNetRS.Fields("scheme").Value)) + "]")
                                mLineNo = mLineNo + 1
                            ElseIf Mytable900.Fields("actualratescheme").Value = 2 Then
                                Print(1, TAB(ActualRateCol), "Actual Rate =" + DecimalUpto24Num(Str(mTempNetRS.Fields("actualrate").Value)))
                                mLineNo = mLineNo + 1
                            End If
                        End If

                        ' The same control sequence is written after every item row, filler row
                        ' and totals row.
                        Print(1, Chr(27) & Chr(33) & Chr(0) & Chr(27) & Chr(45) & Chr(48)) 'line remove from 28 to 45

                        ' With vline on, a dashed line prodlinesize long follows every vlinesize
                        ' items; with vlinesize 5 it follows items 5, 10 and so on.
                        If Mytable900.Fields("vline").Value = True Then
                            If (ItemNo Mod Mytable900.Fields("vlinesize").Value) = 0 Then
                                Print(1, TAB(1), (New String("-"c, Mytable900.Fields("prodlinesize").Value)))
                                mLineNo = mLineNo + 1
                            End If
                        End If

                        ' The pointer advances before the page checks, so EOF below tells whether
                        ' any items remain.
                        mTempNetRS.MoveNext()

                        ' With pagewithoutheader 0, a page breaks when mLineNo + footersize + 1 is
                        ' a multiple of the page length. For example, with length 66 and
                        ' footersize 10, the break comes at mLineNo 55: a continuation note is
                        ' printed and LastLine2 prints the footer.
                        If Mytable900.Fields("pagewithoutheader").Value = 0 Then
                            If ((mLineNo + Mytable900.Fields("footersize").Value + 1) Mod mPageLengthHeight) = 0 And mPageLengthHeight > 0 Then
                                Print(1, TAB(45), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                GoTo LastLine2
                            End If
                        ElseIf mPageLengthHeight > 0 Then
                            ' In the other modes, a page whose footer would just fit breaks only
                            ' when mLineNo + 2 equals the page length, that is when footersize is
                            ' 1.
                            If mLineNo + Mytable900.Fields("footersize").Value + 1 = mPageLengthHeight Then
                                If mLineNo + 2 = mPageLengthHeight Then
                                    Print(1, TAB(50), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                    mLineNo = mLineNo + 1
                                    Print(1, TAB(60), "  ")
                                    mLineNo = mLineNo + 1
                                    GoTo LastLine2
                                End If
                            Else
                                ' Two lines before the end of the page, a continuation note and a
                                ' blank line are written. PageBreakFlag 1 then makes LastLine2
                                ' print a page header through PageBreake4444 instead of the
                                ' footer. For example, with length 72 this happens at mLineNo 70.
                                If mLineNo + 2 = mPageLengthHeight Then
                                    Print(1, TAB(50), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                    mLineNo = mLineNo + 1
                                    Print(1, TAB(60), "  ")
                                    mLineNo = mLineNo + 1

                                    PageBreakFlag = 1

                                    GoTo LastLine2
                                ElseIf mTempNetRS.EOF Then
                                    ' After the last item the footer goes on this page if it fits,
                                    ' with PageBreakFlag 0. Otherwise the page is padded, a
                                    ' continuation note is written and the footer moves to the
                                    ' next page. Either way the jump skips the filler and totals
                                    ' rows.
                                    If mLineNo + Mytable900.Fields("footersize").Value <= mPageLengthHeight Then
                                        PageBreakFlag = 0
                                        GoTo LastLine2
                                    Else
                                        ' Padding leaves exactly two lines for the continuation
                                        ' note and the blank line.
                                        For PadLine = 1 To mPageLengthHeight - (mLineNo + 2)
                                            Print(1, " ")
                                        Next
                                        Print(1, TAB(50), "Pg: " & PageNo & " Cont.. on Pg: " & PageNo + 1)
                                        mLineNo = mLineNo + 1
                                        Print(1, TAB(60), "  ")
                                        mLineNo = mLineNo + 1

                                        PageBreakFlag = 1
                                        GoTo LastLine2
                                    End If
                                End If
                            End If
                        End If
                        ' Reached only when no page-break jump was taken, and ends the item loop
                        ' once the rows run out.
                        If mTempNetRS.EOF Then Exit Do
                    Loop

                    ' The return or detail summary and the totals row run only when the item loop
                    ' ended without a page-break jump.
                    SumAmtDiscPer = 0

                    If mTempNetRS.EOF = True Then
                        ' When e&oe is off, a layout named after this one plus "_return" selects
                        ' the custom summary routine, and otherwise the standard one prints. For
                        ' example, recordname "PUR4" looks for "PUR4_return".
                        If Mytable900.Fields("e&oe").Value = False Then
                            SumAmtDiscPer = 0
                            StrLocal = LTrim(RTrim(Mytable900.Fields("recordname").Value)) & "_return"
                            If mReturnFormat.State = 1 Then mReturnFormat.Close()
                            mReturnFormat.Open("select recordname from distributionparameter where ucase(recordname) ='" & Replace(StrLocal, "'", "''") & "'", G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                            If mReturnFormat.RecordCount > 0 Then
                                SumAmtDiscPer = RG_PurReturn4444Custom(mProdWithBatch.Fields("sno").Value, PageNo, mProdWithBatch.Fields("pcode").Value, mProdWithBatch.Fields("sdate").Value, mLineNo, StrLocal, mProdWithBatch, RecordOf)
                            Else
                                SumAmtDiscPer = RG_PurDetailPrint4444(mProdWithBatch.Fields("sno").Value, PageNo, mProdWithBatch.Fields("pcode").Value, mProdWithBatch.Fields("sdate").Value, mLineNo, RecordOf)
                            End If
                            ' The routine returns the updated line count, and that value replaces
                            ' mLineNo.
                            mLineNo = SumAmtDiscPer
                        End If
                    End If
                    ' Filler rows bring the page to pagelength minus footersize minus 1. For
                    ' example, with length 66, footer 10 and mLineNo 40, 15 blank rows are
                    ' written; a zero or negative count writes none.
                    For BlankLine = 1 To Mytable900.Fields("pagelength").Value - (mLineNo + Mytable900.Fields("footersize").Value + 1)
                        nn = ""
                        Sk_ModGlobalForDAO.PrintStyle(nn)
                        ' With hline style 1, each filler row repeats the column bars at the
                        ' header positions that matched cells of the last printed row.
                        If Mytable900.Fields("hline").Value = False Then
                            Print(1, " ")
                        Else
                            If Mytable900.Fields("hlinestyle").Value = 1 Then
                                For i1 = 1 To HeadColCount
                                    For ColIdx = 1 To ColNo
                                        If mProdCol(i1) = mProdColint(ColIdx) Then
                                            Print(1, TAB(mProdCol(i1)), "|")
                                            EndCol = mProdCol(i1) + Len(mProdColString(ColIdx)) + 1
                                            Exit For
                                        End If
                                    Next
                                Next
                            End If
                        End If

                        If Mytable900.Fields("hline").Value = False Then
                        Else
                            If Mytable900.Fields("hlinestyle").Value = 1 Then
                                Print(1, TAB(EndCol), "|")
                            End If
                        End If

                        ' page2 gets matching blank rows or bars, shifted by page2pos.
                        If Mytable900.Fields("page2").Value = True Then
                            Page2Pos = Mytable900.Fields("page2pos").Value
                            If Mytable900.Fields("hline").Value = False Then
                                Print(1, " ")
                            Else
                                If Mytable900.Fields("hlinestyle").Value = 1 Then
                                    For i1 = 1 To HeadColCount
                                        For ColIdx = 1 To ColNo
                                            If mProdCol(i1) = mProdColint(ColIdx) Then
                                                Print(1, TAB(Page2Pos + mProdCol(i1)), "|")
                                                EndCol = mProdCol(i1) + Len(mProdColString(ColIdx)) + 1
                                                Exit For
                                            End If
                                        Next
                                    Next
                                End If
                            End If
                            If Mytable900.Fields("hline").Value = False Then
                            Else
                                If Mytable900.Fields("hlinestyle").Value = 1 Then
                                    Print(1, TAB(EndCol), "|")
                                End If
                            End If
                        End If

                        ' Each filler row is counted so the footer lands at the right line.
                        mLineNo = mLineNo + 1

                        Print(1, Chr(27) & Chr(33) & Chr(0) & Chr(27) & Chr(45) & Chr(48)) 'line remove from 28 to 45
                    Next
                    ' A control character is written before and after the totals row.
                    Print(1, TAB(1), Chr(18))
                    ' The totals row is built from up to 10 (position, text) pairs, much as item
                    ' rows are: the private mark, the item count, total cases, total quantity and
                    ' net total.
                    MarkCount = 0
                    If Mytable900.Fields("privatemark").Value = True Then
                        If Len(LTrim(RTrim(Mytable900.Fields("privatemarkprint").Value))) > 0 Then
                            MarkCount = MarkCount + 1
                            mPrivateMarkCol(MarkCount) = Mytable900.Fields("privatemarkcol").Value
                            mPrivateMarkString(MarkCount) = Mytable900.Fields("privatemarkprint").Value
                        End If
                    End If

                    ' The item count caption is followed by the header's noitem value.
                    If Len(LTrim(RTrim(Mytable900.Fields("noofitemprint").Value))) > 0 Then
                        MarkCount = MarkCount + 1
                        mPrivateMarkCol(MarkCount) = Mytable900.Fields("noofitemcol").Value
                        mPrivateMarkString(MarkCount) = Mytable900.Fields("noofitemprint").Value + " " + LTrim(Str(mProdWithBatch.Fields("noitem").Value))
                    End If

                    ' Total cases sit under the cases column.
                    If Mytable900.Fields("totalcases").Value = True Then
                        QtySaleForWholeSale = RSet(LTrim(RTrim(Str(STotalQtyCase))), QtySaleForWholeSaleSize)
                        MarkCount = MarkCount + 1
                        mPrivateMarkCol(MarkCount) = Mytable900.Fields("casescol").Value
                        mPrivateMarkString(MarkCount) = QtySaleForWholeSale
                    End If

                    ' Total quantity sits under the qty column and is aligned by qtyalign.
                    If Mytable900.Fields("totalqty").Value = True Then
                        SizeDecimalPrint = RSet(LTrim(RTrim(Str(STotalQty))), SizeDecimalPrintSize)
                        MarkCount = MarkCount + 1
                        mPrivateMarkCol(MarkCount) = Mytable900.Fields("qtycol").Value
                        If UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "L" Then
                            SizeDecimalPrint = LSet(LTrim(RTrim(SizeDecimalPrint)), SizeDecimalPrintSize)
                            mPrivateMarkString(MarkCount) = SizeDecimalPrint
                        ElseIf UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "C" Then
                            mPrivateMarkString(MarkCount) = Module2.AlignCentre(LTrim(RTrim(SizeDecimalPrint)), Len(SizeDecimalPrint))
                        Else
                            SizeDecimalPrint = RSet(LTrim(RTrim(SizeDecimalPrint)), SizeDecimalPrintSize)
                            mPrivateMarkString(MarkCount) = SizeDecimalPrint
                        End If
                    End If

                    If Mytable900.Fields("totalfree").Value = True Then
                        ' The text just stored in the last pair is added to the free total as a
                        ' number, and the result replaces that pair. For example, a quantity total
                        ' "   25" and 5 free give 30.
                        STotalQtyFreeWise = mPrivateMarkString(MarkCount) + STotalQtyFree
                        SizeDecimalPrint = RSet(LTrim(RTrim(Str(STotalQtyFreeWise))), SizeDecimalPrintSize)
                        If UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "L" Then
                            SizeDecimalPrint = LSet(LTrim(RTrim(SizeDecimalPrint)), SizeDecimalPrintSize)
                            mPrivateMarkString(MarkCount) = SizeDecimalPrint
                        ElseIf UCase(LTrim(RTrim(Mytable900.Fields("qtyalign").Value))) = "C" Then
                            mPrivateMarkString(MarkCount) = Module2.AlignCentre(LTrim(RTrim(SizeDecimalPrint)), Len(SizeDecimalPrint))
                        Else
                            SizeDecimalPrint = RSet(LTrim(RTrim(SizeDecimalPrint)), SizeDecimalPrintSize)
                            mPrivateMarkString(MarkCount) = SizeDecimalPrint
                        End If
                    End If

                    ' The net total is rounded to a whole number and shown with .00. Math.Round
                    ' rounds halves to even, so 1234.5 prints 1234.00 and 1234.56 prints 1235.00.
                    If Mytable900.Fields("nettotal").Value = True Then
                        SumDecimalPrint = 0
                        SumDecimalPrint = Math.Round(mSumBasic, 0)
                        SizeDecimalPrint = RSet(Format(Val(SumDecimalPrint), "######0.00"), SizeDecimalPrintSize)
                        MarkCount = MarkCount + 1
                        mPrivateMarkCol(MarkCount) = Mytable900.Fields("netsaleamountcol").Value
                        SizeDecimalPrint = RSet(LTrim(RTrim(SizeDecimalPrint)), SizeDecimalPrintSize)
                        mPrivateMarkString(MarkCount) = SizeDecimalPrint
                    End If

                    ' Each pair is compared with every pair before the last and swapped when that
                    ' one has the larger column. This leaves the pairs in ascending column order,
                    ' so TAB always moves right when they are printed.
                    For mcou = 1 To MarkCount
                        For MarkJ = 1 To MarkCount - 1
                            If mPrivateMarkCol(MarkJ) > mPrivateMarkCol(mcou) Then
                                mTemp = mPrivateMarkCol(mcou)
                                mPrivateMarkCol(mcou) = mPrivateMarkCol(MarkJ)
                                mPrivateMarkCol(MarkJ) = mTemp
                                ms2 = mPrivateMarkString(mcou)
                                mPrivateMarkString(mcou) = mPrivateMarkString(MarkJ)
                                mPrivateMarkString(MarkJ) = ms2
                            End If
                        Next MarkJ
                    Next mcou
                    ' PrintStyle is called with an empty string before the totals row, as before
                    ' each item row.
                    nn = ""
                    Sk_ModGlobalForDAO.PrintStyle(nn)
                    ' The totals row is written on one line, each text at its own column.
                    For mcou = 1 To MarkCount
                        Print(1, TAB(mPrivateMarkCol(mcou)), mPrivateMarkString(mcou))
                    Next
                    Print(1, Chr(27) & Chr(33) & Chr(0) & Chr(27) & Chr(45) & Chr(48)) 'line remove from 28 to 45
                    Print(1, TAB(1), Chr(18))
                    mLineNo = mLineNo + 1

                    ' Counts the parties with a positive basic amount and sizes the three footer
                    ' text arrays 16 slots beyond that count.
                    mCount31 = 0
                    For CountNo = 1 To RcCount
                        If mSumBasicArr(CountNo) > 0 Then
                            mCount31 = mCount31 + 1
                        End If
                    Next
                    ReDim Froentext(mCount31 + 16)
                    ReDim FroenFloat(mCount31 + 16)
                    ReDim FroenFooterHead(mCount31 + 16)
                    count111 = 0

                    MaxRowfooter = mCount31
                    Row111 = 0
                    mCount31 = 0
                    ' A control character is written after the totals row.
                    Print(1, Chr(18))
' Reached from the page-break jumps and after the totals row. With PageBreakFlag 1 the page count
' restarts: PageBreake4444 prints a page header, its line count becomes mLineNo, and PageNo moves
' up by one.
LastLine2:
                    If PageBreakFlag = 1 Then ''''Add code 2-12-2014
                        PageHeadLines = 0
                        mLineNo = 0
                        PageHeadLines = PageBreake4444(InvSno, Mytable900.Fields("PageHeaderSize").Value, PageNo, mProdWithBatch.Fields("pcode").Value, mProdWithBatch.Fields("sdate").Value, 0, "")
                        mLineNo = mLineNo + PageHeadLines
                        PageNo = PageNo + 1
                    End If '''''Add code 2-12-2014
                    ' Mode 0 prints a footer on every page; the other modes print it only once the
                    ' detail rows are exhausted. The per-party and per-document sums are handed
                    ' over here.
                    If Mytable900.Fields("pagewithoutheader").Value = 0 Or mTempNetRS.EOF Then
                        mLines = FooterDosGeneralCustom(ArrPCode, mSumBasicArr, mTaxArr, InvNow, Arr999, Arr9999, Arr99999, mSumAmt, mSumBasic1, mSumTax, mProdWithBatch, 0, 0, "PURCHASE")
                        mLineNo = mLineNo + mLines
                    End If

                    ' Items left in mode 0 or 1 return to the company header. In other modes the
                    ' page loop repeats with only the product header, and when no items remain the
                    ' page loop ends.
                    If mTempNetRS.EOF = False Then
                        If Mytable900.Fields("pagewithoutheader").Value = 0 Or Mytable900.Fields("pagewithoutheader").Value = 1 Then
                            GoTo Dos_higher4444HalfContinue
                        End If
                    Else
                        Exit Do
                    End If

                Loop
                ''==============================added new
                If Mytable900.Fields("printoutstanding").Value = True Then
                    ' When the outstanding routine printed something, lastlinesapace line feeds
                    ' follow it.
                    OutstandingLines = SaleOutstandingPartyPrint4444(mProdWithBatch.Fields("pcode").Value)
                    If OutstandingLines > 0 Then
                        For superb = 1 To Mytable900.Fields("lastlinesapace").Value
                            Print(1, Chr(10))
                        Next
                    End If
                End If

                ' Pads the last page to a whole multiple of pagelength. For example, with length
                ' 66 and mLineNo 50, 16 blank lines are written; an exact multiple adds none.
                If Mytable900.Fields("pagelength").Value > 0 Then
                    If (mLineNo Mod Mytable900.Fields("pagelength").Value) = 0 Then
                    Else
                        i1 = mLineNo Mod Mytable900.Fields("pagelength").Value
                        For superb = 1 To Mytable900.Fields("pagelength").Value - i1
                            Print(1, " ")
                        Next
                    End If
                End If

                ' extralines extra blank lines separate this document from the next.
                If Mytable900.Fields("extralines").Value <= 0 Then
                Else
                    For superb1 = 1 To Mytable900.Fields("extralines").Value
                        Print(1, " ")
                    Next
                End If
                ' Counts the documents written across all copies.
                staging = staging + 1
                ' Next document in this copy.
                mProdWithBatch.MoveNext()
            Loop
        Next CopyNo
        ' Paired with TearOff before the copy loop, and run once after the last copy.
        TearOffPrint()
        Menu3q = 0

        ' FileClose with no argument closes every file opened with FileOpen, including file 1.
        FileClose()
        ' The print dialog is shown modally unless the invoiceformatselection parameter is on.
        If KbModCommonForAll.GetParameterDataTable("invoiceformatselection", False, 0) = False Then ''12-03-2011
            My.Forms.PrintDialog.ShowDialog()
        End If
    End Sub

End Module
