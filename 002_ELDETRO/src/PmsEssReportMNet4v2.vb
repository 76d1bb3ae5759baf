' Stands in for the maker's manufacturing report library PmsEssReportMNet4v2 (class ReportEssMfg), which the
' manufacturing report window (pmsdisplayMfgNew) calls after handing it the manufacturing file's connection
' (Set_PmsConMfg). Each report is one definition (title, parameterised SQL, headings, widths, totalled columns)
' run by the shared ReportLibraryCore with the callers' shape (window, connection, universal-date flag, from,
' to, DispStack, DispRecord, operator, options…) returning "1" = the new DispStack and "2" = DispRecord.
' Production, protocol and charge reports read the manufacturing file; stock, bill and QC reports read the
' company file (the program's ADOStrcnn), which holds product, stock, sale, purchase and QC entries.
' Reports whose tables neither file holds (pending intimation slips, untested materials)
' raise NotSupportedException.
Imports ELDETRO.ReportLibraryBuilders
Imports ELDETRO.ReportLibraryCore

Namespace Global.PmsEssReportMNet4v2

    Public Class ReportEssMfg

        ' Reports over the company file rather than the manufacturing file.
        Private Const CompanyReports As String = "|StockStatusBatAll_Mfg|StockStatusEvaluation_Mfg|StockStatusEvaluationWithOutBatch_Mfg|SK_ProductStockReportGroupWise|SalesStockStatementGroup|StockReconciliationGroupGroupSummary_Mfg|StockReconciliationAllSummary_Mfg|StockReconciliationAllSummaryDetail_Mfg|StockReconciliationGroupDetail_Mfg|StockReconciliationAllDetail_Mfg|StockLedgerProduct_Mfg|StockLedgerProductCompany_Mfg|SK_ReleaseOrderRegisterSeriesWise|Sk_RawQCRegister|Sk_PackQCRegister|Sk_FinishedQCRegister|"
        Private Const PurQty As String = "(SELECT SUM(purchasedetail.qtybilled + IIf(purchasedetail.qtyfree Is Null, 0, purchasedetail.qtyfree)) FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchasedetail.pno1 = product.pno1 AND purchase.sdate BETWEEN ? AND ?)"
        Private Const SaleQty As String = "(SELECT SUM(saledetail.quantity + IIf(saledetail.freequantity Is Null, 0, saledetail.freequantity)) FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = product.pno1 AND sale.invdate BETWEEN ? AND ?)"
        Private Const StockOfProduct As String = "(SELECT SUM(stock.quantity) FROM stock WHERE stock.pno1 = product.pno1)"

        Private Shared ReadOnly Reports As New Dictionary(Of String, Global.ELDETRO.ReportDefinition)(StringComparer.OrdinalIgnoreCase)
        Private _conMfg As String = ""

        ''' <summary>The manufacturing file's connection string, used when a report is called without one.</summary>
        Public Property Set_PmsConMfg As String
            Get
                Return _conMfg
            End Get
            Set(ByVal value As String)
                _conMfg = value
            End Set
        End Property

        Shared Sub New()
            ' Masters of the manufacturing file
            Add("K_ReportDeprtment_List", DefineReport("Department List", "SELECT prodsection.prodsno, prodsection.prodsname FROM prodsection ORDER BY prodsection.prodsname", "", "No|Department", "1000|3000"))
            Add("SK_BMRStepsList", DefineReport("BMR Steps List", "SELECT bmrsteps.sno, bmrsteps.sname FROM bmrsteps ORDER BY bmrsteps.sno", "", "Step No|Step", "1000|4000"))
            Add("SK_MFGProcedureList", DefineReport("Manufacturing Procedure List", "SELECT bmrprocedure.sno, bmrprocedure.sname FROM bmrprocedure ORDER BY bmrprocedure.sno", "", "No|Procedure", "1000|4000"))
            Add("SK_ProtocolBMRSteps", DefineReport("Protocol BMR Steps", "SELECT bmrdetail.stepno, bmrsteps.sname FROM bmrdetail LEFT JOIN bmrsteps ON bmrdetail.stepno = bmrsteps.sno ORDER BY bmrdetail.stepno", "", "Step No|Step", "1000|4000"))
            Add("SK_ProtocolList", DefineReport("Protocol List", "SELECT batchtable.sno, batchtable.batchtablename, batchtable.productno, batchtable.batchsizelt, batchtable.batchsizeunit FROM batchtable ORDER BY batchtable.batchtablename", "", "No|Protocol|Product No|Batch Size|Unit", "900|3000|1200|1200|900"))
            Add("SK_ProtocolDetailGroupWise", DefineReport("Protocol Detail (Inputs)", "SELECT batchtable.batchtablename, batchtabledetail1.pno, batchtabledetail1.quantity FROM batchtable INNER JOIN batchtabledetail1 ON batchtable.sno = batchtabledetail1.sno ORDER BY batchtable.batchtablename, batchtabledetail1.pno", "", "Protocol|Input Product No|Quantity", "3000|1500|1200"))
            Add("SK_ProductProcessDetailProdWise", DefineReport("Product Process Detail", "SELECT processingsdetail.processingname, prodsection.prodsname, processingsdetail.quantity FROM processingsdetail LEFT JOIN prodsection ON processingsdetail.prodsno = prodsection.prodsno ORDER BY processingsdetail.processingname, prodsection.prodsname", "", "Process|Department|Quantity", "3000|3000|1200", "2"))
            Add("K_ReportFreqMaster_List", DefineReport("Test Frequency List", "SELECT freqmaster.Sno, freqmaster.Sname FROM freqmaster ORDER BY freqmaster.Sname", "", "No|Frequency", "1000|4000"))
            Add("SK_BMREquipmentsList", DefineReport("Equipment List", "SELECT eqmaster.Sno, eqmaster.Sname FROM eqmaster ORDER BY eqmaster.Sname", "", "No|Equipment", "1000|4000"))
            Add("SK_ISliptypeList", DefineReport("Intimation Slip Type List", "SELECT isliptype.Sno, isliptype.Sname FROM isliptype ORDER BY isliptype.Sname", "", "No|Slip Type", "1000|4000"))
            Add("functionMising", DefineReport("Washing Master List", "SELECT wasting.Sno, wasting.Sname FROM wasting ORDER BY wasting.Sname", "", "No|Washing", "1000|4000"))
            Add("SK_ISlipRegisterSeriesWise", DefineReport("Intimation Slip Register", "SELECT islip.Sno, islip.Sname FROM islip ORDER BY islip.Sno", "", "No|Intimation Slip", "1000|4000"))
            Add("SK_ProtocolBMREquipmentsDetail", DefineReport("Protocol BMR Equipment Detail", "SELECT bmreqdetail.Sno, bmreqdetail.Sname FROM bmreqdetail ORDER BY bmreqdetail.Sno", "", "No|BMR Equipment", "1000|4000"))
            Add("SK_ProtocolMFGProcedureDetail", DefineReport("Protocol Manufacturing Procedure Detail", "SELECT BatchMfgrecorddetail.Sno, BatchMfgrecorddetail.Procedure, bmrprocedure.sname FROM BatchMfgrecorddetail LEFT JOIN bmrprocedure ON Val(BatchMfgrecorddetail.Procedure) = Val(bmrprocedure.sno) ORDER BY BatchMfgrecorddetail.Sno", "", "No|Procedure No|Procedure", "1000|1200|4000"))
            Add("SK_ROrdertypeList", DefineReport("Release Order Type List", "SELECT rordertype.Sno, rordertype.Sname FROM rordertype ORDER BY rordertype.Sname", "", "No|Order Type", "1000|4000"))
            Add("SK_RqtabletypeList", DefineReport("Requisition Slip Type List", "SELECT rqtabletype.Sno, rqtabletype.Sname FROM rqtabletype ORDER BY rqtabletype.Sname", "", "No|Slip Type", "1000|4000"))

            ' Production started (prodstart) and stock movements of the manufacturing file
            Add("K_Report_DailyMFGRegister|ProcessingReportDateWise", LinesReport("Daily Manufacturing Register", "prodstart.sdate|prodstart.sno|prodstart.protocolname|prodstart.batchno|prodstart.batchsize|prodstart.mfgdate|prodstart.expdate|prodstart.completedate", "Date|No|Protocol|Batch|Batch Size|Mfg Date|Exp Date|Completed", "prodstart", "prodstart.sdate", "", "prodstart.sdate, prodstart.sno", "", "4"))
            Add("SK_DatewiseProdStartDetail", LinesReport("Production Start Detail", "prodstart.sdate|prodstart.sno|prodstart.protocolname|prodstart.batchno|prodstart.bmrno|prodstart.commdate|prodstart.batchsize", "Date|No|Protocol|Batch|BMR No|Commenced|Batch Size", "prodstart", "prodstart.sdate", "", "prodstart.sdate, prodstart.sno"))
            Add("K_Report_DailyMFGReport", GroupedReport("Daily Manufacturing Report", "prodstart.sdate", "Date", "prodstart", "prodstart.sdate", "COUNT(prodstart.sno)|SUM(prodstart.batchsize)", "Batches|Batch Size"))
            Add("MainProcessingReport|ProcessingReportDateWiseProduct", GroupedReport("Production Report Protocol Wise", "prodstart.protocolname", "Protocol", "prodstart", "prodstart.sdate", "COUNT(prodstart.sno)|SUM(prodstart.batchsize)", "Batches|Batch Size"))
            Add("ProcessingReportDateWisePlanProduct", GroupedReport("Production Date / Plan Wise", "prodstart.sdate|prodstart.protocolname", "Date|Protocol", "prodstart", "prodstart.sdate", "COUNT(prodstart.sno)|SUM(prodstart.batchsize)", "Batches|Batch Size"))
            Add("SK_MonthlyProductionPlanning", GroupedReport("Monthly Production Planning", "Year(prodstart.sdate)|Month(prodstart.sdate)|prodstart.protocolname", "Year|Month|Protocol", "prodstart", "prodstart.sdate", "COUNT(prodstart.sno)|SUM(prodstart.batchsize)", "Batches|Batch Size"))
            Add("K_Report_PlanningRegister", LinesReport("Production Planning Register (Pending Batches)", "prodstart.sdate|prodstart.sno|prodstart.protocolname|prodstart.batchno|prodstart.batchsize", "Date|No|Protocol|Batch|Batch Size", "prodstart", "prodstart.sdate", "prodstart.completedate Is Null", "prodstart.sdate, prodstart.sno"))
            Add("K_Report_Planning", DefineReport("Production Planning Material Requirement (Pending Batches)", "SELECT batchtabledetail1.pno, COUNT(prodstart.sno), SUM(batchtabledetail1.quantity) FROM (prodstart INNER JOIN batchtable ON prodstart.protocolname = batchtable.batchtablename) INNER JOIN batchtabledetail1 ON batchtable.sno = batchtabledetail1.sno WHERE prodstart.completedate Is Null GROUP BY batchtabledetail1.pno ORDER BY batchtabledetail1.pno", "", "Input Product No|Batches|Required Qty", "1500|1000|1400", "1,2"))
            Add("SK_MonthlyRawMaterialRequisition", GroupedReport("Monthly Raw Material Requisition", "Year(prodstart.sdate)|Month(prodstart.sdate)|batchtabledetail1.pno", "Year|Month|Input Product No", "((prodstart INNER JOIN batchtable ON prodstart.protocolname = batchtable.batchtablename) INNER JOIN batchtabledetail1 ON batchtable.sno = batchtabledetail1.sno)", "prodstart.sdate", "COUNT(prodstart.sno)|SUM(batchtabledetail1.quantity)", "Batches|Required Qty"))
            Add("ProductionPlan", DefineReport("Production Plan Status", "SELECT batchtable.batchtablename, (SELECT COUNT(*) FROM prodstart WHERE prodstart.protocolname = batchtable.batchtablename AND prodstart.sdate BETWEEN ? AND ?), (SELECT COUNT(*) FROM prodstart WHERE prodstart.protocolname = batchtable.batchtablename AND prodstart.completedate BETWEEN ? AND ?), (SELECT COUNT(*) FROM prodstart WHERE prodstart.protocolname = batchtable.batchtablename AND prodstart.completedate Is Null) FROM batchtable ORDER BY batchtable.batchtablename", "FTFT", "Protocol|Started|Completed|Pending", "3000|1000|1000|1000", "1,2,3"))
            Add("SK_AnalysisHourReport", LinesReport("Production Hour Analysis", "prodstart.sno|prodstart.protocolname|prodstart.batchno|prodstart.sdate|prodstart.completedate|DateDiff('h', prodstart.sdate, prodstart.completedate)", "No|Protocol|Batch|Started|Completed|Hours", "prodstart", "prodstart.sdate", "prodstart.completedate Is Not Null", "prodstart.sdate, prodstart.sno"))
            Add("K_Report_DailyConsuptionRegister", GroupedReport("Daily Consumption Register", "mfgstockdetail.[date]|mfgstockdetail.protocol|mfgstockdetail.type", "Date|Protocol|Type", "mfgstockdetail", "mfgstockdetail.[date]", "SUM(mfgstockdetail.qty)|SUM(mfgstockdetail.convqty)", "Qty|Converted Qty"))
            Add("MR_Productionout", GroupedReport("Production Out", "mfgstockdetail.protocol|mfgstockdetail.type", "Protocol|Type", "mfgstockdetail", "mfgstockdetail.[date]", "COUNT(mfgstockdetail.sno)|SUM(mfgstockdetail.qty)|SUM(mfgstockdetail.convqty)", "Entries|Qty|Converted Qty"))
            Add("ProductionYieldReport", DefineReport("Production Yield", "SELECT mfgstockdetail.protocol, SUM(mfgstockdetail.qty), SUM(mfgstockdetail.convqty), IIf(SUM(mfgstockdetail.qty) = 0, 0, SUM(mfgstockdetail.convqty) * 100 / SUM(mfgstockdetail.qty)) FROM mfgstockdetail WHERE mfgstockdetail.[date] BETWEEN ? AND ? GROUP BY mfgstockdetail.protocol ORDER BY mfgstockdetail.protocol", "FT", "Protocol|Qty|Yield Qty|Yield %", "3000|1200|1200|1000", "1,2"))

            ' Production cost from the processing charges
            Add("RG_ProductionCostWise", DefineReport("Product Cost Charge Wise", "SELECT processingchargedetail.processingname, prodcharge.sname, processingchargedetail.percent, processingchargedetail.amount FROM processingchargedetail LEFT JOIN prodcharge ON processingchargedetail.chargeno = prodcharge.sno ORDER BY processingchargedetail.processingname, prodcharge.sname", "", "Process|Charge|Percent|Amount", "3000|3000|1000|1400", "3"))
            Add("SK_ProductionCost", DefineReport("Production Cost", "SELECT processingchargedetail.processingname, COUNT(processingchargedetail.chargeno), SUM(processingchargedetail.amount) FROM processingchargedetail GROUP BY processingchargedetail.processingname ORDER BY processingchargedetail.processingname", "", "Process|Charges|Cost", "3000|1000|1400", "1,2"))
            Add("SK_ProductionCostAnalysisReport", DefineReport("Production Cost Analysis", "SELECT prodcharge.sname, COUNT(processingchargedetail.processingname), SUM(processingchargedetail.amount) FROM processingchargedetail LEFT JOIN prodcharge ON processingchargedetail.chargeno = prodcharge.sno GROUP BY prodcharge.sname ORDER BY prodcharge.sname", "", "Charge|Processes|Amount", "3000|1000|1400", "1,2"))
            ' Rejection prices: the rejected quantity and its rate that the processing (production) entry saves with each batch
            ' (Sk_ModProcess: processing.rejqty, processing.rejrate).
            Add("RejectionPriceList", LinesReport("Rejection Price List", "processing.dateofprocessing|processing.processingname|processing.BatchNo|processing.RejQty|processing.rejrate|processing.RejQty * processing.rejrate", "Date|Processing|Batch|Rejected Qty|Rate|Amount", "processing", "processing.dateofprocessing", "processing.RejQty <> 0", "processing.dateofprocessing, processing.processingname", "", "3,5"))

            ' Stock and QC of the company file (its product, stock, bills and QC entries)
            Add("StockStatusBatAll_Mfg", DefineReport("Stock Status Batch Wise", "SELECT product.pname, stock.batchno, stock.expdate, stock.quantity, stock.mrp FROM " & StockLines & " WHERE stock.quantity <> 0 ORDER BY product.pname, stock.batchno", "", "Product|Batch|Expiry|Stock|MRP", "3000|1200|1100|1200|1200", "3"))
            Add("StockStatusEvaluation_Mfg", DefineReport("Stock Evaluation Batch Wise", "SELECT product.pname, stock.batchno, stock.quantity, stock.purchaserate, " & StockValue & " FROM " & StockLines & " WHERE stock.quantity <> 0 ORDER BY product.pname, stock.batchno", "", "Product|Batch|Stock|Rate|Value", "3000|1200|1200|1200|1400", "2,4"))
            Add("StockStatusEvaluationWithOutBatch_Mfg", DefineReport("Stock Evaluation Product Wise", "SELECT product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " GROUP BY product.pname ORDER BY product.pname", "", "Product|Stock|Value", "3000|1200|1400", "1,2"))
            Add("SK_ProductStockReportGroupWise", DefineReport("Product Stock Group Wise", "SELECT product.groupname, product.pname, SUM(stock.quantity), SUM(" & StockValue & ") FROM " & StockLines & " GROUP BY product.groupname, product.pname ORDER BY product.groupname, product.pname", "", "Group|Product|Stock|Value", "2000|3000|1200|1400", "2,3"))
            Add("SalesStockStatementGroup|StockReconciliationGroupGroupSummary_Mfg", GroupedMovement("Sales And Stock Statement Group Wise", "product.groupname", "Group"))
            Add("StockReconciliationAllSummary_Mfg", GroupedMovement("Stock Reconciliation Product Wise", "product.pname", "Product"))
            Add("StockReconciliationAllSummaryDetail_Mfg", GroupedMovement("Stock Reconciliation Company / Product Wise", "comp.pname|product.pname", "Company|Product"))
            Add("StockReconciliationGroupDetail_Mfg", GroupedMovement("Stock Reconciliation Group / Product Wise", "product.groupname|product.pname", "Group|Product"))
            Add("StockReconciliationAllDetail_Mfg", DefineReport("Stock Reconciliation Batch Wise", "SELECT product.pname, stock.batchno, (SELECT SUM(purchasedetail.qtybilled + " & Nz0("purchasedetail.qtyfree") & ") FROM purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno WHERE purchasedetail.pno1 = stock.pno1 AND purchasedetail.batchno = stock.batchno AND purchase.sdate BETWEEN ? AND ?), (SELECT SUM(saledetail.quantity + " & Nz0("saledetail.freequantity") & ") FROM saledetail INNER JOIN sale ON saledetail.invno = sale.invno WHERE saledetail.pno1 = stock.pno1 AND saledetail.batchno = stock.batchno AND sale.invdate BETWEEN ? AND ?), stock.quantity FROM " & StockLines & " ORDER BY product.pname, stock.batchno", "FTFT", "Product|Batch|Purchased|Sold|Stock", "3000|1200|1200|1200|1200", "2,3,4"))
            Add("StockLedgerProduct_Mfg", DefineReport("Stock Ledger Product Wise", StockLedgerSql("product.pname") & " ORDER BY 1, 2", "FTFT", "Product|Date|Type|No|Batch|In|Out", "3000|1100|1000|1100|1200|1100|1100", "5,6"))
            Add("StockLedgerProductCompany_Mfg", DefineReport("Stock Ledger Company / Product Wise", StockLedgerSql("comp.pname, product.pname") & " ORDER BY 1, 2, 3", "FTFT", "Company|Product|Date|Type|No|Batch|In|Out", "3000|3000|1100|1000|1100|1200|1100|1100", "6,7"))
            Add("SK_ReleaseOrderRegisterSeriesWise", DefineReport("Release Order Register", "SELECT releasedetail.invno, product.pname, releasedetail.batchno, releasedetail.quantity, releasedetail.freequantity, releasedetail.amount FROM releasedetail LEFT JOIN product ON releasedetail.pno1 = product.pno1 ORDER BY releasedetail.invno, product.pname", "", "Release No|Product|Batch|Qty|Free|Amount", "1200|3000|1200|1100|1100|1400", "3,4,5"))
            Add("SK_StockReportBWithProduction", DefineReport("Stock Batch Wise With Production", "SELECT product.pname, stock.batchno, stock.expdate, stock.quantity FROM " & StockLines & " WHERE stock.quantity <> 0 ORDER BY product.pname, stock.batchno", "", "Product|Batch|Expiry|Stock", "3000|1200|1100|1200", "3"))
            Add("Sk_RawQCRegister", QCRegister("Raw Material QC Register", "%raw%"))
            Add("Sk_PackQCRegister", QCRegister("Packing Material QC Register", "%pack%"))
            Add("Sk_FinishedQCRegister", QCRegister("Finished Goods QC Register", "%finish%"))
        End Sub


        ' The reports the windows call. Each takes (window, connection, universal-date flag, from, to, DispStack,
        ' DispRecord, operator, up to six options) and returns "1" = the new DispStack and "2" = DispRecord;
        ' Nothing when the period dialog is cancelled.

        Public Function K_Report_DailyConsuptionRegister(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Report_DailyConsuptionRegister", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Report_DailyMFGRegister(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Report_DailyMFGRegister", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Report_DailyMFGReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Report_DailyMFGReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Report_Planning(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Report_Planning", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_Report_PlanningRegister(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_Report_PlanningRegister", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_ReportDeprtment_List(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_ReportDeprtment_List", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MainProcessingReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MainProcessingReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function MR_Productionout(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("MR_Productionout", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProcessingReportDateWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProcessingReportDateWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProcessingReportDateWisePlanProduct(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProcessingReportDateWisePlanProduct", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProcessingReportDateWiseProduct(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProcessingReportDateWiseProduct", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductionPlan(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductionPlan", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function ProductionYieldReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("ProductionYieldReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RG_ProductionCostWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RG_ProductionCostWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SalesStockStatementGroup(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SalesStockStatementGroup", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_AnalysisHourReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_AnalysisHourReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_BMRStepsList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_BMRStepsList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_DatewiseProdStartDetail(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_DatewiseProdStartDetail", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_FinishedQCRegister(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_FinishedQCRegister", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MFGProcedureList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MFGProcedureList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MonthlyProductionPlanning(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MonthlyProductionPlanning", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_MonthlyRawMaterialRequisition(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_MonthlyRawMaterialRequisition", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_PackQCRegister(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_PackQCRegister", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProductionCost(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProductionCost", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProductionCostAnalysisReport(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProductionCostAnalysisReport", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProductProcessDetailProdWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProductProcessDetailProdWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProductStockReportGroupWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProductStockReportGroupWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProtocolBMRSteps(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProtocolBMRSteps", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProtocolDetailGroupWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProtocolDetailGroupWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProtocolList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProtocolList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_RawQCRegister(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("Sk_RawQCRegister", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ReleaseOrderRegisterSeriesWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ReleaseOrderRegisterSeriesWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockLedgerProduct_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockLedgerProduct_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockLedgerProductCompany_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockLedgerProductCompany_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationAllDetail_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationAllDetail_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationAllSummary_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationAllSummary_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationAllSummaryDetail_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationAllSummaryDetail_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationGroupDetail_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationGroupDetail_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockReconciliationGroupGroupSummary_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockReconciliationGroupGroupSummary_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusBatAll_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusBatAll_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusEvaluation_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusEvaluation_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function StockStatusEvaluationWithOutBatch_Mfg(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("StockStatusEvaluationWithOutBatch_Mfg", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        ' Master lists, and reports whose tables are in neither file (NotHeld).

        Public Function functionMising(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("functionMising", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function K_ReportFreqMaster_List(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("K_ReportFreqMaster_List", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function RejectionPriceList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("RejectionPriceList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_BMREquipmentsList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_BMREquipmentsList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ISlipRegisterSeriesWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ISlipRegisterSeriesWise", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ISliptypeList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ISliptypeList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_PendingISlipRegisterSeriesWise(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Throw NotHeld("SK_PendingISlipRegisterSeriesWise", "intimation slips")
        End Function

        Public Function SK_ProtocolBMREquipmentsDetail(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProtocolBMREquipmentsDetail", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ProtocolMFGProcedureDetail(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ProtocolMFGProcedureDetail", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_ROrdertypeList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_ROrdertypeList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function SK_RqtabletypeList(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Return Run("SK_RqtabletypeList", myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Public Function Sk_UntestedFinishedMaterials(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Throw NotHeld("Sk_UntestedFinishedMaterials", "material test (QC) status of received finished goods")
        End Function

        Public Function Sk_UntestedPackMaterials(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Throw NotHeld("Sk_UntestedPackMaterials", "material test (QC) status of received packing material")
        End Function

        Public Function Sk_UntestedRawMaterials(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0, Optional ByVal Option4 As Object = Nothing, Optional ByVal Option5 As Object = Nothing, Optional ByVal Option6 As Object = Nothing) As Object
            Throw NotHeld("Sk_UntestedRawMaterials", "material test (QC) status of received raw material")
        End Function

        Private Shared Sub Add(ByVal names As String, ByVal def As Global.ELDETRO.ReportDefinition)
            For Each n As String In names.Split("|"c)
                Reports.Add(n, def)
            Next
        End Sub

        ''' <summary>Bought and sold in the period and stock now, per product summed by the keys (kinds FTFT).</summary>
        Private Shared Function GroupedMovement(ByVal title As String, ByVal keys As String, ByVal keyHeads As String) As Global.ELDETRO.ReportDefinition
            Dim k() As String = keys.Split("|"c)
            Dim inner As New List(Of String)
            Dim outer As New List(Of String)
            Dim widths As New List(Of String)
            For i As Integer = 0 To k.Length - 1
                inner.Add(k(i) & " AS k" & i)
                outer.Add("t.k" & i)
                widths.Add("3000")
            Next
            Dim keyList As String = String.Join(", ", outer)
            Return DefineReport(title, "SELECT " & keyList & ", SUM(t.p), SUM(t.s), SUM(t.st) FROM (SELECT " & String.Join(", ", inner) & ", " & PurQty & " AS p, " & SaleQty & " AS s, " & StockOfProduct & " AS st FROM product LEFT JOIN party AS comp ON product.company = comp.pcode) AS t GROUP BY " & keyList & " ORDER BY " & keyList, "FTFT", keyHeads & "|Purchased|Sold|Stock", String.Join("|", widths) & "|1200|1200|1200", k.Length & "," & (k.Length + 1) & "," & (k.Length + 2))
        End Function

        ''' <summary>Stock movements (purchases in, sales out) in the period, one row each, led by the key columns (kinds FTFT).</summary>
        Private Shared Function StockLedgerSql(ByVal keyCols As String) As String
            Return "SELECT " & keyCols & ", purchase.sdate, 'Purchase', purchase.sno, purchasedetail.batchno, purchasedetail.qtybilled + " & Nz0("purchasedetail.qtyfree") & ", 0 FROM ((purchasedetail INNER JOIN purchase ON purchasedetail.sno = purchase.sno) INNER JOIN product ON purchasedetail.pno1 = product.pno1) LEFT JOIN party AS comp ON product.company = comp.pcode WHERE purchase.sdate BETWEEN ? AND ?" &
                " UNION ALL SELECT " & keyCols & ", sale.invdate, 'Sale', sale.invno, saledetail.batchno, 0, saledetail.quantity + " & Nz0("saledetail.freequantity") & " FROM ((saledetail INNER JOIN sale ON saledetail.invno = sale.invno) INNER JOIN product ON saledetail.pno1 = product.pno1) LEFT JOIN party AS comp ON product.company = comp.pcode WHERE sale.invdate BETWEEN ? AND ?"
        End Function

        ''' <summary>QC entries of the period whose QC form's name matches the pattern (raw, packing or finished material).</summary>
        Private Shared Function QCRegister(ByVal title As String, ByVal formPattern As String) As Global.ELDETRO.ReportDefinition
            Return DefineReport(title, "SELECT qcentry.sno, qcentry.sdate, party.pname, qcmaster.formname FROM (qcentry LEFT JOIN qcmaster ON qcentry.qctype = qcmaster.sno) LEFT JOIN party ON qcentry.pcode = party.pcode WHERE qcentry.sdate BETWEEN ? AND ? AND qcmaster.formname LIKE '" & formPattern & "' ORDER BY qcentry.sdate, qcentry.sno", "FT", "QC No|Date|Party|QC Form", "1000|1100|3000|3000")
        End Function

        ''' <summary>
        ''' Stock batch wise from the company file with, for each batch made in the factory, the production start
        ''' date and protocol from the manufacturing file (mfgcon).
        ''' </summary>
        Public Function SK_StockReportBWithProduction(ByVal myform As Object, ByVal mfgcon As String, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal RptMenuPath As Object = "", Optional ByVal RptLegend As Object = "", Optional ByVal letterformat As Object = 0) As Object
            If mfgcon = "" Then mfgcon = _conMfg
            Dim made As New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
            For Each r As Object() In QueryRows(mfgcon, "SELECT prodstart.batchno, prodstart.sdate, prodstart.protocolname FROM prodstart WHERE prodstart.batchno Is Not Null ORDER BY prodstart.sdate", New List(Of Object))
                made(CStr(r(0))) = r
            Next
            Dim def As Global.ELDETRO.ReportDefinition = Reports("SK_StockReportBWithProduction")
            Dim result As Object = RunReport(def, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
            If result Is Nothing Then Return Nothing
            ' The production columns are filled in the grid from the manufacturing file's batches.
            Dim rows As List(Of Object()) = QueryRows(constring, def.Sql, New List(Of Object))
            Dim withProduction As New List(Of Object())
            For Each r As Object() In rows
                Dim p As Object() = Nothing
                made.TryGetValue(If(IsDBNull(r(1)), "", CStr(r(1))), p)
                withProduction.Add({r(0), r(1), r(2), r(3), If(p Is Nothing, Nothing, p(1)), If(p Is Nothing, Nothing, p(2))})
            Next
            FillReportGrid(myform, {"Product", "Batch", "Expiry", "Stock", "Produced On", "Protocol"}, {3000, 1200, 1100, 1200, 1100, 3000}, withProduction, {3})
            Return result
        End Function

        ''' <summary>Runs a report on the connection it reads: the company file's, or the manufacturing file's as given (or as set).</summary>
        Private Function Run(ByVal name As String, ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String) As Object
            If CompanyReports.IndexOf("|" & name & "|", StringComparison.OrdinalIgnoreCase) >= 0 Then
                constring = Global.ELDETRO.pms.ADOStrcnn
            ElseIf String.IsNullOrEmpty(constring) Then
                constring = _conMfg
            End If
            Return RunReport(Reports(name), myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
        End Function

        Private Shared Function NotHeld(ByVal report As String, ByVal tables As String) As Exception
            Return New NotSupportedException(report & " needs the " & tables & ", which neither the company file nor the manufacturing file holds.")
        End Function

    End Class

End Namespace
