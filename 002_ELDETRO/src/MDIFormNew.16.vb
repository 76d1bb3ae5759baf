' Runs a scrolling marquee panel, shown in Picture1 and WebBrowser1, by starting and refreshing
' the external pmsmarquee worker, and also holds a few form helpers for employee-year connections
' and backups. pmsCallMarquee is the only path to a full reload. It is gated by an enable setting,
' a failure back-off window and a one-second debounce. When work is already running, it queues a
' pending mode that RestartPendingHighlightedPointMarquee replays from its Finally block. The
' worker's connection string is rebuilt from the current connection and keeps only the data source
' and password. The shared marquee flags act as a lock: the reload, refresh and worker-busy flags
' must all be clear before a new load starts.
Partial Friend Class MDIFormNew
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Acts only while the employee-service menu is both visible and enabled, and errors are
    ''' silently skipped by On Error Resume Next.
    ''' </summary>
    Public Sub EmpServiceSettings()
        On Error Resume Next
        If mnuempservice.Visible = True And mnuempservice.Enabled = True Then
            Dim WDynfileName As Object
            Dim WDynfilePath As Object
            Dim WFoundLocation As Object
            Dim WPmsYear As Object
            Dim K_Fl As Object
            Dim WEmpMaxCount As Object
            Dim XDatabase As Microsoft.Office.Interop.Access.Dao.Database
            Dim XRecordset As Microsoft.Office.Interop.Access.Dao.Recordset
            Dim CreateAccessDBByDAO As Boolean = False
            ' Takes the text after the last backslash of pms.fileName, then keeps that text from
            ' its fourth character on; for example "xyz2024" gives "2024" and the path
            ' WArea\emp2024.
            WDynfileName = pms.fileName
            For WFoundLocation = Len(WDynfileName) To 1 Step -1
                If Mid(WDynfileName, WFoundLocation, 1) = "\" Then
                    WDynfilePath = Mid(WDynfileName, WFoundLocation + 1)
                    Exit For
                End If
            Next WFoundLocation
            WPmsYear = Mid(WDynfilePath, 4)
            WDynfilePath = WArea & "\emp" & LTrim(Str(WPmsYear))
            K_Fl = WDynfilePath
            ' When WArea\empNNNN.accdb does not exist, the sub returns here without touching
            ' ADOStrcnn2.
            If Dir(WDynfilePath + ".accdb", vbNormal) = "" Then
                WEmpMaxCount = 0
                CreateAccessDBByDAO = True
                If WEmpMaxCount = 0 Then
                    Exit Sub
                End If
            End If
            ' Points ADOStrcnn2 at the per-year .accdb through the ACE provider, using the same
            ' database password as pms.D_pwd.
            ADOStrcnn2 = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + WDynfilePath + ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
            If CreateAccessDBByDAO = True Then
                DAODBEngine_definst = New Microsoft.Office.Interop.Access.Dao.DBEngine
                XDatabase = DAODBEngine_definst.Workspaces(0).OpenDatabase(WDynfilePath + ".accdb", False, False, ";pwd=" & pms.D_pwd & "")
                XRecordset = XDatabase.OpenRecordset("company", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenTable)
                XRecordset.AddNew()
                XRecordset.Fields("name").Value = pms.Mytable1000.Fields("name").Value
                XRecordset.Fields("yearfrom").Value = pms.Mytable1000.Fields("yearfrom").Value
                XRecordset.Fields("yearto").Value = pms.Mytable1000.Fields("yearto").Value
                XRecordset.Fields("companyinfo").Value = pms.Mytable1000.Fields("companyinfo").Value
                XRecordset.Fields("address1").Value = pms.Mytable1000.Fields("address1").Value
                XRecordset.Fields("address2").Value = pms.Mytable1000.Fields("address2").Value
                XRecordset.Fields("city").Value = pms.Mytable1000.Fields("city").Value
                XRecordset.Fields("state").Value = pms.Mytable1000.Fields("state").Value
                XRecordset.Fields("pincode").Value = pms.Mytable1000.Fields("pincode").Value
                XRecordset.Fields("phone1").Value = pms.Mytable1000.Fields("phone1").Value
                XRecordset.Fields("phone2").Value = pms.Mytable1000.Fields("phone2").Value
                XRecordset.Fields("phone3").Value = pms.Mytable1000.Fields("phone3").Value
                XRecordset.Fields("faxno").Value = pms.Mytable1000.Fields("faxno").Value
                XRecordset.Fields("email").Value = pms.Mytable1000.Fields("email").Value
                XRecordset.Fields("website").Value = pms.Mytable1000.Fields("website").Value
                XRecordset.Fields("nature").Value = pms.Mytable1000.Fields("nature").Value
                XRecordset.Update()
                XRecordset.Close()
                XDatabase.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' forceRestart bypasses the enable check and queues a reload when busy; forceFreshReload also
    ''' clears the failure back-off and the debounce.
    ''' </summary>
    Public Sub pmsCallMarquee(Optional forceRestart As Boolean = False, Optional forceFreshReload As Boolean = False)
        Dim WDynConn As String, K_ID As Short, WDynCount As Boolean = False
        ' These early exits happen before the Try block, so Timer7 and the in-progress flag are
        ' left untouched.
        If Not forceRestart AndAlso Not GetMarqueeScrollEnabled(True) Then Exit Sub
        If forceFreshReload Then
            marqueeRuntimeFailureUntil = DateTime.MinValue
        ElseIf marqueeRuntimeFailureUntil > Now Then
            Exit Sub
        End If
        ' Mode 0 means nothing was requested, so the menu's checked item is used and stored back
        ' as the requested mode.
        Dim WTempMode As Integer = NormalizeMarqueeMode(requestedMarqueeMode)
        If WTempMode = 0 Then
            WTempMode = NormalizeMarqueeMode(GetActiveMarqueeModeFromMenu())
            requestedMarqueeMode = WTempMode
        End If
        Dim WRequestTime As DateTime = Now
        If forceFreshReload Then
            marqueeLastReloadRequestedMode = 0
            marqueeLastReloadRequestAt = DateTime.MinValue
        ElseIf WTempMode > 0 AndAlso marqueeLastReloadRequestedMode = WTempMode AndAlso marqueeLastReloadRequestAt <> DateTime.MinValue Then
            If DateDiff(DateInterval.Second, marqueeLastReloadRequestAt, WRequestTime) < 1 Then Exit Sub
        End If
        marqueeLastReloadRequestedMode = WTempMode
        marqueeLastReloadRequestAt = WRequestTime

        ' While a reload, refresh or worker run is active, a forced call only records the mode it
        ' wants, to be replayed by RestartPendingHighlightedPointMarquee; a non-forced call is
        ' simply dropped.
        If marqueeReloadInProgress OrElse marqueeRefreshInProgress OrElse marqueeWorkerBusy Then
            If forceRestart Then
                If Not marqueeModeReloadPending OrElse marqueePendingReloadMode <> WTempMode Then
                    marqueeModeReloadPending = True
                    marqueePendingReloadMode = WTempMode
                End If
            End If
            Exit Sub
        End If
        If marqueeReloadInProgress AndAlso Not forceRestart Then Exit Sub

        marqueeModeReloadPending = False
        marqueePendingReloadMode = 0
        ' Claims the reload lock and stops Timer7 so timer-driven refreshes cannot overlap the
        ' load; Finally always releases both.
        marqueeReloadInProgress = True
        Timer7.Enabled = False
        Try
            EnsureMarqueeReady()
            ' A previous run is assumed when either timestamp is set or a restart is forced, so
            ' the old worker process is closed and given 150 ms before a new start.
            If forceRestart OrElse marqueeLastRefreshAt <> DateTime.MinValue OrElse marqueeLastDataReloadAt <> DateTime.MinValue Then
                pmsmarquee.ProcessClose()
                System.Threading.Thread.Sleep(150)
            End If

            WDynConn = GetMarqueeConnectionStringForWorker()
            ' These Exit Sub lines still run Finally, and since WDynCount is still False there,
            ' they count as a load failure.
            If String.IsNullOrWhiteSpace(WDynConn) Then Exit Sub
            If Not ValidateMarqueeWorkerConnection(WDynConn) Then Exit Sub
            pmsmarquee.Main(WDynConn, LoginOperator)
            ' A scroll-mode save queued earlier is written once the worker is connected, then the
            ' flag is cleared so it is not saved again.
            If marqueeModeSavePending Then
                pmsmarquee.ScrollDataSave(marqueeModeSaveOption)
                marqueeModeSavePending = False
            End If
            pmsmarquee.SetExplicitScrollMode(NormalizeMarqueeMode(requestedMarqueeMode))
            If WebBrowser1 IsNot Nothing Then
                WebBrowser1.Clear()
                WebBrowser1.SelectionStart = 0
                WebBrowser1.SelectionLength = 0
            End If
            If Not TryRefreshMarqueeOutput(WebBrowser1) Then Exit Sub
            marqueeWorkerStartedAtUtc = DateTime.UtcNow
            marqueeOutputWriteTimeBeforeLoadUtc = GetMarqueeOutputLastWriteTimeUtc()
            marqueePendingUiMode = NormalizeMarqueeMode(requestedMarqueeMode)
            ' With a work-state handler attached, completion arrives asynchronously, so the load
            ' stays pending until that handler runs.
            marqueeWorkerLoadPending = marqueeWorkStateHandlerAttached
            pmsmarquee.ProcessStart()
            ' Marks success for Finally; it is set only after ProcessStart returns without
            ' throwing.
            WDynCount = True
            ' Mode fallback order: requested mode, then the worker's stored scroll data, then 1.
            K_ID = NormalizeMarqueeMode(requestedMarqueeMode)
            If K_ID = 0 Then K_ID = NormalizeMarqueeMode(pmsmarquee.GetScrollData)
            If K_ID = 0 Then K_ID = 1
            If K_ID > 0 Then requestedMarqueeMode = K_ID
            ' Without a handler, no completion event will arrive, so the pending load state is
            ' cleared here and the timestamps and menu checks are set at once.
            If Not marqueeWorkStateHandlerAttached Then
                marqueeWorkerLoadPending = False
                marqueeWorkerStartedAtUtc = DateTime.MinValue
                marqueeOutputWriteTimeBeforeLoadUtc = DateTime.MinValue
                marqueePendingUiMode = 0
                marqueeLastRefreshAt = Now
                marqueeLastDataReloadAt = Now
                ApplyMarqueeMenuChecks(K_ID)
            End If
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.ToString(), NameOf(pmsCallMarquee), "PmsMdiMainNew.vb")
        Finally
            ' Any path that did not reach ProcessStart reports a failure, which can open the
            ' back-off window checked at the top.
            If Not WDynCount Then
                HandleMarqueeLoadFailure("Highlighted point initialization failed; the optional marquee was disabled for this session retry window.")
            End If
            marqueeReloadInProgress = False
            Timer7.Enabled = True
            ' Replays a reload queued while this one was running, but only if the worker is not
            ' still busy.
            If Not marqueeWorkerBusy Then
                RestartPendingHighlightedPointMarquee()
            End If
        End Try
    End Sub

    Private Sub RestartPendingHighlightedPointMarquee()
        ' The pending flag is cleared before the call, so the recursive pmsCallMarquee → Finally →
        ' here chain stops unless a new request was queued in between.
        If Not marqueeModeReloadPending Then Exit Sub
        If marqueeReloadInProgress OrElse marqueeRefreshInProgress OrElse marqueeWorkerBusy Then Exit Sub
        marqueeModeReloadPending = False
        If marqueePendingReloadMode > 0 Then
            requestedMarqueeMode = marqueePendingReloadMode
            marqueePendingReloadMode = 0
        End If
        ' Both flags are True, so the replay skips the enable check, the failure window and the
        ' debounce.
        pmsCallMarquee(True, True)
    End Sub

    Private Function GetActiveMarqueeModeFromMenu() As Integer
        ' The first checked item wins in this fixed order; 0 means no marquee menu item is
        ' checked.
        If mnuutlscrollexp.Checked Then Return 1
        If mnuutlscrollsout.Checked Then Return 2
        If mnuutlscrollpout.Checked Then Return 3
        If mnuutlscrollshortlist.Checked Then Return 4
        If mnuimpdate.Checked Then Return 5
        Return 0
    End Function

    ''' <summary>
    ''' Rebuilds an OLE DB string for the worker that keeps only the data source and password from
    ''' G_Con, or from ADOStrcnn when G_Con has none, and re-derives the provider from the file
    ''' extension.
    ''' </summary>
    Private Function GetMarqueeConnectionStringForWorker() As String
        Dim WBaseConnection As String = String.Empty
        If G_Con IsNot Nothing Then WBaseConnection = Convert.ToString(G_Con.ConnectionString)
        If String.IsNullOrWhiteSpace(WBaseConnection) Then WBaseConnection = ADOStrcnn
        If String.IsNullOrWhiteSpace(WBaseConnection) Then Return String.Empty

        Dim WPassword As String = String.Empty, WDataSource As String = String.Empty
        Dim WParts() As String = WBaseConnection.Split(";"c)
        Dim WIndex As Integer
        For WIndex = 0 To UBound(WParts)
            Dim WPart As String = WParts(WIndex).Trim
            If String.IsNullOrWhiteSpace(WPart) Then Continue For
            Dim WSeparator As Integer = WPart.IndexOf("="c)
            If WSeparator < 0 Then Continue For
            Dim WKey As String = WPart.Substring(0, WSeparator).Trim
            Dim WValue As String = NormalizeMarqueeConnectionToken(WPart.Substring(WSeparator + 1))
            If String.IsNullOrWhiteSpace(WKey) Then Continue For
            ' Keys match by case-insensitive substring, so any key containing "Mode", such as a
            ' locking-mode key, is dropped along with the provider, cursor, DSN and driver keys.
            If InStr(1, WKey, "Provider", vbTextCompare) > 0 Then Continue For
            If InStr(1, WKey, "Cursor", vbTextCompare) > 0 OrElse InStr(1, WKey, "Mode", vbTextCompare) > 0 OrElse InStr(1, WKey, "Persist Security Info", vbTextCompare) > 0 Then Continue For
            If InStr(1, WKey, "DSN", vbTextCompare) > 0 OrElse InStr(1, WKey, "Driver", vbTextCompare) > 0 OrElse InStr(1, WKey, "ODBC", vbTextCompare) > 0 Then Continue For
            If InStr(1, WKey, "DBQ", vbTextCompare) > 0 OrElse InStr(1, WKey, "Data Source", vbTextCompare) > 0 Then
                ' The first usable data source wins; SQL-like, server-like or true/false values
                ' are treated as placeholders and skipped.
                If String.IsNullOrWhiteSpace(WDataSource) AndAlso Not IsPlaceholderMarqueeDbToken(WValue) Then WDataSource = WValue
            ElseIf InStr(1, WKey, "PWD", vbTextCompare) > 0 OrElse InStr(1, WKey, "Password", vbTextCompare) > 0 OrElse InStr(1, WKey, "Jet OLEDB:Database Password", vbTextCompare) > 0 Then
                ' The password is taken from the last non-empty PWD/Password key, since later
                ' matches overwrite earlier ones.
                If Not String.IsNullOrWhiteSpace(WValue) Then WPassword = WValue
            ElseIf InStr(1, WKey, "User ID", vbTextCompare) > 0 OrElse InStr(1, WKey, "UID", vbTextCompare) > 0 Then
                Continue For
            End If
        Next WIndex

        ' With no usable data source in the connection, the file name is tried instead; an
        ' unresolvable path yields an empty string, which pmsCallMarquee treats as failure.
        If String.IsNullOrWhiteSpace(WDataSource) Then WDataSource = NormalizeMarqueeConnectionToken(fileName)
        Dim WDataSourcePath As String = ResolveMarqueeDbPath(WDataSource)
        If String.IsNullOrWhiteSpace(WDataSourcePath) Then Return String.Empty

        Dim WEngineProvider As String = "Microsoft.ACE.OLEDB.12.0"
        ' A .mdb file selects Jet 4.0, and any other extension selects ACE 12.0.
        If String.Equals(IO.Path.GetExtension(WDataSourcePath), ".mdb", StringComparison.OrdinalIgnoreCase) Then WEngineProvider = "Microsoft.Jet.OLEDB.4.0"
        Dim WDataSourceValue As String = WDataSourcePath.Replace("""", "")
        Dim WConnection As String = "Provider=" & WEngineProvider & ";Data Source=" & WDataSourceValue & ";Persist Security Info=False;"
        ' The password element is appended only when one was found, so a database without a
        ' password gets no password key.
        If Not String.IsNullOrWhiteSpace(WPassword) Then WConnection &= "Jet OLEDB:Database Password=" & WPassword & ";"
        Return WConnection
    End Function

    Private Function ValidateMarqueeWorkerConnection(connectionString As String) As Boolean
        If String.IsNullOrWhiteSpace(connectionString) Then Return False
        ' Accepts only strings naming the ACE or Jet provider and rejects any that mention a DSN
        ' or the ODBC bridge, logging the rejection.
        Dim WIsAccess As Boolean = InStr(1, connectionString, "Provider=Microsoft.ACE.OLEDB.12.0", vbTextCompare) > 0 OrElse
            InStr(1, connectionString, "Provider=Microsoft.Jet.OLEDB.4.0", vbTextCompare) > 0
        Dim WHasDsn As Boolean = InStr(1, connectionString, "DSN=", vbTextCompare) > 0 OrElse
            InStr(1, connectionString, "MSDASQL", vbTextCompare) > 0
        If Not WIsAccess OrElse WHasDsn Then
            GlobalErrorHandler.LogMessage("Highlighted point connection normalization rejected a non-Access/DSN connection.", NameOf(ValidateMarqueeWorkerConnection), "PmsMdiMainNew.vb")
            Return False
        End If
        Return True
    End Function

    Private Function NormalizeMarqueeConnectionToken(token As String) As String
        Dim WValue As String = Trim(token)
        ' Strips one enclosing pair of double quotes after trimming; for example "C:\a b.accdb" in
        ' quotes becomes C:\a b.accdb, while a lone quote character is kept.
        If WValue.StartsWith("""") AndAlso WValue.EndsWith("""") AndAlso WValue.Length >= 2 Then
            WValue = Mid(WValue, 2, WValue.Length - 2)
        End If
        Return WValue
    End Function

    ''' <summary>
    ''' Resolution order: the value as given (after expanding environment variables), then the value
    ''' relative to WArea, then WArea\pms.accdb; an empty string means no file exists at any of
    ''' these.
    ''' </summary>
    Private Function ResolveMarqueeDbPath(value As String) As String
        If String.IsNullOrWhiteSpace(value) Then Return String.Empty
        Dim WValue As String = NormalizeMarqueeConnectionToken(value)
        WValue = Environment.ExpandEnvironmentVariables(WValue)
        If IO.File.Exists(WValue) Then Return WValue

        Dim WCandidate As String = String.Empty
        If Not IO.Path.IsPathRooted(WValue) AndAlso Not String.IsNullOrWhiteSpace(WArea) Then
            WCandidate = IO.Path.Combine(WArea, WValue)
        Else
            WCandidate = WValue
        End If

        If String.IsNullOrWhiteSpace(WCandidate) Then Return String.Empty
        If IO.File.Exists(WCandidate) Then Return WCandidate

        Dim WDefaultFile As String = "pms.accdb"
        WCandidate = IO.Path.Combine(WArea, WDefaultFile)
        If IO.File.Exists(WCandidate) Then Return WCandidate

        Return String.Empty
    End Function

    ''' <summary>
    ''' Keeps a configured provider that names ACE, Jet or contains "Provider", and otherwise
    ''' chooses by extension, defaulting to ACE 12.0.
    ''' </summary>
    Private Function ResolveMarqueeProvider(configuredProvider As String, resolvedDataSource As String) As String
        Dim WProvider As String = NormalizeMarqueeConnectionToken(configuredProvider)
        If Not String.IsNullOrWhiteSpace(WProvider) Then
            If InStr(1, WProvider, "Microsoft.ACE", vbTextCompare) > 0 OrElse InStr(1, WProvider, "Microsoft.Jet", vbTextCompare) > 0 OrElse InStr(1, WProvider, "Provider", vbTextCompare) > 0 Then Return WProvider
        End If
        If Not String.IsNullOrWhiteSpace(resolvedDataSource) Then
            Dim WExt As String = IO.Path.GetExtension(resolvedDataSource).ToLowerInvariant()
            If WExt = ".mdb" Then Return "Microsoft.Jet.OLEDB.4.0"
        End If
        Return "Microsoft.ACE.OLEDB.12.0"
    End Function

    Private Function IsPlaceholderMarqueeDbToken(value As String) As Boolean
        Dim WToken As String = NormalizeMarqueeConnectionToken(value)
        ' An empty token also counts as a placeholder, so it can never become the data source.
        If String.IsNullOrWhiteSpace(WToken) Then Return True
        Dim WLower As String = WToken.ToLowerInvariant()
        If WLower.Contains("select ") OrElse WLower.Contains("from ") OrElse WLower.Contains("server=") OrElse WLower.Contains("server ") OrElse WLower = "false" OrElse WLower = "true" Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Chooses between a full worker reload and a lighter output refresh; it does nothing while the
    ''' worker is busy, a load is pending or the failure window is open.
    ''' </summary>
    Private Sub KeepHighlightedPointMarqueeAlive(Optional forceDataReload As Boolean = False)
        On Error Resume Next
        If Me.IsDisposed Then Exit Sub
        If pmsmarquee Is Nothing Then Exit Sub
        If Not GetMarqueeScrollEnabled(False) Then Exit Sub
        If marqueeRuntimeFailureUntil > Now Then Exit Sub
        If marqueeWorkerBusy OrElse marqueeWorkerLoadPending Then Exit Sub
        Picture1.Visible = True
        WebBrowser1.Visible = True
        Dim WNow As DateTime = Now
        ' A full reload happens when forced, when none has happened yet, or after 30 minutes; for
        ' example, a reload at 10:00 is repeated by a call at 10:31.
        If forceDataReload OrElse marqueeLastDataReloadAt = DateTime.MinValue OrElse DateDiff(DateInterval.Minute, marqueeLastDataReloadAt, WNow) >= 30 Then
            ' Only forceRestart is passed, so the one-second debounce in pmsCallMarquee still
            ' applies here.
            pmsCallMarquee(True)
            Exit Sub
        End If
        ' Between reloads, the output is refreshed every 45 seconds, after trimming the displayed
        ' rows; the timestamp moves only when the refresh succeeds.
        If marqueeLastRefreshAt = DateTime.MinValue OrElse DateDiff(DateInterval.Second, marqueeLastRefreshAt, WNow) >= 45 Then
            If marqueeReloadInProgress Then Exit Sub
            Dim WCheckSuccess As Boolean = True
            EnforceMarqueeDisplayRowsLimit()
            If Not TryRefreshMarqueeOutput(WebBrowser1) Then Exit Sub
            marqueeLastRefreshAt = WNow
        End If
    End Sub

    ''' <summary>
    ''' Resets the display to a valid state after a selection error and then forces a reload through
    ''' KeepHighlightedPointMarqueeAlive.
    ''' </summary>
    Public Sub RecoverHighlightedPointMarqueeAfterSelectionError()
        On Error Resume Next
        If Me.IsDisposed OrElse WebBrowser1 Is Nothing Then Exit Sub
        Picture1.Visible = True
        WebBrowser1.Visible = True
        ' A single space keeps the text non-empty so that the selection reset below stays within
        ' range.
        If WebBrowser1.TextLength <= 0 Then WebBrowser1.Text = " "
        If WebBrowser1.SelectionStart < 0 OrElse WebBrowser1.SelectionStart > WebBrowser1.TextLength Then
            WebBrowser1.SelectionStart = 0
        End If
        WebBrowser1.SelectionLength = 0
        RefreshMarqueeHostLayout()
        ' Clears the lock and failure flags that would otherwise block the forced reload;
        ' marqueeRefreshInProgress is not cleared, so an active refresh still turns the reload
        ' into a queued one.
        marqueeReloadInProgress = False
        marqueeWorkerBusy = False
        marqueeWorkerLoadPending = False
        marqueeRuntimeFailureUntil = DateTime.MinValue
        KeepHighlightedPointMarqueeAlive(True)
    End Sub

    ''' <summary>
    ''' Returns the marquee to an idle, never-loaded state and hides it; Timer7 stays off here, and
    ''' only pmsCallMarquee's Finally turns it back on.
    ''' </summary>
    Private Sub StopHighlightedPointMarquee()
        On Error Resume Next
        Timer7.Enabled = False
        marqueeReloadInProgress = False
        marqueeRefreshInProgress = False
        marqueeWorkerBusy = False
        marqueeWorkerLoadPending = False
        marqueeWorkerStartedAtUtc = DateTime.MinValue
        marqueeOutputWriteTimeBeforeLoadUtc = DateTime.MinValue
        marqueePendingUiMode = 0
        marqueeModeSavePending = False
        marqueeRuntimeFailureUntil = DateTime.MinValue
        ' With both timestamps cleared, the next keep-alive call treats the marquee as never
        ' loaded and asks for a full reload.
        marqueeLastRefreshAt = DateTime.MinValue
        marqueeLastDataReloadAt = DateTime.MinValue
        marqueeProgressVisible = False
        marqueeProgressShownAt = DateTime.MinValue
        marqueeProgressSuppressedUntil = DateTime.MinValue
        Picture1.Visible = False
        WebBrowser1.Visible = False
        JK_Modprogress.JK_CloseProgressbar()
        pmsmarquee.ProcessClose()
    End Sub

    Private Sub ShowBackupDialogSafe()
        If Me.IsDisposed Then Exit Sub
        ' Calls from another thread, or from a thread that is not STA, are marshalled
        ' synchronously onto the form's UI thread, since the modal dialog needs it.
        If Me.InvokeRequired OrElse Threading.Thread.CurrentThread.GetApartmentState() <> Threading.ApartmentState.STA Then
            Me.Invoke(CType(AddressOf ShowBackupDialogSafe, MethodInvoker))
            Exit Sub
        End If
        kfrmnewbackup.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Converts "H:MM" to minutes after midnight, for example "07:30" to 450; text after a second
    ''' colon is ignored.
    ''' </summary>
    Private Function ParseBackupTimeMinutes(value As Object, fallbackMinutes As Integer) As Integer
        Dim WText As String = If(value IsNot Nothing AndAlso Not Convert.IsDBNull(value), Convert.ToString(value), String.Empty).Trim()
        Dim WParts() As String = WText.Split(":"c)
        If WParts.Length < 2 Then Return fallbackMinutes
        Dim WHour As Integer
        Dim WMinute As Integer
        If Not Integer.TryParse(WParts(0).Trim(), WHour) OrElse Not Integer.TryParse(WParts(1).Trim(), WMinute) Then
            Return fallbackMinutes
        End If
        ' Null, DBNull, text without a colon, non-numeric parts, a negative value or minutes above
        ' 59 give fallbackMinutes, and hours have no upper bound, so "25:10" gives 1510.
        If WHour < 0 OrElse WMinute < 0 OrElse WMinute > 59 Then Return fallbackMinutes
        Return (WHour * 60) + WMinute
    End Function

End Class
