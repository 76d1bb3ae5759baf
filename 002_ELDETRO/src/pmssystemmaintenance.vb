' Decides, after an invoice is saved, whether a separate loyalty helper process must run, and
' launches it after a short debounce. Queue checks eligibility through dmShouldStartSaleLoyalty,
' which combines a per-day cached flag for the whole database with per-invoice and per-party
' lookups. Eligible calls store a request under a hash of database, invoice and mode, then arm a
' one-shot timer; a later request with the same key replaces the earlier one, so only the newest
' starts the helper. When the timer fires, a background thread writes a token file under a named
' mutex and starts the helper with a delimited argument string. A failed lookup counts as unknown,
' and unknown leans towards launching.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports PMSWNET.AccountingModuleSqlDatabase
Imports PMSWNET.AppCenter
Imports PMSWNET.AppCenter.AppCenterConfig
Imports PMSWNET.BusyColumnWidth.Section_BusyData
Imports PMSWNET.mUtlity
Imports PMSWNET.MySoftware
Imports pmsCommonNet4v2
Imports PmsRmAppNet4V2
Imports pmsClosing
Imports System.Threading
Imports System.Security.Cryptography
Imports PmsGstValidationDll.GSTValidationNet
Imports pmsConversionNet4v2
Imports pmsPartyModificationNet4v2

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Callback signatures for handing a result dictionary or a data table back to the form; this
    ''' code only declares them.
    ''' </summary>
    Public Delegate Sub setDetailCallBack(ByVal retVal As Dictionary(Of String, Object))
    Public Delegate Sub setMFPCallBack(ByVal retVal As DataTable)

