' Dbopen rebuilds the module's shared database state. It first releases any earlier DAO, ADO and
' OleDb handles and starts fresh DAO engine objects. It then opens the ADO and OleDb connections
' when a connection string is present, and opens the password-protected accdb through DAO. Every
' table is bound to a module-level table-type recordset, and display and stock flags are read from
' parameter rows. Errors are handled by resuming at the next statement, so a failing step is
' skipped and the rest still runs. As a result, callers can find some recordsets or flags left as
' they were before the call.
Imports ADOX
Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access.Dao
Imports Microsoft.Office.Interop
Imports Dao = Microsoft.Office.Interop.Access.Dao
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports RaldeLor.DLLCALL
Imports System.Security
Imports System.Data.SqlClient
Imports System.Net.Http
Imports System.Windows.Forms.DataVisualization.Charting

Imports System.Web.Script.Serialization
Imports System.Drawing.Printing
Imports Newtonsoft.Json

Partial Module pms

    ''' <summary>
    ''' Can be called again to reopen everything. Existing handles are released before new ones are
    ''' created, so the module never holds two sets of global connections at once.
    ''' </summary>
    Sub Dbopen()
        ' During teardown a handle that is already closed or was never opened may raise an error.
        ' Resume Next lets the remaining close and reset calls still run.
        On Error Resume Next
        objErr.pmsDeleteExceptionTrackerFilejk("pms_DbOpen")
        Dim rsmygroup As Object
        Dim strsc As String = String.Empty
        Dim recct As Integer
        Dim strPackUnitCode As String = String.Empty
        Dim strPackQtyCode As String = String.Empty

        Dim rsMyComp As Object

        ' The order matters: recordsets and databases held in globals are closed first, then the
        ' three connections, and only then are both engine variables reset and replaced.
        CloseGlobalDaoHandles()
        SafeCloseAdoConnection(G_Con)
        SafeCloseOleDbConnection(G_con1)
        SafeCloseAdoConnection(G_Con2)
        ResetDefaultDaoEngine()
        ResetAccessDaoEngine()
        ' Both default-instance variables become new DBEngine objects. Only DAODBEngine_definst is
        ' used below to open the database.
        DAODBEngine_definst = New DBEngine
        AccessApplication_definst = New DBEngine

        ' From here errors jump to eLine, which only does Resume Next. The statement that raised
        ' is skipped and control goes on. For example, a table missing from the file leaves its
        ' recordset variable unassigned, but the later tables still open.
        On Error GoTo eLine
        G_Con = New ADODB.Connection

