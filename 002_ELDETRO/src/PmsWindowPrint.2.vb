' Shows a Crystal Reports print preview of one or more sale invoices in a modal viewer form. For
' each comma-separated invoice number it gathers tax lines, adjustments, party balance and
' collection details into strings, and writes them as rows of the work table temp3, which is
' emptied first. It then builds ten SQL texts that join the invoice, detail, party, product, tax
' and return tables with temp3. Each text is opened as an ADODB recordset on G_Con and bound by
' position to the report's tables and subreports. A run also raises sale.printcopy, deletes the
' Invtaxdetail rows it has read and rebuilds product.compdetail.
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Module PmsWindowPrint


    ''' <summary>
    ''' Returns no value; its effects are the preview dialog and the database writes made on the
    ''' way. P_Invno is a comma-separated list of invoice numbers. P_MTable and P_Dtable name the
    ''' master and detail tables spliced into the SQL, but several joins name SALE and saledetail
    ''' directly, so those parts expect the sale tables. P_RptName is a file name under the startup
    ''' folder. P_ProdOrder picks the detail sort. ShowCurBal, ShowAdj and ShowCompWise switch the
    ''' balance, adjustment and company-wise sections.
    ''' </summary>
    Public Function SK_SaleInvoicePreview_NET(ByVal P_RptName As String, ByVal P_Invno As String, ByVal P_Invtype As String, _
                             ByVal P_MTable As String, ByVal P_Dtable As String, Optional ByVal P_Type As Long = 0, _
                             Optional ByVal P_PrtSetup As Long = 0, Optional ByVal P_Papersize As Long = 0, Optional ByVal P_Height As Long = 0, _
                             Optional ByVal P_Width As Long = 0, Optional ByVal P_Orientation As Long = 0, Optional ByVal P_Top As Long = 0, _
                             Optional ByVal P_Bottom As Long = 0, Optional ByVal P_Left As Long = 0, Optional ByVal P_Right As Long = 0, Optional ByVal NoofCopies As Integer = 0, _
                             Optional ByVal P_ProdOrder As Integer = 0, Optional ByVal ShowCurBal As Integer = 0, Optional ByVal ShowAdj As Boolean = True, Optional ByVal ShowCompWise As Boolean = True, Optional ByVal Extraline As Integer = 0, _
                             Optional ByVal MailInvoice As Integer = 0)
        Dim i As Integer, Query As Object, fn As Object, Ipno As Object, rsPop As Object, rsTop As Object
        Dim rsb As Object, rsa As Object, blnNet As Boolean, xCurBal As Double
        Dim dbDsm, dbRsm, dbAsm, dbMsr, dbParty, dbState, dbArea, dbDistrict As Object
        Dim AccVal As Long, taxdate As Date, PostQry$
        Dim rsct As Object, rspct As Object, rsctd As Object, rspctd As Object
        Dim NextDate As Date
        Dim TotalOnTaxAmt, TotalTaxAmt As Object
        ' A run-time error jumps to PROC_ERR, which shows the message and resumes after the
        ' failing statement. Later steps therefore still run with whatever partial state was left,
        ' such as temp3 rows already written or Invtaxdetail rows already deleted.
        On Error GoTo PROC_ERR
        Dim CopyCond As Object
        ' The copy count becomes the list of copy numbers used to pick Pcopymaster rows, and zero
        ' is treated as one copy. A negative value is not changed by the test below. It fails the
        ' check further down and falls to the else branch, which also yields a single copy '1'.
        CopyCond = NoofCopies
        If Val(NoofCopies) = 0 Then
            NoofCopies = 1
        End If
        CopyCond = NoofCopies
        Dim pr_head As Object
        pr_head = ""

        ' fn counts from 1 up to CopyCond inclusive, and each number is wrapped in single quotes
        ' for the IN list of mm_Query. Example: 3 copies give pr_head "'1','2','3'". NoofCopies 0
        ' gives "'1'", and so does -2 through the else branch.
        If Val(CopyCond) > 0 Then
            fn = 1
            Do Until Val(fn) > Val(CopyCond)
                If pr_head = "" Then
                    pr_head = "'" & fn & "'"
                Else
                    pr_head = pr_head & ",'" & fn & "'"
                End If
                fn = fn + 1
            Loop
        Else
            pr_head = "'1'"
        End If
        ' ADOCn carries every write in this function: the deletes, the updates and the temp3
        ' inserts through the data adapter. Reads go through pmsFillDataTable with the connection
        ' string ADOStrcnn, and the report recordsets open on G_Con. ADOCn stays open until the
        ' viewer has been closed.
        Dim ADOCn As New OleDbConnection
        ADOCn.ConnectionString = ADOStrcnn
        ADOCn.Open()
        Dim dtSale As New DataTable
        Dim dtSaleDet As New DataTable
        Dim dtAdjustment As New DataTable
        Dim dtTaxInfo As New DataTable
        Dim dtParty As New DataTable
        Dim dtSizeData As New DataTable
        Dim dtSizeData1 As New DataTable
        Dim Sql_stmt As String = String.Empty
        Dim Row As DataRow
        Dim da As OleDb.OleDbDataAdapter
        Dim cb As OleDb.OleDbCommandBuilder
        Dim bln_BatchSize As Boolean = False
        bln_BatchSize = False
        Dim pno1 As String
        Dim fldval As Integer
        Dim FieldsUsedName As String
        Dim useTarget As Boolean = False
        Dim ShowCurrencyBox As Boolean
        Dim salespersonshow As Integer
        Dim ShowOtherInfo As Integer = 0
        Dim blnHC As Integer = 0
        Dim blnMFG As Integer = 0
        Dim dtMFG As DataTable

        ' One pass over parameter2 reads four settings by upper-cased name. DEFAULTBATCHSIZE above
        ' zero sets batch mode, USETARGET equal to 1 sets useTarget, and SHOWSALEOTHERINFO equal
        ' to 1 sets ShowOtherInfo. Batch mode, targets and other info are each read again by their
        ' own query further down, and those later results decide the branches.
        Sql_stmt = "select FieldName1,FieldValue1,FiledUsedName  from parameter2 where ucase(FieldName1) in ('DEFAULTBATCHSIZE','USETARGET','SHOWSALEOTHERINFO','MFG')"
        dtSizeData = pmsFillDataTable(Sql_stmt, ADOStrcnn)
        If dtSizeData.Rows.Count > 0 Then

            For blnHC = 0 To dtSizeData.Rows.Count - 1
                pno1 = dtSizeData.Rows(blnHC)("FieldName1")
                fldval = Val(dtSizeData.Rows(blnHC)("fieldvalue1"))
                FieldsUsedName = dtSizeData.Rows(blnHC)("FiledUsedName")
                If UCase(pno1) = "DEFAULTBATCHSIZE" And Val(fldval) > 0 Then
                    bln_BatchSize = True
                End If
                If UCase(pno1) = "USETARGET" And Val(fldval) = 1 Then
                    useTarget = True
                End If
                If UCase(pno1) = "SHOWSALEOTHERINFO" And Val(fldval) = 1 Then
                    ShowOtherInfo = 1
                End If
                If UCase(pno1) = "MFG" And Val(fldval) = -1 And UCase(FieldsUsedName) = "PURCHASE" Or UCase(FieldsUsedName) = "TRANSFERIN" Then
                    blnMFG = 1
                End If
            Next
        End If

        ' This query settles batch mode. bln_BatchSize is True exactly when a DefaultBatchSize row
        ' has FieldValue1 above zero, replacing what the loop set. Batch mode makes temp3 hold one
        ' row per product instead of one per invoice. It also swaps the main and party queries for
        ' plain selects and adds temp3 to RptQuery.
        dtSizeData = New DataTable
        Sql_stmt = "select * from parameter2 where FieldName1=ucase('DefaultBatchSize') AND FieldValue1>0"
        dtSizeData = pmsFillDataTable(Sql_stmt, ADOStrcnn)
        If dtSizeData.Rows.Count > 0 Then
            bln_BatchSize = True
        Else
            bln_BatchSize = False
        End If

        dtSizeData = New DataTable
        ' Only the first row of the parameter table is read. Any nonzero ShowCurrencyBox enables
        ' the per-invoice RsCollectionDetail lookup. salespersonshow keeps its stored number, and
        ' only the value 2 matters below, where it adds the SalesPersonparty join. With no row
        ' both stay False and 0.
        Sql_stmt = "select ShowCurrencyBox,salespersonshow from parameter"
        dtSizeData = pmsFillDataTable(Sql_stmt, ADOStrcnn)

        If dtSizeData.Rows.Count > 0 Then
            If (Val(dtSizeData.Rows(0)("ShowCurrencyBox").ToString())) = 0 Then
                ShowCurrencyBox = False
            Else
                ShowCurrencyBox = True
            End If
            If Val(dtSizeData.Rows(0)("salespersonshow").ToString()) = 0 Then
                salespersonshow = 0
            Else
                salespersonshow = dtSizeData.Rows(0)("salespersonshow")
            End If
        End If


        Dim [Type] As Object
        Dim PcRS As Object

        ' [Type] is compared as text with Val(Invtaxdetail.Type). Only rows whose Type evaluates
        ' to 1 are read and then deleted for each invoice.
        [Type] = "1"
        Dim aCmb As String
        aCmb = P_Invno
        Dim Param() As String
        ' Each invoice number is escaped and wrapped in quotes, and P_Invno is replaced by that
        ' list so every later IN (...) clause can use it as is. Example: "S10,S11" gives
        ' "'S10','S11'", and A'1 becomes 'A''1'. Spaces after commas are kept, so "S10, S11"
        ' yields ' S11'. An empty P_Invno splits into one empty element and gives "''".
        Param = Split(aCmb, ",")
        Dim A As Object
        Dim qry As String
        For A = LBound(Param) To UBound(Param)
            If qry = "" Then
                qry = "'" & EscapeSqlLiteral(Param(A)) & "'"
            Else
                qry = qry & ",'" & EscapeSqlLiteral(Param(A)) & "'"
            End If
        Next A
        P_Invno = qry


        Dim GenRet As Integer
        GenRet = 0

        Sql_stmt = "delete from temp3"
        ' temp3 is a shared work table emptied once before the invoice loop, so afterwards it
        ' holds rows only from this call. The party query and the batch-mode temp3 query read it
        ' without an invoice filter of their own, relying on this clearing.
        GenRet = pmsRunSQLQuery(Sql_stmt, ADOCn, False)

        ' Each pass handles one invoice in a fixed order: tax detail, adjustments, tax strings,
        ' print counter and balance, footer adjustments, collection detail, and last the temp3 row
        ' or rows. AccVal and taxdate keep the values of the last pass that found a sale row, and
        ' the target section uses those.
        For A = LBound(Param) To UBound(Param)
            ' This call runs on ADOCn immediately before Invtaxdetail is read for the same invoice
            ' and type 1. Keep that order: the rows read there are deleted as soon as they have
            ' been turned into strings.
            SK_InvTaxDetail_NET(Param(A), ADOCn, 1, 0, "")

            'For Adjustment
            Dim AdjBillno, AdjBillDate, AdjBillGross, AdjAmt, AdjBalance As String
            ' The five adjustment strings are reset for every invoice, so one invoice's values
            ' never reach the next invoice's temp3 row. They stay empty when ShowAdj is False.
            ' Otherwise they are passed to Sk_BillAdjustmentDetail_NET and written to temp3 as
            ' they stand after the call.
            AdjBillno = ""
            AdjBillDate = ""
            AdjBillGross = ""
            AdjAmt = ""
            AdjBalance = ""
            If ShowAdj Then
                Call Sk_BillAdjustmentDetail_NET(Param(A), 1, ADOCn, AdjBillno, AdjBillDate, AdjBillGross, AdjAmt, AdjBalance, Nothing, Nothing)
            End If

            Sql_stmt = "Select * From Invtaxdetail Where Invno = '" & EscapeSqlLiteral(Param(A)) & "' And Val(Type) = '" & [Type] & "'"
            dtTaxInfo = pmsFillDataTable(Sql_stmt, ADOStrcnn)
            Dim xaccname, xOnAccName, xOnAccPer, xAccAmt, TaxOnAmt, TaxAmt As String
            xaccname = ""
            xOnAccPer = ""
            xAccAmt = ""
            TotalOnTaxAmt = 0
            TotalTaxAmt = 0
            ' Each tax row adds one line to three parallel lists separated by Chr(13), which the
            ' report prints as aligned multi-line fields, and adds to both totals. Example: rows
            ' (A, 1000, 50) and (no account, 200, 10.5) give xaccname "A"+CR+"BLANK", xOnAccPer
            ' "1000.00"+CR+"200.00" and xAccAmt "50.00"+CR+"10.50". The totals come to 1200 and
            ' 60.5. BLANK and 0.00 fill empty fields so the three lists stay the same length.
            For fn = 0 To dtTaxInfo.Rows.Count - 1
                If dtTaxInfo.Rows(fn)("Accountname").ToString() <> "" Then
                    xOnAccName = dtTaxInfo.Rows(fn)("Accountname").ToString()
                Else
                    xOnAccName = "BLANK"
                End If
                If dtTaxInfo.Rows(fn)("TaxOnAmt").ToString() <> "" Then
                    TaxOnAmt = Format(Val(dtTaxInfo.Rows(fn)("TaxOnAmt").ToString()), "########0.00")
                Else
                    TaxOnAmt = "0.00"
                End If

                If dtTaxInfo.Rows(fn)("TaxAmt").ToString() <> "" Then
                    TaxAmt = Format(Val(dtTaxInfo.Rows(fn)("TaxAmt").ToString()), "########0.00")
                Else
                    TaxAmt = "0.00"
                End If

                If xaccname = "" Then
                    xaccname = xOnAccName
                Else
                    xaccname = xaccname & Chr(13) & xOnAccName
                End If

                If xOnAccPer = "" Then
                    xOnAccPer = TaxOnAmt
                Else
                    xOnAccPer = xOnAccPer & Chr(13) & TaxOnAmt
                End If

                If xAccAmt = "" Then
                    xAccAmt = TaxAmt
                Else
                    xAccAmt = xAccAmt & Chr(13) & TaxAmt
                End If

                TotalOnTaxAmt = Val(TotalOnTaxAmt) + Val(TaxOnAmt)
                TotalTaxAmt = Val(TotalTaxAmt) + Val(TaxAmt)
            Next

            ' The Invtaxdetail rows for this invoice and type 1 are removed once copied into the
            ' strings, so they do not remain in the table after printing.
            Sql_stmt = "Delete * From Invtaxdetail Where Invno = '" & EscapeSqlLiteral(Param(A)) & "' And Val(Type) = '" & [Type] & "'"
            GenRet = pmsRunSQLQuery(Sql_stmt, ADOCn, False)

            dtSale = New DataTable
            ' Only invdate, pcode and printcopy are read. taxdate takes the first row's date and
            ' later fixes the month and year for the target lookup. If the invoice has no sale
            ' row, AccVal, taxdate and xCurBal keep whatever they held before.
            Sql_stmt = "select invdate,pcode,printcopy from sale where Invno = '" & EscapeSqlLiteral(Param(A)) & "'"
            dtSale = pmsFillDataTable(Sql_stmt, ADOStrcnn)
            If dtSale.Rows.Count > 0 Then
                taxdate = dtSale.Rows(0)("INVDATE")
                rsPop = 1
                For fn = 0 To dtSale.Rows.Count - 1
                    AccVal = dtSale.Rows(fn)("pcode")
                    NextDate = dtSale.Rows(fn)("invdate")
                    Dim pcopy As Integer
                    ' printcopy goes up by one each time this preview runs and is written back
                    ' before the report is shown. Example: a stored NULL or empty value has Val 0,
                    ' so the new count is 1.
                    pcopy = Val(dtSale.Rows(fn)("printcopy").ToString()) + 1

                    Sql_stmt = "update sale set printcopy=" & pcopy & " where Invno = '" & EscapeSqlLiteral(Param(A)) & "'"
                    GenRet = pmsRunSQLQuery(Sql_stmt, ADOCn, False)

                    ' When ShowCurBal is above zero, ReturnBalance is given the day after the
                    ' invoice date: an invoice dated the 10th passes the 11th. Otherwise the
                    ' balance is 0, which prints as "0.00 Dr.".
                    NextDate = NextDate.AddDays(+1)
                    If Val(ShowCurBal) > 0 Then
                        xCurBal = ReturnBalance(AccVal, NextDate, 1, 1, Nothing, Nothing)
                    Else
                        xCurBal = 0
                    End If


                Next
            End If
            Dim nxCurBal As String
            ' The sign picks the suffix. A negative balance prints as its absolute value with "
            ' Cr.", and zero or a positive balance prints with " Dr.". Example: -1500.5 gives
            ' "1500.50 Cr." and 320 gives "320.00 Dr.".
            If xCurBal < 0 Then
                nxCurBal = Format((xCurBal * -1), "######0.00") & " Cr."
            Else
                nxCurBal = Format(xCurBal, "#######0.00") & " Dr."
            End If
            Dim ExtAdjAcc, ExtAcjAmount, ExtAdjOnAmountPer, ExtAdjPercentage As String
            Dim ExtrRemarks As String
            ExtAdjAcc = ""
            ExtAcjAmount = ""
            ExtAdjOnAmountPer = ""
            ExtAdjPercentage = ""
            ExtrRemarks = ""
            If ShowAdj Then
                ' This reads the invoice's Footerdetail rows of type SALE, each with its party
                ' name, only when ShowAdj is True. The rows become five parallel Chr(13)-separated
                ' lists: party, on-amount, percentage, amount and remark. BLANK stands in for an
                ' empty party or remark and 0.00 for an empty number, so the lines stay aligned.
                Sql_stmt = "Select Party.Pname As Party ,Footerdetail.* From Footerdetail INNER JOIN Party On Footerdetail.pcode = Party.Pcode Where Footerdetail.mno = '" & EscapeSqlLiteral(Param(A)) & "' And Footerdetail.Type = 'SALE'"
                dtAdjustment = pmsFillDataTable(Sql_stmt, ADOStrcnn)
                Dim Hitax, adjRowCt, AdjValue As Object
                adjRowCt = dtAdjustment.Rows.Count
                If adjRowCt > 0 Then   'FOR EXTRA ADJUSTMENT RECORDS
                    For fn = 0 To dtAdjustment.Rows.Count - 1
                        If dtAdjustment.Rows(fn)("acctype") <> "" Then
                            Hitax = dtAdjustment.Rows(fn)("acctype")
                        End If

                        If dtAdjustment.Rows(fn)("dramount").ToString() <> "" Then
                            rsa = dtAdjustment.Rows(fn)("dramount").ToString()
                        End If

                        If dtAdjustment.Rows(fn)("cramount").ToString() <> "" Then
                            rsb = dtAdjustment.Rows(fn)("cramount").ToString()
                        End If

                        ' The amount comes from cramount when that is nonzero, otherwise from
                        ' dramount. Example: cramount 0 with dramount 25 gives 25.00, and cramount
                        ' 40 gives 40.00 whatever dramount holds. rsa and rsb are not reset per
                        ' row, so an empty field keeps the previous row's value.
                        If rsb <> 0 Then
                            AdjValue = Val(rsb)
                        Else
                            AdjValue = Val(rsa)
                        End If

                        If dtAdjustment.Rows(fn)("Party") <> "" Then
                            Ipno = dtAdjustment.Rows(fn)("Party")
                        Else
                            Ipno = "BLANK"
                        End If

                        Dim ExtrOnAmount, ExtrPercentage, ExtrAmount1 As String

                        If dtAdjustment.Rows(fn)("OnAmount").ToString() <> "" Then
                            ExtrOnAmount = Format(Val(dtAdjustment.Rows(fn)("OnAmount").ToString()), "########0.00")
                        Else
                            ExtrOnAmount = "0.00"
                        End If

                        If dtAdjustment.Rows(fn)("OnAmountPer").ToString() <> "" Then
                            ExtrPercentage = Format(Val(dtAdjustment.Rows(fn)("OnAmountPer").ToString()), "########0.00")
                        Else
                            ExtrPercentage = "0.00"
                        End If

                        If Val(AdjValue) <> 0 Then
                            ExtrAmount1 = Format(Val(AdjValue), "########0.00")
                        Else
                            ExtrAmount1 = "0.00"
                        End If

                        Dim ExtrRemark1 As Object
                        If dtAdjustment.Rows(fn)("Remarks") <> "" Then
                            ExtrRemark1 = dtAdjustment.Rows(fn)("Remarks")
                        Else
                            ExtrRemark1 = "BLANK"
                        End If

                        ' Lines are appended in row order with Chr(13) between them. ExtAcjAmount
                        ' collects the ExtrOnAmount values and goes to ExtraAdjOnAmount.
                        ' ExtAdjPercentage collects the ExtrAmount1 values and goes to
                        ' ExtraAdjAmount.
                        If ExtAdjAcc = "" Then
                            ExtAdjAcc = Ipno
                        Else
                            ExtAdjAcc = ExtAdjAcc & Chr(13) & Ipno
                        End If

                        If ExtAcjAmount = "" Then
                            ExtAcjAmount = ExtrOnAmount
                        Else
                            ExtAcjAmount = ExtAcjAmount & Chr(13) & ExtrOnAmount
                        End If


                        If ExtAdjOnAmountPer = "" Then
                            ExtAdjOnAmountPer = ExtrPercentage
                        Else
                            ExtAdjOnAmountPer = ExtAdjOnAmountPer & Chr(13) & ExtrPercentage
                        End If

                        If ExtAdjPercentage = "" Then
                            ExtAdjPercentage = ExtrAmount1
                        Else
                            ExtAdjPercentage = ExtAdjPercentage & Chr(13) & ExtrAmount1
                        End If

                        If ExtrRemarks = "" Then
                            ExtrRemarks = ExtrRemark1
                        Else
                            ExtrRemarks = ExtrRemarks & Chr(13) & ExtrRemark1
                        End If
                    Next
                End If

            End If
            Dim ReceiveDetal, RefundDetal As Object
            Dim rsCollection, rsRefund As Object
            Dim P_Mode As Object
            ReceiveDetal = ""
            RefundDetal = ""
            rsCollection = 0
            rsRefund = 0
            P_Mode = ""
            ' With ShowCurrencyBox on, the first RsCollectionDetail row for this invoice and type
            ' SALE supplies the received and refund details, their amounts and the transaction
            ' detail. Without such a row they stay empty strings and zero, and the amounts print
            ' as 0.00.
            If ShowCurrencyBox Then
                dtParty = New DataTable
                Sql_stmt = "select * from RsCollectionDetail WHERE Invno='" & EscapeSqlLiteral(Param(A)) & "' AND Invtype='SALE'"
                dtParty = pmsFillDataTable(Sql_stmt, ADOStrcnn)
                If dtParty.Rows.Count > 0 Then
                    ReceiveDetal = dtParty.Rows(0)("Detail")
                    RefundDetal = dtParty.Rows(0)("DetailRefund")
                    rsCollection = dtParty.Rows(0)("amtreceived")
                    rsRefund = dtParty.Rows(0)("amtrefund")
                    P_Mode = dtParty.Rows(0)("transdetail")
                End If
            End If


            ' The adapter selects all of temp3, and the command builder derives an INSERT from
            ' that select. Fill loads the existing rows unchanged, so each da.Update sends only
            ' rows added since the last update. The new Row receives the invoice-level strings in
            ' both modes.
            da = New OleDb.OleDbDataAdapter("select * from temp3", ADOCn)
            cb = New OleDb.OleDbCommandBuilder(da)
            dtSaleDet = New DataTable
            da.Fill(dtSaleDet)
            Row = dtSaleDet.NewRow()
            Row("InvNo") = Param(A)
            Row("AccName") = xaccname
            Row("AccOnAmt") = xOnAccPer
            Row("AccTax") = xAccAmt
            Row("TotalOnTaxAmt") = TotalOnTaxAmt
            Row("TotalTaxAmt") = TotalTaxAmt
            Row("pcode") = AccVal
            Row("curbal") = nxCurBal
            Row("AdjBillno") = AdjBillno
            ' An empty adjustment date is stored as DBNull rather than as an empty string.
            If AdjBillDate <> "" Then
                Row("AdjBillDate") = AdjBillDate
            Else
                Row("AdjBillDate") = DBNull.Value
            End If

            Row("AdjBillGross") = AdjBillGross
            Row("AdjAmt") = AdjAmt
            Row("AdjBalance") = AdjBalance
            Row("ExtraAdjAccount") = ExtAdjAcc
            Row("ExtraAdjOnAmount") = ExtAcjAmount
            Row("ExtraAdjOnAmountPer") = ExtAdjOnAmountPer
            Row("ExtraAdjAmount") = ExtAdjPercentage
            ' When there are no footer adjustments, the remarks column gets a single space rather
            ' than an empty string.
            If ExtAdjPercentage <> "" Then
                Row("ExtraAdjRemarks") = ExtrRemarks
            Else
                Row("ExtraAdjRemarks") = " "
            End If
            Row("string1") = ReceiveDetal
            Row("string2") = RefundDetal
            Row("string3") = P_Mode
            Row("double1") = Format(Val(rsCollection), "########0.00")
            Row("double2") = Format(Val(rsRefund), "########0.00")

            ' In batch mode the invoice becomes one temp3 row per distinct product line. Each row
            ' repeats the invoice-level strings and adds the product name, batch list, rate,
            ' quantity and amount. The distinct list includes discountper and taxper, so a product
            ' sold at two discount or tax rates yields two rows.
            If bln_BatchSize Then
                dtSizeData = New DataTable
                Sql_stmt = "select distinct saledetail.pno1,product.pname,product.ProdPack,saledetail.discountper,saledetail.taxper from saledetail left join product on saledetail.pno1=product.pno1 where invno='" & EscapeSqlLiteral(Param(A)) & "' ORDER BY product.pname"
                dtSizeData = pmsFillDataTable(Sql_stmt, ADOStrcnn)
                Dim Qty, ExpDate, amount, caseqty As Object
                Dim rate, mrp, discount As Object
                For fn = 0 To dtSizeData.Rows.Count - 1
                    dtSizeData1 = New DataTable
                    ' Quantity and amount are summed over every saledetail row of the product on
                    ' this invoice. Rate, mrp, discount and noofcase keep the values of the last
                    ' row read. Example: rows B1 with 10 and B2 with 5 give batch "B1-10,B2-5" and
                    ' qty 15. With noofcase 5, caseqty becomes 3.
                    Sql_stmt = "select saledetail.*, product.noofcase FROM saledetail LEFT JOIN product ON saledetail.pno1 = product.pno1 where saledetail.pno1=" & dtSizeData.Rows(fn)("pno1") & " AND invno='" & EscapeSqlLiteral(Param(A)) & "'"
                    dtSizeData1 = pmsFillDataTable(Sql_stmt, ADOStrcnn)
                    Qty = 0
                    amount = 0
                    ExpDate = ""
                    rate = 0
                    caseqty = 0
                    mrp = 0
                    discount = 0
                    For pp As Integer = 0 To dtSizeData1.Rows.Count - 1
                        If ExpDate = "" Then
                            ExpDate = dtSizeData1.Rows(pp)("batchno") & "-" & dtSizeData1.Rows(pp)("quantity")
                        Else
                            ExpDate = ExpDate & "," & dtSizeData1.Rows(pp)("batchno") & "-" & dtSizeData1.Rows(pp)("quantity")
                        End If

                        Qty = Qty + Val(dtSizeData1.Rows(pp)("quantity").ToString())
                        amount = amount + Val(dtSizeData1.Rows(pp)("amount").ToString())
                        rate = dtSizeData1.Rows(pp)("rate").ToString()
                        mrp = dtSizeData1.Rows(pp)("mrp").ToString()
                        discount = dtSizeData1.Rows(pp)("discount").ToString()
                        caseqty = dtSizeData1.Rows(pp)("noofcase").ToString()
                    Next
                    If xx >= 1 Then
                        Row = dtSaleDet.NewRow()
                    End If
                    Row("InvNo") = Param(A)
                    Row("AccName") = xaccname
                    Row("AccOnAmt") = xOnAccPer
                    Row("AccTax") = xAccAmt
                    Row("TotalOnTaxAmt") = TotalOnTaxAmt
                    Row("TotalTaxAmt") = TotalTaxAmt
                    Row("pcode") = AccVal
                    Row("curbal") = nxCurBal
                    Row("AdjBillno") = AdjBillno
                    If AdjBillDate <> "" Then
                        Row("AdjBillDate") = AdjBillDate
                    Else
                        Row("AdjBillDate") = DBNull.Value
                    End If

                    Row("AdjBillGross") = AdjBillGross
                    Row("AdjAmt") = AdjAmt
                    Row("AdjBalance") = AdjBalance
                    Row("ExtraAdjAccount") = ExtAdjAcc
                    Row("ExtraAdjOnAmount") = ExtAcjAmount
                    Row("ExtraAdjOnAmountPer") = ExtAdjOnAmountPer
                    Row("ExtraAdjAmount") = ExtAdjPercentage
                    If ExtAdjPercentage <> "" Then
                        Row("ExtraAdjRemarks") = ExtrRemarks
                    Else
                        Row("ExtraAdjRemarks") = " "
                    End If
                    Row("pname") = dtSizeData.Rows(fn)("pname")
                    Row("batch") = ExpDate
                    Row("rate") = rate
                    Row("qty") = Qty
                    Row("amount") = amount
                    Row("caseqty") = Qty / caseqty
                    Row("double3") = Format(Val(mrp), "########0.00")
                    Row("double4") = Format(Val(discount), "########0.00")
                    Row("string4") = dtSizeData.Rows(fn)("ProdPack")
                    Row("string5") = dtSizeData.Rows(fn)("taxper")
                    Row("double5") = dtSizeData.Rows(fn)("discountper")

                    ' Each product row is inserted straight away with its own da.Update call.
                    xx = xx + 1
                    dtSaleDet.Rows.Add(Row)
                    da.Update(dtSaleDet)
                Next
            Else
                ' Outside batch mode the single invoice-level row built above is inserted here.
                dtSaleDet.Rows.Add(Row)
                da.Update(dtSaleDet)

            End If
            da.Dispose()
        Next A
        dtSaleDet.Dispose()

        ' "########0.00##" keeps two to four decimals, so 60.5 becomes "60.50" and 1.23456 becomes
        ' "1.2346". The values are the totals of the last invoice in the loop.
        TotalOnTaxAmt = Format(Val(TotalOnTaxAmt), "########0.00##")
        TotalTaxAmt = Format(Val(TotalTaxAmt), "########0.00##")
        'Size Qty start
        Dim DBSName, DBwtName, OtCount, RcCount As Object
        DBSName = "SALE"
        'Condition For sizedata table
        dtSizeData = New DataTable
        ' Sizedata rows of type SALE for these invoices are walked in Pno1, Batchno, Autono order,
        ' and the detail rows in Pno1, Batchno, Recpos order. For the n-th Sizedata row, counting
        ' from zero, the inner loop stops at the n-th detail row and runs the update with that
        ' row's recpos. With fewer detail rows than Sizedata rows, the later passes run no update.
        Sql_stmt = "Select * From Sizedata Where recordof = '" & DBSName & "' And Rno IN( " & P_Invno & ") Order By Pno1,Batchno,Autono"
        dtSizeData = pmsFillDataTable(Sql_stmt, ADOStrcnn)
        RcCount = 0
        For po As Integer = 0 To dtSizeData.Rows.Count - 1
            dtSizeData1 = New DataTable
            Sql_stmt = "Select * From " & P_Dtable & " Where Invno IN( " & P_Invno & ") Order By Pno1,Batchno,Recpos"
            dtSizeData1 = pmsFillDataTable(Sql_stmt, ADOStrcnn)

            OtCount = 0
            For dn As Integer = 0 To dtSizeData1.Rows.Count - 1
                If Val(OtCount) = Val(RcCount) Then
                    GenRet = pmsRunSQLQuery("update Sizedata set RecPos=" & dtSizeData1.Rows(dn)("recpos").ToString(), ADOCn, False)
                    Exit For
                End If
                OtCount = OtCount + 1
            Next
            RcCount = RcCount + 1
        Next
        Dim sAComName As String = ""
        Dim sAGrpName As String = ""
        Dim sAComOnAmt As String = ""
        Dim sAGrpOnAmt As String = ""
        Dim sAComOTax As String = ""
        Dim sAGrpOTax As String = ""
        Dim sTotDisp As String = ""
        Dim sAGrpDisp As String = ""
        Dim Sacond As String = ""
        Dim rsRow As DataTable

        If ShowCompWise Then
            rsRow = New DataTable
            Sacond = "SELECT 'COMPWISE' as asType,party.pname as CompanyName, sum((saledetail.quantity * saledetail.rate)- saledetail.discount) as SaleAmt,sum(saledetail.discount) as TotDisc, sum(saledetail.tax) as TaxAmt FROM (saledetail INNER JOIN product ON saledetail.pno1 = product.pno1) INNER JOIN party ON product.company = party.pcode where invno IN(" & P_Invno & ") group by party.pname Union " &
             " SELECT 'GROUPWISE' as asType,PRODUCT.GROUPNAME as CompanyName, sum((saledetail.quantity * saledetail.rate)- saledetail.discount) as SaleAmt,sum(saledetail.discount) as TotDisc, sum(saledetail.tax) as TaxAmt FROM (saledetail INNER JOIN product ON saledetail.pno1 = product.pno1) where invno IN(" & P_Invno & ") group by PRODUCT.GROUPNAME"
            rsRow = pmsFillDataTable(Sacond, ADOStrcnn)
            If rsRow.Rows.Count > 0 Then
                For i = 0 To rsRow.Rows.Count - 1
                    If rsRow.Rows(i)("astype") = "COMPWISE" Then
                        If sAComName = "" Then
                            sAComName = rsRow.Rows(i)("companyname")
                            sAComOnAmt = Format(Val(rsRow.Rows(i)("SaleAmt").ToString()), "#######0.00")
                            sTotDisp = Format(Val(rsRow.Rows(i)("Totdisc").ToString()), "#######0.00")
                            ' Tax uses "#######0.00##" and so keeps up to four decimals, while the
                            ' amounts and discounts keep exactly two.
                            sAComOTax = Format(Val(rsRow.Rows(i)("TaxAmt").ToString()), "#######0.00##")
                        Else
                            sAComName = sAComName & Chr(13) & rsRow.Rows(i)("companyname")
                            sAComOnAmt = sAComOnAmt & Chr(13) & Format(Val(rsRow.Rows(i)("SaleAmt").ToString()), "#######0.00")
                            sTotDisp = sTotDisp & Chr(13) & Format(Val(rsRow.Rows(i)("Totdisc").ToString()), "#######0.00")
                            sAComOTax = sAComOTax & Chr(13) & Format(Val(rsRow.Rows(i)("TaxAmt").ToString()), "#######0.00##")
                        End If
                    Else
                        If sAGrpName = "" Then
                            sAGrpName = rsRow.Rows(i)("companyname")
                            sAGrpOnAmt = Format(Val(rsRow.Rows(i)("SaleAmt")), "#######0.00")
                            sAGrpDisp = Format(Val(rsRow.Rows(i)("Totdisc")), "#######0.00")
                            sAGrpOTax = Format(Val(rsRow.Rows(i)("TaxAmt")), "#######0.00##")

                        Else
                            sAGrpName = sAGrpName & Chr(13) & rsRow.Rows(i)("companyname")
                            sAGrpOnAmt = sAGrpOnAmt & Chr(13) & Format(Val(rsRow.Rows(i)("SaleAmt").ToString()), "#######0.00")
                            sAGrpDisp = sAGrpDisp & Chr(13) & Format(Val(rsRow.Rows(i)("Totdisc").ToString()), "#######0.00")
                            sAGrpOTax = sAGrpOTax & Chr(13) & Format(Val(rsRow.Rows(i)("TaxAmt").ToString()), "#######0.00##")
                        End If
                    End If
                Next
            End If

        End If
        Dim sComGrpTax As String = ""
        ' The lists become quoted literal columns appended to the SELECT list of OtherInfoQry, so
        ' every main-report row carries the same company and group breakdown. With ShowCompWise
        ' off they are empty literals, which keeps the column set unchanged.
        sComGrpTax = "'" & sAComName & "' as CompanyName,'" & sAComOnAmt & "' as CompanyWiseAmount, '" & sTotDisp & "' as CompanyWiseDiscount,'" & sAComOTax & "' as CompanyWiseTax,'" & sAGrpName & "' as GroupName,'" & sAGrpOnAmt & "' as groupWiseAmount, '" & sAGrpDisp & "' as groupWiseDiscount,'" & sAGrpOTax & "' as groupWiseTax"

        Dim sTargetQry As String
        Dim dtTarget As New DataTable
        Dim sTargetGroup As String
        ' USETARGET is read again here, and this value alone decides whether the target columns
        ' are filled.
        sTargetQry = "Select fieldvalue1 from parameter2 where ucase(fieldname1)='USETARGET'"
        dtTarget = pmsFillDataTable(sTargetQry, ADOStrcnn)
        Dim sTargetSql As String = ""
        useTarget = False
        'target structure start
        If dtTarget.Rows.Count > 0 Then
            If dtTarget.Rows(0)("fieldvalue1") = 1 Then
                useTarget = True
            End If
        End If
        dtTarget.Dispose()
        If useTarget Then

            Dim rsTarget As DataTable
            Dim sCName(), sTargetPer(), sTargetAcheived(), sAcheivednet(), sTarget105(), sTargetBalance(), sTargetBalanceNet() As String
            Dim sTargetString, sTarget105Str, sTarget100Str, sTargetAcheivedStr, sTargetAcheivedNet, sTargetBalanceStr, sTargetBalanceNetStr As String


            ' Targets are looked up with AccVal matched against target.msrno, for the month and
            ' year of taxdate, and summed per target group. Both values come from the last invoice
            ' processed, so with several invoices only that invoice's party and month count.
            sTargetQry = "select targetdetail.groupname, sum(targetdetail.amount) as TargetedAmt  from target inner join targetdetail on target.targetno=targetdetail.targetno " &
                        " Where target.msrno = " & Str(AccVal) & " And Month(target.targetmonth) = " & Month(taxdate) & " And Year(target.targetmonth) = " & Year(taxdate) & " group by targetdetail.groupname order by targetdetail.groupname "
            rsTarget = New DataTable
            rsTarget = pmsFillDataTable(sTargetQry, ADOStrcnn)
            ' ReDim with Rows.Count gives each array one slot more than the number of groups,
            ' because the upper bound equals the count. The filling loop uses indexes 0 to
            ' Count-1, and the loops to UBound-1 below cover the same range.
            ReDim sCName(rsTarget.Rows.Count)
            ReDim sTargetPer(rsTarget.Rows.Count)
            ReDim sTargetAcheived(rsTarget.Rows.Count)
            ReDim sAcheivednet(rsTarget.Rows.Count)
            ReDim sTarget105(rsTarget.Rows.Count)
            ReDim sTargetBalance(rsTarget.Rows.Count)
            ReDim sTargetBalanceNet(rsTarget.Rows.Count)

            Dim sRowCount As Integer = 0
            Dim sDataFound As Boolean = False
            For i = 0 To rsTarget.Rows.Count - 1
                If sDataFound = False Then sDataFound = True

                If sTargetGroup = "" Then
                    sTargetGroup = "'" & rsTarget.Rows(i)("groupname") & "'"
                Else
                    sTargetGroup = sTargetGroup & "," & "'" & rsTarget.Rows(i)("groupname") & "'"
                End If
                sCName(sRowCount) = rsTarget.Rows(i)("groupname")
                sTargetPer(sRowCount) = Format(Val(rsTarget.Rows(i)("targetedamt")), "########0.00")
                ' sTarget105 is the target plus five percent: a target of 2000 gives 2100.00.
                ' sTargetGroup gathers the quoted group names for the IN filter of the achievement
                ' query.
                sTarget105(sRowCount) = Format(rsTarget.Rows(i)("targetedamt") + ((rsTarget.Rows(i)("targetedamt") * 5) / 100), "########0.00")
                sRowCount = sRowCount + 1
            Next

            If sDataFound Then
                Dim sText100 As String
                ' Achievement sums the party's sale lines in the same month and year for the
                ' target groups. It is computed twice: as amount less discount, and as amount plus
                ' tax less discount.
                sText100 = "select product.groupname, sum(saledetail.amount-saledetail.discount) as AcheivedAmount_Less_Discount, " &
                    " sum((saledetail.amount+saledetail.tax)-saledetail.discount) as AcheivedAmount_Plus_Tax_Less_Discount " &
                    " from (sale inner join saledetail on sale.invno=saledetail.invno) left join product on saledetail.pno1=product.pno1 where sale.pcode=" & Str(AccVal) & " and month(sale.invdate)=" & Month(taxdate) & " and year(sale.invdate)=" & Year(taxdate) & " and product.groupname in (" & sTargetGroup & ") group by product.groupname "

                rsTarget = New DataTable
                rsTarget = pmsFillDataTable(sText100, ADOStrcnn)

                ' For each achieved group, the inner loop scans the slots in order. On a name
                ' match it adds the achieved amounts and stops. Every slot passed over is
                ' rewritten as a number, which turns an empty slot into 0.
                For i = 0 To rsTarget.Rows.Count - 1
                    For j As Integer = 0 To UBound(sCName) - 1
                        If sCName(j) = rsTarget.Rows(i)("groupname") Then
                            sTargetAcheived(j) = Format(Val(sTargetAcheived(j)) + rsTarget.Rows(i)("AcheivedAmount_Less_Discount").ToString(), "########0.00")
                            sAcheivednet(j) = Format(Val(sAcheivednet(j)) + rsTarget.Rows(i)("AcheivedAmount_Plus_Tax_Less_Discount").ToString(), "########0.00")
                            Exit For
                        Else
                            sTargetAcheived(j) = Val(sTargetAcheived(j)) + 0
                            sAcheivednet(j) = Val(sAcheivednet(j)) + 0
                        End If
                    Next
                Next

                ' Balance is the target minus achievement when achievement is positive, otherwise
                ' the whole target. Example: target 2000 with 1500.5 achieved gives 499.50, and
                ' nothing achieved gives 2000.00. The net balance does the same with the
                ' tax-inclusive achievement.
                For i = 0 To UBound(sCName) - 1
                    If Val(sTargetAcheived(i)) > 0 Then
                        sTargetBalance(i) = Format(Val(sTargetPer(i)) - Val(sTargetAcheived(i)), "########0.00")
                    Else
                        sTargetBalance(i) = Format(Val(sTargetPer(i)), "########0.00")
                    End If

                    If Val(sAcheivednet(i)) > 0 Then
                        sTargetBalanceNet(i) = Format(Val(sTargetPer(i)) - Val(sAcheivednet(i)), "########0.00")
                    Else
                        sTargetBalanceNet(i) = Format(Val(sTargetPer(i)), "########0.00")
                    End If

                Next

                ' The seven arrays become semicolon-separated strings aligned by position. This
                ' loop runs through UBound, so it also visits the extra empty slot from ReDim.
                ' Example: groups G1 and G2 give targetGroupName "G1;G2;", with an empty last
                ' entry.
                For i = LBound(sCName) To UBound(sCName)
                    If sTargetString = "" Then
                        sTargetString = sCName(i)
                    Else
                        sTargetString = sTargetString & ";" & sCName(i)
                    End If
                    If sTarget105Str = "" Then
                        sTarget105Str = sTarget105(i)
                    Else
                        sTarget105Str = sTarget105Str & ";" & sTarget105(i)
                    End If
                    If sTarget100Str = "" Then
                        sTarget100Str = sTargetPer(i)
                    Else
                        sTarget100Str = sTarget100Str & ";" & sTargetPer(i)
                    End If

                    If sTargetAcheivedStr = "" Then
                        sTargetAcheivedStr = sTargetAcheived(i)
                    Else
                        sTargetAcheivedStr = sTargetAcheivedStr & ";" & sTargetAcheived(i)
                    End If

                    If sTargetAcheivedNet = "" Then
                        sTargetAcheivedNet = sAcheivednet(i)
                    Else
                        sTargetAcheivedNet = sTargetAcheivedNet & ";" & sAcheivednet(i)
                    End If


                    If sTargetBalanceStr = "" Then
                        sTargetBalanceStr = sTargetBalance(i)
                    Else
                        sTargetBalanceStr = sTargetBalanceStr & ";" & sTargetBalance(i)
                    End If
                    If sTargetBalanceNetStr = "" Then
                        sTargetBalanceNetStr = sTargetBalanceNet(i)
                    Else
                        sTargetBalanceNetStr = sTargetBalanceNetStr & ";" & sTargetBalanceNet(i)
                    End If

                Next
                ' The strings are spliced in as quoted literal columns, like sComGrpTax. When no
                ' target rows exist, empty literals keep the target columns present.
                sTargetSql = "'" & sTargetString & "' as targetGroupName,'" & sTarget105Str & "' as target105, '" & sTarget100Str & "' as target100, '" & sTargetAcheivedStr & "' as targetAcheived ,'" & sTargetAcheivedNet & "' AS targetAcheivedNet, '" & sTargetBalanceStr & "' as targetBalance , '" & sTargetBalanceNetStr & "' as targetBalanceOnNet"
            Else
                sTargetSql = "'' as targetGroupName,'' as target105, '' as target100, '' as targetAcheived ,'' AS targetAcheivedNet, '' as targetBalance , '' as targetBalanceOnNet"
            End If
        Else
            sTargetSql = "'' as targetGroupName,'' as target105, '' as target100, '' as targetAcheived ,'' as targetBalance,'' as targetBalanceOnNet "
        End If

        ' The target columns are appended after the company and group columns in the same literal
        ' column list.
        If sComGrpTax <> "" Then
            sComGrpTax = sComGrpTax & "," & sTargetSql
        Else
            sComGrpTax = sTargetSql
        End If

        Dim dtOtherInfo As DataTable
        dtOtherInfo = New DataTable
        ' SHOWSALEOTHERINFO equal to 1 decides whether the main query joins SaleOtherInfo for
        ' txtField1 to txtField6. This applies only outside batch mode; in batch mode the main
        ' query returns just the sale rows.
        sTargetQry = "select * from parameter2 where ucase(FieldName1)='SHOWSALEOTHERINFO' and FieldValue1=1"
        dtOtherInfo = pmsFillDataTable(sTargetQry, ADOStrcnn)


        OtCount = 0
        OtCount = dtOtherInfo.Rows.Count
        Dim OtherInfoQry As String

        If bln_BatchSize = False Then
            If OtCount > 0 Then
                Dim dtOtherInfoData As DataTable
                dtOtherInfoData = New DataTable
                sTargetQry = "select invno from SaleOtherInfo where invno IN( " & P_Invno & ")"
                dtOtherInfoData = pmsFillDataTable(sTargetQry, ADOStrcnn)
                RcCount = 0
                RcCount = dtOtherInfoData.Rows.Count

                Dim dtSaleQryCond As String = ""
                ' When SaleOtherInfo has rows for these invoices, the result is also limited to
                ' SaleOtherInfo.invtype SALE. Without such rows the condition is left out, so the
                ' invoices still come back with empty txtField columns.
                If RcCount > 0 Then
                    dtSaleQryCond = " and UCASE(SaleOtherInfo.invtype)='SALE' "
                End If

                ' The main query returns the master rows of type P_Invtype for these invoices. It
                ' adds the party's district, area and state and the msr, asm, rsm, dsm chain, plus
                ' the salesman name. It also carries temp3's tax, adjustment and collection fields
                ' and the literal breakdown columns. Each join must stay nested in its own
                ' parentheses, as Access SQL requires.
                OtherInfoQry = "SELECT " & P_MTable & ".*, " &
                 " TEMP3.Accname As Accname ,temp3.AccOnAmt As AccOnAmt, temp3.AccTax As AccTax," &
                 "temp3.TotalOnTaxAmt As TotalOnTaxAmt,temp3.TotalTaxAmt As TotalTaxAmt," &
                 " district.districtname As districtname, area.areaname As areaname, state.statename As statename, msr.msrname As msrname, asm.asmname As asmname, rsm.rsmname As rsmname, dsm.dsmname As dsmname," &
                 "temp3.AdjBillno As AdjBillno, temp3.AdjBillDate As AdjBillDate,temp3.AdjBillGross As AdjBillGross,temp3.AdjAmt As AdjAmt, temp3.AdjBalance As AdjBalance ," &
                 " Party_S.Pname as SalesMan, " &
                 "temp3.ExtraAdjAccount As ExtraAdjAccount, temp3.ExtraAdjOnAmount As ExtraAdjOnAmount,temp3.ExtraAdjOnAmountPer As ExtraAdjOnAmountPer, temp3.ExtraAdjAmount As ExtraAdjAmount, temp3.ExtraAdjRemarks As ExtraAdjRemarks, " &
                 sComGrpTax & " ," &
                 "temp3.batch As TEMPBATCH,temp3.pname As TEMPPNAME,temp3.rate As TEMPRATE,temp3.QTY As TEMPQTY,temp3.amount As TEMPAMOUNT,temp3.caseqty As CASEQTY, " &
                 " TEMP3.string1 As ReceiveDetal,TEMP3.string2 As RefundDetal,TEMP3.string3 As P_Mode,TEMP3.double1 As ReceiveAmt,double2 As RefundAmt  , SaleOtherInfo.txtField1, SaleOtherInfo.txtField2,SaleOtherInfo.txtField3,SaleOtherInfo.txtField4,SaleOtherInfo.txtField5,SaleOtherInfo.txtField6  " &
                 "FROM (((((((" & P_MTable & " LEFT JOIN party ON " & P_MTable & ".pcode = party.pcode) LEFT JOIN (msr LEFT JOIN (asm LEFT JOIN (rsm LEFT JOIN dsm ON rsm.dsmno = dsm.dsmno) ON asm.rsmno = rsm.rsmno) ON msr.asmno = asm.asmno) ON party.msrno = msr.msrno)" &
                 " LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN area ON district.areano = area.areano) LEFT JOIN state ON area.stateno = state.stateno)" &
                 " Left Join Party as Party_S on " & P_MTable & ".SalesPersonno = Party_S.Pcode) LEFT JOIN TEMP3 ON TEMP3.InvNo=SALE.InvNo ) LEFT JOIN SaleOtherInfo ON sale.invno=SaleOtherInfo.invno" &
                 " Where " & P_MTable & ".invno IN( " & P_Invno & ") And " & P_MTable & ".Type = '" & EscapeSqlLiteral(P_Invtype) & "' " & dtSaleQryCond
            Else
                OtherInfoQry = "SELECT " & P_MTable & ".*,TEMP3.Accname As Accname ,temp3.AccOnAmt As AccOnAmt, temp3.AccTax As AccTax," &
                "temp3.TotalOnTaxAmt As TotalOnTaxAmt,temp3.TotalTaxAmt As TotalTaxAmt," &
                " district.districtname As districtname, area.areaname As areaname, state.statename As statename, msr.msrname As msrname, asm.asmname As asmname, rsm.rsmname As rsmname, dsm.dsmname As dsmname," &
                "temp3.AdjBillno As AdjBillno, temp3.AdjBillDate As AdjBillDate,temp3.AdjBillGross As AdjBillGross,temp3.AdjAmt As AdjAmt, temp3.AdjBalance As AdjBalance ," &
                " Party_S.Pname as SalesMan, " &
                "temp3.ExtraAdjAccount As ExtraAdjAccount, temp3.ExtraAdjOnAmount As ExtraAdjOnAmount,temp3.ExtraAdjOnAmountPer As ExtraAdjOnAmountPer, temp3.ExtraAdjAmount As ExtraAdjAmount, temp3.ExtraAdjRemarks As ExtraAdjRemarks, " &
                sComGrpTax & " ," &
                "temp3.batch As TEMPBATCH,temp3.pname As TEMPPNAME,temp3.rate As TEMPRATE,temp3.QTY As TEMPQTY,temp3.amount As TEMPAMOUNT,temp3.caseqty As CASEQTY," &
                " TEMP3.string1 As ReceiveDetal,TEMP3.string2 As RefundDetal,TEMP3.string3 As P_Mode,TEMP3.double1 As ReceiveAmt,double2 As RefundAmt  " &
                "FROM ((((((" & P_MTable & " LEFT JOIN party ON " & P_MTable & ".pcode = party.pcode) LEFT JOIN (msr LEFT JOIN (asm LEFT JOIN (rsm LEFT JOIN dsm ON rsm.dsmno = dsm.dsmno) ON asm.rsmno = rsm.rsmno) ON msr.asmno = asm.asmno) ON party.msrno = msr.msrno)" &
                " LEFT JOIN district ON party.partydistrict = district.districtno) LEFT JOIN area ON district.areano = area.areano) LEFT JOIN state ON area.stateno = state.stateno)" &
                " Left Join Party as Party_S on " & P_MTable & ".SalesPersonno = Party_S.Pcode) LEFT JOIN TEMP3 ON TEMP3.InvNo=SALE.InvNo" &
                " Where " & P_MTable & ".invno IN( " & P_Invno & ") And " & P_MTable & ".Type = '" & EscapeSqlLiteral(P_Invtype) & "'"

            End If
        Else
            OtherInfoQry = "SELECT * from sale WHERE invno IN( " & P_Invno & ")"
        End If


        ' RG_PrepareTaxCalProductWise_NET gets the quoted invoice list before the detail query is
        ' built. Every detail query variant below left-joins temp4 by invoice, product, batch and
        ' RecPos.
        RG_PrepareTaxCalProductWise_NET(P_Invno, 0, 0, "")
        Dim dtMfgByQuery As String
        Dim sMFGCond As String

        dtMFG = New DataTable
        Sql_stmt = "select FieldName1 from parameter2 where FieldName1='mfg' and FieldValue1=-1 and (FiledUsedName='Purchase' or  FiledUsedName='Transferin') "
        dtMFG = pmsFillDataTable(Sql_stmt, ADOStrcnn)
        ' When mfg is -1 for Purchase or Transferin, the detail query text comes from
        ' RG_ReturnMfgByQuery. Otherwise it is built below.
        If dtMFG.Rows.Count > 0 Then
            dtMfgByQuery = RG_ReturnMfgByQuery(P_Invno, ADOStrcnn)
        Else
            ' sMFGCond pivots saleDetailVariety. The fifteen numbered columns [1] to [15] of a row
            ' go into UV1..UV15 when QFR is Q or Null, FUV1..FUV15 when F, and RUV1..RUV15 when R,
            ' with zeros in the other two groups. They are then summed per invoice, product, batch
            ' and productPos. Example: an F row with [1]=4 adds 4 to FUV1 only.
            sMFGCond = "SELECT   invno, pno1, batchno, productPos, SUM(A) AS UV1, SUM(A1) AS UV2, SUM(A2) AS UV3, SUM(A3) AS UV4, SUM(A4) AS UV5, SUM(A5) AS UV6, " &
                    "SUM(A6) AS UV7, SUM(A7)AS UV8, SUM(A8) AS UV9, SUM(A9) AS UV10, SUM(A10) AS UV11, SUM(A11) AS UV12, SUM(A12) AS UV13, SUM(A13) AS UV14, SUM(A14) AS UV15, " &
                    "SUM(B) AS FUV1,SUM(B1) AS FUV2, SUM(B2) AS FUV3, SUM(B3) AS FUV4, SUM(B4) AS FUV5, SUM(B5) AS FUV6, SUM(B6) AS FUV7, SUM(B7) AS FUV8, SUM(B8) AS FUV9, " &
                    "SUM(B9)AS FUV10, SUM(B10) AS FUV11, SUM(B11) AS FUV12, SUM(B12) AS FUV13, SUM(B13) AS FUV14, SUM(B14) AS FUV15, " &
                    "SUM(C) AS RUV1, SUM(C1) AS RUV2, SUM(C2)AS RUV3, SUM(C3) AS RUV4, SUM(C4) AS RUV5, SUM(C5) AS RUV6, SUM(C6) AS RUV7, SUM(C7) AS RUV8, SUM(C8) AS RUV9, SUM(C9) AS RUV10, SUM(C10)" &
                    "AS RUV11, SUM(C11) AS RUV12, SUM(C12) AS RUV13, SUM(C13) AS RUV14, SUM(C14) AS RUV15 FROM (SELECT  invno, pno1, batchno, productPos, [1] AS A, [2] AS A1, [3] AS A2, [4] AS A3, [5] AS " &
                    "A4, [6] AS A5, [7] AS A6, [8] AS A7, [9] AS A8, [10] AS A9, [11] AS A10,[12] AS A11, [13] AS A12, [14] AS A13, [15] AS A14, 0 AS B, 0 AS B1, 0 AS B2, 0 AS B3, 0 AS B4, 0 AS B5, 0 AS B6, 0 AS " &
                    "B7, 0 AS B8, 0 AS B9, 0 AS B10,0 AS B11, 0 AS B12, 0 AS B13, 0 AS B14, 0 AS C, 0 AS C1, 0 AS C2, 0 AS C3, 0 AS C4, 0 AS C5, 0 AS C6, 0 AS C7, 0 AS C8, 0 AS C9, 0 AS C10, 0 AS C11, 0 AS " &
                    "C12, 0 AS C13, 0 AS C14 From saleDetailVariety WHERE IIF(saleDetailVariety.QFR IS NULL Or '','Q',saleDetailVariety.QFR) = ('Q') AND (invno IN (" & P_Invno & "))" &
                    "Union All " &
                    "SELECT invno, pno1, batchno, productPos, 0 AS A, 0 AS A1, 0 AS A2, 0 AS A3, 0 AS A4, 0 AS A5, 0 AS A6, 0 AS A7, 0 AS A8, 0 AS A9, 0 AS A10, 0 AS A11, 0 AS A12,0 AS A13, 0 AS A14, " &
                    "[1] AS B, [2] AS B1, [3] AS B2, [4] AS B3, [5] AS B4, [6] AS B5, [7] AS B6, [8] AS B7, [9] AS B8, [10] AS B9, [11] AS B10, [12] AS B11, [13] AS B12, [14] AS B13, [15] AS B14, " &
                    "0 AS C, 0 AS C1, 0 AS C2, 0 AS C3, 0 AS C4, 0 AS C5, 0 AS C6, 0 AS C7, 0 AS C8, 0 AS C9, 0 AS C10, 0 AS C11,0 AS C12, 0 AS C13, 0 AS C14 FROM saleDetailVariety saleDetailVariety_2 WHERE " &
                    "(QFR = 'F') AND (invno IN (" & P_Invno & ")) " &
                    "Union All " &
                    "SELECT invno, pno1, batchno, productPos," &
                    "0 AS A, 0 AS A1, 0 AS A2, 0 AS A3, 0 AS A4, 0 AS A5, 0 AS A6, 0 AS A7, 0 AS A8, 0 AS A9, 0 AS A10, 0 AS A11, 0 AS A12,0 AS A13, 0 AS A14, " &
                    "0 AS B, 0 AS B1, 0 AS B2, 0 AS B3, 0 AS B4, 0 AS B5, 0 AS B6, 0 AS B7, 0 AS B8, " &
                    "0 AS B9, 0 AS B10, 0 AS B11, 0 AS B12, 0 AS B13,0 AS B14, [1] AS C, [2] AS C1, [3] AS C2, [4] AS C3, [5] AS C4, [6] AS C5, [7] AS C6, " &
                    "[8] AS C7, [9] AS C8, [10] AS C9, [11] AS C10, [12] AS C11, [13] AS C12,[14] AS C13, [15] AS C14 FROM   saleDetailVariety saleDetailVariety_1" &
                    " WHERE (QFR = 'R') AND (invno IN (" & P_Invno & "))) derivedtbl_1 GROUP BY invno, pno1, batchno, productPos"

            ' The four detail variants differ in two ways. P_ProdOrder 1 joins product and sorts
            ' by product.pname, and any other value sorts by recpos. salespersonshow 2 joins party
            ' as SalesPersonparty for salesPersonname, otherwise that column is an empty literal.
            ' All four join the pivot AA, the tax plan with its two account names, the pack date
            ' and temp4.
            If P_ProdOrder <> 1 Then

                If salespersonshow = 2 Then


                    ' The number of opening parentheses after FROM matches the number of nested
                    ' joins. Adding or removing a join means changing the parentheses too; this
                    ' variant opens seven.
                    dtMfgByQuery = "SELECT " & P_Dtable & ".*, taxplan.percent AS Taxpercent, taxplan.printname AS TaxPrintname, " &
                   " party.pname AS Taxaccountname, party_1.pname AS Postingaccountname,pack.invdate as Challandate , " &
                   " iif(saledetail.proddetail1 is null,saledetail.proddetail,strconv(saledetail.proddetail1,128)) as HindiProdDetail, " &
                   " temp4.string1, temp4.string2, temp4.string3, temp4.double1,temp4.string5,temp4.string6,SalesPersonparty.pname as salesPersonname, " &
                   " AA.UV1 As UV1, AA.UV2 As UV2, AA.UV3 As UV3,AA.UV4 As UV4,AA.UV5 As UV5,AA.UV6 As UV6,AA.UV7 As UV7,AA.UV8 As UV8,AA.UV9 As UV9,AA.UV10 As UV10, " &
                   " AA.UV11 As UV11,AA.UV12 As UV12,AA.UV13 As UV13,AA.UV14 As UV14,AA.UV15 As UV15,AA.FUV1 As FUV1,AA.FUV2 As FUV2,AA.FUV3 As FUV3,AA.FUV4 As FUV4,AA.FUV5 As FUV5, " &
                   " AA.FUV6 As FUV6,AA.FUV7 As FUV7,AA.FUV8 As FUV8,AA.FUV9 As FUV9,AA.FUV10 As FUV10,AA.FUV11 As FUV11,AA.FUV12 As FUV12,AA.FUV13 As FUV13,AA.FUV14 As FUV14,AA.FUV15 As FUV15, " &
                   " AA.RUV1 As RUV1,AA.RUV2 As RUV2,AA.RUV3 As RUV3,AA.RUV4 As RUV4,AA.RUV5 As RUV5,AA.RUV6 As RUV6,AA.RUV7 As RUV7,AA.RUV8 As RUV8,AA.RUV9 As RUV9,AA.RUV10 As RUV10," &
                   " AA.RUV11 As RUV11,AA.RUV12 As RUV12,AA.RUV13 As RUV13,AA.RUV14 As RUV14,AA.RUV15 As RUV15 FROM (((((((" & P_Dtable &
                      " LEFT JOIN (" & sMFGCond & ") AS AA ON (SALEDETAIL.productPos=AA.productPos) " &
                      " AND (SALEDETAIL.batchno=AA.batchno) AND (SALEDETAIL.pno1=AA.pno1) AND (SALEDETAIL.INVNO=AA.INVNO))" &
                      " LEFT JOIN taxplan ON " & P_Dtable & ".taxper = taxplan.taxname)  LEFT JOIN party ON taxplan.account = party.pcode)" &
                      " LEFT JOIN party AS party_1 ON taxplan.taxplanaccount = party_1.pcode)  left join pack on saledetail.packno=pack.invno ) " &
                      " LEFT JOIN party AS SalesPersonparty ON " & P_Dtable & ".SalesPersonNo = SalesPersonparty.pcode) " &
                      " LEFT JOIN temp4 ON (saledetail.invno = temp4.InvNo) AND (saledetail.pno1 = temp4.double2) AND (saledetail.batchno = temp4.string4) " &
                      " and (saledetail.RecPos = temp4.double3)) " &
                      " Where " & P_Dtable & ".invno IN (" & P_Invno & ") " &
                      " And IIF(taxplan.orderby<>NULL,taxplan.orderby,1) = (1) order by recpos"
                Else
                    dtMfgByQuery = "SELECT " & P_Dtable & ".*, taxplan.percent AS Taxpercent, taxplan.printname AS TaxPrintname, " &
                     " party.pname AS Taxaccountname, party_1.pname AS Postingaccountname,pack.invdate as Challandate , " &
                     " iif(saledetail.proddetail1 is null,saledetail.proddetail,strconv(saledetail.proddetail1,128)) as HindiProdDetail, " &
                     " temp4.string1, temp4.string2, temp4.string3, temp4.double1,temp4.string5,temp4.string6,'' as salesPersonname, " &
                     " AA.UV1 As UV1, AA.UV2 As UV2, AA.UV3 As UV3,AA.UV4 As UV4,AA.UV5 As UV5,AA.UV6 As UV6,AA.UV7 As UV7,AA.UV8 As UV8,AA.UV9 As UV9,AA.UV10 As UV10, " &
                     " AA.UV11 As UV11,AA.UV12 As UV12,AA.UV13 As UV13,AA.UV14 As UV14,AA.UV15 As UV15,AA.FUV1 As FUV1,AA.FUV2 As FUV2,AA.FUV3 As FUV3,AA.FUV4 As FUV4,AA.FUV5 As FUV5, " &
                     " AA.FUV6 As FUV6,AA.FUV7 As FUV7,AA.FUV8 As FUV8,AA.FUV9 As FUV9,AA.FUV10 As FUV10,AA.FUV11 As FUV11,AA.FUV12 As FUV12,AA.FUV13 As FUV13,AA.FUV14 As FUV14,AA.FUV15 As FUV15, " &
                     " AA.RUV1 As RUV1,AA.RUV2 As RUV2,AA.RUV3 As RUV3,AA.RUV4 As RUV4,AA.RUV5 As RUV5,AA.RUV6 As RUV6,AA.RUV7 As RUV7,AA.RUV8 As RUV8,AA.RUV9 As RUV9,AA.RUV10 As RUV10," &
                     " AA.RUV11 As RUV11,AA.RUV12 As RUV12,AA.RUV13 As RUV13,AA.RUV14 As RUV14,AA.RUV15 As RUV15  FROM ((((((" & P_Dtable &
                      " LEFT JOIN (" & sMFGCond & ") AS AA ON (SALEDETAIL.productPos=AA.productPos) " &
                      " AND (SALEDETAIL.batchno=AA.batchno) AND (SALEDETAIL.pno1=AA.pno1) AND (SALEDETAIL.INVNO=AA.INVNO))" &
                      " LEFT JOIN taxplan ON " & P_Dtable & ".taxper = taxplan.taxname)  LEFT JOIN party ON taxplan.account = party.pcode)" &
                      " LEFT JOIN party AS party_1 ON taxplan.taxplanaccount = party_1.pcode)  left join pack on saledetail.packno=pack.invno ) " &
                      " LEFT JOIN temp4 ON (saledetail.invno = temp4.InvNo) AND (saledetail.pno1 = temp4.double2) AND " &
                      " (saledetail.batchno = temp4.string4) and (saledetail.RecPos = temp4.double3)) " &
                      " Where " & P_Dtable & ".invno IN (" & P_Invno & ")" &
                      " And IIF(taxplan.orderby<>NULL,taxplan.orderby,1) = (1) order by recpos"

                End If
            Else

                If P_ProdOrder = 1 Then
                    If salespersonshow = 2 Then
                        dtMfgByQuery = "SELECT " & P_Dtable & ".*, " &
                                        "taxplan.percent AS Taxpercent, taxplan.printname AS TaxPrintname, party.pname AS Taxaccountname, party_1.pname AS Postingaccountname,pack.invdate as Challandate, " &
                                        " iif(saledetail.proddetail1 is null,saledetail.proddetail,strconv(saledetail.proddetail1,128)) as HindiProdDetail, " &
                                        " temp4.string1, temp4.string2, temp4.string3, temp4.double1,temp4.string5,temp4.string6,SalesPersonparty.pname as salesPersonname, " &
                                        " AA.UV1 As UV1, AA.UV2 As UV2, AA.UV3 As UV3,AA.UV4 As UV4,AA.UV5 As UV5,AA.UV6 As UV6,AA.UV7 As UV7,AA.UV8 As UV8,AA.UV9 As UV9,AA.UV10 As UV10, " &
                                        " AA.UV11 As UV11,AA.UV12 As UV12,AA.UV13 As UV13,AA.UV14 As UV14,AA.UV15 As UV15,AA.FUV1 As FUV1,AA.FUV2 As FUV2,AA.FUV3 As FUV3,AA.FUV4 As FUV4,AA.FUV5 As FUV5, " &
                                        " AA.FUV6 As FUV6,AA.FUV7 As FUV7,AA.FUV8 As FUV8,AA.FUV9 As FUV9,AA.FUV10 As FUV10,AA.FUV11 As FUV11,AA.FUV12 As FUV12,AA.FUV13 As FUV13,AA.FUV14 As FUV14,AA.FUV15 As FUV15, " &
                                        " AA.RUV1 As RUV1,AA.RUV2 As RUV2,AA.RUV3 As RUV3,AA.RUV4 As RUV4,AA.RUV5 As RUV5,AA.RUV6 As RUV6,AA.RUV7 As RUV7,AA.RUV8 As RUV8,AA.RUV9 As RUV9,AA.RUV10 As RUV10," &
                                        " AA.RUV11 As RUV11,AA.RUV12 As RUV12,AA.RUV13 As RUV13,AA.RUV14 As RUV14,AA.RUV15 As RUV15 " &
                                        " FROM ((((((((" & P_Dtable & " LEFT JOIN (" & sMFGCond & ") AS AA ON (SALEDETAIL.productPos=AA.productPos) " &
                                        " AND (SALEDETAIL.batchno=AA.batchno) AND (SALEDETAIL.pno1=AA.pno1) AND (SALEDETAIL.INVNO=AA.INVNO))" &
                                        " LEFT JOIN taxplan ON " & P_Dtable & ".taxper = taxplan.taxname)  LEFT JOIN party ON taxplan.account = party.pcode)" &
                                        " LEFT JOIN party AS party_1 ON taxplan.taxplanaccount = party_1.pcode)  left join product on saledetail.pno1=product.pno1) left join pack on saledetail.packno=pack.invno) " &
                                        " LEFT JOIN party AS SalesPersonparty ON " & P_Dtable & ".SalesPersonNo = SalesPersonparty.pcode) " &
                                        " LEFT JOIN temp4 ON (saledetail.invno = temp4.InvNo) AND (saledetail.pno1 = temp4.double2) AND " &
                                        " (saledetail.batchno = temp4.string4) and (saledetail.RecPos = temp4.double3)) " &
                                        " Where " & P_Dtable & ".invno IN (" & P_Invno & ")" &
                                        " And IIF(taxplan.orderby<>NULL,taxplan.orderby,1) = (1) " &
                                        " order by product.pname"
                    Else
                        dtMfgByQuery = "SELECT " & P_Dtable & ".*, taxplan.percent AS Taxpercent, taxplan.printname AS TaxPrintname, " &
                                       " party.pname AS Taxaccountname, party_1.pname AS Postingaccountname,pack.invdate as Challandate, " &
                                       " iif(saledetail.proddetail1 is null,saledetail.proddetail,strconv(saledetail.proddetail1,128)) as HindiProdDetail, " &
                                       " temp4.string1, temp4.string2, temp4.string3, temp4.double1,temp4.string5,temp4.string6,'' as salesPersonname, " &
                                       " AA.UV1 As UV1, AA.UV2 As UV2, AA.UV3 As UV3,AA.UV4 As UV4,AA.UV5 As UV5,AA.UV6 As UV6,AA.UV7 As UV7,AA.UV8 As UV8,AA.UV9 As UV9,AA.UV10 As UV10, " &
                                       " AA.UV11 As UV11,AA.UV12 As UV12,AA.UV13 As UV13,AA.UV14 As UV14,AA.UV15 As UV15,AA.FUV1 As FUV1,AA.FUV2 As FUV2,AA.FUV3 As FUV3,AA.FUV4 As FUV4,AA.FUV5 As FUV5, " &
                                       " AA.FUV6 As FUV6,AA.FUV7 As FUV7,AA.FUV8 As FUV8,AA.FUV9 As FUV9,AA.FUV10 As FUV10,AA.FUV11 As FUV11,AA.FUV12 As FUV12,AA.FUV13 As FUV13,AA.FUV14 As FUV14,AA.FUV15 As FUV15, " &
                                       " AA.RUV1 As RUV1,AA.RUV2 As RUV2,AA.RUV3 As RUV3,AA.RUV4 As RUV4,AA.RUV5 As RUV5,AA.RUV6 As RUV6,AA.RUV7 As RUV7,AA.RUV8 As RUV8,AA.RUV9 As RUV9,AA.RUV10 As RUV10," &
                                       " AA.RUV11 As RUV11,AA.RUV12 As RUV12,AA.RUV13 As RUV13,AA.RUV14 As RUV14,AA.RUV15 As RUV15 " &
                                       " FROM (((((((" & P_Dtable & " LEFT JOIN (" & sMFGCond & ") AS AA ON (SALEDETAIL.productPos=AA.productPos) " &
                                       " AND (SALEDETAIL.batchno=AA.batchno) AND (SALEDETAIL.pno1=AA.pno1) AND (SALEDETAIL.INVNO=AA.INVNO))" &
                                       " LEFT JOIN taxplan ON " & P_Dtable & ".taxper = taxplan.taxname)  LEFT JOIN party ON taxplan.account = party.pcode) " &
                                       " LEFT JOIN party AS party_1 ON taxplan.taxplanaccount = party_1.pcode)  left join product on saledetail.pno1=product.pno1) left join pack on saledetail.packno=pack.invno) " &
                                       " LEFT JOIN temp4 ON (saledetail.invno = temp4.InvNo) AND (saledetail.pno1 = temp4.double2) AND " &
                                       " (saledetail.batchno = temp4.string4) and (saledetail.RecPos = temp4.double3)) " &
                                       " Where " & P_Dtable & ".invno IN (" & P_Invno & ")" &
                                       " And IIF(taxplan.orderby<>NULL,taxplan.orderby,1) = (1) " &
                                       " order by product.pname"

                    End If
                End If

            End If
        End If

        Dim in_Query, is_Query, it_Query, md_Query, mm_Query, on_Query, or_Query, Type_Query As String
        If bln_BatchSize = False Then
            ' Outside batch mode the party query inner-joins temp3 on pcode, so only parties of
            ' the printed invoices appear. Each carries its party detail, sale type and the
            ' CurrentBalance string from temp3. In batch mode every party is returned.
            in_Query = "SELECT distinct Party.*, partydetail.bankadd1, partydetail.bankadd2, partydetail.bankcity, partydetail.bankpincode, partydetail.cadd1, partydetail.cadd2, partydetail.cpincode, partydetail.partyrange, partydetail.ECC AS ECCNO, " & _
                                 "partydetail.Division, partydetail.Commissionerate, partydetail.cashdiscount, partydetail.tinno1, partydetail.destination, partydetail.DOB, partydetail.ImpDate, " & _
                                 "saletype.Saletype,temp3.curbal as CurrentBalance " & _
                                 "FROM ((Party LEFT JOIN partydetail ON Party.pcode = partydetail.pcode) LEFT JOIN saletype ON partydetail.saletype = saletype.Sno) INNER JOIN TEMP3 ON Party.pcode = TEMP3.pcode"
        Else
            in_Query = "SELECT * FROM party"
        End If
        is_Query = "Select product.*,pd.GenericName, pd.MfgLicNo, pd.Validupto, pd.ShelfLife, pd.StoreCond,pd.DWarning, pd.Line1, pd.Line2, pd.Line3, pd.Line4, pd.Line5, pd.Line6, pd.Line7, pd.Line8, pd.Line9, pd.Line10   From Product left join productdetail pd on product.pno1=pd.pno1"

        it_Query = "Select * From Stock "
        md_Query = "Select * From Company"
        ' mm_Query selects the Pcopymaster rows whose numeric Pcopyno is in pr_head, one per
        ' requested copy: '1','2','3' for NoofCopies 3.
        mm_Query = "Select * From Pcopymaster Where Val(Pcopyno) In (" & pr_head & ")"
        on_Query = "Select * From Sizedata Where recordof = '" & DBSName & "'"
        or_Query = "Select * From Unit"



        ' The return-detail table is chosen from P_MTable, trimmed and upper-cased. For any other
        ' value DBwtName stays unset and concatenates into the return queries as an empty string.
        If LTrim(RTrim(UCase(P_MTable))) = "SALE" Then DBwtName = "Salesreturndetail"
        If LTrim(RTrim(UCase(P_MTable))) = "PACK" Then DBwtName = "Packreturndetail"
        If LTrim(RTrim(UCase(P_MTable))) = "TRANSFEROUT" Then DBwtName = "Toutreturndetail"
        If LTrim(RTrim(UCase(P_MTable))) = "TRANSFERIN" Then DBwtName = "Tinreturndetail"
        If LTrim(RTrim(UCase(P_MTable))) = "PURCHASE" Then DBwtName = "Purreturndetail"

        ' This is the same pivot as before but over InDetailVariety, with ENTTYPE carried through
        ' and added to the grouping. It feeds the return-detail query.
        sMFGCond = "SELECT   invno, pno1, batchno, productPos,ENTTYPE, SUM(A) AS UV1, SUM(A1) AS UV2, SUM(A2) AS UV3, SUM(A3) AS UV4, SUM(A4) AS UV5, SUM(A5) AS UV6, " &
                    "SUM(A6) AS UV7, SUM(A7)AS UV8, SUM(A8) AS UV9, SUM(A9) AS UV10, SUM(A10) AS UV11, SUM(A11) AS UV12, SUM(A12) AS UV13, SUM(A13) AS UV14, SUM(A14) AS UV15, " &
                    "SUM(B) AS FUV1,SUM(B1) AS FUV2, SUM(B2) AS FUV3, SUM(B3) AS FUV4, SUM(B4) AS FUV5, SUM(B5) AS FUV6, SUM(B6) AS FUV7, SUM(B7) AS FUV8, SUM(B8) AS FUV9, " &
                    "SUM(B9)AS FUV10, SUM(B10) AS FUV11, SUM(B11) AS FUV12, SUM(B12) AS FUV13, SUM(B13) AS FUV14, SUM(B14) AS FUV15, " &
                    "SUM(C) AS RUV1, SUM(C1) AS RUV2, SUM(C2)AS RUV3, SUM(C3) AS RUV4, SUM(C4) AS RUV5, SUM(C5) AS RUV6, SUM(C6) AS RUV7, SUM(C7) AS RUV8, SUM(C8) AS RUV9, SUM(C9) AS RUV10, SUM(C10)" &
                    "AS RUV11, SUM(C11) AS RUV12, SUM(C12) AS RUV13, SUM(C13) AS RUV14, SUM(C14) AS RUV15 FROM (SELECT  invno, pno1, batchno, productPos,ENTTYPE, [1] AS A, [2] AS A1, [3] AS A2, [4] AS A3, [5] AS " &
                    "A4, [6] AS A5, [7] AS A6, [8] AS A7, [9] AS A8, [10] AS A9, [11] AS A10,[12] AS A11, [13] AS A12, [14] AS A13, [15] AS A14, 0 AS B, 0 AS B1, 0 AS B2, 0 AS B3, 0 AS B4, 0 AS B5, 0 AS B6, 0 AS " &
                    "B7, 0 AS B8, 0 AS B9, 0 AS B10,0 AS B11, 0 AS B12, 0 AS B13, 0 AS B14, 0 AS C, 0 AS C1, 0 AS C2, 0 AS C3, 0 AS C4, 0 AS C5, 0 AS C6, 0 AS C7, 0 AS C8, 0 AS C9, 0 AS C10, 0 AS C11, 0 AS " &
                    "C12, 0 AS C13, 0 AS C14 From InDetailVariety WHERE IIF(InDetailVariety.QFR IS NULL,'Q',InDetailVariety.QFR) = ('Q') AND (invno IN (" & P_Invno & "))" &
                    "Union All " &
                    "SELECT invno, pno1, batchno, productPos,ENTTYPE,0 AS A, 0 AS A1, 0 AS A2, 0 AS A3, 0 AS A4, 0 AS A5, 0 AS A6, 0 AS A7, 0 AS A8, 0 AS A9, 0 AS A10, 0 AS A11, 0 AS A12,0 AS A13, 0 AS A14, " &
                    "[1] AS B, [2] AS B1, [3] AS B2, [4] AS B3, [5] AS B4, [6] AS B5, [7] AS B6, [8] AS B7, [9] AS B8, [10] AS B9, [11] AS B10, [12] AS B11, [13] AS B12, [14] AS B13, [15] AS B14, " &
                    "0 AS C, 0 AS C1, 0 AS C2, 0 AS C3, 0 AS C4, 0 AS C5, 0 AS C6, 0 AS C7, 0 AS C8, 0 AS C9, 0 AS C10, 0 AS C11,0 AS C12, 0 AS C13, 0 AS C14 FROM InDetailVariety InDetailVariety_2 WHERE " &
                    "(QFR = 'F') AND (invno IN (" & P_Invno & ")) " &
                    "Union All " &
                    "SELECT invno, pno1, batchno, productPos,ENTTYPE,0 AS A, 0 AS A1, 0 AS A2, 0 AS A3, 0 AS A4, 0 AS A5, 0 AS A6, 0 AS A7, 0 AS A8, 0 AS A9, 0 AS A10, 0 AS A11, 0 AS A12,0 AS A13, 0 AS A14, " &
                    "0 AS B, 0 AS B1, 0 AS B2, 0 AS B3, 0 AS B4, 0 AS B5, 0 AS B6, 0 AS B7, 0 AS B8, " &
                    "0 AS B9, 0 AS B10, 0 AS B11, 0 AS B12, 0 AS B13,0 AS B14, [1] AS C, [2] AS C1, [3] AS C2, [4] AS C3, [5] AS C4, [6] AS C5, [7] AS C6, " &
                    "[8] AS C7, [9] AS C8, [10] AS C9, [11] AS C10, [12] AS C11, [13] AS C12,[14] AS C13, [15] AS C14 FROM InDetailVariety InDetailVariety_1" &
                    " WHERE (QFR = 'R') AND (invno IN (" & P_Invno & "))) derivedtbl_1 GROUP BY invno, pno1, batchno, productPos,ENTTYPE"

        ' The return query lists lines of DBwtName whose Creditno is one of these invoice numbers,
        ' with the tax plan names and the pivot columns. The pivot is matched on Creditno = INVNO,
        ' and rows are kept where the EntType expression gives 1102.
        Type_Query = "SELECT " & DBwtName & ".*, taxplan.percent AS Taxpercent, taxplan.printname AS TaxPrintname, party.pname AS Taxaccountname, " & _
                " party_1.pname AS Postingaccountname,AA.UV1 As UV1, AA.UV2 As UV2, AA.UV3 As UV3,AA.UV4 As UV4,AA.UV5 As UV5,AA.UV6 As UV6,AA.UV7 As UV7,AA.UV8 As UV8,AA.UV9 As UV9,AA.UV10 As UV10, " & _
                " AA.UV11 As UV11,AA.UV12 As UV12,AA.UV13 As UV13,AA.UV14 As UV14,AA.UV15 As UV15,AA.FUV1 As FUV1,AA.FUV2 As FUV2,AA.FUV3 As FUV3,AA.FUV4 As FUV4,AA.FUV5 As FUV5, " & _
                " AA.FUV6 As FUV6,AA.FUV7 As FUV7,AA.FUV8 As FUV8,AA.FUV9 As FUV9,AA.FUV10 As FUV10,AA.FUV11 As FUV11,AA.FUV12 As FUV12,AA.FUV13 As FUV13,AA.FUV14 As FUV14,AA.FUV15 As FUV15, " & _
                " AA.RUV1 As RUV1,AA.RUV2 As RUV2,AA.RUV3 As RUV3,AA.RUV4 As RUV4,AA.RUV5 As RUV5,AA.RUV6 As RUV6,AA.RUV7 As RUV7,AA.RUV8 As RUV8,AA.RUV9 As RUV9,AA.RUV10 As RUV10," & _
                " AA.RUV11 As RUV11,AA.RUV12 As RUV12,AA.RUV13 As RUV13,AA.RUV14 As RUV14,AA.RUV15 As RUV15 " & _
                " FROM ((" & DBwtName & " LEFT JOIN (" & sMFGCond & ") AS AA ON (" & DBwtName & ".productPos=AA.productPos) " & _
                " AND (" & DBwtName & ".batchno=AA.batchno) AND (" & DBwtName & ".pno1=AA.pno1) AND (" & DBwtName & ".Creditno=AA.INVNO))" & _
                " LEFT JOIN ((taxplan LEFT JOIN party ON taxplan.account = party.pcode) " & _
                " LEFT JOIN party AS party_1 ON taxplan.taxplanaccount = party_1.pcode) ON " & DBwtName & ".taxtype = taxplan.taxname) " & _
                " Where " & DBwtName & ".Creditno IN(" & P_Invno & ") And IIF(taxplan.orderby<>NULL,taxplan.orderby,1) = (1)" & _
                " AND IIF(AA.EntType<>NULL,AA.EntType,1102)=(1102)"


        ' RptQuery lists the query texts in the same order as the RptSub recordsets, separated by
        ' "::". Batch mode appends the plain temp3 query.
        Dim RptQuery As String
        If bln_BatchSize Then
            PcRS = "select * from temp3"
            RptQuery = OtherInfoQry & "::" & dtMfgByQuery & "::" & in_Query & "::" & is_Query & "::" & it_Query & "::" & md_Query & "::" & mm_Query & "::" & on_Query & "::" & or_Query & "::" & Type_Query & "::" & PcRS
        Else
            RptQuery = OtherInfoQry & "::" & dtMfgByQuery & "::" & in_Query & "::" & is_Query & "::" & it_Query & "::" & md_Query & "::" & mm_Query & "::" & on_Query & "::" & or_Query & "::" & Type_Query
        End If


        ' When the Comp table has any row, product.compdetail is rebuilt for every product on
        ' these invoices or on their return lines. The first update clears it. The second appends
        ' each linked comp name after " + ", so comps X and Y give "X + Y". Clearing first keeps
        ' names from an earlier print from being appended again.
        Dim dtsidtings As New DataTable
        dtsidtings = pmsFillDataTable("select * from [Comp]", ADOStrcnn)
        If dtsidtings.Rows.Count > 0 Then
            Dim Sideqry, Sideqry1 As String
            Sideqry = "Select Count(" & P_Dtable & ".Pno1) From " & P_Dtable & " Where " & P_Dtable & ".Pno1 = Product.Pno1 And " & P_Dtable & ".invno IN (" & P_Invno & ")"
            Sideqry1 = "Select Count(" & DBwtName & ".Pno1) From " & DBwtName & " Where " & DBwtName & ".Pno1 = Product.Pno1 And " & DBwtName & ".Creditno IN(" & P_Invno & ")"

            Sql_stmt = "UPDATE product INNER JOIN (prodcompdetail INNER JOIN [comp] ON prodcompdetail.compno = [comp].compno) ON product.pno1 = prodcompdetail.pno SET product.compdetail = null Where iif((" & Sideqry & ")<>null,(" & Sideqry & "),0) > (0) Or iif((" & Sideqry1 & ")<>null,(" & Sideqry1 & "),0) > (0)"
            GenRet = pmsRunSQLQuery(Sql_stmt, ADOCn, False)

            Sql_stmt = "UPDATE product INNER JOIN (prodcompdetail INNER JOIN [comp] ON prodcompdetail.compno = [comp].compno) ON product.pno1 = prodcompdetail.pno SET product.compdetail = iif(product.compdetail<>null,product.compdetail + ' + ' + [comp].compname,[comp].compname) Where iif((" & Sideqry & ")<>null,(" & Sideqry & "),0) > (0) Or iif((" & Sideqry1 & ")<>null,(" & Sideqry1 & "),0) > (0)"
            GenRet = pmsRunSQLQuery(Sql_stmt, ADOCn, False)


        End If

        ' RptSub has eleven slots, 0 to 10, and slots 0 to 9 are opened in this order: main,
        ' detail, party, product, stock, company, copies, size data, unit, returns. They open on
        ' G_Con with a static cursor, after all the writes above.
        Dim RptSub(10) As ADODB.Recordset

        RptSub(0) = New ADODB.Recordset
        RptSub(0).Open(OtherInfoQry, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        RptSub(1) = New ADODB.Recordset
        RptSub(1).Open(dtMfgByQuery, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        RptSub(2) = New ADODB.Recordset
        RptSub(2).Open(in_Query, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        RptSub(3) = New ADODB.Recordset
        RptSub(3).Open(is_Query, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        RptSub(4) = New ADODB.Recordset
        RptSub(4).Open(it_Query, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        RptSub(5) = New ADODB.Recordset
        RptSub(5).Open(md_Query, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        RptSub(6) = New ADODB.Recordset
        RptSub(6).Open(mm_Query, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        RptSub(7) = New ADODB.Recordset
        RptSub(7).Open(on_Query, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        RptSub(8) = New ADODB.Recordset
        RptSub(8).Open(or_Query, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        RptSub(9) = New ADODB.Recordset
        RptSub(9).Open(Type_Query, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified)

        Dim i11 As Integer
        Dim TARReportPath As String

        ' P_RptName is resolved relative to the application's startup folder.
        TARReportPath = Application.StartupPath & "\" & P_RptName
        Dim cr As New CrystalDecisions.CrystalReports.Engine.ReportDocument

        cr.FileName = TARReportPath
        ' Tables are bound purely by index: table A of each subreport, and of the main report,
        ' receives RptSub(A). The tables in the report file must therefore follow the RptSub
        ' order. An eleventh table gets the unopened slot 10, and any more would run past the
        ' array into PROC_ERR.
        If cr.Subreports.Count > 0 Then
            For i11 = 0 To cr.Subreports.Count - 1
                For A = 0 To cr.Subreports(i11).Database.Tables.Count - 1
                    cr.Subreports(i11).Database.Tables.Item(A).SetDataSource(RptSub(A))
                Next
                cr.Subreports(i11).VerifyDatabase()
            Next
        End If
        For A = 0 To cr.Database.Tables.Count - 1
            cr.Database.Tables.Item(A).SetDataSource(RptSub(A))
        Next
        ' VerifyDatabase and Refresh run only after every table has its data source.
        cr.VerifyDatabase()
        cr.Refresh()

        Dim myView As New Sk_FrmReport
        With myView
            .Text = "Print Preview"
            ' P_Orientation 2 gives landscape; every other value, including the default 0, gives
            ' portrait.
            If P_Orientation = 2 Then
                cr.PrintOptions.PaperOrientation = PaperOrientation.Landscape
            Else
                cr.PrintOptions.PaperOrientation = PaperOrientation.Portrait
            End If
            .Sk_CViewer.ReportSource = cr
            .Sk_CViewer.Zoom(100)

            ' ShowDialog blocks until the viewer closes. Only then is the report closed and ADOCn
            ' released.
            .ShowDialog()
        End With
        cr.Close()

        If ADOCn.State = ConnectionState.Open Then ADOCn.Close()

        myView.Close()
        P_Invno = Replace(P_Invno, "'", "")
        Exit Function
' Err.Description is shown in a message box. Resume Next then continues with the statement after
' the one that failed, so a single failed query does not stop the preview from opening.
PROC_ERR:
        MsgBox(Err.Description)
        Resume Next
    End Function

    ''' <summary>
    ''' Doubles every apostrophe so the value can sit inside a single-quoted SQL literal: A'B
    ''' becomes A''B. Nothing else is changed, and the caller adds the surrounding quotes.
    ''' </summary>
    Private Function EscapeSqlLiteral(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Module
