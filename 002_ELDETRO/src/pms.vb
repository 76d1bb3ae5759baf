' Holds application-wide shared state and a few helpers for opening password-protected Access
' .accdb files through the ACE OLE DB provider. JK_BuildAccdbConnectionString builds the
' connection text. JK_DetectKnownAccdbPasswordForRuntime first asks AccdbPasswordCache for a
' remembered password for the path. If there is none, it opens a real connection with each
' candidate from JK_GetKnownAccdbPasswordCandidates and writes the success or failure back to the
' cache. JK_GetRuntimeAccdbPassword adds a fallback to the caller's own password, and the
' invalidate routines clear per-database caches so the next call probes again.
' EnsureSaleAllowExemptedProdForRegisterPartyPara seeds one parameter2 row, either through its own
' OLE DB connection or through the shared ADODB connection G_Con.
Imports ADOX
Imports ADODB
Imports System.Data.OleDb
Imports System.Net.NetworkInformation
Imports System.Management
Imports System.Runtime.InteropServices
Imports DAO = Microsoft.Office.Interop.Access.Dao

Partial Module pms

    ''' <summary>
    ''' Key stored in parameter2.fieldname1. The ADODB branch of
    ''' EnsureSaleAllowExemptedProdForRegisterPartyPara repeats this text as SQL literals, so a
    ''' change here needs those literals changed as well.
    ''' </summary>
    Public Const SaleAllowExemptedProdForRegisterPartyPara As String = "ALLOWEXEMPTEDPRODFORREGISTERPARTY"
    Public MDIForm1 As Object
    ''' <summary>
    ''' Handles and message parameters are declared as 32-bit Integer, and lParam is passed ByRef,
    ''' so the callee receives the address of the caller's variable.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByRef lParam As Integer) As Integer
    ''' <summary>
    ''' Exposes user32 SetFocus under the name putfocus; it takes the raw window handle as an
    ''' Integer.
    ''' </summary>
    Public Declare Function putfocus Lib "user32" Alias "SetFocus" (ByVal hwnd As Integer) As Integer
    Public dmRepairForceCloseMode As Boolean = False
    Public IsApplicationRestarting As Boolean = False
    Public P_Cmp As String = String.Empty
    Public NOMISSINGINVONCLIENT As Integer = 0
    Public rBillSeries As String = String.Empty
    Public rP_Date As String = String.Empty
    Public rOldInvNo As String = String.Empty
    Public rNoOfRecord As Integer = 0
    Public raWindowID As String = String.Empty
    Public jkinvno As String = String.Empty
    Public checkUpLoadStack As Boolean = False
    Public chkvar As Boolean = False
    Public objSaleRsd As New pmsEssGbNet
    ''' <summary>
    ''' SetLastError lets Marshal.GetLastWin32Error read the failure code right after a call; the
    ''' result is the raw instance handle returned by the shell.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="ShellExecute", SetLastError:=True)>
    Private Function ShellExecute(ByVal hwnd As System.IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As System.IntPtr
    End Function
    ''' <summary>
    ''' A single DAO engine, created when the module is first used and shared through this public
    ''' field.
    ''' </summary>
    Public AccessApplication_definst As DAO.DBEngine = New DAO.DBEngine
    Public fileName As String = "pms"
    ''' <summary>
    ''' D_pwd, D_pwdNW, D_pwd_, D_pwdOD and D_pwdODAccdb feed JK_GetKnownAccdbPasswordCandidates.
    ''' D_pwd is also the preferred password EnsureSaleAllowExemptedProdForRegisterPartyPara passes
    ''' when it opens a company file.
    ''' </summary>
    Public D_pwd As String = String.Empty
    Public D_pwdNW As String = String.Empty
    Public D_pwd_ As String = String.Empty
    Public D_pwdOD As String = String.Empty
    Public D_pwdODAccdb As String = String.Empty
    Public pass As String = String.Empty
    ''' <summary>
    ''' Each array is declared with upper bound 10, so it holds eleven elements, indexes 0 through
    ''' 10. FArray below has the same size.
    ''' </summary>
    Public filepass(10), newpass(10), oldpass(10) As String
    Public rps As String = String.Empty
    Public FArray(10) As String
    Public chk As String = String.Empty
    ''' <summary>
    ''' Created with no connection string and not opened; it must be given a ConnectionString before
    ''' Open.
    ''' </summary>
    Public scon As OleDb.OleDbConnection = New OleDb.OleDbConnection
    Public file4 As String = String.Empty
    Public ADOStrcnn4 As String = String.Empty
    ''' <summary>
    ''' Holds 101 rows by 41 columns, indexes 0..100 and 0..40. DispStack starts at -1, one below
    ''' the lowest row index.
    ''' </summary>
    Public DispRecord(100, 40) As Object
    Public DispStack As Short = -1
    'to record the stack for printing used in stack browser
    Public retval2 As New System.Collections.Specialized.ListDictionary
    Public DotNetVal As String = String.Empty
    Public AdoCon As String = String.Empty
    Public vatConStr As String = String.Empty
    ''' <summary>
    ''' These private arrays have upper bound 1, so each holds two elements. The two-dimensional
    ''' ones are 2 by 2 and can be reached only from within module pms.
    ''' </summary>
    Private prod(1) As Double
    Private amount(1) As Double
    Private Qty(1) As Double
    Private grpqty(1, 1) As Double
    Private grpamt(1, 1) As Double
    ''' <summary>
    ''' Upper bound 40 gives 41 Short elements each, indexes 0 through 40.
    ''' </summary>
    Public dclick(40) As Short
    Public newclick(40) As Short
    Public q1qty(10) As Double
    Public q1prod(10) As Integer
    Private tQty(1) As Double
    Private tamount(1) As Double
    Private headsum(1) As Double
    Private headsum1(1) As Double
    Private T1Qty(1) As Double
    Private t1amount(1) As Double
    Public File2 As String
    Public SetFInv As String = String.Empty
    Public PFile As String = String.Empty
    Public LoginOperator As String = String.Empty
    Public ComputerName As String = String.Empty
    Public BarCodeName As String = String.Empty
    Public NewTaxNameFromMasterCalling As String = String.Empty
    Public NewGroupNameFromMasterCalling As String = String.Empty
    Public NewUnitNameFromMasterCalling As String = String.Empty
    Public NewGodownNameFromMasterCalling As String = String.Empty
    Public NewCompositionNameFromMasterCalling As String = String.Empty
    Public NewPartyNameFromMasterCalling As String = String.Empty
    Public NewPartyCodeFromMasterCalling As String = String.Empty
    Public NewSalesmanNameFromMasterCalling As String = String.Empty
    Public NewSalesmanCodeFromMasterCalling As String = String.Empty
    Public NewHqrNameFromMasterCalling As String = String.Empty
    Public NewProductNameFromMasterCalling As String = String.Empty
    Public NewPartyNameRplInOutFromMasterCalling As String = String.Empty
    Public NewProductNameRplInOutFromMasterCalling As String = String.Empty
    Public NewGroupAccNameFromMasterCalling As String = String.Empty

    Public objErr As New clsPmsErrorLog

    Public UseDateInDMY As Boolean = False
    ''' <summary>
    ''' The tables start empty and have no columns; other code must fill them before reading rows.
    ''' </summary>
    Public dtMaster_TAXPlan As New DataTable
    Public dtCY As New DataTable
    Public dtPY As New DataTable
    Public dtCYSale As New DataTable
    Public dtCYTout As New DataTable
    Public dtCYPack As New DataTable
    Public dtCYSaleTout As New DataTable

    Public fileTaxDB As String = String.Empty
    Public ADOStrcnn5_TaxDB As String = String.Empty
    ''' <summary>
    ''' Created without a connection string; ADOStrcnn5_TaxDB above is a separate string and is not
    ''' bound to this connection.
    ''' </summary>
    Public G_Con5_TaxDB As New OleDb.OleDbConnection

    Public Text56Val As Double = 0
    Public Text20Val As Double = 0
    Public Text12Val As Double = 0
    Public Text11Val As Double = 0
    Public Text10Val As Double = 0

    Public Text57Val As Double = 0
    Public Text31Val As Double = 0

    Public Text14Val As Double = 0
    Public Text40Val As Double = 0
    Public Text4Val As Double = 0
    Public Text67Val As Double = 0

    Public Text63Val As Double = 0
    Public Text66Val As Double = 0
    Public Text65Val As Double = 0
    Public Text64Val As Double = 0
    Public Text52Val As Double = 0

    Public IsCashDiscountValue As Boolean = False
    Public CashDiscountValue As Double = 0
    ''' <summary>
    ''' Starts from the ACE 12.0 provider and Data Source, then adds either the mode text or Persist
    ''' Security Info=False, then the password. For example, path C:\d\a.accdb, password x and no
    ''' mode give "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=C:\d\a.accdb;Persist Security
    ''' Info=False;Jet OLEDB:Database Password=x;".
    ''' </summary>
    Public Function JK_BuildAccdbConnectionString(ByVal dbPath As String, ByVal password As String, Optional ByVal mode As String = "") As String
        Dim connectionString As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & dbPath & ";"
        ' A blank or whitespace-only mode counts as no mode. A non-blank mode replaces the Persist
        ' Security Info segment and gets its own trailing semicolon.
        If Not String.IsNullOrWhiteSpace(mode) Then
            connectionString = connectionString & mode & ";"
        Else
            connectionString &= "Persist Security Info=False;"
        End If
        ' Only an empty or Nothing password omits the key. A whitespace-only password is still
        ' written, because this check uses IsNullOrEmpty rather than IsNullOrWhiteSpace.
        If Not String.IsNullOrEmpty(password) Then
            connectionString = connectionString & "Jet OLEDB:Database Password=" & password & ";"
        End If
        Return connectionString
    End Function

    ''' <summary>
    ''' Passes the preferred password and then the stored module passwords, in argument order, to
    ''' AccdbPasswordCache.CreateCandidates. An empty D_pwd, D_pwdNW, D_pwdODAccdb or D_pwdOD is
    ''' swapped for a built-in fallback first, D_pwd_ goes through as it stands, and one fallback is
    ''' also passed on its own.
    ''' </summary>
    Friend Function JK_GetKnownAccdbPasswordCandidates(Optional ByVal preferredPassword As String = "") As List(Of AccdbPasswordCandidate)
        Return AccdbPasswordCache.CreateCandidates(
            preferredPassword,
            If(String.IsNullOrEmpty(D_pwd), "<ACCDB_PASSWORD_1>", D_pwd),
            If(String.IsNullOrEmpty(D_pwdNW), "<ACCDB_PASSWORD_2>", D_pwdNW),
            D_pwd_,
            "<ACCDB_PASSWORD_1>",
            If(String.IsNullOrEmpty(D_pwdODAccdb), "<ACCDB_PASSWORD_3>", D_pwdODAccdb),
            If(String.IsNullOrEmpty(D_pwdOD), "<ACCDB_PASSWORD_3>", D_pwdOD)
        )
    End Function

    ''' <summary>
    ''' Returns True with detectedPassword set when a password is found for dbPath, either from the
    ''' cache or by opening the file. It returns False with detectedPassword empty otherwise.
    ''' </summary>
    Public Function JK_DetectKnownAccdbPasswordForRuntime(ByVal dbPath As String, ByRef detectedPassword As String, Optional ByVal preferredPassword As String = "") As Boolean
        ' Cleared first so every False return leaves the ByRef output empty rather than holding a
        ' stale value.
        detectedPassword = String.Empty

        ' A blank path or a missing file returns False before any cache lookup, so nothing is
        ' recorded for it.
        If String.IsNullOrWhiteSpace(dbPath) OrElse Not IO.File.Exists(dbPath) Then
            Return False
        End If

        Dim candidates As List(Of AccdbPasswordCandidate) = JK_GetKnownAccdbPasswordCandidates(preferredPassword)
        Dim failureReason As String = String.Empty
        ' A cache hit returns at once and skips every open attempt; failureReason is filled by the
        ' cache but not used here.
        If AccdbPasswordCache.TryGetPassword(dbPath, candidates, detectedPassword, failureReason) Then
            Return True
        End If

        Dim lastOpenFailure As String = String.Empty
        ' Candidates are tried in list order and the first one that opens and closes cleanly wins.
        ' An empty candidate password builds a connection string with no password key, so it
        ' succeeds only on an unprotected file.
        For Each candidate As AccdbPasswordCandidate In candidates
            Try
                Using openCon As New OleDb.OleDbConnection(JK_BuildAccdbConnectionString(dbPath, candidate.Password, ""))
                    openCon.Open()
                    openCon.Close()
                End Using
                ' The winning candidate is remembered for this path, so the next call for the same
                ' file is answered from the cache until it is invalidated.
                detectedPassword = candidate.Password
                AccdbPasswordCache.Remember(dbPath, candidate)
                Return True
            Catch ex As Exception
                ' Only the most recent exception message is kept. With three failing candidates,
                ' the cache receives the third message.
                lastOpenFailure = ex.Message
            End Try
        Next

        ' Reached only when every candidate failed to open, or when the list was empty, in which
        ' case the message is empty.
        AccdbPasswordCache.MarkFailed(dbPath, lastOpenFailure)
        Return False
    End Function

    ''' <summary>
    ''' Returns the detected password, or preferredPassword unchanged when detection fails, so
    ''' callers still get a usable value. That value is empty if the file is missing and no
    ''' preferred password was given.
    ''' </summary>
    Public Function JK_GetRuntimeAccdbPassword(ByVal dbPath As String, Optional ByVal preferredPassword As String = "") As String
        Dim detectedPassword As String = String.Empty
        If JK_DetectKnownAccdbPasswordForRuntime(dbPath, detectedPassword, preferredPassword) Then
            Return detectedPassword
        End If

        Return preferredPassword
    End Function

    Public Sub JK_InvalidateRuntimeAccdbPasswordCache(ByVal dbPath As String)
        AccdbPasswordCache.Invalidate(dbPath)
    End Sub

    Public Sub JK_InvalidateParentValidationCacheForDatabase(ByVal dbPath As String)
        DatabaseParentValidationCache.InvalidateForDatabase(dbPath)
    End Sub

    ''' <summary>
    ''' Clears three caches for this one path, but InvalidateActivityTableSchemaCache takes no path,
    ''' so the activity-table schema cache is cleared as a whole.
    ''' </summary>
    Public Sub JK_InvalidateStartupDatabaseCaches(ByVal dbPath As String)
        JK_InvalidateRuntimeAccdbPasswordCache(dbPath)
        JK_InvalidateParentValidationCacheForDatabase(dbPath)
        JK_InvalidateTaxAccountLinkValidationCacheForDatabase(dbPath)
        InvalidateActivityTableSchemaCache()
    End Sub

    ''' <summary>
    ''' Ensures parameter2 has the ALLOWEXEMPTEDPRODFORREGISTERPARTY row, inserting it with value 0
    ''' when absent. With a path it uses its own connection to that file; without one it uses G_Con.
    ''' Under On Error Resume Next a failing statement is skipped and execution goes on with the
    ''' next one.
    ''' </summary>
    Public Sub EnsureSaleAllowExemptedProdForRegisterPartyPara(Optional ByVal companyDbPath As String = "")
        On Error Resume Next
        Dim existsRSD As ADODB.Recordset
        If Not String.IsNullOrWhiteSpace(companyDbPath) Then
            ' The password is resolved through the runtime probe with D_pwd as the fallback, so
            ' the cached or detected password for this file takes priority.
            Dim runtimePassword As String = JK_GetRuntimeAccdbPassword(companyDbPath, D_pwd)
            Dim parameterCon As New OleDbConnection(JK_BuildAccdbConnectionString(companyDbPath, runtimePassword, ""))
            parameterCon.Open()

            ' Widens fieldname1 to 50 characters before any insert, leaving room for the
            ' 33-character key.
            Dim alterCmd As New OleDbCommand("alter table parameter2 alter column fieldname1 text(50)", parameterCon)
            alterCmd.ExecuteNonQuery()
            alterCmd.Dispose()

            ' ucase makes a row stored in any letter case count as present. OLE DB binds the ?
            ' markers by position, so the @ names on the parameters are labels only.
            Dim existsCmd As New OleDbCommand("select count(*) from parameter2 where ucase(fieldname1)=?", parameterCon)
            existsCmd.Parameters.AddWithValue("@fieldname1", SaleAllowExemptedProdForRegisterPartyPara)
            If Val(existsCmd.ExecuteScalar().ToString()) = 0 Then
                Dim insertCmd As New OleDbCommand("insert into parameter2(fieldname1,fieldvalue1) values(?,?)", parameterCon)
                insertCmd.Parameters.AddWithValue("@fieldname1", SaleAllowExemptedProdForRegisterPartyPara)
                insertCmd.Parameters.AddWithValue("@fieldvalue1", 0)
                insertCmd.ExecuteNonQuery()
                insertCmd.Dispose()
                ' After an insert, the shared dtParameter2 is replaced by an empty table so it no
                ' longer holds rows read before the row existed.
                dtParameter2 = New DataTable
            End If
            existsCmd.Dispose()

            ' The connection is closed only if it is open, then disposed in either case.
            If parameterCon.State <> ConnectionState.Closed Then
                parameterCon.Close()
            End If
            parameterCon.Dispose()
        Else
            ' With no path, the routine does nothing unless the shared ADODB connection exists and
            ' is open.
            If G_Con Is Nothing OrElse G_Con.State = ADODB.ObjectStateEnum.adStateClosed Then Exit Sub

            existsRSD = New ADODB.Recordset
            G_Con.Execute("alter table parameter2 alter column fieldname1 text(50)")
            existsRSD.Open("select fieldname1 from parameter2 where ucase(fieldname1)='ALLOWEXEMPTEDPRODFORREGISTERPARTY'", G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            ' EOF right after opening means no row matched, so the row is inserted through the
            ' same shared connection.
            If existsRSD.EOF Then
                G_Con.Execute("insert into parameter2(fieldname1,fieldvalue1) values('ALLOWEXEMPTEDPRODFORREGISTERPARTY',0)")
                dtParameter2 = New DataTable
            End If
            ' The recordset is closed only if it is still open, because an earlier failed Open
            ' leaves it closed.
            If existsRSD.State = ADODB.ObjectStateEnum.adStateOpen Then existsRSD.Close()
            existsRSD = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shared DAO handles that can be reached from anywhere in the program; a recordset left open
    ''' in one of them stays open until code closes it.
    ''' </summary>
    Public mytemp As DAO.Recordset
    Public Db As DAO.Database
    Public Mytable As DAO.Recordset
    Public MyIndex As DAO.Index
    Public Mytable1 As DAO.Recordset
    Public Mytable2 As DAO.Recordset
    Public Mytable3 As DAO.Recordset
    Public Mytable4 As DAO.Recordset
    Public Mytable5 As DAO.Recordset
    Public Mytable6 As DAO.Recordset
    Public Mytable7 As DAO.Recordset
    Public Mytable8 As DAO.Recordset
    Public mytable9 As DAO.Recordset
    Public Mytable10 As DAO.Recordset
    Public mytable11 As DAO.Recordset
    Public Mytable12 As DAO.Recordset
    Public Mytable13 As DAO.Recordset
    Public Mytable17 As DAO.Recordset
    Public Mytable18 As DAO.Recordset
    Public Mytable19 As DAO.Recordset
    Public Mytable20 As DAO.Recordset
    Public Mytable29 As DAO.Recordset
    Public Mytable30 As DAO.Recordset
    Public Mytable31 As DAO.Recordset
    Public Mytable32 As DAO.Recordset
    Public Mytable33 As DAO.Recordset
    Public Mytable34 As DAO.Recordset
    Public Mytable40 As DAO.Recordset
    Public Mytable50 As DAO.Recordset
    Public Mytable51 As DAO.Recordset
    Public Mytable52 As DAO.Recordset
    Public Mytable70 As DAO.Recordset
    Public Mytable80 As DAO.Recordset
    Public Mytable81 As DAO.Recordset
    Public Mytable82 As DAO.Recordset
    Public Mytable83 As DAO.Recordset
    Public Mytable84 As DAO.Recordset
    Public Mytable85 As DAO.Recordset
    Public Mytable86 As DAO.Recordset
    Public Mytable87 As DAO.Recordset
    Public Mytable88 As DAO.Recordset
    Public Mytable89 As DAO.Recordset
    Public Mytable301 As DAO.Recordset
    Public Mytable302 As DAO.Recordset
    Public Mytable303 As DAO.Recordset
    Public Mytable304 As DAO.Recordset
    Public Mytable305 As DAO.Recordset
    Public Mytable306 As DAO.Recordset
    Public Mytable307 As DAO.Recordset
    Public Mytable308 As DAO.Recordset
    Public Mytable309 As DAO.Recordset
    Public Mytable310 As DAO.Recordset
    Public Mytable311 As DAO.Recordset
    Public Mytable312 As DAO.Recordset
    Public Mytable313 As DAO.Recordset
    Public Mytable314 As DAO.Recordset
    Public Mytable315 As DAO.Recordset
    Public Mytable317 As DAO.Recordset
    Public Mytable319 As DAO.Recordset
    Public Mytable321 As DAO.Recordset
    Public Mytable323 As DAO.Recordset
    Public Mytable325 As DAO.Recordset
    Public Mytable327 As DAO.Recordset
    Public Mytable328 As DAO.Recordset
    Public Mytable329 As DAO.Recordset
    Public Mytable330 As DAO.Recordset
    Public Mytable331 As DAO.Recordset
    Public Mytable332 As DAO.Recordset
    Public Mytable333 As DAO.Recordset
    Public Mytable334 As DAO.Recordset
    Public Mytable335 As DAO.Recordset
    Public Mytable340 As DAO.Recordset
    Public Mytable341 As DAO.Recordset
    Public Mytable342 As DAO.Recordset
    Public Mytable33111 As DAO.Recordset
    Public Mytable33112 As DAO.Recordset
    Public Mytable701 As DAO.Recordset
    Public mytable888 As DAO.Recordset
    Public Mytable889 As DAO.Recordset
    Public Mytable890 As DAO.Recordset
    Public Mytable891 As DAO.Recordset
    Public Mytable900 As DAO.Recordset
    Public Mytable901 As DAO.Recordset
    Public Mytable970 As DAO.Recordset
    Public Mytable980 As DAO.Recordset
    Public Mytable990 As DAO.Recordset
    Public Mytable100 As DAO.Recordset
    Public Mytable1000 As DAO.Recordset
    Public Mytable1001 As DAO.Recordset
    Public Mytable1002 As DAO.Recordset
    Public Mytable1003 As DAO.Recordset
    Public Mytable1004 As DAO.Recordset
    Public Mytable1101 As DAO.Recordset
    Public Mytable1102 As DAO.Recordset
    Public Mytable1201 As DAO.Recordset
    Public Mytable1202 As DAO.Recordset
    Public Mytable1300 As DAO.Recordset
    Public Mytable1301 As DAO.Recordset
    Public Mytable1500 As DAO.Recordset
    Public Mytable1600 As DAO.Recordset
    Public Mytable3101 As DAO.Recordset
    Public Mytable3102 As DAO.Recordset
    Public Mytable3103 As DAO.Recordset
    Public Mytable3104 As DAO.Recordset
    Public Mytable3105 As DAO.Recordset
    Public Mytable3106 As DAO.Recordset
    Public Mytable3107 As DAO.Recordset
    Public Mytable3108 As DAO.Recordset
    Public Mytable3109 As DAO.Recordset
    Public Mytable3110 As DAO.Recordset
    Public Mytable4101 As DAO.Recordset
    Public Mytable4102 As DAO.Recordset
    Public Mytable4103 As DAO.Recordset
    Public Mytable4104 As DAO.Recordset
    Public Mytable4105 As DAO.Recordset
    Public Mytable4106 As DAO.Recordset
    Public Mytable6001 As DAO.Recordset
    Public Mytable6002 As DAO.Recordset
    Public Mytable6003 As DAO.Recordset
    Public Mytable6005 As DAO.Recordset
    Public Mytable6007 As DAO.Recordset
    Public Mytable6008 As DAO.Recordset
    Public mytempadj As DAO.Recordset
    Public Coupon1 As DAO.Recordset
    Public Coupon2 As DAO.Recordset
    Public Coupon3 As DAO.Recordset
    Public Coupon4 As DAO.Recordset
    Public MyYear1 As DAO.Recordset
    Public MyYear2 As DAO.Recordset
    Public WidthCol As Short
    Public dbstat As Short
    Public Invoice1 As Short
    Public pf As Integer

    Public Mytablebvat As DAO.Recordset
    Public MenuRT1 As Short
    Public flag As Short
    Public Menu As Short

    Public GrdPrint As Short
    Public GrdPrintnew As Short
    Public Menu29 As Short
    Public q12 As Short
    Public startmth As Date
    Public endmth As Date
    Public cdt1 As Date
    Public cdt2 As Date
    Public MenuDisp As Integer
    Public Menu2 As Integer
    Public Menu3 As Integer
    Public Menu3q As Integer
    Public Menu301q As Integer
    Public Menu4 As Integer
    Public Menu7 As Integer
    Public Menu8 As Integer
    Public Menu12 As Integer
    Public Menu14 As Integer
    Public Menu16 As Integer
    Public menu19 As Integer
    Public Menu50 As Integer
    Public Menu51 As Integer
    Public Menu52 As Integer
    Public Menu82 As Integer
    Public Menu301 As Integer
    Public Menu303 As Integer
    Public Menu305 As Integer
    Public Menu331 As Integer
    Public Menu33111 As Integer
    Public Menu888 As Integer
    Public Menu1001 As Integer
    Public Menu1003 As Integer
    Public Menu1101 As Integer
    Public Menu1101q As Integer
    Public Menu1201 As Integer
    Public Menu1300 As Integer
    Public Menu1500 As Integer
    Public Menu3101 As Integer
    Public Menu3103 As Integer
    Public Menu3105 As Integer
    Public Menu3107 As Integer
    Public Menu3109 As Integer
    Public Menu4101 As Integer
    Public Menu4103 As Integer
    Public Menu6001 As Integer
    Public Menu6007 As Integer
    Public MenuC As Short
    Public MenuC3 As Short
    Public MenuGod As Short
    Public Menu17 As Integer
    Public Menu_Renamed As Integer
    Public less As Double
    Public modiqty As Double
    Public tmodiqty As Double
    Public comodiqty As Double
    Public PartyCre As Integer
    Public ProductCre As Integer
    Public NewTaxNameCre As Short
    Public NewProductCodeFromMasterCalling As Integer
    Public asRefreshProduct As Short
    ''' <summary>
    ''' Declares two late-bound Object fields and one Short in a single statement.
    ''' </summary>
    Public globalPartyCtr As Object, globalPrdCtr As Object, MnSeries As Short

    Public sectorId As Integer

    Public ADOStrcnn As String
    ''' <summary>
    ''' Shared ADODB connection; EnsureSaleAllowExemptedProdForRegisterPartyPara uses it when no
    ''' company path is given and skips its work if this is Nothing or closed.
    ''' </summary>
    Public G_Con As ADODB.Connection
    Public G_PRSD As ADODB.Recordset
    Public G_PRSDCOUNT As Integer

    Public G_PRODUCTSTR As Object
    Public G_PRODSELECTIONTABLE As Boolean

    Public PmsDesignX As Double
    Public PmsDesignY As Double
    Public P_SelWndMForm As System.Windows.Forms.Form
    Public P_MulticolParentBox As TextBox

    '0 = current Company
    Public M_Con() As ADODB.Connection
    ''' <summary>
    ''' Declared without bounds, so these arrays are Nothing until code ReDims them.
    ''' </summary>
    Public M_ConCdt1() As Date
    Public M_ConCdt2() As Date
    Public M_YEARCON As Boolean
    Public MsrExists As Short
    Public PMS_UserLastModify As Boolean
    Public PTempFormforPrint As System.Windows.Forms.Form
    Public UseReportDateUniv As Boolean
    Public PMSFullScreen As Boolean
    Public PMSFullScreenFill As Boolean
    Public G_Con2 As ADODB.Connection
    ''' <summary>
    ''' Declared but not created here, so each connection stays Nothing until assigned.
    ''' </summary>
    Public G_OleCon As OleDb.OleDbConnection
    Public G_OleCon2 As OleDb.OleDbConnection

    Public AutoVerifyStock As Short
    Public UseMultiWindow As Boolean
    Public asFirstClosingStep As Short
    Public UseLineDisplay As Boolean
    Public LineDisplayPort As Short
    Public LineCommPortSetting As String = String.Empty

    Public UseLineDisplayTOUT As Boolean
    Public LineDisplayPortTOUT As Short
    Public LineCommPortSettingTOUT As String = String.Empty
    Public InsertKeyPressedOnProductBrowser As Short
    Public rKProductPno As Integer

    Public BatchWiseTaxPlan As Boolean

    ''' <summary>
    ''' No bounds are given here, so the array is Nothing until assigned or ReDimmed.
    ''' </summary>
    Public ShowCustomerInfo() As String
    Public CustInfoObject As Object
    Public allowAppAdmin As Boolean

    Public JKLoginDate As Date
    Public JKLoginTime As Date

    Public ISPRODALTER As Boolean
    Public useLabourDetail As Boolean

    Public ADOStrcnn3 As String

    ''' <summary>
    ''' Declared with no As clause, so these fields are typed Object and can take any value.
    ''' </summary>
    Public TestVar
    Public TestVar2
    Public TestVar3
    Public TestVar4
    Public TestVar5
    Public drildownvar As Boolean = False
    Public upstackmodify As Boolean = False
    Public rCmpName As String = String.Empty
End Module
