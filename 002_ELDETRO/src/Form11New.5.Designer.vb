Partial Class Form11New
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.ReplacementReportToolStripMenuItem.Size = New System.Drawing.Size(227, 24)
        Me.ReplacementReportToolStripMenuItem.Text = "Replacement Report"
        '
        'ReplacementInRegisterToolStripMenuItem
        '
        Me.ReplacementInRegisterToolStripMenuItem.Name = "ReplacementInRegisterToolStripMenuItem"
        Me.ReplacementInRegisterToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.ReplacementInRegisterToolStripMenuItem.Text = "Replacement In Register"
        '
        'ReplacementInProdWiseToolStripMenuItem
        '
        Me.ReplacementInProdWiseToolStripMenuItem.Name = "ReplacementInProdWiseToolStripMenuItem"
        Me.ReplacementInProdWiseToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.ReplacementInProdWiseToolStripMenuItem.Text = "Replacement In (Prod Wise)"
        '
        'ReplacementOutRegisterToolStripMenuItem
        '
        Me.ReplacementOutRegisterToolStripMenuItem.Name = "ReplacementOutRegisterToolStripMenuItem"
        Me.ReplacementOutRegisterToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.ReplacementOutRegisterToolStripMenuItem.Text = "Replacement Out  Register"
        '
        'ReplacementOutProdWiseToolStripMenuItem
        '
        Me.ReplacementOutProdWiseToolStripMenuItem.Name = "ReplacementOutProdWiseToolStripMenuItem"
        Me.ReplacementOutProdWiseToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.ReplacementOutProdWiseToolStripMenuItem.Text = "Replacement Out (Prod Wise)"
        '
        'RplInRplOutRegisterToolStripMenuItem
        '
        Me.RplInRplOutRegisterToolStripMenuItem.Name = "RplInRplOutRegisterToolStripMenuItem"
        Me.RplInRplOutRegisterToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.RplInRplOutRegisterToolStripMenuItem.Text = "Rpl-In-Rpl-Out  Register"
        '
        'RplInRplOutRegisterProdWiseToolStripMenuItem
        '
        Me.RplInRplOutRegisterProdWiseToolStripMenuItem.Name = "RplInRplOutRegisterProdWiseToolStripMenuItem"
        Me.RplInRplOutRegisterProdWiseToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.RplInRplOutRegisterProdWiseToolStripMenuItem.Text = "Rpl-In-Rpl-Out  Register(Prod Wise)"
        '
        'RplInRplOutRegisterPackingToolStripMenuItem
        '
        Me.RplInRplOutRegisterPackingToolStripMenuItem.Name = "RplInRplOutRegisterPackingToolStripMenuItem"
        Me.RplInRplOutRegisterPackingToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.RplInRplOutRegisterPackingToolStripMenuItem.Text = "Rpl-In-Rpl-Out  Register(Packing)"
        '
        'RplInOutPartyProductWiseToolStripMenuItem
        '
        Me.RplInOutPartyProductWiseToolStripMenuItem.Name = "RplInOutPartyProductWiseToolStripMenuItem"
        Me.RplInOutPartyProductWiseToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.RplInOutPartyProductWiseToolStripMenuItem.Text = "Rpl In Out Party/Product Wise"
        '
        'DebitPurRplReconToolStripMenuItem
        '
        Me.DebitPurRplReconToolStripMenuItem.Name = "DebitPurRplReconToolStripMenuItem"
        Me.DebitPurRplReconToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.DebitPurRplReconToolStripMenuItem.Text = "Debit Pur Rpl Recon"
        '
        'BillCopyToolStripMenuItem
        '
        Me.BillCopyToolStripMenuItem.Name = "BillCopyToolStripMenuItem"
        Me.BillCopyToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.BillCopyToolStripMenuItem.Text = "Bill Copy"
        '
        'BillCopyStatusWiseToolStripMenuItem
        '
        Me.BillCopyStatusWiseToolStripMenuItem.Name = "BillCopyStatusWiseToolStripMenuItem"
        Me.BillCopyStatusWiseToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.BillCopyStatusWiseToolStripMenuItem.Text = "Bill Copy Status Wise"
        '
        'SummaryToolStripMenuItem1
        '
        Me.SummaryToolStripMenuItem1.Name = "SummaryToolStripMenuItem1"
        Me.SummaryToolStripMenuItem1.Size = New System.Drawing.Size(315, 24)
        Me.SummaryToolStripMenuItem1.Text = "Summary"
        '
        'DetailToolStripMenuItem
        '
        Me.DetailToolStripMenuItem.Name = "DetailToolStripMenuItem"
        Me.DetailToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.DetailToolStripMenuItem.Text = "Detail"
        '
        'RplInOutRegisterToolStripMenuItem
        '
        Me.RplInOutRegisterToolStripMenuItem.Name = "RplInOutRegisterToolStripMenuItem"
        Me.RplInOutRegisterToolStripMenuItem.Size = New System.Drawing.Size(315, 24)
        Me.RplInOutRegisterToolStripMenuItem.Text = "Rpl In Out  Register"
        '
        'ProductionConversonToolStripMenuItem
        '
        Me.ProductionConversonToolStripMenuItem.Name = "ProductionConversonToolStripMenuItem"
        Me.ProductionConversonToolStripMenuItem.Size = New System.Drawing.Size(227, 24)
        Me.ProductionConversonToolStripMenuItem.Text = "Production Conversion"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(224, 6)
        '
        'mnurptprice
        '
        Me.mnurptprice.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menurptprice, Me.menurptpricelatest, Me.PriceListToolStripMenuItem1})
        Me.mnurptprice.Name = "mnurptprice"
        Me.mnurptprice.Size = New System.Drawing.Size(227, 24)
        Me.mnurptprice.Text = "Price List"
        '
        'menurptprice
        '
        Me.menurptprice.Name = "menurptprice"
        Me.menurptprice.Size = New System.Drawing.Size(223, 24)
        Me.menurptprice.Text = "Price List (Latest)"
        '
        'menurptpricelatest
        '
        Me.menurptpricelatest.Name = "menurptpricelatest"
        Me.menurptpricelatest.Size = New System.Drawing.Size(223, 24)
        Me.menurptpricelatest.Text = "Price List (Batch Wise)"
        '
        'PriceListToolStripMenuItem1
        '
        Me.PriceListToolStripMenuItem1.Image = My.Resources.Resources.crystalreport
        Me.PriceListToolStripMenuItem1.Name = "PriceListToolStripMenuItem1"
        Me.PriceListToolStripMenuItem1.Size = New System.Drawing.Size(223, 24)
        Me.PriceListToolStripMenuItem1.Text = "Price List "
        '
        'mnurptdump
        '
        Me.mnurptdump.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptdumplist, Me.mnurptdumpdetail})
        Me.mnurptdump.Name = "mnurptdump"
        Me.mnurptdump.Size = New System.Drawing.Size(227, 24)
        Me.mnurptdump.Text = "Dump List"
        '
        'mnurptdumplist
        '
        Me.mnurptdumplist.Name = "mnurptdumplist"
        Me.mnurptdumplist.Size = New System.Drawing.Size(203, 24)
        Me.mnurptdumplist.Text = "List"
        '
        'mnurptdumpdetail
        '
        Me.mnurptdumpdetail.Name = "mnurptdumpdetail"
        Me.mnurptdumpdetail.Size = New System.Drawing.Size(203, 24)
        Me.mnurptdumpdetail.Text = "Dump Stock Detail"
        '
        'BlockedProductListToolStripMenuItem1
        '
        Me.BlockedProductListToolStripMenuItem1.Name = "BlockedProductListToolStripMenuItem1"
        Me.BlockedProductListToolStripMenuItem1.Size = New System.Drawing.Size(227, 24)
        Me.BlockedProductListToolStripMenuItem1.Text = "Blocked Product List"
        '
        'mnurptshort
        '
        Me.mnurptshort.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptshortall, Me.mnurptshortbyminmax, Me.ByMinMaxWithStockValueToolStripMenuItem})
        Me.mnurptshort.Name = "mnurptshort"
        Me.mnurptshort.Size = New System.Drawing.Size(227, 24)
        Me.mnurptshort.Text = "Short List / Reorder"
        '
        'mnurptshortall
        '
        Me.mnurptshortall.Name = "mnurptshortall"
        Me.mnurptshortall.Size = New System.Drawing.Size(191, 24)
        Me.mnurptshortall.Text = "All"
        '
        'mnurptshortbyminmax
        '
        Me.mnurptshortbyminmax.Name = "mnurptshortbyminmax"
        Me.mnurptshortbyminmax.Size = New System.Drawing.Size(191, 24)
        Me.mnurptshortbyminmax.Text = "By Minimum Qty."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(224, 6)
        '
        'mnurptsalebreakexp
        '
        Me.mnurptsalebreakexp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalebreakexpiryparty, Me.mnurptsalebreakexpiryreconall, Me.mnurptsalebreakexpiryreconcompany1, Me.mnurptsalebreakexpreconrpl, Me.mnurptsalebreakexpiryprodcomp})
        Me.mnurptsalebreakexp.Name = "mnurptsalebreakexp"
        Me.mnurptsalebreakexp.Size = New System.Drawing.Size(227, 24)
        Me.mnurptsalebreakexp.Text = "Breakage / Expiry"
        '
        'mnurptsalebreakexpiryparty
        '
        Me.mnurptsalebreakexpiryparty.Name = "mnurptsalebreakexpiryparty"
        Me.mnurptsalebreakexpiryparty.Size = New System.Drawing.Size(270, 24)
        Me.mnurptsalebreakexpiryparty.Text = "Party wise (Sales Return)"
        Me.mnurptsalebreakexpiryparty.ToolTipText = "Party"
        '
        'mnurptsalebreakexpiryreconall
        '
        Me.mnurptsalebreakexpiryreconall.Name = "mnurptsalebreakexpiryreconall"
        Me.mnurptsalebreakexpiryreconall.Size = New System.Drawing.Size(270, 24)
        Me.mnurptsalebreakexpiryreconall.Text = "Reconciliation All"
        Me.mnurptsalebreakexpiryreconall.ToolTipText = "Reconciliation"
        '
        'mnurptsalebreakexpiryreconcompany1
        '
        Me.mnurptsalebreakexpiryreconcompany1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptsalebreakexpiryreconcompany})
        Me.mnurptsalebreakexpiryreconcompany1.Name = "mnurptsalebreakexpiryreconcompany1"
        Me.mnurptsalebreakexpiryreconcompany1.Size = New System.Drawing.Size(270, 24)
        Me.mnurptsalebreakexpiryreconcompany1.Text = "Reconciliation"
        '
        'mnurptsalebreakexpiryreconcompany
        '
        Me.mnurptsalebreakexpiryreconcompany.Name = "mnurptsalebreakexpiryreconcompany"
        Me.mnurptsalebreakexpiryreconcompany.Size = New System.Drawing.Size(242, 24)
        Me.mnurptsalebreakexpiryreconcompany.Text = "Supplier Wise(Company)"
        '
        'mnurptsalebreakexpreconrpl
        '
        Me.mnurptsalebreakexpreconrpl.Name = "mnurptsalebreakexpreconrpl"
        Me.mnurptsalebreakexpreconrpl.Size = New System.Drawing.Size(270, 24)
        Me.mnurptsalebreakexpreconrpl.Text = "Rpl / Breakage Reconcilation"
        '
        'mnurptsalebreakexpiryprodcomp
        '
        Me.mnurptsalebreakexpiryprodcomp.Name = "mnurptsalebreakexpiryprodcomp"
        Me.mnurptsalebreakexpiryprodcomp.Size = New System.Drawing.Size(270, 24)
        Me.mnurptsalebreakexpiryprodcomp.Text = "Product / Company Wise"
        '
        'mnurptnear1
        '
        Me.mnurptnear1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptnear, Me.PartyCounterExpiryToolStripMenuItem})
        Me.mnurptnear1.Name = "mnurptnear1"
        Me.mnurptnear1.Size = New System.Drawing.Size(227, 24)
        Me.mnurptnear1.Text = "Near Expiry"
        '
        'mnurptnear
        '
        Me.mnurptnear.Name = "mnurptnear"
        Me.mnurptnear.Size = New System.Drawing.Size(210, 24)
        Me.mnurptnear.Text = "Near Expiry Report"
        '
        'PartyCounterExpiryToolStripMenuItem
        '
        Me.PartyCounterExpiryToolStripMenuItem.Name = "PartyCounterExpiryToolStripMenuItem"
        Me.PartyCounterExpiryToolStripMenuItem.Size = New System.Drawing.Size(210, 24)
        Me.PartyCounterExpiryToolStripMenuItem.Text = "Party Counter Expiry"
        '
        'LRReportToolStripMenuItem
        '
        Me.LRReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NotHavingLrReportToolStripMenuItem})
        Me.LRReportToolStripMenuItem.Name = "LRReportToolStripMenuItem"
        Me.LRReportToolStripMenuItem.Size = New System.Drawing.Size(227, 24)
        Me.LRReportToolStripMenuItem.Text = "LR Report  "
        '
        'NotHavingLrReportToolStripMenuItem
        '
        Me.NotHavingLrReportToolStripMenuItem.Name = "NotHavingLrReportToolStripMenuItem"
        Me.NotHavingLrReportToolStripMenuItem.Size = New System.Drawing.Size(333, 24)
        Me.NotHavingLrReportToolStripMenuItem.Text = "Bill Wise Report For Not Having LR No"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StockToolStripMenuItem, Me.SalesStockStatementToolStripMenuItem, Me.StockSummaryTransactedRateWiseToolStripMenuItem1, Me.DateWiseProductStockSummaryToolStripMenuItem1, Me.StockReportTAXWiseProductDetailToolStripMenuItem1, Me.MonthlySummaryToolStripMenuItem1})
        Me.ToolStripMenuItem4.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(57, 24)
        Me.ToolStripMenuItem4.Text = "St&ock"
        '
        'StockToolStripMenuItem
        '
        Me.StockToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptstockledger, Me.BatchWiseToolStripMenuItem1, Me.EvaluationToolStripMenuItem1, Me.mnurptstockrack, Me.mnurptstockallbankreport, Me.mnurptstockdetailB, Me.StockReportDetailBatchwiseToolStripMenuItem, Me.GroupWiseToolStripMenuItem1})
        Me.StockToolStripMenuItem.Name = "StockToolStripMenuItem"
        Me.StockToolStripMenuItem.Size = New System.Drawing.Size(325, 24)
        Me.StockToolStripMenuItem.Text = "Stock"
        '
        'mnurptstockledger
        '
        Me.mnurptstockledger.Name = "mnurptstockledger"
        Me.mnurptstockledger.Size = New System.Drawing.Size(236, 24)
        Me.mnurptstockledger.Text = "Ledger"
        '
        'BatchWiseToolStripMenuItem1
        '
        Me.BatchWiseToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptstockallbatch, Me.mnurptstockallonlybatch, Me.mnurptstockgroup, Me.mnurptstockcomp})
        Me.BatchWiseToolStripMenuItem1.Name = "BatchWiseToolStripMenuItem1"
        Me.BatchWiseToolStripMenuItem1.Size = New System.Drawing.Size(236, 24)
        Me.BatchWiseToolStripMenuItem1.Text = "Batch Wise"
        '
        'mnurptstockallbatch
        '
        Me.mnurptstockallbatch.Name = "mnurptstockallbatch"
        Me.mnurptstockallbatch.Size = New System.Drawing.Size(160, 24)
        Me.mnurptstockallbatch.Text = "All"
        '
        'mnurptstockallonlybatch
        '
        Me.mnurptstockallonlybatch.Name = "mnurptstockallonlybatch"
        Me.mnurptstockallonlybatch.Size = New System.Drawing.Size(160, 24)
        Me.mnurptstockallonlybatch.Text = "Single Batch"
        '
        'mnurptstockgroup
        '
        Me.mnurptstockgroup.Name = "mnurptstockgroup"
        Me.mnurptstockgroup.Size = New System.Drawing.Size(160, 24)
        Me.mnurptstockgroup.Text = "Group"
        '
        'mnurptstockcomp
        '
        Me.mnurptstockcomp.Name = "mnurptstockcomp"
        Me.mnurptstockcomp.Size = New System.Drawing.Size(160, 24)
        Me.mnurptstockcomp.Text = "Company"
        '
        'EvaluationToolStripMenuItem1
        '
        Me.EvaluationToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnurptstockallbatchwise, Me.mnurptstockallwithoutbatchwise, Me.mnurptstockcompbatchwise, Me.mnurptstockcompwithbatch})
        Me.EvaluationToolStripMenuItem1.Name = "EvaluationToolStripMenuItem1"
        Me.EvaluationToolStripMenuItem1.Size = New System.Drawing.Size(236, 24)
        Me.EvaluationToolStripMenuItem1.Text = "Evaluation"
        '
        'mnurptstockallbatchwise
        '
        Me.mnurptstockallbatchwise.Name = "mnurptstockallbatchwise"
        Me.mnurptstockallbatchwise.Size = New System.Drawing.Size(267, 24)
        Me.mnurptstockallbatchwise.Text = "All With Batch"
        '
        'mnurptstockallwithoutbatchwise
        '
        Me.mnurptstockallwithoutbatchwise.Name = "mnurptstockallwithoutbatchwise"
        Me.mnurptstockallwithoutbatchwise.Size = New System.Drawing.Size(267, 24)
        Me.mnurptstockallwithoutbatchwise.Text = "All Without Batch"
        '
        'mnurptstockcompbatchwise
        '
        Me.mnurptstockcompbatchwise.Name = "mnurptstockcompbatchwise"
        Me.mnurptstockcompbatchwise.Size = New System.Drawing.Size(267, 24)
        Me.mnurptstockcompbatchwise.Text = "Supplier Wise With Batch"
        '
        'mnurptstockcompwithbatch
        '
        Me.mnurptstockcompwithbatch.Name = "mnurptstockcompwithbatch"
        Me.mnurptstockcompwithbatch.Size = New System.Drawing.Size(267, 24)
        Me.mnurptstockcompwithbatch.Text = "Supplier Wise Without Batch"
        '
        'mnurptstockrack
        '
        Me.mnurptstockrack.Name = "mnurptstockrack"
        Me.mnurptstockrack.Size = New System.Drawing.Size(236, 24)
        Me.mnurptstockrack.Text = "Rack Wise"
        '
        'mnurptstockallbankreport
        '
        Me.mnurptstockallbankreport.Name = "mnurptstockallbankreport"
        Me.mnurptstockallbankreport.Size = New System.Drawing.Size(236, 24)
        Me.mnurptstockallbankreport.Text = "Bank Report"
        '
        'mnurptstockdetailB
        '
        Me.mnurptstockdetailB.Name = "mnurptstockdetailB"
        Me.mnurptstockdetailB.Size = New System.Drawing.Size(236, 24)
        Me.mnurptstockdetailB.Text = "Bank Report Detail"
        '
        'StockReportDetailBatchwiseToolStripMenuItem
        '
        Me.StockReportDetailBatchwiseToolStripMenuItem.Name = "StockReportDetailBatchwiseToolStripMenuItem"
        Me.StockReportDetailBatchwiseToolStripMenuItem.Size = New System.Drawing.Size(236, 24)
        Me.StockReportDetailBatchwiseToolStripMenuItem.Text = "Bank Report Batch Wise"
        '
        'GroupWiseToolStripMenuItem1
        '
        Me.GroupWiseToolStripMenuItem1.Name = "GroupWiseToolStripMenuItem1"
        Me.GroupWiseToolStripMenuItem1.Size = New System.Drawing.Size(236, 24)
        Me.GroupWiseToolStripMenuItem1.Text = "Group Wise"
        '
        'SalesStockStatementToolStripMenuItem
        '
        Me.SalesStockStatementToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnusalesstockstatementall, Me.AllToolStripMenuItem3, Me.ToolStripSeparator27, Me.mnusalesstockstatement, Me.GroupToolStripMenuItem, Me.ToolStripSeparator28, Me.mnusalesstockstatementcompany, Me.CompanyToolStripMenuItem, Me.mnudatewisestockstatement, Me.mnusalesstockstatementfree})
        Me.SalesStockStatementToolStripMenuItem.Name = "SalesStockStatementToolStripMenuItem"
        Me.SalesStockStatementToolStripMenuItem.Size = New System.Drawing.Size(325, 24)
        Me.SalesStockStatementToolStripMenuItem.Text = "Sales && Stock Statement"
        '
        'mnusalesstockstatementall
        '
        Me.mnusalesstockstatementall.Name = "mnusalesstockstatementall"
        Me.mnusalesstockstatementall.Size = New System.Drawing.Size(178, 24)
        Me.mnusalesstockstatementall.Text = "All "
        '
        'AllToolStripMenuItem3
        '
        Me.AllToolStripMenuItem3.Image = My.Resources.Resources.crystalreport
        Me.AllToolStripMenuItem3.Name = "AllToolStripMenuItem3"
        Me.AllToolStripMenuItem3.Size = New System.Drawing.Size(178, 24)
        Me.AllToolStripMenuItem3.Text = "All"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(175, 6)
        '
        'mnusalesstockstatement
        '
        Me.mnusalesstockstatement.Name = "mnusalesstockstatement"
        Me.mnusalesstockstatement.Size = New System.Drawing.Size(178, 24)
        Me.mnusalesstockstatement.Text = "Group"
        '
        'GroupToolStripMenuItem
        '
        Me.GroupToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.GroupToolStripMenuItem.Name = "GroupToolStripMenuItem"
        Me.GroupToolStripMenuItem.Size = New System.Drawing.Size(178, 24)
        Me.GroupToolStripMenuItem.Text = "Group"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(175, 6)
        '
        'mnusalesstockstatementcompany
        '
        Me.mnusalesstockstatementcompany.Name = "mnusalesstockstatementcompany"
        Me.mnusalesstockstatementcompany.Size = New System.Drawing.Size(178, 24)
        Me.mnusalesstockstatementcompany.Text = "Company"
        '
        'CompanyToolStripMenuItem
        '
        Me.CompanyToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.CompanyToolStripMenuItem.Name = "CompanyToolStripMenuItem"
        Me.CompanyToolStripMenuItem.Size = New System.Drawing.Size(178, 24)
        Me.CompanyToolStripMenuItem.Text = "Company"
        '
        'mnudatewisestockstatement
        '
        Me.mnudatewisestockstatement.Name = "mnudatewisestockstatement"
        Me.mnudatewisestockstatement.Size = New System.Drawing.Size(178, 24)
        Me.mnudatewisestockstatement.Text = "Date Wise"
        '
        'mnusalesstockstatementfree
        '
        Me.mnusalesstockstatementfree.Name = "mnusalesstockstatementfree"
        Me.mnusalesstockstatementfree.Size = New System.Drawing.Size(178, 24)
        Me.mnusalesstockstatementfree.Text = "Free Statement"
        '
        'StockSummaryTransactedRateWiseToolStripMenuItem1
        '
        Me.StockSummaryTransactedRateWiseToolStripMenuItem1.Name = "StockSummaryTransactedRateWiseToolStripMenuItem1"
        Me.StockSummaryTransactedRateWiseToolStripMenuItem1.Size = New System.Drawing.Size(325, 24)
        Me.StockSummaryTransactedRateWiseToolStripMenuItem1.Text = "Stock Summary Transacted Rate Wise"
        '
        'DateWiseProductStockSummaryToolStripMenuItem1
        '
        Me.DateWiseProductStockSummaryToolStripMenuItem1.Name = "DateWiseProductStockSummaryToolStripMenuItem1"
        Me.DateWiseProductStockSummaryToolStripMenuItem1.Size = New System.Drawing.Size(325, 24)
        Me.DateWiseProductStockSummaryToolStripMenuItem1.Text = "Date Wise Product Stock Summary"
        '
        'StockReportTAXWiseProductDetailToolStripMenuItem1
        '
        Me.StockReportTAXWiseProductDetailToolStripMenuItem1.Name = "StockReportTAXWiseProductDetailToolStripMenuItem1"
        Me.StockReportTAXWiseProductDetailToolStripMenuItem1.Size = New System.Drawing.Size(325, 24)
        Me.StockReportTAXWiseProductDetailToolStripMenuItem1.Text = "Stock Report Tax Wise Product Detail"
        '
        'MonthlySummaryToolStripMenuItem1
        '
        Me.MonthlySummaryToolStripMenuItem1.Name = "MonthlySummaryToolStripMenuItem1"
        Me.MonthlySummaryToolStripMenuItem1.Size = New System.Drawing.Size(325, 24)
        Me.MonthlySummaryToolStripMenuItem1.Text = "Monthly Summary"
        '
        'mnuana
        '
        Me.mnuana.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisrate, Me.mnuanalysisprofit, Me.LossToolStripMenuItem, Me.mnuanalysispartyprodinv, Me.mnuanalysisgroupbysalepur, Me.mnuanalysispartyledger, Me.mnuanalysis, Me.GraphicalReportToolStripMenuItem1})
        Me.mnuana.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuana.Name = "mnuana"
        Me.mnuana.Size = New System.Drawing.Size(74, 24)
        Me.mnuana.Text = "&Analysis"
        '
        'mnuanalysisrate
        '
        Me.mnuanalysisrate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllToolStripMenuItem1, Me.PartyToolStripMenuItem2, Me.RateDiffToolStripMenuItem, Me.SaleOnDiffRateToolStripMenuItem, Me.RateChangedSaleToutToolStripMenuItem, Me.SaleRateMrpChangedTodayToolStripMenuItem})
        Me.mnuanalysisrate.Name = "mnuanalysisrate"
        Me.mnuanalysisrate.Size = New System.Drawing.Size(259, 24)
        Me.mnuanalysisrate.Text = "Rate List"
        '
        'AllToolStripMenuItem1
        '
        Me.AllToolStripMenuItem1.Name = "AllToolStripMenuItem1"
        Me.AllToolStripMenuItem1.Size = New System.Drawing.Size(288, 24)
        Me.AllToolStripMenuItem1.Text = "All"
        '
        'PartyToolStripMenuItem2
        '
        Me.PartyToolStripMenuItem2.Name = "PartyToolStripMenuItem2"
        Me.PartyToolStripMenuItem2.Size = New System.Drawing.Size(288, 24)
        Me.PartyToolStripMenuItem2.Text = "Party"
        '
        'RateDiffToolStripMenuItem
        '
        Me.RateDiffToolStripMenuItem.Name = "RateDiffToolStripMenuItem"
        Me.RateDiffToolStripMenuItem.Size = New System.Drawing.Size(288, 24)
        Me.RateDiffToolStripMenuItem.Text = "Rate Diff."
        '
        'SaleOnDiffRateToolStripMenuItem
        '
        Me.SaleOnDiffRateToolStripMenuItem.Name = "SaleOnDiffRateToolStripMenuItem"
        Me.SaleOnDiffRateToolStripMenuItem.Size = New System.Drawing.Size(288, 24)
        Me.SaleOnDiffRateToolStripMenuItem.Text = "Sale On Diff. Rate"
        '
        'RateChangedSaleToutToolStripMenuItem
        '
        Me.RateChangedSaleToutToolStripMenuItem.Name = "RateChangedSaleToutToolStripMenuItem"
        Me.RateChangedSaleToutToolStripMenuItem.Size = New System.Drawing.Size(288, 24)
        Me.RateChangedSaleToutToolStripMenuItem.Text = "Rate Changed Sale / Tout"
        '
        'SaleRateMrpChangedTodayToolStripMenuItem
        '
        Me.SaleRateMrpChangedTodayToolStripMenuItem.Name = "SaleRateMrpChangedTodayToolStripMenuItem"
        Me.SaleRateMrpChangedTodayToolStripMenuItem.Size = New System.Drawing.Size(288, 24)
        Me.SaleRateMrpChangedTodayToolStripMenuItem.Text = "Sale Rate / Mrp Changed Today"
        '
        'mnuanalysisprofit
        '
        Me.mnuanalysisprofit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisprofitdatewise, Me.mnuanalysisprofitbillwise, Me.mnuanalysisprofitcustomerdatewise, Me.mnuanalysisprofitcustomerbillwise, Me.mnuanalysisprofitcustomerwise, Me.mnuanalysisprofitproductdatewise, Me.mnuanalysisprofitproductwise, Me.mnuanalysisprofitcompanywise, Me.mnuanalysisprofitgroupwise, Me.mnuanalysisprofitbillwisedetail, Me.mnucollectionwiseprofitreport, Me.ProfitOnIncToolStripMenuItem})
        Me.mnuanalysisprofit.Name = "mnuanalysisprofit"
        Me.mnuanalysisprofit.Size = New System.Drawing.Size(259, 24)
        Me.mnuanalysisprofit.Text = "Profit"
        Me.mnuanalysisprofit.ToolTipText = "Profit"
        '
        'mnuanalysisprofitdatewise
        '
        Me.mnuanalysisprofitdatewise.Name = "mnuanalysisprofitdatewise"
        Me.mnuanalysisprofitdatewise.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitdatewise.Text = "Date Wise"
        '
        'mnuanalysisprofitbillwise
        '
        Me.mnuanalysisprofitbillwise.Name = "mnuanalysisprofitbillwise"
        Me.mnuanalysisprofitbillwise.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitbillwise.Text = "Bill Wise"
        '
        'mnuanalysisprofitcustomerdatewise
        '
        Me.mnuanalysisprofitcustomerdatewise.Name = "mnuanalysisprofitcustomerdatewise"
        Me.mnuanalysisprofitcustomerdatewise.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitcustomerdatewise.Text = "Party Date Wise"
        '
        'mnuanalysisprofitcustomerbillwise
        '
        Me.mnuanalysisprofitcustomerbillwise.Name = "mnuanalysisprofitcustomerbillwise"
        Me.mnuanalysisprofitcustomerbillwise.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitcustomerbillwise.Text = "Party Bill Wise"
        '
        'mnuanalysisprofitcustomerwise
        '
        Me.mnuanalysisprofitcustomerwise.Name = "mnuanalysisprofitcustomerwise"
        Me.mnuanalysisprofitcustomerwise.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitcustomerwise.Text = "Party Wise"
        '
        'mnuanalysisprofitproductdatewise
        '
        Me.mnuanalysisprofitproductdatewise.Name = "mnuanalysisprofitproductdatewise"
        Me.mnuanalysisprofitproductdatewise.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitproductdatewise.Text = "Product Date Wise"
        '
        'mnuanalysisprofitproductwise
        '
        Me.mnuanalysisprofitproductwise.Name = "mnuanalysisprofitproductwise"
        Me.mnuanalysisprofitproductwise.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitproductwise.Text = "Product Wise"
        '
        'mnuanalysisprofitcompanywise
        '
        Me.mnuanalysisprofitcompanywise.Name = "mnuanalysisprofitcompanywise"
        Me.mnuanalysisprofitcompanywise.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitcompanywise.Text = "Company Wise"
        '
        'mnuanalysisprofitgroupwise
        '
        Me.mnuanalysisprofitgroupwise.Name = "mnuanalysisprofitgroupwise"
        Me.mnuanalysisprofitgroupwise.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitgroupwise.Text = "Group Wise"
        '
        'mnuanalysisprofitbillwisedetail
        '
        Me.mnuanalysisprofitbillwisedetail.Name = "mnuanalysisprofitbillwisedetail"
        Me.mnuanalysisprofitbillwisedetail.Size = New System.Drawing.Size(284, 24)
        Me.mnuanalysisprofitbillwisedetail.Text = "Bill Wise Detail"
        '
        'mnucollectionwiseprofitreport
        '
        Me.mnucollectionwiseprofitreport.Name = "mnucollectionwiseprofitreport"
        Me.mnucollectionwiseprofitreport.Size = New System.Drawing.Size(284, 24)
        Me.mnucollectionwiseprofitreport.Text = "Collection Wise"
        '
        'ProfitOnIncToolStripMenuItem
        '
        Me.ProfitOnIncToolStripMenuItem.Image = My.Resources.Resources.crystalreport
        Me.ProfitOnIncToolStripMenuItem.Name = "ProfitOnIncToolStripMenuItem"
        Me.ProfitOnIncToolStripMenuItem.Size = New System.Drawing.Size(284, 24)
        Me.ProfitOnIncToolStripMenuItem.Text = "Profit Calculation (Customized)"
        '
        'LossToolStripMenuItem
        '
        Me.LossToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisprofitlossproduct})
        Me.LossToolStripMenuItem.Name = "LossToolStripMenuItem"
        Me.LossToolStripMenuItem.Size = New System.Drawing.Size(259, 24)
        Me.LossToolStripMenuItem.Text = "Loss"
        '
        'mnuanalysisprofitlossproduct
        '
        Me.mnuanalysisprofitlossproduct.Name = "mnuanalysisprofitlossproduct"
        Me.mnuanalysisprofitlossproduct.Size = New System.Drawing.Size(243, 24)
        Me.mnuanalysisprofitlossproduct.Text = "Product wise Loss Report"
        '
        'mnuanalysispartyprodinv
        '
        Me.mnuanalysispartyprodinv.Name = "mnuanalysispartyprodinv"
        Me.mnuanalysispartyprodinv.Size = New System.Drawing.Size(259, 24)
        Me.mnuanalysispartyprodinv.Text = "Party / Product By Invoice"
        '
        'mnuanalysisgroupbysalepur
        '
        Me.mnuanalysisgroupbysalepur.Name = "mnuanalysisgroupbysalepur"
        Me.mnuanalysisgroupbysalepur.Size = New System.Drawing.Size(259, 24)
        Me.mnuanalysisgroupbysalepur.Text = "Group Wise Sale / Purchase"
        '
        'mnuanalysispartyledger
        '
        Me.mnuanalysispartyledger.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysispartyledgerparty, Me.mnuanalysispartyledgerhead, Me.mnuledgerareawise})
        Me.mnuanalysispartyledger.Name = "mnuanalysispartyledger"
        Me.mnuanalysispartyledger.Size = New System.Drawing.Size(259, 24)
        Me.mnuanalysispartyledger.Text = "Party Ledger"
        '
        'mnuanalysispartyledgerparty
        '
        Me.mnuanalysispartyledgerparty.Name = "mnuanalysispartyledgerparty"
        Me.mnuanalysispartyledgerparty.Size = New System.Drawing.Size(145, 24)
        Me.mnuanalysispartyledgerparty.Text = "Party"
        '
        'mnuanalysispartyledgerhead
        '
        Me.mnuanalysispartyledgerhead.Name = "mnuanalysispartyledgerhead"
        Me.mnuanalysispartyledgerhead.Size = New System.Drawing.Size(145, 24)
        Me.mnuanalysispartyledgerhead.Text = "Head Qtr"
        '
        'mnuledgerareawise
        '
        Me.mnuledgerareawise.Name = "mnuledgerareawise"
        Me.mnuledgerareawise.Size = New System.Drawing.Size(145, 24)
        Me.mnuledgerareawise.Text = "Area Wise"
        '
        'mnuanalysis
        '
        Me.mnuanalysis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuanalysisparty, Me.mnuanalysissingleparty, Me.mnuanalysishead, Me.mnuanalysisheadall, Me.mnuanalysiscollstatedetail, Me.mnuanalysiscollectioncomp, Me.mnuanalysiscollectionpaymentdetail, Me.mnucompanywiseoutstanding1, Me.mnupartylistcollection, Me.CurrencyCollectionReportToolStripMenuItem, Me.AreaWiseCollectionReportToolStripMenuItem})
        Me.mnuanalysis.Name = "mnuanalysis"
        Me.mnuanalysis.Size = New System.Drawing.Size(259, 24)
        Me.mnuanalysis.Text = "Collection Report"
        '
        'mnuanalysisparty
        '
        Me.mnuanalysisparty.Name = "mnuanalysisparty"
        Me.mnuanalysisparty.Size = New System.Drawing.Size(267, 24)
        Me.mnuanalysisparty.Text = "All"
        '
        'mnuanalysissingleparty
        '
        Me.mnuanalysissingleparty.Name = "mnuanalysissingleparty"
        Me.mnuanalysissingleparty.Size = New System.Drawing.Size(267, 24)
        Me.mnuanalysissingleparty.Text = "Party Wise"
        '
        'mnuanalysishead
        '
        Me.mnuanalysishead.Name = "mnuanalysishead"
        Me.mnuanalysishead.Size = New System.Drawing.Size(267, 24)
        Me.mnuanalysishead.Text = "Head Qtr"
        '
        'mnuanalysisheadall
        '
        Me.mnuanalysisheadall.Name = "mnuanalysisheadall"
        Me.mnuanalysisheadall.Size = New System.Drawing.Size(267, 24)
        Me.mnuanalysisheadall.Text = "All Head Qtr"
        '
        'mnuanalysiscollstatedetail
        '
        Me.mnuanalysiscollstatedetail.Name = "mnuanalysiscollstatedetail"
        Me.mnuanalysiscollstatedetail.Size = New System.Drawing.Size(267, 24)
        Me.mnuanalysiscollstatedetail.Text = "State / Party Wise"
        '
        'mnuanalysiscollectioncomp
        '
        Me.mnuanalysiscollectioncomp.Name = "mnuanalysiscollectioncomp"
        Me.mnuanalysiscollectioncomp.Size = New System.Drawing.Size(267, 24)
        Me.mnuanalysiscollectioncomp.Text = "Company Wise"
        '
        'mnuanalysiscollectionpaymentdetail
        '
        Me.mnuanalysiscollectionpaymentdetail.Name = "mnuanalysiscollectionpaymentdetail"
        Me.mnuanalysiscollectionpaymentdetail.Size = New System.Drawing.Size(267, 24)
        Me.mnuanalysiscollectionpaymentdetail.Text = "Party Payment Detail"
        '
        'mnucompanywiseoutstanding1
        '
        Me.mnucompanywiseoutstanding1.Name = "mnucompanywiseoutstanding1"
        Me.mnucompanywiseoutstanding1.Size = New System.Drawing.Size(267, 24)
        Me.mnucompanywiseoutstanding1.Text = "Company Wise Outstanding"
        '
        'mnupartylistcollection
        '
        Me.mnupartylistcollection.Name = "mnupartylistcollection"
        Me.mnupartylistcollection.Size = New System.Drawing.Size(267, 24)
        Me.mnupartylistcollection.Text = "Party List On Collection Basis"
        '
        'CurrencyCollectionReportToolStripMenuItem
        '
        Me.CurrencyCollectionReportToolStripMenuItem.Name = "CurrencyCollectionReportToolStripMenuItem"
        Me.CurrencyCollectionReportToolStripMenuItem.Size = New System.Drawing.Size(267, 24)
        Me.CurrencyCollectionReportToolStripMenuItem.Text = "Currency Collection Report"
        '
        'AreaWiseCollectionReportToolStripMenuItem
        '
        Me.AreaWiseCollectionReportToolStripMenuItem.Name = "AreaWiseCollectionReportToolStripMenuItem"
        Me.AreaWiseCollectionReportToolStripMenuItem.Size = New System.Drawing.Size(267, 24)
        Me.AreaWiseCollectionReportToolStripMenuItem.Text = "Area Wise Collection Report"
        '
        'GraphicalReportToolStripMenuItem1
        '
        Me.GraphicalReportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalesAnalysisMonthlyToolStripMenuItem1, Me.IncomeExpenceAnalysisToolStripMenuItem1})
        Me.GraphicalReportToolStripMenuItem1.Image = My.Resources.Resources.crystalreport
        Me.GraphicalReportToolStripMenuItem1.Name = "GraphicalReportToolStripMenuItem1"
        Me.GraphicalReportToolStripMenuItem1.Size = New System.Drawing.Size(259, 24)
        Me.GraphicalReportToolStripMenuItem1.Text = "Graphical Report"
        '
        'SalesAnalysisMonthlyToolStripMenuItem1
        '
        Me.SalesAnalysisMonthlyToolStripMenuItem1.Name = "SalesAnalysisMonthlyToolStripMenuItem1"
        Me.SalesAnalysisMonthlyToolStripMenuItem1.Size = New System.Drawing.Size(253, 24)
        Me.SalesAnalysisMonthlyToolStripMenuItem1.Text = "Monthly Sales Graph"
        '
        'IncomeExpenceAnalysisToolStripMenuItem1
        '
        Me.IncomeExpenceAnalysisToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MonthWiseToolStripMenuItem, Me.HqtrWiseToolStripMenuItem})
        Me.IncomeExpenceAnalysisToolStripMenuItem1.Name = "IncomeExpenceAnalysisToolStripMenuItem1"
        Me.IncomeExpenceAnalysisToolStripMenuItem1.Size = New System.Drawing.Size(253, 24)
        Me.IncomeExpenceAnalysisToolStripMenuItem1.Text = "Income / Expence Analysis"
        '
        'MonthWiseToolStripMenuItem
        '
        Me.MonthWiseToolStripMenuItem.Name = "MonthWiseToolStripMenuItem"
        Me.MonthWiseToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.MonthWiseToolStripMenuItem.Text = "Month Wise"
        '
        'HqtrWiseToolStripMenuItem
        '
        Me.HqtrWiseToolStripMenuItem.Name = "HqtrWiseToolStripMenuItem"
        Me.HqtrWiseToolStripMenuItem.Size = New System.Drawing.Size(157, 24)
        Me.HqtrWiseToolStripMenuItem.Text = "Hqtr Wise"
        '
        'mnulist
        '
        Me.mnulist.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnulistprod, Me.mnulistaccmaster, Me.mnulistaccgroup, Me.mnulistrack, Me.mnulistlog, Me.AdditionalReportToolStripMenuItem})
        Me.mnulist.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnulist.Name = "mnulist"
        Me.mnulist.Size = New System.Drawing.Size(64, 24)
        Me.mnulist.Text = "&Listing"
        '
        'mnulistprod
        '
        Me.mnulistprod.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GroupCompanyCompositionToolStripMenuItem, Me.CompanyToolStripMenuItem1, Me.CompositionToolStripMenuItem, Me.AllToolStripMenuItem, Me.CompanyWiseWithCompositionToolStripMenuItem, Me.PartyWiseProductRateToolStripMenuItem, Me.RcmPrroductListToolStripMenuItem})
        Me.mnulistprod.Name = "mnulistprod"
        Me.mnulistprod.Size = New System.Drawing.Size(225, 24)
        Me.mnulistprod.Text = "Product"
        '
        'GroupCompanyCompositionToolStripMenuItem
        '
        Me.GroupCompanyCompositionToolStripMenuItem.Name = "GroupCompanyCompositionToolStripMenuItem"
        Me.GroupCompanyCompositionToolStripMenuItem.Size = New System.Drawing.Size(301, 24)
        Me.GroupCompanyCompositionToolStripMenuItem.Text = "Group"
        '
        'CompanyToolStripMenuItem1
        '
        Me.CompanyToolStripMenuItem1.Name = "CompanyToolStripMenuItem1"
        Me.CompanyToolStripMenuItem1.Size = New System.Drawing.Size(301, 24)
        Me.CompanyToolStripMenuItem1.Text = "Company"
        '
        'CompositionToolStripMenuItem
        '
        Me.CompositionToolStripMenuItem.Name = "CompositionToolStripMenuItem"
        Me.CompositionToolStripMenuItem.Size = New System.Drawing.Size(301, 24)
        Me.CompositionToolStripMenuItem.Text = "Composition"
        '
        'AllToolStripMenuItem
        '
        Me.AllToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllToolStripMenuItem2, Me.RackWiseToolStripMenuItem, Me.GroupWiseToolStripMenuItem, Me.CompanyWiseToolStripMenuItem, Me.PotentialWiseToolStripMenuItem})
        Me.AllToolStripMenuItem.Name = "AllToolStripMenuItem"
        Me.AllToolStripMenuItem.Size = New System.Drawing.Size(301, 24)
        Me.AllToolStripMenuItem.Text = "All"
        '
        'AllToolStripMenuItem2
        '
        Me.AllToolStripMenuItem2.Name = "AllToolStripMenuItem2"
        Me.AllToolStripMenuItem2.Size = New System.Drawing.Size(177, 24)
        Me.AllToolStripMenuItem2.Text = "All"
        '
        'RackWiseToolStripMenuItem
        '
        Me.RackWiseToolStripMenuItem.Name = "RackWiseToolStripMenuItem"
        Me.RackWiseToolStripMenuItem.Size = New System.Drawing.Size(177, 24)
        Me.RackWiseToolStripMenuItem.Text = "Rack Wise"
        '
        'GroupWiseToolStripMenuItem
        '
        Me.GroupWiseToolStripMenuItem.Name = "GroupWiseToolStripMenuItem"
        Me.GroupWiseToolStripMenuItem.Size = New System.Drawing.Size(177, 24)
        Me.GroupWiseToolStripMenuItem.Text = "Group Wise"
        '
        'CompanyWiseToolStripMenuItem
        '
        Me.CompanyWiseToolStripMenuItem.Name = "CompanyWiseToolStripMenuItem"
        Me.CompanyWiseToolStripMenuItem.Size = New System.Drawing.Size(177, 24)
        Me.CompanyWiseToolStripMenuItem.Text = "Company Wise"
        '
        'PotentialWiseToolStripMenuItem
        '
        Me.PotentialWiseToolStripMenuItem.Name = "PotentialWiseToolStripMenuItem"
        Me.PotentialWiseToolStripMenuItem.Size = New System.Drawing.Size(177, 24)
        Me.PotentialWiseToolStripMenuItem.Text = "Potential Wise"
        '
        'CompanyWiseWithCompositionToolStripMenuItem
        '
        Me.CompanyWiseWithCompositionToolStripMenuItem.Name = "CompanyWiseWithCompositionToolStripMenuItem"
        Me.CompanyWiseWithCompositionToolStripMenuItem.Size = New System.Drawing.Size(301, 24)
        Me.CompanyWiseWithCompositionToolStripMenuItem.Text = "Company Wise With Composition"
        '
        'PartyWiseProductRateToolStripMenuItem
        '
        Me.PartyWiseProductRateToolStripMenuItem.Name = "PartyWiseProductRateToolStripMenuItem"
        Me.PartyWiseProductRateToolStripMenuItem.Size = New System.Drawing.Size(301, 24)
        Me.PartyWiseProductRateToolStripMenuItem.Text = "Party Wise Product Rate"
        '
        'RcmPrroductListToolStripMenuItem
        '
        Me.RcmPrroductListToolStripMenuItem.Name = "RcmPrroductListToolStripMenuItem"
        Me.RcmPrroductListToolStripMenuItem.Size = New System.Drawing.Size(301, 24)
        Me.RcmPrroductListToolStripMenuItem.Text = "Rcm Product List"
        '
        'mnulistaccmaster
        '
        Me.mnulistaccmaster.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnulistingaccgroup, Me.mnulistaccall, Me.mnulistaccallCustomgroup, Me.mnurptlisthierarchy, Me.mnurptlistofopeningaccount})
        Me.mnulistaccmaster.Name = "mnulistaccmaster"
        Me.mnulistaccmaster.Size = New System.Drawing.Size(225, 24)
        Me.mnulistaccmaster.Text = "Account Master"
        '
        'mnulistingaccgroup
        '
        Me.mnulistingaccgroup.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnulistaccgroupdetail, Me.mnuaccgrouplabel})
        Me.mnulistingaccgroup.Name = "mnulistingaccgroup"
        Me.mnulistingaccgroup.Size = New System.Drawing.Size(239, 24)
        Me.mnulistingaccgroup.Text = "Group"
        '
        'mnulistaccgroupdetail
        '
        Me.mnulistaccgroupdetail.Name = "mnulistaccgroupdetail"
        Me.mnulistaccgroupdetail.Size = New System.Drawing.Size(124, 24)
        Me.mnulistaccgroupdetail.Text = "Details"
        '
        'mnuaccgrouplabel
        '
        Me.mnuaccgrouplabel.Name = "mnuaccgrouplabel"
        Me.mnuaccgrouplabel.Size = New System.Drawing.Size(124, 24)
        Me.mnuaccgrouplabel.Text = "Label"
        '
        'mnulistaccall
        '
        Me.mnulistaccall.Name = "mnulistaccall"
        Me.mnulistaccall.Size = New System.Drawing.Size(239, 24)
        Me.mnulistaccall.Text = "All"
        '
        'mnulistaccallCustomgroup
        '
        Me.mnulistaccallCustomgroup.Name = "mnulistaccallCustomgroup"
        Me.mnulistaccallCustomgroup.Size = New System.Drawing.Size(239, 24)
        Me.mnulistaccallCustomgroup.Text = "A/C Info (Customise)"
        '
        'mnurptlisthierarchy
        '
        Me.mnurptlisthierarchy.Name = "mnurptlisthierarchy"
        Me.mnurptlisthierarchy.Size = New System.Drawing.Size(239, 24)
        Me.mnurptlisthierarchy.Text = "Hierarchy"
        '
        'mnurptlistofopeningaccount
        '
        Me.mnurptlistofopeningaccount.Name = "mnurptlistofopeningaccount"
        Me.mnurptlistofopeningaccount.Size = New System.Drawing.Size(239, 24)
        Me.mnurptlistofopeningaccount.Text = "List Of Opening Account"
        '
        'mnulistaccgroup
        '
        Me.mnulistaccgroup.Name = "mnulistaccgroup"
        Me.mnulistaccgroup.Size = New System.Drawing.Size(225, 24)
        Me.mnulistaccgroup.Text = "Account Group"
        '
        'mnulistrack
        '
        Me.mnulistrack.Name = "mnulistrack"
        Me.mnulistrack.Size = New System.Drawing.Size(225, 24)
        Me.mnulistrack.Text = "Rack List With Product"
        '
        'mnulistlog
        '
        Me.mnulistlog.Name = "mnulistlog"
        Me.mnulistlog.Size = New System.Drawing.Size(225, 24)
        Me.mnulistlog.Text = "User Log Report"
        '
        'AdditionalReportToolStripMenuItem
        '
        Me.AdditionalReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportantMeetingDateReportToolStripMenuItem, Me.PartyBirthdayIMPDayReportToolStripMenuItem, Me.InvoicePrintReportToolStripMenuItem})
        Me.AdditionalReportToolStripMenuItem.Name = "AdditionalReportToolStripMenuItem"
        Me.AdditionalReportToolStripMenuItem.Size = New System.Drawing.Size(225, 24)
        Me.AdditionalReportToolStripMenuItem.Text = "Additional Report"
        '
        'ImportantMeetingDateReportToolStripMenuItem
        '
        Me.ImportantMeetingDateReportToolStripMenuItem.Name = "ImportantMeetingDateReportToolStripMenuItem"
        Me.ImportantMeetingDateReportToolStripMenuItem.Size = New System.Drawing.Size(290, 24)
        Me.ImportantMeetingDateReportToolStripMenuItem.Text = "Important/Meeting Date Report"
        '
        'PartyBirthdayIMPDayReportToolStripMenuItem
        '
        Me.PartyBirthdayIMPDayReportToolStripMenuItem.Name = "PartyBirthdayIMPDayReportToolStripMenuItem"
        Me.PartyBirthdayIMPDayReportToolStripMenuItem.Size = New System.Drawing.Size(290, 24)
        Me.PartyBirthdayIMPDayReportToolStripMenuItem.Text = "Party/Birthday IMP Day Report"
        '
        'InvoicePrintReportToolStripMenuItem
        '
        Me.InvoicePrintReportToolStripMenuItem.Name = "InvoicePrintReportToolStripMenuItem"
        Me.InvoicePrintReportToolStripMenuItem.Size = New System.Drawing.Size(290, 24)
        Me.InvoicePrintReportToolStripMenuItem.Text = "Invoice Print Report"
        '
        'GSTReportToolStripMenuItem1
        '
        Me.GSTReportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaleReportToolStripMenuItem2, Me.PurchaseReportToolStripMenuItem1, Me.OtherReportToolStripMenuItem1, Me.GSTInputOutputReportToolStripMenuItem1, Me.GSTIOOnSaleBasicToolStripMenuItem1, Me.GSTLedgerToolStripMenuItem1})
        Me.GSTReportToolStripMenuItem1.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.GSTReportToolStripMenuItem1.Name = "GSTReportToolStripMenuItem1"
        Me.GSTReportToolStripMenuItem1.Size = New System.Drawing.Size(96, 24)
        Me.GSTReportToolStripMenuItem1.Text = "&GST Report"
        '
        'SaleReportToolStripMenuItem2
        '
        Me.SaleReportToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HSNSummaryToolStripMenuItem2, Me.HSNBillCopyDateWiseToolStripMenuItem2, Me.EInvoiceBillWiseToolStripMenuItem})
        Me.SaleReportToolStripMenuItem2.Name = "SaleReportToolStripMenuItem2"
        Me.SaleReportToolStripMenuItem2.Size = New System.Drawing.Size(241, 24)
        Me.SaleReportToolStripMenuItem2.Text = "Sale Report"
        '
        'HSNSummaryToolStripMenuItem2
        '
        Me.HSNSummaryToolStripMenuItem2.Name = "HSNSummaryToolStripMenuItem2"
        Me.HSNSummaryToolStripMenuItem2.Size = New System.Drawing.Size(243, 24)
        Me.HSNSummaryToolStripMenuItem2.Text = "HSN Summary"
        '
        'HSNBillCopyDateWiseToolStripMenuItem2
        '
        Me.HSNBillCopyDateWiseToolStripMenuItem2.Name = "HSNBillCopyDateWiseToolStripMenuItem2"
        Me.HSNBillCopyDateWiseToolStripMenuItem2.Size = New System.Drawing.Size(243, 24)
        Me.HSNBillCopyDateWiseToolStripMenuItem2.Text = "HSN Bill Copy Date Wise"
        '
        'EInvoiceBillWiseToolStripMenuItem
        '
        Me.EInvoiceBillWiseToolStripMenuItem.Name = "EInvoiceBillWiseToolStripMenuItem"
        Me.EInvoiceBillWiseToolStripMenuItem.Size = New System.Drawing.Size(243, 24)
        Me.EInvoiceBillWiseToolStripMenuItem.Text = "E-Invoice Bill Wise"
        Me.EInvoiceBillWiseToolStripMenuItem.ToolTipText = "EInvoice Report"
        '
        'PurchaseReportToolStripMenuItem1
        '
        Me.PurchaseReportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HSNSummaryToolStripMenuItem3, Me.HSNBillCopyDateWiseToolStripMenuItem3})
        Me.PurchaseReportToolStripMenuItem1.Name = "PurchaseReportToolStripMenuItem1"
        Me.PurchaseReportToolStripMenuItem1.Size = New System.Drawing.Size(241, 24)
        Me.PurchaseReportToolStripMenuItem1.Text = "Purchase Report"
        '
        'HSNSummaryToolStripMenuItem3
        '
        Me.HSNSummaryToolStripMenuItem3.Name = "HSNSummaryToolStripMenuItem3"
        Me.HSNSummaryToolStripMenuItem3.Size = New System.Drawing.Size(243, 24)
        Me.HSNSummaryToolStripMenuItem3.Text = "HSN Summary"
        '
        'HSNBillCopyDateWiseToolStripMenuItem3
        '
        Me.HSNBillCopyDateWiseToolStripMenuItem3.Name = "HSNBillCopyDateWiseToolStripMenuItem3"
        Me.HSNBillCopyDateWiseToolStripMenuItem3.Size = New System.Drawing.Size(243, 24)
        Me.HSNBillCopyDateWiseToolStripMenuItem3.Text = "HSN Bill Copy Date Wise"
        '
        'OtherReportToolStripMenuItem1
        '
        Me.OtherReportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TaxStructureListToolStripMenuItem1, Me.HSNWiseTaxListWithTaxPlanToolStripMenuItem1, Me.AdvancePaymentReportToolStripMenuItem1, Me.AdvanceAdjustToolStripMenuItem, Me.InterIntraIOReportToolStripMenuItem})
        Me.OtherReportToolStripMenuItem1.Name = "OtherReportToolStripMenuItem1"
        Me.OtherReportToolStripMenuItem1.Size = New System.Drawing.Size(241, 24)
        Me.OtherReportToolStripMenuItem1.Text = "Other Report"
        '
        'TaxStructureListToolStripMenuItem1
        '
        Me.TaxStructureListToolStripMenuItem1.Name = "TaxStructureListToolStripMenuItem1"
        Me.TaxStructureListToolStripMenuItem1.Size = New System.Drawing.Size(287, 24)
        Me.TaxStructureListToolStripMenuItem1.Text = "Tax Structure List"
        '
        'HSNWiseTaxListWithTaxPlanToolStripMenuItem1
        '
        Me.HSNWiseTaxListWithTaxPlanToolStripMenuItem1.Name = "HSNWiseTaxListWithTaxPlanToolStripMenuItem1"
        Me.HSNWiseTaxListWithTaxPlanToolStripMenuItem1.Size = New System.Drawing.Size(287, 24)
        Me.HSNWiseTaxListWithTaxPlanToolStripMenuItem1.Text = "HSN Wise Tax List With Tax Plan"
        '
        'AdvancePaymentReportToolStripMenuItem1
        '
        Me.AdvancePaymentReportToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdjustedToolStripMenuItem, Me.UnAdujustedToolStripMenuItem, Me.AllToolStripMenuItem6})
        Me.AdvancePaymentReportToolStripMenuItem1.Name = "AdvancePaymentReportToolStripMenuItem1"
        Me.AdvancePaymentReportToolStripMenuItem1.Size = New System.Drawing.Size(287, 24)
        Me.AdvancePaymentReportToolStripMenuItem1.Text = "Advance Receipt Report"
        '
        'AdjustedToolStripMenuItem
        '
        Me.AdjustedToolStripMenuItem.Name = "AdjustedToolStripMenuItem"
        Me.AdjustedToolStripMenuItem.Size = New System.Drawing.Size(167, 24)
        Me.AdjustedToolStripMenuItem.Text = "Adjusted"
        '
        'UnAdujustedToolStripMenuItem
        '
        Me.UnAdujustedToolStripMenuItem.Name = "UnAdujustedToolStripMenuItem"
        Me.UnAdujustedToolStripMenuItem.Size = New System.Drawing.Size(167, 24)
        Me.UnAdujustedToolStripMenuItem.Text = "Un Adujusted"
        '
        'AllToolStripMenuItem6
        '
        Me.AllToolStripMenuItem6.Name = "AllToolStripMenuItem6"
        Me.AllToolStripMenuItem6.Size = New System.Drawing.Size(167, 24)
        Me.AllToolStripMenuItem6.Text = "All"
        '
        'AdvanceAdjustToolStripMenuItem
        '
        Me.AdvanceAdjustToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AdjustedToolStripMenuItem1, Me.UnAdjustedToolStripMenuItem, Me.AllToolStripMenuItem7})
        Me.AdvanceAdjustToolStripMenuItem.Name = "AdvanceAdjustToolStripMenuItem"
        Me.AdvanceAdjustToolStripMenuItem.Size = New System.Drawing.Size(287, 24)
        Me.AdvanceAdjustToolStripMenuItem.Text = "Advance Payment Report "
        '
        'AdjustedToolStripMenuItem1
        '
        Me.AdjustedToolStripMenuItem1.Name = "AdjustedToolStripMenuItem1"
        Me.AdjustedToolStripMenuItem1.Size = New System.Drawing.Size(159, 24)
        Me.AdjustedToolStripMenuItem1.Text = "Adjusted"
        '
        'UnAdjustedToolStripMenuItem
        '
        Me.UnAdjustedToolStripMenuItem.Name = "UnAdjustedToolStripMenuItem"
        Me.UnAdjustedToolStripMenuItem.Size = New System.Drawing.Size(159, 24)
        Me.UnAdjustedToolStripMenuItem.Text = "Un Adjusted"
        '
        'AllToolStripMenuItem7
        '
        Me.AllToolStripMenuItem7.Name = "AllToolStripMenuItem7"
        Me.AllToolStripMenuItem7.Size = New System.Drawing.Size(159, 24)
        Me.AllToolStripMenuItem7.Text = "All"
        '
        'InterIntraIOReportToolStripMenuItem
        '
        Me.InterIntraIOReportToolStripMenuItem.Name = "InterIntraIOReportToolStripMenuItem"
        Me.InterIntraIOReportToolStripMenuItem.Size = New System.Drawing.Size(287, 24)
        Me.InterIntraIOReportToolStripMenuItem.Text = "Inter/Intra State I/O Report"
        '
        'GSTInputOutputReportToolStripMenuItem1
        '
        Me.GSTInputOutputReportToolStripMenuItem1.Name = "GSTInputOutputReportToolStripMenuItem1"
        Me.GSTInputOutputReportToolStripMenuItem1.Size = New System.Drawing.Size(241, 24)
        Me.GSTInputOutputReportToolStripMenuItem1.Text = "GST Input Output Report"
        '
        'GSTIOOnSaleBasicToolStripMenuItem1
        '
        Me.GSTIOOnSaleBasicToolStripMenuItem1.Name = "GSTIOOnSaleBasicToolStripMenuItem1"
        Me.GSTIOOnSaleBasicToolStripMenuItem1.Size = New System.Drawing.Size(241, 24)
        Me.GSTIOOnSaleBasicToolStripMenuItem1.Text = "GST I/O On Sale Basic"
        '
        'GSTLedgerToolStripMenuItem1
        '
        Me.GSTLedgerToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ElectronicCashLedgerToolStripMenuItem2, Me.ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2})
        Me.GSTLedgerToolStripMenuItem1.Image = My.Resources.Resources.crystalreport
        Me.GSTLedgerToolStripMenuItem1.Name = "GSTLedgerToolStripMenuItem1"
        Me.GSTLedgerToolStripMenuItem1.Size = New System.Drawing.Size(241, 24)
        Me.GSTLedgerToolStripMenuItem1.Text = "GST Ledger"
        '
        'ElectronicCashLedgerToolStripMenuItem2
        '
        Me.ElectronicCashLedgerToolStripMenuItem2.Name = "ElectronicCashLedgerToolStripMenuItem2"
        Me.ElectronicCashLedgerToolStripMenuItem2.Size = New System.Drawing.Size(379, 24)
        Me.ElectronicCashLedgerToolStripMenuItem2.Text = "Electronic Cash Ledger"
        '
        'ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2
        '
        Me.ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2.Name = "ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2"
        Me.ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2.Size = New System.Drawing.Size(379, 24)
        Me.ElectronicCreditLedgerOfRegisteredPersonToolStripMenuItem2.Text = "Electronic Credit Ledger Of Registered Person"
        '
        'mnuaccount
        '
        Me.mnuaccount.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuaccountbooks, Me.mnuaccountaccountLedger, Me.mnuaccountledger, Me.AccountsSpecialToolStripMenuItem, Me.BankingToolStripMenuItem})
        Me.mnuaccount.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuaccount.Name = "mnuaccount"
        Me.mnuaccount.Size = New System.Drawing.Size(83, 24)
        Me.mnuaccount.Text = "Account&S"
        '
        'mnuaccountbooks
        '
        Me.mnuaccountbooks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuaccountbookscash, Me.CashBookToolStripMenuItem2, Me.CashFlowToolStripMenuItem, Me.ToolStripMenuItem5, Me.mnuTodaysBusinessResultAccountBook, Me.ToolStripSeparator16, Me.ToolStripMenuItem10, Me.ToolStripSeparator17, Me.mnuaccountbookspurchaseR, Me.mnuaccountbookspurchase1, Me.mnuaccountbookspurchaseparty, Me.ToolStripSeparator18, Me.mnuaccountbookscredit, Me.mnuaccountbooksdebit, Me.ToolStripSeparator19, Me.ExtractRegisterToolStripMenuItem, Me.LCRegisterToolStripMenuItem, Me.mnuaccountbooksexpense, Me.ReceiptRegisterToolStripMenuItem2, Me.VoucherRegisterToolStripMenuItem2, Me.mnuaccountbooksjournalregister, Me.JournalRegisterToolStripMenuItem2, Me.MultiVoucherRegisterToolStripMenuItem2, Me.MultiTypeVoucherRegisterToolStripMenuItem, Me.VatINOUTRegisterToolStripMenuItem, Me.ToolStripMenuItem6, Me.Commodity, Me.QTRReportToolStripMenuItem, Me.mnuaccountbooksdispatch, Me.ToolStripSeparator20, Me.mnuaccountbooksroad})
        Me.mnuaccountbooks.Name = "mnuaccountbooks"
        Me.mnuaccountbooks.Size = New System.Drawing.Size(190, 24)
        Me.mnuaccountbooks.Text = "&Account Books"
        '
        'mnuaccountbookscash
        '
        Me.mnuaccountbookscash.Name = "mnuaccountbookscash"
        Me.mnuaccountbookscash.Size = New System.Drawing.Size(300, 24)
        Me.mnuaccountbookscash.Text = "&Cash Book"
        '
        'CashBookToolStripMenuItem2
        '
        Me.CashBookToolStripMenuItem2.Image = My.Resources.Resources.crystalreport
        Me.CashBookToolStripMenuItem2.Name = "CashBookToolStripMenuItem2"
        Me.CashBookToolStripMenuItem2.Size = New System.Drawing.Size(300, 24)
        Me.CashBookToolStripMenuItem2.Text = "Cash Book"
        '
        'CashFlowToolStripMenuItem
        '
        Me.CashFlowToolStripMenuItem.Name = "CashFlowToolStripMenuItem"
        Me.CashFlowToolStripMenuItem.Size = New System.Drawing.Size(300, 24)
        Me.CashFlowToolStripMenuItem.Text = "Cash Flow"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Image = My.Resources.Resources.crystalreport
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(300, 24)
        Me.ToolStripMenuItem5.Text = "Day Book"
        '
        'mnuTodaysBusinessResultAccountBook
        '
        Me.mnuTodaysBusinessResultAccountBook.Image = My.Resources.Resources.crystalreport
        Me.mnuTodaysBusinessResultAccountBook.Name = "mnuTodaysBusinessResultAccountBook"
        Me.mnuTodaysBusinessResultAccountBook.Size = New System.Drawing.Size(300, 24)
        Me.mnuTodaysBusinessResultAccountBook.Text = "Today's Bussiness Result and Action required"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(297, 6)
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuaccountbookssales2, Me.mnuaccountbookssalesdatewise2, Me.mnuaccountbookssalesaccount2, Me.mnuaccountbookssalecreditregister2, Me.mnuaccountbookssaleparty2, Me.SaleRegisterBillWiseToolStripMenuItem1})
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(300, 24)
        Me.ToolStripMenuItem10.Text = "Sale"
        '
        'mnuaccountbookssales2
        '
        Me.mnuaccountbookssales2.Name = "mnuaccountbookssales2"
        Me.mnuaccountbookssales2.Size = New System.Drawing.Size(246, 24)
        Me.mnuaccountbookssales2.Text = "Sale Register"
        Me.mnuaccountbookssales2.ToolTipText = "Sale R"
        '
        'mnuaccountbookssalesdatewise2
        '
        Me.mnuaccountbookssalesdatewise2.Name = "mnuaccountbookssalesdatewise2"
        Me.mnuaccountbookssalesdatewise2.Size = New System.Drawing.Size(246, 24)
        Me.mnuaccountbookssalesdatewise2.Text = "Sale Register (Date Wise)"
        '
        'mnuaccountbookssalesaccount2
        '
        Me.mnuaccountbookssalesaccount2.Name = "mnuaccountbookssalesaccount2"
        Me.mnuaccountbookssalesaccount2.Size = New System.Drawing.Size(246, 24)
        Me.mnuaccountbookssalesaccount2.Text = "Sale Register Account"
        '
        'mnuaccountbookssalecreditregister2
        '
        Me.mnuaccountbookssalecreditregister2.Name = "mnuaccountbookssalecreditregister2"
        Me.mnuaccountbookssalecreditregister2.Size = New System.Drawing.Size(246, 24)
        Me.mnuaccountbookssalecreditregister2.Text = "Sale / Credit Register"
        '
        'mnuaccountbookssaleparty2
        '
        Me.mnuaccountbookssaleparty2.Name = "mnuaccountbookssaleparty2"
        Me.mnuaccountbookssaleparty2.Size = New System.Drawing.Size(246, 24)
        Me.mnuaccountbookssaleparty2.Text = "Sale Register (Party)"
        '
        'SaleRegisterBillWiseToolStripMenuItem1
        '
        Me.SaleRegisterBillWiseToolStripMenuItem1.Image = My.Resources.Resources.crystalreport
        Me.SaleRegisterBillWiseToolStripMenuItem1.Name = "SaleRegisterBillWiseToolStripMenuItem1"
        Me.SaleRegisterBillWiseToolStripMenuItem1.Size = New System.Drawing.Size(246, 24)
        Me.SaleRegisterBillWiseToolStripMenuItem1.Text = "Sale Register (Bill Wise)"
        Me.SaleRegisterBillWiseToolStripMenuItem1.ToolTipText = "Sale Register"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(297, 6)
        '
        'mnuaccountbookspurchaseR
        '
        Me.mnuaccountbookspurchaseR.Name = "mnuaccountbookspurchaseR"
        Me.mnuaccountbookspurchaseR.Size = New System.Drawing.Size(300, 24)
        Me.mnuaccountbookspurchaseR.Text = "Purchase Register"
        Me.mnuaccountbookspurchaseR.ToolTipText = "Purchase R"
        '
        'mnuaccountbookspurchase1
        '
        Me.mnuaccountbookspurchase1.Name = "mnuaccountbookspurchase1"
        Me.mnuaccountbookspurchase1.Size = New System.Drawing.Size(300, 24)
        Me.mnuaccountbookspurchase1.Text = "&Purchase Register (Account Book)"
        '
        'mnuaccountbookspurchaseparty
        '
        Me.mnuaccountbookspurchaseparty.Name = "mnuaccountbookspurchaseparty"
        Me.mnuaccountbookspurchaseparty.Size = New System.Drawing.Size(300, 24)
        Me.mnuaccountbookspurchaseparty.Text = "Purchase Register (Supplier)"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(297, 6)
        '
        'mnuaccountbookscredit
        '
        Me.mnuaccountbookscredit.Name = "mnuaccountbookscredit"
        Me.mnuaccountbookscredit.Size = New System.Drawing.Size(300, 24)
        Me.mnuaccountbookscredit.Text = "Credit Note Register"
        '
        'mnuaccountbooksdebit
        '
        Me.mnuaccountbooksdebit.Name = "mnuaccountbooksdebit"
        Me.mnuaccountbooksdebit.Size = New System.Drawing.Size(300, 24)
        Me.mnuaccountbooksdebit.Text = "Debit Note Register"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(297, 6)
        '
        'ExtractRegisterToolStripMenuItem
        '
        Me.ExtractRegisterToolStripMenuItem.Name = "ExtractRegisterToolStripMenuItem"
        Me.ExtractRegisterToolStripMenuItem.Size = New System.Drawing.Size(300, 24)
        Me.ExtractRegisterToolStripMenuItem.Text = "Extract Register"
        '
        'LCRegisterToolStripMenuItem
        '
        Me.LCRegisterToolStripMenuItem.Name = "LCRegisterToolStripMenuItem"
        Me.LCRegisterToolStripMenuItem.Size = New System.Drawing.Size(300, 24)
        Me.LCRegisterToolStripMenuItem.Text = "LC Register"
        '
        'mnuaccountbooksexpense
        '
        Me.mnuaccountbooksexpense.Name = "mnuaccountbooksexpense"
        Me.mnuaccountbooksexpense.Size = New System.Drawing.Size(300, 24)
        Me.mnuaccountbooksexpense.Text = "&Expense Register"
        '
        'ReceiptRegisterToolStripMenuItem2
        '
        Me.ReceiptRegisterToolStripMenuItem2.Image = My.Resources.Resources.crystalreport
        Me.ReceiptRegisterToolStripMenuItem2.Name = "ReceiptRegisterToolStripMenuItem2"
        Me.ReceiptRegisterToolStripMenuItem2.Size = New System.Drawing.Size(300, 24)
        Me.ReceiptRegisterToolStripMenuItem2.Text = "Receipt Register"
        '
        'VoucherRegisterToolStripMenuItem2
        '
        Me.VoucherRegisterToolStripMenuItem2.Image = My.Resources.Resources.crystalreport
        Me.VoucherRegisterToolStripMenuItem2.Name = "VoucherRegisterToolStripMenuItem2"
        Me.VoucherRegisterToolStripMenuItem2.Size = New System.Drawing.Size(300, 24)
        Me.VoucherRegisterToolStripMenuItem2.Text = "Voucher Register"
        '
        'mnuaccountbooksjournalregister
        '
        Me.mnuaccountbooksjournalregister.Name = "mnuaccountbooksjournalregister"
        Me.mnuaccountbooksjournalregister.Size = New System.Drawing.Size(300, 24)
        Me.mnuaccountbooksjournalregister.Text = "&Journal Register"
        '
        'JournalRegisterToolStripMenuItem2
        '
        Me.JournalRegisterToolStripMenuItem2.Image = My.Resources.Resources.crystalreport
        Me.JournalRegisterToolStripMenuItem2.Name = "JournalRegisterToolStripMenuItem2"
        Me.JournalRegisterToolStripMenuItem2.Size = New System.Drawing.Size(300, 24)
        Me.JournalRegisterToolStripMenuItem2.Text = "Journal Register"
        '
        'MultiVoucherRegisterToolStripMenuItem2
        '
        Me.MultiVoucherRegisterToolStripMenuItem2.Image = My.Resources.Resources.crystalreport
        Me.MultiVoucherRegisterToolStripMenuItem2.Name = "MultiVoucherRegisterToolStripMenuItem2"
        Me.MultiVoucherRegisterToolStripMenuItem2.Size = New System.Drawing.Size(300, 24)
        Me.MultiVoucherRegisterToolStripMenuItem2.Text = "Multi Voucher Register"
        '
        'MultiTypeVoucherRegisterToolStripMenuItem
        '
        Me.MultiTypeVoucherRegisterToolStripMenuItem.Name = "MultiTypeVoucherRegisterToolStripMenuItem"
        Me.MultiTypeVoucherRegisterToolStripMenuItem.Size = New System.Drawing.Size(300, 24)
        Me.MultiTypeVoucherRegisterToolStripMenuItem.Text = "Multi Voucher Register"
        '
        'VatINOUTRegisterToolStripMenuItem
        '
        Me.VatINOUTRegisterToolStripMenuItem.Name = "VatINOUTRegisterToolStripMenuItem"
        Me.VatINOUTRegisterToolStripMenuItem.Size = New System.Drawing.Size(300, 24)
        Me.VatINOUTRegisterToolStripMenuItem.Text = "Vat IN OUT Register"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(300, 24)
        Me.ToolStripMenuItem6.Text = "Supplier Wise Claim Register"
        '
        'Commodity
        '
        Me.Commodity.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CommodityBillWiseToolStripMenuItem, Me.CommodityWiseSaleToolStripMenuItem, Me.CommodityWisePurchageToolStripMenuItem, Me.CommodityWiseSaleRegisterToolStripMenuItem, Me.CommodityRegisterSupplierToolStripMenuItem})
        Me.Commodity.Name = "Commodity"
        Me.Commodity.Size = New System.Drawing.Size(300, 24)
        Me.Commodity.Text = "All Commodity"
        '
        'CommodityBillWiseToolStripMenuItem
        '
        Me.CommodityBillWiseToolStripMenuItem.Name = "CommodityBillWiseToolStripMenuItem"
        Me.CommodityBillWiseToolStripMenuItem.Size = New System.Drawing.Size(283, 24)
        Me.CommodityBillWiseToolStripMenuItem.Text = "Commodity/Bill Wise"
        '
        'CommodityWiseSaleToolStripMenuItem
        '
        Me.CommodityWiseSaleToolStripMenuItem.Name = "CommodityWiseSaleToolStripMenuItem"
        Me.CommodityWiseSaleToolStripMenuItem.Size = New System.Drawing.Size(283, 24)
        Me.CommodityWiseSaleToolStripMenuItem.Text = "Commodity Wise Sale"
        '
        'CommodityWisePurchageToolStripMenuItem
        '
        Me.CommodityWisePurchageToolStripMenuItem.Name = "CommodityWisePurchageToolStripMenuItem"
        Me.CommodityWisePurchageToolStripMenuItem.Size = New System.Drawing.Size(283, 24)
        Me.CommodityWisePurchageToolStripMenuItem.Text = "Commodity Wise Purchage"
        '
        'CommodityWiseSaleRegisterToolStripMenuItem
        '
        Me.CommodityWiseSaleRegisterToolStripMenuItem.Name = "CommodityWiseSaleRegisterToolStripMenuItem"
        Me.CommodityWiseSaleRegisterToolStripMenuItem.Size = New System.Drawing.Size(283, 24)
        Me.CommodityWiseSaleRegisterToolStripMenuItem.Text = "Commodity Wise Sale Register"
        '
        'CommodityRegisterSupplierToolStripMenuItem
        '
        Me.CommodityRegisterSupplierToolStripMenuItem.Name = "CommodityRegisterSupplierToolStripMenuItem"
        Me.CommodityRegisterSupplierToolStripMenuItem.Size = New System.Drawing.Size(283, 24)
        Me.CommodityRegisterSupplierToolStripMenuItem.Text = "Commodity Register [Supplier]"
        '
        'QTRReportToolStripMenuItem
        '
        Me.QTRReportToolStripMenuItem.Name = "QTRReportToolStripMenuItem"
        Me.QTRReportToolStripMenuItem.Size = New System.Drawing.Size(300, 24)
        Me.QTRReportToolStripMenuItem.Text = "QTR Report"
        '
        'mnuaccountbooksdispatch
        '
        Me.mnuaccountbooksdispatch.Name = "mnuaccountbooksdispatch"
        Me.mnuaccountbooksdispatch.Size = New System.Drawing.Size(300, 24)

    End Sub

End Class