End Class
Friend Module SaleLoyaltyDispatcher

    ''' <summary>
    ''' Requests with the same key that arrive within this window coalesce, and only the last one
    ''' launches the helper.
    ''' </summary>
    Private Const DebounceMilliseconds As Integer = 300
    Private ReadOnly PendingSyncRoot As New Object()
    ''' <summary>
    ''' Maps each debounce key to its newest pending request; read and written only under
    ''' PendingSyncRoot. Ordinal comparison suits the hex hash keys.
    ''' </summary>
    Private ReadOnly PendingRequests As New Dictionary(Of String, LoyaltyLaunchRequest)(StringComparer.Ordinal)
    Private ReadOnly EligibilityStateSyncRoot As New Object()
    ''' <summary>
    ''' The five eligibility fields are read and written only under EligibilityStateSyncRoot.
    ''' Attempted separates "never looked up" from "looked up and inactive", and Known False means
    ''' the lookup failed.
    ''' </summary>
    Private ClientEligibilityAttempted As Boolean
    Private ClientEligibilityKnown As Boolean
    Private ClientLoyaltyActive As Boolean
    ''' <summary>
    ''' The connection key and the date scope the cache, so it is rebuilt for another database or on
    ''' a new day.
    ''' </summary>
    Private ClientEligibilityConnectionKey As String = String.Empty
    Private ClientEligibilityDate As Date = Date.MinValue

    ''' <summary>
    ''' Carries everything the timer callback and the launcher thread need, because each receives
    ''' only a single state object.
    ''' </summary>
    Private Class LoyaltyLaunchRequest
        Friend ApplicationDirectory As String
        Friend HelperPath As String
        Friend UserConnection As String
        Friend InvoiceNumber As String
        Friend EntryMode As Integer
        Friend LoyaltyDataFile As String
        Friend RequestId As String
        Friend DebounceKey As String
        Friend DebounceTimer As System.Threading.Timer
        Friend TokenFile As String
        Friend TokenMutexName As String
        ''' <summary>
        ''' Set on the launcher thread and passed to the helper as "1" or "0".
        ''' </summary>
        Friend TokenRegisteredByCaller As Boolean
    End Class

    ''' <summary>
    ''' Queries outside the lock so a slow database does not block readers, then stores all fields
    ''' in one locked step. A blank connection still records an attempt, but as unknown.
    ''' </summary>
    Friend Sub RefreshClientLoyaltyState(ByVal mainConnection As String)
        Dim connectionKey As String = dmDatabaseKey(mainConnection)
        Dim isActive As Boolean = False
        Dim lookupReliable As Boolean = False

        If Not String.IsNullOrWhiteSpace(mainConnection) Then
            isActive = dmClientHasActiveLoyalty(mainConnection, lookupReliable)
        End If

        SyncLock EligibilityStateSyncRoot
            ClientEligibilityAttempted = True
            ClientEligibilityKnown = lookupReliable
            ClientLoyaltyActive = isActive
            ClientEligibilityConnectionKey = connectionKey
            ' Stamping today's date makes the cache expire at local midnight.
            ClientEligibilityDate = Date.Today
        End SyncLock
    End Sub

    ''' <summary>
    ''' Clearing Attempted forces the next dmGetClientLoyaltyState call to query again.
    ''' </summary>
    Friend Sub InvalidateClientLoyaltyState()
        SyncLock EligibilityStateSyncRoot
            ClientEligibilityAttempted = False
            ClientEligibilityKnown = False
            ClientLoyaltyActive = False
            ClientEligibilityConnectionKey = String.Empty
            ClientEligibilityDate = Date.MinValue
        End SyncLock
    End Sub

    ' Daily background work applies only when the current database has at least one
    ' currently active loyalty setting (ActiveFromDate <= today <= ActiveToDate).
    Friend Function ShouldRunClientLoyaltyProcess(ByVal mainConnection As String) As Boolean
        Dim stateKnown As Boolean = False
        Dim loyaltyActive As Boolean = dmGetClientLoyaltyState(mainConnection, stateKnown)

        ' An unknown state returns True, so a failed lookup never suppresses the daily work.
        If Not stateKnown Then Return True

        Return loyaltyActive
    End Function

    Friend Function Queue(ByVal applicationDirectory As String, ByVal helperPath As String,
                          ByVal userConnection As String, ByVal mainConnection As String,
                          ByVal invoiceNumber As String, ByVal partyCode As Integer, ByVal invoiceDate As Date,
                          ByVal entryMode As Integer, ByVal loyaltyDataFile As String) As Boolean

        ' A data file name of "-" means no redemption payload. An ineligible request is not a
        ' failure, so it returns True after deleting the staged file so it does not linger.
        If Not dmShouldStartSaleLoyalty(entryMode, invoiceNumber, partyCode, invoiceDate, mainConnection, userConnection, loyaltyDataFile <> "-") Then
            dmDeleteDataFile(applicationDirectory, loyaltyDataFile)
            dmTraceWhenEnabled(applicationDirectory, "SKIPPED INELIGIBLE | invoice=" & invoiceNumber & " | mode=" & entryMode.ToString())
            Return True
        End If

        ' Nineteen zero-padded UTC ticks followed by a GUID give an id that is unique and orders
        ' by time when compared as text.
        Dim requestId As String = DateTime.UtcNow.Ticks.ToString("D19", CultureInfo.InvariantCulture) & "_" & Guid.NewGuid().ToString("N")
        ' The key normalises the database path and trims and upper-cases the invoice, so "inv1 "
        ' and "INV1" on the same database with the same mode coalesce into one request.
        Dim debounceKey As String = dmHash(dmDatabaseKey(userConnection) & "|" & invoiceNumber.Trim().ToUpperInvariant() & "|" & entryMode.ToString(CultureInfo.InvariantCulture))
        Dim queueDirectory As String = Path.Combine(applicationDirectory, "OPERATION", "loyaltyQueue")
        Dim request As New LoyaltyLaunchRequest With {
            .ApplicationDirectory = applicationDirectory,
            .HelperPath = helperPath,
            .UserConnection = userConnection,
            .InvoiceNumber = invoiceNumber,
            .EntryMode = entryMode,
            .LoyaltyDataFile = loyaltyDataFile,
            .RequestId = requestId,
            .DebounceKey = debounceKey,
            .TokenFile = Path.Combine(queueDirectory, debounceKey & ".latest"),
            .TokenMutexName = "PMS_SALE_LOYALTY_TOKEN_" & debounceKey.Substring(0, 24)
        }

        ' The timer is created disarmed so it cannot fire before the request is in the dictionary.
        request.DebounceTimer = New System.Threading.Timer(AddressOf dmDebounceElapsed, request, Timeout.Infinite, Timeout.Infinite)

        SyncLock PendingSyncRoot
            ' This overwrites any earlier pending request for the same key. The earlier timer
            ' still fires, finds it is no longer current, and deletes its data file.
            PendingRequests(debounceKey) = request
        End SyncLock

        ' Change returns False when the timer cannot be armed. The entry is removed only if it is
        ' still this request, because another Queue call may already have replaced it.
        If Not request.DebounceTimer.Change(DebounceMilliseconds, Timeout.Infinite) Then
            SyncLock PendingSyncRoot
                Dim currentRequest As LoyaltyLaunchRequest = Nothing
                If PendingRequests.TryGetValue(debounceKey, currentRequest) AndAlso
                    Object.ReferenceEquals(currentRequest, request) Then
                    PendingRequests.Remove(debounceKey)
                End If
            End SyncLock
            request.DebounceTimer.Dispose()
            dmDeleteCancelledDataFile(request)
            dmAppendLog(applicationDirectory, "DISPATCH ERROR | Timer rejected invoice=" & invoiceNumber)
            Return False
        End If

        Return True
    End Function

    ' Edit (2) and delete (3) entries with existing LoyaltyRedeem/LoyaltySaleDetail rows
    ' always start the post-save loyalty worker.
    Private Function dmShouldStartSaleLoyalty(ByVal entryMode As Integer, ByVal invoiceNumber As String,
                                              ByVal partyCode As Integer, ByVal invoiceDate As Date,
                                              ByVal mainConnection As String, ByVal userConnection As String,
                                              ByVal hasRedemptionPayload As Boolean) As Boolean

        'Saved redemption data proves this invocation has an active eligible loyalty setting.
        If hasRedemptionPayload Then Return True

        ' Edit (2) and delete (3) consult existing history first. New (1) falls through to the
        ' party checks, and any other mode launches.
        Select Case entryMode
            Case 2, 3 'Existing LoyaltyRedeem/LoyaltySaleDetail rows for the invoice decide first.
                Dim historyReliable As Boolean = False
                If dmInvoiceHasExistingLoyaltyHistory(userConnection, invoiceNumber, historyReliable) Then
                    Return True
                End If
                ' If the history lookup failed, launching is preferred over silently skipping.
                If Not historyReliable Then
                    Return True
                End If
                ' A delete with no loyalty history has nothing to reverse, whereas an edit
                ' continues to the party checks below.
                If entryMode = 3 Then Return False

            Case 1 'NewBC: the active current-database setting is the sale-time proof.
            Case Else
                Return True
        End Select

        ' Without a party there is no card to earn on.
        If partyCode <= 0 Then Return False

        Dim stateKnown As Boolean = False
        Dim loyaltyActive As Boolean = dmGetClientLoyaltyState(mainConnection, stateKnown)

        ' Example: mode 1, party 42, client state known and active, and the party query returns 0
        ' rows reliably gives False. If the party query instead fails with a non-schema error, the
        ' result is True.
        If Not stateKnown Then
            Return True
        End If

        If Not loyaltyActive Then Return False

        Dim eligibilityReliable As Boolean = False
        Dim partyHasLoyalty As Boolean = dmPartyHasActiveLoyalty(mainConnection, partyCode, invoiceDate, eligibilityReliable)
        If Not eligibilityReliable Then
            Return True
        End If

        Return partyHasLoyalty
    End Function

    ''' <summary>
    ''' A refresh is needed when no lookup was ever attempted, when the cached key belongs to
    ''' another database, or when the date has changed.
    ''' </summary>
    Private Function dmGetClientLoyaltyState(ByVal mainConnection As String, ByRef stateKnown As Boolean) As Boolean
        Dim connectionKey As String = dmDatabaseKey(mainConnection)
        Dim shouldRefresh As Boolean

        SyncLock EligibilityStateSyncRoot
            shouldRefresh = Not (ClientEligibilityAttempted AndAlso
                String.Equals(ClientEligibilityConnectionKey, connectionKey, StringComparison.Ordinal)) OrElse
                ClientEligibilityDate <> Date.Today
        End SyncLock

        If shouldRefresh Then RefreshClientLoyaltyState(mainConnection)

        ' This rechecks under the lock because another thread may have refreshed for a different
        ' database between the two locks. In that case it reports unknown rather than another
        ' database's flag.
        SyncLock EligibilityStateSyncRoot
            If Not String.Equals(ClientEligibilityConnectionKey, connectionKey, StringComparison.Ordinal) OrElse
                ClientEligibilityDate <> Date.Today Then
                stateKnown = False
                Return False
            End If

            stateKnown = ClientEligibilityKnown
            Return ClientLoyaltyActive
        End SyncLock
    End Function

    Private Function dmClientHasActiveLoyalty(ByVal mainConnection As String, ByRef lookupReliable As Boolean) As Boolean
        lookupReliable = False

        Try
            Using loyaltyConnection As New OleDbConnection(mainConnection)
                loyaltyConnection.Open()

                ' Counts loyalty settings whose active range contains today, regardless of card
                ' type.
                Using loyaltyCommand As New OleDbCommand("SELECT Count(*) FROM LoyaltySetting WHERE ? BETWEEN ActiveFromDate AND ActiveToDate", loyaltyConnection)
                    loyaltyCommand.Parameters.Add("@ActiveOn", OleDbType.Date).Value = Date.Today

                    Dim activeSchemes As Integer = Convert.ToInt32(loyaltyCommand.ExecuteScalar())
                    lookupReliable = True
                    Return activeSchemes > 0
                End Using
            End Using
        Catch ex As Exception
            'Only an absent optional loyalty table proves there cannot be an active scheme.
            If dmIsMissingLoyaltySchema(ex) Then
                lookupReliable = True
                Return False
            End If

            ' Any other error is logged, and lookupReliable stays False so callers treat the state
            ' as unknown.
            GlobalErrorHandler.LogMessage(ex.Message, "dmClientHasActiveLoyalty", "SaleLoyaltyDispatcher")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Looks in the user database, checking LoyaltyRedeem and then LoyaltySaleDetail. The first
    ''' table with rows for the invoice returns True at once.
    ''' </summary>
    Private Function dmInvoiceHasExistingLoyaltyHistory(ByVal userConnection As String, ByVal invoiceNumber As String, ByRef lookupReliable As Boolean) As Boolean
        lookupReliable = False

        ' Blank input returns False with lookupReliable still False, which
        ' dmShouldStartSaleLoyalty treats as "launch".
        If String.IsNullOrWhiteSpace(userConnection) OrElse String.IsNullOrWhiteSpace(invoiceNumber) Then Return False

        Try
            Using loyaltyConnection As New OleDbConnection(userConnection)
                loyaltyConnection.Open()

                For Each tableName As String In {"LoyaltyRedeem", "LoyaltySaleDetail"}
                    Try
                        ' The table name comes only from the fixed two-item array, while the
                        ' trimmed invoice number is bound as a parameter.
                        Using loyaltyCommand As New OleDbCommand("SELECT Count(*) FROM [" & tableName & "] WHERE invno=?", loyaltyConnection)
                            loyaltyCommand.Parameters.Add("@InvoiceNumber", OleDbType.VarWChar, 100).Value = invoiceNumber.Trim()
                            If Convert.ToInt32(loyaltyCommand.ExecuteScalar()) > 0 Then
                                lookupReliable = True
                                Return True
                            End If
                        End Using
                    Catch ex As Exception
                        'A missing long-lived user table can be tolerated while the other is checked.
                        If Not dmIsMissingLoyaltySchema(ex) Then Throw
                    End Try
                Next
            End Using

            ' Reached only after both tables were checked or found missing with no rows. Example:
            ' LoyaltyRedeem is absent and LoyaltySaleDetail has 0 rows, giving False with
            ' lookupReliable True.
            lookupReliable = True
        Catch ex As Exception
            GlobalErrorHandler.LogMessage(ex.Message, "dmInvoiceHasExistingLoyaltyHistory", "SaleLoyaltyDispatcher")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' A party qualifies with a nonzero card type and number, a card and card type valid on the
    ''' invoice date, and a setting for that card type active today.
    ''' </summary>
    Private Function dmPartyHasActiveLoyalty(ByVal mainConnection As String, ByVal partyCode As Integer,
                                             ByVal invoiceDate As Date, ByRef lookupReliable As Boolean) As Boolean
        lookupReliable = False

        If String.IsNullOrWhiteSpace(mainConnection) OrElse partyCode <= 0 Then
            Return False
        End If

        Try
            Const eligibilitySql As String =
                "SELECT Count(*) " &
                "FROM (LoyaltyParty AS LP INNER JOIN LoyaltyCardType AS CT " &
                "ON LP.CardType=CT.CardTypeNo) INNER JOIN LoyaltySetting AS LS " &
                "ON LP.CardType=LS.CardTypeNo WHERE LP.pcode=? AND " &
                "LP.CardType Is Not Null AND LP.CardType<>0 AND LP.CardNo Is Not Null AND " &
                "LP.CardNo<>0 AND (LP.CvalidDate Is Null OR LP.CvalidDate>=?) AND " &
                "(CT.CValidDate Is Null OR CT.CValidDate>=?) AND " &
                "(? BETWEEN LS.ActiveFromDate AND LS.ActiveToDate)"

            Using loyaltyConnection As New OleDbConnection(mainConnection)
                loyaltyConnection.Open()

                Using loyaltyCommand As New OleDbCommand(eligibilitySql, loyaltyConnection)
                    ' OleDb binds parameters by position, not by name, so these four must stay in
                    ' the order of the question marks in eligibilitySql.
                    loyaltyCommand.Parameters.Add("@PartyCode", OleDbType.Integer).Value = partyCode
                    loyaltyCommand.Parameters.Add("@PartyValidOn", OleDbType.Date).Value = invoiceDate.Date
                    loyaltyCommand.Parameters.Add("@CardTypeValidOn", OleDbType.Date).Value = invoiceDate.Date
                    ' Scheme activity is tested against today, while card validity uses the
                    ' invoice date.
                    loyaltyCommand.Parameters.Add("@SchemeActiveOn", OleDbType.Date).Value = Date.Today

                    Dim eligibleRows As Integer = Convert.ToInt32(loyaltyCommand.ExecuteScalar())
                    lookupReliable = True
                    Return eligibleRows > 0
                End Using
            End Using
        Catch ex As Exception
            If dmIsMissingLoyaltySchema(ex) Then
                lookupReliable = True
                Return False
            End If

            GlobalErrorHandler.LogMessage(ex.Message, "dmPartyHasActiveLoyalty", "SaleLoyaltyDispatcher")
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Matches two message fragments without regard to case. Any other message counts as a real
    ''' failure.
    ''' </summary>
    Private Function dmIsMissingLoyaltySchema(ByVal ex As Exception) As Boolean
        If ex Is Nothing OrElse ex.Message Is Nothing Then Return False

        Dim message As String = ex.Message.ToUpperInvariant()
        Return message.Contains("COULD NOT FIND THE INPUT TABLE OR QUERY") OrElse
               message.Contains("DOES NOT EXIST")
    End Function

    ''' <summary>
    ''' Runs on a timer thread. Removing the entry under the lock means a Queue call arriving
    ''' afterwards starts a fresh pending request instead of joining this one.
    ''' </summary>
    Private Sub dmDebounceElapsed(ByVal state As Object)
        Dim request As LoyaltyLaunchRequest = CType(state, LoyaltyLaunchRequest)
        Dim isCurrent As Boolean = False

        SyncLock PendingSyncRoot
            Dim currentRequest As LoyaltyLaunchRequest = Nothing
            If PendingRequests.TryGetValue(request.DebounceKey, currentRequest) AndAlso
                Object.ReferenceEquals(currentRequest, request) Then
                PendingRequests.Remove(request.DebounceKey)
                isCurrent = True
            End If
        End SyncLock

        ' The timer is one-shot, so it is disposed on both the current and the superseded path.
        request.DebounceTimer.Dispose()

        If Not isCurrent Then
            dmDeleteCancelledDataFile(request)
            dmTraceWhenEnabled(request.ApplicationDirectory,
                               "DEBOUNCED BEFORE START | invoice=" & request.InvoiceNumber &
                               " | mode=" & request.EntryMode.ToString() &
                               " | request=" & request.RequestId)
            Return
        End If

        Try
            ' A dedicated background thread keeps the process start off the timer thread and does
            ' not keep the application alive on exit.
            Dim launchThread As New Thread(AddressOf dmLaunchHelperOnDedicatedThread)
            launchThread.IsBackground = True
            launchThread.Name = "PMS Sale loyalty launcher"
            launchThread.Start(request)
        Catch ex As Exception
            ' If no thread started, nothing else will consume the data file, so it is removed
            ' here.
            dmDeleteCancelledDataFile(request)
            dmAppendLog(request.ApplicationDirectory,
                        "DISPATCH ERROR | unable to start launcher thread; invoice=" & request.InvoiceNumber &
                        " | " & ex.ToString())
        End Try
    End Sub

    Private Sub dmLaunchHelperOnDedicatedThread(ByVal state As Object)
        Dim request As LoyaltyLaunchRequest = CType(state, LoyaltyLaunchRequest)

        Try
            dmTraceWhenEnabled(request.ApplicationDirectory,
                               "QUEUED | invoice=" & request.InvoiceNumber &
                               " | mode=" & request.EntryMode.ToString() &
                               " | request=" & request.RequestId)

            Try
                ' The token is written before the helper starts so the newest request id is
                ' already published. If writing fails, the helper is still launched with the flag
                ' "0".
                request.TokenRegisteredByCaller = dmWriteLatestToken(request.TokenFile,
                                                                      request.TokenMutexName, request.RequestId)
            Catch ex As Exception
                request.TokenRegisteredByCaller = False
                dmAppendLog(request.ApplicationDirectory,
                            "DISPATCH TOKEN WARNING | invoice=" & request.InvoiceNumber &
                            " | " & ex.Message)
            End Try

            ' The fields are joined by "|PMS|" in this order: user connection, invoice, mode, data
            ' file, request id and token flag.
            Dim argumentsData As String = ">>SALELOYALTY|PMS|" & request.UserConnection & "|PMS|" &
                request.InvoiceNumber & "|PMS|" & request.EntryMode.ToString() & "|PMS|" &
                request.LoyaltyDataFile & "|PMS|" & request.RequestId & "|PMS|" &
                If(request.TokenRegisteredByCaller, "1", "0")

            Dim processStartInfo As New ProcessStartInfo() With {
                .FileName = request.HelperPath,
                .Arguments = argumentsData,
                .WorkingDirectory = request.ApplicationDirectory,
                .UseShellExecute = False,
                .CreateNoWindow = True,
                .WindowStyle = ProcessWindowStyle.Hidden
            }

            ' Times only the Process.Start call, for the trace line.
            Dim launchTimer As Stopwatch = Stopwatch.StartNew()
            Dim loyaltyHelper As Process = Process.Start(processStartInfo)
            launchTimer.Stop()
            ' Disposing releases only this process's handle; the helper is not waited for.
            If loyaltyHelper IsNot Nothing Then loyaltyHelper.Dispose()
            dmTraceWhenEnabled(request.ApplicationDirectory,
                               "WORKER START RETURNED | invoice=" & request.InvoiceNumber &
                               " | request=" & request.RequestId &
                               " | elapsedMs=" & launchTimer.ElapsedMilliseconds.ToString())
        Catch ex As Exception
            dmAppendLog(request.ApplicationDirectory,
                        "DISPATCH ERROR | invoice=" & request.InvoiceNumber &
                        " | request=" & request.RequestId & " | " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Produces 64 uppercase hex characters of the UTF-8 SHA-256, with Nothing hashed as an empty
    ''' string.
    ''' </summary>
    Private Function dmHash(ByVal value As String) As String
        Using hasher As SHA256 = SHA256.Create()
            Return BitConverter.ToString(hasher.ComputeHash(Encoding.UTF8.GetBytes(If(value, String.Empty)))).Replace("-", String.Empty)
        End Using
    End Function

    'Resolve Access file paths so equivalent relative/absolute connection strings share queue keys.
    Private Function dmDatabaseKey(ByVal connectionString As String) As String
        ' If the string cannot be parsed or has no data source, the trimmed, upper-cased raw
        ' string becomes the key. A relative data source resolves against the process's current
        ' directory.
        Try
            Dim builder As New OleDbConnectionStringBuilder(connectionString)
            If Not String.IsNullOrWhiteSpace(builder.DataSource) Then
                Return Path.GetFullPath(builder.DataSource).ToUpperInvariant()
            End If
        Catch
        End Try

        Return If(connectionString, String.Empty).Trim().ToUpperInvariant()
    End Function

    'Returns true when the caller owns the mutex and should release it.
    Private Function dmWaitForMutex(ByVal requestMutex As Mutex) As Boolean
        Try
            ' Waits up to two seconds. An abandoned mutex is still acquired by the waiting thread,
            ' so it reports ownership and is released later.
            Return requestMutex.WaitOne(2000)
        Catch ex As AbandonedMutexException
            Return True
        End Try
    End Function

    'Publish the newest request for this invoice so the helper can claim it later.
    Private Function dmWriteLatestToken(ByVal tokenFile As String, ByVal tokenMutexName As String,
                                        ByVal requestId As String) As Boolean
        Dim ownsMutex As Boolean = False

        ' The mutex is named, so any process opening the same name shares it across threads and
        ' processes.
        Using requestMutex As New Mutex(False, tokenMutexName)
            Try
                ownsMutex = dmWaitForMutex(requestMutex)
                If Not ownsMutex Then Return False

                Directory.CreateDirectory(Path.GetDirectoryName(tokenFile))
                ' WriteAllText replaces the contents, so the file only ever holds the newest
                ' request id.
                File.WriteAllText(tokenFile, requestId)
                Return True
            Finally
                ' The mutex is released only when owned, because releasing one that is not held
                ' throws.
                If ownsMutex Then requestMutex.ReleaseMutex()
            End Try
        End Using
    End Function

    Private Sub dmDeleteCancelledDataFile(ByVal request As LoyaltyLaunchRequest)
        dmDeleteDataFile(request.ApplicationDirectory, request.LoyaltyDataFile)
    End Sub

    Private Sub dmDeleteDataFile(ByVal applicationDirectory As String, ByVal loyaltyDataFile As String)
        If String.IsNullOrWhiteSpace(loyaltyDataFile) OrElse loyaltyDataFile = "-" Then Return

        'Permit only the expected file name if any caller passes a path instead.
        Dim safeFileName As String = Path.GetFileName(loyaltyDataFile)
        ' Any directory part makes GetFileName differ from the input, and deletion is skipped. For
        ' example, "sub\x.dat" becomes "x.dat", so nothing is deleted.
        If Not String.Equals(safeFileName, loyaltyDataFile, StringComparison.Ordinal) Then Return

        Try
            Dim fullPath As String = Path.Combine(applicationDirectory, "OPERATION\loyaltyDataStore", safeFileName)
            If File.Exists(fullPath) Then File.Delete(fullPath)
        Catch
        End Try
    End Sub

    Private Sub dmTraceWhenEnabled(ByVal applicationDirectory As String, ByVal message As String)
        ' Tracing is on only while ErrorLogA.txt exists in the application directory. Errors go
        ' straight to dmAppendLog regardless.
        If Not File.Exists(Path.Combine(applicationDirectory, "ErrorLogA.txt")) Then Return
        dmAppendLog(applicationDirectory, message)
    End Sub

    Private Sub dmAppendLog(ByVal applicationDirectory As String, ByVal message As String)
        Dim ownsMutex As Boolean = False
        Try
            ' One named mutex serialises appends from all threads and processes. If it is not
            ' acquired within two seconds, the message is dropped, and the outer Catch keeps
            ' logging from ever throwing to the caller.
            Using logMutex As New Mutex(False, "PMS_SALE_LOYALTY_LOG")
                Try
                    ownsMutex = dmWaitForMutex(logMutex)
                    If Not ownsMutex Then Return

                    Dim errorLogFolder As String = Path.Combine(applicationDirectory, "OPERATION", "errorlog")
                    Directory.CreateDirectory(errorLogFolder)
                    ' Each line carries a local timestamp with milliseconds, followed by the
                    ' message.
                    File.AppendAllText(Path.Combine(errorLogFolder, "pmsCommonApp_SaleLoyalty.txt"),
                                       DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " | " & message & Environment.NewLine)
                Finally
                    If ownsMutex Then logMutex.ReleaseMutex()
                End Try
            End Using
        Catch
        End Try
    End Sub

End Module
