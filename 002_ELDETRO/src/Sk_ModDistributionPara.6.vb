' Fills the invoice print-layout grid on Sk_FrmDistributionPara with one row per record of
' distributionparameter left-joined to distributionpara, or only the records whose RemarksStyle is
' in a list the caller supplies. Sk_DistributionParaGrid builds four queries over the same join
' and filter. A row count sizes MSHFlexGrid1, two 160-field halves are turned into clip text and
' pasted side by side into its 320 columns, and a 12-column query binds the headline and
' footerline texts into MSHFlexGrid2. After the paste, an empty row is moved to the top and
' becomes the labelled header row. Sk_InListLiterals checks the caller's filter text and rebuilds
' it as an SQL literal list, or as NULL so the filter matches nothing. The count must run before
' the pastes, and the pastes before the header row is inserted; one ADO connection opened from
' pms.ADOStrcnn serves all four queries.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Module Sk_ModDistributionPara
    ''' <summary>
    ''' Returns the filled MSHFlexGrid1 control itself, typed as Object. An empty InvType loads
    ''' every record, and so does Nothing, because VB compares a Nothing string as equal to "". Any
    ''' other text is read as a comma-separated list of RemarksStyle values, and only records whose
    ''' RemarksStyle is in that list are loaded. The argument is passed ByRef but the body only
    ''' reads it.
    ''' </summary>
    Public Function Sk_DistributionParaGrid(Optional ByRef InvType As String = "") As Object
        ' Every runtime error in the function jumps to Err_, which resumes at the statement after
        ' the one that failed. The load therefore keeps going past a failed query or grid call,
        ' and later steps run with whatever the earlier ones left behind. For example, CntR stays
        ' 0 when the count query fails.
        On Error GoTo Err_
        ' One connection serves all four queries. It is opened once and closed as soon as the data
        ' has been read, before any grid layout work begins.
        Dim DB As New ADODB.Connection
        ' Reused for three queries in turn: the row count, the left half (StrOrd) and the right
        ' half (StrDes). It is closed between uses, because an ADO Recordset cannot be opened
        ' again while it is still open.
        Dim RecOrd As New ADODB.Recordset
        ' Kept apart from RecOrd because it is handed to MSHFlexGrid2 through its Recordset
        ' property rather than read into a string.
        Dim RecDes As New ADODB.Recordset
        ' StrOrd and StrDes hold the two halves of each record: 160 fields each, pasted into grid
        ' columns 0 to 159 and 160 to 319.
        Dim StrOrd As String = String.Empty
        Dim StrDes As String = String.Empty
        ' StrCnt counts the joined rows so the grid can be sized before the paste; StrFoot fetches
        ' the header and footer texts for the second grid.
        Dim StrCnt As String = String.Empty
        Dim StrFoot As String = String.Empty
        ' Number of records the count query reports. It becomes the row count of MSHFlexGrid1
        ' before the header row is added, and stays 0 when the count comes back empty.
        Dim CntR As Integer
        ' Clip and HClip carry the left and right halves as clip-format text. Each stays empty
        ' when its query returns no rows, and an empty paste then leaves the cells blank.
        Dim Clip As String = String.Empty
        Dim HClip As String = String.Empty
        ' Set from the grid's final row count. It is replaced by the first record name when that
        ' name is numeric.
        Dim TotalRows As Integer
        'Applying DB Connection
        Dim N As Integer
        ' Every dotted reference inside this block points at a control of Sk_FrmDistributionPara,
        ' so the function fills that form's grids directly.
        With Sk_FrmDistributionPara
            ' The connection string comes from pms.ADOStrcnn. The connection has to be open before
            ' any Recordset.Open below, since each one passes DB as its connection.
            DB.Open(pms.ADOStrcnn)
            ' An empty filter takes the unfiltered branch. Both branches build the same four query
            ' shapes and differ only in the WHERE clause on RemarksStyle.
            If InvType = "" Then
                ' Left half of each record: 160 fields that land in grid columns 0 to 159 in
                ' exactly this order, from recordname to distributionpara.Rack. The LEFT JOIN
                ' keeps every distributionparameter row even without a matching distributionpara
                ' row; those fields then come back NULL and are pasted as blank cells. The ten
                ' headline fields are selected as empty strings, so columns 50 to 59 keep their
                ' positions while the real texts arrive through StrFoot.
                StrOrd = "SELECT distributionparameter.recordname, distributionparameter.invoiceprintno, " & _
                "distributionparameter.beforeinvoicehead, distributionparameter.invoicehead, distributionparameter.ProductOrder, " & _
                "distributionparameter.InWordsPosition, distributionparameter.productheader, distributionparameter.pheadertype, " & _
                "distributionparameter.expdateformat, distributionparameter.casecalculation, distributionparameter.totalcases," & _
                "distributionparameter.totalqty, distributionparameter.totalfree, distributionparameter.printcreditadj," & _
                "distributionparameter.printpaymentadj, distributionparameter.privatemarkauto, distributionparameter.forcompany," & _
                "distributionparameter.companyhead, distributionparameter.compheadapp, distributionparameter.cashcredit," & _
                "distributionparameter.amountontax, distributionparameter.DiscountBeforeTax, distributionparameter.PrintOutstanding, " & _
                "distributionparameter.AmountTotal, distributionparameter.TaxTotal, distributionparameter.DiscountTotal, " & _
                " distributionparameter.LessNetPayable, distributionparameter.FullAddress, distributionparameter.ActualCases," & _
                "distributionparameter.[E&OE], distributionparameter.multimrp, distributionparameter.qtywithpack," & _
                "distributionparameter.DisALPrint, distributionparameter.NetWithoutRs, distributionparameter.NetTotal," & _
                "distributionparameter.printtaxtype, distributionpara.ProductMultiLine, distributionparameter.discount1printon," & _
                "distributionparameter.discount1printper, distributionpara.MrpTotalWithFree, distributionparameter.SubTotalTax," & _
                "distributionparameter.SubTotalProdDiscount, distributionparameter.SubTotalTot," & _
                "distributionparameter.SubTotalCashDis, distributionparameter.SubTotalOtherAdj, distributionparameter.customhead," & _
                "distributionparameter.headrefby, distributionparameter.hline, distributionparameter.HeaderSize," & _
                "distributionparameter.Hlinestyle, '' As headline1, '' As headline2," & _
                "'' As headline3, '' As headline4, '' As headline5, " & _
                " '' As headline6, '' As headline7, '' As headline8, '' As headline9, '' As headline10, " & _
                "distributionparameter.partynameprint, distributionparameter.partynameprintsize, " & _
                "distributionparameter.invoicenoprint, distributionparameter.invoicedateprint," & _
                "distributionparameter.ordernoprint, distributionparameter.orderdateprint, " & _
                "distributionparameter.challannoprint,distributionparameter.challandateprint, distributionparameter.dlnoprint, " & _
                "distributionparameter.cstprint,distributionparameter.bstnoprint, distributionparameter.noofcasesprint, " & _
                "distributionparameter.rdpermitprint,distributionparameter.bankprint, distributionparameter.throughprint, " & _
                "distributionparameter.lrnoprint,distributionparameter.lrdateprint,distributionparameter.freightpaidprint, " & _
                "distributionparameter.discountbyprodprint,distributionparameter.proddiscountpos, " & _
                "distributionparameter.amountprint, distributionparameter.lessdiscountprint, " & _
                " distributionparameter.grandtotalprint, distributionparameter.otheradjprint, distributionparameter.roundedoffprint," & _
                "distributionparameter.netpayableprint, distributionparameter.noofitemprint, distributionparameter.noofitemcol," & _
                "distributionparameter.discount1print, distributionparameter.discount2print, distributionparameter.discount3print," & _
                "distributionparameter.Discount4print, distributionparameter.Discount5Print, distributionparameter.RemarksPrint," & _
                "distributionparameter.RemarksStyle, distributionparameter.IntimationType, distributionparameter.IntimationPrintName," & _
                "distributionparameter.actualratecol, distributionparameter.actualratescheme, distributionparameter.netdiscvalue," & _
                "distributionparameter.totalvaluepos, distributionparameter.QtyFreeLot, distributionparameter.TaxTotalCol," & _
                "distributionparameter.sno,distributionparameter.snoprint, distributionparameter.snocol, distributionparameter.product," & _
                "distributionparameter.productprint, distributionparameter.productcol, " & _
                " distributionparameter.productprintsize,distributionparameter.ProductCode, distributionparameter.ProductCodePrint, distributionparameter.ProductCodeCol," & _
                "distributionparameter.ProductCodePrintSize, distributionparameter.ProductCodeAlign,distributionpara.ProductCodeStyle, " & _
                "distributionparameter.mfg, distributionparameter.mfgprint,distributionparameter.mfgcol, distributionparameter.mfgprintsize, " & _
                "distributionpara.MfgPrintStyle,distributionparameter.pack, distributionparameter.packingprint, " & _
                "distributionparameter.packcol,distributionparameter.packprintsize, distributionparameter.mrp,distributionparameter.mrpprint," & _
                "distributionparameter.mrpcol, distributionpara.MrpStyle, distributionparameter.salerate," & _
                "distributionparameter.salerateprint, distributionparameter.saleratecol, distributionpara.SaleRatePrintSize,distributionpara.SaleRateAlign," & _
                "distributionpara.SaleRateStyle, distributionparameter.traderate,distributionparameter.traderateprint, distributionparameter.traderatecol, " & _
                " distributionpara.TradeRatePrintSize,distributionpara.TradeRateAlign, distributionpara.TradeRateStyle, distributionpara.InstRate," & _
                "distributionpara.InstRatePrint, distributionpara.InstRateCol, distributionpara.InstRatePrintSize,distributionparameter.netsalerate, " & _
                "distributionparameter.netsalerateprint, distributionparameter.netsaleratecol,distributionpara.NetRateStyle, distributionpara.Excise, " & _
                "distributionpara.ExcisePrint, distributionpara.ExciseCol,distributionpara.ExcisePrintSize, distributionparameter.mfgdate, distributionparameter.mfgdateprint," & _
                "distributionparameter.mfgdatecol, distributionparameter.expdate, distributionparameter.expdateprint," & _
                "distributionparameter.expdatecol, distributionpara.Rack FROM distributionparameter LEFT JOIN distributionpara ON distributionparameter.recordname = distributionpara.recordname Order By distributionparameter.recordname"
                ' Right half: the next 160 fields, from RackPrintName to ExtraLines, pasted into
                ' columns 160 to 319. It uses the same FROM, JOIN and ORDER BY recordname as
                ' StrOrd, so the rows of the two results line up record by record when they are
                ' pasted side by side. Changing the join or the sort in only one of the two would
                ' pair halves of different records. footerline is again a blank placeholder at
                ' column 282.
                StrDes = "SELECT distributionpara.RackPrintName, distributionpara.RackCol,distributionpara.RackPrintSize, " &
                "distributionparameter.batch, distributionparameter.batchprint, distributionparameter.batchcol, " &
                "distributionparameter.batchprintsize, distributionparameter.BatchToPrint, " &
                " distributionparameter.BatchToPrintName, distributionparameter.BatchToPrintCol," &
                "distributionparameter.BatchToPrintNameSize, distributionparameter.BatchToPrintAlign, distributionparameter.qty," &
                "distributionparameter.qtyprint, distributionparameter.qtycol, distributionparameter.qtyalign, distributionparameter.free," &
                "distributionparameter.freeprint, distributionparameter.freecol, distributionpara.RplQty, distributionpara.RplQtyPrint," &
                "distributionpara.RplQtyCol, distributionpara.RplQtyPrintSize, distributionpara.RplQtyAlign," &
                "distributionparameter.PackQty, distributionparameter.PackQtyPrint, distributionparameter.PackQtyCol," &
                "distributionparameter.PackQtyPrintSize, distributionparameter.PackQtyAlign, distributionparameter.taxrate," &
                "distributionparameter.taxrateprint, distributionparameter.taxratecol, distributionparameter.TaxPrintSize," &
                "distributionparameter.TaxAlign, distributionparameter.discountrate, distributionparameter.discountrateprint," &
                "distributionparameter.discountratecol, " &
                " distributionparameter.amountrate, distributionparameter.amountrateprint," &
                "distributionparameter.amountratecol, distributionpara.Godown, distributionpara.GodownPrintName," &
                "distributionpara.GodownCol, distributionpara.GodownPrintSize, distributionpara.DiscountRsQty, " &
                "distributionpara.DiscountRsQtyPrint, distributionpara.DiscountRsQtyCol, distributionpara.DiscountRsqtyprintsize," &
                "distributionparameter.DiscountRs,distributionparameter.DiscountRsPrint, distributionparameter.DiscountRsCol," &
                "distributionparameter.DiscountRsPrintSize, distributionpara.DisForNet, distributionpara.DisForNetPrint," &
                "distributionpara.DisForNetCol, distributionpara.DisForNetPrintSize, distributionpara.FreeAmt," &
                "distributionpara.FreeAmtPrint, distributionpara.FreeAmtCol, distributionpara.FreeAmtPrintSize,distributionpara.FreeAmtType," &
                " distributionparameter.leakage,distributionparameter.leakageprint,distributionparameter.leakagecol, " &
                "distributionparameter.short, distributionparameter.shortprint,distributionparameter.shortcol, " &
                " distributionparameter.cases, distributionparameter.casesprint,distributionparameter.casescol, " &
                "distributionparameter.PackInv,  distributionparameter.PackInvPrint,distributionparameter.PackInvCol, " &
                "distributionpara.MrpTotal, distributionpara.MrpTotalPrint,distributionpara.MrpTotalCol, distributionpara.MrpTotalPrintSize, " &
                "distributionpara.MrpTotalStyle,distributionpara.TRateAmount, distributionpara.TRateAmountPrint, distributionpara.TRateAmountCol," &
                "distributionpara.TRateAmountPrintSize, distributionpara.TradeDisAmt, distributionpara.TradeDisAmtPrintName," &
                "distributionpara.TradeDisAmtCol, distributionpara.TradeDisAmtSize, distributionparameter.TradeDiscount," &
                "distributionparameter.TradeDiscountPrint, distributionparameter.TradeDiscountcol, distributionparameter.privatemark," &
                "distributionparameter.privatemarkprint, distributionparameter.privatemarkcol, distributionpara.TotQty, distributionpara.TotQtyPrint, " &
                "distributionpara.TotQtyCol, distributionpara.DSize, distributionpara.DSizePrintSize,distributionpara.DSizeCol, " &
                "distributionparameter.discountamount, distributionparameter.discountamountprint, " &
                " distributionparameter.discountamountcol, distributionparameter.Taxamount, distributionparameter.Taxamountprint," &
                "distributionparameter.Taxamountcol, distributionparameter.netsaleamount, distributionparameter.netsaleamountprint," &
                "distributionparameter.netsaleamountcol, distributionpara.NetAmountStyle, distributionparameter.asm," &
                "distributionparameter.asmprint, distributionparameter.msr, distributionparameter.msrprint,distributionparameter.duedate, " &
                "distributionparameter.duedateprint, distributionparameter.flatrate,distributionparameter.flatrateprint, " &
                "distributionparameter.interestdiscountbillprint,distributionparameter.interestdiscountbillprintname, distributionparameter.customfooter," &
                "distributionparameter.FooterSize, distributionparameter.bottomstyle, distributionparameter.bottomlinestyle," &
                "'' As footerline, distributionparameter.lastline, distributionparameter.lastlinespace," &
                "distributionparameter.line1, distributionparameter.line2, distributionparameter.line3, " &
                " distributionparameter.line4,distributionparameter.line5, distributionparameter.line6, distributionparameter.line7, " &
                "distributionparameter.line8,distributionparameter.line9, distributionparameter.line10, distributionparameter.line11, " &
                "distributionparameter.line12,distributionparameter.line13, distributionparameter.line14, distributionparameter.line15," &
                "distributionparameter.Pagewithoutheader, distributionparameter.pagetotal, distributionparameter.pageend," &
                "distributionparameter.page2, distributionparameter.page2pos, distributionparameter.page2posline," &
                "distributionparameter.PageC_FText, distributionparameter.PageB_FText, distributionparameter.PageBreakStyle," &
                "distributionparameter.PageBreakLine, distributionparameter.PageBreakLineChar, distributionparameter.pagelength," &
                "distributionparameter.PageHeaderSize, distributionparameter.printmidstyle, distributionparameter.totalmidlinespace," &
                "distributionparameter.ProdLineSpace, distributionparameter.ProdLineSize, distributionparameter.Vline, " &
                " distributionparameter.VlineSize , distributionparameter.ExtraLines FROM distributionparameter LEFT JOIN distributionpara ON distributionparameter.recordname = distributionpara.recordname Order By distributionparameter.recordname"
                ' Counts rows over the same join as the two data queries, so CntR matches how many
                ' rows their clip strings carry. If distributionpara held two rows for one
                ' recordname, the join would repeat that record in all three queries and the count
                ' would rise with it.
                StrCnt = "SELECT Count(distributionparameter.recordname) As Cnr FROM distributionparameter LEFT JOIN distributionpara ON distributionparameter.recordname = distributionpara.recordname"
                ' Twelve columns, recordname plus headline1 to headline10 and footerline, matching
                ' the 12 columns MSHFlexGrid2 is given below. These are the real texts behind the
                ' placeholder columns of the main grid.
                StrFoot = "SELECT distributionparameter.recordname, distributionparameter.headline1, distributionparameter.headline2, " & _
                "distributionparameter.headline3, distributionparameter.headline4, distributionparameter.headline5, " & _
                "distributionparameter.headline6, distributionparameter.headline7, distributionparameter.headline8, " & _
                "distributionparameter.headline9, distributionparameter.headline10, " & _
                "distributionparameter.footerline " & _
                "FROM distributionparameter LEFT JOIN distributionpara " & _
                "ON distributionparameter.recordname = distributionpara.recordname Order By distributionparameter.recordname"
            Else
                ' Rebuilds the caller's text as literals for the IN clauses below. For example,
                ' InvType = " 1 ,3" gives "1, 3", so only records whose RemarksStyle is 1 or 3 are
                ' kept. Malformed text yields NULL, and RemarksStyle IN (NULL) is never true in
                ' SQL, so the grid then gets its header row and no records.
                Dim InvList As String = Sk_InListLiterals(InvType)
                ' Same 160 fields as the unfiltered StrOrd, with the RemarksStyle filter placed
                ' before the ORDER BY. The select lists of both branches have to stay identical,
                ' because the column labels set further down are the same whichever branch ran.
                StrOrd = "SELECT distributionparameter.recordname, distributionparameter.invoiceprintno, " & _
                "distributionparameter.beforeinvoicehead, distributionparameter.invoicehead, distributionparameter.ProductOrder, " & _
                "distributionparameter.InWordsPosition, distributionparameter.productheader, distributionparameter.pheadertype, " & _
                "distributionparameter.expdateformat, distributionparameter.casecalculation, distributionparameter.totalcases," & _
                "distributionparameter.totalqty, distributionparameter.totalfree, distributionparameter.printcreditadj," & _
                "distributionparameter.printpaymentadj, distributionparameter.privatemarkauto, distributionparameter.forcompany," & _
                "distributionparameter.companyhead, distributionparameter.compheadapp, distributionparameter.cashcredit," & _
                "distributionparameter.amountontax, distributionparameter.DiscountBeforeTax, distributionparameter.PrintOutstanding, " & _
                "distributionparameter.AmountTotal, distributionparameter.TaxTotal, distributionparameter.DiscountTotal, " & _
                " distributionparameter.LessNetPayable, distributionparameter.FullAddress, distributionparameter.ActualCases," & _
                "distributionparameter.[E&OE], distributionparameter.multimrp, distributionparameter.qtywithpack," & _
                "distributionparameter.DisALPrint, distributionparameter.NetWithoutRs, distributionparameter.NetTotal," & _
                "distributionparameter.printtaxtype, distributionpara.ProductMultiLine, distributionparameter.discount1printon," & _
                "distributionparameter.discount1printper, distributionpara.MrpTotalWithFree, distributionparameter.SubTotalTax," & _
                "distributionparameter.SubTotalProdDiscount, distributionparameter.SubTotalTot," & _
                "distributionparameter.SubTotalCashDis, distributionparameter.SubTotalOtherAdj, distributionparameter.customhead," & _
                "distributionparameter.headrefby, distributionparameter.hline, distributionparameter.HeaderSize," & _
                "distributionparameter.Hlinestyle, '' As headline1, '' As headline2," & _
                "'' As headline3, '' As headline4, '' As headline5, " & _
                " '' As headline6, '' As headline7, '' As headline8, '' As headline9, '' As headline10, " & _
                "distributionparameter.partynameprint, distributionparameter.partynameprintsize, " & _
                "distributionparameter.invoicenoprint, distributionparameter.invoicedateprint," & _
                "distributionparameter.ordernoprint, distributionparameter.orderdateprint, " & _
                "distributionparameter.challannoprint,distributionparameter.challandateprint, distributionparameter.dlnoprint, " & _
                "distributionparameter.cstprint,distributionparameter.bstnoprint, distributionparameter.noofcasesprint, " & _
                "distributionparameter.rdpermitprint,distributionparameter.bankprint, distributionparameter.throughprint, " & _
                "distributionparameter.lrnoprint,distributionparameter.lrdateprint,distributionparameter.freightpaidprint, " & _
                "distributionparameter.discountbyprodprint,distributionparameter.proddiscountpos, " & _
                "distributionparameter.amountprint, distributionparameter.lessdiscountprint, " & _
                " distributionparameter.grandtotalprint, distributionparameter.otheradjprint, distributionparameter.roundedoffprint," & _
                "distributionparameter.netpayableprint, distributionparameter.noofitemprint, distributionparameter.noofitemcol," & _
                "distributionparameter.discount1print, distributionparameter.discount2print, distributionparameter.discount3print," & _
                "distributionparameter.Discount4print, distributionparameter.Discount5Print, distributionparameter.RemarksPrint," & _
                "distributionparameter.RemarksStyle, distributionparameter.IntimationType, distributionparameter.IntimationPrintName," & _
                "distributionparameter.actualratecol, distributionparameter.actualratescheme, distributionparameter.netdiscvalue," & _
                "distributionparameter.totalvaluepos, distributionparameter.QtyFreeLot, distributionparameter.TaxTotalCol," & _
                "distributionparameter.sno,distributionparameter.snoprint, distributionparameter.snocol, distributionparameter.product," & _
                "distributionparameter.productprint, distributionparameter.productcol, " & _
                " distributionparameter.productprintsize,distributionparameter.ProductCode, distributionparameter.ProductCodePrint, distributionparameter.ProductCodeCol," & _
                "distributionparameter.ProductCodePrintSize, distributionparameter.ProductCodeAlign,distributionpara.ProductCodeStyle, " & _
                "distributionparameter.mfg, distributionparameter.mfgprint,distributionparameter.mfgcol, distributionparameter.mfgprintsize, " & _
                "distributionpara.MfgPrintStyle,distributionparameter.pack, distributionparameter.packingprint, " & _
                "distributionparameter.packcol,distributionparameter.packprintsize, distributionparameter.mrp,distributionparameter.mrpprint," & _
                "distributionparameter.mrpcol, distributionpara.MrpStyle, distributionparameter.salerate," & _
                "distributionparameter.salerateprint, distributionparameter.saleratecol, distributionpara.SaleRatePrintSize,distributionpara.SaleRateAlign," & _
                "distributionpara.SaleRateStyle, distributionparameter.traderate,distributionparameter.traderateprint, distributionparameter.traderatecol, " & _
                " distributionpara.TradeRatePrintSize,distributionpara.TradeRateAlign, distributionpara.TradeRateStyle, distributionpara.InstRate," & _
                "distributionpara.InstRatePrint, distributionpara.InstRateCol, distributionpara.InstRatePrintSize,distributionparameter.netsalerate, " & _
                "distributionparameter.netsalerateprint, distributionparameter.netsaleratecol,distributionpara.NetRateStyle, distributionpara.Excise, " & _
                "distributionpara.ExcisePrint, distributionpara.ExciseCol,distributionpara.ExcisePrintSize, distributionparameter.mfgdate, distributionparameter.mfgdateprint," & _
                "distributionparameter.mfgdatecol, distributionparameter.expdate, distributionparameter.expdateprint," & _
                "distributionparameter.expdatecol, distributionpara.Rack FROM distributionparameter LEFT JOIN distributionpara ON distributionparameter.recordname = distributionpara.recordname where distributionparameter.RemarksStyle in(" & InvList & ") Order By distributionparameter.recordname"
                ' Same 160 fields as the unfiltered StrDes, with the same filter and sort as the
                ' filtered StrOrd. This keeps row n of both halves on the same record.
                StrDes = "SELECT distributionpara.RackPrintName, distributionpara.RackCol,distributionpara.RackPrintSize, " &
                "distributionparameter.batch, distributionparameter.batchprint, distributionparameter.batchcol, " &
                "distributionparameter.batchprintsize, distributionparameter.BatchToPrint, " &
                " distributionparameter.BatchToPrintName, distributionparameter.BatchToPrintCol," &
                "distributionparameter.BatchToPrintNameSize, distributionparameter.BatchToPrintAlign, distributionparameter.qty," &
                "distributionparameter.qtyprint, distributionparameter.qtycol, distributionparameter.qtyalign, distributionparameter.free," &
                "distributionparameter.freeprint, distributionparameter.freecol, distributionpara.RplQty, distributionpara.RplQtyPrint," &
                "distributionpara.RplQtyCol, distributionpara.RplQtyPrintSize, distributionpara.RplQtyAlign," &
                "distributionparameter.PackQty, distributionparameter.PackQtyPrint, distributionparameter.PackQtyCol," &
                "distributionparameter.PackQtyPrintSize, distributionparameter.PackQtyAlign, distributionparameter.taxrate," &
                "distributionparameter.taxrateprint, distributionparameter.taxratecol, distributionparameter.TaxPrintSize," &
                "distributionparameter.TaxAlign, distributionparameter.discountrate, distributionparameter.discountrateprint," &
                "distributionparameter.discountratecol, " &
                " distributionparameter.amountrate, distributionparameter.amountrateprint," &
                "distributionparameter.amountratecol, distributionpara.Godown, distributionpara.GodownPrintName," &
                "distributionpara.GodownCol, distributionpara.GodownPrintSize, distributionpara.DiscountRsQty, " &
                "distributionpara.DiscountRsQtyPrint, distributionpara.DiscountRsQtyCol, distributionpara.DiscountRsqtyprintsize," &
                "distributionparameter.DiscountRs,distributionparameter.DiscountRsPrint, distributionparameter.DiscountRsCol," &
                "distributionparameter.DiscountRsPrintSize, distributionpara.DisForNet, distributionpara.DisForNetPrint," &
                "distributionpara.DisForNetCol, distributionpara.DisForNetPrintSize, distributionpara.FreeAmt," &
                "distributionpara.FreeAmtPrint, distributionpara.FreeAmtCol, distributionpara.FreeAmtPrintSize,distributionpara.FreeAmtType," &
                " distributionparameter.leakage,distributionparameter.leakageprint,distributionparameter.leakagecol, " &
                "distributionparameter.short, distributionparameter.shortprint,distributionparameter.shortcol, " &
                " distributionparameter.cases, distributionparameter.casesprint,distributionparameter.casescol, " &
                "distributionparameter.PackInv,  distributionparameter.PackInvPrint,distributionparameter.PackInvCol, " &
                "distributionpara.MrpTotal, distributionpara.MrpTotalPrint,distributionpara.MrpTotalCol, distributionpara.MrpTotalPrintSize, " &
                "distributionpara.MrpTotalStyle,distributionpara.TRateAmount, distributionpara.TRateAmountPrint, distributionpara.TRateAmountCol," &
                "distributionpara.TRateAmountPrintSize, distributionpara.TradeDisAmt, distributionpara.TradeDisAmtPrintName," &
                "distributionpara.TradeDisAmtCol, distributionpara.TradeDisAmtSize, distributionparameter.TradeDiscount," &
                "distributionparameter.TradeDiscountPrint, distributionparameter.TradeDiscountcol, distributionparameter.privatemark," &
                "distributionparameter.privatemarkprint, distributionparameter.privatemarkcol, distributionpara.TotQty, distributionpara.TotQtyPrint, " &
                "distributionpara.TotQtyCol, distributionpara.DSize, distributionpara.DSizePrintSize,distributionpara.DSizeCol, " &
                "distributionparameter.discountamount, distributionparameter.discountamountprint, " &
                " distributionparameter.discountamountcol, distributionparameter.Taxamount, distributionparameter.Taxamountprint," &
                "distributionparameter.Taxamountcol, distributionparameter.netsaleamount, distributionparameter.netsaleamountprint," &
                "distributionparameter.netsaleamountcol, distributionpara.NetAmountStyle, distributionparameter.asm," &
                "distributionparameter.asmprint, distributionparameter.msr, distributionparameter.msrprint,distributionparameter.duedate, " &
                "distributionparameter.duedateprint, distributionparameter.flatrate,distributionparameter.flatrateprint, " &
                "distributionparameter.interestdiscountbillprint,distributionparameter.interestdiscountbillprintname, distributionparameter.customfooter," &
                "distributionparameter.FooterSize, distributionparameter.bottomstyle, distributionparameter.bottomlinestyle," &
                "'' As footerline, distributionparameter.lastline, distributionparameter.lastlinespace," &
                "distributionparameter.line1, distributionparameter.line2, distributionparameter.line3, " &
                " distributionparameter.line4,distributionparameter.line5, distributionparameter.line6, distributionparameter.line7, " &
                "distributionparameter.line8,distributionparameter.line9, distributionparameter.line10, distributionparameter.line11, " &
                "distributionparameter.line12,distributionparameter.line13, distributionparameter.line14, distributionparameter.line15," &
                "distributionparameter.Pagewithoutheader, distributionparameter.pagetotal, distributionparameter.pageend," &
                "distributionparameter.page2, distributionparameter.page2pos, distributionparameter.page2posline," &
                "distributionparameter.PageC_FText, distributionparameter.PageB_FText, distributionparameter.PageBreakStyle," &
                "distributionparameter.PageBreakLine, distributionparameter.PageBreakLineChar, distributionparameter.pagelength," &
                "distributionparameter.PageHeaderSize, distributionparameter.printmidstyle, distributionparameter.totalmidlinespace," &
                "distributionparameter.ProdLineSpace, distributionparameter.ProdLineSize, distributionparameter.Vline, " &
                " distributionparameter.VlineSize , distributionparameter.ExtraLines FROM distributionparameter LEFT JOIN distributionpara ON distributionparameter.recordname = distributionpara.recordname where distributionparameter.RemarksStyle in(" & InvList & ") Order By distributionparameter.recordname"
                ' Carries the same WHERE clause as the two data queries. Without it, CntR would
                ' size the grid for a different number of rows than the clip strings hold.
                StrCnt = "SELECT Count(distributionparameter.recordname) As Cnr FROM distributionparameter LEFT JOIN distributionpara ON distributionparameter.recordname = distributionpara.recordname where distributionparameter.RemarksStyle in(" & InvList & ")"
                ' Filtered like the other three, so MSHFlexGrid2 lists the header and footer texts
                ' of the same records the main grid shows.
                StrFoot = "SELECT distributionparameter.recordname, distributionparameter.headline1, distributionparameter.headline2, " & _
                "distributionparameter.headline3, distributionparameter.headline4, distributionparameter.headline5, " & _
                "distributionparameter.headline6, distributionparameter.headline7, distributionparameter.headline8, " & _
                "distributionparameter.headline9, distributionparameter.headline10, " & _
                "distributionparameter.footerline " & _
                "FROM distributionparameter LEFT JOIN distributionpara " & _
                "ON distributionparameter.recordname = distributionpara.recordname where distributionparameter.RemarksStyle in(" & InvList & ") Order By distributionparameter.recordname"
            End If
            .Label16.Text = ""
            ' MSHFlexGrid2 is reset to one fixed row above one normal row and 12 columns. If the
            ' footer query finds nothing, this blank shape is what remains.
            .MSHFlexGrid2.Clear()
            .MSHFlexGrid2.Rows = 2
            .MSHFlexGrid2.Cols = 12
            .MSHFlexGrid2.FixedRows = 1
            .MSHFlexGrid2.FixedCols = 0
            ' The count query runs first because its result sets the row count of MSHFlexGrid1
            ' before any text is pasted.
            RecOrd.Open(StrCnt, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
            ' The count is read through its string form, and an empty value falls back to 0. If
            ' this read raises an error instead, the handler resumes on the next statement and
            ' CntR keeps its starting value of 0.
            If RecOrd.Fields("Cnr").Value.ToString() <> "" Then
                CntR = RecOrd.Fields("Cnr").Value
            Else
                CntR = 0
            End If
            ' State 1 means the recordset is open. It has to be closed before RecOrd is opened
            ' again with the next query.
            If Not RecOrd Is Nothing Then
                If RecOrd.State = 1 Then RecOrd.Close()
            End If
            ' The left half is read before the connection closes. Its rows come back sorted by
            ' recordname.
            RecOrd.Open(StrOrd, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
            ' On an empty result GetString is skipped, so Clip stays empty and the first paste
            ' writes nothing.
            If Not RecOrd.EOF Then
                ' GetString with adClipString turns the whole result into one block of text in the
                ' layout the grid's Clip property accepts, one record per row and one field per
                ' column. The last argument makes NULL fields appear as empty text, such as
                ' distributionpara fields with no matching row.
                Clip = RecOrd.GetString(StringFormatEnum.adClipString, , , "", "")
            End If
            If Not RecOrd Is Nothing Then
                If RecOrd.State = 1 Then RecOrd.Close()
            End If
            ' Same read for the right half. HClip stays empty when there are no rows.
            RecOrd.Open(StrDes, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
            If Not RecOrd.EOF Then
                HClip = RecOrd.GetString(StringFormatEnum.adClipString, , , "", "")
            End If
            ' Closed so RecOrd is not left open once the data is in HClip.
            If Not RecOrd Is Nothing Then
                If RecOrd.State = 1 Then RecOrd.Close()
            End If
            ' The footer query uses its own recordset because it is attached to MSHFlexGrid2
            ' instead of being read into text.
            RecDes.Open(StrFoot, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
            If Not RecDes.EOF Then
                ' Binding happens only when there is at least one row. Otherwise MSHFlexGrid2
                ' keeps the blank 2-row, 12-column shape set above.
                .MSHFlexGrid2.Recordset = RecDes
            End If
            If Not RecDes Is Nothing Then
                RecDes.Close()
            End If
            ' All the main grid needs is now held in Clip, HClip and CntR, so the connection is
            ' closed before the layout work starts.
            If Not DB Is Nothing Then
                DB.Close()
            End If
            'Finished
            .MSHFlexGrid1.Clear()
            ' One grid row per record, rows 0 to CntR - 1. No header row exists yet, so the paste
            ' can start at row 0.
            .MSHFlexGrid1.Rows = CntR
            ' 320 columns: 160 from StrOrd followed by 160 from StrDes.
            .MSHFlexGrid1.Cols = 320
            .MSHFlexGrid1.FixedRows = 0
            .MSHFlexGrid1.FixedCols = 0
            ' Selects rows 0 to CntR - 1 and columns 0 to 160 as the target block; assigning Clip
            ' then pastes the StrOrd text into it, starting at the top-left cell. With CntR = 3
            ' the block is rows 0 to 2.
            .MSHFlexGrid1.Row = 0
            .MSHFlexGrid1.Col = 0
            .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
            .MSHFlexGrid1.ColSel = 160
            .MSHFlexGrid1.Clip = Clip
            .MSHFlexGrid1.Row = 0
            ' The second block starts at column 160 and runs to the last column, 319, so
            ' RackPrintName lands in column 160 right after Rack in column 159.
            .MSHFlexGrid1.Col = 160
            .MSHFlexGrid1.RowSel = .MSHFlexGrid1.Rows - 1
            .MSHFlexGrid1.ColSel = .MSHFlexGrid1.Cols - 1
            .MSHFlexGrid1.Clip = HClip
            ' Adds one empty row at the bottom, then RowPosition moves it to position 0, which
            ' shifts every record down by one. With 3 records, they end in rows 1 to 3 and row 0
            ' is free for the labels. The header row is added only now so that both pastes could
            ' start at row 0.
            .MSHFlexGrid1.Rows += 1
            .MSHFlexGrid1.RowPosition(.MSHFlexGrid1.Rows - 1) = 0
            ' Makes the empty top row the fixed header row. It stays in view when the grid is
            ' scrolled vertically.
            .MSHFlexGrid1.FixedRows = 1
            ' FillStyle 1 makes the cell colour settings below apply to the whole selection, here
            ' row 0 across all 320 columns, instead of only the current cell.
            .MSHFlexGrid1.FillStyle = 1
            .MSHFlexGrid1.Row = 0
            .MSHFlexGrid1.Col = 0
            .MSHFlexGrid1.RowSel = 0
            .MSHFlexGrid1.ColSel = .MSHFlexGrid1.Cols - 1
            ' Copies the grid's fixed-row colours onto each header cell, so the header row keeps
            ' that look after the grid-wide fixed colours change below.
            .MSHFlexGrid1.CellBackColor = .MSHFlexGrid1.BackColorFixed
            .MSHFlexGrid1.CellForeColor = .MSHFlexGrid1.ForeColorFixed
            ' FillStyle 0 returns later cell formatting to the current cell only, so it does not
            ' spread across the selection.
            .MSHFlexGrid1.FillStyle = 0
            .MSHFlexGrid1.Row = 1
            .MSHFlexGrid1.Col = 0
            ' The grid-wide fixed colours now match the normal cell colours. The header row still
            ' looks distinct because its cells were coloured one by one just above.
            .MSHFlexGrid1.BackColorFixed = .MSHFlexGrid1.BackColor
            .MSHFlexGrid1.ForeColorFixed = .MSHFlexGrid1.ForeColor
            ' Labels are written by position only. Each TextMatrix(0, c) names column c, so the
            ' labels have to follow the field order of the two select lists: record name in column
            ' 0 and the StrDes fields from column 160 onward.
            .MSHFlexGrid1.TextMatrix(0, 0) = "Record Name"
            ' Widths are in the grid's own units. Wider columns go to the texts printed on the
            ' invoice, such as captions and header or footer lines.
            .MSHFlexGrid1.ColWidth(0) = 2500
            ' Alignment codes follow the flex grid constants: 1 is left-center and 7 is
            ' right-center. Header cells use 1 here and in every column that follows.
            .MSHFlexGrid1.ColAlignment(0) = 1
            .MSHFlexGrid1.ColAlignmentFixed(0) = 1
            ' Columns 1 to 3 hold invoiceprintno, beforeinvoicehead and invoicehead. The two
            ' heading texts get 3000 and are left-aligned, while the print number is right-aligned
            ' like the numeric settings.
            .MSHFlexGrid1.TextMatrix(0, 1) = "Invoice Print No"
            .MSHFlexGrid1.ColWidth(1) = 1500
            .MSHFlexGrid1.ColAlignment(1) = 7
            .MSHFlexGrid1.ColAlignmentFixed(1) = 1
            .MSHFlexGrid1.TextMatrix(0, 2) = "Pre-Invoice Print"
            .MSHFlexGrid1.ColWidth(2) = 3000
            .MSHFlexGrid1.ColAlignment(2) = 1
            .MSHFlexGrid1.ColAlignmentFixed(2) = 1
            .MSHFlexGrid1.TextMatrix(0, 3) = "Invoice Head"
            .MSHFlexGrid1.ColWidth(3) = 3000
            .MSHFlexGrid1.ColAlignment(3) = 1
            .MSHFlexGrid1.ColAlignmentFixed(3) = 1
            ' Columns 4 to 9 carry ProductOrder, InWordsPosition, productheader, pheadertype,
            ' expdateformat and casecalculation. Only the date format is left-aligned, since it
            ' holds a format pattern rather than a number.
            .MSHFlexGrid1.TextMatrix(0, 4) = "Product Order"
            .MSHFlexGrid1.ColWidth(4) = 1450
            .MSHFlexGrid1.ColAlignment(4) = 7
            .MSHFlexGrid1.ColAlignmentFixed(4) = 1
            .MSHFlexGrid1.TextMatrix(0, 5) = "In Words Position"
            .MSHFlexGrid1.ColWidth(5) = 1750
            .MSHFlexGrid1.ColAlignment(5) = 7
            .MSHFlexGrid1.ColAlignmentFixed(5) = 1
            .MSHFlexGrid1.TextMatrix(0, 6) = "Product Header"
            .MSHFlexGrid1.ColWidth(6) = 1550
            .MSHFlexGrid1.ColAlignment(6) = 7
            .MSHFlexGrid1.ColAlignmentFixed(6) = 1
            .MSHFlexGrid1.TextMatrix(0, 7) = "P.Header Type"
            .MSHFlexGrid1.ColWidth(7) = 1500
            .MSHFlexGrid1.ColAlignment(7) = 7
            .MSHFlexGrid1.ColAlignmentFixed(7) = 1
            .MSHFlexGrid1.TextMatrix(0, 8) = "Exp Date Format"
            .MSHFlexGrid1.ColWidth(8) = 1600
            .MSHFlexGrid1.ColAlignment(8) = 1
            .MSHFlexGrid1.ColAlignmentFixed(8) = 1
            .MSHFlexGrid1.TextMatrix(0, 9) = "Case Calculation"
            .MSHFlexGrid1.ColWidth(9) = 1600
            .MSHFlexGrid1.ColAlignment(9) = 7
            .MSHFlexGrid1.ColAlignmentFixed(9) = 1
            ' Columns 10 to 22 are the printing switches for totals, adjustments, private mark,
            ' company heading, cash-credit, tax and outstanding settings, all right-aligned with
            ' widths from 1000 to 2000 to fit their labels.
            .MSHFlexGrid1.TextMatrix(0, 10) = "Total Cases"
            .MSHFlexGrid1.ColWidth(10) = 1200
            .MSHFlexGrid1.ColAlignment(10) = 7
            .MSHFlexGrid1.ColAlignmentFixed(10) = 1
            .MSHFlexGrid1.TextMatrix(0, 11) = "Total Qty"
            .MSHFlexGrid1.ColWidth(11) = 1000
            .MSHFlexGrid1.ColAlignment(11) = 7
            .MSHFlexGrid1.ColAlignmentFixed(11) = 1
            .MSHFlexGrid1.TextMatrix(0, 12) = "Total Free"
            .MSHFlexGrid1.ColWidth(12) = 1100
            .MSHFlexGrid1.ColAlignment(12) = 7
            .MSHFlexGrid1.ColAlignmentFixed(12) = 1
            .MSHFlexGrid1.TextMatrix(0, 13) = "Print Credit Adj"
            .MSHFlexGrid1.ColWidth(13) = 1500
            .MSHFlexGrid1.ColAlignment(13) = 7
            .MSHFlexGrid1.ColAlignmentFixed(13) = 1
            .MSHFlexGrid1.TextMatrix(0, 14) = "Print Payment Adj"
            .MSHFlexGrid1.ColWidth(14) = 1650
            .MSHFlexGrid1.ColAlignment(14) = 7
            .MSHFlexGrid1.ColAlignmentFixed(14) = 1
            .MSHFlexGrid1.TextMatrix(0, 15) = "Private Mark Auto"
            .MSHFlexGrid1.ColWidth(15) = 1650
            .MSHFlexGrid1.ColAlignment(15) = 7
            .MSHFlexGrid1.ColAlignmentFixed(15) = 1
            .MSHFlexGrid1.TextMatrix(0, 16) = "For Company"
            .MSHFlexGrid1.ColWidth(16) = 1300
            .MSHFlexGrid1.ColAlignment(16) = 7
            .MSHFlexGrid1.ColAlignmentFixed(16) = 1
            .MSHFlexGrid1.TextMatrix(0, 17) = "Company Head"
            .MSHFlexGrid1.ColWidth(17) = 1500
            .MSHFlexGrid1.ColAlignment(17) = 7
            .MSHFlexGrid1.ColAlignmentFixed(17) = 1
            .MSHFlexGrid1.TextMatrix(0, 18) = "Comp Head App"
            .MSHFlexGrid1.ColWidth(18) = 1600
            .MSHFlexGrid1.ColAlignment(18) = 7
            .MSHFlexGrid1.ColAlignmentFixed(18) = 1
            .MSHFlexGrid1.TextMatrix(0, 19) = "Cash-Credit"
            .MSHFlexGrid1.ColWidth(19) = 1200
            .MSHFlexGrid1.ColAlignment(19) = 7
            .MSHFlexGrid1.ColAlignmentFixed(19) = 1
            ' Columns 20 to 28 continue the switch group with amountontax, DiscountBeforeTax,
            ' PrintOutstanding, the three totals, LessNetPayable, FullAddress and ActualCases. The
            ' label widths grow with the label length, for example 2000 for "Discount Before Tax".
            .MSHFlexGrid1.TextMatrix(0, 20) = "Amount On Tax"
            .MSHFlexGrid1.ColWidth(20) = 1500
            .MSHFlexGrid1.ColAlignment(20) = 7
            .MSHFlexGrid1.ColAlignmentFixed(20) = 1
            .MSHFlexGrid1.TextMatrix(0, 21) = "Discount Before Tax"
            .MSHFlexGrid1.ColWidth(21) = 2000
            .MSHFlexGrid1.ColAlignment(21) = 7
            .MSHFlexGrid1.ColAlignmentFixed(21) = 1
            .MSHFlexGrid1.TextMatrix(0, 22) = "Print Outstandings"
            .MSHFlexGrid1.ColWidth(22) = 1800
            .MSHFlexGrid1.ColAlignment(22) = 7
            .MSHFlexGrid1.ColAlignmentFixed(22) = 1
            .MSHFlexGrid1.TextMatrix(0, 23) = "Amount Total"
            .MSHFlexGrid1.ColWidth(23) = 1350
            .MSHFlexGrid1.ColAlignment(23) = 7
            .MSHFlexGrid1.ColAlignmentFixed(23) = 1
            .MSHFlexGrid1.TextMatrix(0, 24) = "Tax Total"
            .MSHFlexGrid1.ColWidth(24) = 1100
            .MSHFlexGrid1.ColAlignment(24) = 7
            .MSHFlexGrid1.ColAlignmentFixed(24) = 1
            .MSHFlexGrid1.TextMatrix(0, 25) = "Discount Total"
            .MSHFlexGrid1.ColWidth(25) = 1500
            .MSHFlexGrid1.ColAlignment(25) = 7
            .MSHFlexGrid1.ColAlignmentFixed(25) = 1
            .MSHFlexGrid1.TextMatrix(0, 26) = "Less Net Payable"
            .MSHFlexGrid1.ColWidth(26) = 1700
            .MSHFlexGrid1.ColAlignment(26) = 7
            .MSHFlexGrid1.ColAlignmentFixed(26) = 1
            .MSHFlexGrid1.TextMatrix(0, 27) = "Full Address"
            .MSHFlexGrid1.ColWidth(27) = 1300
            .MSHFlexGrid1.ColAlignment(27) = 7
            .MSHFlexGrid1.ColAlignmentFixed(27) = 1
            .MSHFlexGrid1.TextMatrix(0, 28) = "Actual Cases"
            .MSHFlexGrid1.ColWidth(28) = 1300
            .MSHFlexGrid1.ColAlignment(28) = 7
            .MSHFlexGrid1.ColAlignmentFixed(28) = 1
            ' The database field for this column is written [E&OE] in the query because the name
            ' contains an ampersand; the grid label uses the plain text.
            .MSHFlexGrid1.TextMatrix(0, 29) = "E&OE"
            .MSHFlexGrid1.ColWidth(29) = 700
            .MSHFlexGrid1.ColAlignment(29) = 7
            .MSHFlexGrid1.ColAlignmentFixed(29) = 1
            .MSHFlexGrid1.TextMatrix(0, 30) = "Multi MRP"
            .MSHFlexGrid1.ColWidth(30) = 1100
            .MSHFlexGrid1.ColAlignment(30) = 7
            .MSHFlexGrid1.ColAlignmentFixed(30) = 1
            .MSHFlexGrid1.TextMatrix(0, 31) = "Qty With Pack"
            .MSHFlexGrid1.ColWidth(31) = 1400
            .MSHFlexGrid1.ColAlignment(31) = 7
            .MSHFlexGrid1.ColAlignmentFixed(31) = 1
            .MSHFlexGrid1.TextMatrix(0, 32) = "Dis. AL Print"
            .MSHFlexGrid1.ColWidth(32) = 1200
            .MSHFlexGrid1.ColAlignment(32) = 7
            .MSHFlexGrid1.ColAlignmentFixed(32) = 1
            .MSHFlexGrid1.TextMatrix(0, 33) = "Net Without RS"
            .MSHFlexGrid1.ColWidth(33) = 1500
            .MSHFlexGrid1.ColAlignment(33) = 7
            .MSHFlexGrid1.ColAlignmentFixed(33) = 1
            .MSHFlexGrid1.TextMatrix(0, 34) = "Net Total"
            .MSHFlexGrid1.ColWidth(34) = 1100
            .MSHFlexGrid1.ColAlignment(34) = 7
            .MSHFlexGrid1.ColAlignmentFixed(34) = 1
            .MSHFlexGrid1.TextMatrix(0, 35) = "Print Tax Type"
            .MSHFlexGrid1.ColWidth(35) = 1500
            .MSHFlexGrid1.ColAlignment(35) = 7
            .MSHFlexGrid1.ColAlignmentFixed(35) = 1
            ' Columns 36 and 39 come from distributionpara, so they are blank for records that
            ' have no matching distributionpara row. Columns 37 and 38 are the discount1 print
            ' settings from distributionparameter.
            .MSHFlexGrid1.TextMatrix(0, 36) = "Product Multiline"
            .MSHFlexGrid1.ColWidth(36) = 1600
            .MSHFlexGrid1.ColAlignment(36) = 7
            .MSHFlexGrid1.ColAlignmentFixed(36) = 1
            .MSHFlexGrid1.TextMatrix(0, 37) = "Discount1 Print On"
            .MSHFlexGrid1.ColWidth(37) = 1800
            .MSHFlexGrid1.ColAlignment(37) = 7
            .MSHFlexGrid1.ColAlignmentFixed(37) = 1
            .MSHFlexGrid1.TextMatrix(0, 38) = "Discount1 Print Per"
            .MSHFlexGrid1.ColWidth(38) = 1800
            .MSHFlexGrid1.ColAlignment(38) = 7
            .MSHFlexGrid1.ColAlignmentFixed(38) = 1
            .MSHFlexGrid1.TextMatrix(0, 39) = "MRP Total With Free"
            .MSHFlexGrid1.ColWidth(39) = 1950
            .MSHFlexGrid1.ColAlignment(39) = 7
            .MSHFlexGrid1.ColAlignmentFixed(39) = 1
            ' Columns 40 to 44 are the SubTotal settings, followed by customhead, headrefby,
            ' hline, HeaderSize and Hlinestyle in columns 45 to 49.
            .MSHFlexGrid1.TextMatrix(0, 40) = "Sub Total Tax"
            .MSHFlexGrid1.ColWidth(40) = 1400
            .MSHFlexGrid1.ColAlignment(40) = 7
            .MSHFlexGrid1.ColAlignmentFixed(40) = 1
            .MSHFlexGrid1.TextMatrix(0, 41) = "Sub Total Prod Discount"
            .MSHFlexGrid1.ColWidth(41) = 2200
            .MSHFlexGrid1.ColAlignment(41) = 7
            .MSHFlexGrid1.ColAlignmentFixed(41) = 1
            .MSHFlexGrid1.TextMatrix(0, 42) = "Sub Total Tot"
            .MSHFlexGrid1.ColWidth(42) = 1400
            .MSHFlexGrid1.ColAlignment(42) = 7
            .MSHFlexGrid1.ColAlignmentFixed(42) = 1
            .MSHFlexGrid1.TextMatrix(0, 43) = "Sub Total Cash Dis"
            .MSHFlexGrid1.ColWidth(43) = 1850
            .MSHFlexGrid1.ColAlignment(43) = 7
            .MSHFlexGrid1.ColAlignmentFixed(43) = 1
            .MSHFlexGrid1.TextMatrix(0, 44) = "Sub Total Other Adj"
            .MSHFlexGrid1.ColWidth(44) = 1900
            .MSHFlexGrid1.ColAlignment(44) = 7
            .MSHFlexGrid1.ColAlignmentFixed(44) = 1
            .MSHFlexGrid1.TextMatrix(0, 45) = "Custom Head"
            .MSHFlexGrid1.ColWidth(45) = 1200
            .MSHFlexGrid1.ColAlignment(45) = 7
            .MSHFlexGrid1.ColAlignmentFixed(45) = 1
            .MSHFlexGrid1.TextMatrix(0, 46) = "Head Ref By"
            .MSHFlexGrid1.ColWidth(46) = 1200
            .MSHFlexGrid1.ColAlignment(46) = 7
            .MSHFlexGrid1.ColAlignmentFixed(46) = 1
            .MSHFlexGrid1.TextMatrix(0, 47) = "Header Line"
            .MSHFlexGrid1.ColWidth(47) = 1200
            .MSHFlexGrid1.ColAlignment(47) = 7
            .MSHFlexGrid1.ColAlignmentFixed(47) = 1
            .MSHFlexGrid1.TextMatrix(0, 48) = "Header Size"
            .MSHFlexGrid1.ColWidth(48) = 1200
            .MSHFlexGrid1.ColAlignment(48) = 7
            .MSHFlexGrid1.ColAlignmentFixed(48) = 1
            .MSHFlexGrid1.TextMatrix(0, 49) = "H.Line Style"
            .MSHFlexGrid1.ColWidth(49) = 1200
            .MSHFlexGrid1.ColAlignment(49) = 7
            .MSHFlexGrid1.ColAlignmentFixed(49) = 1
            ' Columns 50 to 59 receive only the empty placeholders selected in StrOrd. The actual
            ' headline1 to headline10 texts are shown in MSHFlexGrid2, matched to a row here by
            ' recordname.
            .MSHFlexGrid1.TextMatrix(0, 50) = "Header Line1"
            .MSHFlexGrid1.ColWidth(50) = 3000
            .MSHFlexGrid1.ColAlignment(50) = 1
            .MSHFlexGrid1.ColAlignmentFixed(50) = 1
            .MSHFlexGrid1.TextMatrix(0, 51) = "Header Line2"
            .MSHFlexGrid1.ColWidth(51) = 3000
            .MSHFlexGrid1.ColAlignment(51) = 1
            .MSHFlexGrid1.ColAlignmentFixed(51) = 1
            .MSHFlexGrid1.TextMatrix(0, 52) = "Header Line3"
            .MSHFlexGrid1.ColWidth(52) = 3000
            .MSHFlexGrid1.ColAlignment(52) = 1
            .MSHFlexGrid1.ColAlignmentFixed(52) = 1
            .MSHFlexGrid1.TextMatrix(0, 53) = "Header Line4"
            .MSHFlexGrid1.ColWidth(53) = 3000
            .MSHFlexGrid1.ColAlignment(53) = 1
            .MSHFlexGrid1.ColAlignmentFixed(53) = 1
            .MSHFlexGrid1.TextMatrix(0, 54) = "Header Line5"
            .MSHFlexGrid1.ColWidth(54) = 3000
            .MSHFlexGrid1.ColAlignment(54) = 1
            .MSHFlexGrid1.ColAlignmentFixed(54) = 1
            .MSHFlexGrid1.TextMatrix(0, 55) = "Header Line6"
            .MSHFlexGrid1.ColWidth(55) = 3000
            .MSHFlexGrid1.ColAlignment(55) = 1
            .MSHFlexGrid1.ColAlignmentFixed(55) = 1
            .MSHFlexGrid1.TextMatrix(0, 56) = "Header Line7"
            .MSHFlexGrid1.ColWidth(56) = 3000
            .MSHFlexGrid1.ColAlignment(56) = 1
            .MSHFlexGrid1.ColAlignmentFixed(56) = 1
            .MSHFlexGrid1.TextMatrix(0, 57) = "Header Line8"
            .MSHFlexGrid1.ColWidth(57) = 3000
            .MSHFlexGrid1.ColAlignment(57) = 1
            .MSHFlexGrid1.ColAlignmentFixed(57) = 1
            .MSHFlexGrid1.TextMatrix(0, 58) = "Header Line9"
            .MSHFlexGrid1.ColWidth(58) = 3000
            .MSHFlexGrid1.ColAlignment(58) = 1
            .MSHFlexGrid1.ColAlignmentFixed(58) = 1
            .MSHFlexGrid1.TextMatrix(0, 59) = "Header Line10"
            .MSHFlexGrid1.ColWidth(59) = 3000
            .MSHFlexGrid1.ColAlignment(59) = 1
            .MSHFlexGrid1.ColAlignmentFixed(59) = 1
            ' Columns 60 and 61 are the party name caption and its print size. The caption is
            ' left-aligned as text and the size is right-aligned as a number.
            .MSHFlexGrid1.TextMatrix(0, 60) = "Party Name Print"
            .MSHFlexGrid1.ColWidth(60) = 2000
            .MSHFlexGrid1.ColAlignment(60) = 1
            .MSHFlexGrid1.ColAlignmentFixed(60) = 1
            .MSHFlexGrid1.TextMatrix(0, 61) = "Print Size"
            .MSHFlexGrid1.ColWidth(61) = 1000
            .MSHFlexGrid1.ColAlignment(61) = 7
            .MSHFlexGrid1.ColAlignmentFixed(61) = 1
            ' Columns 62 to 86 hold the caption texts printed beside each invoice detail and total
            ' line, such as invoice number, order, challan, permits, transport, discounts and
            ' totals. Each is 2000 wide and left-aligned.
            .MSHFlexGrid1.TextMatrix(0, 62) = "Invoice No Print"
            .MSHFlexGrid1.ColWidth(62) = 2000
            .MSHFlexGrid1.ColAlignment(62) = 1
            .MSHFlexGrid1.ColAlignmentFixed(62) = 1
            .MSHFlexGrid1.TextMatrix(0, 63) = "Invoice Date Print"
            .MSHFlexGrid1.ColWidth(63) = 2000
            .MSHFlexGrid1.ColAlignment(63) = 1
            .MSHFlexGrid1.ColAlignmentFixed(63) = 1
            .MSHFlexGrid1.TextMatrix(0, 64) = "Order No Print"
            .MSHFlexGrid1.ColWidth(64) = 2000
            .MSHFlexGrid1.ColAlignment(64) = 1
            .MSHFlexGrid1.ColAlignmentFixed(64) = 1
            .MSHFlexGrid1.TextMatrix(0, 65) = "Order Date Print"
            .MSHFlexGrid1.ColWidth(65) = 2000
            .MSHFlexGrid1.ColAlignment(65) = 1
            .MSHFlexGrid1.ColAlignmentFixed(65) = 1
            .MSHFlexGrid1.TextMatrix(0, 66) = "Challan No Print"
            .MSHFlexGrid1.ColWidth(66) = 2000
            .MSHFlexGrid1.ColAlignment(66) = 1
            .MSHFlexGrid1.ColAlignmentFixed(66) = 1
            .MSHFlexGrid1.TextMatrix(0, 67) = "Challan Date Print"
            .MSHFlexGrid1.ColWidth(67) = 2000
            .MSHFlexGrid1.ColAlignment(67) = 1
            .MSHFlexGrid1.ColAlignmentFixed(67) = 1
            .MSHFlexGrid1.TextMatrix(0, 68) = "DL No Print"
            .MSHFlexGrid1.ColWidth(68) = 2000
            .MSHFlexGrid1.ColAlignment(68) = 1
            .MSHFlexGrid1.ColAlignmentFixed(68) = 1
            .MSHFlexGrid1.TextMatrix(0, 69) = "CST No Print"
            .MSHFlexGrid1.ColWidth(69) = 2000
            .MSHFlexGrid1.ColAlignment(69) = 1
            .MSHFlexGrid1.ColAlignmentFixed(69) = 1
            .MSHFlexGrid1.TextMatrix(0, 70) = "BST No Print"
            .MSHFlexGrid1.ColWidth(70) = 2000
            .MSHFlexGrid1.ColAlignment(70) = 1
            .MSHFlexGrid1.ColAlignmentFixed(70) = 1
            ' Column 71 is noofcasesprint and column 72 is rdpermitprint. Both are caption texts
            ' like their neighbours.
            .MSHFlexGrid1.TextMatrix(0, 71) = "No Of Case Print"
            .MSHFlexGrid1.ColWidth(71) = 2000
            .MSHFlexGrid1.ColAlignment(71) = 1
            .MSHFlexGrid1.ColAlignmentFixed(71) = 1
            .MSHFlexGrid1.TextMatrix(0, 72) = "Road Permit Print"
            .MSHFlexGrid1.ColWidth(72) = 2000
            .MSHFlexGrid1.ColAlignment(72) = 1
            .MSHFlexGrid1.ColAlignmentFixed(72) = 1
            .MSHFlexGrid1.TextMatrix(0, 73) = "Bank Print"
            .MSHFlexGrid1.ColWidth(73) = 2000
            .MSHFlexGrid1.ColAlignment(73) = 1
            .MSHFlexGrid1.ColAlignmentFixed(73) = 1
            .MSHFlexGrid1.TextMatrix(0, 74) = "Through Print"
            .MSHFlexGrid1.ColWidth(74) = 2000
            .MSHFlexGrid1.ColAlignment(74) = 1
            .MSHFlexGrid1.ColAlignmentFixed(74) = 1
            .MSHFlexGrid1.TextMatrix(0, 75) = "LR No Print"
            .MSHFlexGrid1.ColWidth(75) = 2000
            .MSHFlexGrid1.ColAlignment(75) = 1
            .MSHFlexGrid1.ColAlignmentFixed(75) = 1
            .MSHFlexGrid1.TextMatrix(0, 76) = "LR Date Print"
            .MSHFlexGrid1.ColWidth(76) = 2000
            .MSHFlexGrid1.ColAlignment(76) = 1
            .MSHFlexGrid1.ColAlignmentFixed(76) = 1
            .MSHFlexGrid1.TextMatrix(0, 77) = "Frieght Paid Print"
            .MSHFlexGrid1.ColWidth(77) = 2000
            .MSHFlexGrid1.ColAlignment(77) = 1
            .MSHFlexGrid1.ColAlignmentFixed(77) = 1
            .MSHFlexGrid1.TextMatrix(0, 78) = "Dis By Prod Print"
            .MSHFlexGrid1.ColWidth(78) = 2000
            .MSHFlexGrid1.ColAlignment(78) = 1
            .MSHFlexGrid1.ColAlignmentFixed(78) = 1
            .MSHFlexGrid1.TextMatrix(0, 79) = "Prod Discount Print"
            .MSHFlexGrid1.ColWidth(79) = 2000
            .MSHFlexGrid1.ColAlignment(79) = 1
            .MSHFlexGrid1.ColAlignmentFixed(79) = 1
            ' Columns 80 to 85 are the captions for the amount, discount, grand total, other
            ' adjustment, rounding and net payable lines of the totals area.
            .MSHFlexGrid1.TextMatrix(0, 80) = "Amount Print"
            .MSHFlexGrid1.ColWidth(80) = 2000
            .MSHFlexGrid1.ColAlignment(80) = 1
            .MSHFlexGrid1.ColAlignmentFixed(80) = 1
            .MSHFlexGrid1.TextMatrix(0, 81) = "Less Discount Print"
            .MSHFlexGrid1.ColWidth(81) = 2000
            .MSHFlexGrid1.ColAlignment(81) = 1
            .MSHFlexGrid1.ColAlignmentFixed(81) = 1
            .MSHFlexGrid1.TextMatrix(0, 82) = "Grand Total Print"
            .MSHFlexGrid1.ColWidth(82) = 2000
            .MSHFlexGrid1.ColAlignment(82) = 1
            .MSHFlexGrid1.ColAlignmentFixed(82) = 1
            .MSHFlexGrid1.TextMatrix(0, 83) = "Other Adj Print"
            .MSHFlexGrid1.ColWidth(83) = 2000
            .MSHFlexGrid1.ColAlignment(83) = 1
            .MSHFlexGrid1.ColAlignmentFixed(83) = 1
            .MSHFlexGrid1.TextMatrix(0, 84) = "Rounded off Print"
            .MSHFlexGrid1.ColWidth(84) = 2000
            .MSHFlexGrid1.ColAlignment(84) = 1
            .MSHFlexGrid1.ColAlignmentFixed(84) = 1
            .MSHFlexGrid1.TextMatrix(0, 85) = "Net Payable Print"
            .MSHFlexGrid1.ColWidth(85) = 2000
            .MSHFlexGrid1.ColAlignment(85) = 1
            .MSHFlexGrid1.ColAlignmentFixed(85) = 1
            .MSHFlexGrid1.TextMatrix(0, 86) = "No Of Item Print"
            .MSHFlexGrid1.ColWidth(86) = 2000
            .MSHFlexGrid1.ColAlignment(86) = 1
            .MSHFlexGrid1.ColAlignmentFixed(86) = 1
            ' Column 87 is the only position value inside the caption block, so it is narrower and
            ' right-aligned.
            .MSHFlexGrid1.TextMatrix(0, 87) = "No Of Item Col"
            .MSHFlexGrid1.ColWidth(87) = 1500
            .MSHFlexGrid1.ColAlignment(87) = 7
            .MSHFlexGrid1.ColAlignmentFixed(87) = 1
            ' Columns 88 to 92 hold the captions for the five discount lines, discount1print to
            ' Discount5Print.
            .MSHFlexGrid1.TextMatrix(0, 88) = "Discount1 Print"
            .MSHFlexGrid1.ColWidth(88) = 2000
            .MSHFlexGrid1.ColAlignment(88) = 1
            .MSHFlexGrid1.ColAlignmentFixed(88) = 1
            .MSHFlexGrid1.TextMatrix(0, 89) = "Discount2 Print"
            .MSHFlexGrid1.ColWidth(89) = 2000
            .MSHFlexGrid1.ColAlignment(89) = 1
            .MSHFlexGrid1.ColAlignmentFixed(89) = 1
            .MSHFlexGrid1.TextMatrix(0, 90) = "Discount3 Print"
            .MSHFlexGrid1.ColWidth(90) = 2000
            .MSHFlexGrid1.ColAlignment(90) = 1
            .MSHFlexGrid1.ColAlignmentFixed(90) = 1
            .MSHFlexGrid1.TextMatrix(0, 91) = "Discount4 Print"
            .MSHFlexGrid1.ColWidth(91) = 2000
            .MSHFlexGrid1.ColAlignment(91) = 1
            .MSHFlexGrid1.ColAlignmentFixed(91) = 1
            .MSHFlexGrid1.TextMatrix(0, 92) = "Discount5 Print"
            .MSHFlexGrid1.ColWidth(92) = 2000
            .MSHFlexGrid1.ColAlignment(92) = 1
            .MSHFlexGrid1.ColAlignmentFixed(92) = 1
            .MSHFlexGrid1.TextMatrix(0, 93) = "Remarks Print"
            .MSHFlexGrid1.ColWidth(93) = 2000
            .MSHFlexGrid1.ColAlignment(93) = 1
            .MSHFlexGrid1.ColAlignmentFixed(93) = 1
            ' Column 94 holds RemarksStyle, the same field the InvType filter compares with its IN
            ' list. With a filter applied, every row shows one of the requested values here.
            .MSHFlexGrid1.TextMatrix(0, 94) = "Remarks Style"
            .MSHFlexGrid1.ColWidth(94) = 1300
            .MSHFlexGrid1.ColAlignment(94) = 7
            .MSHFlexGrid1.ColAlignmentFixed(94) = 1
            ' Columns 95 and 96 are the intimation type and its printed name. The name is
            ' left-aligned because it is text.
            .MSHFlexGrid1.TextMatrix(0, 95) = "Intimation Type"
            .MSHFlexGrid1.ColWidth(95) = 1500
            .MSHFlexGrid1.ColAlignment(95) = 7
            .MSHFlexGrid1.ColAlignmentFixed(95) = 1
            .MSHFlexGrid1.TextMatrix(0, 96) = "Intimation Print Name"
            .MSHFlexGrid1.ColWidth(96) = 2000
            .MSHFlexGrid1.ColAlignment(96) = 1
            .MSHFlexGrid1.ColAlignmentFixed(96) = 1
            ' Columns 97 to 102 are actualratecol, actualratescheme, netdiscvalue, totalvaluepos,
            ' QtyFreeLot and TaxTotalCol. netdiscvalue is the one left-aligned entry in this
            ' group.
            .MSHFlexGrid1.TextMatrix(0, 97) = "Actual Rate Col"
            .MSHFlexGrid1.ColWidth(97) = 1500
            .MSHFlexGrid1.ColAlignment(97) = 7
            .MSHFlexGrid1.ColAlignmentFixed(97) = 1
            .MSHFlexGrid1.TextMatrix(0, 98) = "Actual Rate Scheme"
            .MSHFlexGrid1.ColWidth(98) = 1900
            .MSHFlexGrid1.ColAlignment(98) = 7
            .MSHFlexGrid1.ColAlignmentFixed(98) = 1
            .MSHFlexGrid1.TextMatrix(0, 99) = "Net Disc Value"
            .MSHFlexGrid1.ColWidth(99) = 1500
            .MSHFlexGrid1.ColAlignment(99) = 1
            .MSHFlexGrid1.ColAlignmentFixed(99) = 1
            .MSHFlexGrid1.TextMatrix(0, 100) = "Total Value Pos"
            .MSHFlexGrid1.ColWidth(100) = 1550
            .MSHFlexGrid1.ColAlignment(100) = 7
            .MSHFlexGrid1.ColAlignmentFixed(100) = 1
            .MSHFlexGrid1.TextMatrix(0, 101) = "Qty Free Lot"
            .MSHFlexGrid1.ColWidth(101) = 1300
            .MSHFlexGrid1.ColAlignment(101) = 7
            .MSHFlexGrid1.ColAlignmentFixed(101) = 1
            .MSHFlexGrid1.TextMatrix(0, 102) = "Tax Total Col"
            .MSHFlexGrid1.ColWidth(102) = 1400
            .MSHFlexGrid1.ColAlignment(102) = 7
            .MSHFlexGrid1.ColAlignmentFixed(102) = 1
            ' From here the product-line fields run in groups of value, printed caption, column
            ' position and sometimes print size, alignment and style, starting with the serial
            ' number in columns 103 to 105.
            .MSHFlexGrid1.TextMatrix(0, 103) = "S.No"
            .MSHFlexGrid1.ColWidth(103) = 1000
            .MSHFlexGrid1.ColAlignment(103) = 7
            .MSHFlexGrid1.ColAlignmentFixed(103) = 1
            .MSHFlexGrid1.TextMatrix(0, 104) = "S.No Print"
            .MSHFlexGrid1.ColWidth(104) = 1500
            .MSHFlexGrid1.ColAlignment(104) = 1
            .MSHFlexGrid1.ColAlignmentFixed(104) = 1
            .MSHFlexGrid1.TextMatrix(0, 105) = "S.No Col"
            .MSHFlexGrid1.ColWidth(105) = 1000
            .MSHFlexGrid1.ColAlignment(105) = 7
            .MSHFlexGrid1.ColAlignmentFixed(105) = 1
            ' Columns 106 to 109 are the product field, its caption, its position and its print
            ' size. Only the caption is left-aligned.
            .MSHFlexGrid1.TextMatrix(0, 106) = "Product"
            .MSHFlexGrid1.ColWidth(106) = 1000
            .MSHFlexGrid1.ColAlignment(106) = 7
            .MSHFlexGrid1.ColAlignmentFixed(106) = 1
            .MSHFlexGrid1.TextMatrix(0, 107) = "Product Print"
            .MSHFlexGrid1.ColWidth(107) = 2000
            .MSHFlexGrid1.ColAlignment(107) = 1
            .MSHFlexGrid1.ColAlignmentFixed(107) = 1
            .MSHFlexGrid1.TextMatrix(0, 108) = "Product Col"
            .MSHFlexGrid1.ColWidth(108) = 1200
            .MSHFlexGrid1.ColAlignment(108) = 7
            .MSHFlexGrid1.ColAlignmentFixed(108) = 1
            .MSHFlexGrid1.TextMatrix(0, 109) = "Product Print Size"
            .MSHFlexGrid1.ColWidth(109) = 1800
            .MSHFlexGrid1.ColAlignment(109) = 7
            .MSHFlexGrid1.ColAlignmentFixed(109) = 1
            ' Columns 110 to 115 hold the product code group. The style in column 115 comes from
            ' distributionpara and can be blank; the others come from distributionparameter.
            .MSHFlexGrid1.TextMatrix(0, 110) = "Product Code"
            .MSHFlexGrid1.ColWidth(110) = 1350
            .MSHFlexGrid1.ColAlignment(110) = 7
            .MSHFlexGrid1.ColAlignmentFixed(110) = 1
            .MSHFlexGrid1.TextMatrix(0, 111) = "Product Code Print"
            .MSHFlexGrid1.ColWidth(111) = 2100
            .MSHFlexGrid1.ColAlignment(111) = 1
            .MSHFlexGrid1.ColAlignmentFixed(111) = 1
            .MSHFlexGrid1.TextMatrix(0, 112) = "Product Code Col"
            .MSHFlexGrid1.ColWidth(112) = 1700
            .MSHFlexGrid1.ColAlignment(112) = 7
            .MSHFlexGrid1.ColAlignmentFixed(112) = 1
            .MSHFlexGrid1.TextMatrix(0, 113) = "Product Code Print Siz"
            .MSHFlexGrid1.ColWidth(113) = 2200
            .MSHFlexGrid1.ColAlignment(113) = 7
            .MSHFlexGrid1.ColAlignmentFixed(113) = 1
            .MSHFlexGrid1.TextMatrix(0, 114) = "Product Code Align"
            .MSHFlexGrid1.ColWidth(114) = 1850
            .MSHFlexGrid1.ColAlignment(114) = 1
            .MSHFlexGrid1.ColAlignmentFixed(114) = 1
            .MSHFlexGrid1.TextMatrix(0, 115) = "Product Code Style"
            .MSHFlexGrid1.ColWidth(115) = 1850
            .MSHFlexGrid1.ColAlignment(115) = 7
            .MSHFlexGrid1.ColAlignmentFixed(115) = 1
            ' Columns 116 to 120 are the manufacturer group. The style in column 120 is read from
            ' distributionpara.MfgPrintStyle.
            .MSHFlexGrid1.TextMatrix(0, 116) = "MFG"
            .MSHFlexGrid1.ColWidth(116) = 1000
            .MSHFlexGrid1.ColAlignment(116) = 7
            .MSHFlexGrid1.ColAlignmentFixed(116) = 1
            .MSHFlexGrid1.TextMatrix(0, 117) = "MFG Print"
            .MSHFlexGrid1.ColWidth(117) = 2000
            .MSHFlexGrid1.ColAlignment(117) = 1
            .MSHFlexGrid1.ColAlignmentFixed(117) = 1
            .MSHFlexGrid1.TextMatrix(0, 118) = "MFG Col"
            .MSHFlexGrid1.ColWidth(118) = 1000
            .MSHFlexGrid1.ColAlignment(118) = 7
            .MSHFlexGrid1.ColAlignmentFixed(118) = 1
            .MSHFlexGrid1.TextMatrix(0, 119) = "MFG Print Size"
            .MSHFlexGrid1.ColWidth(119) = 1500
            .MSHFlexGrid1.ColAlignment(119) = 7
            .MSHFlexGrid1.ColAlignmentFixed(119) = 1
            .MSHFlexGrid1.TextMatrix(0, 120) = "MFG Style"
            .MSHFlexGrid1.ColWidth(120) = 1000
            .MSHFlexGrid1.ColAlignment(120) = 7
            .MSHFlexGrid1.ColAlignmentFixed(120) = 1
            ' Columns 121 to 124 are the packing group: pack, packingprint, packcol and
            ' packprintsize.
            .MSHFlexGrid1.TextMatrix(0, 121) = "Packing"
            .MSHFlexGrid1.ColWidth(121) = 1000
            .MSHFlexGrid1.ColAlignment(121) = 7
            .MSHFlexGrid1.ColAlignmentFixed(121) = 1
            .MSHFlexGrid1.TextMatrix(0, 122) = "Packing Print"
            .MSHFlexGrid1.ColWidth(122) = 2000
            .MSHFlexGrid1.ColAlignment(122) = 1
            .MSHFlexGrid1.ColAlignmentFixed(122) = 1
            .MSHFlexGrid1.TextMatrix(0, 123) = "Packing Col"
            .MSHFlexGrid1.ColWidth(123) = 1200
            .MSHFlexGrid1.ColAlignment(123) = 7
            .MSHFlexGrid1.ColAlignmentFixed(123) = 1
            .MSHFlexGrid1.TextMatrix(0, 124) = "Packing Print Size"
            .MSHFlexGrid1.ColWidth(124) = 1750
            .MSHFlexGrid1.ColAlignment(124) = 7
            .MSHFlexGrid1.ColAlignmentFixed(124) = 1
            ' Columns 125 to 128 are the MRP group. The style in column 128 comes from
            ' distributionpara.
            .MSHFlexGrid1.TextMatrix(0, 125) = "MRP"
            .MSHFlexGrid1.ColWidth(125) = 1000
            .MSHFlexGrid1.ColAlignment(125) = 7
            .MSHFlexGrid1.ColAlignmentFixed(125) = 1
            .MSHFlexGrid1.TextMatrix(0, 126) = "MRP Print"
            .MSHFlexGrid1.ColWidth(126) = 2000
            .MSHFlexGrid1.ColAlignment(126) = 1
            .MSHFlexGrid1.ColAlignmentFixed(126) = 1
            .MSHFlexGrid1.TextMatrix(0, 127) = "MRP Print Col"
            .MSHFlexGrid1.ColWidth(127) = 1500
            .MSHFlexGrid1.ColAlignment(127) = 7
            .MSHFlexGrid1.ColAlignmentFixed(127) = 1
            .MSHFlexGrid1.TextMatrix(0, 128) = "MRP Print Style"
            .MSHFlexGrid1.ColWidth(128) = 1500
            .MSHFlexGrid1.ColAlignment(128) = 7
            .MSHFlexGrid1.ColAlignmentFixed(128) = 1
            ' Columns 129 to 134 are the sale-rate group. Print size, alignment and style come
            ' from distributionpara, while value, caption and position come from
            ' distributionparameter.
            .MSHFlexGrid1.TextMatrix(0, 129) = "Sale Rate"
            .MSHFlexGrid1.ColWidth(129) = 1100
            .MSHFlexGrid1.ColAlignment(129) = 7
            .MSHFlexGrid1.ColAlignmentFixed(129) = 1
            .MSHFlexGrid1.TextMatrix(0, 130) = "Sale Rate Print"
            .MSHFlexGrid1.ColWidth(130) = 2000
            .MSHFlexGrid1.ColAlignment(130) = 1
            .MSHFlexGrid1.ColAlignmentFixed(130) = 1
            .MSHFlexGrid1.TextMatrix(0, 131) = "Sale Rate Col"
            .MSHFlexGrid1.ColWidth(131) = 1500
            .MSHFlexGrid1.ColAlignment(131) = 7
            .MSHFlexGrid1.ColAlignmentFixed(131) = 1
            .MSHFlexGrid1.TextMatrix(0, 132) = "Sale Rate Print Size"
            .MSHFlexGrid1.ColWidth(132) = 1900
            .MSHFlexGrid1.ColAlignment(132) = 7
            .MSHFlexGrid1.ColAlignmentFixed(132) = 1
            .MSHFlexGrid1.TextMatrix(0, 133) = "Sale Rate Align"
            .MSHFlexGrid1.ColWidth(133) = 1500
            .MSHFlexGrid1.ColAlignment(133) = 1
            .MSHFlexGrid1.ColAlignmentFixed(133) = 1
            .MSHFlexGrid1.TextMatrix(0, 134) = "Sale Rate Style"
            .MSHFlexGrid1.ColWidth(134) = 1500
            .MSHFlexGrid1.ColAlignment(134) = 7
            .MSHFlexGrid1.ColAlignmentFixed(134) = 1
            ' Columns 135 to 140 are the trade-rate group, split between the two tables in the
            ' same way as the sale-rate group.
            .MSHFlexGrid1.TextMatrix(0, 135) = "Trade Rate"
            .MSHFlexGrid1.ColWidth(135) = 1200
            .MSHFlexGrid1.ColAlignment(135) = 7
            .MSHFlexGrid1.ColAlignmentFixed(135) = 1
            .MSHFlexGrid1.TextMatrix(0, 136) = "Trade Rate Print"
            .MSHFlexGrid1.ColWidth(136) = 2000
            .MSHFlexGrid1.ColAlignment(136) = 1
            .MSHFlexGrid1.ColAlignmentFixed(136) = 1
            .MSHFlexGrid1.TextMatrix(0, 137) = "Trade Rate Col"
            .MSHFlexGrid1.ColWidth(137) = 1500
            .MSHFlexGrid1.ColAlignment(137) = 7
            .MSHFlexGrid1.ColAlignmentFixed(137) = 1
            .MSHFlexGrid1.TextMatrix(0, 138) = "Trade Rate Print Size"
            .MSHFlexGrid1.ColWidth(138) = 2000
            .MSHFlexGrid1.ColAlignment(138) = 7
            .MSHFlexGrid1.ColAlignmentFixed(138) = 1
            .MSHFlexGrid1.TextMatrix(0, 139) = "Trade Rate Align"
            .MSHFlexGrid1.ColWidth(139) = 1600
            .MSHFlexGrid1.ColAlignment(139) = 1
            .MSHFlexGrid1.ColAlignmentFixed(139) = 1
            .MSHFlexGrid1.TextMatrix(0, 140) = "Trade Rate Style"
            .MSHFlexGrid1.ColWidth(140) = 1600
            .MSHFlexGrid1.ColAlignment(140) = 7
            .MSHFlexGrid1.ColAlignmentFixed(140) = 1
            ' Columns 141 to 144 are the InstRate group. All four come from distributionpara, so
            ' all four are blank for records without a distributionpara row.
            .MSHFlexGrid1.TextMatrix(0, 141) = "Inst Rate"
            .MSHFlexGrid1.ColWidth(141) = 1100
            .MSHFlexGrid1.ColAlignment(141) = 7
            .MSHFlexGrid1.ColAlignmentFixed(141) = 1
            .MSHFlexGrid1.TextMatrix(0, 142) = "Inst Rate Print"
            .MSHFlexGrid1.ColWidth(142) = 2000
            .MSHFlexGrid1.ColAlignment(142) = 1
            .MSHFlexGrid1.ColAlignmentFixed(142) = 1
            .MSHFlexGrid1.TextMatrix(0, 143) = "Inst Rate Col"
            .MSHFlexGrid1.ColWidth(143) = 1500
            .MSHFlexGrid1.ColAlignment(143) = 7
            .MSHFlexGrid1.ColAlignmentFixed(143) = 1
            .MSHFlexGrid1.TextMatrix(0, 144) = "Inst Rate Print Size"
            .MSHFlexGrid1.ColWidth(144) = 1900
            .MSHFlexGrid1.ColAlignment(144) = 7
            .MSHFlexGrid1.ColAlignmentFixed(144) = 1
            ' Columns 145 to 148 are the net-rate group. Its caption column is right-aligned,
            ' unlike most caption columns.
            .MSHFlexGrid1.TextMatrix(0, 145) = "Net Rate"
            .MSHFlexGrid1.ColWidth(145) = 1100
            .MSHFlexGrid1.ColAlignment(145) = 7
            .MSHFlexGrid1.ColAlignmentFixed(145) = 1
            .MSHFlexGrid1.TextMatrix(0, 146) = "Net Rate Print"
            .MSHFlexGrid1.ColWidth(146) = 2000
            .MSHFlexGrid1.ColAlignment(146) = 7
            .MSHFlexGrid1.ColAlignmentFixed(146) = 1
            .MSHFlexGrid1.TextMatrix(0, 147) = "Net Rate Col"
            .MSHFlexGrid1.ColWidth(147) = 1500
            .MSHFlexGrid1.ColAlignment(147) = 7
            .MSHFlexGrid1.ColAlignmentFixed(147) = 1
            .MSHFlexGrid1.TextMatrix(0, 148) = "Net Rate Style"
            .MSHFlexGrid1.ColWidth(148) = 1500
            .MSHFlexGrid1.ColAlignment(148) = 7
            .MSHFlexGrid1.ColAlignmentFixed(148) = 1
            ' Columns 149 to 152 are the excise group, all read from distributionpara.
            .MSHFlexGrid1.TextMatrix(0, 149) = "Excise"
            .MSHFlexGrid1.ColWidth(149) = 1000
            .MSHFlexGrid1.ColAlignment(149) = 7
            .MSHFlexGrid1.ColAlignmentFixed(149) = 1
            .MSHFlexGrid1.TextMatrix(0, 150) = "Excise Print"
            .MSHFlexGrid1.ColWidth(150) = 2000
            .MSHFlexGrid1.ColAlignment(150) = 1
            .MSHFlexGrid1.ColAlignmentFixed(150) = 1
            .MSHFlexGrid1.TextMatrix(0, 151) = "Excise Col"
            .MSHFlexGrid1.ColWidth(151) = 1200
            .MSHFlexGrid1.ColAlignment(151) = 7
            .MSHFlexGrid1.ColAlignmentFixed(151) = 1
            .MSHFlexGrid1.TextMatrix(0, 152) = "Excise Print Size"
            .MSHFlexGrid1.ColWidth(152) = 1700
            .MSHFlexGrid1.ColAlignment(152) = 7
            .MSHFlexGrid1.ColAlignmentFixed(152) = 1
            ' Columns 153 to 158 are the manufacturing-date and expiry-date groups: value, caption
            ' and position each.
            .MSHFlexGrid1.TextMatrix(0, 153) = "MFG Date"
            .MSHFlexGrid1.ColWidth(153) = 1000
            .MSHFlexGrid1.ColAlignment(153) = 7
            .MSHFlexGrid1.ColAlignmentFixed(153) = 1
            .MSHFlexGrid1.TextMatrix(0, 154) = "MFG Date Print"
            .MSHFlexGrid1.ColWidth(154) = 2000
            .MSHFlexGrid1.ColAlignment(154) = 1
            .MSHFlexGrid1.ColAlignmentFixed(154) = 1
            .MSHFlexGrid1.TextMatrix(0, 155) = "MFG Date Col"
            .MSHFlexGrid1.ColWidth(155) = 1500
            .MSHFlexGrid1.ColAlignment(155) = 7
            .MSHFlexGrid1.ColAlignmentFixed(155) = 1
            .MSHFlexGrid1.TextMatrix(0, 156) = "EXP Date"
            .MSHFlexGrid1.ColWidth(156) = 1000
            .MSHFlexGrid1.ColAlignment(156) = 7
            .MSHFlexGrid1.ColAlignmentFixed(156) = 1
            .MSHFlexGrid1.TextMatrix(0, 157) = "EXP Date Print"
            .MSHFlexGrid1.ColWidth(157) = 2000
            .MSHFlexGrid1.ColAlignment(157) = 1
            .MSHFlexGrid1.ColAlignmentFixed(157) = 1
            .MSHFlexGrid1.TextMatrix(0, 158) = "EXP Date Col"
            .MSHFlexGrid1.ColWidth(158) = 1500
            .MSHFlexGrid1.ColAlignment(158) = 7
            .MSHFlexGrid1.ColAlignmentFixed(158) = 1
            ' Column 159 is distributionpara.Rack, the last field of StrOrd and so the last column
            ' of the left paste.
            .MSHFlexGrid1.TextMatrix(0, 159) = "Rack"
            .MSHFlexGrid1.ColWidth(159) = 1000
            .MSHFlexGrid1.ColAlignment(159) = 7
            .MSHFlexGrid1.ColAlignmentFixed(159) = 1
            ' Column 160 begins the StrDes fields with RackPrintName. The rack group continues
            ' with RackCol and RackPrintSize, so it spans both halves.
            .MSHFlexGrid1.TextMatrix(0, 160) = "Rack Print"
            .MSHFlexGrid1.ColWidth(160) = 2000
            .MSHFlexGrid1.ColAlignment(160) = 1
            .MSHFlexGrid1.ColAlignmentFixed(160) = 1
            .MSHFlexGrid1.TextMatrix(0, 161) = "Rack Col"
            .MSHFlexGrid1.ColWidth(161) = 1000
            .MSHFlexGrid1.ColAlignment(161) = 7
            .MSHFlexGrid1.ColAlignmentFixed(161) = 1
            .MSHFlexGrid1.TextMatrix(0, 162) = "Rack Print Size"
            .MSHFlexGrid1.ColWidth(162) = 1500
            .MSHFlexGrid1.ColAlignment(162) = 7
            .MSHFlexGrid1.ColAlignmentFixed(162) = 1
            ' Columns 163 to 171 are the batch group and the BatchToPrint group, including their
            ' print sizes and the text alignment in column 171.
            .MSHFlexGrid1.TextMatrix(0, 163) = "Batch No"
            .MSHFlexGrid1.ColWidth(163) = 1000
            .MSHFlexGrid1.ColAlignment(163) = 7
            .MSHFlexGrid1.ColAlignmentFixed(163) = 1
            .MSHFlexGrid1.TextMatrix(0, 164) = "Batch No Print"
            .MSHFlexGrid1.ColWidth(164) = 2000
            .MSHFlexGrid1.ColAlignment(164) = 1
            .MSHFlexGrid1.ColAlignmentFixed(164) = 1
            .MSHFlexGrid1.TextMatrix(0, 165) = "Batch No Col"
            .MSHFlexGrid1.ColWidth(165) = 1500
            .MSHFlexGrid1.ColAlignment(165) = 7
            .MSHFlexGrid1.ColAlignmentFixed(165) = 1
            .MSHFlexGrid1.TextMatrix(0, 166) = "Batch Print Size"
            .MSHFlexGrid1.ColWidth(166) = 1600
            .MSHFlexGrid1.ColAlignment(166) = 7
            .MSHFlexGrid1.ColAlignmentFixed(166) = 1
            .MSHFlexGrid1.TextMatrix(0, 167) = "Batch To Print"
            .MSHFlexGrid1.ColWidth(167) = 1500
            .MSHFlexGrid1.ColAlignment(167) = 7
            .MSHFlexGrid1.ColAlignmentFixed(167) = 1
            .MSHFlexGrid1.TextMatrix(0, 168) = "Batch To Print Name"
            .MSHFlexGrid1.ColWidth(168) = 2000
            .MSHFlexGrid1.ColAlignment(168) = 1
            .MSHFlexGrid1.ColAlignmentFixed(168) = 1
            .MSHFlexGrid1.TextMatrix(0, 169) = "Batch To Print Col"
            .MSHFlexGrid1.ColWidth(169) = 1800
            .MSHFlexGrid1.ColAlignment(169) = 7
            .MSHFlexGrid1.ColAlignmentFixed(169) = 1
            .MSHFlexGrid1.TextMatrix(0, 170) = "Batch To Print Size"
            .MSHFlexGrid1.ColWidth(170) = 1800
            .MSHFlexGrid1.ColAlignment(170) = 7
            .MSHFlexGrid1.ColAlignmentFixed(170) = 1
            .MSHFlexGrid1.TextMatrix(0, 171) = "Batch To Print Align"
            .MSHFlexGrid1.ColWidth(171) = 1900
            .MSHFlexGrid1.ColAlignment(171) = 1
            .MSHFlexGrid1.ColAlignmentFixed(171) = 1
            ' Columns 172 to 178 are quantity and free quantity. Quantity also has an alignment
            ' setting in column 175.
            .MSHFlexGrid1.TextMatrix(0, 172) = "Quantity"
            .MSHFlexGrid1.ColWidth(172) = 1000
            .MSHFlexGrid1.ColAlignment(172) = 7
            .MSHFlexGrid1.ColAlignmentFixed(172) = 1
            .MSHFlexGrid1.TextMatrix(0, 173) = "Quantity Print"
            .MSHFlexGrid1.ColWidth(173) = 2000
            .MSHFlexGrid1.ColAlignment(173) = 1
            .MSHFlexGrid1.ColAlignmentFixed(173) = 1
            .MSHFlexGrid1.TextMatrix(0, 174) = "Quantity Col"
            .MSHFlexGrid1.ColWidth(174) = 1500
            .MSHFlexGrid1.ColAlignment(174) = 7
            .MSHFlexGrid1.ColAlignmentFixed(174) = 1
            .MSHFlexGrid1.TextMatrix(0, 175) = "Quantity Align"
            .MSHFlexGrid1.ColWidth(175) = 1500
            .MSHFlexGrid1.ColAlignment(175) = 1
            .MSHFlexGrid1.ColAlignmentFixed(175) = 1
            .MSHFlexGrid1.TextMatrix(0, 176) = "Free Qty"
            .MSHFlexGrid1.ColWidth(176) = 1000
            .MSHFlexGrid1.ColAlignment(176) = 7
            .MSHFlexGrid1.ColAlignmentFixed(176) = 1
            .MSHFlexGrid1.TextMatrix(0, 177) = "Free Qty Print"
            .MSHFlexGrid1.ColWidth(177) = 2000
            .MSHFlexGrid1.ColAlignment(177) = 1
            .MSHFlexGrid1.ColAlignmentFixed(177) = 1
            .MSHFlexGrid1.TextMatrix(0, 178) = "Free Qty Col"
            .MSHFlexGrid1.ColWidth(178) = 1500
            .MSHFlexGrid1.ColAlignment(178) = 7
            .MSHFlexGrid1.ColAlignmentFixed(178) = 1
            ' Columns 179 to 188 are the RplQty and PackQty groups, five columns each: value,
            ' caption, position, print size and alignment. The RplQty fields come from
            ' distributionpara.
            .MSHFlexGrid1.TextMatrix(0, 179) = "Rpl Qty"
            .MSHFlexGrid1.ColWidth(179) = 1000
            .MSHFlexGrid1.ColAlignment(179) = 7
            .MSHFlexGrid1.ColAlignmentFixed(179) = 1
            .MSHFlexGrid1.TextMatrix(0, 180) = "Rpl Qty Print"
            .MSHFlexGrid1.ColWidth(180) = 2000
            .MSHFlexGrid1.ColAlignment(180) = 1
            .MSHFlexGrid1.ColAlignmentFixed(180) = 1
            .MSHFlexGrid1.TextMatrix(0, 181) = "Rpl Qty Col"
            .MSHFlexGrid1.ColWidth(181) = 1300
            .MSHFlexGrid1.ColAlignment(181) = 7
            .MSHFlexGrid1.ColAlignmentFixed(181) = 1
            .MSHFlexGrid1.TextMatrix(0, 182) = "Rpl Qty Print Size"
            .MSHFlexGrid1.ColWidth(182) = 1800
            .MSHFlexGrid1.ColAlignment(182) = 7
            .MSHFlexGrid1.ColAlignmentFixed(182) = 1
            .MSHFlexGrid1.TextMatrix(0, 183) = "Rpl Qty Align"
            .MSHFlexGrid1.ColWidth(183) = 1400
            .MSHFlexGrid1.ColAlignment(183) = 1
            .MSHFlexGrid1.ColAlignmentFixed(183) = 1
            .MSHFlexGrid1.TextMatrix(0, 184) = "Pack Qty"
            .MSHFlexGrid1.ColWidth(184) = 1000
            .MSHFlexGrid1.ColAlignment(184) = 7
            .MSHFlexGrid1.ColAlignmentFixed(184) = 1
            .MSHFlexGrid1.TextMatrix(0, 185) = "Pack Qty Print"
            .MSHFlexGrid1.ColWidth(185) = 2000
            .MSHFlexGrid1.ColAlignment(185) = 1
            .MSHFlexGrid1.ColAlignmentFixed(185) = 1
            .MSHFlexGrid1.TextMatrix(0, 186) = "Pack Qty Col"
            .MSHFlexGrid1.ColWidth(186) = 1300
            .MSHFlexGrid1.ColAlignment(186) = 7
            .MSHFlexGrid1.ColAlignmentFixed(186) = 1
            .MSHFlexGrid1.TextMatrix(0, 187) = "Pack Qty Print Size"
            .MSHFlexGrid1.ColWidth(187) = 1800
            .MSHFlexGrid1.ColAlignment(187) = 7
            .MSHFlexGrid1.ColAlignmentFixed(187) = 1
            .MSHFlexGrid1.TextMatrix(0, 188) = "Pack Qty Align"
            .MSHFlexGrid1.ColWidth(188) = 1400
            .MSHFlexGrid1.ColAlignment(188) = 1
            .MSHFlexGrid1.ColAlignmentFixed(188) = 1
            ' Columns 189 to 199 are the tax-rate, discount-rate and amount-rate groups. Tax rate
            ' also carries a print size and an alignment.
            .MSHFlexGrid1.TextMatrix(0, 189) = "Tax Rate"
            .MSHFlexGrid1.ColWidth(189) = 1000
            .MSHFlexGrid1.ColAlignment(189) = 7
            .MSHFlexGrid1.ColAlignmentFixed(189) = 1
            .MSHFlexGrid1.TextMatrix(0, 190) = "Tax Rate Print"
            .MSHFlexGrid1.ColWidth(190) = 2000
            .MSHFlexGrid1.ColAlignment(190) = 1
            .MSHFlexGrid1.ColAlignmentFixed(190) = 1
            .MSHFlexGrid1.TextMatrix(0, 191) = "Tax Rate Col"
            .MSHFlexGrid1.ColWidth(191) = 1500
            .MSHFlexGrid1.ColAlignment(191) = 7
            .MSHFlexGrid1.ColAlignmentFixed(191) = 1
            .MSHFlexGrid1.TextMatrix(0, 192) = "Tax Rate Print Size"
            .MSHFlexGrid1.ColWidth(192) = 1900
            .MSHFlexGrid1.ColAlignment(192) = 7
            .MSHFlexGrid1.ColAlignmentFixed(192) = 1
            .MSHFlexGrid1.TextMatrix(0, 193) = "Tax Rate Align"
            .MSHFlexGrid1.ColWidth(193) = 1500
            .MSHFlexGrid1.ColAlignment(193) = 1
            .MSHFlexGrid1.ColAlignmentFixed(193) = 1
            .MSHFlexGrid1.TextMatrix(0, 194) = "Discount Rate"
            .MSHFlexGrid1.ColWidth(194) = 1500
            .MSHFlexGrid1.ColAlignment(194) = 7
            .MSHFlexGrid1.ColAlignmentFixed(194) = 1
            .MSHFlexGrid1.TextMatrix(0, 195) = "Discount Rate Print"
            .MSHFlexGrid1.ColWidth(195) = 2000
            .MSHFlexGrid1.ColAlignment(195) = 1
            .MSHFlexGrid1.ColAlignmentFixed(195) = 1
            .MSHFlexGrid1.TextMatrix(0, 196) = "Discount Rate Col"
            .MSHFlexGrid1.ColWidth(196) = 1750
            .MSHFlexGrid1.ColAlignment(196) = 7
            .MSHFlexGrid1.ColAlignmentFixed(196) = 1
            .MSHFlexGrid1.TextMatrix(0, 197) = "Amount Rate"
            .MSHFlexGrid1.ColWidth(197) = 1500
            .MSHFlexGrid1.ColAlignment(197) = 7
            .MSHFlexGrid1.ColAlignmentFixed(197) = 1
            .MSHFlexGrid1.TextMatrix(0, 198) = "Amount Rate Print"
            .MSHFlexGrid1.ColWidth(198) = 2000
            .MSHFlexGrid1.ColAlignment(198) = 1
            .MSHFlexGrid1.ColAlignmentFixed(198) = 1
            .MSHFlexGrid1.TextMatrix(0, 199) = "Amount Rate Col"
            .MSHFlexGrid1.ColWidth(199) = 1700
            .MSHFlexGrid1.ColAlignment(199) = 7
            .MSHFlexGrid1.ColAlignmentFixed(199) = 1
            ' Columns 200 to 203 are the godown group, all from distributionpara. Its caption
            ' field is named GodownPrintName.
            .MSHFlexGrid1.TextMatrix(0, 200) = "Godown"
            .MSHFlexGrid1.ColWidth(200) = 1000
            .MSHFlexGrid1.ColAlignment(200) = 7
            .MSHFlexGrid1.ColAlignmentFixed(200) = 1
            .MSHFlexGrid1.TextMatrix(0, 201) = "Godown Print Name"
            .MSHFlexGrid1.ColWidth(201) = 2000
            .MSHFlexGrid1.ColAlignment(201) = 1
            .MSHFlexGrid1.ColAlignmentFixed(201) = 1
            .MSHFlexGrid1.TextMatrix(0, 202) = "Godown Col"
            .MSHFlexGrid1.ColWidth(202) = 1500
            .MSHFlexGrid1.ColAlignment(202) = 7
            .MSHFlexGrid1.ColAlignmentFixed(202) = 1
            .MSHFlexGrid1.TextMatrix(0, 203) = "Godown Print Size"
            .MSHFlexGrid1.ColWidth(203) = 1700
            .MSHFlexGrid1.ColAlignment(203) = 7
            .MSHFlexGrid1.ColAlignmentFixed(203) = 1
            ' Columns 204 to 211 are the two rupee-discount groups, DiscountRsQty from
            ' distributionpara and DiscountRs from distributionparameter, each with value,
            ' caption, position and print size.
            .MSHFlexGrid1.TextMatrix(0, 204) = "Discount RS Qty"
            .MSHFlexGrid1.ColWidth(204) = 1600
            .MSHFlexGrid1.ColAlignment(204) = 7
            .MSHFlexGrid1.ColAlignmentFixed(204) = 1
            .MSHFlexGrid1.TextMatrix(0, 205) = "Discount RS Qty Print"
            .MSHFlexGrid1.ColWidth(205) = 2000
            .MSHFlexGrid1.ColAlignment(205) = 1
            .MSHFlexGrid1.ColAlignmentFixed(205) = 1
            .MSHFlexGrid1.TextMatrix(0, 206) = "Discount RS Qty Col"
            .MSHFlexGrid1.ColWidth(206) = 1800
            .MSHFlexGrid1.ColAlignment(206) = 7
            .MSHFlexGrid1.ColAlignmentFixed(206) = 1
            .MSHFlexGrid1.TextMatrix(0, 207) = "Discount RS Qty Size"
            .MSHFlexGrid1.ColWidth(207) = 2000
            .MSHFlexGrid1.ColAlignment(207) = 7
            .MSHFlexGrid1.ColAlignmentFixed(207) = 1
            .MSHFlexGrid1.TextMatrix(0, 208) = "Discount RS"
            .MSHFlexGrid1.ColWidth(208) = 1500
            .MSHFlexGrid1.ColAlignment(208) = 7
            .MSHFlexGrid1.ColAlignmentFixed(208) = 1
            .MSHFlexGrid1.TextMatrix(0, 209) = "Discount RS Print"
            .MSHFlexGrid1.ColWidth(209) = 2000
            .MSHFlexGrid1.ColAlignment(209) = 1
            .MSHFlexGrid1.ColAlignmentFixed(209) = 1
            .MSHFlexGrid1.TextMatrix(0, 210) = "Discount RS Col"
            .MSHFlexGrid1.ColWidth(210) = 1600
            .MSHFlexGrid1.ColAlignment(210) = 7
            .MSHFlexGrid1.ColAlignmentFixed(210) = 1
            .MSHFlexGrid1.TextMatrix(0, 211) = "Discount RS Print Size"
            .MSHFlexGrid1.ColWidth(211) = 2100
            .MSHFlexGrid1.ColAlignment(211) = 7
            .MSHFlexGrid1.ColAlignmentFixed(211) = 1
            ' Columns 212 to 220 are DisForNet and FreeAmt from distributionpara. FreeAmt has a
            ' fifth column, FreeAmtType, in column 220.
            .MSHFlexGrid1.TextMatrix(0, 212) = "Dis For Net"
            .MSHFlexGrid1.ColWidth(212) = 1500
            .MSHFlexGrid1.ColAlignment(212) = 7
            .MSHFlexGrid1.ColAlignmentFixed(212) = 1
            .MSHFlexGrid1.TextMatrix(0, 213) = "Dis For Net Print"
            .MSHFlexGrid1.ColWidth(213) = 2000
            .MSHFlexGrid1.ColAlignment(213) = 1
            .MSHFlexGrid1.ColAlignmentFixed(213) = 1
            .MSHFlexGrid1.TextMatrix(0, 214) = "Dis For Net Col"
            .MSHFlexGrid1.ColWidth(214) = 1600
            .MSHFlexGrid1.ColAlignment(214) = 7
            .MSHFlexGrid1.ColAlignmentFixed(214) = 1
            .MSHFlexGrid1.TextMatrix(0, 215) = "Dis For Net Print Size"
            .MSHFlexGrid1.ColWidth(215) = 2000
            .MSHFlexGrid1.ColAlignment(215) = 7
            .MSHFlexGrid1.ColAlignmentFixed(215) = 1
            .MSHFlexGrid1.TextMatrix(0, 216) = "Free Amt"
            .MSHFlexGrid1.ColWidth(216) = 1000
            .MSHFlexGrid1.ColAlignment(216) = 7
            .MSHFlexGrid1.ColAlignmentFixed(216) = 1
            .MSHFlexGrid1.TextMatrix(0, 217) = "Free Amt Print"
            .MSHFlexGrid1.ColWidth(217) = 2000
            .MSHFlexGrid1.ColAlignment(217) = 1
            .MSHFlexGrid1.ColAlignmentFixed(217) = 1
            .MSHFlexGrid1.TextMatrix(0, 218) = "Free Amt Col"
            .MSHFlexGrid1.ColWidth(218) = 1500
            .MSHFlexGrid1.ColAlignment(218) = 7
            .MSHFlexGrid1.ColAlignmentFixed(218) = 1
            .MSHFlexGrid1.TextMatrix(0, 219) = "Free Amt Print Size"
            .MSHFlexGrid1.ColWidth(219) = 1800
            .MSHFlexGrid1.ColAlignment(219) = 7
            .MSHFlexGrid1.ColAlignmentFixed(219) = 1
            .MSHFlexGrid1.TextMatrix(0, 220) = "Free Amt Type"
            .MSHFlexGrid1.ColWidth(220) = 1600
            .MSHFlexGrid1.ColAlignment(220) = 7
            .MSHFlexGrid1.ColAlignmentFixed(220) = 1
            ' Columns 221 to 232 are the leakage, short, cases and PackInv groups, three columns
            ' each: value, caption and position.
            .MSHFlexGrid1.TextMatrix(0, 221) = "Leakage"
            .MSHFlexGrid1.ColWidth(221) = 1000
            .MSHFlexGrid1.ColAlignment(221) = 7
            .MSHFlexGrid1.ColAlignmentFixed(221) = 1
            .MSHFlexGrid1.TextMatrix(0, 222) = "Leakage Print"
            .MSHFlexGrid1.ColWidth(222) = 2000
            .MSHFlexGrid1.ColAlignment(222) = 1
            .MSHFlexGrid1.ColAlignmentFixed(222) = 1
            .MSHFlexGrid1.TextMatrix(0, 223) = "Leakage Col"
            .MSHFlexGrid1.ColWidth(223) = 1500
            .MSHFlexGrid1.ColAlignment(223) = 7
            .MSHFlexGrid1.ColAlignmentFixed(223) = 1
            .MSHFlexGrid1.TextMatrix(0, 224) = "Short"
            .MSHFlexGrid1.ColWidth(224) = 1000
            .MSHFlexGrid1.ColAlignment(224) = 7
            .MSHFlexGrid1.ColAlignmentFixed(224) = 1
            .MSHFlexGrid1.TextMatrix(0, 225) = "Short Print"
            .MSHFlexGrid1.ColWidth(225) = 2000
            .MSHFlexGrid1.ColAlignment(225) = 1
            .MSHFlexGrid1.ColAlignmentFixed(225) = 1
            .MSHFlexGrid1.TextMatrix(0, 226) = "Short Col"
            .MSHFlexGrid1.ColWidth(226) = 1000
            .MSHFlexGrid1.ColAlignment(226) = 7
            .MSHFlexGrid1.ColAlignmentFixed(226) = 1
            .MSHFlexGrid1.TextMatrix(0, 227) = "Cases"
            .MSHFlexGrid1.ColWidth(227) = 1000
            .MSHFlexGrid1.ColAlignment(227) = 7
            .MSHFlexGrid1.ColAlignmentFixed(227) = 1
            .MSHFlexGrid1.TextMatrix(0, 228) = "Cases Print"
            .MSHFlexGrid1.ColWidth(228) = 2000
            .MSHFlexGrid1.ColAlignment(228) = 1
            .MSHFlexGrid1.ColAlignmentFixed(228) = 1
            .MSHFlexGrid1.TextMatrix(0, 229) = "Cases Col"
            .MSHFlexGrid1.ColWidth(229) = 1200
            .MSHFlexGrid1.ColAlignment(229) = 7
            .MSHFlexGrid1.ColAlignmentFixed(229) = 1
            .MSHFlexGrid1.TextMatrix(0, 230) = "Pack Inv"
            .MSHFlexGrid1.ColWidth(230) = 1000
            .MSHFlexGrid1.ColAlignment(230) = 7
            .MSHFlexGrid1.ColAlignmentFixed(230) = 1
            .MSHFlexGrid1.TextMatrix(0, 231) = "Pack Inv Print"
            .MSHFlexGrid1.ColWidth(231) = 2000
            .MSHFlexGrid1.ColAlignment(231) = 1
            .MSHFlexGrid1.ColAlignmentFixed(231) = 1
            .MSHFlexGrid1.TextMatrix(0, 232) = "Pack Inv Col"
            .MSHFlexGrid1.ColWidth(232) = 1500
            .MSHFlexGrid1.ColAlignment(232) = 7
            .MSHFlexGrid1.ColAlignmentFixed(232) = 1
            ' Columns 233 to 237 are the MRP-total group from distributionpara, with print size
            ' and style.
            .MSHFlexGrid1.TextMatrix(0, 233) = "MRP Total"
            .MSHFlexGrid1.ColWidth(233) = 1300
            .MSHFlexGrid1.ColAlignment(233) = 7
            .MSHFlexGrid1.ColAlignmentFixed(233) = 1
            .MSHFlexGrid1.TextMatrix(0, 234) = "MRP Total Print"
            .MSHFlexGrid1.ColWidth(234) = 2000
            .MSHFlexGrid1.ColAlignment(234) = 1
            .MSHFlexGrid1.ColAlignmentFixed(234) = 1
            .MSHFlexGrid1.TextMatrix(0, 235) = "MRP Total Col"
            .MSHFlexGrid1.ColWidth(235) = 1500
            .MSHFlexGrid1.ColAlignment(235) = 7
            .MSHFlexGrid1.ColAlignmentFixed(235) = 1
            .MSHFlexGrid1.TextMatrix(0, 236) = "MRP Total Print Size"
            .MSHFlexGrid1.ColWidth(236) = 1900
            .MSHFlexGrid1.ColAlignment(236) = 7
            .MSHFlexGrid1.ColAlignmentFixed(236) = 1
            .MSHFlexGrid1.TextMatrix(0, 237) = "MRP Total Style"
            .MSHFlexGrid1.ColWidth(237) = 1600
            .MSHFlexGrid1.ColAlignment(237) = 7
            .MSHFlexGrid1.ColAlignmentFixed(237) = 1
            ' Columns 238 to 245 are TRateAmount and TradeDisAmt, both from distributionpara. The
            ' TradeDisAmt caption is stored in TradeDisAmtPrintName.
            .MSHFlexGrid1.TextMatrix(0, 238) = "T.Rate Amount"
            .MSHFlexGrid1.ColWidth(238) = 1500
            .MSHFlexGrid1.ColAlignment(238) = 7
            .MSHFlexGrid1.ColAlignmentFixed(238) = 1
            .MSHFlexGrid1.TextMatrix(0, 239) = "T.Rate Amount Print"
            .MSHFlexGrid1.ColWidth(239) = 2000
            .MSHFlexGrid1.ColAlignment(239) = 1
            .MSHFlexGrid1.ColAlignmentFixed(239) = 1
            .MSHFlexGrid1.TextMatrix(0, 240) = "T.Rate Amount Col"
            .MSHFlexGrid1.ColWidth(240) = 1700
            .MSHFlexGrid1.ColAlignment(240) = 7
            .MSHFlexGrid1.ColAlignmentFixed(240) = 1
            .MSHFlexGrid1.TextMatrix(0, 241) = "T.Rate Amount Size"
            .MSHFlexGrid1.ColWidth(241) = 1700
            .MSHFlexGrid1.ColAlignment(241) = 7
            .MSHFlexGrid1.ColAlignmentFixed(241) = 1
            .MSHFlexGrid1.TextMatrix(0, 242) = "Trade Dis Amt"
            .MSHFlexGrid1.ColWidth(242) = 1500
            .MSHFlexGrid1.ColAlignment(242) = 7
            .MSHFlexGrid1.ColAlignmentFixed(242) = 1
            .MSHFlexGrid1.TextMatrix(0, 243) = "Trade Dis Amt Print"
            .MSHFlexGrid1.ColWidth(243) = 2000
            .MSHFlexGrid1.ColAlignment(243) = 1
            .MSHFlexGrid1.ColAlignmentFixed(243) = 1
            .MSHFlexGrid1.TextMatrix(0, 244) = "Trade Dis Amt Col"
            .MSHFlexGrid1.ColWidth(244) = 1800
            .MSHFlexGrid1.ColAlignment(244) = 7
            .MSHFlexGrid1.ColAlignmentFixed(244) = 1
            .MSHFlexGrid1.TextMatrix(0, 245) = "Trade Dis Amt Size"
            .MSHFlexGrid1.ColWidth(245) = 1800
            .MSHFlexGrid1.ColAlignment(245) = 7
            .MSHFlexGrid1.ColAlignmentFixed(245) = 1
            ' Columns 246 to 254 are the trade discount, private mark and total quantity groups,
            ' three columns each.
            .MSHFlexGrid1.TextMatrix(0, 246) = "Trade Discount"
            .MSHFlexGrid1.ColWidth(246) = 1500
            .MSHFlexGrid1.ColAlignment(246) = 7
            .MSHFlexGrid1.ColAlignmentFixed(246) = 1
            .MSHFlexGrid1.TextMatrix(0, 247) = "Trade Discount Print"
            .MSHFlexGrid1.ColWidth(247) = 2000
            .MSHFlexGrid1.ColAlignment(247) = 1
            .MSHFlexGrid1.ColAlignmentFixed(247) = 1
            .MSHFlexGrid1.TextMatrix(0, 248) = "Trade Discount Col"
            .MSHFlexGrid1.ColWidth(248) = 1700
            .MSHFlexGrid1.ColAlignment(248) = 7
            .MSHFlexGrid1.ColAlignmentFixed(248) = 1
            .MSHFlexGrid1.TextMatrix(0, 249) = "Private Mark"
            .MSHFlexGrid1.ColWidth(249) = 1500
            .MSHFlexGrid1.ColAlignment(249) = 7
            .MSHFlexGrid1.ColAlignmentFixed(249) = 1
            .MSHFlexGrid1.TextMatrix(0, 250) = "Private Mark Print"
            .MSHFlexGrid1.ColWidth(250) = 2000
            .MSHFlexGrid1.ColAlignment(250) = 1
            .MSHFlexGrid1.ColAlignmentFixed(250) = 1
            .MSHFlexGrid1.TextMatrix(0, 251) = "Private Mark Col"
            .MSHFlexGrid1.ColWidth(251) = 1700
            .MSHFlexGrid1.ColAlignment(251) = 7
            .MSHFlexGrid1.ColAlignmentFixed(251) = 1
            .MSHFlexGrid1.TextMatrix(0, 252) = "Tot Qty"
            .MSHFlexGrid1.ColWidth(252) = 1000
            .MSHFlexGrid1.ColAlignment(252) = 7
            .MSHFlexGrid1.ColAlignmentFixed(252) = 1
            .MSHFlexGrid1.TextMatrix(0, 253) = "Tot Qty Print"
            .MSHFlexGrid1.ColWidth(253) = 2000
            .MSHFlexGrid1.ColAlignment(253) = 1
            .MSHFlexGrid1.ColAlignmentFixed(253) = 1
            .MSHFlexGrid1.TextMatrix(0, 254) = "Tot Qty Col"
            .MSHFlexGrid1.ColWidth(254) = 1300
            .MSHFlexGrid1.ColAlignment(254) = 7
            .MSHFlexGrid1.ColAlignmentFixed(254) = 1
            ' Columns 255 to 257 come from the DSize, DSizePrintSize and DSizeCol fields, in that
            ' order in StrDes.
            .MSHFlexGrid1.TextMatrix(0, 255) = "D.Size"
            .MSHFlexGrid1.ColWidth(255) = 1000
            .MSHFlexGrid1.ColAlignment(255) = 7
            .MSHFlexGrid1.ColAlignmentFixed(255) = 1
            .MSHFlexGrid1.TextMatrix(0, 256) = "D.Size Col"
            .MSHFlexGrid1.ColWidth(256) = 1300
            .MSHFlexGrid1.ColAlignment(256) = 7
            .MSHFlexGrid1.ColAlignmentFixed(256) = 1
            .MSHFlexGrid1.TextMatrix(0, 257) = "D.Size Print Size"
            .MSHFlexGrid1.ColWidth(257) = 1700
            .MSHFlexGrid1.ColAlignment(257) = 7
            .MSHFlexGrid1.ColAlignmentFixed(257) = 1
            ' Columns 258 to 267 are the discount amount, tax amount and net amount groups. Net
            ' amount also carries a style from distributionpara in column 267.
            .MSHFlexGrid1.TextMatrix(0, 258) = "Discount Amount"
            .MSHFlexGrid1.ColWidth(258) = 1500
            .MSHFlexGrid1.ColAlignment(258) = 7
            .MSHFlexGrid1.ColAlignmentFixed(258) = 1
            .MSHFlexGrid1.TextMatrix(0, 259) = "Discount Amount Print"
            .MSHFlexGrid1.ColWidth(259) = 2000
            .MSHFlexGrid1.ColAlignment(259) = 1
            .MSHFlexGrid1.ColAlignmentFixed(259) = 1
            .MSHFlexGrid1.TextMatrix(0, 260) = "Discount Amount Col"
            .MSHFlexGrid1.ColWidth(260) = 1900
            .MSHFlexGrid1.ColAlignment(260) = 7
            .MSHFlexGrid1.ColAlignmentFixed(260) = 1
            .MSHFlexGrid1.TextMatrix(0, 261) = "Tax Amount"
            .MSHFlexGrid1.ColWidth(261) = 1300
            .MSHFlexGrid1.ColAlignment(261) = 7
            .MSHFlexGrid1.ColAlignmentFixed(261) = 1
            .MSHFlexGrid1.TextMatrix(0, 262) = "Tax Amount Print"
            .MSHFlexGrid1.ColWidth(262) = 2000
            .MSHFlexGrid1.ColAlignment(262) = 1
            .MSHFlexGrid1.ColAlignmentFixed(262) = 1
            .MSHFlexGrid1.TextMatrix(0, 263) = "Tax Amount Col"
            .MSHFlexGrid1.ColWidth(263) = 1600
            .MSHFlexGrid1.ColAlignment(263) = 7
            .MSHFlexGrid1.ColAlignmentFixed(263) = 1
            .MSHFlexGrid1.TextMatrix(0, 264) = "Net Amount"
            .MSHFlexGrid1.ColWidth(264) = 1200
            .MSHFlexGrid1.ColAlignment(264) = 7
            .MSHFlexGrid1.ColAlignmentFixed(264) = 1
            .MSHFlexGrid1.TextMatrix(0, 265) = "Net Amount Print"
            .MSHFlexGrid1.ColWidth(265) = 2000
            .MSHFlexGrid1.ColAlignment(265) = 1
            .MSHFlexGrid1.ColAlignmentFixed(265) = 1
            .MSHFlexGrid1.TextMatrix(0, 266) = "Net Amount Col"
            .MSHFlexGrid1.ColWidth(266) = 1600
            .MSHFlexGrid1.ColAlignment(266) = 7
            .MSHFlexGrid1.ColAlignmentFixed(266) = 1
            .MSHFlexGrid1.TextMatrix(0, 267) = "Net Amount Style"
            .MSHFlexGrid1.ColWidth(267) = 1700
            .MSHFlexGrid1.ColAlignment(267) = 7
            .MSHFlexGrid1.ColAlignmentFixed(267) = 1
            ' Columns 268 to 275 are value and caption pairs for ASM, MSR, due date and flat rate.
            .MSHFlexGrid1.TextMatrix(0, 268) = "ASM"
            .MSHFlexGrid1.ColWidth(268) = 1000
            .MSHFlexGrid1.ColAlignment(268) = 7
            .MSHFlexGrid1.ColAlignmentFixed(268) = 1
            .MSHFlexGrid1.TextMatrix(0, 269) = "ASM Print"
            .MSHFlexGrid1.ColWidth(269) = 2000
            .MSHFlexGrid1.ColAlignment(269) = 1
            .MSHFlexGrid1.ColAlignmentFixed(269) = 1
            .MSHFlexGrid1.TextMatrix(0, 270) = "MSR"
            .MSHFlexGrid1.ColWidth(270) = 1000
            .MSHFlexGrid1.ColAlignment(270) = 7
            .MSHFlexGrid1.ColAlignmentFixed(270) = 1
            .MSHFlexGrid1.TextMatrix(0, 271) = "MSR Print"
            .MSHFlexGrid1.ColWidth(271) = 2000
            .MSHFlexGrid1.ColAlignment(271) = 1
            .MSHFlexGrid1.ColAlignmentFixed(271) = 1
            .MSHFlexGrid1.TextMatrix(0, 272) = "Due Date"
            .MSHFlexGrid1.ColWidth(272) = 1000
            .MSHFlexGrid1.ColAlignment(272) = 7
            .MSHFlexGrid1.ColAlignmentFixed(272) = 1
            .MSHFlexGrid1.TextMatrix(0, 273) = "Due Date Print"
            .MSHFlexGrid1.ColWidth(273) = 2000
            .MSHFlexGrid1.ColAlignment(273) = 1
            .MSHFlexGrid1.ColAlignmentFixed(273) = 1
            .MSHFlexGrid1.TextMatrix(0, 274) = "Flat Rate"
            .MSHFlexGrid1.ColWidth(274) = 1000
            .MSHFlexGrid1.ColAlignment(274) = 7
            .MSHFlexGrid1.ColAlignmentFixed(274) = 1
            .MSHFlexGrid1.TextMatrix(0, 275) = "Flat Rate Print"
            .MSHFlexGrid1.ColWidth(275) = 2000
            .MSHFlexGrid1.ColAlignment(275) = 1
            .MSHFlexGrid1.ColAlignmentFixed(275) = 1
            ' Columns 276 and 277 hold interestdiscountbillprint and
            ' interestdiscountbillprintname. Both carry the same label, and only the second is
            ' left-aligned and wider.
            .MSHFlexGrid1.TextMatrix(0, 276) = "Interest Discount Bill"
            .MSHFlexGrid1.ColWidth(276) = 2000
            .MSHFlexGrid1.ColAlignment(276) = 7
            .MSHFlexGrid1.ColAlignmentFixed(276) = 1
            .MSHFlexGrid1.TextMatrix(0, 277) = "Interest Discount Bill"
            .MSHFlexGrid1.ColWidth(277) = 2500
            .MSHFlexGrid1.ColAlignment(277) = 1
            .MSHFlexGrid1.ColAlignmentFixed(277) = 1
            ' Columns 278 to 281 are the footer settings: customfooter, FooterSize, bottomstyle
            ' and bottomlinestyle.
            .MSHFlexGrid1.TextMatrix(0, 278) = "Custom Footer"
            .MSHFlexGrid1.ColWidth(278) = 1500
            .MSHFlexGrid1.ColAlignment(278) = 7
            .MSHFlexGrid1.ColAlignmentFixed(278) = 1
            .MSHFlexGrid1.TextMatrix(0, 279) = "Footer Size"
            .MSHFlexGrid1.ColWidth(279) = 1500
            .MSHFlexGrid1.ColAlignment(279) = 7
            .MSHFlexGrid1.ColAlignmentFixed(279) = 1
            .MSHFlexGrid1.TextMatrix(0, 280) = "Bottom Style"
            .MSHFlexGrid1.ColWidth(280) = 1500
            .MSHFlexGrid1.ColAlignment(280) = 7
            .MSHFlexGrid1.ColAlignmentFixed(280) = 1
            .MSHFlexGrid1.TextMatrix(0, 281) = "Bottom Line Style"
            .MSHFlexGrid1.ColWidth(281) = 1800
            .MSHFlexGrid1.ColAlignment(281) = 7
            .MSHFlexGrid1.ColAlignmentFixed(281) = 1
            ' Column 282 receives only the empty footerline placeholder from StrDes. The real
            ' footer line text is shown in MSHFlexGrid2.
            .MSHFlexGrid1.TextMatrix(0, 282) = "Footer Line"
            .MSHFlexGrid1.ColWidth(282) = 6000
            .MSHFlexGrid1.ColAlignment(282) = 1
            .MSHFlexGrid1.ColAlignmentFixed(282) = 1
            ' Columns 283 and 284 are the last printed line and its spacing. The text column is
            ' wide and left-aligned.
            .MSHFlexGrid1.TextMatrix(0, 283) = "Last Line"
            .MSHFlexGrid1.ColWidth(283) = 5000
            .MSHFlexGrid1.ColAlignment(283) = 1
            .MSHFlexGrid1.ColAlignmentFixed(283) = 1
            .MSHFlexGrid1.TextMatrix(0, 284) = "Last Line Space"
            .MSHFlexGrid1.ColWidth(284) = 1800
            .MSHFlexGrid1.ColAlignment(284) = 7
            .MSHFlexGrid1.ColAlignmentFixed(284) = 1
            ' Columns 285 to 299 hold line1 to line15. Each is 6000 wide and left-aligned, because
            ' they are free text lines.
            .MSHFlexGrid1.TextMatrix(0, 285) = "Line1"
            .MSHFlexGrid1.ColWidth(285) = 6000
            .MSHFlexGrid1.ColAlignment(285) = 1
            .MSHFlexGrid1.ColAlignmentFixed(285) = 1
            .MSHFlexGrid1.TextMatrix(0, 286) = "Line2"
            .MSHFlexGrid1.ColWidth(286) = 6000
            .MSHFlexGrid1.ColAlignment(286) = 1
            .MSHFlexGrid1.ColAlignmentFixed(286) = 1
            .MSHFlexGrid1.TextMatrix(0, 287) = "Line3"
            .MSHFlexGrid1.ColWidth(287) = 6000
            .MSHFlexGrid1.ColAlignment(287) = 1
            .MSHFlexGrid1.ColAlignmentFixed(287) = 1
            .MSHFlexGrid1.TextMatrix(0, 288) = "Line4"
            .MSHFlexGrid1.ColWidth(288) = 6000
            .MSHFlexGrid1.ColAlignment(288) = 1
            .MSHFlexGrid1.ColAlignmentFixed(288) = 1
            .MSHFlexGrid1.TextMatrix(0, 289) = "Line5"
            .MSHFlexGrid1.ColWidth(289) = 6000
            .MSHFlexGrid1.ColAlignment(289) = 1
            .MSHFlexGrid1.ColAlignmentFixed(289) = 1
            .MSHFlexGrid1.TextMatrix(0, 290) = "Line6"
            .MSHFlexGrid1.ColWidth(290) = 6000
            .MSHFlexGrid1.ColAlignment(290) = 1
            .MSHFlexGrid1.ColAlignmentFixed(290) = 1
            .MSHFlexGrid1.TextMatrix(0, 291) = "Line7"
            .MSHFlexGrid1.ColWidth(291) = 6000
            .MSHFlexGrid1.ColAlignment(291) = 1
            .MSHFlexGrid1.ColAlignmentFixed(291) = 1
            .MSHFlexGrid1.TextMatrix(0, 292) = "Line8"
            .MSHFlexGrid1.ColWidth(292) = 6000
            .MSHFlexGrid1.ColAlignment(292) = 1
            .MSHFlexGrid1.ColAlignmentFixed(292) = 1
            .MSHFlexGrid1.TextMatrix(0, 293) = "Line9"
            .MSHFlexGrid1.ColWidth(293) = 6000
            .MSHFlexGrid1.ColAlignment(293) = 1
            .MSHFlexGrid1.ColAlignmentFixed(293) = 1
            .MSHFlexGrid1.TextMatrix(0, 294) = "Line10"
            .MSHFlexGrid1.ColWidth(294) = 6000
            .MSHFlexGrid1.ColAlignment(294) = 1
            .MSHFlexGrid1.ColAlignmentFixed(294) = 1
            .MSHFlexGrid1.TextMatrix(0, 295) = "Line11"
            .MSHFlexGrid1.ColWidth(295) = 6000
            .MSHFlexGrid1.ColAlignment(295) = 1
            .MSHFlexGrid1.ColAlignmentFixed(295) = 1
            .MSHFlexGrid1.TextMatrix(0, 296) = "Line12"
            .MSHFlexGrid1.ColWidth(296) = 6000
            .MSHFlexGrid1.ColAlignment(296) = 1
            .MSHFlexGrid1.ColAlignmentFixed(296) = 1
            .MSHFlexGrid1.TextMatrix(0, 297) = "Line13"
            .MSHFlexGrid1.ColWidth(297) = 6000
            .MSHFlexGrid1.ColAlignment(297) = 1
            .MSHFlexGrid1.ColAlignmentFixed(297) = 1
            .MSHFlexGrid1.TextMatrix(0, 298) = "Line14"
            .MSHFlexGrid1.ColWidth(298) = 6000
            .MSHFlexGrid1.ColAlignment(298) = 1
            .MSHFlexGrid1.ColAlignmentFixed(298) = 1
            .MSHFlexGrid1.TextMatrix(0, 299) = "Line15"
            .MSHFlexGrid1.ColWidth(299) = 6000
            .MSHFlexGrid1.ColAlignment(299) = 1
            .MSHFlexGrid1.ColAlignmentFixed(299) = 1
            ' Columns 300 to 305 are the page settings Pagewithoutheader, pagetotal, pageend,
            ' page2, page2pos and page2posline.
            .MSHFlexGrid1.TextMatrix(0, 300) = "Page Without Header"
            .MSHFlexGrid1.ColWidth(300) = 2100
            .MSHFlexGrid1.ColAlignment(300) = 7
            .MSHFlexGrid1.ColAlignmentFixed(300) = 1
            .MSHFlexGrid1.TextMatrix(0, 301) = "Page Total"
            .MSHFlexGrid1.ColWidth(301) = 1500
            .MSHFlexGrid1.ColAlignment(301) = 7
            .MSHFlexGrid1.ColAlignmentFixed(301) = 1
            .MSHFlexGrid1.TextMatrix(0, 302) = "Page End"
            .MSHFlexGrid1.ColWidth(302) = 1000
            .MSHFlexGrid1.ColAlignment(302) = 7
            .MSHFlexGrid1.ColAlignmentFixed(302) = 1
            .MSHFlexGrid1.TextMatrix(0, 303) = "Page2"
            .MSHFlexGrid1.ColWidth(303) = 1000
            .MSHFlexGrid1.ColAlignment(303) = 7
            .MSHFlexGrid1.ColAlignmentFixed(303) = 1
            .MSHFlexGrid1.TextMatrix(0, 304) = "Page2 Pos"
            .MSHFlexGrid1.ColWidth(304) = 1200
            .MSHFlexGrid1.ColAlignment(304) = 7
            .MSHFlexGrid1.ColAlignmentFixed(304) = 1
            .MSHFlexGrid1.TextMatrix(0, 305) = "Page2 Pos Line"
            .MSHFlexGrid1.ColWidth(305) = 1600
            .MSHFlexGrid1.ColAlignment(305) = 7
            .MSHFlexGrid1.ColAlignmentFixed(305) = 1
            ' Columns 306 and 307 are the two page texts PageC_FText and PageB_FText, left-aligned
            ' as text.
            .MSHFlexGrid1.TextMatrix(0, 306) = "Page C_F Text"
            .MSHFlexGrid1.ColWidth(306) = 2000
            .MSHFlexGrid1.ColAlignment(306) = 1
            .MSHFlexGrid1.ColAlignmentFixed(306) = 1
            .MSHFlexGrid1.TextMatrix(0, 307) = "Page B_F Text"
            .MSHFlexGrid1.ColWidth(307) = 2000
            .MSHFlexGrid1.ColAlignment(307) = 1
            .MSHFlexGrid1.ColAlignmentFixed(307) = 1
            ' Columns 308 to 312 are the page-break style, line and line character, followed by
            ' pagelength and PageHeaderSize. The break character column is left-aligned.
            .MSHFlexGrid1.TextMatrix(0, 308) = "Page Break Style"
            .MSHFlexGrid1.ColWidth(308) = 1700
            .MSHFlexGrid1.ColAlignment(308) = 7
            .MSHFlexGrid1.ColAlignmentFixed(308) = 1
            .MSHFlexGrid1.TextMatrix(0, 309) = "Page Break Line"
            .MSHFlexGrid1.ColWidth(309) = 1600
            .MSHFlexGrid1.ColAlignment(309) = 7
            .MSHFlexGrid1.ColAlignmentFixed(309) = 1
            .MSHFlexGrid1.TextMatrix(0, 310) = "Page Break Line Char"
            .MSHFlexGrid1.ColWidth(310) = 2100
            .MSHFlexGrid1.ColAlignment(310) = 1
            .MSHFlexGrid1.ColAlignmentFixed(310) = 1
            .MSHFlexGrid1.TextMatrix(0, 311) = "Page Length"
            .MSHFlexGrid1.ColWidth(311) = 1500
            .MSHFlexGrid1.ColAlignment(311) = 7
            .MSHFlexGrid1.ColAlignmentFixed(311) = 1
            .MSHFlexGrid1.TextMatrix(0, 312) = "Page Header Size"
            .MSHFlexGrid1.ColWidth(312) = 1800
            .MSHFlexGrid1.ColAlignment(312) = 7
            .MSHFlexGrid1.ColAlignmentFixed(312) = 1
            ' Columns 313 to 318 are the mid-section and product-line spacing settings and the
            ' vertical line and its size.
            .MSHFlexGrid1.TextMatrix(0, 313) = "Print Mid Style"
            .MSHFlexGrid1.ColWidth(313) = 1500
            .MSHFlexGrid1.ColAlignment(313) = 7
            .MSHFlexGrid1.ColAlignmentFixed(313) = 1
            .MSHFlexGrid1.TextMatrix(0, 314) = "Total Mid Line Space"
            .MSHFlexGrid1.ColWidth(314) = 2000
            .MSHFlexGrid1.ColAlignment(314) = 7
            .MSHFlexGrid1.ColAlignmentFixed(314) = 1
            .MSHFlexGrid1.TextMatrix(0, 315) = "Prod Line Space"
            .MSHFlexGrid1.ColWidth(315) = 1600
            .MSHFlexGrid1.ColAlignment(315) = 7
            .MSHFlexGrid1.ColAlignmentFixed(315) = 1
            .MSHFlexGrid1.TextMatrix(0, 316) = "Prod Line Size"
            .MSHFlexGrid1.ColWidth(316) = 1500
            .MSHFlexGrid1.ColAlignment(316) = 7
            .MSHFlexGrid1.ColAlignmentFixed(316) = 1
            .MSHFlexGrid1.TextMatrix(0, 317) = "Verticle Line"
            .MSHFlexGrid1.ColWidth(317) = 1500
            .MSHFlexGrid1.ColAlignment(317) = 7
            .MSHFlexGrid1.ColAlignmentFixed(317) = 1
            .MSHFlexGrid1.TextMatrix(0, 318) = "Verticle Line Size"
            .MSHFlexGrid1.ColWidth(318) = 1700
            .MSHFlexGrid1.ColAlignment(318) = 7
            .MSHFlexGrid1.ColAlignmentFixed(318) = 1
            ' Column 319 is ExtraLines, the last field of StrDes, which completes the 320 columns.
            .MSHFlexGrid1.TextMatrix(0, 319) = "Extra Lines"
            .MSHFlexGrid1.ColWidth(319) = 1500
            .MSHFlexGrid1.ColAlignment(319) = 7
            .MSHFlexGrid1.ColAlignmentFixed(319) = 1
            ' Shows the frame holding the grid and sizes it to the width of Frame1. Frame6 takes
            ' the same height so the two stay level.
            .Frame5(11).Height = 441
            .Frame5(11).Left = 4
            .Frame5(11).Top = -4
            .Frame5(11).Width = .Frame1.Width
            .Frame5(11).Visible = True
            .Frame6.Height = .Frame5(11).Height
            .Label16.Top = 427
            .MSHFlexGrid1.Top = 10
            .MSHFlexGrid1.Left = 7
            ' Gives keyboard focus to the main grid once it is filled and placed.
            .MSHFlexGrid1.Focus()
            N = .MSHFlexGrid1.Cols
            TotalRows = .MSHFlexGrid1.Rows
            ' Makes sure the grid always has its header row plus at least one more row. After the
            ' header insert, Rows is at least 1. For example, with no records Rows is 1 here, the
            ' inner branch adds a row, and the result is a header above one blank row.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            Else
                If .MSHFlexGrid1.Rows = 0 Then
                    .MSHFlexGrid1.Rows = 2
                    .MSHFlexGrid1.FixedRows = 1
                Else
                    If .MSHFlexGrid1.Rows = 1 Then
                        .MSHFlexGrid1.Rows += 1
                        .MSHFlexGrid1.FixedRows = 1
                    End If
                End If
            End If
            ' Row 1, column 0 is the record name of the first record, or empty when no records
            ' were loaded. TotalRows is replaced by that value only when the name is numeric.
            Dim TempCDisplay = .MSHFlexGrid1.TextMatrix(1, 0)
            If IsNumeric(TempCDisplay) Then
                TotalRows = Convert.ToInt32(TempCDisplay)
            End If
            ' Switches the grid-wide fixed text colour to yellow. The header cells already carry
            ' their own colours from the per-cell fill above.
            .MSHFlexGrid1.ForeColorFixed = Color.Yellow
            ' The return value is the grid control, so a caller can keep working with the same
            ' filled MSHFlexGrid1.
            Sk_DistributionParaGrid = .MSHFlexGrid1
        End With
        ' A normal run leaves here, before the error handler's label.
        Exit Function
        MsgBox(Err.Description)
        Resume Next
        DB = Nothing
        RecOrd = Nothing
        RecDes = Nothing
        StrOrd = Nothing
        StrDes = Nothing
        StrCnt = Nothing
        StrFoot = Nothing
        CntR = 0
        Clip = Nothing
        HClip = Nothing
        TotalRows = 0
        Exit Function
' Every error raised in the function lands here. Resume Next continues at the statement after the
' one that failed, so a single failure skips only that statement.
Err_:
        Resume Next
    End Function

    ''' <summary>
    ''' Turns a comma-separated list of quoted strings and numbers into literal text for an SQL IN
    ''' clause, returning "NULL" for any input it cannot parse. Quoted items are kept exactly as
    ''' written, including their quotes. Unquoted items must parse as numbers and are kept as their
    ''' trimmed text. The accepted items are joined with ", ". For example, "'O''K',2" gives
    ''' "'O''K', 2", while "A,2", an empty string, a trailing comma or an unclosed quote each give
    ''' "NULL".
    ''' </summary>
    Private Function Sk_InListLiterals(ByVal ListText As String) As String
        ' Items collects each accepted literal in input order; duplicates are kept.
        Dim Items As New System.Collections.Generic.List(Of String)
        Dim Text As String = ListText
        ' Pos is the single read cursor through the text, moved forward by each step of the parse.
        Dim Pos As Integer = 0
        ' Each pass reads one item and then expects either the end of the text or a comma. The
        ' outer loop ends only through Exit Do at the end of the text or through one of the "NULL"
        ' returns.
        Do
            ' Skips leading whitespace, so " 5" and "5" read the same.
            Do While Pos < Text.Length AndAlso Char.IsWhiteSpace(Text(Pos))
                Pos += 1
            Loop
            ' Reaching the end where an item is expected returns "NULL". This covers empty or
            ' all-blank input and a trailing comma such as "1,".
            If Pos >= Text.Length Then Return "NULL"
            Dim Q As Char = Text(Pos)
            ' A single or double quote opens a quoted item, which is scanned up to its matching
            ' closing quote of the same kind.
            If Q = "'"c OrElse Q = """"c Then
                ' StartPos marks the opening quote, so the item copied out includes both quote
                ' characters.
                Dim StartPos As Integer = Pos
                Dim Closed As Boolean = False
                Pos += 1
                Do While Pos < Text.Length
                    If Text(Pos) = Q Then
                        ' A doubled quote inside the item is an escaped quote, not the end. Both
                        ' characters are stepped over together, so in 'O''K' the pair between O
                        ' and K does not close the item.
                        If Pos + 1 < Text.Length AndAlso Text(Pos + 1) = Q Then
                            Pos += 2
                        Else
                            ' A single matching quote closes the item. Pos moves past it, so the
                            ' item runs from StartPos up to Pos.
                            Pos += 1
                            Closed = True
                            Exit Do
                        End If
                    Else
                        Pos += 1
                    End If
                Loop
                ' The text ended inside quotes, as in "'abc", so the whole list is rejected.
                If Not Closed Then Return "NULL"
                ' The item is copied as written, including its doubled quotes. Traced on "'O''K'",
                ' it takes the six characters from position 0 to position 5.
                Items.Add(Text.Substring(StartPos, Pos - StartPos))
            Else
                ' An unquoted item runs to the next comma, or to the end of the text when there is
                ' none.
                Dim NextComma As Integer = Text.IndexOf(","c, Pos)
                If NextComma < 0 Then NextComma = Text.Length
                ' The item is trimmed of surrounding blanks. Two commas with nothing between them,
                ' as in "1,,2", give an empty item, which then fails the number check.
                Dim Token As String = Text.Substring(Pos, NextComma - Pos).Trim()
                Dim Num As Decimal
                ' The item must be a number in invariant culture, with a sign, decimal point or
                ' exponent allowed. "12.5", "-3" and "1e2" pass, while "abc", "1,5" split at its
                ' comma, or a value beyond the Decimal range return "NULL".
                If Not Decimal.TryParse(Token, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, Num) Then Return "NULL"
                ' The trimmed text is added as it was written, so "1e2" stays "1e2" and is not
                ' rewritten as 100.
                Items.Add(Token)
                ' The cursor moves to the comma, or to the end, so the separator check below sees
                ' it.
                Pos = NextComma
            End If
            ' Skips blanks after an item, so "'a' , 2" is accepted.
            Do While Pos < Text.Length AndAlso Char.IsWhiteSpace(Text(Pos))
                Pos += 1
            Loop
            ' The end of the text directly after an item finishes the list normally.
            If Pos >= Text.Length Then Exit Do
            ' Anything other than a comma after an item rejects the list. For example, "'a' 'b'"
            ' fails at the second quote.
            If Text(Pos) <> ","c Then Return "NULL"
            ' Steps over the comma, and the next pass then expects another item.
            Pos += 1
        Loop
        ' Rejoins the accepted items with a comma and a space. For example, " 5 , 12.5 " gives "5,
        ' 12.5", which is placed inside the IN ( ) of the caller's queries.
        Return String.Join(", ", Items)
    End Function

End Module
