' Holds application-wide shared state: connection strings, ADODB connections and recordsets, and
' scratch values that other code reads and writes directly. It also provides helpers to find an
' optional offline launcher, start an elevated updater for optional packages, and restart the
' application. Internet status is checked in the background: pmsMDIInterNetConnection stores a
' status object and starts the worker, DoWork calls pmsCheckInternetConnection, and the completion
' handler updates that object's text and image, pmsInternetConnected and isBKIntRunning. The
' restart helper sets two global flags first and puts them back only if both restart routes fail.
Imports System.Windows.Forms
Imports ADODB
Imports System.IO
Imports pmsCommonNet4v2
Imports pmsClosing
Imports Ionic.Zip
Imports System.ComponentModel
Partial Module common

    Public pmsG_con As ADODB.Connection
    Public pmsConstr As String = String.Empty
    Public PerG_Con As ADODB.Connection
    Public count As Integer
    Public tblname As String
    Public PreConstr As String = String.Empty
    Public fileRead() As String
    Public ClosingFlag As String = String.Empty
    Public getoldMdbTemp As String = String.Empty
    Public hasGrossfield As Boolean
    Public OnlyReport As Boolean
    Public intenet As Boolean = False
    Public backupcomplite As Integer = 0
    Public dtStockverify As New DataTable
    Public licNo As String = String.Empty
    Public rjstr As String = String.Empty
    Public ans As String = String.Empty
    Public rjBack As String = String.Empty
    Public CheckDisk As String = String.Empty
    Public CheckDiskdatafile As String = String.Empty
    Public Constr As String = String.Empty
    Public krr As ArrayList
    Public P_Rt2dup As Integer = 0
    ''' <summary>
    ''' Each of these recordsets is created once, when the module is first used, and is shared by
    ''' every caller. Opening one in two places at once makes them share its cursor and state.
    ''' </summary>
    Public pmsclMytable1 As New ADODB.Recordset
    Public pmsclMytable2 As New ADODB.Recordset
    Public pmsclMytable3 As New ADODB.Recordset
    Public pmsclMytable4 As New ADODB.Recordset
    Public pmsclMytable5 As New ADODB.Recordset
    Public pmsclMytable6 As New ADODB.Recordset
    Public pmsclMytable7 As New ADODB.Recordset
    Public pmsclMytable8 As New ADODB.Recordset
    Public pmsclmytable9 As New ADODB.Recordset
    Public pmsclMytable10 As New ADODB.Recordset
    Public pmsclmytable11 As New ADODB.Recordset
    Public pmsclMytable12 As New ADODB.Recordset
    Public pmsclMytable13 As New ADODB.Recordset
    Public pmsclMytable17 As New ADODB.Recordset
    Public pmsclMytable18 As New ADODB.Recordset
    Public pmsclMytable19 As New ADODB.Recordset
    Public pmsclMytable20 As New ADODB.Recordset
    Public pmsclMytable29 As New ADODB.Recordset
    Public pmsclMytable30 As New ADODB.Recordset
    Public pmsclMytable31 As New ADODB.Recordset
    Public pmsclMytable32 As New ADODB.Recordset
    Public pmsclMytable33 As New ADODB.Recordset
    Public pmsclMytable34 As New ADODB.Recordset
    Public pmsclMytable40 As New ADODB.Recordset
    Public pmsclMytable50 As New ADODB.Recordset
    Public pmsclMytable51 As New ADODB.Recordset
    Public pmsclMytable52 As New ADODB.Recordset
    Public pmsclMytable70 As New ADODB.Recordset
    Public pmsclMytable80 As New ADODB.Recordset
    Public pmsclMytable81 As New ADODB.Recordset
    Public pmsclMytable82 As New ADODB.Recordset
    Public pmsclMytable83 As New ADODB.Recordset
    Public pmsclMytable84 As New ADODB.Recordset
    Public pmsclMytable85 As New ADODB.Recordset
    Public pmsclMytable86 As New ADODB.Recordset
    Public pmsclMytable87 As New ADODB.Recordset
    Public pmsclMytable88 As New ADODB.Recordset
    Public pmsclMytable89 As New ADODB.Recordset
    Public pmsclMytable301 As New ADODB.Recordset
    Public pmsclMytable302 As New ADODB.Recordset
    Public pmsclMytable303 As New ADODB.Recordset
    Public pmsclMytable304 As New ADODB.Recordset
    Public pmsclMytable305 As New ADODB.Recordset
    Public pmsclMytable306 As New ADODB.Recordset
    Public pmsclMytable307 As New ADODB.Recordset
    Public pmsclMytable308 As New ADODB.Recordset
    Public pmsclMytable309 As New ADODB.Recordset
    Public pmsclMytable310 As New ADODB.Recordset
    Public pmsclMytable311 As New ADODB.Recordset
    Public pmsclMytable312 As New ADODB.Recordset
    Public pmsclMytable313 As New ADODB.Recordset
    Public pmsclMytable314 As New ADODB.Recordset
    Public pmsclMytable315 As New ADODB.Recordset
    Public pmsclMytable317 As New ADODB.Recordset
    Public pmsclMytable319 As New ADODB.Recordset
    Public pmsclMytable321 As New ADODB.Recordset
    Public pmsclMytable323 As New ADODB.Recordset
    Public pmsclMytable325 As New ADODB.Recordset
    Public pmsclMytable327 As New ADODB.Recordset
    Public pmsclMytable328 As New ADODB.Recordset
    Public pmsclMytable329 As New ADODB.Recordset
    Public pmsclMytable330 As New ADODB.Recordset
    Public pmsclMytable331 As New ADODB.Recordset
    Public pmsclMytable332 As New ADODB.Recordset
    Public pmsclMytable333 As New ADODB.Recordset
    Public pmsclMytable334 As New ADODB.Recordset
    Public pmsclMytable335 As New ADODB.Recordset
    Public pmsclMytable340 As New ADODB.Recordset
    Public pmsclMytable341 As New ADODB.Recordset
    Public pmsclMytable342 As New ADODB.Recordset
    Public pmsclMytable33111 As New ADODB.Recordset
    Public pmsclMytable33112 As New ADODB.Recordset
    Public pmsclMytable701 As New ADODB.Recordset
    Public pmsclmytable888 As New ADODB.Recordset
    Public pmsclMytable889 As New ADODB.Recordset
    Public pmsclMytable890 As New ADODB.Recordset
    Public pmsclMytable891 As New ADODB.Recordset
    Public pmsclMytable900 As New ADODB.Recordset
    Public pmsclMytable901 As New ADODB.Recordset
    Public pmsclMytable970 As New ADODB.Recordset
    Public pmsclMytable980 As New ADODB.Recordset
    Public pmsclMytable990 As New ADODB.Recordset
    Public pmsclMytable100 As New ADODB.Recordset
    Public pmsclMytable1000 As New ADODB.Recordset
    Public pmsclMytable1companylist As New ADODB.Recordset
    Public pmsclMytable1001 As New ADODB.Recordset
    Public pmsclMytable1002 As New ADODB.Recordset
    Public pmsclMytable1003 As New ADODB.Recordset
    Public pmsclMytable1004 As New ADODB.Recordset
    Public pmsclMytable1101 As New ADODB.Recordset
    Public pmsclMytable1102 As New ADODB.Recordset
    Public pmsclMytable1201 As New ADODB.Recordset
    Public pmsclMytable1202 As New ADODB.Recordset
    Public pmsclMytable1300 As New ADODB.Recordset
    Public pmsclMytable1301 As New ADODB.Recordset
    Public pmsclMytable1500 As New ADODB.Recordset
    Public pmsclMytable1600 As New ADODB.Recordset
    Public pmsclMytable3101 As New ADODB.Recordset
    Public pmsclMytable3102 As New ADODB.Recordset
    Public pmsclMytable3103 As New ADODB.Recordset
    Public pmsclMytable3104 As New ADODB.Recordset
    Public pmsclMytable3105 As New ADODB.Recordset
    Public pmsclMytable3106 As New ADODB.Recordset
    Public pmsclMytable3107 As New ADODB.Recordset
    Public pmsclMytable3108 As New ADODB.Recordset
    Public pmsclMytable3109 As New ADODB.Recordset
    Public pmsclMytable3110 As New ADODB.Recordset
    Public pmsclMytable4101 As New ADODB.Recordset
    Public pmsclMytable4102 As New ADODB.Recordset
    Public pmsclMytable4103 As New ADODB.Recordset
    Public pmsclMytable4104 As New ADODB.Recordset
    Public pmsclMytable4105 As New ADODB.Recordset
    Public pmsclMytable4106 As New ADODB.Recordset
    Public pmsclMytable6001 As New ADODB.Recordset
    Public pmsclMytable6002 As New ADODB.Recordset
    Public pmsclMytable6003 As New ADODB.Recordset
    Public pmsclMytable6005 As New ADODB.Recordset
    Public pmsclMytable6007 As New ADODB.Recordset
    Public pmsclMytable6008 As New ADODB.Recordset
    Public pmsclCoupon1 As New ADODB.Recordset
    Public pmsclCoupon2 As New ADODB.Recordset
    Public pmsclCoupon3 As New ADODB.Recordset
    Public pmsclCoupon4 As New ADODB.Recordset
    Public pmsclMyYear1 As New ADODB.Recordset
    Public pmsclMyYear2 As New ADODB.Recordset
    Public chkasProjectType As String = String.Empty
    Public destFileName As String = String.Empty
    Public pmsFileName As String = String.Empty
    Public dmFileContent As String = String.Empty
    Public YearTo As String = String.Empty
    Public aqq As String = String.Empty
    Public rr As String = String.Empty
    Public mm, ii, tt As Integer
    Public xx As String = String.Empty
    Public xx1 As Integer
    ''' <summary>
    ''' Each of these six strings starts as an empty string, not Nothing, so they can be
    ''' concatenated or compared without a null check.
    ''' </summary>
    Public Fromdate As String = String.Empty, ToDate As String = String.Empty, fromdate1 As String = String.Empty, todate1 As String = String.Empty, bbk1 As String = String.Empty, sql1 As String = String.Empty
    Public Stck As String = String.Empty
    Public Mts11 As New Recordset
    Public ppp1 As Integer
    Public Mts As New Recordset
    Public oldfile As New Recordset
    Public ddd1 As String = String.Empty
    Public ddd2 As String = String.Empty
    Public AA As Integer
    ''' <summary>
    ''' Both amounts start at 0 and keep their last value until a caller overwrites them.
    ''' </summary>
    Public CrAmount, drAmount As Double
    Public za1 As String = String.Empty
    Public mty As New ADODB.Recordset
    Public pmsclMytable As New Recordset
    Public mytemp321d As New Recordset
    Public mytemp321c As New Recordset
    Public partyclose As New Recordset
    Public partyclose1 As New Recordset
    Public PC As Integer, balance As Double
    Public b As Integer
    Public b1 As String = String.Empty
    Public s As String = String.Empty
    Public Newmdb As String = String.Empty
    Public bbk1New As String = String.Empty
    Public getoldMdb As String = String.Empty
    Public stTime As String = String.Empty
    Public fnTime As String = String.Empty
    ''' <summary>
    ''' Declared as Object, so members are resolved at run time, and a missing member only fails
    ''' when it is called.
    ''' </summary>
    Public AControl As Object
    Public pmsInternetConnected As Boolean
    ''' <summary>
    ''' Tracks whether a pmsMDIInterNetConnection() call is still in flight.
    ''' </summary>
    Public isBKIntRunning As Boolean
    ''' <summary>
    ''' Set by pmsMDIInterNetConnection and read by the completion handler. It is late-bound, so the
    ''' object passed in must expose writable Text and Image properties.
    ''' </summary>
    Private pmsOBJInternetConnection As Object

    ''' <summary>
    ''' Checks whether the optional PmsAdvance offline launcher is present
    ''' beside the installation.
    ''' </summary>
    Public Function IsPmsAdvanceOfflineLauncherAvailable() As Boolean
        ' Any exception from building or normalizing the paths is swallowed, and the function
        ' falls through to return False.
        Try
            Dim baseDirectory As String = Application.StartupPath
            ' Looks beside the executable, then one to three folders up, then under bin\Release at
            ' those levels. GetFullPath resolves the "..": with a startup path of
            ' C:\app\bin\Debug, the "..\..\bin\Release" entry becomes
            ' C:\app\bin\Release\PmsAdvance\Launch-OfflineDb.cmd.
            Dim candidateLaunchers As String() = {
                Path.Combine(baseDirectory, "PmsAdvance", "Launch-OfflineDb.cmd"),
                Path.GetFullPath(Path.Combine(baseDirectory, "..\PmsAdvance\Launch-OfflineDb.cmd")),
                Path.GetFullPath(Path.Combine(baseDirectory, "..\..\PmsAdvance\Launch-OfflineDb.cmd")),
                Path.GetFullPath(Path.Combine(baseDirectory, "..\..\..\PmsAdvance\Launch-OfflineDb.cmd")),
                Path.GetFullPath(Path.Combine(baseDirectory, "..\bin\Release\PmsAdvance\Launch-OfflineDb.cmd")),
                Path.GetFullPath(Path.Combine(baseDirectory, "..\..\bin\Release\PmsAdvance\Launch-OfflineDb.cmd")),
                Path.GetFullPath(Path.Combine(baseDirectory, "..\..\..\bin\Release\PmsAdvance\Launch-OfflineDb.cmd"))
            }

            ' Stops at the first file that exists. The order only affects how many paths are
            ' checked, because the result is a plain yes or no.
            For Each candidate As String In candidateLaunchers
                If File.Exists(candidate) Then
                    Return True
                End If
            Next
        Catch
        End Try

        Return False
    End Function

    Public Function LaunchMissingOptionalPackageUpdater(packageName As String) As Boolean
        ' Nothing becomes an empty string, and case and surrounding spaces are dropped, so "
        ' PmsAdvance " matches "pmsadvance".
        Dim normalizedPackage As String = If(packageName, String.Empty).Trim().ToLowerInvariant()

        ' Only these two package names can launch the updater; any other value returns False
        ' without starting anything.
        If normalizedPackage <> "pmsadvance" AndAlso normalizedPackage <> "analytics" Then
            Return False
        End If

        Dim updaterExe As String = Path.Combine(Application.StartupPath, "PmsUpdater.exe")
        ' The updater has to sit in the same folder as the running executable; otherwise nothing
        ' is launched.
        If Not File.Exists(updaterExe) Then
            Return False
        End If

        Try
            ' Quotes the install path so a path with spaces stays one argument. For example,
            ' C:\Program Files\X gives /installpath:"C:\Program Files\X" /product:pms
            ' /largepackage:analytics.
            Dim escapedInstallPath As String = """" & Application.StartupPath & """"
            ' The "runas" verb only takes effect with UseShellExecute set to True, and it raises
            ' an elevation prompt. If the user declines, Process.Start throws, and the Catch turns
            ' that into False.
            Dim psi As New ProcessStartInfo() With {
                .FileName = updaterExe,
                .Arguments = "/installpath:" & escapedInstallPath & " /product:pms /largepackage:" & normalizedPackage,
                .WorkingDirectory = Application.StartupPath,
                .UseShellExecute = True,
                .Verb = "runas",
                .WindowStyle = ProcessWindowStyle.Normal
            }

            ' The handle is released at once and the updater is not awaited. True only means a
            ' process was started, not that the update succeeded.
            Dim updaterProcess = Process.Start(psi)
            If updaterProcess IsNot Nothing Then
                updaterProcess.Dispose()
                Return True
            End If
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Restarts the WinForms application with optional process arguments.
    ''' </summary>
    Public Function StartPmsApplicationRestart(markCompanyChange As Boolean, Optional restartArguments As String = "", Optional runAsAdmin As Boolean = False) As Boolean
        ' Saves both flags so they can be restored if neither restart route works.
        Dim previousIsApplicationRestarting As Boolean = pms.IsApplicationRestarting
        Dim previousIsChangeCompanyThroughMenu As Boolean = Sk_Mod_Req_Globalfunction.isChangeCompanyThroughMenu

        ' Both flags are set before any launch attempt and stay set after a successful launch.
        pms.IsApplicationRestarting = True
        Sk_Mod_Req_Globalfunction.isChangeCompanyThroughMenu = markCompanyChange

        Dim executablePath As String = Application.ExecutablePath
        Dim sanitizedArguments As String = String.Empty
        ' Null or whitespace-only arguments become an empty string; anything else is trimmed.
        If Not String.IsNullOrWhiteSpace(restartArguments) Then
            sanitizedArguments = restartArguments.Trim()
        End If

        Try
            Dim processStartInfo As New ProcessStartInfo() With {
                .UseShellExecute = True,
                .WindowStyle = ProcessWindowStyle.Normal,
                .WorkingDirectory = My.Application.Info.DirectoryPath,
                .FileName = executablePath,
                .Arguments = sanitizedArguments
            }

            ' Asking for elevation can raise an elevation prompt. If the user declines,
            ' Process.Start throws, and control falls through to Application.Restart below.
            If runAsAdmin Then
                processStartInfo.Verb = "runas"
            End If

            ' Only starts a new instance; the current process keeps running, so the caller is
            ' still responsible for closing it.
            Dim restartProcess = Process.Start(processStartInfo)

            ' A Nothing result also falls through to the Application.Restart fallback.
            If restartProcess IsNot Nothing Then
                Return True
            End If
        Catch
        End Try

        Try
            ' This fallback relaunches with the process's original command line and elevation, not
            ' restartArguments or runAsAdmin, and it shuts the current application down.
            Application.Restart()
            Return True
        Catch
            ' Reached only when both routes failed, so the caller's flags look as they did before
            ' the call.
            pms.IsApplicationRestarting = previousIsApplicationRestarting
            Sk_Mod_Req_Globalfunction.isChangeCompanyThroughMenu = previousIsChangeCompanyThroughMenu
            Return False
        End Try
    End Function

    ''' <summary>
    ''' One worker serves every status check, so only one check can run at a time.
    ''' </summary>
    Private WithEvents pmsBGMDIInternetConnection As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' The status text is set before the worker starts. RunWorkerAsync throws if a check is already
    ''' running, and then isBKIntRunning is not set.
    ''' </summary>
    Public Sub pmsMDIInterNetConnection(ByVal obj As Object)
        pmsOBJInternetConnection = obj
        pmsOBJInternetConnection.Text = "Internet Connection searching..."
        pmsBGMDIInternetConnection.RunWorkerAsync()
        ' Set only after RunWorkerAsync returned without throwing; the completion handler clears
        ' it.
        isBKIntRunning = True
    End Sub

    Private Sub pmsBGMDIInternetConnection_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles pmsBGMDIInternetConnection.DoWork
        ' Runs on a thread-pool thread and touches no UI. The Boolean result is handed to the
        ' completion handler through e.Result.
        e.Result = pmsCheckInternetConnection()
    End Sub

    Private Sub pmsBGMDIInternetConnection_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles pmsBGMDIInternetConnection.RunWorkerCompleted
        ' Any error in the handler, such as reading e.Result after DoWork threw or a status object
        ' missing Text or Image, is skipped, so execution still reaches the line that clears
        ' isBKIntRunning.
        On Error Resume Next
        If pmsBGMDIInternetConnection.IsBusy = False Then
            ' e.Result is an Object here, so the comparison with False is resolved at run time.
            If e.Result = False Then
                pmsOBJInternetConnection.Text = "Internet disconnected"
                pmsOBJInternetConnection.Image = My.Resources.inetno
                pmsInternetConnected = False
            Else
                pmsOBJInternetConnection.Text = "Internet Connected"
                pmsOBJInternetConnection.Image = My.Resources.inet
                pmsInternetConnected = True
            End If
        End If
        ' Cleared on every path through the handler, so a new check can be started afterwards.
        isBKIntRunning = False
    End Sub

    Public Function pmsCheckInternetConnection() As Boolean
        ' The single WebClient is reused for each site attempt in the loop below.
        Dim objr As System.Net.WebClient = New System.Net.WebClient

        Dim netsites As ArrayList = New ArrayList
        netsites.Add("http://www.vendorsite.example/fl/index.aspx")
        netsites.Add("https://www.google.co.in")
        netsites.Add("https://M.facebook.com")
        netsites.Add("https://in.yahoo.com")
        netsites.Add("https://www.irctc.co.in")
        Dim siteName As String = String.Empty

        'The search loops through the list And returns true if any connection Is made
        For Lcntr As Integer = 0 To netsites.Count - 1
            ' Sites are tried one by one in list order. This runs synchronously, so a slow or
            ' unreachable site delays the result by its full timeout before the next site is
            ' tried.
            siteName = netsites.Item(Lcntr).ToString.Trim
            Try
                ' OpenRead throws on DNS, TLS, timeout or HTTP error responses, and every one of
                ' these sends the loop on to the next site.
                Dim objs As System.IO.Stream = objr.OpenRead(siteName)
                Dim objread As System.IO.StreamReader = New System.IO.StreamReader(objs)

                Dim sitestring As String = String.Empty
                ' The body is read in full but not used; a complete read is what counts as a
                ' successful connection.
                sitestring = objread.ReadToEnd
                objs.Close()
                objread.Close()
                ' The first site that answers ends the search. For example, if the first site
                ' fails and the second succeeds, the result is True after two attempts and the
                ' remaining sites are never contacted.
                Return True
            Catch ex As Exception
                Continue For
            End Try
        Next
        ' Reached only when every site in the list failed.
        Return False
    End Function
End Module
