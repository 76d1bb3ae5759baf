' Fills the form's Grid1 with one row per stock batch of the product chosen in TextPrd, showing
' tax, batch, quantity, optional expiry, MRP, scheme and rates, then optional purchase-rate,
' discount, margin, supplier and per-godown columns. GetParameterDataTable and
' GetParameter2DataTable settings decide which columns appear, which stock rows are listed and in
' what order. For each batch, the latest purchase or transfer-in line supplies tax and scheme, and
' the product group's or the party's billingon setting picks the rate shown. The column count is
' worked out before any header is written, and the row loop must visit the optional columns in the
' same order as the header code. A closing row holds the total quantity, and the function returns
' 1 once the grid is shown.
Imports Microsoft.Office.Interop.Access

Partial Module Module333

    ''' <summary>
    ''' Takes the form late-bound, so TextParty, TextPrd and Grid1 are resolved at run time. Returns
    ''' Nothing when no product is entered or no stock row exists, and 1 after the grid is filled
    ''' and visible.
    ''' </summary>
    Public Function DistributionGridAdd_SP(ByRef myform As Object) As Object
        'LIST (SALE PURCHASE) OK
        On Error Resume Next
        DistributionGridAdd_SP = Nothing
        Dim qty, trate, srate, mrate, prate, irate As Double
        ' flag1 counts optional header columns. flag is set to 1 when a batch has no transfer-in
        ' line, and is later reused as the offset of the optional value columns.
        Dim flag, flag1 As Integer
        Dim sdate, sdate1 As DateTime
        ' flag2 is set to 1 when a batch has no purchase line; when flag is also 1, the scheme
        ' comes from opening stock instead.
        Dim flag2 As Integer
        Dim rate As Double
        Dim rs2 As ADODB.Recordset
        Dim item3 As Integer = 0
        Dim item_Tax As String = String.Empty
        Dim ChkPurchasee As String = String.Empty
        Dim usescheme As String = String.Empty
        Dim billingon As String
        Dim partybillingon As String
        Dim dis As Double
        Dim i As Integer
        Dim rs3, rscount, rs1, rscount1 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim usesdate As String = String.Empty
        Dim usesno As String = String.Empty
        Dim temprate As Double
        Dim calcrate As Double
        Dim gdnstock As Double
        Dim comma As Integer
        Dim temp As String
        Dim pcnt As Integer
        Dim A1, B1 As Double
        Dim A2, B2 As Double
        Dim G3 As Double
        ' Grid row being written. It starts at 1 under the header and advances only for stock rows
        ' whose product is found in Mytable8.
        Dim lsitem As Integer
        Dim pii As Integer
        Dim pno As Integer
        Dim Pin As String = String.Empty
        Dim pcode As Integer
        Dim chkselectedbatch As Integer
        Dim dim4 As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim rs4, rs5 As Microsoft.Office.Interop.Access.Dao.Recordset
        ' Number of stock rows found, counted by walking the recordset. It sizes the grid rows.
        Dim flag6 As Integer
        Dim rate1 As String = String.Empty
        Dim shnf As Integer
        ' Number of optional columns placed after the Inst. column.
        Dim purchasehead As Integer
        ' Sets the indexes that Seek uses on these tables; Mytable3 is later sought by party code.
        pms.Mytable2.Index = "stock1"
        pms.Mytable3.Index = "party1"
        purchasehead = 0
        ' Each enabled option adds columns: one each for purchase rate, net rate, purchase
        ' discount, net discount and margin, three for supplier detail, plus one per godown.
        ' Example: purchase rate and supplier detail on, godown off, gives 1 + 3 = 4.
        If GetParameterDataTable("saleshowpurchaserate", False, 0) = 1 Then purchasehead = purchasehead + 1
        If GetParameterDataTable("saleshownetrate", False, 0) >= 1 Then purchasehead = purchasehead + 1
        If GetParameterDataTable("ShowSalePurchaseDis", False, 0) = True Then purchasehead = purchasehead + 1
        If GetParameterDataTable("ShowSalePurchaseNetDis", False, 0) = True Then purchasehead = purchasehead + 1
        If GetParameterDataTable("showsalemargin", False, 0) = True Then purchasehead = purchasehead + 1
        If GetParameterDataTable("showsalepurchasedetail", False, 0) = True Then purchasehead = purchasehead + 3
        If GetParameterDataTable("godown", False, 0) = True Then
            shnf = 0
            ' The godown count comes from this query, while headers and values later walk
            ' pms.Mytable6005. Both need the same number of godowns for the extra columns to line
            ' up.
            rs4 = pms.Db.OpenRecordset("select count(*) as pp from godown", Dao.RecordsetTypeEnum.dbOpenDynaset)
            If Not IsDBNull(rs4.Fields("pp").Value) Then
                shnf = rs4.Fields("pp").Value
            Else
                shnf = 0
            End If
            purchasehead = purchasehead + shnf
        End If

        Dim headerText(20) As String
        Dim partyname As String
        rate1 = myform.TextParty.Text
        pcode = 0
        ' The party code is the last space-separated token of the party text. Example: "RAM STORES
        ' 42" gives a last space at index 10, a substring from 11, "42", and pcode 42. With no
        ' space, LastIndexOf gives -1, the whole text is parsed, and a non-numeric name yields 0.
        If rate1 <> "" Then
            comma = rate1.LastIndexOf(" ") + 1
            pcode = Val(rate1.Substring(comma))
        End If

        rate1 = myform.TextPrd.Text
        ' Without a product there is nothing to list, so the function returns Nothing before
        ' touching the grid.
        If (rate1 = "") Then
            Exit Function
        End If
        ' The product number is taken from AccessibleDescription through Val; a missing or
        ' non-numeric value gives 0, which hides the grid below.
        pii = Val(myform.TextPrd.AccessibleDescription)
        temp = String.Empty
        ' The product's group billingon is read through ADO, with a null mapped to an empty
        ' string. An empty value hands the rate choice over to the party's own setting further
        ' down.
        temp = "select iif([group].[billingon] is null,'',[group].[billingon]) as BillingOn " & _
               " from product left join [group] on product.groupname=[group].[groupname] where product.pno1=" & pii
        rs2 = New ADODB.Recordset
        rs2.Open(temp, pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockUnspecified, -1)
        billingon = String.Empty
        billingon = rs2.Fields("BillingOn").Value
        rs2.Close()
        ' diststock selects the stock rows: 1 all batches, 2 only positive quantity, 3/4 by entry
        ' date ascending, 5/6 descending, 7/8 by expiry ascending, with the even modes also
        ' requiring quantity > 0. Any other value lists all batches.
        If GetParameterDataTable("diststock", False, 0) = 1 Then
            rs4 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & pii.ToString.Trim & ")", Dao.RecordsetTypeEnum.dbOpenDynaset)      'STOCK.ALL(PII)
        ElseIf GetParameterDataTable("diststock", False, 0) = 2 Then
            rs4 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & pii.ToString.Trim & " and quantity>0)", Dao.RecordsetTypeEnum.dbOpenDynaset)      'STOCK.NZERO(PII)
        ElseIf GetParameterDataTable("diststock", False, 0) = 3 Then
            rs4 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & pii.ToString.Trim & ")order by entdate asc", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 4 Then
            rs4 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & pii.ToString.Trim & " and quantity>0)order by entdate asc", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 5 Then
            rs4 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & pii.ToString.Trim & ")order by entdate desc", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 6 Then
            rs4 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & pii.ToString.Trim & " and quantity>0)order by entdate desc", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 7 Then
            rs4 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & pii.ToString.Trim & ")order by expdate asc", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 8 Then
            rs4 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & pii.ToString.Trim & " and quantity>0)order by expdate asc", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 11 Then
            ' (batchno=mbatch) is a Boolean in Access SQL, with True stored as -1 and False as 0,
            ' so ascending order puts the product's mbatch batch first. This join also supplies
            ' MBatch and the aliased Srate, Trate, MRate, IRate and PRate read for that batch in
            ' the loop.
            rs4 = pms.Db.OpenRecordset("select stock.*,product.mbatch as MBatch,product.salerate as Srate, Product.traderate as Trate,product.Mrp as MRate,product.Instrate as IRate, Product.PurchaseRate as PRate  from stock  left join product on stock.pno1 = product.pno1 where (stock.pno1=" & pii.ToString.Trim & ") order by (batchno=mbatch) ", Dao.RecordsetTypeEnum.dbOpenDynaset)
        ElseIf GetParameterDataTable("diststock", False, 0) = 12 Then
            rs4 = pms.Db.OpenRecordset("select stock.*,product.mbatch as MBatch,product.salerate as Srate, Product.traderate as Trate,product.Mrp as MRate,product.Instrate as IRate, Product.PurchaseRate as PRate  from stock  left join product on stock.pno1 = product.pno1 where (stock.pno1=" & pii.ToString.Trim & " and quantity>0) order by (batchno=mbatch) ", Dao.RecordsetTypeEnum.dbOpenDynaset)
        Else
            rs4 = pms.Db.OpenRecordset("select stock.* from stock where (pno1=" & pii.ToString.Trim & ")", Dao.RecordsetTypeEnum.dbOpenDynaset)      'STOCK.ALL(PII)
        End If
        ' A DAO dynaset's RecordCount is only reliable after visiting the last record, so the rows
        ' are counted by walking to EOF instead.
        If rs4.RecordCount > 0 Then rs4.MoveFirst()

        flag6 = 0
        While rs4.EOF = False
            flag6 += 1
            rs4.MoveNext()
        End While
        ' With no stock rows or no product number, the grid is hidden and focus returns to the
        ' product box.
        If flag6 = 0 Or pii <= 0 Then
            myform.Grid1.Visible = False
            myform.TextPrd.Focus()
        Else
            myform.Grid1.Visible = True
            myform.Grid1.Clear()            'GRID.FIXED
            myform.Grid1.FixedCols = 1
            ' headerText is 1-based: entry n becomes the caption of column n-1, so P.Tax lands in
            ' column 0, the batch name in 1 and Qty in 2.
            pcnt = 1
            headerText(pcnt) = "P.Tax"
            pcnt = pcnt + 1
            headerText(pcnt) = pms.batchName()
            pcnt = pcnt + 1
            headerText(pcnt) = "Qty"
            pcnt = pcnt + 1
            If GetParameterDataTable("useexpdate", False, 0) = True Then
                headerText(pcnt) = "Exp. Date"
                pcnt = pcnt + 1
            End If
            headerText(pcnt) = "MRP"
            pcnt = pcnt + 1
            headerText(pcnt) = "Scheme"
            pcnt = pcnt + 1
            headerText(pcnt) = "Sale"
            pcnt = pcnt + 1
            headerText(pcnt) = "Trade"
            pcnt = pcnt + 1
            headerText(pcnt) = "Inst."
            ' The fixed captions end at index 8, or 9 when Exp. Date is on, and adding
            ' purchasehead gives the column count, e.g. 9 + 4 = 13. Rows are one header, one per
            ' stock row and one total.
            myform.Grid1.set_Cols(pcnt + purchasehead)
            myform.Grid1.Rows = flag6 + 2
            flag1 = 0
            ' Optional captions follow at pcnt+1 onward, in the same order the row loop writes
            ' their values. Reordering one without the other mislabels columns.
            If purchasehead > 0 Then
                If GetParameterDataTable("saleshowpurchaserate", False, 0) = 1 Then
                    flag1 = flag1 + 1
                    headerText(pcnt + flag1) = "Purchase"
                End If
                If GetParameterDataTable("saleshownetrate", False, 0) >= 1 Then
                    flag1 = flag1 + 1
                    headerText(pcnt + flag1) = "Net Rate"
                End If
                If GetParameterDataTable("ShowSalePurchaseDis", False, 0) = True Then
                    flag1 = flag1 + 1
                    headerText(pcnt + flag1) = "Pur.Dis."
                End If
                If GetParameterDataTable("ShowSalePurchaseNetDis", False, 0) = True Then
                    flag1 = flag1 + 1
                    headerText(pcnt + flag1) = "Pur. Net Dis."
                End If
                If GetParameterDataTable("Showsalemargin", False, 0) = True Then
                    flag1 = flag1 + 1
                    headerText(pcnt + flag1) = "S. Margin"
                End If
                If GetParameterDataTable("Showsalepurchasedetail", False, 0) = True Then
                    flag1 = flag1 + 1
                    headerText(pcnt + flag1) = "Supplier"
                    flag1 = flag1 + 1
                    headerText(pcnt + flag1) = "Inv No."
                    flag1 = flag1 + 1
                    headerText(pcnt + flag1) = "Date"
                End If
                If GetParameterDataTable("godown", False, 0) = True Then
                    If pms.Mytable6005.RecordCount > 0 Then
                        pms.Mytable6005.MoveFirst()
                        While (pms.Mytable6005.EOF = False)
                            flag1 = flag1 + 1
                            headerText(pcnt + flag1) = pms.Mytable6005.Fields("godownname").Value
                            pms.Mytable6005.MoveNext()
                        End While
                    End If
                End If
            End If
            ' Writes every caption into row 0, mapping column i to headerText(i+1).
            For i = 0 To myform.Grid1.get_Cols() - 1
                myform.Grid1.Col = i
                myform.Grid1.Row = 0
                myform.Grid1.Text = headerText(i + 1)
            Next
            ' These fixed indexes match the layout with the Exp. Date column present: 3 expiry, 4
            ' MRP, 5 scheme, 6 rate, 7 trade, 8 inst., then 9 and 10 for the first two optional
            ' columns.
            myform.Grid1.set_ColWidth(0, 900)
            myform.Grid1.set_ColWidth(1, 1200)
            myform.Grid1.set_ColWidth(2, 1000) 'qty
            myform.Grid1.set_ColWidth(3, 1000) 'Exp. Date
            myform.Grid1.set_ColWidth(4, 1000) 'mrp
            myform.Grid1.set_ColWidth(6, 1000)
            myform.Grid1.set_ColWidth(7, 1000) 'trade
            myform.Grid1.set_ColWidth(8, 1000)
            myform.Grid1.set_ColWidth(11, 1000)
            myform.Grid1.set_ColWidth(12, 1000)
            Dim Dtrow() As DataRow
            ' A Pack setting of FieldValue1 = -1 shows the column at width 1000; any other value
            ' narrows it to 1, which effectively hides it. With no setting row, the width is left
            ' as it was.
            Dtrow = GetParameter2DataTable("FieldName1='SCHEME' And FiledUsedName='Pack'", False, 0, False)
            If Dtrow.Length > 0 Then
                If Dtrow(0)("FieldValue1").ToString = -1 Then
                    myform.Grid1.set_ColWidth(5, 1000) 'Scheme
                Else
                    myform.Grid1.set_ColWidth(5, 1) 'Scheme
                End If
            End If

            Dtrow = GetParameter2DataTable("FieldName1='PURCHASERATE' And FiledUsedName='Pack'", False, 0, False)
            If Dtrow.Length > 0 Then
                If Dtrow(0)("FieldValue1").ToString = -1 Then
                    myform.Grid1.set_ColWidth(9, 1000) 'prate
                Else
                    myform.Grid1.set_ColWidth(9, 1) 'prate
                End If
            End If
            Dtrow = GetParameter2DataTable("FieldName1='NETRATE' And FiledUsedName='Pack'", False, 0, False)
            If Dtrow.Length > 0 Then
                If Dtrow(0)("FieldValue1").ToString = -1 Then
                    myform.Grid1.set_ColWidth(10, 1000) 'netrate
                Else
                    myform.Grid1.set_ColWidth(10, 1) 'netrate
                End If
            End If

            myform.Grid1.set_ColAlignment(2, 7)
            myform.Grid1.set_ColAlignment(3, 7)
            myform.Grid1.set_ColAlignment(4, 7)
            myform.Grid1.set_ColAlignment(5, 7)
            myform.Grid1.set_ColAlignment(6, 7)
            myform.Grid1.set_ColAlignment(7, 7)
            myform.Grid1.set_ColAlignment(8, 7)
            myform.Grid1.set_ColAlignment(9, 7)
            myform.Grid1.set_ColAlignment(10, 7)

            lsitem = 1
            dis = 0
            ' Rewinds after the counting walk so the fill loop starts at the first stock row.
            If rs4.RecordCount > 0 Then rs4.MoveFirst()
            partyname = String.Empty
            While rs4.EOF = False
                pcnt = 0
                ' Looks up the product in Mytable8 by pno1. A stock row whose product is not found
                ' writes nothing and does not advance lsitem.
                pms.Mytable8.Seek("=", rs4.Fields("pno1").Value)
                If pms.Mytable8.NoMatch = False Then
                    ' The product's purchase tax is the default for column 0. It is replaced below
                    ' by the taxper of the newest purchase or transfer-in line.
                    item_Tax = pms.Mytable8.Fields("purchasetax").Value
                    partyname = ""
                    ' partyname is reused here to hold the product's mbatch for comparison with
                    ' this row's batch.
                    If Not IsDBNull(rs4.Fields("mbatch").Value) Then partyname = rs4.Fields("mbatch").Value
                    Pin = String.Empty
                    Pin = rs4.Fields("batchno").Value
                    ' For the mbatch batch, each rate comes from the product (joined aliases), and
                    ' a zero falls back to the stock row's own rate.
                    If Pin = partyname Then
                        chkselectedbatch = 1
                        If rs4.Fields("mrate").Value = 0 Then
                            mrate = rs4.Fields("mrp").Value
                        Else
                            mrate = rs4.Fields("mrate").Value
                        End If
                        If rs4.Fields("irate").Value = 0 Then
                            irate = rs4.Fields("instrate").Value
                        Else
                            irate = rs4.Fields("irate").Value
                        End If
                        If rs4.Fields("trate").Value = 0 Then
                            trate = rs4.Fields("traderate").Value
                        Else
                            trate = rs4.Fields("trate").Value
                        End If
                        If rs4.Fields("srate").Value = 0 Then
                            srate = rs4.Fields("salerate").Value
                        Else
                            srate = rs4.Fields("srate").Value
                        End If
                        If rs4.Fields("prate").Value = 0 Then
                            ' The purchase rate fallback adds excise, with a null excise counted
                            ' as 0; e.g. purchaserate 50 and excise 4 give 54.
                            prate = rs4.Fields("purchaserate").Value + IIf(IsDBNull(rs4.Fields("excise").Value), 0, rs4.Fields("excise").Value)
                        Else
                            prate = rs4.Fields("prate").Value
                        End If
                    Else
                        chkselectedbatch = 0
                        mrate = rs4.Fields("mrp").Value
                        irate = rs4.Fields("instrate").Value
                        trate = rs4.Fields("traderate").Value
                        srate = rs4.Fields("salerate").Value

                        ' For other batches, the stock row's rates are used, and PRateWExcise wins
                        ' when positive; otherwise purchaserate plus excise is used.
                        If rs4.Fields("PRateWExcise").Value > 0 Then
                            prate = rs4.Fields("PrateWExcise").Value
                        Else

                            prate = rs4.Fields("purchaserate").Value + IIf(IsDBNull(rs4.Fields("excise").Value), 0, rs4.Fields("excise").Value)
                        End If
                    End If

                    pcnt = pcnt + 1
                    ' pcnt is the running column index. The batch goes in column 1, and column 0
                    ' is filled with tax after the scheme lookup.
                    myform.Grid1.set_TextMatrix(lsitem, pcnt, rs4.Fields("batchno").Value) 'batch

                    pcnt = pcnt + 1
                    qty = rs4.Fields("quantity").Value
                    ' Whole quantities are shown as they are. Fractional ones are formatted to at
                    ' most three decimals, e.g. 2.5 shows "2.5" and 1.23456 shows "1.235". The
                    ' total dis adds the formatted value, so it matches what is displayed.
                    If Int(qty) = qty Then
                        myform.Grid1.set_TextMatrix(lsitem, pcnt, Val(rs4.Fields("quantity").Value.ToString))
                        dis = dis + rs4.Fields("quantity").Value
                        pcnt = pcnt + 1
                    Else
                        myform.Grid1.set_TextMatrix(lsitem, pcnt, Format(Val(rs4.Fields("quantity").Value.ToString), "########0.0##"))
                        dis = dis + Format(Val(rs4.Fields("quantity").Value.ToString), "########0.0##")
                        pcnt = pcnt + 1
                    End If
                    If GetParameterDataTable("useexpdate", False, 0) = True Then
                        myform.Grid1.set_TextMatrix(lsitem, pcnt, Format(CDate(rs4.Fields("expdate").Value), "MM/yyyy"))
                        pcnt = pcnt + 1
                    End If
                    myform.Grid1.set_TextMatrix(lsitem, pcnt, Format(mrate, "########0.00"))
                    pcnt = pcnt + 1
                    pno = rs4.Fields("pno1").Value
                    Pin = String.Empty
                    ' The batch number is reused for the SQL lookups below, where single quotes
                    ' are doubled to keep the string literal intact.
                    If Not IsDBNull(rs4.Fields("batchno").Value) Then Pin = rs4.Fields("batchno").Value
                    usescheme = String.Empty
                    flag2 = 0
                    flag = 0
                    ' Three lookups for this product and batch: opening stock, purchase lines and
                    ' transfer-in lines, the last two ordered by sno so MoveLast reaches the
                    ' highest sno.
                    rs3 = pms.Db.OpenRecordset("select prodstockopening.* from prodstockopening where (pno1=" & pno.ToString.Trim & " and batchno='" & Pin.Trim.Replace("'", "''") & "')", Dao.RecordsetTypeEnum.dbOpenDynaset)    'PRODSTOCK.SPECIFIC
                    rs1 = pms.Db.OpenRecordset("select purchasedetail.* from purchasedetail where (pno1=" & pno.ToString.Trim & " and batchno='" & Pin.Trim.Replace("'", "''") & "') order by sno", Dao.RecordsetTypeEnum.dbOpenDynaset)

                    rscount1 = pms.Db.OpenRecordset("select transferindetail.* from transferindetail where (pno1=" & pno.ToString.Trim & " and batchno='" & Pin.Trim.Replace("'", "''") & "') order by sno", Dao.RecordsetTypeEnum.dbOpenDynaset)
                    ' The last purchase line's sno gives the purchase header, whose sdate becomes
                    ' the purchase date for comparison.
                    If rs1.RecordCount > 0 Then
                        rs1.MoveLast(0)
                        ChkPurchasee = rs1.Fields("sno").Value
                        rscount = pms.Db.OpenRecordset("select purchase.sdate as pdate from purchase where sno = '" & ChkPurchasee.ToString.Trim.Replace("'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If Not IsDBNull(rscount.Fields("pdate").Value) Then
                            sdate = rscount.Fields("pdate").Value
                        End If
                    Else
                        flag2 = 1
                    End If
                    ' The same steps on transfer-in lines give sdate1, the latest transfer-in
                    ' date.
                    If rscount1.RecordCount > 0 Then
                        rscount1.MoveLast(0)
                        usesno = rscount1.Fields("sno").Value
                        rs5 = pms.Db.OpenRecordset("select transferin.sdate as tdate from transferin where sno = '" & usesno.Trim.Replace("'", "''") & "'", Dao.RecordsetTypeEnum.dbOpenDynaset)
                        If Not IsDBNull(rs5.Fields("tDate").Value) Then
                            sdate1 = rs5.Fields("tDate").Value
                        End If
                    Else
                        flag = 1
                    End If
                    ' The newer of purchase and transfer-in supplies tax and scheme; on equal
                    ' dates the purchase line is used.
                    If sdate >= sdate1 Then
                        If rs1.RecordCount > 0 Then
                            rs1.MoveLast(0)
                            If Not IsDBNull(rs1.Fields("taxper").Value) Then
                                item_Tax = rs1.Fields("taxper").Value
                            Else
                                item_Tax = ""
                            End If
                            If Len(rs1.Fields("scheme").Value) > 0 Then
                                usescheme = rs1.Fields("scheme").Value
                            Else
                                ' With no scheme text but free quantity, the scheme is built as
                                ' billed+free, dividing both counts by each candidate from 2 up to
                                ' the smaller count, each tried once.
                                If rs1.Fields("qtyfree").Value > 0 Then
                                    A1 = Int(rs1.Fields("qtybilled").Value)
                                    B1 = Int(rs1.Fields("qtyfree").Value)
                                    If A1 < B1 Then temprate = A1 Else temprate = B1
                                    A2 = A1
                                    B2 = B1
                                    G3 = 2
                                    ' Worked example: billed 10 and free 5 give a limit of 5.
                                    ' Candidates 2, 3 and 4 do not divide both, and 5 does, giving
                                    ' 2 and 1, so the scheme reads "2+1".
                                    While (G3 <= temprate)
                                        If A2 Mod G3 = 0 And B2 Mod G3 = 0 Then
                                            A2 = A2 / G3
                                            B2 = B2 / G3
                                            G3 = G3 + 1
                                        Else
                                            G3 = G3 + 1
                                        End If
                                    End While
                                    usescheme = Val(A2).ToString.Trim & "+" & Val(B2).ToString.Trim
                                End If
                            End If
                        End If
                    Else
                        ' Transfer-in branch: same tax and scheme derivation as the purchase
                        ' branch, read from the latest transfer-in line.
                        If rscount1.RecordCount > 0 Then
                            rscount1.MoveLast(0)
                            If Not IsDBNull(rscount1.Fields("taxper").Value) Then
                                item_Tax = rscount1.Fields("taxper").Value
                            Else
                                item_Tax = ""
                            End If
                            If Len(rscount1.Fields("scheme").Value) > 0 Then
                                usescheme = rscount1.Fields("scheme").Value
                            Else
                                If rscount1.Fields("qtyfree").Value > 0 Then
                                    A1 = Int(rscount1.Fields("qtybilled").Value)
                                    B1 = Int(rscount1.Fields("qtyfree").Value)
                                    If A1 < B1 Then temprate = A1 Else temprate = B1
                                    A2 = A1
                                    B2 = B1
                                    G3 = 2
                                    While (G3 <= temprate)
                                        If A2 Mod G3 = 0 And B2 Mod G3 = 0 Then
                                            A2 = A2 / G3
                                            B2 = B2 / G3
                                            G3 = G3 + 1
                                        Else
                                            G3 = G3 + 1
                                        End If
                                    End While
                                    usescheme = Val(A2).ToString.Trim & "+" & Val(B2).ToString.Trim
                                End If
                            End If
                        End If
                    End If
                    ' When the batch has neither purchase nor transfer-in lines, the opening-stock
                    ' scheme is shown, or an empty cell if it is null.
                    If flag2 = 1 And flag = 1 Then
                        If Not IsDBNull(rs3.Fields("scheme").Value) Then
                            myform.Grid1.set_TextMatrix(lsitem, pcnt, rs3.Fields("scheme").Value)
                            pcnt = pcnt + 1
                        Else
                            myform.Grid1.set_TextMatrix(lsitem, pcnt, "")
                            pcnt = pcnt + 1
                        End If
                    Else
                        myform.Grid1.set_TextMatrix(lsitem, pcnt, usescheme)
                        pcnt = pcnt + 1
                    End If
                    ' The tax is written only now so that the taxper found above, not only the
                    ' product default, reaches column 0.
                    myform.Grid1.set_TextMatrix(lsitem, 0, item_Tax)
                    pms.Mytable3.Seek("=", pcode)
                    ' The group's billingon picks which rate fills the Sale column, matched
                    ' case-insensitively against salerate, traderate, instrate, mrp and
                    ' purchaserate.
                    If billingon <> "" Then
                        If billingon.ToLower = "salerate" Then rate = srate
                        If billingon.ToLower = "traderate" Then rate = trate
                        If billingon.ToLower = "instrate" Then rate = irate
                        If billingon.ToLower = "mrp" Then rate = mrate
                        If billingon.ToLower = "purchaserate" Then rate = prate
                    Else
                        ' Without a group setting, the party found by pcode decides; a null party
                        ' setting or an unknown party falls back to the sale rate.
                        pms.Mytable3.Seek("=", pcode)
                        If pms.Mytable3.NoMatch = False Then
                            If pms.Mytable3.Fields("billingon").Value Is DBNull.Value Then
                                rate = srate
                            Else
                                partybillingon = pms.Mytable3.Fields("billingon").Value.ToString.Trim
                                If partybillingon.ToLower = "salerate" Then rate = srate
                                If partybillingon.ToLower = "traderate" Then rate = trate
                                If partybillingon.ToLower = "instrate" Then rate = irate
                                If partybillingon.ToLower = "mrp" Then rate = mrate
                                If partybillingon.ToLower = "purchaserate" Then rate = prate
                            End If
                        Else
                            rate = srate
                        End If
                    End If

                    ' The column captioned Sale holds the chosen billing rate, which can be trade,
                    ' inst., MRP or purchase rate depending on the setting.
                    myform.Grid1.set_TextMatrix(lsitem, pcnt, pms.DecimalUpto24Num(rate))
                    pcnt = pcnt + 1
                    myform.Grid1.set_TextMatrix(lsitem, pcnt, pms.DecimalUpto24Num(trate))
                    pcnt = pcnt + 1
                    myform.Grid1.set_TextMatrix(lsitem, pcnt, pms.DecimalUpto24Num(irate))
                    pcnt = pcnt + 1


                    ' flag now counts optional value columns written for this row, mirroring flag1
                    ' in the header code so each value lands under its caption.
                    flag = 0
                    If GetParameterDataTable("saleshowpurchaserate", False, 0) = 1 Then
                        myform.Grid1.set_TextMatrix(lsitem, pcnt + flag, pms.DecimalUpto24Num(prate))
                        flag = flag + 1
                    End If
                    If GetParameterDataTable("saleshownetrate", False, 0) >= 1 Then
                        myform.Grid1.set_TextMatrix(lsitem, pcnt + flag, pms.DecimalUpto24Num(Val(rs4.Fields("netrate").Value.ToString)))
                        flag = flag + 1
                    End If
                    If (GetParameterDataTable("ShowSalePurchaseDis", False, 0)) = True Then
                        ' A non-zero stock discount is shown directly; otherwise the discountper
                        ' of the last purchase line for this batch is shown.
                        If rs4.Fields("discount").Value <> 0 Then
                            myform.Grid1.set_TextMatrix(lsitem, pcnt + flag, Format(Val(rs4.Fields("discount").Value.ToString), "########0.00"))
                        Else
                            rs1 = pms.Db.OpenRecordset("select purchasedetail.* from purchasedetail where (pno1=" & pno.ToString.Trim & " and batchno='" & Pin.Trim.Replace("'", "''") & "') order by sno,pno1", Dao.RecordsetTypeEnum.dbOpenDynaset)
                            If rs1.RecordCount > 0 Then
                                rs1.MoveLast(0)
                                myform.Grid1.set_TextMatrix(lsitem, pcnt + flag, Format(Val(rs1.Fields("discountper").Value.ToString), "########0.00"))
                            End If
                        End If
                        flag = flag + 1
                    End If
                    If GetParameterDataTable("ShowSalePurchasenetDis", False, 0) = True Then
                        calcrate = 0
                        ' Net discount as a percent of purchase rate: purchaserate 100 and netrate
                        ' 90 give 100 - 90 = 10.00.
                        calcrate = (100 - ((rs4.Fields("netrate").Value / rs4.Fields("purchaserate").Value) * 100))
                        myform.Grid1.set_TextMatrix(lsitem, pcnt + flag, Format(calcrate, "########0.00"))
                        flag = flag + 1
                    End If
                    If GetParameterDataTable("ShowSalemargin", False, 0) = True Then
                        calcrate = 0
                        ' Margin over purchase rate from the stock row: salerate 120 and
                        ' purchaserate 100 give (20/100)*100 = 20.00. It uses the stock rates, not
                        ' the billing rate chosen above.
                        calcrate = ((rs4.Fields("salerate").Value - rs4.Fields("purchaserate").Value) / rs4.Fields("purchaserate").Value) * 100
                        myform.Grid1.set_TextMatrix(lsitem, pcnt + flag, Format(calcrate, "########0.00"))
                        flag = flag + 1
                    End If
                    If GetParameterDataTable("ShowSalePurchaseDetail", False, 0) = True Then
                        ' Supplier detail takes the first row of purchases containing this batch
                        ' ordered newest first, filling three columns: party name, sno/invno and
                        ' date.
                        usesdate = "select purchase.sno,purchase.invno,purchase.sdate,party.pname from purchase inner join party on purchase.pcode = party.pcode where purchase.sno in (select purchasedetail.sno from purchasedetail where pno1 = " & rs4.Fields("pno1").Value.ToString.Trim & " and batchno = '" & rs4.Fields("batchno").Value.ToString.Replace("'", "''") & "')" & " order by sdate desc"
                        dim4 = pms.Db.OpenRecordset(usesdate, Dao.RecordsetTypeEnum.dbOpenDynaset)
                        myform.Grid1.set_TextMatrix(lsitem, pcnt + flag, dim4.Fields("pname").Value)
                        ' Str leaves a leading space for non-negative numbers, which LTrim removes
                        ' before invno is appended.
                        myform.Grid1.set_TextMatrix(lsitem, pcnt + flag + 1, LTrim(Str(dim4.Fields("sno").Value)) & "/" & dim4.Fields("invno").Value)
                        If Not IsDBNull(dim4.Fields("sdate").Value) Then
                            myform.Grid1.set_TextMatrix(lsitem, pcnt + flag + 2, Format(dim4.Fields("sdate").Value, "dd/MM/yy"))
                        Else
                            myform.Grid1.set_TextMatrix(lsitem, pcnt + flag + 2, "")
                        End If
                        flag = flag + 3
                    End If
                    ' One column per godown, walked in the same order as the header loop, each
                    ' holding this batch's stock from StockPno1BatchGodown.
                    If pms.Mytable6005.RecordCount > 0 And GetParameterDataTable("godown", False, 0) = True Then
                        pms.Mytable6005.MoveFirst()
                        While (pms.Mytable6005.EOF = False)
                            gdnstock = 0
                            gdnstock = StockPno1BatchGodown(pno, Pin, pms.Mytable6005.Fields("godownname").Value)
                            myform.Grid1.set_TextMatrix(lsitem, pcnt + flag, gdnstock)
                            flag = flag + 1
                            pms.Mytable6005.MoveNext()
                        End While
                    End If

                    lsitem = lsitem + 1
                End If
                ' Moves on to the next stock row; the explicit EOF check ends the loop as soon as
                ' the last row is passed.
                rs4.MoveNext()
                If rs4.EOF Then Exit While
            End While

            ' The total quantity goes under Qty in the row after the last written one. With three
            ' listed batches of 5, 2.5 and 10, row 4 shows 17.50.
            myform.Grid1.set_TextMatrix(lsitem, 2, Format(dis, "########0.00"))
            ' The return value is 1 only when the grid ends up visible; otherwise it stays
            ' Nothing.
            If myform.Grid1.Visible = True Then
                myform.Grid1.Focus()
                DistributionGridAdd_SP = 1
            End If
            ' The current cell is set to the first data row's batch cell and coloured lime.
            myform.Grid1.Row = 1
            myform.Grid1.Col = 1
            myform.Grid1.CellBackColor = Color.Lime

            ' Locals are reset to Nothing, which means zero or empty for value types. This drops
            ' the function's references to its recordsets and has no effect on the grid or the
            ' return value.
            gdnstock = Nothing
            dis = Nothing
            rs4 = Nothing
            A1 = Nothing
            A2 = Nothing
            B1 = Nothing
            B2 = Nothing
            qty = Nothing
            mrate = Nothing
            temp = Nothing
            trate = Nothing
            irate = Nothing
            prate = Nothing
            temprate = Nothing
            calcrate = Nothing
            sdate = Nothing
            rs3 = Nothing
            rs1 = Nothing
            rscount1 = Nothing
            flag = Nothing
            flag2 = Nothing
            usescheme = Nothing
            srate = Nothing
            item_Tax = Nothing
            item3 = Nothing
            lsitem = Nothing
            G3 = Nothing
            chkselectedbatch = Nothing
            dim4 = Nothing
            rate = Nothing
            sdate1 = Nothing
            usesdate = Nothing
            usesno = Nothing
            comma = Nothing
            pcnt = Nothing
            rscount = Nothing
            rs5 = Nothing
            flag1 = Nothing
            flag6 = Nothing
            shnf = Nothing
            purchasehead = Nothing
            ChkPurchasee = Nothing
            i = Nothing
            partyname = Nothing
            rs2 = Nothing
            billingon = Nothing
            Pin = Nothing
            pii = Nothing
            pno = Nothing
            pcode = Nothing
            headerText = Nothing
            rate1 = Nothing
        End If
    End Function


End Module
