' Connects the program to an Access .accdb database and binds many module-level DAO table-type
' recordsets to named tables, then loads start-up flags from the parameter store. When re is 1,
' the old DAO, ADO and OleDb handles are closed and new engines and connections are created before
' the recordsets are opened. For any other value of re, the existing Db is reused and only the
' recordsets are opened again. Afterwards the parameter table gets at least one row, Seek indexes
' are set on the busiest tables, and three behaviour flags are read. A timestamped trace of each
' stage is gathered in Estr and written both to 5OPENDB.TXT and to WriteLogjk.
Partial Module pms
    ''' <summary>
    ''' A value of 1 for re requests a full reconnect. Any other value relies on Db already holding
    ''' an open database from an earlier Dbopen(1), and only opens the table recordsets on it again.
    ''' </summary>
    Public Sub Dbopen(ByVal re As Integer)
        ' Every runtime error in the procedure jumps to L0, whose Resume Next carries on at the
        ' statement after the failing one. So a table that fails to open leaves its variable
        ' holding whatever it held before, and the procedure keeps going.
        On Error GoTo L0

        Dim k As Integer
        Dim d As String = String.Empty
        Dim Ustr As String = String.Empty
        Dim Estr As String = String.Empty
        Dim pstr As String = String.Empty
        Dim D_pwd1 As String

        '************************
        '*****DAO DATABASE OBJECT******
        '************************
        If re = 1 Then
            ' Existing DAO handles and both ADO connections are closed, and both DAO engines
            ' reset, before any replacement is created, because the assignments below overwrite
            ' these same global variables.
            CloseGlobalDaoHandles()
            SafeCloseAdoConnection(G_Con)
            SafeCloseAdoConnection(G_Con2)
            ResetDefaultDaoEngine()
            ResetAccessDaoEngine()

            DAODBEngine_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine()

            ' AccessApplication_definst also gets its own new DBEngine, separate from
            ' DAODBEngine_definst. Only DAODBEngine_definst is used below to open Db.
            AccessApplication_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine

            ' Estr starts a fresh trace here only on a full reconnect. With other values of re it
            ' begins empty and collects just the table-opening stages.
            Estr = "Opening G_Con " & Format(Now, "dd/MM/yy hh:mm:ss")

            G_Con = New ADODB.Connection

            ' G_Con (ADO) and G_con1 (OleDb) are both opened from the same ADOStrcnn connection
            ' string, giving two more connections to the data beside the DAO Db.
            G_Con.Open(ADOStrcnn, Options:=-1)

            G_con1 = New OleDb.OleDbConnection(ADOStrcnn)
            ' Open is called only when the connection is not already open, since opening an open
            ' connection raises an error.
            If G_con1.State <> ConnectionState.Open Then G_con1.Open()

            Estr = Estr & vbCrLf & "Opening G_Con End " & Format(Now, "dd/MM/yy hh:mm:ss")

            Estr = Estr & vbCrLf & "Setting Workspace(0) " & Format(Now, "dd/MM/yy hh:mm:ss")

            ' The password handed to OpenDatabase is whatever JK_GetRuntimeAccdbPassword returns
            ' for the file and D_pwd. An empty result gives an empty connect string; otherwise the
            ' value is sent as ";pwd=" followed by it.
            D_pwd1 = JK_GetRuntimeAccdbPassword(fileName & ".accdb", D_pwd)
            ' OpenDatabase appends ".accdb" to fileName and opens it non-exclusive and not
            ' read-only through Workspaces(0) of the new engine. Every recordset below is opened
            ' on this Db.
            Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(fileName & ".accdb", False, False, If(D_pwd1 = "", "", ";pwd=" & D_pwd1))

            Estr = Estr & vbCrLf & "Setting Workspace(0) End" & Format(Now, "dd/MM/yy hh:mm:ss")

            ' This stage header is added only on a full reconnect. With other values of re, the
            ' first trace entry is the "Tables -1 End" line.
            Estr = Estr & vbCrLf & "Opening DAO Tables -1 " & Format(Now, "dd/MM/yy hh:mm:ss")

        End If

        ' Each table is opened as a dbOpenTable recordset, the type that supports Index and Seek.
        ' The table name paired with each global variable decides which table that variable
        ' reaches wherever it is read, so pairs must not be swapped.
        Mytable = Db.OpenRecordset("purchase", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1 = Db.OpenRecordset("purchasedetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable2 = Db.OpenRecordset("stock", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3 = Db.OpenRecordset("party", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4 = Db.OpenRecordset("unit", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable5 = Db.OpenRecordset("sale", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6 = Db.OpenRecordset("saledetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable7 = Db.OpenRecordset("group", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable8 = Db.OpenRecordset("product", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Dim i As Integer
        ' For a table-type recordset, RecordCount is the table's row count. G_PRODSELECTIONTABLE
        ' is therefore True exactly when product has at least one row: 0 rows gives False, 12 rows
        ' gives True.
        i = Mytable8.RecordCount
        If i > 0 Then
            G_PRODSELECTIONTABLE = True
        Else
            G_PRODSELECTIONTABLE = False
        End If

        ' Each stage appends a start and an end time to Estr, so the written trace shows how long
        ' each group of tables took to open.
        Estr = Estr & vbCrLf & "Opening DAO Tables -1 End " & Format(Now, "dd/MM/yy hh:mm:ss")

        Estr = Estr & vbCrLf & "Opening DAO Tables -2 " & Format(Now, "dd/MM/yy hh:mm:ss")

        mytable9 = Db.OpenRecordset("money", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable10 = Db.OpenRecordset("moneydetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        mytable11 = Db.OpenRecordset("voucher", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable12 = Db.OpenRecordset("taxsaledetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable13 = Db.OpenRecordset("voucherdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable17 = Db.OpenRecordset("StockTransfer", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Estr = Estr & vbCrLf & "Opening DAO Tables -2 End" & Format(Now, "dd/MM/yy hh:mm:ss")

        Estr = Estr & vbCrLf & "Opening DAO Tables -3 " & Format(Now, "dd/MM/yy hh:mm:ss")

        Mytable18 = Db.OpenRecordset("credit", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable19 = Db.OpenRecordset("creditdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable20 = Db.OpenRecordset("groupaccount", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable29 = Db.OpenRecordset("dsm", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable30 = Db.OpenRecordset("rsm", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable31 = Db.OpenRecordset("asm", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable32 = Db.OpenRecordset("msr", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable50 = Db.OpenRecordset("state", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable51 = Db.OpenRecordset("area", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable52 = Db.OpenRecordset("district", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable70 = Db.OpenRecordset("taxplan", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable80 = Db.OpenRecordset("target", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable81 = Db.OpenRecordset("targetdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable82 = Db.OpenRecordset("inventory", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable83 = Db.OpenRecordset("inventorydetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable84 = Db.OpenRecordset("transit", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable85 = Db.OpenRecordset("transitdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable86 = Db.OpenRecordset("readytodispatch", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable87 = Db.OpenRecordset("readytodispatchdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable88 = Db.OpenRecordset("partyshare", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable89 = Db.OpenRecordset("partysharedetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable301 = Db.OpenRecordset("pack", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable302 = Db.OpenRecordset("packdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable303 = Db.OpenRecordset("challan", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable304 = Db.OpenRecordset("challandetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable305 = Db.OpenRecordset("sample", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable306 = Db.OpenRecordset("sampledetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable310 = Db.OpenRecordset("comp", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable311 = Db.OpenRecordset("prodcompdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        ' The largest group ends here. Every OpenRecordset in it follows the same pattern, and a
        ' failure on one table does not prevent the later ones from opening, because of the
        ' handler set at the top.
        Estr = Estr & vbCrLf & "Opening DAO Tables -3 End " & Format(Now, "dd/MM/yy hh:mm:ss")

        Estr = Estr & vbCrLf & "Opening DAO Tables -4 " & Format(Now, "dd/MM/yy hh:mm:ss")

        Mytable312 = Db.OpenRecordset("order", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable313 = Db.OpenRecordset("orderdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable314 = Db.OpenRecordset("taxpurchasedetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)


        Mytable315 = Db.OpenRecordset("scheme", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable317 = Db.OpenRecordset("discount", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable319 = Db.OpenRecordset("prodstockopening", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable321 = Db.OpenRecordset("adjustvalue", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable323 = Db.OpenRecordset("openingbalance", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable325 = Db.OpenRecordset("purchaseplan", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable327 = Db.OpenRecordset("message", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable328 = Db.OpenRecordset("parameter", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable329 = Db.OpenRecordset("salesreturndetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable330 = Db.OpenRecordset("toutreturndetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable331 = Db.OpenRecordset("commtt", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable332 = Db.OpenRecordset("commttdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable333 = Db.OpenRecordset("temp1", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable334 = Db.OpenRecordset("temp", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)


        Estr = Estr & vbCrLf & "Opening DAO Tables -4 End " & Format(Now, "dd/MM/yy hh:mm:ss")

        Estr = Estr & vbCrLf & "Opening DAO Tables -5 " & Format(Now, "dd/MM/yy hh:mm:ss")

        Mytable335 = Db.OpenRecordset("voucherheadadj", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable33111 = Db.OpenRecordset("LR", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable33112 = Db.OpenRecordset("lrDetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable340 = Db.OpenRecordset("packreturndetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)


        Mytable341 = Db.OpenRecordset("BillSeries", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable342 = Db.OpenRecordset("Quotreturndetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable701 = Db.OpenRecordset("meeting", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        mytable888 = Db.OpenRecordset("journal", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable889 = Db.OpenRecordset("journaldetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable890 = Db.OpenRecordset("mjournal", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable891 = Db.OpenRecordset("mjournaldetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable100 = Db.OpenRecordset("config", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1000 = Db.OpenRecordset("company", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1001 = Db.OpenRecordset("companyorder", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1002 = Db.OpenRecordset("companyorderdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable1003 = Db.OpenRecordset("companyscheme", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1004 = Db.OpenRecordset("companyschemedetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable1101 = Db.OpenRecordset("transferout", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1102 = Db.OpenRecordset("transferoutdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1201 = Db.OpenRecordset("transferin", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1202 = Db.OpenRecordset("transferindetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1300 = Db.OpenRecordset("debit", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1301 = Db.OpenRecordset("debitdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable1500 = Db.OpenRecordset("lettermaster", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1600 = Db.OpenRecordset("letter", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable3101 = Db.OpenRecordset("breakage", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3102 = Db.OpenRecordset("breakagedetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3103 = Db.OpenRecordset("surplus", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3104 = Db.OpenRecordset("surplusdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3105 = Db.OpenRecordset("shortage", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3106 = Db.OpenRecordset("shortagedetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3107 = Db.OpenRecordset("hold", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3108 = Db.OpenRecordset("holddetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3109 = Db.OpenRecordset("release", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3110 = Db.OpenRecordset("releasedetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4101 = Db.OpenRecordset("replacein", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4102 = Db.OpenRecordset("replaceindetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4103 = Db.OpenRecordset("replaceout", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4104 = Db.OpenRecordset("replaceoutdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4105 = Db.OpenRecordset("inventorydetailtransitsale", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4106 = Db.OpenRecordset("inventorydetailtransittout", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable6001 = Db.OpenRecordset("orderin", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6002 = Db.OpenRecordset("orderindetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6003 = Db.OpenRecordset("interestrate", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6005 = Db.OpenRecordset("godown", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable6007 = Db.OpenRecordset("Quotation", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6008 = Db.OpenRecordset("QuotationDetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Coupon1 = Db.OpenRecordset("coupon", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Coupon2 = Db.OpenRecordset("coupondetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Coupon3 = Db.OpenRecordset("coupon1", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Coupon4 = Db.OpenRecordset("coupon1detail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        MyYear1 = Db.OpenRecordset("fyear", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        MyYear2 = Db.OpenRecordset("fyeardetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytablebvat = Db.OpenRecordset("BVatValue", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Estr = Estr & vbCrLf & "Opening DAO Tables -5 End" & Format(Now, "dd/MM/yy hh:mm:ss")

        Estr = Estr & vbCrLf & "Opening DAO Tables -6 " & Format(Now, "dd/MM/yy hh:mm:ss")

        Mytable900 = Db.OpenRecordset("distributionparameter", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable901 = Db.OpenRecordset("distributionpara", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable970 = Db.OpenRecordset("mdi_menu", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable980 = Db.OpenRecordset("reportf6_menu", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable990 = Db.OpenRecordset("reportf7_menu", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Estr = Estr & vbCrLf & "Opening DAO Tables -6 End" & Format(Now, "dd/MM/yy hh:mm:ss")

        Estr = Estr & vbCrLf & "Opening DAO Tables -7 " & Format(Now, "dd/MM/yy hh:mm:ss")

        ' Ensures the parameter table has at least one row. With existing rows, the first becomes
        ' the current record. An empty table gets one blank row added and saved.
        If Mytable328.RecordCount > 0 Then
            Mytable328.MoveFirst()
        Else
            Mytable328.AddNew()
            Mytable328.Update(1)
        End If

        Estr = Estr & vbCrLf & "Opening DAO Tables -7  End " & Format(Now, "dd/MM/yy hh:mm:ss")

        Estr = Estr & vbCrLf & "Opening Sk_ProdSelectionTbl -8 " & Format(Now, "dd/MM/yy hh:mm:ss")
        Estr = Estr & vbCrLf & "Opening Sk_ProdSelectionTbl -8 End " & Format(Now, "dd/MM/yy hh:mm:ss")

        Estr = Estr & vbCrLf & "Opening Sk_RefreshProdSelRsd -9 " & Format(Now, "dd/MM/yy hh:mm:ss")
        ' Sk_RefreshProdSelRsd runs only after the product recordset and G_PRODSELECTIONTABLE have
        ' been set, and is called with both arguments 0.
        Sk_RefreshProdSelRsd(0, 0)
        Estr = Estr & vbCrLf & "Opening Sk_RefreshProdSelRsd -9 End " & Format(Now, "dd/MM/yy hh:mm:ss")


        Estr = Estr & vbCrLf & "Checking Parameter2 -10 " & Format(Now, "dd/MM/yy hh:mm:ss")
        Dim DrParameter2() As DataRow
        ' GetParameter2DataTable returns the rows matching the filter expression. An empty array
        ' means the setting is absent and the Else defaults apply; when rows exist, only the first
        ' is read.
        DrParameter2 = GetParameter2DataTable("FieldName1='FULLSCREEN'", False, 0, False)
        If DrParameter2.Length > 0 Then
            ' FieldValue1 is compared as a number. 0 turns full screen off; 2 turns on both full
            ' screen and fill; any other number, e.g. 1, turns on full screen without fill. A
            ' missing row behaves like 0.
            If DrParameter2(0)("FieldValue1").ToString = 0 Then
                PMSFullScreen = False
                PMSFullScreenFill = False
            ElseIf DrParameter2(0)("FieldValue1").ToString = 2 Then
                PMSFullScreen = True
                PMSFullScreenFill = True
            Else
                PMSFullScreen = True
                PMSFullScreenFill = False
            End If
        Else
            PMSFullScreen = False
            PMSFullScreenFill = False
        End If

        ' AutoVerifyStock is cleared before the lookup, so it ends as 1 only when a stored value
        ' of 1 is found. For example, "1" gives 1, while "0", "5" or no row all give 0.
        AutoVerifyStock = 0
        DrParameter2 = GetParameter2DataTable("FieldName1='AUTOVERIFYSTOCK'", False, 0, False)
        If DrParameter2.Length > 0 Then
            If DrParameter2(0)("fieldvalue1").ToString = 1 Then
                AutoVerifyStock = 1
            Else
                AutoVerifyStock = 0
            End If
        Else
            AutoVerifyStock = 0
        End If

        ' USEEMILAN follows the same rule: asMdlXML.UseEMilan becomes True only for a stored value
        ' of 1, and stays False for any other value or no row.
        DrParameter2 = GetParameter2DataTable("FieldName1='USEEMILAN'", False, 0, False)
        If DrParameter2.Length > 0 Then
            If DrParameter2(0)("FieldValue1").ToString = 1 Then
                asMdlXML.UseEMilan = True
            Else
                asMdlXML.UseEMilan = False
            End If
        Else
            asMdlXML.UseEMilan = False
        End If

        ' Index names the table index that Seek will use on each recordset, and it can only be set
        ' on table-type recordsets. Each name must exist on its table, or the assignment raises an
        ' error that the handler skips. Ten recordsets get a default index here.
        Mytable.Index = "purchase1"
        Mytable1.Index = "purchasedetail1"
        Mytable2.Index = "stock1"
        Mytable3.Index = "party1"
        Mytable5.Index = "sale1"
        Mytable6.Index = "saledetail1"
        mytable11.Index = "voucher1"
        mytable9.Index = "money1"
        Mytable8.Index = "product1"
        Mytable901.Index = "distributionpara1"

        ' asCheckMultiWindow is called only after the flags above have been loaded from the
        ' parameter store.
        Call asCheckMultiWindow()
        Estr = Estr & vbCrLf & "Checking Parameter2 -10 End" & Format(Now, "dd/MM/yy hh:mm:ss")

        ' The previous trace file in the application directory is deleted first, so 5OPENDB.TXT
        ' holds only this run's Estr text.
        If IO.File.Exists(My.Application.Info.DirectoryPath & "\" & "5OPENDB.TXT") Then
            IO.File.Delete(My.Application.Info.DirectoryPath & "\" & "5OPENDB.TXT")
        End If
        ' The writer is closed straight after writing, so the file is flushed and released before
        ' the same text is passed on to WriteLogjk.
        Dim objWriter3 As IO.StreamWriter = IO.File.CreateText(My.Application.Info.DirectoryPath & "\" & "5OPENDB.TXT")
        objWriter3.Write(Estr)
        objWriter3.Close()
        objWriter3 = Nothing
        ' WriteLogjk receives the same Estr text together with True and the procedure name
        ' "Dbopen".
        WriteLogjk(Estr, True, "Dbopen")

        ' Locals are reset before leaving. Exit Sub keeps the normal path from running into the L0
        ' label, which is meant to be reached only through an error.
        d = vbNullString
        k = 0
        Estr = vbNullString
        Ustr = vbNullString
        i = 0
        pstr = vbNullString
        Exit Sub

L0:
        ' Resume Next continues at the statement after the one that failed, so the remaining
        ' tables, indexes and settings are still processed after any error.
        Resume Next
    End Sub


End Module
