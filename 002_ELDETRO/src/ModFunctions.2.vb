' LoadMain sets up the shared database state the rest of the program works on. It either builds
' its own connection string or copies one from a caller-supplied ADO connection, and opens the
' global ADO connection G_Con. It then opens the same Access file a second time through DAO and
' binds many module-level recordset fields, one per table. Code elsewhere reads these globals
' (G_Con, Db, the Mytable fields, WArea, fileName, D_pwd), so this routine has to run before them.
' Errors are suppressed throughout, so a failed step leaves its globals unchanged instead of
' raising.
Imports PMSWNET.pms
Imports System.Windows.Forms
Imports PMSWNET.pmsWNetConstants
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.IO.Compression
Imports System.Security.AccessControl
Imports Microsoft.Office.Interop
Imports System.ServiceProcess

Partial Module ModFunctions

    ''' <summary>
    ''' Passing Nothing takes the default path, which is based on the application directory. Passing
    ''' a connection reuses its connection string, and the file name, folder and password for the
    ''' DAO open are derived from the opened connection's properties.
    ''' </summary>
    Public Sub LoadMain(Optional ByVal G_conx As ADODB.Connection = Nothing)
        ' Any failure is skipped and execution continues with the next line: a bad path, a wrong
        ' password or a missing table. An assignment whose call failed never happens, so that
        ' variable keeps whatever value it held before.
        On Error Resume Next
        Dim dbname1 As String = String.Empty

        If IsNothing(G_conx) Then
            WArea = My.Application.Info.DirectoryPath

            ' fileName is kept without an extension because ".accdb" is appended when the DAO
            ' database is opened below.
            fileName = WArea & "\" & "pms1"
            ADOStrcnn = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source= accdb;Persist Security Info=False"
            vatConStr = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & WArea & "\" & dbname1 & ".accdb;Jet OLEDB:Database Password=" & D_pwd
            ' A new connection object is created on each call, so an earlier G_Con is replaced
            ' rather than reused.
            G_Con = New ADODB.Connection

            G_Con.Open(ADOStrcnn)
        Else
            ADOStrcnn = G_conx.ConnectionString
            vatConStr = G_conx.ConnectionString
            G_Con = New ADODB.Connection
            G_Con.Open(ADOStrcnn)

            ' Property indexes are read by position, and the value at 63 is stored as the password
            ' that is later passed to the DAO open.
            D_pwd = CStr(G_Con.Properties(63).Value)
            ' The code treats property 7 as a full file path. The text before the last "." becomes
            ' fileName, and the text before the last "\" becomes WArea. For example,
            ' "C:\Data\pms1.accdb" gives "C:\Data\pms1" and "C:\Data".
            fileName = G_Con.Properties(7).Value.ToString().Substring(0, G_Con.Properties(7).Value.ToString().LastIndexOf("."))
            WArea = G_Con.Properties(7).Value.ToString().Substring(0, G_Con.Properties(7).Value.ToString().LastIndexOf("\"))
            ' WAreaAppPath is assigned only on this branch; the default branch leaves it
            ' unchanged.
            WAreaAppPath = WArea
        End If

        ' Both branches meet here, so fileName and D_pwd must be set by whichever branch ran. The
        ' two False arguments open the file non-exclusively and read-write.
        Db = DAODBEngine.Workspaces(0).OpenDatabase(fileName & ".accdb", False, False, ";pwd=" & D_pwd)

        ' dbOpenTable opens the base table directly rather than a query result, which allows
        ' index-based Seek on these recordsets. Each one stays open in its global field after this
        ' routine returns.
        Mytable1000 = Db.OpenRecordset("Company", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable20 = Db.OpenRecordset("groupaccount", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable5 = Db.OpenRecordset("sale", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6 = Db.OpenRecordset("saledetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable2 = Db.OpenRecordset("stock", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable3 = Db.OpenRecordset("party", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable8 = Db.OpenRecordset("product", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable328 = Db.OpenRecordset("parameter", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable900 = Db.OpenRecordset("distributionparameter", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        mytable9 = Db.OpenRecordset("money", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable10 = Db.OpenRecordset("moneydetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        mytable11 = Db.OpenRecordset("voucher", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable13 = Db.OpenRecordset("voucherdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable6005 = Db.OpenRecordset("godown", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable327 = Db.OpenRecordset("message", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable329 = Db.OpenRecordset("salesreturndetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable341 = Db.OpenRecordset("BillSeries", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable70 = Db.OpenRecordset("taxplan", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable330 = Db.OpenRecordset("toutreturndetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1101 = Db.OpenRecordset("transferout", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1102 = Db.OpenRecordset("transferoutdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable301 = Db.OpenRecordset("pack", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable302 = Db.OpenRecordset("packdetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable321 = Db.OpenRecordset("adjustvalue", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        mytable9 = Db.OpenRecordset("money", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable10 = Db.OpenRecordset("moneydetail", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable319 = Db.OpenRecordset("prodstockopening", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable323 = Db.OpenRecordset("openingbalance", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable18 = Db.OpenRecordset("credit", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1201 = Db.OpenRecordset("transferin", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1300 = Db.OpenRecordset("debit", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable = Db.OpenRecordset("purchase", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable52 = Db.OpenRecordset("district", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        mytable888 = Db.OpenRecordset("journal", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        Mytable901 = Db.OpenRecordset("distributionpara", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable100 = Db.OpenRecordset("config", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        mytable31 = Db.OpenRecordset("asm", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        mytable32 = Db.OpenRecordset("msr", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1500 = Db.OpenRecordset("lettermaster", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable1600 = Db.OpenRecordset("letter", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
        Mytable335 = Db.OpenRecordset("voucherheadadj", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)

        ' This flag is set even when earlier steps failed, because errors never stop the routine
        ' before it reaches this line.
        PMSFullScreen = True

    End Sub

End Module
