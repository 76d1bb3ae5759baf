' Stands in for the maker's report library PmsMGTReportNet4 (class PmsMGTReportNet4), which the territory /
' management report windows (Form111New, Form111) call for their salesman-hierarchy, territory, target,
' sample, stockist-inventory and party-share reports; the rebranded code reaches it as
' DorlelioMGTReportNet4.DorlelioMGTReportNet4 (the same class below). Each report is one definition (title,
' parameterised SQL over the company file's tables, headings, widths, totalled columns) run by the shared
' ReportLibraryCore, with the callers' shape: (window, connection, universal-date flag, from, to, DispStack,
' DispRecord, operator, options…) returning "1" = the new DispStack and "2" = DispRecord.
'
' The tables are the program's own: the salesman hierarchy msr > asm > rsm > dsm (SK_ModDSMRSMASM), a party's
' representative party.msrno (SK_ModMSRTOMSR), the territory district (headquarter) > area > state, the MSR
' targets target/targetdetail (target.msrno, target.targetmonth as PmsWindowPrint reads them), samples
' sample/sampledetail, the stockists' monthly inventory statements inventory/inventorydetail (Sk_ModInventory),
' MSR gifts msrgift, party sharing partyshare/partysharedetail, and the MSR's own account msr.pcode, whose
' voucher debits are the MSR's expenses.
Namespace Global.PmsMGTReportNet4

    Public Class PmsMGTReportNet4

        ''' <summary>One column of a summary report: the value summed from a source in the period (or under its own condition).</summary>
        Private NotInheritable Class Measure
            Public Heading As String
            Public Source As String
            Public Value As String
            Public DateCol As String
            Public Where As String
            Public Kinds As String
        End Class

        Private Const SaleBal As String = "(sale.gross - IIf(sale.paid Is Null, 0, sale.paid))"
        Private Const LineAmt As String = "saledetail.quantity * saledetail.rate"
        Private Const LineCost As String = "saledetail.quantity * IIf(product.purchaserate Is Null, 0, product.purchaserate)"
        ' Key columns; {d} stands for the date column of each measure.
        Private Const KMsr As String = "msr.msrname"
        Private Const KAsm As String = "asm.asmname"
        Private Const KRsm As String = "rsm.rsmname"
        Private Const KDsm As String = "dsm.dsmname"
        Private Const KHq As String = "district.districtname"
        Private Const KArea As String = "area.areaname"
        Private Const KState As String = "state.statename"
        Private Const KParty As String = "party.pname"
        Private Const KProd As String = "product.pname"
        Private Const KComp As String = "comp.pname"
        Private Const KMonth As String = "|Year({d})|Month({d})"
        Private Const HMonth As String = "|Year|Month"

        Private Shared ReadOnly Reports As New Dictionary(Of String, Global.ELDETRO.ReportDefinition)(StringComparer.OrdinalIgnoreCase)

        Shared Sub New()
            ' Sources, each joined to the hierarchy and the territory through its party (or its MSR).
            Dim saleBills As String = PartyRooted("sale", "sale.pcode = party.pcode")
            Dim saleLines As String = PartyRooted(Nest("saledetail", "INNER JOIN sale ON saledetail.invno = sale.invno", "INNER JOIN product ON saledetail.pno1 = product.pno1", "LEFT JOIN party AS comp ON product.company = comp.pcode"), "sale.pcode = party.pcode")
            Dim toutBills As String = PartyRooted("transferout", "transferout.pcode = party.pcode")
            Dim creditBills As String = PartyRooted("credit", "credit.pcode = party.pcode")
            Dim receipts As String = PartyRooted("moneydetail", "moneydetail.pcode = party.pcode")
            Dim sampleBills As String = PartyRooted("sample", "sample.pcode = party.pcode")
            Dim sampleLines As String = PartyRooted(Nest("sampledetail", "INNER JOIN sample ON sampledetail.invno = sample.invno", "INNER JOIN product ON sampledetail.pno1 = product.pno1", "LEFT JOIN party AS comp ON product.company = comp.pcode"), "sample.pcode = party.pcode")
            Dim invLines As String = PartyRooted(Nest("inventorydetail", "INNER JOIN inventory ON inventorydetail.inventoryno = inventory.inventoryno", "INNER JOIN product ON inventorydetail.pno = product.pno1", "LEFT JOIN party AS comp ON product.company = comp.pcode"), "inventory.Pcode = party.pcode")
            Dim targets As String = Rooted(Nest("target", "INNER JOIN targetdetail ON target.targetno = targetdetail.targetno"), "LEFT JOIN msr ON target.msrno = msr.msrno", "LEFT JOIN party ON msr.pcode = party.pcode")
            Dim expenses As String = Rooted("voucherdetail", "INNER JOIN msr ON voucherdetail.pcode = msr.pcode", "LEFT JOIN party ON msr.pcode = party.pcode")
            Dim gifts As String = Rooted("msrgift", "INNER JOIN msr ON msrgift.msrno = msr.msrno", "LEFT JOIN party ON msr.pcode = party.pcode")
            Dim shares As String = Rooted("partysharedetail", "LEFT JOIN party ON partysharedetail.partycode = party.pcode", "LEFT JOIN msr ON partysharedetail.msrno = msr.msrno")
            Dim shareSales As String = Rooted(Nest("sale", "INNER JOIN partysharedetail ON sale.pcode = partysharedetail.partycode"), "LEFT JOIN party ON partysharedetail.partycode = party.pcode", "LEFT JOIN msr ON partysharedetail.msrno = msr.msrno")

            ' Measures
            Dim sale As Measure = M("Sale", saleBills, "sale.gross", "sale.invdate")
            Dim lastYear As Measure = M("Last Year Sale", saleBills, "sale.gross", "", "sale.invdate BETWEEN ? AND ?", "PQ")
            Dim bills As Measure = M("Bills", saleBills, "1", "sale.invdate")
            Dim credit As Measure = M("Credit Notes", creditBills, "credit.Gross", "credit.creditdate")
            Dim coll As Measure = M("Collection", receipts, "moneydetail.cramount", "moneydetail.mdate")
            Dim tout As Measure = M("Transfer Out", toutBills, "transferout.gross", "transferout.invdate")
            Dim outst As Measure = M("Outstanding", saleBills, SaleBal, "", SaleBal & " > 0 AND sale.invdate <= ?", "T")
            Dim target As Measure = M("Target", targets, "targetdetail.amount", "target.targetmonth")
            Dim expense As Measure = M("Expense", expenses, "voucherdetail.dramount", "voucherdetail.mdate")
            Dim gift As Measure = M("Gift", gifts, "msrgift.Amount", "msrgift.giftdate")
            Dim qty As Measure = M("Qty", saleLines, "saledetail.quantity", "sale.invdate")
            Dim free As Measure = M("Free", saleLines, "saledetail.freequantity", "sale.invdate")
            Dim amt As Measure = M("Amount", saleLines, LineAmt, "sale.invdate")
            Dim cost As Measure = M("Cost", saleLines, LineCost, "sale.invdate")
            Dim lastYearAmt As Measure = M("Last Year Sale", saleLines, LineAmt, "", "sale.invdate BETWEEN ? AND ?", "PQ")
            Dim sampleQty As Measure = M("Sample Qty", sampleLines, Z("sampledetail.quantity") & " + " & Z("sampledetail.freequantity") & " + " & Z("sampledetail.repqty"), "sample.invdate")
            Dim sampleVal As Measure = M("Sample Value", sampleLines, "sampledetail.quantity * sampledetail.rate", "sample.invdate")
            Dim opQty As Measure = M("Opening", invLines, "inventorydetail.OpQty", "inventory.dateofinventory")
            Dim pryQty As Measure = M("Primary", invLines, "inventorydetail.PryQty", "inventory.dateofinventory")
            Dim cdtQty As Measure = M("Credit", invLines, "inventorydetail.CdtQty", "inventory.dateofinventory")
            Dim clQty As Measure = M("Closing", invLines, "inventorydetail.quantity", "inventory.dateofinventory")
            Dim clVal As Measure = M("Closing Value", invLines, "inventorydetail.quantity * inventorydetail.rate", "inventory.dateofinventory")
            Dim secQtyExpr As String = Z("inventorydetail.OpQty") & " + " & Z("inventorydetail.PryQty") & " - " & Z("inventorydetail.CdtQty") & " - " & Z("inventorydetail.quantity")
            Dim secQty As Measure = M("Secondary Qty", invLines, secQtyExpr, "inventory.dateofinventory")
            Dim secVal As Measure = M("Secondary Value", invLines, "(" & secQtyExpr & ") * inventorydetail.rate", "inventory.dateofinventory")
            ' Age buckets of the outstanding at the period end: A, B, C are the end less 31, 61, 91 days.
            Dim age0 As Measure = M("0-30 Days", saleBills, SaleBal, "", SaleBal & " > 0 AND sale.invdate <= ? AND sale.invdate > ?", "TA")
            Dim age1 As Measure = M("31-60 Days", saleBills, SaleBal, "", SaleBal & " > 0 AND sale.invdate <= ? AND sale.invdate > ?", "AB")
            Dim age2 As Measure = M("61-90 Days", saleBills, SaleBal, "", SaleBal & " > 0 AND sale.invdate <= ? AND sale.invdate > ?", "BC")
            Dim age3 As Measure = M("Above 90 Days", saleBills, SaleBal, "", SaleBal & " > 0 AND sale.invdate <= ?", "C")
            Const Net As String = "Net Sale={0} - {1}"
            Dim achieved As String = "Achievement %=" & Pct("{1}", "{0}")

            ' Salesman hierarchy: bills, months, entities, products
            Add("AsmReport_Main", Lines("Bill Wise Sale Report ASM Wise", "asm.asmname|msr.msrname|sale.invno|sale.invdate|party.pname|sale.gross", "ASM|MSR|Inv No|Date|Party|Amount", saleBills, "sale.invdate", "", "asm.asmname, msr.msrname, sale.invdate, sale.invno"))
            Add("MsrReport_Main", Lines("Bill Wise Sale Report MSR Wise", "msr.msrname|sale.invno|sale.invdate|party.pname|sale.gross", "MSR|Inv No|Date|Party|Amount", saleBills, "sale.invdate", "", "msr.msrname, sale.invdate, sale.invno"))
            Add("AsmSaleReportMonthly_Main", Summary("Monthly Sale Report ASM Wise", KAsm & KMonth, "ASM" & HMonth, {sale, credit}, Net))
            Add("MsrSaleReportMonthly_Main", Summary("Monthly Sale Report MSR Wise", KMsr & KMonth, "MSR" & HMonth, {sale, credit}, Net))
            Add("DsmSaleReportNew_Main", Summary("Sale Report DSM Wise", KDsm, "DSM", {sale, credit, coll, outst}, Net))
            Add("RsmSaleReportNew_Main", Summary("Sale Report RSM Wise", KDsm & "|" & KRsm, "DSM|RSM", {sale, credit, coll, outst}, Net))
            Add("AsmSaleReportNew_Main", Summary("Sale Report ASM Wise", KRsm & "|" & KAsm, "RSM|ASM", {sale, credit, coll, outst}, Net))
            Add("MsrSaleReportNew_main", Summary("Sale Report MSR Wise", KAsm & "|" & KMsr, "ASM|MSR", {sale, credit, coll, outst}, Net))
            Add("RsmSaleReportProd_Main", Summary("Product Wise Sale Report RSM Wise", KRsm & "|" & KProd, "RSM|Product", {qty, free, amt}))
            Add("AsmSaleReportProd_Main", Summary("Product Wise Sale Report ASM Wise", KAsm & "|" & KProd, "ASM|Product", {qty, free, amt}))
            Add("MR_SaleReportProductWise_Main", Summary("Product Wise Sale Report DSM / RSM / ASM Wise", KDsm & "|" & KRsm & "|" & KAsm & "|" & KProd, "DSM|RSM|ASM|Product", {qty, free, amt}))
            Add("SalesAnalysis_Main", Summary("Sales Analysis Overall", KDsm & "|" & KRsm & "|" & KAsm & "|" & KMsr, "DSM|RSM|ASM|MSR", {target, sale, credit, coll}, "Net Sale={1} - {2}|Achievement %=" & Pct("{1} - {2}", "{0}")))
            Add("SalesAnalysisRsm_Main", Summary("Sales Analysis RSM Wise", KRsm, "RSM", {target, sale, credit, coll}, "Net Sale={1} - {2}|Achievement %=" & Pct("{1} - {2}", "{0}")))
            Add("SalesAnalysisAsm_Main", Summary("Sales Analysis ASM Wise", KAsm, "ASM", {target, sale, credit, coll}, "Net Sale={1} - {2}|Achievement %=" & Pct("{1} - {2}", "{0}")))
            Add("SalesAnalysisMsr_Main", Summary("Sales Analysis MSR Wise", KMsr, "MSR", {target, sale, credit, coll}, "Net Sale={1} - {2}|Achievement %=" & Pct("{1} - {2}", "{0}")))
            Add("SalesAnalysisRsmProduct_Main", Summary("Sales Analysis RSM Product Wise", KRsm & "|" & KProd, "RSM|Product", {qty, amt, sampleQty, sampleVal}))
            Add("SalesAnalysisAsmProduct_Main", Summary("Sales Analysis ASM Product Wise", KAsm & "|" & KProd, "ASM|Product", {qty, amt, sampleQty, sampleVal}))
            Add("SalesAnalysisMsrProduct_Main", Summary("Sales Analysis MSR Product Wise", KMsr & "|" & KProd, "MSR|Product", {qty, amt, sampleQty, sampleVal}))

            ' MSR analysis: collection, outstanding, performance, expenses, gifts, ratios, targets
            Add("IncomeReportMsr_Main", Summary("Collection Report MSR Wise", KMsr & "|" & KParty, "MSR|Party", {coll}))
            Add("Sk_MSRPartyWiseColl_100210", Summary("MSR Party Wise Sale And Collection", KMsr & "|" & KParty, "MSR|Party", {sale, coll, outst}))
            Add("AgeOutMsr", Summary("Age Wise Outstanding MSR Wise", KMsr, "MSR", {age0, age1, age2, age3}, "Outstanding={0} + {1} + {2} + {3}"))
            Add("MsrPerformanceMonth_Main", Summary("MSR Performance Month Wise", KMsr & KMonth, "MSR" & HMonth, {target, sale, coll}, achieved))
            Add("SalesExeSalesExpense", Summary("Sales Executive Sale And Expense", KMsr, "MSR", {sale, expense}, "Expense %=" & Pct("{1}", "{0}")))
            Add("SalesExeSalesExpenseDetail", Lines("Sales Executive Expense Detail", "msr.msrname|voucherdetail.mno|voucherdetail.mdate|voucherdetail.dramount", "MSR|Voucher No|Date|Amount", expenses, "voucherdetail.mdate", "voucherdetail.dramount <> 0", "msr.msrname, voucherdetail.mdate, voucherdetail.mno"))
            Add("Sk_MSRSALEXP_100210_Main", Summary("MSR Sale Against Expense And Gift", KMsr, "MSR", {sale, expense, gift}, "Total Cost={1} + {2}|Cost %=" & Pct("{1} + {2}", "{0}")))
            Add("Sk_MSRGiftDetails_100210", Lines("MSR Gift Details", "msr.msrname|msrgift.giftno|msrgift.giftdate|msrgift.Amount", "MSR|Gift No|Date|Amount", gifts, "msrgift.giftdate", "", "msr.msrname, msrgift.giftdate, msrgift.giftno"))
            Add("Sk_RatioAnalysis_100210", Summary("Ratio Analysis MSR Wise", KMsr, "MSR", {sale, coll, sampleVal, expense}, "Collection %=" & Pct("{1}", "{0}") & "|Sample %=" & Pct("{2}", "{0}") & "|Expense %=" & Pct("{3}", "{0}")))
            Add("Sk_ASMRatioAnalysis_100210", Summary("Ratio Analysis ASM Wise", KAsm, "ASM", {sale, coll, sampleVal, expense}, "Collection %=" & Pct("{1}", "{0}") & "|Sample %=" & Pct("{2}", "{0}") & "|Expense %=" & Pct("{3}", "{0}")))
            Add("Sk_MSRWiseSaleCredit_100210_Main", Summary("MSR Wise Sale And Credit", KMsr, "MSR", {sale, credit}, Net & "|Credit %=" & Pct("{1}", "{0}")))
            Add("Sk_MSRTgtSaleAnalysis_100210_Main", Summary("MSR Target And Sale Analysis", KMsr, "MSR", {target, sale, credit}, "Net Sale={1} - {2}|Difference={1} - {2} - {0}|Achievement %=" & Pct("{1} - {2}", "{0}")))
            Add("SK_MSRWiseSalevsTarget_100210_Main", Summary("MSR Wise Sale Vs Target Month Wise", KMsr & KMonth, "MSR" & HMonth, {target, sale}, achieved))
            Add("Sk_PROJECTIONREPORT_100210_Main", Summary("MSR Projection Report", KAsm & "|" & KMsr, "ASM|MSR", {target, sale}, "Balance To Achieve={0} - {1}|" & achieved))
            Add("TargetMsrReport_mAIN", Summary("Target Vs Achievement MSR Wise", KMsr, "MSR", {target, sale}, "Difference={1} - {0}|" & achieved))
            Add("TargetAsmReport_mAIN", Summary("Target Vs Achievement ASM Wise", KAsm, "ASM", {target, sale}, "Difference={1} - {0}|" & achieved))
            Add("SK_TargetAchievementReport_main", Summary("Target Achievement Report", KDsm & "|" & KRsm & "|" & KAsm & "|" & KMsr, "DSM|RSM|ASM|MSR", {target, sale}, achieved))
            Add("MR_TargetPartyReport_mAIN", Summary("Outlet Target Vs Achievement", KMsr, "MSR", {target, sale, bills}, achieved))

            ' Party sharing among representatives, lists
            Add("SharingReportAsm_Main", Lines("Party Sharing Report ASM Wise", "asm.asmname|msr.msrname|party.pname|partysharedetail.Sdate|partysharedetail.msrper", "ASM|MSR|Party|Month|Share %", shares, "partysharedetail.Sdate", "", "asm.asmname, msr.msrname, party.pname", "", ""))
            Add("SK_MSRShareReport_Main", Summary("MSR Share Report", KMsr & "|" & KParty, "MSR|Party", {M("Party Sale", shareSales, "sale.gross", "sale.invdate", "Year(partysharedetail.Sdate) = Year(sale.invdate) AND Month(partysharedetail.Sdate) = Month(sale.invdate)"), M("Share Sale", shareSales, "sale.gross * partysharedetail.msrper / 100", "sale.invdate", "Year(partysharedetail.Sdate) = Year(sale.invdate) AND Month(partysharedetail.Sdate) = Month(sale.invdate)")}))
            Add("PartyShareReplicate", Lines("Party Share Carried Forward", "party.pname|msr.msrname|partysharedetail.Sdate|partysharedetail.msrper", "Party|MSR|Month|Share %", shares, "partysharedetail.Sdate", "", "party.pname, msr.msrname", "", ""))
            Add("CheckListMgt", Define("Management Check List", "SELECT party.pname, party.city, district.districtname, area.areaname, state.statename, msr.msrname, asm.asmname, rsm.rsmname, dsm.dsmname FROM " & Rooted("party", "LEFT JOIN msr ON party.msrno = msr.msrno") & " WHERE party.msrno > 0 OR party.partydistrict > 0 ORDER BY party.pname", "", "Party|City|Headquarter|Area|State|MSR|ASM|RSM|DSM", "3000|1300|2000|2000|2000|2000|2000|2000|2000"))
            Add("Sk_ProductDetailDescription", Define("Product Detail Description", "SELECT product.pname, comp.pname, product.groupname, product.prodpack, product.mrp, product.salerate, product.traderate, product.msrrate FROM product LEFT JOIN party AS comp ON product.company = comp.pcode ORDER BY product.pname", "", "Product|Company|Group|Packing|MRP|Sale Rate|Trade Rate|MSR Rate", "3000|3000|2000|1200|1100|1100|1100|1100"))
            Dim staff As String = "SELECT 'DSM', dsm.dsmname, '', dsm.dateofjoin FROM dsm UNION ALL SELECT 'RSM', rsm.rsmname, dsm.dsmname, rsm.dateofjoin FROM rsm LEFT JOIN dsm ON rsm.dsmno = dsm.dsmno UNION ALL SELECT 'ASM', asm.asmname, rsm.rsmname, asm.dateofjoin FROM asm LEFT JOIN rsm ON asm.rsmno = rsm.rsmno UNION ALL SELECT 'MSR', msr.msrname, asm.asmname, msr.dateofjoin FROM msr LEFT JOIN asm ON msr.asmno = asm.asmno ORDER BY 1, 2"
            Add("listing_Main#0|listing_Main#1", Define("Listing All", staff, "", "Level|Name|Reports To|Date Of Joining", "1000|3000|3000|1300"))
            Add("listing_Main#2", Define("Listing RSM", "SELECT rsm.rsmname, dsm.dsmname, rsm.dateofjoin FROM rsm LEFT JOIN dsm ON rsm.dsmno = dsm.dsmno ORDER BY rsm.rsmname", "", "RSM|DSM|Date Of Joining", "3000|3000|1300"))
            Add("listing_Main#3", Define("Listing ASM", "SELECT asm.asmname, rsm.rsmname, asm.dateofjoin FROM asm LEFT JOIN rsm ON asm.rsmno = rsm.rsmno ORDER BY asm.asmname", "", "ASM|RSM|Date Of Joining", "3000|3000|1300"))
            Add("listing_Main#4", Define("Listing MSR", "SELECT msr.msrname, asm.asmname, msr.dateofjoin FROM msr LEFT JOIN asm ON msr.asmno = asm.asmno ORDER BY msr.msrname", "", "MSR|ASM|Date Of Joining", "3000|3000|1300"))
            Add("listing_Main#5", Define("Listing Hierarchy", "SELECT dsm.dsmname, rsm.rsmname, asm.asmname, msr.msrname FROM ((dsm LEFT JOIN rsm ON dsm.dsmno = rsm.dsmno) LEFT JOIN asm ON rsm.rsmno = asm.rsmno) LEFT JOIN msr ON asm.asmno = msr.asmno ORDER BY dsm.dsmname, rsm.rsmname, asm.asmname, msr.msrname", "", "DSM|RSM|ASM|MSR", "3000|3000|3000|3000"))
            Add("TargetListing_Main#0", Lines("Target Listing", "msr.msrname|target.targetno|target.targetmonth|targetdetail.groupname|targetdetail.amount", "MSR|Target No|Month|Group|Amount", targets, "target.targetmonth", "", "msr.msrname, target.targetmonth, targetdetail.groupname"))
            Add("TargetListing_Main#1", Summary("Target Listing MSR Wise", KMsr, "MSR", {target}))
            Add("TargetListing_Main#2", Summary("Target Listing ASM Wise", KAsm, "ASM", {target}))
            Add("TargetListing_Main#3", Summary("Target Listing MSR ASM Wise", KAsm & "|" & KMsr, "ASM|MSR", {target}))
            Add("TargetListing_Main#4", Summary("Target Listing RSM Wise", KRsm, "RSM", {target}))

            ' Territory: company / product sale by territory, monthly
            Add("AreaProdCompReport_mAIN", Summary("Area Company Product Wise Sale", KArea & "|" & KComp & "|" & KProd, "Area|Company|Product", {qty, free, amt}))
            Add("DistrictProdCompReport_mAIN", Summary("Headquarter Company Product Wise Sale", KHq & "|" & KComp & "|" & KProd, "Headquarter|Company|Product", {qty, free, amt}))
            Add("PartyProdCompReport_mAIN", Summary("Party Company Product Wise Sale", KParty & "|" & KComp & "|" & KProd, "Party|Company|Product", {qty, free, amt}))
            Add("StateProdCompReport_mAIN", Summary("State Company Product Wise Sale", KState & "|" & KComp & "|" & KProd, "State|Company|Product", {qty, free, amt}))
            Add("CompProductWiseSaleReportArea_Main", Summary("Company Product Wise Monthly Sale Area Wise", KArea & "|" & KComp & "|" & KProd & KMonth, "Area|Company|Product" & HMonth, {qty, amt}))
            Add("CompProductWiseSaleReportDistrict_mAIN", Summary("Company Product Wise Monthly Sale Headquarter Wise", KHq & "|" & KComp & "|" & KProd & KMonth, "Headquarter|Company|Product" & HMonth, {qty, amt}))
            Add("CompProductWiseSaleReportState_Main", Summary("Company Product Wise Monthly Sale State Wise", KState & "|" & KComp & "|" & KProd & KMonth, "State|Company|Product" & HMonth, {qty, amt}))
            Add("CompProductWiseSaleReportArea_All_Main", Summary("Monthly Sale All Areas", KArea & KMonth, "Area" & HMonth, {qty, amt}))
            Add("CompProductWiseSaleReportHead_All_main", Summary("Monthly Sale All Headquarters", KHq & KMonth, "Headquarter" & HMonth, {qty, amt}))
            Add("CompProductWiseSaleReportParty_All_main", Summary("Monthly Sale All Parties", KParty & KMonth, "Party" & HMonth, {qty, amt}))
            Add("Sk_MonthlyComparisonPartyWise_240310_Main", Summary("Monthly Comparison Party Wise", KParty & KMonth, "Party" & HMonth, {sale, credit}, Net))
            Add("Sk_MonthlyComparisonProdWise_240310", Summary("Monthly Comparison Product Wise", KProd & KMonth, "Product" & HMonth, {qty, free, amt}))
            Add("SK_HQRWiseGroupwiseProdSaleReport_MAIN", Summary("Headquarter Group Product Wise Sale", KHq & "|product.groupname|" & KProd, "Headquarter|Group|Product", {qty, free, amt}))
            Add("SK_StateProductWiseSale_main", Summary("State Product Wise Sale", KState & "|" & KProd, "State|Product", {qty, free, amt}))
            Add("ProductLedgerByInvoice_main", Lines("Product Ledger By Invoice", "product.pname|sale.invno|sale.invdate|party.pname|saledetail.batchno|saledetail.quantity|saledetail.freequantity|saledetail.rate|" & LineAmt, "Product|Inv No|Date|Party|Batch|Qty|Free|Rate|Amount", saleLines, "sale.invdate", "", "product.pname, sale.invdate, sale.invno", "", "5,6,8"))
            Add("ProductLedgerByInvoiceArea_MAIN", Lines("Product Ledger By Invoice Area Wise", "area.areaname|product.pname|sale.invno|sale.invdate|party.pname|saledetail.quantity|saledetail.freequantity|saledetail.rate|" & LineAmt, "Area|Product|Inv No|Date|Party|Qty|Free|Rate|Amount", saleLines, "sale.invdate", "", "area.areaname, product.pname, sale.invdate, sale.invno", "", "5,6,8"))
            Add("ProductLedgerByInvoiceHead_MAIN", Lines("Product Ledger By Invoice Headquarter Wise", "district.districtname|product.pname|sale.invno|sale.invdate|party.pname|saledetail.quantity|saledetail.freequantity|saledetail.rate|" & LineAmt, "Headquarter|Product|Inv No|Date|Party|Qty|Free|Rate|Amount", saleLines, "sale.invdate", "", "district.districtname, product.pname, sale.invdate, sale.invno", "", "5,6,8"))

            ' Territory: state bills and sale types (the party's sale type, partydetail.saletype)
            Add("SK_StateBillWiseSale_main", Lines("State Bill Wise Sale", "state.statename|sale.invno|sale.invdate|party.pname|sale.gross", "State|Inv No|Date|Party|Amount", saleBills, "sale.invdate", "", "state.statename, sale.invdate, sale.invno"))
            Add("SK_StateSaleWithoutLrno_MAIN", Lines("State Sale Without LR No", "state.statename|sale.invno|sale.invdate|party.pname|sale.gross", "State|Inv No|Date|Party|Amount", saleBills, "sale.invdate", "(sale.lrno Is Null OR sale.lrno = '')", "state.statename, sale.invdate, sale.invno"))
            Dim saleBillsType As String = PartyRooted("sale", "sale.pcode = party.pcode", True)
            Add("SK_SaletypesaletransferState_main", Summary("State Sale Type Wise Sale And Transfer", KState & "|saletype.saletype", "State|Sale Type", {M("Sale", saleBillsType, "sale.gross", "sale.invdate"), M("Transfer Out", PartyRooted("transferout", "transferout.pcode = party.pcode", True), "transferout.gross", "transferout.invdate")}, "Total={0} + {1}"))
            Add("SK_SaletypeCollection_MAIN", Summary("State Sale Type Wise Collection", KState & "|saletype.saletype", "State|Sale Type", {M("Collection", PartyRooted("moneydetail", "moneydetail.pcode = party.pcode", True), "moneydetail.cramount", "moneydetail.mdate")}))
            Add("SK_Saletypeutstandings_main", Summary("State Sale Type Wise Outstanding", KState & "|saletype.saletype", "State|Sale Type", {M("Outstanding", saleBillsType, SaleBal, "", SaleBal & " > 0 AND sale.invdate <= ?", "T")}))

            ' Territory: overall analysis, contribution, profit, expense, past budgeting
            Add("SalesAnalysisAllArea_mAIN", Summary("Sales Analysis Area Wise", KArea, "Area", {sale, credit, coll, outst}, Net))
            Add("SalesAnalysisAllHeadQtr_mAIN", Summary("Sales Analysis All Headquarters", KArea & "|" & KHq, "Area|Headquarter", {sale, credit, coll, outst}, Net))
            Add("SalesAnalysisAllParty_mAIN", Summary("Sales Analysis All Parties", KHq & "|" & KParty, "Headquarter|Party", {sale, credit, coll, outst}, Net))
            Add("SalesAnalysisHead_mAIN", Summary("Sales Analysis Headquarter Wise", KHq, "Headquarter", {target, sale, credit, coll}, "Net Sale={1} - {2}|Achievement %=" & Pct("{1} - {2}", "{0}")))
            Add("SalesAnalysisParty_mAIN", Summary("Sales Analysis Party Wise", KParty, "Party", {sale, credit, coll, outst}, Net))
            Add("SK_CommonReport_mAIN", Summary("Headquarter Wise Opening, Sale, Collection And Closing", KHq, "Headquarter", {M("~", saleBills, "sale.gross", "", "sale.invdate < ?", "F"), M("~", receipts, "moneydetail.cramount", "", "moneydetail.mdate < ?", "F"), M("~", creditBills, "credit.Gross", "", "credit.creditdate < ?", "F"), sale, coll, credit}, "Opening={0} - {1} - {2}|Closing={0} - {1} - {2} + {3} - {4} - {5}"))
            Add("SK_QuarterlySaleReport", Summary("Quarterly Sale Report Headquarter Wise", KHq & "|Year({d})|DatePart('q', {d})", "Headquarter|Year|Quarter", {sale, credit}, Net))
            Add("SK_QuarterlyTargetReport_MAIN", Summary("Quarterly Target Report Headquarter Wise", KHq & "|Year({d})|DatePart('q', {d})", "Headquarter|Year|Quarter", {target, sale}, achieved))
            Add("SK_HQRPerformanceReport_MAIN", Summary("Headquarter Performance Report", KHq, "Headquarter", {target, sale, coll, outst}, achieved & "|Collection %=" & Pct("{2}", "{1}")))
            Add("SK_MasterReportParty_MAIN", Summary("Master Report Party Wise", KParty, "Party", {sale, tout, credit, coll}, "Net={0} + {1} - {2}"))
            Add("SK_MasterMonthlyReportAREA_Main", Summary("Sale And Transfer Out Area Monthly Master Report", KArea & KMonth, "Area" & HMonth, {sale, tout}, "Total={0} + {1}"))
            Add("SK_MasterMonthlyReportHQR_Main", Summary("Sale And Transfer Out Headquarter Monthly Master Report", KHq & KMonth, "Headquarter" & HMonth, {sale, tout}, "Total={0} + {1}"))
            Add("SK_MasterMonthlyReportParty", Summary("Sale And Transfer Out Party Monthly Master Report", KHq & "|" & KParty & KMonth, "Headquarter|Party" & HMonth, {sale, tout}, "Total={0} + {1}"))
            Add("SK_MonthCycleSaleReport", Summary("Month Cycle Sale Report Headquarter Wise", KHq & KMonth, "Headquarter" & HMonth, {sale, credit, coll}, Net))
            Add("SK_SaleCreditDetailMonthlyHQRWise_main", Summary("Sale And Credit Monthly Headquarter Wise", KHq & KMonth, "Headquarter" & HMonth, {sale, credit}, Net & "|Credit %=" & Pct("{1}", "{0}")))
            Add("ContributionOverallVsHeadQtr_mAIN", Summary("Contribution Of Headquarters To Overall Sale", KHq, "Headquarter", {sale}, "Contribution %=" & Pct("{0}", "(SELECT SUM(sale.gross) FROM sale WHERE sale.invdate BETWEEN ? AND ?)"), "FTFT"))
            Add("ContributionOverallVsParty_mAIN", Summary("Contribution Of Parties To Overall Sale", KParty, "Party", {sale}, "Contribution %=" & Pct("{0}", "(SELECT SUM(sale.gross) FROM sale WHERE sale.invdate BETWEEN ? AND ?)"), "FTFT"))
            Add("ContributionOverallVsProduct_mAIN", Summary("Contribution Of Products To Overall Sale", KProd, "Product", {qty, amt}, "Contribution %=" & Pct("{1}", "(SELECT SUM(saledetail.quantity * saledetail.rate) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE sale.invdate BETWEEN ? AND ?)"), "FTFT"))
            Add("ContributionOverallVsTarSaleColl_mAIN", Summary("Contribution Of Headquarters To Target, Sale And Collection", KHq, "Headquarter", {target, sale, coll}, achieved & "|Sale Contribution %=" & Pct("{1}", "(SELECT SUM(sale.gross) FROM sale WHERE sale.invdate BETWEEN ? AND ?)"), "FTFT"))
            Add("ProfitHeadQtrWise_mAIN", Summary("Profit Headquarter Wise", KHq, "Headquarter", {amt, cost}, "Profit={0} - {1}|Profit %=" & Pct("{0} - {1}", "{0}")))
            Add("HeadQtrSalesExpense_mAIN", Summary("Headquarter Wise Sale And Expense", KHq, "Headquarter", {sale, expense}, "Expense %=" & Pct("{1}", "{0}")))
            Add("PastBudgetingArea_mAIN", Summary("Past Budgeting Area Wise", KArea, "Area", {lastYear, sale}, "Growth={1} - {0}|Growth %=" & Pct("{1} - {0}", "{0}")))
            Add("PastBudgetingHeadQtr_mAIN", Summary("Past Budgeting Headquarter Wise", KHq, "Headquarter", {lastYear, sale}, "Growth={1} - {0}|Growth %=" & Pct("{1} - {0}", "{0}")))
            Add("PastBudgetingProduct_mAIN", Summary("Past Budgeting Product Wise", KProd, "Product", {lastYearAmt, amt}, "Growth={1} - {0}|Growth %=" & Pct("{1} - {0}", "{0}")))
            Add("TerritoryPerArea_mAIN", Summary("Territory Performance Area Wise", KArea, "Area", {target, sale, coll, sampleVal, outst}, achieved))
            Add("TerritoryPerHeadQtr_mAIN", Summary("Territory Performance Headquarter Wise", KHq, "Headquarter", {target, sale, coll, sampleVal, outst}, achieved))

            ' Territory targets (an MSR's target counts to the headquarter of the MSR's own account)
            Add("SK_TargetStateReport_main", Summary("Target Report State Wise", KState, "State", {target}))
            Add("SK_TargetAreaReport_main", Summary("Target Report Area Wise", KArea, "Area", {target}))
            Add("SK_TargetHQRReport_main", Summary("Target Report Headquarter Wise", KHq, "Headquarter", {target}))
            Add("SK_TargetHQRReportMonthwise_main", Summary("Target Report Headquarter Month Wise", KHq & KMonth, "Headquarter" & HMonth, {target}))
            Add("SK_StateWiseSaleVsTarget_MAIN", Summary("Sale Vs Target State Wise", KState, "State", {target, sale}, achieved))
            Add("SK_AreaWiseSalevsTarget_MAIN", Summary("Sale Vs Target Area Wise", KArea, "Area", {target, sale}, achieved))
            Add("SK_SalevsTargetHQRWise_MAIN", Summary("Sale Vs Target Headquarter Wise", KHq, "Headquarter", {target, sale}, achieved))
            Add("SK_AreaWisedeficitSurplus_main", Summary("Area Wise Deficit / Surplus Against Target", KArea, "Area", {target, sale}, "Deficit / Surplus={1} - {0}|" & achieved))
            Add("SK_TargetNetSaleMonthlyStateWise_main", Summary("Target And Net Sale Monthly State Wise", KState & KMonth, "State" & HMonth, {target, sale, credit}, "Net Sale={1} - {2}|Achievement %=" & Pct("{1} - {2}", "{0}")))
            Add("SK_TgtSaleInvCollHQRWise_MAIN", Summary("Target, Sale, Secondary And Collection Headquarter Wise", KHq, "Headquarter", {target, sale, secVal, coll}, achieved))

            ' Samples
            Add("K_Disp_ReportSAMPLEB_mAIN", Lines("Sample Report Bill Wise", "sample.invno|sample.invdate|party.pname|district.districtname|sample.gross", "Inv No|Date|Party|Headquarter|Amount", sampleBills, "sample.invdate", "", "sample.invdate, sample.invno"))
            Add("K_Disp_ReportSAMPLEP_mAIN", Summary("Sample Report Product Wise", KProd, "Product", {sampleQty, sampleVal}))
            Add("SK_SampleReportHqrWise_mAIN", Summary("Sample Report Headquarter Wise", KHq & "|" & KProd, "Headquarter|Product", {sampleQty, sampleVal}))
            Add("SK_StatewiseSampReport_mAIN", Summary("Sample Report State Wise", KState & "|" & KProd, "State|Product", {sampleQty, sampleVal}))
            Add("SK_SaleVsSampleReport_mAIN", Summary("Sale Vs Sample Headquarter Wise", KHq, "Headquarter", {sale, sampleVal}, "Sample %=" & Pct("{1}", "{0}")))
            Add("SK_AreawiseSaleVsSampleReport_mAIN", Summary("Sale Vs Sample Area Wise", KArea, "Area", {sale, sampleVal}, "Sample %=" & Pct("{1}", "{0}")))
            Add("SK_StatewiseSaleVsSampleReport_mAIN", Summary("Sale Vs Sample State Wise", KState, "State", {sale, sampleVal}, "Sample %=" & Pct("{1}", "{0}")))

            ' Stockists' inventory statements: secondary sale = opening + primary - credit - closing
            Add("InventoryHeadQtrReport_mAIN", Summary("Stockist Inventory Detail Headquarter Wise", KHq & "|" & KParty & "|" & KProd, "Headquarter|Stockist|Product", {opQty, pryQty, cdtQty, clQty}, "Secondary={0} + {1} - {2} - {3}"))
            Add("SK_InventoryReport_mAIN", Summary("Stockist Inventory Detail Product Wise", KProd, "Product", {opQty, pryQty, cdtQty, clQty}, "Secondary={0} + {1} - {2} - {3}"))
            Add("SK_AreaWiseStockHolding_mAIN", Summary("Stock Holding Area Wise", KArea, "Area", {clQty, clVal}))
            Add("SK_HeadQtrStockHolding_mAIN", Summary("Stock Holding Headquarter Wise", KHq, "Headquarter", {clQty, clVal}))
            Add("SK_InvHQRReport_mAIN", Summary("Primary And Secondary Sale Headquarter Wise", KHq, "Headquarter", {sale, secVal, clVal}))
            Add("SK_InvHQRPartyReport_mAIN", Summary("Primary And Secondary Sale Headquarter Stockist Wise", KHq & "|" & KParty, "Headquarter|Stockist", {sale, secVal, clVal}))
            Add("SK_InvPartyReport_mAIN", Summary("Primary And Secondary Sale Stockist Wise", KParty, "Stockist", {sale, secVal, clVal}))
            Add("SK_PrimarySecSaleHQRWise_MAIN", Summary("Primary Vs Secondary Sale Headquarter Wise", KHq, "Headquarter", {sale, secVal}, "Secondary %=" & Pct("{1}", "{0}")))
            Add("nk_CompSecondarySaleReport_main", Summary("Secondary Sale Report Company Wise", KComp & "|" & KProd, "Company|Product", {secQty, secVal}))
            Add("SK_NOSechavingInvtReport_mAIN", Define("Stockists Billed Without Inventory Statement", "SELECT district.districtname, party.pname, COUNT(sale.invno), SUM(sale.gross) FROM " & saleBills & " WHERE sale.invdate BETWEEN ? AND ? AND NOT EXISTS (SELECT * FROM inventory WHERE inventory.Pcode = sale.pcode AND inventory.dateofinventory BETWEEN ? AND ?) GROUP BY district.districtname, party.pname ORDER BY district.districtname, party.pname", "FTFT", "Headquarter|Stockist|Bills|Amount", "2500|3000|1000|1400", "2,3"))
        End Sub

        ''' <summary>Wraps each join around the source in turn, with the parentheses Jet needs for several joins.</summary>
        Private Shared Function Nest(ByVal source As String, ByVal ParamArray joins() As String) As String
            Dim s As String = source
            For Each j As String In joins
                s = "(" & s & " " & j & ")"
            Next
            Return s
        End Function

        ''' <summary>The source with its first joins (party and msr), then the hierarchy above the MSR and the territory of the party.</summary>
        Private Shared Function Rooted(ByVal source As String, ByVal ParamArray first() As String) As String
            Dim joins As New List(Of String)(first)
            joins.AddRange({"LEFT JOIN asm ON msr.asmno = asm.asmno", "LEFT JOIN rsm ON asm.rsmno = rsm.rsmno", "LEFT JOIN dsm ON rsm.dsmno = dsm.dsmno",
                            "LEFT JOIN district ON party.partydistrict = district.districtno", "LEFT JOIN area ON district.areano = area.areano", "LEFT JOIN state ON area.stateno = state.stateno"})
            Return Nest(source, joins.ToArray())
        End Function

        ''' <summary>A source reached through its party: the party's representative, his superiors, the party's territory (and sale type).</summary>
        Private Shared Function PartyRooted(ByVal source As String, ByVal partyOn As String, Optional ByVal withSaleType As Boolean = False) As String
            Dim s As String = Rooted(source, "LEFT JOIN party ON " & partyOn, "LEFT JOIN msr ON party.msrno = msr.msrno")
            If withSaleType Then s = Nest(s, "LEFT JOIN partydetail ON party.pcode = partydetail.pcode", "LEFT JOIN saletype ON partydetail.saletype = saletype.sno")
            Return s
        End Function

        Private Shared Function M(ByVal heading As String, ByVal source As String, ByVal value As String, ByVal dateCol As String, Optional ByVal where As String = "", Optional ByVal kinds As String = "") As Measure
            Return New Measure With {.Heading = heading, .Source = source, .Value = value, .DateCol = dateCol, .Where = where, .Kinds = kinds}
        End Function

        ''' <summary>A column that may be null, as 0.</summary>
        Private Shared Function Z(ByVal col As String) As String
            Return "IIf(" & col & " Is Null, 0, " & col & ")"
        End Function

        ''' <summary>num as a percentage of den; blank where den is 0. den appears twice (its parameters are bound twice).</summary>
        Private Shared Function Pct(ByVal num As String, ByVal den As String) As String
            Return "(" & num & ") * 100.0 / IIf(" & den & " = 0, Null, " & den & ")"
        End Function

        Private Shared Function Define(ByVal title As String, ByVal sql As String, ByVal paramKinds As String, ByVal headings As String, ByVal widths As String, Optional ByVal totalCols As String = "") As Global.ELDETRO.ReportDefinition
            Return Global.ELDETRO.ReportLibraryCore.DefineReport(title, sql, paramKinds, headings, widths, totalCols)
        End Function

        Private Shared Sub Add(ByVal names As String, ByVal def As Global.ELDETRO.ReportDefinition)
            For Each n As String In names.Split("|"c)
                Reports.Add(n, def)
            Next
        End Sub

        Private Shared Function WhereClause(ByVal dateCol As String, ByVal where As String) As String
            Return Global.ELDETRO.ReportLibraryBuilders.PeriodWhere(dateCol, where)
        End Function

        ''' <summary>Rows of source in the period (dateCol BETWEEN from AND to), with an optional extra condition; totals: the
        ''' columns totalled (by default the last, "" none).</summary>
        Private Shared Function Lines(ByVal title As String, ByVal cols As String, ByVal heads As String, ByVal source As String, ByVal dateCol As String, ByVal where As String, ByVal orderBy As String, Optional ByVal whereKinds As String = "", Optional ByVal totals As String = Nothing) As Global.ELDETRO.ReportDefinition
            Dim c() As String = cols.Split("|"c)
            Dim widths As New List(Of String)
            For Each col As String In c
                widths.Add(If(col.EndsWith("name"), "3000", "1300"))
            Next
            If totals Is Nothing Then totals = CStr(c.Length - 1)
            Return Define(title, "SELECT " & String.Join(", ", c) & " FROM " & source & WhereClause(dateCol, where) & " ORDER BY " & orderBy, If(dateCol = "", "", "FT") & whereKinds, heads, String.Join("|", widths), totals)
        End Function

        ''' <summary>
        ''' Measures summed by keys: each measure is one SELECT of its source in the period (or under its own condition),
        ''' the others 0, all joined with UNION ALL and grouped by the keys ({d} in a key is the measure's date column).
        ''' A measure headed "~" is summed but not shown. extra: "Heading=expression" columns over the sums {0}, {1} …
        ''' (columns with "%" in the heading are not totalled); extraKinds: the parameters of extra, which come first.
        ''' </summary>
        Private Shared Function Summary(ByVal title As String, ByVal keys As String, ByVal keyHeads As String, ByVal measures() As Measure, Optional ByVal extra As String = "", Optional ByVal extraKinds As String = "") As Global.ELDETRO.ReportDefinition
            Dim k() As String = keys.Split("|"c)
            Dim parts As New List(Of String)
            Dim kinds As String = extraKinds
            For i As Integer = 0 To measures.Length - 1
                Dim cols As New List(Of String)
                For j As Integer = 0 To k.Length - 1
                    cols.Add(k(j).Replace("{d}", measures(i).DateCol) & " AS k" & j)
                Next
                For j As Integer = 0 To measures.Length - 1
                    cols.Add(If(j = i, measures(i).Value, "0.0") & " AS m" & j)
                Next
                parts.Add("SELECT " & String.Join(", ", cols) & " FROM " & measures(i).Source & WhereClause(measures(i).DateCol, measures(i).Where))
                kinds &= If(measures(i).DateCol = "", "", "FT") & measures(i).Kinds
            Next
            Dim outer As New List(Of String)
            Dim widths As New List(Of String)
            Dim totals As New List(Of String)
            Dim heads As New List(Of String)(keyHeads.Split("|"c))
            For j As Integer = 0 To k.Length - 1
                outer.Add("t.k" & j)
                widths.Add(If(k(j).EndsWith("name"), "3000", "1000"))
            Next
            For j As Integer = 0 To measures.Length - 1
                If measures(j).Heading.StartsWith("~") Then Continue For
                totals.Add(CStr(outer.Count))
                outer.Add("SUM(t.m" & j & ")")
                heads.Add(measures(j).Heading)
                widths.Add("1400")
            Next
            If extra <> "" Then
                For Each e As String In extra.Split("|"c)
                    Dim eq As Integer = e.IndexOf("="c)
                    Dim expr As String = e.Substring(eq + 1)
                    For j As Integer = measures.Length - 1 To 0 Step -1
                        expr = expr.Replace("{" & j & "}", "SUM(t.m" & j & ")")
                    Next
                    If Not e.Substring(0, eq).Contains("%") Then totals.Add(CStr(outer.Count))
                    outer.Add(expr)
                    heads.Add(e.Substring(0, eq))
                    widths.Add("1400")
                Next
            End If
            Dim keyList As String = String.Join(", ", outer.GetRange(0, k.Length))
            Return Define(title, "SELECT " & String.Join(", ", outer) & " FROM (" & String.Join(" UNION ALL ", parts) & ") AS t GROUP BY " & keyList & " ORDER BY " & keyList, kinds, String.Join("|", heads), String.Join("|", widths), String.Join(",", totals))
        End Function

        ' The reports the windows call. Each takes (window, connection, universal-date flag, from, to, DispStack,
        ' DispRecord, operator, up to three options the callers pass as "", "", 0 or leave out and these reports do not
        ' use; listing_Main and TargetListing_Main take a fourth, the list chosen) and returns "1" = the new DispStack
        ' and "2" = DispRecord; Nothing when the period dialog is cancelled.
        Public Function AgeOutMsr(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("AgeOutMsr", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AreaProdCompReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("AreaProdCompReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AsmReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("AsmReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AsmSaleReportMonthly_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("AsmSaleReportMonthly_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AsmSaleReportNew_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("AsmSaleReportNew_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function AsmSaleReportProd_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("AsmSaleReportProd_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CheckListMgt(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("CheckListMgt", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CompProductWiseSaleReportArea_All_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("CompProductWiseSaleReportArea_All_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CompProductWiseSaleReportArea_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("CompProductWiseSaleReportArea_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CompProductWiseSaleReportDistrict_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("CompProductWiseSaleReportDistrict_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CompProductWiseSaleReportHead_All_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("CompProductWiseSaleReportHead_All_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CompProductWiseSaleReportParty_All_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("CompProductWiseSaleReportParty_All_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function CompProductWiseSaleReportState_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("CompProductWiseSaleReportState_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ContributionOverallVsHeadQtr_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("ContributionOverallVsHeadQtr_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ContributionOverallVsParty_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("ContributionOverallVsParty_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ContributionOverallVsProduct_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("ContributionOverallVsProduct_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ContributionOverallVsTarSaleColl_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("ContributionOverallVsTarSaleColl_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function DistrictProdCompReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("DistrictProdCompReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function DsmSaleReportNew_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("DsmSaleReportNew_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function HeadQtrSalesExpense_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("HeadQtrSalesExpense_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function IncomeReportMsr_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("IncomeReportMsr_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function InventoryHeadQtrReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("InventoryHeadQtrReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Disp_ReportSAMPLEB_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("K_Disp_ReportSAMPLEB_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Disp_ReportSAMPLEP_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("K_Disp_ReportSAMPLEP_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_SaleReportProductWise_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("MR_SaleReportProductWise_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_TargetPartyReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("MR_TargetPartyReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MsrPerformanceMonth_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("MsrPerformanceMonth_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MsrReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("MsrReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MsrSaleReportMonthly_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("MsrSaleReportMonthly_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MsrSaleReportNew_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("MsrSaleReportNew_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function nk_CompSecondarySaleReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("nk_CompSecondarySaleReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PartyProdCompReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("PartyProdCompReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PastBudgetingArea_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("PastBudgetingArea_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PastBudgetingHeadQtr_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("PastBudgetingHeadQtr_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function PastBudgetingProduct_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("PastBudgetingProduct_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductLedgerByInvoice_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("ProductLedgerByInvoice_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductLedgerByInvoiceArea_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("ProductLedgerByInvoiceArea_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductLedgerByInvoiceHead_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("ProductLedgerByInvoiceHead_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProfitHeadQtrWise_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("ProfitHeadQtrWise_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RsmSaleReportNew_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("RsmSaleReportNew_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RsmSaleReportProd_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("RsmSaleReportProd_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysis_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysis_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisAllArea_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisAllArea_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisAllHeadQtr_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisAllHeadQtr_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisAllParty_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisAllParty_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisAsm_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisAsm_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisAsmProduct_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisAsmProduct_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisHead_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisHead_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisMsr_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisMsr_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisMsrProduct_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisMsrProduct_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisParty_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisParty_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisRsm_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisRsm_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesAnalysisRsmProduct_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesAnalysisRsmProduct_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesExeSalesExpense(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesExeSalesExpense", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesExeSalesExpenseDetail(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SalesExeSalesExpenseDetail", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SharingReportAsm_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SharingReportAsm_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_AreaWisedeficitSurplus_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_AreaWisedeficitSurplus_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_AreawiseSaleVsSampleReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_AreawiseSaleVsSampleReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_AreaWiseSalevsTarget_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_AreaWiseSalevsTarget_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_AreaWiseStockHolding_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_AreaWiseStockHolding_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_ASMRatioAnalysis_100210(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_ASMRatioAnalysis_100210", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_CommonReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_CommonReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_HeadQtrStockHolding_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_HeadQtrStockHolding_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_HQRPerformanceReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_HQRPerformanceReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_HQRWiseGroupwiseProdSaleReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_HQRWiseGroupwiseProdSaleReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_InventoryReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_InventoryReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_InvHQRPartyReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_InvHQRPartyReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_InvHQRReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_InvHQRReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_InvPartyReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_InvPartyReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MasterMonthlyReportAREA_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_MasterMonthlyReportAREA_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MasterMonthlyReportHQR_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_MasterMonthlyReportHQR_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MasterMonthlyReportParty(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_MasterMonthlyReportParty", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MasterReportParty_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_MasterReportParty_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MonthCycleSaleReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_MonthCycleSaleReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_MonthlyComparisonPartyWise_240310_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_MonthlyComparisonPartyWise_240310_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_MonthlyComparisonProdWise_240310(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_MonthlyComparisonProdWise_240310", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_MSRGiftDetails_100210(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_MSRGiftDetails_100210", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_MSRPartyWiseColl_100210(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_MSRPartyWiseColl_100210", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_MSRSALEXP_100210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_MSRSALEXP_100210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MSRShareReport_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_MSRShareReport_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_MSRTgtSaleAnalysis_100210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_MSRTgtSaleAnalysis_100210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_MSRWiseSaleCredit_100210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_MSRWiseSaleCredit_100210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MSRWiseSalevsTarget_100210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_MSRWiseSalevsTarget_100210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_NOSechavingInvtReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_NOSechavingInvtReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PrimarySecSaleHQRWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_PrimarySecSaleHQRWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_ProductDetailDescription(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_ProductDetailDescription", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_PROJECTIONREPORT_100210_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_PROJECTIONREPORT_100210_Main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_QuarterlySaleReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_QuarterlySaleReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_QuarterlyTargetReport_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_QuarterlyTargetReport_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RatioAnalysis_100210(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("Sk_RatioAnalysis_100210", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleCreditDetailMonthlyHQRWise_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_SaleCreditDetailMonthlyHQRWise_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaletypeCollection_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_SaletypeCollection_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaletypesaletransferState_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_SaletypesaletransferState_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_Saletypeutstandings_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_Saletypeutstandings_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SaleVsSampleReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_SaleVsSampleReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SalevsTargetHQRWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_SalevsTargetHQRWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_SampleReportHqrWise_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_SampleReportHqrWise_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StateBillWiseSale_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_StateBillWiseSale_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StateProductWiseSale_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_StateProductWiseSale_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StateSaleWithoutLrno_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_StateSaleWithoutLrno_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StatewiseSaleVsSampleReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_StatewiseSaleVsSampleReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StateWiseSaleVsTarget_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_StateWiseSaleVsTarget_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_StatewiseSampReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_StatewiseSampReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_TargetAchievementReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_TargetAchievementReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_TargetAreaReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_TargetAreaReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_TargetHQRReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_TargetHQRReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_TargetHQRReportMonthwise_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_TargetHQRReportMonthwise_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_TargetNetSaleMonthlyStateWise_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_TargetNetSaleMonthlyStateWise_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_TargetStateReport_main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_TargetStateReport_main", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_TgtSaleInvCollHQRWise_MAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("SK_TgtSaleInvCollHQRWise_MAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StateProdCompReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("StateProdCompReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TargetAsmReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("TargetAsmReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TargetMsrReport_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("TargetMsrReport_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TerritoryPerArea_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("TerritoryPerArea_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function TerritoryPerHeadQtr_mAIN(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Return Run("TerritoryPerHeadQtr_mAIN", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ''' <summary>The hierarchy listings; ListType 0 or 1 all staff, 2 RSM, 3 ASM, 4 MSR, 5 the hierarchy.</summary>
        Public Function listing_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal ListType As Object = 0) As Object
            Return Run("listing_Main#" & CInt(Val(ListType)), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ''' <summary>The MSR targets; ListType 0 every target line, 1 MSR wise, 2 ASM wise, 3 MSR ASM wise, 4 RSM wise.</summary>
        Public Function TargetListing_Main(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal ListType As Object = 0) As Object
            Return Run("TargetListing_Main#" & CInt(Val(ListType)), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ''' <summary>
        ''' Carries the party sharing forward into the month of the period start: each party whose latest sharing is
        ''' dated before that month, and that has none in it, gets a copy (partyshare with its partysharedetail lines)
        ''' dated the first of the month. Then the month's sharing is listed.
        ''' </summary>
        Public Function PartyShareReplicate(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            Dim fromDate As Date = cddt1
            If UseReportDateUniv = False OrElse cddt1 = Date.MinValue OrElse cddt2 = Date.MinValue Then
                If Global.ELDETRO.Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Return Nothing
                fromDate = Global.ELDETRO.pms.cdt1
            End If
            Dim monthStart As New Date(fromDate.Year, fromDate.Month, 1)
            Dim monthEnd As Date = monthStart.AddMonths(1).AddDays(-1)
            Dim latest As List(Of Object()) = Global.ELDETRO.ReportLibraryCore.QueryRows(constring, "SELECT partyshare.Sno, partyshare.pcode, partyshare.totalper, partyshare.noitem FROM partyshare WHERE partyshare.Sdate = (SELECT MAX(p2.Sdate) FROM partyshare AS p2 WHERE p2.pcode = partyshare.pcode AND p2.Sdate < ?) AND NOT EXISTS (SELECT * FROM partyshare AS p3 WHERE p3.pcode = partyshare.pcode AND p3.Sdate BETWEEN ? AND ?)", New List(Of Object) From {monthStart, monthStart, monthEnd})
            ' New sharing numbers follow the highest in use, in the sharings and in their lines.
            Dim sno As Double = 0
            For Each t As String In {"partyshare", "partysharedetail"}
                Dim last As Object = Global.ELDETRO.ReportLibraryCore.QueryRows(constring, "SELECT MAX(Sno) FROM " & t, New List(Of Object))(0)(0)
                If Not IsDBNull(last) AndAlso last IsNot Nothing Then sno = Math.Max(sno, CDbl(last))
            Next
            For Each r As Object() In latest
                sno += 1
                Global.ELDETRO.ReportLibraryCore.ExecuteSql(constring, "INSERT INTO partyshare (Sno, totalper, noitem, Sdate, pcode) VALUES (?, ?, ?, ?, ?)", New List(Of Object) From {sno, Val(If(IsDBNull(r(2)), 0, r(2))), Val(If(IsDBNull(r(3)), 0, r(3))), monthStart, CDbl(r(1))})
                Global.ELDETRO.ReportLibraryCore.ExecuteSql(constring, "INSERT INTO partysharedetail (Sdate, msrno, Sno, msrper, partycode) SELECT ?, partysharedetail.msrno, ?, partysharedetail.msrper, partysharedetail.partycode FROM partysharedetail WHERE partysharedetail.Sno = ?", New List(Of Object) From {monthStart, sno, CDbl(r(0))})
            Next
            Return Run("PartyShareReplicate", myform, constring, True, monthStart, monthEnd, DispStack, DispRecord, LoginOperator)
        End Function

        Private Function Run(ByVal name As String, ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String) As Object
            Return Global.ELDETRO.ReportLibraryCore.RunReport(Reports(name), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

    End Class

End Namespace

Namespace Global.DorlelioMGTReportNet4
    ''' <summary>The rebranded code's name for the same report library.</summary>
    Public Class DorlelioMGTReportNet4
        Inherits Global.PmsMGTReportNet4.PmsMGTReportNet4
    End Class
End Namespace
