' Shows a batch picker for one product and copies the chosen batch's values back into the calling
' entry form. The method first narrows the settings rows and parses a "|PMS|"-separated grid
' layout. It then loads the product's stock batches, either from the database or from the cached
' KbModCommonForAll.dtProdBatch. Each batch is enriched with its newest purchase, transfer-in or
' challan record, or its opening-stock record, to derive scheme, rate, discount, tax and godown
' figures, and the results are written into the shared dtBatch table. A trimmed copy of that table
' is bound to the form's grid and the form is shown modally. Afterwards the full copy supplies the
' picked batch's MRP, rate, scheme, tax plan, expiry and godown to the caller's boxes. Values go
' into dtBatch by position 0-24 but are read back by the names asfld1, asfld3, asfld4 and so on,
' so those positions and names must stay aligned.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Office.Interop
Imports System.Reflection
Imports System.Data.Common
Imports IWshRuntimeLibrary
Imports ADODB
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.Web.Script.Serialization
Imports System.Runtime.InteropServices

Partial Module Sk_Mod_Req_Globalfunction

    ''' <summary>
    ''' rfDtParam2 and frm are ByRef, so the caller gets back the narrowed settings table and the
    ''' batch form, and can pass both in again to skip rebuilding them. IsShowNonNegativeStock = 1
    ''' lowers the stock threshold to zero.
    ''' </summary>
    Public Sub asBatchBrowsing_NET(ByVal FormName As Form, ByVal InvoiceType As String, ByVal ProductCode As Integer, ByRef CallingObject As TextBox, ByVal billingOn As String, ByRef BatchObject As TextBox, ByVal ObjectToBeFocused As TextBox, Optional ByVal MRPRateObject As TextBox = Nothing, Optional ByVal SaleRateObject As TextBox = Nothing, Optional ByVal schemeObject As TextBox = Nothing, Optional ByVal ExciseObject As TextBox = Nothing, Optional ByVal ObjectToBeFocusedAfterRejectWindow As Object = Nothing, Optional ByVal TAXPLANOBJECTFORBATCHWISETAXPLAN As Object = Nothing, Optional txtQty As Object = Nothing, Optional ByVal asPartyCode As Integer = 0, Optional GodownObj As Object = Nothing, Optional ByRef rfDtParam2 As DataTable = Nothing, Optional ByRef frm As Object = Nothing, Optional ByVal txtExpPrint As Object = Nothing, Optional IsShowNonNegativeStock As Int32 = 0)
        ' Any runtime error moves execution to the next statement and is not reported. For
        ' example, a column missing from a row leaves the target variable holding whatever it held
        ' before, such as the previous batch's rate.
        On Error Resume Next
        Dim frBln As Boolean = False
        Dim g As Double
        Dim num As Integer
        Dim NumOne As Double, NumTwo As Double
        Dim valx As Object
        Dim sBatch As String = String.Empty
        Dim asQty As Single, asFQty As Single
        Dim PRate As Double
        Dim SRate As Double
        Dim TRate As Double
        Dim IRate As Double
        Dim MRP As Double
        Dim QtyList As Double
        Dim SpPrcTax As String = String.Empty
        Dim SpPrc As Object
        Dim Wd() As String
        Dim _Head() As String
        Dim _arrWdthPms() As String
        Dim Alignment() As String
        Dim nCases As Integer, nLoose As Integer
        Dim PartyName As String
        Dim PName As String = String.Empty
        Dim PCode As Integer
        Dim Qty As Object
        Dim i0 As Integer
        Dim i1 As Int16
        Dim GroupName As String = String.Empty
        Dim nDec As Integer = 0
        Dim ValSep() As String
        Dim STR As String = String.Empty
        Dim SepSize() As String
        Dim i3 As Integer
        Dim cSm As New DataTable
        Dim dtdisplay As New System.Data.DataTable
        Dim sStr1 As String = String.Empty
        Dim adpStr1 As New OleDb.OleDbDataAdapter
        Dim AdnecessaryCols As String = String.Empty
        Dim LstRow() As DataRow
        Dim PerPQty As Integer
        Dim ProdRateYesNoForOneParty As Boolean = False
        ' The lower-cased form title is tested for "sale edit" or "sale entry" further down to add
        ' the scheme-discount column (asFld24) and its query field on sale forms only.
        Dim FrmName As String = FormName.Text.ToLower
        ' With no cached settings, only the named setting rows are copied out of dtParameter2 into
        ' a fresh table with the same schema, which is returned through the ByRef parameter for
        ' later calls.
        If rfDtParam2 Is Nothing OrElse rfDtParam2.Rows.Count = 0 Then
            AdnecessaryCols = "'SCHEME','BatchListSettingSale','BatchListSettingTout','BatchListSettingPack','BatchListSettingQuot','salemrpstop','stoponrate','toutmrpstop','tstoponrate','packmrpstop','stoponrate','distlockpur','BATCHGRIDSTYLE','ShowRealTimeStock'"
            sStr1 = "select * from parameter2 where fieldname1 in (" & AdnecessaryCols & ")"

            Dim dsff() As DataRow = dtParameter2.Select("fieldname1 in (" & AdnecessaryCols & ")")
            rfDtParam2 = dtParameter2.Clone
            If dsff.Length > 0 Then
                For j As Int32 = 0 To dsff.Length - 1
                    rfDtParam2.ImportRow(dsff(j))
                Next
            End If
            ' cSm is a private copy, so the RowFilter changes made on its DefaultView below never
            ' disturb the caller's table.
            cSm = rfDtParam2.Copy
        Else
            cSm = rfDtParam2.Copy
        End If
        Dim dv As DataView
        dv = New DataView()
        ' The product table is asked to load when it is absent or empty, before any lookup by
        ' pno1.
        If Product Is Nothing Then
            KbCreateDataTableForAllQueries(Nothing, "PRODUCT", "", 1)
        Else
            If Product.Rows.Count = 0 Then KbCreateDataTableForAllQueries(Nothing, "PRODUCT", "", 1)
        End If
        Product.TableName = "Product"
        Dim dtp As New DataTable
        dtp = Product.Clone
        ' dtp holds the rows for this product code, and dv wraps it; dv(0) is the product record
        ' read for group, company, name, rates and tax.
        LstRow = Product.Select("pno1=" & ProductCode)
        For Each row As DataRow In LstRow
            dtp.ImportRow(row)
        Next

        If dtp IsNot Nothing AndAlso dtp.Rows.Count > 0 Then
            ' Packing text is split on "X" and the part after the first X becomes the units per
            ' pack. For example, "1X10" gives 10. Without an X, the index fails and the error is
            ' skipped, so PerPQty stays 0 and is then forced to 1.
            PerPQty = Val((Split(dtp.Rows(0)("packing").ToString.ToUpper, "X").GetValue(1)))
        Else
            PerPQty = 0
        End If
        If PerPQty = 0 Then PerPQty = 1
        Dim MinQty As Double
        ' MinQty is the lowest stock allowed by the ">=" quantity filters. For packing "1X10" it
        ' is 1 / 10 = 0.1; with no usable packing it is 1.
        MinQty = 1 / PerPQty
        ' Setting this flag to 1 lets batches with zero stock through the ">=" filters, because
        ' the threshold becomes 0.
        If IsShowNonNegativeStock = 1 Then
            MinQty = 0
        End If
        dv.Table = dtp
        Dim dtv As DataView = cSm.DefaultView
        dtv.RowFilter = "fieldname1='SCHEME'"
        Dim streditableScheme As String = ""
        ' The SCHEME setting maps -1 to "AU" and 0 to "A", and a missing row also gives "AU". Any
        ' value other than "AU" later hides the scheme column unless the operator is ADMINISTRATOR
        ' or PROGRAMMER.
        If dtv.Count > 0 Then
            If dtv(0)("fieldvalue1") = -1 Then
                streditableScheme = "AU"
            ElseIf dtv(0)("fieldvalue1") = 0 Then
                streditableScheme = "A"
            End If
        Else
            streditableScheme = "AU"
        End If
        dtv.RowFilter = ""

        Dim QntyFieldName As String = "Quantity"
        ' When ShowRealTimeStock is 1, quantities are read from fQuantity instead of Quantity.
        ' This field name then drives the merge call, the stock filters, the qty columns and the
        ' totals.
        dtv.RowFilter = "fieldname1='ShowRealTimeStock'"
        If dtv.Count > 0 Then
            If dtv(0)("fieldvalue1") = 1 Then
                QntyFieldName = "fQuantity"
            End If
        End If
        dtv.RowFilter = ""

        ' LockPur stays -1 when the setting is absent. Only the values 0, 2, 3 and 4 enable the
        ' "(d1+d2+...)" discount breakdown in the purchase-discount column.
        Dim LockPur As Integer = -1
        dtv.RowFilter = "fieldname1='distLockPur'"
        If dtv.Count > 0 Then
            LockPur = dtv(0)("fieldvalue1")
        End If
        dtv.RowFilter = ""
        ' The invoice type picks three things: the layout setting row, the MRP-stop setting name
        ' and the stop-on-rate setting name. The last two are read after the dialog to decide
        ' where focus goes.
        InvoiceType = InvoiceType.Trim.ToUpper
        Dim StrfieldName As String = ""
        Dim Strfieldvalue7 As String = ""
        If InvoiceType = "SALE" Then
            dtv.RowFilter = "fieldname1='BatchListSettingSale'"
            Strfieldvalue7 = "salemrpstop"
            StrfieldName = "stoponrate"
        ElseIf InvoiceType = "TRANSFEROUT" Then
            dtv.RowFilter = "fieldname1='BatchListSettingTout'"
            Strfieldvalue7 = "toutmrpstop"
            StrfieldName = "tstoponrate"
        ElseIf InvoiceType = "PACKING" Then
            dtv.RowFilter = "fieldname1='BatchListSettingPack'"
            Strfieldvalue7 = "packmrpstop"
            StrfieldName = "stoponrate"
        ElseIf InvoiceType = "QUOTATION" Then
            dtv.RowFilter = "fieldname1='BatchListSettingQuot'"
            Strfieldvalue7 = "salemrpstop"
            StrfieldName = "stoponrate"
        End If

        Dim ColsWidth As String = String.Empty
        Dim hasOldMrp = False
        Dim HasEditableScheme As Boolean = False
        ' A saved layout comes from fieldvalue3 of the matching setting row. If that layout
        ' mentions asFld18, column 18 shows stock as cases-loose.
        If dtv.Count > 0 Then
            ColsWidth = dtv(0)("fieldvalue3").ToString
            If InStr(ColsWidth, "asFld18") > 0 Then
                hasOldMrp = True
            End If
        Else
            ' Without a saved layout, one of two built-in layouts is used, and only sale forms get
            ' asFld24 (headed S.DIS) inserted after asFld12. HasEditableScheme is set only on this
            ' path, so it and hasOldMrp are never both true.
            If FrmName.Contains("sale edit") Or FrmName.Contains("sale entry") Then
                ColsWidth = "asFld0,asFld1,asFld2,asFld3,asFld4,asFld5,asFld6,asFld7,asFld8,asFld9,asFld10,asFld11,asFld12,asFld24,asFld13,asFld14,asFld15,asFld16,asFld17,asFld18,asFld19|PMS|P.TAX,BATCH,QTY,EXP DATE,MRP,SCHEME,SALE,TRADE,INST,PUR RATE,NET RATE,PUR DIS,PUR NET DIS,S.DIS,S MARGIN,SUPPLIER,INV NO - REC NO,DATE - REC DATE,GODOWN,DISC,Old Mrp|PMS|8,12,10,10,10,10,10,10,10,10,10,10,10,10,10,20,18,18,13,10,10|PMS|1,1,7,7,7,1,7,7,7,7,7,7,7,7,7,1,1,1,1,7,7|PMS|0|PMS|1|PMS|MS Sans Serif;10;0;0;0;1"
            Else
                ColsWidth = "asFld0,asFld1,asFld2,asFld3,asFld4,asFld5,asFld6,asFld7,asFld8,asFld9,asFld10,asFld11,asFld12,asFld13,asFld14,asFld15,asFld16,asFld17,asFld18,asFld19|PMS|P.TAX,BATCH,QTY,EXP DATE,MRP,SCHEME,SALE,TRADE,INST,PUR RATE,NET RATE,PUR DIS,PUR NET DIS,S MARGIN,SUPPLIER,INV NO - REC NO,DATE - REC DATE,GODOWN,DISC,Old Mrp|PMS|8,12,10,10,10,10,10,10,10,10,10,10,10,10,20,18,18,13,10,10|PMS|1,1,7,7,7,1,7,7,7,7,7,7,7,7,1,1,1,1,7,7|PMS|0|PMS|1|PMS|MS Sans Serif;10;0;0;0;1"
            End If
            HasEditableScheme = True
        End If

        ' Style 1 draws all cell borders, 2 vertical only, 3 horizontal only, and 4 none with a
        ' white grid colour. The matching menu item on the form is ticked so its check mark
        ' reflects the style.
        Dim BatchgridStyle As Int32 = 1
        dtv.RowFilter = ""
        dtv.RowFilter = "fieldname1='BATCHGRIDSTYLE'"
        If dtv.Count > 0 Then
            BatchgridStyle = dtv(0)("fieldvalue1")
        End If

        Dim fntGrid As String = String.Empty
        fntGrid = "MS Sans Serif;10;0;0;0;1"
        Dim fntName As String = String.Empty
        Dim fntSize As Single
        Dim fntBold As String = String.Empty
        Dim fntItalic As String = String.Empty
        Dim fntForColor As String = String.Empty
        Dim bIsRowColoured As String = String.Empty
        ' Layout sections by index are: 0 column names, 1 headers, 2 widths in tens of pixels, 3
        ' alignment codes, 5 the column index of the first selected cell, and 6 an optional font
        ' spec. In the built-in layouts, nDec = 1 selects the batch column.
        If ColsWidth <> "" Then
            Dim strWdth() As String = Split(ColsWidth, "|PMS|")
            ' Column names are lower-cased because the grid's columns are named "asfld0", "asfld1"
            ' and so on. Each Wd entry lines up by position with _Head, _arrWdthPms and Alignment.
            Wd = Split(LCase(strWdth(0)), ",")
            STR = Replace(strWdth(0), "asFld", "")
            ValSep = Split(STR, ",")
            _Head = Split(strWdth(1), ",")
            _arrWdthPms = Split(strWdth(2), ",")
            Alignment = Split(strWdth(3), ",")
            nDec = Val(strWdth(5))
            If strWdth.Length > 6 Then
                fntGrid = strWdth(6)
            End If
        End If

        ' The font spec has the form name;size;bold;italic;forecolor;mode. In the default "MS Sans
        ' Serif;10;0;0;0;1", size is 10, bold and italic are off, and mode 1 means the font is
        ' applied to rows only.
        SepSize = Split(fntGrid, ";")
        fntName = SepSize(0)
        fntSize = Val(SepSize(1))
        fntBold = SepSize(2)
        fntItalic = SepSize(3)
        fntForColor = SepSize(4)
        bIsRowColoured = Val(SepSize(5)).ToString
        GroupName = String.Empty
        PartyName = String.Empty
        Dim billingOnFromGroupItem As String = String.Empty
        Dim DistStockFld As String = String.Empty
        Dim SetNetDisc As String = "", SetDisc As String = ""
        PartyName = ""

        Dim nSty As Integer
        Dim LQGD As Double
        Dim prdCode As Integer
        Dim batchnoGlb As String = String.Empty
        Dim updStr As String = ""
        Dim sStrGlb As New System.Text.StringBuilder
        Dim bmGlb As String = "", ssTChrGlb As String = ""
        Dim ssGlb As Double
        Dim strBatch As String = String.Empty
        Dim sGodown As String = String.Empty
        Dim qHand As Double
        Dim PurHistoryStr As String = String.Empty
        Dim PurHistoryArr() As String
        Dim GdQty As Double
        Dim GdName As String

        Dim objFile As New IWshRuntimeLibrary.FileSystemObject
        Dim tblGodown As New DataTable
        ' A zero product code returns focus to the calling box before dtBatch is touched.
        If ProductCode = 0 Then
            CallingObject.Focus()
            Exit Sub
        End If

        Dim grpCol As New DataColumn
        ' dtBatch is shared across calls, so its rows are cleared here but its columns persist.
        ' Godown columns therefore start at the column count, capped at the dictionary size. For
        ' example, with 25 dictionary fields and 27 columns left from an earlier call, refilling
        ' starts at index 25.
        dtBatch.Rows.Clear()
        Dim glbGodownCntr As Int32 = dtBatch.Columns.Count
        If dtBatch.Columns.Count > aDictBatch.Count Then glbGodownCntr = aDictBatch.Count

        Dim Godowns As Int16
        ' Each godown gets a string column named after it, added only if not already present, so
        ' repeated calls do not duplicate columns.
        If GetParameterDataTable("godown") = True Then
            sStr1 = "select * from godown"
            adpStr1 = New OleDb.OleDbDataAdapter(sStr1, pms.ADOStrcnn)
            adpStr1.Fill(tblGodown)
            Godowns = tblGodown.Rows.Count
            For i3 = 0 To tblGodown.Rows.Count - 1
                Dim godownname As String = String.Empty
                godownname = tblGodown.Rows(i3)("godownname")
                If dtBatch.Columns.Contains(godownname) = False Then
                    dtBatch.Columns.Add(New DataColumn(godownname, GetType(String)))
                End If
            Next
        End If

        ' A fresh batch form is created only when the caller passes none. Later members are
        ' reached through late binding on Object, so any form exposing the same member names
        ' works.
        If frm Is Nothing Then frm = New asFrmBatchList_net
        If BatchgridStyle = 1 Then
            If frm.Name = "asFrmBatchList_net" Then
                CType(frm, asFrmBatchList_net).VerticalHorizontalBarToolStripMenuItem.Checked = True
                CType(frm, asFrmBatchList_net).DG.CellBorderStyle = DataGridViewCellBorderStyle.Single
            Else
                CType(frm, Object).VerticalHorizontalBarToolStripMenuItem.Checked = True
                CType(frm, Object).DG.CellBorderStyle = DataGridViewCellBorderStyle.Single
            End If
        ElseIf BatchgridStyle = 2 Then
            CType(frm, Object).OnlyVerticalBarToolStripMenuItem.Checked = True
            CType(frm, Object).DG.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
        ElseIf BatchgridStyle = 3 Then
            CType(frm, Object).OnlyHorizontalBarToolStripMenuItem.Checked = True
            CType(frm, Object).DG.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
        ElseIf BatchgridStyle = 4 Then
            CType(frm, Object).DG.GridColor = Color.White
            CType(frm, Object).NoCellBorderToolStripMenuItem.Checked = True
            CType(frm, Object).DG.CellBorderStyle = DataGridViewCellBorderStyle.None
        End If
        Dim crvDms As Int16 = 0
        ' The group table is filled from the database only on first use and then reused.
        If dtGroup.Rows.Count = 0 Then
            sStr1 = "select *  from [group] "
            adpStr1 = New OleDb.OleDbDataAdapter(sStr1, pms.ADOStrcnn)
            adpStr1.Fill(dtGroup)
            dtGroup.TableName = "dtProductGroup"
        End If
        Dim intPartyNo As Integer = 0
        ' The group name, case count, weight, company code and product name all come from the
        ' single product row found above.
        GroupName = dv(0)("groupname")
        Dim noOfcases As Int16 = LstRow(0)("noofcase")
        Dim weight As Double = Val(LstRow(0)("weight").ToString)
        intPartyNo = dv(0)("company")
        PName = dv(0)("pname")
        billingOnFromGroupItem = dv(0)("GROUPNAME")
        dtv = Nothing
        dtv = New DataView()
        ' DefaultView is one shared view per table, so each RowFilter set on it here is cleared
        ' again after use, letting other code see the unfiltered table.
        dtv = dtGroup.DefaultView
        ' The product group's billingon setting overrides the caller's billingOn; a group without
        ' a match gives an empty string.
        dtv.RowFilter = "groupname='" & billingOnFromGroupItem & "'"
        If dtv.Count > 0 Then
            billingOnFromGroupItem = dtv(0)("billingon").ToString
        Else
            billingOnFromGroupItem = ""
        End If
        dtv.RowFilter = ""
        ' The product's company is looked up in PartyTableAll. Its name fills the company label,
        ' and its prodRateYesNo flag decides whether a party-specific rate is fetched.
        dtv = PartyTableAll.DefaultView
        dtv.RowFilter = "pcode=" & intPartyNo.ToString
        If dtv.Count > 0 Then
            PartyName = dtv(0)("pname")
            ProdRateYesNoForOneParty = dtv(0)("prodRateYesNo")
        End If
        dtv.RowFilter = ""
        dtv = Nothing

        ' After this fallback the basis is empty only when both the group and the caller give
        ' none, which is the only case that reaches the party-based branch in the loop.
        If billingOnFromGroupItem = "" Then
            billingOnFromGroupItem = billingOn
        End If

        ' Transfer-outs read tdiststock and other types read diststock. The setting's value picks
        ' the query, the sort used on cached data and the later quantity filter.
        DistStockFld = "diststock"
        If InvoiceType.ToUpper = "TRANSFEROUT" Then
            DistStockFld = "tdiststock"
        End If
        Dim BatchWhereClause As String = String.Empty
        Dim BatchShortByClause As String = String.Empty

        Dim dtProdBatch As New DataTable
        Dim WherClause As String = String.Empty
        ' Mode 1 has no filter. Mode 2 keeps quantity > 0 for sale, transfer-out and packing, and
        ' quantity >= MinQty for other types. Modes 3/4 sort by entry date ascending, 5/6 by entry
        ' date descending, 7/8 by expiry ascending, and 11/12 join the product master rates. The
        ' even mode of each pair adds the >= MinQty filter.
        If GetParameterDataTable(DistStockFld) = 1 Then
            sStr1 = "select stock.*,product.purchaseTax as PTAx from stock inner join product on stock.pno1 = product.pno1 where stock.pno1=" & ProductCode.ToString.Trim
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
        ElseIf GetParameterDataTable(DistStockFld) = 2 Then
            If InvoiceType.ToUpper = "SALE" Or InvoiceType.ToUpper = "TRANSFEROUT" Or InvoiceType.ToUpper = "PACKING" Then
                sStr1 = "select stock.*,product.purchasetax  as PTAx  from stock inner join product on stock.pno1 = product.pno1 where stock.pno1=" & ProductCode.ToString.Trim
                BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
                WherClause = "[" & QntyFieldName & "] > 0"
            Else
                sStr1 = "select stock.*,product.purchasetax  as PTAx  from stock inner join product on stock.pno1 = product.pno1 where stock.pno1=" & ProductCode.ToString.Trim
                BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
                WherClause = "[" & QntyFieldName & "] >= " & MinQty
            End If

        ElseIf GetParameterDataTable(DistStockFld) = 3 Then
            sStr1 = "select stock.* from stock where pno1=" & ProductCode.ToString.Trim & " order by entdate asc"
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
            BatchShortByClause = " entdate asc "
        ElseIf GetParameterDataTable(DistStockFld) = 4 Then
            sStr1 = "select stock.* from stock where (pno1=" & ProductCode.ToString.Trim & ") order by entdate asc"
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
            BatchShortByClause = " entdate asc "
            WherClause = "[" & QntyFieldName & "] >= " & MinQty
        ElseIf GetParameterDataTable(DistStockFld) = 5 Then
            sStr1 = "Select stock.* from stock where (pno1=" & ProductCode.ToString.Trim & ")order by entdate desc"
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
            BatchShortByClause = " entdate desc "
        ElseIf GetParameterDataTable(DistStockFld) = 6 Then
            sStr1 = "Select stock.* from stock where (pno1=" & ProductCode.ToString.Trim & ") order by entdate desc"
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
            BatchShortByClause = " entdate desc "
            WherClause = "[" & QntyFieldName & "] >= " & MinQty
        ElseIf GetParameterDataTable(DistStockFld) = 7 Then
            sStr1 = "Select stock.* from stock where (pno1=" & ProductCode.ToString.Trim & ") order by expdate asc"
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
            BatchShortByClause = " expdate asc "
        ElseIf GetParameterDataTable(DistStockFld) = 8 Then
            sStr1 = "Select stock.* from stock where (pno1=" & ProductCode.ToString.Trim & ") order by expdate asc"
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
            BatchShortByClause = " expdate asc "
            WherClause = "[" & QntyFieldName & "] >= " & MinQty
        ElseIf GetParameterDataTable(DistStockFld) = 11 Then

            sStr1 = "Select stock.*,product.mbatch As MBatch,product.salerate As Srate, Product.traderate As Trate,product.Mrp As MRate,product.Instrate As IRate, Product.PurchaseRate As prate from stock " & " left join product On stock.pno1 = product.pno1 where (stock.pno1=" & ProductCode.ToString.Trim & ") order by (stock.batchno=product.mbatch)  "
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
            BatchShortByClause = " batchno asc "
        ElseIf GetParameterDataTable(DistStockFld) = 12 Then

            sStr1 = "Select stock.*,product.mbatch As MBatch,product.salerate As Srate, Product.traderate As Trate,product.Mrp As MRate,product.Instrate As IRate, Product.PurchaseRate As prate from stock " & " left join product On stock.pno1 = product.pno1 where (stock.pno1=" & ProductCode.ToString.Trim & ") order by (stock.batchno=product.mbatch)  "
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
            BatchShortByClause = " batchno asc "
            WherClause = "[" & QntyFieldName & "] >= " & MinQty
        Else
            ' All other modes, including 13, use plain unsorted stock rows. Mode 13 later drops
            ' expired batches for sales and transfer-outs.
            sStr1 = "Select stock.* from stock where (pno1=" & ProductCode.ToString.Trim & ")"
            BatchWhereClause = " pno1=" & ProductCode.ToString.Trim
        End If
        ' The database is queried when the cached stock table is empty or holds a different
        ' product, judged by the cache's first row. Otherwise the cache is filtered and sorted
        ' with the same where and sort fragments. frBln ends True on all three paths.
        If KbModCommonForAll.dtProdBatch.Rows.Count = 0 Then
            adpStr1 = New OleDb.OleDbDataAdapter(sStr1, pms.ADOStrcnn)
            adpStr1.Fill(dtProdBatch)
            adpStr1.Dispose()
            frBln = True
        Else
            If KbModCommonForAll.dtProdBatch.Rows(0)("pno1") <> ProductCode Then
                adpStr1 = New OleDb.OleDbDataAdapter(sStr1, pms.ADOStrcnn)
                adpStr1.Fill(dtProdBatch)
                adpStr1.Dispose()
                frBln = True
            Else
                Dim dtbv As New DataView
                dtbv = KbModCommonForAll.dtProdBatch.DefaultView
                dtbv.RowFilter = BatchWhereClause
                dtbv.Sort = BatchShortByClause
                dtProdBatch = dtbv.ToTable
                frBln = True
            End If
        End If


        Dim dtPartyRate As New DataTable
        Dim numRow As Int16 = 0
        Dim partyRate As Double = 0.0

        ' A party-specific rate is fetched only for a positive party code whose product company
        ' allows party rates. Any rate found later replaces the sale rate in the caller's box.
        If asPartyCode > 0 And ProdRateYesNoForOneParty = True Then
            sStr1 = "select rate from PartyDetailRate where pcode=" & asPartyCode.ToString & " and product=" & ProductCode.ToString
            adpStr1 = New OleDb.OleDbDataAdapter(sStr1, pms.ADOStrcnn)
            adpStr1.Fill(dtPartyRate)
            numRow = 0
            numRow = dtPartyRate.Rows.Count
            If numRow > 0 Then
                partyRate = dtPartyRate.Rows(0)("rate")
            End If
        End If
        dtPartyRate.Dispose()
        dtPartyRate.Clear()

        i0 = 1
        Qty = 0
        QtyList = 0
        Dim CompanyTaxST As String = String.Empty
        ' The product's ptax value is the fallback tax when a stock row has no purchase tax of its
        ' own.
        CompanyTaxST = dv(0)("ptax")
        Dim taxfld As String = QntyFieldName

        ' The merge helper receives the quantity field name. The quantity filter runs after it, so
        ' the threshold sees the quantities it returns.
        dtProdBatch = pmsCommon.pmsMergeDuplicateBatchRows(dtProdBatch, taxfld)

        ' The filter is applied only if the quantity column exists in the loaded table. For
        ' example, mode 4 with MinQty 0.1 keeps batches holding 0.1 or more.
        If WherClause <> "" Then
            If dtProdBatch.Columns.Contains(taxfld) = True Then
                Dim dvChk As New DataView(dtProdBatch)
                dvChk.RowFilter = WherClause
                dtProdBatch = dvChk.ToTable
            End If
        End If

        Dim cnrw As Int16 = dtProdBatch.Rows.Count

        Dim slctStr As String = String.Empty
        Dim slctStr1 As String = String.Empty
        ' Two lists are built from the remaining batches, with apostrophes doubled. For batches A1
        ' and B'2 they are "'A1','B''2'" for IN clauses, and " Trim(pd.batchno)='A1' OR
        ' Trim(pd.batchno)='B''2'" for the purchase union.
        For Each row As DataRow In dtProdBatch.Rows
            Dim cBatchNo As String = row("batchno").ToString.Replace("'", "''")
            If slctStr = "" Then
                slctStr = "'" & cBatchNo & "'"
                slctStr1 = " Trim(pd.batchno)='" & cBatchNo & "'"
            Else
                slctStr = slctStr & ",'" & cBatchNo & "'"
                slctStr1 = slctStr1 & " OR Trim(pd.batchno)='" & cBatchNo & "'"
            End If
        Next
        ' With no batch left, sale forms have their batch-related boxes cleared, the user is told,
        ' and focus moves to the reject target before exit.
        If slctStr = "" Then
            If InvoiceType.ToUpper = "SALE" Then
                CallingObject.Text = ""
                CallingObject.AccessibleDescription = "0"
                BatchObject.Text = ""
                ObjectToBeFocused.Text = ""
                If MRPRateObject IsNot Nothing Then MRPRateObject.Text = ""
                If SaleRateObject IsNot Nothing Then SaleRateObject.Text = ""
                If schemeObject IsNot Nothing Then schemeObject.Text = ""
                If TAXPLANOBJECTFORBATCHWISETAXPLAN IsNot Nothing Then TAXPLANOBJECTFORBATCHWISETAXPLAN.Text = ""
                If txtQty IsNot Nothing Then txtQty.Text = ""
            End If

            MsgBox("Stock Qty Not Available For This Product!")
            ObjectToBeFocusedAfterRejectWindow.Focus()
            Exit Sub
        End If

        ' Purchase, transfer-in and challan detail rows for these batches are merged with UNION,
        ' each tagged 'PUR', 'TIN' or 'CHN'. actRate falls back to purchaserate when actualrate is
        ' 0, and nSno is the numeric bill number used for ordering.
        sStr1 = "SELECT 'PUR' as tp,val(p.sno) as nSno,Trim(pd.batchno) as batchno, p.sno,p.sdate,pd.taxper, pd.scheme,pd.qtybilled,pd.qtyfree,pd.falsescheme, iif(pd.actualrate=0,pd.purchaserate,pd.actualrate) as actRate,pd.discountper,pd.discount1, pd.discount2, pd.discount3, pd.discount4 " & " from purchase p inner join purchasedetail pd on p.sno=pd.sno where pd.pno1=" & ProductCode.ToString.Trim & " And (" & slctStr1 & ")" & " union " & " Select 'TIN' as tp,val(p.sno) as nSno,Trim(pd.batchno) as batchno, p.sno,p.sdate,pd.taxper, pd.scheme,pd.qtybilled,pd.qtyfree,pd.falsescheme, iif(pd.actualrate=0,pd.purchaserate,pd.actualrate) as actRate,pd.discountper,pd.discount1, pd.discount2, pd.discount3, pd.discount4 " & " from transferin p inner join transferindetail pd on p.sno=pd.sno where pd.pno1=" & ProductCode.ToString.Trim & " And (" & slctStr1 & ")" & " union " & " select 'CHN' as tp, val(p.sno) as nSno,Trim(pd.batchno) as batchno,p.sno,p.sdate,pd.taxper, pd.scheme,pd.qtybilled,pd.qtyfree,pd.falsescheme, iif(pd.actualrate=0,pd.purchaserate,pd.actualrate) as actRate,pd.discountper,pd.discount1, pd.discount2, pd.discount3, pd.discount4 " & " from challan p inner join challandetail pd on p.sno=pd.sno where pd.pno1=" & ProductCode.ToString.Trim & " And (" & slctStr1 & ")"

        ' On sale forms each SELECT gains a schdis column, real for purchases and 0 for the other
        ' two, so all three branches keep the same column count for the UNION.
        If FrmName.Contains("sale edit") Or FrmName.Contains("sale entry") Then
            sStr1 = sStr1.Replace("from purchase", ",pd.schdis As schdis from purchase")
            sStr1 = sStr1.Replace("from transferin", ",0 as schdis from transferin")
            sStr1 = sStr1.Replace("from challan", ",0 as schdis from challan")
        End If
        Dim dtPur As New DataTable
        Dim adpPur As New DataTable
        Dim drSort() As DataRow
        dtPur = Nothing
        dtPur = New DataTable

        adpStr1 = New OleDb.OleDbDataAdapter(sStr1, pms.ADOStrcnn)
        adpStr1.Fill(dtPur)
        adpStr1.Dispose()

        Dim dtopstk As New DataTable
        Dim dv1 As New DataTable
        Dim dropstock As DataRow()

        For Each rw As DataRow In dtProdBatch.Rows
            adpPur = New DataTable

            Dim cBatchNo As String = rw("batchno").ToString.Replace("'", "''")
            ' The newest matching record comes first in this sort order: date, bill number,
            ' scheme, billed qty, then free qty, all descending. That one row becomes adpPur.
            drSort = dtPur.Select("batchno='" & cBatchNo & "'", "sdate desc, nsno desc, scheme desc, qtybilled desc, qtyfree desc")
            adpPur = dtPur.Clone

            If drSort.Length > 0 Then
                adpPur.ImportRow(drSort(0))
            Else
                ' A batch without any purchase record falls back to opening stock. The opening
                ' rows for all batches are fetched once, on the first such batch, and then
                ' filtered per batch.
                sStr1 = "select purchaserate,scheme,quantity,quantityfree,Trim(batchno) as batchno from prodstockopening where pno1=" & ProductCode.ToString & " and Trim(batchno) in (" & slctStr & ")"

                If dtopstk.Rows.Count = 0 Then
                    adpStr1 = New OleDb.OleDbDataAdapter(sStr1, pms.ADOStrcnn)
                    adpStr1.Fill(dtopstk)
                    adpStr1.Dispose()
                End If
                dv1 = New DataTable
                dropstock = dtopstk.Select("batchno='" & cBatchNo & "'")
                dv1 = dtopstk.Clone

                If dropstock.Length > 0 Then
                    dv1.ImportRow(dropstock(0))
                End If
            End If

            ' The row joins dtBatch before its cells are filled, so the expiry check below has to
            ' remove it explicitly.
            Dim drd As DataRow = dtBatch.NewRow
            dtBatch.Rows.Add(drd)
            ' The tax column starts with the stock row's purchase tax or the product tax, and is
            ' replaced later by the purchase record's taxper when that is non-blank.
            SpPrcTax = ""
            If Not IsDBNull(rw("purchasetax")) Then SpPrcTax = rw("purchasetax").ToString
            If SpPrcTax.Trim = "" Then SpPrcTax = CompanyTaxST

            drd(0) = SpPrcTax
            drd(1) = rw("batchno")
            ' With bmGlb set to "", the first branch runs only for a blank batch number. It
            ' prefers the product master's non-zero MRP and rates over the stock row's values.
            bmGlb = ""
            If rw("batchno") = bmGlb Then
                Qty = 1
                If dv(0)("mrp") = 0 Then
                    MRP = rw("mrp")
                Else
                    MRP = dv(0)("mrp")
                End If

                If dv(0)("instrate") = 0 Then
                    IRate = rw("instrate")
                Else
                    IRate = dv(0)("instrate")
                End If

                If dv(0)("traderate") = 0 Then
                    TRate = rw("traderate")
                Else
                    TRate = dv(0)("traderate")
                End If

                If dv(0)("salerate") = 0 Then
                    SRate = rw("salerate")
                Else
                    SRate = dv(0)("salerate")
                End If

                If dv(0)("purchaserate") = 0 Then
                    PRate = rw("purchaserate")
                    If Not IsDBNull(rw("excise")) Then
                        PRate = PRate + rw("excise")
                    End If
                    If rw("excise") > 0 Then
                        If rw("PRateWExcise") > 0 Then
                            PRate = rw("PrateWExcise")
                        Else
                            PRate = rw("purchaserate") + rw("excise")
                        End If
                    End If
                Else
                    PRate = rw("purchaserate")
                End If
            Else
                MRP = rw("mrp")
                IRate = Val(rw("instrate").ToString)
                TRate = Val(rw("traderate").ToString)
                SRate = Val(rw("salerate").ToString)

                ' The stock row's rates are used as they stand. When excise is positive, the
                ' purchase rate is PRateWExcise if that is set, otherwise purchaserate plus
                ' excise; for example, 100 + 5 gives 105.
                If Val(rw("excise").ToString) > 0 Then
                    If Val(rw("PRateWExcise").ToString) > 0 Then
                        PRate = rw("PrateWExcise")
                    Else
                        PRate = rw("purchaserate")
                        If Not IsDBNull(rw("excise")) Then
                            PRate = PRate + rw("excise")
                        End If
                    End If

                Else
                    PRate = Val(rw("purchaserate").ToString)
                End If

            End If
            ' Column 2 is the displayed qty and column 23 the numeric qty behind the total.
            ' Fractions are kept to three decimals, so 12.5 stays 12.5 and 12 shows as 12.
            If Int(rw(taxfld)) <> rw(taxfld) Then
                drd(2) = Val(Format(rw(taxfld), "########0.0##"))
                drd(23) = Val(Format(rw(taxfld), "########0.0##"))
                QtyList = QtyList + Val(Format(rw(taxfld), "########0.0##"))
            Else
                drd(2) = Val(rw(taxfld).ToString)
                drd(23) = Val(rw(taxfld).ToString)
                QtyList = QtyList + Val(rw(taxfld))
            End If
            ' Extra unit text is appended to the display column only. The total reads column 23,
            ' so the appended text never enters the sum.
            If pms.sectorId = 5 Or useMultiUnitGlb = 1 Then
                drd(2) = drd(2).ToString & getTabStripQtyInfoForBatchBrowser(rw("batchno"))
            End If
            ' With a saved layout containing asFld18, column 18 shows stock as cases-loose. For 12
            ' per case, a qty of 30 shows "2-6", 24 shows "2", and zero stock shows blank.
            If hasOldMrp Then
                nSty = Val(dv(0)("noofcase").ToString)
                If nSty > 1 Then
                    If Val(rw(taxfld)) > 0 Then
                        nCases = Int(Val(rw(taxfld)) / nSty)
                        nLoose = Int(Val(rw(taxfld)) Mod nSty)
                        If nLoose > 0 Then
                            ssTChrGlb = nCases.ToString.Trim & "-" & nLoose.ToString.Trim
                        Else
                            ssTChrGlb = nCases.ToString.Trim
                        End If
                    Else
                        ssTChrGlb = ""
                    End If
                    drd(18) = ssTChrGlb
                End If
            End If
            ' Expiry shows as MM/yyyy, or dd/MM/yyyy when the DMY date option is on, and is left
            ' blank when missing.
            If GetParameterDataTable("useexpdate") = True Then
                If Not IsDBNull(rw("expdate")) Then
                    drd(3) = Format(rw("expdate"), If(pms.UseDateInDMY = False, "MM/yyyy", "dd/MM/yyyy"))
                Else
                    drd(3) = ""
                End If
            End If

            ' In stock mode 13, a sale (or a transfer-out under tdiststock 13) drops any batch
            ' expiring before today. The half-built row is removed and the rest of the loop is
            ' skipped for that batch.
            If GetParameterDataTable("DistStock") = 13 AndAlso InvoiceType = "SALE" Then
                If Not IsDBNull(rw("expdate")) Then
                    If CDate(rw("expdate")) < Date.Today.Date.ToShortDateString Then
                        dtBatch.Rows.Remove(drd)
                        Continue For
                    End If
                End If
            ElseIf GetParameterDataTable("tDistStock") = 13 AndAlso InvoiceType = "TRANSFEROUT" Then
                If Not IsDBNull(rw("expdate")) Then
                    If CDate(rw("expdate")) < Date.Today.Date.ToShortDateString Then
                        dtBatch.Rows.Remove(drd)
                        Continue For
                    End If
                End If
            End If

            drd(4) = Format(MRP, "########0.00")

            ' LQGD will hold the last purchase or opening rate for column 21. prdCode and
            ' batchnoGlb carry this batch into the godown lookups and the discount filters.
            LQGD = 0 : prdCode = rw("pno1") : batchnoGlb = rw("batchno") : sBatch = ""
            sBatch = ""

            ' The scheme text is taken from falsescheme if present, then from scheme, and
            ' otherwise derived from billed+free qty. For example, 100 and 10 divide evenly,
            ' giving "10+1". For 15 and 6, each divisor from 2 to 6 is tried once; 3 divides both,
            ' giving "5+2".
            If adpPur.Rows.Count > 0 Then
                LQGD = adpPur.Rows(0)("actRate") : SpPrcTax = "" : SpPrcTax = adpPur.Rows(0)("taxper")
                If adpPur.Rows(0)("falsescheme").ToString.Trim.Length > 0 Then
                    sBatch = adpPur.Rows(0)("falsescheme")
                ElseIf adpPur.Rows(0)("scheme").ToString.Length > 0 Then
                    sBatch = adpPur.Rows(0)("scheme")
                Else
                    If adpPur.Rows(0)("qtyfree") > 0 Then
                        If Int(adpPur.Rows(0)("qtybilled")) = adpPur.Rows(0)("qtybilled") Or (Int(adpPur.Rows(0)("qtyfree")) = adpPur.Rows(0)("qtyfree") And adpPur.Rows(0)("qtyfree") > 0) Then
                            asQty = Int(adpPur.Rows(0)("qtybilled"))

                            If InStr(adpPur.Rows(0)("qtyfree").ToString.Trim, ".") > 0 Then
                                asFQty = adpPur.Rows(0)("qtyfree")
                            Else
                                asFQty = Int(adpPur.Rows(0)("qtyfree"))
                            End If


                            If asQty < asFQty Then valx = asQty Else valx = asFQty

                            If asQty Mod asFQty = 0 Then asQty = asQty / asFQty : asFQty = 1

                            NumOne = asQty
                            NumTwo = asFQty

                            For num = 2 To valx
                                If NumOne Mod num = 0 And NumTwo Mod num = 0 Then
                                    NumOne = NumOne / num
                                    NumTwo = NumTwo / num
                                End If
                            Next
                        Else
                            ' Fractional billed or free quantities are shown as they are, to three
                            ' decimals. No "a+b" text is built unless both parts are positive.
                            NumOne = Format(adpPur.Rows(0)("qtybilled"), "#####0.0##")
                            NumTwo = Format(adpPur.Rows(0)("qtyfree"), "#####0.0##")
                        End If
                    Else
                        NumOne = Format(adpPur.Rows(0)("qtybilled"), "#####0.0##")
                        NumTwo = Format(adpPur.Rows(0)("qtyfree"), "#####0.0##")
                    End If
                    If NumOne > 0 And NumTwo > 0 Then
                        sBatch = NumOne.ToString.Trim & "+" & NumTwo.ToString.Trim
                    End If
                End If
            ElseIf dv1.Rows.Count > 0 Then
                ' Opening stock supplies the rate and scheme the same way, reducing quantity+free
                ' in the same manner. A result containing "#" is discarded.
                LQGD = Val(dv1.Rows(0)("purchaserate").ToString)
                If dv1.Rows(0)("scheme").ToString.Trim <> "" Then
                    sBatch = dv1.Rows(0)("scheme").ToString.Trim
                Else
                    If (Int(dv1.Rows(0)("quantity")) = dv1.Rows(0)("quantity") Or Int(dv1.Rows(0)("quantityfree")) = dv1.Rows(0)("quantityfree")) And dv1.Rows(0)("quantityfree") > 0 Then
                        asQty = Int(dv1.Rows(0)("quantity"))

                        If InStr(dv1.Rows(0)("quantityfree").ToString, ".") > 0 Then
                            asFQty = dv1.Rows(0)("quantityfree")
                        Else
                            asFQty = Int(dv1.Rows(0)("quantityfree"))
                        End If

                        If asQty < asFQty Then valx = asQty Else valx = asFQty
                        If asQty Mod asFQty = 0 Then asQty = asQty / asFQty : asFQty = 1

                        NumOne = asQty
                        NumTwo = asFQty

                        For num = 2 To valx
                            If NumOne Mod num = 0 And NumTwo Mod num = 0 Then
                                NumOne = NumOne / num
                                NumTwo = NumTwo / num
                            End If
                        Next
                    Else
                        NumOne = Format(dv1.Rows(0)("quantity"), "#####0.0##")
                        NumTwo = Format(dv1.Rows(0)("quantityfree"), "#####0.0##")
                    End If
                    If NumOne > 0 And NumTwo > 0 Then
                        sBatch = NumOne.ToString.Trim & "+" & NumTwo.ToString.Trim
                    End If
                    If InStr(sBatch, "#") > 0 Then sBatch = ""
                End If
            End If

            adpPur.Dispose()
            dv1.Dispose()
            drd(5) = sBatch

            If SpPrcTax.ToString.Trim <> "" Then drd(0) = SpPrcTax


            ' The billing basis names which of the five rates is offered: salerate, traderate,
            ' instrate, mrp or purchaserate. The comparison is case-insensitive.
            If billingOnFromGroupItem <> "" Then
                If billingOnFromGroupItem.ToLower = "salerate" Then
                    SpPrc = SRate
                End If
                If billingOnFromGroupItem.ToLower = "traderate" Then
                    SpPrc = TRate
                End If
                If billingOnFromGroupItem.ToLower = "instrate" Then
                    SpPrc = IRate
                End If
                If billingOnFromGroupItem.ToLower = "mrp" Then
                    SpPrc = MRP
                End If
                If billingOnFromGroupItem.ToLower = "purchaserate" Then
                    SpPrc = PRate
                End If


            Else
                ' With no group or caller basis, the party row found by PCode supplies billingon.
                ' A null billingon, or no party row at all, falls back to the sale rate.
                dtv = Nothing
                dtv = New DataView()
                dtv = PartyTableAll.DefaultView
                dtv.RowFilter = "pcode=" & PCode.ToString
                If dtv.Count > 0 Then
                    ProdRateYesNoForOneParty = dtv(0)("prodRateYesNo")
                    If IsDBNull(dtv(0)("billingon")) = True Then
                        SpPrc = SRate
                    Else
                        Dim BillingOnSlRate As String = String.Empty
                        BillingOnSlRate = dtv(0)("billingon").ToString.Trim.ToLower
                        If BillingOnSlRate = "salerate" Then
                            SpPrc = SRate
                        End If
                        If BillingOnSlRate = "traderate" Then
                            SpPrc = TRate
                        End If
                        If BillingOnSlRate = "instrate" Then
                            SpPrc = IRate
                        End If
                        If BillingOnSlRate = "mrp" Then
                            SpPrc = MRP
                        End If
                        If BillingOnSlRate = "purchaserate" Then
                            SpPrc = PRate
                        End If
                    End If
                Else
                    SpPrc = SRate
                End If
            End If

            ' Column 6 shows the sale rate when there is no billing basis, and otherwise the rate
            ' that basis picked. After the dialog, this column fills the caller's sale rate box.
            If billingOnFromGroupItem = "" Then
                drd(6) = pms.DecimalUpto24Num(SRate)
            Else
                drd(6) = pms.DecimalUpto24Num(SpPrc)
            End If

            drd(7) = pms.DecimalUpto24Num(TRate)
            drd(8) = pms.DecimalUpto24Num(IRate)
            ' The purchase rate appears only when saleshowpurchaserate is 1. The net rate is the
            ' stock netrate in mode 1. In mode 2 it is purchaserate less its discount percent, for
            ' example 200 less 10% giving 180.
            If GetParameterDataTable("saleshowpurchaserate") = 1 Then
                drd(9) = pms.DecimalUpto24Num(PRate)
            End If

            If GetParameterDataTable("saleshownetrate") = 1 Then
                drd(10) = pms.DecimalUpto24Num(Val(rw("netrate").ToString))
            ElseIf GetParameterDataTable("saleshownetrate") = 2 Then
                ssGlb = 0
                If rw("purchaserate") > 0 Then
                    ssGlb = rw("purchaserate") - ((rw("purchaserate") * rw("discount")) / 100)
                Else
                    ssGlb = rw("purchaserate")
                End If
                drd(10) = pms.DecimalUpto24Num(ssGlb)
            End If

            '.......................PurchasedetailDiscount******Start************21.01.2019
            SetDisc = ""
            SetNetDisc = ""
            ' When the stock discount is non-zero it is shown, and with LockPur 0, 2, 3 or 4 the
            ' component discounts of the matching 'PUR' record, or else the 'TIN' record, are
            ' appended. For example, 12.5 with parts 10 and 2.5 shows "12.50 (10+2.5)".
            If GetParameterDataTable("ShowSalePurchaseDis") = True Then
                If rw("discount") <> 0 Then
                    SetNetDisc = Format(rw("discount"), "########0.00")
                    If LockPur = 0 Or LockPur = 2 Or LockPur = 3 Or LockPur = 4 Then
                        dtPartyRate = New DataTable
                        dtPartyRate = pmsReturnDataFromDatatable(dtPur, "batchno='" & batchnoGlb.Trim & "' and tp='PUR'", "sno")

                        If Not dtPartyRate Is Nothing Then
                            If dtPartyRate.Rows.Count > 0 Then
                                SetDisc = ""
                                If dtPartyRate.Rows(0)("discount1") > 0 Then
                                    SetDisc = dtPartyRate.Rows(0)("discount1").ToString
                                End If
                                If dtPartyRate.Rows(0)("discount2") > 0 Then
                                    SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount2").ToString
                                End If
                                If dtPartyRate.Rows(0)("discount3") > 0 Then
                                    SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount3").ToString
                                End If
                                If dtPartyRate.Rows(0)("discount4") > 0 Then
                                    SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount4").ToString
                                End If
                                If SetDisc <> "" Then
                                    SetNetDisc = SetNetDisc & " (" & SetDisc & ")"
                                End If
                            End If
                        End If

                        If Not dtPartyRate Is Nothing Then
                            If dtPartyRate.Rows.Count = 0 Then
                                dtPartyRate = New DataTable
                                dtPartyRate = pmsReturnDataFromDatatable(dtPur, "batchno='" & batchnoGlb.Trim & "' and tp='TIN'", "sno")
                                If Not dtPartyRate Is Nothing Then
                                    If dtPartyRate.Rows.Count > 0 Then
                                        SetDisc = ""
                                        If dtPartyRate.Rows(0)("discount1") > 0 Then
                                            SetDisc = dtPartyRate.Rows(0)("discount1").ToString
                                        End If
                                        If dtPartyRate.Rows(0)("discount2") > 0 Then
                                            SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount2").ToString
                                        End If
                                        If dtPartyRate.Rows(0)("discount3") > 0 Then
                                            SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount3").ToString
                                        End If
                                        If dtPartyRate.Rows(0)("discount4") > 0 Then
                                            SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount4").ToString
                                        End If
                                        If SetDisc <> "" Then
                                            SetNetDisc = SetNetDisc & " (" & SetDisc & ")"
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    drd(11) = SetNetDisc
                Else

                    ' With a zero stock discount, the matching purchase record's discountper is
                    ' shown instead, with the same optional breakdown. A transfer-in record is
                    ' used only when no purchase record matches.
                    dtPartyRate = New DataTable
                    dtPartyRate = pmsReturnDataFromDatatable(dtPur, "batchno='" & batchnoGlb.Trim & "' and tp='PUR'", "sno")

                    If Not dtPartyRate Is Nothing Then
                        If dtPartyRate.Rows.Count > 0 Then
                            SetNetDisc = Format(dtPartyRate.Rows(0)("discountper"), "########0.00")

                            If LockPur = 0 Or LockPur = 2 Or LockPur = 3 Or LockPur = 4 Then
                                SetDisc = ""
                                If dtPartyRate.Rows(0)("discount1") > 0 Then
                                    SetDisc = dtPartyRate.Rows(0)("discount1").ToString
                                End If
                                If dtPartyRate.Rows(0)("discount2") > 0 Then
                                    SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount2").ToString
                                End If
                                If dtPartyRate.Rows(0)("discount3") > 0 Then
                                    SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount3").ToString
                                End If
                                If dtPartyRate.Rows(0)("discount4") > 0 Then
                                    SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount4").ToString
                                End If
                                If SetDisc <> "" Then
                                    SetNetDisc = SetNetDisc & " (" & SetDisc & ")"
                                End If
                            End If

                        End If
                    End If

                    If Not dtPartyRate Is Nothing Then
                        If dtPartyRate.Rows.Count = 0 Then
                            dtPartyRate = New DataTable
                            dtPartyRate = pmsReturnDataFromDatatable(dtPur, "batchno='" & batchnoGlb.Trim & "' and tp='TIN'", "sno")
                            If dtPartyRate.Rows.Count > 0 Then
                                SetDisc = ""
                                If dtPartyRate.Rows(0)("discount1") > 0 Then
                                    SetDisc = dtPartyRate.Rows(0)("discount1").ToString
                                End If
                                If dtPartyRate.Rows(0)("discount2") > 0 Then
                                    SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount2").ToString
                                End If
                                If dtPartyRate.Rows(0)("discount3") > 0 Then
                                    SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount3").ToString
                                End If
                                If dtPartyRate.Rows(0)("discount4") > 0 Then
                                    SetDisc = SetDisc & "+" & dtPartyRate.Rows(0)("discount4").ToString
                                End If
                                If SetDisc <> "" Then
                                    SetNetDisc = SetNetDisc & " (" & SetDisc & ")"
                                End If
                            End If
                        End If
                    End If
                    drd(11) = SetNetDisc
                End If
            End If
            '.......................PurchasedetailDiscount******END************21.01.2019


            '.......................PurchasedetailNetDisc******Start************21.01.2019
            If GetParameterDataTable("ShowSalePurchasenetDis") = True Then
                ' Net discount percent is 100 minus net rate as a share of purchase rate. For
                ' example, purchase 200 and net 170 give 15.00; a zero purchase rate gives 0.00.
                g = 0
                If rw("netrate") + rw("purchaserate") > 0 Then
                    If rw("purchaserate") > 0 Then
                        g = 100 - ((rw("netrate") / rw("purchaserate")) * 100)
                    End If
                End If
                drd(12) = Format(g, "########0.00")

            End If
            '.......................PurchasedetailNetDisc******END************21.01.2019
            If GetParameterDataTable("ShowSalemargin") = True Then
                ' Margin is (sale - purchase) / purchase × 100, so sale 120 and purchase 100 give
                ' 20.00. The first test reduces to sale rate > 0, and a zero purchase rate leaves
                ' 0.00.
                g = 0
                If Val(rw("salerate").ToString) - Val(rw("purchaserate").ToString) + Val(rw("purchaserate").ToString) > 0 Then
                    If Val(rw("purchaserate").ToString) > 0 Then
                        g = (Val(rw("salerate").ToString) - Val(rw("purchaserate").ToString)) / Val(rw("purchaserate").ToString) * 100
                    End If
                End If
                drd(13) = Format(g, "########0.00")
            End If

            ' Purchase history is fetched only when the layout has column 14, 15 or 16 and the
            ' setting is on. The helper returns "||"-separated parts; fewer than three puts
            ' placeholder text in column 14.
            If ColsWidth.ToUpper.Contains("ASFLD14") Or ColsWidth.ToUpper.Contains("ASFLD15") Or ColsWidth.ToUpper.Contains("ASFLD16") Then
                If GetParameterDataTable("ShowSalePurchaseDetail") = True Then
                    PurHistoryStr = asGetCurrentPurchaseHistoryForBatch(CInt(Val(rw("pno1"))), rw("batchno").ToString.Trim)
                    PurHistoryArr = Split(PurHistoryStr, "||")
                    If PurHistoryArr.Length >= 3 Then
                        drd(14) = PurHistoryArr(0)
                        drd(15) = PurHistoryArr(1)
                        drd(16) = PurHistoryArr(2)
                    Else
                        drd(14) = "Click or focus to load history"
                        drd(15) = ""
                        drd(16) = ""
                    End If
                End If
            End If

            dtPartyRate = New DataTable
            ' Each godown's quantity for this batch is written into column 17 in turn, so it ends
            ' holding the value for the last godown row. Column 17 is hidden further down.
            If Godowns > 0 And GetParameterDataTable("godown") = True Then
                For i4 As Integer = 0 To tblGodown.Rows.Count - 1
                    GdQty = 0
                    GdName = tblGodown.Rows(i4)("godownname").ToString
                    GdQty = asGetGodownWiseQuntityFromStockGodownTable(prdCode, batchnoGlb, GdName)
                    drd(17) = GdQty.ToString
                Next
            End If

            ' In the built-in layouts, position 18 is headed DISC and 19 Old Mrp, so the stock
            ' discount goes to 18 and the old MRP to 19. Saved layouts put the discount in column
            ' 19.
            If HasEditableScheme Then
                drd(18) = rw("DISCOUNT").ToString
                If rw.Table.Columns.Contains("oldmrp") Then
                    drd(19) = rw("oldmrp").ToString
                End If
            Else
                drd(19) = rw("DISCOUNT").ToString
            End If

            ' With batch-wise tax plans on, transfer-outs prefer the TOUTTAX plan and fall back to
            ' SALETAX. Other types use SALETAX, and a blank or null plan gives "".
            If pms.BatchWiseTaxPlan = True Then
                If InvoiceType = "TRANSFEROUT" Then
                    If IsDBNull(rw("TOUTTAX")) = False Then
                        If rw("TOUTTAX").ToString <> "" Then
                            drd(20) = rw("TOUTTAX").ToString
                        ElseIf IsDBNull(rw("SALETAX")) = False Then
                            If rw("SALETAX").ToString <> "" Then
                                drd(20) = rw("SALETAX").ToString
                            Else
                                drd(20) = ""
                            End If
                        End If
                    Else
                        If IsDBNull(rw("SALETAX")) = False Then
                            If rw("SALETAX").ToString <> "" Then
                                drd(20) = rw("SALETAX")
                            Else
                                drd(20) = ""
                            End If
                        Else
                            drd(20) = ""
                        End If

                    End If
                Else
                    If IsDBNull(rw("SALETAX")) = False Then
                        If rw("SALETAX").ToString <> "" Then
                            drd(20) = rw("SALETAX")
                        Else
                            drd(20) = ""
                        End If
                    Else
                        drd(20) = ""
                    End If
                End If
            End If

            ' Column 21 holds the last purchase or opening rate to two decimals. Column 22 holds
            ' the manufacture date as dd/MM/yyyy, or DBNull when missing.
            drd(21) = Format(LQGD, "#######0.00")
            If Not IsDBNull(rw("MFGDATE")) Then
                drd(22) = Format(rw("MFGDATE"), "dd/MM/yyyy")
            Else
                drd(22) = DBNull.Value
            End If

            If FrmName.Contains("sale edit") Or FrmName.Contains("sale entry") Then
                If adpPur.Rows.Count > 0 Then
                    ' IIf evaluates both arms, which is harmless here because Val of an empty
                    ' string gives 0. Column 24 is therefore the purchase scheme discount, or 0.
                    drd(24) = IIf(IsDBNull(adpPur.Rows(0)("schdis")) = True, 0, Val(adpPur.Rows(0)("schdis").ToString))
                Else
                    drd(24) = 0
                End If
            End If

            ' Every godown column from glbGodownCntr onwards gets this batch's stock in that
            ' godown, looked up by product, batch and column name.
            If GetParameterDataTable("godown") = True Then
                strBatch = batchnoGlb
                For i1 = glbGodownCntr To dtBatch.Columns.Count - 1
                    sGodown = dtBatch.Columns(i1).ColumnName
                    qHand = 0
                    qHand = asGetGodownWiseQuntityFromStockGodownTable(ProductCode, strBatch, sGodown)
                    drd(i1) = qHand
                Next
            End If

        Next

        sStr1 = ""

        ' Rows can all be dropped inside the loop, for example when every batch has expired in
        ' mode 13. That case gets the same reset and message path, and dtBatch is emptied again
        ' before exit.
        If dtBatch.Rows.Count = 0 Then

            If InvoiceType.ToUpper = "SALE" Then
                CallingObject.Text = ""
                CallingObject.AccessibleDescription = "0"
                BatchObject.Text = ""
                ObjectToBeFocused.Text = ""
                If MRPRateObject IsNot Nothing Then MRPRateObject.Text = ""
                If SaleRateObject IsNot Nothing Then SaleRateObject.Text = ""
                If schemeObject IsNot Nothing Then schemeObject.Text = ""
                If TAXPLANOBJECTFORBATCHWISETAXPLAN IsNot Nothing Then TAXPLANOBJECTFORBATCHWISETAXPLAN.Text = ""
                If txtQty IsNot Nothing Then txtQty.Text = ""
            End If
            MsgBox("No Batch Found!")
            dtBatch.Rows.Clear()
            ObjectToBeFocusedAfterRejectWindow.Focus()
            Exit Sub

        Else
            ' dtCopy keeps every column so the picked row can be read back in full. dataTableCopy
            ' is the one trimmed for display.
            Dim dtCopy As DataTable = dtBatch.Copy()
            Dim dataTableCopy As DataTable = dtCopy.Copy()

            If ColsWidth <> "" Then
                Dim strNotExists As String = String.Empty

                ' Dictionary fields that the layout does not list are dropped from the display
                ' copy. Godown columns are not dictionary keys, so they always stay.
                Dim dictCopy As New Dictionary(Of String, String)(aDictBatch)

                For i1 = 0 To UBound(Wd)
                    If strNotExists = "" Then strNotExists = Wd(i1) Else strNotExists = strNotExists & "," & Wd(i1)

                    Dim rwstrn As String = String.Empty
                    rwstrn = Wd(i1).ToLower
                    If dictCopy.ContainsKey(rwstrn) Then
                        dictCopy.Remove(rwstrn)
                    End If
                Next

                For j1 As Integer = 0 To dictCopy.Count - 1
                    Dim nm As String = String.Empty
                    nm = dictCopy.Keys(j1)

                    If dataTableCopy.Columns.Contains(nm) Then
                        dataTableCopy.Columns.Remove(nm)
                    End If
                Next
            End If

            CType(frm, Object).ConfigureLazyPurchaseHistory(Val(ProductCode))

            ' The grid is unbound and emptied before rebinding, so a reused form shows nothing
            ' left over from a previous product.
            CType(frm, Object).DG.DataSource = Nothing
            CType(frm, Object).DG.Rows.Clear()

            CType(frm, Object).DG.DataSource = dataTableCopy

            ' The display order follows the layout list. The layout names are lower-cased above, as
            ' the grid's columns are named ("asFld3" is column "asfld3"; Mono's column indexer
            ' matches names with regard to case).
            For i1 = 0 To Wd.Length - 1
                CType(frm, Object).DG.Columns(Wd(i1)).DisplayIndex = i1
            Next

            For i2 As Integer = 0 To aDictBatch.Count - 1
                Dim sfld As String = ""
                sfld = aDictBatch.Keys(i2)
                If dtBatch.Columns.IndexOf(sfld) >= 0 Then
                    Dim colNew As New DataGridViewColumn
                    colNew.Name = sfld
                    If CType(frm, Object).DG.Columns.IndexOf(colNew) >= 0 Then
                        CType(frm, Object).DG.Columns(i2).HeaderText = aDictBatch(String.Concat("asfld", i2.ToString))
                        CType(frm, Object).DG.Columns(i2).Name = String.Concat("asfld", i2.ToString)
                    End If
                End If
            Next

            CType(frm, Object).lblProductName.Text = PName & "  [" & ProductCode.ToString & "]"
            CType(frm, Object).lblProdCompany.Text = PartyName
            CType(frm, Object).lblProdGroup.Text = GroupName

            ' Headers, widths and alignment come from the layout by position. A width of 12
            ' becomes 120 pixels, alignment code 1 means left, 3 means centre, and any other code
            ' means right.
            If ColsWidth <> "" Then
                For i1 = 0 To UBound(Wd)
                    CType(frm, Object).DG.Columns(Wd(i1)).HeaderText = _Head(i1)
                    CType(frm, Object).DG.Columns(Wd(i1)).Width = Val(_arrWdthPms(i1)) * 10
                    If Val(Alignment(i1)) = 1 Then
                        CType(frm, Object).DG.Columns(Wd(i1)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    ElseIf Val(Alignment(i1)) = 3 Then
                        CType(frm, Object).DG.Columns(Wd(i1)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        CType(frm, Object).DG.Columns(Wd(i1)).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    End If
                Next
            End If

            ' The batch count comes from non-null asfld1 values. Total stock is the sum of the
            ' numeric column 23 and is also written into the caller's qty box when one is given.
            CType(frm, Object).lblBatches.Text = dtBatch.Compute("COUNT(asfld1)", "").ToString
            Dim sfastock As Double = Val(dtBatch.Compute("SUM(asfld23)", "").ToString)
            CType(frm, Object).lblToQty.Text = sfastock.ToString
            If txtQty IsNot Nothing Then txtQty.Text = sfastock.ToString

            ' The total is also shown as cases and loose units, for example 30 with 12 per case
            ' shows "2 - 6". Products with at most one unit per case show "NA".
            If noOfcases > 1 Then
                Dim qcases As Int16 = Int(sfastock / noOfcases)
                Dim qloose As Int16 = Int(sfastock Mod noOfcases)
                If qloose > 0 Then
                    ssTChrGlb = qcases.ToString & " - " & qloose.ToString
                Else
                    ssTChrGlb = qcases.ToString
                End If
            Else
                ssTChrGlb = "NA"
            End If


            CType(frm, Object).lblCases.Text = ssTChrGlb
            ssTChrGlb = ""
            ' Total weight is unit weight times total stock, so 0.5 × 30 shows "15.0"; no weight
            ' shows "NA".
            If weight > 0 Then
                ssTChrGlb = Format(weight * sfastock, "#######0.0###")
            Else
                ssTChrGlb = "NA"
            End If

            CType(frm, Object).lblWeight.Text = ssTChrGlb
            Dim bindx As Int16 = CType(frm, Object).DG.Columns("asfld1").Index

            If frBln = True Then CType(frm, Object).DG(0, 0).Selected = True
            ' The escape flag is cleared before showing the dialog and read after it closes, to
            ' tell a cancel from a pick.
            CType(frm, Object).cbEscaped.Checked = False
            If billingOnFromGroupItem = "" Then
                CType(frm, Object).lblBillingOn.Text = billingOn
            Else
                CType(frm, Object).lblBillingOn.Text = billingOnFromGroupItem
            End If

            Dim indx As Integer = -1
            indx = -1
            ' Older headers are widened to the combined labels: INV, INVNO or INV NO become "INV
            ' NO - REC NO", and DATE becomes "DATE - REC DATE".
            If CType(frm, Object).DG.Columns.Contains("asfld15") = True Then
                indx = CType(frm, Object).DG.Columns("asfld15").Index
                If indx >= 0 Then
                    If CType(frm, Object).DG.Columns("asfld15").HeaderText = "INV" Or CType(frm, Object).DG.Columns("asfld15").HeaderText = "INVNO" Or CType(frm, Object).DG.Columns("asfld15").HeaderText = "INV NO" Then
                        CType(frm, Object).DG.Columns("asfld15").HeaderText = "INV NO - REC NO"
                    End If
                End If
            End If

            indx = -1
            If CType(frm, Object).DG.Columns.Contains("asfld16") = True Then
                indx = CType(frm, Object).DG.Columns("asfld16").Index
                If indx >= 0 Then
                    If CType(frm, Object).DG.Columns("asfld16").HeaderText = "DATE" Then
                        CType(frm, Object).DG.Columns("asfld16").HeaderText = "DATE - REC DATE"
                    End If
                End If
            End If


            ' Only the built-in layouts hide columns by setting: expiry, purchase rate, net rate,
            ' both discount columns, margin and purchase history. S.DIS (asfld24) stays visible on
            ' sale forms unless both discount settings are off, and is always hidden elsewhere.
            If HasEditableScheme Then
                If GetParameterDataTable("useexpdate") = False Then
                    indx = -1
                    indx = CType(frm, Object).DG.Columns("asfld3").Index
                    If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                End If
                If streditableScheme <> "AU" Then
                    If UCase(Trim(pms.LoginOperator)) = "ADMINISTRATOR" Or UCase(Trim(pms.LoginOperator)) = "PROGRAMMER" Then
                    Else
                        indx = -1
                        indx = CType(frm, Object).DG.Columns("asfld5").Index
                        If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                    End If
                End If
                If GetParameterDataTable("saleshowpurchaserate") = 0 Then
                    indx = -1
                    indx = CType(frm, Object).DG.Columns("asfld9").Index
                    If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                End If
                If GetParameterDataTable("saleshownetrate") = 0 Then
                    indx = -1
                    indx = CType(frm, Object).DG.Columns("asfld10").Index
                    If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                End If
                If GetParameterDataTable("ShowSalePurchaseDis") = False Then
                    indx = -1
                    indx = CType(frm, Object).DG.Columns("asfld11").Index
                    If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                End If
                If GetParameterDataTable("ShowSalePurchaseNetDis") = False Then
                    indx = -1
                    indx = CType(frm, Object).DG.Columns("asfld12").Index
                    If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                End If
                If FrmName.Contains("sale edit") Or FrmName.Contains("sale entry") Then
                    If GetParameterDataTable("ShowSalePurchaseNetDis") = False AndAlso GetParameterDataTable("ShowSalePurchaseDis") = False Then
                        indx = -1
                        indx = CType(frm, Object).DG.Columns("asfld24").Index
                        If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                    End If
                Else
                    indx = -1
                    If Not CType(frm, Object).DG.Columns("asfld24") Is Nothing Then
                        indx = CType(frm, Object).DG.Columns("asfld24").Index
                    End If
                    If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                End If
                If GetParameterDataTable("showsalemargin") = False Then
                    indx = -1
                    indx = CType(frm, Object).DG.Columns("asfld13").Index
                    If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                End If
                If GetParameterDataTable("showsalepurchasedetail") = False Then

                    indx = -1
                    indx = CType(frm, Object).DG.Columns("asfld14").Index
                    If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False

                    indx = -1
                    indx = CType(frm, Object).DG.Columns("asfld15").Index
                    If indx >= 0 Then
                        CType(frm, Object).DG.Columns(indx).Visible = False
                        If CType(frm, Object).DG.Columns("asfld15").HeaderText = "INV" Or CType(frm, Object).DG.Columns("asfld15").HeaderText = "INVNO" Then
                            CType(frm, Object).DG.Columns("asfld15").HeaderText = "INV NO - REC NO"
                        End If
                    End If

                    indx = -1
                    indx = CType(frm, Object).DG.Columns("asfld16").Index
                    If indx >= 0 Then
                        CType(frm, Object).DG.Columns(indx).Visible = False
                        If CType(frm, Object).DG.Columns("asfld16").HeaderText = "DATE" Then
                            CType(frm, Object).DG.Columns("asfld16").HeaderText = "DATE - REC DATE"
                        End If
                    End If

                End If
            Else
                ' With a saved layout, only the scheme visibility rule applies, using the same
                ' operator exception.
                If streditableScheme <> "AU" Then
                    If UCase(Trim(pms.LoginOperator)) = "ADMINISTRATOR" Or UCase(Trim(pms.LoginOperator)) = "PROGRAMMER" Then
                    Else
                        indx = -1
                        indx = CType(frm, Object).DG.Columns("asfld5").Index
                        If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
                    End If
                End If
            End If

            ' Column 17 holds only the last godown's quantity and is hidden whenever present. The
            ' per-godown columns show that stock instead.
            indx = -1
            If CType(frm, Object).DG.Columns.Contains("asfld17") = True Then
                indx = CType(frm, Object).DG.Columns("asfld17").Index
                If indx >= 0 Then CType(frm, Object).DG.Columns(indx).Visible = False
            End If

            ' Mode 0 applies the font to rows and headers and marks lblFont "YA", mode 1 to rows
            ' only ("Y"), and any other mode to headers only ("H"). lblFont carries the font, the
            ' colour and the mode mark.
            Dim fntStyle As FontStyle = FontStyle.Regular
            If Val(fntBold) = 1 Then fntStyle = fntStyle Or FontStyle.Bold
            If Val(fntItalic) = 1 Then fntStyle = fntStyle Or FontStyle.Italic
            Dim grdFont As Font = New Font(fntName, fntSize, fntStyle)
            If Val(bIsRowColoured) = 0 Then
                CType(frm, Object).DG.RowsDefaultCellStyle.Font = grdFont
                CType(frm, Object).DG.ColumnHeadersDefaultCellStyle.Font = grdFont
                CType(frm, Object).lblFont.AccessibleDescription = "YA"
                CType(frm, Object).lblFont.Font = grdFont
                CType(frm, Object).lblFont.ForeColor = ColorTranslator.FromHtml(fntForColor)
            ElseIf Val(bIsRowColoured) = 1 Then
                CType(frm, Object).DG.RowsDefaultCellStyle.Font = grdFont
                CType(frm, Object).lblFont.AccessibleDescription = "Y"
                CType(frm, Object).lblFont.Font = grdFont
                CType(frm, Object).lblFont.ForeColor = ColorTranslator.FromHtml(fntForColor)
            Else
                CType(frm, Object).DG.ColumnHeadersDefaultCellStyle.Font = grdFont
                CType(frm, Object).lblFont.AccessibleDescription = "H"
                CType(frm, Object).lblFont.Font = grdFont
                CType(frm, Object).lblFont.ForeColor = ColorTranslator.FromHtml(fntForColor)
            End If

            Dim snoHdInt As New ArrayList
            For i0 = 0 To CType(frm, Object).DG.ColumnCount - 1
                Dim htT As String = String.Empty
                htT = CType(frm, Object).DG.Columns(i0).HeaderText
                If htT.StartsWith("asfld") Then
                    snoHdInt.Add(i0)
                End If
            Next

            ' The form is placed at the calling box's position, with focus on the cell at column
            ' nDec of the first row. ShowDialog blocks until the form closes.
            If frBln = True Then

                Dim s As New Point
                s = pmsObjectClientLocation(CallingObject)

                CType(frm, Object).Location = s
                CType(frm, Object).DG.Focus()

                CType(frm, Object).DG(nDec, 0).Selected = True
                CType(frm, Object).DG.CurrentCell = CType(frm, Object).DG(nDec, 0)

                CType(frm, Object).ShowDialog(FormName)
            Else
                MessageBox.Show("Batch Not Available.")
                CallingObject.Focus()
                Exit Sub
            End If

            ' On escape, the form is hidden rather than closed, so a form passed back through frm
            ' can be shown again.
            If CType(frm, Object).cbEscaped.Checked = True Then
                ObjectToBeFocusedAfterRejectWindow.Focus()
                CType(frm, Object).hide()
            Else
                ' The picked batch is read from the asfld1 cell of the current row. That batch
                ' text then filters dtCopy, whose first match supplies the values written back
                ' below.
                Dim rno As Int16 = CType(frm, Object).DG.CurrentRow.Index
                Dim cno As Int16 = CType(frm, Object).DG.CurrentCell.ColumnIndex
                Application.DoEvents()
                Dim bt As String = String.Empty
                Dim indxB As Integer = -1
                indxB = CType(frm, Object).DG.Columns("asfld1").Index
                If indxB >= 0 Then
                    bt = CType(frm, Object).DG.Item(indxB, rno).Value.ToString
                End If

                BatchObject.Text = bt
                dv = Nothing
                dv = New DataView()
                dv = dtCopy.DefaultView
                dv.RowFilter = " asfld1='" & bt & "'"
                ' If the batch check fails, only the batch box has been filled and every other
                ' caller box stays as it was.
                If Sk_ModSelection.asCheckAppBatchChar(PName, BatchObject.Text, InvoiceType.ToUpper) = False Then Exit Sub

                Dim bchange As Boolean = False
                ' MRP comes from asfld4. The sale rate comes from asfld6 and is also copied to
                ' Tag, and both are replaced by the party rate when one was found.
                If MRPRateObject IsNot Nothing Then MRPRateObject.Text = dv(0)("asfld4").ToString.Trim
                Dim bchangess As Boolean = False
                If SaleRateObject IsNot Nothing Then
                    SaleRateObject.Text = dv(0)("asfld6").ToString.Trim
                    SaleRateObject.Tag = dv(0)("asfld6").ToString.Trim
                End If
                If partyRate > 0 Then
                    SaleRateObject.Text = pms.DecimalUpto24Num(partyRate)
                    SaleRateObject.Tag = pms.DecimalUpto24Num(partyRate)
                End If
                Dim bFK As Boolean = False
                ' The scheme is copied only when SchemeAutoSale is on. The tax plan comes from
                ' asfld20 and the expiry text from asfld3.
                If schemeObject IsNot Nothing Then
                    If GetParameterDataTable("SchemeAutoSale") = True Then
                        schemeObject.Text = dv(0)("asfld5").ToString.Trim
                    End If

                End If

                If pms.BatchWiseTaxPlan = True Then
                    Dim busins As Boolean = False
                    If TAXPLANOBJECTFORBATCHWISETAXPLAN IsNot Nothing Then TAXPLANOBJECTFORBATCHWISETAXPLAN.Text = dv(0)("asfld20").ToString.Trim
                End If

                If txtExpPrint IsNot Nothing Then
                    txtExpPrint.Text = dv(0)("asfld3").ToString.Trim
                End If

                ' A godown picked on the form fills the caller's godown box. If the box's Tag
                ' holds a different default godown, the user is warned and the box keeps its text.
                ' With no pick and an empty box, the Tag value is restored.
                If GetParameterDataTable("godown") = True Then
                    If GodownObj IsNot Nothing Then
                        If CType(frm, Object).lblSelectedGodown.Text <> "" Then
                            If GodownObj.Tag IsNot Nothing Then
                                If GodownObj.Tag.Trim <> "" And CType(frm, Object).lblSelectedGodown.Text.ToUpper <> GodownObj.Tag.ToString.Trim.ToUpper Then
                                    MessageBox.Show("Default Godown(" & GodownObj.tag & ") is already exist." & vbCrLf & "If you want to change godown then select godown from list.", "DEFAULT GODOWN EXIST!")
                                Else
                                    GodownObj.Text = CType(frm, Object).lblSelectedGodown.Text
                                End If
                            Else
                                GodownObj.Text = CType(frm, Object).lblSelectedGodown.Text
                            End If
                        ElseIf GodownObj.Tag IsNot Nothing And GodownObj.Text.Trim = "" Then
                            GodownObj.Text = GodownObj.Tag
                        End If
                    End If
                End If

                ' If the MRP-stop setting is 1, focus goes to the MRP box, which is made a tab
                ' stop. Otherwise the box is skipped in tab order, and the stop-on-rate setting
                ' sends focus to the sale rate box or to the cleared next box.
                dv.RowFilter = ""
                dv = Nothing
                dv = New DataView()
                dv = cSm.DefaultView
                dv.RowFilter = "fieldname1='" & Strfieldvalue7 & "'"
                If dv.Count > 0 Then
                    If dv(0)("fieldvalue1") = 1 Then
                        MRPRateObject.TabStop = True
                        MRPRateObject.Focus()
                    Else
                        MRPRateObject.TabStop = False
                        If GetParameterDataTable(StrfieldName) = True Then
                            ObjectToBeFocused.Text = ""
                            SaleRateObject.Focus()
                        Else
                            ObjectToBeFocused.Text = ""
                            ObjectToBeFocused.Focus()
                        End If
                    End If
                Else
                    If GetParameterDataTable(StrfieldName) = True Then
                        ObjectToBeFocused.Text = ""
                        SaleRateObject.Focus()
                    Else
                        ObjectToBeFocused.Text = ""
                        ObjectToBeFocused.Focus()
                    End If
                End If
            End If

            ' The search label is cleared on both the cancel and pick paths, so the next time the
            ' form opens its search starts empty.
            CType(frm, Object).lblSearchedText.Text = ""
        End If
    End Sub

End Module
