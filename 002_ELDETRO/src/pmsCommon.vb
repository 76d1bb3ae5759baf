' Shared data-access and business helpers. Connection state lives in pmsCon and prjStyle, and
' prjStyle decides whether SqlClient or OleDb objects are created. pmsGetConnectionString sets
' prjStyle on every call, and pmsOpenConnection and pmsReturnDataTable call it before they pick a
' provider. pmsRunQuery closes the shared connection when it finishes, so the next caller reopens
' it. Recordset routines such as the batch mergers and Sk_CallDateDialogSQLClient use G_Con, which
' Dbopen1_Sql opens, so that call must come first. Lookups, stock updates, reservations in XXX,
' tax totals from taxplan and invoice navigation all build SQL text and run it through these
' helpers, and most of them swallow errors.
Imports ADODB
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Imports System.Math
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports System.Net.Http
Imports System.IO.Compression
Imports Ionic.Zip

''' <summary>
''' Module members are shared process-wide, so every form sees the same pmsCon, prjStyle and flag
''' values; a change made by one caller affects the next.
''' </summary>
Module pmsCommon

    ''' <summary>
    ''' Late-bound on purpose: it holds a SqlConnection or an OleDbConnection, depending on prjStyle
    ''' when pmsOpenConnection last created it, and members such as state and Database are resolved
    ''' at run time.
    ''' </summary>
    Public pmsCon
    ''' <summary>
    ''' Refreshed from the opened connection's Database property each time pmsReturnDataTable runs,
    ''' so it reflects the most recent query rather than a fixed setting.
    ''' </summary>
    Public DatabaseName As String = String.Empty

    ''' <summary>
    ''' Loaded from the BarCodeActive column of the first parameter row by Dbopen1_Sql; it stays 0
    ''' until that call succeeds.
    ''' </summary>
    Public isBarCodeActive As Integer = 0
    ''' <summary>
    ''' Loaded from showcurrencybox by Dbopen1_Sql, with a DBNull column read as 0.
    ''' </summary>
    Public isCurrencyDenominationActivated As Integer = 0


    ''' <summary>
    ''' Kinds of connection string a caller can ask pmsGetConnectionString for; callers pass these
    ''' as the optional argument.
    ''' </summary>
    Public Enum pmsConnectionStringFor
        pmsSqlClientConnectionString = 0
        pmsADODBSQLConnectionString = 1
        pmsADODBMDBConnectionString = 2
        pmsSqlCompactConnectionString = 3
    End Enum

    ''' <summary>
    ''' Backend kinds. The factory helpers and pmsOpenConnection branch on this value to pick
    ''' SqlClient classes for SQLSERVER and OleDb classes for MDB and ACCDB.
    ''' </summary>
    Public Enum prjStyleEnum
        SQLSERVER = 0
        SQLSERVERCOMPACT = 1
        MDB = 2
        ACCDB = 3
    End Enum
    ''' <summary>
    ''' Defaults to SQLSERVER (0) until pmsGetConnectionString assigns ACCDB; code that reads it
    ''' before any connection call takes the SqlClient branches.
    ''' </summary>
    Public prjStyle As prjStyleEnum


    Public SQLStrcnn As String = String.Empty
    Public SqlCompactCnn As String = String.Empty
    Public SaleCheck As New ArrayList

    Declare Sub Sleep Lib "kernel32" (ByVal dwMilliseconds As Long)

    Public D_pwdsql As String = "<password>"
    Public D_SQLUserId As String = "sqluser"
    Public sdfFILE As String = String.Empty
    Public pmsLicenseNo As String = String.Empty
    Public pmsLicenseValidUpto As Date
    Public jkCon

    Public Function pmsGetConnectionFromText(ByVal LineNo As Integer) As ArrayList
        Dim a As Object
        Dim filename As String = String.Empty
        filename = Application.StartupPath + "\tssd.txt"

        Dim pConnectionStrings As New ArrayList
        If System.IO.File.Exists(filename) Then
            ' Create an instance of StreamReader to read from a file. 

            Dim fileReader As New IO.StreamReader(filename)

            Dim strConnection As String = String.Empty
            Dim fileLine As Integer = 0
            Dim writeLine As Integer = 0

            ' The whole file is read even after the wanted line is found; if the same line number
            ' occurred more than once, the last match would win, but the counter makes each number
            ' appear only once.
            Do While fileReader.Peek >= 0
                Dim lineText As String = fileReader.ReadLine()
                ' fileLine counts from 0, so it is compared as fileLine + 1 to match the caller's
                ' 1-based numbering.
                If LineNo = fileLine + 1 Then
                    strConnection = lineText
                End If
                fileLine = fileLine + 1
            Loop
            fileReader.Close()
            ' Split on an empty string would yield a single empty element, so this check keeps the
            ' result empty instead.
            If strConnection <> "" Then
                Dim h() = Split(strConnection, "|PMS|")
                For a = 0 To h.Length - 1
                    pConnectionStrings.Add(h(a))
                Next
            End If
            Return pConnectionStrings
        Else
            Return pConnectionStrings
        End If
    End Function

    ''' <summary>
    ''' Returns pms.ADOStrcnn for every value of pmsConnectionType. It also sets prjStyle to ACCDB
    ''' and rebuilds the SQLStrcnn and SqlCompactCnn globals, so calling it changes which provider
    ''' the other helpers choose afterwards.
    ''' </summary>
    Public Function pmsGetConnectionString(Optional ByVal pmsConnectionType As pmsConnectionStringFor = pmsConnectionStringFor.pmsSqlClientConnectionString) As String
        Dim strCnn As String = String.Empty

        ' Assigned on each call, so any prjStyle test made after this function runs takes the
        ' ACCDB (OleDb) branch.
        prjStyle = prjStyleEnum.ACCDB
        Dim password As String = String.Empty
        SQLStrcnn = "provider=sqloledb;Server=server\mssql8; Database=testsdf; User Id=sqluser; password=<password>"

        ' BaseDirectory already ends with a path separator, so sdfFILE is appended as a bare file
        ' name.
        SqlCompactCnn = "Data Source=" + System.AppDomain.CurrentDomain.BaseDirectory + sdfFILE + "; Password=<password>"
        Return pms.ADOStrcnn
    End Function

    ''' <summary>
    ''' Returns the cached pmsCon while its state is 1 (Open). Otherwise it fetches the connection
    ''' string first, because that call sets prjStyle, then creates and opens a new connection of
    ''' the matching provider. There is no error handler here, so an Open failure propagates to the
    ''' caller.
    ''' </summary>
    Public Function pmsOpenConnection()      ' As SqlConnection
        If pmsCon IsNot Nothing Then
            ' The literal 1 is ConnectionState.Open; the late-bound object makes the enum
            ' comparison a plain number check.
            If pmsCon.state = 1 Then
                Return pmsCon
            End If
        End If

        Dim asConStr As String = String.Empty

        ' Must run before the prjStyle tests below, since this call is what assigns prjStyle.
        asConStr = pmsGetConnectionString(pmsConnectionStringFor.pmsSqlClientConnectionString)

        If prjStyle = prjStyleEnum.SQLSERVER Then
            pmsCon = New SqlConnection

        ElseIf prjStyle = prjStyleEnum.MDB Then
            pmsCon = New OleDbConnection

        ElseIf prjStyle = prjStyleEnum.ACCDB Then
            pmsCon = New OleDbConnection

        ElseIf prjStyle = prjStyleEnum.SQLSERVERCOMPACT Then
        End If

        ' Set only after a concrete connection type has been created, so the late-bound property
        ' resolves on that type.
        pmsCon.ConnectionString = asConStr
        pmsCon.Open()
        Return pmsCon
    End Function

    ''' <summary>
    ''' Closes the given connection only when it is open; any error, including a Nothing argument,
    ''' is absorbed by Resume Next.
    ''' </summary>
    Public Sub pmsCloseConnection(asCon As SqlConnection)
        On Error Resume Next
        If asCon.State = ConnectionState.Open Then asCon.Close()
    End Sub


    ''' <summary>
    ''' Start-up routine. It ensures pmsCon is open, points WArea at the application folder, opens a
    ''' fresh ADODB connection in G_Con for the recordset-based helpers, then loads the bar-code and
    ''' currency-box flags from the parameter table.
    ''' </summary>
    Public Sub Dbopen1_Sql()
        On Error Resume Next
        Dim PstrPath As String, PstrName As String
        Dim pOctCon As OleDbConnection
        Dim sqlStr As String

        If pmsCon.State = ConnectionState.Closed Then
            pmsCon = pmsOpenConnection()
        End If

        ' WArea later anchors the OPERATION\BACKUP folder used by pmsRepairDatabase and
        ' pmsBackupDatabase.
        WArea = My.Application.Info.DirectoryPath

        fileName = WArea + "\pms1"

        sqlStr = String.Empty


        sqlStr = pmsGetConnectionString(pmsConnectionStringFor.pmsADODBMDBConnectionString)

        ' G_Con is replaced on each call; Sk_CallDateDialogSQLClient,
        ' pmsMergeDuplicateProdStockOpeningRow and the batch count and merge routines all read it,
        ' so they need this routine to have run.
        G_Con = New ADODB.Connection
        G_Con.Open(sqlStr)

        Dim dt As New DataTable
        dt = pmsReturnDataTable("Select * from parameter")
        ' Reads only the first parameter row; if the table is empty the indexing error is absorbed
        ' and both flags keep their previous values.
        isBarCodeActive = dt.Rows(0)("BarCodeActive")

        ' IIf evaluates both branches, which is harmless here because reading a DBNull column does
        ' not throw; a DBNull value becomes 0.
        isCurrencyDenominationActivated = IIf(IsDBNull(dt.Rows(0)("showcurrencybox")) = True, 0, dt.Rows(0)("showcurrencybox"))
    End Sub

    ''' <summary>
    ''' Factory for an empty command object of the provider matching prjStyle, so callers can build
    ''' commands without knowing the backend.
    ''' </summary>
    Public Function pmsGetCommandType()
        Dim cmd As New Object
        If prjStyle = prjStyleEnum.SQLSERVER Then
            cmd = New SqlCommand
        ElseIf prjStyle = prjStyleEnum.MDB Or prjStyle = prjStyleEnum.ACCDB Then
            cmd = New OleDbCommand
        ElseIf prjStyle = prjStyleEnum.SQLSERVERCOMPACT Then
        End If
        Return cmd
    End Function

    ''' <summary>
    ''' Factory for a data adapter matching prjStyle; callers assign its SelectCommand themselves.
    ''' </summary>
    Public Function pmsGetDataAdapterType()
        Dim da As New Object
        If prjStyle = prjStyleEnum.SQLSERVER Then
            da = New SqlDataAdapter
        ElseIf prjStyle = prjStyleEnum.MDB Or prjStyle = prjStyleEnum.ACCDB Then
            da = New OleDbDataAdapter
        ElseIf prjStyle = prjStyleEnum.SQLSERVERCOMPACT Then
        End If
        Return da
    End Function

    ''' <summary>
    ''' Wraps the given adapter in the provider's command builder, which derives insert, update and
    ''' delete commands from the adapter's select command.
    ''' </summary>
    Public Function pmsGetCommandBuilderType(ByVal da)
        Dim dcb As New Object
        If prjStyle = prjStyleEnum.SQLSERVER Then
            dcb = New SqlCommandBuilder(da)
        ElseIf prjStyle = prjStyleEnum.MDB Or prjStyle = prjStyleEnum.ACCDB Then
            dcb = New OleDbCommandBuilder(da)
        ElseIf prjStyle = prjStyleEnum.SQLSERVERCOMPACT Then
        End If
        Return dcb
    End Function

    ''' <summary>
    ''' Executes a non-query statement on the shared connection and returns the affected row count.
    ''' Any exception is caught and yields 0, so a caller cannot tell a failure from a statement
    ''' that matched no rows. For example, an UPDATE touching 3 rows returns 3.
    ''' </summary>
    Public Function pmsRunQuery(ByVal asQuery As String) As Int32
        Dim r As Int32 = 0
        Dim con As Object = Nothing
        Try
            con = pmsOpenConnection()
            ' DirectCast to IDbConnection lets one code path serve both SqlConnection and
            ' OleDbConnection.
            With DirectCast(con, IDbConnection)
                Using cmd As IDbCommand = .CreateCommand()
                    cmd.CommandText = asQuery
                    ' pmsOpenConnection normally returns an open connection; this re-open covers a
                    ' cached object whose state changed in between.
                    If .State <> ConnectionState.Open Then _
                        .Open()
                    r = cmd.ExecuteNonQuery()
                End Using
            End With
        Catch ex As Exception
        Finally
            ' The shared connection is closed after every statement, so pmsCon is left closed and
            ' the next pmsOpenConnection call builds a new one. The inner Try keeps a failing
            ' Close from replacing the return value.
            Try
                If con IsNot Nothing Then
                    With DirectCast(con, IDbConnection)
                        If .State <> ConnectionState.Closed Then
                            .Close()
                        End If
                    End With
                End If
            Catch
            End Try
        End Try
        Return r
    End Function

    ''' <summary>
    ''' Assigns the query and pmsCon to a late-bound command and returns what ExecuteReader yields.
    ''' It does not open pmsCon, so the connection must already be open, and the caller owns closing
    ''' the returned reader.
    ''' </summary>
    Public Function pmsReturnDR(ByVal asQuery As String)

        On Error Resume Next

        Dim dr As New Object
        Dim cmd As New Object

        cmd.CommandText = asQuery
        cmd.Connection = pmsCon


        dr = cmd.ExecuteReader()
        cmd.Dispose()

        Return dr
    End Function

    ''' <summary>
    ''' Fills a new DataTable from the query. pmsOpenConnection is called to refresh DatabaseName,
    ''' while the adapter gets the connection string and opens and closes its own connection during
    ''' Fill. With Resume Next, any failure leaves an empty or partly filled table, which is why
    ''' callers test Rows.Count.
    ''' </summary>
    Public Function pmsReturnDataTable(ByVal asQuery As String) As DataTable

        On Error Resume Next

        Dim dt As New DataTable
        Dim da As New Object
        Dim pmssqlcon As New Object


        pmssqlcon = pmsOpenConnection()

        DatabaseName = pmssqlcon.database


        ' All three branches pass the same connection string; only the adapter class differs.
        If prjStyle = prjStyleEnum.SQLSERVER Then
            da = New SqlDataAdapter(asQuery, pmsGetConnectionString(pmsConnectionStringFor.pmsSqlClientConnectionString))
        ElseIf prjStyle = prjStyleEnum.MDB Then
            da = New OleDbDataAdapter(asQuery, pmsGetConnectionString(pmsConnectionStringFor.pmsSqlClientConnectionString))
        ElseIf prjStyle = prjStyleEnum.ACCDB Then
            da = New OleDbDataAdapter(asQuery, pmsGetConnectionString(pmsConnectionStringFor.pmsSqlClientConnectionString))
        ElseIf prjStyle = prjStyleEnum.SQLSERVERCOMPACT Then
        End If

        da.Fill(dt)
        da.Dispose()
        Return dt

    End Function

    ''' <summary>
    ''' Returns the first column of the first row. A DBNull value becomes "", while a query with no
    ''' rows leaves obj as Nothing, since IsDBNull(Nothing) is False. For example, "select count(*)
    ''' from stock" returns the count.
    ''' </summary>
    Public Function pmsReturnScaler(ByVal asQuery As String)

        Dim obj As Object
        Dim dt As New DataTable

        dt = pmsReturnDataTable(asQuery)

        Dim i As Int32 = 0

        i = dt.Rows.Count

        If dt.Rows.Count > 0 Then
            obj = dt.Rows(0)(0)
        End If

        If IsDBNull(obj) Then
            obj = ""
        End If
        dt.Dispose()
        Return obj
    End Function
    ''' <summary>
    ''' Starts pmsCRDesigner.exe from the startup folder with one argument string of the form
    ''' name|PMS|connection, the same separator used in tssd.txt. A missing executable raises an
    ''' error that is absorbed here.
    ''' </summary>
    Sub asLoadCRReportDesigner(ByVal rptName As String, ByVal asConnectionString As String)
        On Error Resume Next
        Dim asSendData As String = String.Empty
        asSendData = rptName + "|PMS|" + asConnectionString
        Process.Start(Application.StartupPath + "\pmsCRDesigner.exe", asSendData)
    End Sub
    ''' <summary>
    ''' Shows the shared date-range dialog and sets cdt1 and cdt2. If the dialog reports JK_Close,
    ''' the ByRef flag is set and both dates are left untouched. Otherwise each masked box that does
    ''' not hold a valid date falls back to YearFrom or YearTo of the first Company row. This
    ''' version opens its own ADODB connection.
    ''' </summary>
    Public Sub Sk_CallDateDialog(Optional ByRef JK_Close As Boolean = False, Optional ByVal pmsConnectionType As pmsConnectionStringFor = pmsConnectionStringFor.pmsADODBMDBConnectionString, Optional ByVal memoryId As String = "report.date-range", Optional ByVal openingPath As String = "")
        On Error Resume Next

        PmsMemoryIntegration.PrepareDateDialog(SK_FrmDateDialog, memoryId, openingPath)
        SK_FrmDateDialog.ShowDialog()

        If SK_FrmDateDialog.JK_Close = True Then
            JK_Close = True
            Exit Sub
        End If

        Dim con As New ADODB.Connection
        Dim asConStr As String = String.Empty

        asConStr = pmsGetConnectionString(pmsConnectionType)
        con = New ADODB.Connection
        con.Open(asConStr)

        Dim rs As New ADODB.Recordset
        rs.Open("Select * From Company", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' A blank or partly typed mask does not pass IsDate, so the company year boundary is used
        ' for that end of the range.
        If IsDate(SK_FrmDateDialog.MaskedTextBox1.Text) = True Then
            cdt1 = CDate(SK_FrmDateDialog.MaskedTextBox1.Text).Date
        Else
            ' Formatting the stored value and parsing it back with CDate yields a date without its
            ' time part, matching the .Date used on the typed value.
            cdt1 = CDate(Format(rs.Fields("YearFrom").Value, "dd/MM/yyyy"))
        End If
        If IsDate(SK_FrmDateDialog.MaskedTextBox2.Text) = True Then
            cdt2 = CDate(SK_FrmDateDialog.MaskedTextBox2.Text).Date
        Else
            cdt2 = CDate(Format(rs.Fields("YearTo").Value, "dd/MM/yyyy"))
        End If

        ' The private connection is closed here; the shared G_Con is not touched by this variant.
        rs.Close()
        con.Close()

        SK_FrmDateDialog.Close()

    End Sub

    ''' <summary>
    ''' Same dialog flow as Sk_CallDateDialog, but it reads Company through the shared G_Con and
    ''' opens no connection of its own, so Dbopen1_Sql must have opened G_Con first.
    ''' </summary>
    Public Sub Sk_CallDateDialogSQLClient(Optional ByRef JK_Close As Boolean = False, Optional ByVal memoryId As String = "report.date-range", Optional ByVal openingPath As String = "")

        On Error Resume Next

        PmsMemoryIntegration.PrepareDateDialog(SK_FrmDateDialog, memoryId, openingPath)
        SK_FrmDateDialog.ShowDialog()

        If SK_FrmDateDialog.JK_Close = True Then
            JK_Close = True
            Exit Sub
        End If


        Dim rs As New ADODB.Recordset
        rs.Open("Select * From Company", G_Con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If IsDate(SK_FrmDateDialog.MaskedTextBox1.Text) Then
            cdt1 = CDate(SK_FrmDateDialog.MaskedTextBox1.Text).Date
        Else
            cdt1 = CDate(Format(rs.Fields("YearFrom").Value, "dd/MM/yyyy"))
        End If
        If IsDate(SK_FrmDateDialog.MaskedTextBox2.Text) Then
            cdt2 = CDate(SK_FrmDateDialog.MaskedTextBox2.Text).Date
        Else
            cdt2 = CDate(Format(rs.Fields("YearTo").Value, "dd/MM/yyyy"))
        End If

        rs.Close()
        SK_FrmDateDialog.Close()

    End Sub


    ''' <summary>
    ''' Records one userlogcheck row with this computer's name and three timestamps. The pattern
    ''' "yyyy-MM-dd hh:mm:ss tt" uses a 12-hour clock with AM/PM. Failures are silent because
    ''' pmsRunQuery returns 0 on error.
    ''' </summary>
    Public Sub asSetUserLogCheck(ByVal time1 As Date, ByVal Time2 As Date, ByVal Time3 As Date)

        On Error Resume Next
        Dim StrInsertQuery As String = String.Empty
        Dim ComputerName As String = String.Empty

        ComputerName = My.Computer.Name

        StrInsertQuery = "Insert into userlogcheck(compname,invstarttime,acceptstart,acceptcomplete)values('" & ComputerName & "','" & Format(time1, "yyyy-MM-dd hh:mm:ss tt") & "','" & Format(Time2, "yyyy-MM-dd hh:mm:ss tt") & "','" & Format(Time3, "yyyy-MM-dd hh:mm:ss tt") & "')"
        pmsRunQuery(StrInsertQuery)
    End Sub
    ''' <summary>
    ''' Appends an audit row to Userlog with sno 0, LoginOperator, the current date and 12-hour
    ''' time, and the record type, number, action, page and details. Single quotes are doubled
    ''' before they are embedded, so "it's" is stored through the literal 'it''s'.
    ''' </summary>
    Public Function WriteUserlog_Sql(ByVal StrRectype As String, ByVal StrRecno As String, Optional ByVal Action As String = "", Optional ByVal EffectedPage As String = "", Optional ByVal Details As String = "", Optional ByVal test As String = "")
        On Error Resume Next
        Dim rs As New ADODB.Recordset
        Dim StrSql As String = String.Empty
        Dim Echeck As String = String.Empty
        Dim Computer As String = String.Empty

        Computer = My.Computer.Name
        StrSql = "insert into Userlog (sno,username,Udate,Utime,Rtype,Recno,cname,action,effectedpage,details)values(0,'" & Replace(LoginOperator, "'", "''") & "','" & Format(Now(), "yyyy-MM-dd") & "','" & Format(Now(), "hh:mm:ss tt") & "','" & Replace(StrRectype, "'", "''") & "','" & Replace(StrRecno, "'", "''") & "','" & Computer & "','" & Replace(Action, "'", "''") & "','" & Replace(EffectedPage, "'", "''") & "','" & Replace(Details, "'", "''") & "')"
        pmsRunQuery(StrSql)
    End Function
    ''' <summary>
    ''' There is no error handler here: a failed ExecuteNonQuery throws to the caller, and the
    ''' command is disposed only when execution succeeds. The connection must already be open.
    ''' </summary>
    Public Sub as_RunQuery(ByVal SqlQuery As String, ByVal con As Object, Optional ByVal CloseConnection As Boolean = False)
        '---- this function will run passed query in command text with out parameters ----
        Dim cmd As Object

        If prjStyle = prjStyleEnum.SQLSERVER Then
            cmd = New SqlCommand(SqlQuery, con)
        ElseIf prjStyle = prjStyleEnum.MDB Or prjStyle = prjStyleEnum.ACCDB Then
            cmd = New OleDbCommand(SqlQuery, con)
        ElseIf prjStyle = prjStyleEnum.SQLSERVERCOMPACT Then
        End If

        cmd.ExecuteNonQuery()

        cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Fills a table using the caller's connection cast to the provider type selected by prjStyle;
    ''' a connection of the other type fails the CType cast and throws. Fill opens and closes a
    ''' closed connection itself and leaves an open one open.
    ''' </summary>
    Public Function as_TableDataListInDataTable(ByVal Query As String, ByVal con As Object) As DataTable
        Dim da As Object
        Dim dt As New DataTable

        If prjStyle = prjStyleEnum.SQLSERVER Then
            da = New SqlDataAdapter(Query, CType(con, SqlConnection))
        ElseIf prjStyle = prjStyleEnum.MDB Or prjStyle = prjStyleEnum.ACCDB Then
            da = New OleDbDataAdapter(Query, CType(con, OleDbConnection))
        ElseIf prjStyle = prjStyleEnum.SQLSERVERCOMPACT Then
        End If

        da.Fill(dt)
        da.Dispose()
        Return dt
    End Function

    ''' <summary>
    ''' Takes the file path from pmsCon.Database and closes pmsCon. The copy-and-compact block runs
    ''' only when prjStyle is SQLSERVERCOMPACT after the pmsGetConnectionString call, which sets it
    ''' to ACCDB. The return value is True only when that block marks the database repaired.
    ''' </summary>
    Public Function pmsRepairDatabase() As Boolean
        Dim i As Int32 = 0

        Dim filepath As String = String.Empty
        filepath = pmsCon.Database

        If pmsCon IsNot Nothing Then
            If pmsCon.state = 1 Then
                pmsCon.Close()
            End If
        End If


        Dim asConStr As String = String.Empty
        asConStr = pmsGetConnectionString(pmsConnectionStringFor.pmsSqlClientConnectionString)

        Dim isRepaired As Boolean = False


        If prjStyle = prjStyleEnum.SQLSERVERCOMPACT Then
            Dim asBackUpPath As String = String.Empty
            asBackUpPath = WArea
            asBackUpPath = asBackUpPath + "\OPERATION"
            ' Creates OPERATION and then OPERATION\BACKUP under WArea; the parent is created first
            ' so the backup folder check finds a place to live.
            If Not System.IO.Directory.Exists(asBackUpPath) Then
                System.IO.Directory.CreateDirectory(asBackUpPath)
            End If
            asBackUpPath = WArea + "\OPERATION\BACKUP"
            If Not System.IO.Directory.Exists(asBackUpPath) Then
                System.IO.Directory.CreateDirectory(asBackUpPath)
            End If

            Dim fileinf As New System.IO.FileInfo(filepath)

            ' ToUpper runs before Replace so ".sdf" in any case is matched; for example,
            ' "shop.sdf" becomes "SHOP.pms".
            Dim filenamedb As String = fileinf.Name.ToUpper.Replace(".SDF", ".pms")
            ' The prefix and a day-month-year, 12-hour time stamp with AM/PM keep each repair copy
            ' distinct from the others and from bkp_ backups.
            filenamedb = "rpr_" + Format(Microsoft.VisualBasic.Now, "ddMMyyhhmmsstt") + "_" + filenamedb

            ' File.Copy without overwrite throws if the target exists; no handler is active in
            ' this function, so that exception reaches the caller.
            System.IO.File.Copy(filepath, asBackUpPath + "\" + filenamedb)


            Dim compact
            compact = New Object

            If compact.Verify = False Then
                compact.Compact(Nothing)
                compact.Dispose()
                isRepaired = True
            Else
                compact.Compact(Nothing)
            End If

        End If
        If i = 1 Then
            Dbopen1()
        End If

        Return isRepaired

    End Function

    ''' <summary>
    ''' Copies the database file into WArea\OPERATION\BACKUP with a bkp_ prefix and a time stamp,
    ''' after closing pmsCon. It returns True only after the copy succeeds inside the
    ''' SQLSERVERCOMPACT branch and False otherwise.
    ''' </summary>
    Public Function pmsBackupDatabase() As Boolean
        Dim i As Int32 = 0
        Dim filepath As String = String.Empty

        filepath = pmsCon.Database

        If pmsCon IsNot Nothing Then
            If pmsCon.state = 1 Then
                pmsCon.Close()
            End If
        End If


        Dim asConStr As String = String.Empty
        asConStr = pmsGetConnectionString(pmsConnectionStringFor.pmsSqlClientConnectionString)

        Dim isRepaired As Boolean = False


        If prjStyle = prjStyleEnum.SQLSERVERCOMPACT Then
            Dim asBackUpPath As String = String.Empty
            asBackUpPath = WArea
            asBackUpPath = asBackUpPath + "\OPERATION"
            If Not System.IO.Directory.Exists(asBackUpPath) Then
                System.IO.Directory.CreateDirectory(asBackUpPath)
            End If
            asBackUpPath = WArea + "\OPERATION\BACKUP"
            If Not System.IO.Directory.Exists(asBackUpPath) Then
                System.IO.Directory.CreateDirectory(asBackUpPath)
            End If

            Dim fileinf As New System.IO.FileInfo(filepath)

            ' Same naming rule as the repair copy: for example, "shop.sdf" becomes
            ' "bkp_<stamp>_SHOP.pms".
            Dim filenamedb As String = fileinf.Name.ToUpper.Replace(".SDF", ".pms")
            filenamedb = "bkp_" + Format(Microsoft.VisualBasic.Now, "ddMMyyhhmmsstt") + "_" + filenamedb

            System.IO.File.Copy(filepath, asBackUpPath + "\" + filenamedb)

            isRepaired = True


        End If

        If i = 1 Then
            Dbopen1()
        End If

        Return isRepaired

    End Function

    ''' <summary>
    ''' Releases this workstation's reservation of the previous number before moving on. The key is
    ''' Tbl joined to P_Sbox.Text (Tbl "SALE" and "15" give "SALE15"). The XXX row is deleted only
    ''' when its CL matches this computer's name after trimming, and P_Sbox then takes the new
    ''' number from Nbox.
    ''' </summary>
    Public Function SK_CheckMultiStrSno_Sql(ByVal Nbox As System.Windows.Forms.TextBox, ByVal P_Sbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Fd2 As String, ByVal Tbl As String) As Integer
        On Error Resume Next

        Dim ComputerName As String = String.Empty
        Dim PosCl As String = String.Empty
        Dim P_Strsno As String = String.Empty
        Dim dt As New DataTable
        Dim Str As String = String.Empty


        PosCl = ""

        ComputerName = SystemInformation.ComputerName
        P_Strsno = Tbl & P_Sbox.Text

        Str = "Select * from XXX Where Sno = '" & Replace(P_Strsno, "'", "''") & "'"
        dt = pmsReturnDataTable(Str)
        If dt.Rows.Count > 0 Then

            ' A DBNull CL raises an error that Resume Next absorbs, leaving PosCl empty, so the
            ' comparison below does not match and the row stays.
            If dt.Rows(0)("CL") <> "" Then
                PosCl = LTrim(RTrim(dt.Rows(0)("CL")))
            End If

            dt.Dispose()

            ' Only the computer that holds the reservation may remove it; rows held by other
            ' machines are left in place.
            If LTrim(RTrim(PosCl)) = LTrim(RTrim(ComputerName)) Then
                Str = "delete from XXX Where Sno = '" & Replace(P_Strsno, "'", "''") & "'"
                pmsRunQuery(Str)
            End If

        End If

        P_Sbox.Text = Nbox.Text

        dt.Dispose()
    End Function

    ''' <summary>
    ''' Checks whether another workstation holds the number typed in P_Nbox. The result is False
    ''' only when the number already exists in P_Tbl.P_Fd1 and XXX has a row for P_Tbl plus the
    ''' number whose CL differs from this computer. Example: "SALE15" held by COUNTER2 checked from
    ''' COUNTER1 gives False. In every other case, including an empty box, the result is True.
    ''' </summary>
    Public Function Sk_MultiStrNoCreatable_Sql(ByVal P_Nbox As System.Windows.Forms.TextBox, ByVal P_Fd1 As String, ByVal P_Fd2 As String, ByVal P_Tbl As String, ByVal P_CL As String) As Boolean
        On Error Resume Next

        Dim ComputerName As String = String.Empty
        Dim RtnSno As String = String.Empty
        Dim PosCl As String = String.Empty

        ComputerName = SystemInformation.ComputerName
        PosCl = ""
        ' The default is True, so an error absorbed by Resume Next anywhere below leaves the
        ' number treated as usable.
        Sk_MultiStrNoCreatable_Sql = True

        If LTrim(RTrim(P_Nbox.Text)) <> "" Then
            Dim P_Rs As New DataTable
            Dim P_Sno As New DataTable
            Dim Str As String = String.Empty

            Str = "Select * From  " & P_Tbl & " Where " & P_Fd1 & " = '" & Replace(P_Nbox.Text, "'", "''") & "'"
            P_Rs = pmsReturnDataTable(Str)
            If P_Rs.Rows.Count > 0 Then
                RtnSno = P_Tbl & P_Nbox.Text

                Str = "Select * From  XXX Where Sno = '" & Replace(RtnSno, "'", "''") & "'"
                P_Sno = pmsReturnDataTable(Str)

                If P_Sno.Rows.Count > 0 Then
                    If P_Sno.Rows(0)("CL") <> "" Then
                        PosCl = P_Sno.Rows(0)("CL")
                    End If
                    If LTrim(RTrim(PosCl)) <> LTrim(RTrim(ComputerName)) Then
                        P_CL = PosCl
                        Sk_MultiStrNoCreatable_Sql = False
                    End If
                End If
                P_Sno.Dispose()

            Else
                P_Rs.Dispose()
            End If

        Else
            Sk_MultiStrNoCreatable_Sql = True

        End If

    End Function

    ''' <summary>
    ''' Ticks P_Chk when the pressed key, after upper-casing, is one of the listed letters, digits
    ''' or symbols. For example, 'a' becomes 'A' and ticks the box, while Backspace or Enter are not
    ''' in the list and leave it alone.
    ''' </summary>
    Public Function RejectValidate_Sql(ByVal K As System.Windows.Forms.KeyPressEventArgs, ByVal P_Chk As System.Windows.Forms.CheckBox) As Integer
        On Error Resume Next
        Dim P_VK As String = String.Empty

        P_VK = "ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789,./?';:]}=+\|-_)(*&^%$#@!`~0"

        If InStr(P_VK, UCase(K.KeyChar)) > 0 Then

            P_Chk.Checked = True

        End If
    End Function

    ''' <summary>
    ''' Writes a reservation row (sno, no, name = Tbl, cl = this computer) into XXX. The insert is
    ''' attempted only when XXX already has a row for Tbl plus the number and SK_StrSnoExist_Sql
    ''' finds no record using the number in Tbl.Fd1. Every path returns True except the errcomm
    ''' exit, which returns False.
    ''' </summary>
    Public Function SK_SavemultiStrSno_Sql(ByVal P_Nbox As System.Windows.Forms.TextBox, ByVal Fd1 As String, ByVal Tbl As String)
        On Error Resume Next

        Dim ComputerName As String = String.Empty
        Dim P_sno As String = String.Empty
        Dim P_snoR As New DataTable

        ComputerName = SystemInformation.ComputerName
        If LTrim(RTrim(P_Nbox.Text)) <> "" Then

            P_sno = Tbl & P_Nbox.Text
            Dim str As String = String.Empty
            str = "Select *  from XXX Where Sno = '" & Replace(P_sno, "'", "''") & "'"
            P_snoR = pmsReturnDataTable(str)
            If P_snoR.Rows.Count > 0 Then

                If SK_StrSnoExist_Sql(P_Nbox.Text, Fd1, Tbl) = False Then

                    ' From here the handler changes from Resume Next to a jump to errcomm, so an
                    ' error raised in this function during the insert step makes it return False
                    ' instead of carrying on.
                    On Error GoTo errcomm
                    str = "Insert into XXX (sno,[no],[name],cl)values('" & Replace(P_sno, "'", "''") & "','" & Replace(P_Nbox.Text, "'", "''") & "','" & Replace(Tbl, "'", "''") & "','" & ComputerName & "')"
                    pmsRunQuery(str)
                    SK_SavemultiStrSno_Sql = True
                Else
                    SK_SavemultiStrSno_Sql = True
                End If

            Else
                SK_SavemultiStrSno_Sql = True
            End If
            P_snoR.Dispose()

        Else
            SK_SavemultiStrSno_Sql = True
        End If
        ' Keeps the normal paths from falling into the errcomm block.
        Exit Function
errcomm:
        P_snoR.Dispose()
        SK_SavemultiStrSno_Sql = False
    End Function


    ''' <summary>
    ''' True when any row of Tbl has Fd equal to P_No. A failing query yields an empty table and
    ''' therefore False.
    ''' </summary>
    Public Function SK_StrSnoExist_Sql(ByVal P_No As String, ByVal Fd As String, ByVal Tbl As String) As Boolean
        On Error Resume Next
        Dim P_R As New DataTable
        Dim SqlStr As String = String.Empty

        SqlStr = "Select *  from " & Tbl & " Where " & Fd & " = '" & Replace(P_No, "'", "''") & "'"
        P_R = pmsReturnDataTable(SqlStr)

        If P_R.Rows.Count > 0 Then
            SK_StrSnoExist_Sql = True
        Else
            SK_StrSnoExist_Sql = False
        End If
        P_R.Dispose()
    End Function

    ''' <summary>
    ''' Computes the tax for one item line from the taxplan rows named P_Taxper, taken in orderby
    ''' sequence. Each row picks a base (rate, MRP, or MRP with tax taken out), may lower it, then
    ''' adds its percentage to the running tax or deducts it. GSTValues receives one
    ''' "base;percent;amount;gsttype" entry per row with a non-zero percent, joined by "|PMS|". With
    ''' no matching rows, it returns 0 and an empty GSTValues.
    ''' </summary>
    Function sk_CalTaxAmt(ByVal P_Taxper As String, ByVal Qty1 As Double, ByVal Rate1 As Double, ByVal Mrp1 As Double, ByVal Free1 As Double, ByVal Dis1 As Double, Optional ByVal Addl As Double = 0, Optional ByVal acname As Integer = 0, Optional ByVal ddd As Double = 0, Optional ByVal RsDis As Double = 0.0, Optional ByRef GSTValues As String = "") As Double
        On Error Resume Next

        ' Left as Object so the column values keep their database types and compare against
        ' numeric literals through late binding.
        Dim taxsur, bf, tor, tof, cal_on, LessPerOnAmt, taxn As Object
        Dim TaxAmt As Double = 0.0
        Dim TaxAmt1 As Double = 0.0
        Dim Tax1 As Double = 0.0
        Dim lesstax As Double = 0.0
        Dim salableValue As Double = 0.0
        Dim SalableValues As Double = 0.0
        Dim details_str As String = String.Empty
        Dim P_Rs As New DataTable
        Dim R1 As Double = 0.0
        Dim cnt As Object = 0
        Dim tax As Double = 0.0
        Dim lvar, pro, tx1, TaxAmt2, taxamt3 As Double

        'Condition added to chk account wise gst changes
        'applies only if an account no is passed, then that product gets counted

        GSTValues = ""

        R1 = 0
        tax = 0

        cnt = 0
        ' orderby matters because rows with taxsur 2 use the tax accumulated by the rows before
        ' them.
        P_Rs = pmsReturnDataTable("select taxplan.* from taxplan where ( taxname ='" & Replace(LTrim(RTrim(P_Taxper)), "'", "''") & "') order by orderby")
        Dim i, ad As Integer

        If P_Rs.Rows.Count < 1 Then
            GoTo L1
        End If

        ' With an account filter, the whole calculation is skipped when no taxplan row belongs to
        ' acname, and the result is 0.
        If acname > 0 Then
            cnt = 0
            For ad = 0 To P_Rs.Rows.Count - 1

                If P_Rs.Rows(ad)("account") = acname Then
                    cnt = cnt + 1
                End If

            Next
            If cnt = 0 Then GoTo L1
        End If
        For i = 0 To P_Rs.Rows.Count - 1
            taxsur = P_Rs.Rows(i).Item("taxsur")
            bf = P_Rs.Rows(i).Item("afterbefore")
            tor = P_Rs.Rows(i).Item("taxonrate")
            tof = P_Rs.Rows(i).Item("taxonfree")
            cal_on = P_Rs.Rows(i).Item("calculateon")
            LessPerOnAmt = P_Rs.Rows(i).Item("LessPerOnAmt")
            ' taxonrate 1 taxes rate times quantity, adding free quantity when taxonfree is set.
            ' For example, rate 100, qty 2 and free 1 with taxonfree 1 give a base of 300.
            If tor = 1 Then
                If tof = 0 Then
                    taxn = Rate1 * Qty1
                    tx1 = Rate1 * Qty1
                Else
                    taxn = Rate1 * (Qty1 + Free1)
                    tx1 = Rate1 * (Qty1 + Free1)
                End If
                If ddd > 0 Then
                    lvar = ddd
                Else
                    ' Format turns the percent discount into text with two decimals, and assigning
                    ' it to a Double rounds it. For example, 99.99 at 5% is 4.9995, which becomes
                    ' 5. A fixed amount in ddd replaces the percent discount.
                    lvar = Format((tx1 * Dis1) / 100, "#########0.00")
                End If
                If RsDis > 0 Then
                    lvar = lvar + RsDis
                End If
            Else
                ' taxonrate 2 taxes MRP times quantity, and no discount is applied.
                If tor = 2 Then
                    If tof = 0 Then
                        taxn = Mrp1 * Qty1
                    Else
                        taxn = Mrp1 * (Qty1 + Free1)
                    End If
                    lvar = 0
                Else
                    ' taxonrate 3 removes the tax from a tax-inclusive MRP: MRP 118 at 18% gives
                    ' 100/118 × 118 = 100 per unit.
                    If tor = 3 Then
                        If tof = 0 Then
                            taxn = (((100 / (100 + Val(P_Rs.Rows(i).Item("percent")))) * Mrp1) * Qty1)
                        Else
                            taxn = (((100 / (100 + Val(P_Rs.Rows(i).Item("percent")))) * Mrp1) * (Qty1 + Free1))
                        End If
                        lvar = 0
                    End If
                End If
            End If

            ' calculateon 2 keeps the base alone; any other value adds TaxAmt1 to it.
            If cal_on = 2 Then
                taxn = taxn
            Else
                taxn = taxn + TaxAmt1
            End If

            ' For rows flagged as not taxable with calculateon 1, the additional charge Addl per
            ' unit is added to the base; for example, Addl 2 and qty 5 add 10.
            If LTrim(RTrim(P_Rs.Rows(i).Item("TaxApplicable"))) = "No" Then
                If cal_on = 1 Then
                    If Addl <> 0 Then
                        taxn = taxn + (Val(Addl) * Val(Qty1))
                    End If
                End If
            End If

            ' LessPerOnAmt lowers the base by that percent; for example, 50 turns 200 into 100.
            If LessPerOnAmt <> 0 Then
                taxn = taxn - ((taxn * LessPerOnAmt) / 100)
            End If

            'pms.less ---> saleprocess--->tto==is shared variable 
            'above condition per percent is less from GST
            If pms.less > 0 Then
                ' pms.less lowers the discount by that percent, not the base; for example, a
                ' discount of 20 with less 25 becomes 15.
                lvar = lvar - ((lvar * pms.less) / 100)
            End If

            Dim taxpercent As Double = 0
            ' Reset for each row so that only rows which add tax contribute a non-zero amount to
            ' the account total.
            taxamt3 = 0

            Dim ct As Double = 0

            TaxAmt2 = taxn

            tt = TaxAmt2

            ' Rows whose percent is 0 add nothing to tax, to GSTValues or to the account total.
            If Val(P_Rs.Rows(i).Item("percent")) <> 0 Then

                ' taxsur 2 computes the row on the earlier tax instead of the item value: the
                ' first tax amount (R1) when calculateon is 2, otherwise the running total.
                If P_Rs.Rows(i).Item("taxsur") = 2 Then
                    If cal_on = 2 Then
                        tt = R1
                    Else
                        tt = tax
                    End If
                End If

                ' afterbefore 1 applies the percent after taking off the discount. Worked case:
                ' rate 100, qty 2, 10% discount and 9% tax give (200 − 20) × 9 / 100 = 16.2, and
                ' the entry "180;9;16.2;…".
                If P_Rs.Rows(i).Item("afterbefore") = 1 Then
                    ' taxsur 3 rows hold their amount in ct and subtract it from TaxAmt2 instead
                    ' of adding it to tax; the next additive row starts from tax − ct.
                    If P_Rs.Rows(i).Item("taxsur") = 3 Then
                        ct = (tax - ct) + ((((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100)
                        taxpercent = (tt - lvar)
                        salableValue += (((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100
                        SalableValues = salableValue
                        TaxAmt2 = TaxAmt2 - ((((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100)
                    Else
                        tax = (tax - ct) + ((((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100)
                        taxpercent = (tt - lvar)
                        salableValue += (((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100
                        SalableValues = salableValue
                        taxamt3 = (((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100
                        SalableValues = taxamt3
                        TaxAmt2 = TaxAmt2 + (((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100
                    End If
                Else
                    If P_Rs.Rows(i).Item("taxsur") = 3 Then
                        ct = (tax - ct) + (((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100
                        taxpercent = (tt - lvar)
                        salableValue += (((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100
                        SalableValues = salableValue
                        TaxAmt2 = TaxAmt2 - ((((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100)
                    Else
                        ' When afterbefore is not 1, the running tax uses the base before
                        ' discount, while the amount recorded for GSTValues still subtracts lvar.
                        tax = (tax - ct) + (((tt) * P_Rs.Rows(i).Item("percent")) / 100)
                        taxpercent = tt
                        salableValue += (((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100
                        SalableValues = salableValue
                        taxamt3 = (((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100
                        SalableValues = taxamt3
                        TaxAmt2 = TaxAmt2 + (((tt) - lvar) * P_Rs.Rows(i).Item("percent")) / 100
                    End If
                End If

                ' R1 keeps the first non-zero running tax, which later taxsur 2 rows with
                ' calculateon 2 use as their base.
                If R1 = 0 Then
                    R1 = tax
                End If

                If details_str = "" Then
                    details_str = taxpercent.ToString() & ";" & P_Rs.Rows(i).Item("percent").ToString() & ";" & SalableValues.ToString() & ";" & P_Rs.Rows(i).Item("gsttype")
                Else
                    details_str = details_str & "|PMS|" & taxpercent.ToString() & ";" & P_Rs.Rows(i).Item("percent").ToString() & ";" & SalableValues.ToString() & ";" & P_Rs.Rows(i).Item("gsttype")
                End If

                If P_Rs.Rows(i).Item("taxsur") = 1 Then
                    tt = TaxAmt2
                Else
                    If P_Rs.Rows(i).Item("taxsur") = 3 Then
                        tt = TaxAmt2
                    End If
                End If
                'condition accountno wise gst 
                If P_Rs.Rows(i).Item("account") = acname Then
                    cnt = cnt + taxamt3
                End If
            End If

        Next

        If Val(tax) = 0 Then
            tax = 0.0
        End If

' Reached by the early exits as well, so GSTValues and the return value are set on every path.
L1:

        GSTValues = details_str

        ' acname selects the account total; otherwise the running tax for all rows is returned.
        If acname > 0 Then
            sk_CalTaxAmt = Val(cnt)
        Else
            sk_CalTaxAmt = tax
        End If

    End Function


    ''' <summary>
    ''' Same key check as RejectValidate_Sql but without upper-casing, so lowercase letters do not
    ''' tick the box: 'A' ticks it, 'a' does not.
    ''' </summary>
    Public Function SK_SerialNoValidate_Sql(ByVal Intkeyvalue As System.Windows.Forms.KeyPressEventArgs, ByVal P_Chk As System.Windows.Forms.CheckBox) As Integer
        On Error Resume Next

        Dim P_VK As String = String.Empty

        P_VK = "ABCDEFGHIJKLMNOPQRSTUVWXYZ123456789,./?';:]}=+\|-_)(*&^%$#@!`~0"

        If InStr(P_VK, Intkeyvalue.KeyChar) > 0 Then
            P_Chk.Checked = True
        End If
    End Function

    ''' <summary>
    ''' Resolves text typed in P_Tbox into a code and name pair. Numeric text is first matched
    ''' against Val(P_Intfield), then the text is matched against P_Strfield, then against P_OField
    ''' if one is given. On a hit, P_Tbox gets the P_Strfield value and P_Nbox the P_Intfield value,
    ''' so typing "12" can turn into the item's name with 12 in the second box. Empty text counts as
    ''' valid.
    ''' </summary>
    Public Function SK_Strvalidate_Sql(ByVal P_Tbox As System.Windows.Forms.TextBox, ByVal P_Nbox As System.Windows.Forms.TextBox, ByVal P_Intfield As String, ByVal P_Strfield As String, ByVal P_Tbl As String, Optional ByVal P_OField As String = "") As Boolean
        On Error Resume Next

        If LTrim(RTrim(P_Tbox.Text)) <> "" Then
            Dim P_Rs As New DataTable
            Dim sqlstr As String = String.Empty

            ' Starts as False so that reaching the end without a match reports the text as
            ' unknown.
            SK_Strvalidate_Sql = False

            If IsNumeric(P_Tbox.Text) = True Then
                sqlstr = "Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where val(" & P_Intfield & ") = '" & Replace(P_Tbox.Text, "'", "''") & "'"
                P_Rs = pmsReturnDataTable(sqlstr)

                If P_Rs.Rows.Count > 0 Then
                    P_Tbox.Text = P_Rs.Rows(0)(0)
                    P_Nbox.Text = P_Rs.Rows(0)(1)
                    SK_Strvalidate_Sql = True
                    Exit Function
                End If

            End If

            sqlstr = "Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where " & P_Strfield & " = '" & Replace(P_Tbox.Text, "'", "''") & "'"


            ' A fresh table for each attempt keeps rows from an earlier lookup from being read as
            ' a match.
            P_Rs = New DataTable
            P_Rs.Clear()
            P_Rs = pmsReturnDataTable(sqlstr)
            If P_Rs.Rows.Count > 0 Then
                P_Tbox.Text = P_Rs.Rows(0)(0)
                P_Nbox.Text = P_Rs.Rows(0)(1)
                SK_Strvalidate_Sql = True
            Else
                Dim RespField As Object = 0
                If LTrim(RTrim(P_OField)) <> "" Then
                    sqlstr = "Select " & P_Strfield & " , " & P_Intfield & " From " & P_Tbl & " Where " & P_OField & " = '" & Replace(P_Tbox.Text, "'", "''") & "'"
                    P_Rs = New DataTable
                    P_Rs.Clear()
                    P_Rs = pmsReturnDataTable(sqlstr)
                    If P_Rs.Rows.Count > 0 Then
                        P_Tbox.Text = P_Rs.Rows(0)(0)
                        P_Nbox.Text = P_Rs.Rows(0)(1)
                        SK_Strvalidate_Sql = True
                    End If
                End If

            End If

        Else
            SK_Strvalidate_Sql = True
        End If

    End Function

    ''' <summary>
    ''' True when the text is empty or at least one row of P_Tbl has P_Strfield equal to it; a
    ''' failed query counts as not found.
    ''' </summary>
    Public Function SK_SNamevalidate_Sql(ByVal P_Nbox As System.Windows.Forms.TextBox, ByVal P_Strfield As String, ByVal P_Tbl As String) As Boolean
        On Error Resume Next

        If LTrim(RTrim(P_Nbox.Text)) <> "" Then
            Dim P_Rs As New DataTable
            Dim Rc As Integer
            Dim i As Integer

            P_Rs = pmsReturnDataTable("Select * From " & P_Tbl & " Where " & P_Strfield & " = '" & Replace(P_Nbox.Text, "'", "''") & "'")
            SK_SNamevalidate_Sql = False

            Rc = P_Rs.Rows.Count
            If Rc > 0 Then
                SK_SNamevalidate_Sql = True
            End If

            P_Rs.Dispose()
        Else
            SK_SNamevalidate_Sql = True
        End If
    End Function

    ''' <summary>
    ''' Checks an in-memory DataTable for a value by filtering its DefaultView; Nothing, empty or
    ''' blank values return False. Both datatype branches build the same quoted filter; for example,
    ''' "A'1" on batchno becomes batchno='A''1'.
    ''' </summary>
    Public Function pmsCheckItemsInTable_Sql(ByVal ValueToCheck As String, ByVal FieldName As String, ByVal TableName As DataTable, Optional ByVal datatype As Integer = 0) As Boolean
        If ValueToCheck = Nothing Then
            Return False
        End If
        If ValueToCheck.ToString().Trim() = "" Then
            Return False
        End If
        Dim dv As DataView = TableName.DefaultView
        Dim filterExp As String = String.Empty
        If datatype = 0 Then
            filterExp = FieldName & "=" & "'" & Replace(ValueToCheck, "'", "''") & "'"

        Else
            filterExp = FieldName & "=" & "'" & Replace(ValueToCheck, "'", "''") & "'"
        End If
        dv.RowFilter = filterExp
        If dv.Count > 0 Then
            ' The filter is cleared on both exits because DefaultView is shared, and grids bound
            ' to it would otherwise show only the matching rows; this also drops any filter the
            ' caller had set.
            dv.RowFilter = ""
            Return True
        End If
        dv.RowFilter = ""
        Return False
    End Function


    ''' <summary>
    ''' Places the edit TextBox over the current flex-grid cell and loads the cell text into it,
    ''' remembering the cell in P_Mcol and P_Mrow. Grid positions are in twips, so they are
    ''' converted to pixels, with small offsets that nudge the box down and right and make it a
    ''' little shorter than the cell.
    ''' </summary>
    Public Sub SK_EditOPStockGrid(ByVal P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByVal P_Nbox As System.Windows.Forms.TextBox)
        On Error Resume Next
        P_Mcol = P_Tgt.Col
        P_Mrow = P_Tgt.Row

        P_Nbox.Top = VB6.TwipsToPixelsY(P_Tgt.CellTop + 205)
        P_Nbox.Left = VB6.TwipsToPixelsX(P_Tgt.CellLeft + 60)
        P_Nbox.Height = VB6.TwipsToPixelsY(P_Tgt.CellHeight - 100)
        P_Nbox.Width = VB6.TwipsToPixelsX(P_Tgt.CellWidth)
        P_Nbox.Text = P_Tgt.get_TextMatrix(P_Mrow, P_Mcol)

        ' Columns 4 to 9 are right-aligned like numbers; column 10 gets a yellow background and
        ' all others lime.
        If P_Mcol = 4 Or P_Mcol = 5 Or P_Mcol = 6 Or P_Mcol = 7 Or P_Mcol = 8 Or P_Mcol = 9 Then
            P_Nbox.TextAlign = HorizontalAlignment.Right
        Else
            P_Nbox.TextAlign = HorizontalAlignment.Left
        End If

        If P_Mcol = 10 Then
            P_Nbox.BackColor = Color.Yellow
        Else
            P_Nbox.BackColor = Color.Lime
        End If

        P_Nbox.Visible = True
        P_Nbox.Focus()

    End Sub

    ''' <summary>
    ''' Adds P_Qty to an existing stock row for the product and batch, or inserts a new row when
    ''' none exists. Manufacture and expiry texts are read as month in the first two characters and
    ''' year in the last four, with day 1, and become Access #MM/dd/yyyy# literals. An empty date
    ''' text becomes Null.
    ''' </summary>
    Public Function Sk_AddtoStock_Sql(ByVal P_Pno As Long, ByVal P_Infocode As String, ByVal P_Mrp As Double, ByVal P_Prate As Double, ByVal P_Srate As Double, ByVal P_Qty As Double, Optional ByVal P_Mfgdate As String = "", Optional ByVal P_Expdate As String = "", Optional ByVal P_Entdate As String = "", Optional ByVal P_NetRate As Double = 0.0, Optional ByVal P_Trate As Double = 0.0) As Long
        On Error Resume Next

        Dim Str As String = String.Empty
        Dim P_Mfg As String = String.Empty
        Dim P_Exp As String = String.Empty
        Dim P_Ent As String = String.Empty
        Dim P_RsStock As New DataTable

        ' A Nothing batch is treated as empty so that Trim and Replace below do not fail.
        If P_Infocode Is Nothing Then P_Infocode = ""
        Dim P_IC As String = P_Infocode.Trim.Replace("'", "''")


        ' Batch numbers are compared after trimming on both sides, so padded stored values still
        ' match the typed batch.
        P_RsStock = pmsReturnDataTable("Select * From Stock Where Pno1 = " & P_Pno & " And Trim(Batchno) = '" & P_IC & "'")

        If P_RsStock.Rows.Count > 0 Then

            Dim oldstock, newstock As Double
            Dim P_OIC As String = String.Empty

            oldstock = 0
            newstock = 0
            oldstock = P_RsStock.Rows(0)("Quantity")
            ' Val treats a non-numeric stored quantity as 0 before the new quantity is added; for
            ' example, 10 plus 4 stores 14.
            newstock = Val(oldstock) + Val(P_Qty)
            ' The stored, untrimmed batch text is reused in the WHERE clause so the UPDATE's exact
            ' equality hits the row that was found.
            P_OIC = P_RsStock.Rows(0)("Batchno").ToString.Replace("'", "''")

            Dim pmm, pyy, pdd As String

            Dim pdate As Date

            pmm = String.Empty
            pyy = String.Empty
            pdd = String.Empty
            pdate = Nothing

            If LTrim(RTrim(P_Mfgdate)) <> "" Then

                pmm = Left(P_Mfgdate, 2)
                pyy = Right(P_Mfgdate, 4)
                pdd = 1

                pdate = DateSerial(Val(pyy), Val(pmm), Val(pdd))
                P_Mfg = "#" & Format(pdate, "MM/dd/yyyy") & "#"

            Else
                P_Mfg = "Null"
            End If

            If LTrim(RTrim(P_Expdate)) <> "" Then

                pmm = Left(P_Expdate, 2)
                pyy = Right(P_Expdate, 4)
                pdd = 1

                pdate = DateSerial(Val(pyy), Val(pmm), Val(pdd))
                P_Exp = "#" & Format(pdate, "MM/dd/yyyy") & "#"
            Else
                P_Exp = "Null"
            End If

            Str = "Update stock set  Quantity=" & Val(newstock) & ", Mrp=" & Val(P_Mrp) & ", Purchaserate=" & Val(P_Mrp) & ", Salerate=" & Val(P_Mrp) & ", netrate=" & Val(P_Mrp) & ", traderate=" & Val(P_Mrp) & ", Mfgdate=" & P_Mfg & ", Expdate=" & P_Exp & " where Pno1 = " & P_Pno & " And Batchno = '" & P_OIC & "'"

            pmsRunQuery(Str)

        Else

            Dim dd, mm, yy As String

            Dim datee As Date
            dd = String.Empty
            mm = String.Empty
            yy = String.Empty
            datee = Nothing

            If LTrim(RTrim(P_Mfgdate)) <> "" Then

                dd = Left(P_Mfgdate, 2)
                mm = Right(P_Mfgdate, 4)
                yy = 1

                datee = DateSerial(Val(mm), Val(dd), Val(yy))

                P_Mfg = "#" & Format(datee, "MM/dd/yyyy") & "#"

            Else
                P_Mfg = "Null"
            End If

            If LTrim(RTrim(P_Expdate)) <> "" Then

                dd = Left(P_Expdate, 2)
                mm = Right(P_Expdate, 4)
                yy = 1

                datee = DateSerial(Val(mm), Val(dd), Val(yy))

                P_Exp = "#" & Format(datee, "MM/dd/yyyy") & "#"
            Else
                P_Exp = "Null"
            End If

            If LTrim(RTrim(P_Entdate)) <> "" Then

                P_Ent = "#" & CStr(CDate(P_Entdate)) & "#"
            Else
                P_Ent = "Null"
            End If

            Str = ""

            ' The new row takes the purchase, sale, net and trade rates from the arguments; Val
            ' makes an empty or non-numeric value 0.
            Str = "Insert into stock (Pno1,batchno,quantity,Mrp,Purchaserate,Salerate,netrate,traderate) values(" & P_Pno & ",'" & P_IC & "'," & Val(P_Qty) & "," & Val(P_Mrp) & "," & Val(P_Prate) & "," & Val(P_Srate) & "," & Val(P_NetRate) & "," & Val(P_Trate) & ")"
            pmsRunQuery(Str)

        End If

    End Function

    ''' <summary>
    ''' Collapses rows that share a batch number, in memory. Batch keys are trimmed and compared
    ''' ignoring case, and later rows add their quantityFieldName, quantity and fquantity values
    ''' into the first row of their batch. Rows with a blank batch are kept one by one. For example,
    ''' (" b1", 5), ("B1", 3), ("", 2) become ("b1", 8), ("", 2). The input is returned unchanged
    ''' when it is Nothing, empty, or lacks either column.
    ''' </summary>
    Public Function pmsMergeDuplicateBatchRows(ByVal source As DataTable, ByVal quantityFieldName As String) As DataTable
        If source Is Nothing Then
            Return source

        ElseIf source.Rows.Count = 0 Then
            Return source

        ElseIf Not source.Columns.Contains("batchno") Then
            Return source

        ElseIf Not source.Columns.Contains(quantityFieldName) Then
            Return source

        End If

        ' Clone copies the schema only, so the result starts empty and keeps the source's column
        ' types.
        Dim merged As DataTable = source.Clone()
        Dim existingBatches As New Dictionary(Of String, DataRow)(StringComparer.OrdinalIgnoreCase)

        For Each row As DataRow In source.Rows
            Dim batchKey As String = If(IsDBNull(row("batchno")), "", row("batchno").ToString().Trim())

            If batchKey = "" Then
                merged.ImportRow(row)
                Continue For
            End If

            If Not existingBatches.ContainsKey(batchKey) Then
                merged.ImportRow(row)
                ' ImportRow appends at the end, so the last row is the copy just made; keeping a
                ' reference to it lets later duplicates add into it.
                Dim mergedRow As DataRow = merged.Rows(merged.Rows.Count - 1)
                mergedRow("batchno") = batchKey
                existingBatches.Add(batchKey, mergedRow)
            Else
                Dim existingRow As DataRow = existingBatches(batchKey)
                ' Going through ToString and Val reads DBNull as 0, so missing quantities add
                ' nothing instead of throwing.
                existingRow(quantityFieldName) = Val(existingRow(quantityFieldName).ToString()) + Val(row(quantityFieldName).ToString())
                ' Skipped when quantityFieldName is itself quantity, so that column is not added
                ' twice.
                If merged.Columns.Contains("quantity") AndAlso quantityFieldName.ToLower() <> "quantity" Then
                    existingRow("quantity") = Val(existingRow("quantity").ToString()) + Val(row("quantity").ToString())
                End If
                If merged.Columns.Contains("fquantity") AndAlso quantityFieldName.ToLower() <> "fquantity" Then
                    existingRow("fquantity") = Val(existingRow("fquantity").ToString()) + Val(row("fquantity").ToString())
                End If
            End If
        Next

        Return merged
    End Function

    ''' <summary>
    ''' Adds incoming quantities into an existing prodstockopening row with the same numeric pno1
    ''' and trimmed batch, through G_Con. It returns True only when a row was found and updated; a
    ''' missing product or batch, a blank batch or no match returns False. Free quantity is added
    ''' only with mergeFreeQuantity, and strip and tab quantities only with mergeStripQuantity.
    ''' </summary>
    Public Function pmsMergeDuplicateProdStockOpeningRow(ByVal pno1 As Object, ByVal batchNo As Object, ByVal quantity As Object, Optional ByVal quantityFree As Object = Nothing, Optional ByVal mergeFreeQuantity As Boolean = False, Optional ByVal quantityStrip As Object = Nothing, Optional ByVal quantityTab As Object = Nothing, Optional ByVal mergeStripQuantity As Boolean = False) As Boolean
        If pno1 Is Nothing Then
            Return False
        ElseIf batchNo Is Nothing Then
            Return False
        End If

        Dim batchKey As String = batchNo.ToString().Trim().Replace("'", "''")
        If batchKey = "" Then
            Return False
        End If

        Dim rsMerge As New ADODB.Recordset
        Dim findSql As String = "Select * From prodstockopening Where Val(pno1) = " & Val(pno1.ToString()) & " And Trim(batchno) = '" & batchKey & "'"

        Try
            ' A keyset cursor gives a usable RecordCount and lets the row be edited; pessimistic
            ' locking holds the row while it is being changed.
            rsMerge.Open(findSql, G_Con, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            If rsMerge.RecordCount <= 0 Then
                Return False
            End If

            rsMerge.MoveFirst()
            ' For example, a stored quantity of 10 and an incoming 4 leave 14 in the row.
            rsMerge.Fields("quantity").Value = Val(rsMerge.Fields("quantity").Value.ToString()) + Val(quantity.ToString())
            If mergeFreeQuantity Then
                rsMerge.Fields("quantityfree").Value = Val(rsMerge.Fields("quantityfree").Value.ToString()) + Val(quantityFree.ToString())
            End If
            If mergeStripQuantity Then
                rsMerge.Fields("QuantityStrip").Value = Val(rsMerge.Fields("QuantityStrip").Value.ToString()) + Val(quantityStrip.ToString())
                rsMerge.Fields("QuantityTab").Value = Val(rsMerge.Fields("QuantityTab").Value.ToString()) + Val(quantityTab.ToString())
            End If
            rsMerge.Update()

            Return True
        Finally
            If rsMerge.State = 1 Then
                rsMerge.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Stock merges add up quantity but not free quantity; strip and tab columns are always added
    ''' when present.
    ''' </summary>
    Public Function pmsMergeDuplicateStockBatchRows(Optional ByVal productNo As Object = Nothing, Optional ByVal mergeQuantity As Boolean = True) As Long
        Return pmsMergeDuplicateBatchTableRows("Stock", productNo, mergeQuantity, False)
    End Function

    Public Function pmsCountDuplicateStockBatchRows(Optional ByVal productNo As Object = Nothing) As Long
        Return pmsCountDuplicateBatchTableRows("Stock", productNo)
    End Function

    ''' <summary>
    ''' Opening-stock merges add up both quantity and free quantity.
    ''' </summary>
    Public Function pmsMergeDuplicateProdStockOpeningBatchRows(Optional ByVal productNo As Object = Nothing, Optional ByVal mergeQuantity As Boolean = True) As Long
        Return pmsMergeDuplicateBatchTableRows("prodstockopening", productNo, mergeQuantity, True)
    End Function

    ''' <summary>
    ''' Counts product-and-batch groups that have more than one row, not the surplus rows: batch A
    ''' three times and batch B twice gives 2. Blank batches are ignored, and a productNo greater
    ''' than 0 limits the count to that product. It returns 0 when there is no result.
    ''' </summary>
    Private Function pmsCountDuplicateBatchTableRows(ByVal tableName As String, Optional ByVal productNo As Object = Nothing) As Long
        Dim duplicateRs As New ADODB.Recordset
        Dim whereSql As String = " Where Trim(batchno) <> ''"

        If productNo IsNot Nothing Then
            If Val(productNo.ToString()) > 0 Then
                whereSql &= " And Val(pno1) = " & Val(productNo.ToString())
            End If
        End If

        ' Val(pno1) and Trim(batchno) group rows whose product number or batch differ only in
        ' formatting or padding, matching how the merge routine finds them.
        Dim duplicateSql As String = "Select Count(*) As DuplicateGroupCount From (" _
                        & "Select Val(pno1) As PnoKey, Trim(batchno) As BatchKey, " _
                        & "Count(*) As BatchCount From " & tableName & whereSql _
                        & " Group By Val(pno1), Trim(batchno) Having Count(*) > 1" _
                        & ")"

        Try
            duplicateRs.Open(duplicateSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            If Not duplicateRs.EOF Then
                Return Val(pmsDbValueText(duplicateRs.Fields("DuplicateGroupCount").Value))
            End If
        Finally
            If duplicateRs.State = 1 Then
                duplicateRs.Close()
            End If
        End Try

        Return 0
    End Function

    ''' <summary>
    ''' Merges each duplicate product-and-batch group into its first row and deletes the rest,
    ''' returning the number of rows deleted. For example, three rows with quantities 5, 3 and 2
    ''' leave one row with 10 and add 2 to the result. Quantity is written only with mergeQuantity,
    ''' free quantity only with mergeFreeQuantity, and strip and tab quantities whenever those
    ''' columns exist.
    ''' </summary>
    Private Function pmsMergeDuplicateBatchTableRows(ByVal tableName As String, Optional ByVal productNo As Object = Nothing, Optional ByVal mergeQuantity As Boolean = True, Optional ByVal mergeFreeQuantity As Boolean = False) As Long
        Dim duplicateRs As New ADODB.Recordset
        Dim whereSql As String = " Where Trim(batchno) <> ''"

        If productNo IsNot Nothing Then
            If Val(productNo.ToString()) > 0 Then
                whereSql &= " And Val(pno1) = " & Val(productNo.ToString())
            End If
        End If

        Dim duplicateSql As String = "Select Val(pno1) As PnoKey, Trim(batchno) As BatchKey, " _
                        & "Count(*) As BatchCount From " & tableName & whereSql _
                        & " Group By Val(pno1), Trim(batchno) Having Count(*) > 1"

        ' A static, read-only cursor works on a snapshot, so deleting rows of a group does not
        ' disturb the walk over the group list.
        duplicateRs.Open(duplicateSql, G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        While Not duplicateRs.EOF
            Dim groupRs As New ADODB.Recordset
            ' The grouped key is already trimmed; quotes are doubled before it goes back into SQL.
            Dim batchKey As String = duplicateRs.Fields("BatchKey").Value.ToString().Replace("'", "''")
            Dim groupSql As String = "Select * From " & tableName & " Where Val(pno1) = " & Val(duplicateRs.Fields("PnoKey").Value.ToString()) & " And Trim(batchno) = '" & batchKey & "'"
            ' For Stock, rows are ordered by Val(pno2) descending, so the row with the highest
            ' pno2 survives the merge.
            If tableName.ToUpper() = "STOCK" Then
                groupSql &= " Order By Val(pno2) Desc"
            End If

            groupRs.Open(groupSql, G_Con, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            If groupRs.RecordCount > 1 Then
                Dim hasQuantity As Boolean = pmsRecordsetHasField(groupRs, "quantity")
                Dim hasFreeQuantity As Boolean = pmsRecordsetHasField(groupRs, "quantityfree")
                Dim hasStripQuantity As Boolean = pmsRecordsetHasField(groupRs, "QuantityStrip")
                Dim hasTabQuantity As Boolean = pmsRecordsetHasField(groupRs, "QuantityTab")
                Dim mergedQuantity As Double = 0
                Dim mergedFreeQuantity As Double = 0
                Dim mergedStripQuantity As Double = 0
                Dim mergedTabQuantity As Double = 0

                ' The first pass only adds up the values, so the totals include every row before
                ' any row is changed or deleted.
                groupRs.MoveFirst()
                While Not groupRs.EOF
                    If hasQuantity Then
                        mergedQuantity += Val(pmsDbValueText(groupRs.Fields("quantity").Value))
                    End If
                    If hasFreeQuantity Then
                        mergedFreeQuantity += Val(pmsDbValueText(groupRs.Fields("quantityfree").Value))
                    End If
                    If hasStripQuantity Then
                        mergedStripQuantity += Val(pmsDbValueText(groupRs.Fields("QuantityStrip").Value))
                    End If
                    If hasTabQuantity Then
                        mergedTabQuantity += Val(pmsDbValueText(groupRs.Fields("QuantityTab").Value))
                    End If
                    groupRs.MoveNext()
                End While

                groupRs.MoveFirst()
                ' The surviving row's batchno is rewritten to the trimmed key so later exact-match
                ' lookups find it.
                groupRs.Fields("batchno").Value = duplicateRs.Fields("BatchKey").Value.ToString()
                If mergeQuantity AndAlso hasQuantity Then
                    groupRs.Fields("quantity").Value = mergedQuantity
                End If
                If mergeFreeQuantity AndAlso hasFreeQuantity Then
                    groupRs.Fields("quantityfree").Value = mergedFreeQuantity
                End If
                If hasStripQuantity Then
                    groupRs.Fields("QuantityStrip").Value = mergedStripQuantity
                End If
                If hasTabQuantity Then
                    groupRs.Fields("QuantityTab").Value = mergedTabQuantity
                End If
                groupRs.Update()

                ' Every row after the first is deleted, and the function's own name counts the
                ' deletions, starting from 0.
                groupRs.MoveNext()
                While Not groupRs.EOF
                    groupRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                    pmsMergeDuplicateBatchTableRows += 1
                    groupRs.MoveNext()
                End While
            End If
            If groupRs.State = 1 Then
                groupRs.Close()
            End If

            duplicateRs.MoveNext()
        End While
        If duplicateRs.State = 1 Then
            duplicateRs.Close()
        End If
    End Function

    ''' <summary>
    ''' Field names are compared ignoring case, since the tables may spell the quantity columns in
    ''' different case.
    ''' </summary>
    Private Function pmsRecordsetHasField(ByVal source As ADODB.Recordset, ByVal fieldName As String) As Boolean
        For fieldIndex As Integer = 0 To source.Fields.Count - 1
            If source.Fields(fieldIndex).Name.ToString().ToUpper() = fieldName.ToUpper() Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Nothing and DBNull become "", so Val reads them as 0 when quantities are added up.
    ''' </summary>
    Private Function pmsDbValueText(ByVal source As Object) As String
        If source Is Nothing Then
            Return ""
        ElseIf IsDBNull(source) Then
            Return ""
        End If

        Return source.ToString()
    End Function

    ''' <summary>
    ''' Moves the invoice-number box through existing records on arrow and page keys. With numbers 1
    ''' to 50 and 20 shown, Up gives 19, Down gives 21, PageUp gives 1 and PageDown gives 50. PageUp
    ''' and PageDown take TOP 10, but the ordering puts the smallest or largest number first. Other
    ''' keys, or no match, leave the box unchanged.
    ''' </summary>
    Public Sub SK_PrevMultiStrSno_NET(ByRef e As System.Windows.Forms.KeyEventArgs, ByVal asInvObject As System.Windows.Forms.TextBox, ByVal asTableName As String, ByVal asInvFld As String, ByVal asInvNo As String, ByVal asInvDate As String, Optional ByVal asSeriesName As String = "", Optional ByVal NoFieldType As Integer = 0)

        Dim bSeriesField As Boolean = False
        ' A non-empty series name switches to the series query forms, which split asInvFld at the
        ' length of the series name.
        If asSeriesName <> "" Then bSeriesField = True
        Dim asSeriesValue As String = Replace(asSeriesName, "'", "''")
        Dim asQuery As String = String.Empty
        Dim dt As New DataTable

        If e.KeyCode = Keys.PageUp Then
            If bSeriesField = True Then
                asQuery = "select top 10 " & asInvFld & " as obj from " & asTableName & " where val(" & Microsoft.VisualBasic.Left(asInvFld, Microsoft.VisualBasic.Len(asSeriesName)) & "='" & asSeriesValue & "'  and " & Microsoft.VisualBasic.Mid(asInvFld, Microsoft.VisualBasic.Len(asSeriesName) + 1, Microsoft.VisualBasic.Len(asInvFld)) & "<" & Val(Replace(asInvNo, asSeriesName, "")) & "  order by " & Microsoft.VisualBasic.Mid(asInvFld, Microsoft.VisualBasic.Len(asSeriesName) + 1, Microsoft.VisualBasic.Len(asInvFld)) & ") ASC"
            Else
                ' NoFieldType 0 compares Val of the column, for numbers stored as text; any other
                ' value compares the column directly.
                If NoFieldType = 0 Then
                    asQuery = "select top 10 " & asInvFld & " as obj from " & asTableName & " where VAL(" & asInvFld & ")<" & Val(asInvNo) & " order by VAL(" & asInvFld & " ) ASC"
                Else
                    asQuery = "select top 10 " & asInvFld & " as obj from " & asTableName & " where " & asInvFld & "<" & Val(asInvNo) & " order by " & asInvFld & "  ASC"
                End If
            End If

            dt = pmsReturnDataTable(asQuery)
            If dt.Rows.Count > 0 Then
                asInvObject.Text = dt.Rows(0)("obj")
            End If
        ElseIf e.KeyCode = Keys.Up Then

            If bSeriesField = True Then
                asQuery = "select top 1 " & asInvFld & " as obj from " & asTableName & " where val(" & Microsoft.VisualBasic.Left(asInvFld, Microsoft.VisualBasic.Len(asSeriesName)) & "='" & asSeriesValue & "'  and " & Microsoft.VisualBasic.Mid(asInvFld, Microsoft.VisualBasic.Len(asSeriesName) + 1, Microsoft.VisualBasic.Len(asInvFld)) & "<" & Val(Replace(asInvNo, asSeriesName, "")) & "  order by " & Microsoft.VisualBasic.Mid(asInvFld, Microsoft.VisualBasic.Len(asSeriesName) + 1, Microsoft.VisualBasic.Len(asInvFld)) & ") asc"
            Else
                If NoFieldType = 0 Then
                    ' Descending order with TOP 1 picks the nearest lower number, which is the
                    ' previous invoice.
                    asQuery = "select top 1 " & asInvFld & " as obj from " & asTableName & " where VAL(" & asInvFld & " )<" & Val(asInvNo) & " order by VAL(" & asInvFld & " ) DESC"
                Else
                    asQuery = "select top 1 " & asInvFld & " as obj from " & asTableName & " where " & asInvFld & " <" & Val(asInvNo) & " order by " & asInvFld & " DESC"
                End If
            End If

            dt = pmsReturnDataTable(asQuery)
            If dt.Rows.Count > 0 Then
                asInvObject.Text = dt.Rows(0)("obj")
            End If
        ElseIf e.KeyCode = Keys.PageDown Then
            If bSeriesField = True Then

                asQuery = "select top 10 " & asInvFld & " as obj from " & asTableName & " where val(" & Microsoft.VisualBasic.Left(asInvFld, Microsoft.VisualBasic.Len(asSeriesName)) & "='" & asSeriesValue & "'  and " & Microsoft.VisualBasic.Mid(asInvFld, Microsoft.VisualBasic.Len(asSeriesName) + 1, Microsoft.VisualBasic.Len(asInvFld)) & ">" & Val(Replace(asInvNo, asSeriesName, "")) & "  order by " & Microsoft.VisualBasic.Mid(asInvFld, Microsoft.VisualBasic.Len(asSeriesName) + 1, Microsoft.VisualBasic.Len(asInvFld)) & ") DESC"
            Else
                If NoFieldType = 0 Then
                    asQuery = "select top 10 " & asInvFld & " as obj from " & asTableName & " where VAL(" & asInvFld & " ) >" & Val(asInvNo) & " order by VAL(" & asInvFld & " ) DESC"
                Else
                    asQuery = "select top 10 " & asInvFld & " as obj from " & asTableName & " where " & asInvFld & " >" & Val(asInvNo) & " order by " & asInvFld & " DESC"
                End If
            End If

            dt = pmsReturnDataTable(asQuery)
            If dt.Rows.Count > 0 Then
                asInvObject.Text = dt.Rows(0)("obj")
            End If
        ElseIf e.KeyCode = Keys.Down Then

            If bSeriesField = True Then

                asQuery = "select top 1 " & asInvFld & " as obj from " & asTableName & " where val(" & Microsoft.VisualBasic.Left(asInvFld, Microsoft.VisualBasic.Len(asSeriesName)) & "='" & asSeriesValue & "'  and " & Microsoft.VisualBasic.Mid(asInvFld, Microsoft.VisualBasic.Len(asSeriesName) + 1, Microsoft.VisualBasic.Len(asInvFld)) & ">" & Val(Replace(asInvNo, asSeriesName, "")) & "  order by " & Microsoft.VisualBasic.Mid(asInvFld, Microsoft.VisualBasic.Len(asSeriesName) + 1, Microsoft.VisualBasic.Len(asInvFld)) & ") ASC"
            Else
                If NoFieldType = 0 Then
                    ' Ascending order with TOP 1 picks the nearest higher number, which is the
                    ' next invoice.
                    asQuery = "select top 1 " & asInvFld & " as obj from " & asTableName & " where VAL(" & asInvFld & " )>" & Val(asInvNo) & " order by VAL(" & asInvFld & " ) ASC"
                Else
                    asQuery = "select top 1 " & asInvFld & " as obj from " & asTableName & " where " & asInvFld & ">" & Val(asInvNo) & " order by " & asInvFld & " ASC"
                End If
            End If

            dt = pmsReturnDataTable(asQuery)
            If dt.Rows.Count > 0 Then
                asInvObject.Text = dt.Rows(0)("obj")
            End If
        End If

        ' dt is disposed on every path, including keys that ran no query.
        dt.Dispose()
        dt = Nothing

    End Sub

End Module