AccessProvider:

        ' The ADO connection and the OleDb connection share the same connection string and are
        ' opened only when ADOStrcnn is set. The exempted-product parameter check runs only after
        ' both are open, and only in this case.
        If ADOStrcnn IsNot Nothing Then
            G_Con.Open(ADOStrcnn)
            G_con1 = New OleDb.OleDbConnection(ADOStrcnn)
            G_con1.Open()
            EnsureSaleAllowExemptedProdForRegisterPartyPara("")
        End If

        ' The password is looked up for the same file name that is opened on the next line. An
        ' empty result means the database is opened without a connect string.
        Dim accessPwd As String = JK_GetRuntimeAccdbPassword(fileName & ".accdb", D_pwd)

        ' OpenDatabase is called with exclusive False and read-only False, so other users can
        ' share the file and writes are allowed. The ";pwd=" connect string supplies the Access
        ' database password.
        Db = DAODBEngine_definst.Workspaces(0).OpenDatabase(fileName & ".accdb", False, False, If(accessPwd = "", "", ";pwd=" & accessPwd))
        ' Every table is opened as dbOpenTable, the DAO recordset type that supports the Index
        ' property and Seek. The index assignments at the end depend on this.
        Mytable = Db.OpenRecordset("purchase", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1 = Db.OpenRecordset("purchasedetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable2 = Db.OpenRecordset("stock", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3 = Db.OpenRecordset("party", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4 = Db.OpenRecordset("unit", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable5 = Db.OpenRecordset("sale", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6 = Db.OpenRecordset("saledetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable7 = Db.OpenRecordset("group", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable8 = Db.OpenRecordset("product", Dao.RecordsetTypeEnum.dbOpenTable)
        Dim intCountRecords As Integer
        ' For a table-type recordset, RecordCount is the row count of the whole table.
        ' G_PRODSELECTIONTABLE is therefore True as soon as product holds one row, and False when
        ' it holds none.
        intCountRecords = Mytable8.RecordCount
        If intCountRecords > 0 Then
            G_PRODSELECTIONTABLE = True
        Else
            G_PRODSELECTIONTABLE = False
        End If
        mytable9 = Db.OpenRecordset("money", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable10 = Db.OpenRecordset("moneydetail", Dao.RecordsetTypeEnum.dbOpenTable)
        mytable11 = Db.OpenRecordset("voucher", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable12 = Db.OpenRecordset("taxsaledetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable13 = Db.OpenRecordset("voucherdetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable17 = Db.OpenRecordset("StockTransfer", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable18 = Db.OpenRecordset("credit", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable19 = Db.OpenRecordset("creditdetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable20 = Db.OpenRecordset("groupaccount", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable29 = Db.OpenRecordset("dsm", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable30 = Db.OpenRecordset("rsm", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable31 = Db.OpenRecordset("asm", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable32 = Db.OpenRecordset("msr", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable50 = Db.OpenRecordset("state", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable51 = Db.OpenRecordset("area", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable52 = Db.OpenRecordset("district", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable70 = Db.OpenRecordset("taxplan", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable80 = Db.OpenRecordset("target", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable81 = Db.OpenRecordset("targetdetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable82 = Db.OpenRecordset("inventory", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable83 = Db.OpenRecordset("inventorydetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable84 = Db.OpenRecordset("transit", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable85 = Db.OpenRecordset("transitdetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable86 = Db.OpenRecordset("readytodispatch", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable87 = Db.OpenRecordset("readytodispatchdetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable88 = Db.OpenRecordset("partyshare", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable89 = Db.OpenRecordset("partysharedetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable301 = Db.OpenRecordset("pack", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable302 = Db.OpenRecordset("packdetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable303 = Db.OpenRecordset("challan", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable304 = Db.OpenRecordset("challandetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable305 = Db.OpenRecordset("sample", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable306 = Db.OpenRecordset("sampledetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable310 = Db.OpenRecordset("comp", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable311 = Db.OpenRecordset("prodcompdetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable312 = Db.OpenRecordset("order", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable313 = Db.OpenRecordset("orderdetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable314 = Db.OpenRecordset("taxpurchasedetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable315 = Db.OpenRecordset("scheme", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable317 = Db.OpenRecordset("discount", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable319 = Db.OpenRecordset("prodstockopening", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable321 = Db.OpenRecordset("adjustvalue", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable323 = Db.OpenRecordset("openingbalance", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable325 = Db.OpenRecordset("purchaseplan", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable327 = Db.OpenRecordset("message", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable328 = Db.OpenRecordset("parameter", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable329 = Db.OpenRecordset("salesreturndetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable330 = Db.OpenRecordset("toutreturndetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable331 = Db.OpenRecordset("commtt", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable332 = Db.OpenRecordset("commttdetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable335 = Db.OpenRecordset("voucherheadadj", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable33111 = Db.OpenRecordset("LR", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable33112 = Db.OpenRecordset("LRDetail", Dao.RecordsetTypeEnum.dbOpenTable)


        Mytable340 = Db.OpenRecordset("packreturndetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable341 = Db.OpenRecordset("BillSeries", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable342 = Db.OpenRecordset("Quotreturndetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable701 = Db.OpenRecordset("meeting", Dao.RecordsetTypeEnum.dbOpenTable)

        ' These four calls use RecordsetTypeEnum without the Dao prefix. The name resolves through
        ' the imported Access.Dao namespace to the same enum as the other calls.
        mytable888 = Db.OpenRecordset("journal", RecordsetTypeEnum.dbOpenTable)
        Mytable889 = Db.OpenRecordset("journaldetail", RecordsetTypeEnum.dbOpenTable)
        Mytable890 = Db.OpenRecordset("mjournal", RecordsetTypeEnum.dbOpenTable)
        Mytable891 = Db.OpenRecordset("mjournaldetail", RecordsetTypeEnum.dbOpenTable)

        '-------------------------------Added on 15 jan 2005 -----------------------------'
        Mytable100 = Db.OpenRecordset("config", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable1000 = Db.OpenRecordset("company", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1001 = Db.OpenRecordset("companyorder", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1002 = Db.OpenRecordset("companyorderdetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1003 = Db.OpenRecordset("companyscheme", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1004 = Db.OpenRecordset("companyschemedetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable1101 = Db.OpenRecordset("transferout", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1102 = Db.OpenRecordset("transferoutdetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable1201 = Db.OpenRecordset("transferin", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1202 = Db.OpenRecordset("transferindetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable1300 = Db.OpenRecordset("debit", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1301 = Db.OpenRecordset("debitdetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable1500 = Db.OpenRecordset("lettermaster", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1600 = Db.OpenRecordset("letter", Dao.RecordsetTypeEnum.dbOpenTable)


        Mytable3101 = Db.OpenRecordset("breakage", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3102 = Db.OpenRecordset("breakagedetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable3103 = Db.OpenRecordset("surplus", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3104 = Db.OpenRecordset("surplusdetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable3105 = Db.OpenRecordset("shortage", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3106 = Db.OpenRecordset("shortagedetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable3107 = Db.OpenRecordset("hold", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3108 = Db.OpenRecordset("holddetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable3109 = Db.OpenRecordset("release", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3110 = Db.OpenRecordset("releasedetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable4101 = Db.OpenRecordset("replacein", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4102 = Db.OpenRecordset("replaceindetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4103 = Db.OpenRecordset("replaceout", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4104 = Db.OpenRecordset("replaceoutdetail", Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable4105 = Db.OpenRecordset("inventorydetailtransitsale", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable4106 = Db.OpenRecordset("inventorydetailtransittout", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6001 = Db.OpenRecordset("orderin", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6002 = Db.OpenRecordset("orderindetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6003 = Db.OpenRecordset("interestrate", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6005 = Db.OpenRecordset("godown", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6007 = Db.OpenRecordset("Quotation", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6008 = Db.OpenRecordset("QuotationDetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Coupon1 = Db.OpenRecordset("coupon", Dao.RecordsetTypeEnum.dbOpenTable)
        Coupon2 = Db.OpenRecordset("coupondetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Coupon3 = Db.OpenRecordset("coupon1", Dao.RecordsetTypeEnum.dbOpenTable)
        Coupon4 = Db.OpenRecordset("coupon1detail", Dao.RecordsetTypeEnum.dbOpenTable)

        MyYear1 = Db.OpenRecordset("fyear", Dao.RecordsetTypeEnum.dbOpenTable)
        MyYear2 = Db.OpenRecordset("fyeardetail", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytablebvat = Db.OpenRecordset("BVatValue", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable900 = Db.OpenRecordset("distributionparameter", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable901 = Db.OpenRecordset("distributionpara", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable970 = Db.OpenRecordset("mdi_menu", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable980 = Db.OpenRecordset("reportf6_menu", Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable990 = Db.OpenRecordset("reportf7_menu", Dao.RecordsetTypeEnum.dbOpenTable)
        '_____________________________________________________________________________________'

        If Mytable328.RecordCount > 0 Then
            Mytable328.MoveFirst()
        Else
            Mytable328.AddNew()
            Mytable328.Update(1, False)
        End If


        '---------------------------------------------------
        Dim X As Integer = 0
        Dim Y As Integer = 0
        ' X and Y both start at 0 before being passed to the product-selection refresh.
        Sk_RefreshProdSelRsd(X, Y)
        '---------------------------------------------------

        Dim gridId As Integer
        Dim fieldValue As Double
        Dim rows As DataRow()
        Dim fieldName As String

        ' The filter matches parameter rows whose FieldName1 is FULLSCREEN. Only the first
        ' returned row is used, so any duplicate rows are ignored.
        fieldName = "FieldName1='FULLSCREEN'"
        rows = GetParameter2DataTable(fieldName, False, 0, False)
        If rows.Length > 0 Then
            ' The string value is compared with a number, so VB converts it to a number first. "0"
            ' turns full screen off, "2" turns on full screen with fill, and any other number,
            ' such as "1", gives full screen without fill.
            If rows(0).Item("FieldValue1").ToString() = 0 Then
                PMSFullScreen = False
                PMSFullScreenFill = False
            ElseIf (rows(0).Item("FieldValue1").ToString()) = 2 Then
                PMSFullScreen = True
                PMSFullScreenFill = True
            Else
                PMSFullScreen = True
                PMSFullScreenFill = False
            End If
            Dim ty As String
            ' The design height comes from the FiledValue2 column, spelled as it stands.
            ' Convert.ToString turns DBNull into an empty string, so a null or empty cell gives 0.
            ' A value of "768" gives 768.
            ty = Convert.ToString(rows(0).Item("FiledValue2"))
            If String.IsNullOrEmpty(ty) Then
                PmsDesignY = 0
            Else
                PmsDesignY = CDbl(rows(0).Item("FiledValue2").ToString())

            End If
            ' The design width is read the same way from the FiledUsedName column. Empty or null
            ' gives 0; otherwise the text is converted with CDbl.
            ty = Convert.ToString(rows(0).Item("FiledUsedName"))
            If String.IsNullOrEmpty(ty) Then
                PmsDesignX = 0
            Else
                PmsDesignX = CDbl(rows(0).Item("FiledUsedName").ToString())
            End If

        Else
            ' When no FULLSCREEN row exists, both flags are turned off. PmsDesignX and PmsDesignY
            ' are not touched in that case and keep whatever they held before.
            PMSFullScreen = False
            PMSFullScreenFill = False
        End If
        ' The flag is cleared before the lookup. It ends as 1 only when the AUTOVERIFYSTOCK value
        ' converts to exactly 1; a value such as 2 or 0.5 leaves it at 0.
        AutoVerifyStock = 0
        fieldName = "FieldName1='AUTOVERIFYSTOCK'"
        rows = GetParameter2DataTable(fieldName, False, 0, False)
        If rows.Length > 0 Then
            ' The column name is lower case here. DataRow column lookups by name are
            ' case-insensitive, so this reads the same FieldValue1 column as the other lookups.
            If CDbl(rows(0).Item("fieldvalue1").ToString()) = 1 Then
                AutoVerifyStock = 1
            Else
                AutoVerifyStock = 0
            End If
        Else
            AutoVerifyStock = 0
        End If


        fieldName = "FieldName1='USEEMILAN'"
        rows = GetParameter2DataTable(fieldName, False, 0, False)
        If rows.Length > 0 Then
            ' UseEMilan follows the same rule: True only when the USEEMILAN value is numerically
            ' 1. It is False for any other value and when the row is missing.
            If CDbl(rows(0).Item("FieldValue1").ToString()) = 1 Then
                UseEMilan = True
            Else
                UseEMilan = False
            End If
        Else
            UseEMilan = False
        End If


        ' These indexes are set last, after the recordsets exist, and select the index that later
        ' Seek calls on each table will use. Only these tables and distributionpara get an index
        ' here; the others keep none.
        Mytable.Index = "purchase1"
        Mytable1.Index = "purchasedetail1"
        Mytable2.Index = "stock1"
        Mytable3.Index = "party1"
        Mytable5.Index = "sale1"
        Mytable6.Index = "saledetail1"
        mytable11.Index = "voucher1"
        mytable9.Index = "money1"
        Mytable8.Index = "product1"

        ' The distributionpara recordset is Mytable901, not Mytable900, which is bound to
        ' distributionparameter.
        Mytable901.Index = "distributionpara1"
        ' Runs only after the connections, the recordsets and the parameter flags are all in
        ' place.
        asCheckMultiWindow()
        ' Keeps the normal path from falling through into the error handler label.
        Exit Sub
eLine:
        ' Sends control back to the statement after the one that failed. Together with the GoTo at
        ' the start of the open phase, this makes the whole open phase behave like On Error Resume
        ' Next.
        Resume Next
    End Sub

End Module
