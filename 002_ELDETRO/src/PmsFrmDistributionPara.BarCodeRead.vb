Imports System.Data.OleDb
Partial Public Class PmsFrmDistributionPara
    ''' <summary>
    ''' Loads the barcode label layout named in TxtBarCodeRecordName from distributionparameter and
    ''' distributionpara into the fields that the barcode Accept writes. A saved layout switches
    ''' the button to Modify; an unknown name leaves the fields as rKBarCodeReadClear left them.
    ''' </summary>
    Function rKBarCodeRead()
        Dim key As String = TxtBarCodeRecordName.Text.Trim
        If key = "" Then Return Nothing
        Dim texts As New Dictionary(Of Control, String) From {
            {TxtLine1, "line1"}, {TxtLine2, "line2"}, {TxtPage2Pos, "page2pos"}, {TxtPage2PosLine, "page2posline"}, {txtSnoCol, "snocol"},
            {Txtproductcol, "productcol"}, {TxtProductPrintSize, "productprintsize"}, {TxtBatchCol, "batchcol"}, {txtBatchPrintSize, "batchprintsize"},
            {TxtMfgCol, "mfgcol"}, {TxtMfgPrintSize, "mfgprintsize"}, {TxtQtyCol, "qtycol"}, {TxtMrpCol, "mrpcol"}, {TxtMrpPrint, "mrpprint"},
            {TxtSaleRateCol, "saleratecol"}, {TxtSaleRatePrint, "salerateprint"}, {TxtTradeRateCol, "traderatecol"}, {TxtTradeRatePrint, "traderateprint"},
            {TxtProductCodeCol, "productcodecol"}, {TxtProductCodePrintSize, "productcodeprintsize"}, {TxtExpDateFormat, "expdateformat"},
            {TxtMfgDateCol, "mfgdatecol"}, {TxtMfgDatePrint, "mfgdateprint"}, {TxtExpDateCol, "expdatecol"}, {TxtExpDatePrint, "expdateprint"},
            {TxtPrintMidStyle, "printmidstyle"}, {TxtTaxPrintsize, "TaxPrintsize"}}
        Dim checks As New Dictionary(Of CheckBox, String) From {
            {ChkPage2, "page2"}, {ChkSno, "sno"}, {Chkproduct, "product"}, {ChkBatch, "batch"}, {ChkMfg, "mfg"}, {ChkQty, "qty"}, {ChkMrp, "mrp"},
            {ChkSaleRate, "salerate"}, {ChkTradeRate, "traderate"}, {ChkProductCode, "productcode"}, {ChkMfgDate, "mfgdate"}, {ChkExpDate, "expdate"},
            {ChkPrinttaxtype, "Printtaxtype"}}
        Dim texts2 As New Dictionary(Of Control, String) From {
            {TxtProductPrintNameCol, "ProductPrintNameCol"}, {TxtProductPrintNamePrintSize, "ProductPrintNamePrintSize"}, {TxtProdGroupCol, "ProdgroupCol"},
            {TxtProdGroupPrintsize, "ProdgroupPrintsize"}, {TxtRackCol, "RackCol"}, {TxtRackPrintName, "RackPrintName"}, {TxtProductCodeStyle, "productcodestyle"},
            {TxtMrpStyle, "MrpStyle"}, {TxtMfgStyle, "MFGPRINTSTYLE"}, {txtGetupCol, "GetupCol"}, {TxtGetUpSize, "GetupSize"}, {TxtTaxCol, "TaxCol"}}
        Dim checks2 As New Dictionary(Of CheckBox, String) From {
            {ChkProductPrintName, "ProductPrintName"}, {ChkProdGroup, "Prodgroup"}, {ChkRack, "Rack"}, {ChkGetUp, "Getup"}}
        Dim found As Boolean
        Using con As New OleDbConnection(ADOStrcnn)
            con.Open()
            For Each part In {Tuple.Create("distributionparameter", texts, checks), Tuple.Create("distributionpara", texts2, checks2)}
                Using cmd As New OleDbCommand("select * from " & part.Item1 & " where recordname=?", con)
                    cmd.Parameters.AddWithValue("?", key)
                    Using rd As OleDbDataReader = cmd.ExecuteReader()
                        If rd.Read() Then
                            found = True
                            For Each kv In part.Item2
                                kv.Key.Text = Convert.ToString(rd(kv.Value))
                            Next
                            For Each kv In part.Item3
                                kv.Key.Checked = Not IsDBNull(rd(kv.Value)) AndAlso CBool(rd(kv.Value))
                            Next
                        End If
                    End Using
                End Using
            Next
        End Using
        If found Then BtnBarCodeAccept.Text = "&Modify"
        Return Nothing
    End Function
End Class
