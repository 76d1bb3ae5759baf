' At startup, this code checks that the tax database belongs to the current main database and
' relinks Access tables only when that check allows it. LinkRefreshjk reads the parent name,
' decides whether relinking is needed, then runs CreateLinkTablejk, repairs the PmsUr links, and
' rebuilds links to the tmp database and then the MFG database. Each link is rebuilt through an
' ADOX catalog: the old entry is deleted and a new linked table is appended. An idle timer starts
' tax-account validation after long inactivity and clears the shared isIdlejk flag when activity
' returns; a delete adapter handler also reads that flag to stop its batch. Two overloads add a
' NewIndex on (InvNo, ProdPos) to the tax-account tables.
Imports System.Data.OleDb
Imports System.IO

Partial Module mdlTaxDetails

    ''' <summary>
    ''' Keeps the individual linked tables updated with current data via relinking the tables at start
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LinkRefreshjk()
        ' This turns on the Windows Forms check that raises an exception when a control is touched
        ' from a thread other than the one that created it.
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = True

        ' A second running copy of the program returns here, so it leaves the links alone.
        If PrevInstance() Then Exit Sub
        ' Once RememberTaxAccountLinkValidation has run (further down), later calls return here
        ' without opening any connection.
        If IsTaxAccountLinkValidationCompleted() = True Then Exit Sub
        Dim Ancmd As Object
        Dim ConDc As OleDbConnection
        Dim Con5 As OleDbConnection
        ' tout1 decides whether relinking runs. IsTaxDBFileActive is set only when the parent name
        ' matches fileName.
        Dim tout1 As Boolean = 0
        Dim IsTaxDBFileActive As Boolean = 0

        ' Both the main and the tax connections must open. If either fails, whatever was opened is
        ' closed and the whole refresh is abandoned.
        Try
            ConDc = New OleDbConnection
            ConDc.ConnectionString = ADOStrcnn
            ConDc.Open()

            Con5 = New OleDbConnection
            Con5.ConnectionString = ADOStrcnn5_TaxDB
            Con5.Open()
        Catch ex As Exception
            If ConDc.State <> ConnectionState.Closed Then ConDc.Close()
            If Con5 IsNot Nothing AndAlso Con5.State <> ConnectionState.Closed Then Con5.Close()
            Exit Sub
        End Try

        Try
            ' ParentDb in the tax database holds the name of the main database it was prepared
            ' for. ExecuteScalar yields Nothing when the table has no rows.
            Ancmd = New OleDbCommand("select DB_Name from ParentDb", Con5)
            Dim parentDbName As String = Ancmd.ExecuteScalar
            Ancmd.Dispose()

            ' With no parent recorded, preparation runs with mode 2 and the name is read again
            ' from the same open connection.
            If (parentDbName Is Nothing) Then
                JK_CopyDbForTaxAcDetailsTable(True, MDIForm1, False, 2)

                Ancmd = New OleDbCommand("select DB_Name from ParentDb", Con5)
                parentDbName = Ancmd.ExecuteScalar
                Ancmd.Dispose()
            End If

            ' Only the file part of fileName is upper-cased, while parentDbName is compared as
            ' stored. For example, "D:\Data\abc" gives "ABC", which matches only a stored "ABC".
            If fileName.Substring(fileName.LastIndexOf("\") + 1).ToUpper <> parentDbName Then
                ' On a mismatch, both connections are closed before the prompt. The sub then exits
                ' whatever the answer, so no relinking happens on this run.
                If Con5.State <> ConnectionState.Closed Then Con5.Close()
                If ConDc.State <> ConnectionState.Closed Then ConDc.Close()

                Dim MsgBoxResultjk As MsgBoxResult
                MsgBoxResultjk = MsgBox(fileTaxDB.Substring(fileTaxDB.LastIndexOf("\") + 1).ToUpper & ".accdb has not valid parent -> " & parentDbName & vbCrLf & vbCrLf & "To overcome from this problem would you like to perform" & vbCrLf & "Tax Account Preparation.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Enhance Tax Account")
                If MsgBoxResultjk = MsgBoxResult.Yes Then
                    ' A Yes runs preparation with mode 0, unlike the mode 2 used when no parent
                    ' was recorded.
                    JK_CopyDbForTaxAcDetailsTable(True, MDIForm1, False, 0)
                End If

                Exit Sub
            Else
                IsTaxDBFileActive = True
            End If
        Catch ex As Exception

        End Try

        ' An error in the parent check is ignored and leaves IsTaxDBFileActive False. On a node,
        ' failing to read ToutReturn_TaxAc from the main database is the only way tout1 becomes
        ' True. Off a node, tout1 stays False.
        Try
            If RunFromNode Then
                Dim da As New OleDbCommand("select * from ToutReturn_TaxAc", ConDc)
                Dim dr As OleDbDataReader = da.ExecuteReader
                If dr.HasRows Then
                    tout1 = False
                End If
                dr.Close()
                da.Dispose()
            Else
                tout1 = False
            End If
        Catch ex As Exception
            tout1 = True
        End Try

        ' Both connections are closed before any relinking, because the link routines below open
        ' their own connections.
        If ConDc.State <> ConnectionState.Closed Then ConDc.Close()
        If Con5.State <> ConnectionState.Closed Then Con5.Close()

        ' When no relinking is needed and the parent matched, the validation is remembered so the
        ' check above returns early next time.
        If tout1 = False Then
            If IsTaxDBFileActive Then
                RememberTaxAccountLinkValidation()
            End If
            Exit Sub
        End If

        ' Errors from CreateLinkTablejk are ignored, but the PmsUr link repair must succeed before
        ' the tmp and MFG links are rebuilt. On failure, its message is logged instead.
        Try
            CreateLinkTablejk()
        Catch ex As Exception
        End Try

        Dim Repair_tmpName As String = String.Empty
        Dim IsPmsUrReport As Boolean = PmsUrLinkMaintenance.JK_RepairAndVerifyPmsUrLinks(fileName, file4, Repair_tmpName)
        If IsPmsUrReport = False Then
            GlobalErrorHandler.LogMessage(Repair_tmpName, "LinkRefreshjk", "mdlTaxDetails.vb")
            Exit Sub
        End If

        Call JK_CreateLinkTableForTmp()
        Call JK_CreateLinkTableForMFG()
    End Sub
    ''' <summary>
    ''' This handles RowUpdated for a delete adapter. If idle work is running and fnIdleTime has
    ''' dropped below 3, it clears the idle flag, blocks new tax-account rows, appends to the log,
    ''' and tells the adapter to skip every remaining row in the update.
    ''' </summary>
    Private Sub delDa_RowUpdated(ByVal sender As System.Object, ByVal e As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        Try
            If isIdlejk And fnIdleTime() < 3 Then
                isIdlejk = False
                AllowNew_TaxAc = False
                My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "End at Deleting Operation " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf, True)
                e.Status = UpdateStatus.SkipAllRemainingRows
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' GetProcessesByName also returns this process. UBound is the count minus one, so two running
    ''' copies give 1 and True, while a single copy gives 0 and False.
    ''' </summary>
    Private Function PrevInstance() As Boolean
        'Find the number of processes with the same name as the current process.
        Dim Instances As Integer = UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName))
        If Instances > 0 Then Return True

        Return False
    End Function
    ''' <summary>
    ''' This is called from Idletimer_Tick. When fnIdleTime reaches 60 and the flag is off, it logs,
    ''' sets isIdlejk and runs validation. The flag keeps later ticks from starting it again during
    ''' the same idle spell. Because of On Error Resume Next, a failed log write does not stop the
    ''' flag from being set.
    ''' </summary>
    Public Sub CheckIdlejk()
        On Error Resume Next

        If fnIdleTime() >= 60 Then
            If isIdlejk = False Then
                My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "CALL OPERATION>" & "CheckIdlejk()" _
                                            & " isIdlejk=" & isIdlejk.ToString _
                                & " fnIdleTime>=" & fnIdleTime().ToString & " " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf, True)
                isIdlejk = True
                Call ValidateForTaxAcDetailsTableThread()
            End If
        End If
    End Sub
    ''' <summary>
    ''' This clears the idle flag only when fnIdleTime is below 3, idle work is running, and
    ''' GetAsyncKeyState for Space returns exactly 1. The log line records that status value.
    ''' </summary>
    Public Sub CheckIdleStopjk()
        On Error Resume Next
        Dim status As Integer
        If fnIdleTime() < 3 Then
            If isIdlejk = True Then
                status = GetAsyncKeyState(Keys.Space)
                If status = 1 Then
                    isIdlejk = False
                    My.Computer.FileSystem.WriteAllText("TaxDetailLog.txt", "CALL OPERATION>" & "CheckIdleStopjk()" _
                                                & " isIdlejk=" & isIdlejk.ToString _
                                    & " fnIdleTime>=" & status.ToString & " " & Format(Now, "dd/MM/yy hh:mm:ss tt") & vbCrLf, True)
                End If
            End If
        End If
        status = 0
    End Sub
    ''' <summary>
    ''' Each tick runs the start check before the stop check, so both can act on the same tick.
    ''' </summary>
    Private Sub Idletimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        On Error Resume Next
        Call CheckIdlejk()
        Call CheckIdleStopjk()
    End Sub

    ''' <summary>
    ''' New tax-account rows are blocked before validation runs with the False argument. The
    ''' validation runs on the caller's thread.
    ''' </summary>
    Private Sub ValidateForTaxAcDetailsTableThread()
        On Error Resume Next
        AllowNew_TaxAc = False
        JK_ValidateForTaxAcDetailsTable(False)
    End Sub

    ''' <summary>
    ''' Create index on tax ac tables
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CreateIndexForTaxAcDetailsTable()
        ' This opens its own tax-database connection and closes it at the end. If opening fails,
        ' no index is made.
        Dim Con5 As OleDbConnection
        Try
            Con5 = New OleDbConnection
            Con5.ConnectionString = ADOStrcnn5_TaxDB
            Con5.Open()
        Catch ex As Exception
            If Con5.State <> ConnectionState.Closed Then Con5.Close()
            Exit Sub
        End Try

        ' Twelve tax-account tables get the same index definition.
        Dim tblList As New ArrayList
        Dim tblName As String = String.Empty
        Try
            tblList.Add("Sale_TaxAc")
            tblList.Add("Tout_TaxAc")
            tblList.Add("Pack_TaxAc")
            tblList.Add("Pur_TaxAc")
            tblList.Add("Tin_TaxAc")
            tblList.Add("Chal_TaxAc")
            tblList.Add("Credit_TaxAc")
            tblList.Add("Debit_TaxAc")
            tblList.Add("SaleReturn_TaxAc")
            tblList.Add("PurReturn_TaxAc")
            tblList.Add("ToutReturn_TaxAc")
            tblList.Add("TinReturn_TaxAc")

            Dim intRowJk As Integer
            For intRowJk = 0 To tblList.Count - 1
                tblName = tblList.Item(intRowJk)

                ' Each table has its own Try, so a missing or failing table does not stop the
                ' others. A table gets the index only when it exists and has no index named
                ' NewIndex yet.
                Try
                    If TableExists_GetSchema(tblName, Con5.ConnectionString) = True Then
                        If TaxAcIndexExists(Con5, tblName, "NewIndex") = False Then
                            Using Andel As New OleDbCommand("CREATE INDEX NewIndex ON  " & tblName & " (InvNo, ProdPos) ", Con5)
                                Andel.ExecuteNonQuery()
                            End Using
                        End If
                    End If
                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception

        End Try

        ' The connection is closed once, after every table has been tried.
        If Con5.State <> ConnectionState.Closed Then Con5.Close()

    End Sub
    ''' <summary>
    ''' This overload works on a connection the caller owns and has opened. It returns at once if
    ''' that connection is not open, and it never closes it.
    ''' </summary>
    Public Sub CreateIndexForTaxAcDetailsTable(ByVal tblName As String, ByVal Conjk As OleDbConnection)
        Try
            If Conjk.State <> ConnectionState.Open Then Exit Sub
        Catch ex As Exception
            Exit Sub
        End Try

        Try
            If TaxAcIndexExists(Conjk, tblName, "NewIndex") = False Then
                Dim Andel
                Andel = New OleDbCommand("CREATE INDEX NewIndex ON  " & tblName & " (InvNo, ProdPos) ", Conjk)
                Andel.ExecuteNonQuery()
                Andel.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

    'below two subroutines are modified and renamed for tmp and mfg
    'in JK_CreateLinkTableForTmp() below, earlier the pmsConTmp was:pmsCon, and tablaes refered as tmp. and mfg.
    'so when tmp db completed linking it linked mfg tablesalso. Since Erase tran1 starts with tmp then mfg. table links were replaced. so sales figuers didnt match in balance sheet.
    Sub JK_CreateLinkTableForTmp()
        ' The tmp database's table list decides which links are made. If the schema read fails,
        ' InTables stays Nothing, the loop throws into the outer Catch, and no link is touched.
        Dim InTables As DataTable = Nothing

        Try
            Dim CON22 As New OleDbConnection
            CON22.ConnectionString = PmsConTmp
            CON22.Open()
            ' The "TABLE" restriction limits the schema rows to ordinary tables of the tmp
            ' database.
            InTables = CON22.GetOleDbSchemaTable(System.Data.OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            CON22.Close()
        Catch ex As Exception

        End Try

        Try
            Dim LinkName As String = String.Empty
            Dim linkDestination As String = String.Empty
            Try
                ' Off a node, a drive path becomes a share path on this computer. For example,
                ' fileTmp "D:\Pms\tmp" on SERVER1 becomes "\\SERVER1\Pms\tmp". It is kept only if
                ' that .accdb exists; otherwise, or on any error, the local path is used.
                linkDestination = fileTmp
                If RunFromNode = False Then
                    linkDestination = "\\" & My.Computer.Name & fileTmp.Substring(fileTmp.IndexOf(":") + 1)

                    If File.Exists(linkDestination & ".accdb") = False Then
                        linkDestination = fileTmp
                    End If
                End If
            Catch ex As Exception
                linkDestination = fileTmp
            End Try

            For intRowJk As Integer = 0 To InTables.Rows.Count - 1
                LinkName = ""
                ' Column 2 of an OleDb Tables schema row is TABLE_NAME.
                LinkName = InTables.Rows(intRowJk).Item(2).ToString

                ' Names containing MSYS, CONVERSION ERRORS or ParentNode are never linked.
                If LinkName.Contains("MSYS") = False And LinkName.Contains("CONVERSION ERRORS") = False And LinkName.Contains("ParentNode") = False Then
                    Dim provider As String = "MS Access"
                    ' When a database password is set, it is carried in the link's provider
                    ' string.
                    If D_pwd.Trim.Length > 0 Then provider = "MS Access;PWD=" & D_pwd

                    Dim cat As New ADOX.Catalog
                    Dim tab As New ADOX.Table

                    ' A fresh catalog on G_Con is made for each table and released at the end of
                    ' that pass.
                    cat.ActiveConnection = G_Con

                    Try
                        Dim boolcntn As Boolean = False
                        'need to recreate link table
                        Dim lnkTab As String = String.Empty
                        ' An existing link whose data source already equals the target .accdb,
                        ' compared exactly, is left as it is. No table, an empty source, or a read
                        ' error leads to a rebuild.
                        Try
                            If TableExists(cat, LinkName) Then
                                lnkTab = cat.Tables(LinkName).Properties("jet OLEDB:Link Datasource").Value
                            End If
                        Catch ex As Exception

                        End Try
                        If lnkTab.Trim = "" Then
                            boolcntn = True
                        Else
                            If lnkTab.Equals(linkDestination & ".accdb") = False Then boolcntn = True

                            If boolcntn = False Then
                                cat.Tables.Refresh()
                                cat = Nothing
                                tab = Nothing
                                Continue For
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    ' The source-table and active-connection checks run before anything is
                    ' deleted, so a link whose new target cannot be made keeps its old entry.
                    If TaxLinkSourceExists(LinkName, linkDestination, "") = False Then
                        cat = Nothing
                        tab = Nothing
                        Continue For
                    End If
                    If CatalogHasActiveConnection(cat) = False Then
                        cat = Nothing
                        tab = Nothing
                        Continue For
                    End If

                    ' These Jet properties turn the new table into a link to a table of the same
                    ' name in the target .accdb.
                    tab.Name = LinkName
                    tab.ParentCatalog = cat
                    tab.Properties("jet OLEDB:Create Link").Value = True
                    tab.Properties("jet OLEDB:Link Provider String").Value = provider
                    tab.Properties("jet OLEDB:Link Datasource").Value = linkDestination & ".accdb"
                    tab.Properties("jet OLEDB:Remote Table Name").Value = LinkName

                    ' The old entry is removed first so the append below does not meet a table
                    ' with the same name. Errors in the delete and in the append are both ignored.
                    Try
                        'table already exist, deleting existing table
                        If TableExists(cat, LinkName) Then
                            cat.Tables.Delete(LinkName)
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        'append the properly set up table to the Tables collection of the database
                        cat.Tables.Append(tab)
                    Catch ex As Exception

                    End Try

                    ' The refresh and release happen each pass, so the next table starts with a
                    ' new catalog.
                    cat.Tables.Refresh()
                    cat = Nothing
                    tab = Nothing
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the tmp routine, this links a fixed list of fifteen table names to fileName. The
    ''' catalog uses its own ADODB connection from PmsConMfg instead of G_Con.
    ''' </summary>
    Sub JK_CreateLinkTableForMFG()
        Dim InTables As ArrayList = Nothing
        Dim ENV_Constr As New ADODB.Connection

        Try
            ENV_Constr.ConnectionString = PmsConMfg

            ' The connection opens only when the Data Source file named in PmsConMfg exists.
            ' Otherwise it stays closed, the catalog gets no connection, and each table is skipped
            ' at the active-connection check.
            Dim builder As New OleDbConnectionStringBuilder(ENV_Constr.ConnectionString)
            Dim dataSource As String = builder("Data Source").ToString

            If File.Exists(dataSource) Then
                ENV_Constr.Open()
            End If

            InTables = New ArrayList
            InTables.Add("stock")
            InTables.Add("taxplan")
            InTables.Add("TaxStructure")
            InTables.Add("product")
            InTables.Add("party")
            InTables.Add("unit")
            InTables.Add("group")
            InTables.Add("prodstockopening")
            InTables.Add("productdetail")
            InTables.Add("comp")
            InTables.Add("purchase")
            InTables.Add("purchasedetail")
            InTables.Add("prodcompdetail")
            InTables.Add("company")
            InTables.Add("godown")

        Catch ex As Exception
            Try
                If ENV_Constr.State <> ConnectionState.Closed Then
                    ENV_Constr.Close()
                End If
            Catch ex2 As Exception
            End Try
        End Try

        Try
            Dim LinkName As String = String.Empty
            Dim linkDestination As String = String.Empty
            Try
                ' This is the same share-path rule as for tmp, applied to fileName.
                linkDestination = fileName
                If RunFromNode = False Then
                    linkDestination = "\\" & My.Computer.Name & fileName.Substring(fileName.IndexOf(":") + 1)

                    If File.Exists(linkDestination & ".accdb") = False Then
                        linkDestination = fileName
                    End If
                End If
            Catch ex As Exception
                linkDestination = fileName
            End Try

            For intRowJk As Integer = 0 To InTables.Count - 1
                LinkName = ""
                LinkName = InTables.Item(intRowJk).ToString

                If LinkName.Contains("MSYS") = False And LinkName.Contains("CONVERSION ERRORS") = False And LinkName.Contains("ParentNode") = False Then
                    Dim provider As String = "MS Access"
                    If D_pwd.Trim.Length > 0 Then provider = "MS Access;PWD=" & D_pwd

                    Dim cat As New ADOX.Catalog
                    Dim tab As New ADOX.Table

                    ' A closed connection is tried again for each table, and it is given to the
                    ' catalog only while open.
                    If ENV_Constr.State = ConnectionState.Closed Then
                        Dim builder As New OleDbConnectionStringBuilder(ENV_Constr.ConnectionString)
                        Dim dataSource As String = builder("Data Source").ToString

                        If File.Exists(dataSource) Then
                            ENV_Constr.Open()
                        End If
                    End If
                    If ENV_Constr.State <> ConnectionState.Closed Then cat.ActiveConnection = ENV_Constr

                    Try
                        Dim boolcntn As Boolean = False
                        'need to recreate link table
                        Dim lnkTab As String = String.Empty
                        Try
                            If TableExists(cat, LinkName) Then
                                lnkTab = cat.Tables(LinkName).Properties("jet OLEDB:Link Datasource").Value
                            End If
                        Catch ex As Exception

                        End Try
                        If lnkTab.Trim = "" Then
                            boolcntn = True
                        Else
                            If lnkTab.Equals(linkDestination & ".accdb") = False Then boolcntn = True

                            If boolcntn = False Then
                                cat.Tables.Refresh()
                                cat = Nothing
                                tab = Nothing
                                Continue For
                            End If
                        End If
                    Catch ex As Exception

                    End Try

                    If TaxLinkSourceExists(LinkName, linkDestination, "") = False Then
                        cat = Nothing
                        tab = Nothing
                        Continue For
                    End If
                    If CatalogHasActiveConnection(cat) = False Then
                        cat = Nothing
                        tab = Nothing
                        Continue For
                    End If

                    tab.Name = LinkName
                    tab.ParentCatalog = cat
                    tab.Properties("jet OLEDB:Create Link").Value = True
                    tab.Properties("jet OLEDB:Link Provider String").Value = provider
                    tab.Properties("jet OLEDB:Link Datasource").Value = linkDestination & ".accdb"
                    tab.Properties("jet OLEDB:Remote Table Name").Value = LinkName

                    Try
                        'table already exist, deleting existing table
                        If TableExists(cat, LinkName) Then
                            cat.Tables.Delete(LinkName)
                        End If
                    Catch ex As Exception

                    End Try

                    Try
                        'append the properly set up table to the Tables collection of the database
                        cat.Tables.Append(tab)
                    Catch ex As Exception

                    End Try

                    cat.Tables.Refresh()
                    cat = Nothing
                    tab = Nothing
                End If
            Next

        Catch ex As Exception

        End Try


        ' The shared ADODB connection is closed once, after every table has been handled, and any
        ' error on close is ignored.
        Try
            If ENV_Constr.State <> ConnectionState.Closed Then
                ENV_Constr.Close()
            End If
        Catch ex As Exception
        End Try
    End Sub


End Module
