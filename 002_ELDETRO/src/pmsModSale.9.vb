' Validates a sale grid row against stock and builds the data for printing sale invoices through
' Crystal Reports. Sk_ValidStockCodeForSale looks up the row's product number and batch in Stock,
' joined to Product, and fills the row's dates, rates and tax percent from the matched stock row.
' SK_SalePrintPreview clears the scratch table temp3 and writes one summary row per invoice into
' it: tax lines, bill adjustments, extra adjustments, balance and amount in words. It then loads
' ten tables into a DataSet, in the same order as the report's tables, and shows the report in a
' modal viewer. Both routines use On Error Resume Next, so a failing statement is skipped and the
' routine carries on.
Partial Module pmsModSale
    ''' <summary>
    ''' Reads the product number from column 19 and the batch from column 2. It returns False only
    ''' when both are present and no matching stock row exists. A row with no product or a blank
    ''' batch returns True untouched. A matched row with zero or negative quantity shows a message
    ''' and still returns True, leaving the other cells as they were.
    ''' </summary>
    Public Function Sk_ValidStockCodeForSale(ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Rw As Integer, ByVal FRM As Object) As Boolean
        On Error Resume Next
        Dim FORM As Object = FRM
        Dim L_Pno1 As Long = 0
        Dim L_BatchNo As String = ""
        L_Pno1 = Val(P_Tgt.TextMatrix(P_Rw, 19))
        L_BatchNo = P_Tgt.TextMatrix(P_Rw, 2)
        If Val(L_Pno1) > 0 And LTrim(RTrim(L_BatchNo)) <> "" Then
            Dim L_StockDataTable As New DataTable
            Dim L_SqlQuery As String = ""

            ' The batch has its apostrophes doubled so it stays inside the SQL literal. The LEFT
            ' JOIN keeps the stock row even when Product has no match, which gives a null tax
            ' percent.
            L_SqlQuery = "Select Stock.*,Product.SaleTax As Taxper From Stock" & _
                         " LEFT JOIN Product On Stock.Pno1 = Product.Pno1" & _
                         " Where Stock.Pno1 = (" & L_Pno1 & ")" & _
                         " And Stock.batchno = '" & Replace(L_BatchNo, "'", "''") & "'"
            L_StockDataTable = pmsCommon.pmsReturnDataTable(L_SqlQuery)
            Dim L_Stock As Double = 0

            ' If several stock rows match the product and batch, only the first is used.
            If L_StockDataTable.Rows.Count > 0 Then
                L_Stock = L_StockDataTable.Rows(0)("Quantity")
                If Val(L_Stock) > 0 Then
                    ' A null date clears the cell rather than leaving a value from an earlier
                    ' item. A set date is shown as two-digit month and four-digit year.
                    If IsDBNull(L_StockDataTable.Rows(0)("Mfgdate")) <> True Then
                        P_Tgt.TextMatrix(P_Rw, 3) = Format(L_StockDataTable.Rows(0)("Mfgdate"), "MM/yyyy")
                    Else
                        P_Tgt.TextMatrix(P_Rw, 3) = ""
                    End If
                    If IsDBNull(L_StockDataTable.Rows(0)("Expdate")) <> True Then
                        P_Tgt.TextMatrix(P_Rw, 4) = Format(L_StockDataTable.Rows(0)("Expdate"), "MM/yyyy")
                    Else
                        P_Tgt.TextMatrix(P_Rw, 4) = ""
                    End If
                    ' The format gives two decimals and at least one integer digit, so 12.5 shows
                    ' as "12.50" and 0 shows as "0.00".
                    P_Tgt.TextMatrix(P_Rw, 5) = Format(L_StockDataTable.Rows(0)("Mrp"), "########0.00")
                    P_Tgt.TextMatrix(P_Rw, 6) = Format(L_StockDataTable.Rows(0)("PurchaseRate"), "########0.00")
                    P_Tgt.TextMatrix(P_Rw, 7) = Format(L_StockDataTable.Rows(0)("SaleRate"), "########0.00")
                    ' Column 12 receives the product's sale tax percent exactly as stored, without
                    ' formatting.
                    P_Tgt.TextMatrix(P_Rw, 12) = L_StockDataTable.Rows(0)("TaxPer")
                Else
                    MsgBox("Nil Stock !!!", MsgBoxStyle.Information)
                End If
                Sk_ValidStockCodeForSale = True
            Else
                Sk_ValidStockCodeForSale = False
            End If
            L_StockDataTable.Dispose()
        Else
            Sk_ValidStockCodeForSale = True
        End If
        FORM = Nothing
    End Function
    ''' <summary>
    ''' P_Invno is a comma-separated list of invoice numbers. P_MTable and P_Dtable are the master
    ''' and detail table names, placed straight into the SQL. NoOfCopies decides how many copy rows
    ''' the report gets, and a ShowCurBal above zero adds the party's running balance.
    ''' </summary>
    Sub SK_SalePrintPreview(ByVal P_RptName As String, ByVal P_Invno As String, Optional ByVal P_Invtype As String = "", Optional ByVal P_MTable As String = "", Optional ByVal P_Dtable As String = "", Optional ByVal P_Type As Long = 0, Optional ByVal P_PrtSetup As Long = 0, Optional ByVal P_Papersize As Long = 0, Optional ByVal P_Height As Long = 0, Optional ByVal P_Width As Long = 0, Optional ByVal P_Orientation As Long = 0, Optional ByVal P_Top As Long = 0, Optional ByVal P_Bottom As Long = 0, Optional ByVal P_Left As Long = 0, Optional ByVal P_Right As Long = 0, Optional ByVal NoOfCopies As Integer = 1, Optional ByVal P_ProdOrder As Integer = 0, Optional ByVal ShowCurBal As Integer = 0)
        On Error Resume Next
        Dim CN As Object = New Object
        CN = pmsCommon.pmsOpenConnection()

        Dim L_Sq As String = ""
        Dim i As Integer
        ' Builds the list of copy numbers for the Pcopymaster IN clause. For example, 3 copies
        ' gives "1,2,3", and the report gets one copy row for each.
        If NoOfCopies = 1 Then
            L_Sq = 1
        Else
            For i = 1 To NoOfCopies
                If L_Sq = "" Then
                    L_Sq = i
                Else
                    L_Sq = L_Sq & "," & i
                End If
            Next
        End If

        Dim L_SaleDataAdp As Object, L_ModelDataAdp As Object

        L_SaleDataAdp = pmsCommon.pmsGetDataAdapterType()
        L_ModelDataAdp = pmsCommon.pmsGetDataAdapterType()

        Dim L_Inv As String = "", L_Invno() As String = Nothing, L_StrTmp As String = ""
        L_Inv = P_Invno
        ' L_Invno keeps the raw numbers for the per-invoice queries, while P_Invno is rewritten as
        ' a quoted list for the IN clauses further on. For example, "S1,S2" becomes "'S1','S2'".
        ' Spaces after a comma are kept inside the quotes.
        L_Invno = Split(L_Inv, ",")
        Dim k As Integer
        Dim l As Integer
        For k = LBound(L_Invno) To UBound(L_Invno)
            If L_StrTmp = "" Then
                L_StrTmp = "'" & Replace(L_Invno(k), "'", "''") & "'"
            Else
                L_StrTmp = L_StrTmp & "," & "'" & Replace(L_Invno(k), "'", "''") & "'"
            End If
        Next k
        P_Invno = L_StrTmp

        ' temp3 is emptied first so that the report only sees the rows written in this run, one
        ' per invoice.
        pmsCommon.pmsRunQuery("delete from temp3")

        Dim L_RsAdjBill As New DataTable

        Dim L_TaxdetailDataTable As DataTable
        Dim L_AccountName As String = "", L_TaxonAmt As String = "", L_TaxAmt As String = "", L_TotalTaxOnAmt As Double = 0, L_TotalTaxAmt As Double = 0
        Dim L_CurBal As Double = 0, L_Date As Date
        Dim L_AdjBillNo As String = "", L_AdjBillDate As String = "", L_AdjBillGross As String = "", L_AdjAmt As String = "", L_AdjBalance As String = "", L_pCode As Double = 0
        Dim L_PrintComapnyAccountCurrentBalanceAfterThisEntry As String = ""

        Dim L_Dt As DataTable

        For i = LBound(L_Invno) To UBound(L_Invno)
            '---------------For taxDetils------------------------------------------------------
            Call SK_InvTaxDetail(L_Invno(i), CN, "SALE")
            '---------------For Bill Adjust----------------------------------------------------
            L_AdjBillNo = ""
            L_AdjBillDate = ""
            L_AdjBillGross = ""
            L_AdjAmt = ""
            L_AdjBalance = ""
            Dim L_CdTmp As New Collections.Specialized.ListDictionary
            ' The helper's results are read back from the returned dictionary by key, not from the
            ' ByRef arguments passed in.
            L_CdTmp = Sk_BillAdjustmentDetail_Sql(L_Invno(i), 1, CN, L_AdjBillNo, L_AdjBillDate, L_AdjBillGross, L_AdjAmt, L_AdjBalance, Nothing, Nothing)
            L_AdjBillNo = L_CdTmp("P_AdjNo")
            L_AdjBillDate = L_CdTmp("P_AdjDate")
            L_AdjBillGross = L_CdTmp("P_AdjGross")
            L_AdjAmt = L_CdTmp("P_AdjAmt")
            L_AdjBalance = L_CdTmp("P_AdjBalance")
            '---------------------------------------------------------------------------------
            L_TaxdetailDataTable = New DataTable
            ' Only Type=1 tax detail rows are used. Each invoice's account names and amounts are
            ' joined with vbCr so that a single report field prints one tax line per row.
            L_TaxdetailDataTable = pmsCommon.pmsReturnDataTable("Select * From Invtaxdetail Where Invno = '" & Replace(L_Invno(i), "'", "''") & "' And Type=1")
            L_AccountName = ""
            L_TaxonAmt = ""
            L_TaxAmt = ""
            L_TotalTaxOnAmt = 0
            L_TotalTaxAmt = 0
            For l = 0 To L_TaxdetailDataTable.Rows.Count - 1
                If L_AccountName = "" Then
                    L_AccountName = L_TaxdetailDataTable.Rows(l)("Accountname").ToString
                Else
                    L_AccountName = L_AccountName & vbCr & L_TaxdetailDataTable.Rows(l)("Accountname").ToString
                End If
                If L_TaxonAmt = "" Then
                    ' Two rows with TaxOnAmt 100 and 50 give "100.00", then a vbCr, then "50.00".
                    ' L_TotalTaxOnAmt becomes 150.
                    L_TaxonAmt = Format(Val(L_TaxdetailDataTable.Rows(l)("TaxOnAmt")), "########0.00")
                Else
                    L_TaxonAmt = L_TaxonAmt & vbCr & Format(Val(L_TaxdetailDataTable.Rows(l)("TaxOnAmt")), "########0.00")
                End If
                If L_TaxAmt = "" Then
                    L_TaxAmt = Format(Val(L_TaxdetailDataTable.Rows(l)("TaxAmt")), "########0.00")
                Else
                    L_TaxAmt = L_TaxAmt & vbCr & Format(Val(L_TaxdetailDataTable.Rows(l)("TaxAmt")), "########0.00")
                End If
                L_TotalTaxOnAmt = Val(L_TotalTaxOnAmt) + Val(L_TaxdetailDataTable.Rows(l)("TaxOnAmt"))
                L_TotalTaxAmt = Val(L_TotalTaxAmt) + Val(L_TaxdetailDataTable.Rows(l)("TaxAmt"))
            Next
            '//CURRENT BALANCE
            L_Dt = New DataTable
            ' The balance is asked for as of the day after the invoice date, so that it includes
            ' this invoice's own entries. If several sale rows match, the last one decides pcode
            ' and the balance.
            L_Dt = pmsCommon.pmsReturnDataTable("select invdate,pcode,printcopy from sale where Invno = '" & Replace(L_Invno(i), "'", "''") & "'")
            For l = 0 To L_Dt.Rows.Count - 1
                L_pCode = L_Dt.Rows(l)("pcode")
                L_Date = L_Dt.Rows(l)("invdate")
                L_Date = L_Date.AddDays(1)
                If ShowCurBal > 0 Then
                    L_CurBal = Module2.ReturnBalance(L_pCode, L_Date, CN, 1, Nothing, Nothing)
                Else
                    L_CurBal = 0
                End If
            Next
            ' A negative balance is printed as a positive credit: -250.5 becomes "250.50 Cr.".
            ' Zero or positive prints as debit.
            If L_CurBal < 0 Then
                L_PrintComapnyAccountCurrentBalanceAfterThisEntry = Format((Val(L_CurBal) * -1), "######0.00") & " Cr."
            Else
                L_PrintComapnyAccountCurrentBalanceAfterThisEntry = Format(L_CurBal, "#######0.00") & " Dr."
            End If

            Dim L_extraadjaccount1 As String = "", L_ExtraAdjOnAmount1 As String = "", L_ExtraAdjOnAmountPer1 As String = "", L_ExtraAdjAmount1 As String = "", L_ExtraAdjRemarks1 As String = ""
            Dim L_CdTmp2 As New Collections.Specialized.ListDictionary
            L_CdTmp2 = P_ExtraAdjustmentPrintWindows(L_Invno(i), "SALE", L_extraadjaccount1, L_ExtraAdjOnAmount1, L_ExtraAdjOnAmountPer1, L_ExtraAdjAmount1, L_ExtraAdjRemarks1, CN)
            L_extraadjaccount1 = L_CdTmp2("P_TExtraAdjAccount")
            L_ExtraAdjOnAmount1 = L_CdTmp2("P_TExtraAdjOnAmount")
            L_ExtraAdjOnAmountPer1 = L_CdTmp2("P_TExtraAdjOnAmountPer")
            L_ExtraAdjAmount1 = L_CdTmp2("P_TExtraAdjAmount")
            L_ExtraAdjRemarks1 = L_CdTmp2("P_TExtraAdjRemarks")

            Dim ob = pmsCommon.pmsGetCommandBuilderType(L_SaleDataAdp)
            Dim L_Str3 As String = ""
            Dim L_DtGross As New DataTable
            L_DtGross.Clear()
            ' The amount in words comes from the invoice gross. If no sale row is found, it stays
            ' empty.
            L_DtGross = pmsCommon.pmsReturnDataTable("select gross from sale where invno='" & Replace(L_Invno(i), "'", "''") & "'")

            If L_DtGross.Rows.Count > 0 Then
                Dim L_AmtGross As Double
                L_AmtGross = Val(L_DtGross.Rows(0)("gross"))
                L_Str3 = RupeesInWords(L_AmtGross)
            End If

            ' All text values except the formatted numbers have their apostrophes doubled. The tax
            ' totals and pcode are put in unquoted as numbers.
            Dim L_Str2 As String = "Insert into temp3(invno,accname,acconamt,acctax,totalontaxamt,totaltaxamt,pcode,curbal,adjbillno,adjbilldate,adjbillgross,adjamt,adjbalance, extraadjaccount,ExtraAdjOnAmount,extraadjonamountper,extraadjamount,extraadjremarks,amtinwords)" & _
                    "values('" & Replace(L_Invno(i), "'", "''") & "','" & Replace(L_AccountName, "'", "''") & "','" & L_TaxonAmt & "','" & L_TaxAmt & "'," & Format(L_TotalTaxOnAmt, "########0.00") & "," & Format(L_TotalTaxAmt, "########0.00") & "," & L_pCode & ",'" & L_PrintComapnyAccountCurrentBalanceAfterThisEntry & "','" & _
                    Replace(L_AdjBillNo, "'", "''") & "','" & Replace(L_AdjBillDate, "'", "''") & "','" & Replace(L_AdjBillGross, "'", "''") & "','" & Replace(L_AdjAmt, "'", "''") & "','" & Replace(L_AdjBalance, "'", "''") & "','" & _
                    Replace(L_extraadjaccount1, "'", "''") & "','" & Replace(L_ExtraAdjOnAmount1, "'", "''") & "','" & Replace(L_ExtraAdjOnAmountPer1, "'", "''") & "','" & Replace(L_ExtraAdjAmount1, "'", "''") & "','" & Replace(L_ExtraAdjRemarks1, "'", "''") & "','" & Replace(L_Str3, "'", "''") & "')"
            pmsCommon.pmsRunQuery(L_Str2)
        Next

        L_Dt = New DataTable
        ' Pairs each Sizedata row with a detail row by position, since both are sorted by Pno1 and
        ' Batchno. The n-th Sizedata row takes the recpos of the n-th detail row. If there are
        ' fewer detail rows, no update runs for that row.
        L_Dt = pmsCommon.pmsReturnDataTable("Select * From Sizedata Where recordof = 'SALE' And Rno IN( " & P_Invno & ") Order By Pno1,Batchno,Autono")
        Dim L_snoCount As Integer = 0
        For l = 0 To L_Dt.Rows.Count - 1
            Dim L_Daat2 As New DataTable
            L_Daat2 = pmsCommon.pmsReturnDataTable("Select * From " & P_Dtable & " Where Invno IN( " & P_Invno & ") Order By Pno1,Batchno,Recpos")
            Dim j As Integer = 0
            For k = 0 To L_Daat2.Rows.Count() - 1
                If Val(j) = Val(L_snoCount) Then
                    Call pmsCommon.pmsRunQuery("update Sizedata set RecPos=" & L_Daat2.Rows(k)("recpos").ToString)
                    Exit For
                End If
                j = j + 1
            Next
            L_snoCount = L_snoCount + 1
        Next

        ' Each query fills one DataSet table, and the order here must match the report's table
        ' order 0 to 9. Only the master query is limited to the chosen invoices; the others load
        ' whole tables and rely on the report's links to them.
        Dim L_SqlSaleQuery As String = "SELECT * from " & P_MTable & " WHERE invno in (" & P_Invno & ") ORDER BY sale.csno"
        Dim L_SqlDetailQuery As String = "SELECT * from " & P_Dtable
        Dim L_SqlPartyQuery As String = "SELECT * FROM Party"
        Dim L_SqlProductQuery As String = "Select * From Product"
        Dim L_SqlStockQuery As String = "Select * From Stock"
        Dim L_SqlCompanyQuery As String = "Select * From Company"
        ' L_Sq is the copy list built above, so the report repeats the invoice once for each copy
        ' row returned.
        Dim L_SqlCopyQuery As String = "Select * From Pcopymaster Where  Pcopyno In (" & L_Sq & ")"
        Dim L_SqlSizeQuery As String = "Select * From Sizedata Where recordof = 'SALE'"
        Dim L_SqlUnitQuery As String = "Select * From Unit"
        Dim L_QrySale1 As String = "SELECT * FROM TEMP3"

        Dim L_Ds As New DataSet

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_SqlSaleQuery)
        L_Ds.Tables.Add(L_Dt)

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_SqlDetailQuery)
        L_Ds.Tables.Add(L_Dt)

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_SqlPartyQuery)
        L_Ds.Tables.Add(L_Dt)

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_SqlProductQuery)
        L_Ds.Tables.Add(L_Dt)

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_SqlStockQuery)
        L_Ds.Tables.Add(L_Dt)

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_SqlCompanyQuery)
        L_Ds.Tables.Add(L_Dt)

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_SqlCopyQuery)
        L_Ds.Tables.Add(L_Dt)

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_SqlSizeQuery)
        L_Ds.Tables.Add(L_Dt)

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_SqlUnitQuery)
        L_Ds.Tables.Add(L_Dt)

        L_Dt = New DataTable
        L_Dt = pmsCommon.pmsReturnDataTable(L_QrySale1)
        L_Ds.Tables.Add(L_Dt)

        Dim l_ReportDocument As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        With l_ReportDocument
            ' The report file is looked up by name in the application's startup folder.
            .FileName = Application.StartupPath & "\" & P_RptName
            ' Data sources are bound by position. A report whose tables are in a different order
            ' would get the wrong data in each table.
            .Database.Tables(0).SetDataSource(L_Ds.Tables(0))
            .Database.Tables(1).SetDataSource(L_Ds.Tables(1))
            .Database.Tables(2).SetDataSource(L_Ds.Tables(2))
            .Database.Tables(3).SetDataSource(L_Ds.Tables(3))
            .Database.Tables(4).SetDataSource(L_Ds.Tables(4))
            .Database.Tables(5).SetDataSource(L_Ds.Tables(5))
            .Database.Tables(6).SetDataSource(L_Ds.Tables(6))
            .Database.Tables(7).SetDataSource(L_Ds.Tables(7))
            .Database.Tables(8).SetDataSource(L_Ds.Tables(8))
            .Database.Tables(9).SetDataSource(L_Ds.Tables(9))
            ' Refresh and VerifyDatabase run after every source is bound, and the viewer is given
            ' the document before the dialog opens. ShowDialog blocks until the preview is closed.
            .Refresh()
            .VerifyDatabase()
            Sk_FrmReport.Sk_CViewer.RefreshReport()
            Sk_FrmReport.Sk_CViewer.ReportSource = l_ReportDocument
            Sk_FrmReport.ShowDialog()
        End With
    End Sub

End Module
