' Feeds a separate report program with sale-screen state. Party balance, available credit and last
' payment date are read from the ledger and database and formatted as text, and field changes
' become command-line style argument lists. Those lists are stored per event key under
' flotingReportDispatchSync and drained by a one-shot debounced timer on a thread-pool thread, so
' a burst of edits collapses into one send per key. Each send first tries named pipes derived from
' the executable's path and a copy key, and only launches the executable when no pipe takes the
' whole payload. Queued commands are dropped unless flotingReportOpenedByButton is set and the
' form is not closing.
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing.Printing
Imports ELDETRO.clsBackgrounds
Imports System.Runtime.InteropServices
Imports System.ServiceProcess
Imports PMS.PmsEngToHinConverter
Imports pmsMarquee
Imports System.Net.Http
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Management


Partial Friend Class Form3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Returns the party's ledger balance as "n.nn Dr.", "n.nn Cr." or "0.00". Returns "" when
    ''' there is no positive numeric party id or when anything throws.
    ''' </summary>
    Private Function GetFlotingReportPartyCurrentBalance() As String
        Try
            Dim ledgerId As Long = 0
            ' A blank, non-numeric, zero or negative party id means there is no party, so no
            ' balance is shown.
            If Not Long.TryParse(GetFlotingReportPartyId(), ledgerId) OrElse ledgerId <= 0 Then Return ""
            Dim balanceDate As Date = Date.Now
            Dim dateControlValue As String = GetFlotingReportControlText(Text6)
            Dim parsedDate As Date
            ' The date typed in Text6 overrides today only when it parses. Otherwise the balance
            ' is taken as of now.
            If Date.TryParse(dateControlValue, parsedDate) Then balanceDate = parsedDate
            ' The date goes through OLE Automation form so that a whole day can be added.
            ' ReturnBalance is therefore asked for one day past the chosen date, so entries on
            ' that date are counted. The id is narrowed with CInt, which throws above
            ' Integer.MaxValue, and that lands in the Catch.
            Dim currBalance As Double = CDbl(ReturnBalance(CInt(ledgerId), Date.FromOADate(balanceDate.ToOADate() + 1), 1, 1))
            Return FormatFlotingReportBalance(currBalance)
        Catch ex As Exception
            LogFlotingReportException("GetFlotingReportPartyCurrentBalance", ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Computes credit limit minus balance, where a debit balance uses up credit and a credit
    ''' balance adds to it. Returns "" if either part is missing or not numeric.
    ''' </summary>
    Private Function GetFlotingReportPartyAvailableCredit() As String
        Try
            Dim creditLimitText As String = GetFlotingReportPartyCreditLimit()
            Dim currentBalanceText As String = GetFlotingReportPartyCurrentBalance()
            Dim creditLimit As Double = 0
            Dim balance As Double = 0
            If Double.TryParse(creditLimitText, creditLimit) = False Then Return ""
            ' The Dr./Cr. suffix added by FormatFlotingReportBalance is stripped before parsing. A
            ' "0.00" balance has no suffix and parses as 0.
            If Double.TryParse(currentBalanceText.Replace(" Dr.", "").Replace(" Cr.", "").Trim(), balance) = False Then Return ""
            ' Example: a limit of 5000 with "1200.00 Dr." gives 5000 - 1200 = 3800.00. With
            ' "1200.00 Cr." the balance becomes -1200, which gives 6200.00.
            If currentBalanceText.IndexOf("Cr.", StringComparison.OrdinalIgnoreCase) >= 0 Then balance *= -1
            Return Format(creditLimit - balance, "########0.00")
        Catch ex As Exception
            LogFlotingReportException("GetFlotingReportPartyAvailableCredit", ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Finds the most recent mopdate in rscollectiondetail for the invoice number in Text5 and
    ''' returns it as dd/MM/yyyy. Returns "" when there is no party, no invoice, no row or a null
    ''' date.
    ''' </summary>
    Private Function GetFlotingReportLastPaymentDate() As String
        Try
            Dim ledgerId As Long = 0
            ' A valid party is required even though the query below filters only by invoice
            ' number.
            If Not Long.TryParse(GetFlotingReportPartyId(), ledgerId) OrElse ledgerId <= 0 Then Return ""
            Dim invoiceNo As String = GetFlotingReportControlText(Text5)
            If invoiceNo.Trim() = "" Then Return ""
            ' Single quotes in the invoice number are doubled so the value stays inside the SQL
            ' string literal. TOP 1 combined with descending order picks the latest payment date.
            Dim rsLastPayment = db.OpenRecordset("select top 1 mopdate from rscollectiondetail where invno='" & invoiceNo.Replace("'", "''") & "' order by mopdate desc", Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            Try
                If rsLastPayment IsNot Nothing AndAlso rsLastPayment.RecordCount > 0 AndAlso Not IsDBNull(rsLastPayment.Fields("mopdate").Value) Then
                    Return Format(rsLastPayment.Fields("mopdate").Value, "dd/MM/yyyy")
                End If
            Finally
                ' The Finally closes the recordset on every path, including the early Return
                ' inside the If.
                If rsLastPayment IsNot Nothing Then rsLastPayment.Close()
            End Try
            Return ""
        Catch ex As Exception
            LogFlotingReportException("GetFlotingReportLastPaymentDate", ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' The sign picks the suffix: positive is Dr., negative is shown as its absolute value with
    ''' Cr., and exactly zero is "0.00" with no suffix. The format has no thousands separator.
    ''' Example: -250.5 becomes "250.50 Cr.".
    ''' </summary>
    Private Function FormatFlotingReportBalance(curr As Double) As String
        If curr > 0 Then
            Return Format(curr, "########0.00") & " Dr."
        ElseIf curr < 0 Then
            Return Format(Math.Abs(curr), "########0.00") & " Cr."
        End If
        Return "0.00"
    End Function
    Private Function GetFlotingReportTransactionType() As String
        Return "sale"
    End Function
    ''' <summary>
    ''' Reads a control's Text and treats a null control or a failing read as "".
    ''' </summary>
    Private Function GetFlotingReportControlText(ctrl As Control) As String
        Try
            If ctrl Is Nothing Then Return ""
            Return ctrl.Text
        Catch ex As Exception
            LogFlotingReportException("GetFlotingReportControlText", ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Appends one quoted " --sale-field name=value" pair to the caller's string through ByRef. A
    ''' null value becomes an empty value, so the field still appears.
    ''' </summary>
    Private Sub AppendFlotingReportSaleField(ByRef commandText As String, fieldName As String, valueText As String)
        Try
            If valueText Is Nothing Then valueText = ""
            commandText &= " --sale-field " & QuoteCommandArgument(fieldName & "=" & valueText)
        Catch ex As Exception
            LogFlotingReportException("AppendFlotingReportSaleField", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Maps the name of the changed control to the event key used for coalescing. The three
    ''' discount controls share "item:discount", so they replace each other in the queue. Any
    ''' unrecognised name, including "", falls through to "startup".
    ''' </summary>
    Private Function GetFlotingReportEventKey(changedField As String) As String
        Dim fieldName As String = changedField.Trim()
        If fieldName = "TextParty" OrElse fieldName = "txtPcode" Then Return "party"
        If fieldName = "TextPrd" Then Return "product"
        If fieldName = "Text5" Then Return "invoice"
        If fieldName = "Text13" Then Return "item:batch"
        If fieldName = "Text43" Then Return "item:mrp"
        If fieldName = "Text8" Then Return "item:rate"
        If fieldName = "Text32" OrElse fieldName = "Text222" OrElse fieldName = "Text223" Then Return "item:discount"
        If fieldName = "Text23" Then Return "item:quantity"
        If fieldName = "Text19" Then Return "item:freeQuantity"
        If fieldName = "Text45" Then Return "item:replacementQuantity"
        If fieldName = "Combo10" Then Return "item:tax"
        If fieldName = "manual" Then Return "manual"
        Return "startup"
    End Function
    ''' <summary>
    ''' Entry point for other code. The argument string is split like a command line and queued
    ''' under eventKey. The call does nothing unless the report was opened by the button or the
    ''' string yields no arguments. With dispatchImmediately the timer fires at once instead of
    ''' after the debounce delay.
    ''' </summary>
    Friend Sub TriggerFlotingReportCommand(commandArguments As String, Optional forceOpen As Boolean = False, Optional eventKey As String = "external", Optional dispatchImmediately As Boolean = False)
        Try
            If flotingReportOpenedByButton = False Then Exit Sub
            Dim argumentList As List(Of String) = SplitFlotingReportCommandArguments(commandArguments)
            If argumentList.Count = 0 Then Exit Sub
            QueueFlotingReportEvent(eventKey, argumentList, dispatchImmediately)
        Catch ex As Exception
            LogFlotingReportException("TriggerFlotingReportCommand", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Splits on unquoted whitespace. Double quotes group text and are removed, and inside quotes a
    ''' doubled quote yields one literal quote. Example: --copy "A B" "x""y" gives [--copy, A B,
    ''' x"y]. Runs of whitespace never create empty items, and a lone "" is dropped because nothing
    ''' was appended.
    ''' </summary>
    Private Function SplitFlotingReportCommandArguments(commandArguments As String) As List(Of String)
        Dim argumentList As New List(Of String)()
        If String.IsNullOrWhiteSpace(commandArguments) Then Return argumentList
        Dim current As New System.Text.StringBuilder()
        Dim inQuotes As Boolean = False
        For index As Integer = 0 To commandArguments.Length - 1
            Dim currentChar As Char = commandArguments(index)
            If currentChar = ControlChars.Quote Then
                ' The look-ahead only applies inside quotes. Skipping index past the second quote
                ' keeps it from toggling inQuotes back.
                If inQuotes AndAlso index < commandArguments.Length - 1 AndAlso commandArguments(index + 1) = ControlChars.Quote Then
                    current.Append(ControlChars.Quote)
                    index += 1
                Else
                    inQuotes = Not inQuotes
                End If
            ElseIf Char.IsWhiteSpace(currentChar) AndAlso inQuotes = False Then
                If current.Length > 0 Then
                    argumentList.Add(current.ToString())
                    current.Length = 0
                End If
            Else
                current.Append(currentChar)
            End If
        Next
        If current.Length > 0 Then argumentList.Add(current.ToString())
        Return argumentList
    End Function
    ''' <summary>
    ''' Returns the item after the first case-insensitive match of optionName. The loop stops one
    ''' before the end, so an option given as the last item has no value and yields defaultValue.
    ''' </summary>
    Private Function GetFlotingReportArgument(commandArguments As List(Of String), optionName As String, defaultValue As String) As String
        For index As Integer = 0 To commandArguments.Count - 2
            If String.Equals(commandArguments(index), optionName, StringComparison.OrdinalIgnoreCase) Then Return commandArguments(index + 1)
        Next
        Return defaultValue
    End Function
    ''' <summary>
    ''' Null or blank keys become "A", and every key is trimmed and upper-cased, so " b " and "B"
    ''' address the same pipe.
    ''' </summary>
    Private Function NormalizeFlotingReportCopyKey(copyKey As String) As String
        Try
            Dim normalized As String = If(copyKey, "").Trim()
            If normalized = "" Then normalized = "A"
            Return normalized.ToUpperInvariant()
        Catch ex As Exception
            LogFlotingReportException("NormalizeFlotingReportCopyKey", ex)
            Return "A"
        End Try
    End Function
    ''' <summary>
    ''' Derives a per-install scope from the report executable's full, lower-cased path: the first
    ''' 12 hex digits of its MD5 hash. Two installs in different folders therefore get different
    ''' pipe names.
    ''' </summary>
    Private Function GetFlotingReportPipeScope() As String
        Try
            ' A computed scope is cached in flotingReportPipeScope. An empty result is not cached,
            ' so it is recomputed on the next call once the executable exists.
            If flotingReportPipeScope <> "" Then Return flotingReportPipeScope
            Dim fullFlotingReportSystemPath As String = ResolveFlotingReportSystemExe()
            If String.IsNullOrWhiteSpace(fullFlotingReportSystemPath) = True OrElse File.Exists(fullFlotingReportSystemPath) = False Then Return ""
            Dim normalizedPath As String = Path.GetFullPath(fullFlotingReportSystemPath).ToLowerInvariant()
            Using md5Hasher As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
                Dim pathBytes() As Byte = System.Text.Encoding.UTF8.GetBytes(normalizedPath)
                Dim hashBytes() As Byte = md5Hasher.ComputeHash(pathBytes)
                flotingReportPipeScope = BitConverter.ToString(hashBytes).Replace("-", "").Substring(0, 12).ToLowerInvariant()
            End Using
            Return flotingReportPipeScope
        Catch ex As Exception
            LogFlotingReportException("GetFlotingReportPipeScope", ex)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Builds the pipe names in order: the scoped name when a scope exists, then the unscoped name.
    ''' Example: key "b" gives PmsFlotingReportSystem.CommandPipe.&lt;scope&gt;.B, then
    ''' PmsFlotingReportSystem.CommandPipe.B.
    ''' </summary>
    Private Function BuildFlotingReportPipeNames(copyKey As String) As List(Of String)
        Dim pipeNames As New List(Of String)()
        Try
            Dim normalizedKey As String = NormalizeFlotingReportCopyKey(copyKey)
            Dim pipeScope As String = GetFlotingReportPipeScope()
            If pipeScope <> "" Then
                pipeNames.Add("PmsFlotingReportSystem.CommandPipe." & pipeScope & "." & normalizedKey)
            End If
            pipeNames.Add("PmsFlotingReportSystem.CommandPipe." & normalizedKey)
        Catch ex As Exception
            LogFlotingReportException("BuildFlotingReportPipeNames", ex)
            ' On failure only the unscoped name is returned, so callers always get at least one
            ' name to try.
            pipeNames.Clear()
            pipeNames.Add("PmsFlotingReportSystem.CommandPipe." & NormalizeFlotingReportCopyKey(copyKey))
        End Try
        Return pipeNames
    End Function
    ''' <summary>
    ''' Writes the arguments as a JSON array of strings, which is the pipe payload. Null items are
    ''' written as "". An empty list gives [].
    ''' </summary>
    Private Function SerializeFlotingReportArguments(commandArguments As List(Of String)) As String
        Dim json As New System.Text.StringBuilder()
        json.Append("["c)
        For index As Integer = 0 To commandArguments.Count - 1
            If index > 0 Then json.Append(","c)
            json.Append(""""c)
            AppendFlotingReportJsonString(json, If(commandArguments(index), String.Empty))
            json.Append(""""c)
        Next
        json.Append("]"c)
        Return json.ToString()
    End Function
    Private Sub AppendFlotingReportJsonString(json As System.Text.StringBuilder, value As String)
        For Each currentChar As Char In value
            Select Case AscW(currentChar)
                Case 34
                    json.Append("\""")
                Case 92
                    json.Append("\\")
                Case 8
                    json.Append("\b")
                Case 9
                    json.Append("\t")
                Case 10
                    json.Append("\n")
                Case 12
                    json.Append("\f")
                Case 13
                    json.Append("\r")
                Case 0 To 31
                    json.Append("\u")
                    json.Append(AscW(currentChar).ToString("x4"))
                Case Else
                    json.Append(currentChar)
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Stores a copy of the arguments under eventKey, so a later event with the same key overwrites
    ''' an undelivered earlier one. Each call re-arms the one-shot timer, which pushes delivery back
    ''' until edits pause for FlotingReportDispatchDebounceMs, or fires it at once when
    ''' dispatchImmediately is set.
    ''' </summary>
    Private Sub QueueFlotingReportEvent(eventKey As String, eventArguments As List(Of String), dispatchImmediately As Boolean)
        If flotingReportOpenedByButton = False OrElse isFormClosing Then Exit Sub
        SyncLock flotingReportDispatchSync
            flotingReportPendingEvents(eventKey) = New List(Of String)(eventArguments)
            If flotingReportDispatchTimer Is Nothing Then
                ' The timer is created disarmed (Infinite) and armed by the Change below. The same
                ' timer is reused until DisposeFlotingReportDispatcher clears it.
                flotingReportDispatchTimer = New Threading.Timer(AddressOf DrainFlotingReportEvents, Nothing, Threading.Timeout.Infinite, Threading.Timeout.Infinite)
            End If
            flotingReportDispatchTimer.Change(If(dispatchImmediately, 0, FlotingReportDispatchDebounceMs), Threading.Timeout.Infinite)
        End SyncLock
    End Sub
    ''' <summary>
    ''' Timer callback running on a thread-pool thread. It snapshots and clears the pending events
    ''' under the lock, then sends them outside the lock, so slow pipe waits do not block
    ''' QueueFlotingReportEvent.
    ''' </summary>
    Private Sub DrainFlotingReportEvents(state As Object)
        Dim eventsToDispatch As New List(Of List(Of String))()
        SyncLock flotingReportDispatchSync
            ' A second callback arriving while a drain is still sending does not overlap it. It
            ' re-arms the timer and leaves the events queued.
            If flotingReportDispatchBusy Then
                If flotingReportDispatchTimer IsNot Nothing Then flotingReportDispatchTimer.Change(FlotingReportDispatchDebounceMs, Threading.Timeout.Infinite)
                Exit Sub
            End If
            ' Once the report is no longer open by button, or the form is closing, queued events
            ' are discarded rather than sent.
            If flotingReportOpenedByButton = False OrElse isFormClosing Then
                flotingReportPendingEvents.Clear()
                Exit Sub
            End If
            flotingReportDispatchBusy = True
            For Each pendingEvent In flotingReportPendingEvents
                eventsToDispatch.Add(New List(Of String)(pendingEvent.Value))
            Next
            flotingReportPendingEvents.Clear()
        End SyncLock
        Try
            ' An exception from one send ends this batch. The rest of the snapshot is not sent,
            ' because it was already removed from the queue.
            For Each eventArguments In eventsToDispatch
                DispatchFlotingReportEvent(eventArguments)
            Next
        Catch ex As Exception
            LogFlotingReportException("DrainFlotingReportEvents", ex)
        Finally
            SyncLock flotingReportDispatchSync
                flotingReportDispatchBusy = False
                ' Events queued while this drain was sending are picked up by re-arming the timer,
                ' unless the form is closing.
                If flotingReportPendingEvents.Count > 0 AndAlso flotingReportDispatchTimer IsNot Nothing AndAlso isFormClosing = False Then
                    flotingReportDispatchTimer.Change(FlotingReportDispatchDebounceMs, Threading.Timeout.Infinite)
                End If
            End SyncLock
        End Try
    End Sub
    ''' <summary>
    ''' Routes by the --copy argument, which defaults to "A". The process is started with the same
    ''' arguments only when no pipe took the payload.
    ''' </summary>
    Private Sub DispatchFlotingReportEvent(eventArguments As List(Of String))
        Dim copyKey As String = GetFlotingReportArgument(eventArguments, "--copy", "A")
        If TrySendFlotingReportPipe(copyKey, eventArguments) = False Then
            StartFlotingReportProcess(eventArguments)
        End If
    End Sub
    ''' <summary>
    ''' Returns True once one pipe has received the whole UTF-8 payload, written without a
    ''' byte-order mark. Each name gets up to three tries, each waiting at most 500 ms for the pipe
    ''' with a 50 ms pause between tries. Two names can therefore hold the calling thread for over
    ''' three seconds before returning False.
    ''' </summary>
    Private Function TrySendFlotingReportPipe(copyKey As String, commandArguments As List(Of String)) As Boolean
        Try
            Dim normalizedKey As String = NormalizeFlotingReportCopyKey(copyKey)
            Dim pipeNames As List(Of String) = BuildFlotingReportPipeNames(normalizedKey)
            Dim payload As Byte() = New System.Text.UTF8Encoding(False).GetBytes(SerializeFlotingReportArguments(commandArguments))
            For Each pipeName In pipeNames
                Dim pipeFullName As String = "\\.\pipe\" & pipeName
                For attempt As Integer = 1 To 3
                    If WaitNamedPipeW(pipeFullName, 500) Then
                        Dim pipeHandle As IntPtr = OpenFlotingReportPipe(pipeFullName, FlotingReportGenericWrite, 0, IntPtr.Zero, 3, 0, IntPtr.Zero)
                        If pipeHandle <> FlotingReportInvalidHandle Then
                            Dim bytesWritten As UInteger = 0
                            Dim writeSucceeded As Boolean = WriteFlotingReportPipe(pipeHandle, payload, CUInt(payload.Length), bytesWritten, IntPtr.Zero)
                            ' The handle is closed straight after the write, whether or not it
                            ' succeeded. Every pipe message is one open, write and close.
                            CloseFlotingReportPipe(pipeHandle)
                            ' A short write counts as a failure, so the next attempt resends the
                            ' full payload rather than the remainder.
                            If writeSucceeded = True AndAlso bytesWritten = CUInt(payload.Length) Then
                                Return True
                            End If
                        End If
                    End If
                    If attempt < 3 Then Threading.Thread.Sleep(50)
                Next
            Next
        Catch ex As Exception
            LogFlotingReportException("TrySendFlotingReportPipe", ex)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Launches the report executable with each argument re-quoted, hidden and without the shell.
    ''' The Process object is disposed at once, which releases only this side's handle; the new
    ''' process keeps running and is not waited on. A missing executable makes this a silent no-op.
    ''' </summary>
    Private Sub StartFlotingReportProcess(commandArguments As List(Of String))
        Try
            Dim fullFlotingReportSystemPath As String = ResolveFlotingReportSystemExe()
            If File.Exists(fullFlotingReportSystemPath) = False Then Exit Sub
            Dim quotedArguments As New List(Of String)()
            For Each argumentValue In commandArguments
                quotedArguments.Add(QuoteCommandArgument(argumentValue))
            Next
            Dim startInfo As New ProcessStartInfo()
            startInfo.FileName = fullFlotingReportSystemPath
            startInfo.WorkingDirectory = Path.GetDirectoryName(fullFlotingReportSystemPath)
            startInfo.UseShellExecute = False
            startInfo.CreateNoWindow = True
            startInfo.WindowStyle = ProcessWindowStyle.Hidden
            startInfo.Arguments = String.Join(" ", quotedArguments.ToArray())
            Dim startedProcess As Process = Process.Start(startInfo)
            If startedProcess IsNot Nothing Then startedProcess.Dispose()
        Catch ex As Exception
            LogFlotingReportException("StartFlotingReportProcess", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Drops queued events and disarms the timer while keeping it for later use. A drain already
    ''' sending is not interrupted.
    ''' </summary>
    Private Sub CancelPendingFlotingReportEvents()
        SyncLock flotingReportDispatchSync
            flotingReportPendingEvents.Clear()
            If flotingReportDispatchTimer IsNot Nothing Then flotingReportDispatchTimer.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
        End SyncLock
    End Sub
    ''' <summary>
    ''' Disposes the timer and sets it to Nothing. A later QueueFlotingReportEvent would create a
    ''' fresh one, but that call exits first if the form is closing.
    ''' </summary>
    Private Sub DisposeFlotingReportDispatcher()
        SyncLock flotingReportDispatchSync
            flotingReportPendingEvents.Clear()
            If flotingReportDispatchTimer IsNot Nothing Then
                flotingReportDispatchTimer.Dispose()
                flotingReportDispatchTimer = Nothing
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Sends a --close command for one copy directly on the calling thread. It bypasses the queue
    ''' and its open-by-button and closing checks, so it still works during shutdown. If no pipe
    ''' answers, the executable is started with --close.
    ''' </summary>
    Private Sub TriggerFlotingReportCloseCommand(copyKey As String)
        Try
            Dim closeArguments As New List(Of String) From {"--copy", copyKey, "--close"}
            If TrySendFlotingReportPipe(copyKey, closeArguments) = False Then
                StartFlotingReportProcess(closeArguments)
            End If
        Catch ex As Exception
            LogFlotingReportException("TriggerFlotingReportCloseCommand", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Stops every running FlotingReportSystem process whose executable lies under this
    ''' application's Analytics folder, leaving other installs alone. analyticsExe is used only for
    ''' logging and the blank check. Each process is first asked to close its main window and is
    ''' killed only if it has not exited within FlotingReportOpenStateMonitorMs.
    ''' </summary>
    Private Sub KillFlotingReportProcesses(analyticsExe As String)
        Try
            GlobalErrorHandler.LogMessage("KillFlotingReportProcesses called path=" & analyticsExe, "KillFlotingReportProcesses", "pmsdistribution.vb")
            If analyticsExe.Trim() = "" Then Exit Sub
            Dim flotingReportBaseDirectory As String = Path.GetFullPath(Path.Combine(My.Application.Info.DirectoryPath, "Analytics"))
            Dim processes() As Process = Process.GetProcessesByName("FlotingReportSystem")
            For Each processInstance In processes
                Try
                    Dim moduleFileName As String = ""
                    Try
                        ' Reading MainModule can throw for some processes. The WMI lookup is the
                        ' fallback, and a process whose path stays unknown is skipped rather than
                        ' killed.
                        moduleFileName = processInstance.MainModule.FileName
                    Catch ex As Exception
                        moduleFileName = ResolveFlotingReportProcessPath(processInstance.Id)
                        If moduleFileName.Trim() = "" Then LogFlotingReportException("KillFlotingReportProcesses.fallbackPath", ex)
                    End Try
                    If moduleFileName.Trim() = "" Then Continue For
                    Dim fullModulePath As String = Path.GetFullPath(moduleFileName)
                    If fullModulePath.StartsWith(flotingReportBaseDirectory, StringComparison.OrdinalIgnoreCase) = True Then
                        GlobalErrorHandler.LogMessage("KillFlotingReportProcesses terminating: " & fullModulePath, "KillFlotingReportProcesses", "pmsdistribution.vb")
                        processInstance.CloseMainWindow()
                        If processInstance.WaitForExit(FlotingReportOpenStateMonitorMs) = False Then processInstance.Kill()
                    End If
                Catch ex As Exception
                    LogFlotingReportException("KillFlotingReportProcesses.eachProcess", ex)
                Finally
                    ' Each Process object is disposed whether it was matched, skipped or threw.
                    processInstance.Dispose()
                End Try
            Next
        Catch ex As Exception
            LogFlotingReportException("KillFlotingReportProcesses", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether a report instance from this install is running. An attached report window
    ''' answers yes at once. Otherwise processes are matched by path prefix against the Analytics
    ''' folder, in the same way as KillFlotingReportProcesses. Any failure is logged and treated as
    ''' not running.
    ''' </summary>
    Private Function IsFlotingReportProcessRunningForThisInstall() As Boolean
        Try
            GlobalErrorHandler.LogMessage("IsFlotingReportProcessRunningForThisInstall check started.", "IsFlotingReportProcessRunningForThisInstall", "pmsdistribution.vb")
            If GetAttachedFlotingReportWindow() <> IntPtr.Zero Then
                Return True
            End If
            Dim flotingReportBaseDirectory As String = Path.GetFullPath(Path.Combine(My.Application.Info.DirectoryPath, "Analytics"))
            Dim processes() As Process = Process.GetProcessesByName("FlotingReportSystem")
            For Each processInstance In processes
                Try
                    Dim moduleFileName As String = ""
                    Try
                        moduleFileName = processInstance.MainModule.FileName
                    Catch ex As Exception
                        moduleFileName = ResolveFlotingReportProcessPath(processInstance.Id)
                        If moduleFileName.Trim() = "" Then LogFlotingReportException("IsFlotingReportProcessRunningForThisInstall.fallbackPath", ex)
                    End Try
                    Dim matchesCurrentDirectory As Boolean = False
                    If moduleFileName.Trim() <> "" Then
                        matchesCurrentDirectory = Path.GetFullPath(moduleFileName).StartsWith(flotingReportBaseDirectory, StringComparison.OrdinalIgnoreCase)
                    End If
                    If matchesCurrentDirectory Then
                        ' Returning from inside the Try still runs the Finally, so the matched
                        ' Process is disposed.
                        Return True
                    End If
                Catch ex As Exception
                    LogFlotingReportException("IsFlotingReportProcessRunningForThisInstall.eachProcess", ex)
                Finally
                    processInstance.Dispose()
                End Try
            Next
            GlobalErrorHandler.LogMessage("IsFlotingReportProcessRunningForThisInstall found no matching process.", "IsFlotingReportProcessRunningForThisInstall", "pmsdistribution.vb")
            Return False
        Catch ex As Exception
            LogFlotingReportException("IsFlotingReportProcessRunningForThisInstall", ex)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Looks for the executable first as Analytics\FlotingReportSystem.exe, then in an
    ''' Analytics\FlotingReportSystem subfolder. If neither exists, the flat path is still returned,
    ''' so callers must check File.Exists themselves.
    ''' </summary>
    Private Function ResolveFlotingReportSystemExe() As String
        Try
            Dim flatPath As String = Path.Combine(My.Application.Info.DirectoryPath, "Analytics", "FlotingReportSystem.exe")
            If File.Exists(flatPath) = True Then
                GlobalErrorHandler.LogMessage("ResolveFlotingReportSystemExe found flat path: " & flatPath, "ResolveFlotingReportSystemExe", "pmsdistribution.vb")
                Return flatPath
            End If
            Dim nestedPath As String = Path.Combine(My.Application.Info.DirectoryPath, "Analytics", "FlotingReportSystem", "FlotingReportSystem.exe")
            If File.Exists(nestedPath) = True Then
                GlobalErrorHandler.LogMessage("ResolveFlotingReportSystemExe found nested path: " & nestedPath, "ResolveFlotingReportSystemExe", "pmsdistribution.vb")
                Return nestedPath
            End If
            GlobalErrorHandler.LogMessage("ResolveFlotingReportSystemExe not found; defaulting to " & flatPath, "ResolveFlotingReportSystemExe", "pmsdistribution.vb")
            Return flatPath
        Catch ex As Exception
            LogFlotingReportException("ResolveFlotingReportSystemExe", ex)
            Return Path.Combine(My.Application.Info.DirectoryPath, "Analytics", "FlotingReportSystem.exe")
        End Try
    End Function
    ''' <summary>
    ''' Asks WMI for a process's executable path by id, for use when Process.MainModule cannot be
    ''' read. Returns the first non-null ExecutablePath, or "" if there is none or the query fails.
    ''' </summary>
    Private Function ResolveFlotingReportProcessPath(processId As Integer) As String
        Try
            Dim query As String = "SELECT ExecutablePath FROM Win32_Process WHERE ProcessId = " & processId.ToString()
            Using searcher As New ManagementObjectSearcher(query)
                For Each result As ManagementObject In searcher.Get()
                    Dim executablePath As Object = result("ExecutablePath")
                    If executablePath IsNot Nothing Then Return executablePath.ToString()
                Next
            End Using
        Catch ex As Exception
            LogFlotingReportException("ResolveFlotingReportProcessPath", ex)
        End Try
        Return ""
    End Function
End Class
